<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUzivateleSsl
    Inherits System.Windows.Forms.Form

    'Form zastupuje "Dispose" (uvolní) metodu pro vyčištění seznamu komponent.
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

    'Vyžadováno v návrháři Windows Form
    Private components As System.ComponentModel.IContainer

    'POZNÁMKA: následující procedura je vyžadována v návrháři Windows Form
    'Může být modifikována pomocí návrháře Windows Form.  
    'Neupravovat v editoru pro kód.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUzivateleSsl))
        Me.dgvUzivatele = New System.Windows.Forms.DataGridView()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.cboTypSsl = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnOdbor = New System.Windows.Forms.Button()
        Me.ttpToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.dgvUzivatele, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvUzivatele
        '
        Me.dgvUzivatele.AllowUserToAddRows = False
        Me.dgvUzivatele.AllowUserToDeleteRows = False
        Me.dgvUzivatele.AllowUserToResizeRows = False
        Me.dgvUzivatele.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvUzivatele.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvUzivatele.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgvUzivatele.Location = New System.Drawing.Point(5, 55)
        Me.dgvUzivatele.MultiSelect = False
        Me.dgvUzivatele.Name = "dgvUzivatele"
        Me.dgvUzivatele.RowHeadersVisible = False
        Me.dgvUzivatele.Size = New System.Drawing.Size(741, 377)
        Me.dgvUzivatele.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(642, 438)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(95, 29)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Zavřít"
        Me.ttpToolTip.SetToolTip(Me.btnCancel, "Zavře aktuální dialogové okno")
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'cboTypSsl
        '
        Me.cboTypSsl.Enabled = False
        Me.cboTypSsl.FormattingEnabled = True
        Me.cboTypSsl.Items.AddRange(New Object() {"eObec"})
        Me.cboTypSsl.Location = New System.Drawing.Point(110, 10)
        Me.cboTypSsl.Name = "cboTypSsl"
        Me.cboTypSsl.Size = New System.Drawing.Size(121, 21)
        Me.cboTypSsl.TabIndex = 2
        Me.ttpToolTip.SetToolTip(Me.cboTypSsl, "Typ spisové služby")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(2, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(102, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Typ spisové služby: "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(2, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(118, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Seznam uživatelů Fenix"
        '
        'btnOdbor
        '
        Me.btnOdbor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOdbor.Location = New System.Drawing.Point(464, 439)
        Me.btnOdbor.Name = "btnOdbor"
        Me.btnOdbor.Size = New System.Drawing.Size(172, 28)
        Me.btnOdbor.TabIndex = 4
        Me.btnOdbor.Text = "Nastavit odbor pro všechny ..."
        Me.ttpToolTip.SetToolTip(Me.btnOdbor, "Nastaví aktuálně vybraný odbor pro všechny přiřazené uživatele")
        Me.btnOdbor.UseVisualStyleBackColor = True
        '
        'ttpToolTip
        '
        Me.ttpToolTip.IsBalloon = True
        '
        'frmUzivateleSsl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(749, 473)
        Me.Controls.Add(Me.btnOdbor)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboTypSsl)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.dgvUzivatele)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmUzivateleSsl"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Mapování uživateů Fenix na uživatele Spisové služby"
        CType(Me.dgvUzivatele, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dgvUzivatele As DataGridView
    Friend WithEvents btnCancel As Button
    Friend WithEvents cboTypSsl As ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ttpToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents btnOdbor As System.Windows.Forms.Button
End Class
