''' <summary>
''' Hosts a content control inside a CancelableDialogForm, shows it modally, and closes the form
''' when the form raises CancelingDialog. ShowDialog first measures how much space the form uses
''' outside UxContentContainer. It adds that to the content's own minimum size to get the form's
''' MinimumSize: a 400x300 form with a 380x250 container leaves 20x50, so a 200x100 content minimum
''' gives 220x150. It then docks the content control to fill the container, with layout suspended
''' throughout and always resumed in Finally. DialogTitle reads and writes the form's Text.
''' </summary>
Public Class CancelableDialogFormController
    Private _content As IDialogContentController
    Private WithEvents _form As CancelableDialogForm

    Public Sub New(ByVal form As CancelableDialogForm, ByVal content As IDialogContentController)
        If form Is Nothing Then
            Throw New ArgumentNullException("form")
        End If
        If content Is Nothing Then
            Throw New ArgumentNullException("content")
        End If
        _form = form
        _content = content
    End Sub

    Public Property DialogTitle() As String
        Get
            Return _form.Text
        End Get
        Set(ByVal value As String)
            _form.Text = value
        End Set
    End Property

    Public Sub ShowDialog()
        'zmena velkosti okna podla prispevku od obsahu
        Try
            _form.SuspendLayout()

            Dim _formDefaultMinSize As New Size
            _formDefaultMinSize.Height = _form.Height - _form.UxContentContainer.Height
            _formDefaultMinSize.Width = _form.Width - _form.UxContentContainer.Width

            _form.MinimumSize = _content.ContentControlMinimumSize + _formDefaultMinSize

            'pridanie ovladacu obsahu
            _form.UxContentContainer.Controls.Add(_content.ContentControl)
            _content.ContentControl.Dock = DockStyle.Fill

        Finally
            _form.ResumeLayout()
        End Try

        _form.ShowDialog()
    End Sub

    Private Sub _form_CancelingDialog(ByVal sender As Object, ByVal e As System.EventArgs) Handles _form.CancelingDialog
        _form.Close()
    End Sub

End Class
