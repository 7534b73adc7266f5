' Hides a database back end behind connection and transaction objects typed only as Object, so
' callers never depend on a provider type. A caller gets a connection from NewConnection, opens
' it, may begin a transaction, runs statements with ExecuteSql or SelectSql, and reads result
' columns with the typed field getters. The query builders and the SQL format functions only
' return SQL text, which the caller then passes to the execute and select members.
Namespace Interfaces
Public Interface daInterfaceDB
    Function GetFunction(ByVal pFuncName As String) As String
    Function GetDeleteQuery(ByVal pDelete As String, _
                            ByVal pFrom As String, _
                            ByVal pWhere As String) As String
    Function GetLimitQuery(ByVal pSelect As String, _
                           ByVal pFrom As String, _
                           ByVal pWhere As String, _
                           ByVal pStart As Integer, _
                           ByVal pCount As Integer) As String
    ''' <summary>
    ''' Returns an untyped connection. The connection members below take it ByRef, so an
    ''' implementation may replace the caller's reference.
    ''' </summary>
    Function NewConnection() As Object
    Function IsBusy(ByRef pConn As Object) As Boolean
    Function IsConnected(ByRef pConn As Object) As Boolean
    Sub OpenConnection(ByRef pConn As Object, _
                       ByVal pServer As String, _
                       ByVal pUID As String, _
                       ByVal pPWD As String, _
                       ByVal pDBName As String, _
                       ByVal pConnOptions As String)
    Sub CloseConnection(ByRef pConn As Object)
    Sub ResetConnection(ByRef pConn As Object)
    ''' <summary>
    ''' pTrans defaults to Nothing, so the statement can run without a transaction.
    ''' </summary>
    Function ExecuteSql(ByRef pConn As Object, _
                        ByVal pSql As String, _
                        Optional ByRef pTrans As Object = Nothing) As Integer
    ''' <summary>
    ''' This overload also passes the field name array and the field value array ByRef, so the
    ''' implementation can read them or replace them.
    ''' </summary>
    Function ExecuteSql(ByRef pConn As Object, _
                        ByVal pSql As String, _
                        ByRef pTrans As Object, _
                        ByRef pFieldNames() As String, _
                        ByRef pFieldValues() As Object) As Integer
    ''' <summary>
    ''' The new transaction is returned through the ByRef poutTrans argument, not as a return value.
    ''' That object is what ExecuteSql, SelectSql, CommitTransaction and RollbackTransaction
    ''' receive.
    ''' </summary>
    Sub BeginTransaction(ByRef pConn As Object, ByRef poutTrans As Object)
    Sub CommitTransaction(ByRef pTrans As Object)
    Sub RollbackTransaction(ByRef pTrans As Object)
    ''' <summary>
    ''' Rows come back only through the optional ByRef poutReader, so a caller that leaves it out
    ''' gets no reader.
    ''' </summary>
    Sub SelectSql(ByRef pConn As Object, _
                  ByVal pSql As String, _
                  Optional ByRef pTrans As Object = Nothing, _
                  Optional ByRef poutReader As System.Data.IDataReader = Nothing)
    Function SQLDateFormat(pDate As Date) As String
    Function SQLDateTimeFormat(pDate As Date) As String
    Function SQLTextFormat(pText As String) As String
    Function SQLBoolFormat(pValue As Boolean) As String
    Function SQLValueFormat(pValue As String, pType As String) As String
    ''' <summary>
    ''' Each getter reads one column of the current IDataReader row by its Int16 ordinal and returns
    ''' it as the named type.
    ''' </summary>
    Function GetBoolField(ByRef pRs As System.Data.IDataReader, ByVal pOrdinal As Int16) As Boolean
    Function GetTextField(ByRef pRs As System.Data.IDataReader, ByVal pOrdinal As Int16) As String
    Function GetDatetimeField(ByRef pRs As System.Data.IDataReader, ByVal pOrdinal As Int16) As Date
    Function GetOleObjectField(ByRef pRs As System.Data.IDataReader, ByVal pOrdinal As Int16) As Object
    ''' <summary>
    ''' Builds condition text from a field name, its type, an operator and two values, all passed as
    ''' strings.
    ''' </summary>
    Function SQLCondition(pFieldName As String, _
                          pFieldType As String, _
                          pOperator As String, _
                          pValue1 As String, _
                          pValue2 As String) As String
    Function SQLDBTableName(pTableName As String, pDBName As String) As String
End Interface
End Namespace
