' Solves a square system of linear equations by Gaussian elimination followed by back
' substitution. Setting Dimension to n allocates and clears an augmented matrix in which columns 0
' to n−1 hold the coefficients and column n holds the constant term. The default Equation property
' fills that matrix. Reading Result runs the solve lazily and caches it until an Equation
' assignment marks it stale. Elimination works in place, so after a solve the stored matrix holds
' the reduced upper-triangular form, not the values entered.
Imports Microsoft.VisualBasic

Namespace Maths
    Public Class daSystem

        Private pr_numeroIncognite As Integer
        Private pr_matrice(,) As Double
        Private pr_risultati() As Double
        Private pr_risolto As Boolean

#Region " I_MathSystem "
        Public Property Dimension() As Integer
            Get
                Return pr_numeroIncognite
            End Get
            Set(ByVal pValue As Integer)

                ' Values below 2 are ignored, keeping the old size and contents. Each accepted
                ' value discards everything entered so far. ReDim(n, n) creates n+1 rows, of which
                ' only rows 0 to n−1 are used.
                If pValue >= 2 Then
                    pr_numeroIncognite = pValue
                    ReDim pr_matrice(pr_numeroIncognite, pr_numeroIncognite) ' allarga la matrice
                    ReDim pr_risultati(pr_numeroIncognite) ' allarga il vettore
                    For r = 0 To pr_numeroIncognite - 1
                        For c = 0 To pr_numeroIncognite
                            pr_matrice(r, c) = 0
                        Next
                        pr_risultati(r) = 0
                    Next
                    pr_risolto = False
                End If

            End Set
        End Property

        Default Public Property Equation(ByVal pRow As Integer, ByVal pColumn As Integer) As Double
            Get
                ' The column may equal Dimension, which addresses the constant term, but the row
                ' may not.
                If pRow < 0 Or pRow >= pr_numeroIncognite Or pColumn < 0 Or pColumn > pr_numeroIncognite Then
                    Throw New Exception("daSystem::: Get Matrix ::: Out of Range ::: Row " & CStr(pRow) & " Column " & CStr(pColumn))
                End If
                Return pr_matrice(pRow, pColumn)
            End Get
            Set(ByVal pValue As Double)
                If pRow < 0 Or pRow >= pr_numeroIncognite Or pColumn < 0 Or pColumn > pr_numeroIncognite Then
                    Throw New Exception("daSystem::: Set Matrix ::: Out of Range ::: Row " & CStr(pRow) & " Column " & CStr(pColumn))
                End If
                pr_matrice(pRow, pColumn) = pValue
                pr_risolto = False
            End Set
        End Property

        Public ReadOnly Property Result(ByVal pIndex As Integer) As Double
            Get
                If pIndex < 0 Or pIndex >= pr_numeroIncognite Then
                    Throw New Exception("daSystem::: Get Result ::: Out of Range ::: Row " & CStr(pIndex))
                End If
                ' The solve runs only on the first read after a change. If it throws, the flag
                ' stays False, so the next read tries again.
                If Not pr_risolto Then
                    prs_risolviSistema()
                    pr_risolto = True
                End If
                Return pr_risultati(pIndex)
            End Get
        End Property

#End Region


#Region " Risoluzione "

        Private Sub prs_risolviSistema()
            Dim r As Integer

            ' Forward elimination works one unknown at a time. Each step leaves a pivot of 1 with
            ' zeros below it.
            For r = 0 To pr_numeroIncognite - 1
                If Not prf_eliminaIncognita(r) Then
                    Throw New Exception("daSystem::: Get Result ::: System error 1")
                End If
            Next

            ' Back substitution computes x_r = m(r,n) − Σ m(r,c)·x_c over the later unknowns, with
            ' no division because every pivot is already 1. For x+y=3 and x−y=1, the reduced rows
            ' [1,1,3] and [0,1,1] give y=1, then x=3−1=2.
            For r = pr_numeroIncognite - 1 To 0 Step -1
                pr_risultati(r) = pr_matrice(r, pr_numeroIncognite)
                For c As Integer = r + 1 To pr_numeroIncognite - 1
                    Try
                        pr_risultati(r) -= pr_matrice(r, c) * pr_risultati(c)
                    Catch ex As Exception
                        Throw New Exception("daSystem::: Get Result ::: System error 2", ex)
                    End Try
                Next
            Next

        End Sub

        Private Function prf_eliminaIncognita(ByVal pIncognita As Integer) As Boolean
            Dim r, c As Integer
            Dim a, b As Double

            prf_eliminaIncognita = False

            ' The pivot is the first row at or below the current one with a non-zero entry in this
            ' column. Magnitudes are not compared.
            For r = pIncognita To pr_numeroIncognite - 1
                If pr_matrice(r, pIncognita) <> 0 Then
                    Exit For
                End If
            Next

            ' If every candidate entry is zero, the system has no unique solution and the call
            ' throws.
            If r >= pr_numeroIncognite Then
                Throw New Exception("daSystem::: Get Result ::: System error 3")
            End If

            If r > pIncognita Then
                prs_scambiaRighe(pIncognita, r)
            End If

            ' Scales the pivot row so the pivot becomes exactly 1. Columns to its left are already
            ' zero.
            b = pr_matrice(pIncognita, pIncognita)
            If b <> 1 Then
                pr_matrice(pIncognita, pIncognita) = 1
                For c = pIncognita + 1 To pr_numeroIncognite
                    Try
                        pr_matrice(pIncognita, c) /= b
                    Catch ex As Exception
                        Throw New Exception("daSystem::: Get Result ::: System error 4", ex)
                    End Try
                Next
            End If

            ' Subtracts a multiple of the pivot row from each lower row. The entry under the pivot
            ' is set to 0 directly instead of being computed.
            For r = pIncognita + 1 To pr_numeroIncognite - 1
                a = pr_matrice(r, pIncognita)
                pr_matrice(r, pIncognita) = 0
                For c = pIncognita + 1 To pr_numeroIncognite
                    Try
                        pr_matrice(r, c) -= pr_matrice(pIncognita, c) * a
                    Catch ex As Exception
                        Throw New Exception("daSystem::: Get Result ::: System error 5", ex)
                    End Try
                Next
            Next
            prf_eliminaIncognita = True
        End Function

        Private Sub prs_scambiaRighe(ByVal pR1 As Integer, ByVal pR2 As Integer)
            Dim i As Integer
            Dim t As Double

            ' Swaps whole rows, including the constant-term column, so each equation stays intact.
            For i = 0 To pr_numeroIncognite
                t = pr_matrice(pR1, i)
                pr_matrice(pR1, i) = pr_matrice(pR2, i)
                pr_matrice(pR2, i) = t
            Next
        End Sub

#End Region

        ''' <summary>
        ''' With dimension 0, every Equation and Result access throws until Dimension is set.
        ''' </summary>
        Public Sub New()
            ReDim pr_matrice(0, 0)
            ReDim pr_risultati(0)
            pr_numeroIncognite = 0
            pr_risolto = False
        End Sub
    End Class
End Namespace
