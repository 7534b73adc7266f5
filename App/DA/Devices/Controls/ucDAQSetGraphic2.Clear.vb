' Returns the control to a blank state by clearing the display mode, the message and every text
' box, resetting the four color buttons, and re-enabling the inputs.
Option Explicit On

Namespace DA.Devices.Controls
Partial Public Class ucDAQSetGraphic2
    Inherits System.Windows.Forms.UserControl

    Public Sub Clear()
        ' Set to an empty string rather than Nothing.
        pr_displayMode = ""
        Me.rlMessage.Text = ""

        Me.rtbTemp.Text = ""
        Me.rtbP2.Text = ""
        Me.rtbP3.Text = ""
        Me.rtbP4.Text = ""
        Me.rtbYRef2.Text = ""
        Me.rtbYRef3.Text = ""
        Me.rtbYRef4.Text = ""

        Me.rtbTesto1.Text = ""
        Me.rtbTesto2.Text = ""
        Me.rtbTesto3.Text = ""
        Me.rtbTesto4.Text = ""

        ' Both background and foreground are reset, so the buttons show black on white whatever
        ' colors they had before.
        Me.rbColor1.BackColor = Color.White
        Me.rbColor2.BackColor = Color.White
        Me.rbColor3.BackColor = Color.White
        Me.rbColor4.BackColor = Color.White

        Me.rbColor1.ForeColor = Color.Black
        Me.rbColor2.ForeColor = Color.Black
        Me.rbColor3.ForeColor = Color.Black
        Me.rbColor4.ForeColor = Color.Black

        ' rtbTemp is not in this list, so Clear leaves its enabled state unchanged.
        Me.rtbP2.Enabled = True
        Me.rtbP3.Enabled = True
        Me.rtbP4.Enabled = True
        Me.rtbYRef2.Enabled = True
        Me.rtbYRef3.Enabled = True
        Me.rtbYRef4.Enabled = True
        Me.rtbTesto1.Enabled = True
        Me.rtbTesto2.Enabled = True
        Me.rtbTesto3.Enabled = True
        Me.rtbTesto4.Enabled = True
    End Sub

End Class
End Namespace
