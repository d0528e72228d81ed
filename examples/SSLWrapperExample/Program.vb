Imports System.IO
Imports Syvafen.Fenix.SSL.eObec
Imports Syvafen.Fenix.SSL.Wrapper

' Does the legacy host's part for 065: the records-service user mapping and settings are in place (as
' SSLkonfig leaves them); the host creates the COM class SslConnector by its ProgId, calls
' Konstruktor(login, gConnect, modul) and its jobs, first against the Ginis stand-in
' (stubs/GinisService: incoming documents to read, download, take over and add files to), then
' against the Athena stand-in (stubs/AthenaService). Needs the database (db/start.sh).
' Arguments: [ginis port] [athena port] (default 8096, 8097).
Module Program

    ''' <summary>
    ''' This login must match login_uziv in the row inserted below, because Konstruktor finds its
    ''' user by it.
    ''' </summary>
    Const Login As String = "SSLWRAP"
    Const GConnect As String = "ODBC;DSN=Fenix;SERVER=127.0.0.1;DATABASE=fenix;UID=fenix;PWD=fenix"

    Function Main(args As String()) As Integer
        ' CInt throws on a port argument that is not a number.
        Dim portGinis = If(args.Length > 0, CInt(args(0)), 8096)
        Dim portAthena = If(args.Length > 1, CInt(args(1)), 8097)
        ' Turns the DSN-style string into a .NET connection string. The OleDb connection and the
        ' library's settings calls use that string, while Konstruktor receives the DSN-style one.
        Dim conStr = Syvafen.Fenix.SpolecneKlient.SpojeniDb.GetNetConstrFromDsnConnect(GConnect)
        Using cn As New OleDbConnection(conStr)
            cn.Open()
            ' Deleting before inserting makes reruns repeatable with the fixed id 9065. OleDb
            ' parameters are positional, so the names are ignored and the order of adding must
            ' match the question marks: id, id, login, description.
            Using cmd As New OleDbCommand("DELETE FROM uzivatel WHERE id_uziv = ?; INSERT INTO uzivatel (id_uziv, login_uziv, popis_uziv) VALUES (?, ?, ?)", cn)
                cmd.Parameters.AddWithValue("a", 9065) : cmd.Parameters.AddWithValue("b", 9065)
                cmd.Parameters.AddWithValue("c", Login) : cmd.Parameters.AddWithValue("d", "Příklad spisové služby")
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Registr.PisReg("ConfigLocation", "0")

        ' --- Ginis ---
        Dim ginis = GinisService.GinisServer.Start(portGinis, "FENIX\jnovak", "tajne")
        ' Both documents below use this type, so listing by "FAKT" returns both.
        ginis.AddType("FAKT", "Faktura došlá")
        Dim odesilatel = ginis.AddSubject("Dodavatel s.r.o.", "12345678", Nothing, Nothing)
        ginis.AddDocument("FENIX\jnovak", "Faktura 2025/17", "FAKT", odesilatel, Date.Today.AddDays(-2), "faktura17.pdf", Text.Encoding.UTF8.GetBytes("%PDF faktura 17"))
        ginis.AddDocument("FENIX\jnovak", "Faktura 2025/18", "FAKT", odesilatel, Date.Today.AddDays(-1), "faktura18.pdf", Text.Encoding.UTF8.GetBytes("%PDF faktura 18"))
        ' Maps user 9065 to the service account with its password and domain. The Athena section
        ' later rewrites this mapping for the same user.
        UzivatelSslList.AktualizujUzivatele(9065, Syvafen.Fenix.SSL.eObec.SslConnector.ETypSSL.Ginis, "", "jnovak", conStr, "tajne", "FENIX")
        ' TypSsl selects which service Konstruktor connects to. The two URLs point at the local
        ' server's paths.
        CConfiguration.ZapisParametrSsl(conStr, "TypSsl", "Ginis")
        CConfiguration.ZapisParametrSsl(conStr, "GinisUrlSSL", "http://127.0.0.1:" & portGinis & "/ssl/")
        CConfiguration.ZapisParametrSsl(conStr, "GinisUrlGIN", "http://127.0.0.1:" & portGinis & "/gin/")

        Dim ssl = CreateObject("Syvafen.Fenix.SSL.Wrapper.SslConnector")
        ' Konstruktor must be called before any job. It reads the user mapping and the settings
        ' written above.
        ssl.Konstruktor(Login, GConnect, "FAKTURY")
        Console.WriteLine("Konstruktor (Ginis): " & ssl.TypSSL.ToString() & ", verze " & ssl.GetVersion())
        Console.WriteLine("TestWS: " & Left(ssl.TestWS(), 120) & "…")
        For Each t In ssl.DejSeznamTypuDokumentu(Date.MinValue)
            Console.WriteLine("DejSeznamTypuDokumentu: " & t.IdTypuDokumentu & " " & t.Nazev)
        Next
        Dim seznam = ssl.DejSeznamDokumentu("FAKT", 0, Nothing, Nothing, Syvafen.Fenix.SSL.Wrapper.SslConnector.enPriznakSpisu.Pisemnost, 0)
        For Each d In seznam
            Console.WriteLine("DejSeznamDokumentu: " & d.IDDokumentu & " (" & d.IDDokumentuGin & ") " & d.Vec & ", podáno " & d.DatumPodani.ToShortDateString() & ", od " & d.Odesilatel.ObchodniJmeno)
        Next
        ' seznam(0) assumes the list is not empty. IDDokumentu is the id the connector takes,
        ' while IDDokumentuGin is the one the server's own methods take.
        Dim id As Integer = seznam(0).IDDokumentu
        Dim dok = ssl.DejDokument(id)
        Console.WriteLine("DejDokument: " & dok.Vec & ", " & dok.CJ & ", typ " & dok.TypDokumentu.Nazev & ", souborů " & dok.SezSouboru.Length)
        ' Asks for file 0 with the Obraz link and returns a local path, whose content is printed
        ' to compare with the bytes added to the server.
        Dim cesta As String = ssl.DejSoubor(id, 0, Syvafen.Fenix.SSL.Wrapper.SslConnector.enTypVazbySouboru.Obraz)
        Console.WriteLine("DejSoubor: " & cesta & " = '" & File.ReadAllText(cesta) & "'")
        Dim priloha = Path.Combine(Path.GetTempPath(), "likvidacni-list.txt")
        File.WriteAllText(priloha, "Likvidační list k faktuře")
        ' The returned file id is used next to read the attachment back and compare it with the
        ' text written to priloha.
        Dim idSoub As Integer = ssl.VlozSouborKPisemnosti(id, Syvafen.Fenix.SSL.Wrapper.SslConnector.enTypVazbySouboru.Priloha, "Likvidační list", priloha)
        Console.WriteLine("VlozSouborKPisemnosti: " & idSoub & " -> " & String.Join(", ", ginis.AttachmentNames(dok.IDDokumentuGin)))
        Dim cestaPrilohy As String = ssl.DejSoubor(id, idSoub, Syvafen.Fenix.SSL.Wrapper.SslConnector.enTypVazbySouboru.Priloha)
        Console.WriteLine("DejSoubor (attachment): '" & File.ReadAllText(cestaPrilohy) & "'")
        ssl.NastavDokumentPrevzatKeZpracovani(id, True)
        ' After taking the document over, the list is fetched again with an empty type filter. The
        ' count shows whether taken-over documents still appear.
        Console.WriteLine("NastavDokumentPrevzatKeZpracovani(True): taken over " & ginis.IsTakenOver(dok.IDDokumentuGin) & ", still listed " & ssl.DejSeznamDokumentu("", 0, Nothing, Nothing, Syvafen.Fenix.SSL.Wrapper.SslConnector.enPriznakSpisu.Pisemnost, 0).Length)
        ' Passing False undoes the takeover. The server's flag is printed to confirm it.
        ssl.NastavDokumentPrevzatKeZpracovani(id, False)
        Console.WriteLine("NastavDokumentPrevzatKeZpracovani(False): taken over " & ginis.IsTakenOver(dok.IDDokumentuGin))
        ' The first server is stopped before the settings are switched to the second service.
        ginis.Stop()

        ' --- Athena ---
        Dim athena = AthenaService.AthenaServer.Start(portAthena, "novak", "heslo1")
        athena.AddIncoming("Žádost o vrácení přeplatku", "Odběratel a.s.", "xyz789q", Date.Today.AddDays(-3))
        ' Rewrites user 9065's mapping to the Athena account. Together with the new TypSsl, this
        ' makes the next Konstruktor pick Athena.
        UzivatelSslList.AktualizujUzivatele(9065, Syvafen.Fenix.SSL.eObec.SslConnector.ETypSSL.Athena, "", "novak", conStr, "heslo1", "")
        CConfiguration.ZapisParametrSsl(conStr, "TypSsl", "Athena")
        CConfiguration.ZapisParametrSsl(conStr, "AthenaUrl", "http://127.0.0.1:" & portAthena & "/")
        ' A new instance is created and constructed again because the service type is read in
        ' Konstruktor. The old instance would still talk to Ginis.
        ssl = CreateObject("Syvafen.Fenix.SSL.Wrapper.SslConnector")
        ssl.Konstruktor(Login, GConnect, "FAKTURY")
        Console.WriteLine("Konstruktor (Athena): " & ssl.TypSSL.ToString())
        Console.WriteLine("TestWS: " & ssl.TestWS())
        For Each d In ssl.DejSeznamDokumentu("", 0, Nothing, Nothing, Syvafen.Fenix.SSL.Wrapper.SslConnector.enPriznakSpisu.Neurceno, 0)
            Console.WriteLine("DejSeznamDokumentu: " & d.IDDokumentu & " " & d.Vec & ", " & d.CJ & ", od " & d.Odesilatel.ObchodniJmeno)
        Next
        Dim nova = ssl.ZalozPisemnost("Vyúčtování záloh 2025")
        Console.WriteLine("ZalozPisemnost: " & nova.IDDokumentu & " " & nova.CJ)
        ' The same local file is reused, this time as the main (Obraz) file of the newly created
        ' document.
        Dim idAth As Integer = ssl.VlozSouborKPisemnosti(nova.IDDokumentu, Syvafen.Fenix.SSL.Wrapper.SslConnector.enTypVazbySouboru.Obraz, "Vyúčtování", priloha)
        Console.WriteLine("VlozSouborKPisemnosti: " & idAth & ", DejDokument: " & ssl.DejDokument(nova.IDDokumentu).SezSouboru(0).JmenoSouboru)
        ' Ticks make the identifier unique per run, so the first NajdiNeboZalozPisemnost below has
        ' nothing to find and creates a document.
        Dim ident = "FV-" & Now.Ticks
        Dim sp = ssl.NajdiNeboZalozPisemnost(ident, "Faktura vydaná " & ident)
        Console.WriteLine("NajdiNeboZalozPisemnost: " & sp.IdPisemnost & " " & sp.CisloJednaci & ", soubor " & sp.IdSouboru)
        sp = ssl.VlozNeboZaktualizujSoubor(ident, "Faktura vydaná " & ident, priloha)
        Console.WriteLine("VlozNeboZaktualizujSoubor: " & sp.IdPisemnost & ", soubor " & sp.IdSouboru)
        File.WriteAllText(priloha, "Likvidační list k faktuře, opravený")
        ' The same identifier with changed file content. The server's stored bytes are printed to
        ' show which version the file now holds.
        sp = ssl.VlozNeboZaktualizujSoubor(ident, "Faktura vydaná " & ident, priloha)
        Console.WriteLine("VlozNeboZaktualizujSoubor (new version): " & sp.IdPisemnost & ", soubor " & sp.IdSouboru & " = '" & Text.Encoding.UTF8.GetString(athena.FileContent(sp.IdPisemnost, sp.IdSouboru)) & "'")
        ' Called with the same identifier but a different title. Printing only the id lets it be
        ' compared with the first call's id.
        Console.WriteLine("NajdiNeboZalozPisemnost (again): " & ssl.NajdiNeboZalozPisemnost(ident, "x").IdPisemnost)
        athena.Stop()
        Return 0
    End Function

End Module
