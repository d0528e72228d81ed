<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDluznikDetail
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean Up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDluznikDetail))
        Me.btnOveritISIR = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtRc = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtIc = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtTitul = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtJmeno = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtPrijmeni = New System.Windows.Forms.TextBox()
        Me.txtTitulZa = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtTyp = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtDatNarozeni = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtStavIsir = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtStavIsirOd = New System.Windows.Forms.TextBox()
        Me.grbCara = New System.Windows.Forms.GroupBox()
        Me.dgvAdresy = New System.Windows.Forms.DataGridView()
        Me.Label10 = New System.Windows.Forms.Label()
        CType(Me.dgvAdresy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOveritISIR
        '
        Me.btnOveritISIR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOveritISIR.Location = New System.Drawing.Point(472, 252)
        Me.btnOveritISIR.Name = "btnOveritISIR"
        Me.btnOveritISIR.Size = New System.Drawing.Size(102, 23)
        Me.btnOveritISIR.TabIndex = 15
        Me.btnOveritISIR.Text = "Ověřit v ISIR ..."
        Me.btnOveritISIR.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(590, 252)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(102, 23)
        Me.btnClose.TabIndex = 14
        Me.btnClose.Text = "Zavřít"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Rodné číslo:"
        '
        'txtRc
        '
        Me.txtRc.Location = New System.Drawing.Point(86, 46)
        Me.txtRc.Name = "txtRc"
        Me.txtRc.ReadOnly = True
        Me.txtRc.Size = New System.Drawing.Size(82, 20)
        Me.txtRc.TabIndex = 17
        Me.txtRc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(186, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(28, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "IČO:"
        '
        'txtIc
        '
        Me.txtIc.Location = New System.Drawing.Point(220, 46)
        Me.txtIc.Name = "txtIc"
        Me.txtIc.ReadOnly = True
        Me.txtIc.Size = New System.Drawing.Size(100, 20)
        Me.txtIc.TabIndex = 17
        Me.txtIc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(50, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Titul:"
        '
        'txtTitul
        '
        Me.txtTitul.Location = New System.Drawing.Point(86, 12)
        Me.txtTitul.Name = "txtTitul"
        Me.txtTitul.ReadOnly = True
        Me.txtTitul.Size = New System.Drawing.Size(82, 20)
        Me.txtTitul.TabIndex = 17
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(173, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 13)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "Jméno:"
        '
        'txtJmeno
        '
        Me.txtJmeno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtJmeno.Location = New System.Drawing.Point(220, 12)
        Me.txtJmeno.Name = "txtJmeno"
        Me.txtJmeno.ReadOnly = True
        Me.txtJmeno.Size = New System.Drawing.Size(100, 20)
        Me.txtJmeno.TabIndex = 17
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(332, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 13)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Příjmení:"
        '
        'txtPrijmeni
        '
        Me.txtPrijmeni.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtPrijmeni.Location = New System.Drawing.Point(389, 12)
        Me.txtPrijmeni.Name = "txtPrijmeni"
        Me.txtPrijmeni.ReadOnly = True
        Me.txtPrijmeni.Size = New System.Drawing.Size(214, 20)
        Me.txtPrijmeni.TabIndex = 17
        '
        'txtTitulZa
        '
        Me.txtTitulZa.Location = New System.Drawing.Point(609, 12)
        Me.txtTitulZa.Name = "txtTitulZa"
        Me.txtTitulZa.ReadOnly = True
        Me.txtTitulZa.Size = New System.Drawing.Size(83, 20)
        Me.txtTitulZa.TabIndex = 17
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(355, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(28, 13)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Typ:"
        '
        'txtTyp
        '
        Me.txtTyp.Location = New System.Drawing.Point(389, 46)
        Me.txtTyp.Name = "txtTyp"
        Me.txtTyp.ReadOnly = True
        Me.txtTyp.Size = New System.Drawing.Size(110, 20)
        Me.txtTyp.TabIndex = 17
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(517, 49)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(86, 13)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Datum narození:"
        '
        'txtDatNarozeni
        '
        Me.txtDatNarozeni.Location = New System.Drawing.Point(609, 46)
        Me.txtDatNarozeni.Name = "txtDatNarozeni"
        Me.txtDatNarozeni.ReadOnly = True
        Me.txtDatNarozeni.Size = New System.Drawing.Size(83, 20)
        Me.txtDatNarozeni.TabIndex = 17
        Me.txtDatNarozeni.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(15, 82)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Stav v ISIR:"
        '
        'txtStavIsir
        '
        Me.txtStavIsir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtStavIsir.Location = New System.Drawing.Point(86, 79)
        Me.txtStavIsir.Name = "txtStavIsir"
        Me.txtStavIsir.ReadOnly = True
        Me.txtStavIsir.Size = New System.Drawing.Size(234, 20)
        Me.txtStavIsir.TabIndex = 17
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(331, 82)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(52, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Ověřeno:"
        '
        'txtStavIsirOd
        '
        Me.txtStavIsirOd.Location = New System.Drawing.Point(389, 79)
        Me.txtStavIsirOd.Name = "txtStavIsirOd"
        Me.txtStavIsirOd.ReadOnly = True
        Me.txtStavIsirOd.Size = New System.Drawing.Size(110, 20)
        Me.txtStavIsirOd.TabIndex = 17
        Me.txtStavIsirOd.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grbCara
        '
        Me.grbCara.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grbCara.Location = New System.Drawing.Point(12, 240)
        Me.grbCara.Name = "grbCara"
        Me.grbCara.Size = New System.Drawing.Size(680, 4)
        Me.grbCara.TabIndex = 18
        Me.grbCara.TabStop = False
        '
        'dgvAdresy
        '
        Me.dgvAdresy.AllowUserToAddRows = False
        Me.dgvAdresy.AllowUserToDeleteRows = False
        Me.dgvAdresy.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvAdresy.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAdresy.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvAdresy.Location = New System.Drawing.Point(12, 125)
        Me.dgvAdresy.Name = "dgvAdresy"
        Me.dgvAdresy.RowHeadersVisible = False
        Me.dgvAdresy.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAdresy.Size = New System.Drawing.Size(680, 107)
        Me.dgvAdresy.TabIndex = 19
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 109)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(42, 13)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Adresy:"
        '
        'FrmDluznikDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(704, 287)
        Me.Controls.Add(Me.dgvAdresy)
        Me.Controls.Add(Me.grbCara)
        Me.Controls.Add(Me.txtTitulZa)
        Me.Controls.Add(Me.txtStavIsirOd)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtJmeno)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtPrijmeni)
        Me.Controls.Add(Me.txtDatNarozeni)
        Me.Controls.Add(Me.txtTyp)
        Me.Controls.Add(Me.txtIc)
        Me.Controls.Add(Me.txtStavIsir)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtTitul)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtRc)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnOveritISIR)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmDluznikDetail"
        Me.Text = "Plátce pohledávek "
        CType(Me.dgvAdresy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOveritISIR As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtRc As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtIc As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtTitul As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtJmeno As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPrijmeni As System.Windows.Forms.TextBox
    Friend WithEvents txtTitulZa As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtTyp As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtDatNarozeni As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtStavIsir As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtStavIsirOd As System.Windows.Forms.TextBox
    Friend WithEvents grbCara As System.Windows.Forms.GroupBox
    Friend WithEvents dgvAdresy As System.Windows.Forms.DataGridView
    Friend WithEvents Label10 As System.Windows.Forms.Label
End Class
