Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports Fenix2GreenSynchro
Imports Microsoft.Win32
Imports Syvafen.Fenix.GreenConnector
Imports Syvafen.Fenix.SpolecneKlient
Imports Xunit

Public Class GreenFixture
    Implements IDisposable
    Public Sub New()
        ' the Fenix connection as the settings dialog stores it in the registry (no INI file beside the program)
        Registr.PisSpolReg(Connector.KEY_FX_SERVER, "127.0.0.1", RegistryValueKind.String, Connector.SUB_KEY)
        Registr.PisSpolReg(Connector.KEY_FX_DB, "fenix", RegistryValueKind.String, Connector.SUB_KEY)
        Registr.PisSpolReg(Connector.KEY_FX_LOGIN, "fenix", RegistryValueKind.String, Connector.SUB_KEY)
        ' The password is stored encrypted by Sifrator, as the dialog stores it. The settings test
        ' later checks that the stored value is not the plain password.
        Registr.PisSpolReg(Connector.KEY_FX_PWD, Sifrator.EncryptData("fenix"), RegistryValueKind.String, Connector.SUB_KEY)
    End Sub

    ''' <summary>
    ''' Nothing is undone, so the registry values stay in place after the run.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

Public Class GreenSynchroTests
    Implements IClassFixture(Of GreenFixture), IDisposable
    ''' <summary>
    ''' Shared across instances: xUnit creates a new instance for each test, and each one takes the
    ''' next port, starting with 18771.
    ''' </summary>
    Private Shared _port As Integer = 18770
    Private ReadOnly Green As GreenServer.GreenServer
    Private ReadOnly Adresa As String

    Public Sub New(f As GreenFixture)
        ' every test starts on an empty Green server of its own, with Green in use, and on the same Fenix data
        _port += 1
        Adresa = "http://127.0.0.1:" & _port & "/"
        ' Every test gets its own GreenServer, so records entered or sent in one test never show
        ' up in another.
        Green = GreenServer.GreenServer.Start(_port, "green", "heslo", "OBEC")
        ' Points the stored Green connection at this test's server with the correct password and
        ' the flag "1", meaning Green is in use. Tests that need other settings call Nastav again.
        Nastav(Adresa, "green", "heslo", "1")
        ' heg_log is emptied as well, so Zapsano and the log counts see only what the current test
        ' wrote.
        For Each t In {"eksub", "oc_typ_pohl", "oc_platba", "oc_plat_kal", "heg_log"}
            Prikaz("DELETE FROM " & t)
        Next
        ' Two subjects with different ICO numbers, neither linked to Green yet.
        Prikaz("INSERT INTO eksub (id_eksub, ico, nazev, obec) VALUES (1, 12345678, 'Alfa', 'Brno'), (2, 87654321, 'Beta', 'Praha')")
        Prikaz("INSERT INTO oc_typ_pohl (id_typ, nazev) VALUES (10, 'Nájemné')")
        ' Payment 100 is open, with 0 of 5000 paid, and payment 101 is fully paid, 690 of 690. The
        ' tests on open receivables therefore expect only payment 100.
        Prikaz("INSERT INTO oc_platba (id_platba, id_eksub, id_typ, castka, uhrazeno, splatnost) VALUES (100, 1, 10, 5000, 0, '2026-01-31'), (101, 2, 10, 690, 690, '2026-02-28')")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Stopping the server frees this test's port.
        Green.Stop()
    End Sub

    Private Sub Nastav(server As String, login As String, heslo As String, useGreen As String)
        Dim hc As New HegConnection With {.AppServer = server, .Login = login, .Password = heslo, .DbProfil = "OBEC"}
        ' The Green settings are saved into the Fenix database through ConStr, and every Connector
        ' made by Con reads them from there.
        hc.SaveSettings(ConStr)
        ' the flag is stored by the settings dialog itself, not by the Green connection
        SauUzivNastaveni.SetGlobal(ConStr, Connector.KEY_USE_HEG, useGreen)
    End Sub

    Private Function Con() As Connector
        ' A fresh Connector on each call picks up whatever Nastav stored last.
        Return New Connector(ConStr, "Fenix2GreenSynchro", "tester")
    End Function

    Private Function Zaznamy(agenda As String) As List(Of XElement)
        Return Green.Records(agenda)
    End Function

    Private Shared Function NovyZaznam(ParamArray pole() As String) As XElement
        Dim e As New XElement("Zaznam")
        ' The arguments alternate between element name and value: ("ICO", "11223344", "Nazev",
        ' "Gama") gives a Zaznam with an ICO element and a Nazev element.
        For i = 0 To pole.Length - 1 Step 2
            e.Add(New XElement(pole(i), pole(i + 1)))
        Next
        Return e
    End Function

    ''' <summary>Opens the settings dialog and does there what the user does; returns the texts of the message boxes.</summary>
    Private Shared Function Nastaveni(uzivatel As Action(Of Form)) As List(Of String)
        Return Okna(Sub() Call New frmFxSettings().ShowDialog(),
                    Function(f)
                        ' done after the timer's turn, so that the message boxes the clicks show are answered
                        f.BeginInvoke(Sub() uzivatel(f))
                        Return True
                    End Function)
    End Function

    Private Shared Function Zapsano(text As String) As Boolean
        ' The % on both sides match the text anywhere inside a logged message.
        Return CInt(Prikaz("SELECT COUNT(*) FROM heg_log WHERE zprava LIKE ?", "%" & text & "%")) > 0
    End Function

    <Fact>
    Public Sub Main_s_sends_new_subjects_takes_Green_organisations_and_payments()
        ' This organisation exists only in Green, so the /s run has to take it over into Fenix.
        Green.Enter("Organizace", NovyZaznam("ICO", "11223344", "Nazev", "Gama", "Obec", "Olomouc"))
        Dim predpis = Green.Enter("Predpis", NovyZaznam("Castka", "5000", "Uhrazeno", "5000"))
        ' Links payment 100 to a Green prescription that is paid in full, 5000 of 5000, so /s
        ' should mark the payment as settled.
        Prikaz("UPDATE oc_platba SET cislo_predpisu_heg = ? WHERE id_platba = 100", CInt(predpis.Attribute("Cislo")))
        ' /s runs the unattended synchronisation through the program's own entry point.
        Starter.Main({"/s"})
        ' After the run every subject has a Green organisation number, both the sent ones and the
        ' one taken over from Green.
        Assert.Equal(0, CInt(Prikaz("SELECT COUNT(*) FROM eksub WHERE cislo_org_heg IS NULL")))
        Assert.Contains(Zaznamy("Organizace"), Function(o) o.Element("Nazev").Value = "Beta")
        Assert.Equal("Gama", Prikaz("SELECT nazev FROM eksub WHERE ico = 11223344"))
        Assert.Equal(1, CInt(Prikaz("SELECT zuctovano FROM oc_platba WHERE id_platba = 100")))
    End Sub

    <Fact>
    Public Sub Main_d_sends_the_open_receivables_with_their_debtor_and_book()
        ' Only payment 100 is open, so exactly one prescription reaches Green, and its VS is that
        ' payment's id.
        Starter.Main({"/d"})
        Dim p = Assert.Single(Zaznamy("Predpis"))
        Assert.Equal("100", p.Element("VS").Value)
        ' A prescription refers to its debtor through the organisation's Cislo attribute, and the
        ' debtor of payment 100 is subject 1.
        Assert.Equal("Alfa", Zaznamy("Organizace").Single(Function(o) o.Attribute("Cislo").Value = p.Element("Organizace").Value).Element("Nazev").Value)
        Assert.Equal("Nájemné", Zaznamy("KnihaPredpisu").Single().Element("Nazev").Value)
    End Sub

    <Fact>
    Public Sub Main_v_takes_enforcement_prescriptions_and_personal_data()
        Dim c = Con()
        ' Subjects and books are sent first so that the Green prescription below can refer to
        ' organisation and book numbers that Fenix knows.
        c.PrenestNepreneseneEksubDoHeg()
        c.AktualizovatKnihyDoGreenu(Path.GetTempFileName(), Nothing)
        Dim org = Prikaz("SELECT cislo_org_heg FROM eksub WHERE id_eksub = 1").ToString()
        ' Entering a record under an existing Cislo changes that organisation's municipality.
        Green.Enter("Organizace", New XElement("Zaznam", New XAttribute("Cislo", org), New XElement("Obec", "Jihlava")))
        ' Vymahani "1" marks the prescription for the /v run to take over.
        Dim p = Green.Enter("Predpis", NovyZaznam("Kniha", Prikaz("SELECT cislo_knihy_heg FROM oc_typ_pohl").ToString(), "Organizace", org, "Castka", "350.00", "Splatnost", "2026-04-30", "Vymahani", "1"))
        Starter.Main({"/v"})
        Assert.Equal("Jihlava", Prikaz("SELECT obec FROM eksub WHERE id_eksub = 1"))
        ' The new Fenix payment is found by the Green prescription number it was booked under.
        Dim id = Prikaz("SELECT id_platba FROM oc_platba WHERE cislo_predpisu_heg = ?", CInt(p.Attribute("Cislo")))
        Assert.Equal(350D, CDec(Prikaz("SELECT castka FROM oc_platba WHERE id_platba = ?", id)))
        ' The new payment's id goes back to Green as the VS of the only prescription.
        Assert.Equal(id.ToString(), Zaznamy("Predpis").Single().Element("VS").Value)
    End Sub

    <Fact>
    Public Sub Synchronize_links_a_subject_to_the_Green_organisation_of_its_ICO()
        ' Green already has an organisation with subject 1's ICO.
        Dim org = Green.Enter("Organizace", NovyZaznam("ICO", "12345678", "Nazev", "Alfa"))
        Con().Synchronize(Nothing)
        ' Subject 1 is linked to the existing organisation and only subject 2 creates a new one,
        ' so there are two organisations and no new subject in Fenix.
        Assert.Equal(2, Zaznamy("Organizace").Count)
        Assert.Equal(2, CInt(Prikaz("SELECT COUNT(*) FROM eksub")))
        Assert.Equal(org.Attribute("Cislo").Value, Prikaz("SELECT cislo_org_heg FROM eksub WHERE id_eksub = 1").ToString())
    End Sub

    <Fact>
    Public Sub PrenestNepreneseneEksubDoHeg_fills_the_organisations_once()
        Con().PrenestNepreneseneEksubDoHeg()
        ' The second call finds no subject left unsent, so the count stays at two.
        Con().PrenestNepreneseneEksubDoHeg()
        Assert.Equal(2, Zaznamy("Organizace").Count)
    End Sub

    <Fact>
    Public Sub AktualizujPlatebniKalendarDleHeG_replaces_the_calendar_and_counts_it()
        Dim c = Con()
        ' Sending the receivables first gives payment 100 its Green prescription number.
        c.AktualizovatPredpisyDoGreenu(Path.GetTempFileName(), Nothing)
        Dim p = Prikaz("SELECT cislo_predpisu_heg FROM oc_platba WHERE id_platba = 100").ToString()
        ' A stale calendar row that the update has to replace.
        Prikaz("INSERT INTO oc_plat_kal VALUES (100, '2020-01-01', 1)")
        Green.Enter("PlatebniKalendar", NovyZaznam("Predpis", p, "Splatnost", "2026-01-31", "Castka", "2500"))
        Green.Enter("PlatebniKalendar", NovyZaznam("Predpis", p, "Splatnost", "2026-02-28", "Castka", "2500"))
        ' A calendar entry for prescription 999, which Fenix does not know: it is logged and not
        ' counted.
        Green.Enter("PlatebniKalendar", NovyZaznam("Predpis", "999", "Splatnost", "2026-02-28", "Castka", "1"))
        ' One prescription's calendar was replaced. Its two rows of 2500 sum to 5000, and the
        ' stale row is gone.
        Assert.Equal(1, c.AktualizujPlatebniKalendarDleHeG(Nothing))
        Assert.Equal(5000D, CDec(Prikaz("SELECT SUM(castka) FROM oc_plat_kal WHERE id_platba = 100")))
        Assert.True(Zapsano("předpisu 999: pohledávka ve Fenix nenalezena"))
    End Sub

    <Fact>
    Public Sub AktualizujDluznikyDoGreenu_sends_only_debtors_and_writes_the_given_log()
        Dim logFile = Path.GetTempFileName()
        ' Only subject 1 has an open payment, so it is the only debtor, and the report goes to the
        ' log file passed in.
        Con().AktualizujDluznikyDoGreenu(logFile, New frmProgress())
        Assert.Equal("Alfa", Assert.Single(Zaznamy("Organizace")).Element("Nazev").Value)
        Assert.Contains("přeneseno 1", File.ReadAllText(logFile))
    End Sub

    <Fact>
    Public Sub AktualizovatPredpisyDoGreenu_sends_only_receivables_not_yet_sent()
        ' Marking payment 100 as already sent leaves payment 101, which is sent even though it is
        ' fully paid, so only the stored number decides what is not yet sent.
        Prikaz("UPDATE oc_platba SET cislo_predpisu_heg = 77 WHERE id_platba = 100")
        Con().AktualizovatPredpisyDoGreenu(Path.GetTempFileName(), Nothing)
        Assert.Equal("101", Assert.Single(Zaznamy("Predpis")).Element("VS").Value)
    End Sub

    <Fact>
    Public Sub PcZapisSkutecneVyplaceneZalohy_writes_the_advance_to_Green()
        Dim chyba = ""
        ' The error text filled in by the call serves as the assertion's message.
        Assert.True(Con().PcZapisSkutecneVyplaceneZalohy(12345, 123.45D, #2026-12-01#, 335100, "CZK", chyba), chyba)
        Dim z = Assert.Single(Zaznamy("Zaloha"))
        ' The values come in element order, with a dot as the decimal separator and the date
        ' written year-month-day.
        Assert.Equal({"12345", "123.45", "2026-12-01", "335100", "CZK"}, z.Elements().Select(Function(e) e.Value).ToArray())
    End Sub

    <Fact>
    Public Sub ZobrazLog_shows_the_logged_steps()
        Dim c = Con()
        c.PrenestNepreneseneEksubDoHeg()
        Dim radky = 0
        Okna(Sub() c.ZobrazLog(), Function(f)
                                      ' The grid rows are read before the window is closed.
                                      radky = CType(f.Controls("dgvLog"), DataGridView).Rows.Count
                                      f.Close()
                                      Return True
                                  End Function)
        Assert.Equal(3, radky)
    End Sub

    <Fact>
    Public Sub Duplicate_IDs_and_their_subjects_and_the_overview_forms()
        ' Subject 3 has the same ICO as subject 2, which makes the one duplicate.
        Prikaz("INSERT INTO eksub (id_eksub, ico, nazev) VALUES (3, 87654321, 'Beta 2')")
        Dim c = Con()
        Dim dup = Assert.Single(DuplicitniIcoList.DejSeznamDuplicitnichIc())
        ' Both subjects with that ICO are returned, in id order.
        Assert.Equal({2, 3}, EksubFxList.DejEksubyProIco(dup.Ico).Select(Function(e) e.Id).ToArray())
        c.AktualizujDluznikyDoGreenu(Path.GetTempFileName(), Nothing)
        Dim info As New frmPreSynchroInfo(ConStr, c)
        ' These are the numbers the test expects in the second column of the counts table after
        ' the debtor transfer.
        Assert.Equal({2, 1, 2, 0}, CType(info.dgvPocty.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CInt(r(1))).ToArray())
        Dim prehled As New frmOrganizaceEksuby(ConStr, c)
        ' Only the debtor, subject 1, was sent, so the overview holds one organisation.
        Assert.Equal(1, CType(prehled.dgvOrganizace.DataSource, DataTable).Rows.Count)
    End Sub

    <Fact>
    Public Sub Settings_dialog_stores_both_connections()
        ' the Green fields are stored by the Green connection test (OK stores the Fenix side)
        Dim zpravy = Nastaveni(Sub(f)
                                   ' The address is entered without its trailing slash.
                                   Pole(Of TextBox)(f, "txtAppServer").Text = Adresa.TrimEnd("/"c)
                                   ' The wrong password makes the Green test fail, so the only
                                   ' message is the failure text. The fields are still stored, as
                                   ' the assertions below show.
                                   Pole(Of TextBox)(f, "txtPasswordHeg").Text = "spatne"
                                   Pole(Of Button)(f, "btnTestSpojeniHeg").PerformClick()
                                   Pole(Of Button)(f, "btnOk").PerformClick()
                               End Sub)
        Dim hc As New HegConnection()
        hc.LoadSavedSettings(ConStr)
        Assert.Equal({Adresa.TrimEnd("/"c), "green", "spatne"}, {hc.AppServer, hc.Login, hc.Password})
        Assert.Contains("Připojení k Helios Green NENÍ nastaveno správně", zpravy.Single())
        ' After OK the Fenix password in the registry is not stored as plain text.
        Assert.NotEqual("fenix", Registr.CtiSpolReg(Connector.KEY_FX_PWD, "", Connector.SUB_KEY))
    End Sub

    <Fact>
    Public Sub Settings_dialog_OK_stores_the_Green_fields_the_user_unlocked_and_edited()
        Nastaveni(Sub(f)
                      ' The Green fields can be edited only after the check box unlocks them.
                      Pole(Of Button)(f, "btnTestSpojeniFx").PerformClick()
                      Pole(Of CheckBox)(f, "chkUpravitHeG").Checked = True
                      Pole(Of TextBox)(f, "txtLoginHeg").Text = "jiny"
                      Pole(Of Button)(f, "btnOk").PerformClick()
                  End Sub)
        Dim hc As New HegConnection()
        hc.LoadSavedSettings(ConStr)
        ' The address keeps its stored trailing slash, because only the login was edited.
        Assert.Equal({Adresa, "jiny"}, {hc.AppServer, hc.Login})
    End Sub

    <Fact>
    Public Sub Settings_dialog_Fenix_test_with_a_wrong_password_says_so()
        Dim chyba = ""
        Dim zpravy = Nastaveni(Sub(f)
                                   Try
                                       ' A failed test followed by a passing one in the same
                                       ' dialog: the first failure must leave nothing behind that
                                       ' throws or breaks the second.
                                       Pole(Of TextBox)(f, "txtPwdFx").Text = "spatne"
                                       Pole(Of Button)(f, "btnTestSpojeniFx").PerformClick()
                                       Pole(Of TextBox)(f, "txtPwdFx").Text = "fenix"
                                       Pole(Of Button)(f, "btnTestSpojeniFx").PerformClick()
                                   Catch ex As Exception
                                       chyba = ex.Message
                                   End Try
                                   ' The dialog is closed without OK, so nothing is stored.
                                   f.Close()
                               End Sub)
        Assert.Equal("", chyba)
        Assert.Equal({"Připojení k Helios Fenix NENÍ nastaveno správně", "Připojení k Helios Fenix je nastaveno správně"}, zpravy.ToArray())
    End Sub

    <Fact>
    Public Sub Settings_dialog_Green_test_and_Storno_keep_Green_in_use()
        Dim zpravy = Nastaveni(Sub(f)
                                   Pole(Of Button)(f, "btnTestSpojeniHeg").PerformClick()
                                   Pole(Of Button)(f, "btnStorno").PerformClick()
                               End Sub)
        Assert.Equal("Připojení k Helios Fenix i k Helios Green je nastaveno správně", zpravy.Single())
        ' Storno leaves the in-use flag and the settings as they were, so a new Connector
        ' initialises.
        Assert.True(Con().Initialized)
    End Sub

    <Fact>
    Public Sub Without_arguments_the_main_window_opens_on_the_saved_connections()
        Dim hlavni As Form = Nothing
        Okna(Sub() Starter.Main({}), Function(f)
                                         ' Other windows are passed over by returning False until
                                         ' the main window shows.
                                         If TypeOf f IsNot frmMainSynchro Then Return False
                                         hlavni = f
                                         f.Close()
                                         Return True
                                     End Function)
        ' The Fenix field shows the server and the database joined by ";".
        Assert.Equal("127.0.0.1;fenix", Pole(Of TextBox)(hlavni, "txtFx").Text)
    End Sub

    <Fact>
    Public Sub A_wrong_Green_password_leaves_the_connector_uninitialised()
        ' A wrong Green password is stored, while the Fenix settings stay correct.
        Nastav(Adresa, "green", "spatne", "1")
        Dim c = Con()
        Dim msg = ""
        ' The Fenix side is ready while Green is not, and Synchronize refuses to run on an
        ' uninitialised connector.
        Assert.True(c.FenixReady)
        Assert.False(c.Initialized)
        Assert.False(c.HegConnection.VerifyHeGConnect(msg))
        Assert.Contains("401", msg)
        Assert.Throws(Of InvalidOperationException)(Sub() c.Synchronize(Nothing))
    End Sub

    <Fact>
    Public Sub A_failed_unattended_run_ends_with_an_error_code()
        Nastav(Adresa, "green", "spatne", "1")
        ' An unattended run that fails returns -1 from Main.
        Assert.Equal(-1, Starter.Main({"/s"}))
    End Sub

    <Fact>
    Public Sub With_Green_not_in_use_an_unattended_run_sends_nothing()
        ' With the flag "0" the run sends nothing and writes no log row.
        Nastav(Adresa, "green", "heslo", "0")
        Starter.Main({"/s", "/d"})
        Assert.Empty(Zaznamy("Organizace"))
        Assert.Equal(0, CInt(Prikaz("SELECT COUNT(*) FROM heg_log")))
    End Sub

    <Fact>
    Public Sub A_Green_prescription_without_payment_keeps_the_Fenix_payment()
        ' Payment 100 is partly paid in Fenix. Its Green prescription carries no payment, and the
        ' synchronisation must not overwrite the 200.
        Prikaz("UPDATE oc_platba SET uhrazeno = 200 WHERE id_platba = 100")
        Con().SynchronizePohledavek(Nothing)
        Con().Synchronize(Nothing)
        Assert.Equal(200D, CDec(Prikaz("SELECT uhrazeno FROM oc_platba WHERE id_platba = 100")))
    End Sub

    <Fact>
    Public Sub An_enforcement_prescription_of_an_unknown_organisation_is_logged_not_booked()
        ' Neither organisation 999 nor book 1 exists in Fenix.
        Green.Enter("Predpis", NovyZaznam("Kniha", "1", "Organizace", "999", "Castka", "10", "Vymahani", "1"))
        Con().SynchronizePredpisuVyp(Nothing)
        ' Still only the two payments the constructor inserted.
        Assert.Equal(2, CInt(Prikaz("SELECT COUNT(*) FROM oc_platba")))
        Assert.True(Zapsano("organizace 999 nebo kniha 1 nemá protějšek ve Fenix"))
    End Sub
End Class
