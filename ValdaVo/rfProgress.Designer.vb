Imports Telerik.WinControls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class rfProgress
    Inherits Telerik.WinControls.UI.RadForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(rfProgress))
        Me.Office2010BlackTheme1 = New Telerik.WinControls.Themes.Office2010BlackTheme()
        Me.ttMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.rpbProgress = New Telerik.WinControls.UI.RadProgressBar()
        CType(Me.rpbProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rpbProgress
        '
        resources.ApplyResources(Me.rpbProgress, "rpbProgress")
        Me.rpbProgress.Name = "rpbProgress"
        '
        '
        '
        Me.rpbProgress.RootElement.AccessibleDescription = resources.GetString("rpbProgress.RootElement.AccessibleDescription")
        Me.rpbProgress.RootElement.AccessibleName = resources.GetString("rpbProgress.RootElement.AccessibleName")
        Me.rpbProgress.RootElement.Alignment = CType(resources.GetObject("rpbProgress.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.rpbProgress.RootElement.AngleTransform = CType(resources.GetObject("rpbProgress.RootElement.AngleTransform"), Single)
        Me.rpbProgress.RootElement.FlipText = CType(resources.GetObject("rpbProgress.RootElement.FlipText"), Boolean)
        Me.rpbProgress.RootElement.KeyTip = resources.GetString("rpbProgress.RootElement.KeyTip")
        Me.rpbProgress.RootElement.Margin = CType(resources.GetObject("rpbProgress.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.rpbProgress.RootElement.Text = resources.GetString("rpbProgress.RootElement.Text")
        Me.rpbProgress.RootElement.TextOrientation = CType(resources.GetObject("rpbProgress.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.rpbProgress.RootElement.ToolTipText = resources.GetString("rpbProgress.RootElement.ToolTipText")
        Me.rpbProgress.ShowProgressIndicators = True
        Me.rpbProgress.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me.rpbProgress, resources.GetString("rpbProgress.ToolTip"))
        Me.rpbProgress.Value1 = 20
        DirectCast(Me.rpbProgress.GetChildAt(0), Telerik.WinControls.UI.RadProgressBarElement).Value1 = 20
        DirectCast(Me.rpbProgress.GetChildAt(0), Telerik.WinControls.UI.RadProgressBarElement).ShowProgressIndicators = True
        DirectCast(Me.rpbProgress.GetChildAt(0).GetChildAt(1), Telerik.WinControls.UI.UpperProgressIndicatorElement).BackColor = System.Drawing.Color.Lime
        '
        'rfProgress
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ControlBox = False
        Me.Controls.Add(Me.rpbProgress)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "rfProgress"
        '
        '
        '
        Me.RootElement.AccessibleDescription = resources.GetString("rfProgress.RootElement.AccessibleDescription")
        Me.RootElement.AccessibleName = resources.GetString("rfProgress.RootElement.AccessibleName")
        Me.RootElement.Alignment = CType(resources.GetObject("rfProgress.RootElement.Alignment"), System.Drawing.ContentAlignment)
        Me.RootElement.AngleTransform = CType(resources.GetObject("rfProgress.RootElement.AngleTransform"), Single)
        Me.RootElement.ApplyShapeToControl = True
        Me.RootElement.FlipText = CType(resources.GetObject("rfProgress.RootElement.FlipText"), Boolean)
        Me.RootElement.KeyTip = resources.GetString("rfProgress.RootElement.KeyTip")
        Me.RootElement.Margin = CType(resources.GetObject("rfProgress.RootElement.Margin"), System.Windows.Forms.Padding)
        Me.RootElement.Text = resources.GetString("rfProgress.RootElement.Text")
        Me.RootElement.TextOrientation = CType(resources.GetObject("rfProgress.RootElement.TextOrientation"), System.Windows.Forms.Orientation)
        Me.RootElement.ToolTipText = resources.GetString("rfProgress.RootElement.ToolTipText")
        Me.ThemeName = "Office2010Black"
        Me.ttMain.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.TopMost = True
        CType(Me.rpbProgress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Office2010BlackTheme1 As Telerik.WinControls.Themes.Office2010BlackTheme
    Friend WithEvents ttMain As System.Windows.Forms.ToolTip
    Friend WithEvents rpbProgress As Telerik.WinControls.UI.RadProgressBar
End Class
