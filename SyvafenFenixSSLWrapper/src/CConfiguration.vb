' Reads and writes SSL wrapper settings. CtiReg reads one string value under a fixed
' HKEY_CURRENT_USER key and falls back to a default. DejParametrSsl and ZapisParametrSsl pick the
' store from the ConfigLocation value read through eObec.Registr: "1" routes to the global
' settings of SauUzivNastaveni for the given connection string, and any other value goes to
' eObec.Registr.
Imports System.Data
Imports System.Data.OleDb
Imports Syvafen.Fenix.SSL.eObec
Imports Syvafen.Fenix.SpolecneKlient


Public NotInheritable Class CConfiguration


    Private Const conUserNode As String = "HKEY_CURRENT_USER\Software\VELTETRA\Fenix\SslWrapper\"

#Region "      Pomocne funkce pro praci s registry pod win32"


    Public Shared Function CtiReg(ByVal ValueName As String, Optional ByVal DefValue As String = "") As String

        CtiReg = DefValue

        Dim vValue As Object = My.Computer.Registry.GetValue( _
               conUserNode, _
               ValueName, _
               DefValue)


        ' Registry.GetValue returns Nothing when the key path itself does not exist, and returns
        ' DefValue only when the key exists but the value does not, so both cases end in the
        ' default.
        If vValue Is Nothing Then
            CtiReg = DefValue
        Else
            CtiReg = vValue.ToString
        End If

    End Function


#End Region



    Public Shared Function DejParametrSsl(ByVal connectionString As String, ByVal klic As String, ByVal DefValue As String) As String

        DejParametrSsl = ""

        ' Any value other than "1" selects the registry branch, including a missing or empty
        ' ConfigLocation, and in that branch connectionString is ignored.
        If eObec.Registr.CtiReg("ConfigLocation") = "1" Then
            DejParametrSsl = SauUzivNastaveni.GetGlobal(connectionString, klic, DefValue)
        Else
            DejParametrSsl = eObec.Registr.CtiReg(klic, DefValue)
        End If

    End Function

    Public Shared Sub ZapisParametrSsl(ByVal connectionString As String, ByVal Klic As String, ByVal Hodnota As String)

        If eObec.Registr.CtiReg("ConfigLocation") = "1" Then
            SauUzivNastaveni.SetGlobal(connectionString, Klic, Hodnota)
        Else
            eObec.Registr.PisReg(Klic, Hodnota)
        End If

    End Sub


End Class
