' Sends XML web-service requests on behalf of one user and turns the responses back into objects.
' A request object is serialized into a fresh temp log file, that file is handed to the
' web-service client as its input, and the returned node is deserialized into the requested type;
' DoWsCall chains these three steps. The request, response and error logs of one call share a base
' name and differ only in suffix, and old logs are purged before each call. The user and
' connection string given to the constructor supply the credentials, the extension identifier
' stamped into requests and the service URLs.
Option Explicit On 

Imports Syvafen.Fenix.SSL.eObec
Imports System.Xml.Serialization.XmlSerializer
Imports System.IO
Imports System.Xml
Imports Gordic.Tools.WsClient
Imports Syvafen.Fenix.SSL.Wrapper.WsGin.WsInfo.Request

Friend Class CSslBoCommon
    ''' <summary>
    ''' Set only by the constructor; its fields are checked and sent as credentials by
    ''' PosliZpravuVratVysledek.
    ''' </summary>
    Private _user As UzivatelSsl
    Private _typSsl As eObec.SslConnector.ETypSSL
    Friend ReadOnly ConnectionString As String

    ''' <summary>
    ''' Re-read from the connection-specific parameters on every access; an absent parameter yields
    ''' an empty string.
    ''' </summary>
    Private ReadOnly Property UrlGin() As String
        Get
            Return CConfiguration.DejParametrSsl(Me.ConnectionString, "GinisUrlGIN", String.Empty)
        End Get
    End Property

    Private ReadOnly Property UrlSsl() As String
        Get
            Return CConfiguration.DejParametrSsl(Me.ConnectionString, "GinisUrlSSL", String.Empty)
        End Get
    End Property

    Private ReadOnly Property User() As UzivatelSsl
        Get
            Return Me._user
        End Get
    End Property

    Public ReadOnly Property ixsExt As String
        Get
            Return Me._user.IxsExt
        End Get
    End Property

    Friend Enum WSGroup
        Ssl
        Gin
    End Enum

    ''' <summary>
    ''' PosliZpravuVratVysledek derives the response and error log names by replacing the
    ''' ".request.log" suffix, and ClearOldLogfiles matches the "Fx-" prefix, so this format must
    ''' stay in step with both. Now.Ticks makes names from calls at different instants differ.
    ''' </summary>
    Friend Shared Function getRequestLogFileName() As String
        Return My.Computer.FileSystem.SpecialDirectories.Temp & "\" & "Fx-" & Now.Ticks.ToString() & ".request.log"
    End Function

    ''' <summary>
    ''' Serializes by the object's runtime type into a new request log and returns that path,
    ''' because the web-service client reads its input from a file rather than from a string. Any
    ''' failure is rethrown with the original as the inner exception.
    ''' </summary>
    Private Function Serializuj(ByVal Objekt As Object) As String

        Dim filename As String

        Try
            filename = getRequestLogFileName()
            Using sw As New StreamWriter(filename)
                Dim ser As New Xml.Serialization.XmlSerializer(Objekt.GetType)
                ser.Serialize(sw, Objekt)
                sw.Flush()
                sw.Close()
            End Using
            Return filename
        Catch ex As Exception
            Throw New Exception("Chyba serializace.", ex)
        End Try

    End Function

    ''' <summary>
    ''' The result is an untyped Object of type objektRs that callers cast or assign themselves.
    ''' </summary>
    Private Function Deserializuj(ByVal xmlNode As Xml.XmlNode, ByVal objektRs As Type) As Object

        Try
            Dim xmlrdr As New XmlNodeReader(xmlNode)
            Dim ser As New Xml.Serialization.XmlSerializer(objektRs)
            Dim result As Object = ser.Deserialize(xmlrdr)
            xmlrdr.Close()
            xmlrdr = Nothing
            Return result
        Catch ex As Exception
            Throw New Exception("Chyba deserializace.", ex)
        End Try

    End Function

    ''' <summary>
    ''' Scans only the given file's own directory, without subfolders, for the three log kinds and
    ''' deletes those not written for more than ten days. Example: a log last written on the 1st
    ''' gives the 11th after AddDays(10); once now is later than that, CompareTo is negative and the
    ''' file is deleted.
    ''' </summary>
    Friend Shared Sub ClearOldLogfiles(filename As String)
        Dim logfile = New FileInfo(filename)
        For Each Logfilename In My.Computer.FileSystem.GetFiles(logfile.DirectoryName, FileIO.SearchOption.SearchTopLevelOnly, "Fx-*.response.log", "Fx-*.request.log", "Fx-*.error.log")
            Dim log = New FileInfo(Logfilename)
            If log.LastWriteTime.AddDays(10).CompareTo(Now) < 0 Then
                log.Delete()
            End If
        Next

    End Sub

    Friend Function DoWsCall(WSname As String, skupina As WSGroup, objRequest As Object, reponseType As Type) As Object
        Dim responseNode As XmlNode = PosliZpravuVratVysledek(WSname, Me.Serializuj(objRequest), skupina)
        Return Me.Deserializuj(responseNode, reponseType)
    End Function

    ''' <summary>
    ''' Cleanup runs first and outside the Try, so a failure there propagates directly and produces
    ''' no error log.
    ''' </summary>
    Private Function PosliZpravuVratVysledek(WSname As String, filename As String, skupina As WSGroup) As XmlNode

        Dim result As XmlNode = Nothing
        Dim sUrl As String = String.Empty

        ClearOldLogfiles(filename)

        Try

            ' Collects every missing user setting before failing, so one exception lists all of
            ' them; because it is thrown inside the Try, it is also written to the error log.
            Dim errorString As New Text.StringBuilder
            If String.IsNullOrWhiteSpace(Me.User.UzivatelSsl) Then
                errorString.Append(String.Format("Uživatel Fenix {0} nemá vyplněn parametr uživatel SSL. ", Me.User.LoginFx))
            End If
            If String.IsNullOrWhiteSpace(Me.User.IxsExt) Then
                errorString.Append(String.Format("Uživatel Fenix {0} nemá vyplněn parametr identifikátor externího systému. ", Me.User.LoginFx))
            End If
            If String.IsNullOrWhiteSpace(Me.User.HesloSSL) Then
                errorString.Append(String.Format("Uživatel Fenix {0} nemá vyplněn parametr heslo SSL. ", Me.User.LoginFx))
            End If
            If Not String.IsNullOrWhiteSpace(errorString.ToString()) Then
                Throw New Exception(errorString.ToString() & "Upravte nastavení pomocí komunikační komponenty Syvafen.Fenix.SSLkonfig.exe.")
            End If

            Dim WSClient As New GWsClient
            WSClient.Name = WSname
            WSClient.InputFile = filename
            Select Case skupina
                Case WSGroup.Ssl
                    WSClient.Url = UrlSsl
                Case WSGroup.Gin
                    WSClient.Url = UrlGin
                Case Else
                    Throw New InvalidOperationException(String.Format("Neznámá skupina služeb {0}", skupina))
            End Select


            ' Maps the configured digit to the client's password mode: "1", "2" and "3" select
            ' plain-text, http-basic and http-digest, while the default "0" or any other value
            ' falls back to hashed.
            Dim PasswordOption As String
            PasswordOption = CConfiguration.CtiReg("PasswordOption", "0")
            Select Case PasswordOption
                Case "1"
                    PasswordOption = "plain-text"
                Case "2"
                    PasswordOption = "http-basic"
                Case "3"
                    PasswordOption = "http-digest"
                Case Else
                    PasswordOption = "hashed"
            End Select
            WSClient.PasswordSecurity = PasswordOption

            ' Kept outside the client for the error log; a failure before this line logs an empty
            ' URL.
            sUrl = WSClient.Url
            ' The account sent here is UzivatelProPosliZpravuVratVysledek, whereas the check above
            ' inspects UzivatelSsl.
            WSClient.User = Me.User.UzivatelProPosliZpravuVratVysledek
            WSClient.Pwd = Me.User.HesloSSL
            ' The response is written beside the request, e.g. Fx-123.request.log becomes
            ' Fx-123.response.log.
            WSClient.OutputFile = filename.Replace(".request.log", ".response.log")

            WSClient.CallWebMethod()
            result = WSClient.ResponseNode

            WSClient = Nothing

        Catch ex As System.Exception
            ' Writes the exception, the application configuration file path and the connection
            ' details to an error log named like the request, then rethrows with the service name
            ' and the original exception inside.
            Dim sErrorfilename = filename.Replace(".request.log", ".error.log")
            Dim fs As New IO.StreamWriter(sErrorfilename)
            fs.Write(ex.ToString())
            fs.WriteLine()
            fs.WriteLine()
            fs.Write("Configuration file: ")

            fs.WriteLine(AppDomain.CurrentDomain.SetupInformation.ConfigurationFile)
            fs.WriteLine(String.Format("Connect Info: [URL: {0}, WsName: {1}, User: {2}, User: {3}]", sUrl, WSname, Me.User.UzivatelProPosliZpravuVratVysledek, Me.User.LoginFx))
            fs.Flush()
            fs.Close()
            Throw New Exception("Chyba při volání služby " + WSname + ": ", ex)
        End Try

        Return result

    End Function

    Friend Function DejWsInfo() As Xml.XmlNode

        Dim res As XmlNode = Nothing

        Try
            ' Asks for the complete ws-info listing; TyppozadavkuSpecified must be True or the XML
            ' serializer omits the optional element.
            Dim request As New Syvafen.Fenix.SSL.Wrapper.WsGin.WsInfo.Request.XrgWsinfo

            Dim typPozadavku = New Syvafen.Fenix.SSL.Wrapper.WsGin.WsInfo.Request.XrgWsinfoTyppozadavku
            Dim xrgPozadavek = New Syvafen.Fenix.SSL.Wrapper.WsGin.WsInfo.Request.Xrg

            typPozadavku = Syvafen.Fenix.SSL.Wrapper.WsGin.WsInfo.Request.XrgWsinfoTyppozadavku.kompletni

            request.Typpozadavku = typPozadavku
            request.TyppozadavkuSpecified = True

            xrgPozadavek.Wsinfo = request
            xrgPozadavek.ixsExt = Me.User.IxsExt

            ' Returns the raw node; DejIdFunkce deserializes it itself.
            res = Me.PosliZpravuVratVysledek("ws-info", Me.Serializuj(xrgPozadavek), WSGroup.Ssl)

            Return res
        Catch ex As Exception
            Throw New Exception("Zobrazení ws-info se nezdařilo.", ex)
        End Try

    End Function

    ''' <summary>
    ''' Vrací verzi funkce z volání ws-info
    ''' </summary>
    Friend Function DejIdFunkce() As String
        ' A missing response yields Nothing; failures reach the caller as SslWrapperException
        ' wrapping the exception raised by DejWsInfo.
        Try
            Dim Response As XmlNode = Me.DejWsInfo
            Dim xrgOdpoved As WsGin.WsInfo.Response.Xrg = Nothing
            If (Not Response Is Nothing) Then
                xrgOdpoved = Me.Deserializuj(Response, GetType(Syvafen.Fenix.SSL.Wrapper.WsGin.WsInfo.Response.Xrg))
            End If
            If (Not xrgOdpoved Is Nothing) Then
                Return xrgOdpoved.Wsinfo.Idfunkce
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw New SslWrapperException("Zobrazení ws-info se nezdařilo.", ex)
        End Try
    End Function

    ''' <summary>
    ''' The connection string fixes which parameter set UrlGin and UrlSsl read.
    ''' </summary>
    Friend Sub New(ByVal uzivatel As UzivatelSsl, ByVal typSsl As eObec.SslConnector.ETypSSL, ByVal pripojeni As String)
        Me._user = uzivatel
        Me._typSsl = typSsl
        Me.ConnectionString = pripojeni
    End Sub

End Class
