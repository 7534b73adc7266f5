' Stand-in for the Access (Jet/ACE) engine: the part that reads Jet SQL.
' It turns the Jet dialect that daAccessOle and daDAQDBSFunctions issue into the SQL that SQLite
' (through Mono.Data.Sqlite) runs: #date# literals, SELECT TOP n, DELETE * / DELETE t.* FROM a
' join, Now(), double-quoted text, @name parameters and Access text columns in CREATE/ALTER TABLE.
' Nothing else is translated.
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions

Namespace Global.System.Data.OleDb

  Friend NotInheritable Class JetSql

    ''' <summary>Text form of every date the stand-in writes, so that dates compare as text.</summary>
    Friend Const DateFormat As String = "yyyy-MM-dd HH:mm:ss"

    Private Shared ReadOnly pr_dateFormats As String() = {
      "yyyy/M/d", "yyyy/M/d H:m:s", "yyyy/M/d H:m", "yyyy-M-d", "yyyy-M-d H:m:s", "yyyy-M-d H:m",
      "M/d/yyyy", "M/d/yyyy H:m:s", "M/d/yyyy H:m"}

    Private Const pr_mark As Char = ChrW(1)
    Private Const pr_markEnd As Char = ChrW(2)

    ''' <summary>
    ''' Translates one Jet statement. pParameterNames receives, in order of appearance, the names
    ''' of the parameter markers (@name or ?), each renamed @p0, @p1... as OLE DB binds by position.
    ''' </summary>
    Friend Shared Function Translate(ByVal pSql As String, ByVal pParameterNames As List(Of String)) As String
      Dim lLiterals As New List(Of String)
      Dim lCode As New StringBuilder
      Dim i As Integer = 0
      Dim lSql As String = pSql.Trim()

      If lSql.EndsWith(";") Then lSql = lSql.Substring(0, lSql.Length - 1)

      ' Literals ('text', "text", #date#) are set aside so the rewrites below see only SQL words.
      While i < lSql.Length
        Dim c As Char = lSql(i)
        If c = "'"c OrElse c = """"c Then
          Dim lEnd As Integer = i + 1
          Dim lText As New StringBuilder
          While lEnd < lSql.Length
            If lSql(lEnd) = c Then
              If lEnd + 1 < lSql.Length AndAlso lSql(lEnd + 1) = c Then
                lText.Append(c)
                lEnd += 2
                Continue While
              End If
              Exit While
            End If
            lText.Append(lSql(lEnd))
            lEnd += 1
          End While
          If lEnd >= lSql.Length Then Throw New DataException("Syntax error in string in query expression '" & pSql & "'.")
          lLiterals.Add("'" & lText.ToString().Replace("'", "''") & "'")
          lCode.Append(pr_mark & (lLiterals.Count - 1).ToString(CultureInfo.InvariantCulture) & pr_markEnd)
          i = lEnd + 1
        ElseIf c = "#"c Then
          Dim lEnd As Integer = lSql.IndexOf("#"c, i + 1)
          If lEnd < 0 Then Throw New DataException("Syntax error in date in query expression '" & pSql & "'.")
          lLiterals.Add("'" & prf_jetDate(lSql.Substring(i + 1, lEnd - i - 1), pSql).ToString(DateFormat, CultureInfo.InvariantCulture) & "'")
          lCode.Append(pr_mark & (lLiterals.Count - 1).ToString(CultureInfo.InvariantCulture) & pr_markEnd)
          i = lEnd + 1
        ElseIf c = "["c Then
          Dim lEnd As Integer = lSql.IndexOf("]"c, i + 1)
          If lEnd < 0 Then lEnd = lSql.Length - 1
          lCode.Append(lSql, i, lEnd - i + 1)
          i = lEnd + 1
        Else
          lCode.Append(c)
          i += 1
        End If
      End While

      Dim lText2 As String = lCode.ToString()

      ' Now() is the local date and time, in the stand-in's date format.
      lText2 = Regex.Replace(lText2, "\bNow\s*\(\s*\)", "datetime('now','localtime')", RegexOptions.IgnoreCase)

      ' SELECT [DISTINCT] TOP n [DISTINCT] ... becomes SELECT [DISTINCT] ... LIMIT n.
      Dim lTop As Match = Regex.Match(lText2, "^\s*SELECT\s+(DISTINCT\s+)?TOP\s+(\d+)\s+(DISTINCT\s+)?", RegexOptions.IgnoreCase)
      If lTop.Success Then
        Dim lDistinct As String = If(lTop.Groups(1).Success OrElse lTop.Groups(3).Success, "DISTINCT ", "")
        lText2 = "SELECT " & lDistinct & lText2.Substring(lTop.Length) & " LIMIT " & lTop.Groups(2).Value
      End If

      ' DELETE * FROM t and DELETE t.* FROM t: the plain form. DELETE a.* FROM a join ... WHERE w:
      ' the rows of a that the join selects.
      Dim lDelete As Match = Regex.Match(lText2, "^\s*DELETE\s+(?:\*|(\w+)\.\*)\s+FROM\s+(.+?)(?:\s+WHERE\s+(.*))?$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
      If lDelete.Success Then
        Dim lFrom As String = lDelete.Groups(2).Value.Trim()
        Dim lWhere As String = If(lDelete.Groups(3).Success, " WHERE " & lDelete.Groups(3).Value, "")
        If Regex.IsMatch(lFrom, "^\w+$") Then
          lText2 = "DELETE FROM " & lFrom & lWhere
        Else
          Dim lAlias As String = lDelete.Groups(1).Value
          Dim lTable As Match = Regex.Match(lFrom, "\b(\w+)\s+(?:AS\s+)?" & lAlias & "\b", RegexOptions.IgnoreCase)
          Dim lTableName As String = lAlias
          If lTable.Success AndAlso Not Regex.IsMatch(lTable.Groups(1).Value, "^(JOIN|FROM|ON|AND|OR)$", RegexOptions.IgnoreCase) Then lTableName = lTable.Groups(1).Value
          lText2 = "DELETE FROM " & lTableName & " WHERE rowid IN (SELECT " & lAlias & ".rowid FROM " & lFrom & lWhere & ")"
        End If
      End If

      ' Access compares text without regard to case: text columns made by CREATE/ALTER TABLE
      ' get SQLite's NOCASE collation.
      If Regex.IsMatch(lText2, "^\s*(CREATE|ALTER)\s+TABLE\b", RegexOptions.IgnoreCase) Then
        lText2 = Regex.Replace(lText2, "\b(varchar|char|text|memo|longtext)\b(\s*\(\s*\d+\s*\))?", "$0 COLLATE NOCASE", RegexOptions.IgnoreCase)
      End If

      ' Parameter markers, bound by position as OLE DB does.
      If pParameterNames IsNot Nothing Then
        lText2 = Regex.Replace(lText2, "@\w+|\?",
                               Function(m As Match)
                                 pParameterNames.Add(m.Value)
                                 Return "@p" & (pParameterNames.Count - 1).ToString(CultureInfo.InvariantCulture)
                               End Function)
      End If

      ' The literals go back in place.
      Return Regex.Replace(lText2, pr_mark & "(\d+)" & pr_markEnd,
                           Function(m As Match) lLiterals(Integer.Parse(m.Groups(1).Value, CultureInfo.InvariantCulture)))
    End Function

    Private Shared Function prf_jetDate(ByVal pText As String, ByVal pSql As String) As Date
      Dim lDate As Date
      If Date.TryParseExact(pText.Trim(), pr_dateFormats, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, lDate) Then
        Return lDate
      End If
      Throw New DataException("Syntax error in date in query expression '" & pSql & "'.")
    End Function

  End Class

End Namespace
