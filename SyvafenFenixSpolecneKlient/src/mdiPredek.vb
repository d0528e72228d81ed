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
    ''' Pod Monem dostane MDI klient, kterému zbudou 4 px výšky nebo méně (okno režimu launcheru 40×20), X okno
    ''' se zápornou výškou a GDI+ selže při kreslení jeho okraje; než je místo, zůstane klient skrytý.
    ''' </summary>
    Protected Overrides Sub SetBoundsCore(x As Integer, y As Integer, width As Integer, height As Integer, specified As BoundsSpecified)
        Dim klient As MdiClient = Nothing
        Dim volno As Integer = height - (Me.Height - ClientSize.Height)
        For Each c As Control In Controls
            If TypeOf c Is MdiClient Then klient = CType(c, MdiClient)
            If c.Visible AndAlso (c.Dock = DockStyle.Top OrElse c.Dock = DockStyle.Bottom) Then volno -= c.Height
        Next
        Dim mono As Boolean = klient IsNot Nothing AndAlso Type.GetType("Mono.Runtime") IsNot Nothing
        If mono AndAlso volno <= 4 Then klient.Visible = False
        MyBase.SetBoundsCore(x, y, width, height, specified)
        If mono AndAlso volno > 4 Then klient.Visible = True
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
