' Defines the wrapper's exception types: a general one with an optional inner exception, and a
' NotSupportedException subtype whose message names the service type and the operation.
Imports Syvafen.Fenix.SSL.eObec

Friend Class SslWrapperException
    Inherits System.Exception
    Friend Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    ''' <summary>
    ''' Pro zachytávání vyjímek, které vyhazují Systémové funkce
    ''' </summary>
    ''' <param name="ex">Odkaz na vlastní vyjímku</param>
    Friend Sub New(ByVal message As String, ByVal ex As System.Exception)
        MyBase.New(message, ex)
    End Sub
End Class

Friend Class SslWrapperNotSupportedOperationException
    Inherits System.NotSupportedException
    Friend Sub New(ByVal typSSL As eObec.SslConnector.ETypSSL, ByVal operationName As String)
        ' For example, Athena and "DejSoubor" produce a message naming both.
        MyBase.New(String.Format("Typ spisové služby {0} operaci {1} nepodporuje.", typSSL, operationName))
    End Sub
End Class
