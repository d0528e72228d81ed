''' <summary>
''' Defines the IndexCannotBeUsed marker (-1) for span indices that do not apply, and offsets an
''' index while leaving that marker unchanged, e.g. (-1, 3) gives -1.
''' </summary>
Public NotInheritable Class DifferenceListIndex

    Public Const IndexCannotBeUsed As Integer = -1

    Friend Shared Function CalculateNextIndex(index As Integer, offset As Integer) As Integer
        Dim result As Integer
        If index <> DifferenceListIndex.IndexCannotBeUsed Then
            result = index + offset
        Else
            result = DifferenceListIndex.IndexCannotBeUsed
        End If
        Return result
    End Function

    Private Sub New()

    End Sub

End Class
