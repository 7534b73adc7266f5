''' <summary>
''' Extends daAGBaseControl and passes itself to daAGBaseControl_Resize whenever the control
''' resizes.
''' </summary>
Public Class daAGHorizontalControl
    Inherits DA.GraphicControls.daAGBaseControl

    Private Sub daAGHorizontalControl_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        daAGBaseControl_Resize(Me)
    End Sub
End Class
