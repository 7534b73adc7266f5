' Holds five temperature label texts for certificate log notes and fills them in for a chosen
' language. The constructor loads the default English texts. SetCertValuesLocalization then
' overwrites all five labels at once, matching either a two-letter language code or a full culture
' code.
Imports daSemBase, System.Reflection.FieldInfo
Imports System.Threading.Thread
Imports System.Reflection

Namespace ValdaVo.Localization
Public Class localCertValues
    'Labels delle lognote
    Public Property labRefTemp As String
    Public Property labSampleTemp As String
    Public Property labSampleDif As String
    Public Property labBathTemp As String
    Public Property labBathDif As String

    ''' <summary>
    ''' pLanguage has no declared type, so it is taken as Object. Each case must match one of its
    ''' listed strings exactly, so a value such as "it-CH" matches none of them.
    ''' </summary>
    Public Sub SetCertValuesLocalization(ByVal pLanguage)
        Select Case pLanguage
            Case "it", "it-IT"
                labRefTemp = "Temperatura di riferimento (°C)"
                labSampleTemp = "Temperatura campione (°C)"
                labSampleDif = "Differenza campione (°C)"
                labBathTemp = "Temperatura bagno (°C)"
                labBathDif = "Differenza bagno (°C)"

            ' Each branch assigns all five labels, so repeated calls never leave texts from a
            ' previous language mixed in.
            Case "fr", "fr-FR"
                labRefTemp = "Température de référence (°C)"
                labSampleTemp = "Température échantillon (°C)"
                labSampleDif = "Différence échantillon (°C)"
                labBathTemp = "Température bain (°C)"
                labBathDif = "Différence Bain (°C)"

            Case "de", "de-DE"
                labRefTemp = "Reference Temperature (°C)"
                labSampleTemp = "Sample Temperature (°C)"
                labSampleDif = "Sample difference (°C)"
                labBathTemp = "Bath Temperature (°C)"
                labBathDif = "Bath difference (°C)"

            Case "es", "es-ES"
                labRefTemp = "Reference Temperature (°C)"
                labSampleTemp = "Sample Temperature (°C)"
                labSampleDif = "Sample difference (°C)"
                labBathTemp = "Bath Temperature (°C)"
                labBathDif = "Bath difference (°C)"

            Case "pt", "pt-PT"
                labRefTemp = "Reference Temperature (°C)"
                labSampleTemp = "Sample Temperature (°C)"
                labSampleDif = "Sample difference (°C)"
                labBathTemp = "Bath Temperature (°C)"
                labBathDif = "Bath difference (°C)"

            ' Any unmatched value, including Nothing, resets every label to the defaults instead
            ' of keeping what was set before.
            Case Else
                'lingua inglese
                prs_setDefault()
        End Select
    End Sub

    ''' <summary>
    ''' The constructor and the fallback branch both call this, so the initial texts and the
    ''' fallback texts are always identical.
    ''' </summary>
    Private Sub prs_setDefault()
        labRefTemp = "Reference Temperature (°C)"
        labSampleTemp = "Sample Temperature (°C)"
        labSampleDif = "Sample difference (°C)"
        labBathTemp = "Bath Temperature (°C)"
        labBathDif = "Bath difference (°C)"
    End Sub

    ''' <summary>
    ''' Every label holds text right after construction, even if no language is ever set.
    ''' </summary>
    Public Sub New()
        prs_setDefault()
    End Sub


End Class




End Namespace
