Imports System.Reflection
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Reaches the designer's controls of a pop-up and clicks or types on them the way the user does
''' (through the controls' own OnClick/OnKeyPress, so the Handles clauses run).
''' </summary>
Public Module UiHelper

    Public Function Ctl(Of T)(ByVal pOwner As Object, ByVal pName As String) As T
        Dim vFlags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim vProperty As PropertyInfo = pOwner.GetType().GetProperty(pName, vFlags)
        If vProperty IsNot Nothing Then Return CType(vProperty.GetValue(pOwner, Nothing), T)
        Return CType(pOwner.GetType().GetField(pName, vFlags).GetValue(pOwner), T)
    End Function

    Public Sub Click(ByVal pControl As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(pControl, New Object() {EventArgs.Empty})
    End Sub

    Public Function KeyPress(ByVal pControl As Control, ByVal pKey As Char) As KeyPressEventArgs
        Dim vArgs As New KeyPressEventArgs(pKey)
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(pControl, New Object() {vArgs})
        Return vArgs
    End Function

    ''' <summary>
    ''' Shows the control in a form, as the panels do, so bindings and visibility work.
    ''' </summary>
    Public Function Host(ByVal pControl As Control) As Form
        Dim vForm As New Form()
        vForm.ClientSize = New Size(Math.Max(pControl.Width, 100), Math.Max(pControl.Height, 100))
        vForm.Controls.Add(pControl)
        vForm.Show()
        Application.DoEvents()
        Return vForm
    End Function

End Module
