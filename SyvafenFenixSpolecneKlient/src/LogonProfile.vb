''' <summary>
''' Přihlašovací profil k databázi (z INI souboru nebo z registru).
''' </summary>
Public Class LogonProfile
    Public Provider As SpojeniDb.ESupportedProviders = SpojeniDb.ESupportedProviders.Klient_SQLServer
    Public Server As String = ""
    Public Databaze As String = ""
    Public Login As String = ""
    Public Pwd As String = ""
End Class
