' Base for the handlers that present one user in the difference view. It validates and stores the
' user and the persistor, and answers the item text and column texts from the user. It also keeps
' a command collection that subclasses fill through addCommand during construction.
Imports Syvafen.Fenix.Core.Security

Public MustInherit Class UserDiffViewItemHandlerBase
    Implements IDifferenceViewItemHandler(Of IUser)

    Private _item As IUser
    ''' <summary>
    ''' Created empty with each handler, so a handler that adds no commands offers none.
    ''' </summary>
    Private _commands As New ListItemCommandCollection
    Private _userPersistor As IUserPersistor

    Protected Friend ReadOnly Property UserPersistor() As IUserPersistor
        Get
            Return _userPersistor
        End Get
    End Property

    Public ReadOnly Property Item() As IUser Implements IDifferenceViewItemHandler(Of IUser).Item
        Get
            Return _item
        End Get
    End Property

    Public ReadOnly Property Commands() As ListItemCommandCollection Implements IDifferenceViewItemHandler(Of IUser).Commands
        Get
            Return _commands
        End Get
    End Property

    ''' <summary>
    ''' Indices follow UserColumns: 0 gives the principal name, 1 the description, and any other
    ''' index throws.
    ''' </summary>
    Public Function BuildSubitemColumnText(ByVal subItemColumnIndex As Integer) As String Implements IDifferenceViewItemHandler(Of IUser).BuildSubitemColumnText
        Dim result As String = String.Empty

        Select Case subItemColumnIndex
            Case UserDifferenceViewBuilder.UserColumns.PrincipalName
                result = _item.PrincipalName()
            Case UserDifferenceViewBuilder.UserColumns.Description
                result = _item.Description
            Case Else
                Throw New ArgumentOutOfRangeException("columnIndex")
        End Select

        Return result
    End Function

    Public Function BuildItemText() As String Implements IDifferenceViewItemHandler(Of IUser).BuildItemText
        Return _item.PrincipalName
    End Function

    Protected Sub addCommand(ByVal command As IListItemCommand)
        ' Nothing is rejected, so the collection never holds a null command.
        If command Is Nothing Then
            Throw New ArgumentNullException("command")
        End If

        _commands.Add(command)
    End Sub

    Public Sub New(ByVal item As IUser, ByVal userPersistor As IUserPersistor)
        ' The arguments are checked in order, so a missing item is reported before a missing
        ' persistor.
        If item Is Nothing Then
            Throw New ArgumentNullException("item")
        End If
        _item = item

        If userPersistor Is Nothing Then
            Throw New ArgumentNullException("userPersistor")
        End If
        _userPersistor = userPersistor
    End Sub


End Class
