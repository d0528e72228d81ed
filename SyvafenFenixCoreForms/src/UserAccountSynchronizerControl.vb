''' <summary>
''' Turns a click on the find-differences button into the FindDifferences event, sent with itself as
''' sender.
''' </summary>
Public Class UserAccountSynchronizerControl

    Public Event FindDifferences(ByVal sender As Object, ByVal e As System.EventArgs)

    Private Sub FindDifferencesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UxFindDifferencesButton.Click
        RaiseEvent FindDifferences(Me, New System.EventArgs())
    End Sub

End Class
