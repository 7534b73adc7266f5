Imports DA.Devices.Controls
Imports Telerik.WinControls.UI
Imports Xunit

''' <summary>
''' Checks that clicking accept on the export pop-up raises OnSelect with the user's choices. A
''' radio button chosen on screen overrides the stored MCO mode, while the stored SAT mode and the
''' typed e-mail pass through unchanged.
''' </summary>
Public Class ExportTests

    <Fact>
    Public Sub Accept_SendsTheChoicesToOnSelect()
        Dim vPopUp As New ucDAQExport()
        Dim vForm As Form = Host(vPopUp)
        vPopUp.ExportType = "csv,xls"
        vPopUp.MCOMode = "REP"
        vPopUp.SATMode = "DIF"
        ' The plain MCO chosen over the stored REP clears the percentage.
        Ctl(Of RadRadioButton)(vPopUp, "rrbMCOMCO").IsChecked = True
        Ctl(Of RadTextBox)(vPopUp, "rtbEmail1").Text = "lab@example.org"
        Dim vSelected As String = Nothing
        AddHandler vPopUp.OnSelect, Sub(pType, pMCO, pMCC, pFST, pMCL, pSAT, pAttach, pE1, pE2, pE3, pE4, pE5)
                                        vSelected = String.Join("|", pType, pMCO, pSAT, pE1)
                                    End Sub
        Click(Ctl(Of PictureBox)(vPopUp, "pbAccept"))
        vForm.Dispose()
        ' The export types are expected as xls,csv although they were set as csv,xls, so accept
        ' sends them in its own order rather than the stored one.
        Assert.Equal("xls,csv|MCO|DIF|lab@example.org", vSelected)
    End Sub

End Class
