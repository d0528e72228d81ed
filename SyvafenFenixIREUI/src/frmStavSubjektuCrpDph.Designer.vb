<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStavSubjektuCrpDph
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStavSubjektuCrpDph))
        Me.btnClose = New System.Windows.Forms.Button()
        Me.dgvUctyPlatce = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDic = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDatumZver = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCisloFU = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtStav = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtNespolehlivyPlatce = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtNazev = New System.Windows.Forms.TextBox()
        CType(Me.dgvUctyPlatce, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(556, 292)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "Zavřít"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'dgvUctyPlatce
        '
        Me.dgvUctyPlatce.AllowUserToAddRows = False
        Me.dgvUctyPlatce.AllowUserToDeleteRows = False
        Me.dgvUctyPlatce.AllowUserToResizeRows = False
        Me.dgvUctyPlatce.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvUctyPlatce.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvUctyPlatce.Location = New System.Drawing.Point(6, 137)
        Me.dgvUctyPlatce.Name = "dgvUctyPlatce"
        Me.dgvUctyPlatce.RowHeadersVisible = False
        Me.dgvUctyPlatce.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvUctyPlatce.Size = New System.Drawing.Size(625, 146)
        Me.dgvUctyPlatce.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "DIČ:"
        '
        'txtDic
        '
        Me.txtDic.Location = New System.Drawing.Point(59, 50)
        Me.txtDic.Name = "txtDic"
        Me.txtDic.ReadOnly = True
        Me.txtDic.Size = New System.Drawing.Size(125, 20)
        Me.txtDic.TabIndex = 3
        Me.txtDic.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(217, 90)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Datum zveřejnění:"
        '
        'txtDatumZver
        '
        Me.txtDatumZver.Location = New System.Drawing.Point(315, 87)
        Me.txtDatumZver.Name = "txtDatumZver"
        Me.txtDatumZver.ReadOnly = True
        Me.txtDatumZver.Size = New System.Drawing.Size(100, 20)
        Me.txtDatumZver.TabIndex = 3
        Me.txtDatumZver.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(190, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(119, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Číslo finančního úřadu:"
        '
        'txtCisloFU
        '
        Me.txtCisloFU.Location = New System.Drawing.Point(315, 50)
        Me.txtCisloFU.Name = "txtCisloFU"
        Me.txtCisloFU.ReadOnly = True
        Me.txtCisloFU.Size = New System.Drawing.Size(100, 20)
        Me.txtCisloFU.TabIndex = 3
        Me.txtCisloFU.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(434, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Stav:"
        '
        'txtStav
        '
        Me.txtStav.Location = New System.Drawing.Point(472, 87)
        Me.txtStav.Name = "txtStav"
        Me.txtStav.ReadOnly = True
        Me.txtStav.Size = New System.Drawing.Size(100, 20)
        Me.txtStav.TabIndex = 3
        Me.txtStav.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 90)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(102, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Nespolehlivý plátce:"
        '
        'txtNespolehlivyPlatce
        '
        Me.txtNespolehlivyPlatce.Location = New System.Drawing.Point(120, 87)
        Me.txtNespolehlivyPlatce.Name = "txtNespolehlivyPlatce"
        Me.txtNespolehlivyPlatce.ReadOnly = True
        Me.txtNespolehlivyPlatce.Size = New System.Drawing.Size(91, 20)
        Me.txtNespolehlivyPlatce.TabIndex = 3
        Me.txtNespolehlivyPlatce.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 121)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(202, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Seznam zveřejněných bankovnách účtů:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Název:"
        '
        'txtNazev
        '
        Me.txtNazev.Location = New System.Drawing.Point(59, 12)
        Me.txtNazev.Name = "txtNazev"
        Me.txtNazev.ReadOnly = True
        Me.txtNazev.Size = New System.Drawing.Size(568, 20)
        Me.txtNazev.TabIndex = 3
        '
        'frmStavSubjektuCrpDph
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(639, 320)
        Me.Controls.Add(Me.txtNespolehlivyPlatce)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtStav)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtCisloFU)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtDatumZver)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtNazev)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtDic)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dgvUctyPlatce)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Label6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStavSubjektuCrpDph"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Spolehlivost plátce DPH"
        CType(Me.dgvUctyPlatce, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents dgvUctyPlatce As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDic As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDatumZver As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCisloFU As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtStav As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtNespolehlivyPlatce As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtNazev As System.Windows.Forms.TextBox
End Class
