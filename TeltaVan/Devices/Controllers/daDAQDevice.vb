' Drives one data-acquisition device through a master/slave link, polling it on a timer, queuing
' outgoing commands and saving procedure results to a database. Open loads the configuration,
' opens the link and queues "ON". Each timer tick then moves one command from the transmit buffer
' into the single pending slot and sends it, or sends a "STATUS" poll, according to the last
' status the device reported. Each reply raises the device's OnComm event, which caches the status
' and passes it to prf_checkStatus. That method updates the command-enable flags, finishes opening
' or closing, and saves calibrations and analyses when a procedure ends. A single Mutex guards the
' pending command, the flags and the setup fields that the timer thread, the reply handler and
' public callers all touch.
Imports System.Timers
Imports TeltaVan.Devices.Data
Imports TeltaVan.Utilities
Imports TeltaVan.Devices.Protocols
Imports TeltaVan.Threading
Imports TeltaVan.Controllers
Imports TeltaVan.Devices
Imports TeltaVan.Interfaces

Namespace Devices.Controllers
	Public Class daDAQDevice
		Implements daStdCommInterface

		Public Event OnClose()

		''' <summary>
		''' Queue of commands from Write, created with room for ten entries; the timer moves one
		''' entry at a time into pr_nextCommand.
		''' </summary>
		Protected pr_txBuffer As daCircularBuffer
		Protected pr_dbFunctions As daDAQDBSFunctions
		''' <summary>
		''' True after the closing sequence in prf_checkStatus has shut the database, so Open knows
		''' to reopen it before loading the configuration.
		''' </summary>
		Protected pr_dbClosed As Boolean
		Protected pr_dbEnabled As Boolean
		Protected pr_dbServer As String
		Protected pr_dbUID As String
		Protected pr_dbPWD As String
		Protected pr_dbName As String
		Protected pr_dbOptions As String
		''' <summary>
		''' Per-command enable flags passed to the protocol's IsTxCmdEnabled. They are sized lazily
		''' to the protocol's flag count, zeroed in power-on, synchronizing and reading states, and
		''' copied from the protocol in other states.
		''' </summary>
		Protected pr_commandFlags() As Integer
		Protected pr_commStatus As daDAQCommStatus
		Protected pr_probePosition As String
		''' <summary>
		''' Only set True once the device answers "OK" while pr_isOpening is set; IsOpened requires
		''' it, so Write drops commands until then.
		''' </summary>
		Protected pr_opened As Boolean
		Protected pr_isOpening As Boolean
		Protected pr_isClosing As Boolean
		Protected pr_initialized As Boolean
		Protected pr_deviceConnection As String
		Protected pr_deviceType As String
		''' <summary>
		''' Created unowned in the constructor and shared by the timer thread, the reply handler and
		''' the public setters.
		''' </summary>
		Protected pr_mutex As System.Threading.Mutex
		''' <summary>
		''' Single pending-command slot; an empty string means nothing is waiting, which is also
		''' what IsBusy reports.
		''' </summary>
		Protected pr_nextCommand As String
		Protected pr_sampleTime As Integer
		Protected pr_timer As System.Timers.Timer
		Protected pr_procedureCommand As String
		''' <summary>
		''' Set by the RUNNING or READING DATA status after a procedure starts; an "OK" status only
		''' saves the procedure once this is True.
		''' </summary>
		Protected pr_procedureActivated As Boolean
		Protected pr_procedureStartTime As Date
		Protected pr_procedureEndTime As Date
		''' <summary>
		''' Holds the value SaveConfiguration returns when a procedure starts, passed later to
		''' SaveAnalysis and SaveProbeCalibration as their reference.
		''' </summary>
		Protected pr_procedureStartStatusId As Integer
		Protected pr_procedureEndStatusId As Integer
		Protected pr_protocol As daStdProtocolInterface
		Protected WithEvents pr_comm As daStdCommInterface
		Protected WithEvents pr_device As daMasterSlaveDevComm
		Protected pr_func As New daFunctions

		''' <summary>
		''' Runs when the link reports a remote close. It saves an interrupted MCL or DIT procedure
		''' for resuming and records the communication error. It then lets listeners choose, through
		''' the ByRef flags, whether to reset or close the link.
		''' </summary>
		Private Sub pr_device_OnCommRemoteClose(ByRef poutThrow As Boolean, ByRef poutCommReset As Boolean, ByRef poutCommClose As Boolean) Handles pr_device.OnCommRemoteClose
			poutThrow = True
			poutCommReset = False
			poutCommClose = False

			' Only an MCL procedure in step DOSMCL or a DIT procedure in step DOSDIT, on a WORKING
			' device, is saved; the True argument marks the saved analysis for resuming.
			If (pr_device.GetParameter("ANALYSISTYPE", False) = "MCL" AndAlso pr_device.GetParameter("DEVICESTATUS", False) = "WORKING" AndAlso pr_device.GetParameter("PROCEDURESTATUS", False) = "DOSMCL") OrElse (pr_device.GetParameter("ANALYSISTYPE", False) = "DIT" AndAlso pr_device.GetParameter("DEVICESTATUS", False) = "WORKING" AndAlso pr_device.GetParameter("PROCEDURESTATUS", False) = "DOSDIT") Then
				'LE PROCEDURE DEL DIT NON TERMINANO NELLO STESSO STATO - PER ORA VENGONO SOSPESE E SALVATE

				Try
					WriteLog("WARNING", "daDAQDevice.pr_device_OnCommRemoteClose", "MCL TO SAVE WITH RESUME")
					Dim _result As Integer = pr_dbFunctions.SaveAnalysis(pr_device, pr_procedureStartStatusId, True)
					If _result > 0 Then
						WriteLog("WARNING", "daDAQDevice.pr_device_OnCommRemoteClose", "MCL SAVED WITH RESUME")
					End If
				Catch exc As Exception
					WriteLog("EXCEPTION", "daDAQDevice.pr_device_OnCommRemoteClose", exc.Message)

				End Try
			ElseIf pr_device.GetParameter("ANALYSISTYPE", False) > "" AndAlso pr_device.GetParameter("DEVICESTATUS", False) = "WORKING" AndAlso pr_device.GetParameter("PROCEDURESTATUS", False) > "" Then
				WriteLog("WARNING", "daDAQDevice.pr_device_OnCommRemoteClose", "TERMINATE ON " + pr_device.GetParameter("ANALYSISTYPE", False) + " ON STEP " + pr_device.GetParameter("PROCEDURESTATUS", False))
			End If

			' Recorded against the device's SERIAL for every remote close, whether or not a
			' procedure was running.
			pr_dbFunctions.SetCommError(pr_device, pr_device.GetParameter("SERIAL", False))

			' Defaults are throw True, reset False, close False; listeners may change any of them
			' before the checks below.
			RaiseEvent OnCommRemoteClose(poutThrow, poutCommReset, poutCommClose)

			' The flags are cleared before acting so the caller sees them consumed.
			If poutCommReset Then
				poutCommReset = False
				CommReset()
			End If

			' Mirrors the immediate branch of Close: it clears the procedure and opening state,
			' closes the device, empties the transmit buffer and raises OnClose.
			If poutCommClose Then
				poutCommClose = False

				pr_procedureCommand = ""
				pr_isOpening = False
				pr_nextCommand = ""
				pr_opened = False

				If Not pr_device Is Nothing AndAlso pr_device.IsOpened Then pr_device.Close()
				pr_txBuffer.Reset()

				RaiseEvent OnClose()
			End If
		End Sub

		''' <summary>
		''' Takes the setup of another data-comm object. When the device is not open, the database
		''' and device settings are replaced and the object is rebuilt through prs_initialize. The
		''' sample time and command flags are always taken. The whole copy runs under the Mutex.
		''' </summary>
		Public Sub Copy(ByVal pStdDataComm As daStdDataCommInterface) Implements daStdDataCommInterface.Copy
			pr_mutex.WaitOne()

			Try
				' An initialized but closed device first copies the source's device-level settings
				' before being discarded and rebuilt below.
				If pr_initialized AndAlso Not pr_device.IsOpened Then
					pr_device.Copy(pStdDataComm)
				End If

				' Also true when the device is open but the object was never initialized; an
				' initialized, open device keeps its current device, protocol and link.
				If Not pr_initialized OrElse Not pr_device.IsOpened Then
					pr_initialized = False
					pr_device = Nothing
					pr_protocol = Nothing
					pr_comm = Nothing

					pr_dbServer = pStdDataComm.GetParameter("DBSERVER", False)
					pr_dbName = pStdDataComm.GetParameter("DBNAME", False)

					pr_deviceConnection = pStdDataComm.GetParameter("DEVICECONNECTION", False)
					pr_deviceType = pStdDataComm.GetParameter("DEVICETYPE", False)

					' prs_initialize needs both values; with either empty the object stays
					' uninitialized until SetParameter supplies the missing one.
					If pr_deviceConnection > "" AndAlso pr_deviceType > "" Then
						Try
							prs_initialize()
						Catch exc As Exception
							Throw New ApplicationException(DevCommType + "::: Copy ::: Catched Error", exc)
						End Try
					End If
				End If

				' Taken even while the device is open, unlike the connection settings above.
				pr_sampleTime = pStdDataComm.GetParameter("DEVICESAMPLETIME", False)
				Dim _srcFlags() As Integer = pStdDataComm.GetParameter("DEVICECOMMANDFLAGS", False)
				' The flags array is cloned so later changes by prf_checkStatus do not alter the
				' source's array.
				If _srcFlags Is Nothing Then pr_commandFlags = Nothing Else pr_commandFlags = CType(_srcFlags.Clone(), Integer())
			Catch exc As Exception
				' Released here before rethrowing, because the release after the Try block is
				' never reached on this path.
				pr_mutex.ReleaseMutex()
				Throw New ApplicationException(DevCommType + "::: Copy ::: Catched Error :::", exc)
			End Try

			pr_mutex.ReleaseMutex()
		End Sub

		''' <summary>
		''' Shuts the device down. For models other than iDRY, iLIFE and iBATH, an opened device is
		''' sent "OFF" and the real close waits for prf_checkStatus to see DEVICESTATUS "OFF".
		''' Otherwise the device is closed at once and OnClose is raised.
		''' </summary>
		Public Sub Close() Implements daStdCommInterface.Close
			Dim _result As Integer

			If pr_initialized Then
				' Same save-for-resume rule as the remote-close handler: a running MCL or DIT
				' procedure is saved before shutdown.
				If (pr_device.GetParameter("ANALYSISTYPE", False) = "MCL" AndAlso pr_device.GetParameter("DEVICESTATUS", False) = "WORKING" AndAlso pr_device.GetParameter("PROCEDURESTATUS", False) = "DOSMCL") OrElse (pr_device.GetParameter("ANALYSISTYPE", False) = "DIT" AndAlso pr_device.GetParameter("DEVICESTATUS", False) = "WORKING" AndAlso pr_device.GetParameter("PROCEDURESTATUS", False) = "DOSDIT") Then
					'LE PROCEDURE DEL DIT NON TERMINANO NELLO STESSO STATO - PER ORA VENGONO SOSPESE E SALVATE

					Try
						_result = pr_dbFunctions.SaveAnalysis(pr_device, pr_procedureStartStatusId, True)
						If _result > 0 Then
						End If
					Catch exc As Exception
						WriteLog("EXCEPTION", "daDAQDevice.Close", exc.Message)

					End Try
				End If

				pr_procedureCommand = ""
				pr_isOpening = False

				' Setting pr_isClosing makes the timer send nothing but "OFF" in non-RUNNING
				' states, and makes prf_checkStatus complete the close when the device reports
				' OFF.
				If IsOpened() AndAlso pr_device.GetParameter("DEVICEMODEL", False) <> "iDRY" AndAlso pr_device.GetParameter("DEVICEMODEL", False) <> "iLIFE" AndAlso pr_device.GetParameter("DEVICEMODEL", False) <> "iBATH" Then
					pr_mutex.WaitOne()
					pr_isClosing = True
					pr_nextCommand = "OFF"
					pr_mutex.ReleaseMutex()
				Else
					' Immediate path: any pending command is discarded and the object reports
					' closed without waiting for the device.
					pr_nextCommand = ""
					pr_opened = False

					If Not pr_device Is Nothing AndAlso pr_device.IsOpened Then pr_device.Close()
					RaiseEvent OnClose()
				End If

				' Queued commands are dropped on both paths, so nothing queued before Close is
				' sent afterwards.
				pr_txBuffer.Reset()
			Else
				' An uninitialized object still raises OnClose so listeners see a consistent
				' close.
				RaiseEvent OnClose()
			End If
		End Sub

		Public Sub CommError() Implements daStdCommInterface.CommError
			If pr_initialized AndAlso pr_device.IsOpened Then
				pr_device.CommError()
			End If
		End Sub

		''' <summary>
		''' The protocol is reset first and unconditionally; the device link is reset only when
		''' initialized and open.
		''' </summary>
		Public Sub CommReset() Implements daStdCommInterface.CommReset
			pr_protocol.CommReset()
			If pr_initialized AndAlso pr_device.IsOpened Then
				pr_device.CommReset()
			End If
		End Sub

		''' <summary>
		''' Returns a fresh, uninitialized instance with constructor defaults; use NewDataComm to
		''' get a copy of this one's setup.
		''' </summary>
		Public Function NewComm() As daStdCommInterface Implements daStdCommInterface.NewComm
			Return New daDAQDevice
		End Function

		Public Event OnComm As daStdCommInterface.OnCommEventHandler Implements daStdCommInterface.OnComm
		Public Event OnCommRemoteClose As daStdCommInterface.OnCommRemoteCloseEventHandler Implements daStdCommInterface.OnCommRemoteClose

		''' <summary>
		''' Starts the opening sequence. It reopens the database if a previous close shut it, loads
		''' the stored configuration for this host and port (LAN) or port (SERIAL), and reopens the
		''' device. It then queues "ON" directly in the pending slot and starts the timer. The
		''' object only becomes opened when prf_checkStatus sees the device answer "OK".
		''' </summary>
		Public Sub Open() Implements daStdCommInterface.Open
			If pr_initialized Then
				' pr_dbClosed is True only after a full close in prf_checkStatus; a failed reopen
				' leaves pr_dbEnabled False and skips configuration loading.
				If pr_dbClosed Then
					If pr_dbFunctions.OpenDB(pr_dbServer, pr_dbUID, pr_dbPWD, pr_dbName, pr_dbOptions) Then
						pr_dbEnabled = True
						pr_dbClosed = False
					Else
						pr_dbEnabled = False
					End If
				End If

				pr_procedureCommand = ""
				' Sets a 20000 ms transmit timeout on the device each time it is opened.
				pr_device.SetParameter("TXTIMEOUT", 20000, False)

				If pr_dbEnabled Then
					Select Case pr_deviceConnection
						Case "LAN"
							pr_dbFunctions.LoadConfiguration(pr_device, pr_deviceType, pr_deviceConnection, pr_comm.GetParameter("HOST", False), pr_comm.GetParameter("PORT", False), pr_comm.GetParameter("MAC", False))
						Case "SERIAL"
							pr_dbFunctions.LoadConfiguration(pr_device, pr_deviceType, pr_deviceConnection, "", pr_comm.GetParameter("PORT", False), "")
					End Select
				End If

				' An already-open device is closed first so Open always starts from a fresh link.
				If pr_device.IsOpened() Then pr_device.Close()
				pr_device.Open()
				' While pr_isOpening is True and pr_opened is False, the timer takes its
				' not-opened branch, which only sends the queued "ON".
				pr_isOpening = True
				pr_isClosing = False
				pr_nextCommand = "ON"

				' Restarts polling; the first tick fires after one sample period, 1000 ms by
				' default.
				pr_timer.Interval = pr_sampleTime
				pr_timer.Start()
			Else
				Throw New ApplicationException(DevCommType + "::: Open ::: Not Initialized :::")
			End If
		End Sub

		''' <summary>
		''' Reopens only the underlying link and restarts polling; the device, flags and opening
		''' state are left as they are.
		''' </summary>
		Public Sub ConnectionReset()
			pr_comm.Close()
			pr_comm.Open()

			pr_timer.Interval = pr_sampleTime
			pr_timer.Start()
		End Sub

		Public ReadOnly Property ReadType() As String Implements daStdCommInterface.ReadType
			Get
				Return "DATA"
			End Get
		End Property

		Public ReadOnly Property DevCommType As String Implements daStdDataCommInterface.DevCommType
			Get
				Return "DAQDEVICE"
			End Get
		End Property

		''' <summary>
		''' Serves the controller's own settings from fields and forwards any other name to the
		''' device. The Mutex wait is limited to 1000 ms; after a timeout the read still proceeds,
		''' and the Mutex is only released if it was acquired.
		''' </summary>
		Public Function GetParameter(ByVal pParameter As String, ByVal pTxRequest As Boolean) As Object Implements daStdDataCommInterface.GetParameter
			Dim _result As Object

			Dim _mut As Boolean = pr_mutex.WaitOne(1000)

			Select Case pParameter
				Case "DBNAME"
					_result = pr_dbName
				Case "DBSERVER"
					_result = pr_dbServer
				Case "DEVICECONNECTION"
					_result = pr_deviceConnection
				Case "DEVICETYPE"
					_result = pr_deviceType
				Case "DEVICESAMPLETIME"
					_result = pr_sampleTime
				Case "DEVICECOMMANDFLAGS"
					_result = pr_commandFlags
				Case Else
					If Not pr_device Is Nothing AndAlso pr_device.IsParameter(pParameter) Then
						_result = pr_device.GetParameter(pParameter, pTxRequest)
					Else
						' Released before throwing so an unknown name does not leave the Mutex
						' held.
						If _mut Then pr_mutex.ReleaseMutex()
						Throw New ApplicationException(DevCommType + "::: GetParameter ::: Invalid Parameter: " + pParameter)
					End If
			End Select

			If _mut Then pr_mutex.ReleaseMutex()

			Return _result
		End Function

		''' <summary>
		''' The listed names are handled by this class; they fall out of the Select and reach the
		''' final Return True. Any other name is answered by the device, or is False before
		''' initialization.
		''' </summary>
		Public Function IsParameter(ByVal pParameter As String) As Boolean Implements daStdDataCommInterface.IsParameter
			Select Case pParameter
				Case "DBSERVER"

				Case "DBNAME"

				Case "DEVICECONNECTION"

				Case "DEVICETYPE"

				Case "DEVICESAMPLETIME"

				Case "DEVICECOMMANDFLAGS"

				Case "SETDBPARS"

				Case Else
					If pr_device Is Nothing Then
						Return False
					Else
						Return pr_device.IsParameter(pParameter)
					End If

			End Select

			Return True
		End Function

		''' <summary>
		''' Builds a new instance and copies this one into it through Copy. The new instance is
		''' therefore initialized only when the device connection and type are both set.
		''' </summary>
		Public Function NewDataComm() As daStdDataCommInterface Implements daStdDataCommInterface.NewDataComm
			Dim _result As New daDAQDevice

			_result.Copy(Me)

			Return _result
		End Function

		''' <summary>
		''' Rebuilds the database access and the device stack. It closes any open database and
		''' device, then opens a new database connection. It then creates the protocol, link and
		''' master/slave device for the configured type and connection.
		''' </summary>
		Protected Sub prs_initialize()
			' The database is only closed when it was opened and not already shut by the closing
			' sequence, so CloseDB is not called twice.
			If Not pr_dbFunctions Is Nothing AndAlso pr_dbEnabled AndAlso Not pr_dbClosed Then pr_dbFunctions.CloseDB()
			pr_dbClosed = False
			If Not pr_device Is Nothing AndAlso pr_device.IsOpened Then pr_device.Close()

			Try
				pr_dbFunctions = New daDAQDBSFunctions()
				' A failed or throwing OpenDB only disables database use; the device is still
				' built below.
				If pr_dbFunctions.OpenDB(pr_dbServer, pr_dbUID, pr_dbPWD, pr_dbName, pr_dbOptions) Then
					pr_dbEnabled = True
				Else
					pr_dbEnabled = False
				End If
			Catch exc As Exception
				pr_dbEnabled = False
			End Try

			' Only "daDAQLife" is handled; any other type leaves pr_initialized as it was, which
			' Copy has set to False.
			Select Case pr_deviceType
				Case "daDAQLife"
					pr_protocol = New daDAQLife

					Select Case pr_deviceConnection
						Case "LAN"
							pr_comm = New daClientSocket
						Case "SERIAL"
							pr_comm = New daSerialDevComm

						' An unknown connection returns before a device exists, so the object
						' stays uninitialized.
						Case Else
							Exit Sub
					End Select

					pr_device = New daMasterSlaveDevComm(pr_comm, pr_protocol)

					pr_device.TracePath = pr_tracePath
					pr_device.Trace = pr_trace

					' Trace settings are copied into the new device before it is marked
					' initialized.
					pr_initialized = True
			End Select
		End Sub

		''' <summary>
		''' Applies one setting under the Mutex. Database and connection settings are accepted only
		''' while the device is closed or uninitialized. Names this class does not own are forwarded
		''' to the device. Any case that does not exit early falls through to the final throw.
		''' </summary>
		Public Sub SetParameter(ByVal pParameter As String, ByVal pData As Object, ByVal pTxRequest As Boolean) Implements daStdDataCommInterface.SetParameter
			pr_mutex.WaitOne()

			Select Case pParameter
				Case "DBSERVER"
					' While the device is open these cases skip the Exit, leave the Select and
					' reach the "Port is open" throw.
					If Not pr_initialized OrElse Not pr_device.IsOpened() Then
						pr_dbServer = pData
						pr_mutex.ReleaseMutex()
						Exit Sub
					End If

				Case "DBNAME"
					If Not pr_initialized OrElse Not pr_device.IsOpened() Then
						pr_dbName = pData
						pr_mutex.ReleaseMutex()
						Exit Sub
					End If

				Case "DEVICECONNECTION"
					If Not pr_initialized OrElse Not pr_device.IsOpened() Then
						pr_deviceConnection = pData

						' Setting the connection re-initializes at once when the type is already
						' known; SetParameter for DEVICETYPE does the same in reverse.
						If pr_deviceType > "" Then
							Try
								prs_initialize()
							Catch exc As Exception
								pr_mutex.ReleaseMutex()
								Throw New ApplicationException(DevCommType + "::: SetParameter ::: Catched Error", exc)
							End Try
						End If

						pr_mutex.ReleaseMutex()
						Exit Sub
					End If

				Case "DEVICETYPE"
					If Not pr_initialized OrElse Not pr_device.IsOpened() Then
						pr_deviceType = pData

						If pr_deviceConnection > "" Then
							Try
								prs_initialize()
							Catch exc As Exception
								pr_mutex.ReleaseMutex()
								Throw New ApplicationException(DevCommType + "::: SetParameter ::: Catched Error", exc)
							End Try
						End If

						pr_mutex.ReleaseMutex()
						Exit Sub
					End If

				Case "DEVICESAMPLETIME"
					' Only 1000 to 60000 ms is accepted; for example, 500 is refused and falls
					' through to the same final throw as the open-port guard.
					If IsNumeric(pData) AndAlso pData >= 1000 AndAlso pData <= 60000 Then
						pr_sampleTime = pData
						pr_mutex.ReleaseMutex()
						Exit Sub
					End If

				' Pushes the controller's database server and name down to the device; this fails
				' when no device has been built yet.
				Case "SETDBPARS"
					If Not pr_device Is Nothing Then
						pr_device.SetParameter("DBSERVER", pr_dbServer, False)
						pr_device.SetParameter("DBNAME", pr_dbName, False)

						pr_mutex.ReleaseMutex()
						Exit Sub
					End If

					pr_mutex.ReleaseMutex()
					Throw New ApplicationException(DevCommType + "::: SetParameter ::: Invalid Parameter: " + pParameter)

				Case Else
					If Not pr_device Is Nothing AndAlso pr_device.IsParameter(pParameter) Then
						pr_device.SetParameter(pParameter, pData, pTxRequest)
						pr_mutex.ReleaseMutex()

						' The Mutex is already released here, because Write and the device queries
						' below run outside it.
						If pParameter = "CELLSERIAL" Then
							Dim _version As Short = pr_device.GetParameter("VERSION", False)
							Dim _revision As Short = pr_device.GetParameter("REVISION", False)
							' The version and revision are joined as two-digit text and converted
							' to a number; for example, version 1 and revision 41 give "0141",
							' which is 141 and passes the check.
							Dim _versionNumber As Integer = Format(_version, "00") + Format(_revision, "00")

							If _versionNumber >= 141 Then
								Write("SET&CEL")
								Write("SET&CST")
								Write("SET&CMC")
								Write("SET&CML")
							End If

						ElseIf pParameter = "MAGICENABLED" AndAlso CBool(pData) Then
							' Enabling MAGICENABLED turns off AreaEnabled on the database
							' functions; disabling it does not turn AreaEnabled back on.
							pr_dbFunctions.AreaEnabled = False

						End If

						Exit Sub
					Else
						pr_mutex.ReleaseMutex()
						Throw New ApplicationException(DevCommType + "::: SetParameter ::: Invalid Parameter: " + pParameter)
					End If
			End Select

			pr_mutex.ReleaseMutex()
			Throw New ApplicationException(DevCommType + "::: SetParameter ::: Port is open - Parameter: " + pParameter)
		End Sub

		''' <summary>
		''' True only after prf_checkStatus has completed the opening handshake, and while the
		''' device link is still open.
		''' </summary>
		Public Function IsOpened() As Boolean Implements daStdCommInterface.IsOpened
			Return pr_initialized AndAlso pr_opened AndAlso pr_device.IsOpened
		End Function

		''' <summary>
		''' Polling step run on a timer thread. It stops the timer, fills the pending slot from the
		''' transmit buffer, and sends the pending command or a STATUS poll according to the last
		''' reported status. It then restarts the timer, so ticks never overlap.
		''' </summary>
		Protected Sub pr_timer_Elapsed(source As Object, e As ElapsedEventArgs)
			' Stopping here and restarting at the end spaces ticks one sample period after the
			' previous tick finishes.
			If pr_timer.Enabled Then pr_timer.Stop()

			pr_mutex.WaitOne()
			' A command still pending, such as one the flags disabled or one held back while the
			' device was busy, blocks the buffer until it is sent.
			If pr_nextCommand = "" Then
				Dim _next As Object = pr_txBuffer.Read()

				If Not _next Is Nothing AndAlso _next > "" Then
					pr_nextCommand = _next
				End If
			End If
			pr_mutex.ReleaseMutex()

			' Not opened and not opening means the timer is not restarted, so polling stops until
			' Open or ConnectionReset.
			If IsOpened() Then
				Dim _deviceTx As Integer = pr_device.GetParameter("DEVICETX", False)
				Dim _txErrors As Integer = pr_device.GetParameter("TXERRORS", False)

				' When the error rate drops below one per 100000 transmissions, the stored
				' communication error is reset. For example, 3 errors in 400000 gives 0.75, which
				' resets the error and restarts the count.
				If _txErrors > 0 AndAlso _txErrors < _deviceTx Then
					If ((100000 * _txErrors / _deviceTx)) < 1 Then
						pr_dbFunctions.ResetCommError(pr_device, pr_device.GetParameter("SERIAL", False))
						_deviceTx = 0
					End If
				End If

				' Also restarts the transmission count once it passes one billion, before the
				' increment below.
				If _deviceTx > 1000000000 Then
					pr_dbFunctions.ResetCommError(pr_device, pr_device.GetParameter("SERIAL", False))
					_deviceTx = 0
				End If

				' The count is written to DEVICETX just before a command is sent.
				_deviceTx += 1

				pr_mutex.WaitOne()

				Dim _DAQCommStatus As String
				Dim _deviceStatus As String

				' Nothing is sent until the device has reported at least one status; the timer is
				' still restarted below.
				If Not pr_commStatus Is Nothing Then
					_DAQCommStatus = pr_commStatus.GetParameter("DAQCOMMSTATUS", False)
					_deviceStatus = pr_device.GetParameter("DEVICESTATUS", False)

					Select Case _DAQCommStatus
						' In power-on, synchronizing and reading states nothing is sent, not even
						' a STATUS poll.
						Case "PWR ON"

						Case "PWR ON SYNCRONIZING"

						Case "SYNCRONIZING"

						Case "READING DATA"

						Case "RUNNING"
							' A pending command is sent only if the protocol allows it under the
							' current flags. A busy device keeps it pending for the next tick.
							If pr_nextCommand > "" Then
								If pr_protocol.IsTxCmdEnabled(pr_nextCommand, pr_commandFlags) Then
									If Not pr_device.IsBusy Then
										pr_device.SetParameter("DEVICETX", _deviceTx, False)
										pr_device.Write(pr_nextCommand)
										pr_nextCommand = ""
									End If
								Else
									' A disabled command is not cleared, so it stays pending and
									' is logged again on every tick until the flags allow it.
									WriteLog("ERROR", "TX CMD DISABLED", pr_nextCommand)
								End If

							ElseIf pr_protocol.IsTxCmdEnabled("STATUS", pr_commandFlags) AndAlso Not pr_device.IsBusy Then
								pr_device.Write("STATUS")
							End If

						Case Else
							' While closing, only "OFF" may go out; other commands and STATUS
							' polls are withheld.
							If Not pr_isClosing Or pr_nextCommand = "OFF" Then
								If pr_nextCommand > "" Then
									If pr_protocol.IsTxCmdEnabled(pr_nextCommand, pr_commandFlags) Then
										If Not pr_device.IsBusy Then
											pr_device.SetParameter("DEVICETX", _deviceTx, False)
											pr_device.Write(pr_nextCommand)
											pr_nextCommand = ""
										End If
									Else
										WriteLog("ERROR", "TX CMD DISABLED", pr_nextCommand)
									End If

								ElseIf pr_protocol.IsTxCmdEnabled("STATUS", pr_commandFlags) AndAlso Not pr_device.IsBusy Then
									pr_device.SetParameter("DEVICETX", _deviceTx, False)
									pr_device.Write("STATUS")
								End If
							End If

					End Select
				End If

				' Released before restarting the timer so the reply handler can take the Mutex
				' while the next period runs.
				pr_mutex.ReleaseMutex()

				pr_timer.Interval = pr_sampleTime
				pr_timer.Start()
			Else
				' During opening, only the "ON" that Open placed in the slot is sent; any other
				' pending command waits until the handshake completes.
				If pr_isOpening Then
					pr_mutex.WaitOne()
					' Once "ON" has gone out the slot is empty, but ticks continue until a reply
					' finishes the opening or an error status cancels it.
					If pr_nextCommand = "ON" AndAlso pr_initialized AndAlso pr_device.IsOpened AndAlso Not pr_device.IsBusy Then
						pr_device.Write(pr_nextCommand)
						pr_nextCommand = ""
					End If
					pr_mutex.ReleaseMutex()

					pr_timer.Interval = pr_sampleTime
					pr_timer.Start()
				End If
			End If
		End Sub

		''' <summary>
		''' Starts uninitialized and closed. The defaults are a 1000 ms sample time, a ten-entry
		''' transmit buffer, an unowned Mutex and a stopped timer whose Elapsed event is wired to
		''' the polling step.
		''' </summary>
		Public Sub New()
			pr_opened = False
			pr_isOpening = False
			pr_isClosing = False
			pr_initialized = False
			pr_deviceConnection = ""
			pr_deviceType = ""

			pr_probePosition = ""

			' Default database server value; Copy or SetParameter with DBSERVER replaces it.
			pr_dbServer = "daq.mdb"
			pr_dbUID = ""
			pr_dbPWD = ""
			pr_dbName = ""
			pr_dbOptions = ""
			pr_dbEnabled = False
			pr_dbClosed = False

			pr_txBuffer = New daCircularBuffer(10)

			pr_mutex = New System.Threading.Mutex(False)

			' Matches the lowest sample time SetParameter accepts.
			pr_sampleTime = 1000

			pr_nextCommand = ""

			pr_timer = New Timers.Timer(pr_sampleTime)
			pr_timer.Enabled = False

			AddHandler pr_timer.Elapsed, AddressOf pr_timer_Elapsed

			pr_commStatus = Nothing
		End Sub

		Public Function GetProtocol() As daStdProtocolInterface Implements daStdCommInterface.GetProtocol
			Return pr_protocol
		End Function

		''' <summary>
		''' Reports only whether a command is waiting in the pending slot; the transmit buffer and
		''' the device's own busy state are not considered.
		''' </summary>
		Public Function IsBusy() As Boolean Implements daStdCommInterface.IsBusy
			If Not pr_nextCommand = "" Then Return True
			Return False
		End Function

		''' <summary>
		''' Handles one status from the device under the Mutex. It forwards any command the device
		''' asks for, and returns early on window, parameter and history events. It then updates the
		''' command flags and the probe and procedure state, and completes opening, closing and
		''' saving. The return value is True when the flags were created or changed, or after an
		''' error status.
		''' </summary>
		Private Function prf_checkStatus(ByRef pStatus As daDAQCommStatus) As Boolean
			Dim _return As Boolean = False
			Dim _flags() As Integer
			Dim _flag As Integer

			pr_mutex.WaitOne()

			' A command requested by the device goes through Write into the transmit buffer and is
			' cleared on the device so it is sent only once.
			Dim _nextCommand As String = pr_device.GetParameter("NEXTCOMMAND", False)
			If _nextCommand > "" Then
				Write(_nextCommand)
				pr_device.SetParameter("NEXTCOMMAND", "", False)
			End If

			Dim _DAQCommEvent As String = pStatus.GetParameter("DAQCOMMEVENT", False)

			Select Case _DAQCommEvent
				' These events are notifications only: no flags or status processing happen for
				' them.
				Case "LOCK WINDOW"
					pr_mutex.ReleaseMutex()
					Return True

				Case "UNLOCK WINDOW"
					pr_mutex.ReleaseMutex()
					Return True

				Case "CLOSE WINDOW"
					pr_mutex.ReleaseMutex()
					Return True

				Case "CHECK WINDOW"
					pr_mutex.ReleaseMutex()
					Return True

				Case "PARAMETER MCLDURATION"
					pr_mutex.ReleaseMutex()
					Return True

				Case "PARAMETER ISTC 1"
					pr_mutex.ReleaseMutex()
					Return True

				Case "PARAMETER ISTC 2"
					pr_mutex.ReleaseMutex()
					Return True

				Case "PARAMETER PROBECALIBRATIONDURATION"
					pr_mutex.ReleaseMutex()
					Return True

				Case "PARAMETER FLAGS"
					pr_mutex.ReleaseMutex()
					Return True

				Case "HISTORY SYNC REQUEST"
					pr_mutex.ReleaseMutex()
					Return True

				' Reloads the device record after a serial change, then continues with normal
				' status processing.
				Case "SERIAL CHANGED"
					Select Case pr_deviceConnection
						Case "LAN"
							pr_dbFunctions.LoadDevice(pr_device, pr_deviceType, pr_deviceConnection, pr_comm.GetParameter("HOST", False), pr_comm.GetParameter("PORT", False))
						Case "SERIAL"
							pr_dbFunctions.LoadDevice(pr_device, pr_deviceType, pr_deviceConnection, "", pr_comm.GetParameter("PORT", False))
					End Select

				Case Else
					'_deviceStatus sarebbe meglio letto prima della lettura dello status, ma in questo modo passa.... con auto_on da verificare

			End Select

			' All later decisions read the status, device state, probe position and model captured
			' here.
			Dim _DAQCommStatus As String = pStatus.GetParameter("DAQCOMMSTATUS", False)
			Dim _deviceStatus As String = pr_device.GetParameter("DEVICESTATUS", False)
			Dim _probePosition As String = pr_device.GetParameter("PROBEPOSITION", False)
			Dim _deviceModel As String = pr_device.GetParameter("DEVICEMODEL", False)

			_flags = pr_protocol.GetTxFlags(pr_device)

			' The first status sizes the flag array to the protocol's flag count, all zero, and
			' reports the change.
			If pr_commandFlags Is Nothing Then
				ReDim pr_commandFlags(_flags.Length - 1)
				For _flag = 0 To _flags.Length - 1 Step 1
					pr_commandFlags(_flag) = 0
				Next

				_return = True
			End If

			Select Case _DAQCommStatus
				' Zeroing flags on power-on states means nothing that IsTxCmdEnabled refuses at
				' zero is sent until the device reaches a normal state.
				Case "PWR ON"
					For _flag = 0 To _flags.Length - 1 Step 1
						If 0 <> pr_commandFlags(_flag) Then
							pr_commandFlags(_flag) = 0
							_return = True
						End If
					Next
					pr_probePosition = ""

				Case "PWR ON SYNCRONIZING"
					For _flag = 0 To _flags.Length - 1 Step 1
						If 0 <> pr_commandFlags(_flag) Then
							pr_commandFlags(_flag) = 0
							_return = True
						End If
					Next
					' Marks a power-on during synchronization so a later RUNNING status with the
					' probe already measuring can be reported as ALREADY WORKING.
					pr_probePosition = "syncro"

				Case "SYNCRONIZING"
					For _flag = 0 To _flags.Length - 1 Step 1
						If 0 <> pr_commandFlags(_flag) Then
							pr_commandFlags(_flag) = 0
							_return = True
						End If
					Next

				' In RUNNING the flags follow the protocol's current values.
				Case "RUNNING"
					For _flag = 0 To _flags.Length - 1 Step 1
						If _flags(_flag) <> pr_commandFlags(_flag) Then
							pr_commandFlags(_flag) = _flags(_flag)
							_return = True
						End If
					Next

					' Seeing the device run after a START or ANALYSIS command confirms the
					' procedure actually began.
					If pr_procedureCommand > "" Then pr_procedureActivated = True

					If pr_probePosition = "syncro" And (_probePosition = "MEASURE1" Or _probePosition = "MEASURE2") Then
						pStatus.SetParameter("DAQCOMMSTATUS", "ALREADY WORKING", False)
						pr_probePosition = _probePosition
					End If

				Case "READING DATA"
					For _flag = 0 To _flags.Length - 1 Step 1
						If 0 <> pr_commandFlags(_flag) Then
							pr_commandFlags(_flag) = 0
							_return = True
						End If
					Next

					If pr_procedureCommand > "" Then pr_procedureActivated = True

				' END loads the analysis the device has stored under HISTRYID and reports it as
				' saved, without checking pr_procedureCommand.
				Case "END"
					pr_dbFunctions.LoadAnalysis(pr_device, pr_device.GetParameter("HISTRYID", False))
					pStatus.SetParameter("DAQCOMMSTATUS", "ANALYSIS SAVED", False)
					pr_procedureCommand = ""
					WriteLog("ANALYSIS", "daDeviceControllers.prf_checkStatus", "ANALYSIS SAVED 1")

				' "OK" is where procedures finish and where opening and closing are completed.
				Case "OK"
					Select Case pr_procedureCommand
						Case "PROBECALIBRATION"
							' An "OK" that arrives before RUNNING or READING DATA confirmed the
							' procedure does not save anything.
							If Not pr_procedureActivated Then Exit Select

							'VERIFICARE SE iLIFE CHIEDE PROCEDURA, IN CASO LA PROCEDURA NON DEVE ESSERE SALVATA PER NON PORTARE RIFERIMENTI AL DATABASE MANUALE PER L'iLIFE
							If _deviceModel <> "iLIFE" AndAlso _deviceModel <> "iDRY" Then
								' The calibration and a configuration snapshot are saved only for
								' models other than iLIFE and iDRY; the status is set to
								' CALIBRATION SAVED in every case.
								pr_dbFunctions.SaveProbeCalibration(pr_device, pr_procedureStartTime, pr_procedureStartStatusId)

								Select Case pr_deviceConnection
									Case "LAN"
										pr_dbFunctions.SaveConfiguration(pr_device, pr_deviceType, pr_deviceConnection, pr_comm.GetParameter("HOST", False), pr_comm.GetParameter("PORT", False), pr_comm.GetParameter("MAC", False))
									Case "SERIAL"
										pr_dbFunctions.SaveConfiguration(pr_device, pr_deviceType, pr_deviceConnection, "", pr_comm.GetParameter("PORT", False), "")
								End Select
							End If

							pStatus.SetParameter("DAQCOMMSTATUS", "CALIBRATION SAVED", False)
							pr_procedureCommand = ""
							WriteLog("CALIBRATION", "daDeviceControllers.prf_checkStatus", "CALIBRATION SAVED")

						Case "ANALYSIS"
							' A confirmed analysis is loaded from the device record for iLIFE or
							' iDRY unless it is MCL or DIT; all other cases are saved through
							' SaveAnalysis.
							If Not pr_procedureActivated Then Exit Select

							Dim _version As Short = pr_device.GetParameter("VERSION", False)
							Dim _revision As Short = pr_device.GetParameter("REVISION", False)

							' Loads the analysis the device already stored under HISTRYID, as the
							' END status does.
							If pr_device.GetParameter("ANALYSISTYPE", False) <> "MCL" AndAlso pr_device.GetParameter("ANALYSISTYPE", False) <> "DIT" AndAlso (_deviceModel = "iLIFE" OrElse _deviceModel = "iDRY") Then
								pr_dbFunctions.LoadAnalysis(pr_device, pr_device.GetParameter("HISTRYID", False))
								pStatus.SetParameter("DAQCOMMSTATUS", "ANALYSIS SAVED", False)
								pr_procedureCommand = ""
								WriteLog("ANALYSIS", "daDeviceControllers.prf_checkStatus", "ANALYSIS SAVED 2")
							Else
								Try
									Dim _result As Integer

									' False marks a completed analysis, unlike the resume saves in
									' Close and the remote-close handler; a result of zero or less
									' reports ANALYSIS NOT SAVED.
									_result = pr_dbFunctions.SaveAnalysis(pr_device, pr_procedureStartStatusId, False)

									If _result > 0 Then
										pStatus.SetParameter("DAQCOMMSTATUS", "ANALYSIS SAVED", False)
										pr_procedureCommand = ""
										WriteLog("ANALYSIS", "daDeviceControllers.prf_checkStatus", "ANALYSIS SAVED 3")

										' Same two-digit version and revision check as in
										' SetParameter; the command sent depends on the analysis
										' type, and MCL and DIT share one.
										If CInt(Format(_version, "00") + Format(_revision, "00")) >= 141 Then
											Select Case pr_device.GetParameter("ANALYSISTYPE", False)
												Case "SAT"
													Write("SET&CST")
												Case "MCO", "IST", "MCC", "FST"
													Write("SET&CMC")
												Case "MCL"
													Write("SET&CML")
												Case "DIT"
													Write("SET&CML")
											End Select
										End If
									Else
										pStatus.SetParameter("DAQCOMMSTATUS", "ANALYSIS NOT SAVED", False)
										pr_procedureCommand = ""
										WriteLog("ANALYSIS", "daDeviceControllers.prf_checkStatus", "ANALYSIS NOT SAVED")
									End If
								Catch exc As Exception
									' On a save exception the procedure is dropped and the method
									' returns before the opening and closing checks below.
									pr_procedureCommand = ""
									WriteLog("EXCEPTION", "prf_checkStatus 1", exc.Message)
									pr_mutex.ReleaseMutex()
									Return True
								End Try
							End If

					End Select

					' Finishing a close needs both the pr_isClosing flag set by Close and the
					' device reporting DEVICESTATUS "OFF"; until then each "OK" does nothing here.
					If pr_isClosing Then
						' Saves the configuration after closing the device, then shuts the
						' database so the next Open reopens it.
						If _deviceStatus = "OFF" Then
							WriteLog("DEBUG", "daDAQDevice prf_checkStatus saveConfiguration", "OFF")
							pr_opened = False
							pr_device.Close()

							Select Case pr_deviceConnection
								Case "LAN"
									pr_dbFunctions.SaveConfiguration(pr_device, pr_deviceType, pr_deviceConnection, pr_comm.GetParameter("HOST", False), pr_comm.GetParameter("PORT", False), pr_comm.GetParameter("MAC", False))
								Case "SERIAL"
									pr_dbFunctions.SaveConfiguration(pr_device, pr_deviceType, pr_deviceConnection, "", pr_comm.GetParameter("PORT", False), "")
							End Select

							If pr_dbEnabled Then
								pr_dbFunctions.CloseDB()
								pr_dbClosed = True
							End If

							pr_isClosing = False
							' The last status of the link is reported as OFF, which the panel never drops.
							pStatus.SetParameter("DAQCOMMSTATUS", "OFF", False)
						End If
					Else
						' The first "OK" after Open saves the configuration and marks the object
						' opened, which switches the timer to its normal polling branch.
						If pr_isOpening Then
							WriteLog("DEBUG", "daDAQDevice prf_checkStatus saveConfiguration", "isOpening")

							Select Case pr_deviceConnection
								Case "LAN"
									pr_dbFunctions.SaveConfiguration(pr_device, pr_deviceType, pr_deviceConnection, pr_comm.GetParameter("HOST", False), pr_comm.GetParameter("PORT", False), pr_comm.GetParameter("MAC", False))
								Case "SERIAL"
									pr_dbFunctions.SaveConfiguration(pr_device, pr_deviceType, pr_deviceConnection, "", pr_comm.GetParameter("PORT", False), "")
							End Select

							pr_isOpening = False
							pr_opened = True
						End If

						' The flags are only refreshed from the protocol on an "OK" when the
						' device is not closing.
						For _flag = 0 To _flags.Length - 1 Step 1
							If _flags(_flag) <> pr_commandFlags(_flag) Then
								pr_commandFlags(_flag) = _flags(_flag)
								_return = True
							End If
						Next

						' A probe moving from PAUSE or unset to MEASURE1 or MEASURE2 is reported
						' as PROBE INSERTED; the stored position then follows the device.
						Select Case _deviceStatus
							Case "RUNNING"
								If (pr_probePosition = "PAUSE" Or pr_probePosition = "") And (_probePosition = "MEASURE1" Or _probePosition = "MEASURE2") Then
									pStatus.SetParameter("DAQCOMMSTATUS", "PROBE INSERTED", False)
									WriteLog("PROBE", "daDeviceControllers.prf_checkStatus", "PROBE INSERTED")
								End If
								pr_probePosition = _probePosition

							Case "STANDBY"
								If (pr_probePosition = "PAUSE" Or pr_probePosition = "") And (_probePosition = "MEASURE1" Or _probePosition = "MEASURE2") Then
									pStatus.SetParameter("DAQCOMMSTATUS", "PROBE INSERTED", False)
									WriteLog("PROBE", "daDeviceControllers.prf_checkStatus", "PROBE INSERTED")

									' In STANDBY, models other than iLIFE and iDRY get "RUN"
									' written straight into the pending slot, ahead of anything in
									' the transmit buffer.
									If _deviceModel <> "iLIFE" AndAlso _deviceModel <> "iDRY" Then pr_nextCommand = "RUN"
								End If
								pr_probePosition = _probePosition

						End Select
					End If

				' An error reset, like NACK and INVALID below, copies the flags and always returns
				' True.
				Case "RESET ON ERROR"
					WriteLog("WARNING", "daDeviceControllers.prf_checkStatus", "RESET ON ERROR")

					For _flag = 0 To _flags.Length - 1 Step 1
						If Not _flags(_flag) = pr_commandFlags(_flag) Then
							pr_commandFlags(_flag) = _flags(_flag)
						End If
					Next
					_return = True

					If pr_isOpening Then
						pr_isOpening = False
						' Cancels an opening in progress: with pr_isOpening False and the object
						' not opened, the timer is not restarted after the current tick.
						pr_timer.Enabled = False
					End If

				Case "NACK", "INVALID"
					WriteLog("WARNING", "daDeviceControllers.prf_checkStatus", "NACK / INVALID")

					For _flag = 0 To _flags.Length - 1 Step 1
						If Not _flags(_flag) = pr_commandFlags(_flag) Then
							pr_commandFlags(_flag) = _flags(_flag)
						End If
					Next
					_return = True

					If pr_isOpening Then
						pr_isOpening = False
						pr_timer.Enabled = False
					End If

				' Any other status copies the protocol flags and reports a change even when none
				' differed.
				Case Else
					For _flag = 0 To _flags.Length - 1 Step 1
						If Not _flags(_flag) = pr_commandFlags(_flag) Then
							pr_commandFlags(_flag) = _flags(_flag)
						End If
					Next
					_return = True
			End Select

			pr_mutex.ReleaseMutex()

			Return _return
		End Function

		''' <summary>
		''' Caches each status the device delivers, so Read and the timer see it, and runs
		''' prf_checkStatus before raising OnComm.
		''' </summary>
		Private Sub pr_device_OnComm() Handles pr_device.OnComm
			Dim _o As Object = pr_device.Read()
			Dim _statusUpdated As Boolean = False

			If Not _o Is Nothing Then
				pr_commStatus = _o
				_statusUpdated = prf_checkStatus(pr_commStatus)
			End If

			RaiseEvent OnComm()
		End Sub

		''' <summary>
		''' Queues a command for the timer. Start and ANALYSIS commands first save a configuration
		''' snapshot and begin tracking the procedure. Commands are dropped when the object is not
		''' opened.
		''' </summary>
		Public Sub Write(ByVal pTxCommand As String) Implements daStdCommInterface.Write
			Dim _buffer As Object

			If IsOpened() Then
				Select Case pTxCommand
					Case "START&CAL"
						' The snapshot id returned by SaveConfiguration is kept for the final
						' save; an unknown connection uses zero.
						pr_procedureStartTime = Now()
						Select Case pr_deviceConnection
							Case "LAN"
								pr_procedureStartStatusId = pr_dbFunctions.SaveConfiguration(pr_device, pr_deviceType, pr_deviceConnection, pr_comm.GetParameter("HOST", False), pr_comm.GetParameter("PORT", False), pr_comm.GetParameter("MAC", False))
							Case "SERIAL"
								pr_procedureStartStatusId = pr_dbFunctions.SaveConfiguration(pr_device, pr_deviceType, pr_deviceConnection, "", pr_comm.GetParameter("PORT", False), "")
							Case Else
								pr_procedureStartStatusId = 0
						End Select

						pr_procedureCommand = "PROBECALIBRATION"
						pr_procedureActivated = False

					Case "ANALYSIS"
						pr_procedureStartTime = Now()
						Select Case pr_deviceConnection
							Case "LAN"
								pr_procedureStartStatusId = pr_dbFunctions.SaveConfiguration(pr_device, pr_deviceType, pr_deviceConnection, pr_comm.GetParameter("HOST", False), pr_comm.GetParameter("PORT", False), pr_comm.GetParameter("MAC", False))
							Case "SERIAL"
								pr_procedureStartStatusId = pr_dbFunctions.SaveConfiguration(pr_device, pr_deviceType, pr_deviceConnection, "", pr_comm.GetParameter("PORT", False), "")
							Case Else
								pr_procedureStartStatusId = 0
						End Select

						pr_procedureCommand = "ANALYSIS"
						pr_procedureActivated = False

					Case "START&SAT", "START&MCO", "START&MCL", "START&DIT", "START&FST", "START&MCC", "START&IST", "MCLRES", "DITRES"
						pr_procedureStartTime = Now()
						Select Case pr_deviceConnection
							Case "LAN"
								pr_procedureStartStatusId = pr_dbFunctions.SaveConfiguration(pr_device, pr_deviceType, pr_deviceConnection, pr_comm.GetParameter("HOST", False), pr_comm.GetParameter("PORT", False), pr_comm.GetParameter("MAC", False))
							Case "SERIAL"
								pr_procedureStartStatusId = pr_dbFunctions.SaveConfiguration(pr_device, pr_deviceType, pr_deviceConnection, "", pr_comm.GetParameter("PORT", False), "")
							Case Else
								pr_procedureStartStatusId = 0
						End Select

						pr_procedureCommand = "ANALYSIS"
						pr_procedureActivated = False

					' STOP ends procedure tracking except during MCL and DIT, whose tracking
					' survives a STOP.
					Case "STOP"
						'questo stop dentro la lavorazione e' per ora attivabile solo via software (no tasto o i trigger)
						If pr_device.GetParameter("PROCEDURENAME", False) <> "MCL" AndAlso pr_device.GetParameter("PROCEDURENAME", False) <> "DIT" Then
							pr_procedureStartStatusId = 0
							pr_procedureCommand = ""
							pr_procedureActivated = False
						End If
				End Select

				' When the buffer refuses the command, the entry Read returns is discarded and
				' logged, and the new command is written in its place.
				If Not pr_txBuffer.Write(pTxCommand) Then
					_buffer = pr_txBuffer.Read()

					WriteLog("WARNING", "daDAQDevice.write", "Command cleared due to buffer full: " + _buffer)

					pr_txBuffer.Write(pTxCommand)
				End If
			End If
		End Sub

		Public Sub Write(ByVal pTx() As Byte) Implements daStdCommInterface.Write

		End Sub

		''' <summary>
		''' Returns the last status cached by the OnComm handler, or Nothing before the first reply.
		''' </summary>
		Public Function Read() As Object Implements daStdCommInterface.Read
			Return pr_commStatus
		End Function

		''' <summary>
		''' Trace settings are passed on to the link and device when they exist; prs_initialize
		''' applies them to devices created later.
		''' </summary>
		Public Property TracePath As String Implements daStdCommInterface.TracePath
			Get
				Return pr_tracePath
			End Get
			Set(value As String)
				pr_tracePath = value
				If Not pr_comm Is Nothing Then pr_comm.TracePath = value
				If Not pr_device Is Nothing Then pr_device.TracePath = value
			End Set
		End Property

		Protected pr_trace As Integer
		Protected pr_tracePath As String

		Public Property Trace As Integer Implements daStdCommInterface.Trace
			Get
				Return pr_trace
			End Get
			Set(value As Integer)
				pr_trace = value
				If Not pr_comm Is Nothing Then pr_comm.Trace = value
				If Not pr_device Is Nothing Then pr_device.Trace = value
			End Set
		End Property

		''' <summary>
		''' Chooses which log categories are written. "EXCEPTION" is always written, and level 0
		''' writes nothing else. Levels 1 to 4 suppress fewer categories in turn, down to only
		''' "debug" at level 4. Any other level writes everything. Category names are compared in
		''' lower case.
		''' </summary>
		Protected Function IsTraceEnabled(pTrace As String) As Boolean
			Select Case pTrace
				Case "EXCEPTION"
					Return True
				Case Else
					Select Case pr_trace
						Case 0 'No Log
							Return False

						Case 1 'Dev
							Select Case LCase(pTrace)
								Case "debug", "warning", "info", "comm"
									Return False
							End Select

						Case 2
							Select Case LCase(pTrace)
								Case "debug", "info", "comm"
									Return False
							End Select

						Case 3
							Select Case LCase(pTrace)
								Case "debug", "comm"
									Return False
							End Select

						Case 4 'Full Log
							Select Case LCase(pTrace)
								Case "debug"
									Return False
							End Select
					End Select
			End Select

			Return True
		End Function

		Protected Sub WriteLog(ByVal pTrace As String, ByVal pSubject As String, ByVal pInfo As String)
			If Not IsTraceEnabled(pTrace) Then Exit Sub

			' A new listener is opened for every entry, and the file name changes each hour, so
			' all entries from one hour land in the same trace file under pr_tracePath.
			Dim myWriter As New System.Diagnostics.TextWriterTraceListener(pr_tracePath & "\trace" & Format(Now, "yyyyMMdd.HH") & ".txt")

			myWriter.WriteLine(Format(Now, "yyyy-MM-dd HH:mm:ss"), pTrace)
			myWriter.WriteLine(vbTab + pSubject, pTrace)
			myWriter.WriteLine(vbTab + vbTab + pInfo, pTrace)
			myWriter.WriteLine("")
			myWriter.Close()
		End Sub
	End Class

End Namespace
