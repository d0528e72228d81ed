<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmWebSearcher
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmWebSearcher))
        Me.webNahledIsir = New System.Windows.Forms.WebBrowser()
        Me.lblIco = New System.Windows.Forms.Label()
        Me.txtIco = New System.Windows.Forms.TextBox()
        Me.lblNazev = New System.Windows.Forms.Label()
        Me.txtNazev = New System.Windows.Forms.TextBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.chkHledatDleNazvu = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtRc = New System.Windows.Forms.TextBox()
        Me.txtJmeno = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'webNahledIsir
        '
        Me.webNahledIsir.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.webNahledIsir.Location = New System.Drawing.Point(0, 41)
        Me.webNahledIsir.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webNahledIsir.Name = "webNahledIsir"
        Me.webNahledIsir.Size = New System.Drawing.Size(1172, 516)
        Me.webNahledIsir.TabIndex = 15
        '
        'lblIco
        '
        Me.lblIco.AutoSize = True
        Me.lblIco.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblIco.Location = New System.Drawing.Point(12, 12)
        Me.lblIco.Name = "lblIco"
        Me.lblIco.Size = New System.Drawing.Size(23, 13)
        Me.lblIco.TabIndex = 0
        Me.lblIco.Text = "&IČ: "
        '
        'txtIco
        '
        Me.txtIco.Location = New System.Drawing.Point(32, 9)
        Me.txtIco.MaxLength = 10
        Me.txtIco.Name = "txtIco"
        Me.txtIco.Size = New System.Drawing.Size(100, 20)
        Me.txtIco.TabIndex = 1
        '
        'lblNazev
        '
        Me.lblNazev.AutoSize = True
        Me.lblNazev.Location = New System.Drawing.Point(281, 13)
        Me.lblNazev.Name = "lblNazev"
        Me.lblNazev.Size = New System.Drawing.Size(86, 13)
        Me.lblNazev.TabIndex = 4
        Me.lblNazev.Text = "&Název/Příjmení:"
        '
        'txtNazev
        '
        Me.txtNazev.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNazev.Location = New System.Drawing.Point(373, 10)
        Me.txtNazev.MaxLength = 120
        Me.txtNazev.Name = "txtNazev"
        Me.txtNazev.Size = New System.Drawing.Size(318, 20)
        Me.txtNazev.TabIndex = 5
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.Location = New System.Drawing.Point(1072, 5)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(88, 27)
        Me.btnSearch.TabIndex = 8
        Me.btnSearch.Text = "&Hledat"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'chkHledatDleNazvu
        '
        Me.chkHledatDleNazvu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkHledatDleNazvu.AutoSize = True
        Me.chkHledatDleNazvu.Location = New System.Drawing.Point(940, 12)
        Me.chkHledatDleNazvu.Name = "chkHledatDleNazvu"
        Me.chkHledatDleNazvu.Size = New System.Drawing.Size(121, 17)
        Me.chkHledatDleNazvu.TabIndex = 7
        Me.chkHledatDleNazvu.Text = "hledat i podle názvu"
        Me.chkHledatDleNazvu.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label1.Location = New System.Drawing.Point(144, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(25, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "&RČ:"
        '
        'txtRc
        '
        Me.txtRc.Location = New System.Drawing.Point(175, 10)
        Me.txtRc.MaxLength = 10
        Me.txtRc.Name = "txtRc"
        Me.txtRc.Size = New System.Drawing.Size(100, 20)
        Me.txtRc.TabIndex = 3
        '
        'txtJmeno
        '
        Me.txtJmeno.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtJmeno.Location = New System.Drawing.Point(744, 10)
        Me.txtJmeno.MaxLength = 120
        Me.txtJmeno.Name = "txtJmeno"
        Me.txtJmeno.Size = New System.Drawing.Size(168, 20)
        Me.txtJmeno.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(697, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "&Jméno:"
        '
        'FrmWebSearcher
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1172, 555)
        Me.Controls.Add(Me.chkHledatDleNazvu)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblNazev)
        Me.Controls.Add(Me.txtJmeno)
        Me.Controls.Add(Me.txtNazev)
        Me.Controls.Add(Me.txtRc)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtIco)
        Me.Controls.Add(Me.lblIco)
        Me.Controls.Add(Me.webNahledIsir)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmWebSearcher"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Záznamy v insolvenčním rejstříku"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents webNahledIsir As System.Windows.Forms.WebBrowser
    Friend WithEvents lblIco As System.Windows.Forms.Label
    Friend WithEvents txtIco As System.Windows.Forms.TextBox
    Friend WithEvents lblNazev As System.Windows.Forms.Label
    Friend WithEvents txtNazev As System.Windows.Forms.TextBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents chkHledatDleNazvu As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtRc As System.Windows.Forms.TextBox
    Friend WithEvents txtJmeno As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
