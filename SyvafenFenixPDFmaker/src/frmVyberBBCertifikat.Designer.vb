<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVyberBBCertifikat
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
        Me.btnStorno = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.dgvCertifikaty = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grbDoplnujiciUdaje = New System.Windows.Forms.GroupBox()
        Me.chkPodpisViditelny = New System.Windows.Forms.CheckBox()
        Me.txtPodpisAutor = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboPodpisDuvod = New System.Windows.Forms.ComboBox()
        Me.txtPodpisMisto = New System.Windows.Forms.TextBox()
        Me.lblMisto = New System.Windows.Forms.Label()
        Me.lblDuvod = New System.Windows.Forms.Label()
        Me.chkJenPlatne = New System.Windows.Forms.CheckBox()
        CType(Me.dgvCertifikaty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbDoplnujiciUdaje.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnStorno
        '
        Me.btnStorno.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStorno.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnStorno.Location = New System.Drawing.Point(628, 320)
        Me.btnStorno.Name = "btnStorno"
        Me.btnStorno.Size = New System.Drawing.Size(85, 28)
        Me.btnStorno.TabIndex = 5
        Me.btnStorno.Text = "Storno"
        Me.btnStorno.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(528, 320)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(85, 28)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'dgvCertifikaty
        '
        Me.dgvCertifikaty.AllowUserToAddRows = False
        Me.dgvCertifikaty.AllowUserToDeleteRows = False
        Me.dgvCertifikaty.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvCertifikaty.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvCertifikaty.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCertifikaty.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvCertifikaty.Location = New System.Drawing.Point(12, 20)
        Me.dgvCertifikaty.MultiSelect = False
        Me.dgvCertifikaty.Name = "dgvCertifikaty"
        Me.dgvCertifikaty.RowHeadersVisible = False
        Me.dgvCertifikaty.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCertifikaty.Size = New System.Drawing.Size(701, 162)
        Me.dgvCertifikaty.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(217, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Vyberte certifikát pro podepsání dokumentu:"
        '
        'grbDoplnujiciUdaje
        '
        Me.grbDoplnujiciUdaje.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grbDoplnujiciUdaje.Controls.Add(Me.chkPodpisViditelny)
        Me.grbDoplnujiciUdaje.Controls.Add(Me.txtPodpisAutor)
        Me.grbDoplnujiciUdaje.Controls.Add(Me.Label2)
        Me.grbDoplnujiciUdaje.Controls.Add(Me.cboPodpisDuvod)
        Me.grbDoplnujiciUdaje.Controls.Add(Me.txtPodpisMisto)
        Me.grbDoplnujiciUdaje.Controls.Add(Me.lblMisto)
        Me.grbDoplnujiciUdaje.Controls.Add(Me.lblDuvod)
        Me.grbDoplnujiciUdaje.Location = New System.Drawing.Point(13, 191)
        Me.grbDoplnujiciUdaje.Name = "grbDoplnujiciUdaje"
        Me.grbDoplnujiciUdaje.Size = New System.Drawing.Size(700, 122)
        Me.grbDoplnujiciUdaje.TabIndex = 21
        Me.grbDoplnujiciUdaje.TabStop = False
        Me.grbDoplnujiciUdaje.Text = "Doplňující údaje pro podpis"
        '
        'chkPodpisViditelny
        '
        Me.chkPodpisViditelny.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkPodpisViditelny.AutoSize = True
        Me.chkPodpisViditelny.Location = New System.Drawing.Point(113, 99)
        Me.chkPodpisViditelny.Name = "chkPodpisViditelny"
        Me.chkPodpisViditelny.Size = New System.Drawing.Size(205, 17)
        Me.chkPodpisViditelny.TabIndex = 27
        Me.chkPodpisViditelny.Text = "Umístit viditelný podpis do dokumentu"
        Me.chkPodpisViditelny.UseVisualStyleBackColor = True
        '
        'txtPodpisAutor
        '
        Me.txtPodpisAutor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPodpisAutor.Location = New System.Drawing.Point(113, 21)
        Me.txtPodpisAutor.Name = "txtPodpisAutor"
        Me.txtPodpisAutor.Size = New System.Drawing.Size(570, 20)
        Me.txtPodpisAutor.TabIndex = 26
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Autor:"
        '
        'cboPodpisDuvod
        '
        Me.cboPodpisDuvod.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboPodpisDuvod.FormattingEnabled = True
        Me.cboPodpisDuvod.Items.AddRange(New Object() {" ", "Schvaluji tento dokument", "Prohlédl jsem tento dokument", "Jsem autorem tohoto dokumentu", "Potvrzuji správnost a úplnost tohoto dokumentu", "Souhlasím s určenými podmínkami připojením mého podpisu k tomuto dokumentu", "Souhlasím s určením částí tohoto dokumentu"})
        Me.cboPodpisDuvod.Location = New System.Drawing.Point(113, 73)
        Me.cboPodpisDuvod.Name = "cboPodpisDuvod"
        Me.cboPodpisDuvod.Size = New System.Drawing.Size(570, 21)
        Me.cboPodpisDuvod.TabIndex = 24
        '
        'txtPodpisMisto
        '
        Me.txtPodpisMisto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPodpisMisto.Location = New System.Drawing.Point(113, 47)
        Me.txtPodpisMisto.Name = "txtPodpisMisto"
        Me.txtPodpisMisto.Size = New System.Drawing.Size(570, 20)
        Me.txtPodpisMisto.TabIndex = 23
        '
        'lblMisto
        '
        Me.lblMisto.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblMisto.AutoSize = True
        Me.lblMisto.Location = New System.Drawing.Point(14, 50)
        Me.lblMisto.Name = "lblMisto"
        Me.lblMisto.Size = New System.Drawing.Size(95, 13)
        Me.lblMisto.TabIndex = 21
        Me.lblMisto.Text = "Místo vzniku dok.:"
        '
        'lblDuvod
        '
        Me.lblDuvod.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDuvod.AutoSize = True
        Me.lblDuvod.Location = New System.Drawing.Point(14, 76)
        Me.lblDuvod.Name = "lblDuvod"
        Me.lblDuvod.Size = New System.Drawing.Size(96, 13)
        Me.lblDuvod.TabIndex = 22
        Me.lblDuvod.Text = "Důvod podepsání:"
        '
        'chkJenPlatne
        '
        Me.chkJenPlatne.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkJenPlatne.AutoSize = True
        Me.chkJenPlatne.Checked = True
        Me.chkJenPlatne.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkJenPlatne.Location = New System.Drawing.Point(552, 0)
        Me.chkJenPlatne.Name = "chkJenPlatne"
        Me.chkJenPlatne.Size = New System.Drawing.Size(161, 17)
        Me.chkJenPlatne.TabIndex = 22
        Me.chkJenPlatne.Text = "Nabízet jen platné certifikáty"
        Me.chkJenPlatne.UseVisualStyleBackColor = True
        '
        'frmVyberBBCertifikat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(725, 350)
        Me.Controls.Add(Me.chkJenPlatne)
        Me.Controls.Add(Me.grbDoplnujiciUdaje)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnStorno)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.dgvCertifikaty)
        Me.Name = "frmVyberBBCertifikat"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Výběr certifikátu"
        CType(Me.dgvCertifikaty, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbDoplnujiciUdaje.ResumeLayout(False)
        Me.grbDoplnujiciUdaje.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnStorno As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents dgvCertifikaty As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grbDoplnujiciUdaje As System.Windows.Forms.GroupBox
    Friend WithEvents chkPodpisViditelny As System.Windows.Forms.CheckBox
    Friend WithEvents txtPodpisAutor As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboPodpisDuvod As System.Windows.Forms.ComboBox
    Friend WithEvents txtPodpisMisto As System.Windows.Forms.TextBox
    Friend WithEvents lblMisto As System.Windows.Forms.Label
    Friend WithEvents lblDuvod As System.Windows.Forms.Label
    Friend WithEvents chkJenPlatne As System.Windows.Forms.CheckBox
End Class
