''' <summary>
''' Orders strings case-insensitively using the current culture's comparison rules.
''' </summary>
Public Class StringComparer
    Inherits Comparer(Of String)

    Public Overrides Function Compare(ByVal x As String, ByVal y As String) As Integer
        Return String.Compare(x, y, True)
    End Function
End Class
