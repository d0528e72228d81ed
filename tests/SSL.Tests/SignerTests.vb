Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports System.Windows.Forms
Imports Syvafen.Fenix.Signer
Imports Xunit

' A signing certificate in the user's store, a file to sign, the signer connected to the database.
Public Class SignerFixture
    Implements IDisposable

    ''' <summary>
    ''' All signed files go into one temp folder; Soubor gives each file a Guid name so tests do not
    ''' overwrite each other's files or signatures.
    ''' </summary>
    Public ReadOnly Dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "SSLTests-Signer")).FullName
    ''' <summary>
    ''' The test certificate is imported once for the whole class and removed in Dispose.
    ''' </summary>
    Public ReadOnly Cert As X509Certificate2 = TestCertifikat.VytvorAImportuj(Dir)
    Public ReadOnly Signer As New Singner()

    Public Sub New()
        ' The signer needs its database connection for stored certificates; if this fails, the
        ' fixture fails to build and every test in the class fails.
        Assert.True(Signer.InitializeDbConnection(GConnect, "MSSQL"))
    End Sub

    Public Function Soubor(obsah As String) As String
        ' The "N" format gives 32 hex digits with no dashes, so the ".txt" file name has no other
        ' dots and ChangeExtension maps it cleanly to ".p7s".
        Dim cesta = Path.Combine(Dir, Guid.NewGuid().ToString("N") & ".txt")
        File.WriteAllText(cesta, obsah)
        Return cesta
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        TestCertifikat.Odstran(Cert)
    End Sub
End Class

Public Class SignerTests
    Implements IClassFixture(Of SignerFixture)

    Private ReadOnly F As SignerFixture
    ''' <summary>
    ''' This is the ByRef message target for OveritPodpisSouboru; no test reads it.
    ''' </summary>
    Private Zprava As String = ""

    Public Sub New(f As SignerFixture)
        Me.F = f
        ' xUnit builds a new instance for each test, so any certificate stored under TEST049 by an
        ' earlier test is deleted before each one.
        Prikaz("DELETE FROM usp_certifikat WHERE klic = ?", "TEST049")
    End Sub

    ''' <summary>Stores the store's certificate under TEST049 through the signer's dialog, with a password.</summary>
    Private Sub UlozCertifikat(heslo As String)
        Dim info As String = Nothing
        ' The signer's call shows frmUlozeniCertSigner modally, and the handler fills it from the
        ' timer tick. The save click is queued with BeginInvoke so it runs after the tick's
        ' handler returns, and True stops the form from being handled again.
        Okna(Sub() info = F.Signer.VyberAUlozCertifikatDoDb("TEST049"),
             Function(frm)
                 If frm.GetType().Name <> "frmUlozeniCertSigner" Then Return False
                 Pole(Of Button)(frm, "btnVybratCert").PerformClick()
                 Pole(Of TextBox)(frm, "txtPopis").Text = "Podpis faktur"
                 ' Requiring a password and entering it twice sets up the prompt that the signing
                 ' and deletion tests answer with Heslo.
                 Pole(Of CheckBox)(frm, "chkVyzadovatHeslo").Checked = True
                 Pole(Of TextBox)(frm, "txtHeslo1").Text = heslo
                 Pole(Of TextBox)(frm, "txtHeslo2").Text = heslo
                 Dim ulozit = Pole(Of Button)(frm, "btnUlozit")
                 frm.BeginInvoke(New Action(AddressOf ulozit.PerformClick))
                 Return True
             End Function)
        ' The returned info starts with the stored certificate's subject.
        Assert.StartsWith("CN=Fenix test podpisu", info)
    End Sub

    ''' <summary>Answers the password dialog (frmKontrolaHesla) with zadane, then cancels it if it stays open.</summary>
    Private Function Heslo(zadane As String) As Func(Of Form, Boolean)
        ' This flag is captured by the returned lambda and persists across timer ticks and across
        ' prompts shown during the same Okna call.
        Dim zadano As Boolean = False
        Return Function(frm)
                   If frm.GetType().Name <> "frmKontrolaHesla" Then Return False
                   If zadano Then
                       ' A second password dialog, seen after the one answer has been used, is
                       ' cancelled so a repeated prompt cannot hang the test.
                       frm.DialogResult = DialogResult.Cancel
                       Return True
                   End If
                   zadano = True
                   Pole(Of TextBox)(frm, "txtHeslo").Text = zadane
                   Dim ok = Pole(Of Button)(frm, "btnOK")
                   ' OK is queued rather than clicked inside the tick. Returning False takes the
                   ' form out of the handled set, so the branch above can catch it on a later
                   ' tick.
                   frm.BeginInvoke(New Action(AddressOf ok.PerformClick))
                   Return False
               End Function
    End Function

    <Fact>
    Public Sub PodepsatSoubor_writes_a_p7s_that_verifies_and_names_the_signer()
        Dim soubor = F.Soubor("Faktura 42"), nazev As String = "", slozka As String = ""
        ' Without a key argument, the signer signs with the certificate from the store; nazev and
        ' slozka come back ByRef as the signature's file name and folder.
        Assert.True(F.Signer.PodepsatSoubor(soubor, "SHA256", True, True, nazev, slozka))
        Dim p7s = Path.Combine(slozka, nazev)
        ' The signature is placed beside the file with the extension swapped; for example,
        ' "…\abc.txt" gives "…\abc.p7s".
        Assert.Equal(Path.ChangeExtension(soubor, ".p7s"), p7s)
        Dim stav = F.Signer.OveritPodpisSouboru(soubor, p7s, Zprava)
        ' Either OK state passes; the test cares that the signature matches the file, not how the
        ' certificate is rated.
        Assert.Contains(stav, {Singner.EStavOvereniPodpisu.Podpis_OK, Singner.EStavOvereniPodpisu.Podpis_OK_CertifikatNeoveren})
        Assert.Equal("CN=Fenix test podpisu", F.Signer.DejPodpisInfo(p7s).CertSubjekt)
    End Sub

    <Fact>
    Public Sub OveritPodpisSouboru_finds_a_changed_file()
        Dim soubor = F.Soubor("Faktura 43"), nazev As String = "", slozka As String = ""
        F.Signer.PodepsatSoubor(soubor, "SHA256", True, True, nazev, slozka)
        ' Appending text after signing changes the content, so the signature no longer matches the
        ' file.
        File.AppendAllText(soubor, " a dodatek")
        Assert.Equal(Singner.EStavOvereniPodpisu.Podpis_NOT_OK, F.Signer.OveritPodpisSouboru(soubor, Path.Combine(slozka, nazev), Zprava))
    End Sub

    <Fact>
    Public Sub A_certificate_stored_in_the_DB_signs_after_its_password_is_given()
        UlozCertifikat("tajne")
        Dim soubor = F.Soubor("Faktura 44"), nazev As String = "", slozka As String = "", vysledek As Boolean
        ' Passing "TEST049" with False signs with the certificate stored in the database. That
        ' certificate's password prompt is answered by Heslo, and any message boxes are joined
        ' into the assert's failure text.
        Dim zpravy = Okna(Sub() vysledek = F.Signer.PodepsatSoubor(soubor, "SHA256", False, True, nazev, slozka, "TEST049"), Heslo("tajne"))
        Assert.True(vysledek, String.Join("; ", zpravy))
        Assert.Equal("CN=Fenix test podpisu", F.Signer.DejPodpisInfo(Path.Combine(slozka, nazev)).CertSubjekt)
        Assert.NotEqual(Singner.EStavOvereniPodpisu.Podpis_NOT_OK, F.Signer.OveritPodpisSouboru(soubor, Path.Combine(slozka, nazev), Zprava))
    End Sub

    <Fact>
    Public Sub A_wrong_password_refuses_signing_with_the_stored_certificate()
        UlozCertifikat("tajne")
        Dim soubor = F.Soubor("Faktura 45"), vysledek As Boolean = True
        ' Empty literals stand in for the ByRef name and folder, which this test does not need.
        Dim zpravy = Okna(Sub() vysledek = F.Signer.PodepsatSoubor(soubor, "SHA256", False, True, "", "", "TEST049"), Heslo("spatne"))
        Assert.False(vysledek)
        ' The refusal is shown as a message box that Okna records.
        Assert.Contains("Zadané heslo není správné.", zpravy)
        ' A refused signing leaves no .p7s file beside the source.
        Assert.False(File.Exists(Path.ChangeExtension(soubor, ".p7s")))
    End Sub

    <Fact>
    Public Sub VymazCertifikatZDb_deletes_the_stored_certificate()
        UlozCertifikat("tajne")
        Dim smazano As Integer
        ' Deletion asks for the stored certificate's password too, so the same Heslo answer is
        ' needed; the result is the number of rows deleted.
        Okna(Sub() smazano = F.Signer.VymazCertifikatZDb("TEST049"), Heslo("tajne"))
        Assert.Equal(1, smazano)
        ' Once the row is gone, the info for that key is an empty string.
        Assert.Equal("", F.Signer.DejCertifikatDbInfo("TEST049"))
    End Sub

    <Fact>
    Public Sub ZobrazCertifikatPodpisu_shows_the_signers_certificate()
        Dim soubor = F.Soubor("Faktura 46"), nazev As String = "", slozka As String = "", detail As String = Nothing
        F.Signer.PodepsatSoubor(soubor, "SHA256", True, True, nazev, slozka)
        Okna(Sub() F.Signer.ZobrazCertifikatPodpisu(Path.Combine(slozka, nazev)),
             Function(dlg)
                 ' This dialog is recognised by its caption, not by its type name.
                 If dlg.Text <> "Certifikát" Then Return False
                 ' Find is called with False, so txtDetail must be a direct child of the dialog.
                 detail = dlg.Controls.Find("txtDetail", False)(0).Text
                 dlg.Close()
                 Return True
             End Function)
        Assert.StartsWith("Vydáno pro: CN=Fenix test podpisu", detail)
    End Sub

End Class
