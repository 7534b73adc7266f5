' Exposes the export settings held in this control's check boxes, radio buttons and text boxes as
' plain properties. A caller can read the current choices and later write them back. Each getter
' reads control state directly and each setter writes it, so no separate state is stored. Export
' formats travel as one comma-separated string, and the mode travels as a four-letter-code built
' from one radio pair plus one check box.
Namespace DA.Devices.Controls
Partial Public Class ucDAQExport
    Inherits System.Windows.Forms.UserControl

#Region "Interface"

#Region "Properties"

    Public Property ExportType() As String '"xls,pdf,csv"
        Get
            ' Every checked format adds a leading comma, in the fixed order xls, pdf, csv,
            ' whatever order the setter received; e.g. xls and csv checked gives ",xls,csv".
            Dim sResult As String = ""
            If rcbXls.IsChecked Then
                sResult &= ",xls"
            End If

            If rcbPdf.IsChecked Then
                sResult &= ",pdf"
            End If

            If rcbCsv.IsChecked Then
                sResult &= ",csv"
            End If


            ' Only a non-empty result is trimmed, so ",xls,csv" becomes "xls,csv"; Substring(1) on
            ' an empty string would throw, so nothing checked returns "".
            If sResult > "" Then
                Return sResult.Substring(1)
            Else
                Return sResult
            End If
        End Get
        Set(ByVal sValue As String) '"xls,pdf,csv"

            ' All boxes are cleared first so the new value replaces the old selection rather than
            ' adding to it.
            rcbXls.IsChecked = False
            rcbPdf.IsChecked = False
            rcbCsv.IsChecked = False

            If sValue > "" Then
                Dim asTypes() As String = sValue.Split(","c)

                ' Tokens are compared as they stand without trimming, so "xls, pdf" checks only
                ' xls; unknown and repeated tokens are harmless.
                For i As Integer = 0 To asTypes.Length - 1
                    If asTypes(i) = "pdf" Then
                        rcbPdf.IsChecked = True
                    ElseIf asTypes(i) = "xls" Then
                        rcbXls.IsChecked = True
                    ElseIf asTypes(i) = "csv" Then
                        rcbCsv.IsChecked = True
                    End If
                Next

            End If
        End Set
    End Property

    Public Property AttachReport() As Boolean
        Get
            Return chkAttachReport.Checked
        End Get
        Set(ByVal bValue As Boolean)
            chkAttachReport.Checked = bValue
        End Set
    End Property

    ''' <summary>
    ''' Text is passed through as entered, with no validation or trimming.
    ''' </summary>
    Public Property Email1() As String
        Get
            Return rtbEmail1.Text
        End Get
        Set(ByVal sValue As String)
            rtbEmail1.Text = sValue
        End Set
    End Property

    Public Property Email2() As String
        Get
            Return rtbEmail2.Text
        End Get
        Set(ByVal sValue As String)
            rtbEmail2.Text = sValue
        End Set
    End Property

    Public Property Email3() As String
        Get
            Return rtbEmail3.Text
        End Get
        Set(ByVal sValue As String)
            rtbEmail3.Text = sValue
        End Set
    End Property

    Public Property Email4() As String
        Get
            Return rtbEmail4.Text
        End Get
        Set(ByVal sValue As String)
            rtbEmail4.Text = sValue
        End Set
    End Property

    Public Property Email5() As String
        Get
            Return rtbEmail5.Text
        End Get
        Set(ByVal sValue As String)
            rtbEmail5.Text = sValue
        End Set
    End Property

    Public Property MCOMode() As String
        Get
            ' The radio pair picks MCO/MCP versus REL/REP, and the check box picks the P form of
            ' each.
            If rrbMCOMCO.IsChecked Then
                If chkMCOPerc.Checked Then
                    Return "MCP"
                Else
                    Return "MCO"
                End If
            Else
                If chkMCOPerc.Checked Then
                    Return "REP"
                Else
                    Return "REL"
                End If
            End If
        End Get
        Set(ByVal sValue As String)
            If sValue = "MCO" Then
                rrbMCOMCO.IsChecked = True
                chkMCOPerc.Checked = False
            ElseIf sValue = "REL" Then
                rrbMCOREL.IsChecked = True
                chkMCOPerc.Checked = False
            ElseIf sValue = "MCP" Then
                rrbMCOMCO.IsChecked = True
                chkMCOPerc.Checked = True
            ElseIf sValue = "REP" Then
                rrbMCOREL.IsChecked = True
                chkMCOPerc.Checked = True
            Else
                ' Any unrecognised value, including an empty string, falls back to the same state
                ' as "REP", so the getter then returns "REP".
                rrbMCOREL.IsChecked = True
                chkMCOPerc.Checked = True
            End If

        End Set
    End Property

#End Region ' Properties

#Region "Events"

#End Region ' Events

#End Region ' Interface

End Class
' of Namespace
End Namespace
