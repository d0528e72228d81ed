<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CancelableDialogForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.UxContentContainer = New System.Windows.Forms.Panel()
        Me.UxCancelDialogButton = New System.Windows.Forms.Button()
        Me.UxLine = New System.Windows.Forms.Panel()
        Me.SuspendLayout()
        '
        'UxContentContainer
        '
        Me.UxContentContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UxContentContainer.Location = New System.Drawing.Point(0, 0)
        Me.UxContentContainer.Name = "UxContentContainer"
        Me.UxContentContainer.Size = New System.Drawing.Size(792, 532)
        Me.UxContentContainer.TabIndex = 0
        '
        'UxCancelDialogButton
        '
        Me.UxCancelDialogButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UxCancelDialogButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.UxCancelDialogButton.Location = New System.Drawing.Point(705, 538)
        Me.UxCancelDialogButton.Name = "UxCancelDialogButton"
        Me.UxCancelDialogButton.Size = New System.Drawing.Size(75, 23)
        Me.UxCancelDialogButton.TabIndex = 1
        Me.UxCancelDialogButton.Text = "Storno"
        Me.UxCancelDialogButton.UseVisualStyleBackColor = True
        '
        'UxLine
        '
        Me.UxLine.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UxLine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UxLine.Location = New System.Drawing.Point(0, 532)
        Me.UxLine.Name = "UxLine"
        Me.UxLine.Size = New System.Drawing.Size(792, 1)
        Me.UxLine.TabIndex = 1
        '
        'CancelableDialogForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 573)
        Me.Controls.Add(Me.UxContentContainer)
        Me.Controls.Add(Me.UxLine)
        Me.Controls.Add(Me.UxCancelDialogButton)
        Me.Name = "CancelableDialogForm"
        Me.Text = "DialogForm"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UxContentContainer As System.Windows.Forms.Panel
    Friend WithEvents UxCancelDialogButton As System.Windows.Forms.Button
    Friend WithEvents UxLine As System.Windows.Forms.Panel

End Class
