' Turns field conditions and values into Access SQL text and runs that SQL over OleDb connections,
' implementing daInterfaceDB. Callers get a connection from NewConnection and open it with
' OpenConnection. They may wrap work in BeginTransaction and CommitTransaction or
' RollbackTransaction, passing the same connection and transaction objects to ExecuteSql and
' SelectSql. SQLCondition routes each value through SQLValueFormat and the type-specific
' formatters, so literals reach the SQL already quoted, escaped or written as Access date and
' boolean literals. The field readers replace DBNull from a returned reader with fixed defaults.
Imports System.Data
Imports System.Data.SqlTypes
Imports TeltaVan.Interfaces
Imports TeltaVan.DA
Imports TeltaVan.DBDrivers

Namespace DBDrivers
''' <summary>
''' The class holds no fields, so one instance can serve any number of connections; all connection
''' and transaction state lives in the objects callers pass in.
''' </summary>
Public Class daAccessOle
  Implements daInterfaceDB
#Region " daInterfaceDB Public Members "

  ''' <summary>
  ''' Builds one WHERE fragment as field, operator and formatted value. For example, field Qty, type
  ''' I, operator "&gt;=" and value 5 gives "Qty &gt;= 5", and field Name, type T, operator LIKE,
  ''' value ab and Value2 "in" gives "Name like '%ab%'".
  ''' </summary>
  Public Function SQLCondition(ByVal pFieldName As String, ByVal pFieldType As String, ByVal pOperator As String, ByVal pValue1 As String, ByVal pValue2 As String) As String Implements daInterfaceDB.SQLCondition
    ' A blank or whitespace-only Value1 is rejected for every operator, not only for those that
    ' need a value.
    If Trim(pValue1) = "" Then
      Throw New ApplicationException("SQLCondition :: Argument Error :: Value1:" & pValue1)
    End If
    Dim lOperator, lValue1, lValue2 As String
    ' The operator is matched case-insensitively, but comparison operators are emitted in the
    ' caller's own spelling, and "!=" becomes "<>" for Access.
    Select Case pOperator.ToUpper
      Case Is = "=", ">", "<", "<=", ">="
        lOperator = pOperator
        lValue1 = pValue1
        lValue2 = ""
      Case Is = "!="
        lOperator = "<>"
        lValue1 = pValue1
        lValue2 = ""
      Case Is = "LIKE"
        lOperator = "like"
        ' For LIKE, Value2 picks the wildcard placement; any value other than in, startwith or
        ' endwith falls back to a starts-with pattern.
        If pValue2.ToLower = "in" Then
          lValue1 = "%" & pValue1 & "%"
        ElseIf pValue2.ToLower = "startwith" Then
          lValue1 = pValue1 & "%"
        ElseIf pValue2.ToLower = "endwith" Then
          lValue1 = "%" & pValue1
        Else
          lValue1 = pValue1 & "%"
        End If
        lValue2 = ""
      Case Is = "BETWEEN"
        ' Value2 is required and formatted only for BETWEEN; the other operators ignore it.
        If Trim(pValue2) = "" Then
          Throw New ApplicationException("SQLCondition :: Argument Error :: Value2:" & pValue2)
        End If
        lOperator = "between"
        lValue1 = pValue1
        lValue2 = pValue2
      Case Is = "MATCH"
        lOperator = "match"
        lValue1 = pValue1
        lValue2 = ""
      Case Else
        Throw New ApplicationException("SQLCondition :: Argument Error :: Operator:" & pOperator)
    End Select

    ' Value1 is formatted for every operator, including match, so a value the field type rejects
    ' throws here even though the match branch builds its literal from the raw input.
    lValue1 = SQLValueFormat(lValue1, pFieldType)

    Select Case lOperator
      Case "between"
        lValue2 = SQLValueFormat(lValue2, pFieldType)
        Return pFieldName & " between " & lValue1 & " and " & lValue2
      Case "match"
        ' Match wraps the raw Value1 in double quotes and doubles any embedded double quote, so
        ' ab"c yields Name like "%ab""c%".
        Return pFieldName & " like """ & "%" & Replace(pValue1, """", """""") & "%" & """"
      Case Else
        Return pFieldName & " " & lOperator & " " & lValue1
    End Select
  End Function

  ''' <summary>
  ''' Converts a string into an SQL literal chosen by a one-letter type code; any code other than T,
  ''' M, R, I, S, D, H or B throws.
  ''' </summary>
  Public Function SQLValueFormat(ByVal pValue As String, ByVal pType As String) As String Implements daInterfaceDB.SQLValueFormat
    Select Case pType
      Case "T", "M"   'Text,Memo
        Return SQLTextFormat(pValue)
      Case "R", "I", "S"   'Numero Real,Integer,Short
        ' Numeric input must be non-empty and pass IsNumeric; separators are then normalised so
        ' the result uses a single dot as the decimal point.
        If pValue > "" And IsNumeric(pValue) Then
          ' n is the 1-based position of the first comma, or 0 when there is none.
          Dim n As Short = InStr(pValue, ",")
          If n > 0 Then
            ''virgola
            If InStr(n + 1, pValue, ",") > 0 Then
              'x più virgole
              Return Replace(pValue, ",", "")
            ElseIf InStr(pValue, ".") > 0 Then
              ' With both separators present, whichever comes last is the decimal mark: "1.234,12"
              ' has its comma at 6 after the dot at 2, giving "1234.12", while "1,234.12" just
              ' drops commas. With two or more commas, as in "1,234,567", they are thousands
              ' separators and are removed; a lone comma, as in "3,5", becomes "3.5".
              If n > InStr(pValue, ".") Then
                ' 1.234,12 --> 1234.12
                Dim lValue As String = Replace(pValue, ".", "")
                Return Replace(lValue, ",", ".")
              Else
                ' 1,234.12 --> 1234.12
                Return Replace(pValue, ",", "")
              End If
            Else
              ' una virgola per usare il . delle SQL
              Return Replace(pValue, ",", ".")
            End If
          Else
            'not virgola
            n = InStr(pValue, ".")
            If n > 0 Then
              ' Two or more dots are treated as thousands separators, so "1.234.567" becomes
              ' "1234567"; a single dot, as in "12.5", is kept as the decimal point.
              If InStr(n + 1, pValue, ".") > 0 Then
                Return Replace(pValue, ".", "")
              Else
                Return pValue
              End If
            Else
              'not punto
              Return pValue
            End If
          End If
        Else
          Throw New ApplicationException("SQLValueFormat :: Arguments Error :: Value: " & pValue & " Type: " & pType)
        End If
      Case "D"     'Data
        ' CDate parses with the current culture, and its conversion error is not wrapped in an
        ' ApplicationException.
        Return SQLDateFormat(CDate(pValue))
      Case "H"     'Data+Ora
        Return SQLDateTimeFormat(CDate(pValue))
      Case "B"    'Boolean
        ' Empty, "0" and "false" in any case become False; every other string, including "no",
        ' becomes True.
        If pValue = "" Or pValue = "0" Or pValue.ToLower = "false" Then
          Return SQLBoolFormat(False)
        Else
          Return SQLBoolFormat(True)
        End If
      Case Else
        Throw New ApplicationException("SQLValueFormat :: Arguments Error :: Value: " & pValue & " Type: " & pType)
    End Select
  End Function

  ''' <summary>
  ''' NOW is the only supported name and the match is case-sensitive; anything else throws.
  ''' </summary>
  Public Function GetFunction(ByVal pFuncName As String) As String Implements daInterfaceDB.GetFunction
    Select Case pFuncName
      Case Is = "NOW"
        Return "Now()"
      Case Else
        Throw New ApplicationException("GetFunction :: Parameters Error :: FuncName: " & pFuncName)
    End Select
  End Function

  ''' <summary>
  ''' When the select list equals the table name, the query deletes whole rows; otherwise each
  ''' comma-separated name gets ".*", so "a,b" yields "DELETE a.*,b.* FROM ..." in Access's
  ''' multi-table delete form.
  ''' </summary>
  Public Function GetDeleteQuery(ByVal pSelect As String, ByVal pFrom As String, ByVal pWhere As String) As String Implements daInterfaceDB.GetDeleteQuery
    If pSelect = pFrom Then
      Return "DELETE * " & "FROM " & pFrom & " WHERE " & pWhere
    Else
      pSelect = pSelect.Replace(",", ".*,")
      Return "DELETE " & pSelect & ".* " & "FROM " & pFrom & " WHERE " & pWhere
    End If

  End Function

  ''' <summary>
  ''' Only a start of 0 is supported, because Access offers TOP but no offset. A count of 10 gives
  ''' "SELECT TOP 10 ..."; a count of 0 returns every row. Any other start, a negative count or a
  ''' blank select or from clause reaches the throw below.
  ''' </summary>
  Public Function GetLimitQuery(ByVal pSelect As String, ByVal pFrom As String, ByVal pWhere As String, ByVal pStart As Integer, ByVal pCount As Integer) As String Implements daInterfaceDB.GetLimitQuery
    If Trim(pSelect) > "" And Trim(pFrom) > "" And pStart = 0 And pCount >= 0 Then
      If pCount > 0 Then
        If Trim(pWhere) > "" Then
          Return "SELECT TOP " & pCount & " " & pSelect & " FROM " & pFrom & " WHERE " & pWhere
        Else
          Return "SELECT TOP " & pCount & " " & pSelect & " FROM " & pFrom
        End If
      Else
        If Trim(pWhere) > "" Then
          Return "SELECT " & pSelect & " FROM " & pFrom & " WHERE " & pWhere
        Else
          Return "SELECT " & pSelect & " FROM " & pFrom
        End If
      End If
    End If

    Throw New ApplicationException("GetLimitQuery :: Parameters Error :: Start: " & pStart & " Count: " & pCount & " Select: " & pSelect & " From: " & pFrom)
  End Function

  ''' <summary>
  ''' pServer is used as the Data Source, which is the database file path. With a user ID and a
  ''' workgroup system database in the options, the Jet 4.0 provider is used; otherwise ACE 12 is
  ''' used with the fixed Admin user. pConn is late-bound, so it must expose ConnectionString and
  ''' Open.
  ''' </summary>
  Public Sub OpenConnection(ByRef pConn As Object, ByVal pServer As String, ByVal pUID As String, ByVal pPWD As String, ByVal pDBName As String, ByVal pConnOptions As String) Implements daInterfaceDB.OpenConnection
    Dim lConnectionString As String = ""

    Try
      If pUID > "" And InStr(pConnOptions, "Jet OLEDB:System Database") > 0 Then
        lConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" _
                            & "Data Source=" & pServer & ";" _
                            & "User ID=" & pUID & ";" _
                            & "Password=" & pPWD & ";" _
                            & pConnOptions
      Else
        ''PER ACCESSO A 2007 BISOGUE USARE acee.12
        lConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;" _
                              & "Data Source=" & pServer & ";" _
                              & "User ID=Admin;" _
                              & "Password=" & pPWD & ";" _
                              & pConnOptions
      End If
      pConn.ConnectionString = lConnectionString
      pConn.Open()

    Catch ex As Exception
      ' The password segment is replaced with *** before the connection string goes into the error
      ' message.
      Throw New ApplicationException("OpenConnection :: Catched Error :: ConnectionString: " & Replace(lConnectionString, "Password=" & pPWD & ";", "Password=***;"), ex)
    End Try
  End Sub

  ''' <summary>
  ''' A Nothing connection is a no-op, so callers may close without checking first.
  ''' </summary>
  Public Sub CloseConnection(ByRef pConn As Object) Implements daInterfaceDB.CloseConnection
    Try
      If Not pConn Is Nothing Then
        pConn.Close()
      End If

    Catch ex As Exception
      Throw New ApplicationException("CloseConnection :: Catched Error", ex)
    End Try
  End Sub

  Public Function ExecuteSql(ByRef pConn As Object, ByVal pSql As String, Optional ByRef pTrans As Object = Nothing) As Integer Implements daInterfaceDB.ExecuteSql
    Dim ret As Integer
    Try
      ' When a transaction is open on the connection, the command must carry it, so callers pass
      ' the object BeginTransaction returned.
      Dim lcmd As New OleDb.OleDbCommand(pSql, pConn)
      If Not IsNothing(pTrans) Then
        lcmd.Transaction = pTrans
      End If
      ret = lcmd.ExecuteNonQuery()

    Catch ex As Exception
      Throw New ApplicationException("ExecuteSql :: Catched Error :: SQL: " & pSql, ex)
    End Try
    Return ret
  End Function

  ''' <summary>
  ''' Returns the affected-row count like the overload above, but binds parameter values instead of
  ''' embedding literals.
  ''' </summary>
  Public Function ExecuteSql(ByRef pConn As Object, ByVal pSql As String, ByRef pTrans As Object, ByRef pFieldNames As String(), ByRef pFieldValues As Object()) As Integer Implements daInterfaceDB.ExecuteSql
    Dim ret As Integer
    Try
      Dim lcmd As New OleDb.OleDbCommand(pSql, pConn)
      If Not IsNothing(pTrans) Then
        lcmd.Transaction = pTrans
      End If

      ' OleDb binds parameters by position rather than by name, so pFieldNames and pFieldValues
      ' must follow the order of the placeholders in pSql. pFieldValues needs at least as many
      ' entries as pFieldNames, or the index error is wrapped and rethrown.
      For i As Integer = 0 To pFieldNames.Length - 1
        lcmd.Parameters.AddWithValue(pFieldNames(i), pFieldValues(i))
      Next

      ret = lcmd.ExecuteNonQuery()
    Catch ex As Exception
      Throw New ApplicationException("ExecuteSql :: Catched Error :: SQL: " & pSql, ex)
    End Try
    Return ret
  End Function

  Public Sub BeginTransaction(ByRef pConn As Object, ByRef poutTrans As Object) Implements daInterfaceDB.BeginTransaction
    Try
      ' The new transaction is returned through poutTrans and uses ReadCommitted isolation.
      poutTrans = pConn.BeginTransaction(IsolationLevel.ReadCommitted)
    Catch ex As Exception
      Throw New ApplicationException("BeginTransaction :: Catched Error", ex)
    End Try
  End Sub

  Public Sub CommitTransaction(ByRef pTrans As Object) Implements daInterfaceDB.CommitTransaction
    Try
      ' If the commit fails, a rollback is attempted. The original commit exception is always the
      ' inner exception, and the message records whether the rollback also failed.
      pTrans.Commit()
    Catch ex As Exception
      Dim lMsg As String = "CommitTransaction :: Catched Error"
      Try
        pTrans.Rollback()
      Catch ex1 As Exception
        lMsg = lMsg & " ::: Rollback Error"
      End Try
      Throw New ApplicationException(lMsg, ex)
    End Try
  End Sub

  Public Sub RollbackTransaction(ByRef pTrans As Object) Implements daInterfaceDB.RollbackTransaction
    Try
      pTrans.Rollback()

    Catch ex As Exception
      Throw New ApplicationException("RollbackTransaction :: Catched Error", ex)
    End Try
  End Sub

  Public Sub SelectSql(ByRef pConn As Object, ByVal pSql As String, Optional ByRef pTrans As Object = Nothing, Optional ByRef poutReader As IDataReader = Nothing) Implements daInterfaceDB.SelectSql
    Try
      Dim lcmd As New OleDb.OleDbCommand(pSql, pConn)
      If Not IsNothing(pTrans) Then
        lcmd.Transaction = pTrans
      End If
      ' The open reader is handed back through poutReader and is never closed here; the caller
      ' must close it before running another command on the same connection.
      poutReader = lcmd.ExecuteReader()

    Catch ex As Exception
      Throw New ApplicationException("SelectSql :: Catched Error :: SQL: " & pSql, ex)
    End Try
  End Sub

  Public Function SQLDateFormat(ByVal pDate As Date) As String Implements daInterfaceDB.SQLDateFormat
    Try
      Dim ret As String
      If IsNothing(pDate) Then
        ret = "Null"
      Else
        ' Each part is formatted separately and joined with literal slashes into the #yyyy/MM/dd#
        ' form Jet accepts, independent of the culture's date separator.
        ret = "#" & pDate.ToString("yyyy") & "/" & pDate.ToString("MM") & "/" & pDate.ToString("dd") & "#"
      End If
      Return ret
    Catch ex As Exception
      Throw New ApplicationException("SQLDateFormat :: Catched Error :: pDate: " & pDate, ex)
    End Try
  End Function
  Public Function SQLDateTimeFormat(ByVal pDate As Date) As String Implements daInterfaceDB.SQLDateTimeFormat
    Try
      Dim ret As String
      If IsNothing(pDate) Then
        ret = "Null"
      Else
        ' HH gives a 24-hour time, so afternoon values are not ambiguous without an AM/PM marker.
        ret = "#" & pDate.ToString("yyyy") & "/" & pDate.ToString("MM") & "/" & pDate.ToString("dd") & " " & pDate.ToString("HH:mm:ss") & "#"
      End If
      Return ret
    Catch ex As Exception
      Throw New ApplicationException("SQLDateTimeFormat :: Catched Error :: pDate: " & pDate, ex)
    End Try
  End Function

  Public Function SQLTextFormat(ByVal pText As String) As String Implements daInterfaceDB.SQLTextFormat
    Try
      Dim ret As String
      ' An empty string, or Nothing, which VB compares as empty, becomes SQL Null; otherwise
      ' single quotes are doubled, so O'Hara becomes 'O''Hara'.
      If pText > "" Then
        ret = "'" & Replace(pText, "'", "''") & "'"
      Else
        ret = "Null"
      End If
      Return ret
    Catch ex As Exception
      Throw New ApplicationException("SQLTextFormat :: Catched Error :: pText: " & pText, ex)
    End Try
  End Function

  Public Function SQLBoolFormat(ByVal pValue As Boolean) As String Implements daInterfaceDB.SQLBoolFormat
    If pValue Then
      ' -1 is the value Access stores for a true Yes/No field.
      Return "-1"
    Else
      Return "0"
    End If
  End Function

  Public Function GetBoolField(ByRef pRs As IDataReader, ByVal pOrdinal As Short) As Boolean Implements daInterfaceDB.GetBoolField
    If pRs.IsDBNull(pOrdinal) Then
      Return False
    End If
    ' Yes/No fields are read as their stored value; any nonzero value is True and DBNull is False.
    If CInt(pRs.GetValue(pOrdinal)) = 0 Then
      Return False
    Else
      Return True
    End If
  End Function

  Public Function GetDatetimeField(ByRef pRs As IDataReader, ByVal pOrdinal As Short) As Date Implements daInterfaceDB.GetDatetimeField
    If pRs.IsDBNull(pOrdinal) Then
      ' Date.MinValue stands in for a null date, so callers compare against it rather than
      ' checking for Nothing.
      Return Date.MinValue
    End If
    Return pRs.GetDateTime(pOrdinal)
  End Function

  Public Function GetTextField(ByRef pRs As IDataReader, ByVal pOrdinal As Short) As String Implements daInterfaceDB.GetTextField
    If pRs.IsDBNull(pOrdinal) Then
      ' A null text field reads as an empty string, so null and empty cannot be told apart here.
      Return ""
    End If
    Return pRs.GetString(pOrdinal)
  End Function
  Public Function GetOleObjectField(ByRef pRs As IDataReader, ByVal pOrdinal As Short) As Object Implements daInterfaceDB.GetOleObjectField
    If pRs.IsDBNull(pOrdinal) Then
      ' A null OLE field also yields an empty string, while a non-null one returns the raw stored
      ' value, so the runtime type of the result varies.
      Return ""
    End If
    Return pRs.GetValue(pOrdinal)
  End Function

  Public Function IsConnected(ByRef pConn As Object) As Boolean Implements daInterfaceDB.IsConnected
    If Not pConn Is Nothing Then
      ' pConn must be an OleDbConnection; any other type makes TryCast return Nothing and the
      ' State read throw. Only Closed and Broken count as disconnected, so Connecting, Executing
      ' and Fetching all report True.
      If TryCast(pConn, OleDb.OleDbConnection).State = ConnectionState.Closed OrElse TryCast(pConn, OleDb.OleDbConnection).State = ConnectionState.Broken Then
        Return False
      End If
    End If
    If pConn Is Nothing Then
      Return False
    Else
      Return True
    End If
  End Function

  Public Function IsBusy(ByRef pConn As Object) As Boolean Implements daInterfaceDB.IsBusy
    If Not pConn Is Nothing Then
      ' Busy means a command is running or a reader is still being fetched on the connection.
      If TryCast(pConn, OleDb.OleDbConnection).State = ConnectionState.Executing OrElse TryCast(pConn, OleDb.OleDbConnection).State = ConnectionState.Fetching Then
        Return True
      End If
    End If
    Return False
  End Function

  Public Function NewConnection() As Object Implements daInterfaceDB.NewConnection
    ' The connection is returned unopened and without a connection string; OpenConnection supplies
    ' both.
    Return New System.Data.OleDb.OleDbConnection
  End Function

  Public Sub ResetConnection(ByRef pConn As Object) Implements daInterfaceDB.ResetConnection
    ' Reopens with the connection string already set. Neither call is wrapped, so provider
    ' exceptions reach the caller unchanged.
    TryCast(pConn, OleDb.OleDbConnection).Close()
    TryCast(pConn, OleDb.OleDbConnection).Open()
  End Sub

  Public Function SQLDBTableName(ByVal pTableName As String, ByVal pDBName As String) As String Implements daInterfaceDB.SQLDBTableName
    Return ""
  End Function
#End Region

End Class
End Namespace
