''' <summary>
''' Pomocné funkce pro SQL podle druhu serveru (SQL Server / Oracle).
''' </summary>
Public Module DbFunkce

    ''' <summary>
    ''' SQL výraz pro aktuální datum a čas serveru.
    ''' </summary>
    Public Function SQLGetDate() As String
        If ConnectionKeeper.JeOracle Then Return "SYSDATE"
        Return "GETDATE()"
    End Function

    Public Function DbNaString(ByVal hodnota As Object) As String
        If hodnota Is Nothing OrElse hodnota Is DBNull.Value Then Return ""
        Return hodnota.ToString()
    End Function

End Module
