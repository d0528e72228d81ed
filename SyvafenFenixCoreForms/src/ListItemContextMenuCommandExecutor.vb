' Binds one list item command to one ListView row for a context menu. ExecuteOnMenuClick has the
' EventHandler signature so it can be attached directly to a menu item's click. It runs the
' command with the row's position and shows an error dialog when the result is Failure.
Imports System.Globalization
Imports Syvafen.Fenix.Core.Security

''' <summary>
''' Vykona prikaz pripojeny do polozky v kontextovem menu.
''' </summary>
Public Class ListItemContextMenuCommandExecutor
    Private _command As IListItemCommand
    Private _listItem As System.Windows.Forms.ListViewItem

    Public Sub ExecuteOnMenuClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Index is read at click time, so it reflects the row's current position. It is -1 if the
        ' item has been removed from its ListView.
        Dim result As CommandResult = _command.Execute(_listItem.Index)

        If result.Result = CommandResult.ExecutionResult.Failure Then

            Dim message As String = My.Resources.Resources.CommandFailureMessage
            ' The resource text is a composite format filled with the command name and the
            ' result's message.
            message = String.Format(CultureInfo.CurrentCulture, message, _command.Name, result.Message)

            Dim messageCaption As String = String.Format(CultureInfo.CurrentCulture, My.Resources.Resources.CommandFailureMessageCaption, _command.Name)
            ' DefaultDesktopOnly shows the box on the active desktop without an owner window.
            System.Windows.Forms.MessageBox.Show(message, messageCaption, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False)
        End If
    End Sub

    Public Sub New(ByVal command As IListItemCommand, ByVal listItem As ListViewItem)
        If command Is Nothing Then Throw New ArgumentNullException("command")
        If listItem Is Nothing Then Throw New ArgumentNullException("listItem")
        _listItem = listItem
        _command = command
    End Sub
End Class
