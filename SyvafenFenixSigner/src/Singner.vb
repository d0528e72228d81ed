Imports System
Imports System.IO
Imports System.Security.Cryptography
Imports System.Security.Cryptography.Pkcs
Imports System.Security.Cryptography.X509Certificates
Imports System.Runtime.InteropServices
Imports Syvafen.Fenix.SpolecneKlient

''' <summary>
''' These three GUIDs must stay equal to ClassId, InterfaceId and EventsId below. COM clients bind
''' to them, so changing any of them breaks existing callers.
''' </summary>
<ComClass("ba1a4e71-d238-42b6-8541-66ff1af4a4b1", "476a371b-762e-4bdc-b73a-c8bfef23e70b", "90a6eebd-b54c-4c47-8f1a-bc0e13be815a")> _
Public Class Singner
    Public Const ClassId As String = "ba1a4e71-d238-42b6-8541-66ff1af4a4b1"
    Public Const InterfaceId As String = "476a371b-762e-4bdc-b73a-c8bfef23e70b"
    Public Const EventsId As String = "90a6eebd-b54c-4c47-8f1a-bc0e13be815a"

    ''' <summary>
    ''' This is this instance's connection string, used only by VymazCertifikatZDb. All shared DB
    ''' methods use ConnectionKeeper.ConnString instead.
    ''' </summary>
    Private _ConStrFenix As String = ""
    Private _Initialized As Boolean = False

    ''' <summary>
    ''' Reflects only the result of the last InitializeDbConnection call on this instance.
    ''' </summary>
    Public ReadOnly Property Initialized() As Boolean
        Get
            Return _Initialized
        End Get
    End Property

    ''' <summary>
    ''' The members have no explicit values, so COM callers see them as integers: Podpis_NOT_OK = 0,
    ''' Podpis_OK = 1, Podpis_OK_CertifikatNeoveren = 2, ChybaPriOverovani = 3. Reordering them
    ''' changes what callers receive.
    ''' </summary>
    Public Enum EStavOvereniPodpisu
        Podpis_NOT_OK  ' Soubor byte změněn nebo podpis není od tohoto souboru
        Podpis_OK  ' Podpis OK a certifikát platný prostředky WIN
        Podpis_OK_CertifikatNeoveren ' Podpis OK, ale certifikát neověřen (Interní chyba systému WIN nebo program nemá dostatečná oprávnění)
        ChybaPriOverovani ' Chyba při ověřovaní podpisu
    End Enum

    ''' <summary>
    ''' Vytvori podpis souboru
    ''' </summary>
    ''' <param name="PodepisovanySouborNazevCesta">Soubor, ktery ma byt podepsan</param>
    ''' <param name="HashAlgoritmusOid">Nazev algoritmu nebo OID pro vypocet hashe pro podpis</param>
    ''' <param name="VzdyVybratCertifikat">Nabidnout k vyberu certifikatu, ktery bude pouzit k podpisu, True - vzdy vybrat, False - ne</param>
    ''' <param name="OdpojenyPodpis">Nastavit podpis jako odpojeny od dat (default: True), False - podpis v jednom souboru s daty</param>
    ''' <param name="PodpisSouborNazev">Volitelne nazev vytvoreneho souboru z podpisem, pokud neni zadano, pouzije se nazev podepisovaneho souboru, pripona doplnena na .p7s (2013-07-21)</param>
    ''' <param name="PodpisSlozka">Volitelne slozka, kam ma byt ulozeny soubor s podpisem, pokud neni zadano, pouzije se puvodni slozka podepisovaneho souboru (2013-07-21)</param>
    ''' <param name="KlicCertifikatuVDb">Klic certifikatu v DB urceneho pro podepsani - pokud je pozadovano, aby podepisovany certifikat byl ulozen v DB (2015-04-01)</param>
    ''' <returns>Vrati True - podpis vytvoren, False - chyba pri vytvareni podpisu</returns>
    ''' <remarks>2015-04-01: Pridana moznost vytvoreni podpisu i z certifikatu nactenem z DB parametrem KlicCertifikatuVDb</remarks>
    Public Function PodepsatSoubor(ByVal PodepisovanySouborNazevCesta As String, Optional ByVal HashAlgoritmusOid As String = "SHA256", Optional ByVal VzdyVybratCertifikat As Boolean = True, Optional ByVal OdpojenyPodpis As Boolean = True, Optional ByRef PodpisSouborNazev As String = "", Optional ByRef PodpisSlozka As String = "", Optional ByVal KlicCertifikatuVDb As String = "") As Boolean

        PodepisovanySouborNazevCesta = Trim(PodepisovanySouborNazevCesta)


        ' Kontrola předem
        If PodepisovanySouborNazevCesta = "" Then
            MsgBox("Není zadán soubor, který má být podepsán!", MsgBoxStyle.Critical, "CHYBA")
            Return False
        End If

        ' Kontrola, zda soubor, který má být podepsán, existuje
        If Not System.IO.File.Exists(PodepisovanySouborNazevCesta) Then
            MsgBox("Soubor, který má být podepsán (" & PodepisovanySouborNazevCesta & ") neexistuje!", MsgBoxStyle.Critical, "POZOR")
            Return False
        End If

        ' Kontrola, zda byl zadán algoritmus pro podpis
        If Trim(HashAlgoritmusOid) = "" Then
            MsgBox("Není zadán kryptografický algoritmus pro vytvoření podpisu!", MsgBoxStyle.Critical, "POZOR")
            Return False
        End If

        ' Pokud jsou splněny kontroly, pokračujeme dál...

        Dim X509CA As X509Certificate2 = Nothing

        ' With VzdyVybratCertifikat False, a DB key is expected. A missing key, an unreadable
        ' certificate or one outside its validity leaves X509CA Nothing, and the picker at the end
        ' is shown. Only a failed access check ends the call with False.
        If Not VzdyVybratCertifikat Then
            If Trim(KlicCertifikatuVDb) <> "" Then

                ' Provedeme kontrolu přístupu na certifikát
                Dim kontrolaOK As Boolean = KontrolaHeslaCertifikatuDb(KlicCertifikatuVDb)
                ' The access check runs before the certificate is loaded. Its failure stops
                ' signing outright instead of falling back to the picker, so a wrong password
                ' cannot be bypassed by choosing another certificate here.
                If Not kontrolaOK Then
                    MsgBox("Chyba při kontrole přístupu k certifikátu. Podpis nelze vytvořit.", MsgBoxStyle.Critical, "CHYBA")
                    Return False
                End If

                ' Načtení certifikátu z DB
                X509CA = DejCertifikatZDb(KlicCertifikatuVDb)

                If X509CA IsNot Nothing Then

                    ' Kontrola platnosti certifikátu podle data a času

                    Dim VytvoreniCert As DateTime = X509CA.NotBefore
                    Dim PlatnostCertDo As DateTime = X509CA.NotAfter
                    Dim Dnes As DateTime = DateTime.Now

                    ' NotBefore and NotAfter are local times, which is why they are compared with
                    ' DateTime.Now. A certificate outside its period is dropped so the picker is
                    ' offered instead.
                    If IsDate(VytvoreniCert) AndAlso VytvoreniCert > Dnes Then
                        MsgBox("Podpisový CERTIFIKÁT uložený v databázi, klíč = " & Trim(KlicCertifikatuVDb) & " (" & Trim(X509CA.Subject) & ") DOSUD NENÍ PLATNÝ! Jeho platnost začíná od " & VytvoreniCert.ToString & "! Aktuální datum a čas: " & Dnes.ToString, MsgBoxStyle.Critical, "POZOR")
                        X509CA = Nothing
                    End If

                    If IsDate(PlatnostCertDo) AndAlso PlatnostCertDo < Dnes Then
                        MsgBox("Podpisový CERTIFIKÁT uložený v databázi, klíč = " & Trim(KlicCertifikatuVDb) & " (" & Trim(X509CA.Subject) & ") JIŽ NENÍ PLATNÝ! Jeho platnost skončila " & PlatnostCertDo.ToString & "! Aktuální datum a čas: " & Dnes.ToString, MsgBoxStyle.Critical, "POZOR")
                        X509CA = Nothing
                    End If
                Else
                    MsgBox("Z databáze se NEPODAŘILO NAČÍST CERTIFIKÁT s klíčem = " & Trim(KlicCertifikatuVDb) & "!", MsgBoxStyle.Critical, "POZOR")
                End If

            Else
                MsgBox("Není zadán klíč pro načtení certifikátu z databáze!", MsgBoxStyle.Critical, "POZOR")
            End If
        End If

        ' Pokud certifikát stále není znám, vybereme jej přes dialog...
        If X509CA Is Nothing Then
            X509CA = SpolecneKlient.Podepisovac.VyberCertifikatProPodepsani("Vyberte certifikát pro podepsání souboru")
        End If

        ' PodpisSouborNazev and PodpisSlozka are ByRef, so the caller gets back the name and
        ' folder actually used. For example, C:\data\faktura.pdf with both left empty gives
        ' faktura.p7s in C:\data.
        PodpisSouborNazev = Trim(PodpisSouborNazev)
        If PodpisSouborNazev = "" Then
            ' Nebyl zadán název souboru s podpisem, použijeme proto název podepisovaného souboru a přípony doplníme na .p7s
            PodpisSouborNazev = Path.GetFileNameWithoutExtension(PodepisovanySouborNazevCesta) & ".p7s"
        End If

        ' A folder that does not exist is silently replaced by the signed file's folder. No error
        ' is reported.
        If Trim(PodpisSlozka) = "" Or (Not System.IO.Directory.Exists(PodpisSlozka)) Then
            ' Nebyla zadána cesta (nebo slozka neexistuje), použijeme cestu z podepisovaného souboru
            PodpisSlozka = System.IO.Path.GetDirectoryName(PodepisovanySouborNazevCesta)
        End If

        ' Path.GetFileName drops any folder part of PodpisSouborNazev, so the signature always
        ' lands in PodpisSlozka. A backslash is added only when missing: C:\out with a.p7s gives
        ' C:\out\a.p7s, and C:\ with a.p7s gives C:\a.p7s.
        Dim SouborNazevCestaPodpisu As String = PodpisSlozka & IIf(Microsoft.VisualBasic.Right(PodpisSlozka, 1) <> "\", "\", "").ToString & Path.GetFileName(PodpisSouborNazev)

        ' Otevřeme soubor pro přečteni - pro podpis
        Dim SoubItem = New FileStream(PodepisovanySouborNazevCesta, FileMode.Open, FileAccess.Read)
        ' The whole file is read into memory. CInt on the Long length throws OverflowException for
        ' files longer than Integer.MaxValue bytes.
        Dim SoubReader = New BinaryReader(SoubItem)

        ' Vypocteme podpis
        Dim SIG As Byte() = Nothing
        Try
            SIG = DejPodpisDat(SoubReader.ReadBytes(CInt(SoubItem.Length)), X509CA, HashAlgoritmusOid, OdpojenyPodpis)
        Catch
            SoubReader.Close()
            SoubItem.Close()
            Throw
        End Try

        Dim SigLength As Integer

        ' DejPodpisDat returns Nothing when both signing attempts fail. An empty array is handled
        ' the same way.
        If SIG Is Nothing Then
            SigLength = 0
        Else
            SigLength = SIG.Length
        End If

        If SigLength = 0 Then
            MsgBox("Digitální podpis souboru se nepodařilo vytvořit!", MsgBoxStyle.Critical, "POZOR")
            ' Both the reader and the stream are closed on every exit after they are opened.
            SoubReader.Close()
            SoubItem.Close()
            Return False
        End If

        ' vytvoreny podpis soubor ulozit
        Try
            ' WriteAllBytes overwrites an existing signature file of the same name.
            System.IO.File.WriteAllBytes(SouborNazevCestaPodpisu, SIG)
        Catch ex As Exception
            MsgBox("Při ukládání souboru podpisu nastala chyba:" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Pozor")
            SoubReader.Close()
            SoubItem.Close()
            Return False
        End Try

        ' Uvolnime soubor
        SoubReader.Close()
        SoubItem.Close()

        ' Je-li vse v poradku, vracime TRUE...
        Return True

    End Function

    ''' <summary>
    ''' Vypocte podpis dat (bytove pole)
    ''' </summary>
    ''' <param name="PodepisovanaData">Data pro podepsani</param>
    ''' <param name="CertifikatProPodpis">Certifikat, pouzity pro podpis</param>
    ''' <param name="HashAlgoritmusOid">Nazev algoritmu nebo OID pro vypocet hashe pro podpis</param>
    ''' <param name="detached">Vytvorit jako odpojeny nebo spojeny podpis (pokud je True, podepsana data nebude obsahovat, pokud False, bude tam obsazeno)</param>
    ''' <returns>Vrati podpis datovych dat</returns>
    Private Shared Function DejPodpisDat(ByVal PodepisovanaData As Byte(), ByVal CertifikatProPodpis As X509Certificate2, Optional ByVal HashAlgoritmusOid As String = "SHA256", Optional ByVal detached As Boolean = True) As Byte()

        Dim cinfo As New ContentInfo(PodepisovanaData)
        Dim signCMS As New SignedCms(cinfo, detached)
        Dim CMSSigning As New CmsSigner(CertifikatProPodpis)
        ' The Oid constructor accepts either a friendly name such as SHA256 or a dotted OID. That
        ' is why the parameter may hold either form.
        CMSSigning.DigestAlgorithm = New Oid(HashAlgoritmusOid)
        ' EndCertOnly embeds the signer certificate without its chain. DejPodpisInfo and
        ' ZobrazCertifikatPodpisu read SignerInfos(0).Certificate, so they rely on signatures made
        ' on this first attempt. The second attempt uses None and embeds no certificate.
        CMSSigning.IncludeOption = X509IncludeOption.EndCertOnly

        ' The second argument False is the silent flag. It lets Windows show UI, such as a PIN
        ' prompt, while the private key is used.
        Try
            ' Vytvoreni podpisu s pridanim certifikatu (prvni pokus)
            signCMS.ComputeSignature(CMSSigning, False)

        Catch ex1 As Exception

            ' Any exception from the first attempt triggers the retry without an embedded
            ' certificate. ex1 is kept only for the error text.
            Try
                ' Pokud se nepodarilo s pridanim certifikatu

                CMSSigning.IncludeOption = X509IncludeOption.None

                ' Vytvoreni podpisu bez certifikatu (druhy pokus)
                signCMS.ComputeSignature(CMSSigning)

            Catch ex2 As Exception
                MsgBox("Při vytváření podpisu souboru nastala chyba:" & vbNewLine & ex2.Message & vbNewLine & "Base exception:" & vbNewLine & ex2.GetBaseException.ToString & vbNewLine & "Detail: " & vbNewLine & ex1.Message.ToString, MsgBoxStyle.Critical, "Pozor")

                ' This block only gathers diagnostic text for a second message box. In every case
                ' the function returns Nothing after it.
                If CMSSigning.Certificate IsNot Nothing Then
                    Dim a = CMSSigning.Certificate.ToString
                    Dim x = CMSSigning.Certificate.Version.ToString
                    Dim o = CMSSigning.DigestAlgorithm.FriendlyName
                    Dim n = CMSSigning.DigestAlgorithm.Value
                    Dim t = CMSSigning.SignerIdentifierType.ToString
                    Dim t2 = CMSSigning.SignerIdentifierType


                    Dim rsaClient As System.Security.Cryptography.RSACryptoServiceProvider
                    Dim rsaAlgoritmus As String = ""
                    Dim w2 As String = ""
                    Dim w1 As String = ""
                    Dim w3 As String = ""
                    Try
                        rsaClient = CType(CertifikatProPodpis.PrivateKey, System.Security.Cryptography.RSACryptoServiceProvider)
                        rsaAlgoritmus = rsaClient.SignatureAlgorithm
                        w2 = rsaClient.CspKeyContainerInfo.ProviderName
                        w1 = rsaClient.CspKeyContainerInfo.ProviderType.ToString
                        w3 = rsaClient.CspKeyContainerInfo.KeyContainerName
                    Catch exKlic As Exception
                        ' Údaje o klíči nejsou dostupné, zobrazí se zbylé informace
                    End Try

                    MsgBox("Certifikát:" & vbNewLine & a & vbNewLine & "Verze certifikátu: " & x & vbNewLine & "Algoritmus pro vytvoření podpisu: " & o & " (" & n & ")" & vbNewLine & "CmsSigner.SignerIdentifierType: " & t & " (" & t2 & ")" & vbNewLine & "CSP: " & w2 & vbNewLine & "Typ CSP: " & w1 & vbNewLine & "RSA CSP algoritmus:" & rsaAlgoritmus & vbNewLine & vbNewLine & "Prostředí:" & vbNewLine & "Jméno počítače: " & System.Environment.MachineName & vbNewLine & "Verze OS: " & System.Environment.OSVersion.VersionString & vbNewLine & "Platforma: " & System.Environment.OSVersion.Platform.ToString & vbNewLine & "64 bitový systém: " & System.Environment.Is64BitOperatingSystem.ToString & vbNewLine & ".NET framework: " & System.Runtime.InteropServices.RuntimeEnvironment.GetSystemVersion & vbNewLine & "Doména: " & System.Environment.UserDomainName & vbNewLine & "Uživatel: " & System.Environment.UserName & vbNewLine & "Paměť: " & System.Environment.WorkingSet.ToString & vbNewLine & "Příkaz: " & System.Environment.CommandLine.ToString, MsgBoxStyle.Information, "Další informace")
                End If

                ' V pripade chyby navratovy kod Null
                Return Nothing
            End Try

        End Try

        ' For a detached signature the output holds only the signature and certificate. For an
        ' attached one it also contains the file content.
        Dim p7bytes = signCMS.Encode()

        ' Pokud uspesne vytvoren, vracime pole bytes
        Return p7bytes

    End Function

    ''' <summary>
    ''' Ověří podpis souboru
    ''' </summary>
    ''' <param name="SouborPodepsanyCesta">Soubor, který byl podepsán</param>
    ''' <param name="SouborPodpisCesta">Soubor s podpisem (P7S) podepsaného souboru</param>
    ''' <param name="ErrMsg">Vrací výpis informací nebo chyby ověření</param>
    ''' <returns>Vrací hodnotu určující stav ověření<para>Podpis_NOT_OK - Soubor byte změněn nebo podpis není od tohoto souboru</para><para>Podpis_OK - Podpis OK a certifikát platný prostředky WIN</para><para>Podpis_OK_CertifikatNeoveren - Podpis OK, ale certifikát neověřen (Interní chyba systému WIN nebo program nemá dostatečná oprávnění)</para><para>ChybaPriOverovani - Chyba při ověřovaní podpisu</para></returns>
    Public Function OveritPodpisSouboru(ByVal SouborPodepsanyCesta As String, ByVal SouborPodpisCesta As String, ByRef ErrMsg As String) As EStavOvereniPodpisu


        ' Výsledná hodnota vrácená funkcí
        Dim VystupniHodnota As EStavOvereniPodpisu = EStavOvereniPodpisu.ChybaPriOverovani

        ' Proměnná pro nastavení, zda ověřujeme podpis spolu s dokumentem
        Dim FileVerify As Boolean = True ' Default = True

        ' Nahrání obou souborů do bytových polí
        Dim PodepisovanySoubor As Byte() = System.IO.File.ReadAllBytes(SouborPodepsanyCesta)
        ' Reading the files and Decode are outside any Try. A missing file or an unreadable .p7s
        ' therefore throws to the caller instead of returning ChybaPriOverovani.
        Dim SouborPodpis As Byte() = System.IO.File.ReadAllBytes(SouborPodpisCesta)

        ' Vytvoření objektu ContentInfo
        Dim infoFile As New ContentInfo(PodepisovanySoubor)

        ' Vytvoření objektu SignedCms s podporou ověření podpisu s datovým souborem        
        Dim signedFileCms As New SignedCms(infoFile, FileVerify)

        ' Načtení celého dokumentu (spolu s podpisem)
        signedFileCms.Decode(SouborPodpis)

        ' Ověření podpisu CheckSignature(Boolean verifySignatureOnly) -  verifySignatureOnly True – Nejsou ověřovány kontextové informace. 
        Try

            ' Nejprve zkusíme ověřit podpis spolu s ověřením certifikátu
            signedFileCms.CheckSignature(False) 'metoda verify certificate for signed document 

            ' Pokud tady skončil bez chyby, je podpis v pořádku a certifikát je platný
            ErrMsg = "Podpis souboru JE V POŘÁDKU." & vbNewLine & "Podepsaný soubor se od okamžiku vytvoření podpisu nezměnil a podpisový certifikát byl prostředky operačního systému ověřen jako platný."
            ' CheckSignature(False) checks both the signature and the signer certificate chain
            ' using the operating system's means. Only when both pass is the result Podpis_OK.
            VystupniHodnota = EStavOvereniPodpisu.Podpis_OK

        Catch ex As Exception

            ' The second check runs with verifySignatureOnly = True. It tests only whether the
            ' signature matches the data, so a good signature with a chain or validity problem
            ' ends as Podpis_OK_CertifikatNeoveren.
            Try
                ' Pokud došlo k chybě, pokusíme se ještě ověřit samotný podpis bez ověření certifikátu

                ' Ověření pouze podpisu bez ověření certifikátu
                signedFileCms.CheckSignature(True)

                ' Pokud tady skončil bez chyby, bylo zjištěno, že podpis je v pořádku ALE podepisovací certifikát NENÍ PLATNÝ
                ErrMsg = "Podpis souboru je v pořádku (podepsaný soubor se od okamžiku vytvoření elektronického podpisu nezměnil), ale při ověření podpisového certifikátu bylo zjištěno:" & vbNewLine & vbNewLine & Err.Description
                ' VB fills Err when it enters a Catch. Here Err still holds the outer exception,
                ' so ErrMsg carries the reason the certificate check failed, not anything from the
                ' second check.
                VystupniHodnota = EStavOvereniPodpisu.Podpis_OK_CertifikatNeoveren

            Catch extt As Exception

                ' Došlo k chybám například, že podepsaný soubor nepatří k podpisu souboru s podpisem

                If Err.Number <> 5 Then ' Jiná než tato chyba
                    ' Err now reflects extt. Only Err.Number 5 is treated as data that does not
                    ' match the signature. Any other failure of the signature-only check is
                    ' reported as ChybaPriOverovani.
                    ErrMsg = "Při ověřování podpisu došlo k chybě:" & vbNewLine & vbNewLine & Err.Description
                    VystupniHodnota = EStavOvereniPodpisu.ChybaPriOverovani
                Else
                    ' Pokud došlo pouze k chybě, že podepsaný soubor nepatří k podpisu souboru s podpisem
                    ErrMsg = "Podpis souboru NENÍ V POŘÁDKU!" & vbNewLine & "Obsah podepsaného souboru se od okamžiku vytvoření podpisu změnil, nebo podpis není podpisem tohoto souboru!"
                    ' Podpis_NOT_OK is returned only for this Err.Number. It is meant to cover a
                    ' file changed after signing or a signature belonging to another file.
                    VystupniHodnota = EStavOvereniPodpisu.Podpis_NOT_OK
                End If

            End Try

        End Try

        ' Nastavení výstupní hodnoty
        Return VystupniHodnota

    End Function

    ''' <summary>
    ''' Vypise informace o podpisu (pro pou?iti v administraci aby mohl jednoduse nastavit test filtr)
    ''' </summary>
    ''' <param name="SouborPodpisCesta"></param>
    ''' <returns>Strukturu s informacemi o podpisu soubor</returns>
    Public Function DejPodpisInfo(ByVal SouborPodpisCesta As String) As PodpisInfo


        ' Only the first signer is read. The .p7s must contain at least one signer with an
        ' embedded certificate.
        Dim VystupniInfo As PodpisInfo = New PodpisInfo

        Dim p7bytes As Byte() = System.IO.File.ReadAllBytes(SouborPodpisCesta)
        Dim InfoCertifikat As New SignedCms()
        InfoCertifikat.Decode(p7bytes)

        Dim podCertificate As System.Security.Cryptography.X509Certificates.X509Certificate2 = InfoCertifikat.SignerInfos(0).Certificate

        VystupniInfo.CertSubjekt = podCertificate.SubjectName.Name
        VystupniInfo.CertVystavil = podCertificate.IssuerName.Name
        VystupniInfo.CertPlatnyOd = podCertificate.NotBefore
        VystupniInfo.CertPlatnyDo = podCertificate.NotAfter
        VystupniInfo.CertSerialNumber = podCertificate.SerialNumber
        VystupniInfo.CertKryptografickyOtisk = podCertificate.Thumbprint
        VystupniInfo.CertAlgoritmusPodpisuCertifikatu = podCertificate.SignatureAlgorithm.FriendlyName

        podCertificate = Nothing
        Return VystupniInfo
    End Function


    ''' <summary>
    ''' Shows the standard Windows certificate dialog for the first signer's embedded certificate.
    ''' The same precondition as DejPodpisInfo applies.
    ''' </summary>
    Public Sub ZobrazCertifikatPodpisu(ByVal SouborPodpisCesta As String)

        Dim p7bytes As Byte() = System.IO.File.ReadAllBytes(SouborPodpisCesta)
        Dim InfoCertifikat As New SignedCms()
        InfoCertifikat.Decode(p7bytes)

        X509Certificate2UI.DisplayCertificate(InfoCertifikat.SignerInfos(0).Certificate)

    End Sub

    ''' <summary>
    ''' typDB must be exactly ORACLE, matched case-sensitively, to select the Oracle provider. Any
    ''' other value leaves provider at 0.
    ''' </summary>
    Public Function InitializeDbConnection(ByVal gConnect As String, ByVal typDB As String) As Boolean

        Dim ResponseErrMessage As String = ""
        Dim provider As SpojeniDb.ESupportedProviders = 0

        _ConStrFenix = SpolecneKlient.SpojeniDb.GetNetConstrFromDsnConnect(gConnect)

        If typDB = "ORACLE" Then provider = SpojeniDb.ESupportedProviders.Oracle

        ' The shared ConnectionKeeper is set only while JeNastaven is False. A later call with
        ' another gConnect changes this instance's _ConStrFenix but not the connection used by the
        ' shared methods. The keeper is set before verification, so it is set even when
        ' verification fails.
        If Not ConnectionKeeper.JeNastaven Then ConnectionKeeper.SetConnStringIfEmpty(_ConStrFenix, provider)

        _Initialized = SpojeniDb.VerifyConnString(_ConStrFenix, ResponseErrMessage, False)

        Return Me.Initialized

    End Function


    ''' <summary>
    ''' Returns Nothing when the shared connection is not set or no row has this klic. The column
    ''' holds what UlozitCertifikatDoDb writes: a PFX export passed through
    ''' Sifrator.EncryptDataBajty. The bytes are decrypted before being loaded.
    ''' </summary>
    Friend Shared Function DejCertifikatZDb(ByVal klic As String) As X509Certificate2

        ' Výchozí hodnota
        Dim CertZDB As X509Certificate2 = Nothing

        If Not ConnectionKeeper.JeNastaven Then
            MsgBox("Není inicializováno spojení s databází! Nutno nejprve volat metodu InitializeDbConnection.", MsgBoxStyle.Critical, "Pozor")
            Return CertZDB
        End If


        Dim SQLPrikaz As String = "SELECT certifikat FROM usp_certifikat WHERE klic = ?"

        Using connection As New OleDbConnection(ConnectionKeeper.ConnString)
            connection.Open()

            Using Prikaz As New OleDbCommand(SQLPrikaz, connection)
                ' OLE DB binds ? placeholders by position. The parameter name is not used for
                ' matching.
                Prikaz.Parameters.Add(New OleDbParameter("klic", OleDbType.VarChar)).Value = klic

                Dim čertifikaZDbBajty As Byte() = Nothing
                Dim Object2Bytes As Object = Nothing
                Object2Bytes = Prikaz.ExecuteScalar()
                If Object2Bytes IsNot Nothing Then
                    čertifikaZDbBajty = CType(Object2Bytes, Byte())
                End If

                If čertifikaZDbBajty IsNot Nothing Then
                    Dim DecryptovanyCert As Byte() = Sifrator.DecryptDataBajty(čertifikaZDbBajty)
                    CertZDB = New X509Certificate2(DecryptovanyCert)
                End If

            End Using

            connection.Close()
        End Using

        ' Navratova hodnota
        Return CertZDB

    End Function


    ''' <summary>
    ''' No password check is made here. Only subject and validity are returned, and an empty string
    ''' means nothing was found.
    ''' </summary>
    Public Function DejCertifikatDbInfo(ByVal klic As String) As String

        ' Výchozí hodnota
        Dim VystupniText As String = ""

        ' Inicializace certifikátu
        Dim CertZDB As X509Certificate2 = Nothing

        CertZDB = DejCertifikatZDb(klic)

        If CertZDB IsNot Nothing Then
            VystupniText = CertZDB.Subject & vbNewLine & "Platnost od: " & CertZDB.NotBefore.ToString & ", Platnost do: " & CertZDB.NotAfter.ToString
        End If

        ' Výstupní hodnota
        Return VystupniText

    End Function


    ''' <summary>
    ''' Returns an empty string when no certificate was chosen in the form. Otherwise it returns the
    ''' description of what is now stored under the key.
    ''' </summary>
    Public Function VyberAUlozCertifikatDoDb(ByVal klicCertifikatu As String) As String

        Dim VystupniTextPopisCertifikatu As String = ""

        Dim kontrolaOK As Boolean = NastavitCertifikatDoDb(klicCertifikatu)

        If kontrolaOK Then
            ' Poslední uložený podepisovací certifikát získáme včetně popisu
            VystupniTextPopisCertifikatu = DejCertifikatDbInfo(klicCertifikatu)
        Else
            VystupniTextPopisCertifikatu = ""
        End If

        Return VystupniTextPopisCertifikatu

    End Function


    Private Function NastavitCertifikatDoDb(ByVal klic As String) As Boolean

        Dim Vystup As Boolean = False

        ' Je nutné vybrat certifikát, uložit jej a nastavit příznak na aktuální
        Dim FormUlozeniCert As frmUlozeniCertSigner
        FormUlozeniCert = New frmUlozeniCertSigner(klic)
        FormUlozeniCert.ShowDialog()

        ' Success means only that the form ended with a certificate set.
        If FormUlozeniCert.Cert IsNot Nothing Then
            Vystup = True
        End If

        Return Vystup

    End Function

    ''' <summary>
    ''' Zkontroluje přístup k certifikátu uloženému v DB
    ''' </summary>
    ''' <param name="klicCertifikatu">Klíè, pod kterým je ulo?ený certifikát v DB</param>
    ''' <returns>Vrací odpověď zda je přístup k certifiktu v DB povolen (zda je aktuální heslo shodné s heslem do DB)</returns>
    Friend Shared Function KontrolaHeslaCertifikatuDb(ByVal klicCertifikatu As String) As Boolean

        Dim Status As Boolean = False

        If Not ConnectionKeeper.JeNastaven Then
            MsgBox("Není inicializováno spojení s databází! Nutno nejprve volat metodu InitializeDbConnection.", MsgBoxStyle.Critical, "Pozor")
            Return Status
        End If

        ' -1 marks "no row found". With several rows for one key, the last row read wins.
        Dim vyzadovatHeslo As Integer = -1

        Dim SQLPrikaz As String = "SELECT vyzadovat_heslo FROM usp_certifikat WHERE klic = ?"

        Using connection As New OleDbConnection(ConnectionKeeper.ConnString)
            connection.Open()

            Using Prikaz As New OleDbCommand(SQLPrikaz, connection)
                Prikaz.Parameters.Add(New OleDbParameter("klic", OleDbType.VarChar)).Value = klicCertifikatu

                Using dr As OleDbDataReader = Prikaz.ExecuteReader()
                    Dim dr2 As OleDbDataReader = dr

                    While dr2.Read()
                        vyzadovatHeslo = CInt(dr2.Item(0))
                    End While
                End Using
            End Using

            connection.Close()
        End Using

        ' Values other than -1, 0 and 1 match no Case, so Status stays False without any message.
        Select Case vyzadovatHeslo

            Case -1
                ' Certifikát s daným klíčem nebyl nalezen
                MsgBox("Chyba při kontrole přístupu k certifikátu.", MsgBoxStyle.Critical, "POZOR")
                Status = False

            Case 0
                ' Není požadováno heslo
                Status = True

            Case 1
                ' Je požadováno heslo
                Dim FormKontrolaHesla As New frmKontrolaHesla(klicCertifikatu)
                FormKontrolaHesla.ShowDialog()
                If FormKontrolaHesla.KontrolaOK Then
                    Status = True
                Else
                    Status = False
                End If

        End Select

        Return Status

    End Function

    ''' <summary>
    ''' Zjistí popis certifikátu z databáze pomocí jeho klíèe
    ''' </summary>
    ''' <param name="klicCertifikatu">Klíè, pod kterým je ulo?ený certifikát v DB</param>
    ''' <returns>Vrací popis stored certifikátu</returns>
    Friend Shared Function DejPopisCertifikatu(ByVal klicCertifikatu As String) As String

        ' An empty result means either no connection, no row or an empty popis. The caller cannot
        ' tell these apart.
        Dim popis As String = ""

        If Not ConnectionKeeper.JeNastaven Then
            MsgBox("Není inicializováno spojení s databází! Nutno nejprve volat metodu InitializeDbConnection.", MsgBoxStyle.Critical, "Pozor")
            Return popis
        End If

        Dim SQLPrikaz As String = "SELECT popis FROM usp_certifikat WHERE klic = ?"

        Using connection As New OleDbConnection(ConnectionKeeper.ConnString)
            connection.Open()

            Using Prikaz As New OleDbCommand(SQLPrikaz, connection)
                Prikaz.Parameters.Add(New OleDbParameter("klic", OleDbType.VarChar)).Value = klicCertifikatu

                Using dr As OleDbDataReader = Prikaz.ExecuteReader()
                    Dim dr2 As OleDbDataReader = dr

                    While dr2.Read()
                        popis = dr2.Item(0).ToString()
                    End While
                End Using
            End Using

            connection.Close()
        End Using

        Return popis

    End Function

    ''' <summary>
    ''' Zjistí z DB heslo, které chrání zpřístupnění certifiktu
    ''' </summary>
    ''' <param name="klicCertifikatu">Klíè, pod kterým je ulo?ený certifikát v DB</param>
    ''' <returns>Vrací heslo certifikátu nebo prázdný řetìzec</returns>
    Friend Shared Function DejHesloCertifikatuDb(ByVal klicCertifikatu As String) As String

        ' Returns the heslo column as stored, that is, the EncryptPwd form written by
        ' UlozitCertifikatDoDb. It is not the plain password.
        Dim hesloCert As String = ""

        If Not ConnectionKeeper.JeNastaven Then
            MsgBox("Není inicializováno spojení s databází! Nutno nejprve volat metodu InitializeDbConnection.", MsgBoxStyle.Critical, "Pozor")
            Return hesloCert
        End If

        Dim SQLPrikaz As String = "SELECT heslo FROM usp_certifikat WHERE klic = ?"


        Using connection As New OleDbConnection(ConnectionKeeper.ConnString)
            connection.Open()

            Using Prikaz As New OleDbCommand(SQLPrikaz, connection)
                Prikaz.Parameters.Add(New OleDbParameter("klic", OleDbType.VarChar)).Value = klicCertifikatu

                Using dr As OleDbDataReader = Prikaz.ExecuteReader()
                    Dim dr2 As OleDbDataReader = dr

                    While dr2.Read()
                        hesloCert = dr2.Item(0).ToString()
                    End While
                End Using
            End Using

            connection.Close()
        End Using

        Return hesloCert ' Vrací heslo (primárnì zašifrovanou verzi)

    End Function

    ''' <summary>
    ''' Zjistí z DB paramter vyzadovat_heslo = default 0
    ''' </summary>
    ''' <param name="klicCertifikatu">Klíè, pod kterým je ulo?ený certifikát v DB</param>
    ''' <returns>Vrací informaci, zda je nutno heslo pro použití certifkátu z DB</returns>
    Friend Shared Function DejVyzadovatHesloCertifikatuDb(ByVal klicCertifikatu As String) As Integer

        ' -1 is returned both when the connection is not set and when no row exists.
        Dim vyzadovatHeslo As Integer = -1

        If Not ConnectionKeeper.JeNastaven Then
            MsgBox("Není inicializováno spojení s databází! Nutno nejprve volat metodu InitializeDbConnection.", MsgBoxStyle.Critical, "Pozor")
            Return vyzadovatHeslo
        End If

        Dim SQLPrikaz As String = "SELECT vyzadovat_heslo FROM usp_certifikat WHERE klic = ?"


        Using connection As New OleDbConnection(ConnectionKeeper.ConnString)
            connection.Open()

            Using Prikaz As New OleDbCommand(SQLPrikaz, connection)
                Prikaz.Parameters.Add(New OleDbParameter("klic", OleDbType.VarChar)).Value = klicCertifikatu

                Using dr As OleDbDataReader = Prikaz.ExecuteReader()
                    Dim dr2 As OleDbDataReader = dr

                    While dr2.Read()
                        vyzadovatHeslo = CInt(dr2.Item(0))
                    End While
                End Using
            End Using

            connection.Close()
        End Using

        Return vyzadovatHeslo

    End Function


    ''' <summary>
    ''' Uloží certifiktát do databáze k urèeným klíèem nebo ho nahradí, pokud už je pod stejným klíèem uložený
    ''' </summary>
    ''' <param name="klic">Klíè, pod kterým je certifikát ulo?en</param>
    ''' <param name="cert">Certifikát</param>
    ''' <param name="popis">Slu?ba volitelný popis certifikátu</param>
    ''' <param name="heslo">Heslo (v nezašifrovaném tvaru), které chrání certifikát</param>
    ''' <param name="vyzadovatHeslo">Nastaví volbu, zda je nutno ped použitím zadat pro ochranu certifkátu heslo</param>
    ''' <returns>Vrací True / False zda se pøepsání certifikátu v DB podaøilo</returns>
    Friend Shared Function UlozitCertifikatDoDb(ByVal klic As String, ByVal cert As X509Certificate2, Optional ByVal popis As String = "", Optional ByVal heslo As String = Nothing, Optional ByVal vyzadovatHeslo As Boolean = False) As Boolean

        Dim Uspech As Boolean = False
        Dim SQLPrikaz As String = ""
        Dim HesloCertifikatu As String = ""
        Dim KontrolovanyText As String = ""

        ' The password is encrypted and written in every branch. Every save therefore replaces the
        ' stored heslo, even when only popis changes.
        HesloCertifikatu = Sifrator.EncryptPwd(heslo)

        ' Overwriting an existing key first requires passing the access check against the settings
        ' already stored. This check, with a message, is the only path that returns False. DB
        ' errors are rethrown, wrapped.
        If JeUlozenVDbCertifikatSKlicem(klic) Then

            ' Provedeme kontrolu přístupu na certifikát
            Dim kontrolaOK As Boolean = KontrolaHeslaCertifikatuDb(klic)
            If Not kontrolaOK Then
                MsgBox("Chyba při kontrole přístupu k certifikátu. Certifikát v databázi nelze přepsat.", MsgBoxStyle.Critical, "CHYBA")
                Return False
            End If

            ' Je uloženo UPDATE
            If cert IsNot Nothing Then

                Try
                    ' The PFX is exported without a password. That is why DejCertifikatZDb can
                    ' load it without one after decryption.
                    Dim certifikatyBajty As Byte() = Sifrator.EncryptDataBajty(cert.Export(X509ContentType.Pfx, ""))

                    ' The order of the Parameters.Add calls below must follow the order of the ?
                    ' placeholders in this statement.
                    SQLPrikaz = "UPDATE usp_certifikat SET certifikat = ?, popis = ?, heslo = ?, vyzadovat_heslo = ? WHERE klic = ?"

                    ' Vytvoření propojení s DB pro update
                    Using connectionUpd As New OleDbConnection(ConnectionKeeper.ConnString)
                        connectionUpd.Open()

                        Using cmdUpdate As New OleDbCommand(SQLPrikaz, connectionUpd)
                            cmdUpdate.Parameters.Add(New OleDbParameter("certifikat", OleDbType.LongVarBinary)).Value = certifikatyBajty

                            KontrolovanyText = popis
                            cmdUpdate.Parameters.Add(New OleDbParameter("popis", OleDbType.VarChar)).Value = KontrolovanyText

                            cmdUpdate.Parameters.Add(New OleDbParameter("heslo", OleDbType.VarChar)).Value = HesloCertifikatu

                            ' Stored as 1 or 0 because KontrolaHeslaCertifikatuDb recognises only
                            ' these two values.
                            Dim vyzadovatHesloShort As Short = IIf(vyzadovatHeslo, 1, 0)

                            cmdUpdate.Parameters.Add(New OleDbParameter("vyzadovat_heslo", OleDbType.SmallInt)).Value = vyzadovatHesloShort

                            cmdUpdate.Parameters.Add(New OleDbParameter("klic", OleDbType.VarChar)).Value = klic
                            cmdUpdate.ExecuteNonQuery()
                        End Using

                        connectionUpd.Close()
                    End Using

                    Uspech = True

                Catch ex As Exception
                    Throw New Exception("Chyba při ukládání certifikátu do databáze", ex)
                End Try

            Else

                ' Bez přepisu certifikátu upravujeme pouze pomocná data
                Try
                    SQLPrikaz = "UPDATE usp_certifikat SET popis = ?, heslo = ?, vyzadovat_heslo = ? WHERE klic = ?"

                    ' Vytvoření propojení s DB pro update
                    Using connectionUpd As New OleDbConnection(ConnectionKeeper.ConnString)
                        connectionUpd.Open()

                        Using cmdUpdate As New OleDbCommand(SQLPrikaz, connectionUpd)
                            KontrolovanyText = popis
                            cmdUpdate.Parameters.Add(New OleDbParameter("popis", OleDbType.VarChar)).Value = KontrolovanyText

                            cmdUpdate.Parameters.Add(New OleDbParameter("heslo", OleDbType.VarChar)).Value = HesloCertifikatu

                            Dim vyzadovatHesloShort As Short = IIf(vyzadovatHeslo, 1, 0)

                            cmdUpdate.Parameters.Add(New OleDbParameter("vyzadovat_heslo", OleDbType.SmallInt)).Value = vyzadovatHesloShort

                            cmdUpdate.Parameters.Add(New OleDbParameter("klic", OleDbType.VarChar)).Value = klic
                            cmdUpdate.ExecuteNonQuery()
                        End Using

                        connectionUpd.Close()
                    End Using

                    Uspech = True

                Catch ex As Exception
                    Throw New Exception("Chyba při ukládání doplňkových údajů k certifikátu do databáze", ex)
                End Try

            End If
        Else
            ' Certifikát pod klíčem není uložen, provedeme INSERT

            Try
                ' A new key always needs a certificate, because cert.Export is called
                ' unconditionally in this branch.
                Dim certifikatyBajty As Byte() = Sifrator.EncryptDataBajty(cert.Export(X509ContentType.Pfx, ""))


                SQLPrikaz = "INSERT INTO usp_certifikat (id_certifikat, klic, certifikat, popis, heslo, vyzadovat_heslo) VALUES(?,?,?,?,?,?)"


                ' Pokud certifikát neexistuje, je nutné provést použít INSERT
                Using connection As New OleDbConnection(ConnectionKeeper.ConnString)
                    connection.Open()

                    ' Získání dalšího unikátního ID
                    Dim IDCertifikat As Integer = CInt(SpolecneKlient.SpojeniDb.GetNextID("usp_certifikat", "id_certifikat", connection, Nothing))

                    Using cmd As New OleDbCommand(SQLPrikaz, connection)
                        cmd.Parameters.Add(New OleDbParameter("id_certifikat", OleDbType.Integer)).Value = IDCertifikat
                        cmd.Parameters.Add(New OleDbParameter("klic", OleDbType.VarChar)).Value = klic

                        cmd.Parameters.Add(New OleDbParameter("certifikat", OleDbType.LongVarBinary)).Value = certifikatyBajty

                        KontrolovanyText = popis
                        cmd.Parameters.Add(New OleDbParameter("popis", OleDbType.VarChar)).Value = KontrolovanyText

                        cmd.Parameters.Add(New OleDbParameter("heslo", OleDbType.VarChar)).Value = HesloCertifikatu

                        Dim vyzadovatHesloShort As Short = IIf(vyzadovatHeslo, 1, 0)
                        cmd.Parameters.Add(New OleDbParameter("vyzadovat_heslo", OleDbType.SmallInt)).Value = vyzadovatHesloShort
                        cmd.ExecuteNonQuery()
                    End Using

                    connection.Close()
                End Using

                Uspech = True

            Catch ex As Exception
                Throw New Exception("Chyba při ukládání certifikátu do databáze", ex)
            End Try

        End If

        Return Uspech

    End Function

    ''' <summary>
    ''' Smazání certifikátu z DB pomocí klíèe certifikátu
    ''' </summary>
    ''' <param name="klicCertifikatu">Klíè, pod kterým je ulo?ený certifikát v DB</param>
    ''' <returns>Vrací -1 v pøípadì chyby při proveden smazání, jinak poèet smazaných záznamù</returns>
    Public Function VymazCertifikatZDb(ByVal klicCertifikatu As String) As Integer

        ' Returns -1 when the access check fails or this instance is not initialized. Otherwise it
        ' returns the number of deleted rows.
        Dim KodProvedeni As Integer = -1

        ' Provede kontrolu přístupu k certifikátu
        Dim kontrolaOK As Boolean = KontrolaHeslaCertifikatuDb(klicCertifikatu)
        If Not kontrolaOK Then
            MsgBox("Chyba při kontrole přístupu k certifikátu. Certifikát nelze vymazat!", MsgBoxStyle.Critical, "CHYBA")
            Return KodProvedeni
        End If

        ' Kontrola stavu inicializace...
        If Not _Initialized Then
            MsgBox("Není inicializováno spojení s databází! Nutno nejprve volat metodu InitializeDbConnection.", MsgBoxStyle.Critical, "Pozor")
            Return KodProvedeni
        End If


        ' Data z DB
        Dim SQLPrikaz As String = "DELETE usp_certifikat WHERE klic = ?"

        Using connection As New OleDbConnection(_ConStrFenix)
            connection.Open()

            Using command As New OleDbCommand(SQLPrikaz, connection)
                command.Parameters.Add(New OleDbParameter("klic", OleDbType.VarChar)).Value = klicCertifikatu
                KodProvedeni = command.ExecuteNonQuery()
            End Using

            connection.Close()
        End Using

        Return KodProvedeni


    End Function


    Friend Shared Function JeUlozenVDbCertifikatSKlicem(ByVal klicCertifikatu As String) As Boolean

        Dim Vystup As Boolean = False
        Dim PocetVDB As Integer = 0

        If Not ConnectionKeeper.JeNastaven Then
            MsgBox("Není inicializováno spojení s databází! Nutno nejprve volat metodu InitializeDbConnection.", MsgBoxStyle.Critical, "Pozor")
            Return Vystup
        End If

        ' Data z DB
        Dim SQLPrikaz As String = "SELECT COUNT(*) FROM usp_certifikat WHERE klic = ?"

        Using connection As New OleDbConnection(ConnectionKeeper.ConnString)
            connection.Open()

            Using command As New OleDbCommand(SQLPrikaz, connection)
                command.Parameters.Add(New OleDbParameter("klic", OleDbType.VarChar)).Value = klicCertifikatu

                Using dr As OleDbDataReader = command.ExecuteReader()
                    Dim dr2 As OleDbDataReader = dr

                    While dr2.Read()
                        PocetVDB = CInt(dr2.Item(0))
                    End While
                End Using
            End Using

            connection.Close()
        End Using

        ' Any count above zero counts as stored. A missing connection also returns False, which
        ' sends UlozitCertifikatDoDb into its insert branch.
        If PocetVDB > 0 Then
            Vystup = True
        Else
            Vystup = False
        End If

        Return Vystup

    End Function

End Class
