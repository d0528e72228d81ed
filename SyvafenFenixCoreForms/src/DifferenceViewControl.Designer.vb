<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DifferenceViewControl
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
        Me.Panels = New System.Windows.Forms.SplitContainer
        Me.SourceListControl = New System.Windows.Forms.ListView
        Me.SourceLabel = New System.Windows.Forms.Label
        Me.DestinationListControl = New System.Windows.Forms.ListView
        Me.DestinationLabel = New System.Windows.Forms.Label
        Me.Panels.Panel1.SuspendLayout()
        Me.Panels.Panel2.SuspendLayout()
        Me.Panels.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panels
        '
        Me.Panels.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panels.Location = New System.Drawing.Point(0, 0)
        Me.Panels.Name = "Panels"
        '
        'Panels.Panel1
        '
        Me.Panels.Panel1.Controls.Add(Me.SourceListControl)
        Me.Panels.Panel1.Controls.Add(Me.SourceLabel)
        '
        'Panels.Panel2
        '
        Me.Panels.Panel2.Controls.Add(Me.DestinationListControl)
        Me.Panels.Panel2.Controls.Add(Me.DestinationLabel)
        Me.Panels.Size = New System.Drawing.Size(418, 324)
        Me.Panels.SplitterDistance = 198
        Me.Panels.TabIndex = 0
        '
        'SourceListControl
        '
        Me.SourceListControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SourceListControl.FullRowSelect = True
        Me.SourceListControl.GridLines = True
        Me.SourceListControl.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.SourceListControl.HideSelection = False
        Me.SourceListControl.Location = New System.Drawing.Point(0, 13)
        Me.SourceListControl.MultiSelect = False
        Me.SourceListControl.Name = "SourceListControl"
        Me.SourceListControl.ShowGroups = False
        Me.SourceListControl.Size = New System.Drawing.Size(198, 311)
        Me.SourceListControl.TabIndex = 1
        Me.SourceListControl.UseCompatibleStateImageBehavior = False
        Me.SourceListControl.View = System.Windows.Forms.View.Details
        '
        'SourceLabel
        '
        Me.SourceLabel.AutoSize = True
        Me.SourceLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SourceLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.SourceLabel.Location = New System.Drawing.Point(0, 0)
        Me.SourceLabel.Name = "SourceLabel"
        Me.SourceLabel.Size = New System.Drawing.Size(40, 13)
        Me.SourceLabel.TabIndex = 2
        Me.SourceLabel.Text = "Zdroj:"
        '
        'DestinationListControl
        '
        Me.DestinationListControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DestinationListControl.FullRowSelect = True
        Me.DestinationListControl.GridLines = True
        Me.DestinationListControl.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.DestinationListControl.HideSelection = False
        Me.DestinationListControl.Location = New System.Drawing.Point(0, 13)
        Me.DestinationListControl.MultiSelect = False
        Me.DestinationListControl.Name = "DestinationListControl"
        Me.DestinationListControl.ShowGroups = False
        Me.DestinationListControl.Size = New System.Drawing.Size(216, 311)
        Me.DestinationListControl.TabIndex = 0
        Me.DestinationListControl.UseCompatibleStateImageBehavior = False
        Me.DestinationListControl.View = System.Windows.Forms.View.Details
        '
        'DestinationLabel
        '
        Me.DestinationLabel.AutoSize = True
        Me.DestinationLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.DestinationLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.DestinationLabel.Location = New System.Drawing.Point(0, 0)
        Me.DestinationLabel.Name = "DestinationLabel"
        Me.DestinationLabel.Size = New System.Drawing.Size(27, 13)
        Me.DestinationLabel.TabIndex = 1
        Me.DestinationLabel.Text = "Cíl:"
        '
        'DifferenceViewControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panels)
        Me.MinimumSize = New System.Drawing.Size(209, 162)
        Me.Name = "DifferenceViewControl"
        Me.Size = New System.Drawing.Size(418, 324)
        Me.Panels.Panel1.ResumeLayout(False)
        Me.Panels.Panel1.PerformLayout()
        Me.Panels.Panel2.ResumeLayout(False)
        Me.Panels.Panel2.PerformLayout()
        Me.Panels.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panels As System.Windows.Forms.SplitContainer
    Friend WithEvents SourceLabel As System.Windows.Forms.Label
    Friend WithEvents DestinationLabel As System.Windows.Forms.Label
    Protected Friend WithEvents SourceListControl As System.Windows.Forms.ListView
    Protected Friend WithEvents DestinationListControl As System.Windows.Forms.ListView

End Class
