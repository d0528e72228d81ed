''' <summary>
''' Základ hlavních MDI oken aplikací: připojení k databázi a aktivní pozadí (dashboard).
''' </summary>
Public Class mdiPredek
    Inherits Form

    Protected _fDash As frmDashboard

    Public Sub New()
        IsMdiContainer = True
    End Sub

    ''' <summary>
    ''' Připojí se tiše nebo dialogem; nepřipojené spojení nebo neověřený uživatel vrací Nothing.
    ''' </summary>
    Protected Function pripojit() As SpojeniDb.ConnectionInfo
        Dim spojeni As SpojeniDb.ConnectionInfo = New SpojeniDb().PripojitQuietlyOrWithDialog()
        If spojeni Is Nothing OrElse Not spojeni.JeSpojeniOK OrElse spojeni.UzivatelOveren = SpojeniDb.EUzivatelOveren.Neovereno Then Return Nothing
        Return spojeni
    End Function
End Class
