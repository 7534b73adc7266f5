' Hosts the public API of a user control for starting an analysis, layered over radio buttons,
' text boxes and a project combo box. Sample-setting properties keep a current value that serves
' as the fallback for the matching requested value, and each requested setter recomputes a
' duration. Set the Current… properties before the plain ones so that empty input falls back to a
' value that is already loaded. Sample types are filtered against a mapping table by the selected
' analysis type.
Namespace DA.Devices.Controls
Partial Class ucDAQStartAnalysis
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Empties the message and both input boxes and sets the temperature choice back to the 30
    ''' radio button.
    ''' </summary>
    Public Sub Clear()
        rlMessage.Text = ""
        rtbSample.Text = ""
        rtbIPT.Text = ""
        rrb30.IsChecked = True
    End Sub

    Public ReadOnly Property AnalysisType() As String
        Get
            Return pr_analysisType
        End Get
    End Property

    Public Property FilterNames() As Boolean
        Get
            Return pr_filterNames
        End Get
        Set(value As Boolean)
            pr_filterNames = value
        End Set
    End Property

    Public Property CurrentWorkingTemperature() As Decimal
        Get
            Return pr_currentWorkingTemperature
        End Get
        Set(value As Decimal)
            pr_currentWorkingTemperature = value
        End Set
    End Property

    Public Property CurrentMCCTemperature() As String
        Get
            Return CStr(pr_currentMCCTemperature)
        End Get
        Set(value As String)
            ' CDec throws on empty or non-numeric text. Only a value of exactly 30 selects rrb30,
            ' so "25" and "28.5" both select rrb25.
            pr_currentMCCTemperature = CDec(value)
            If pr_currentMCCTemperature = 30 Then
                rrb30.IsChecked = True
            Else
                rrb25.IsChecked = True
            End If
        End Set
    End Property

    Public Property CurrentMCOSampleTime() As String
        Get
            Return pr_currentSampleTime
        End Get
        Set(value As String)
            pr_currentSampleTime = value
        End Set
    End Property

    Public Property CurrentMCOSampleMemories() As String
        Get
            Return pr_currentSampleMemories
        End Get
        Set(value As String)
            pr_currentSampleMemories = value
        End Set
    End Property

    Public Property CurrentMCLSampleMax() As String
        Get
            Return pr_currentSampleMCLMax
        End Get
        Set(value As String)
            pr_currentSampleMCLMax = value
        End Set
    End Property

    Public Property MCOSampleTime() As String
        Get
            Return pr_sampleTime
        End Get
        Set(value As String)
            pr_sampleTime = value
            ' Empty input falls back to the current value, for example "" becomes a loaded
            ' CurrentMCOSampleTime of "10", and then the duration is recomputed.
            If pr_sampleTime = "" Then pr_sampleTime = pr_currentSampleTime
            prs_calculateDuration()
        End Set
    End Property

    Public Property MCOSampleMemories() As String
        Get
            Return pr_sampleMemories
        End Get
        Set(value As String)
            pr_sampleMemories = value
            ' Like MCOSampleTime, empty input takes the current memories value before the duration
            ' is recomputed.
            If pr_sampleMemories = "" Then pr_sampleMemories = pr_currentSampleMemories
            prs_calculateDuration()
        End Set
    End Property

    Public Property MCLSampleMax() As String
        Get
            Return pr_sampleMCLMax
        End Get
        Set(value As String)
            pr_sampleMCLMax = value
            ' Like MCOSampleTime, empty input takes the current maximum before the duration is
            ' recomputed.
            If pr_sampleMCLMax = "" Then pr_sampleMCLMax = pr_currentSampleMCLMax
            prs_calculateDuration()
        End Set
    End Property

    Public Property Preset() As Boolean
        Get
            Return pr_preset
        End Get
        Set(value As Boolean)
            pr_preset = value
        End Set
    End Property

    Public Property ProjectsDT() As DataTable
        Get
            Return CType(rcbProject.DataSource, DataTable)
        End Get
        Set(value As DataTable)
            rcbProject.DataSource = value
            ' In VB, Nothing compares equal to "", so this test passes only for non-empty project
            ' text. The first item whose display text matches is selected, and Exit Property skips
            ' the rest of the list.
            If pr_projectText > "" Then
                For i As Integer = 0 To rcbProject.Items.Count - 1
                    If rcbProject.GetItemText(rcbProject.Items(i)) = pr_projectText Then
                        rcbProject.SelectedIndex = i
                        Exit Property
                    End If
                Next
            End If
        End Set
    End Property

    Public Property AnalysisTypeSampleTypeDT() As DataTable
        Get
            Return pr_analysisTypeSampleType
        End Get
        Set(value As DataTable)
            pr_analysisTypeSampleType = value
        End Set
    End Property

    Protected Function prf_getSampleTypesEnabled() As DataTable
        Dim dt As DataTable
        Dim rows() As DataRow
        If pr_sampletypesDT Is Nothing Then
            Return Nothing
        Else
            ' Clone copies only the schema. With no analysis type or no mapping table, the result
            ' is an empty table with the same columns.
            dt = pr_sampletypesDT.Clone()
            If pr_analysisType > "" AndAlso pr_analysisTypeSampleType IsNot Nothing Then
                For Each row As Object In pr_sampletypesDT.Rows
                    ' A row is kept if at least one mapping row pairs its typId with the current
                    ' type. For example, typId 3 and type X give the filter "typId = 3 and anaType
                    ' = 'X'".
                    rows = pr_analysisTypeSampleType.Select("typId = " & CStr(row("typId")) & " and anaType = '" & pr_analysisType & "'")
                    If rows IsNot Nothing AndAlso rows.Length > 0 Then
                        dt.ImportRow(CType(row, DataRow))
                    End If
                Next
            End If
            Return dt
        End If
    End Function
End Class
End Namespace
