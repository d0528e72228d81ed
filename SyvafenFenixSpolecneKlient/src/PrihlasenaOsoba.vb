''' <summary>
''' Přihlášená osoba procesu: uživatel Fenix, pod kterým program běží (sdílený pro celý proces).
''' </summary>
Public Class PrihlasenaOsoba
    Private Shared _UzivatelFx As UzivatelFenix

    ''' <summary>
    ''' Načte uživatele podle loginu přes ConnectionKeeper a učiní ho přihlášenou osobou.
    ''' </summary>
    Public Shared Function DejPrihlasenouOsobu(ByVal fxLogin As String) As PrihlasenaOsoba
        _UzivatelFx = New UzivatelFenix(fxLogin, ConnectionKeeper.ConnString)
        Return New PrihlasenaOsoba
    End Function

    Public Shared ReadOnly Property UzivatelFx As UzivatelFenix
        Get
            Return _UzivatelFx
        End Get
    End Property

    Public ReadOnly Property JeAdmin As Boolean
        Get
            Return _UzivatelFx IsNot Nothing AndAlso _UzivatelFx.JeAdmin
        End Get
    End Property
End Class
