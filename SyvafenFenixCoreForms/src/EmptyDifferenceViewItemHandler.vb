''' <summary>
''' No-op difference view item handler.
''' </summary>
Public Class EmptyDifferenceViewItemHandler(Of T)
    Implements IDifferenceViewItemHandler(Of T)

    ''' <summary>
    ''' The column index is ignored; every column renders as empty text.
    ''' </summary>
    Public Function BuildSubitemColumnText(ByVal subItemColumnIndex As Integer) As String Implements IDifferenceViewItemHandler(Of T).BuildSubitemColumnText
        Return String.Empty
    End Function

    Public Function BuildItemText() As String Implements IDifferenceViewItemHandler(Of T).BuildItemText
        Return String.Empty
    End Function

    Public ReadOnly Property Commands() As ListItemCommandCollection Implements IDifferenceViewItemHandler(Of T).Commands
        Get
            ' Returns a new empty collection on each call, so commands added to the returned
            ' collection are lost.
            Return New ListItemCommandCollection
        End Get
    End Property

    Public ReadOnly Property Item() As T Implements IDifferenceViewItemHandler(Of T).Item
        Get
            ' Yields Nothing for reference types and the default value for value types.
            Return Nothing
        End Get
    End Property

End Class
