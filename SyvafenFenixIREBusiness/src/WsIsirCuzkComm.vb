' Queries the ISIR web service for insolvency records through one shared instance. The public
' overloads build or accept an IsirWsCuzkParams, and GetIsirWsCuzkData adds retries around
' CallWsGetIsirWsCuzkData. That method configures the service client from the global settings
' (URL, timeout, optional proxy) and sets the process-wide security protocol. It then converts the
' parameters through the shared IsirWsCuzkParamsInternal and sends the request. The retry counter
' and the parameter wrapper are instance fields reused by every call.
Imports System.Threading
Imports Syvafen.Fenix.IRE.Business.WsIsir2

Public Class WsIsirCuzkComm
    ''' <summary>
    ''' Counts consecutive failed attempts in GetIsirWsCuzkData. It is reset to 0 after a retry
    ''' returns and also before the final exception is thrown.
    ''' </summary>
    Private _pocetRekurzi As Integer = 0

    Private Shared ReadOnly _Instance As New WsIsirCuzkComm
    Public Shared ReadOnly Property Instance() As WsIsirCuzkComm
        Get
            Return _Instance
        End Get
    End Property

    Private Sub New()
    End Sub

    Private ReadOnly _paramsInternal As New IsirWsCuzkParamsInternal

    ''' <summary>
    ''' Returns the one shared wrapper after pointing it at params, so each call replaces what the
    ''' previous call set.
    ''' </summary>
    Private Function SetParams(ByVal params As IsirWsCuzkParams) As IsirWsCuzkParamsInternal
        _paramsInternal.SetParams(params)
        Return _paramsInternal
    End Function

    Private Shared Function SetSecurityProtocolTypeTLS12() As Boolean
        ' Changes ServicePointManager for the whole process, not only this client. Any exception
        ' from the assignment is reported as False instead of propagating.
        Try
            System.Net.ServicePointManager.SecurityProtocol = CType(3072, System.Net.SecurityProtocolType)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function CallWsGetIsirWsCuzkData(ByVal params As IsirWsCuzkParams) As isirWsCuzkData()
        Dim ws As isirWsCuzkData() = Nothing
        Dim status As New isirWsCuzkStatus
        Using isirWsCuzkService As New IsirWsCuzkService
            ' Timeout takes milliseconds, so a setting of 30 becomes 30000.
            isirWsCuzkService.Timeout = Nastaveni.Globalni.WsIsirSendTimeout * 1000
            isirWsCuzkService.Url = Nastaveni.Globalni.WsIsirUrl
            If Nastaveni.Globalni.Proxy.UseProxy Then
                Dim proxies As New Net.WebProxy
                With proxies
                    .Address = New Uri(Nastaveni.Globalni.Proxy.Adresa)
                    ' Without NTLM the configured login and password are sent; with NTLM the
                    ' current Windows user's default credentials are used.
                    If Not Nastaveni.Globalni.Proxy.NtlmOvereni Then
                        .Credentials = New Net.NetworkCredential(Nastaveni.Globalni.Proxy.Login, Nastaveni.Globalni.Proxy.Password)
                    Else
                        .Credentials = Net.CredentialCache.DefaultNetworkCredentials
                    End If
                End With
                isirWsCuzkService.Proxy = proxies
            End If

            ' nastaveni vlastností proměnným kvůli jednoduššímu zápisu
            With SetParams(params)
                If Not SetSecurityProtocolTypeTLS12() Then
                    MsgBox("Pro komunikaci na internetu není k dispozici Security Protokol TLS 1.2, nelze proto navázat zabezpečené spojení s ISIR a získat data z insolvenčního rejstříku.", MsgBoxStyle.Critical, "POZOR")
                    ' Leaves before the request is made, so the function returns Nothing and skips
                    ' the sleep. GetIsirWsCuzkData then returns Nothing without retrying.
                    Exit Function
                End If

                ws = isirWsCuzkService.getIsirWsCuzkData(.Ic, .RodneCislo, .DruhVec, .BcVec, .BcVecSpecified, .Rocnik, .RocnikSpecified, .NazevOsoby, .Jmeno, .DatumNarozeni, .DatumNarozeniSpecified, .MaxPocetVysledku, .MaxPocetVysledkuSpecified, .FiltrAktualniRizeni, .FiltrAktualniRizeniSpecified, .VyhledatPresnouShoduJmen, .VyhledatPresnouShoduJmenSpecified, .VyhledatBezDiakritiky, .VyhledatBezDiakritikySpecified, .MaxRelevanceVysledku, .MaxRelevanceVysledkuSpecified, status)
                ' Only the SQL1 and SERVER1 codes raise an exception and so trigger a retry. Other
                ' codes let the call return whatever array the service gave.
                If status IsNot Nothing AndAlso status.kodChybySpecified AndAlso (status.kodChyby = kodChybyType.SQL1 OrElse status.kodChyby = kodChybyType.SERVER1) Then Throw New Exception($"{status.kodChyby}: {status.textChyby}")
            End With
        End Using
        ' Every completed call without a database or server fault in the status waits WsIsirSleep ms before returning.
        Thread.Sleep(Nastaveni.Globalni.WsIsirSleep)
        Return ws
    End Function

    Public Function GetIsirWsCuzkData(ByVal params As IsirWsCuzkParams) As isirWsCuzkData()
        Dim ws As isirWsCuzkData() = Nothing
        Try
            ws = CallWsGetIsirWsCuzkData(params)
        Catch ex As Exception
            ' Each failure adds one, and while the count is 1 to 3 the request is retried, so at
            ' most four attempts are made. With WsIsirSleep at 500, the wait before each retry is
            ' (500 + 10) * 10 = 5100 ms.
            _pocetRekurzi += 1
            If _pocetRekurzi <= 3 Then
                Thread.Sleep((Nastaveni.Globalni.WsIsirSleep + 10) * 10)
                ws = GetIsirWsCuzkData(params)
                _pocetRekurzi = 0
            Else
                _pocetRekurzi = 0
                ' This is thrown inside the Catch of the deepest attempt, and it propagates out
                ' through every outer level, since their recursive calls also sit inside Catch
                ' blocks.
                Throw New Exception($"Nastala chyba při komunikaci s ISIR: {ex.Message}", ex)
            End If
        End Try
        Return ws
    End Function

    Public Function GetIsirWsCuzkData(ico As String, rodneCislo As String) As isirWsCuzkData()
        Dim params As New IsirWsCuzkParams
        params.Ic = ico
        params.RodneCislo = rodneCislo
        Return GetIsirWsCuzkData(params)
    End Function

    Public Function GetIsirWsCuzkData(nazevOsoby As String, jmeno As String, datumNarozeni As Date) As isirWsCuzkData()
        Dim params As New IsirWsCuzkParams
        params.NazevOsoby = nazevOsoby
        params.Jmeno = jmeno
        ' Assigning a Date gives DatumNarozeni a value, so DatumNarozeniSpecified is True. The
        ' fields not set here stay without values.
        params.DatumNarozeni = datumNarozeni
        Return GetIsirWsCuzkData(params)
    End Function
End Class
