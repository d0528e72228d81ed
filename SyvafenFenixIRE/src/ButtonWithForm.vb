' Toolbar button carrying, in its public frm field, the form given when constructed.
Imports System.Windows.Forms


Public Class ButtonWithForm : Inherits ToolStripButton
    Public frm As Form

    Public Sub New(ByVal text As String, ByVal img As Image, ByVal formular As Form)
        MyBase.New(text, img)
        Me.frm = formular
    End Sub
End Class
