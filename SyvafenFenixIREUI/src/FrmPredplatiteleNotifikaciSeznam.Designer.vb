<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPredplatiteleNotifikaciSeznam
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPredplatiteleNotifikaciSeznam))
        Me.dgvPredplatitele = New System.Windows.Forms.DataGridView
        Me.dgvSledovaneSubjekty = New System.Windows.Forms.DataGridView
        Me.spcKontejner = New System.Windows.Forms.SplitContainer
        Me.pgbPrubeh = New System.Windows.Forms.ProgressBar
        Me.lblSeznamLabel = New System.Windows.Forms.Label
        Me.lblPocetPredplatitelu = New System.Windows.Forms.Label
        Me.lblSeznamUpresneni = New System.Windows.Forms.Label
        Me.cbStavKonkursu = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkJakykolivZaznam = New System.Windows.Forms.CheckBox
        Me.txtStav = New System.Windows.Forms.TextBox
        Me.lblStav = New System.Windows.Forms.Label
        Me.txtUzivatelFx = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtTypReportu = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.lblEmail = New System.Windows.Forms.Label
        Me.txtPredplatitel = New System.Windows.Forms.TextBox
        Me.lblPredplatitel = New System.Windows.Forms.Label
        Me.btnSubjekVyjmout = New System.Windows.Forms.Button
        Me.btnSubjektDetail = New System.Windows.Forms.Button
        Me.btnSubjektPridat = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblPocetSubjektu = New System.Windows.Forms.Label
        Me.tspToolbar = New System.Windows.Forms.ToolStrip
        Me.tsbNovy = New System.Windows.Forms.ToolStripButton
        Me.tsbDetail = New System.Windows.Forms.ToolStripButton
        Me.tsbUlozit = New System.Windows.Forms.ToolStripButton
        Me.tsbDeaktivovat = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbVymazat = New System.Windows.Forms.ToolStripButton
        Me.tsbOveritVybrane = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tbsAktualizovat = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbRozeslatVybrane = New System.Windows.Forms.ToolStripButton
        Me.tsbRozeslatVse = New System.Windows.Forms.ToolStripButton
        Me.tslblStav = New System.Windows.Forms.ToolStripLabel
        Me.tscboStavPredplatitele = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbToExcel = New System.Windows.Forms.ToolStripButton
        Me.tsbTisk = New System.Windows.Forms.ToolStripButton
        Me.lblInfo = New System.Windows.Forms.Label
        Me.ToolStripMenuBtns = New System.Windows.Forms.ToolStrip
        Me.tsbMnuNovy = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbMnuDetail = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbMnuVymazat = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbMnuUlozit = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbMnuDeaktivovat = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbMnuOveritVybrane = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbMnuAktualizovat = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbMnuRozeslatVybrane = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbMnuRozeslatVse = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.tslblStav1 = New System.Windows.Forms.ToolStripLabel
        Me.tscboStavPredplatitele1 = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbMnuToExcel = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbMnuTisk = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.dgvPredplatitele, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvSledovaneSubjekty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spcKontejner, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spcKontejner.Panel1.SuspendLayout()
        Me.spcKontejner.Panel2.SuspendLayout()
        Me.spcKontejner.SuspendLayout()
        Me.tspToolbar.SuspendLayout()
        Me.ToolStripMenuBtns.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvPredplatitele
        '
        Me.dgvPredplatitele.AllowUserToAddRows = False
        Me.dgvPredplatitele.AllowUserToDeleteRows = False
        Me.dgvPredplatitele.AllowUserToResizeRows = False
        Me.dgvPredplatitele.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvPredplatitele.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPredplatitele.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvPredplatitele.Location = New System.Drawing.Point(10, 27)
        Me.dgvPredplatitele.Name = "dgvPredplatitele"
        Me.dgvPredplatitele.RowHeadersVisible = False
        Me.dgvPredplatitele.RowHeadersWidth = 62
        Me.dgvPredplatitele.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPredplatitele.Size = New System.Drawing.Size(405, 310)
        Me.dgvPredplatitele.TabIndex = 0
        '
        'dgvSledovaneSubjekty
        '
        Me.dgvSledovaneSubjekty.AllowUserToAddRows = False
        Me.dgvSledovaneSubjekty.AllowUserToDeleteRows = False
        Me.dgvSledovaneSubjekty.AllowUserToResizeRows = False
        Me.dgvSledovaneSubjekty.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvSledovaneSubjekty.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSledovaneSubjekty.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvSledovaneSubjekty.Location = New System.Drawing.Point(10, 87)
        Me.dgvSledovaneSubjekty.MultiSelect = False
        Me.dgvSledovaneSubjekty.Name = "dgvSledovaneSubjekty"
        Me.dgvSledovaneSubjekty.RowHeadersVisible = False
        Me.dgvSledovaneSubjekty.RowHeadersWidth = 62
        Me.dgvSledovaneSubjekty.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSledovaneSubjekty.Size = New System.Drawing.Size(654, 250)
        Me.dgvSledovaneSubjekty.TabIndex = 1
        '
        'spcKontejner
        '
        Me.spcKontejner.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.spcKontejner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spcKontejner.Location = New System.Drawing.Point(0, 59)
        Me.spcKontejner.Name = "spcKontejner"
        '
        'spcKontejner.Panel1
        '
        Me.spcKontejner.Panel1.Controls.Add(Me.pgbPrubeh)
        Me.spcKontejner.Panel1.Controls.Add(Me.dgvPredplatitele)
        Me.spcKontejner.Panel1.Controls.Add(Me.lblSeznamLabel)
        Me.spcKontejner.Panel1.Controls.Add(Me.lblPocetPredplatitelu)
        Me.spcKontejner.Panel1.Controls.Add(Me.lblSeznamUpresneni)
        '
        'spcKontejner.Panel2
        '
        Me.spcKontejner.Panel2.Controls.Add(Me.cbStavKonkursu)
        Me.spcKontejner.Panel2.Controls.Add(Me.Label1)
        Me.spcKontejner.Panel2.Controls.Add(Me.chkJakykolivZaznam)
        Me.spcKontejner.Panel2.Controls.Add(Me.txtStav)
        Me.spcKontejner.Panel2.Controls.Add(Me.lblStav)
        Me.spcKontejner.Panel2.Controls.Add(Me.txtUzivatelFx)
        Me.spcKontejner.Panel2.Controls.Add(Me.Label4)
        Me.spcKontejner.Panel2.Controls.Add(Me.txtTypReportu)
        Me.spcKontejner.Panel2.Controls.Add(Me.Label3)
        Me.spcKontejner.Panel2.Controls.Add(Me.txtEmail)
        Me.spcKontejner.Panel2.Controls.Add(Me.lblEmail)
        Me.spcKontejner.Panel2.Controls.Add(Me.txtPredplatitel)
        Me.spcKontejner.Panel2.Controls.Add(Me.lblPredplatitel)
        Me.spcKontejner.Panel2.Controls.Add(Me.btnSubjekVyjmout)
        Me.spcKontejner.Panel2.Controls.Add(Me.btnSubjektDetail)
        Me.spcKontejner.Panel2.Controls.Add(Me.btnSubjektPridat)
        Me.spcKontejner.Panel2.Controls.Add(Me.dgvSledovaneSubjekty)
        Me.spcKontejner.Panel2.Controls.Add(Me.Label2)
        Me.spcKontejner.Panel2.Controls.Add(Me.lblPocetSubjektu)
        Me.spcKontejner.Size = New System.Drawing.Size(1105, 365)
        Me.spcKontejner.SplitterDistance = 425
        Me.spcKontejner.SplitterWidth = 2
        Me.spcKontejner.TabIndex = 3
        '
        'pgbPrubeh
        '
        Me.pgbPrubeh.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pgbPrubeh.Location = New System.Drawing.Point(0, 348)
        Me.pgbPrubeh.Name = "pgbPrubeh"
        Me.pgbPrubeh.Size = New System.Drawing.Size(421, 13)
        Me.pgbPrubeh.TabIndex = 7
        Me.pgbPrubeh.Visible = False
        '
        'lblSeznamLabel
        '
        Me.lblSeznamLabel.AutoSize = True
        Me.lblSeznamLabel.Location = New System.Drawing.Point(7, 9)
        Me.lblSeznamLabel.Name = "lblSeznamLabel"
        Me.lblSeznamLabel.Size = New System.Drawing.Size(116, 13)
        Me.lblSeznamLabel.TabIndex = 1
        Me.lblSeznamLabel.Text = "Předplatitelé notifikací:"
        '
        'lblPocetPredplatitelu
        '
        Me.lblPocetPredplatitelu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPocetPredplatitelu.Location = New System.Drawing.Point(350, 9)
        Me.lblPocetPredplatitelu.Name = "lblPocetPredplatitelu"
        Me.lblPocetPredplatitelu.Size = New System.Drawing.Size(65, 13)
        Me.lblPocetPredplatitelu.TabIndex = 6
        Me.lblPocetPredplatitelu.Text = "0/0"
        Me.lblPocetPredplatitelu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSeznamUpresneni
        '
        Me.lblSeznamUpresneni.AutoSize = True
        Me.lblSeznamUpresneni.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblSeznamUpresneni.ForeColor = System.Drawing.Color.Navy
        Me.lblSeznamUpresneni.Location = New System.Drawing.Point(145, 9)
        Me.lblSeznamUpresneni.Name = "lblSeznamUpresneni"
        Me.lblSeznamUpresneni.Size = New System.Drawing.Size(73, 13)
        Me.lblSeznamUpresneni.TabIndex = 8
        Me.lblSeznamUpresneni.Text = "(upřesnění)"
        Me.lblSeznamUpresneni.Visible = False
        '
        'cbStavKonkursu
        '
        Me.cbStavKonkursu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbStavKonkursu.FormattingEnabled = True
        Me.cbStavKonkursu.Location = New System.Drawing.Point(423, 65)
        Me.cbStavKonkursu.Name = "cbStavKonkursu"
        Me.cbStavKonkursu.Size = New System.Drawing.Size(121, 21)
        Me.cbStavKonkursu.Sorted = True
        Me.cbStavKonkursu.TabIndex = 12
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(338, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Stav konkursu:"
        '
        'chkJakykolivZaznam
        '
        Me.chkJakykolivZaznam.AutoSize = True
        Me.chkJakykolivZaznam.Location = New System.Drawing.Point(144, 67)
        Me.chkJakykolivZaznam.Name = "chkJakykolivZaznam"
        Me.chkJakykolivZaznam.Size = New System.Drawing.Size(175, 17)
        Me.chkJakykolivZaznam.TabIndex = 10
        Me.chkJakykolivZaznam.Text = "mající &Jakýkoliv záznam v ISIR"
        Me.chkJakykolivZaznam.UseVisualStyleBackColor = True
        '
        'txtStav
        '
        Me.txtStav.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStav.Location = New System.Drawing.Point(599, 6)
        Me.txtStav.Name = "txtStav"
        Me.txtStav.ReadOnly = True
        Me.txtStav.Size = New System.Drawing.Size(64, 20)
        Me.txtStav.TabIndex = 7
        Me.txtStav.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblStav
        '
        Me.lblStav.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStav.AutoSize = True
        Me.lblStav.Location = New System.Drawing.Point(561, 9)
        Me.lblStav.Name = "lblStav"
        Me.lblStav.Size = New System.Drawing.Size(32, 13)
        Me.lblStav.TabIndex = 6
        Me.lblStav.Text = "Stav:"
        '
        'txtUzivatelFx
        '
        Me.txtUzivatelFx.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUzivatelFx.Location = New System.Drawing.Point(572, 35)
        Me.txtUzivatelFx.Name = "txtUzivatelFx"
        Me.txtUzivatelFx.ReadOnly = True
        Me.txtUzivatelFx.Size = New System.Drawing.Size(91, 20)
        Me.txtUzivatelFx.TabIndex = 7
        Me.txtUzivatelFx.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(518, 38)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Uživatel:"
        '
        'txtTypReportu
        '
        Me.txtTypReportu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTypReportu.Location = New System.Drawing.Point(460, 6)
        Me.txtTypReportu.Name = "txtTypReportu"
        Me.txtTypReportu.ReadOnly = True
        Me.txtTypReportu.Size = New System.Drawing.Size(95, 20)
        Me.txtTypReportu.TabIndex = 7
        Me.txtTypReportu.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(390, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Typ reportu:"
        '
        'txtEmail
        '
        Me.txtEmail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmail.Location = New System.Drawing.Point(76, 35)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.ReadOnly = True
        Me.txtEmail.Size = New System.Drawing.Size(436, 20)
        Me.txtEmail.TabIndex = 7
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.Location = New System.Drawing.Point(32, 38)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(38, 13)
        Me.lblEmail.TabIndex = 6
        Me.lblEmail.Text = "E-mail:"
        '
        'txtPredplatitel
        '
        Me.txtPredplatitel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPredplatitel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtPredplatitel.Location = New System.Drawing.Point(76, 6)
        Me.txtPredplatitel.Name = "txtPredplatitel"
        Me.txtPredplatitel.ReadOnly = True
        Me.txtPredplatitel.Size = New System.Drawing.Size(308, 20)
        Me.txtPredplatitel.TabIndex = 7
        '
        'lblPredplatitel
        '
        Me.lblPredplatitel.AutoSize = True
        Me.lblPredplatitel.Location = New System.Drawing.Point(7, 9)
        Me.lblPredplatitel.Name = "lblPredplatitel"
        Me.lblPredplatitel.Size = New System.Drawing.Size(63, 13)
        Me.lblPredplatitel.TabIndex = 6
        Me.lblPredplatitel.Text = "Předplatitel:"
        '
        'btnSubjekVyjmout
        '
        Me.btnSubjekVyjmout.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSubjekVyjmout.Location = New System.Drawing.Point(599, 332)
        Me.btnSubjekVyjmout.Name = "btnSubjekVyjmout"
        Me.btnSubjekVyjmout.Size = New System.Drawing.Size(75, 23)
        Me.btnSubjekVyjmout.TabIndex = 3
        Me.btnSubjekVyjmout.Text = "Vyjmout"
        Me.btnSubjekVyjmout.UseVisualStyleBackColor = True
        Me.btnSubjekVyjmout.Visible = False
        '
        'btnSubjektDetail
        '
        Me.btnSubjektDetail.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSubjektDetail.Location = New System.Drawing.Point(437, 335)
        Me.btnSubjektDetail.Name = "btnSubjektDetail"
        Me.btnSubjektDetail.Size = New System.Drawing.Size(75, 23)
        Me.btnSubjektDetail.TabIndex = 2
        Me.btnSubjektDetail.Text = "Detail ..."
        Me.btnSubjektDetail.UseVisualStyleBackColor = True
        Me.btnSubjektDetail.Visible = False
        '
        'btnSubjektPridat
        '
        Me.btnSubjektPridat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSubjektPridat.Location = New System.Drawing.Point(518, 335)
        Me.btnSubjektPridat.Name = "btnSubjektPridat"
        Me.btnSubjektPridat.Size = New System.Drawing.Size(75, 23)
        Me.btnSubjektPridat.TabIndex = 2
        Me.btnSubjektPridat.Text = "Přidat ..."
        Me.btnSubjektPridat.UseVisualStyleBackColor = True
        Me.btnSubjektPridat.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(106, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Sledované subjekty :"
        '
        'lblPocetSubjektu
        '
        Me.lblPocetSubjektu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPocetSubjektu.Location = New System.Drawing.Point(561, 68)
        Me.lblPocetSubjektu.Name = "lblPocetSubjektu"
        Me.lblPocetSubjektu.Size = New System.Drawing.Size(113, 13)
        Me.lblPocetSubjektu.TabIndex = 5
        Me.lblPocetSubjektu.Text = "0/0"
        Me.lblPocetSubjektu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tspToolbar
        '
        Me.tspToolbar.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tspToolbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNovy, Me.tsbDetail, Me.tsbUlozit, Me.tsbDeaktivovat, Me.ToolStripSeparator1, Me.tsbVymazat, Me.tsbOveritVybrane, Me.ToolStripSeparator2, Me.tbsAktualizovat, Me.ToolStripSeparator3, Me.tsbRozeslatVybrane, Me.tsbRozeslatVse, Me.tslblStav, Me.tscboStavPredplatitele, Me.ToolStripSeparator4, Me.tsbToExcel, Me.tsbTisk})
        Me.tspToolbar.Location = New System.Drawing.Point(0, 28)
        Me.tspToolbar.Name = "tspToolbar"
        Me.tspToolbar.Size = New System.Drawing.Size(1105, 31)
        Me.tspToolbar.TabIndex = 4
        '
        'tsbNovy
        '
        Me.tsbNovy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNovy.Image = CType(resources.GetObject("tsbNovy.Image"), System.Drawing.Image)
        Me.tsbNovy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNovy.Name = "tsbNovy"
        Me.tsbNovy.Size = New System.Drawing.Size(28, 28)
        Me.tsbNovy.Text = "Nový"
        Me.tsbNovy.ToolTipText = "Nový"
        '
        'tsbDetail
        '
        Me.tsbDetail.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDetail.Image = My.Resources.Resources.Material
        Me.tsbDetail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDetail.Name = "tsbDetail"
        Me.tsbDetail.Size = New System.Drawing.Size(28, 28)
        Me.tsbDetail.Text = "Detail"
        '
        'tsbUlozit
        '
        Me.tsbUlozit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbUlozit.Image = My.Resources.Resources.Save
        Me.tsbUlozit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbUlozit.Name = "tsbUlozit"
        Me.tsbUlozit.Size = New System.Drawing.Size(28, 28)
        Me.tsbUlozit.Text = "Uložit"
        Me.tsbUlozit.ToolTipText = "Uložit"
        Me.tsbUlozit.Visible = False
        '
        'tsbDeaktivovat
        '
        Me.tsbDeaktivovat.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDeaktivovat.Image = CType(resources.GetObject("tsbDeaktivovat.Image"), System.Drawing.Image)
        Me.tsbDeaktivovat.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeaktivovat.Name = "tsbDeaktivovat"
        Me.tsbDeaktivovat.Size = New System.Drawing.Size(28, 28)
        Me.tsbDeaktivovat.Text = "Deaktivovat"
        Me.tsbDeaktivovat.ToolTipText = "Deaktivovat"
        Me.tsbDeaktivovat.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 31)
        '
        'tsbVymazat
        '
        Me.tsbVymazat.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbVymazat.Image = My.Resources.Resources.Delete
        Me.tsbVymazat.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbVymazat.Name = "tsbVymazat"
        Me.tsbVymazat.Size = New System.Drawing.Size(28, 28)
        Me.tsbVymazat.Text = "Vymazat"
        Me.tsbVymazat.ToolTipText = "Vymazat"
        '
        'tsbOveritVybrane
        '
        Me.tsbOveritVybrane.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOveritVybrane.Image = My.Resources.Resources.hlidaci_pes_16
        Me.tsbOveritVybrane.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOveritVybrane.Name = "tsbOveritVybrane"
        Me.tsbOveritVybrane.Size = New System.Drawing.Size(28, 28)
        Me.tsbOveritVybrane.Text = "Ověřit vybrané v ISIR"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 31)
        '
        'tbsAktualizovat
        '
        Me.tbsAktualizovat.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbsAktualizovat.Image = My.Resources.Resources.Refresh
        Me.tbsAktualizovat.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbsAktualizovat.Name = "tbsAktualizovat"
        Me.tbsAktualizovat.Size = New System.Drawing.Size(28, 28)
        Me.tbsAktualizovat.Text = "Aktualizovat seznam"
        Me.tbsAktualizovat.ToolTipText = "Aktualizovat seznam"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 31)
        '
        'tsbRozeslatVybrane
        '
        Me.tsbRozeslatVybrane.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRozeslatVybrane.Image = My.Resources.Resources.eps_closedHS
        Me.tsbRozeslatVybrane.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRozeslatVybrane.Name = "tsbRozeslatVybrane"
        Me.tsbRozeslatVybrane.Size = New System.Drawing.Size(28, 28)
        Me.tsbRozeslatVybrane.Text = "Rozeslat notifikace vybraným"
        '
        'tsbRozeslatVse
        '
        Me.tsbRozeslatVse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRozeslatVse.Image = My.Resources.Resources.Rozeslat
        Me.tsbRozeslatVse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRozeslatVse.Name = "tsbRozeslatVse"
        Me.tsbRozeslatVse.Size = New System.Drawing.Size(28, 28)
        Me.tsbRozeslatVse.Text = "Rozeslat notifikace všem (F9)"
        '
        'tslblStav
        '
        Me.tslblStav.Name = "tslblStav"
        Me.tslblStav.Size = New System.Drawing.Size(32, 28)
        Me.tslblStav.Text = "Stav:"
        '
        'tscboStavPredplatitele
        '
        Me.tscboStavPredplatitele.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscboStavPredplatitele.DropDownWidth = 105
        Me.tscboStavPredplatitele.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.tscboStavPredplatitele.Name = "tscboStavPredplatitele"
        Me.tscboStavPredplatitele.Size = New System.Drawing.Size(105, 31)
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 31)
        '
        'tsbToExcel
        '
        Me.tsbToExcel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbToExcel.Image = My.Resources.Resources.Excell_32
        Me.tsbToExcel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbToExcel.Name = "tsbToExcel"
        Me.tsbToExcel.Size = New System.Drawing.Size(28, 28)
        Me.tsbToExcel.Text = "Výstup do Excelu (CSV formát)"
        '
        'tsbTisk
        '
        Me.tsbTisk.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbTisk.Image = My.Resources.Resources.Print
        Me.tsbTisk.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbTisk.Name = "tsbTisk"
        Me.tsbTisk.Size = New System.Drawing.Size(28, 28)
        Me.tsbTisk.Text = "Tisk"
        Me.tsbTisk.ToolTipText = "Zobrazení náhledu před tiskem"
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblInfo.ForeColor = System.Drawing.SystemColors.Highlight
        Me.lblInfo.Location = New System.Drawing.Point(502, 0)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(26, 17)
        Me.lblInfo.TabIndex = 5
        Me.lblInfo.Text = "---"
        Me.lblInfo.Visible = False
        '
        'ToolStripMenuBtns
        '
        Me.ToolStripMenuBtns.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStripMenuBtns.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbMnuNovy, Me.tsbMnuDetail, Me.tsbMnuVymazat, Me.tsbMnuUlozit, Me.tsbMnuDeaktivovat, Me.tsbMnuOveritVybrane, Me.tsbMnuAktualizovat, Me.tsbMnuRozeslatVybrane, Me.tsbMnuRozeslatVse, Me.ToolStripSeparator5, Me.tslblStav1, Me.tscboStavPredplatitele1, Me.ToolStripSeparator6, Me.tsbMnuToExcel, Me.tsbMnuTisk})
        Me.ToolStripMenuBtns.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripMenuBtns.Name = "ToolStripMenuBtns"
        Me.ToolStripMenuBtns.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.ToolStripMenuBtns.Size = New System.Drawing.Size(1105, 28)
        Me.ToolStripMenuBtns.TabIndex = 22
        '
        'tsbMnuNovy
        '
        Me.tsbMnuNovy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuNovy.Image = CType(resources.GetObject("tsbMnuNovy.Image"), System.Drawing.Image)
        Me.tsbMnuNovy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuNovy.Name = "tsbMnuNovy"
        Me.tsbMnuNovy.Size = New System.Drawing.Size(36, 28)
        Me.tsbMnuNovy.Text = "Nový"
        Me.tsbMnuNovy.ToolTipText = "Nový"
        '
        'tsbMnuDetail
        '
        Me.tsbMnuDetail.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuDetail.Image = My.Resources.Resources.Material
        Me.tsbMnuDetail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuDetail.Name = "tsbMnuDetail"
        Me.tsbMnuDetail.Size = New System.Drawing.Size(36, 28)
        Me.tsbMnuDetail.Text = "Detail"
        Me.tsbMnuDetail.ToolTipText = "Detail"
        '
        'tsbMnuVymazat
        '
        Me.tsbMnuVymazat.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuVymazat.Image = My.Resources.Resources.Delete
        Me.tsbMnuVymazat.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuVymazat.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.tsbMnuVymazat.Name = "tsbMnuVymazat"
        Me.tsbMnuVymazat.Size = New System.Drawing.Size(36, 28)
        Me.tsbMnuVymazat.Text = "Vymazat"
        Me.tsbMnuVymazat.ToolTipText = "Vymazat"
        '
        'tsbMnuUlozit
        '
        Me.tsbMnuUlozit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuUlozit.Image = My.Resources.Resources.Save
        Me.tsbMnuUlozit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuUlozit.Name = "tsbMnuUlozit"
        Me.tsbMnuUlozit.Size = New System.Drawing.Size(36, 28)
        Me.tsbMnuUlozit.Text = "Uložit"
        Me.tsbMnuUlozit.ToolTipText = "Uložit"
        Me.tsbMnuUlozit.Visible = False
        '
        'tsbMnuDeaktivovat
        '
        Me.tsbMnuDeaktivovat.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuDeaktivovat.Image = CType(resources.GetObject("tsbMnuDeaktivovat.Image"), System.Drawing.Image)
        Me.tsbMnuDeaktivovat.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuDeaktivovat.Name = "tsbMnuDeaktivovat"
        Me.tsbMnuDeaktivovat.Size = New System.Drawing.Size(36, 28)
        Me.tsbMnuDeaktivovat.Text = "Deaktivovat"
        Me.tsbMnuDeaktivovat.ToolTipText = "Deaktivovat"
        Me.tsbMnuDeaktivovat.Visible = False
        '
        'tsbMnuOveritVybrane
        '
        Me.tsbMnuOveritVybrane.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuOveritVybrane.Image = My.Resources.Resources.hlidaci_pes_16
        Me.tsbMnuOveritVybrane.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuOveritVybrane.Name = "tsbMnuOveritVybrane"
        Me.tsbMnuOveritVybrane.Size = New System.Drawing.Size(36, 28)
        Me.tsbMnuOveritVybrane.Text = "Ověřit vybrané v ISIR"
        Me.tsbMnuOveritVybrane.ToolTipText = "Ověřit vybrané v ISIR"
        '
        'tsbMnuAktualizovat
        '
        Me.tsbMnuAktualizovat.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuAktualizovat.Image = My.Resources.Resources.Refresh
        Me.tsbMnuAktualizovat.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuAktualizovat.Name = "tsbMnuAktualizovat"
        Me.tsbMnuAktualizovat.Size = New System.Drawing.Size(36, 28)
        Me.tsbMnuAktualizovat.Text = "Aktualizovat seznam"
        Me.tsbMnuAktualizovat.ToolTipText = "Aktualizovat seznam"
        '
        'tsbMnuRozeslatVybrane
        '
        Me.tsbMnuRozeslatVybrane.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuRozeslatVybrane.Image = My.Resources.Resources.eps_closedHS
        Me.tsbMnuRozeslatVybrane.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuRozeslatVybrane.Name = "tsbMnuRozeslatVybrane"
        Me.tsbMnuRozeslatVybrane.Size = New System.Drawing.Size(36, 28)
        Me.tsbMnuRozeslatVybrane.Text = "Rozeslat notifikace vybraným"
        Me.tsbMnuRozeslatVybrane.ToolTipText = "Rozeslat notifikace vybraným"
        '
        'tsbMnuRozeslatVse
        '
        Me.tsbMnuRozeslatVse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuRozeslatVse.Image = My.Resources.Resources.Rozeslat
        Me.tsbMnuRozeslatVse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuRozeslatVse.Name = "tsbMnuRozeslatVse"
        Me.tsbMnuRozeslatVse.Size = New System.Drawing.Size(36, 28)
        Me.tsbMnuRozeslatVse.Text = "Rozeslat notifikace všem (F9)"
        Me.tsbMnuRozeslatVse.ToolTipText = "Rozeslat notifikace všem (F9)"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 28)
        '
        'tslblStav1
        '
        Me.tslblStav1.Name = "tslblStav1"
        Me.tslblStav1.Size = New System.Drawing.Size(32, 25)
        Me.tslblStav1.Text = "&Stav:"
        '
        'tscboStavPredplatitele1
        '
        Me.tscboStavPredplatitele1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscboStavPredplatitele1.DropDownWidth = 105
        Me.tscboStavPredplatitele1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.tscboStavPredplatitele1.Name = "tscboStavPredplatitele1"
        Me.tscboStavPredplatitele1.Size = New System.Drawing.Size(95, 28)
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 28)
        '
        'tsbMnuToExcel
        '
        Me.tsbMnuToExcel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuToExcel.Image = My.Resources.Resources.Excell_32
        Me.tsbMnuToExcel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuToExcel.Name = "tsbMnuToExcel"
        Me.tsbMnuToExcel.Size = New System.Drawing.Size(36, 28)
        Me.tsbMnuToExcel.Text = "Výstup do Excelu (CSV formát)"
        Me.tsbMnuToExcel.ToolTipText = "Výstup do Excelu (CSV formát)"
        '
        'tsbMnuTisk
        '
        Me.tsbMnuTisk.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMnuTisk.Image = My.Resources.Resources.Print
        Me.tsbMnuTisk.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMnuTisk.Name = "tsbMnuTisk"
        Me.tsbMnuTisk.Size = New System.Drawing.Size(36, 28)
        Me.tsbMnuTisk.Text = "Tisk"
        Me.tsbMnuTisk.ToolTipText = "Zobrazení náhledu před tiskem"
        '
        'FrmPredplatiteleNotifikaciSeznam
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1105, 424)
        Me.Controls.Add(Me.spcKontejner)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.tspToolbar)
        Me.Controls.Add(Me.ToolStripMenuBtns)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(718, 244)
        Me.Name = "FrmPredplatiteleNotifikaciSeznam"
        Me.Text = "Předplatitelé notifikací IRE"
        CType(Me.dgvPredplatitele, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvSledovaneSubjekty, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcKontejner.Panel1.ResumeLayout(False)
        Me.spcKontejner.Panel1.PerformLayout()
        Me.spcKontejner.Panel2.ResumeLayout(False)
        Me.spcKontejner.Panel2.PerformLayout()
        CType(Me.spcKontejner, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spcKontejner.ResumeLayout(False)
        Me.tspToolbar.ResumeLayout(False)
        Me.tspToolbar.PerformLayout()
        Me.ToolStripMenuBtns.ResumeLayout(False)
        Me.ToolStripMenuBtns.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvPredplatitele As System.Windows.Forms.DataGridView
    Friend WithEvents dgvSledovaneSubjekty As System.Windows.Forms.DataGridView
    Friend WithEvents tspToolbar As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbNovy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbUlozit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDeaktivovat As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbVymazat As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbsAktualizovat As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSubjekVyjmout As System.Windows.Forms.Button
    Friend WithEvents btnSubjektPridat As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblPocetPredplatitelu As System.Windows.Forms.Label
    Friend WithEvents btnSubjektDetail As System.Windows.Forms.Button
    Friend WithEvents lblPocetSubjektu As System.Windows.Forms.Label
    Friend WithEvents tsbDetail As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblPredplatitel As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbRozeslatVse As System.Windows.Forms.ToolStripButton
    Friend WithEvents pgbPrubeh As System.Windows.Forms.ProgressBar
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents tsbRozeslatVybrane As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbOveritVybrane As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscboStavPredplatitele As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents txtStav As System.Windows.Forms.TextBox
    Friend WithEvents lblStav As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents txtPredplatitel As System.Windows.Forms.TextBox
    Friend WithEvents txtTypReportu As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tslblStav As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txtUzivatelFx As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Protected Friend WithEvents lblSeznamLabel As System.Windows.Forms.Label
    Protected Friend WithEvents spcKontejner As System.Windows.Forms.SplitContainer
    Protected Friend WithEvents lblSeznamUpresneni As System.Windows.Forms.Label
    Friend WithEvents tsbToExcel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbTisk As System.Windows.Forms.ToolStripButton
    Friend WithEvents chkJakykolivZaznam As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbStavKonkursu As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStripMenuBtns As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbMnuNovy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbMnuDetail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbMnuUlozit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbMnuDeaktivovat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbMnuVymazat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbMnuOveritVybrane As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbMnuAktualizovat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbMnuRozeslatVybrane As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbMnuRozeslatVse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tslblStav1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tscboStavPredplatitele1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbMnuToExcel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbMnuTisk As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
End Class
