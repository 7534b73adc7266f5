' Returns the control to a blank state by clearing the display mode and every text field,
' resetting the four colour buttons, and re-enabling the inner P, YRef and Testo boxes.
Namespace DA.Devices.Controls
Partial Public Class ucDAQSetGraphic
    Inherits System.Windows.Forms.UserControl

#Region " Private Methods "

    ''' <summary>
    ''' Pulsce Controls
    ''' </summary>
    Public Sub Clear()

        'reset pr_displaymode
        pr_displayMode = ""

        rlMessage.Text = ""
        rtbTemp.Text = ""
        rtbXMin.Text = ""
        rtbXMax.Text = ""

        ' Each of the five point boxes and five Y reference boxes is emptied here.
        rtbP1.Text = ""
        rtbP2.Text = ""
        rtbP3.Text = ""
        rtbP4.Text = ""
        rtbP5.Text = ""

        rtbYRef1.Text = ""
        rtbYRef2.Text = ""
        rtbYRef3.Text = ""
        rtbYRef4.Text = ""
        rtbYRef5.Text = ""

        rtbTesto1.Text = ""
        rtbTesto2.Text = ""
        rtbTesto3.Text = ""
        rtbTesto4.Text = ""

        ' The colour buttons go back to a white background with black text.
        rbColor1.BackColor = Color.White
        rbColor2.BackColor = Color.White
        rbColor3.BackColor = Color.White
        rbColor4.BackColor = Color.White

        rbColor1.ForeColor = Color.Black
        rbColor2.ForeColor = Color.Black
        rbColor3.ForeColor = Color.Black
        rbColor4.ForeColor = Color.Black

        ' Only the middle boxes (2–4) are re-enabled, so P1, P5, YRef1 and YRef5 keep whatever
        ' Enabled state they already had.
        rtbP2.Enabled = True
        rtbP3.Enabled = True
        rtbP4.Enabled = True

        rtbYRef2.Enabled = True
        rtbYRef3.Enabled = True
        rtbYRef4.Enabled = True

        rtbTesto1.Enabled = True
        rtbTesto2.Enabled = True
        rtbTesto3.Enabled = True
        rtbTesto4.Enabled = True

    End Sub


#End Region

End Class
End Namespace
