<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class daAGHorizontalControl
    Inherits DA.GraphicControls.daAGBaseControl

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
        Me.cbForecast = New System.Windows.Forms.CheckBox()
        Me.cbAutoScaleY = New System.Windows.Forms.CheckBox()
        Me.cbAutoScaleX = New System.Windows.Forms.CheckBox()
        Me.cbISTC4 = New System.Windows.Forms.CheckBox()
        Me.cbISTC20 = New System.Windows.Forms.CheckBox()
        Me.rbCalcium = New System.Windows.Forms.RadioButton()
        Me.rbDifferential = New System.Windows.Forms.RadioButton()
        Me.rbSaturation = New System.Windows.Forms.RadioButton()
        Me.rbPercentageRelative = New System.Windows.Forms.RadioButton()
        Me.rbRelative = New System.Windows.Forms.RadioButton()
        Me.rbAbsolute = New System.Windows.Forms.RadioButton()
        Me.cbSampleTypes = New System.Windows.Forms.ComboBox()
        MyBase.cbForecast = Me.cbForecast
        MyBase.cbAutoScaleY = Me.cbAutoScaleY
        MyBase.cbAutoScaleX = Me.cbAutoScaleX
        MyBase.cbISTC4 = Me.cbISTC4
        MyBase.cbISTC20 = Me.cbISTC20
        MyBase.rbCalcium = Me.rbCalcium
        MyBase.rbDifferential = Me.rbDifferential
        MyBase.rbSaturation = Me.rbSaturation
        MyBase.rbPercentageRelative = Me.rbPercentageRelative
        MyBase.rbRelative = Me.rbRelative
        MyBase.rbAbsolute = Me.rbAbsolute
        MyBase.cbSampleTypes = Me.cbSampleTypes
        Me.SuspendLayout()
        '
        'cbForecast
        '
        Me.cbForecast.AutoSize = True
        Me.cbForecast.Location = New System.Drawing.Point(13, 63)
        Me.cbForecast.Name = "cbForecast"
        Me.cbForecast.Size = New System.Drawing.Size(67, 17)
        Me.cbForecast.TabIndex = 21
        Me.cbForecast.Text = "Forecast"
        Me.cbForecast.UseVisualStyleBackColor = True
        '
        'cbAutoScaleY
        '
        Me.cbAutoScaleY.AutoSize = True
        Me.cbAutoScaleY.Location = New System.Drawing.Point(407, 8)
        Me.cbAutoScaleY.Name = "cbAutoScaleY"
        Me.cbAutoScaleY.Size = New System.Drawing.Size(88, 17)
        Me.cbAutoScaleY.TabIndex = 20
        Me.cbAutoScaleY.Text = "Auto Scale Y"
        Me.cbAutoScaleY.UseVisualStyleBackColor = True
        '
        'cbAutoScaleX
        '
        Me.cbAutoScaleX.AutoSize = True
        Me.cbAutoScaleX.Location = New System.Drawing.Point(310, 8)
        Me.cbAutoScaleX.Name = "cbAutoScaleX"
        Me.cbAutoScaleX.Size = New System.Drawing.Size(88, 17)
        Me.cbAutoScaleX.TabIndex = 19
        Me.cbAutoScaleX.Text = "Auto Scale X"
        Me.cbAutoScaleX.UseVisualStyleBackColor = True
        '
        'cbISTC4
        '
        Me.cbISTC4.AutoSize = True
        Me.cbISTC4.Location = New System.Drawing.Point(407, 30)
        Me.cbISTC4.Name = "cbISTC4"
        Me.cbISTC4.Size = New System.Drawing.Size(49, 17)
        Me.cbISTC4.TabIndex = 18
        Me.cbISTC4.Text = "-4 °C"
        Me.cbISTC4.UseVisualStyleBackColor = True
        '
        'cbISTC20
        '
        Me.cbISTC20.AutoSize = True
        Me.cbISTC20.Checked = True
        Me.cbISTC20.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbISTC20.Location = New System.Drawing.Point(310, 30)
        Me.cbISTC20.Name = "cbISTC20"
        Me.cbISTC20.Size = New System.Drawing.Size(52, 17)
        Me.cbISTC20.TabIndex = 17
        Me.cbISTC20.Text = "20 °C"
        Me.cbISTC20.UseVisualStyleBackColor = True
        '
        'rbCalcium
        '
        Me.rbCalcium.AutoSize = True
        Me.rbCalcium.Location = New System.Drawing.Point(13, 30)
        Me.rbCalcium.Name = "rbCalcium"
        Me.rbCalcium.Size = New System.Drawing.Size(62, 17)
        Me.rbCalcium.TabIndex = 14
        Me.rbCalcium.TabStop = True
        Me.rbCalcium.Text = "Calcium"
        Me.rbCalcium.UseVisualStyleBackColor = True
        '
        'rbDifferential
        '
        Me.rbDifferential.AutoSize = True
        Me.rbDifferential.Location = New System.Drawing.Point(209, 30)
        Me.rbDifferential.Name = "rbDifferential"
        Me.rbDifferential.Size = New System.Drawing.Size(75, 17)
        Me.rbDifferential.TabIndex = 16
        Me.rbDifferential.TabStop = True
        Me.rbDifferential.Text = "Differential"
        Me.rbDifferential.UseVisualStyleBackColor = True
        '
        'rbSaturation
        '
        Me.rbSaturation.AutoSize = True
        Me.rbSaturation.Location = New System.Drawing.Point(106, 30)
        Me.rbSaturation.Name = "rbSaturation"
        Me.rbSaturation.Size = New System.Drawing.Size(73, 17)
        Me.rbSaturation.TabIndex = 15
        Me.rbSaturation.TabStop = True
        Me.rbSaturation.Text = "Saturation"
        Me.rbSaturation.UseVisualStyleBackColor = True
        '
        'rbPercentageRelative
        '
        Me.rbPercentageRelative.AutoSize = True
        Me.rbPercentageRelative.Location = New System.Drawing.Point(209, 8)
        Me.rbPercentageRelative.Name = "rbPercentageRelative"
        Me.rbPercentageRelative.Size = New System.Drawing.Size(75, 17)
        Me.rbPercentageRelative.TabIndex = 13
        Me.rbPercentageRelative.TabStop = True
        Me.rbPercentageRelative.Text = "Relative %"
        Me.rbPercentageRelative.UseVisualStyleBackColor = True
        '
        'rbRelative
        '
        Me.rbRelative.AutoSize = True
        Me.rbRelative.Location = New System.Drawing.Point(106, 8)
        Me.rbRelative.Name = "rbRelative"
        Me.rbRelative.Size = New System.Drawing.Size(64, 17)
        Me.rbRelative.TabIndex = 12
        Me.rbRelative.TabStop = True
        Me.rbRelative.Text = "Relative"
        Me.rbRelative.UseVisualStyleBackColor = True
        '
        'rbAbsolute
        '
        Me.rbAbsolute.AutoSize = True
        Me.rbAbsolute.Location = New System.Drawing.Point(13, 8)
        Me.rbAbsolute.Name = "rbAbsolute"
        Me.rbAbsolute.Size = New System.Drawing.Size(66, 17)
        Me.rbAbsolute.TabIndex = 11
        Me.rbAbsolute.TabStop = True
        Me.rbAbsolute.Text = "Absolute"
        Me.rbAbsolute.UseVisualStyleBackColor = True
        '
        'cbSampleTypes
        '
        Me.cbSampleTypes.DisplayMember = "Code"
        Me.cbSampleTypes.FormattingEnabled = True
        Me.cbSampleTypes.Location = New System.Drawing.Point(100, 61)
        Me.cbSampleTypes.Name = "cbSampleTypes"
        Me.cbSampleTypes.Size = New System.Drawing.Size(395, 21)
        Me.cbSampleTypes.TabIndex = 22
        Me.cbSampleTypes.ValueMember = "TypId"
        '
        'daAGHorizontalControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cbSampleTypes)
        Me.Controls.Add(Me.cbForecast)
        Me.Controls.Add(Me.cbAutoScaleY)
        Me.Controls.Add(Me.cbAutoScaleX)
        Me.Controls.Add(Me.cbISTC4)
        Me.Controls.Add(Me.cbISTC20)
        Me.Controls.Add(Me.rbCalcium)
        Me.Controls.Add(Me.rbDifferential)
        Me.Controls.Add(Me.rbSaturation)
        Me.Controls.Add(Me.rbPercentageRelative)
        Me.Controls.Add(Me.rbRelative)
        Me.Controls.Add(Me.rbAbsolute)
        Me.Name = "daAGHorizontalControl"
        Me.Size = New System.Drawing.Size(504, 92)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend Shadows WithEvents cbForecast As System.Windows.Forms.CheckBox
    Friend Shadows WithEvents cbAutoScaleY As System.Windows.Forms.CheckBox
    Friend Shadows WithEvents cbAutoScaleX As System.Windows.Forms.CheckBox
    Friend Shadows WithEvents cbISTC4 As System.Windows.Forms.CheckBox
    Friend Shadows WithEvents cbISTC20 As System.Windows.Forms.CheckBox
    Friend Shadows WithEvents rbCalcium As System.Windows.Forms.RadioButton
    Friend Shadows WithEvents rbDifferential As System.Windows.Forms.RadioButton
    Friend Shadows WithEvents rbSaturation As System.Windows.Forms.RadioButton
    Friend Shadows WithEvents rbPercentageRelative As System.Windows.Forms.RadioButton
    Friend Shadows WithEvents rbRelative As System.Windows.Forms.RadioButton
    Friend Shadows WithEvents rbAbsolute As System.Windows.Forms.RadioButton
    Friend Shadows WithEvents cbSampleTypes As System.Windows.Forms.ComboBox

End Class
