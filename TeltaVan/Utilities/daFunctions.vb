Imports System.Globalization

Namespace Utilities
    Public Class daFunctions

#Region "Public"

        Public Sub AppendBuffer(ByVal pSource As Byte(), ByVal pSourceCount As Integer, ByRef pDest As Byte(), ByRef pDestOffset As Integer)
            'it appends pSource bytes (up to pSourceCount) to pDest
            'pDest sub dimensionated accordingly
            ' pDestOffset at the end contains total pDest length

            Dim p As Integer

            ' A count of zero or less leaves pDest and pDestOffset untouched.
            If pSourceCount > 0 Then
                ' pDest is resized to exactly pDestOffset + pSourceCount elements, so any bytes it
                ' held past pDestOffset are dropped. An offset of 10 and a count of 4 give a
                ' 14-byte array and an offset of 14. pSource must hold at least pSourceCount
                ' bytes.
                ReDim Preserve pDest(pDestOffset + pSourceCount - 1)
                For p = 0 To pSourceCount - 1
                    pDest(p + pDestOffset) = pSource(p)
                Next p
                pDestOffset += pSourceCount
            End If

        End Sub

        Public Function GetErrorMessage(ByVal ex As Exception) As String
            Dim tMsg As String = ex.Message
            Dim tEx As Exception = ex
            ' The outer exception contributes only its message. Each inner one adds its message
            ' and stack trace, separated by blank lines.
            While tEx.InnerException IsNot Nothing
                tEx = tEx.InnerException
                tMsg = tMsg + vbCrLf + vbCrLf + vbCrLf + tEx.Message + vbCrLf + tEx.StackTrace
            End While
            Return tMsg
        End Function

        Public Function GetCDec(ByVal pValue As String) As Decimal
            Dim tVal As String
            ' Every comma or dot becomes the current culture's currency decimal separator before
            ' conversion. With "." as the separator, "12,5" becomes "12.5".
            If CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator = "." Then
                tVal = Replace(pValue, ",", ".")
            Else
                tVal = Replace(pValue, ".", ",")
            End If
            ' Empty input, and text that is not numeric after replacement, throws. The return
            ' converts the text using the current culture.
            If tVal > "" AndAlso IsNumeric(tVal) Then
                Return tVal
            Else
                Throw New System.Exception("Parameter must be numeric:" + pValue)
            End If
        End Function

        Public Function TextDateFormat(ByVal pDate As DateTime) As String
            'Format date value in out yyyy/MM/dd
            Try
                If IsNothing(pDate) Then
                    TextDateFormat = ""
                Else
                    ' The invariant culture keeps "/" as the date separator in the result,
                    ' whatever the current culture.
                    TextDateFormat = pDate.ToString("yyyy/MM/dd", CultureInfo.InvariantCulture)
                End If
            Catch ex As Exception
                Throw New System.ApplicationException("TextDateFormat :: Catched Error :: pDate: " + pDate, ex)
            End Try
        End Function

        Public Function TextDateTimeFormat(ByVal pDate As DateTime) As String
            'Format date and time value in yyyy/MM/dd HH:mm:ss
            Try
                If IsNothing(pDate) Then
                    TextDateTimeFormat = ""
                Else
                    TextDateTimeFormat = pDate.ToString("yyyy/MM/dd HH:mm:ss", CultureInfo.InvariantCulture)
                End If
            Catch ex As Exception
                Throw New System.ApplicationException("TextDateTimeFormat :: Catched Error :: pDate: " + pDate, ex)
            End Try
        End Function

        Public Function TextBoolFormat(ByVal pValue As Boolean) As String
            'Format boolean value in out 
            If pValue Then
                TextBoolFormat = "True"
            Else
                TextBoolFormat = "False"
            End If
        End Function

        Public Function TextNumericFormat(ByVal pValue) As String
            'Returns value with . (dot) as decimal separator if numeric
            If IsNumeric(pValue) Then
                ' Every comma becomes a dot, and non-numeric input gives an empty string.
                Return Replace(pValue, ",", ".")
            Else
                Return ""
            End If
        End Function

        Public Function TextValueFormat(ByVal pValue As String, ByVal pType As String) As String
            'Format value by type for database insert-update/
            '   Parameters  : pValue as string value from webform
            '                 pType as char : 
            '                 "T" - text
            '                 "M" - string used in SELECT statement
            '                 "R" - Decimal number type, use ".", as decimal separator
            '                 "I" - Decimal number type, use "," or "." as decimal separator
            '                 "S" - Decimal number type, use "," or "."  as decimal separator
            '                 "D" - Date 
            '                 "H" - Date and time
            '                 "B" - boolean
            '   Returns     : string value of formated data

            Dim tPos As Int16
            Dim tValue As String

            ' The result is text for a database statement, and an unknown type throws.
            Select Case pType

                Case "T", "M"
                    'Text
                    TextValueFormat = pValue

                Case "R", "I", "S"
                    'Decimal
                    If pValue > "" And IsNumeric(pValue) Then
                        ' Input must pass IsNumeric in the current culture before the separators
                        ' are normalized. Otherwise it throws.
                        tPos = InStr(pValue, ",")
                        'Has "," as 1. decimal separator ?
                        If tPos > 0 Then
                            '-- Exists 2 "," as separators ?
                            If InStr(tPos + 1, pValue, ",") > 0 Then
                                ' Two or more commas are thousands separators, so "1,234,567"
                                ' gives "1234567".
                                tValue = Replace(pValue, ",", "")
                            Else
                                '-- Has 1 ',' - Has "." as 1. decimal separator ?    
                                If (InStr(pValue, ".")) > 0 Then
                                    '++ Yes - use the first as tousands separator
                                    If tPos > InStr(pValue, ".") Then
                                        ' With one comma and a dot, the later one is the decimal
                                        ' separator. "1.234.567,5" gives "1234567.5", and
                                        ' "1,234.5" gives "1234.5".
                                        tValue = Replace(pValue, ".", "")
                                        tValue = Replace(tValue, ",", ".")
                                    Else
                                        '-- , after . - ',' replaces with nothing
                                        tValue = Replace(pValue, ",", "")
                                    End If
                                Else
                                    '++ No - replace , with .
                                    tValue = Replace(pValue, ",", ".")
                                End If
                            End If
                        Else
                            '-- Hes 1 or no "." as separator
                            tPos = InStr(pValue, ".")
                            ' Two or more dots are thousands separators, so "1.234.567" gives
                            ' "1234567". A single dot stays the decimal separator.
                            If tPos > 0 Then
                                '++ Yes - Exists other "." as separators ?    
                                If InStr(tPos + 1, pValue, ".") > 0 Then
                                    '++++ use the "." as thousands separators
                                    tValue = Replace(pValue, ".", "")
                                Else
                                    '-- the old value
                                    tValue = pValue
                                End If
                            Else
                                '++ No - the old value
                                tValue = pValue
                            End If
                        End If

                        'Return formated value
                        TextValueFormat = tValue
                    Else
                        Throw New System.ApplicationException("TextValueFormat :: Arguments Error :: Value: " + pValue + " Type: " + pType)
                    End If

                ' pValue is converted from text to a date using the current culture before
                ' formatting.
                Case "D"
                    'Date
                    If pValue = "" Then
                        TextValueFormat = ""
                    Else
                        TextValueFormat = TextDateFormat(pValue)
                    End If

                Case "H"
                    'Date and time
                    If pValue = "" Then
                        TextValueFormat = ""
                    Else
                        TextValueFormat = TextDateTimeFormat(pValue)
                    End If

                Case "B"
                    'Boolean
                    If pValue = "" OrElse pValue = "0" OrElse pValue.ToLower = "false" Then
                        ' Empty text, "0" and "false" in any letter case give "False". Any other
                        ' text, including "no", gives "True".
                        TextValueFormat = TextBoolFormat(False)
                    Else
                        TextValueFormat = TextBoolFormat(True)
                    End If

                Case Else
                    Throw New System.ApplicationException("TextValueFormat :: Arguments Error :: Value: " + pValue + " Type: " + pType)
            End Select

        End Function

#End Region

    End Class
End Namespace
