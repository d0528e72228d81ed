<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEkSubjektySeznam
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEkSubjektySeznam))
        Me.dgvEksuby = New System.Windows.Forms.DataGridView
        Me.lblPocet = New System.Windows.Forms.Label
        Me.txtHledatEksub = New System.Windows.Forms.TextBox
        Me.lblHledat = New System.Windows.Forms.Label
        Me.lblPrehled = New System.Windows.Forms.Label
        Me.grbCara = New System.Windows.Forms.GroupBox
        Me.pgbPrubeh = New System.Windows.Forms.ProgressBar
        Me.lblInfo = New System.Windows.Forms.Label
        Me.chkJakykolivZaznam = New System.Windows.Forms.CheckBox
        Me.tspToolbar = New System.Windows.Forms.ToolStrip
        Me.tsbDetail = New System.Windows.Forms.ToolStripButton
        Me.tsbOveritIsir = New System.Windows.Forms.ToolStripButton
        Me.tsbOveritDavkove = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbOveritCrpDph = New System.Windows.Forms.ToolStripButton
        Me.tsbToExcel = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tslblTyp = New System.Windows.Forms.ToolStripLabel
        Me.tscboTypSubjektu = New System.Windows.Forms.ToolStripComboBox
        Me.tslblStav = New System.Windows.Forms.ToolStripLabel
        Me.tscboStavSubjektu = New System.Windows.Forms.ToolStripComboBox
        Me.tslblPlatceDph = New System.Windows.Forms.ToolStripLabel
        Me.tscboPlatceDPH = New System.Windows.Forms.ToolStripComboBox
        Me.tslblStavIsir = New System.Windows.Forms.ToolStripLabel
        Me.tscboStavIsir = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripMenuBtns = New System.Windows.Forms.ToolStrip
        Me.tsbMnuDetail = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbMnuOveritIsir = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbMnuOveritDavkove = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbMnuOveritCrpDph = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbMnuToExcel = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tslblTyp1 = New System.Windows.Forms.ToolStripLabel
        Me.tscboTypSubjektu1 = New System.Windows.Forms.ToolStripComboBox
        Me.tslblStav1 = New System.Windows.Forms.ToolStripLabel
        Me.tscboStavSubjektu1 = New System.Windows.Forms.ToolStripComboBox
        Me.tslblPlatceDph1 = New System.Windows.Forms.ToolStripLabel
        Me.tscboPlatceDPH1 = New System.Windows.Forms.ToolStripComboBox
        Me.tslblStavIsir1 = New System.Windows.Forms.ToolStripLabel
        Me.tscboStavIsir1 = New System.Windows.Forms.ToolStripComboBox
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.dgvEksuby, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tspToolbar.SuspendLayout()
        Me.ToolStripMenuBtns.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvEksuby
        '
        Me.dgvEksuby.AllowUserToAddRows = False
        Me.dgvEksuby.AllowUserToDeleteRows = False
        Me.dgvEksuby.AllowUserToResizeRows = False
        Me.dgvEksuby.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvEksuby.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvEksuby.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvEksuby.Location = New System.Drawing.Point(2, 86)
        Me.dgvEksuby.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.dgvEksuby.Name = "dgvEksuby"
        Me.dgvEksuby.RowHeadersVisible = False
        Me.dgvEksuby.RowHeadersWidth = 62
        Me.dgvEksuby.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvEksuby.Size = New System.Drawing.Size(1450, 526)
        Me.dgvEksuby.TabIndex = 3
        '
        'lblPocet
        '
        Me.lblPocet.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPocet.Location = New System.Drawing.Point(1189, 57)
        Me.lblPocet.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPocet.Name = "lblPocet"
        Me.lblPocet.Size = New System.Drawing.Size(250, 25)
        Me.lblPocet.TabIndex = 8
        Me.lblPocet.Text = "yyy/xxx"
        Me.lblPocet.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtHledatEksub
        '
        Me.txtHledatEksub.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHledatEksub.Location = New System.Drawing.Point(67, 622)
        Me.txtHledatEksub.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtHledatEksub.Name = "txtHledatEksub"
        Me.txtHledatEksub.Size = New System.Drawing.Size(544, 26)
        Me.txtHledatEksub.TabIndex = 1
        '
        'lblHledat
        '
        Me.lblHledat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblHledat.AutoSize = True
        Me.lblHledat.Location = New System.Drawing.Point(6, 625)
        Me.lblHledat.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHledat.Name = "lblHledat"
        Me.lblHledat.Size = New System.Drawing.Size(64, 20)
        Me.lblHledat.TabIndex = 0
        Me.lblHledat.Text = "&Hledat: "
        '
        'lblPrehled
        '
        Me.lblPrehled.AutoSize = True
        Me.lblPrehled.Location = New System.Drawing.Point(6, 57)
        Me.lblPrehled.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPrehled.Name = "lblPrehled"
        Me.lblPrehled.Size = New System.Drawing.Size(231, 20)
        Me.lblPrehled.TabIndex = 2
        Me.lblPrehled.Text = "Přehled ekonomických su&bjektů"
        '
        'grbCara
        '
        Me.grbCara.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grbCara.Location = New System.Drawing.Point(4, 44)
        Me.grbCara.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grbCara.Name = "grbCara"
        Me.grbCara.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grbCara.Size = New System.Drawing.Size(1450, 8)
        Me.grbCara.TabIndex = 15
        Me.grbCara.TabStop = False
        '
        'pgbPrubeh
        '
        Me.pgbPrubeh.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pgbPrubeh.Location = New System.Drawing.Point(0, 659)
        Me.pgbPrubeh.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.pgbPrubeh.Name = "pgbPrubeh"
        Me.pgbPrubeh.Size = New System.Drawing.Size(1452, 25)
        Me.pgbPrubeh.TabIndex = 17
        '
        'lblInfo
        '
        Me.lblInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInfo.AutoSize = True
        Me.lblInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblInfo.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblInfo.Location = New System.Drawing.Point(636, 623)
        Me.lblInfo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(36, 25)
        Me.lblInfo.TabIndex = 18
        Me.lblInfo.Text = "---"
        Me.lblInfo.Visible = False
        '
        'chkJakykolivZaznam
        '
        Me.chkJakykolivZaznam.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkJakykolivZaznam.AutoSize = True
        Me.chkJakykolivZaznam.Location = New System.Drawing.Point(1244, 7)
        Me.chkJakykolivZaznam.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.chkJakykolivZaznam.Name = "chkJakykolivZaznam"
        Me.chkJakykolivZaznam.Size = New System.Drawing.Size(205, 24)
        Me.chkJakykolivZaznam.TabIndex = 19
        Me.chkJakykolivZaznam.Text = "&Jakýkoliv záznam v ISIR"
        Me.chkJakykolivZaznam.UseVisualStyleBackColor = True
        '
        'tspToolbar
        '
        Me.tspToolbar.BackColor = System.Drawing.SystemColors.Control
        Me.tspToolbar.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tspToolbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbDetail, Me.tsbOveritIsir, Me.tsbOveritDavkove, Me.ToolStripSeparator1, Me.tsbOveritCrpDph, Me.tsbToExcel, Me.ToolStripSeparator2, Me.tslblTyp, Me.tscboTypSubjektu, Me.tslblStav, Me.tscboStavSubjektu, Me.tslblPlatceDph, Me.tscboPlatceDPH, Me.tslblStavIsir, Me.tscboStavIsir})
        Me.tspToolbar.Location = New System.Drawing.Point(0, 0)
        Me.tspToolbar.Name = "tspToolbar"
        Me.tspToolbar.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.tspToolbar.Size = New System.Drawing.Size(1452, 33)
        Me.tspToolbar.TabIndex = 20
        '
        'tsbDetail
        '
        Me.tsbDetail.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDetail.Image = My.Resources.Resources.Material
        Me.tsbDetail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDetail.Name = "tsbDetail"
        Me.tsbDetail.Size = New System.Drawing.Size(34, 28)
        Me.tsbDetail.Text = "Detail subjektu"
        '
        'tsbOveritIsir
        '
        Me.tsbOveritIsir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOveritIsir.Image = My.Resources.Resources.hlidaci_pes_16
        Me.tsbOveritIsir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOveritIsir.Name = "tsbOveritIsir"
        Me.tsbOveritIsir.Size = New System.Drawing.Size(34, 28)
        Me.tsbOveritIsir.Text = "Ověřit v ISIR vybraný"
        '
        'tsbOveritDavkove
        '
        Me.tsbOveritDavkove.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOveritDavkove.Image = My.Resources.Resources.Aktualizace_Z_ISIR_16
        Me.tsbOveritDavkove.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOveritDavkove.Name = "tsbOveritDavkove"
        Me.tsbOveritDavkove.Size = New System.Drawing.Size(34, 28)
        Me.tsbOveritDavkove.Text = "Ověřit v ISIR dávkově"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 33)
        '
        'tsbOveritCrpDph
        '
        Me.tsbOveritCrpDph.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOveritCrpDph.Image = My.Resources.Resources.CrpDph1
        Me.tsbOveritCrpDph.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOveritCrpDph.Name = "tsbOveritCrpDph"
        Me.tsbOveritCrpDph.Size = New System.Drawing.Size(34, 28)
        Me.tsbOveritCrpDph.Text = "Ověřit plátce DPH"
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 33)
        '
        'tslblTyp
        '
        Me.tslblTyp.Name = "tslblTyp"
        Me.tslblTyp.Size = New System.Drawing.Size(116, 28)
        Me.tslblTyp.Text = "&Typ subjektu:"
        '
        'tscboTypSubjektu
        '
        Me.tscboTypSubjektu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscboTypSubjektu.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.tscboTypSubjektu.Name = "tscboTypSubjektu"
        Me.tscboTypSubjektu.Size = New System.Drawing.Size(135, 33)
        '
        'tslblStav
        '
        Me.tslblStav.Name = "tslblStav"
        Me.tslblStav.Size = New System.Drawing.Size(49, 28)
        Me.tslblStav.Text = "&Stav:"
        '
        'tscboStavSubjektu
        '
        Me.tscboStavSubjektu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscboStavSubjektu.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.tscboStavSubjektu.Name = "tscboStavSubjektu"
        Me.tscboStavSubjektu.Size = New System.Drawing.Size(135, 33)
        '
        'tslblPlatceDph
        '
        Me.tslblPlatceDph.Name = "tslblPlatceDph"
        Me.tslblPlatceDph.Size = New System.Drawing.Size(103, 28)
        Me.tslblPlatceDph.Text = "Plátc&e DPH:"
        '
        'tscboPlatceDPH
        '
        Me.tscboPlatceDPH.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscboPlatceDPH.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.tscboPlatceDPH.Name = "tscboPlatceDPH"
        Me.tscboPlatceDPH.Size = New System.Drawing.Size(135, 33)
        '
        'tslblStavIsir
        '
        Me.tslblStavIsir.Name = "tslblStavIsir"
        Me.tslblStavIsir.Size = New System.Drawing.Size(99, 28)
        Me.tslblStavIsir.Text = "Stav v &ISIR:"
        '
        'tscboStavIsir
        '
        Me.tscboStavIsir.AutoSize = False
        Me.tscboStavIsir.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscboStavIsir.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.tscboStavIsir.Name = "tscboStavIsir"
        Me.tscboStavIsir.Size = New System.Drawing.Size(152, 33)
        Me.tscboStavIsir.Sorted = True
        '
        'ToolStripMenuBtns
        '
        Me.ToolStripMenuBtns.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStripMenuBtns.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbMnuDetail, Me.tsbMnuOveritIsir, Me.tsbMnuOveritDavkove, Me.tsbMnuOveritCrpDph, Me.tsbMnuToExcel, Me.ToolStripSeparator3, Me.tslblTyp1, Me.tscboTypSubjektu1, Me.tslblStav1, Me.tscboStavSubjektu1, Me.tslblPlatceDph1, Me.tscboPlatceDPH1, Me.tslblStavIsir1, Me.tscboStavIsir1})
        Me.ToolStripMenuBtns.Location = New System.Drawing.Point(0, 33)
        Me.ToolStripMenuBtns.Name = "ToolStripMenuBtns"
        Me.ToolStripMenuBtns.Size = New System.Drawing.Size(1452, 33)
        Me.ToolStripMenuBtns.TabIndex = 21
        '
        'tsbMnuDetail
        '
        Me.tsbMnuDetail.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuDetail.Image = My.Resources.Resources.Material
        Me.tsbMnuDetail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuDetail.Name = "tsbMnuDetail"
        Me.tsbMnuDetail.Size = New System.Drawing.Size(40, 33)
        Me.tsbMnuDetail.Text = "Detail subjektu"
        Me.tsbMnuDetail.ToolTipText = "Detail subjektu"
        '
        'tsbMnuOveritIsir
        '
        Me.tsbMnuOveritIsir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuOveritIsir.Image = My.Resources.Resources.hlidaci_pes_16
        Me.tsbMnuOveritIsir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuOveritIsir.Name = "tsbMnuOveritIsir"
        Me.tsbMnuOveritIsir.Size = New System.Drawing.Size(40, 33)
        Me.tsbMnuOveritIsir.Text = "Ověřit v ISIR vybraný"
        Me.tsbMnuOveritIsir.ToolTipText = "Ověřit v ISIR vybraný"
        '
        'tsbMnuOveritDavkove
        '
        Me.tsbMnuOveritDavkove.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuOveritDavkove.Image = My.Resources.Resources.Aktualizace_Z_ISIR_16
        Me.tsbMnuOveritDavkove.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuOveritDavkove.Name = "tsbMnuOveritDavkove"
        Me.tsbMnuOveritDavkove.Size = New System.Drawing.Size(40, 33)
        Me.tsbMnuOveritDavkove.Text = "Ověřit v ISIR dávkově"
        Me.tsbMnuOveritDavkove.ToolTipText = "Ověřit v ISIR dávkově"
        '
        'tsbMnuOveritCrpDph
        '
        Me.tsbMnuOveritCrpDph.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuOveritCrpDph.Image = My.Resources.Resources.CrpDph
        Me.tsbMnuOveritCrpDph.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuOveritCrpDph.Name = "tsbMnuOveritCrpDph"
        Me.tsbMnuOveritCrpDph.Size = New System.Drawing.Size(40, 33)
        Me.tsbMnuOveritCrpDph.Text = "Ověřit plátce DPH"
        Me.tsbMnuOveritCrpDph.ToolTipText = "Ověřit plátce DPH"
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
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 33)
        '
        'tslblTyp1
        '
        Me.tslblTyp1.Name = "tslblTyp1"
        Me.tslblTyp1.Size = New System.Drawing.Size(116, 28)
        Me.tslblTyp1.Text = "&Typ subjektu:"
        '
        'tscboTypSubjektu1
        '
        Me.tscboTypSubjektu1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscboTypSubjektu1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.tscboTypSubjektu1.Name = "tscboTypSubjektu1"
        Me.tscboTypSubjektu1.Size = New System.Drawing.Size(129, 33)
        '
        'tslblStav1
        '
        Me.tslblStav1.Name = "tslblStav1"
        Me.tslblStav1.Size = New System.Drawing.Size(49, 28)
        Me.tslblStav1.Text = "&Stav:"
        '
        'tscboStavSubjektu1
        '
        Me.tscboStavSubjektu1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscboStavSubjektu1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.tscboStavSubjektu1.Name = "tscboStavSubjektu1"
        Me.tscboStavSubjektu1.Size = New System.Drawing.Size(129, 33)
        '
        'tslblPlatceDph1
        '
        Me.tslblPlatceDph1.Name = "tslblPlatceDph1"
        Me.tslblPlatceDph1.Size = New System.Drawing.Size(103, 28)
        Me.tslblPlatceDph1.Text = "Plátc&e DPH:"
        '
        'tscboPlatceDPH1
        '
        Me.tscboPlatceDPH1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscboPlatceDPH1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.tscboPlatceDPH1.Name = "tscboPlatceDPH1"
        Me.tscboPlatceDPH1.Size = New System.Drawing.Size(129, 33)
        '
        'tslblStavIsir1
        '
        Me.tslblStavIsir1.Name = "tslblStavIsir1"
        Me.tslblStavIsir1.Size = New System.Drawing.Size(99, 28)
        Me.tslblStavIsir1.Text = "Stav v &ISIR:"
        '
        'tscboStavIsir1
        '
        Me.tscboStavIsir1.AutoSize = False
        Me.tscboStavIsir1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscboStavIsir1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.tscboStavIsir1.Name = "tscboStavIsir1"
        Me.tscboStavIsir1.Size = New System.Drawing.Size(136, 33)
        Me.tscboStavIsir1.Sorted = True
        '
        'FrmEkSubjektySeznam
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1452, 684)
        Me.Controls.Add(Me.chkJakykolivZaznam)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.txtHledatEksub)
        Me.Controls.Add(Me.lblHledat)
        Me.Controls.Add(Me.lblPrehled)
        Me.Controls.Add(Me.lblPocet)
        Me.Controls.Add(Me.pgbPrubeh)
        Me.Controls.Add(Me.dgvEksuby)
        Me.Controls.Add(Me.ToolStripMenuBtns)
        Me.Controls.Add(Me.tspToolbar)
        Me.Controls.Add(Me.grbCara)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MinimumSize = New System.Drawing.Size(1450, 500)
        Me.Name = "FrmEkSubjektySeznam"
        Me.Text = "Ekonomické subjekty"
        CType(Me.dgvEksuby, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tspToolbar.ResumeLayout(False)
        Me.tspToolbar.PerformLayout()
        Me.ToolStripMenuBtns.ResumeLayout(False)
        Me.ToolStripMenuBtns.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvEksuby As System.Windows.Forms.DataGridView
    Friend WithEvents lblPocet As System.Windows.Forms.Label
    Friend WithEvents txtHledatEksub As System.Windows.Forms.TextBox
    Friend WithEvents lblHledat As System.Windows.Forms.Label
    Friend WithEvents lblPrehled As System.Windows.Forms.Label
    Friend WithEvents grbCara As System.Windows.Forms.GroupBox
    Friend WithEvents pgbPrubeh As System.Windows.Forms.ProgressBar
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents chkJakykolivZaznam As System.Windows.Forms.CheckBox
    Friend WithEvents tspToolbar As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbDetail As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbOveritIsir As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbOveritDavkove As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbOveritCrpDph As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tslblTyp As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscboTypSubjektu As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tslblStav As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscboStavSubjektu As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tslblPlatceDph As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscboPlatceDPH As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tslblStavIsir As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscboStavIsir As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tsbToExcel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuBtns As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbMnuDetail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents tsbMnuOveritIsir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbMnuOveritDavkove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbMnuOveritCrpDph As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbMnuToExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tslblTyp1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscboTypSubjektu1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tslblStav1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscboStavSubjektu1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tslblPlatceDph1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscboPlatceDPH1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tslblStavIsir1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscboStavIsir1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
End Class
