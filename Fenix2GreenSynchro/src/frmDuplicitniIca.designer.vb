<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDuplicitniIca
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
        Me.dgvDuplicitniIca = New System.Windows.Forms.DataGridView()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.dgvEksuby = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.dgvDuplicitniIca, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvEksuby, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvDuplicitniIca
        '
        Me.dgvDuplicitniIca.AllowUserToAddRows = False
        Me.dgvDuplicitniIca.AllowUserToDeleteRows = False
        Me.dgvDuplicitniIca.AllowUserToResizeColumns = False
        Me.dgvDuplicitniIca.AllowUserToResizeRows = False
        Me.dgvDuplicitniIca.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dgvDuplicitniIca.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDuplicitniIca.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvDuplicitniIca.Location = New System.Drawing.Point(12, 29)
        Me.dgvDuplicitniIca.Name = "dgvDuplicitniIca"
        Me.dgvDuplicitniIca.RowHeadersVisible = False
        Me.dgvDuplicitniIca.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDuplicitniIca.Size = New System.Drawing.Size(187, 298)
        Me.dgvDuplicitniIca.TabIndex = 0
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(640, 300)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(77, 27)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Zavřít"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'dgvEksuby
        '
        Me.dgvEksuby.AllowUserToAddRows = False
        Me.dgvEksuby.AllowUserToDeleteRows = False
        Me.dgvEksuby.AllowUserToResizeRows = False
        Me.dgvEksuby.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvEksuby.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvEksuby.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvEksuby.Location = New System.Drawing.Point(220, 29)
        Me.dgvEksuby.Name = "dgvEksuby"
        Me.dgvEksuby.RowHeadersVisible = False
        Me.dgvEksuby.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvEksuby.Size = New System.Drawing.Size(497, 189)
        Me.dgvEksuby.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(132, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "IČa s duplicitním výskytem"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(217, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(191, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Ekonomické subjekty s vybraným IČem"
        '
        'frmDuplicitniIca
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(729, 339)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dgvEksuby)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.dgvDuplicitniIca)
        Me.MinimizeBox = False
        Me.Name = "frmDuplicitniIca"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Duplicitní IČa"
        CType(Me.dgvDuplicitniIca, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvEksuby, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvDuplicitniIca As System.Windows.Forms.DataGridView
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents dgvEksuby As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
