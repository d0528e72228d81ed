Imports System.Net

''' <summary>
''' Připojení k aplikačnímu serveru Helios Green: adresa, přihlášení, databázový profil a příznak použití.
''' Uloženo v globálním nastavení Fenix (sau_uziv_nast). Server se volá přes HTTP:
''' GET/POST {AppServer}/{DbProfil}/{agenda}, přihlášení Basic, záznamy v XML (Zaznamy/Zaznam).
''' </summary>
Public Class HegConnection
    Public Const KEY_APP_SERVER As String = "HEG_AppServer"
    Public Const KEY_LOGIN As String = "HEG_Login"
    Public Const KEY_PWD As String = "HEG_Pwd"
    Public Const KEY_DB_PROFIL As String = "HEG_DbProfil"

    Public Property AppServer As String = ""
    Public Property Login As String = ""
    Public Property Password As String = ""
    Public Property DbProfil As String = ""
    Public Property UseGreen As Boolean = False

    Public Sub LoadSavedSettings(ByVal conStrFx As String)
        If String.IsNullOrEmpty(conStrFx) Then Return
        AppServer = SauUzivNastaveni.GetGlobal(conStrFx, KEY_APP_SERVER)
        Login = SauUzivNastaveni.GetGlobal(conStrFx, KEY_LOGIN)
        Password = SauUzivNastaveni.GetGlobal(conStrFx, KEY_PWD)
        DbProfil = SauUzivNastaveni.GetGlobal(conStrFx, KEY_DB_PROFIL)
        UseGreen = SauUzivNastaveni.GetGlobal(conStrFx, Connector.KEY_USE_HEG, "0") = "1"
    End Sub

    Public Sub SaveSettings(ByVal conStrFx As String)
        SauUzivNastaveni.SetGlobal(conStrFx, KEY_APP_SERVER, AppServer)
        SauUzivNastaveni.SetGlobal(conStrFx, KEY_LOGIN, Login)
        SauUzivNastaveni.SetGlobal(conStrFx, KEY_PWD, Password)
        SauUzivNastaveni.SetGlobal(conStrFx, KEY_DB_PROFIL, DbProfil)
    End Sub

    ''' <summary>
    ''' Přihlásí se k profilu a přečte jednu agendu; chybu vrátí v errMsg.
    ''' </summary>
    Public Function VerifyHeGConnect(ByRef errMsg As String) As Boolean
        Try
            Volej("Organizace", Nothing, "?Cislo=0")
            errMsg = ""
            Return True
        Catch ex As Exception
            errMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Bez záznamu přečte agendu (filtr "?pole=hodnota"), se záznamem ho založí nebo podle atributu Cislo opraví.
    ''' </summary>
    Friend Function Volej(ByVal agenda As String, Optional ByVal zaznam As XElement = Nothing, Optional ByVal filtr As String = "") As XElement
        If String.IsNullOrEmpty(AppServer) Then Throw New InvalidOperationException("Není nastaven aplikační server Helios Green")
        Using wc As New WebClient With {.Encoding = Text.Encoding.UTF8}
            wc.Headers(HttpRequestHeader.Authorization) = "Basic " & Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(Login & ":" & Password))
            Dim url As String = AppServer.TrimEnd("/"c) & "/" & Uri.EscapeDataString(DbProfil) & "/" & agenda & filtr
            If zaznam Is Nothing Then Return XElement.Parse(wc.DownloadString(url))
            wc.Headers(HttpRequestHeader.ContentType) = "text/xml; charset=utf-8"
            Return XElement.Parse(wc.UploadString(url, zaznam.ToString()))
        End Using
    End Function
End Class
