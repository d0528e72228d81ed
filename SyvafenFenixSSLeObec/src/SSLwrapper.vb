' Wraps two SOAP service bindings for a document records service and exposes them to COM clients.
' Initialize must succeed first. It turns the connect string into a database connection string,
' checks that the connection works, and looks up the user's stored certificate serial number. If
' no serial is stored, it asks the user to pick a certificate. The chosen certificate is then
' attached to both bindings. Both bindings share one cookie container, so cookies received through
' one binding are sent through the other. The request methods fill fixed source and target codes
' and an authorization stamp before sending.
Imports System.Net
Imports System.Security.Cryptography.X509Certificates
Imports Syvafen.Fenix.SSL.eObec.WseObec
Imports Syvafen.Fenix.SpolecneKlient

<Microsoft.VisualBasic.ComClass("f8e0f33b-2da0-45f3-aa3f-066b1ef0a654",
                               "fe4211a8-4fbe-47ec-831e-519638d59174",
                               "52786b89-ff1c-43c7-8a5d-0696ef2825cc"),
Obsolete("Používat třídu SslConnector!")>
Public Class SSLwrapper

    ''' <summary>
    ''' These COM identifiers repeat the GUIDs in the ComClass attribute, so they must stay equal to
    ''' them or registered COM clients lose the class.
    ''' </summary>
    Public Const ClassId As String = "f8e0f33b-2da0-45f3-aa3f-066b1ef0a654"
    Public Const InterfaceId As String = "fe4211a8-4fbe-47ec-831e-519638d59174"
    Public Const EventsId As String = "52786b89-ff1c-43c7-8a5d-0696ef2825cc"

    Private ws As New eobec4aisNewBinding
    Private wsSyn As New eobec4aisSynBinding

    Private cc As New CookieContainer
    Private _cert As X509Certificate = Nothing
    Private _ConStr As String = ""
    Private _Initialized As Boolean = False
    Private _AppName As String = ""
    Private _UserName As String = ""
    Private _IdUser As Integer = 0

    ''' <summary>
    ''' Pointing both bindings at the same CookieContainer is what lets them share cookies.
    ''' </summary>
    Sub New()
        ws.CookieContainer = cc
        wsSyn.CookieContainer = cc
    End Sub

    Public ReadOnly Property Initialized As Boolean
        Get
            Return _Initialized
        End Get
    End Property

    ''' <summary>
    ''' Shows a modal warning and returns True when Initialize has not succeeded. It returns False
    ''' with no message otherwise.
    ''' </summary>
    Private Function IsNotInitialized() As Boolean
        If Not Me.Initialized Then MsgBox("Knihovna nebyla správně inicilizována" & vbCrLf &
                                                    "(Nebyla volána metoda Initialize() nebo tato " &
                                                    "metoda skončila neúspěšně", 0 + 16, "Pozor")
        Return Not Me.Initialized
    End Function

    Private Function GetStoredCert() As Boolean

    End Function

    ''' <summary>
    ''' Failures are shown in message boxes instead of being thrown, so the Boolean result is the
    ''' caller's only signal of success.
    ''' </summary>
    Public Function Initialize(ByVal gConnect As String, ByVal vAppName As String, ByVal vUserName As String,
                               ByVal UrlSsl As String) As Boolean
        Dim ChybovaHlaska As String = String.Empty

        _AppName = vAppName
        _UserName = vUserName
        _ConStr = SpojeniDb.GetNetConstrFromDsnConnect(gConnect)
        ' The error text that ChybovaHlaska receives from the connection check is appended to the
        ' failure message below.
        If SpojeniDb.VerifyConnString(_ConStr, ChybovaHlaska, False) Then
            _IdUser = (New UzivatelFenix(vUserName, _ConStr)).ID
            Dim certSN As String = SauUzivNastaveni.GetForUser(_ConStr, "SslEobecCert", _IdUser, "")
            ' An empty stored serial means no certificate has been chosen yet. The user picks one,
            ' and its serial is saved under the key "SslEobecCert" so later runs load it without
            ' asking.
            If certSN = "" Then
                _cert = Podepisovac.VyberCertifikatProPodepsani("Vyberte certifikát:")
                If Not _cert Is Nothing Then
                    SauUzivNastaveni.SetForUser(_ConStr, "SslEobecCert", _IdUser, _cert.GetSerialNumberString)
                    _Initialized = True
                End If
            Else
                ' This returns Nothing if the stored certificate has expired or is no longer in
                ' the store. That case falls into the failure branch below.
                _cert = GetCertBySerialNumber(certSN)
            End If
            ' One check covers both branches, so _Initialized ends up True here whenever a
            ' certificate was obtained either way.
            If Not _cert Is Nothing Then
                _Initialized = True
                ws.Url = UrlSsl
                ws.ClientCertificates.Add(_cert)
                wsSyn.ClientCertificates.Add(_cert)
            Else
                MsgBox("Nepodařilo se získat přístupový certifikát pro spisovou službu", MsgBoxStyle.Exclamation,
                               "Pozor")
                _Initialized = False
            End If
        Else
            MsgBox("Na základě předaných informací se NEPODAŘILO připojit k databázi" & vbCrLf & vbCrLf &
                           ChybovaHlaska, MsgBoxStyle.Exclamation, "Pozor")
            _Initialized = False
        End If

        Return Me.Initialized
    End Function

    ''' <summary>
    ''' Searches the current user's personal store for the first certificate that is valid right now
    ''' and whose hex serial string equals SN exactly. It returns Nothing if none matches.
    ''' OpenExistingOnly makes Open throw if the store does not exist.
    ''' </summary>
    Public Function GetCertBySerialNumber(ByVal SN As String) As X509Certificate2
        Dim result As X509Certificate2 = Nothing
        Dim store As X509Store = New X509Store(StoreName.My, StoreLocation.CurrentUser)

        store.Open(OpenFlags.OpenExistingOnly)
        For Each item As X509Certificate2 In store.Certificates
            With item
                ' Both comparisons are strict. A certificate whose NotAfter has already passed is
                ' skipped even when its serial matches.
                If .NotAfter > Now And .NotBefore < Now Then
                    If item.GetSerialNumberString = SN Then
                        result = item
                        Exit For
                    End If
                End If
            End With
        Next

        Return result
    End Function

    ''' <summary>
    ''' Sends a "documents for hand-over" request through the ws binding, with source "u1", target
    ''' "eo" and the current time as the authorization time.
    ''' </summary>
    Public Function SeznamDokumentuProPostoupeni() As Integer
        Dim Cesta As Integer

        Dim req As New SeznamDokumentuProPostoupeniRequest
        req.Zdroj = "u1"
        req.Cil = "eo"
        req.Autorizace = New tAutorizace
        With req
            .Autorizace.provedlKdo = "JNOVAK"
            .Autorizace.provedlKdy = Now
        End With
        ws.SeznamDokumentuProPostoupeni(req)


        Return Cesta

    End Function

    ''' <summary>
    ''' Copies the parameters into a new document profile and sends it through wsSyn. The attachment
    ''' kind is always "(bez přílohy)" and the state is always nevyrizen, whatever pocetPriloh says.
    ''' </summary>
    Public Function ZalozitDokument(ByVal id As String, ByVal zdroj As String, ByVal nazev As String,
                                    ByVal pocetListu As Integer, ByVal pocetPriloh As Integer, ByVal popis As String,
                                    ByVal poznamka As String, ByVal vlastnik As String) As Integer
        Dim Cesta As Integer

        Dim req As New DokumentZalozeniRequest
        req.Zdroj = "u1"
        req.Cil = "eo"
        req.Autorizace = New tAutorizace
        With req
            .Autorizace.provedlKdo = "JNOVAK"
            .Autorizace.provedlKdy = Now
            .ProfilDokumentu = New tProfilDokumentu
            With .ProfilDokumentu
                .DatumCasVytvoreni = Now
                .DruhPriloh = "(bez přílohy)"
                .Identifikator = New tIdentifikator
                .Identifikator.HodnotaID = id
                .Identifikator.ZdrojID = zdroj
                .Nazev = nazev
                .PocetListu = pocetListu
                .PocetPriloh = pocetPriloh
                .Popis = popis
                .Poznamka = poznamka
                .StavDokumentu = tProfilDokumentuStavDokumentu.nevyrizen
                .VlastniKdo = vlastnik

            End With
        End With
        wsSyn.DokumentZalozeni(req)


        Return Cesta

    End Function

End Class
