Partial Class daAGBaseControl
    Inherits System.Windows.Forms.UserControl

    Protected Friend WithEvents cbForecast As System.Windows.Forms.CheckBox
    Protected Friend WithEvents cbAutoScaleY As System.Windows.Forms.CheckBox
    Protected Friend WithEvents cbAutoScaleX As System.Windows.Forms.CheckBox
    Protected Friend WithEvents cbISTC4 As System.Windows.Forms.CheckBox
    Protected Friend WithEvents cbISTC20 As System.Windows.Forms.CheckBox
    Protected Friend WithEvents rbCalcium As System.Windows.Forms.RadioButton
    Protected Friend WithEvents rbDifferential As System.Windows.Forms.RadioButton
    Protected Friend WithEvents rbSaturation As System.Windows.Forms.RadioButton
    Protected Friend WithEvents rbPercentageRelative As System.Windows.Forms.RadioButton
    Protected Friend WithEvents rbRelative As System.Windows.Forms.RadioButton
    Protected Friend WithEvents rbAbsolute As System.Windows.Forms.RadioButton
    Protected Friend WithEvents cbSampleTypes As System.Windows.Forms.ComboBox
End Class
