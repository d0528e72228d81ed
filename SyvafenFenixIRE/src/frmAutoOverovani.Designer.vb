<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutoOverovani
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAutoOverovani))
        Me.txtDbHeslo = New System.Windows.Forms.TextBox
        Me.txtDbLogin = New System.Windows.Forms.TextBox
        Me.txtDatabase = New System.Windows.Forms.TextBox
        Me.cboProvider = New System.Windows.Forms.ComboBox
        Me.txtServer = New System.Windows.Forms.TextBox
        Me.lblProvider = New System.Windows.Forms.Label
        Me.lblDbHeslo = New System.Windows.Forms.Label
        Me.lblDbLogin = New System.Windows.Forms.Label
        Me.lblDatabase = New System.Windows.Forms.Label
        Me.lblServer = New System.Windows.Forms.Label
        Me.grbConnString = New System.Windows.Forms.GroupBox
        Me.btnUlozitConn = New System.Windows.Forms.Button
        Me.btnTestConn = New System.Windows.Forms.Button
        Me.grbSchedule = New System.Windows.Forms.GroupBox
        Me.dgvAutoOverovani = New System.Windows.Forms.DataGridView
        Me.btnUlozTask = New System.Windows.Forms.Button
        Me.btnZavrit = New System.Windows.Forms.Button
        Me.cmuContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmuiUlozitRegistr = New System.Windows.Forms.ToolStripMenuItem
        Me.cmuiUlozitIni = New System.Windows.Forms.ToolStripMenuItem
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblZdrojNacteneKonfigurace = New System.Windows.Forms.Label
        Me.grbConnString.SuspendLayout()
        Me.grbSchedule.SuspendLayout()
        CType(Me.dgvAutoOverovani, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmuContextMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtDbHeslo
        '
        Me.txtDbHeslo.Location = New System.Drawing.Point(328, 79)
        Me.txtDbHeslo.MaxLength = 50
        Me.txtDbHeslo.Name = "txtDbHeslo"
        Me.txtDbHeslo.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtDbHeslo.Size = New System.Drawing.Size(130, 20)
        Me.txtDbHeslo.TabIndex = 9
        '
        'txtDbLogin
        '
        Me.txtDbLogin.Location = New System.Drawing.Point(181, 79)
        Me.txtDbLogin.MaxLength = 50
        Me.txtDbLogin.Name = "txtDbLogin"
        Me.txtDbLogin.Size = New System.Drawing.Size(130, 20)
        Me.txtDbLogin.TabIndex = 7
        '
        'txtDatabase
        '
        Me.txtDatabase.Enabled = False
        Me.txtDatabase.Location = New System.Drawing.Point(328, 35)
        Me.txtDatabase.MaxLength = 50
        Me.txtDatabase.Name = "txtDatabase"
        Me.txtDatabase.Size = New System.Drawing.Size(130, 20)
        Me.txtDatabase.TabIndex = 5
        '
        'cboProvider
        '
        Me.cboProvider.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProvider.Enabled = False
        Me.cboProvider.FormattingEnabled = True
        Me.cboProvider.Location = New System.Drawing.Point(6, 35)
        Me.cboProvider.Name = "cboProvider"
        Me.cboProvider.Size = New System.Drawing.Size(162, 21)
        Me.cboProvider.TabIndex = 1
        '
        'txtServer
        '
        Me.txtServer.Enabled = False
        Me.txtServer.Location = New System.Drawing.Point(184, 35)
        Me.txtServer.MaxLength = 50
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Size = New System.Drawing.Size(130, 20)
        Me.txtServer.TabIndex = 3
        '
        'lblProvider
        '
        Me.lblProvider.AutoSize = True
        Me.lblProvider.Location = New System.Drawing.Point(5, 19)
        Me.lblProvider.Name = "lblProvider"
        Me.lblProvider.Size = New System.Drawing.Size(160, 13)
        Me.lblProvider.TabIndex = 0
        Me.lblProvider.Text = "Provider - poskytovatel připojení"
        '
        'lblDbHeslo
        '
        Me.lblDbHeslo.AutoSize = True
        Me.lblDbHeslo.Location = New System.Drawing.Point(329, 63)
        Me.lblDbHeslo.Name = "lblDbHeslo"
        Me.lblDbHeslo.Size = New System.Drawing.Size(93, 13)
        Me.lblDbHeslo.TabIndex = 8
        Me.lblDbHeslo.Text = "Databázové hesl&o"
        '
        'lblDbLogin
        '
        Me.lblDbLogin.AutoSize = True
        Me.lblDbLogin.Location = New System.Drawing.Point(178, 63)
        Me.lblDbLogin.Name = "lblDbLogin"
        Me.lblDbLogin.Size = New System.Drawing.Size(89, 13)
        Me.lblDbLogin.TabIndex = 6
        Me.lblDbLogin.Text = "Databázový &login"
        '
        'lblDatabase
        '
        Me.lblDatabase.AutoSize = True
        Me.lblDatabase.Location = New System.Drawing.Point(327, 19)
        Me.lblDatabase.Name = "lblDatabase"
        Me.lblDatabase.Size = New System.Drawing.Size(53, 13)
        Me.lblDatabase.TabIndex = 4
        Me.lblDatabase.Text = "&Databáze"
        '
        'lblServer
        '
        Me.lblServer.AutoSize = True
        Me.lblServer.Location = New System.Drawing.Point(182, 19)
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(38, 13)
        Me.lblServer.TabIndex = 2
        Me.lblServer.Text = "&Server"
        '
        'grbConnString
        '
        Me.grbConnString.Controls.Add(Me.lblZdrojNacteneKonfigurace)
        Me.grbConnString.Controls.Add(Me.Label1)
        Me.grbConnString.Controls.Add(Me.btnUlozitConn)
        Me.grbConnString.Controls.Add(Me.btnTestConn)
        Me.grbConnString.Controls.Add(Me.cboProvider)
        Me.grbConnString.Controls.Add(Me.txtDbHeslo)
        Me.grbConnString.Controls.Add(Me.txtDbLogin)
        Me.grbConnString.Controls.Add(Me.txtDatabase)
        Me.grbConnString.Controls.Add(Me.txtServer)
        Me.grbConnString.Controls.Add(Me.lblProvider)
        Me.grbConnString.Controls.Add(Me.lblServer)
        Me.grbConnString.Controls.Add(Me.lblDbHeslo)
        Me.grbConnString.Controls.Add(Me.lblDatabase)
        Me.grbConnString.Controls.Add(Me.lblDbLogin)
        Me.grbConnString.Location = New System.Drawing.Point(13, 12)
        Me.grbConnString.Name = "grbConnString"
        Me.grbConnString.Size = New System.Drawing.Size(469, 147)
        Me.grbConnString.TabIndex = 0
        Me.grbConnString.TabStop = False
        Me.grbConnString.Text = "Databázové připojení pro automatické ověřování:"
        '
        'btnUlozitConn
        '
        Me.btnUlozitConn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnUlozitConn.Location = New System.Drawing.Point(383, 114)
        Me.btnUlozitConn.Name = "btnUlozitConn"
        Me.btnUlozitConn.Size = New System.Drawing.Size(75, 23)
        Me.btnUlozitConn.TabIndex = 11
        Me.btnUlozitConn.Text = "&Uložit"
        Me.btnUlozitConn.UseVisualStyleBackColor = True
        '
        'btnTestConn
        '
        Me.btnTestConn.Enabled = False
        Me.btnTestConn.Location = New System.Drawing.Point(290, 114)
        Me.btnTestConn.Name = "btnTestConn"
        Me.btnTestConn.Size = New System.Drawing.Size(75, 23)
        Me.btnTestConn.TabIndex = 10
        Me.btnTestConn.Text = "&Otestovat"
        Me.btnTestConn.UseVisualStyleBackColor = True
        '
        'grbSchedule
        '
        Me.grbSchedule.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grbSchedule.Controls.Add(Me.dgvAutoOverovani)
        Me.grbSchedule.Location = New System.Drawing.Point(13, 165)
        Me.grbSchedule.Name = "grbSchedule"
        Me.grbSchedule.Size = New System.Drawing.Size(469, 188)
        Me.grbSchedule.TabIndex = 0
        Me.grbSchedule.TabStop = False
        Me.grbSchedule.Text = "Záznamy o automatickém ověřování"
        '
        'dgvAutoOverovani
        '
        Me.dgvAutoOverovani.AllowUserToAddRows = False
        Me.dgvAutoOverovani.AllowUserToDeleteRows = False
        Me.dgvAutoOverovani.AllowUserToResizeRows = False
        Me.dgvAutoOverovani.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvAutoOverovani.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAutoOverovani.Location = New System.Drawing.Point(8, 20)
        Me.dgvAutoOverovani.Name = "dgvAutoOverovani"
        Me.dgvAutoOverovani.RowHeadersVisible = False
        Me.dgvAutoOverovani.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAutoOverovani.Size = New System.Drawing.Size(450, 162)
        Me.dgvAutoOverovani.TabIndex = 0
        '
        'btnUlozTask
        '
        Me.btnUlozTask.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUlozTask.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnUlozTask.Location = New System.Drawing.Point(303, 359)
        Me.btnUlozTask.Name = "btnUlozTask"
        Me.btnUlozTask.Size = New System.Drawing.Size(75, 23)
        Me.btnUlozTask.TabIndex = 1
        Me.btnUlozTask.Text = "Uložit úlohu"
        Me.btnUlozTask.UseVisualStyleBackColor = True
        Me.btnUlozTask.Visible = False
        '
        'btnZavrit
        '
        Me.btnZavrit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnZavrit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnZavrit.Location = New System.Drawing.Point(396, 359)
        Me.btnZavrit.Name = "btnZavrit"
        Me.btnZavrit.Size = New System.Drawing.Size(75, 23)
        Me.btnZavrit.TabIndex = 2
        Me.btnZavrit.Text = "Zavřít"
        Me.btnZavrit.UseVisualStyleBackColor = True
        '
        'cmuContextMenu
        '
        Me.cmuContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmuiUlozitRegistr, Me.cmuiUlozitIni})
        Me.cmuContextMenu.Name = "cmuContextMenu"
        Me.cmuContextMenu.Size = New System.Drawing.Size(165, 48)
        '
        'cmuiUlozitRegistr
        '
        Me.cmuiUlozitRegistr.Name = "cmuiUlozitRegistr"
        Me.cmuiUlozitRegistr.Size = New System.Drawing.Size(164, 22)
        Me.cmuiUlozitRegistr.Text = "Uložit do registru"
        Me.cmuiUlozitRegistr.ToolTipText = "Uloží nastavení do registru aktuálního uživatele"
        '
        'cmuiUlozitIni
        '
        Me.cmuiUlozitIni.Name = "cmuiUlozitIni"
        Me.cmuiUlozitIni.Size = New System.Drawing.Size(164, 22)
        Me.cmuiUlozitIni.Text = "Uložit do INI"
        Me.cmuiUlozitIni.ToolTipText = "Uloží nastavení do INI souboru do složky aplikace"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 119)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Konfigurace byla načtena z"
        '
        'lblZdrojNacteneKonfigurace
        '
        Me.lblZdrojNacteneKonfigurace.AutoSize = True
        Me.lblZdrojNacteneKonfigurace.Location = New System.Drawing.Point(143, 119)
        Me.lblZdrojNacteneKonfigurace.Name = "lblZdrojNacteneKonfigurace"
        Me.lblZdrojNacteneKonfigurace.Size = New System.Drawing.Size(25, 13)
        Me.lblZdrojNacteneKonfigurace.TabIndex = 12
        Me.lblZdrojNacteneKonfigurace.Text = "aaa"
        '
        'frmAutoOverovani
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnZavrit
        Me.ClientSize = New System.Drawing.Size(490, 388)
        Me.Controls.Add(Me.btnUlozTask)
        Me.Controls.Add(Me.btnZavrit)
        Me.Controls.Add(Me.grbSchedule)
        Me.Controls.Add(Me.grbConnString)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmAutoOverovani"
        Me.Text = "Automatické ověřování"
        Me.grbConnString.ResumeLayout(False)
        Me.grbConnString.PerformLayout()
        Me.grbSchedule.ResumeLayout(False)
        CType(Me.dgvAutoOverovani, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmuContextMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtDbHeslo As System.Windows.Forms.TextBox
    Friend WithEvents txtDbLogin As System.Windows.Forms.TextBox
    Friend WithEvents txtDatabase As System.Windows.Forms.TextBox
    Friend WithEvents cboProvider As System.Windows.Forms.ComboBox
    Friend WithEvents txtServer As System.Windows.Forms.TextBox
    Friend WithEvents lblProvider As System.Windows.Forms.Label
    Friend WithEvents lblDbHeslo As System.Windows.Forms.Label
    Friend WithEvents lblDbLogin As System.Windows.Forms.Label
    Friend WithEvents lblDatabase As System.Windows.Forms.Label
    Friend WithEvents lblServer As System.Windows.Forms.Label
    Friend WithEvents grbConnString As System.Windows.Forms.GroupBox
    Friend WithEvents btnUlozitConn As System.Windows.Forms.Button
    Friend WithEvents btnTestConn As System.Windows.Forms.Button
    Friend WithEvents grbSchedule As System.Windows.Forms.GroupBox
    Friend WithEvents btnUlozTask As System.Windows.Forms.Button
    Friend WithEvents btnZavrit As System.Windows.Forms.Button
    Friend WithEvents dgvAutoOverovani As System.Windows.Forms.DataGridView
    Friend WithEvents cmuContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmuiUlozitRegistr As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmuiUlozitIni As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblZdrojNacteneKonfigurace As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
