<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStatistika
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
        Me.btnZavrit = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDatPoslAkt = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPocetUdalosti = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtPocetOsob = New System.Windows.Forms.TextBox()
        Me.txtPocetUnikIc = New System.Windows.Forms.TextBox()
        Me.grbCara = New System.Windows.Forms.GroupBox()
        Me.btnAktualizovat = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnZavrit
        '
        Me.btnZavrit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnZavrit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnZavrit.Location = New System.Drawing.Point(194, 162)
        Me.btnZavrit.Name = "btnZavrit"
        Me.btnZavrit.Size = New System.Drawing.Size(88, 28)
        Me.btnZavrit.TabIndex = 0
        Me.btnZavrit.Text = "&Zavřít"
        Me.btnZavrit.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(141, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Poslední aktualizace z ISIR:"
        '
        'txtDatPoslAkt
        '
        Me.txtDatPoslAkt.Location = New System.Drawing.Point(156, 24)
        Me.txtDatPoslAkt.Name = "txtDatPoslAkt"
        Me.txtDatPoslAkt.ReadOnly = True
        Me.txtDatPoslAkt.Size = New System.Drawing.Size(123, 20)
        Me.txtDatPoslAkt.TabIndex = 2
        Me.txtDatPoslAkt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(143, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Počet evidovaných událostí:"
        '
        'txtPocetUdalosti
        '
        Me.txtPocetUdalosti.Location = New System.Drawing.Point(156, 54)
        Me.txtPocetUdalosti.Name = "txtPocetUdalosti"
        Me.txtPocetUdalosti.ReadOnly = True
        Me.txtPocetUdalosti.Size = New System.Drawing.Size(123, 20)
        Me.txtPocetUdalosti.TabIndex = 2
        Me.txtPocetUdalosti.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(128, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Počet evidovaných osob:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 118)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(105, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Počet unikátních IČ:"
        '
        'txtPocetOsob
        '
        Me.txtPocetOsob.Location = New System.Drawing.Point(156, 85)
        Me.txtPocetOsob.Name = "txtPocetOsob"
        Me.txtPocetOsob.ReadOnly = True
        Me.txtPocetOsob.Size = New System.Drawing.Size(123, 20)
        Me.txtPocetOsob.TabIndex = 2
        Me.txtPocetOsob.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPocetUnikIc
        '
        Me.txtPocetUnikIc.Location = New System.Drawing.Point(156, 115)
        Me.txtPocetUnikIc.Name = "txtPocetUnikIc"
        Me.txtPocetUnikIc.ReadOnly = True
        Me.txtPocetUnikIc.Size = New System.Drawing.Size(123, 20)
        Me.txtPocetUnikIc.TabIndex = 2
        Me.txtPocetUnikIc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'grbCara
        '
        Me.grbCara.Location = New System.Drawing.Point(15, 150)
        Me.grbCara.Name = "grbCara"
        Me.grbCara.Size = New System.Drawing.Size(267, 3)
        Me.grbCara.TabIndex = 3
        Me.grbCara.TabStop = False
        '
        'btnAktualizovat
        '
        Me.btnAktualizovat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAktualizovat.Location = New System.Drawing.Point(100, 162)
        Me.btnAktualizovat.Name = "btnAktualizovat"
        Me.btnAktualizovat.Size = New System.Drawing.Size(88, 28)
        Me.btnAktualizovat.TabIndex = 4
        Me.btnAktualizovat.Text = "&Aktualizovat"
        Me.btnAktualizovat.UseVisualStyleBackColor = True
        '
        'frmStatistika
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnZavrit
        Me.ClientSize = New System.Drawing.Size(294, 194)
        Me.Controls.Add(Me.btnAktualizovat)
        Me.Controls.Add(Me.grbCara)
        Me.Controls.Add(Me.txtPocetUnikIc)
        Me.Controls.Add(Me.txtPocetOsob)
        Me.Controls.Add(Me.txtPocetUdalosti)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtDatPoslAkt)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnZavrit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStatistika"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Statistika IRE"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnZavrit As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDatPoslAkt As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPocetUdalosti As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPocetOsob As System.Windows.Forms.TextBox
    Friend WithEvents txtPocetUnikIc As System.Windows.Forms.TextBox
    Friend WithEvents grbCara As System.Windows.Forms.GroupBox
    Friend WithEvents btnAktualizovat As System.Windows.Forms.Button
End Class
