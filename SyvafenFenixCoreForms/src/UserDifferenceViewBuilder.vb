' Describes the two user columns of the difference view and picks a handler class for each user by
' its difference status. The persistor given at construction is passed to every handler it
' creates. The add and delete handlers also receive the view controller.
Imports Syvafen.Fenix.Core.Security

<CLSCompliant(False)> _
Public Class UserDifferenceViewBuilder
    Implements IDifferenceViewBuilder(Of IUser)

    Private _userPersistor As IUserPersistor

    ''' <summary>
    ''' Must match the number of UserColumns members, since every index below this count is resolved
    ''' through them.
    ''' </summary>
    Private Const _itemColumnsCount As Integer = 2

    Public ReadOnly Property ColumnsCount() As Integer Implements IDifferenceViewBuilder(Of IUser).ColumnsCount
        Get
            Return _itemColumnsCount
        End Get
    End Property

    ''' <summary>
    ''' Column 0 is named from the UserPrincipalName resource and column 1 from UserDescription;
    ''' other indices throw.
    ''' </summary>
    Public Function BuildColumnName(ByVal columnIndex As Integer) As String Implements IDifferenceViewBuilder(Of IUser).BuildColumnName
        Dim result As String
        Select Case columnIndex
            Case UserColumns.PrincipalName
                result = My.Resources.UserPrincipalName
            Case UserColumns.Description
                result = My.Resources.UserDescription
            Case Else
                Throw New ArgumentOutOfRangeException("columnIndex")
        End Select
        Return result
    End Function

    Public Function CreateHandler(ByVal item As IUser, ByVal status As DifferenceSpanStatus, ByVal controller As DifferenceViewController(Of IUser)) As IDifferenceViewItemHandler(Of IUser) Implements IDifferenceViewBuilder(Of IUser).CreateHandler
        If item Is Nothing Then
            Throw New ArgumentNullException("item")
        End If

        If controller Is Nothing Then
            Throw New ArgumentNullException("controller")
        End If

        Dim result As IDifferenceViewItemHandler(Of IUser)
        ' Any status other than the three handled ones throws instead of producing a handler.
        Select Case status
            Case DifferenceSpanStatus.AddDestination
                result = New AddUserDiffViewHandler(item, _userPersistor, controller)
            Case DifferenceSpanStatus.DeleteDestination
                result = New DeleteUserDiffViewHandler(item, _userPersistor, controller)
            Case DifferenceSpanStatus.NoChange
                result = New NoChangeUserDiffViewHandler(item, _userPersistor)
            Case Else
                Throw New UnexpectedValueException(status, "status")
        End Select
        Return result
    End Function

    Public Sub New(ByVal userPersistor As IUserPersistor)
        If userPersistor Is Nothing Then
            Throw New ArgumentNullException("userPersistor")
        End If

        _userPersistor = userPersistor
    End Sub

    ''' <summary>
    ''' Values 0 and 1 serve as column indices both here and in the handlers' subitem text.
    ''' </summary>
    Friend Enum UserColumns
        PrincipalName
        Description
    End Enum


End Class
