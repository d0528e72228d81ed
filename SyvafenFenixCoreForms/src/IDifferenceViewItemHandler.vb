''' <summary>
''' Wraps one compared item, giving its list text, its subitem column texts and its available
''' commands.
''' </summary>
Public Interface IDifferenceViewItemHandler(Of T)

    ReadOnly Property Item() As T

    ReadOnly Property Commands() As ListItemCommandCollection

    Function BuildItemText() As String

    Function BuildSubitemColumnText(ByVal subItemColumnIndex As Integer) As String

End Interface
