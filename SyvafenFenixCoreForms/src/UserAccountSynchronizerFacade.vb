' Exposes a COM-creatable entry point that opens a dialog comparing domain users with the given
' users. It validates both arguments and builds the control and its controller. It then hands the
' controller to a cancelable dialog controller, which shows the dialog.
Imports Syvafen.Fenix.Core.Security
Imports System.Runtime.InteropServices


<ComClass(UserAccountSynchronizerFacade.ClassId, UserAccountSynchronizerFacade.InterfaceId, UserAccountSynchronizerFacade.EventsId), ComVisible(True)> _
Public Class UserAccountSynchronizerFacade

    ''' <summary>
    ''' These fixed identifiers give the COM class, its interface and its events interface their
    ''' registered identity, so changing them changes what COM clients bind to.
    ''' </summary>
    Public Const ClassId As String = "43d2a92a-05a8-4663-9c7c-9e26322d46a9"
    Public Const InterfaceId As String = "fd92a3e0-fa92-4424-99e7-269d44dd49a3"
    Public Const EventsId As String = "95383827-c868-43bd-ad52-e5dcbfe5a131"

    ' A creatable COM class must have a Public Sub New() with no parameters.
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub ShowDialog(ByVal usersToSynchronize As Syvafen.Fenix.Core.Security.UserCollection, ByVal userPersistor As Syvafen.Fenix.Core.Security.IUserPersistor)
        If usersToSynchronize Is Nothing Then
            Throw New ArgumentNullException("usersToSynchronize")
        End If

        If userPersistor Is Nothing Then
            Throw New ArgumentNullException("userPersistor")
        End If

        Dim dialog As New CancelableDialogForm

        ' The controller built next takes this control as its view and disposes it when the
        ' controller itself is disposed.
        Dim userSynchronizerControl As New UserAccountSynchronizerControl
        'controller je ve vlastnictvi UserSynchronizerControl
        Dim userSynchronizerController As IDialogContentController = New UserAccountSynchronizerController(usersToSynchronize, userSynchronizerControl, userPersistor, _
            My.Resources.DomainUsersTitle, My.Resources.FenixUserTitle)

        Dim dialogController As New CancelableDialogFormController(dialog, userSynchronizerController)
        dialogController.DialogTitle = "Porovnání uživatelů domény a uživatelů Fenix"
        dialogController.ShowDialog()
    End Sub

End Class
