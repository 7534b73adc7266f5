' Translates between three-letter mode codes and the radio-button and percentage-checkbox state of
' an export options control, and passes the chosen settings on when the accept button is clicked.
' Each mode property's getter builds a code from the checked radio button and, where one exists,
' the percentage box, and its setter does the reverse. Toggle handlers clear the percentage box
' whenever an MCO-style, SAT or DIF radio button becomes checked, so setters must check the radio
' button before setting the box. The accept handler gathers every mode, the report checkbox and
' five email fields into one OnSelect event.
Namespace DA.Devices.Controls
Partial Public Class ucDAQExport
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Combines two controls into one code: the MCO/REL radio choice picks the letters, and the
    ''' percentage box swaps the last letter for P. For example, REL checked with the box ticked
    ''' reads as REP.
    ''' </summary>
    Public Property MCLMode() As String
        Get
            If rrbMCLMCO.IsChecked = True Then
                If chkMCLPerc.Checked Then
                    Return "MCP"
                Else
                    Return "MCO"
                End If
            Else
                If chkMCLPerc.Checked Then
                    Return "REP"
                Else
                    Return "REL"
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' The radio button is set before the box because checking rrbMCLMCO fires a handler
            ' that clears chkMCLPerc. For MCP the box is ticked again afterwards and stays True.
            ' Any unrecognised code, including Nothing, falls through to the REP state.
            If value = "MCO" Then
                rrbMCLMCO.IsChecked = True
                chkMCLPerc.Checked = False
            ElseIf value = "REL" Then
                rrbMCLREL.IsChecked = True
                chkMCLPerc.Checked = False
            ElseIf value = "MCP" Then
                rrbMCLMCO.IsChecked = True
                chkMCLPerc.Checked = True
            ElseIf value = "REP" Then
                rrbMCLREL.IsChecked = True
                chkMCLPerc.Checked = True
            Else
                rrbMCLREL.IsChecked = True
                chkMCLPerc.Checked = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Has no percentage variant. Any state other than rrbMCCMCO checked reads as REL, and the
    ''' setter also maps unknown codes to REL.
    ''' </summary>
    Public Property MCCMode() As String
        Get
            If Me.rrbMCCMCO.IsChecked = True Then
                Return "MCO"
            Else
                Return "REL"
            End If
        End Get
        Set(ByVal value As String)
            If value = "MCO" Then
                rrbMCCMCO.IsChecked = True
            ElseIf value = "REL" Then
                rrbMCCREL.IsChecked = True
            Else
                rrbMCCREL.IsChecked = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same encoding as MCLMode, applied to the FST radio buttons and chkFSTPerc.
    ''' </summary>
    Public Property FSTMode() As String
        Get
            If rrbFSTMCO.IsChecked = True Then
                If chkFSTPerc.Checked Then
                    Return "MCP"
                Else
                    Return "MCO"
                End If
            Else
                If chkFSTPerc.Checked Then
                    Return "REP"
                Else
                    Return "REL"
                End If
            End If
        End Get
        Set(ByVal value As String)
            ' Follows the same order and REP fallback as the MCLMode setter. For MCP, checking
            ' rrbFSTMCO first lets its toggle handler clear the box before it is ticked again.
            If value = "MCO" Then
                rrbFSTMCO.IsChecked = True
                chkFSTPerc.Checked = False
            ElseIf value = "REL" Then
                rrbFSTREL.IsChecked = True
                chkFSTPerc.Checked = False
            ElseIf value = "MCP" Then
                rrbFSTMCO.IsChecked = True
                chkFSTPerc.Checked = True
            ElseIf value = "REP" Then
                rrbFSTREL.IsChecked = True
                chkFSTPerc.Checked = True
            Else
                rrbFSTREL.IsChecked = True
                chkFSTPerc.Checked = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Adds SAT and DIF choices that have no percentage variant. If none of the four radio buttons
    ''' is checked, the getter still returns SAT.
    ''' </summary>
    Public Property SATMode() As String
        Get
            If rrbSATMCO.IsChecked = True Then
                If chkSATPerc.Checked Then
                    Return "MCP"
                Else
                    Return "MCO"
                End If
            ElseIf rrbSATREL.IsChecked = True Then
                If chkSATPerc.Checked Then
                    Return "REP"
                Else
                    Return "REL"
                End If
            ElseIf rrbSATSAT.IsChecked = True Then
                Return "SAT"
            ElseIf rrbSATDIF.IsChecked = True Then
                Return "DIF"
            Else
                Return "SAT"
            End If
        End Get
        Set(ByVal value As String)
            If value = "MCO" Then
                rrbSATMCO.IsChecked = True
                chkSATPerc.Checked = False
            ElseIf value = "REL" Then
                rrbSATREL.IsChecked = True
                chkSATPerc.Checked = False
            ElseIf value = "MCP" Then
                rrbSATMCO.IsChecked = True
                chkSATPerc.Checked = True
            ElseIf value = "REP" Then
                rrbSATREL.IsChecked = True
                chkSATPerc.Checked = True
            ElseIf value = "SAT" Then
                ' SAT and DIF leave chkSATPerc untouched here, because their toggle handlers clear
                ' it when the button becomes checked. Unknown codes select SAT.
                rrbSATSAT.IsChecked = True
            ElseIf value = "DIF" Then
                rrbSATDIF.IsChecked = True
            Else
                rrbSATSAT.IsChecked = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' InitializeComponent must run first because it creates pbAccept and ttMain, which the tooltip
    ''' call then uses.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ttMain.SetToolTip(pbAccept, My.Resources.E_ttMainSetToolTipStart)
    End Sub

#Region " Respond to mode changes below synching MODE and %'s "
    ''' <summary>
    ''' Each handler below unchecks the percentage box when its radio button turns on, because these
    ''' choices have no percentage form. The REL buttons are not handled here, so switching to REL
    ''' keeps a ticked box, which gives REP.
    ''' </summary>
    Private Sub rrbMCOMCO_ToggleStateChanged(sender As System.Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rrbMCOMCO.ToggleStateChanged
        If rrbMCOMCO.IsChecked Then
            chkMCOPerc.Checked = False
        End If
    End Sub
    Private Sub rrbMCLMCO_ToggleStateChanged(sender As System.Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rrbMCLMCO.ToggleStateChanged
        If rrbMCLMCO.IsChecked Then
            chkMCLPerc.Checked = False
        End If
    End Sub
    Private Sub rrbSATMCO_ToggleStateChanged(sender As System.Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rrbSATMCO.ToggleStateChanged
        If rrbSATMCO.IsChecked Then
            chkSATPerc.Checked = False
        End If
    End Sub
    Private Sub rrbSATSAT_ToggleStateChanged(sender As System.Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rrbSATSAT.ToggleStateChanged
        If rrbSATSAT.IsChecked Then
            chkSATPerc.Checked = False
        End If
    End Sub
    Private Sub rrbSATDIF_ToggleStateChanged(sender As System.Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rrbSATDIF.ToggleStateChanged
        If rrbSATDIF.IsChecked Then
            chkSATPerc.Checked = False
        End If
    End Sub
    Private Sub rrbFSTMCO_ToggleStateChanged(sender As System.Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles rrbFSTMCO.ToggleStateChanged
        If rrbFSTMCO.IsChecked Then
            chkFSTPerc.Checked = False
        End If
    End Sub
#End Region

    Private pr_resizeSet As Boolean = False

    ''' <summary>
    ''' Reads every mode property at click time, so listeners receive the control's current state as
    ''' codes. The event also carries the attach-report flag and the raw text of the five email
    ''' boxes, without checking them.
    ''' </summary>
    Private Sub pbAccept_Click(sender As System.Object, e As System.EventArgs) Handles pbAccept.Click
        RaiseEvent OnSelect(ExportType, MCOMode, MCCMode, FSTMode, MCLMode, SATMode, chkAttachReport.Checked, rtbEmail1.Text, rtbEmail2.Text, rtbEmail3.Text, rtbEmail4.Text, rtbEmail5.Text)
    End Sub


#Region " Color of buttons on mouse interface "
    ''' <summary>
    ''' Gives press feedback: LightGray while the button is held, Silver on hover and after release,
    ''' and WhiteSmoke once the pointer leaves.
    ''' </summary>
    Private Sub pbAccept_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseDown
        pbAccept.BackColor = Color.LightGray
    End Sub
    Private Sub pbAccept_MouseEnter(sender As System.Object, e As System.EventArgs) Handles pbAccept.MouseEnter
        pbAccept.BackColor = Color.Silver
    End Sub
    Private Sub pbAccept_MouseLeave(sender As System.Object, e As System.EventArgs) Handles pbAccept.MouseLeave
        pbAccept.BackColor = Color.WhiteSmoke
    End Sub
    Private Sub pbAccept_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseUp
        pbAccept.BackColor = Color.Silver
    End Sub

#End Region

End Class
End Namespace
