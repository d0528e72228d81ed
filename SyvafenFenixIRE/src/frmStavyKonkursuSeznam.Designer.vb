<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStavyKonkursuSeznam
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStavyKonkursuSeznam))
        Me.btnZavrit = New System.Windows.Forms.Button()
        Me.dgvStavyKonkursu = New System.Windows.Forms.DataGridView()
        Me.lblPocet = New System.Windows.Forms.Label()
        Me.lblStavyKonkursu = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtId = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtStav = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPopis = New System.Windows.Forms.TextBox()
        CType(Me.dgvStavyKonkursu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnZavrit
        '
        Me.btnZavrit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnZavrit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnZavrit.Location = New System.Drawing.Point(702, 417)
        Me.btnZavrit.Name = "btnZavrit"
        Me.btnZavrit.Size = New System.Drawing.Size(75, 23)
        Me.btnZavrit.TabIndex = 0
        Me.btnZavrit.Text = "Zavřít"
        Me.btnZavrit.UseVisualStyleBackColor = True
        '
        'dgvStavyKonkursu
        '
        Me.dgvStavyKonkursu.AllowUserToAddRows = False
        Me.dgvStavyKonkursu.AllowUserToDeleteRows = False
        Me.dgvStavyKonkursu.AllowUserToResizeRows = False
        Me.dgvStavyKonkursu.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvStavyKonkursu.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvStavyKonkursu.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvStavyKonkursu.Location = New System.Drawing.Point(1, 24)
        Me.dgvStavyKonkursu.MultiSelect = False
        Me.dgvStavyKonkursu.Name = "dgvStavyKonkursu"
        Me.dgvStavyKonkursu.RowHeadersVisible = False
        Me.dgvStavyKonkursu.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvStavyKonkursu.Size = New System.Drawing.Size(776, 307)
        Me.dgvStavyKonkursu.TabIndex = 1
        '
        'lblPocet
        '
        Me.lblPocet.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPocet.Location = New System.Drawing.Point(677, 9)
        Me.lblPocet.Name = "lblPocet"
        Me.lblPocet.Size = New System.Drawing.Size(100, 12)
        Me.lblPocet.TabIndex = 2
        Me.lblPocet.Text = "xxx/xxx"
        Me.lblPocet.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblStavyKonkursu
        '
        Me.lblStavyKonkursu.AutoSize = True
        Me.lblStavyKonkursu.Location = New System.Drawing.Point(1, 7)
        Me.lblStavyKonkursu.Name = "lblStavyKonkursu"
        Me.lblStavyKonkursu.Size = New System.Drawing.Size(266, 13)
        Me.lblStavyKonkursu.TabIndex = 3
        Me.lblStavyKonkursu.Text = "Stavy konkursu (číselník nelze uživatelsky upravovat):"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 340)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(21, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "ID:"
        '
        'txtId
        '
        Me.txtId.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtId.Location = New System.Drawing.Point(46, 337)
        Me.txtId.Name = "txtId"
        Me.txtId.ReadOnly = True
        Me.txtId.Size = New System.Drawing.Size(45, 20)
        Me.txtId.TabIndex = 5
        Me.txtId.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(97, 340)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Stav:"
        '
        'txtStav
        '
        Me.txtStav.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtStav.Location = New System.Drawing.Point(131, 337)
        Me.txtStav.Name = "txtStav"
        Me.txtStav.ReadOnly = True
        Me.txtStav.Size = New System.Drawing.Size(169, 20)
        Me.txtStav.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 367)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Popis:"
        '
        'txtPopis
        '
        Me.txtPopis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPopis.Location = New System.Drawing.Point(46, 367)
        Me.txtPopis.Multiline = True
        Me.txtPopis.Name = "txtPopis"
        Me.txtPopis.ReadOnly = True
        Me.txtPopis.Size = New System.Drawing.Size(731, 43)
        Me.txtPopis.TabIndex = 5
        '
        'frmStavyKonkursuSeznam
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnZavrit
        Me.ClientSize = New System.Drawing.Size(779, 442)
        Me.Controls.Add(Me.txtPopis)
        Me.Controls.Add(Me.txtStav)
        Me.Controls.Add(Me.txtId)
        Me.Controls.Add(Me.lblStavyKonkursu)
        Me.Controls.Add(Me.dgvStavyKonkursu)
        Me.Controls.Add(Me.btnZavrit)
        Me.Controls.Add(Me.lblPocet)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmStavyKonkursuSeznam"
        Me.Text = "Číselník stavů konkursu"
        CType(Me.dgvStavyKonkursu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnZavrit As Button
    Friend WithEvents dgvStavyKonkursu As DataGridView
    Friend WithEvents lblPocet As Label
    Friend WithEvents lblStavyKonkursu As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtId As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtStav As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtPopis As TextBox
End Class
