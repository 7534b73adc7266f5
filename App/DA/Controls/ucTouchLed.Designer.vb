Namespace DA.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucTouchLed
    Inherits System.Windows.Forms.UserControl

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.rwbWait = New Telerik.WinControls.UI.RadWaitingBar()
        CType(Me.rwbWait, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rwbWait
        '
        Me.rwbWait.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rwbWait.Location = New System.Drawing.Point(0, 0)
        Me.rwbWait.Name = "rwbWait"
        Me.rwbWait.Size = New System.Drawing.Size(140, 116)
        Me.rwbWait.TabIndex = 1
        Me.rwbWait.Text = "RadWaitingBar1"
        Me.rwbWait.ThemeName = "Dash1"
        Me.rwbWait.WaitingSpeed = 10
        Me.rwbWait.WaitingStep = 2
        '
        'ucTouchLed
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.rwbWait)
        Me.Name = "ucTouchLed"
        Me.Size = New System.Drawing.Size(140, 116)
        CType(Me.rwbWait, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rwbWait As Telerik.WinControls.UI.RadWaitingBar
End Class
End Namespace
