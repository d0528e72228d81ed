Imports System.IO
Imports System.Net
Imports System.Security.Cryptography.X509Certificates
Imports Syvafen.Fenix.SSL.eObec
Imports Xunit

' The eObec stand-in on https://127.0.0.1:8194/, a Fenix user mapped to the service user "jnovak" of
' department 10, and a client certificate in the user's store.
Public Class EObecFixture
    Implements IDisposable

    ''' <summary>
    ''' Login of Fenix user 9119, mapped to eObec department 10.
    ''' </summary>
    Public Const Login As String = "EOBECTEST"
    Public ReadOnly Server As EObecService.EObecServer
    Public ReadOnly Cert As X509Certificate2
    Public ReadOnly Ssl As SslConnector

    Public Sub New()
        Uzivatel(9119, Login)
        UzivatelSslList.AktualizujUzivatele(9119, SslConnector.ETypSSL.eObec, "10", "jnovak", ConStr, "", "")
        Registr.PisReg("ConfigLocation", "0")
        Registr.PisReg("eObecUrl", "https://127.0.0.1:8194/")
        Registr.PisReg("eObecKodApl", "FENIX")
        ' The HTTPS server needs its certificate prepared before Start.
        EObecService.EObecServer.PrepareServerCertificate(8194)
        Server = EObecService.EObecServer.Start(8194, "FENIX", "jnovak")
        ' This callback accepts every server certificate for the whole process, so the local HTTPS
        ' server passes validation.
        ServicePointManager.ServerCertificateValidationCallback = Function(s, c, ch, e) True
        ' The client certificate is created and imported into the user's store. Dispose removes it
        ' again.
        Cert = TestCertifikat.VytvorAImportuj(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "SSLTests-eObec")).FullName)
        ' One initialized connector is shared by all tests. Tests that need other settings build
        ' their own connector.
        Ssl = New SslConnector()
        Ssl.Initialize(GConnect, "Test", Login)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Stop()
        TestCertifikat.Odstran(Cert)
    End Sub
End Class

Public Class SSLeObecTests
    Implements IClassFixture(Of EObecFixture)

    Private ReadOnly F As EObecFixture
    ''' <summary>
    ''' The connector's methods write their error text into this ByRef argument. Tests also pass it
    ''' as the assertion message.
    ''' </summary>
    Private Chyba As String = ""

    Public Sub New(f As EObecFixture)
        Me.F = f
    End Sub

    ''' <summary>
    ''' Creates a document in file spis and returns its id. If the service refuses, the test fails
    ''' with the service's message.
    ''' </summary>
    Private Function Dokument(Optional spis As String = "S-1") As String
        Dim cj As String = "", kod As String = "", id As String = ""
        Assert.True(F.Ssl.ZalozVlastniDokument("Rozhodnutí", spis, cj, kod, id, Chyba), Chyba)
        Return id
    End Function

    <Fact>
    Public Sub Initialize_picks_certificate_stores_it_for_the_user_and_tests_connection()
        Assert.True(F.Ssl.Initialized)
        ' Initialize must have saved the chosen certificate's serial number under SslEobecCert,
        ' and that serial must still resolve to a certificate.
        Dim sn = Syvafen.Fenix.SpolecneKlient.SauUzivNastaveni.GetForUser(ConStr, "SslEobecCert", 9119)
        Assert.NotNull(SslConnector.GetCertBySerialNumber(sn))
        Assert.True(F.Ssl.TestovatSpojeni(Chyba), Chyba)
        ' a later start finds the stored certificate and is initialized too
        Dim dalsi As New SslConnector()
        ' A second connector must initialize from the stored serial number.
        Assert.True(dalsi.Initialize(GConnect, "Test", EObecFixture.Login))
    End Sub

    <Fact>
    Public Sub InitializeOledb_loads_the_users_mapping()
        Dim sc As New SslConnector()
        ' InitializeOledb takes the connection string instead of GConnect.
        Assert.True(sc.InitializeOledb(ConStr, "Test", EObecFixture.Login))
        Assert.True(sc.TestovatSpojeni(Chyba), Chyba)
    End Sub

    <Fact>
    Public Sub TestovatSpojeni_reports_an_unknown_application_code()
        ' The new application code is read by a connector created after the change. Finally
        ' restores the code because other tests share the registry value.
        Registr.PisReg("eObecKodApl", "JINA")
        Try
            Dim sc As New SslConnector()
            sc.Initialize(GConnect, "Test", EObecFixture.Login)
            Assert.False(sc.TestovatSpojeni(Chyba))
            Assert.Contains("JINA", Chyba)
        Finally
            Registr.PisReg("eObecKodApl", "FENIX")
        End Try
    End Sub

    <Fact>
    Public Sub DejCislenik_reads_the_services_code_list_and_gives_person_types()
        Dim zpusob = F.Ssl.DejCislenik(SslConnector.ETypCiselniku.ZPUSOB, Chyba)
        Assert.Equal("Datová schránka", zpusob.Polozka(1).Text)
        Dim osoby = F.Ssl.DejCislenik(SslConnector.ETypCiselniku.TYP_OSOBA, Chyba)
        ' Person types are expected as FO then PO.
        Assert.Equal({"FO", "PO"}, {osoby.Polozka(0).Kod, osoby.Polozka(1).Kod})
    End Sub

    <Fact>
    Public Sub ZalozVlastniDokument_returns_id_reference_number_and_barcode()
        Dim cj As String = "", kod As String = "", id As String = ""
        Assert.True(F.Ssl.ZalozVlastniDokument("Výzva", "S-2", cj, kod, id, Chyba))
        ' DocumentState gives name, state and a third value that is "0" here and "1" once a file
        ' is stored.
        Assert.Equal({"Výzva", "nevyrizen", "0"}, F.Server.DocumentState(id))
        Assert.StartsWith("MU/" & id, cj)
        Assert.NotEmpty(kod)
    End Sub

    <Fact>
    Public Sub UlozSoubor_stores_the_file_and_refuses_an_empty_one()
        Dim id = Dokument(), idSouboru As String = ""
        Assert.True(F.Ssl.UlozSoubor(id, {1, 2, 3}, "a.pdf", "A", idSouboru, Chyba))
        Assert.Equal("1", F.Server.DocumentState(id)(2))
        ' An empty byte array is refused with a fixed message.
        Assert.False(F.Ssl.UlozSoubor(id, New Byte() {}, "b.pdf", "B", idSouboru, Chyba))
        Assert.Equal("Soubor je prázdný", Chyba)
    End Sub

    <Fact>
    Public Sub ZalozVypraveni_and_NactiDoruceni_give_the_delivery_into_a_data_box()
        ' vysledek starts at -1, outside the named values, so the test can tell whether
        ' NactiDoruceni wrote it.
        Dim id = Dokument(), vyp As String = "", kod As String = "", datum As Date, vysledek = CType(-1, SslConnector.EVysledekDoruceni)
        Assert.True(F.Ssl.ZalozVypraveni(id, SslConnector.ETyoOsobyVypraveni.PO, "", "", "Nábřežní", "1", "", "", "Brno", "60200", "", "CZ", "", Date.MinValue, "abc123x", "12345678", "Firma", "Firma", "2", "2", "1", vyp, kod, Chyba), Chyba)
        Assert.True(F.Ssl.NactiDoruceni(vyp, datum, vysledek, Chyba))
        Assert.Equal(SslConnector.EVysledekDoruceni.DORUCENO, vysledek)
    End Sub

    <Fact>
    Public Sub NactiDoruceni_leaves_the_outputs_of_an_undelivered_letter()
        ' A natural person without a data box. For an undelivered letter, NactiDoruceni still
        ' returns True but leaves both preset outputs unchanged.
        Dim id = Dokument(), vyp As String = "", kod As String = "", datum As Date = #1/1/2000#, vysledek = CType(-1, SslConnector.EVysledekDoruceni)
        Assert.True(F.Ssl.ZalozVypraveni(id, SslConnector.ETyoOsobyVypraveni.FO, "Jan", "Novák", "Dlouhá", "5", "", "", "Brno", "60200", "", "CZ", "", #5/1/1970#, "", "", "", "Jan Novák", "1", "2", "1", vyp, kod, Chyba), Chyba)
        Assert.True(F.Ssl.NactiDoruceni(vyp, datum, vysledek, Chyba))
        Assert.Equal(CType(-1, SslConnector.EVysledekDoruceni), vysledek)
        Assert.Equal(#1/1/2000#, datum)
    End Sub

    <Fact>
    Public Sub ZmenDokumentNazev_renames_the_document()
        Dim id = Dokument()
        Assert.True(F.Ssl.ZmenDokumentNazev(id, "Rozhodnutí o poplatku", Chyba))
        Assert.Equal("Rozhodnutí o poplatku", F.Server.DocumentState(id)(0))
    End Sub

    <Fact>
    Public Sub VyridDokument_settles_once_and_passes_on_the_services_refusal()
        Dim id = Dokument()
        Assert.True(F.Ssl.VyridDokument(id, Chyba))
        ' Settling a second time fails and passes the service's refusal through Chyba.
        Assert.False(F.Ssl.VyridDokument(id, Chyba))
        Assert.Contains("již vyřízen", Chyba)
    End Sub

    <Fact>
    Public Sub StornoDokumentu_cancels_the_document()
        Dim id = Dokument()
        Assert.True(F.Ssl.StornoDokumentu(id, Chyba))
        Assert.Equal("stornovan", F.Server.DocumentState(id)(1))
    End Sub

    <Fact>
    Public Sub VratSpisZExtApp_returns_a_file_the_application_holds()
        Dokument("S-9")
        ' S-9 is held once a document was created in it. An unknown file returns False.
        Assert.True(F.Ssl.VratSpisZExtApp("S-9", Chyba), Chyba)
        Assert.False(F.Ssl.VratSpisZExtApp("S-404", Chyba))
    End Sub

    <Fact>
    Public Sub UzivatelSslList_lists_ginis_users_with_password_and_system_id_in_their_places()
        ' The user is mapped to Ginis only for this test. Finally restores the eObec mapping with
        ' department 10, which the fixture and other tests rely on.
        UzivatelSslList.AktualizujUzivatele(9119, SslConnector.ETypSSL.Ginis, "", "jnovak", ConStr, "tajne", "FENIX")
        Try
            Dim u = UzivatelSslList.DejSeznamUzivatelu(SslConnector.ETypSSL.Ginis, ConStr).Single(Function(x) x.IdUzivatel = 9119)
            Assert.Equal({"jnovak", "tajne", "FENIX"}, {u.UzivatelSsl, u.HesloSSL, u.IxsExt})
            ' The expected user name joins IxsExt and the service login with a backslash.
            Assert.Equal("FENIX\jnovak", New UzivatelSsl(EObecFixture.Login, SslConnector.ETypSSL.Ginis, ConStr).UzivatelProPosliZpravuVratVysledek)
        Finally
            UzivatelSslList.AktualizujUzivatele(9119, SslConnector.ETypSSL.eObec, "10", "jnovak", ConStr, "", "")
        End Try
    End Sub

End Class
