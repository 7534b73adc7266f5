Namespace Devices.Data
Public Class daDAQAnalysisSample

    ''' <summary>
    ''' Unmeasured readings start at this marker, not zero, so checks for a missing value must
    ''' compare against it.
    ''' </summary>
    Protected Const CO_INVALID As Int32 = 88888

    ''' <summary>Type of sample i.e. Fab or Yarn</summary>
    Public AnalysisType As String = ""

    ''' <summary>Sample lot # or an in/out machine tag #.</summary>
    Public SampleNumber As Int32 = 0

    ''' <summary>Date/time of analysis</summary>
    Public SampleDateTime As Date = Now()

    ''' <summary>Number format for MC measurement unit.</summary>
    Public MCScaleFormat As String

    ''' <summary>Trimmed Average moisture content of material.</summary>
    Public MCMeasure As Decimal = CO_INVALID

    ''' <summary>Temperature value from last MC measurement (C).</summary>
    Public MCTemperature As Decimal = CO_INVALID

    ''' <summary>Number format for SAT measurement unit.</summary>
    ''' <remarks>Can be different than MC Scale.</remarks>
    Public SATScaleFormat As String

    ''' <summary>Single temperature average value (not trimmed) of material (C).</summary>
    Public SATMeasureWithKHT As Decimal = CO_INVALID

    ''' <summary>Single temperature average value (trimmed) of material (C).</summary>
    Public SATMeasureWithoutKHT As Decimal = CO_INVALID

    ''' <summary>
    ''' Unlike the other readings, this starts at 0 rather than the invalid marker.
    ''' </summary>
    Public SampleTemperature As Decimal

    Public Sub New()
        ' Whole-number format, so 12.6 displays as "13".
        MCScaleFormat = "#####0"
        SATScaleFormat = "#####0"
    End Sub

End Class
End Namespace
