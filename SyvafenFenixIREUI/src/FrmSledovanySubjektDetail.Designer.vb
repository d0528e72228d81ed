<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSledovanySubjektDetail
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSledovanySubjektDetail))
        Me.btnZavrit = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtId = New System.Windows.Forms.TextBox()
        Me.tspToolStrip = New Global.System.Windows.Forms.ToolStrip()
        Me.tsbSave = New Global.System.Windows.Forms.ToolStripButton()
        Me.tsbDelete = New Global.System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New Global.System.Windows.Forms.ToolStripSeparator()
        Me.tsbOveritVIsir = New Global.System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New Global.System.Windows.Forms.ToolStripSeparator()
        Me.tsbDetailVIsir = New Global.System.Windows.Forms.ToolStripButton()
        Me.btnDetailEksub = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtIc = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtRc = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtNazev = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtJmeno = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtStavIsir = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtStavOd = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.dgvPredplatitele = New System.Windows.Forms.DataGridView()
        Me.lblPredplatitele = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtTypExtSubjektu = New System.Windows.Forms.TextBox()
        Me.grbCara = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtDatumNarozeni = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtOverenoDne = New System.Windows.Forms.TextBox()
        Me.linkUrl = New System.Windows.Forms.LinkLabel()
        Me.tspToolStrip.SuspendLayout
        CType(Me.dgvPredplatitele,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'btnZavrit
        '
        Me.btnZavrit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnZavrit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnZavrit.Location = New System.Drawing.Point(616, -83)
        Me.btnZavrit.Name = "btnZavrit"
        Me.btnZavrit.Size = New System.Drawing.Size(75, 27)
        Me.btnZavrit.TabIndex = 0
        Me.btnZavrit.Text = "Zavřít"
        Me.btnZavrit.UseVisualStyleBackColor = true
        Me.btnZavrit.Visible = false
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(13, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(21, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "ID:"
        '
        'txtId
        '
        Me.txtId.Location = New System.Drawing.Point(40, 39)
        Me.txtId.Name = "txtId"
        Me.txtId.ReadOnly = true
        Me.txtId.Size = New System.Drawing.Size(59, 20)
        Me.txtId.TabIndex = 1
        Me.txtId.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tspToolStrip
        '
        Me.tspToolStrip.Items.AddRange(New Global.System.Windows.Forms.ToolStripItem() {Me.tsbSave, Me.tsbDelete, Me.ToolStripSeparator1, Me.tsbOveritVIsir, Me.ToolStripSeparator2, Me.tsbDetailVIsir})
        Me.tspToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.tspToolStrip.Name = "tspToolStrip"
        Me.tspToolStrip.Size = New System.Drawing.Size(703, 25)
        Me.tspToolStrip.TabIndex = 3
        '
        'tsbSave
        '
        Me.tsbSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSave.Image = My.Resources.Resources.Save
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(23, 22)
        Me.tsbSave.Text = "Uložit"
        '
        'tsbDelete
        '
        Me.tsbDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDelete.Image = My.Resources.Resources.Delete
        Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.Size = New System.Drawing.Size(23, 22)
        Me.tsbDelete.Text = "Vymazat"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbOveritVIsir
        '
        Me.tsbOveritVIsir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOveritVIsir.Image = My.Resources.Resources.hlidaci_pes_16
        Me.tsbOveritVIsir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOveritVIsir.Name = "tsbOveritVIsir"
        Me.tsbOveritVIsir.Size = New System.Drawing.Size(23, 22)
        Me.tsbOveritVIsir.Text = "Ověřit v ISIR"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsbDetailVIsir
        '
        Me.tsbDetailVIsir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDetailVIsir.Image = My.Resources.Resources.Material
        Me.tsbDetailVIsir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDetailVIsir.Name = "tsbDetailVIsir"
        Me.tsbDetailVIsir.Size = New System.Drawing.Size(23, 22)
        Me.tsbDetailVIsir.Text = "Vyhledání na webu ISIR"
        Me.tsbDetailVIsir.ToolTipText = "Vyhledání detailu na webu ISIR"
        '
        'btnDetailEksub
        '
        Me.btnDetailEksub.Location = New System.Drawing.Point(611, 144)
        Me.btnDetailEksub.Name = "btnDetailEksub"
        Me.btnDetailEksub.Size = New System.Drawing.Size(80, 23)
        Me.btnDetailEksub.TabIndex = 16
        Me.btnDetailEksub.Text = " &Detail ..."
        Me.btnDetailEksub.UseVisualStyleBackColor = true
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(123, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(20, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "IČ:"
        '
        'txtIc
        '
        Me.txtIc.Location = New System.Drawing.Point(149, 39)
        Me.txtIc.MaxLength = 10
        Me.txtIc.Name = "txtIc"
        Me.txtIc.Size = New System.Drawing.Size(87, 20)
        Me.txtIc.TabIndex = 3
        Me.txtIc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Location = New System.Drawing.Point(118, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(25, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "RČ:"
        '
        'txtRc
        '
        Me.txtRc.Location = New System.Drawing.Point(149, 65)
        Me.txtRc.MaxLength = 10
        Me.txtRc.Name = "txtRc"
        Me.txtRc.Size = New System.Drawing.Size(87, 20)
        Me.txtRc.TabIndex = 5
        Me.txtRc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Location = New System.Drawing.Point(12, 94)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Název/Příjmení:"
        '
        'txtNazev
        '
        Me.txtNazev.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtNazev.Location = New System.Drawing.Point(105, 91)
        Me.txtNazev.MaxLength = 255
        Me.txtNazev.Multiline = true
        Me.txtNazev.Name = "txtNazev"
        Me.txtNazev.Size = New System.Drawing.Size(586, 49)
        Me.txtNazev.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.Location = New System.Drawing.Point(58, 149)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Jméno:"
        '
        'txtJmeno
        '
        Me.txtJmeno.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtJmeno.Location = New System.Drawing.Point(105, 146)
        Me.txtJmeno.MaxLength = 50
        Me.txtJmeno.Name = "txtJmeno"
        Me.txtJmeno.Size = New System.Drawing.Size(145, 20)
        Me.txtJmeno.TabIndex = 13
        '
        'Label6
        '
        Me.Label6.AutoSize = true
        Me.Label6.Location = New System.Drawing.Point(253, 43)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Stav v ISIR:"
        '
        'txtStavIsir
        '
        Me.txtStavIsir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline),System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(238,Byte))
        Me.txtStavIsir.Location = New System.Drawing.Point(324, 40)
        Me.txtStavIsir.MaxLength = 10
        Me.txtStavIsir.Name = "txtStavIsir"
        Me.txtStavIsir.ReadOnly = true
        Me.txtStavIsir.Size = New System.Drawing.Size(161, 20)
        Me.txtStavIsir.TabIndex = 7
        Me.txtStavIsir.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = true
        Me.Label7.Location = New System.Drawing.Point(503, 44)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(47, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Stav od:"
        '
        'txtStavOd
        '
        Me.txtStavOd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtStavOd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238,Byte))
        Me.txtStavOd.Location = New System.Drawing.Point(556, 40)
        Me.txtStavOd.MaxLength = 10
        Me.txtStavOd.Name = "txtStavOd"
        Me.txtStavOd.ReadOnly = true
        Me.txtStavOd.Size = New System.Drawing.Size(98, 20)
        Me.txtStavOd.TabIndex = 9
        Me.txtStavOd.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 24)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(688, 5)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = false
        '
        'dgvPredplatitele
        '
        Me.dgvPredplatitele.AllowUserToAddRows = false
        Me.dgvPredplatitele.AllowUserToDeleteRows = false
        Me.dgvPredplatitele.AllowUserToResizeRows = false
        Me.dgvPredplatitele.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.dgvPredplatitele.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPredplatitele.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvPredplatitele.Location = New System.Drawing.Point(9, 202)
        Me.dgvPredplatitele.Name = "dgvPredplatitele"
        Me.dgvPredplatitele.RowHeadersVisible = false
        Me.dgvPredplatitele.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPredplatitele.Size = New System.Drawing.Size(685, 108)
        Me.dgvPredplatitele.TabIndex = 18
        '
        'lblPredplatitele
        '
        Me.lblPredplatitele.AutoSize = true
        Me.lblPredplatitele.Location = New System.Drawing.Point(12, 186)
        Me.lblPredplatitele.Name = "lblPredplatitele"
        Me.lblPredplatitele.Size = New System.Drawing.Size(128, 13)
        Me.lblPredplatitele.TabIndex = 17
        Me.lblPredplatitele.Text = "Přiřazen k předplatitelům:"
        '
        'Label8
        '
        Me.Label8.AutoSize = true
        Me.Label8.Location = New System.Drawing.Point(430, 149)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(71, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Typ subjektu:"
        '
        'txtTypExtSubjektu
        '
        Me.txtTypExtSubjektu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtTypExtSubjektu.Location = New System.Drawing.Point(507, 146)
        Me.txtTypExtSubjektu.MaxLength = 50
        Me.txtTypExtSubjektu.Name = "txtTypExtSubjektu"
        Me.txtTypExtSubjektu.ReadOnly = true
        Me.txtTypExtSubjektu.Size = New System.Drawing.Size(98, 20)
        Me.txtTypExtSubjektu.TabIndex = 15
        Me.txtTypExtSubjektu.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grbCara
        '
        Me.grbCara.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.grbCara.Location = New System.Drawing.Point(11, 174)
        Me.grbCara.Name = "grbCara"
        Me.grbCara.Size = New System.Drawing.Size(682, 4)
        Me.grbCara.TabIndex = 21
        Me.grbCara.TabStop = false
        '
        'Label9
        '
        Me.Label9.AutoSize = true
        Me.Label9.Location = New System.Drawing.Point(264, 149)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(54, 13)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "Narození:"
        '
        'txtDatumNarozeni
        '
        Me.txtDatumNarozeni.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtDatumNarozeni.Location = New System.Drawing.Point(324, 146)
        Me.txtDatumNarozeni.MaxLength = 50
        Me.txtDatumNarozeni.Name = "txtDatumNarozeni"
        Me.txtDatumNarozeni.ReadOnly = true
        Me.txtDatumNarozeni.Size = New System.Drawing.Size(92, 20)
        Me.txtDatumNarozeni.TabIndex = 23
        Me.txtDatumNarozeni.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = true
        Me.Label10.Location = New System.Drawing.Point(498, 69)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(52, 13)
        Me.Label10.TabIndex = 24
        Me.Label10.Text = "Ověřeno:"
        '
        'txtOverenoDne
        '
        Me.txtOverenoDne.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtOverenoDne.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238,Byte))
        Me.txtOverenoDne.Location = New System.Drawing.Point(556, 66)
        Me.txtOverenoDne.MaxLength = 10
        Me.txtOverenoDne.Name = "txtOverenoDne"
        Me.txtOverenoDne.ReadOnly = true
        Me.txtOverenoDne.Size = New System.Drawing.Size(98, 20)
        Me.txtOverenoDne.TabIndex = 25
        Me.txtOverenoDne.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'linkUrl
        '
        Me.linkUrl.AutoSize = true
        Me.linkUrl.Location = New System.Drawing.Point(253, 69)
        Me.linkUrl.Name = "linkUrl"
        Me.linkUrl.Size = New System.Drawing.Size(239, 13)
        Me.linkUrl.TabIndex = 26
        Me.linkUrl.TabStop = true
        Me.linkUrl.Text = "Otevřít detail insolvenčního řízení na webu ISIR"
        '
        'FrmSledovanySubjektDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnZavrit
        Me.ClientSize = New System.Drawing.Size(703, 322)
        Me.Controls.Add(Me.linkUrl)
        Me.Controls.Add(Me.txtOverenoDne)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtDatumNarozeni)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.grbCara)
        Me.Controls.Add(Me.btnZavrit)
        Me.Controls.Add(Me.dgvPredplatitele)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnDetailEksub)
        Me.Controls.Add(Me.tspToolStrip)
        Me.Controls.Add(Me.txtTypExtSubjektu)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtJmeno)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtNazev)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtStavOd)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtRc)
        Me.Controls.Add(Me.txtStavIsir)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtIc)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtId)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblPredplatitele)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.KeyPreview = true
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "FrmSledovanySubjektDetail"
        Me.ShowInTaskbar = false
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Sledovaný subjekt - "
        Me.tspToolStrip.ResumeLayout(false)
        Me.tspToolStrip.PerformLayout
        CType(Me.dgvPredplatitele,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents btnZavrit As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtId As System.Windows.Forms.TextBox
    Friend WithEvents tspToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnDetailEksub As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtIc As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtRc As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtNazev As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtJmeno As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbOveritVIsir As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtStavIsir As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtStavOd As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbDetailVIsir As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgvPredplatitele As System.Windows.Forms.DataGridView
    Friend WithEvents lblPredplatitele As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTypExtSubjektu As System.Windows.Forms.TextBox
    Friend WithEvents grbCara As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtDatumNarozeni As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtOverenoDne As System.Windows.Forms.TextBox
    Friend WithEvents linkUrl As System.Windows.Forms.LinkLabel
End Class
