''' <summary>
''' Gives a difference view's source and destination lists with their title labels, and raises a
''' separate event with mouse details when either list asks for a context menu.
''' </summary>
Public Interface IDifferenceViewControl

    Event ShowSourceItemContextMenu(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    Event ShowDestinationItemContextMenu(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    ReadOnly Property DestinationList() As System.Windows.Forms.ListView

    ReadOnly Property SourceList() As System.Windows.Forms.ListView

    ReadOnly Property DestinationTitle() As System.Windows.Forms.Label

    ReadOnly Property SourceTitle() As System.Windows.Forms.Label

End Interface
