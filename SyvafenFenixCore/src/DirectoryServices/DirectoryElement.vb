' Base for read-only directory entries, holding the distinguished name, display name and name read
' from a search result. Because the constructor is Friend, instances can be created only within
' this assembly, through derived types such as GroupElement.
Namespace DirectoryServices

Public MustInherit Class DirectoryElement

    Private _distinguishedName As String
    Private _displayName As String
    Private _name As String

    ''' <summary>
    ''' objectClass dependant attribute
    ''' </summary>
    Public ReadOnly Property DistinguishedName() As String
        Get
            Return _distinguishedName
        End Get
    End Property

    ''' <summary>
    ''' objectClass dependant attribute
    ''' </summary>
    Public ReadOnly Property DisplayName() As String
        Get
            Return _displayName
        End Get
    End Property

    ''' <summary>
    ''' objectClass dependant attribute
    ''' </summary>
    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    Friend Sub New(ByVal distinguishedName As String, _
                   ByVal displayName As String, _
                   ByVal name As String)
        ' Values are stored as given; the search result processors pass an empty string for a
        ' missing attribute.
        _distinguishedName = distinguishedName
        _displayName = displayName
        _name = name
    End Sub

End Class

End Namespace
