' Wraps an OLE DB driver around one connection per instance, and converts between its rows and the
' program's data objects and SQL text. OpenDB stores the driver and connection in protected fields
' and sets the open flag that the query methods check before touching the connection; CloseDB
' clears that flag. IsWritableDB opens its own short-lived connection instead. The prs_set helpers
' copy reader columns into a daStdDataCommInterface, using fixed defaults for nulls, and the
' prf_get helpers turn its parameters back into SQL literals. The prf_new builders create empty
' keyed DataTables, configuration reads and writes treat configurazione as one row, and WriteLog
' writes to an hourly trace file set by shared settings.
Imports System.IO
Imports TeltaVan.Utilities

Namespace Devices.Data
    Partial Public Class daDAQDBSFunctions
        '*****************************************************************
        ' Standardization Tags
        '*****************************************************************
        'TAG  :   DB
        'NOTE :   Database Interface
        '*****************************************************************
        ' attribute
        '*****************************************************************
        '*****************************************************************
        ' properties
        '*****************************************************************
        '*****************************************************************
        ' property get/let/set
        '*****************************************************************

        Public Property AreaEnabled As Boolean
            Get
                ' Plain wrapper over pr_areaEnabled; no other member of this class reads or
                ' changes it.
                Return Me.pr_areaEnabled
            End Get
            Set(ByVal value As Boolean)
                Me.pr_areaEnabled = value
            End Set
        End Property

        ''' <summary>
        ''' Shared across every instance, so switching tracing on or off affects all of them at
        ''' once.
        ''' </summary>
        Protected Shared pr_trace As Boolean
        '@description   esce il trace di dati 
        '@type          property
        '@davcs.T
        '@davcs.N Trace
        '@davcs.D esce il trace 
        Public Shared Property Trace() As Boolean
            Get
                Return pr_trace
            End Get
            Set(ByVal value As Boolean)
                pr_trace = value
            End Set
        End Property
        '@description   esce un messaggio sul file di trace
        '@type          method
        '@davcs.T
        '@davcs.N WriteLog
        '@davcs.D esce un messaggio sul file di trace 
        Public Shared Sub WriteLog(ByVal pTrace As String, _
                                   ByVal pSubject As String, _
                                   ByVal pInfo As String)
            ' Ordinary messages are dropped while Trace is off, but a pTrace of exactly
            ' "EXCEPTION" is always written, so errors reach the file even with tracing disabled.
            If Trace = False And pTrace <> "EXCEPTION" Then
                Exit Sub
            End If

            Dim writer As TextWriterTraceListener
            ' The file name includes the date and hour, so every call within the same hour uses
            ' the same file. For example, a call at 14:05 and another at 14:50 share the name
            ' ending ".14.txt", and 15:00 starts a new one. The folder comes from the shared
            ' TracePath.
            writer = New TextWriterTraceListener(pr_tracePath & "\trace" & Format(Now(), "yyyyMMdd.HH") & ".txt")

            ' The two-argument WriteLine of a trace listener writes the category first, so each of
            ' these lines is prefixed with pTrace followed by a colon.
            writer.WriteLine(Format(Now(), "yyyy-MM-dd HH:mm:ss"), pTrace)
            writer.WriteLine(vbTab & pSubject, pTrace)
            writer.WriteLine(vbTab & vbTab & pInfo, pTrace)
            ' Blank line that separates one record from the next in the file.
            writer.WriteLine("")

            ' Closing after every record flushes the text and releases the file, so the next call,
            ' or another instance, can open the same path again.
            writer.Close()

        End Sub
        ''' <summary>
        ''' Shared folder for all trace files. WriteLog joins it to the file name with a backslash,
        ''' so it should be given without a trailing one.
        ''' </summary>
        Protected Shared pr_tracePath As String
        '@description   imposta il percorso della cartella dove verrà prodotto il file di trace
        '@type          property
        '@davcs.T
        '@davcs.N TracePath
        '@davcs.D imposta il percorso della cartella dove verrà prodotto il file di trace
        Public Shared Property TracePath() As String
            Get
                Return pr_tracePath
            End Get
            Set(ByVal value As String)
                pr_tracePath = value
            End Set
        End Property
        '*****************************************************************
        ' methods
        '*****************************************************************
        '*****************************************************************
        ' standard functions
        '*****************************************************************


        '@description  controlla se il il DB è aperto o meno
        '@type         method
        '@davcs.T
        '@davcs.N IsOpened
        '@davcs.D controlla se il il DB è aperto o meno
        '@davcs.R system.Boolean
        '@davcs.E
        '''<exclude/>
        Public Function IsOpened() As Boolean
            ' Reports only the flag kept by OpenDB and CloseDB; the connection itself is not
            ' probed, so a link that dropped after opening still reads as open.
            Return pr_dbEnabled
        End Function
        '''<exclude/>
        Public Function IsWritableDB(ByVal pDBServer As String, _
                                     ByVal pDBUID As String, _
                                     ByVal pDBPWD As String, _
                                     ByVal pDBName As String, _
                                     ByVal pDBOptions As String, _
                                     ByRef poutDriverError As Boolean) As Boolean
            'TAG  : METH
            'NOTE : Open Database
            '@davcs.T
            '@davcs.N IsWritableDB
            '@davcs.D Apre e chiude la connessione al database. Torna vero solo se il database è scrivibile 
            '@davcs.P pDBServer
            '@davcs.P pDBUID
            '@davcs.P pDBPWD
            '@davcs.P pDBName
            '@davcs.P pDBOptions 
            '@davcs.R system.Boolean
            '@davcs.E
            Dim lFunctions As New daFunctions

            ' Local connection and driver, separate from pr_dbConn and pr_dbDriver, so the check
            ' never disturbs a connection already opened with OpenDB.
            Dim lConn As Object
            Dim lDriver As DBDrivers.daAccessOle

            ' Cleared first, so the caller sees True only when the open step itself failed with a
            ' driver-related message.
            poutDriverError = False

            Try
                lDriver = New DBDrivers.daAccessOle

                lConn = lDriver.NewConnection()
                lDriver.OpenConnection(lConn, pDBServer, pDBUID, pDBPWD, pDBName, pDBOptions)
            Catch ex As Exception
                ' Set only when the exception text contains "ACE.OLEDB" at a position after its
                ' first character. This lets the caller tell a missing or failing OLE DB provider
                ' apart from other open errors, such as a wrong path; either way the result is
                ' False.
                If ex.Message.IndexOf("ACE.OLEDB") > 0 Then poutDriverError = True
                WriteLog("EXCEPTION", "IsWritableDB", lFunctions.GetErrorMessage(ex))
                Return False
            End Try

            Try
                ' Write access is proven by actually creating a one-column table. Read-only files,
                ' folders or accounts fail here.
                lDriver.ExecuteSql(lConn, "create table test(idt int)", Nothing)
            Catch ex As Exception
                WriteLog("EXCEPTION", "IsWritableDB", lFunctions.GetErrorMessage(ex))
                Try
                    ' Close errors are swallowed so that the False result and the logged creation
                    ' error are what the caller gets.
                    lDriver.CloseConnection(lConn)
                Catch
                End Try
                Return False
            End Try
            Try
                ' The probe table is removed again, so a successful check leaves the database
                ' schema as it found it.
                lDriver.ExecuteSql(lConn, "drop table test", Nothing)
            Catch ex As Exception
                WriteLog("EXCEPTION", "IsWritableDB", lFunctions.GetErrorMessage(ex))
                Try
                    ' Reached only when the drop fails, in which case the test table remains and
                    ' False is returned.
                    lDriver.CloseConnection(lConn)
                Catch
                End Try
                Return False
            End Try

            Try
                ' A failure to close is ignored and does not change the True result, since both
                ' writes already succeeded.
                lDriver.CloseConnection(lConn)
            Catch ex As Exception
            End Try

            Return True
        End Function

        ''' <summary>
        ''' Connection object created by pr_dbDriver.NewConnection and shared by every query method
        ''' of the instance; it is valid only while pr_dbEnabled is True.
        ''' </summary>
        Protected pr_dbConn As Object
        ''' <summary>
        ''' Driver used for all SQL execution and literal formatting, including by the prf_get
        ''' helpers, which therefore need OpenDB to have created it.
        ''' </summary>
        Protected pr_dbDriver As DBDrivers.daAccessOle
        '@description  apre il database
        '@type         method
        '@davcs.T
        '@davcs.N OpenDB
        '@davcs.D Apre la connessione al database 
        '@davcs.P pDBServer
        '@davcs.P pDBUID
        '@davcs.P pDBPWD
        '@davcs.P pDBName
        '@davcs.P pDBOptions 
        '@davcs.R system.Boolean
        '@davcs.E
        Public Function OpenDB(ByVal pDBServer As String, _
                               ByVal pDBUID As String, _
                               ByVal pDBPWD As String, _
                               ByVal pDBName As String, _
                               ByVal pDBOptions As String) As Boolean
            'TAG  : METH
            'NOTE : Open Database
            Dim lFunctions As New daFunctions
            Try
                ' A new driver and connection replace the fields on each call, so calling OpenDB
                ' twice without CloseDB leaves the earlier connection unreferenced rather than
                ' closed.
                pr_dbDriver = New DBDrivers.daAccessOle

                pr_dbConn = pr_dbDriver.NewConnection()
                pr_dbDriver.OpenConnection(pr_dbConn, pDBServer, pDBUID, pDBPWD, _
                                           pDBName, pDBOptions)

                ' Set before prs_checkDB so that, if prs_checkDB throws, CloseDB in the handler
                ' sees the flag and really closes the connection opened just above.
                pr_dbEnabled = True
                prs_checkDB()
            Catch ex As Exception
                WriteLog("EXCEPTION", "OpenDB", lFunctions.GetErrorMessage(ex))
                Try
                    ' Errors from closing a half-opened connection are ignored, so the original
                    ' exception is the one shown and logged.
                    CloseDB()
                Catch
                End Try
                ' Shows a dialog box, so a failing OpenDB blocks the calling thread until the user
                ' dismisses it.
                MsgBox(lFunctions.GetErrorMessage(ex))
                ' Forced False after CloseDB, which covers the case where the open call itself
                ' threw and CloseDB had nothing to clear.
                pr_dbEnabled = False
            End Try

            ' True only when both the connection and prs_checkDB completed without an exception.
            Return pr_dbEnabled

        End Function

        '@description  chiude il database
        '@type         method
        '@davcs.T
        '@davcs.N CloseDB
        '@davcs.D chiude la connessione al database
        '@davcs.E
        Public Sub CloseDB()
            'TAG  : METH
            'NOTE : Close Database
            If pr_dbEnabled = True Then
                ' The flag drops before the driver call, so even if CloseConnection throws, the
                ' instance reports closed and a second CloseDB does nothing.
                pr_dbEnabled = False
                pr_dbDriver.CloseConnection(pr_dbConn)
            End If

        End Sub

        ''' <summary>
        ''' Copies a text column into a named parameter of pData; a database null becomes an empty
        ''' string, so the caller cannot tell null from "" afterwards.
        ''' </summary>
        Protected Sub prs_setTextParameter(ByRef pRs As IDataReader, _
                                           ByVal pIndex As Short, _
                                           ByRef pData As Interfaces.daStdDataCommInterface, _
                                           ByVal pParameter As String)
            Dim lValue As String

            If pRs.IsDBNull(pIndex) Then
                lValue = ""
            Else
                lValue = pRs.GetString(pIndex)
            End If
            pData.SetParameter(pParameter, lValue, False)
        End Sub

        ''' <summary>
        ''' Same pattern for a 16-bit integer column, with null mapped to 0.
        ''' </summary>
        Protected Sub prs_setInt16Parameter(ByRef pRs As IDataReader, _
                                            ByVal pIndex As Short, _
                                            ByRef pData As Interfaces.daStdDataCommInterface, _
                                            ByVal pParameter As String)
            Dim lValue As Int16

            If pRs.IsDBNull(pIndex) Then
                lValue = 0
            Else
                lValue = pRs.GetInt16(pIndex)
            End If
            pData.SetParameter(pParameter, lValue, False)
        End Sub
        ''' <summary>
        ''' Same pattern for a 32-bit integer column, with null mapped to 0.
        ''' </summary>
        Protected Sub prs_setInt32Parameter(ByRef pRs As IDataReader, _
                                            ByVal pIndex As Short, _
                                            ByRef pData As Interfaces.daStdDataCommInterface, _
                                            ByVal pParameter As String)
            Dim lValue As Int32

            If pRs.IsDBNull(pIndex) Then
                lValue = 0
            Else
                lValue = pRs.GetInt32(pIndex)
            End If
            pData.SetParameter(pParameter, lValue, False)
        End Sub

        ''' <summary>
        ''' Copies a date-time column into pData.
        ''' </summary>
        Protected Sub prs_setDatetimeParameter(ByRef pRs As IDataReader, _
                                               ByVal pIndex As Short, _
                                               ByRef pData As Interfaces.daStdDataCommInterface, _
                                               ByVal pParameter As String)
            Dim lValue As DateTime

            If pRs.IsDBNull(pIndex) Then
                ' Nothing for a DateTime value type is DateTime.MinValue, so a null column is
                ' stored as that value, not as an empty object.
                lValue = Nothing
            Else
                lValue = pRs.GetDateTime(pIndex)
            End If
            pData.SetParameter(pParameter, lValue, False)
        End Sub

        ''' <summary>
        ''' Same pattern for a boolean column, with null mapped to False.
        ''' </summary>
        Protected Sub prs_setBoolParameter(ByRef pRs As IDataReader, _
                                           ByVal pIndex As Short, _
                                           ByRef pData As Interfaces.daStdDataCommInterface, _
                                           ByVal pParameter As String)
            Dim lValue As Boolean

            If pRs.IsDBNull(pIndex) Then
                lValue = False
            Else
                lValue = pRs.GetBoolean(pIndex)
            End If
            pData.SetParameter(pParameter, lValue, False)
        End Sub

        ''' <summary>
        ''' Copies a decimal column into pData.
        ''' </summary>
        Protected Sub prs_setDecParameter(ByRef pRs As IDataReader, _
                                           ByVal pIndex As Short, _
                                           ByRef pData As Interfaces.daStdDataCommInterface, _
                                           ByVal pParameter As String)
            Dim lValue As Decimal

            If pRs.IsDBNull(pIndex) Then
                ' Nothing for Decimal is zero, so a null column reaches pData as 0.
                lValue = Nothing
            Else
                lValue = pRs.GetDecimal(pIndex)
            End If
            pData.SetParameter(pParameter, lValue, False)
        End Sub
        ''' <summary>
        ''' Builds the SQL literal for a text parameter. A missing or empty value gives the bare
        ''' keyword null; anything else is passed through the driver's text formatting.
        ''' </summary>
        Protected Function prf_getTextField(ByRef pData As Interfaces.daStdDataCommInterface, _
                                             ByVal pParameter As String) As String
            Dim lValue As Object

            lValue = pData.GetParameter(pParameter, False)
            ' OrElse stops the empty-string comparison from running on Nothing; both cases give
            ' the same unquoted "null" text.
            If lValue Is Nothing OrElse lValue = "" Then Return "null"
            Return pr_dbDriver.SQLTextFormat(CStr(lValue))
        End Function
        ''' <summary>
        ''' Never yields null: a missing parameter is written as the driver's literal for False.
        ''' </summary>
        Protected Function prf_getBoolField(ByRef pData As Interfaces.daStdDataCommInterface, _
                                             ByVal pParameter As String) As String
            Dim lValue As Object

            lValue = pData.GetParameter(pParameter, False)
            If lValue Is Nothing Then Return pr_dbDriver.SQLBoolFormat(False)
            Return pr_dbDriver.SQLBoolFormat(CBool(lValue))
        End Function
        ''' <summary>
        ''' Turns a numeric parameter into SQL text with Str, or the bare keyword null when missing.
        ''' </summary>
        Protected Function prf_getNumberField(ByRef pData As Interfaces.daStdDataCommInterface, _
                                             ByVal pParameter As String) As String
            Dim lValue As Object

            lValue = pData.GetParameter(pParameter, False)
            If lValue Is Nothing Then Return "null"
            ' Str always uses a period as the decimal point, whatever the regional settings, and
            ' puts a leading space before non-negative numbers. For example, 12.5 becomes " 12.5"
            ' and -3 becomes "-3", which SQL accepts either way.
            Return Str(lValue)
        End Function
        ''' <summary>
        ''' Full date-and-time literal from the driver, after CDate converts the stored value; a
        ''' missing parameter gives null.
        ''' </summary>
        Protected Function prf_getDateTimeField(ByRef pData As Interfaces.daStdDataCommInterface, _
                                             ByVal pParameter As String) As String
            Dim lValue As Object

            lValue = pData.GetParameter(pParameter, False)
            If lValue Is Nothing Then Return "null"
            Return pr_dbDriver.SQLDateTimeFormat(CDate(lValue))
        End Function
        ''' <summary>
        ''' Like prf_getDateTimeField, but uses the driver's date-only format for the same converted
        ''' value.
        ''' </summary>
        Protected Function prf_getDateField(ByRef pData As Interfaces.daStdDataCommInterface, _
                                             ByVal pParameter As String) As String
            Dim lValue As Object

            lValue = pData.GetParameter(pParameter, False)
            If lValue Is Nothing Then Return "null"
            Return pr_dbDriver.SQLDateFormat(CDate(lValue))
        End Function

        ''' <summary>
        ''' Empty table keyed on ema_email. Setting PrimaryKey makes that column unique and
        ''' non-null, so adding a second row with the same address throws.
        ''' </summary>
        Protected Function prf_newEmailsDT() As DataTable
            Dim lCont As Int16

            ' Each builder sizes lCols to its number of key columns: upper bound 0 means one key
            ' column, 1 means two, and 3 means four. lCont fills them in order.
            Dim lCols(0) As DataColumn
            Dim lDTS As DataTable
            Dim lColumnKey As DataColumn

            lDTS = New DataTable
            With lDTS
                .TableName = "emails"
                lColumnKey = New DataColumn("ema_email", Type.GetType("System.String"))
                .Columns.Add(lColumnKey)
                lCols(lCont) = lColumnKey
                lCont = lCont + 1

                .Columns.Add("ema_name", Type.GetType("System.String"))

                .PrimaryKey = lCols
            End With
            Return lDTS
        End Function

        ''' <summary>
        ''' Empty sample-type table keyed on the integer typId; the remaining columns are plain
        ''' values without constraints.
        ''' </summary>
        Protected Function prf_newSampleTypeDT() As DataTable
            Dim lCont As Int16

            Dim lCols(0) As DataColumn
            Dim lDTS As DataTable
            Dim lColumnKey As DataColumn

            lDTS = New DataTable
            With lDTS
                .TableName = "sampleTypeTable"
                lColumnKey = New DataColumn("typId", Type.GetType("System.Int32"))
                .Columns.Add(lColumnKey)
                lCols(lCont) = lColumnKey
                lCont = lCont + 1

                .Columns.Add("Code", Type.GetType("System.String"))
                .Columns.Add("Description", Type.GetType("System.String"))
                .Columns.Add("tip_sampletime", Type.GetType("System.Int32"))
                .Columns.Add("tip_samplememories", Type.GetType("System.Int32"))
                .Columns.Add("tip_samplemaxmcl", Type.GetType("System.Int32"))
                .Columns.Add("tip_riservato", Type.GetType("System.Boolean"))

                .PrimaryKey = lCols
            End With
            Return lDTS
        End Function

        ''' <summary>
        ''' Two-column key: the same proId may appear with many sprId values, but each pair only
        ''' once.
        ''' </summary>
        Protected Function prf_newProjectSubProjectDT() As DataTable
            Dim lCont As Int16

            Dim lCols(1) As DataColumn
            Dim lDTS As DataTable
            Dim lColumnKey As DataColumn

            lDTS = New DataTable
            With lDTS
                .TableName = "projectSubprojectTable"
                lColumnKey = New DataColumn("proId", Type.GetType("System.Int32"))
                .Columns.Add(lColumnKey)
                lCols(lCont) = lColumnKey
                lCont = lCont + 1

                lColumnKey = New DataColumn("sprId", Type.GetType("System.Int32"))
                .Columns.Add(lColumnKey)
                lCols(lCont) = lColumnKey
                lCont = lCont + 1

                .Columns.Add("Code", Type.GetType("System.String"))
                .Columns.Add("SubProject", Type.GetType("System.String"))

                .PrimaryKey = lCols
            End With
            Return lDTS
        End Function
        ''' <summary>
        ''' Project table keyed on proId alone.
        ''' </summary>
        Protected Function prf_newProjectDT() As DataTable
            Dim lCont As Int16

            Dim lCols(0) As DataColumn
            Dim lDTS As DataTable
            Dim lColumnKey As DataColumn

            lDTS = New DataTable
            With lDTS
                .TableName = "projectTable"
                lColumnKey = New DataColumn("proId", Type.GetType("System.Int32"))
                .Columns.Add(lColumnKey)
                lCols(lCont) = lColumnKey
                lCont = lCont + 1

                .Columns.Add("Code", Type.GetType("System.String"))
                .Columns.Add("Description", Type.GetType("System.String"))

                .PrimaryKey = lCols
            End With
            Return lDTS
        End Function
        ''' <summary>
        ''' Subproject table keyed on sprId. proId is an ordinary column, so no relation to
        ''' projectTable is enforced here.
        ''' </summary>
        Protected Function prf_newSubProjectDT() As DataTable
            Dim lCont As Int16

            Dim lCols(0) As DataColumn
            Dim lDTS As DataTable
            Dim lColumnKey As DataColumn

            lDTS = New DataTable
            With lDTS
                .TableName = "subprojectTable"
                lColumnKey = New DataColumn("sprId", Type.GetType("System.Int32"))
                .Columns.Add(lColumnKey)
                lCols(lCont) = lColumnKey
                lCont = lCont + 1

                .Columns.Add("proId", Type.GetType("System.Int32"))
                .Columns.Add("Description", Type.GetType("System.String"))

                .PrimaryKey = lCols
            End With
            Return lDTS
        End Function
        ''' <summary>
        ''' Device table keyed on the Serial string; every other column, including position and the
        ''' various mode strings, accepts nulls.
        ''' </summary>
        Protected Function prf_newDevicesDT() As DataTable
            Dim lCont As Int16

            Dim lCols(0) As DataColumn
            Dim lDTS As DataTable
            Dim lColumnKey As DataColumn

            lDTS = New DataTable
            With lDTS
                .TableName = "devicesTable"
                lColumnKey = New DataColumn("Serial", Type.GetType("System.String"))
                .Columns.Add(lColumnKey)
                lCols(lCont) = lColumnKey
                lCont = lCont + 1

                .Columns.Add("Name", Type.GetType("System.String"))
                .Columns.Add("Type", Type.GetType("System.String"))
                .Columns.Add("Port", Type.GetType("System.String"))
                .Columns.Add("Address", Type.GetType("System.String"))
                .Columns.Add("Top", Type.GetType("System.Decimal"))
                .Columns.Add("Left", Type.GetType("System.Decimal"))
                .Columns.Add("MCLWithFC", Type.GetType("System.Boolean"))
                .Columns.Add("MCLWithAutoScale", Type.GetType("System.Boolean"))
                .Columns.Add("BeepCount", Type.GetType("System.Int32"))
                .Columns.Add("MCOExpMode", Type.GetType("System.String"))
                .Columns.Add("MCLExpMode", Type.GetType("System.String"))
                .Columns.Add("MCCExpMode", Type.GetType("System.String"))
                .Columns.Add("FSTExpMode", Type.GetType("System.String"))
                .Columns.Add("SATExpMode", Type.GetType("System.String"))
                .Columns.Add("MAC", Type.GetType("System.String"))
                .Columns.Add("ISTExpMode", Type.GetType("System.String"))
                .Columns.Add("TestMode", Type.GetType("System.String"))
                .Columns.Add("SimStabilab", Type.GetType("System.Boolean"))
                .PrimaryKey = lCols
            End With
            Return lDTS
        End Function
        ''' <summary>
        ''' Analysis table keyed on anaId. It holds both the project and sample-type ids and their
        ''' codes and descriptions, so a filler must supply both; nothing here links them to the
        ''' other tables.
        ''' </summary>
        Protected Function prf_newAnalysisDT() As DataTable
            Dim lCont As Int16

            Dim lCols(0) As DataColumn
            Dim lDTS As DataTable
            Dim lColumnKey As DataColumn

            lDTS = New DataTable
            With lDTS
                .TableName = "analysisTable"
                lColumnKey = New DataColumn("anaId", Type.GetType("System.Int32"))
                .Columns.Add(lColumnKey)
                lCols(lCont) = lColumnKey
                lCont = lCont + 1

                .Columns.Add("proId", Type.GetType("System.Int32"))
                .Columns.Add("typId", Type.GetType("System.Int32"))
                .Columns.Add("ProjectCode", Type.GetType("System.String"))
                .Columns.Add("ProjectDescription", Type.GetType("System.String"))
                .Columns.Add("SampleTypeCode", Type.GetType("System.String"))
                .Columns.Add("SampleTypeDescription", Type.GetType("System.String"))
                .Columns.Add("Code", Type.GetType("System.String"))
                .Columns.Add("Description", Type.GetType("System.String"))
                .Columns.Add("Type", Type.GetType("System.String"))
                .Columns.Add("StartMeasure", Type.GetType("System.Decimal"))
                .Columns.Add("EndMeasure", Type.GetType("System.Decimal"))
                .Columns.Add("Precipitation", Type.GetType("System.Decimal"))
                .Columns.Add("SaturationTemperature", Type.GetType("System.Decimal"))
                .Columns.Add("Ipt", Type.GetType("System.Decimal"))
                .Columns.Add("SaveTime", Type.GetType("System.DateTime"))
                .Columns.Add("Serial", Type.GetType("System.String"))
                .Columns.Add("DeviceName", Type.GetType("System.String"))
                .Columns.Add("Note", Type.GetType("System.String"))
                .Columns.Add("Precipitation4", Type.GetType("System.Decimal"))
                .Columns.Add("Precipitation12", Type.GetType("System.Decimal"))
                .Columns.Add("Precipitation24", Type.GetType("System.Decimal"))
                .Columns.Add("PrecipitationINF", Type.GetType("System.Decimal"))
                .Columns.Add("SampleTime", Type.GetType("System.Int32"))
                .Columns.Add("CorrectionFactor", Type.GetType("System.Decimal"))
                .Columns.Add("DeviceFW", Type.GetType("System.String"))
                .Columns.Add("SaturationTemperatureIPT", Type.GetType("System.Decimal"))
                .Columns.Add("AreaDif", Type.GetType("System.Decimal"))
                .Columns.Add("ElapsedTime", Type.GetType("System.Int32"))
                .Columns.Add("DeviceSerial", Type.GetType("System.String"))
                .Columns.Add("DeviceFirmware", Type.GetType("System.String"))
                .Columns.Add("DeviceModel", Type.GetType("System.String"))
                .Columns.Add("ProbeSerial", Type.GetType("System.String"))
                .Columns.Add("ProbeLife", Type.GetType("System.Int16"))
                .Columns.Add("ProbeCalibrated", Type.GetType("System.Boolean"))
                .Columns.Add("ProbeCalibrationDate", Type.GetType("System.DateTime"))
                .Columns.Add("CellConstant", Type.GetType("System.Decimal"))
                .Columns.Add("ProbeCalibrationEnd", Type.GetType("System.DateTime"))
                .Columns.Add("StartTime", Type.GetType("System.DateTime"))
                .Columns.Add("EndTime", Type.GetType("System.DateTime"))
                .Columns.Add("StartBattery", Type.GetType("System.Decimal"))
                .Columns.Add("EndBattery", Type.GetType("System.Decimal"))
                .Columns.Add("sprId", Type.GetType("System.Int32"))
                .Columns.Add("SubProjectDescription", Type.GetType("System.String"))
                .Columns.Add("SimStabilab", Type.GetType("System.Boolean"))
                .PrimaryKey = lCols
            End With
            Return lDTS
        End Function


        ''' <summary>
        ''' Key is Code together with StartDate, so one code may have several rows as long as each
        ''' starts at a different date-time.
        ''' </summary>
        Protected Function prf_newCellsDT() As DataTable
            Dim lCont As Int16

            Dim lCols(1) As DataColumn
            Dim lDTS As DataTable
            Dim lColumnKey As DataColumn

            lDTS = New DataTable
            With lDTS
                .TableName = "cellsTable"
                lColumnKey = New DataColumn("Code", Type.GetType("System.String"))
                .Columns.Add(lColumnKey)
                lCols(lCont) = lColumnKey
                lCont = lCont + 1

                .Columns.Add("Serial", Type.GetType("System.String"))
                lColumnKey = New DataColumn("StartDate", Type.GetType("System.DateTime"))
                .Columns.Add(lColumnKey)
                lCols(lCont) = lColumnKey
                lCont = lCont + 1

                .Columns.Add("EndDate", Type.GetType("System.DateTime"))
                .Columns.Add("Costant", Type.GetType("System.Decimal"))
                .Columns.Add("SATCount", Type.GetType("System.Int32"))
                .Columns.Add("MCOCount", Type.GetType("System.Int32"))
                .Columns.Add("MCLCount", Type.GetType("System.Int32"))
                .Columns.Add("Version", Type.GetType("System.String"))


                .PrimaryKey = lCols
            End With
            Return lDTS
        End Function
        ''' <summary>
        ''' Composite key of id, min, max and lang. prs_loadResults fills it with LoadDataRow, which
        ''' updates a row whose four values already exist instead of adding a duplicate.
        ''' </summary>
        Protected Function prf_newResultsDT() As DataTable
            Dim lCont As Int16

            Dim lCols(3) As DataColumn
            Dim lDTS As DataTable
            Dim lColumnKey As DataColumn

            lDTS = New DataTable
            With lDTS
                .TableName = "results"
                lColumnKey = New DataColumn("id", Type.GetType("System.Int32"))
                .Columns.Add(lColumnKey)
                lCols(lCont) = lColumnKey
                lCont = lCont + 1

                lColumnKey = New DataColumn("min", Type.GetType("System.Decimal"))
                .Columns.Add(lColumnKey)
                lCols(lCont) = lColumnKey
                lCont = lCont + 1

                lColumnKey = New DataColumn("max", Type.GetType("System.Decimal"))
                .Columns.Add(lColumnKey)
                lCols(lCont) = lColumnKey
                lCont = lCont + 1

                lColumnKey = New DataColumn("lang", Type.GetType("System.String"))
                .Columns.Add(lColumnKey)
                lCols(lCont) = lColumnKey
                lCont = lCont + 1

                ' The message text is the only non-key column.
                .Columns.Add("messaggio", Type.GetType("System.String"))
                .PrimaryKey = lCols
            End With
            Return lDTS
        End Function


        '@description  restituisce la password
        '@type         method
        '@davcs.T
        '@davcs.N GetPwd
        '@davcs.D restituisce la password
        '@davcs.R System.string
        '@davcs.E
        Public Function GetPwd() As String
            ' SelectSql hands back an open reader through this ByRef argument.
            Dim lRs As IDataReader = Nothing

            ' Empty string is the answer when the database is closed, the table has no row, or the
            ' column is null.
            GetPwd = ""

            If pr_dbEnabled = True Then

                pr_dbDriver.SelectSql(pr_dbConn, "SELECT cfg_password FROM configurazione", Nothing, lRs)

                ' Only the first row is read; AndAlso skips the null check when there is no row at
                ' all.
                If lRs.Read AndAlso Not lRs.IsDBNull(0) Then
                    GetPwd = lRs.GetString(0)
                End If

                ' The reader is closed before returning so the shared connection is free for the
                ' next command.
                lRs.Close()
            End If

        End Function

        '@description  imposta la password
        '@type         method
        '@davcs.T
        '@davcs.N SetPwd
        '@davcs.D imposta la password all'interno della variabile di ambiente
        '@davcs.P pPwd new password
        '@davcs.E
        Public Sub SetPwd(ByVal pPwd As String)
            ' Assumed to need an insert until a row is found.
            Dim lRs As IDataReader = Nothing
            Dim lInsert As Boolean = True

            If pr_dbEnabled = True Then
                pr_dbDriver.SelectSql(pr_dbConn, "SELECT cfg_password FROM configurazione", Nothing, lRs)

                ' Any existing row, even one with a null password, switches to the update path.
                If lRs.Read Then
                    lInsert = False
                End If

                ' Closed before the write below, so the same connection can run the next command.
                lRs.Close()

                If lInsert Then
                    ' Creates the configuration row with only the password set; its other columns
                    ' stay at their database defaults.
                    pr_dbDriver.ExecuteSql(pr_dbConn, "INSERT INTO configurazione " & _
                                                      "(cfg_password)" & _
                                                      " values(" & _
                                                      pr_dbDriver.SQLTextFormat(pPwd) & _
                                                        ")", Nothing)
                Else
                    ' No WHERE clause, so every row of configurazione gets the password; with the
                    ' single row created by the insert path, that is the one row.
                    pr_dbDriver.ExecuteSql(pr_dbConn, "UPDATE configurazione SET cfg_password = " & _
                                           pr_dbDriver.SQLTextFormat(pPwd), Nothing)

                End If

            End If

        End Sub

        '@description  carica le impostazione SMTP 
        '@type         method
        '@davcs.T
        '@davcs.N LoadSMTP
        '@davcs.D carica le impostazione SMTP
        '@davcs.E
        Public Sub LoadSMTP(ByRef poutEmail As String, _
                            ByRef poutServer As String, _
                            ByRef poutLogin As String, _
                            ByRef poutPwd As String, _
                            ByRef poutPort As Int16, _
                            ByRef poutSSL As Boolean, _
                            ByRef poutNotifyEmail As String)
            ' Defaults are assigned before any check, so a closed database, an empty table or a
            ' null column all leave these values in the outputs. For example, a null port gives 25
            ' and a null SSL flag gives False.
            Dim lRs As IDataReader = Nothing

            poutEmail = ""
            poutLogin = ""
            poutPwd = ""
            poutServer = ""
            poutPort = 25
            poutSSL = False
            poutNotifyEmail = ""

            If pr_dbEnabled = True Then
                ' Column order here fixes the ordinal positions 0 to 6 read below; changing the
                ' list means changing those indexes too.
                pr_dbDriver.SelectSql(pr_dbConn, "SELECT cfg_smtpemail,cfg_smtpserver,cfg_smtplogin,cfg_smtppwd,cfg_smtpport,cfg_smtpssl,cfg_notifyemail FROM configurazione", Nothing, lRs)

                If lRs.Read Then
                    If Not lRs.IsDBNull(0) Then poutEmail = lRs.GetString(0)
                    If Not lRs.IsDBNull(1) Then poutServer = lRs.GetString(1)
                    If Not lRs.IsDBNull(2) Then poutLogin = lRs.GetString(2)
                    If Not lRs.IsDBNull(3) Then poutPwd = lRs.GetString(3)
                    ' The port column must hold a 16-bit integer, matching the Int16 output.
                    If Not lRs.IsDBNull(4) Then poutPort = lRs.GetInt16(4)
                    If Not lRs.IsDBNull(5) Then poutSSL = lRs.GetBoolean(5)
                    If Not lRs.IsDBNull(6) Then poutNotifyEmail = lRs.GetString(6)

                End If

                ' Closed even when no row was found, releasing the connection for later commands.
                lRs.Close()
            End If

        End Sub

        '@description  imposta le impostazioni SMTP all'interno della variabili d'ambiente
        '@type         method
        '@davcs.T
        '@davcs.N SetSMTP
        '@davcs.D imposta le impostazioni SMTP all'interno della variabili d'ambiente
        '@davcs.P pSmtpEmail
        '@davcs.P pSmtpServer
        '@davcs.P pSmtpLogin
        '@davcs.P pSmtpPwd
        '@davcs.P pSmtpPort
        '@davcs.P pSmtpSSL
        '@davcs.E
        Public Sub SetSMTP(ByVal pSmtpEmail As String, _
                           ByVal pSmtpServer As String, _
                           ByVal pSmtpLogin As String, _
                           ByVal pSmtpPwd As String, _
                           ByVal pSmtpPort As Int16, _
                           ByVal pSmtpSSL As Boolean, _
                           ByVal pNotifyEmail As String)
            ' Same existence test as SetPwd, reading a single column only to see whether any row
            ' exists.
            Dim lRs As IDataReader = Nothing
            Dim lInsert As Boolean = True
            Dim lTxtNotifyEmail As String

            If pr_dbEnabled = True Then
                pr_dbDriver.SelectSql(pr_dbConn, "SELECT cfg_password FROM configurazione", Nothing, lRs)

                If lRs.Read Then
                    lInsert = False
                End If

                lRs.Close()

                ' In a VB string comparison Nothing counts as "", so both Nothing and an empty
                ' string store null; any other text is formatted as a literal.
                If pNotifyEmail > "" Then
                    lTxtNotifyEmail = pr_dbDriver.SQLTextFormat(pNotifyEmail)
                Else
                    lTxtNotifyEmail = "null"
                End If
                If lInsert Then
                    ' First-time insert fills only the SMTP columns, leaving cfg_password to be
                    ' set later by SetPwd's update path.
                    pr_dbDriver.ExecuteSql(pr_dbConn, "INSERT INTO configurazione " & _
                                                      "(cfg_smtpemail,cfg_smtpserver,cfg_smtplogin,cfg_smtppwd,cfg_smtpport,cfg_smtpssl,cfg_notifyemail)" & _
                                                      " values(" & _
                                                      pr_dbDriver.SQLTextFormat(pSmtpEmail) & _
                                                      "," & pr_dbDriver.SQLTextFormat(pSmtpServer) & "," & pr_dbDriver.SQLTextFormat(pSmtpLogin) & "," & pr_dbDriver.SQLTextFormat(pSmtpPwd) & _
                                                      "," & pSmtpPort & "," & pr_dbDriver.SQLBoolFormat(pSmtpSSL) & "," & lTxtNotifyEmail & _
                                                        ")", Nothing)

                Else
                    ' Updates every row, with the port concatenated as its digits and SSL through
                    ' the driver's boolean literal.
                    pr_dbDriver.ExecuteSql(pr_dbConn, "UPDATE configurazione SET cfg_smtpemail = " & pr_dbDriver.SQLTextFormat(pSmtpEmail) & _
                                               ",cfg_smtpserver = " & pr_dbDriver.SQLTextFormat(pSmtpServer) & _
                                               ",cfg_smtplogin = " & pr_dbDriver.SQLTextFormat(pSmtpLogin) & _
                                               ",cfg_smtppwd = " & pr_dbDriver.SQLTextFormat(pSmtpPwd) & _
                                               ",cfg_smtpport = " & pSmtpPort & _
                                               ",cfg_smtpssl = " & pr_dbDriver.SQLBoolFormat(pSmtpSSL) & _
                                               ",cfg_notifyemail = " & lTxtNotifyEmail, Nothing)
                End If
            End If

        End Sub
        ''' <summary>
        ''' Fills pDT, which must have the five columns of prf_newResultsDT in the same order, from
        ''' Claristar limit rows. Nothing happens when the database is closed.
        ''' </summary>
        Protected Sub prs_loadResults(ByRef pDT As DataTable)
            ' One array is reused for every row; LoadDataRow copies its values into the table, so
            ' overwriting it on the next pass is harmless.
            Dim lRecord(4) As Object
            Dim lRs As IDataReader = Nothing

            If pr_dbEnabled = True Then

                Dim lSQL As String

                ' The join keeps only limits whose sample type code begins with Claristar, with %
                ' as the trailing wildcard.
                lSQL = "SELECT c.tip_id,limiteinf,limitesup,lang,messaggio " & _
                        "FROM claristar c inner join tipologiacampione tc on c.tip_id = tc.tip_id " & _
                        "WHERE tip_codice like 'Claristar%' "
                pr_dbDriver.SelectSql(pr_dbConn, lSQL, Nothing, lRs)
                While lRs.Read
                    lRecord(0) = lRs.GetInt32(0)
                    ' The limits are stored as integers but the table's min and max columns are
                    ' Decimal, so CDec converts them before loading. For example, 40 becomes 40D.
                    lRecord(1) = CDec(lRs.GetInt32(1))
                    lRecord(2) = CDec(lRs.GetInt32(2))
                    lRecord(3) = lRs.GetString(3)
                    lRecord(4) = lRs.GetString(4)

                    ' With the key set by prf_newResultsDT, a matching id/min/max/lang row is
                    ' updated rather than added. The True argument accepts the changes, so loaded
                    ' rows start out Unchanged.
                    pDT.LoadDataRow(lRecord, True)
                End While
                lRs.Close()
            End If

        End Sub

        '@description Aggiorna i dati dei certificati lasciando il documento in formato PDF in chiaro.
        '@type method
        '@davcs.T
        '@davcs.N SaveTemperatureCertification
        '@davcs.D Aggiorna i dati dei certificati lasciando il documento in formato PDF in chiaro.
        Public Sub SaveTemperatureCertification(ByVal pCertNumber As String, ByVal pPrimaryPDF As String, _
                                                ByVal pLiquidPDF As String, ByVal pCertificationPDF As String)
            Dim lSQL As String
            ' Parallel arrays: each index pairs a placeholder name with the bytes bound to it.
            Dim lParameters(2) As String
            Dim lValues(2) As Object

            If pr_dbEnabled = True Then
                ' The certificate number goes into the text as a formatted literal, while the
                ' three documents travel as binary parameters.
                lSQL = "UPDATE certificatotemperature SET " & _
                       "crt_primaryPDF = @PrimaryPDF , crt_liquidPDF = @LiquidPDF , " & _
                       "crt_certificationPDF = @CertificationPDF " & _
                       "WHERE crt_certificato = " & pr_dbDriver.SQLTextFormat(pCertNumber)

                lParameters(0) = "@PrimaryPDF"
                ' All three files are read in full before any SQL runs, so a missing or unreadable
                ' file throws here and the row is left untouched.
                lValues(0) = File.ReadAllBytes(pPrimaryPDF)
                lParameters(1) = "@LiquidPDF"
                lValues(1) = File.ReadAllBytes(pLiquidPDF)
                lParameters(2) = "@CertificationPDF"
                lValues(2) = File.ReadAllBytes(pCertificationPDF)

                ' A certificate number matching no row updates nothing and gives no error from
                ' this method.
                pr_dbDriver.ExecuteSql(pr_dbConn, lSQL, Nothing, lParameters, lValues)
            End If
        End Sub
    End Class
End Namespace
