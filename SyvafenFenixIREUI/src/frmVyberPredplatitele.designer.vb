<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVyberPredplatitele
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVyberPredplatitele))
    Me.btnVybrat = New System.Windows.Forms.Button()
    Me.btnStorno = New System.Windows.Forms.Button()
    Me.dgvPredplatitele = New System.Windows.Forms.DataGridView()
    Me.btnNovy = New System.Windows.Forms.Button()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.lblPocet = New System.Windows.Forms.Label()
    Me.btnDetail = New System.Windows.Forms.Button()
    CType(Me.dgvPredplatitele, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'btnVybrat
    '
    Me.btnVybrat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnVybrat.Location = New System.Drawing.Point(397, 242)
    Me.btnVybrat.Name = "btnVybrat"
    Me.btnVybrat.Size = New System.Drawing.Size(80, 26)
    Me.btnVybrat.TabIndex = 0
    Me.btnVybrat.Text = "&Vybrat"
    Me.btnVybrat.UseVisualStyleBackColor = True
    '
    'btnStorno
    '
    Me.btnStorno.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnStorno.Location = New System.Drawing.Point(483, 242)
    Me.btnStorno.Name = "btnStorno"
    Me.btnStorno.Size = New System.Drawing.Size(80, 26)
    Me.btnStorno.TabIndex = 1
    Me.btnStorno.Text = "Storno"
    Me.btnStorno.UseVisualStyleBackColor = True
    '
    'dgvPredplatitele
    '
    Me.dgvPredplatitele.AllowUserToAddRows = False
    Me.dgvPredplatitele.AllowUserToDeleteRows = False
    Me.dgvPredplatitele.AllowUserToResizeRows = False
    Me.dgvPredplatitele.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.dgvPredplatitele.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.dgvPredplatitele.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
    Me.dgvPredplatitele.Location = New System.Drawing.Point(5, 26)
    Me.dgvPredplatitele.Name = "dgvPredplatitele"
    Me.dgvPredplatitele.RowHeadersVisible = False
    Me.dgvPredplatitele.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.dgvPredplatitele.Size = New System.Drawing.Size(559, 210)
    Me.dgvPredplatitele.TabIndex = 2
    '
    'btnNovy
    '
    Me.btnNovy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnNovy.Location = New System.Drawing.Point(311, 242)
    Me.btnNovy.Name = "btnNovy"
    Me.btnNovy.Size = New System.Drawing.Size(80, 26)
    Me.btnNovy.TabIndex = 3
    Me.btnNovy.Text = " &Nový ..."
    Me.btnNovy.UseVisualStyleBackColor = True
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(2, 9)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(107, 13)
    Me.Label1.TabIndex = 4
    Me.Label1.Text = "Vyberte předplatitele:"
    '
    'lblPocet
    '
    Me.lblPocet.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lblPocet.Location = New System.Drawing.Point(454, 9)
    Me.lblPocet.Name = "lblPocet"
    Me.lblPocet.Size = New System.Drawing.Size(109, 13)
    Me.lblPocet.TabIndex = 5
    Me.lblPocet.Text = "---"
    Me.lblPocet.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'btnDetail
    '
    Me.btnDetail.Location = New System.Drawing.Point(225, 242)
    Me.btnDetail.Name = "btnDetail"
    Me.btnDetail.Size = New System.Drawing.Size(80, 26)
    Me.btnDetail.TabIndex = 6
    Me.btnDetail.Text = "Detail ..."
    Me.btnDetail.UseVisualStyleBackColor = True
    Me.btnDetail.Visible = False
    '
    'frmVyberPredplatitele
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(570, 274)
    Me.Controls.Add(Me.btnDetail)
    Me.Controls.Add(Me.lblPocet)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.btnNovy)
    Me.Controls.Add(Me.dgvPredplatitele)
    Me.Controls.Add(Me.btnStorno)
    Me.Controls.Add(Me.btnVybrat)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MinimizeBox = False
    Me.Name = "frmVyberPredplatitele"
    Me.ShowInTaskbar = False
    Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
    Me.Text = "Výběr předplatitelů:"
    CType(Me.dgvPredplatitele, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents btnVybrat As System.Windows.Forms.Button
  Friend WithEvents btnStorno As System.Windows.Forms.Button
  Public WithEvents dgvPredplatitele As System.Windows.Forms.DataGridView
  Friend WithEvents btnNovy As System.Windows.Forms.Button
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents lblPocet As System.Windows.Forms.Label
  Friend WithEvents btnDetail As System.Windows.Forms.Button
End Class
