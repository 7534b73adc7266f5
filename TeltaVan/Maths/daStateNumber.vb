' Represents a fixed-length number of N digits in base P, stored least significant digit first, so
' it can serve as a counter that steps through every combination of digit states. The constructor
' fixes the base and digit count and zeroes the digits. IncrementValue, SetStateValue and
' GetStateValue then work on that array and keep every digit below the base.
Imports Microsoft.VisualBasic

Namespace Maths

    ''' <summary>
    ''' Rappresenta un numero ad N cifre espresso in base P
    ''' </summary>
    Public Class daStateNumber

        Private pr_statecount As Byte
        Private pr_statevalue() As Byte

        ''' <summary>
        ''' A position past the last digit returns the base itself, a value no stored digit can
        ''' hold.
        ''' </summary>
        Public Function GetDigit(ByVal pDigitPosition As Byte) As Byte
            If pDigitPosition >= pr_statevalue.Length Then
                Return pr_statecount
            End If
            Return pr_statevalue(pDigitPosition)
        End Function

        ''' <summary>
        ''' Adds one with carry. In base 3, digits [2,1] become [0,2] and the call returns True.
        ''' Digits [2,2] wrap to [0,0] and it returns False.
        ''' </summary>
        Public Function IncrementValue() As Boolean
            For i As Integer = 0 To pr_statevalue.Length - 1
                ' Each digit is below the base, and the base is at most 255, so adding one never
                ' overflows the Byte.
                pr_statevalue(i) += 1
                If pr_statevalue(i) >= pr_statecount Then
                    pr_statevalue(i) = 0 ' ritorna a 0 
                    ' passa a incrementare la cifra successiva
                Else
                    ' è tornato al di sotto della base, può fermarsi
                    Return True
                End If
            Next
            Return False
        End Function

        Public Function GetStateValue() As Byte()
            ' Returns a copy, so changing the result leaves the number untouched.
            Dim res(pr_statevalue.Length - 1) As Byte
            For i As Integer = 0 To pr_statevalue.Length - 1
                res(i) = pr_statevalue(i)
            Next
            Return res
        End Function

        Public Function SetStateValue(ByVal pStateValue() As Byte) As Boolean
            Dim i As Integer
            Dim e As Byte

            ' Nothing or an empty array resets every digit to zero.
            If pStateValue Is Nothing OrElse pStateValue.Length = 0 Then
                For i = 0 To pr_statevalue.Length - 1
                    pr_statevalue(i) = 0
                Next
                Return True
            End If
            If pStateValue.Length <= pr_statevalue.Length Then
                ' Every value is checked before anything is written, so a rejected array leaves
                ' the number unchanged.
                For Each e In pStateValue
                    If e >= pr_statecount Then Return False
                Next
                ' controllato - può fare il set
                For i = 0 To pStateValue.Length - 1
                    pr_statevalue(i) = pStateValue(i)
                Next
                ' After the copy loop, i equals pStateValue.Length, so this zeroes the higher
                ' digits. For example, [1] set into three digits gives [1,0,0].
                For i = i To pr_statevalue.Length - 1
                    pr_statevalue(i) = 0
                Next
                Return True
            Else
                ' numero più grande del previsto
                Return False
            End If
        End Function

        Public Sub New(ByVal pStateCount As Byte, ByVal pStateDigits As Byte)
            If pStateCount > 0 AndAlso pStateDigits > 0 Then
                pr_statecount = pStateCount
                ReDim pr_statevalue(pStateDigits - 1)
                For i As Integer = 0 To pStateDigits - 1
                    pr_statevalue(i) = 0
                Next
            Else
                Throw New Exception("Parameters error")
            End If
        End Sub

    End Class
End Namespace
