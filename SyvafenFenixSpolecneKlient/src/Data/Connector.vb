Namespace Data

    ''' <summary>
    ''' Spojení programu s Fenixem po přihlášení: nastaví ConnectionKeeper a přihlášeného uživatele.
    ''' </summary>
    Public NotInheritable Class Connector
        Private Shared _User As UzivatelFenix

        Public Shared Sub Connect(ByVal ci As SpojeniDb.ConnectionInfo)
            ' This is ignored if a connection string is already set, so a later Connect keeps the
            ' first server while still replacing the logged-in user below.
            ConnectionKeeper.SetConnStringIfEmpty(ci.ConnString, ci.Provider)
            PrihlasenaOsoba.DejPrihlasenouOsobu(ci.FxUzivatel)
            _User = PrihlasenaOsoba.UzivatelFx
        End Sub

        Public Shared Sub Disconnect()
            ' Clears only the cached user; the process-wide connection string stays.
            _User = Nothing
        End Sub

        Public Shared ReadOnly Property User As UzivatelFenix
            Get
                Return _User
            End Get
        End Property
    End Class

End Namespace
