''' <summary>
''' Raises CancelingDialog when the cancel button is clicked and leaves closing the form to whoever
''' handles the event.
''' </summary>
Public Class CancelableDialogForm

    Public Event CancelingDialog(ByVal sender As Object, ByVal e As System.EventArgs)

    Private Sub UxCancelDialogButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UxCancelDialogButton.Click
        RaiseEvent CancelingDialog(Me, New EventArgs)
    End Sub
End Class
