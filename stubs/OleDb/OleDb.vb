' Stand-in for System.Data.OleDb with the Access (Jet/ACE) provider, which Mono does not implement
' ("OleDb is not implemented") and whose engine is a Windows DLL. Written from its only caller,
' daAccessOle (TeltaVan): a connection, command, transaction and data reader that hand the work on to
' SQLite through Mono.Data.Sqlite. The database file keeps its name (daq.mdb...) but is an SQLite
' file; the Jet SQL the program issues is translated by JetSql, and values are read back with the
' .NET types Access gives for the declared column types (Long, Integer, Yes/No, Currency...).
Imports System.Globalization
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

  Public Class OleDbConnection

    Private pr_connectionString As String = ""
    Friend pr_conn As SqliteConnection
    Friend pr_transaction As OleDbTransaction

    Public Property ConnectionString As String
      Get
        Return pr_connectionString
      End Get
      Set(ByVal value As String)
        ' Only the Data Source key is read later, in Open, and Provider and every other key are
        ' ignored. The real OleDbConnection rejects a connection string that names no Provider
        ' with an ArgumentException.
        pr_connectionString = If(value, "")
      End Set
    End Property

    Public ReadOnly Property State As ConnectionState
      Get
        If pr_conn Is Nothing Then Return ConnectionState.Closed
        Return pr_conn.State
      End Get
    End Property

    ''' <summary>
    ''' Opens the file named by Data Source. As with Access, the file must exist: it is never
    ''' created here.
    ''' </summary>
    Public Sub Open()
      If State = ConnectionState.Open Then Throw New InvalidOperationException("The connection is already open.")
      Dim lBuilder As New Common.DbConnectionStringBuilder()
      lBuilder.ConnectionString = pr_connectionString
      Dim lFile As String = ""
      If lBuilder.ContainsKey("Data Source") Then lFile = CStr(lBuilder("Data Source"))
      If lFile = "" OrElse Not File.Exists(lFile) Then
        ' A missing file raises FileNotFoundException here. The real Jet provider reports the same
        ' message as an OleDbException, so a Catch for OleDbException does not see this case in
        ' this stub.
        Throw New FileNotFoundException("Could not find file '" & lFile & "'.", lFile)
      End If
      Dim lSqlite As New SqliteConnectionStringBuilder()
      lSqlite.DataSource = lFile
      lSqlite.FailIfMissing = True
      lSqlite.DefaultTimeout = 30
      ' Access takes no part in System.Transactions; Mono.Data.Sqlite would enlist in the ambient one.
      lSqlite.Enlist = False
      pr_conn = New SqliteConnection(lSqlite.ConnectionString)
      pr_conn.Open()
    End Sub

    Public Sub Close()
      If pr_transaction IsNot Nothing Then pr_transaction.Rollback()
      If pr_conn IsNot Nothing Then
        pr_conn.Close()
        pr_conn.Dispose()
        pr_conn = Nothing
      End If
    End Sub

    Public Function BeginTransaction(ByVal isolationLevel As IsolationLevel) As OleDbTransaction
      If State <> ConnectionState.Open Then Throw New InvalidOperationException("The connection is not open.")
      If pr_transaction IsNot Nothing Then Throw New InvalidOperationException("OleDbConnection does not support parallel transactions.")
      ' The isolationLevel argument is ignored and SQLite's own transaction is begun. The real
      ' class passes the requested level on to the provider.
      pr_transaction = New OleDbTransaction(Me, pr_conn.BeginTransaction())
      Return pr_transaction
    End Function
  End Class

  Public Class OleDbTransaction
    Private pr_owner As OleDbConnection
    Friend pr_trans As SqliteTransaction

    Friend Sub New(ByVal pOwner As OleDbConnection, ByVal pTrans As SqliteTransaction)
      pr_owner = pOwner
      pr_trans = pTrans
    End Sub

    Public Sub Commit()
      If pr_trans Is Nothing Then Throw New InvalidOperationException("The transaction has already been completed.")
      pr_trans.Commit()
      prs_done()
    End Sub

    Public Sub Rollback()
      If pr_trans Is Nothing Then Throw New InvalidOperationException("The transaction has already been completed.")
      Try
        pr_trans.Rollback()
      Finally
        prs_done()
      End Try
    End Sub

    Private Sub prs_done()
      pr_trans = Nothing
      If pr_owner.pr_transaction Is Me Then pr_owner.pr_transaction = Nothing
    End Sub
  End Class

  Public Class OleDbParameter
    Public Property ParameterName As String
    Public Property Value As Object

    Public Sub New(ByVal pName As String, ByVal pValue As Object)
      ParameterName = pName
      Value = pValue
    End Sub
  End Class

  Public Class OleDbParameterCollection
    Friend ReadOnly pr_items As New List(Of OleDbParameter)

    Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
      Dim lPar As New OleDbParameter(parameterName, value)
      pr_items.Add(lPar)
      Return lPar
    End Function
  End Class

  Public Class OleDbCommand

    Private pr_sql As String
    Private pr_owner As OleDbConnection
    Private ReadOnly pr_parameters As New OleDbParameterCollection

    Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
      pr_sql = cmdText
      pr_owner = connection
    End Sub

    Public Property Transaction As OleDbTransaction

    Public ReadOnly Property Parameters As OleDbParameterCollection
      Get
        Return pr_parameters
      End Get
    End Property

    Public Function ExecuteNonQuery() As Integer
      Using lCmd As SqliteCommand = prf_command()
        Return lCmd.ExecuteNonQuery()
      End Using
    End Function

    Public Function ExecuteReader() As OleDbDataReader
      Dim lCmd As SqliteCommand = prf_command()
      Return New OleDbDataReader(lCmd, lCmd.ExecuteReader())
    End Function

    ''' <summary>
    ''' The SQLite command for the translated statement. SQLite has one transaction per
    ''' connection, so every command runs inside the connection's open transaction.
    ''' </summary>
    Private Function prf_command() As SqliteCommand
      If pr_owner Is Nothing OrElse pr_owner.State <> ConnectionState.Open Then
        Throw New InvalidOperationException("The connection is not open.")
      End If
      Dim lNames As New List(Of String)
      Dim lCmd As SqliteCommand = pr_owner.pr_conn.CreateCommand()
      lCmd.CommandText = JetSql.Translate(pr_sql, If(pr_parameters.pr_items.Count > 0, lNames, Nothing))
      ' The command's Transaction property is never read, so every command joins the connection's
      ' pending transaction. The real OleDbCommand instead throws InvalidOperationException when
      ' the connection has a pending transaction and the command's Transaction is not set to it.
      If pr_owner.pr_transaction IsNot Nothing Then lCmd.Transaction = pr_owner.pr_transaction.pr_trans
      For i As Integer = 0 To lNames.Count - 1
        ' The real provider reports too few parameter values as an OleDbException with this
        ' message, not as an InvalidOperationException.
        If i >= pr_parameters.pr_items.Count Then Throw New InvalidOperationException("No value given for one or more required parameters.")
        lCmd.Parameters.AddWithValue("@p" & i.ToString(CultureInfo.InvariantCulture), prf_value(pr_parameters.pr_items(i).Value))
      Next
      Return lCmd
    End Function

    ''' <summary>Values are stored as Access keeps them: Yes as -1, dates in one text form.</summary>
    Private Shared Function prf_value(ByVal pValue As Object) As Object
      If pValue Is Nothing Then Return DBNull.Value
      If TypeOf pValue Is Boolean Then Return If(CBool(pValue), -1, 0)
      If TypeOf pValue Is Date Then Return CDate(pValue).ToString(JetSql.DateFormat, CultureInfo.InvariantCulture)
      If TypeOf pValue Is Decimal Then Return CDbl(pValue)
      Return pValue
    End Function
  End Class

  ''' <summary>
  ''' Reads SQLite rows and gives each value the .NET type Access gives for the declared column
  ''' type; computed columns (count, max...) give Long (Integer), Double or Text as stored.
  ''' </summary>
  Public Class OleDbDataReader
    Implements IDataReader

    Private pr_cmd As SqliteCommand
    Private pr_reader As SqliteDataReader

    Friend Sub New(ByVal pCmd As SqliteCommand, ByVal pReader As SqliteDataReader)
      pr_cmd = pCmd
      pr_reader = pReader
    End Sub

    ''' <summary>The .NET type of an Access column type, Nothing when the type is not declared.</summary>
    Private Shared Function prf_accessType(ByVal pDeclared As String) As Type
      Dim lName As String = If(pDeclared, "").ToUpperInvariant()
      Dim n As Integer = lName.IndexOf("("c)
      If n >= 0 Then lName = lName.Substring(0, n)
      Select Case lName.Trim()
        Case "BIT", "YESNO", "BOOLEAN", "LOGICAL"
          Return GetType(Boolean)
        Case "BYTE", "TINYINT"
          Return GetType(Byte)
        Case "SMALLINT", "SHORT", "INTEGER2"
          Return GetType(Short)
        Case "INT", "INTEGER", "LONG", "INTEGER4", "COUNTER", "AUTOINCREMENT"
          Return GetType(Integer)
        Case "DECIMAL", "NUMERIC", "CURRENCY", "MONEY"
          Return GetType(Decimal)
        Case "DOUBLE", "FLOAT", "NUMBER", "REAL", "FLOAT8"
          Return GetType(Double)
        Case "SINGLE", "FLOAT4"
          Return GetType(Single)
        Case "DATETIME", "DATE", "TIME", "TIMESTAMP"
          Return GetType(Date)
        Case "TEXT", "VARCHAR", "CHAR", "MEMO", "LONGTEXT", "STRING", "NVARCHAR", "NCHAR"
          Return GetType(String)
        Case "BINARY", "VARBINARY", "LONGBINARY", "OLEOBJECT", "IMAGE", "BLOB", "GENERAL"
          Return GetType(Byte())
      End Select
      Return Nothing
    End Function

    Private Shared Function prf_convert(ByVal pValue As Object, ByVal pType As Type) As Object
      If pValue Is Nothing OrElse TypeOf pValue Is DBNull Then Return DBNull.Value
      If pType Is Nothing Then
        ' Computed values: whole numbers are Long (Integer) as in Jet when they fit.
        If TypeOf pValue Is Long AndAlso CLng(pValue) >= Integer.MinValue AndAlso CLng(pValue) <= Integer.MaxValue Then Return CInt(pValue)
        Return pValue
      End If
      If pValue.GetType() Is pType Then Return pValue
      If pType Is GetType(Date) Then Return prf_date(pValue)
      If pType Is GetType(String) Then Return Convert.ToString(pValue, CultureInfo.InvariantCulture)
      If pType Is GetType(Byte()) Then
        If TypeOf pValue Is String Then Return Text.Encoding.UTF8.GetBytes(CStr(pValue))
        Return pValue
      End If
      If TypeOf pValue Is String Then
        If pType Is GetType(Boolean) Then Return Double.Parse(CStr(pValue), CultureInfo.InvariantCulture) <> 0
        Return Convert.ChangeType(Decimal.Parse(CStr(pValue), NumberStyles.Float, CultureInfo.InvariantCulture), pType, CultureInfo.InvariantCulture)
      End If
      Return Convert.ChangeType(pValue, pType, CultureInfo.InvariantCulture)
    End Function

    Private Shared Function prf_date(ByVal pValue As Object) As Date
      If TypeOf pValue Is Date Then Return CDate(pValue)
      If TypeOf pValue Is String Then
        Dim lDate As Date
        If Date.TryParseExact(CStr(pValue), {JetSql.DateFormat, "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss.FFFFFFF"}, CultureInfo.InvariantCulture, DateTimeStyles.None, lDate) Then Return lDate
        Return Date.Parse(CStr(pValue), CultureInfo.InvariantCulture)
      End If
      ' A number is an Access date serial: days since 30 December 1899.
      Return Date.FromOADate(Convert.ToDouble(pValue, CultureInfo.InvariantCulture))
    End Function

    Private Function prf_raw(ByVal i As Integer) As Object
      If pr_reader.IsDBNull(i) Then Return DBNull.Value
      Dim lType As Type = prf_accessType(pr_reader.GetDataTypeName(i))
      Dim lRaw As Object
      Try
        lRaw = pr_reader.GetValue(i)
      Catch ex As FormatException
        ' The declared type could not read the stored text (a date...): the text itself.
        lRaw = pr_reader.GetString(i)
      End Try
      Return prf_convert(lRaw, lType)
    End Function

    ''' <summary>Typed reads as Access gives them; a Null can't be read as a value.</summary>
    Private Function prf_typed(ByVal i As Integer, ByVal pType As Type) As Object
      Dim lValue As Object = prf_raw(i)
      If TypeOf lValue Is DBNull Then Throw New InvalidCastException("Data is Null. This method or property cannot be called on Null values.")
      ' Typed getters convert the value to the requested type, for example GetInt64 on a Long
      ' column or GetString on a number. The real OleDbDataReader throws InvalidCastException when
      ' the column's type does not match the getter.
      Return prf_convert(lValue, pType)
    End Function

    Public Function GetValue(ByVal i As Integer) As Object Implements IDataRecord.GetValue
      Return prf_raw(i)
    End Function

    Public Function GetValues(ByVal values() As Object) As Integer Implements IDataRecord.GetValues
      Dim n As Integer = Math.Min(values.Length, FieldCount)
      For i As Integer = 0 To n - 1
        values(i) = prf_raw(i)
      Next
      Return n
    End Function

    Public Function IsDBNull(ByVal i As Integer) As Boolean Implements IDataRecord.IsDBNull
      Return pr_reader.IsDBNull(i)
    End Function

    Public Function GetBoolean(ByVal i As Integer) As Boolean Implements IDataRecord.GetBoolean
      Return CBool(prf_typed(i, GetType(Boolean)))
    End Function

    Public Function GetByte(ByVal i As Integer) As Byte Implements IDataRecord.GetByte
      Return CByte(prf_typed(i, GetType(Byte)))
    End Function

    Public Function GetInt16(ByVal i As Integer) As Short Implements IDataRecord.GetInt16
      Return CShort(prf_typed(i, GetType(Short)))
    End Function

    Public Function GetInt32(ByVal i As Integer) As Integer Implements IDataRecord.GetInt32
      Return CInt(prf_typed(i, GetType(Integer)))
    End Function

    Public Function GetInt64(ByVal i As Integer) As Long Implements IDataRecord.GetInt64
      Return CLng(prf_typed(i, GetType(Long)))
    End Function

    Public Function GetFloat(ByVal i As Integer) As Single Implements IDataRecord.GetFloat
      Return CSng(prf_typed(i, GetType(Single)))
    End Function

    Public Function GetDouble(ByVal i As Integer) As Double Implements IDataRecord.GetDouble
      Return CDbl(prf_typed(i, GetType(Double)))
    End Function

    Public Function GetDecimal(ByVal i As Integer) As Decimal Implements IDataRecord.GetDecimal
      Return CDec(prf_typed(i, GetType(Decimal)))
    End Function

    Public Function GetDateTime(ByVal i As Integer) As Date Implements IDataRecord.GetDateTime
      Return CDate(prf_typed(i, GetType(Date)))
    End Function

    Public Function GetString(ByVal i As Integer) As String Implements IDataRecord.GetString
      Return CStr(prf_typed(i, GetType(String)))
    End Function

    Public Function GetChar(ByVal i As Integer) As Char Implements IDataRecord.GetChar
      Return GetString(i)(0)
    End Function

    Public Function GetGuid(ByVal i As Integer) As Guid Implements IDataRecord.GetGuid
      Return New Guid(GetString(i))
    End Function

    Public Function GetBytes(ByVal i As Integer, ByVal fieldOffset As Long, ByVal buffer() As Byte, ByVal bufferoffset As Integer, ByVal length As Integer) As Long Implements IDataRecord.GetBytes
      Dim lData As Byte() = CType(prf_typed(i, GetType(Byte())), Byte())
      If buffer Is Nothing Then Return lData.Length
      Dim n As Integer = CInt(Math.Max(0, Math.Min(length, lData.Length - fieldOffset)))
      Array.Copy(lData, fieldOffset, buffer, bufferoffset, n)
      Return n
    End Function

    Public Function GetChars(ByVal i As Integer, ByVal fieldoffset As Long, ByVal buffer() As Char, ByVal bufferoffset As Integer, ByVal length As Integer) As Long Implements IDataRecord.GetChars
      Dim lData As Char() = GetString(i).ToCharArray()
      If buffer Is Nothing Then Return lData.Length
      Dim n As Integer = CInt(Math.Max(0, Math.Min(length, lData.Length - fieldoffset)))
      Array.Copy(lData, fieldoffset, buffer, bufferoffset, n)
      Return n
    End Function

    Public Function GetData(ByVal i As Integer) As IDataReader Implements IDataRecord.GetData
      Throw New NotSupportedException()
    End Function

    Public Function GetDataTypeName(ByVal i As Integer) As String Implements IDataRecord.GetDataTypeName
      Return pr_reader.GetDataTypeName(i)
    End Function

    Public Function GetFieldType(ByVal i As Integer) As Type Implements IDataRecord.GetFieldType
      Dim lType As Type = prf_accessType(pr_reader.GetDataTypeName(i))
      If lType Is Nothing Then lType = pr_reader.GetFieldType(i)
      If lType Is GetType(Long) Then lType = GetType(Integer)
      Return lType
    End Function

    Public Function GetName(ByVal i As Integer) As String Implements IDataRecord.GetName
      Return pr_reader.GetName(i)
    End Function

    Public Function GetOrdinal(ByVal name As String) As Integer Implements IDataRecord.GetOrdinal
      Return pr_reader.GetOrdinal(name)
    End Function

    Default Public ReadOnly Property Item(ByVal i As Integer) As Object Implements IDataRecord.Item
      Get
        Return prf_raw(i)
      End Get
    End Property

    Default Public ReadOnly Property Item(ByVal name As String) As Object Implements IDataRecord.Item
      Get
        Return prf_raw(pr_reader.GetOrdinal(name))
      End Get
    End Property

    Public ReadOnly Property FieldCount As Integer Implements IDataRecord.FieldCount
      Get
        Return pr_reader.FieldCount
      End Get
    End Property

    Public ReadOnly Property Depth As Integer Implements IDataReader.Depth
      Get
        Return 0
      End Get
    End Property

    Public ReadOnly Property IsClosed As Boolean Implements IDataReader.IsClosed
      Get
        Return pr_reader Is Nothing OrElse pr_reader.IsClosed
      End Get
    End Property

    Public ReadOnly Property RecordsAffected As Integer Implements IDataReader.RecordsAffected
      Get
        Return pr_reader.RecordsAffected
      End Get
    End Property

    Public Function Read() As Boolean Implements IDataReader.Read
      Return pr_reader.Read()
    End Function

    Public Function NextResult() As Boolean Implements IDataReader.NextResult
      Return pr_reader.NextResult()
    End Function

    Public Function GetSchemaTable() As DataTable Implements IDataReader.GetSchemaTable
      Return pr_reader.GetSchemaTable()
    End Function

    Public Sub Close() Implements IDataReader.Close
      If pr_reader IsNot Nothing AndAlso Not pr_reader.IsClosed Then pr_reader.Close()
      If pr_cmd IsNot Nothing Then
        pr_cmd.Dispose()
        pr_cmd = Nothing
      End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      Close()
    End Sub
  End Class

End Namespace
