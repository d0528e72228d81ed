''' <summary>
''' Základ COM konektorů volaných z VB6: Initialize převezme gConnect (i ve tvaru ODBC DSN),
''' ověří spojení, nastaví ConnectionKeeper a přihlášenou osobu.
''' </summary>
Public MustInherit Class ComConnectorPredek
    Private _Initialized As Boolean = False

    Public ReadOnly Property Initialized As Boolean
        Get
            Return _Initialized
        End Get
    End Property

    Public Overridable Function Initialize(ByVal vgConnect As String, ByVal vAppName As String, ByVal vUserName As String) As Boolean
        Dim connStr As String = SpojeniDb.GetNetConstrFromDsnConnect(vgConnect)
        Dim errMsg As String = ""
        _Initialized = SpojeniDb.VerifyConnString(connStr, errMsg, False)
        If _Initialized Then
            ConnectionKeeper.SetConnStringIfEmpty(connStr, If(connStr.ToLower().Contains("oracle"), SpojeniDb.ESupportedProviders.Oracle, SpojeniDb.ESupportedProviders.Klient_SQLServer))
            PrihlasenaOsoba.DejPrihlasenouOsobu(vUserName)
        End If
        Return _Initialized
    End Function
End Class
