<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DomainGroupSelectionControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.UxGroupNameFilterLabel = New System.Windows.Forms.Label()
        Me.UxGroupNameFilterText = New System.Windows.Forms.TextBox()
        Me.UxGroupNameFilterApplyButton = New System.Windows.Forms.Button()
        Me.UxSelectedGroupNameLabel = New System.Windows.Forms.Label()
        Me.UxSelectedGroupNameList = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'UxGroupNameFilterLabel
        '
        Me.UxGroupNameFilterLabel.AutoSize = True
        Me.UxGroupNameFilterLabel.Location = New System.Drawing.Point(8, 11)
        Me.UxGroupNameFilterLabel.Name = "UxGroupNameFilterLabel"
        Me.UxGroupNameFilterLabel.Size = New System.Drawing.Size(92, 13)
        Me.UxGroupNameFilterLabel.TabIndex = 0
        Me.UxGroupNameFilterLabel.Text = "Filtr názvů skupin:"
        '
        'UxGroupNameFilterText
        '
        Me.UxGroupNameFilterText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UxGroupNameFilterText.Location = New System.Drawing.Point(11, 27)
        Me.UxGroupNameFilterText.Name = "UxGroupNameFilterText"
        Me.UxGroupNameFilterText.Size = New System.Drawing.Size(168, 20)
        Me.UxGroupNameFilterText.TabIndex = 1
        '
        'UxGroupNameFilterApplyButton
        '
        Me.UxGroupNameFilterApplyButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UxGroupNameFilterApplyButton.Location = New System.Drawing.Point(185, 27)
        Me.UxGroupNameFilterApplyButton.Name = "UxGroupNameFilterApplyButton"
        Me.UxGroupNameFilterApplyButton.Size = New System.Drawing.Size(74, 20)
        Me.UxGroupNameFilterApplyButton.TabIndex = 2
        Me.UxGroupNameFilterApplyButton.Text = "Vybrat"
        Me.UxGroupNameFilterApplyButton.UseVisualStyleBackColor = True
        '
        'UxSelectedGroupNameLabel
        '
        Me.UxSelectedGroupNameLabel.AutoSize = True
        Me.UxSelectedGroupNameLabel.Location = New System.Drawing.Point(8, 55)
        Me.UxSelectedGroupNameLabel.Name = "UxSelectedGroupNameLabel"
        Me.UxSelectedGroupNameLabel.Size = New System.Drawing.Size(134, 13)
        Me.UxSelectedGroupNameLabel.TabIndex = 3
        Me.UxSelectedGroupNameLabel.Text = "Vybraná skupina uživatelů:"
        '
        'UxSelectedGroupNameList
        '
        Me.UxSelectedGroupNameList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UxSelectedGroupNameList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UxSelectedGroupNameList.FormattingEnabled = True
        Me.UxSelectedGroupNameList.Location = New System.Drawing.Point(11, 71)
        Me.UxSelectedGroupNameList.Name = "UxSelectedGroupNameList"
        Me.UxSelectedGroupNameList.Size = New System.Drawing.Size(248, 21)
        Me.UxSelectedGroupNameList.Sorted = True
        Me.UxSelectedGroupNameList.TabIndex = 4
        '
        'DomainGroupSelectionControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UxSelectedGroupNameList)
        Me.Controls.Add(Me.UxSelectedGroupNameLabel)
        Me.Controls.Add(Me.UxGroupNameFilterApplyButton)
        Me.Controls.Add(Me.UxGroupNameFilterText)
        Me.Controls.Add(Me.UxGroupNameFilterLabel)
        Me.MinimumSize = New System.Drawing.Size(275, 107)
        Me.Name = "DomainGroupSelectionControl"
        Me.Size = New System.Drawing.Size(275, 107)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UxGroupNameFilterLabel As System.Windows.Forms.Label
    Friend WithEvents UxGroupNameFilterText As System.Windows.Forms.TextBox
    Friend WithEvents UxGroupNameFilterApplyButton As System.Windows.Forms.Button
    Friend WithEvents UxSelectedGroupNameLabel As System.Windows.Forms.Label
    Friend WithEvents UxSelectedGroupNameList As System.Windows.Forms.ComboBox

End Class
