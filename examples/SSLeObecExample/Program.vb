Imports System.IO
Imports System.Net
Imports Syvafen.Fenix.SSL.eObec

' Does the legacy host's part for 019: the records-service user mapping and settings are in place
' (as SSLkonfig leaves them), a client certificate is in the user's store, and the host creates the
' COM class SslConnector by its ProgId, initializes it with its DSN-style connection and calls its
' jobs against the eObec stand-in (stubs/EObecService) on https://127.0.0.1:<port>/.
' Needs the database (db/start.sh). Arguments: [port] (default 8094).
Module Program

    ''' <summary>
    ''' This login must match login_uziv in the row inserted below.
    ''' </summary>
    Const Login As String = "SSLEOBEC"
    Const GConnect As String = "ODBC;DSN=Fenix;SERVER=127.0.0.1;DATABASE=fenix;UID=fenix;PWD=fenix"

    Function Main(args As String()) As Integer
        ' CInt throws on a port argument that is not a number.
        Dim port = If(args.Length > 0, CInt(args(0)), 8094)
        Dim conStr = Syvafen.Fenix.SpolecneKlient.SpojeniDb.GetNetConstrFromDsnConnect(GConnect)
        ' A work folder for the test certificate. CreateDirectory does nothing if the folder
        ' already exists.
        Dim dir = Path.Combine(Path.GetTempPath(), "SSLeObecExample")
        Directory.CreateDirectory(dir)

        ' the host's configuration: a Fenix user mapped to the service user, the service settings
        Using cn As New OleDbConnection(conStr)
            cn.Open()
            ' One command runs three statements: delete the user, insert it again, and clear its
            ' sau_uziv_nast rows. The parameters are positional, so 9019, 9019, login, description
            ' and 9019 must be added in that order.
            Using cmd As New OleDbCommand("DELETE FROM uzivatel WHERE id_uziv = ?; INSERT INTO uzivatel (id_uziv, login_uziv, popis_uziv) VALUES (?, ?, ?); DELETE FROM sau_uziv_nast WHERE id_uziv = ?", cn)
                cmd.Parameters.AddWithValue("a", 9019) : cmd.Parameters.AddWithValue("b", 9019)
                cmd.Parameters.AddWithValue("c", Login) : cmd.Parameters.AddWithValue("d", "Příklad eObec")
                cmd.Parameters.AddWithValue("e", 9019)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' Maps user 9019 to the eObec service account. Initialize below relies on this mapping.
        UzivatelSslList.AktualizujUzivatele(9019, SslConnector.ETypSSL.eObec, "10", "jnovak", conStr, "", "")
        Registr.PisReg("ConfigLocation", "0")
        ' The service URL is built from the port, so it always matches the server started below.
        Registr.PisReg("eObecUrl", "https://127.0.0.1:" & port & "/")
        Registr.PisReg("eObecKodApl", "FENIX")

        ' The server certificate is prepared before Start uses the same port.
        EObecService.EObecServer.PrepareServerCertificate(port)
        Dim server = EObecService.EObecServer.Start(port, "FENIX", "jnovak")
        ' the host machine trusts the stand-in's self-signed server certificate
        ServicePointManager.ServerCertificateValidationCallback = Function(s, c, ch, e) True
        ' A client certificate is created and imported for the calls. The Finally block removes it
        ' and stops the server even if a call throws.
        Dim cert = TestCertifikat.VytvorAImportuj(dir)
        Try
            Dim ssl = CreateObject("Syvafen.Fenix.SSL.eObec.SslConnector")
            ' Unlike the OleDb work above, Initialize receives the DSN-style string itself.
            Console.WriteLine("Initialize: " & ssl.Initialize(GConnect, "Example", Login))
            ' chyba is passed by reference and accumulates through the calls until it is cleared
            ' below.
            Dim chyba As String = ""
            Console.WriteLine("TestovatSpojeni: " & ssl.TestovatSpojeni(chyba) & " " & chyba)
            ' If(x, y) prints the fallback text when the service saw no certificate, that is, when
            ' the property is Nothing.
            Console.WriteLine("  client certificate seen by the service: " & If(server.LastClientCertificate, "none (Mono's WCF channel sends none)"))

            Dim zpusob = ssl.DejCislenik(SslConnector.ETypCiselniku.ZPUSOB, chyba)
            ' Items are indexed from 0 to Pocet - 1. With Pocet 0 the loop does not run.
            For i = 0 To zpusob.Pocet - 1
                Console.WriteLine("DejCislenik ZPUSOB: " & zpusob.Polozka(i).Kod & " " & zpusob.Polozka(i).Text)
            Next

            ' cj, kod and idDok are filled by reference. idDok is the key for every later call on
            ' this document.
            Dim cj As String = "", kod As String = "", idDok As String = ""
            Console.WriteLine("ZalozVlastniDokument: " & ssl.ZalozVlastniDokument("Rozhodnutí o poplatku", "S-1", cj, kod, idDok, chyba) & " " & idDok & " " & cj & " " & kod)
            Dim idSoub As String = ""
            Console.WriteLine("UlozSoubor: " & ssl.UlozSoubor(idDok, Text.Encoding.UTF8.GetBytes("Rozhodnutí"), "rozhodnuti.txt", "Rozhodnutí", idSoub, chyba) & " " & idSoub)
            Dim idVyp As String = ""
            ' The recipient is a legal person (PO) and the values are positional. idVyp comes back
            ' by reference for the delivery query, and kod is overwritten.
            Console.WriteLine("ZalozVypraveni: " & ssl.ZalozVypraveni(idDok, SslConnector.ETyoOsobyVypraveni.PO, "", "", "Nábřežní", "12", "", "", "Brno", "60200", "", "CZ", "", Date.MinValue, "abc123x", "12345678", "Firma s.r.o.", "Firma s.r.o.", "2", "2", "1", idVyp, kod, chyba) & " " & idVyp & " " & kod)
            ' vysledek starts at -1, so if the call leaves it unchanged, ToString prints the
            ' number -1 instead of a member name.
            Dim datum As Date, vysledek As SslConnector.EVysledekDoruceni = -1
            Console.WriteLine("NactiDoruceni: " & ssl.NactiDoruceni(idVyp, datum, vysledek, chyba) & " " & vysledek.ToString() & " " & datum)
            ' DocumentState element 0 is printed after the rename. Element 1 is printed after
            ' settling and after cancelling.
            Console.WriteLine("ZmenDokumentNazev: " & ssl.ZmenDokumentNazev(idDok, "Rozhodnutí o místním poplatku", chyba) & " -> " & server.DocumentState(idDok)(0))
            Console.WriteLine("VyridDokument: " & ssl.VyridDokument(idDok, chyba) & " -> " & server.DocumentState(idDok)(1))
            Console.WriteLine("VratSpisZExtApp: " & ssl.VratSpisZExtApp("S-1", chyba))
            Console.WriteLine("StornoDokumentu: " & ssl.StornoDokumentu(idDok, chyba) & " -> " & server.DocumentState(idDok)(1))
            ' Cleared so that the printed message belongs only to the upload to the cancelled
            ' document.
            chyba = ""
            Console.WriteLine("UlozSoubor to a cancelled document: " & ssl.UlozSoubor(idDok, New Byte() {1}, "x.txt", "x", idSoub, chyba) & " " & chyba)
        Finally
            TestCertifikat.Odstran(cert)
            server.Stop()
        End Try
        Return 0
    End Function

End Module
