' Represents a directory group entry, adding the group's description to the common names.
' GroupSearchResultProcessor builds it from a search result.
Namespace DirectoryServices

Public Class GroupElement

    Inherits DirectoryElement

    Private _description As String

    Public ReadOnly Property Description() As String
        Get
            Return _description
        End Get
    End Property

    Friend Sub New(ByVal distinguishedName As String, _
                   ByVal displayName As String, _
                   ByVal name As String, _
                   ByVal description As String)
        MyBase.New(distinguishedName, displayName, name)
        _description = description
    End Sub

End Class

End Namespace
