' A user control that stretches a chart control, rchGraphic, over its whole area and forwards
' nearly every charting call to a daBaseGraphicXY helper built over that chart in the constructor.
' Resizing the control resizes the chart, and the chart's own resize then makes the helper
' reposition its labels. Point and mark additions are first filtered against a band around the
' current axis ranges. Exceptions from adding, updating and label adjustment are swallowed. Series
' objects come from GetNewSeries or GetNewSeries2 and are passed back into AddSeries and the point
' and mark methods.
Namespace DA.Controls
Public Class ucGraphicXY

    ''' <summary>
    ''' Stays Nothing until the end of the constructor, so anything that can run earlier must check
    ''' it before use.
    ''' </summary>
    Protected pr_graphicFunctions As DA.Controls.Graphics.daBaseGraphicXY
    ''' <summary>
    ''' Raised just before and just after the chart is resized to match the control, so listeners
    ''' can act on either side of that change.
    ''' </summary>
    Public Event OnBeforeResize()
    Public Event OnAfterResize()

    Public ReadOnly Property GraphicFunctions() As DA.Controls.Graphics.daBaseGraphicXY
        Get
            Return pr_graphicFunctions
        End Get
    End Property

    Public Property EmptyMessage() As String
        Get
            Return pr_graphicFunctions.EmptyMessage
        End Get
        Set(ByVal Value As String)
            pr_graphicFunctions.EmptyMessage = Value
        End Set
    End Property

    Public Property Title() As String
        Get
            Return pr_graphicFunctions.Title
        End Get
        Set(ByVal Value As String)
            ' The chart is refreshed so a new title shows at once; setting EmptyMessage does not
            ' refresh.
            pr_graphicFunctions.Title = Value
            rchGraphic.Refresh()
        End Set
    End Property

    Private Sub ucGraphicXY_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        RaiseEvent OnBeforeResize()
        ' Setting the chart size here fires rchGraphic_Resize, which in turn makes the helper
        ' realign its labels.
        rchGraphic.Width = Me.Width
        rchGraphic.Height = Me.Height
        RaiseEvent OnAfterResize()
    End Sub

    Sub AddPoint(ByVal pX As Decimal, ByVal pY As Decimal, ByRef pSeries As Object)
        Try
            ' A point is kept only if it lies within the axis range widened by one full span on
            ' each side. With XMin 0 and XMax 10 the span is 10, so X from -10 to 20 passes.
            ' Points outside are dropped silently, and any exception from the helper is ignored
            ' too.
            If pX <= (pr_graphicFunctions.XMax + (pr_graphicFunctions.XMax - pr_graphicFunctions.XMin)) And _
                              pX >= (pr_graphicFunctions.XMin - (pr_graphicFunctions.XMax - pr_graphicFunctions.XMin)) And _
                              pY <= (pr_graphicFunctions.YMax + (pr_graphicFunctions.YMax - pr_graphicFunctions.YMin)) And _
                              pY >= (pr_graphicFunctions.YMin - (pr_graphicFunctions.YMax - pr_graphicFunctions.YMin)) Then
                pr_graphicFunctions.AddPoint(pX, pY, pSeries)
            End If
        Catch ex As Exception

        End Try
    End Sub
    Sub AddPoint2(ByVal pX As Decimal, ByVal pY As Decimal, ByRef pSeries As Object)
        Try
            ' The X test matches AddPoint, but Y is checked against the secondary range YMin2 and
            ' YMax2. The point still goes through the same helper AddPoint call.
            If pX <= (pr_graphicFunctions.XMax + (pr_graphicFunctions.XMax - pr_graphicFunctions.XMin)) And _
                              pX >= (pr_graphicFunctions.XMin - (pr_graphicFunctions.XMax - pr_graphicFunctions.XMin)) And _
                              pY <= (pr_graphicFunctions.YMax2 + (pr_graphicFunctions.YMax2 - pr_graphicFunctions.YMin2)) And _
                              pY >= (pr_graphicFunctions.YMin2 - (pr_graphicFunctions.YMax2 - pr_graphicFunctions.YMin2)) Then
                pr_graphicFunctions.AddPoint(pX, pY, pSeries)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Sub AddMark(ByVal pX As Decimal, ByVal pY As Decimal, ByRef pSeries As Object, ByVal pText As String)
        Try
            ' Uses the same primary-axis band as AddPoint, then adds a point labelled with pText.
            If pX <= (pr_graphicFunctions.XMax + (pr_graphicFunctions.XMax - pr_graphicFunctions.XMin)) And _
                              pX >= (pr_graphicFunctions.XMin - (pr_graphicFunctions.XMax - pr_graphicFunctions.XMin)) And _
                              pY <= (pr_graphicFunctions.YMax + (pr_graphicFunctions.YMax - pr_graphicFunctions.YMin)) And _
                              pY >= (pr_graphicFunctions.YMin - (pr_graphicFunctions.YMax - pr_graphicFunctions.YMin)) Then
                pr_graphicFunctions.AddMark(pX, pY, pSeries, pText)
            End If
        Catch ex As Exception

        End Try
    End Sub
    Sub AddMark2(ByVal pX As Decimal, ByVal pY As Decimal, ByRef pSeries As Object, ByVal pText As String)
        Try
            ' Uses the same secondary Y band as AddPoint2 before adding the labelled mark.
            If pX <= (pr_graphicFunctions.XMax + (pr_graphicFunctions.XMax - pr_graphicFunctions.XMin)) And _
                              pX >= (pr_graphicFunctions.XMin - (pr_graphicFunctions.XMax - pr_graphicFunctions.XMin)) And _
                              pY <= (pr_graphicFunctions.YMax2 + (pr_graphicFunctions.YMax2 - pr_graphicFunctions.YMin2)) And _
                              pY >= (pr_graphicFunctions.YMin2 - (pr_graphicFunctions.YMax2 - pr_graphicFunctions.YMin2)) Then
                pr_graphicFunctions.AddMark(pX, pY, pSeries, pText)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Sub ClearGraphic()
        pr_graphicFunctions.ClearGraphic()
        ' The refresh makes the cleared chart visible straight away.
        rchGraphic.Refresh()
    End Sub

    ReadOnly Property SeriesCount() As Integer
        Get
            Return pr_graphicFunctions.SeriesCount
        End Get
    End Property

    Function GetNewSeries(ByVal pName As String) As Object
        Return pr_graphicFunctions.GetNewSeries(pName)
    End Function
    Function GetNewSeries2(ByVal pName As String) As Object
        Return pr_graphicFunctions.GetNewSeries2(pName)
    End Function

    Sub AddSeries(ByRef pSeries As Object)
        pr_graphicFunctions.AddSeries(pSeries)
    End Sub

    Property AutoXScale() As Boolean
        Get
            Return pr_graphicFunctions.AutoXScale
        End Get
        Set(ByVal value As Boolean)
            pr_graphicFunctions.AutoXScale = value
        End Set
    End Property

    ReadOnly Property XMin() As Decimal
        Get
            Return pr_graphicFunctions.XMin
        End Get
    End Property

    ReadOnly Property XMax() As Decimal
        Get
            Return pr_graphicFunctions.XMax
        End Get
    End Property

    ReadOnly Property XStep() As Decimal
        Get
            Return pr_graphicFunctions.XStep
        End Get
    End Property
    ''' <summary>
    ''' Unlike ClearZones, this only passes the new scale to the helper and does not refresh the
    ''' chart.
    ''' </summary>
    Sub ChangeXScale(ByVal pMinValue As Decimal, ByVal pMaxValue As Decimal, ByVal pStepValue As Decimal, ByVal pLabel As String)
        pr_graphicFunctions.ChangeXScale(pMinValue, pMaxValue, pStepValue, pLabel)
    End Sub
    Property AutoYScale() As Boolean
        Get
            Return pr_graphicFunctions.AutoYScale
        End Get
        Set(ByVal value As Boolean)
            pr_graphicFunctions.AutoYScale = value
        End Set
    End Property

    ReadOnly Property YMin() As Decimal
        Get
            Return pr_graphicFunctions.YMin
        End Get
    End Property

    ReadOnly Property YMax() As Decimal
        Get
            Return pr_graphicFunctions.YMax
        End Get
    End Property

    ReadOnly Property YStep() As Decimal
        Get
            Return pr_graphicFunctions.YStep
        End Get
    End Property
    Sub ChangeYScale(ByVal pMinValue As Decimal, ByVal pMaxValue As Decimal, ByVal pStepValue As Decimal, ByVal pLabel As String)
        pr_graphicFunctions.ChangeYScale(pMinValue, pMaxValue, pStepValue, pLabel)
    End Sub
    ''' <summary>
    ''' Sets the scale whose range, through YMin2 and YMax2, filters AddPoint2 and AddMark2.
    ''' </summary>
    Sub ChangeY2Scale(ByVal pMinValue As Decimal, ByVal pMaxValue As Decimal, ByVal pStepValue As Decimal, ByVal pLabel As String)
        pr_graphicFunctions.ChangeY2Scale(pMinValue, pMaxValue, pStepValue, pLabel)
    End Sub

    Sub ClearZones()
        pr_graphicFunctions.ClearZones()
        ' The refresh redraws the chart without the removed zones. The zone-adding methods and
        ' RemoveLastZone do not refresh the chart.
        rchGraphic.Refresh()
    End Sub

    ''' <summary>
    ''' The zone is bounded on both axes. pBold and pTextColor are passed through to the helper
    ''' unchanged.
    ''' </summary>
    Sub AddZone(ByVal pStartX As Decimal, ByVal pEndX As Decimal, ByVal pStartY As Decimal, ByVal pEndY As Decimal, ByVal pColor As Color, ByVal pLabel As String, Optional ByVal pBold As Boolean = False, Optional ByVal pTextColor As Boolean = False)
        pr_graphicFunctions.AddZone(pStartX, pEndX, pStartY, pEndY, pColor, pLabel, pBold, pTextColor)
    End Sub

    Sub AddYZone(ByVal pStartY As Decimal, ByVal pEndY As Decimal, ByVal pColor As Color, ByVal pLabel As String, Optional ByVal pBold As Boolean = False)
        pr_graphicFunctions.AddYZone(pStartY, pEndY, pColor, pLabel, pBold)
    End Sub

    Sub RemoveLastZone()
        pr_graphicFunctions.RemoveLastZone()
    End Sub

    Sub AddXZone(ByVal pStartX As Decimal, ByVal pEndX As Decimal, ByVal pColor As Color, ByVal pLabel As String, Optional ByVal pBold As Boolean = False)
        pr_graphicFunctions.AddXZone(pStartX, pEndX, pColor, pLabel, pBold)
    End Sub

    Sub UpdateGraphic(Optional ByVal pAdjustLabels As Boolean = True)
        ' The chart is refreshed both before and after the helper update, and any failure leaves
        ' the chart as it is without raising an error.
        Try
            rchGraphic.Refresh()
            pr_graphicFunctions.UpdateGraphic(pAdjustLabels)
            rchGraphic.Refresh()
        Catch ex As Exception

        End Try

    End Sub

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        rchGraphic.Top = 0
        ' The chart is placed at the control's origin and given the control's size before the
        ' helper exists.
        rchGraphic.Left = 0
        rchGraphic.Width = Me.Width
        rchGraphic.Height = Me.Height
        ' The helper is created last, so resize events fired during the steps above find
        ' pr_graphicFunctions still Nothing.
        pr_graphicFunctions = New DA.Controls.Graphics.daBaseGraphicXY(rchGraphic, "uc")

    End Sub

    Private Sub rchGraphic_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles rchGraphic.Resize
        ' This guard skips label adjustment while the helper has not been created yet, as during
        ' the constructor's size changes.
        If pr_graphicFunctions Is Nothing = False Then
            Try
                rchGraphic.Refresh()
                ' Labels are realigned after every chart size change, and errors from this are
                ' ignored.
                pr_graphicFunctions.AdjustLabelsPosition()
            Catch ex As Exception

            End Try
        End If

    End Sub
End Class
End Namespace
