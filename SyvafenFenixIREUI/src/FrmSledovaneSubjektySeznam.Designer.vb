<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSledovaneSubjektySeznam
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSledovaneSubjektySeznam))
        Me.dgvSledovaneSubjekty = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblPocet = New System.Windows.Forms.Label()
        Me.pgbPrubeh = New System.Windows.Forms.ProgressBar()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.chkJakykolivZaznam = New System.Windows.Forms.CheckBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbDetail = New System.Windows.Forms.ToolStripButton()
        Me.tsbOveritVybrane = New System.Windows.Forms.ToolStripButton()
        Me.tsbOveritVsechny = New System.Windows.Forms.ToolStripButton()
        Me.tsbToExcel = New System.Windows.Forms.ToolStripButton()
        Me.tsbTisk = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tslblStavKonkursu = New System.Windows.Forms.ToolStripLabel()
        Me.tscboStavKonkursu = New System.Windows.Forms.ToolStripComboBox()
        Me.grbCara = New System.Windows.Forms.GroupBox()
        Me.chkSubjBezPredplatitele = New System.Windows.Forms.CheckBox()
        Me.btnOdstranit = New System.Windows.Forms.Button()
        Me.txtHledatEksub = New System.Windows.Forms.TextBox()
        Me.lblHledat = New System.Windows.Forms.Label()
        Me.ToolStripMenuBtns = New System.Windows.Forms.ToolStrip()
        Me.tsbMnuDetail = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbMnuOveritVybrane = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbMnuOveritVsechny = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbMnuToExcel = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbMnuTisk = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tslblStav1 = New System.Windows.Forms.ToolStripLabel()
        Me.tscboStavKonkursu1 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.dgvSledovaneSubjekty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.ToolStripMenuBtns.SuspendLayout()
        Me.SuspendLayout()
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
        Me.dgvSledovaneSubjekty.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvSledovaneSubjekty.Location = New System.Drawing.Point(3, 82)
        Me.dgvSledovaneSubjekty.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.dgvSledovaneSubjekty.Name = "dgvSledovaneSubjekty"
        Me.dgvSledovaneSubjekty.RowHeadersVisible = False
        Me.dgvSledovaneSubjekty.RowHeadersWidth = 62
        Me.dgvSledovaneSubjekty.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSledovaneSubjekty.Size = New System.Drawing.Size(1378, 603)
        Me.dgvSledovaneSubjekty.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 54)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(150, 20)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Sledované subjekty:"
        '
        'lblPocet
        '
        Me.lblPocet.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPocet.Location = New System.Drawing.Point(1194, 54)
        Me.lblPocet.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPocet.Name = "lblPocet"
        Me.lblPocet.Size = New System.Drawing.Size(188, 20)
        Me.lblPocet.TabIndex = 2
        Me.lblPocet.Text = "Sledované subjekty:"
        Me.lblPocet.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pgbPrubeh
        '
        Me.pgbPrubeh.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pgbPrubeh.Location = New System.Drawing.Point(0, 729)
        Me.pgbPrubeh.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.pgbPrubeh.Name = "pgbPrubeh"
        Me.pgbPrubeh.Size = New System.Drawing.Size(1386, 25)
        Me.pgbPrubeh.Step = 1
        Me.pgbPrubeh.TabIndex = 4
        Me.pgbPrubeh.Visible = False
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblInfo.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblInfo.Location = New System.Drawing.Point(168, 51)
        Me.lblInfo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(36, 25)
        Me.lblInfo.TabIndex = 7
        Me.lblInfo.Text = "---"
        Me.lblInfo.Visible = False
        '
        'chkJakykolivZaznam
        '
        Me.chkJakykolivZaznam.AutoSize = True
        Me.chkJakykolivZaznam.Location = New System.Drawing.Point(640, 7)
        Me.chkJakykolivZaznam.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkJakykolivZaznam.Name = "chkJakykolivZaznam"
        Me.chkJakykolivZaznam.Size = New System.Drawing.Size(205, 24)
        Me.chkJakykolivZaznam.TabIndex = 9
        Me.chkJakykolivZaznam.Text = "&Jakýkoliv záznam v ISIR"
        Me.chkJakykolivZaznam.UseVisualStyleBackColor = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbDetail, Me.tsbOveritVybrane, Me.tsbOveritVsechny, Me.tsbToExcel, Me.tsbTisk, Me.ToolStripSeparator1, Me.tslblStavKonkursu, Me.tscboStavKonkursu})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 33)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.ToolStrip1.Size = New System.Drawing.Size(1386, 33)
        Me.ToolStrip1.TabIndex = 10
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbDetail
        '
        Me.tsbDetail.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDetail.Image = My.Resources.Resources.Material
        Me.tsbDetail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDetail.Name = "tsbDetail"
        Me.tsbDetail.Size = New System.Drawing.Size(34, 28)
        Me.tsbDetail.Text = "Detail"
        '
        'tsbOveritVybrane
        '
        Me.tsbOveritVybrane.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOveritVybrane.Image = My.Resources.Resources.hlidaci_pes_16
        Me.tsbOveritVybrane.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOveritVybrane.Name = "tsbOveritVybrane"
        Me.tsbOveritVybrane.Size = New System.Drawing.Size(34, 28)
        Me.tsbOveritVybrane.Text = "Ověřit vybrané"
        '
        'tsbOveritVsechny
        '
        Me.tsbOveritVsechny.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOveritVsechny.Image = My.Resources.Resources.Aktualizace_Z_ISIR_24
        Me.tsbOveritVsechny.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOveritVsechny.Name = "tsbOveritVsechny"
        Me.tsbOveritVsechny.Size = New System.Drawing.Size(34, 28)
        Me.tsbOveritVsechny.Text = "Ověřit všechny"
        '
        'tsbToExcel
        '
        Me.tsbToExcel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbToExcel.Image = My.Resources.Resources.Excell_32
        Me.tsbToExcel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbToExcel.Name = "tsbToExcel"
        Me.tsbToExcel.Size = New System.Drawing.Size(34, 28)
        Me.tsbToExcel.Text = "Výstup do Excelu (CSV formát)"
        '
        'tsbTisk
        '
        Me.tsbTisk.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbTisk.Image = My.Resources.Resources.Print
        Me.tsbTisk.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbTisk.Name = "tsbTisk"
        Me.tsbTisk.Size = New System.Drawing.Size(34, 28)
        Me.tsbTisk.Text = "Tisk"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 33)
        '
        'tslblStavKonkursu
        '
        Me.tslblStavKonkursu.Name = "tslblStavKonkursu"
        Me.tslblStavKonkursu.Size = New System.Drawing.Size(127, 28)
        Me.tslblStavKonkursu.Text = "Stav konkursu:"
        '
        'tscboStavKonkursu
        '
        Me.tscboStavKonkursu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscboStavKonkursu.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.tscboStavKonkursu.Name = "tscboStavKonkursu"
        Me.tscboStavKonkursu.Size = New System.Drawing.Size(180, 33)
        Me.tscboStavKonkursu.Sorted = True
        '
        'grbCara
        '
        Me.grbCara.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grbCara.Location = New System.Drawing.Point(4, 43)
        Me.grbCara.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grbCara.Name = "grbCara"
        Me.grbCara.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grbCara.Size = New System.Drawing.Size(1376, 6)
        Me.grbCara.TabIndex = 11
        Me.grbCara.TabStop = False
        '
        'chkSubjBezPredplatitele
        '
        Me.chkSubjBezPredplatitele.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkSubjBezPredplatitele.AutoSize = True
        Me.chkSubjBezPredplatitele.Location = New System.Drawing.Point(942, 7)
        Me.chkSubjBezPredplatitele.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkSubjBezPredplatitele.Name = "chkSubjBezPredplatitele"
        Me.chkSubjBezPredplatitele.Size = New System.Drawing.Size(239, 24)
        Me.chkSubjBezPredplatitele.TabIndex = 13
        Me.chkSubjBezPredplatitele.Text = "jen subjekty bez předplatitele"
        Me.chkSubjBezPredplatitele.UseVisualStyleBackColor = True
        '
        'btnOdstranit
        '
        Me.btnOdstranit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOdstranit.Enabled = False
        Me.btnOdstranit.Location = New System.Drawing.Point(1256, 2)
        Me.btnOdstranit.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnOdstranit.Name = "btnOdstranit"
        Me.btnOdstranit.Size = New System.Drawing.Size(112, 35)
        Me.btnOdstranit.TabIndex = 14
        Me.btnOdstranit.Text = "Odstranit"
        Me.btnOdstranit.UseVisualStyleBackColor = True
        '
        'txtHledatEksub
        '
        Me.txtHledatEksub.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHledatEksub.Location = New System.Drawing.Point(86, 694)
        Me.txtHledatEksub.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtHledatEksub.Name = "txtHledatEksub"
        Me.txtHledatEksub.Size = New System.Drawing.Size(559, 26)
        Me.txtHledatEksub.TabIndex = 29
        '
        'lblHledat
        '
        Me.lblHledat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblHledat.AutoSize = True
        Me.lblHledat.Location = New System.Drawing.Point(10, 698)
        Me.lblHledat.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHledat.Name = "lblHledat"
        Me.lblHledat.Size = New System.Drawing.Size(64, 20)
        Me.lblHledat.TabIndex = 28
        Me.lblHledat.Text = "&Hledat: "
        '
        'ToolStripMenuBtns
        '
        Me.ToolStripMenuBtns.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStripMenuBtns.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbMnuDetail, Me.tsbMnuOveritVybrane, Me.tsbMnuOveritVsechny, Me.tsbMnuToExcel, Me.tsbMnuTisk, Me.ToolStripSeparator5, Me.tslblStav1, Me.tscboStavKonkursu1, Me.ToolStripSeparator6})
        Me.ToolStripMenuBtns.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripMenuBtns.Name = "ToolStripMenuBtns"
        Me.ToolStripMenuBtns.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.ToolStripMenuBtns.Size = New System.Drawing.Size(1386, 33)
        Me.ToolStripMenuBtns.TabIndex = 30
        '
        'tsbMnuDetail
        '
        Me.tsbMnuDetail.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuDetail.Image = My.Resources.Resources.Material
        Me.tsbMnuDetail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuDetail.Name = "tsbMnuDetail"
        Me.tsbMnuDetail.Size = New System.Drawing.Size(40, 33)
        Me.tsbMnuDetail.Text = "Detail"
        Me.tsbMnuDetail.ToolTipText = "Detail"
        '
        'tsbMnuOveritVybrane
        '
        Me.tsbMnuOveritVybrane.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuOveritVybrane.Image = My.Resources.Resources.hlidaci_pes_16
        Me.tsbMnuOveritVybrane.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuOveritVybrane.Name = "tsbMnuOveritVybrane"
        Me.tsbMnuOveritVybrane.Size = New System.Drawing.Size(40, 33)
        Me.tsbMnuOveritVybrane.Text = "Ověřit vybrané v ISIR"
        Me.tsbMnuOveritVybrane.ToolTipText = "Ověřit vybrané v ISIR"
        '
        'tsbMnuOveritVsechny
        '
        Me.tsbMnuOveritVsechny.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuOveritVsechny.Image = My.Resources.Resources.Aktualizace_Z_ISIR_24
        Me.tsbMnuOveritVsechny.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuOveritVsechny.Name = "tsbMnuOveritVsechny"
        Me.tsbMnuOveritVsechny.Size = New System.Drawing.Size(40, 33)
        Me.tsbMnuOveritVsechny.Text = "Ověřit všechny"
        Me.tsbMnuOveritVsechny.ToolTipText = "Ověřit všechny"
        '
        'tsbMnuToExcel
        '
        Me.tsbMnuToExcel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuToExcel.Image = My.Resources.Resources.Excell_32
        Me.tsbMnuToExcel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuToExcel.Name = "tsbMnuToExcel"
        Me.tsbMnuToExcel.Size = New System.Drawing.Size(40, 33)
        Me.tsbMnuToExcel.Text = "Výstup do Excelu (CSV formát)"
        Me.tsbMnuToExcel.ToolTipText = "Výstup do Excelu (CSV formát)"
        '
        'tsbMnuTisk
        '
        Me.tsbMnuTisk.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuTisk.Image = My.Resources.Resources.Print
        Me.tsbMnuTisk.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuTisk.Name = "tsbMnuTisk"
        Me.tsbMnuTisk.Size = New System.Drawing.Size(40, 33)
        Me.tsbMnuTisk.Text = "Tisk"
        Me.tsbMnuTisk.ToolTipText = "Zobrazení náhledu před tiskem"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 33)
        '
        'tslblStav1
        '
        Me.tslblStav1.Name = "tslblStav1"
        Me.tslblStav1.Size = New System.Drawing.Size(127, 28)
        Me.tslblStav1.Text = "Stav konkursu:"
        '
        'tscboStavKonkursu1
        '
        Me.tscboStavKonkursu1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscboStavKonkursu1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.tscboStavKonkursu1.Name = "tscboStavKonkursu1"
        Me.tscboStavKonkursu1.Size = New System.Drawing.Size(160, 33)
        Me.tscboStavKonkursu1.Sorted = True
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 33)
        '
        'FrmSledovaneSubjektySeznam
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1386, 754)
        Me.Controls.Add(Me.txtHledatEksub)
        Me.Controls.Add(Me.lblHledat)
        Me.Controls.Add(Me.btnOdstranit)
        Me.Controls.Add(Me.chkSubjBezPredplatitele)
        Me.Controls.Add(Me.chkJakykolivZaznam)
        Me.Controls.Add(Me.grbCara)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.pgbPrubeh)
        Me.Controls.Add(Me.dgvSledovaneSubjekty)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblPocet)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.ToolStripMenuBtns)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MinimumSize = New System.Drawing.Size(1136, 278)
        Me.Name = "FrmSledovaneSubjektySeznam"
        Me.Text = "Sledované subjekty"
        CType(Me.dgvSledovaneSubjekty, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ToolStripMenuBtns.ResumeLayout(False)
        Me.ToolStripMenuBtns.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvSledovaneSubjekty As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblPocet As System.Windows.Forms.Label
    Friend WithEvents pgbPrubeh As System.Windows.Forms.ProgressBar
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents chkJakykolivZaznam As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbDetail As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbOveritVybrane As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbOveritVsechny As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tslblStavKonkursu As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscboStavKonkursu As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents grbCara As System.Windows.Forms.GroupBox
    Friend WithEvents tsbTisk As System.Windows.Forms.ToolStripButton
    Friend WithEvents chkSubjBezPredplatitele As System.Windows.Forms.CheckBox
    Friend WithEvents btnOdstranit As System.Windows.Forms.Button
    Friend WithEvents tsbToExcel As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtHledatEksub As System.Windows.Forms.TextBox
    Friend WithEvents lblHledat As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuBtns As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbMnuDetail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbMnuOveritVybrane As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbMnuOveritVsechny As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbMnuToExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbMnuTisk As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents tslblStav1 As ToolStripLabel
    Friend WithEvents tscboStavKonkursu1 As ToolStripComboBox
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
End Class
