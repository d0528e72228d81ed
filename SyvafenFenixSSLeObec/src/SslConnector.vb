' Exposes to COM a client for an eObec filing web service. Calls go over HTTPS, and the client
' proves its identity with a certificate from the current user's store. Initialize or
' InitializeOledb must succeed first. Each one resolves the database connection, reads the
' application code and service URL, loads the user's department and service login, and picks a
' certificate (a stored serial number or a prompt), then builds ws. Each operation method stamps
' its request with _KodAplikace, _Odbor and _Uzivatel and calls ws. A RESULT of "0" means success
' and fills the ByRef outputs; anything else copies ERROR_MSG.
Imports Syvafen.Fenix.SpolecneKlient
Imports Syvafen.Fenix.SSL.eObec.wsEobec4Fx
Imports Syvafen.Fenix.SpolecneKlient.SauUzivNastaveni
Imports Syvafen.Fenix.SpolecneKlient.SpojeniDb
Imports System.ServiceModel
Imports Syvafen.Fenix.SpolecneKlient.UzivatelFenix
Imports System.Security.Cryptography.X509Certificates

''' <summary>
''' The three GUID constants below fix the COM class, interface and events identities that ComClass
''' registers.
''' </summary>
<ComClass(SslConnector.ClassId, SslConnector.InterfaceId, SslConnector.EventsId)>
Public Class SslConnector

#Region "COM GUIDs"
    ' These  GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.
    Public Const ClassId As String = "cfcda80d-808f-4332-8e81-ba315966f034"
    Public Const InterfaceId As String = "113125bf-e2bc-4b54-abd1-18a56fe5dca3"
    Public Const EventsId As String = "7fc03b49-bf25-44dd-b81e-979af8695e94"
