''' <summary>
''' Připojovací řetězec celého procesu: nastaví se jednou po připojení a dál ho čtou všechny třídy.
''' </summary>
Public NotInheritable Class ConnectionKeeper
    Private Shared _connString As String = ""
    Private Shared _provider As SpojeniDb.ESupportedProviders = SpojeniDb.ESupportedProviders.Klient_SQLServer

    Public Shared ReadOnly Property ConnString As String
        Get
            Return _connString
        End Get
    End Property

    Public Shared ReadOnly Property JeNastaven As Boolean
        Get
            Return Not String.IsNullOrEmpty(_connString)
        End Get
    End Property

    Public Shared ReadOnly Property JeOracle As Boolean
        Get
            Return _provider = SpojeniDb.ESupportedProviders.Oracle
        End Get
    End Property

    ''' <summary>
    ''' Nastaví řetězec jen tehdy, když ještě žádný nastaven není; pozdější volání nic nemění.
    ''' </summary>
    Public Shared Sub SetConnStringIfEmpty(ByVal connStr As String, ByVal provider As SpojeniDb.ESupportedProviders)
        If JeNastaven Then Return
        _connString = connStr
        _provider = provider
    End Sub
End Class
