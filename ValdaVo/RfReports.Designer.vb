<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RfReports
    Inherits Telerik.WinControls.UI.RadForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RfReports))
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        Me.rpvReports = New Telerik.ReportViewer.WinForms.ReportViewer()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rpvReports
        '
        Me.rpvReports.AutoSize = True
        Me.rpvReports.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.rpvReports.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rpvReports.Location = New System.Drawing.Point(0, 0)
        Me.rpvReports.Name = "rpvReports"
        Me.rpvReports.Size = New System.Drawing.Size(752, 506)
        Me.rpvReports.TabIndex = 1
        '
        'RfReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(752, 506)
        Me.Controls.Add(Me.rpvReports)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "RfReports"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Report"
        Me.ThemeName = "Office2010Black"
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents rpvReports As Telerik.ReportViewer.WinForms.ReportViewer
End Class
