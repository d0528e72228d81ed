<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReport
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
        Dim ReportDataSource1 As Microsoft.Reporting.WinForms.ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource
        Me.SledovanySubjektBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.SledovanySubjektListBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.rptViewer = New Microsoft.Reporting.WinForms.ReportViewer
        CType(Me.SledovanySubjektBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SledovanySubjektListBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SledovanySubjektBindingSource
        '
        Me.SledovanySubjektBindingSource.DataSource = GetType(Business.SledovanySubjekt)
        '
        'SledovanySubjektListBindingSource
        '
        Me.SledovanySubjektListBindingSource.DataSource = GetType(Business.SledovanySubjektList)
        '
        'rptViewer
        '
        Me.rptViewer.Dock = System.Windows.Forms.DockStyle.Fill
        ReportDataSource1.Name = "dstSledovaneSubjekty"
        ReportDataSource1.Value = Me.SledovanySubjektBindingSource
        Me.rptViewer.LocalReport.DataSources.Add(ReportDataSource1)
        Me.rptViewer.LocalReport.ReportEmbeddedResource = "Syvafen.Fenix.IRE.UI.rptSledovaneSubjekty.rdlc"
        Me.rptViewer.Location = New System.Drawing.Point(0, 0)
        Me.rptViewer.Name = "rptViewer"
        Me.rptViewer.Size = New System.Drawing.Size(921, 404)
        Me.rptViewer.TabIndex = 0
        '
        'frmReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(921, 404)
        Me.Controls.Add(Me.rptViewer)
        Me.Name = "frmReport"
        Me.Text = "Náhled tiskové sestavy"
        CType(Me.SledovanySubjektBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SledovanySubjektListBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SledovanySubjektListBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents SledovanySubjektBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents rptViewer As Microsoft.Reporting.WinForms.ReportViewer

End Class
