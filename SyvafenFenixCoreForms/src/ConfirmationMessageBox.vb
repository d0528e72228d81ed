''' <summary>
''' Asks a yes/no question in a message box and returns True only when the user picks Yes. The
''' constructor rejects a null or empty question, but the caption may be null. No is the default
''' button, so pressing Enter answers No. The box is shown on the default desktop only.
''' </summary>
Public Class ConfirmationMessageBox
    Private _question As String
    Private _caption As String

    Public Function Confirmed() As Boolean
        Return MessageBox.Show(_question, _caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, MessageBoxOptions.DefaultDesktopOnly, False) = DialogResult.Yes
    End Function

    Public Sub New(ByVal question As String, ByVal caption As String)
        If String.IsNullOrEmpty(question) Then
            Throw New ArgumentNullException("question")
        End If
        _question = question
        _caption = caption
    End Sub

    Public Property Question() As String
        Get
            Return _question
        End Get
        Set(ByVal Value As String)
            Me._question = Value
        End Set
    End Property

    Public Property Caption() As String
        Get
            Return _caption
        End Get
        Set(ByVal value As String)
            _caption = value
        End Set
    End Property
End Class
