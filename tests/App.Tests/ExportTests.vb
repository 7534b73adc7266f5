Imports DA.Devices.Controls
Imports Telerik.WinControls.UI
Imports Xunit

Public Class ExportTests

    <Fact>
    Public Sub Accept_SendsTheChoicesToOnSelect()
        Dim vPopUp As New ucDAQExport()
        Dim vForm As Form = Host(vPopUp)
        vPopUp.ExportType = "csv,xls"
        vPopUp.MCOMode = "REP"
        vPopUp.SATMode = "DIF"
        Ctl(Of RadTextBox)(vPopUp, "rtbEmail1").Text = "lab@example.org"
        Dim vSelected As String = Nothing
        AddHandler vPopUp.OnSelect, Sub(pType, pMCO, pMCC, pFST, pMCL, pSAT, pAttach, pE1, pE2, pE3, pE4, pE5)
                                        vSelected = String.Join("|", pType, pMCO, pSAT, pE1)
                                    End Sub
        Click(Ctl(Of PictureBox)(vPopUp, "pbAccept"))
        vForm.Dispose()
        Assert.Equal("xls,csv|REP|DIF|lab@example.org", vSelected)
    End Sub

    ''' <summary>
    ''' The mode codes: the radio choice with the percentage box (MCO/REL become MCP/REP), and
    ''' choosing the plain mode again clears the percentage.
    ''' </summary>
    <Fact>
    Public Sub Modes_CombineChoiceAndPercentage()
        Dim vPopUp As New ucDAQExport()
        Dim vForm As Form = Host(vPopUp)
        vPopUp.MCOMode = "MCP"
        Dim vPercent As String = vPopUp.MCOMode
        vPopUp.MCOMode = "REL"
        Dim vRelative As String = vPopUp.MCOMode
        vPopUp.MCOMode = "REP"
        Ctl(Of RadRadioButton)(vPopUp, "rrbMCOMCO").IsChecked = True
        Dim vBack As String = vPopUp.MCOMode
        vForm.Dispose()
        Assert.Equal("MCP", vPercent)
        Assert.Equal("REL", vRelative)
        Assert.Equal("MCO", vBack)
    End Sub

End Class
