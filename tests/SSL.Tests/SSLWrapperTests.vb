Imports System.IO
Imports Syvafen.Fenix.SSL.eObec
Imports Syvafen.Fenix.SSL.Wrapper
Imports Xunit
Imports Wrapper = Syvafen.Fenix.SSL.Wrapper.SslConnector
Imports ETypSSL = Syvafen.Fenix.SSL.eObec.SslConnector.ETypSSL

' The Ginis stand-in on http://127.0.0.1:8196/ with two incoming invoices (one of them with no
' attachment) for the service user FENIX\jnovak, and the Athena stand-in on 8197 for "novak".
Public Class WrapperFixture
    Implements IDisposable

    ''' <summary>
    ''' Login of the Fenix user (id 9165) that every connector is built for.
    ''' </summary>
    Public Const Login As String = "WRAPTEST"
    ''' <summary>
    ''' Field initializers start both servers before the constructor body runs. Their credentials
    ''' must match what Konektor stores for the user.
    ''' </summary>
    Public ReadOnly Ginis As GinisService.GinisServer = GinisService.GinisServer.Start(8196, "FENIX\jnovak", "tajne")
    Public ReadOnly Athena As AthenaService.AthenaServer = AthenaService.AthenaServer.Start(8197, "novak", "heslo1")
    ''' <summary>
    ''' Service ids of the invoices dated five days and one day back. The newer one must be listed
    ''' first.
    ''' </summary>
    Public ReadOnly Starsi, Novejsi As String

    ''' <summary>
    ''' Seeds two invoices and one request for the test user, plus an invoice for another user that
    ''' must never show in the test user's list. Athena gets one incoming document.
    ''' </summary>
    Public Sub New()
        Uzivatel(9165, Login)
        Registr.PisReg("ConfigLocation", "0")
        CConfiguration.ZapisParametrSsl(ConStr, "GinisUrlSSL", "http://127.0.0.1:8196/ssl/")
        CConfiguration.ZapisParametrSsl(ConStr, "GinisUrlGIN", "http://127.0.0.1:8196/gin/")
        CConfiguration.ZapisParametrSsl(ConStr, "AthenaUrl", "http://127.0.0.1:8197/")
        Ginis.AddType("FAKT", "Faktura došlá")
        Ginis.AddType("ZAD", "Žádost")
        Dim firma = Ginis.AddSubject("Dodavatel s.r.o.", "12345678", Nothing, Nothing)
        Starsi = Ginis.AddDocument("FENIX\jnovak", "Faktura 17", "FAKT", firma, Date.Today.AddDays(-5), "f17.pdf", Text.Encoding.UTF8.GetBytes("faktura 17"))
        Novejsi = Ginis.AddDocument("FENIX\jnovak", "Faktura 18", "FAKT", firma, Date.Today.AddDays(-1), "f18.pdf", Text.Encoding.UTF8.GetBytes("faktura 18"))
        Ginis.AddDocument("FENIX\jnovak", "Žádost o splátky", "ZAD", Nothing, Date.Today, "z.pdf", Text.Encoding.UTF8.GetBytes("žádost"))
        Ginis.AddDocument("FENIX\jiny", "Cizí faktura", "FAKT", firma, Date.Today, "c.pdf", Text.Encoding.UTF8.GetBytes("cizí"))
        Athena.AddIncoming("Žádost o vrácení přeplatku", "Odběratel a.s.", "xyz789q", Date.Today.AddDays(-3))
    End Sub

    ''' <summary>A connector of the given records service for the test user.</summary>
    Public Function Konektor(typ As String) As Wrapper
        ' The mapping is rewritten on every call because one test stores a wrong password. Any
        ' other typ, such as "eObec", only writes TypSsl, which Konstruktor then refuses.
        If typ = "Ginis" Then UzivatelSslList.AktualizujUzivatele(9165, ETypSSL.Ginis, "", "jnovak", ConStr, "tajne", "FENIX")
        If typ = "Athena" Then UzivatelSslList.AktualizujUzivatele(9165, ETypSSL.Athena, "", "novak", ConStr, "heslo1", "")
        ' TypSsl must be written before Konstruktor, which builds the connector for the service
        ' named here.
        CConfiguration.ZapisParametrSsl(ConStr, "TypSsl", typ)
        Dim ssl As New Wrapper()
        ssl.Konstruktor(Login, GConnect, "FAKTURY")
        Return ssl
    End Function

    ''' <summary>
    ''' As a class fixture, this runs once after all tests of SSLWrapperTests.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Ginis.Stop()
        Athena.Stop()
    End Sub
End Class

