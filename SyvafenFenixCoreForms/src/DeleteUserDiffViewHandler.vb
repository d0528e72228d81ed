' Builds the list entry for a user whose difference status is DeleteDestination: its only command
' is made by the controller from a delete command and a confirmation box that names the user.
Imports Syvafen.Fenix.Core.Security

<CLSCompliant(False)> _
Public Class DeleteUserDiffViewHandler
    Inherits UserDiffViewItemHandlerBase

    Public Sub New(ByVal item As IUser, ByVal userPersistor As IUserPersistor, ByVal controller As DifferenceViewController(Of IUser))
        MyBase.New(item, userPersistor)

        Dim cmd As ICommand = New DeleteFenixUserCommand(item, UserPersistor)
        Dim st As String = My.Resources.DeleteFenixUserConfirmation
        ' The user's principal name fills the placeholder in the resource text.
        st = String.Format(st, item.PrincipalName)
        Dim caption As String = My.Resources.DeleteUserCaption
        Dim confirmation As New ConfirmationMessageBox(st, caption)

        Dim cmdItem As IListItemCommand = controller.CreateDeleteDestinationCommand(cmd, confirmation)

        addCommand(cmdItem)
    End Sub

End Class
