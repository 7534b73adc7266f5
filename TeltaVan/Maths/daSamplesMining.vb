' Approximates the samples of a daSamples as a chain of straight segments. Each segment is fitted
' by daLinearRegression and accepted only when enough of its points lie within a Y tolerance of
' the line. Calculate fills parallel arrays with each segment's index range, X range, offset and
' coefficient, and sets Valid only when the chain reaches the last sample. Count, StartX, EndX and
' the default SampleY throw while Valid is false. When points are appended to the same samples,
' the two-argument Calculate refits only from the last segment onward.
Namespace Maths
Public Class daSamplesMining
    Private pr_samples As daSamples
    Private pr_PercentageAccuracy As Int16
    Private pr_YAccuracy As Double

    Private pr_valid As Boolean
    Private pr_linesMax As Int32
    Private pr_linesCount As Int32
    ''' <summary>
    ''' These arrays run in parallel: entry k describes segment k, and only entries below
    ''' pr_linesCount are meaningful.
    ''' </summary>
    Private pr_startIndex() As Double  ' inzio segmento LSM
    Private pr_endIndex() As Double    ' fine
    Private pr_startX() As Double  ' inzio segmento LSM
    Private pr_endX() As Double    ' fine
    Private pr_offset() As Double
    Private pr_coefficient() As Double

    Public ReadOnly Property Valid() As Boolean
        Get
            Return pr_valid
        End Get
    End Property

    ReadOnly Property Count() As Integer
        Get
            If pr_valid Then
                Return pr_linesCount
            Else
                Throw New Exception("Count ::: Invalid data")
            End If

        End Get

    End Property

    ReadOnly Property StartX() As Double
        Get
            If pr_valid Then
                Return pr_startX(0)
            Else
                Throw New Exception("StartX ::: Invalid data")
            End If
        End Get
    End Property

    'Proprieta' Segmenti

    ReadOnly Property EndX() As Double
        Get
            If pr_valid Then
                Return pr_endX(pr_linesCount - 1)

            Else
                Throw New Exception("EndX ::: Invalid data")
            End If
        End Get
    End Property

    ' soluzione
    Default ReadOnly Property SampleY(ByVal pX As Double) As Double
        Get
            Dim i As Integer
            Dim ret As Double
            If pr_valid Then
                If pX < StartX Or pX > EndX Then
                    Throw New Exception("SampleY ::: Out of range X " & pX)
                End If

                ' Stops at the first segment whose X range holds pX; consecutive segments share an
                ' endpoint sample, so an X on a boundary is evaluated with the earlier segment.
                For i = 0 To pr_linesCount - 1
                    If pX >= pr_startX(i) And pX <= pr_endX(i) Then Exit For
                Next

                Try
                    ret = pX * pr_coefficient(i) + pr_offset(i)
                Catch ex As Exception
                    Throw New Exception("SampleY ::: Catched error", ex)
                End Try

            Else
                Throw New Exception("SampleY ::: Invalid data")
            End If

            Return ret

        End Get
    End Property


    Public Sub Calculate(ByRef pSamples As daSamples, ByVal pYAccuracy As Double, ByVal pPercentageAccuracy As Int16)
        ' Valid is cleared first, so with no samples or fewer than five the object stays invalid;
        ' clearing it also makes the other overload refit from the first sample instead of
        ' extending old segments.
        pr_valid = False

        If pSamples Is Nothing Then
        ElseIf pSamples.Count < 5 Then
        Else
            pr_samples = pSamples
            pr_linesCount = 0
            Calculate(pYAccuracy, pPercentageAccuracy)
        End If
    End Sub

    Public Sub Calculate(ByVal pYAccuracy As Double, ByVal pPercentageAccuracy As Int16)
        If pr_samples Is Nothing OrElse pr_samples.Count < 5 Then
            pr_valid = False
            Exit Sub
        End If

        If pPercentageAccuracy < 0 Or pPercentageAccuracy > 100 Or pYAccuracy <= 0 Then
            pr_valid = False
            Exit Sub
        End If

        ' controlla se sono stati cambiati i dti
        If pPercentageAccuracy <> pr_PercentageAccuracy Or pYAccuracy <> pr_YAccuracy Then
            pr_PercentageAccuracy = pPercentageAccuracy
            pr_YAccuracy = pYAccuracy
            ' Changed tolerances make the stored segments meaningless, so the count is reset to
            ' force a full refit.
            pr_linesCount = 0
        End If

        ' arriviamo qui se l'oggetto e' stato inizializzato
        ' con successo, o se tutti i dati sono ok
        ' gestiamo il caso che i dati vengono completamante
        ' rifatti oppure aggiunti 
        Dim LSM As New daLinearRegression()
        Dim startIndex As Integer
        Dim endIndex As Integer

        Dim rounds As Integer

        If pr_linesCount = 0 Or Not pr_valid Then
            ' caso rifai dal primo
            startIndex = 1
            endIndex = pr_samples.Count
            rounds = pr_samples.Count
        Else
            ' caso aggiunta dati
            If pr_endIndex(pr_linesCount - 1) = pr_samples.Count Then
                ' nessun dato aggiunto
                Exit Sub
            End If
            ' dobbiamo rifare l'ultimo elemento
            startIndex = pr_startIndex(pr_linesCount - 1)
            endIndex = pr_samples.Count
            rounds = pr_samples.Count
            ' The last segment may now extend over the new points, so it is dropped and refitted
            ' from its own start; earlier segments are kept.
            pr_linesCount -= 1
        End If


        ' Stays false unless the loop stores a segment ending on the last sample; every early Exit
        ' Sub below leaves it false.
        pr_valid = False

        ' Greedy search: try the whole remainder from startIndex, halve the span on a poor or
        ' failed fit, and on success store it and restart from its end sample. Example with 20
        ' samples and no good fit from 1: end goes 20, 10, 5, 3, 2, then 1; if that also fails,
        ' end <= start ends the search.
        Do While startIndex < rounds
            If LSM.Calculate(pr_samples, startIndex, endIndex) Then
                ' There is a linear segment between the two pts
                If prf_checkAccuracy(startIndex, endIndex, LSM.Offset, LSM.Coefficient) Then
                    ' Buono: la soluzione e' valida
                    '        vaqlida quindi salviamola
                    '        e proseguiamo
                    If pr_linesCount >= pr_startX.Length Then
                        ' ReDim takes an upper bound, so the arrays get ten spare slots beyond the
                        ' current count.
                        ReDim Preserve pr_startIndex(pr_linesCount + 10)  ' inzio segmento LSM
                        ReDim Preserve pr_endIndex(pr_linesCount + 10)    ' fine
                        ReDim Preserve pr_startX(pr_linesCount + 10)  ' inzio segmento LSM
                        ReDim Preserve pr_endX(pr_linesCount + 10)    ' fine
                        ReDim Preserve pr_offset(pr_linesCount + 10)
                        ReDim Preserve pr_coefficient(pr_linesCount + 10)
                    End If

                    pr_startIndex(pr_linesCount) = startIndex
                    pr_endIndex(pr_linesCount) = endIndex

                    pr_startX(pr_linesCount) = pr_samples.SampleX(startIndex)
                    pr_endX(pr_linesCount) = pr_samples.SampleX(endIndex)

                    pr_offset(pr_linesCount) = LSM.Offset
                    pr_coefficient(pr_linesCount) = LSM.Coefficient
                    pr_linesCount += 1

                    If endIndex = pr_samples.Count Then ' siamo arrivati alla fine
                        pr_valid = True
                        Exit Sub
                    Else
                        ' The next segment starts on this segment's end sample, so consecutive
                        ' segments share a sample.
                        startIndex = endIndex
                        endIndex = rounds    ' ad ogni giro è + lungo il segmento
                        ' e sempre una solzuione migliore
                    End If

                Else
                    ' la precisione non e' sufficiente quindi dobbiamo restringere
                    ' il segmento
                    If endIndex <= startIndex Then
                        Exit Sub
                    End If

                    If endIndex - startIndex = 1 Then
                        endIndex = startIndex
                    Else
                        ' Integer division keeps endIndex above startIndex while the span is at
                        ' least 2, e.g. start 4, end 9 gives 4 + 5\2 = 6.
                        endIndex = startIndex + ((endIndex - startIndex) \ 2)
                    End If

                End If
            Else
                ' lsm ritorna falso
                ' dobbiamo restringere il segmento anche qui
                If endIndex <= startIndex Then
                    Exit Sub
                End If

                If endIndex - startIndex = 1 Then
                    endIndex = startIndex
                Else
                    endIndex = startIndex + ((endIndex - startIndex) \ 2)
                End If
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Both ends of the range are included. Points farther than pr_YAccuracy from the line are
    ''' counted as misses and turned into a percentage within tolerance, e.g. 2 misses out of 10
    ''' points gives 80, which fails a required 90.
    ''' </summary>
    Private Function prf_checkAccuracy(ByVal pStartIndex As Integer, ByVal pEndIndex As Integer, ByVal pOffset As Double, ByVal pCoefficient As Double) As Boolean
        Dim i As Integer
        Dim Sum As Integer = 0
        Dim curFun As Double
        Dim Accuracy As Double

        For i = pStartIndex To pEndIndex
            curFun = pOffset + pr_samples.SampleX(i) * pCoefficient
            If Math.Abs(curFun - pr_samples.SampleY(i)) > pr_YAccuracy Then Sum += 1
        Next

        Accuracy = 100 - (100 * Sum) / (pEndIndex - pStartIndex + 1)

        If Accuracy < pr_PercentageAccuracy Then Return False


        Return True
    End Function

    Public Sub New()
        ReDim pr_startIndex(10)  ' inzio segmento LSM
        ReDim pr_endIndex(10)    ' fine
        ReDim pr_startX(10)  ' inzio segmento LSM
        ReDim pr_endX(10)    ' fine
        ReDim pr_offset(10)
        ReDim pr_coefficient(10)
    End Sub

End Class
End Namespace
