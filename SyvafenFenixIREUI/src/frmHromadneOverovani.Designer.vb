<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHromadneOverovani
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHromadneOverovani))
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblPocet = New System.Windows.Forms.Label
        Me.btnOverit = New System.Windows.Forms.Button
        Me.pgbProgress = New System.Windows.Forms.ProgressBar
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblZpracovavaSe = New System.Windows.Forms.Label
        Me.picLogo = New System.Windows.Forms.PictureBox
        Me.grbCara = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblNalezenoZaznamu = New System.Windows.Forms.Label
        Me.btnStorno = New System.Windows.Forms.Button
        Me.lblVynechano = New System.Windows.Forms.Label
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label1.Location = New System.Drawing.Point(99, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(181, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Záznamů ke zpracování:"
        '
        'lblPocet
        '
        Me.lblPocet.AutoSize = True
        Me.lblPocet.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblPocet.ForeColor = System.Drawing.Color.Navy
        Me.lblPocet.Location = New System.Drawing.Point(286, 27)
        Me.lblPocet.Name = "lblPocet"
        Me.lblPocet.Size = New System.Drawing.Size(27, 20)
        Me.lblPocet.TabIndex = 1
        Me.lblPocet.Text = "---"
        '
        'btnOverit
        '
        Me.btnOverit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOverit.Location = New System.Drawing.Point(552, 101)
        Me.btnOverit.Name = "btnOverit"
        Me.btnOverit.Size = New System.Drawing.Size(120, 28)
        Me.btnOverit.TabIndex = 2
        Me.btnOverit.Text = "&Spustit ověřování"
        Me.btnOverit.UseVisualStyleBackColor = True
        '
        'pgbProgress
        '
        Me.pgbProgress.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pgbProgress.Location = New System.Drawing.Point(0, 135)
        Me.pgbProgress.Maximum = 1000
        Me.pgbProgress.Name = "pgbProgress"
        Me.pgbProgress.Size = New System.Drawing.Size(810, 23)
        Me.pgbProgress.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label3.Location = New System.Drawing.Point(99, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(116, 20)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Zpracovává se:"
        '
        'lblZpracovavaSe
        '
        Me.lblZpracovavaSe.AutoSize = True
        Me.lblZpracovavaSe.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblZpracovavaSe.ForeColor = System.Drawing.Color.Navy
        Me.lblZpracovavaSe.Location = New System.Drawing.Point(286, 56)
        Me.lblZpracovavaSe.Name = "lblZpracovavaSe"
        Me.lblZpracovavaSe.Size = New System.Drawing.Size(27, 20)
        Me.lblZpracovavaSe.TabIndex = 5
        Me.lblZpracovavaSe.Text = "---"
        '
        'picLogo
        '
        Me.picLogo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picLogo.Image = CType(resources.GetObject("picLogo.Image"), System.Drawing.Image)
        Me.picLogo.Location = New System.Drawing.Point(24, 26)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(53, 50)
        Me.picLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picLogo.TabIndex = 6
        Me.picLogo.TabStop = False
        '
        'grbCara
        '
        Me.grbCara.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grbCara.Location = New System.Drawing.Point(12, 93)
        Me.grbCara.Name = "grbCara"
        Me.grbCara.Size = New System.Drawing.Size(786, 3)
        Me.grbCara.TabIndex = 7
        Me.grbCara.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label2.Location = New System.Drawing.Point(498, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(197, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Nalezeno záznamů v ISIR:"
        '
        'lblNalezenoZaznamu
        '
        Me.lblNalezenoZaznamu.AutoSize = True
        Me.lblNalezenoZaznamu.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblNalezenoZaznamu.ForeColor = System.Drawing.Color.Navy
        Me.lblNalezenoZaznamu.Location = New System.Drawing.Point(701, 27)
        Me.lblNalezenoZaznamu.Name = "lblNalezenoZaznamu"
        Me.lblNalezenoZaznamu.Size = New System.Drawing.Size(27, 20)
        Me.lblNalezenoZaznamu.TabIndex = 1
        Me.lblNalezenoZaznamu.Text = "---"
        '
        'btnStorno
        '
        Me.btnStorno.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStorno.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnStorno.Location = New System.Drawing.Point(678, 101)
        Me.btnStorno.Name = "btnStorno"
        Me.btnStorno.Size = New System.Drawing.Size(120, 28)
        Me.btnStorno.TabIndex = 8
        Me.btnStorno.Text = "Zavřít"
        Me.btnStorno.UseVisualStyleBackColor = True
        '
        'lblVynechano
        '
        Me.lblVynechano.AutoSize = True
        Me.lblVynechano.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblVynechano.ForeColor = System.Drawing.Color.Navy
        Me.lblVynechano.Location = New System.Drawing.Point(460, 61)
        Me.lblVynechano.Name = "lblVynechano"
        Me.lblVynechano.Size = New System.Drawing.Size(16, 13)
        Me.lblVynechano.TabIndex = 9
        Me.lblVynechano.Text = "---"
        Me.lblVynechano.Visible = False
        '
        'frmHromadneOverovani
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnStorno
        Me.ClientSize = New System.Drawing.Size(810, 158)
        Me.Controls.Add(Me.lblVynechano)
        Me.Controls.Add(Me.btnStorno)
        Me.Controls.Add(Me.grbCara)
        Me.Controls.Add(Me.picLogo)
        Me.Controls.Add(Me.lblZpracovavaSe)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.pgbProgress)
        Me.Controls.Add(Me.btnOverit)
        Me.Controls.Add(Me.lblNalezenoZaznamu)
        Me.Controls.Add(Me.lblPocet)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmHromadneOverovani"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Hromadné ověřování v ISIR"
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblPocet As System.Windows.Forms.Label
    Friend WithEvents btnOverit As System.Windows.Forms.Button
    Friend WithEvents pgbProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblZpracovavaSe As System.Windows.Forms.Label
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents grbCara As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblNalezenoZaznamu As System.Windows.Forms.Label
    Friend WithEvents btnStorno As System.Windows.Forms.Button
    Friend WithEvents lblVynechano As System.Windows.Forms.Label
End Class