''' <summary>
''' All tests share one fixture and its server state. Each test calls Konektor first, so it starts
''' from the correct service and user mapping.
''' </summary>
Public Class SSLWrapperTests
    Implements IClassFixture(Of WrapperFixture)

    Private ReadOnly F As WrapperFixture

    Public Sub New(f As WrapperFixture)
        Me.F = f
    End Sub

    ''' <summary>
    ''' Other methods take the local IDDokumentu, so the service id is looked up among documents of
    ''' all types. Single fails unless exactly one document matches.
    ''' </summary>
    Private Function IdDok(ssl As Wrapper, ginisId As String) As Integer
        Return ssl.DejSeznamDokumentu("", 0, Nothing, Nothing, Wrapper.enPriznakSpisu.Pisemnost, 0).Single(Function(d) d.IDDokumentuGin = ginisId).IDDokumentu
    End Function

    ''' <summary>
    ''' Each call writes a new uniquely named temp file, so uploads never collide.
    ''' </summary>
    Private Shared Function Soubor(obsah As String) As String
        Dim cesta = Path.Combine(Path.GetTempPath(), "ssl-test-" & Guid.NewGuid().ToString("N") & ".txt")
        File.WriteAllText(cesta, obsah)
        Return cesta
    End Function

    <Fact>
    Public Sub Konstruktor_refuses_the_services_it_does_not_serve()
        ' The exception type is checked by name.
        Dim ex = Assert.ThrowsAny(Of Exception)(Sub() F.Konektor("eObec"))
        Assert.Equal("SslWrapperException", ex.GetType().Name)
        Assert.Contains("není implementován", ex.Message)
    End Sub

    <Fact>
    Public Sub TestWS_gives_the_ginis_ws_info_answer()
        Assert.Contains(GinisService.GinisServer.FunctionOf("FENIX\jnovak"), F.Konektor("Ginis").TestWS())
    End Sub

    <Fact>
    Public Sub A_wrong_ginis_password_ends_in_the_services_refusal()
        ' The first call sets TypSsl to Ginis. The mapping is then overwritten with a wrong
        ' password, and a fresh connector is built so it picks up that password.
        F.Konektor("Ginis")
        UzivatelSslList.AktualizujUzivatele(9165, ETypSSL.Ginis, "", "jnovak", ConStr, "spatne", "FENIX")
        Dim ssl As New Wrapper()
        ssl.Konstruktor(WrapperFixture.Login, GConnect, "FAKTURY")
        Dim ex = Assert.ThrowsAny(Of Exception)(Sub() ssl.TestWS())
        ' The refusal arrives wrapped, and GetBaseException reaches the innermost message.
        Assert.Contains("Chybné heslo", ex.GetBaseException().Message)
    End Sub

    <Fact>
    Public Sub DejSeznamTypuDokumentu_lists_the_document_types()
        Assert.Equal({"Faktura došlá", "Žádost"}, F.Konektor("Ginis").DejSeznamTypuDokumentu(Date.MinValue).Select(Function(t) t.Nazev).ToArray())
    End Sub

    <Fact>
    Public Sub DejSeznamDokumentu_gives_the_users_documents_of_a_type_newest_first_with_sender()
        ' Only FAKT documents of the mapped user are expected: the request and the other user's
        ' invoice stay out, and the newer invoice comes first.
        Dim seznam = F.Konektor("Ginis").DejSeznamDokumentu("FAKT", 0, Nothing, Nothing, Wrapper.enPriznakSpisu.Pisemnost, 0)
        Assert.Equal({F.Novejsi, F.Starsi}, seznam.Select(Function(d) d.IDDokumentuGin).ToArray())
        Assert.Equal("Dodavatel s.r.o.", seznam(0).Odesilatel.ObchodniJmeno)
    End Sub

    <Fact>
    Public Sub DejDokument_reads_a_document_without_attachments()
        Dim ssl = F.Konektor("Ginis")
        Dim dok = ssl.DejDokument(IdDok(ssl, F.Starsi))
        ' The single entry in SezSouboru is the main image, f17.pdf.
        Assert.Equal({"Faktura 17", "Faktura došlá", "f17.pdf"}, {dok.Vec, dok.TypDokumentu.Nazev, dok.SezSouboru.Single().JmenoSouboru})
    End Sub

    <Fact>
    Public Sub DejSoubor_downloads_the_main_image()
        Dim ssl = F.Konektor("Ginis")
        ' Index 0 with Obraz selects the main image. DejSoubor returns the path of a downloaded
        ' file.
        Assert.Equal("faktura 18", File.ReadAllText(ssl.DejSoubor(IdDok(ssl, F.Novejsi), 0, Wrapper.enTypVazbySouboru.Obraz)))
    End Sub

    <Fact>
    Public Sub VlozSouborKPisemnosti_adds_an_attachment_that_is_then_downloaded_by_its_local_id()
        Dim ssl = F.Konektor("Ginis"), id = IdDok(ssl, F.Novejsi)
        ' The returned local id must work both for downloading and in the document's file list.
        Dim idSouboru = ssl.VlozSouborKPisemnosti(id, Wrapper.enTypVazbySouboru.Priloha, "Likvidační list", Soubor("likvidace"))
        Assert.Equal("likvidace", File.ReadAllText(ssl.DejSoubor(id, idSouboru, Wrapper.enTypVazbySouboru.Priloha)))
        Assert.Contains(idSouboru, ssl.DejDokument(id).SezSouboru.Select(Function(s) s.IdSouboru))
    End Sub

    <Fact>
    Public Sub NastavDokumentPrevzatKeZpracovani_takes_over_and_releases()
        Dim ssl = F.Konektor("Ginis"), id = IdDok(ssl, F.Starsi)
        ' Taking over twice is refused with "již převzat". Releasing afterwards must clear the
        ' taken-over state on the server.
        ssl.NastavDokumentPrevzatKeZpracovani(id, True)
        Assert.True(F.Ginis.IsTakenOver(F.Starsi))
        Assert.Contains("již převzat", Assert.ThrowsAny(Of Exception)(Sub() ssl.NastavDokumentPrevzatKeZpracovani(id, True)).GetBaseException().Message)
        ssl.NastavDokumentPrevzatKeZpracovani(id, False)
        Assert.False(F.Ginis.IsTakenOver(F.Starsi))
    End Sub

    <Fact>
    Public Sub Athena_TestWS_and_the_documents_to_process()
        Dim ssl = F.Konektor("Athena")
        Assert.Contains(">novak</DisplayName_User>", ssl.TestWS())
        ' With an empty type and Neurceno, the first entry is the single incoming document seeded
        ' by the fixture.
        Dim dok = ssl.DejSeznamDokumentu("", 0, Nothing, Nothing, Wrapper.enPriznakSpisu.Neurceno, 0).First()
        Assert.Equal("Odběratel a.s.", dok.Odesilatel.ObchodniJmeno)
        Assert.Equal(dok.CJ, ssl.DejDokument(dok.IDDokumentu).CJ)
    End Sub

    <Fact>
    Public Sub Athena_ZalozPisemnost_and_VlozSouborKPisemnosti()
        Dim ssl = F.Konektor("Athena")
        Dim nova = ssl.ZalozPisemnost("Vyúčtování")
        Dim idSouboru = ssl.VlozSouborKPisemnosti(nova.IDDokumentu, Wrapper.enTypVazbySouboru.Obraz, "Vyúčtování", Soubor("vyúčtování"))
        Dim s = ssl.DejDokument(nova.IDDokumentu).SezSouboru.Single()
        ' The new document must hold exactly one file, with the returned id and the Obraz link
        ' type.
        Assert.Equal({idSouboru, Wrapper.enTypVazbySouboru.Obraz}, {s.IdSouboru, CInt(s.TypVazbySouboru)})
    End Sub

    <Fact>
    Public Sub Athena_NajdiNeboZalozPisemnost_and_VlozNeboZaktualizujSoubor_keep_one_document_per_identifier()
        ' The Athena server keeps its state for the whole class, so a random identifier keeps runs
        ' apart.
        Dim ssl = F.Konektor("Athena"), ident = "FV-" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim p = ssl.NajdiNeboZalozPisemnost(ident, "Faktura vydaná")
        ' A freshly created document has no file yet, so IdSouboru is 0.
        Assert.Equal(0, p.IdSouboru)
        Dim prvni = ssl.VlozNeboZaktualizujSoubor(ident, "Faktura vydaná", Soubor("verze 1"))
        Dim druha = ssl.VlozNeboZaktualizujSoubor(ident, "Faktura vydaná", Soubor("verze 2"))
        ' Both uploads must land in the same document. The content check then shows the second
        ' upload replaced the file instead of adding one.
        Assert.Equal({p.IdPisemnost, p.IdPisemnost}, {prvni.IdPisemnost, druha.IdPisemnost})
        ' A different title ("x") still finds the same document by identifier.
        Assert.Equal("verze 2", Text.Encoding.UTF8.GetString(F.Athena.FileContent(p.IdPisemnost, ssl.NajdiNeboZalozPisemnost(ident, "x").IdSouboru)))
    End Sub

    <Fact>
    Public Sub A_ginis_call_clears_its_log_files_older_than_ten_days()
        ' The 11-day-old log is past the ten-day limit and must be deleted by the call; the fresh
        ' one must survive.
        Dim stary = Path.Combine(Path.GetTempPath(), "Fx-1.request.log"), novy = Path.Combine(Path.GetTempPath(), "Fx-2.request.log")
        File.WriteAllText(stary, "") : File.WriteAllText(novy, "")
        File.SetLastWriteTime(stary, Date.Now.AddDays(-11))
        F.Konektor("Ginis").TestWS()
        Assert.Equal({False, True}, {File.Exists(stary), File.Exists(novy)})
    End Sub

End Class
