Imports ValdaVo.MyResources
Imports System
Imports System.IO
Namespace ValdaVo.Localization
''' <summary>
''' Holds the caption strings for a header section, one property per label, plus a logo reference. A
''' new instance starts with the English captions, but labLogo stays Nothing until
''' GetHeadersLocalization fills it.
''' </summary>
Public Class localHeaders
    Public Property labLogo As String
    Public Property labISTCAnalysis As String
    Public Property labSampleType As String
    Public Property labStartMeasure As String
    ''' <summary>
    ''' The plain Precipitation labels carry conductivity units (μS), while the Perc variants carry
    ''' percentages. The 4, 24, 48 and INF suffixes match the "at 4h", "at 24h", "at 48h" and "at
    ''' INF" texts assigned to them.
    ''' </summary>
    Public Property labPrecipitation As String
    Public Property labPrecipitation4 As String
    Public Property labPrecipitation24 As String
    Public Property labPrecipitation48 As String
    Public Property labPrecipitationINF As String
    Public Property labPrecipitationPerc As String
    Public Property labPrecipitationPerc4 As String
    Public Property labPrecipitationPerc24 As String
    Public Property labPrecipitationPerc48 As String
    Public Property labPrecipitationPercINF As String

    ''' <summary>
    ''' Builds one localHeaders for the language code in pLanguage and returns it as the only item
    ''' of a new list, so callers always receive exactly one item. pLanguage has no declared type,
    ''' and its value is compared with the listed strings such as "it" or "it-IT". Any other value,
    ''' for example "en", "it-CH" or an empty string, keeps the English defaults.
    ''' </summary>
    Public Shared Function GetHeadersLocalization(pLanguage) As List(Of localHeaders)
        Dim mList As New List(Of localHeaders)
        Dim mMissingLocal As New localHeaders
        ' Looks for the logo in a fixed order: gif, then png, in the parent folder of the common
        ' application data path; then gif, then png, in the executable's folder. The first file
        ' that exists wins.
        If File.Exists(Path.Combine(Path.GetDirectoryName(Application.CommonAppDataPath), "logo.gif")) Then
            mMissingLocal.labLogo = "file:///" & Path.Combine(Path.GetDirectoryName(Application.CommonAppDataPath), "logo.gif")
        ElseIf File.Exists(Path.Combine(Path.GetDirectoryName(Application.CommonAppDataPath), "logo.png")) Then
            mMissingLocal.labLogo = "file:///" & Path.Combine(Path.GetDirectoryName(Application.CommonAppDataPath), "logo.png")
        ElseIf File.Exists(Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "logo.gif")) Then
            mMissingLocal.labLogo = "file:///" & Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "logo.gif")
        ElseIf File.Exists(Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "logo.png")) Then
            mMissingLocal.labLogo = "file:///" & Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "logo.png")
        Else
            mMissingLocal.labLogo = "file:///" & Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "logo.gif")
        End If

        ' Because New has already applied the English captions, each branch only overwrites
        ' labels. labLogo, set above, is untouched by every branch.
        Select Case pLanguage
            Case "it", "it-IT"
                mMissingLocal.labISTCAnalysis = "ANALISI ISTC"
                mMissingLocal.labSampleType = "Tipo di vino:"
                mMissingLocal.labStartMeasure = "Conduttività iniziale (μS):"
                mMissingLocal.labPrecipitationPerc = "Abbattimento (%):"
                mMissingLocal.labPrecipitationPerc4 = "Abbattimento a 4h (%):"
                mMissingLocal.labPrecipitationPerc24 = "Abbattimento a 24h (%):"
                mMissingLocal.labPrecipitationPerc48 = "Abbattimento a 48h (%):"
                mMissingLocal.labPrecipitationPercINF = "Abbattimento a INF (%):"
                mMissingLocal.labPrecipitation = "Abbattimento (μS):"
                mMissingLocal.labPrecipitation4 = "Abbattimento a 4h (μS):"
                mMissingLocal.labPrecipitation24 = "Abbattimento a 24h (μS):"
                mMissingLocal.labPrecipitation48 = "Abbattimento a 48h (μS):"
                mMissingLocal.labPrecipitationINF = "Abbattimento a INF (μS):"

            ' The French, German, Spanish and Portuguese branches assign the same English texts as
            ' prs_setDefault, so for these codes the result equals the default captions.
            Case "fr", "fr-FR"
                mMissingLocal.labISTCAnalysis = "ISTC ANALYSIS"
                mMissingLocal.labSampleType = "Kind of wine:"
                mMissingLocal.labStartMeasure = "Initial conductivity (μS):"
                mMissingLocal.labPrecipitationPerc = "Precipitation (%):"
                mMissingLocal.labPrecipitationPerc4 = "Precipitation at 4h (%):"
                mMissingLocal.labPrecipitationPerc24 = "Precipitation at 24h (%):"
                mMissingLocal.labPrecipitationPerc48 = "Precipitation at 48h (%):"
                mMissingLocal.labPrecipitationPercINF = "Precipitation at INF (%):"
                mMissingLocal.labPrecipitation = "Precipitation (μS):"
                mMissingLocal.labPrecipitation4 = "Precipitation at 4h (μS):"
                mMissingLocal.labPrecipitation24 = "Precipitation at 24h (μS):"
                mMissingLocal.labPrecipitation48 = "Precipitation at 48h (μS):"
                mMissingLocal.labPrecipitationINF = "Precipitation at INF (μS):"

            Case "de", "de-DE"
                mMissingLocal.labISTCAnalysis = "ISTC ANALYSIS"
                mMissingLocal.labSampleType = "Kind of wine:"
                mMissingLocal.labStartMeasure = "Initial conductivity (μS):"
                mMissingLocal.labPrecipitationPerc = "Precipitation (%):"
                mMissingLocal.labPrecipitationPerc4 = "Precipitation at 4h (%):"
                mMissingLocal.labPrecipitationPerc24 = "Precipitation at 24h (%):"
                mMissingLocal.labPrecipitationPerc48 = "Precipitation at 48h (%):"
                mMissingLocal.labPrecipitationPercINF = "Precipitation at INF (%):"
                mMissingLocal.labPrecipitation = "Precipitation (μS):"
                mMissingLocal.labPrecipitation4 = "Precipitation at 4h (μS):"
                mMissingLocal.labPrecipitation24 = "Precipitation at 24h (μS):"
                mMissingLocal.labPrecipitation48 = "Precipitation at 48h (μS):"
                mMissingLocal.labPrecipitationINF = "Precipitation at INF (μS):"

            Case "es", "es-ES"
                mMissingLocal.labISTCAnalysis = "ISTC ANALYSIS"
                mMissingLocal.labSampleType = "Kind of wine:"
                mMissingLocal.labStartMeasure = "Initial conductivity (μS):"
                mMissingLocal.labPrecipitationPerc = "Precipitation (%):"
                mMissingLocal.labPrecipitationPerc4 = "Precipitation at 4h (%):"
                mMissingLocal.labPrecipitationPerc24 = "Precipitation at 24h (%):"
                mMissingLocal.labPrecipitationPerc48 = "Precipitation at 48h (%):"
                mMissingLocal.labPrecipitationPercINF = "Precipitation at INF (%):"
                mMissingLocal.labPrecipitation = "Precipitation (μS):"
                mMissingLocal.labPrecipitation4 = "Precipitation at 4h (μS):"
                mMissingLocal.labPrecipitation24 = "Precipitation at 24h (μS):"
                mMissingLocal.labPrecipitation48 = "Precipitation at 48h (μS):"
                mMissingLocal.labPrecipitationINF = "Precipitation at INF (μS):"

            Case "pt", "pt-PT"
                mMissingLocal.labISTCAnalysis = "ISTC ANALYSIS"
                mMissingLocal.labSampleType = "Kind of wine:"
                mMissingLocal.labStartMeasure = "Initial conductivity (μS):"
                mMissingLocal.labPrecipitationPerc = "Precipitation (%):"
                mMissingLocal.labPrecipitationPerc4 = "Precipitation at 4h (%):"
                mMissingLocal.labPrecipitationPerc24 = "Precipitation at 24h (%):"
                mMissingLocal.labPrecipitationPerc48 = "Precipitation at 48h (%):"
                mMissingLocal.labPrecipitationPercINF = "Precipitation at INF (%):"
                mMissingLocal.labPrecipitation = "Precipitation (μS):"
                mMissingLocal.labPrecipitation4 = "Precipitation at 4h (μS):"
                mMissingLocal.labPrecipitation24 = "Precipitation at 24h (μS):"
                mMissingLocal.labPrecipitation48 = "Precipitation at 48h (μS):"
                mMissingLocal.labPrecipitationINF = "Precipitation at INF (μS):"

            ' Repeats what the constructor already did, so any unmatched code keeps the English
            ' captions.
            Case Else
                prs_setDefault(mMissingLocal)
        End Select
        mList.Add(mMissingLocal)
        Return mList
    End Function
    ''' <summary>
    ''' Writes the English header captions into pLocal and leaves labLogo alone. Since localHeaders
    ''' is a class, the changes reach the caller's object through its reference, and the constructor
    ''' relies on this when it passes Me.
    ''' </summary>
    Private Shared Sub prs_setDefault(ByRef pLocal As localHeaders)
        pLocal.labISTCAnalysis = "ISTC ANALYSIS"
        pLocal.labSampleType = "Kind of wine:"
        pLocal.labStartMeasure = "Initial conductivity (μS):"
        pLocal.labPrecipitationPerc = "Precipitation (%):"
        pLocal.labPrecipitationPerc4 = "Precipitation at 4h (%):"
        pLocal.labPrecipitationPerc24 = "Precipitation at 24h (%):"
        pLocal.labPrecipitationPerc48 = "Precipitation at 48h (%):"
        pLocal.labPrecipitationPercINF = "Precipitation at INF (%):"
        pLocal.labPrecipitation = "Precipitation (μS):"
        pLocal.labPrecipitation4 = "Precipitation at 4h (μS):"
        pLocal.labPrecipitation24 = "Precipitation at 24h (μS):"
        pLocal.labPrecipitation48 = "Precipitation at 48h (μS):"
        pLocal.labPrecipitationINF = "Precipitation at INF (μS):"
    End Sub

    ''' <summary>
    ''' Every instance starts with English captions, so a property skipped by a language branch
    ''' still holds text instead of Nothing.
    ''' </summary>
    Public Sub New()
        prs_setDefault(Me)
    End Sub
End Class

''' <summary>
''' Holds the column captions for the per-sample measurement table: sequence number, minutes,
''' temperature, conductivity, percentage, and the readings with and without KHT. A new instance
''' starts with the English captions.
''' </summary>
Public Class localSamples
    Public Property labSequence As String
    Public Property labMinutes As String
    Public Property labTemperature As String
    Public Property labMeasure As String
    Public Property labPerc As String
    Public Property labWithKHT As String
    Public Property labWithoutKHT As String

    ''' <summary>
    ''' Follows the same pattern as GetHeadersLocalization: an exact match on the short or the
    ''' culture-form code picks a translation, anything else keeps English, and the single instance
    ''' is returned in a new one-element list. Unlike the header captions, each listed language here
    ''' gets its own translated texts.
    ''' </summary>
    Public Shared Function GetSamplesLocalization(pLanguage) As List(Of localSamples)
        Dim mList As New List(Of localSamples)
        Dim mMissingLocal As New localSamples
        ' No logo lookup happens for samples; only the seven captions vary with the language.
        Select Case pLanguage
            Case "it", "it-IT"
                mMissingLocal.labSequence = "N."
                mMissingLocal.labMinutes = "Min."
                mMissingLocal.labTemperature = "Temperatura (°C)"
                mMissingLocal.labMeasure = "Conduttività (μS)"
                ' The sequence, minutes and percent captions are identical in every branch; only
                ' the temperature, conductivity and KHT texts change.
                mMissingLocal.labPerc = "%"
                mMissingLocal.labWithKHT = "Con KHT (μS)"
                mMissingLocal.labWithoutKHT = "Senza KHT (μS)"

            Case "fr", "fr-FR"
                mMissingLocal.labSequence = "N."
                mMissingLocal.labMinutes = "Min."
                mMissingLocal.labTemperature = "Température (°C)"
                mMissingLocal.labMeasure = "Conductivité (μS)"
                mMissingLocal.labPerc = "%"
                mMissingLocal.labWithKHT = "Avec KHT (μS)"
                mMissingLocal.labWithoutKHT = "Sans KHT (μS)"

            Case "de", "de-DE"
                mMissingLocal.labSequence = "N."
                mMissingLocal.labMinutes = "Min."
                mMissingLocal.labTemperature = "Temperatur (°C)"
                mMissingLocal.labMeasure = "Leitfähigkeit (µS)"
                mMissingLocal.labPerc = "%"
                mMissingLocal.labWithKHT = "Mit KHT (µS)"
                mMissingLocal.labWithoutKHT = "Ohne KHT (µS)"

            Case "es", "es-ES"
                mMissingLocal.labSequence = "N."
                mMissingLocal.labMinutes = "Min."
                mMissingLocal.labTemperature = "Temperatura (°C)"
                mMissingLocal.labMeasure = "Conductividad (µS) "
                mMissingLocal.labPerc = "%"
                mMissingLocal.labWithKHT = "Con KHT (μS)"
                mMissingLocal.labWithoutKHT = "Sin KHT (μS)"

            Case "pt", "pt-PT"
                mMissingLocal.labSequence = "N."
                mMissingLocal.labMinutes = "Min."
                mMissingLocal.labTemperature = "Temperatura (°C)"
                mMissingLocal.labMeasure = "Condutividade (µS)"
                mMissingLocal.labPerc = "%"
                mMissingLocal.labWithKHT = "Com KHT (μS)"
                mMissingLocal.labWithoutKHT = "Sem KHT (μS)"

            ' Reapplies the English captions already set by New, so the object is unchanged.
            Case Else
                prs_setDefault(mMissingLocal)
        End Select
        mList.Add(mMissingLocal)
        Return mList
    End Function
    ''' <summary>
    ''' Writes the English sample captions into pLocal. As with the header version, changing the
    ''' object through its class reference is what lets the constructor call this with Me.
    ''' </summary>
    Private Shared Sub prs_setDefault(ByRef pLocal As localSamples)
        pLocal.labSequence = "N."
        pLocal.labMinutes = "Min."
        pLocal.labTemperature = "Temperature (°C)"
        pLocal.labMeasure = "Conductivity (μS)"
        pLocal.labPerc = "%"
        pLocal.labWithKHT = "With KHT (μS)"
        pLocal.labWithoutKHT = "Without KHT (μS)"
    End Sub

    ''' <summary>
    ''' Gives every caption English text before any language branch runs.
    ''' </summary>
    Public Sub New()
        prs_setDefault(Me)
    End Sub
End Class
End Namespace
