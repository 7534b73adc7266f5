Namespace Maths
' questa classe gestisce i dati di partenza
Public Class daSamples
    ' dimensione attuale del vettore delle misre
    Private pr_dimCampioni As Integer
    ' numero attuale di misure
    Private pr_numCampioni As Integer

    ' dati delle misure
    Private pr_puntiX() As Double
    ''' <summary>
    ''' Arrays are dimensioned with upper bound pr_dimCampioni, so they hold one slot more than the
    ''' capacity checked in AddPoint.
    ''' </summary>
    Private pr_puntiY() As Double

    ' variabile utilizzata per determinare la quantita'
    ' nella x che fa scattare un evento ad ogni passo
    ' di pr_xUlt + pr_stepX
    Private pr_xUlt As Double  ' ultima x segnalata
    Private pr_stepX As Double  ' step di scatto

    ' evento che viene innestato ad ogni passo
    Public Event OnXStep(ByVal pX As Double)

    ' evento per notificare il cambio di un punto
    Public Event OnChangeX(ByVal pIndex As Int32, ByVal pOldValue As Double, ByVal pNewValue As Double)

    ' evento per notificare il cambio di un punto
    Public Event OnChangeY(ByVal pIndex As Int32, ByVal pOldValue As Double, ByVal pNewValue As Double)

    ''' <summary>
    ''' Minimum x distance between OnXStep events; 0 disables them.
    ''' </summary>
    Public Property XStepTrigger() As Double
        Get
            Return pr_stepX
        End Get
        Set(ByVal value As Double)
            pr_stepX = value
        End Set
    End Property


    ' return the sample count
    Public ReadOnly Property Count() As Integer
        Get
            Return pr_numCampioni
        End Get
    End Property

    ' return sampleX using index 1 based
    Default Property SampleX(ByVal pIndex As Integer) As Double
        Get
            If pIndex < 1 Or pIndex > pr_numCampioni Then
                Throw New Exception("SampleX ::: Index out of range ::: Index " & pIndex & " Min 1 Max " & pr_numCampioni)
            End If

            Return pr_puntiX(pIndex - 1)

        End Get
        Set(ByVal value As Double)
            If pIndex < 1 Or pIndex > pr_numCampioni Then
                Throw New Exception("SampleX ::: Index out of range ::: Index " & pIndex & " Min 1 Max " & pr_numCampioni)
            End If

            ' Events are raised only on a real change and after the new value is stored, so
            ' handlers read the updated sample.
            If value <> pr_puntiX(pIndex - 1) Then
                Dim ovalue As Double

                ovalue = pr_puntiX(pIndex - 1)
                pr_puntiX(pIndex - 1) = value

                RaiseEvent OnChangeX(pIndex, ovalue, value)
            End If

        End Set
    End Property

    ' return and set sampleY using index 1 based
    Property SampleY(ByVal pIndex As Integer) As Double
        Get
            If pIndex < 1 Or pIndex > pr_numCampioni Then
                Throw New Exception("SampleY ::: Index out of range ::: Index " & pIndex & " Min 1 Max " & pr_numCampioni)
            End If

            Return pr_puntiY(pIndex - 1)

        End Get
        Set(ByVal value As Double)
            If pIndex < 1 Or pIndex > pr_numCampioni Then
                Throw New Exception("SampleY ::: Index out of range ::: Index " & pIndex & " Min 1 Max " & pr_numCampioni)
            End If

            If value <> pr_puntiY(pIndex - 1) Then
                Dim ovalue As Double

                ovalue = pr_puntiY(pIndex - 1)
                pr_puntiY(pIndex - 1) = value

                RaiseEvent OnChangeY(pIndex, ovalue, value)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Capacity doubles when full: 10, then 20, 40 and so on.
    ''' </summary>
    Public Sub AddPoint(ByVal pX As Double, ByVal pY As Double)
        ' espandiamo la dimensione dei vettori se e' raggiunta


        If pr_numCampioni >= pr_dimCampioni Then
            pr_dimCampioni *= 2
            ReDim Preserve pr_puntiX(pr_dimCampioni)
            ReDim Preserve pr_puntiY(pr_dimCampioni)
        End If

        ' se stato resettato copiamo il primo elemento 
        'come iniziale
        If pr_numCampioni = 0 Then
            ' The first point sets the step baseline and the second point never raises OnXStep;
            ' the check starts from the third point.
            pr_xUlt = pX  ' non scatta ON X STEP
            pr_puntiX(pr_numCampioni) = pX
            pr_puntiY(pr_numCampioni) = pY
            pr_numCampioni += 1
        ElseIf pr_numCampioni = 1 Then
            pr_puntiX(pr_numCampioni) = pX
            pr_puntiY(pr_numCampioni) = pY
            pr_numCampioni += 1
        Else
            pr_puntiX(pr_numCampioni) = pX
            pr_puntiY(pr_numCampioni) = pY
            pr_numCampioni += 1

            ' A nonzero pr_stepX converts to True. The baseline moves to the x that fired, not by
            ' a fixed step: with step 5 and x values 0, 1, 6, 10, 11 the event fires at 6 and at
            ' 11.
            If pr_stepX AndAlso (pX - pr_xUlt >= pr_stepX) Then
                pr_xUlt = pX
                RaiseEvent OnXStep(pX)
            End If
        End If

    End Sub

    ' posizionamento ad inizio delle misure
    Public Sub Clear()
        ' Storage and capacity are kept; the next AddPoint writes from the first slot again and
        ' resets the step baseline.
        pr_numCampioni = 0
    End Sub

    Public Sub New()
        pr_numCampioni = 0
        pr_dimCampioni = 10

        pr_stepX = 0

        ReDim pr_puntiX(pr_dimCampioni)
        ReDim pr_puntiY(pr_dimCampioni)

    End Sub

End Class
End Namespace
