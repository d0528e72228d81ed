Imports System.IO

' Does the legacy host's part for 049: creates the COM class Singner by its ProgId, connects it to the
' database with the host's DSN-style connection, signs a file with the certificate in the user's store
' (a PKCS#7 .p7s beside it), verifies the signature, reads the signer's certificate, then verifies a
' changed file and asks for a certificate under a key the database does not hold.
' Needs the database (db/start.sh). The dialog jobs (storing a certificate in the DB, the password
' check) are run by tests/SSL.Tests under Xvfb.
Module Program

    Function Main(args As String()) As Integer
        Dim dir = Path.Combine(Path.GetTempPath(), "SignerExample")
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(dir)
        Dim soubor = Path.Combine(dir, "faktura.txt")
        File.WriteAllText(soubor, "Faktura 2025/0042, celkem 1 210 Kč")

        Dim cert = TestCertifikat.VytvorAImportuj(dir)
        Try
            Dim signer = CreateObject("Syvafen.Fenix.Signer.Singner")
            Console.WriteLine("InitializeDbConnection: " & signer.InitializeDbConnection("ODBC;DSN=Fenix;SERVER=127.0.0.1;DATABASE=fenix;UID=fenix;PWD=fenix", "MSSQL"))
            Dim nazev As String = "", slozka As String = ""
            Console.WriteLine("PodepsatSoubor: " & signer.PodepsatSoubor(soubor, "SHA256", True, True, nazev, slozka) & " -> " & Path.Combine(slozka, nazev))
            Dim p7s = Path.Combine(slozka, nazev)
            Dim zprava As String = ""
            Dim stav = signer.OveritPodpisSouboru(soubor, p7s, zprava)
            Console.WriteLine("OveritPodpisSouboru: " & CType(stav, Syvafen.Fenix.Signer.Singner.EStavOvereniPodpisu).ToString() & " - " & zprava.Split(ChrW(10))(0))
            Dim info = signer.DejPodpisInfo(p7s)
            Console.WriteLine("DejPodpisInfo: " & info.CertSubjekt & ", " & info.CertAlgoritmusPodpisuCertifikatu & ", do " & info.CertPlatnyDo & ", otisk " & info.CertKryptografickyOtisk)
            File.AppendAllText(soubor, " (opraveno)")
            stav = signer.OveritPodpisSouboru(soubor, p7s, zprava)
            Console.WriteLine("OveritPodpisSouboru (changed file): " & CType(stav, Syvafen.Fenix.Signer.Singner.EStavOvereniPodpisu).ToString() & " - " & zprava.Split(ChrW(10))(0))
            Console.WriteLine("DejCertifikatDbInfo(""NEULOZENY""): '" & signer.DejCertifikatDbInfo("NEULOZENY") & "'")
        Finally
            TestCertifikat.Odstran(cert)
        End Try
        Return 0
    End Function

End Module
