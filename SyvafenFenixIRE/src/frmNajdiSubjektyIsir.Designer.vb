<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNajdiSubjektyIsir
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNajdiSubjektyIsir))
        Me.lblIco = New System.Windows.Forms.Label()
        Me.txtIco = New System.Windows.Forms.TextBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtRc = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDruhVeci = New System.Windows.Forms.TextBox()
        Me.txtVec = New System.Windows.Forms.TextBox()
        Me.txtRocnik = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtJmeno = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtNazev = New System.Windows.Forms.TextBox()
        Me.nudMaxPocet = New System.Windows.Forms.NumericUpDown()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboStavRizeni = New System.Windows.Forms.ComboBox()
        Me.dgvData = New System.Windows.Forms.DataGridView()
        Me.dtpDatumNarozeni = New System.Windows.Forms.DateTimePicker()
        Me.chkDatNarozeniSpecified = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkRocnikSpecified = New System.Windows.Forms.CheckBox()
        Me.chkVecSpecified = New System.Windows.Forms.CheckBox()
        Me.lblNalezeneSubjekty = New System.Windows.Forms.Label()
        Me.lblPocet = New System.Windows.Forms.Label()
        Me.grbCara = New System.Windows.Forms.GroupBox()
        Me.btnDetail = New System.Windows.Forms.Button()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.hlpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.btnHelp = New System.Windows.Forms.Button()
        CType(Me.nudMaxPocet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblIco
        '
        Me.lblIco.AutoSize = True
        Me.lblIco.Location = New System.Drawing.Point(1, 15)
        Me.lblIco.Name = "lblIco"
        Me.lblIco.Size = New System.Drawing.Size(20, 13)
        Me.lblIco.TabIndex = 0
        Me.lblIco.Text = "&IČ:"
        '
        'txtIco
        '
        Me.txtIco.Location = New System.Drawing.Point(53, 12)
        Me.txtIco.MaxLength = 10
        Me.txtIco.Name = "txtIco"
        Me.txtIco.Size = New System.Drawing.Size(121, 20)
        Me.txtIco.TabIndex = 1
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.Location = New System.Drawing.Point(744, 79)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(90, 26)
        Me.btnSearch.TabIndex = 22
        Me.btnSearch.Text = "Vy&hledat"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(1, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "&Rodné č.:"
        '
        'txtRc
        '
        Me.txtRc.Location = New System.Drawing.Point(53, 45)
        Me.txtRc.MaxLength = 10
        Me.txtRc.Name = "txtRc"
        Me.txtRc.Size = New System.Drawing.Size(121, 20)
        Me.txtRc.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(88, 83)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "druh věci:"
        '
        'txtDruhVeci
        '
        Me.txtDruhVeci.Location = New System.Drawing.Point(148, 80)
        Me.txtDruhVeci.MaxLength = 20
        Me.txtDruhVeci.Name = "txtDruhVeci"
        Me.txtDruhVeci.Size = New System.Drawing.Size(63, 20)
        Me.txtDruhVeci.TabIndex = 12
        '
        'txtVec
        '
        Me.txtVec.Location = New System.Drawing.Point(267, 79)
        Me.txtVec.MaxLength = 20
        Me.txtVec.Name = "txtVec"
        Me.txtVec.Size = New System.Drawing.Size(69, 20)
        Me.txtVec.TabIndex = 14
        '
        'txtRocnik
        '
        Me.txtRocnik.Location = New System.Drawing.Point(410, 79)
        Me.txtRocnik.MaxLength = 10
        Me.txtRocnik.Name = "txtRocnik"
        Me.txtRocnik.Size = New System.Drawing.Size(66, 20)
        Me.txtRocnik.TabIndex = 16
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(648, 120)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "Max.počet:"
        Me.Label5.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(180, 48)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "&Jméno:"
        '
        'txtJmeno
        '
        Me.txtJmeno.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtJmeno.Location = New System.Drawing.Point(272, 45)
        Me.txtJmeno.MaxLength = 50
        Me.txtJmeno.Name = "txtJmeno"
        Me.txtJmeno.Size = New System.Drawing.Size(395, 20)
        Me.txtJmeno.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(180, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(86, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "&Název/Příjmení:"
        '
        'txtNazev
        '
        Me.txtNazev.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNazev.Location = New System.Drawing.Point(272, 12)
        Me.txtNazev.MaxLength = 120
        Me.txtNazev.Name = "txtNazev"
        Me.txtNazev.Size = New System.Drawing.Size(539, 20)
        Me.txtNazev.TabIndex = 3
        '
        'nudMaxPocet
        '
        Me.nudMaxPocet.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudMaxPocet.Location = New System.Drawing.Point(714, 117)
        Me.nudMaxPocet.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.nudMaxPocet.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMaxPocet.Name = "nudMaxPocet"
        Me.nudMaxPocet.Size = New System.Drawing.Size(64, 20)
        Me.nudMaxPocet.TabIndex = 20
        Me.nudMaxPocet.Value = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudMaxPocet.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(468, 120)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(64, 13)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Stav řízení:"
        Me.Label9.Visible = False
        '
        'cboStavRizeni
        '
        Me.cboStavRizeni.FormattingEnabled = True
        Me.cboStavRizeni.Location = New System.Drawing.Point(530, 117)
        Me.cboStavRizeni.Name = "cboStavRizeni"
        Me.cboStavRizeni.Size = New System.Drawing.Size(100, 21)
        Me.cboStavRizeni.TabIndex = 18
        Me.cboStavRizeni.Visible = False
        '
        'dgvData
        '
        Me.dgvData.AllowUserToAddRows = False
        Me.dgvData.AllowUserToDeleteRows = False
        Me.dgvData.AllowUserToResizeRows = False
        Me.dgvData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvData.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvData.Location = New System.Drawing.Point(4, 143)
        Me.dgvData.MultiSelect = False
        Me.dgvData.Name = "dgvData"
        Me.dgvData.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvData.Size = New System.Drawing.Size(838, 232)
        Me.dgvData.TabIndex = 21
        '
        'dtpDatumNarozeni
        '
        Me.dtpDatumNarozeni.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpDatumNarozeni.Enabled = False
        Me.dtpDatumNarozeni.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDatumNarozeni.Location = New System.Drawing.Point(744, 45)
        Me.dtpDatumNarozeni.Name = "dtpDatumNarozeni"
        Me.dtpDatumNarozeni.Size = New System.Drawing.Size(91, 20)
        Me.dtpDatumNarozeni.TabIndex = 9
        '
        'chkDatNarozeniSpecified
        '
        Me.chkDatNarozeniSpecified.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkDatNarozeniSpecified.AutoSize = True
        Me.chkDatNarozeniSpecified.Location = New System.Drawing.Point(674, 47)
        Me.chkDatNarozeniSpecified.Name = "chkDatNarozeniSpecified"
        Me.chkDatNarozeniSpecified.Size = New System.Drawing.Size(67, 17)
        Me.chkDatNarozeniSpecified.TabIndex = 8
        Me.chkDatNarozeniSpecified.Text = "Dat.nar.:"
        Me.chkDatNarozeniSpecified.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(5, 83)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(92, 13)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Spisová značka - "
        '
        'chkRocnikSpecified
        '
        Me.chkRocnikSpecified.AutoSize = True
        Me.chkRocnikSpecified.Location = New System.Drawing.Point(347, 81)
        Me.chkRocnikSpecified.Name = "chkRocnikSpecified"
        Me.chkRocnikSpecified.Size = New System.Drawing.Size(57, 17)
        Me.chkRocnikSpecified.TabIndex = 15
        Me.chkRocnikSpecified.Text = "ročník"
        Me.chkRocnikSpecified.UseVisualStyleBackColor = True
        '
        'chkVecSpecified
        '
        Me.chkVecSpecified.AutoSize = True
        Me.chkVecSpecified.Location = New System.Drawing.Point(217, 82)
        Me.chkVecSpecified.Name = "chkVecSpecified"
        Me.chkVecSpecified.Size = New System.Drawing.Size(44, 17)
        Me.chkVecSpecified.TabIndex = 13
        Me.chkVecSpecified.Text = "věc"
        Me.chkVecSpecified.UseVisualStyleBackColor = True
        '
        'lblNalezeneSubjekty
        '
        Me.lblNalezeneSubjekty.AutoSize = True
        Me.lblNalezeneSubjekty.Location = New System.Drawing.Point(1, 127)
        Me.lblNalezeneSubjekty.Name = "lblNalezeneSubjekty"
        Me.lblNalezeneSubjekty.Size = New System.Drawing.Size(94, 13)
        Me.lblNalezeneSubjekty.TabIndex = 24
        Me.lblNalezeneSubjekty.Text = "Nalezené subjekty"
        '
        'lblPocet
        '
        Me.lblPocet.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPocet.Location = New System.Drawing.Point(712, 127)
        Me.lblPocet.Name = "lblPocet"
        Me.lblPocet.Size = New System.Drawing.Size(130, 13)
        Me.lblPocet.TabIndex = 24
        Me.lblPocet.Text = "---"
        Me.lblPocet.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grbCara
        '
        Me.grbCara.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grbCara.Location = New System.Drawing.Point(4, 111)
        Me.grbCara.Name = "grbCara"
        Me.grbCara.Size = New System.Drawing.Size(838, 3)
        Me.grbCara.TabIndex = 25
        Me.grbCara.TabStop = False
        '
        'btnDetail
        '
        Me.btnDetail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDetail.Enabled = False
        Me.btnDetail.Location = New System.Drawing.Point(648, 80)
        Me.btnDetail.Name = "btnDetail"
        Me.btnDetail.Size = New System.Drawing.Size(90, 26)
        Me.btnDetail.TabIndex = 22
        Me.btnDetail.Text = " &Detail ..."
        Me.btnDetail.UseVisualStyleBackColor = True
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblInfo.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblInfo.Location = New System.Drawing.Point(135, 122)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(131, 18)
        Me.lblInfo.TabIndex = 26
        Me.lblInfo.Text = "Vyhledává se ...."
        Me.lblInfo.Visible = False
        '
        'btnHelp
        '
        Me.btnHelp.Image = CType(resources.GetObject("btnHelp.Image"), System.Drawing.Image)
        Me.btnHelp.Location = New System.Drawing.Point(812, 11)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(22, 22)
        Me.btnHelp.TabIndex = 27
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'frmNajdiSubjektyIsir
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(846, 378)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.chkVecSpecified)
        Me.Controls.Add(Me.chkRocnikSpecified)
        Me.Controls.Add(Me.txtDruhVeci)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dtpDatumNarozeni)
        Me.Controls.Add(Me.dgvData)
        Me.Controls.Add(Me.txtRocnik)
        Me.Controls.Add(Me.cboStavRizeni)
        Me.Controls.Add(Me.txtVec)
        Me.Controls.Add(Me.nudMaxPocet)
        Me.Controls.Add(Me.btnDetail)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtNazev)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtJmeno)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtRc)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtIco)
        Me.Controls.Add(Me.lblIco)
        Me.Controls.Add(Me.chkDatNarozeniSpecified)
        Me.Controls.Add(Me.grbCara)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.lblNalezeneSubjekty)
        Me.Controls.Add(Me.lblPocet)
        Me.Controls.Add(Me.Label8)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmNajdiSubjektyIsir"
        Me.Text = "Ověření neevidovaného subjektu"
        CType(Me.nudMaxPocet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblIco As System.Windows.Forms.Label
    Friend WithEvents txtIco As System.Windows.Forms.TextBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtRc As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDruhVeci As System.Windows.Forms.TextBox
    Friend WithEvents txtVec As System.Windows.Forms.TextBox
    Friend WithEvents txtRocnik As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtJmeno As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtNazev As System.Windows.Forms.TextBox
    Friend WithEvents nudMaxPocet As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cboStavRizeni As System.Windows.Forms.ComboBox
    Friend WithEvents dgvData As System.Windows.Forms.DataGridView
    Friend WithEvents dtpDatumNarozeni As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkDatNarozeniSpecified As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkRocnikSpecified As System.Windows.Forms.CheckBox
    Friend WithEvents chkVecSpecified As System.Windows.Forms.CheckBox
    Friend WithEvents lblNalezeneSubjekty As System.Windows.Forms.Label
    Friend WithEvents lblPocet As System.Windows.Forms.Label
    Friend WithEvents grbCara As System.Windows.Forms.GroupBox
    Friend WithEvents btnDetail As System.Windows.Forms.Button
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents hlpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents btnHelp As System.Windows.Forms.Button
End Class
