' Builds a difference-view handler for one user whose list command adds that user. It wraps an
' add-user command for the item in the controller's CreateAddDestinationCommand and registers the
' result through addCommand.
Imports Syvafen.Fenix.Core.Security

<CLSCompliant(False)>
Public Class AddUserDiffViewHandler
    Inherits UserDiffViewItemHandlerBase

    Public Sub New(ByVal item As Syvafen.Fenix.Core.Security.IUser, ByVal persistor As Syvafen.Fenix.Core.Security.IUserPersistor, ByVal controller As DifferenceViewController(Of Syvafen.Fenix.Core.Security.IUser))
        MyBase.New(item, persistor)

        Dim addCommand As IListItemCommand = buildAddUserCommand(item, controller)
        Me.addCommand(addCommand)
    End Sub

    Private Function buildAddUserCommand(ByVal item As IUser, ByVal controller As DifferenceViewController(Of IUser)) As IListItemCommand
        If item Is Nothing Then Throw New ArgumentNullException("item")
        If controller Is Nothing Then Throw New ArgumentNullException("controller")

        ' Uses Me.UserPersistor rather than a constructor argument, which is why this helper runs
        ' only after MyBase.New has completed.
        Dim addUserCommand As New AddFenixUserCommand(item, Me.UserPersistor)
        Return controller.CreateAddDestinationCommand(addUserCommand)
    End Function
End Class
