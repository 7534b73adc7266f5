' Part of the report-library stand-in (namespace Telerik.Reporting.Processing): evaluates the expressions
' the report definitions bind with: a literal text, or "=" followed by Fields.Name / Fields.[Name],
' Parameters.Name.Value, numbers, 'text' or "text", + - * / and comparisons, parentheses, and the
' functions Abs, Round, IIf, IsNull, Format, CStr, Now, Today, and PageNumber / PageCount.
Namespace Telerik.Reporting.Processing

    Friend Class ExpressionEvaluator

        Private ReadOnly pr_text As String
        Private pr_pos As Integer
        Private ReadOnly pr_data As IDataObject
        Private ReadOnly pr_report As Report

        Private Sub New(ByVal pText As String, ByVal pData As IDataObject, ByVal pReport As Report)
            pr_text = pText
            pr_data = pData
            pr_report = pReport
        End Sub

        ''' <summary>A text not starting with "=" is itself; an expression that fails gives Nothing.</summary>
        Friend Shared Function prf_Evaluate(ByVal pText As String, ByVal pData As IDataObject, ByVal pReport As Report) As Object
            If pText Is Nothing Then Return Nothing
            If Not pText.StartsWith("=") Then Return pText
            Dim ev As New ExpressionEvaluator(pText.Substring(1), pData, pReport)
            ' Any error, or text left over after a complete expression, gives Nothing here, so the
            ' item shows nothing; the library instead prints an error message in the item that
            ' names the item and the cause.
            Try
                Dim v As Object = ev.prf_Comparison()
                ev.prs_SkipBlanks()
                If ev.pr_pos < ev.pr_text.Length Then Return Nothing
                Return v
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>Compares numbers as numbers, dates as dates, anything else as text.</summary>
        Friend Shared Function prf_TryCompare(ByVal pLeft As Object, ByVal pRight As Object, ByRef pResult As Integer) As Boolean
            If pLeft Is Nothing OrElse pRight Is Nothing Then
                pResult = If(pLeft Is Nothing, If(pRight Is Nothing, 0, -1), 1)
                Return True
            End If
            Dim l, r As Double
            If prf_TryNumber(pLeft, l) AndAlso prf_TryNumber(pRight, r) Then
                pResult = l.CompareTo(r)
                Return True
            End If
            If TypeOf pLeft Is Date AndAlso TypeOf pRight Is Date Then
                pResult = CDate(pLeft).CompareTo(CDate(pRight))
                Return True
            End If
            pResult = String.Compare(Convert.ToString(pLeft, Globalization.CultureInfo.InvariantCulture), Convert.ToString(pRight, Globalization.CultureInfo.InvariantCulture), StringComparison.Ordinal)
            Return True
        End Function

        Private Shared Function prf_TryNumber(ByVal pValue As Object, ByRef pNumber As Double) As Boolean
            If TypeOf pValue Is String Then
                Return Double.TryParse(CStr(pValue), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, pNumber)
            End If
            If TypeOf pValue Is Boolean OrElse TypeOf pValue Is Date OrElse Not TypeOf pValue Is IConvertible Then Return False
            Try
                pNumber = Convert.ToDouble(pValue, Globalization.CultureInfo.InvariantCulture)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Private Sub prs_SkipBlanks()
            While pr_pos < pr_text.Length AndAlso Char.IsWhiteSpace(pr_text(pr_pos))
                pr_pos += 1
            End While
        End Sub

        Private Function prf_Accept(ByVal pToken As String) As Boolean
            prs_SkipBlanks()
            If String.Compare(pr_text, pr_pos, pToken, 0, pToken.Length, StringComparison.OrdinalIgnoreCase) = 0 Then
                pr_pos += pToken.Length
                Return True
            End If
            Return False
        End Function

        Private Function prf_Comparison() As Object
            Dim l As Object = prf_Additive()
            ' Only comparisons, arithmetic, & and Not are parsed here. The library's logical
            ' operators And and Or are not, so an expression that uses them stops at that word and
            ' gives Nothing.
            For Each op As String In New String() {"<>", "<=", ">=", "==", "!=", "=", "<", ">"}
                If prf_Accept(op) Then
                    Dim r As Object = prf_Additive()
                    Dim c As Integer
                    prf_TryCompare(l, r, c)
                    Select Case op
                        Case "=", "==" : Return c = 0
                        Case "<>", "!=" : Return c <> 0
                        Case "<" : Return c < 0
                        Case ">" : Return c > 0
                        Case "<=" : Return c <= 0
                        Case Else : Return c >= 0
                    End Select
                End If
            Next
            Return l
        End Function

        Private Function prf_Additive() As Object
            Dim l As Object = prf_Term()
            Do
                If prf_Accept("+") Then
                    Dim r As Object = prf_Term()
                    Dim a, b As Double
                    If TypeOf l Is String OrElse TypeOf r Is String OrElse Not prf_TryNumber(l, a) OrElse Not prf_TryNumber(r, b) Then
                        l = Convert.ToString(l) & Convert.ToString(r)
                    Else
                        l = a + b
                    End If
                ElseIf prf_Accept("&") Then
                    l = Convert.ToString(l) & Convert.ToString(prf_Term())
                ElseIf prf_Accept("-") Then
                    l = prf_Number(l) - prf_Number(prf_Term())
                Else
                    Return l
                End If
            Loop
        End Function

        Private Function prf_Term() As Object
            Dim l As Object = prf_Unary()
            Do
                If prf_Accept("*") Then
                    l = prf_Number(l) * prf_Number(prf_Unary())
                ElseIf prf_Accept("/") Then
                    Dim divisor As Double = prf_Number(prf_Unary())
                    ' A division by zero is an error: the item shows nothing.
                    If divisor = 0 Then Throw New DivideByZeroException()
                    l = prf_Number(l) / divisor
                ElseIf prf_Accept("%") Then
                    l = prf_Number(l) Mod prf_Number(prf_Unary())
                Else
                    Return l
                End If
            Loop
        End Function

        Private Function prf_Unary() As Object
            If prf_Accept("-") Then Return -prf_Number(prf_Unary())
            If prf_Accept("Not ") Then Return Not CBool(prf_Unary())
            Return prf_Primary()
        End Function

        Private Shared Function prf_Number(ByVal pValue As Object) As Double
            Dim d As Double
            If pValue Is Nothing Then Return 0
            If prf_TryNumber(pValue, d) Then Return d
            Throw New InvalidCastException("Not a number: " & Convert.ToString(pValue))
        End Function

        Private Function prf_Primary() As Object
            prs_SkipBlanks()
            If pr_pos >= pr_text.Length Then Throw New FormatException("Expression ends early.")
            Dim ch As Char = pr_text(pr_pos)
            If ch = "("c Then
                pr_pos += 1
                Dim v As Object = prf_Comparison()
                If Not prf_Accept(")") Then Throw New FormatException("')' expected.")
                Return v
            End If
            If ch = "'"c OrElse ch = """"c Then
                Dim close As Integer = pr_text.IndexOf(ch, pr_pos + 1)
                If close < 0 Then Throw New FormatException("Text not closed.")
                Dim s As String = pr_text.Substring(pr_pos + 1, close - pr_pos - 1)
                pr_pos = close + 1
                Return s
            End If
            If Char.IsDigit(ch) OrElse ch = "."c Then
                Dim start As Integer = pr_pos
                While pr_pos < pr_text.Length AndAlso (Char.IsDigit(pr_text(pr_pos)) OrElse pr_text(pr_pos) = "."c)
                    pr_pos += 1
                End While
                Return Double.Parse(pr_text.Substring(start, pr_pos - start), Globalization.CultureInfo.InvariantCulture)
            End If
            Dim name As String = prf_Name()
            If name = "" Then Throw New FormatException("Unexpected '" & ch & "'.")
            Select Case name.ToLowerInvariant()
                Case "fields"
                    If Not prf_Accept(".") Then Throw New FormatException("Field name expected.")
                    Dim field As String = prf_Name()
                    If pr_data Is Nothing Then Return Nothing
                    Return pr_data(field)
                Case "parameters"
                    If Not prf_Accept(".") Then Throw New FormatException("Parameter name expected.")
                    Dim param As String = prf_Name()
                    Dim value As Object = Nothing
                    If pr_report IsNot Nothing AndAlso pr_report.Parameters.ContainsKey(param) Then value = pr_report.Parameters(param).Value
                    If prf_Accept(".") Then
                        Dim member As String = prf_Name()
                        If String.Equals(member, "Label", StringComparison.OrdinalIgnoreCase) AndAlso pr_report.Parameters.ContainsKey(param) AndAlso pr_report.Parameters(param).Label IsNot Nothing Then
                            value = pr_report.Parameters(param).Label
                        End If
                    End If
                    Return value
                Case "pagenumber", "pagecount"
                    ' The plain output is laid out after processing: the report counts as one page.
                    If prf_Accept("(") Then prf_Accept(")")
                    Return 1
                Case "true" : Return True
                Case "false" : Return False
                Case "null", "nothing" : Return Nothing
            End Select
            If Not prf_Accept("(") Then Throw New FormatException("Unknown name '" & name & "'.")
            Dim args As New List(Of Object)
            If Not prf_Accept(")") Then
                Do
                    args.Add(prf_Comparison())
                Loop While prf_Accept(",")
                If Not prf_Accept(")") Then Throw New FormatException("')' expected.")
            End If
            Return prf_Call(name, args)
        End Function

        Private Function prf_Name() As String
            prs_SkipBlanks()
            If pr_pos < pr_text.Length AndAlso pr_text(pr_pos) = "["c Then
                Dim close As Integer = pr_text.IndexOf("]"c, pr_pos)
                Dim n As String = pr_text.Substring(pr_pos + 1, close - pr_pos - 1)
                pr_pos = close + 1
                Return n
            End If
            Dim start As Integer = pr_pos
            While pr_pos < pr_text.Length AndAlso (Char.IsLetterOrDigit(pr_text(pr_pos)) OrElse pr_text(pr_pos) = "_"c)
                pr_pos += 1
            End While
            Return pr_text.Substring(start, pr_pos - start)
        End Function

        Private Function prf_Call(ByVal pName As String, ByVal pArgs As List(Of Object)) As Object
            Dim culture As Globalization.CultureInfo = If(pr_report IsNot Nothing AndAlso pr_report.pr_culture IsNot Nothing, pr_report.pr_culture, Globalization.CultureInfo.CurrentCulture)
            ' Only these eight functions exist in this stub. Any other function the library
            ' offers, such as its text or date functions, reaches the unknown-function error and
            ' so gives Nothing.
            Select Case pName.ToLowerInvariant()
                Case "abs" : Return Math.Abs(prf_Number(pArgs(0)))
                Case "round"
                    Return Math.Round(prf_Number(pArgs(0)), If(pArgs.Count > 1, CInt(prf_Number(pArgs(1))), 0), MidpointRounding.AwayFromZero)
                Case "iif" : Return If(CBool(pArgs(0)), pArgs(1), pArgs(2))
                Case "isnull" : Return If(pArgs(0) Is Nothing, pArgs(1), pArgs(0))
                Case "format" : Return String.Format(culture, CStr(pArgs(0)), pArgs.Skip(1).ToArray())
                Case "cstr" : Return Convert.ToString(pArgs(0), culture)
                Case "now" : Return Date.Now
                Case "today" : Return Date.Today
            End Select
            Throw New FormatException("Unknown function '" & pName & "'.")
        End Function
    End Class

End Namespace
