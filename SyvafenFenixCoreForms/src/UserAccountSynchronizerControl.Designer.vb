<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class UserAccountSynchronizerControl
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

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(UserAccountSynchronizerControl))
        Me.UxFindDifferencesButton = New System.Windows.Forms.Button()
        Me.UxDiffViewContainer = New System.Windows.Forms.Panel()
        Me.UxDiffView = New Syvafen.Fenix.Core.Forms.DifferenceViewControl()
        Me.UxGroupSelector = New Syvafen.Fenix.Core.Forms.DomainGroupSelectionControl()
        Me.UxDiffViewContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'UxFindDifferencesButton
        '
        Me.UxFindDifferencesButton.Location = New System.Drawing.Point(10, 113)
        Me.UxFindDifferencesButton.Name = "UxFindDifferencesButton"
        Me.UxFindDifferencesButton.Size = New System.Drawing.Size(75, 23)
        Me.UxFindDifferencesButton.TabIndex = 1
        Me.UxFindDifferencesButton.Text = "Porovnat"
        Me.UxFindDifferencesButton.UseVisualStyleBackColor = True
        '
        'UxDiffViewContainer
        '
        Me.UxDiffViewContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UxDiffViewContainer.Controls.Add(Me.UxDiffView)
        Me.UxDiffViewContainer.Location = New System.Drawing.Point(0, 142)
        Me.UxDiffViewContainer.Name = "UxDiffViewContainer"
        Me.UxDiffViewContainer.Padding = New System.Windows.Forms.Padding(10)
        Me.UxDiffViewContainer.Size = New System.Drawing.Size(388, 228)
        Me.UxDiffViewContainer.TabIndex = 2
        '
        'UxDiffView
        '
        Me.UxDiffView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UxDiffView.Location = New System.Drawing.Point(10, 10)
        Me.UxDiffView.MinimumSize = New System.Drawing.Size(209, 162)
        Me.UxDiffView.Name = "UxDiffView"
        Me.UxDiffView.Size = New System.Drawing.Size(368, 208)
        Me.UxDiffView.TabIndex = 0
        '
        'UxGroupSelector
        '
        Me.UxGroupSelector.Dock = System.Windows.Forms.DockStyle.Top
        Me.UxGroupSelector.GroupNameFilter = ""
        Me.UxGroupSelector.Location = New System.Drawing.Point(0, 0)
        Me.UxGroupSelector.MinimumSize = New System.Drawing.Size(275, 107)
        Me.UxGroupSelector.Name = "UxGroupSelector"
        Me.UxGroupSelector.SelectedGroupName = ""
        Me.UxGroupSelector.Size = New System.Drawing.Size(388, 107)
        Me.UxGroupSelector.TabIndex = 0
        '
        'UserAccountSynchronizerControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UxDiffViewContainer)
        Me.Controls.Add(Me.UxFindDifferencesButton)
        Me.Controls.Add(Me.UxGroupSelector)
        Me.Name = "UserAccountSynchronizerControl"
        Me.Size = New System.Drawing.Size(388, 370)
        Me.UxDiffViewContainer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UxGroupSelector As DomainGroupSelectionControl
    Friend WithEvents UxFindDifferencesButton As System.Windows.Forms.Button
    Friend WithEvents UxDiffViewContainer As System.Windows.Forms.Panel
    Friend WithEvents UxDiffView As DifferenceViewControl
End Class
