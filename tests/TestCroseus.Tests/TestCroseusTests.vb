Imports System.Linq
Imports System.Windows.Forms
Imports CroseusService
Imports Syvafen.Fenix.Croseus
Imports Syvafen.Fenix.SpolecneKlient
Imports TestCroseus
Imports Xunit

''' <summary>
''' xUnit builds a new instance for each test and disposes it afterwards, so every test gets its own
''' service, settings, documents and form.
''' </summary>
Public Class CroseusTests
    Implements IDisposable
    ''' <summary>
    ''' This counter is shared across instances and incremented before Start: the first test uses
    ''' 18791, the next 18792, and so on.
    ''' </summary>
    Private Shared _port As Integer = 18790
    Private ReadOnly Croseus As CroseusServer
    Private ReadOnly Frm As frmMain

    Public Sub New()
        ' every test: its own approval service, owner 12345678 with Croseus switched on, the same Fenix documents
        _port += 1
        Croseus = CroseusServer.Start(_port, "cros", "heslo")
        Prikaz("DELETE FROM sau_uziv_nast WHERE nazev_polozky LIKE 'CROS_%'")
        ' Each pair becomes a global setting (id_uziv 0) named CROS_ plus the name plus the owner
        ' number; for example, "Login|cros" becomes CROS_Login12345678 with the value cros.
        For Each kv In {"UseCros|1", "Url|http://127.0.0.1:" & _port & "/", "Login|cros", "Heslo|heslo"}
            Prikaz("INSERT INTO sau_uziv_nast (id_uziv, nazev_polozky, hodnota) VALUES (0, ?, ?)", "CROS_" & kv.Split("|"c)(0) & "12345678", kv.Split("|"c)(1))
        Next
        ' All documents are replaced with three rows: received invoice 2040, issued invoice 794
        ' and order 309. Their eid_croseus is not set, so Eid starts as "".
        Prikaz("DELETE FROM uc_doklad")
        Prikaz("INSERT INTO uc_doklad (id_dokladu, druh, cislo, ico_partnera, nazev_partnera, castka, datum_splatnosti, popis) VALUES " &
               "(2040, 'FD', 'FD-2040', 11223344, 'Dodavatel', 12100.50, '2026-12-31', 'Servis'), (794, 'FV', 'FV-794', 22334455, 'Odběratel', 800, NULL, 'Nájem'), " &
               "(309, 'OBJ', 'OBJ-309', 11223344, 'Dodavatel', 4500, NULL, 'Papír')")
        Prikaz("DELETE FROM uc_priloha")
        ' This is the single attachment row, id 1, whose name and content the attachment test
        ' expects to find once in the service's document.
        Prikaz("INSERT INTO uc_priloha (id_souboru, nazev_souboru, obsah) VALUES (1, 'faktura.pdf', ?)", New Byte() {37, 80, 68, 70})
        Frm = New frmMain()
        Pole(Of TextBox)(Frm, "txtGconnect").Text = GConnect
        Pole(Of TextBox)(Frm, "txtIcoMajitele").Text = "12345678"
        Frm.Show()
        ' Initialize runs after the owner number is typed, so it reads the settings written above
        ' for 12345678.
        Klik("btnInitialize")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Frm.Close()
        ' The form is closed before the service is stopped.
        Croseus.Stop()
    End Sub

    Private Function Klik(tlacitko As String, Optional obsluha As Func(Of Form, Boolean) = Nothing) As List(Of String)
        ' This returns the message-box texts shown during the click; other windows go to obsluha.
        Return Okna(Sub() Pole(Of Button)(Frm, tlacitko).PerformClick(), obsluha)
    End Function

    Private Function Eid(druh As String, id As Integer) As String
        ' Prikaz returns ExecuteScalar for a SELECT, and DbVal.ToStr turns a NULL EID into "". The
        ' tests compare against this "" to show that nothing was sent.
        Return DbVal.ToStr(Prikaz("SELECT eid_croseus FROM uc_doklad WHERE druh = ? AND id_dokladu = ?", druh, id))
    End Function

    <Fact>
    Public Sub Initialize_and_Echo_go_through_the_owners_service()
        Assert.Equal("Knihovna je inicializovaná pro IČO majitele 12345678", Pole(Of Label)(Frm, "lblInitialize").Text)
        Assert.Equal({"Hallo, Croseus"}, Klik("btnEcho"))
    End Sub

    <Fact>
    Public Sub ZobrazNastaveni_stores_a_new_owner_who_then_is_listed()
        Pole(Of TextBox)(Frm, "txtIcoMajitele").Text = "87654321"
        ' The settings dialog for the new owner is given this test's service URL and switched on;
        ' its OK stores the CROS_ rows for 87654321.
        Klik("btnZobrazNastaveni", Function(f)
                                       If TypeOf f IsNot frmNastaveni Then Return False
                                       Dim n = CType(f, frmNastaveni)
                                       n.txtUrl.Text = "http://127.0.0.1:" & _port & "/"
                                       n.chkUseCros.Checked = True
                                       n.btnOk.PerformClick()
                                       Return True
                                   End Function)
        ' The list is sorted before comparing, so the test does not depend on the order in which
        ' the form fills it.
        Assert.Equal({"12345678", "87654321"}, Pole(Of ListBox)(Frm, "lstIcoMajitele").Items.Cast(Of String).OrderBy(Function(s) s).ToArray())
        Assert.Equal("1", Prikaz("SELECT hodnota FROM sau_uziv_nast WHERE nazev_polozky = 'CROS_UseCros87654321'"))
    End Sub

    <Fact>
    Public Sub The_owner_list_marks_a_setting_without_ID_and_does_not_take_it()
        ' This setting has no owner number after its name, which the owner list marks as "IČO =
        ' 0!".
        Prikaz("INSERT INTO sau_uziv_nast (id_uziv, nazev_polozky, hodnota) VALUES (0, 'CROS_UseCros', '1')")
        Klik("bntIcoMajitele")
        Dim lst = Pole(Of ListBox)(Frm, "lstIcoMajitele")
        Assert.Contains("IČO = 0!", lst.Items.Cast(Of String))
        ' Selecting the marked entry must leave txtIcoMajitele unchanged, so an owner without a
        ' number is never taken.
        lst.SelectedItem = "IČO = 0!"
        Assert.Equal("12345678", Pole(Of TextBox)(Frm, "txtIcoMajitele").Text)
    End Sub

    <Fact>
    Public Sub PRK_PO_VZ_sends_the_received_invoice_and_keeps_its_EID()
        Dim zpravy = Klik("btnZalozitPRK_PO_VZ")
        Dim d = Croseus.Document(Eid("FD", 2040))
        ' The one message names the kind and id of the document and the EID that was stored back
        ' in uc_doklad.
        Assert.Equal("Doklad FD 2040 je v Croseus pod EID " & Eid("FD", 2040), zpravy.Single())
        ' The amount 12100.50 keeps two decimals, and the due date is sent as yyyy-MM-dd.
        Assert.Equal({"PRK_PO_VZ", "FD-2040", "12100.50", "2026-12-31"}, {d.Attribute("Typ").Value, d.Element("Cislo").Value, d.Element("Castka").Value, d.Element("Splatnost").Value})
    End Sub

    <Fact>
    Public Sub PRK_Pred_VN_sends_the_issued_invoice_with_its_codes()
        Klik("btnPRK_Pred_VN")
        Dim d = Croseus.Document(Eid("FV", 794))
        Assert.Equal("PRK_PO_VN", d.Attribute("Typ").Value)
        ' The issued invoice is sent with 19 code elements, one of which is the amount code
        ' "M:Částka".
        Assert.Equal(19, d.Elements("Kod").Count())
        Assert.Equal("16333.00", d.Elements("Kod").Single(Function(k) k.Attribute("Nazev").Value = "M:Částka").Value)
    End Sub

    <Fact>
    Public Sub PRK_PRED_VZ_sends_the_order_as_a_commitment()
        Klik("btnPRK_Pred_VZ")
        Dim d = Croseus.Document(Eid("OBJ", 309))
        ' The order goes out as a commitment of type FD, and its amount 4500 is written with two
        ' decimals as "4500.00".
        Assert.Equal({"PRK_PRED_VZ", "FD", "4500.00"}, {d.Attribute("Typ").Value, d.Element("TypPrislibu").Value, d.Element("Castka").Value})
    End Sub

    <Fact>
    Public Sub A_document_sent_for_approval_shows_its_state_and_can_no_longer_be_changed()
        Klik("btnZalozitPRK_PO_VZ")
        Pole(Of TextBox)(Frm, "txtEid").Text = Eid("FD", 2040)
        ' The EID typed in txtEid selects the document that the following buttons act on.
        Klik("btnOdeslatDoklad")
        Assert.Equal("Doklad " & Eid("FD", 2040) & ": Ve schvalování", Klik("btnDejStavDokladu").Single())
        ' Once the document is in approval, sending it again is refused with a message instead of
        ' an update.
        Assert.Contains("nelze ho měnit", Klik("btnZalozitPRK_PO_VZ").Single())
    End Sub

    <Fact>
    Public Sub Payment_date_is_set_and_cleared()
        Klik("btnZalozitPRK_PO_VZ")
        Dim e = Eid("FD", 2040)
        Pole(Of TextBox)(Frm, "txtEid").Text = e
        ' The date is sent as yyyy-MM-dd; cancelling the payment removes the DatumUhrady element
        ' entirely instead of leaving it empty.
        Pole(Of DateTimePicker)(Frm, "dtpDatumUhrady").Value = #2026-12-10#
        Klik("btnUhradDoklad")
        Assert.Equal("2026-12-10", Croseus.Document(e).Element("DatumUhrady").Value)
        Klik("btnZrusitUhradu")
        Assert.Null(Croseus.Document(e).Element("DatumUhrady"))
    End Sub

    <Fact>
    Public Sub An_attachment_added_twice_stays_once()
        Klik("btnZalozitPRK_PO_VZ")
        Pole(Of TextBox)(Frm, "txtEid").Text = Eid("FD", 2040)
        Klik("btnPridatPrilohu")
        Klik("btnPridatPrilohu")
        ' Single fails if the second click added a copy, so this also proves the duplicate was
        ' skipped.
        Dim p = Croseus.Document(Eid("FD", 2040)).Element("Prilohy").Elements().Single()
        Assert.Equal({"faktura.pdf", "JVBERg=="}, {p.Attribute("Nazev").Value, p.Value})
    End Sub

    <Fact>
    Public Sub The_progress_window_is_shown_and_hidden()
        Klik("btnZobrazPrubeh")
        ' The progress window is kept in the private field _frmPrubeh, so it is read by reflection
        ' to check its visibility.
        Dim p = CType(GetType(frmMain).GetField("_frmPrubeh", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Frm), frmPrubeh)
        Assert.True(p.Visible)
        Klik("btnSchovejPrubeh")
        Assert.False(p.Visible)
    End Sub

    <Fact>
    Public Sub An_owner_without_Croseus_sends_nothing()
        ' Croseus is switched off for the owner, and Initialize runs again so the library reads
        ' the change before anything is sent.
        Prikaz("UPDATE sau_uziv_nast SET hodnota = '0' WHERE nazev_polozky = 'CROS_UseCros12345678'")
        Klik("btnInitialize")
        Assert.Equal("Schvalování Croseus není pro IČO majitele 12345678 zapnuto", Klik("btnZalozitPRK_PO_VZ").Single())
        Assert.Equal("", Eid("FD", 2040))
    End Sub

    <Fact>
    Public Sub An_empty_or_wrong_document_number_is_asked_for_and_nothing_is_sent()
        ' An empty field and the value "309a" both give the same prompt, and neither document gets
        ' an EID.
        Pole(Of TextBox)(Frm, "txtPRK_PO_VZ").Text = ""
        Assert.Equal({"Zadejte platné číslo dokladu"}, Klik("btnZalozitPRK_PO_VZ"))
        Pole(Of TextBox)(Frm, "txtPRK_Pred_VZ").Text = "309a"
        Assert.Equal({"Zadejte platné číslo dokladu"}, Klik("btnPRK_Pred_VZ"))
        Assert.Equal("", Eid("FD", 2040) & Eid("OBJ", 309))
    End Sub

    <Fact>
    Public Sub Code_lists_of_unequal_length_and_a_wrong_password_are_refused()
        ' The connector is used directly, without the form: SetParams sets the owner number, and
        ' Initialize connects with GConnect.
        Dim c As New Connector()
        c.SetParams(12345678)
        c.Initialize(GConnect, "KDF", "tester")
        ' The code-list argument names two codes but gives one value, so the call returns "" and
        ' creates nothing.
        Assert.Equal("", c.ZalozitAktualizovatDoklad_PRK_PO_VN(794, False, {"I:Su|I:Au", "231"}))
        Prikaz("UPDATE sau_uziv_nast SET hodnota = 'spatne' WHERE nazev_polozky = 'CROS_Heslo12345678'")
        ' SetParams runs again after the password row changes, so Echo uses the wrong password and
        ' returns the service's sign-on error with the "Croseus: " prefix.
        c.SetParams(12345678)
        Assert.Equal("Croseus: Neplatné přihlášení k Croseus", c.Echo("x"))
        ' No document is stored under this EID.
        Assert.Null(Croseus.Document("KDD1"))
    End Sub
End Class