#End Region

    ''' <summary>
    ''' The numeric value is sent as TYP_OSOBA by ZalozVypraveni.
    ''' </summary>
    Public Enum ETyoOsobyVypraveni As Integer
        FO = 0
        PO = 1
    End Enum

    ''' <summary>
    ''' Passed to Ciselnik through DejCislenik. The member names match the ZPUSOB, TYP_ZASILKY,
    ''' FORMA_ZASILKY and TYP_OSOBA request fields of ZalozVypraveni.
    ''' </summary>
    Public Enum ETypCiselniku As Integer
        ZPUSOB = 0
        TYP_ZASILKY = 1
        FORMA_ZASILKY = 2
        TYP_OSOBA = 3
    End Enum

    ''' <summary>
    ''' Only eObec is used here, to load the user's service login through UzivatelSsl.
    ''' </summary>
    Public Enum ETypSSL As Integer
        Ezop = 0
        eObec = 1
        Ginis = 2
        Athena = 3
    End Enum

    ''' <summary>
    ''' NactiDoruceni converts the service's VYSLEDEK to this enum by underlying integer value, so
    ''' each number must match the service's code for that outcome.
    ''' </summary>
    Public Enum EVysledekDoruceni As Integer
        DORUCENO = 0
        FIKCE = 1
        NEPLATNA_DS = 2
        DORUCENO_MIMO_DS = 3
    End Enum

    ''' <summary>
    ''' Stays Nothing until pripravitWebovouSluzbu runs during a successful initialization. Every
    ''' operation method dereferences it without a check.
    ''' </summary>
    Private ws As eobec4vitaPortTypeClient = Nothing
    Private cc As New System.Net.CookieContainer
    ''' <summary>
    ''' Set during initialization, either from the stored serial number or from the user's choice in
    ''' the picker.
    ''' </summary>
    Private _Cert As X509Certificate2 = Nothing
    Private _ConStr As String = ""
    Private _Initialized As Boolean = False
    Private _AppName As String = ""
    Private _UserName As String = ""
    ''' <summary>
    ''' An Integer cannot hold Nothing, so this starts at 0 until UzivatelFenix supplies the real
    ''' ID.
    ''' </summary>
    Private _IdUser As Integer = Nothing
    Private _KodAplikace As String = ""
    Private _Odbor As String = ""
    Private _Uzivatel As String = ""
    Private _UrlWs As String = ""
    Private _UzivatelSsl As UzivatelSsl = Nothing

    ''' <summary>
    ''' The caller should check this, or the return value of Initialize, before calling any
    ''' operation.
    ''' </summary>
    Public ReadOnly Property Initialized As Boolean
        Get
            Return _Initialized
        End Get
    End Property

    ''' <summary>
    ''' Builds the SOAP client with transport (HTTPS) security and client-certificate
    ''' authentication, with two-minute send, receive and close timeouts.
    ''' </summary>
    Private Sub pripravitWebovouSluzbu(ByVal UrlSsl As String, cert As X509Certificate2)
        Dim tmpBinding = New BasicHttpBinding()
        tmpBinding.ReceiveTimeout = New TimeSpan(0, 2, 0) 'dve minuty
        tmpBinding.SendTimeout = New TimeSpan(0, 2, 0)
        tmpBinding.CloseTimeout = New TimeSpan(0, 2, 0)
        With tmpBinding
            .Security.Mode = BasicHttpSecurityMode.Transport
            .Security.Transport.ClientCredentialType = HttpClientCredentialType.Certificate
        End With
        Dim tmpEndpoint = New EndpointAddress(UrlSsl)
        ws = New eobec4vitaPortTypeClient(tmpBinding, tmpEndpoint)
        ' The certificate is looked up again in CurrentUser\My by serial number instead of being
        ' passed as an object, so it must actually be present in that store.
        ws.ClientCredentials.ClientCertificate.SetCertificate(StoreLocation.CurrentUser, StoreName.My, X509FindType.FindBySerialNumber, cert.GetSerialNumberString)
    End Sub

    ''' <summary>
    ''' Reads a setting from the global database settings when the registry value ConfigLocation is
    ''' "1", and from the registry otherwise. The database branch needs _ConStr, so this must run
    ''' after _ConStr is assigned.
    ''' </summary>
    Private Function DejParametrSsl(klic As String, Optional DefValue As String = "") As String
        Dim Result As String = String.Empty
        If Registr.CtiReg("ConfigLocation") = "1" Then
            Result = Syvafen.Fenix.SpolecneKlient.SauUzivNastaveni.GetGlobal(_ConStr, klic, DefValue)
        Else
            Result = Registr.CtiReg(klic, DefValue)
        End If
        Return Result
    End Function

    ''' <summary>
    ''' gConnect is a DSN-style connect string that is first converted to a .NET connection string.
    ''' Returns the final _Initialized value and reports each failure through a message box.
    ''' </summary>
    Public Function Initialize(gConnect As String, vAppName As String, vUserName As String) As Boolean
        Dim Msg As String = String.Empty
        _AppName = vAppName
        _UserName = vUserName

        _ConStr = Syvafen.Fenix.SpolecneKlient.SpojeniDb.GetNetConstrFromDsnConnect(gConnect)
        If VerifyConnString(_ConStr, Msg) Then
            ' The application code goes into every request as EXT_APP_KOD.
            _KodAplikace = DejParametrSsl("eObecKodApl")
            _UzivatelSsl = New UzivatelSsl(vUserName, ETypSSL.eObec, _ConStr)
            If Not IsNothing(_UzivatelSsl) Then
                _Odbor = Trim(_UzivatelSsl.Odbor)
                _Uzivatel = Trim(_UzivatelSsl.UzivatelSsl)
            End If
            ' An empty service login gets only a warning here; the certificate steps below still
            ' run.
            If _Uzivatel.Length = 0 Then
                MsgBox("Uživatel <" + vUserName + "> nemá nastaven přístup do spisové služby", MsgBoxStyle.Exclamation, "Pozor")
                _Initialized = False
            End If
            _UrlWs = DejParametrSsl("eObecUrl")
            _IdUser = New Syvafen.Fenix.SpolecneKlient.UzivatelFenix(vUserName, _ConStr).ID
            ' The certificate choice is remembered per user as a serial number under the key
            ' SslEobecCert.
            Dim SN As String = Syvafen.Fenix.SpolecneKlient.SauUzivNastaveni.GetForUser(_ConStr, "SslEobecCert", _IdUser)
            If SN = "" Then
                ' No serial number is stored yet, so the user is asked to pick a certificate.
                _Cert = Podepisovac.VyberCertifikatProPodepsani("Vyberte certifikát:")
                If Not IsNothing(_Cert) Then
                    ' Persisting the serial number means later initializations skip the picker and
                    ' go through GetCertBySerialNumber.
                    SetForUser(_ConStr, "SslEobecCert", _IdUser, _Cert.GetSerialNumberString)
                    _Initialized = True
                End If
            Else
                ' Yields Nothing if the stored certificate has been removed or is outside its
                ' validity period.
                _Cert = GetCertBySerialNumber(SN)
                _Initialized = Not IsNothing(_Cert)
            End If
            If Not IsNothing(_Cert) Then
                Call pripravitWebovouSluzbu(_UrlWs, _Cert)
            Else
                MsgBox("Nepodařilo se získat přístupový certifikát pro spisovou službu", MsgBoxStyle.Exclamation, "Pozor")
                _Initialized = False
            End If
        Else
            MsgBox("Na základě předaných informací se NEPODAŘILO připojit k databázi" + vbCrLf + vbCrLf + Msg, MsgBoxStyle.Exclamation, "Pozor")
            _Initialized = False
        End If
        Return Me.Initialized

    End Function

    ''' <summary>
    ''' Same sequence as Initialize, except connStr is used as given, with no DSN conversion.
    ''' </summary>
    Public Function InitializeOledb(connStr As String, vAppName As String, vUserName As String) As Boolean
        Dim Msg As String = String.Empty
        _AppName = vAppName
        _UserName = vUserName

        _ConStr = connStr
        If VerifyConnString(_ConStr, Msg) Then
            _KodAplikace = DejParametrSsl("eObecKodApl")
            _UzivatelSsl = New UzivatelSsl(vUserName, ETypSSL.eObec, _ConStr)
            If Not IsNothing(_UzivatelSsl) Then
                _Odbor = Trim(_UzivatelSsl.Odbor)
                _Uzivatel = Trim(_UzivatelSsl.UzivatelSsl)
            End If
            If _Uzivatel.Length = 0 Then
                MsgBox("Uživatel <" + vUserName + "> nemá nastaven přístup do spisové služby", MsgBoxStyle.Exclamation, "Pozor")
                _Initialized = False
            End If
            _UrlWs = DejParametrSsl("eObecUrl")
            _IdUser = New Syvafen.Fenix.SpolecneKlient.UzivatelFenix(vUserName, _ConStr).ID
            Dim SN As String = Syvafen.Fenix.SpolecneKlient.SauUzivNastaveni.GetForUser(_ConStr, "SslEobecCert", _IdUser)
            If SN = "" Then
                _Cert = Podepisovac.VyberCertifikatProPodepsani("Vyberte certifikát:")
                If Not IsNothing(_Cert) Then
                    SetForUser(_ConStr, "SslEobecCert", _IdUser, _Cert.GetSerialNumberString)
                    _Initialized = True
                End If
            Else
                _Cert = GetCertBySerialNumber(SN)
                _Initialized = Not IsNothing(_Cert)
            End If
            If Not IsNothing(_Cert) Then
                Call pripravitWebovouSluzbu(_UrlWs, _Cert)
            Else
                MsgBox("Nepodařilo se získat přístupový certifikát pro spisovou službu", MsgBoxStyle.Exclamation, "Pozor")
                _Initialized = False
            End If
        Else
            MsgBox("Na základě předaných informací se NEPODAŘILO připojit k databázi" + vbCrLf + vbCrLf + Msg, MsgBoxStyle.Exclamation, "Pozor")
            _Initialized = False
        End If
        Return Me.Initialized

    End Function

    ''' <summary>
    ''' Scans the current user's personal store and returns the first currently valid certificate
    ''' whose serial number string equals SN exactly, or Nothing if none matches.
    ''' </summary>
    Public Shared Function GetCertBySerialNumber(SN As String) As X509Certificate2

        Dim Result As X509Certificate2 = Nothing

        Dim store As X509Store = New X509Store(StoreName.My, StoreLocation.CurrentUser)
        store.Open(OpenFlags.OpenExistingOnly)

        For Each cert In store.Certificates
            With cert
                ' Both bounds are strict, so a certificate is skipped at the exact instant it
                ' becomes valid or expires.
                If .NotAfter > Now And .NotBefore < Now Then
                    If cert.GetSerialNumberString = SN Then
                        Result = cert
                        Exit For
                    End If
                End If
            End With
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Sends only the application code. ErrorMsg is overwritten with whatever the service returns,
    ''' even on success. Val parses the leading number, so a RESULT of "0" gives True and "5" gives
    ''' False.
    ''' </summary>
    Public Function TestovatSpojeni(ByRef ErrorMsg As String) As Boolean
        Dim Result As Boolean = False
        Dim Rq = New TestConnection
        Rq.EXT_APP_KOD = _KodAplikace
        Dim Rs = ws.TestConnection(Rq)
        ErrorMsg = Rs.ERROR_MSG
        Result = Val(Rs.RESULT) = 0
        Return Result
    End Function

    ''' <summary>
    ''' Creates a document inside the file SpisId. On success it returns the reference number,
    ''' barcode and document ID; on failure these ByRef outputs are left unchanged.
    ''' </summary>
    Function ZalozVlastniDokument(ByVal Vec As String, SpisId As String, ByRef CisloJednaci As String, ByRef CarovyKod As String, ByRef IdDokumentu As String, ByRef ErrorMsg As String) As Boolean
        Dim result As Boolean = False
        Dim Rq = New ZalozVlastniDokument
        Rq.EXT_APP_KOD = _KodAplikace
        rq.ODBOR = _Odbor
        rq.USER_NAME = _Uzivatel
        rq.SPIS_ID = SpisId
        rq.VEC = Vec
        Dim Rs = ws.ZalozVlastniDokument(Rq)
        ' A Nothing response returns False without touching ErrorMsg.
        If Not Rs Is Nothing Then
            With Rs
                If .RESULT = "0" Then
                    ' VB is case-insensitive, so these lower-case names are the ByRef parameters
                    ' CisloJednaci, CarovyKod and IdDokumentu.
                    cisloJednaci = .CISLO_JEDNACI
                    carovyKod = .CAROVY_KOD
                    idDokumentu = .OBJEKT_ID
                    result = True
                Else
                    ErrorMsg = .ERROR_MSG
                End If
            End With
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Attaches the bytes as the main file of an existing document. IdDokumentu is the document ID
    ''' that ZalozVlastniDokument returned.
    ''' </summary>
    Function UlozSoubor(IdDokumentu As String, Data() As Byte, JmenoSouboru As String, Nazev As String, ByRef IdSouboru As String, ByRef ErrorMsg As String) As Boolean
        Dim Result As Boolean = False
        Dim Rq = New UlozSoubor
        Rq.EXT_APP_KOD = _KodAplikace
        Rq.ODBOR = _Odbor
        Rq.USER_NAME = _Uzivatel
        Rq.DATA = Data
        Rq.FILENAME = JmenoSouboru
        Rq.NAZEV = Nazev
        Rq.OBJEKT_ID = IdDokumentu
        ' Every file stored through this method is marked with the main role, never as an
        ' attachment.
        Rq.ROLE = UlozSouborROLE.main
        Dim Rs = ws.UlozSoubor(Rq)
        If Not Rs Is Nothing Then
            With Rs
                If .RESULT = "0" Then
                    IdSouboru = .SOUBOR_ID
                    Result = True
                Else
                    ErrorMsg = .ERROR_MSG
                End If
            End With
        End If
        Return Result

    End Function

    ''' <summary>
    ''' Creates a dispatch record for document DokumentId, addressed to a natural person (FO) or a
    ''' legal person (PO). The code-list values ZpusobVypraveni, FormaZasilky and TypZasilky are
    ''' sent unchanged. On success it returns the dispatch ID and barcode.
    ''' </summary>
    Function ZalozVypraveni(DokumentId As String, TypOsoby As ETyoOsobyVypraveni, Jmeno As String, Prijmeni As String,
                            Ulice As String, CisPopisne As String, CisOrientacni As String, CastObce As String,
                            Obec As String, Psc As String, DodaciPosta As String, Zeme As String,
                            RodneCislo As String, DatumNarozeni As Date, IdDS As String, Ico As String, NazevFirmy As String,
                            HlavniNazev As String, ZpusobVypraveni As String, FormaZasilky As String, TypZasilky As String,
                            ByRef VypraveniId As String, ByRef CarovyKod As String, ByRef ErrorMsg As String) As Boolean

        Dim Result As Boolean = False
        Dim Rq = New ZalozVypraveni
        Rq.EXT_APP_KOD = _KodAplikace
        Rq.ODBOR = _Odbor
        Rq.USER_NAME = _Uzivatel
        Rq.OBJEKT_ID = DokumentId
        Rq.JMENO = Jmeno
        Rq.PRIJMENI = Prijmeni
        Rq.ULICE = Ulice
        Rq.CP = CisPopisne
        Rq.CO = CisOrientacni
        Rq.CASTOBCE = CastObce
        Rq.OBEC = Obec
        Rq.PSC = Psc
        Rq.STAT = Zeme
        Rq.RC = RodneCislo
        Rq.DODACI_POSTA = DodaciPosta
        Rq.DATUM_NAROZENI = DatumNarozeni
        Rq.ICO = Ico
        Rq.NAZEV_FIRMY = NazevFirmy
        Rq.ZPUSOB = ZpusobVypraveni
        Rq.ID_DS = IdDS
        Rq.FORMA_ZASILKY = FormaZasilky
        Rq.HLAVNI_NAZEV = HlavniNazev
        ' Assigns the enum directly, so its integer value reaches the request field.
        Rq.TYP_OSOBA = TypOsoby
        Rq.TYP_ZASILKY = TypZasilky
        Rq.ZPUSOB = ZpusobVypraveni
        Dim Rs = ws.ZalozVypraveni(Rq)
        If Not Rs Is Nothing Then
            With Rs
                If .RESULT = "0" Then
                    VypraveniId = .VYPRAVENI_ID
                    CarovyKod = .CAROVY_KOD
                    Result = True
                Else
                    ErrorMsg = .ERROR_MSG
                End If
            End With
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Reads the delivery state of a dispatch created by ZalozVypraveni.
    ''' </summary>
    Function NactiDoruceni(IdVypraveni As String, ByRef DatumDoruceni As Date, ByRef Vysledek As EVysledekDoruceni, ByRef ErrorMsg As String) As Boolean
        Dim Result As Boolean = False
        Dim Rq = New NactiDoruceni
        Rq.EXT_APP_KOD = _KodAplikace
        Rq.ODBOR = _Odbor
        Rq.USER_NAME = _Uzivatel
        Rq.VYPRAVENI_ID = IdVypraveni
        Dim Rs = ws.NactiDoruceni(Rq)
        If Not Rs Is Nothing Then
            With Rs
                If .RESULT = "0" Then
                    ' The Specified flags mark optional response elements. When one is absent, the
                    ' matching ByRef output keeps the caller's value. For example, if no delivery
                    ' date has been recorded yet, DatumDoruceni stays unchanged even though the
                    ' method returns True.
                    If (.VYSLEDEKSpecified) Then Vysledek = CType(.VYSLEDEK, EVysledekDoruceni)
                    If .DORUCENOSpecified Then DatumDoruceni = .DORUCENO
                    Result = True
                Else
                    ErrorMsg = .ERROR_MSG
                End If
            End With
        End If
        Return Result
    End Function

    ''' <summary>
    ''' The returned Ciselnik shares this instance's ws, so it needs a successful initialization.
    ''' Errors come back through the optional ErrorMsg.
    ''' </summary>
    Public Function DejCislenik(typCiselniku As ETypCiselniku, Optional ByRef ErrorMsg As String = "") As Ciselnik
        Return New Ciselnik(typCiselniku, _KodAplikace, ws, ErrorMsg)
    End Function

    ''' <summary>
    ''' Cancels a document identified by its OBJEKT_ID, returning True only for RESULT "0".
    ''' </summary>
    Function StornoDokumentu(IdDokumentu As String, ByRef ErrorMsg As String) As Boolean
        Dim Result As Boolean = False
        Dim Rq = New StornoDokumentu
        Rq.EXT_APP_KOD = _KodAplikace
        Rq.ODBOR = _Odbor
        Rq.USER_NAME = _Uzivatel
        Rq.OBJEKT_ID = IdDokumentu
        Dim Rs = ws.StornoDokumentu(Rq)
        If Not Rs Is Nothing Then
            With Rs
                If .RESULT = "0" Then
                    Result = True
                Else
                    ErrorMsg = .ERROR_MSG
                End If
            End With
        End If
        Return Result

    End Function

    ''' <summary>
    ''' Renames a document by changing its Vec field. This request identifies the document by
    ''' DOKUMENT_ID, not OBJEKT_ID.
    ''' </summary>
    Function ZmenDokumentNazev(IdDokumentu As String, Vec As String, ByRef ErrorMsg As String) As Boolean
        Dim Result As Boolean = False
        Dim Rq = New ZmenDokumentNazev
        Rq.EXT_APP_KOD = _KodAplikace
        Rq.ODBOR = _Odbor
        Rq.USER_NAME = _Uzivatel
        Rq.DOKUMENT_ID = IdDokumentu
        Rq.VEC = Vec
        Dim Rs = ws.ZmenDokumentNazev(Rq)
        If Not Rs Is Nothing Then
            With Rs
                If .RESULT = "0" Then
                    Result = True
                Else
                    ErrorMsg = .ERROR_MSG
                End If
            End With
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Marks the document with DOKUMENT_ID IdDokumentu as settled. ErrorMsg is filled only when the
    ''' service answers with a non-zero RESULT.
    ''' </summary>
    Function VyridDokument(IdDokumentu As String, ByRef ErrorMsg As String) As Boolean
        Dim Result As Boolean = False
        Dim Rq = New VyridDokument()
        Rq.EXT_APP_KOD = _KodAplikace
        Rq.ODBOR = _Odbor
        Rq.USER_NAME = _Uzivatel
        Rq.DOKUMENT_ID = IdDokumentu
        Dim Rs = ws.VyridDokument(Rq)
        If Not Rs Is Nothing Then
            With Rs
                If .RESULT = "0" Then
                    Result = True
                Else
                    ErrorMsg = .ERROR_MSG
                End If
            End With
        End If
        Return Result

    End Function

    ''' <summary>
    ''' Sends the file identified by IdSpisu through the service operation VratSpisZExterniApp and
    ''' reports success only for RESULT "0".
    ''' </summary>
    Function VratSpisZExtApp(IdSpisu As String, ByRef ErrorMsg As String) As Boolean
        Dim Result As Boolean = False
        Dim Rq = New VratSpisZExtApp()
        Rq.EXT_APP_KOD = _KodAplikace
        Rq.ODBOR = _Odbor
        Rq.USER_NAME = _Uzivatel
        Rq.SPIS_ID = IdSpisu
        Dim Rs = ws.VratSpisZExterniApp(Rq)
        If Not Rs Is Nothing Then
            With Rs
                If .RESULT = "0" Then
                    Result = True
                Else
                    ErrorMsg = .ERROR_MSG
                End If
            End With
        End If
        Return Result
    End Function

End Class
