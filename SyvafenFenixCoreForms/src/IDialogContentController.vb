''' <summary>
''' Exposes a disposable content control and the minimum size that control needs.
''' </summary>
Public Interface IDialogContentController
    Inherits IDisposable

    ReadOnly Property ContentControl() As System.Windows.Forms.Control

    ReadOnly Property ContentControlMinimumSize() As System.Drawing.Size

End Interface
