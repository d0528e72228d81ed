' Provides the two-pane difference display: a source ListView and a destination ListView, each
' with a title label, all handed out through IDifferenceViewControl properties so a controller can
' fill and style them directly. A mouse-up with the right button raises the context-menu event for
' the list it happened on. The source list raises ShowSourceItemContextMenu and the destination
' list raises ShowDestinationItemContextMenu. Each event passes the control itself as sender,
' along with the original mouse arguments. Other buttons raise nothing, and the control keeps no
' state beyond the designer-created child controls that the properties return.
Partial Public Class DifferenceViewControl
    Implements IDifferenceViewControl

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Event ShowDestinationItemContextMenu(sender As Object, e As System.Windows.Forms.MouseEventArgs) _
        Implements IDifferenceViewControl.ShowDestinationItemContextMenu
    Private Sub SourceListControl_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) _
        Handles SourceListControl.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            RaiseEvent ShowSourceItemContextMenu(Me, e)
        End If
    End Sub

    Public Event ShowSourceItemContextMenu(sender As Object, e As System.Windows.Forms.MouseEventArgs) _
        Implements IDifferenceViewControl.ShowSourceItemContextMenu
    Private Sub DestinationListControl_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) _
        Handles DestinationListControl.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            RaiseEvent ShowDestinationItemContextMenu(Me, e)
        End If
    End Sub

    Public ReadOnly Property DestinationTitle As System.Windows.Forms.Label Implements IDifferenceViewControl.DestinationTitle
        Get
            Return DestinationLabel
        End Get
    End Property

    Public ReadOnly Property SourceTitle As System.Windows.Forms.Label Implements IDifferenceViewControl.SourceTitle
        Get
            Return SourceLabel
        End Get
    End Property

    Public ReadOnly Property DestinationList As System.Windows.Forms.ListView Implements IDifferenceViewControl.DestinationList
        Get
            Return DestinationListControl
        End Get
    End Property

    Public ReadOnly Property SourceList As System.Windows.Forms.ListView Implements IDifferenceViewControl.SourceList
        Get
            Return SourceListControl
        End Get
    End Property

End Class
