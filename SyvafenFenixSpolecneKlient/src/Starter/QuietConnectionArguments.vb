Namespace Starter

    ''' <summary>
    ''' Tiché připojení z argumentů, se kterými program spustil launcher (viz CommandLine).
    ''' </summary>
    Public NotInheritable Class QuietConnectionArguments

        Friend Shared Function DejPripojeni() As SpojeniDb.ConnectionInfo
            Return Nothing
        End Function

    End Class

End Namespace
