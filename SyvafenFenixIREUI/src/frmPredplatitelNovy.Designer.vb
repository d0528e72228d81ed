<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPredplatitelNovy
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPredplatitelNovy))
        Me.cboTypReportu = New System.Windows.Forms.ComboBox()
        Me.txtPoznamka = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtNazev = New System.Windows.Forms.TextBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtIco = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnUlozit = New System.Windows.Forms.Button()
        Me.btnStorno = New System.Windows.Forms.Button()
        Me.grbCara = New System.Windows.Forms.GroupBox()
        Me.cboUzivatelFenix = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cboTypReportu
        '
        Me.cboTypReportu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTypReportu.FormattingEnabled = True
        Me.cboTypReportu.Location = New System.Drawing.Point(308, 37)
        Me.cboTypReportu.Name = "cboTypReportu"
        Me.cboTypReportu.Size = New System.Drawing.Size(117, 21)
        Me.cboTypReportu.TabIndex = 17
        '
        'txtPoznamka
        '
        Me.txtPoznamka.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPoznamka.Location = New System.Drawing.Point(75, 64)
        Me.txtPoznamka.MaxLength = 255
        Me.txtPoznamka.Name = "txtPoznamka"
        Me.txtPoznamka.Size = New System.Drawing.Size(555, 20)
        Me.txtPoznamka.TabIndex = 19
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 67)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "Poznámka:"
        '
        'txtNazev
        '
        Me.txtNazev.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNazev.Location = New System.Drawing.Point(232, 12)
        Me.txtNazev.MaxLength = 255
        Me.txtNazev.Name = "txtNazev"
        Me.txtNazev.Size = New System.Drawing.Size(398, 20)
        Me.txtNazev.TabIndex = 13
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(75, 38)
        Me.txtEmail.MaxLength = 100
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(158, 20)
        Me.txtEmail.TabIndex = 15
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(187, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Název:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(238, 41)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 13)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Typ reportu:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(30, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "E-mail:"
        '
        'txtIco
        '
        Me.txtIco.Location = New System.Drawing.Point(75, 12)
        Me.txtIco.MaxLength = 10
        Me.txtIco.Name = "txtIco"
        Me.txtIco.Size = New System.Drawing.Size(100, 20)
        Me.txtIco.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(30, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "IČO:"
        '
        'btnUlozit
        '
        Me.btnUlozit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUlozit.Location = New System.Drawing.Point(458, 104)
        Me.btnUlozit.Name = "btnUlozit"
        Me.btnUlozit.Size = New System.Drawing.Size(80, 26)
        Me.btnUlozit.TabIndex = 20
        Me.btnUlozit.Text = "Uložit"
        Me.btnUlozit.UseVisualStyleBackColor = True
        '
        'btnStorno
        '
        Me.btnStorno.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStorno.Location = New System.Drawing.Point(550, 104)
        Me.btnStorno.Name = "btnStorno"
        Me.btnStorno.Size = New System.Drawing.Size(80, 26)
        Me.btnStorno.TabIndex = 21
        Me.btnStorno.Text = "Storno"
        Me.btnStorno.UseVisualStyleBackColor = True
        '
        'grbCara
        '
        Me.grbCara.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grbCara.Location = New System.Drawing.Point(12, 90)
        Me.grbCara.Name = "grbCara"
        Me.grbCara.Size = New System.Drawing.Size(618, 4)
        Me.grbCara.TabIndex = 22
        Me.grbCara.TabStop = False
        '
        'cboUzivatelFenix
        '
        Me.cboUzivatelFenix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboUzivatelFenix.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUzivatelFenix.FormattingEnabled = True
        Me.cboUzivatelFenix.Location = New System.Drawing.Point(504, 37)
        Me.cboUzivatelFenix.Name = "cboUzivatelFenix"
        Me.cboUzivatelFenix.Size = New System.Drawing.Size(126, 21)
        Me.cboUzivatelFenix.TabIndex = 24
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(428, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(76, 13)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Uživatel Fenix:"
        '
        'frmPredplatitelNovy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(642, 137)
        Me.Controls.Add(Me.cboUzivatelFenix)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.grbCara)
        Me.Controls.Add(Me.btnStorno)
        Me.Controls.Add(Me.btnUlozit)
        Me.Controls.Add(Me.cboTypReportu)
        Me.Controls.Add(Me.txtPoznamka)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtNazev)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtIco)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmPredplatitelNovy"
        Me.ShowInTaskbar = False
        Me.Text = "Založení nového předplatitele"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboTypReportu As System.Windows.Forms.ComboBox
    Friend WithEvents txtPoznamka As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtNazev As System.Windows.Forms.TextBox
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtIco As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnUlozit As System.Windows.Forms.Button
    Friend WithEvents btnStorno As System.Windows.Forms.Button
    Friend WithEvents grbCara As System.Windows.Forms.GroupBox
    Public WithEvents cboUzivatelFenix As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
End Class
