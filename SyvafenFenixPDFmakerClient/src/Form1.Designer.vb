<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
    Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
    Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
    Me.chkPodepisovat = New System.Windows.Forms.CheckBox()
    Me.chkOtevrit = New System.Windows.Forms.CheckBox()
    Me.grbCara2 = New System.Windows.Forms.GroupBox()
    Me.btnTest = New System.Windows.Forms.Button()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.pnlPanel = New System.Windows.Forms.Panel()
    Me.picLogo = New System.Windows.Forms.PictureBox()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.grbCara = New System.Windows.Forms.GroupBox()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.btnPodepsat = New System.Windows.Forms.Button()
    Me.btnNastaveni = New System.Windows.Forms.Button()
    Me.btnTiskDoPDF = New System.Windows.Forms.Button()
    Me.btnConvert2PDF = New System.Windows.Forms.Button()
    Me.pnlPanel.SuspendLayout()
    CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'PrintDialog1
    '
    Me.PrintDialog1.UseEXDialog = True
    '
    'chkPodepisovat
    '
    Me.chkPodepisovat.AutoSize = True
    Me.chkPodepisovat.Location = New System.Drawing.Point(473, 282)
    Me.chkPodepisovat.Name = "chkPodepisovat"
    Me.chkPodepisovat.Size = New System.Drawing.Size(85, 17)
    Me.chkPodepisovat.TabIndex = 2
    Me.chkPodepisovat.Text = "Podepisovat"
    Me.chkPodepisovat.UseVisualStyleBackColor = True
    Me.chkPodepisovat.Visible = False
    '
    'chkOtevrit
    '
    Me.chkOtevrit.AutoSize = True
    Me.chkOtevrit.Location = New System.Drawing.Point(483, 311)
    Me.chkOtevrit.Name = "chkOtevrit"
    Me.chkOtevrit.Size = New System.Drawing.Size(60, 17)
    Me.chkOtevrit.TabIndex = 3
    Me.chkOtevrit.Text = "Otevřít"
    Me.chkOtevrit.UseVisualStyleBackColor = True
    Me.chkOtevrit.Visible = False
    '
    'grbCara2
    '
    Me.grbCara2.Location = New System.Drawing.Point(12, 156)
    Me.grbCara2.Name = "grbCara2"
    Me.grbCara2.Size = New System.Drawing.Size(480, 3)
    Me.grbCara2.TabIndex = 4
    Me.grbCara2.TabStop = False
    Me.grbCara2.Visible = False
    '
    'btnTest
    '
    Me.btnTest.Location = New System.Drawing.Point(350, 136)
    Me.btnTest.Name = "btnTest"
    Me.btnTest.Size = New System.Drawing.Size(75, 23)
    Me.btnTest.TabIndex = 6
    Me.btnTest.Text = "Test"
    Me.btnTest.UseVisualStyleBackColor = True
    Me.btnTest.Visible = False
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(480, 223)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(231, 13)
    Me.Label1.TabIndex = 7
    Me.Label1.Text = "(podpis PDF dokumentu pomocí PDFBlackbox)"
    Me.Label1.Visible = False
    '
    'pnlPanel
    '
    Me.pnlPanel.BackColor = System.Drawing.SystemColors.ButtonFace
    Me.pnlPanel.Controls.Add(Me.picLogo)
    Me.pnlPanel.Controls.Add(Me.Label4)
    Me.pnlPanel.Controls.Add(Me.grbCara)
    Me.pnlPanel.Controls.Add(Me.Label3)
    Me.pnlPanel.Controls.Add(Me.Label2)
    Me.pnlPanel.Location = New System.Drawing.Point(13, 13)
    Me.pnlPanel.Name = "pnlPanel"
    Me.pnlPanel.Size = New System.Drawing.Size(478, 128)
    Me.pnlPanel.TabIndex = 1
    '
    'picLogo
    '
    Me.picLogo.Image = My.Resources.Resources.logo_helios_250x66
    Me.picLogo.Location = New System.Drawing.Point(13, 6)
    Me.picLogo.Name = "picLogo"
    Me.picLogo.Size = New System.Drawing.Size(178, 50)
    Me.picLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
    Me.picLogo.TabIndex = 3
    Me.picLogo.TabStop = False
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Font = New System.Drawing.Font("Arial", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
    Me.Label4.Location = New System.Drawing.Point(8, 13)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(150, 25)
    Me.Label4.TabIndex = 2
    Me.Label4.Text = "HELIOS Fenix"
    '
    'grbCara
    '
    Me.grbCara.Location = New System.Drawing.Point(12, 102)
    Me.grbCara.Name = "grbCara"
    Me.grbCara.Size = New System.Drawing.Size(448, 3)
    Me.grbCara.TabIndex = 1
    Me.grbCara.TabStop = False
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(9, 108)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(227, 13)
    Me.Label3.TabIndex = 0
    Me.Label3.Text = "Copyright (c) 2011-2017 Example Company"
    '
    'Label2
    '
    Me.Label2.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
    Me.Label2.Location = New System.Drawing.Point(9, 63)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(462, 36)
    Me.Label2.TabIndex = 1
    Me.Label2.Text = "PDF Maker - nástroj pro konverzi dokumentů do formátu PDF a pro podepisování PDF " & _
        "dokumentů"
    '
    'btnPodepsat
    '
    Me.btnPodepsat.BackColor = System.Drawing.SystemColors.ButtonFace
    Me.btnPodepsat.FlatAppearance.BorderSize = 2
    Me.btnPodepsat.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    Me.btnPodepsat.Image = My.Resources.Resources.Encrypt
    Me.btnPodepsat.Location = New System.Drawing.Point(13, 230)
    Me.btnPodepsat.Name = "btnPodepsat"
    Me.btnPodepsat.Size = New System.Drawing.Size(479, 46)
    Me.btnPodepsat.TabIndex = 2
    Me.btnPodepsat.Text = "               Vybrat a podepsat existující PDF dokument ..."
    Me.btnPodepsat.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.btnPodepsat.UseVisualStyleBackColor = False
    '
    'btnNastaveni
    '
    Me.btnNastaveni.BackColor = System.Drawing.SystemColors.ButtonFace
    Me.btnNastaveni.FlatAppearance.BorderSize = 2
    Me.btnNastaveni.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    Me.btnNastaveni.Image = My.Resources.Resources.EntityDataModel_NewEntityModelService
    Me.btnNastaveni.Location = New System.Drawing.Point(11, 289)
    Me.btnNastaveni.Name = "btnNastaveni"
    Me.btnNastaveni.Size = New System.Drawing.Size(480, 46)
    Me.btnNastaveni.TabIndex = 3
    Me.btnNastaveni.Text = "                       &Nastavení parametrů konverze ...      "
    Me.btnNastaveni.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.btnNastaveni.UseVisualStyleBackColor = False
    '
    'btnTiskDoPDF
    '
    Me.btnTiskDoPDF.Image = My.Resources.Resources.Vybrano
    Me.btnTiskDoPDF.Location = New System.Drawing.Point(483, 165)
    Me.btnTiskDoPDF.Name = "btnTiskDoPDF"
    Me.btnTiskDoPDF.Size = New System.Drawing.Size(212, 36)
    Me.btnTiskDoPDF.TabIndex = 0
    Me.btnTiskDoPDF.Text = "&Tisknout do PDF ..."
    Me.btnTiskDoPDF.UseVisualStyleBackColor = True
    Me.btnTiskDoPDF.Visible = False
    '
    'btnConvert2PDF
    '
    Me.btnConvert2PDF.BackColor = System.Drawing.SystemColors.ButtonFace
    Me.btnConvert2PDF.FlatAppearance.BorderSize = 2
    Me.btnConvert2PDF.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    Me.btnConvert2PDF.Image = My.Resources.Resources.Import
    Me.btnConvert2PDF.Location = New System.Drawing.Point(13, 171)
    Me.btnConvert2PDF.Name = "btnConvert2PDF"
    Me.btnConvert2PDF.Size = New System.Drawing.Size(479, 46)
    Me.btnConvert2PDF.TabIndex = 1
    Me.btnConvert2PDF.Text = "                    Vybrat soubor a zkonvertovat do PD&F ...    "
    Me.btnConvert2PDF.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.btnConvert2PDF.UseVisualStyleBackColor = False
    '
    'Form1
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.SystemColors.Window
    Me.ClientSize = New System.Drawing.Size(503, 348)
    Me.Controls.Add(Me.btnTest)
    Me.Controls.Add(Me.pnlPanel)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.btnPodepsat)
    Me.Controls.Add(Me.grbCara2)
    Me.Controls.Add(Me.chkOtevrit)
    Me.Controls.Add(Me.chkPodepisovat)
    Me.Controls.Add(Me.btnNastaveni)
    Me.Controls.Add(Me.btnTiskDoPDF)
    Me.Controls.Add(Me.btnConvert2PDF)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.KeyPreview = True
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "Form1"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Konverze do PDF a podepisování dokumentů"
    Me.pnlPanel.ResumeLayout(False)
    Me.pnlPanel.PerformLayout()
    CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents btnConvert2PDF As System.Windows.Forms.Button
  Friend WithEvents btnNastaveni As System.Windows.Forms.Button
  Friend WithEvents btnTiskDoPDF As System.Windows.Forms.Button
  Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
  Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
  Friend WithEvents chkPodepisovat As System.Windows.Forms.CheckBox
  Friend WithEvents chkOtevrit As System.Windows.Forms.CheckBox
  Friend WithEvents grbCara2 As System.Windows.Forms.GroupBox
  Friend WithEvents btnPodepsat As System.Windows.Forms.Button
  Friend WithEvents btnTest As System.Windows.Forms.Button
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents pnlPanel As System.Windows.Forms.Panel
  Friend WithEvents grbCara As System.Windows.Forms.GroupBox
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents picLogo As System.Windows.Forms.PictureBox

End Class
