<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FrmPredplatiteleNotifikaciProLoginSeznam
    Inherits Syvafen.Fenix.IRE.UI.FrmPredplatiteleNotifikaciSeznam

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPredplatiteleNotifikaciProLoginSeznam))
        Me.SuspendLayout()
        '
        'lblSeznamLabel
        '
        Me.lblSeznamLabel.Size = New System.Drawing.Size(132, 13)
        Me.lblSeznamLabel.Text = "Předplatitelé pro uživatele:"
        '
        'FrmPredplatiteleNotifikaciProLoginSeznam
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(993, 473)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPredplatiteleNotifikaciProLoginSeznam"
        Me.Text = "Předplatitelé notifikací IRE pro uživatele: "

        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
