<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUlozeniCertSigner
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUlozeniCertSigner))
        Me.btnVybratCert = New System.Windows.Forms.Button()
        Me.lblKLic = New System.Windows.Forms.Label()
        Me.txtKlic = New System.Windows.Forms.TextBox()
        Me.lblPopis = New System.Windows.Forms.Label()
        Me.txtPopis = New System.Windows.Forms.TextBox()
        Me.chkVyzadovatHeslo = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtHeslo1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtHeslo2 = New System.Windows.Forms.TextBox()
        Me.grbCert = New System.Windows.Forms.GroupBox()
        Me.lblSubjectName = New System.Windows.Forms.Label()
        Me.btnUlozit = New System.Windows.Forms.Button()
        Me.btnStorno = New System.Windows.Forms.Button()
        Me.btnVymazat = New System.Windows.Forms.Button()
        Me.grbCert.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnVybratCert
        '
        Me.btnVybratCert.Location = New System.Drawing.Point(43, 19)
        Me.btnVybratCert.Name = "btnVybratCert"
        Me.btnVybratCert.Size = New System.Drawing.Size(171, 30)
        Me.btnVybratCert.TabIndex = 0
        Me.btnVybratCert.Text = "Vybrat z lokálního uložiště ..."
        Me.btnVybratCert.UseVisualStyleBackColor = True
        '
        'lblKLic
        '
        Me.lblKLic.AutoSize = True
        Me.lblKLic.Location = New System.Drawing.Point(6, 69)
        Me.lblKLic.Name = "lblKLic"
        Me.lblKLic.Size = New System.Drawing.Size(29, 13)
        Me.lblKLic.TabIndex = 1
        Me.lblKLic.Text = "Klíč:"
        '
        'txtKlic
        '
        Me.txtKlic.Location = New System.Drawing.Point(43, 66)
        Me.txtKlic.MaxLength = 15
        Me.txtKlic.Name = "txtKlic"
        Me.txtKlic.Size = New System.Drawing.Size(171, 20)
        Me.txtKlic.TabIndex = 2
        '
        'lblPopis
        '
        Me.lblPopis.AutoSize = True
        Me.lblPopis.Location = New System.Drawing.Point(6, 105)
        Me.lblPopis.Name = "lblPopis"
        Me.lblPopis.Size = New System.Drawing.Size(36, 13)
        Me.lblPopis.TabIndex = 3
        Me.lblPopis.Text = "Popis:"
        '
        'txtPopis
        '
        Me.txtPopis.Location = New System.Drawing.Point(43, 102)
        Me.txtPopis.MaxLength = 255
        Me.txtPopis.Multiline = True
        Me.txtPopis.Name = "txtPopis"
        Me.txtPopis.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPopis.Size = New System.Drawing.Size(430, 54)
        Me.txtPopis.TabIndex = 4
        '
        'chkVyzadovatHeslo
        '
        Me.chkVyzadovatHeslo.AutoSize = True
        Me.chkVyzadovatHeslo.Location = New System.Drawing.Point(43, 171)
        Me.chkVyzadovatHeslo.Name = "chkVyzadovatHeslo"
        Me.chkVyzadovatHeslo.Size = New System.Drawing.Size(171, 17)
        Me.chkVyzadovatHeslo.TabIndex = 5
        Me.chkVyzadovatHeslo.Text = "před použitím vyžadovat heslo"
        Me.chkVyzadovatHeslo.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Enabled = False
        Me.Label1.Location = New System.Drawing.Point(6, 197)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Heslo:"
        '
        'txtHeslo1
        '
        Me.txtHeslo1.Enabled = False
        Me.txtHeslo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtHeslo1.Location = New System.Drawing.Point(43, 194)
        Me.txtHeslo1.MaxLength = 15
        Me.txtHeslo1.Name = "txtHeslo1"
        Me.txtHeslo1.Size = New System.Drawing.Size(171, 20)
        Me.txtHeslo1.TabIndex = 7
        Me.txtHeslo1.UseSystemPasswordChar = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Enabled = False
        Me.Label2.Location = New System.Drawing.Point(220, 197)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Potvrzení hesla:"
        '
        'txtHeslo2
        '
        Me.txtHeslo2.Enabled = False
        Me.txtHeslo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtHeslo2.Location = New System.Drawing.Point(303, 194)
        Me.txtHeslo2.MaxLength = 15
        Me.txtHeslo2.Name = "txtHeslo2"
        Me.txtHeslo2.Size = New System.Drawing.Size(170, 20)
        Me.txtHeslo2.TabIndex = 9
        Me.txtHeslo2.UseSystemPasswordChar = True
        '
        'grbCert
        '
        Me.grbCert.Controls.Add(Me.lblSubjectName)
        Me.grbCert.Controls.Add(Me.btnVybratCert)
        Me.grbCert.Controls.Add(Me.chkVyzadovatHeslo)
        Me.grbCert.Controls.Add(Me.lblKLic)
        Me.grbCert.Controls.Add(Me.txtPopis)
        Me.grbCert.Controls.Add(Me.txtKlic)
        Me.grbCert.Controls.Add(Me.lblPopis)
        Me.grbCert.Controls.Add(Me.Label1)
        Me.grbCert.Controls.Add(Me.txtHeslo2)
        Me.grbCert.Controls.Add(Me.txtHeslo1)
        Me.grbCert.Controls.Add(Me.Label2)
        Me.grbCert.Location = New System.Drawing.Point(6, 3)
        Me.grbCert.Name = "grbCert"
        Me.grbCert.Size = New System.Drawing.Size(488, 234)
        Me.grbCert.TabIndex = 4
        Me.grbCert.TabStop = False
        '
        'lblSubjectName
        '
        Me.lblSubjectName.Location = New System.Drawing.Point(232, 16)
        Me.lblSubjectName.Name = "lblSubjectName"
        Me.lblSubjectName.Size = New System.Drawing.Size(241, 41)
        Me.lblSubjectName.TabIndex = 4
        Me.lblSubjectName.Text = "----"
        Me.lblSubjectName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnUlozit
        '
        Me.btnUlozit.Location = New System.Drawing.Point(271, 243)
        Me.btnUlozit.Name = "btnUlozit"
        Me.btnUlozit.Size = New System.Drawing.Size(101, 28)
        Me.btnUlozit.TabIndex = 10
        Me.btnUlozit.Text = "Uložit"
        Me.btnUlozit.UseVisualStyleBackColor = True
        '
        'btnStorno
        '
        Me.btnStorno.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnStorno.Location = New System.Drawing.Point(378, 243)
        Me.btnStorno.Name = "btnStorno"
        Me.btnStorno.Size = New System.Drawing.Size(101, 28)
        Me.btnStorno.TabIndex = 11
        Me.btnStorno.Text = "Storno"
        Me.btnStorno.UseVisualStyleBackColor = True
        '
        'btnVymazat
        '
        Me.btnVymazat.Location = New System.Drawing.Point(164, 243)
        Me.btnVymazat.Name = "btnVymazat"
        Me.btnVymazat.Size = New System.Drawing.Size(101, 28)
        Me.btnVymazat.TabIndex = 12
        Me.btnVymazat.Text = "Vymazat"
        Me.btnVymazat.UseVisualStyleBackColor = True
        Me.btnVymazat.Visible = False
        '
        'frmUlozeniCertSigner
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnStorno
        Me.ClientSize = New System.Drawing.Size(499, 278)
        Me.Controls.Add(Me.btnStorno)
        Me.Controls.Add(Me.btnVymazat)
        Me.Controls.Add(Me.btnUlozit)
        Me.Controls.Add(Me.grbCert)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUlozeniCertSigner"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Uložení certifikátu do databáze"
        Me.grbCert.ResumeLayout(False)
        Me.grbCert.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnVybratCert As Button
    Friend WithEvents lblKLic As Label
    Friend WithEvents txtKlic As TextBox
    Friend WithEvents lblPopis As Label
    Friend WithEvents txtPopis As TextBox
    Friend WithEvents chkVyzadovatHeslo As CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtHeslo1 As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtHeslo2 As TextBox
    Friend WithEvents grbCert As GroupBox
    Friend WithEvents btnUlozit As Button
    Friend WithEvents btnStorno As Button
    Friend WithEvents btnVymazat As Button
    Friend WithEvents lblSubjectName As Label
End Class
