Imports System.Math
Imports TeltaVan.Interfaces

Namespace Maths
''' <summary>
''' Searches for coefficients of pr_function that best fit pr_samples, driving daCoefficientAdjust
''' through candidate sets and refinement levels.
''' </summary>
Public Class daCheckFunction
    Private pr_function As daFunctionInterface
    Private pr_samples As daSamples
    Private pr_ad As daCoefficientAdjust
    Private pr_coefCount As Int16

    ' Arrary con le aree dei coefficienti
    ' l'area count e' il secondo indice
    Private pr_coefficients() As Double

    ' posizioni e segni delle aree dei parametri al 
    ' livello attuale
    Private pr_firstDigitPos() As Int16
    Private pr_firstDigit() As Int16
    Private pr_sign() As Double


    ' stessi dati ma temporanei, quando l'adeguamento 
    ' migliora la differenza dal valore atteso i dati
    ' vengono copiati su questi .... ed alla fine i
    ' dati definitivi sono questi
    Private pr_curSign() As Double
    Private pr_maxLevel As Int16  'tutto
    Private pr_curIndex As Int16 ' su tutto
    Private pr_curLevel() As Int16
    Private pr_curDigitPos(,) As Int16
    Private pr_curDigit(,) As Int16


    ' Sign ::   1 means positive
    '          -1 means negative
    Private Function prf_firstCoefficient(ByVal pValue As Double, ByRef poutPos As Int16, ByRef poutDigit As Int16, ByRef poutSign As Double) As Double
        Dim sVal As String
        Dim iPos, i, i2, i3 As Int16

        Dim ret As String
        ' The conversion follows the current culture, so the decimal separator may be a comma;
        ' both separators are searched below.
        ret = pValue

        If ret.StartsWith("-") Then
            poutSign = -1
            i2 = 1
        Else
            poutSign = 1
            i2 = 0
        End If

        ' verifichiamo la prima cifra significativa
        sVal = ret.Substring(i2, 1)

        ' verifichiamo se la notazione e' esponenziale
        ' \E\d
        iPos = ret.IndexOf("E")
        If iPos >= 0 Then
            i3 = iPos + 1
            ' In exponential form the exponent is the position, since the text holds one digit
            ' before the point: 1.5E-05 gives -5.
            poutPos = CInt(ret.Substring(i3))
        Else

            ' verifichiamo se e presente il punto decimale
            iPos = ret.IndexOf(".")
            If iPos < 0 Then
                iPos = ret.IndexOf(",")
            End If

            If iPos >= 0 Then
                ' abbiamo il punto decimale

                If sVal = "0" Then
                    ' partiamo dalla prima cifra dopo la virgola
                    i2 = iPos + 1
                    i3 = ret.Length - 1
                    For i = i2 To i3
                        sVal = ret.Substring(i, 1)
                        If sVal <> "0" Then Exit For
                    Next
                    If i >= ret.Length Then
                        ' non abbiamo significatvita!
                        poutPos = 0
                    Else
                        ' Leading zeros after the point make the position negative: point at 1 and
                        ' first nonzero digit at 3 gives -2.
                        poutPos = iPos - i
                    End If
                Else
                    poutPos = iPos - 1 - i2
                End If
            Else
                ' non abbiamo il punto decimale
                poutPos = ret.Length - 1 - i2
            End If

        End If

        poutDigit = CInt(sVal)
        pValue = poutDigit * poutSign * (10 ^ poutPos)
        Return pValue

    End Function



    ''' <summary>
    ''' Returns the sum of squared residuals divided by the sum of squared predicted values, so 0 is
    ''' an exact fit. When every prediction is 0 the division yields NaN or infinity, which the
    ''' caller treats as unusable.
    ''' </summary>
    Public Function GetFit(ByVal pCoefficients() As Double) As Double
        Dim Total As Double = 0
        Dim AssTotal As Double = 0
        Dim APoint As Double

        Dim ret As Double = 0

        For i = 1 To pr_samples.Count - 1
            APoint = pr_function.GetFn(pr_samples.SampleX(i), pCoefficients)

            AssTotal += (APoint - pr_samples.SampleY(i)) ^ 2
            Total += APoint ^ 2
        Next

        ret = AssTotal / Total

        Return ret


    End Function

    ''' <summary>
    ''' Returns the best fit found, or -1 when the adjuster runs out before any candidate gives a
    ''' finite fit. poutCoefficients must hold exactly pr_coefCount entries: the first copy indexes
    ''' by its length, later copies by pr_coefCount.
    ''' </summary>
    Public Function GetFitCoefficients(ByRef poutCoefficients() As Double) As Double
        Dim lastFit As Double
        Dim curF As Double
        Dim curCoefic(pr_coefCount - 1) As Double

        ' Keeps drawing candidates until one gives a finite fit, which seeds lastFit.
        Do
            If pr_ad.GetNextCoefficients(curCoefic) = False Then
                Return -1
            End If

            For i = 0 To poutCoefficients.Length - 1
                poutCoefficients(i) = curCoefic(i)
            Next

            Try
                lastFit = Me.GetFit(curCoefic)
                If Double.IsNaN(lastFit) Or Double.IsInfinity(lastFit) Then
                    lastFit = -1
                End If
            Catch ex As Exception
                lastFit = -1
            End Try

        Loop While lastFit < 0

        GoTo checkLast

nextGetFitCoefficientsInstance:
        Try
            curF = Me.GetFit(curCoefic)
            If Double.IsNaN(curF) Or Double.IsInfinity(curF) Then
                ' A fit that cannot be computed is made worse than the best one, so it is never
                ' accepted.
                curF = lastFit + 1 ' per passare il check
            End If
        Catch ex As Exception
            curF = lastFit + 1
        End Try

        If curF < lastFit AndAlso curF >= 0 Then
            For i = 0 To pr_coefCount - 1
                poutCoefficients(i) = curCoefic(i)
            Next
            lastFit = curF
        Else
            ' non  e' migliorata la funzione
        End If

checkLast:
        Do
            ' When a level runs out of candidates, the best coefficients are restored and
            ' NextLevel refines around them. A fit of 0 ends the search, since nothing can improve
            ' on it.
            If pr_ad.GetNextCoefficients(curCoefic) AndAlso lastFit > 0 Then GoTo nextGetFitCoefficientsInstance
            ' ultimo controllo per prendere l'ultima istanza dei dati
            For si = 0 To pr_coefCount - 1
                curCoefic(si) = poutCoefficients(si)
            Next
        Loop While lastFit > 0 AndAlso pr_ad.NextLevel(curCoefic)


        Return lastFit


    End Function

    Public Sub New(ByRef pSamples As daSamples, ByRef pFunction As daFunctionInterface, ByVal pCoefficients() As Double, ByVal pStartPercentage As Double)
        pr_samples = pSamples
        pr_function = pFunction

        If pCoefficients Is Nothing OrElse pCoefficients.Length < 1 Then Throw New Exception("Parameters error")

        pr_coefCount = pCoefficients.Length
        pr_ad = New daCoefficientAdjust(pCoefficients, pStartPercentage)

    End Sub

End Class
End Namespace
