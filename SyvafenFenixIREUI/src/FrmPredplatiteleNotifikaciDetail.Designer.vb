<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPredplatiteleNotifikaciDetail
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPredplatiteleNotifikaciDetail))
        Me.tspToolbar = New System.Windows.Forms.ToolStrip()
        Me.tsbNovy = New System.Windows.Forms.ToolStripButton()
        Me.tsbUlozit = New System.Windows.Forms.ToolStripButton()
        Me.tsbDeaktivovat = New System.Windows.Forms.ToolStripButton()
        Me.tsbUndo = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbOveritSubjekty = New System.Windows.Forms.ToolStripButton()
        Me.tsbVymazat = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbsAktualizovat = New System.Windows.Forms.ToolStripButton()
        Me.tsbToExcel = New System.Windows.Forms.ToolStripButton()
        Me.tsbTisk = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtIco = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtNazev = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtPoznamka = New System.Windows.Forms.TextBox()
        Me.btnSubjekVyjmout = New System.Windows.Forms.Button()
        Me.btnSubjektDetail = New System.Windows.Forms.Button()
        Me.btnSubjektPridat = New System.Windows.Forms.Button()
        Me.dgvSledovaneSubjekty = New System.Windows.Forms.DataGridView()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblPocetSubjektu = New System.Windows.Forms.Label()
        Me.grbCara = New System.Windows.Forms.GroupBox()
        Me.lblNeaktivni = New System.Windows.Forms.Label()
        Me.btnZavrit = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cboTypReportu = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboUzivatelFenix = New System.Windows.Forms.ComboBox()
        Me.chkJakykolivZaznam = New System.Windows.Forms.CheckBox()
        Me.txtDatumPoslednihoEmailu = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cbStavKonkursu = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnDetailVIsir = New System.Windows.Forms.Button()
        Me.tspToolbar.SuspendLayout()
        CType(Me.dgvSledovaneSubjekty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tspToolbar
        '
        Me.tspToolbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNovy, Me.tsbUlozit, Me.tsbDeaktivovat, Me.tsbUndo, Me.ToolStripSeparator1, Me.tsbOveritSubjekty, Me.tsbVymazat, Me.ToolStripSeparator2, Me.tbsAktualizovat, Me.tsbToExcel, Me.tsbTisk})
        Me.tspToolbar.Location = New System.Drawing.Point(0, 0)
        Me.tspToolbar.Name = "tspToolbar"
        Me.tspToolbar.Size = New System.Drawing.Size(881, 25)
        Me.tspToolbar.TabIndex = 5
        '
        'tsbNovy
        '
        Me.tsbNovy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNovy.Image = CType(resources.GetObject("tsbNovy.Image"), System.Drawing.Image)
        Me.tsbNovy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNovy.Name = "tsbNovy"
        Me.tsbNovy.Size = New System.Drawing.Size(23, 22)
        Me.tsbNovy.Text = "Nový"
        Me.tsbNovy.ToolTipText = "Nový"
        '
        'tsbUlozit
        '
        Me.tsbUlozit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbUlozit.Image = My.Resources.Resources.Save
        Me.tsbUlozit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbUlozit.Name = "tsbUlozit"
        Me.tsbUlozit.Size = New System.Drawing.Size(23, 22)
        Me.tsbUlozit.Text = "Uložit"
        Me.tsbUlozit.ToolTipText = "Uložit"
        '
        'tsbDeaktivovat
        '
        Me.tsbDeaktivovat.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDeaktivovat.Image = My.Resources.Resources.Deaktivovat
        Me.tsbDeaktivovat.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeaktivovat.Name = "tsbDeaktivovat"
        Me.tsbDeaktivovat.Size = New System.Drawing.Size(23, 22)
        Me.tsbDeaktivovat.Text = "Deaktivovat"
        Me.tsbDeaktivovat.ToolTipText = "Deaktivovat"
        '
        'tsbUndo
        '
        Me.tsbUndo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbUndo.Image = My.Resources.Resources.Undo
        Me.tsbUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbUndo.Name = "tsbUndo"
        Me.tsbUndo.Size = New System.Drawing.Size(23, 22)
        Me.tsbUndo.Text = "Zpět"
        Me.tsbUndo.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbOveritSubjekty
        '
        Me.tsbOveritSubjekty.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOveritSubjekty.Image = My.Resources.Resources.hlidaci_pes_16
        Me.tsbOveritSubjekty.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOveritSubjekty.Name = "tsbOveritSubjekty"
        Me.tsbOveritSubjekty.Size = New System.Drawing.Size(23, 22)
        Me.tsbOveritSubjekty.Text = "Ověřit subjekty"
        '
        'tsbVymazat
        '
        Me.tsbVymazat.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbVymazat.Image = My.Resources.Resources.Delete
        Me.tsbVymazat.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbVymazat.Name = "tsbVymazat"
        Me.tsbVymazat.Size = New System.Drawing.Size(23, 22)
        Me.tsbVymazat.Text = "Vymazat"
        Me.tsbVymazat.ToolTipText = "Vymazat"
        Me.tsbVymazat.Visible = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tbsAktualizovat
        '
        Me.tbsAktualizovat.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbsAktualizovat.Image = My.Resources.Resources.Refresh
        Me.tbsAktualizovat.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbsAktualizovat.Name = "tbsAktualizovat"
        Me.tbsAktualizovat.Size = New System.Drawing.Size(23, 22)
        Me.tbsAktualizovat.Text = "Aktualizovat"
        Me.tbsAktualizovat.ToolTipText = "Aktualizovat seznam"
        Me.tbsAktualizovat.Visible = False
        '
        'tsbToExcel
        '
        Me.tsbToExcel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbToExcel.Image = My.Resources.Resources.Excell_32
        Me.tsbToExcel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbToExcel.Name = "tsbToExcel"
        Me.tsbToExcel.Size = New System.Drawing.Size(23, 22)
        Me.tsbToExcel.Text = "Výstup do Excelu (CSV formát)"
        '
        'tsbTisk
        '
        Me.tsbTisk.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbTisk.Image = My.Resources.Resources.Print
        Me.tsbTisk.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbTisk.Name = "tsbTisk"
        Me.tsbTisk.Size = New System.Drawing.Size(23, 22)
        Me.tsbTisk.Text = "Tisk"
        Me.tsbTisk.ToolTipText = "Zobrazení náhledu před tiskem"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(44, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "IČO:"
        '
        'txtIco
        '
        Me.txtIco.Location = New System.Drawing.Point(78, 44)
        Me.txtIco.MaxLength = 10
        Me.txtIco.Name = "txtIco"
        Me.txtIco.Size = New System.Drawing.Size(109, 20)
        Me.txtIco.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(193, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Název:"
        '
        'txtNazev
        '
        Me.txtNazev.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNazev.Location = New System.Drawing.Point(240, 44)
        Me.txtNazev.MaxLength = 255
        Me.txtNazev.Name = "txtNazev"
        Me.txtNazev.Size = New System.Drawing.Size(217, 20)
        Me.txtNazev.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(34, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "E-mail:"
        '
        'txtEmail
        '
        Me.txtEmail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmail.Location = New System.Drawing.Point(78, 73)
        Me.txtEmail.MaxLength = 3000
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(558, 20)
        Me.txtEmail.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Poznámka:"
        '
        'txtPoznamka
        '
        Me.txtPoznamka.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPoznamka.Location = New System.Drawing.Point(78, 101)
        Me.txtPoznamka.MaxLength = 255
        Me.txtPoznamka.Name = "txtPoznamka"
        Me.txtPoznamka.Size = New System.Drawing.Size(791, 20)
        Me.txtPoznamka.TabIndex = 6
        '
        'btnSubjekVyjmout
        '
        Me.btnSubjekVyjmout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSubjekVyjmout.Location = New System.Drawing.Point(794, 201)
        Me.btnSubjekVyjmout.Name = "btnSubjekVyjmout"
        Me.btnSubjekVyjmout.Size = New System.Drawing.Size(75, 23)
        Me.btnSubjekVyjmout.TabIndex = 16
        Me.btnSubjekVyjmout.Text = "&Vyjmout"
        Me.btnSubjekVyjmout.UseVisualStyleBackColor = True
        '
        'btnSubjektDetail
        '
        Me.btnSubjektDetail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSubjektDetail.Location = New System.Drawing.Point(794, 237)
        Me.btnSubjektDetail.Name = "btnSubjektDetail"
        Me.btnSubjektDetail.Size = New System.Drawing.Size(75, 23)
        Me.btnSubjektDetail.TabIndex = 17
        Me.btnSubjektDetail.Text = "&Detail ..."
        Me.btnSubjektDetail.UseVisualStyleBackColor = True
        '
        'btnSubjektPridat
        '
        Me.btnSubjektPridat.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSubjektPridat.Location = New System.Drawing.Point(794, 164)
        Me.btnSubjektPridat.Name = "btnSubjektPridat"
        Me.btnSubjektPridat.Size = New System.Drawing.Size(75, 23)
        Me.btnSubjektPridat.TabIndex = 15
        Me.btnSubjektPridat.Text = "&Přidat ..."
        Me.btnSubjektPridat.UseVisualStyleBackColor = True
        '
        'dgvSledovaneSubjekty
        '
        Me.dgvSledovaneSubjekty.AllowUserToAddRows = False
        Me.dgvSledovaneSubjekty.AllowUserToDeleteRows = False
        Me.dgvSledovaneSubjekty.AllowUserToResizeRows = False
        Me.dgvSledovaneSubjekty.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvSledovaneSubjekty.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSledovaneSubjekty.Location = New System.Drawing.Point(21, 164)
        Me.dgvSledovaneSubjekty.Name = "dgvSledovaneSubjekty"
        Me.dgvSledovaneSubjekty.RowHeadersVisible = False
        Me.dgvSledovaneSubjekty.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSledovaneSubjekty.Size = New System.Drawing.Size(767, 285)
        Me.dgvSledovaneSubjekty.TabIndex = 14
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 140)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(164, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Sledované subjekty předplatitele:"
        '
        'lblPocetSubjektu
        '
        Me.lblPocetSubjektu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPocetSubjektu.Location = New System.Drawing.Point(673, 140)
        Me.lblPocetSubjektu.Name = "lblPocetSubjektu"
        Me.lblPocetSubjektu.Size = New System.Drawing.Size(115, 13)
        Me.lblPocetSubjektu.TabIndex = 13
        Me.lblPocetSubjektu.Text = "0/0"
        Me.lblPocetSubjektu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grbCara
        '
        Me.grbCara.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grbCara.Location = New System.Drawing.Point(6, 128)
        Me.grbCara.Name = "grbCara"
        Me.grbCara.Size = New System.Drawing.Size(864, 4)
        Me.grbCara.TabIndex = 14
        Me.grbCara.TabStop = False
        '
        'lblNeaktivni
        '
        Me.lblNeaktivni.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNeaktivni.AutoSize = True
        Me.lblNeaktivni.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblNeaktivni.ForeColor = System.Drawing.Color.Red
        Me.lblNeaktivni.Location = New System.Drawing.Point(808, 28)
        Me.lblNeaktivni.Name = "lblNeaktivni"
        Me.lblNeaktivni.Size = New System.Drawing.Size(69, 13)
        Me.lblNeaktivni.TabIndex = 15
        Me.lblNeaktivni.Text = " neaktivní "
        Me.lblNeaktivni.Visible = False
        '
        'btnZavrit
        '
        Me.btnZavrit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnZavrit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnZavrit.Location = New System.Drawing.Point(806, 2)
        Me.btnZavrit.Name = "btnZavrit"
        Me.btnZavrit.Size = New System.Drawing.Size(75, 23)
        Me.btnZavrit.TabIndex = 16
        Me.btnZavrit.Text = "Zavřít"
        Me.btnZavrit.UseVisualStyleBackColor = True
        Me.btnZavrit.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 28)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(864, 5)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        '
        'cboTypReportu
        '
        Me.cboTypReportu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTypReportu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTypReportu.FormattingEnabled = True
        Me.cboTypReportu.Location = New System.Drawing.Point(533, 44)
        Me.cboTypReportu.Name = "cboTypReportu"
        Me.cboTypReportu.Size = New System.Drawing.Size(103, 21)
        Me.cboTypReportu.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(463, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Typ reportu:"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(642, 47)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(76, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Uživatel Fenix:"
        '
        'cboUzivatelFenix
        '
        Me.cboUzivatelFenix.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboUzivatelFenix.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUzivatelFenix.FormattingEnabled = True
        Me.cboUzivatelFenix.Location = New System.Drawing.Point(724, 44)
        Me.cboUzivatelFenix.Name = "cboUzivatelFenix"
        Me.cboUzivatelFenix.Size = New System.Drawing.Size(145, 21)
        Me.cboUzivatelFenix.TabIndex = 7
        '
        'chkJakykolivZaznam
        '
        Me.chkJakykolivZaznam.AutoSize = True
        Me.chkJakykolivZaznam.Location = New System.Drawing.Point(225, 139)
        Me.chkJakykolivZaznam.Name = "chkJakykolivZaznam"
        Me.chkJakykolivZaznam.Size = New System.Drawing.Size(175, 17)
        Me.chkJakykolivZaznam.TabIndex = 10
        Me.chkJakykolivZaznam.Text = "mající &Jakýkoliv záznam v ISIR"
        Me.chkJakykolivZaznam.UseVisualStyleBackColor = True
        '
        'txtDatumPoslednihoEmailu
        '
        Me.txtDatumPoslednihoEmailu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatumPoslednihoEmailu.Location = New System.Drawing.Point(775, 73)
        Me.txtDatumPoslednihoEmailu.Name = "txtDatumPoslednihoEmailu"
        Me.txtDatumPoslednihoEmailu.ReadOnly = True
        Me.txtDatumPoslednihoEmailu.Size = New System.Drawing.Size(94, 20)
        Me.txtDatumPoslednihoEmailu.TabIndex = 20
        Me.txtDatumPoslednihoEmailu.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(642, 76)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(127, 13)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Poslední odeslaný e-mail:"
        '
        'cbStavKonkursu
        '
        Me.cbStavKonkursu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbStavKonkursu.FormattingEnabled = True
        Me.cbStavKonkursu.Location = New System.Drawing.Point(533, 137)
        Me.cbStavKonkursu.Name = "cbStavKonkursu"
        Me.cbStavKonkursu.Size = New System.Drawing.Size(121, 21)
        Me.cbStavKonkursu.Sorted = True
        Me.cbStavKonkursu.TabIndex = 11
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(448, 140)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(79, 13)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "Stav konkursu:"
        '
        'btnDetailVIsir
        '
        Me.btnDetailVIsir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDetailVIsir.Location = New System.Drawing.Point(794, 276)
        Me.btnDetailVIsir.Name = "btnDetailVIsir"
        Me.btnDetailVIsir.Size = New System.Drawing.Size(75, 59)
        Me.btnDetailVIsir.TabIndex = 18
        Me.btnDetailVIsir.Text = "Otevřít detail řízení v &ISIR..."
        Me.btnDetailVIsir.UseVisualStyleBackColor = True
        '
        'FrmPredplatiteleNotifikaciDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(881, 456)
        Me.Controls.Add(Me.btnDetailVIsir)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cbStavKonkursu)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtDatumPoslednihoEmailu)
        Me.Controls.Add(Me.chkJakykolivZaznam)
        Me.Controls.Add(Me.cboUzivatelFenix)
        Me.Controls.Add(Me.cboTypReportu)
        Me.Controls.Add(Me.lblNeaktivni)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnZavrit)
        Me.Controls.Add(Me.grbCara)
        Me.Controls.Add(Me.btnSubjekVyjmout)
        Me.Controls.Add(Me.btnSubjektDetail)
        Me.Controls.Add(Me.btnSubjektPridat)
        Me.Controls.Add(Me.dgvSledovaneSubjekty)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblPocetSubjektu)
        Me.Controls.Add(Me.txtPoznamka)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtNazev)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtIco)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tspToolbar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(740, 285)
        Me.Name = "FrmPredplatiteleNotifikaciDetail"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Předplatitel notifikací"
        Me.tspToolbar.ResumeLayout(False)
        Me.tspToolbar.PerformLayout()
        CType(Me.dgvSledovaneSubjekty, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tspToolbar As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbNovy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbUlozit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDeaktivovat As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbVymazat As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbsAktualizovat As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtIco As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNazev As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPoznamka As System.Windows.Forms.TextBox
    Friend WithEvents btnSubjekVyjmout As System.Windows.Forms.Button
    Friend WithEvents btnSubjektDetail As System.Windows.Forms.Button
    Friend WithEvents btnSubjektPridat As System.Windows.Forms.Button
    Friend WithEvents dgvSledovaneSubjekty As System.Windows.Forms.DataGridView
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblPocetSubjektu As System.Windows.Forms.Label
    Friend WithEvents grbCara As System.Windows.Forms.GroupBox
    Friend WithEvents tsbUndo As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblNeaktivni As System.Windows.Forms.Label
    Friend WithEvents btnZavrit As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cboTypReportu As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tsbOveritSubjekty As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboUzivatelFenix As System.Windows.Forms.ComboBox
    Friend WithEvents tsbToExcel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbTisk As System.Windows.Forms.ToolStripButton
    Friend WithEvents chkJakykolivZaznam As System.Windows.Forms.CheckBox
    Friend WithEvents txtDatumPoslednihoEmailu As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbStavKonkursu As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnDetailVIsir As System.Windows.Forms.Button
End Class
