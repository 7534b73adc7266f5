Imports DA.Controls
Imports Xunit

Public Class GraphicXYTests

    ''' <summary>
    ''' The XY chart as the graph control fills it: fixed X scale, series of points, automatic Y
    ''' scale rounded out to a 1-2-5 step; points beyond one span outside the scale are dropped.
    ''' </summary>
    <Fact>
    Public Sub Chart_ScalesAndSeries()
        Dim vGraphic As New ucGraphicXY()
        vGraphic.Size = New Size(400, 300)
        vGraphic.ChangeXScale(0, 100, 10, "s")
        vGraphic.ChangeYScale(0, 50, 5, "µS")
        Dim vSeries As Object = vGraphic.GetNewSeries("WINE")
        vGraphic.AddPoint(10, 12, vSeries)
        vGraphic.AddPoint(50, 37, vSeries)
        vGraphic.AddPoint(500, 20, vSeries)
        vGraphic.AddSeries(vSeries)
        vGraphic.AutoYScale = True
        vGraphic.UpdateGraphic()

        Assert.Equal(1, vGraphic.SeriesCount)
        Assert.Equal(New Decimal() {0, 100, 10, 10, 40, 5}, New Decimal() {vGraphic.XMin, vGraphic.XMax, vGraphic.XStep, vGraphic.YMin, vGraphic.YMax, vGraphic.YStep})

        ' The series is drawn in its own colour.
        Dim vColor As Color = vGraphic.GraphicFunctions.SeriesColor(0)
        Dim vFound As Boolean = False
        Using vImage As New Bitmap(400, 300)
            Using vCanvas As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(vImage)
                vGraphic.GraphicFunctions.Draw(vCanvas, New Rectangle(0, 0, 400, 300))
            End Using
            For vX As Integer = 0 To 399
                For vY As Integer = 0 To 299
                    If vImage.GetPixel(vX, vY).ToArgb() = vColor.ToArgb() Then vFound = True
                Next
            Next
        End Using
        Assert.True(vFound)
        vGraphic.ClearGraphic()
        Assert.Equal(0, vGraphic.SeriesCount)
    End Sub

End Class
