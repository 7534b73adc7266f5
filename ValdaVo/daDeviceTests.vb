' Collects time-stamped samples and notes for each device in memory. In online mode it also
' appends each one to hourly text files in a "ValdaVo\devices" desktop folder, and in offline mode
' ReadData reloads those files for a time window. AddData keeps a growable array and a separate
' count for each device, plus the overall first and last sample times and the minimum and maximum
' elapsed seconds. AddNote numbers notes in one table shared by all devices. ReadData passes the
' lines it parses through AddData and AddNote, so replayed data fills the same structures as live
' data. The constructor must run first because it creates the tables and the folder and sets the
' -1 markers that the minimum and maximum logic depends on.
Option Explicit On
Option Infer Off

Imports SharedFunctions

Public Class daDeviceTests
	''' <summary>
	''' Number of slots added each time a device's array fills up.
	''' </summary>
	Const CO_STEP = 1000
	Const CO_MAX_SEC = 60 * 60
	''' <summary>
	''' Maps device name to a TestData() array. The array is over-allocated, and only the first
	''' pr_devicesCount(device) entries are filled.
	''' </summary>
	Dim pr_devices As Hashtable
	Dim pr_devicesCount As Hashtable
	''' <summary>
	''' Notes from all devices, keyed by the note counter formatted as "000", so note 7 has the key
	''' "007".
	''' </summary>
	Dim pr_deviceNotes As Hashtable
	Dim pr_firstTime As Date
	Dim pr_lastTime As Date
	Dim pr_minElapsedTime As Integer
	Dim pr_maxElapsedTime As Integer
	Dim pr_graphicsPath As String
	Dim pr_noteCount As Integer
	Dim pr_online As Boolean

	''' <summary>
	''' Only the tables and the note counter are reset; first and last time and the minimum and
	''' maximum elapsed seconds keep their values.
	''' </summary>
	Public Sub Clear()
		pr_deviceNotes.Clear()
		pr_devicesCount.Clear()
		pr_devices.Clear()
		pr_noteCount = 0
	End Sub

	Public ReadOnly Property FirstTime() As Date
		Get
			Return pr_firstTime
		End Get
	End Property

	Public ReadOnly Property LastTime() As Date
		Get
			Return pr_lastTime
		End Get
	End Property

	Public ReadOnly Property MinElapsedTime() As Integer
		Get
			Return pr_minElapsedTime
		End Get
	End Property

	Public ReadOnly Property MaxElapsedTime() As Integer
		Get
			Return pr_maxElapsedTime
		End Get
	End Property

	Public ReadOnly Property DevicesCount() As Integer
		Get
			Return pr_devices.Count
		End Get
	End Property

	Public ReadOnly Property Devices() As Hashtable
		Get
			Return pr_devices
		End Get
	End Property

	''' <summary>
	''' The index follows Hashtable key order, which is not insertion order and can change as
	''' devices are added.
	''' </summary>
	Public Function DeviceName(ByVal pIndex As Integer) As String
		Dim vKeys As New ArrayList(pr_devices.Keys)
		Return CStr(vKeys(pIndex))
	End Function

	Public Function DeviceCount(ByVal pDevice As String) As Integer
		Return CInt(pr_devicesCount(pDevice))
	End Function

	''' <summary>
	''' The returned array is longer than DeviceCount, and the entries past that count are unset.
	''' </summary>
	Public Function DeviceDatas(ByVal pDevice As String) As TestData()
		Return CType(pr_devices(pDevice), TestData())
	End Function

	Public Function DeviceData(ByVal pDevice As String, ByVal pIndex As Integer) As TestData
		Return CType(pr_devices(pDevice)(pIndex), TestData)
	End Function

	Public Function NotesCount() As String
		Return CStr(pr_noteCount)
	End Function

	Public Function DeviceNote(ByVal pIndex As Integer) As TestNote
		Return CType(pr_deviceNotes(Format(pIndex, "000")), TestNote)
	End Function

	Public Function ExistDevice(ByVal pDevice As String) As Boolean
		Return pr_devices.ContainsKey(pDevice)
	End Function

	Public Overloads Function IsOnline() As Boolean
		Return pr_online
	End Function

	''' <summary>
	''' A device exists only after AddData has run for it, so notes for unknown devices are refused
	''' with -1. The counter advances even when pNoteIndex is given: a third note added with
	''' pNoteIndex 10 is stored under key "003" with NoteIndex 10.
	''' </summary>
	Public Overloads Function AddNote(ByVal pDevice As String, ByVal pNote As TestNote, Optional ByVal pNoteIndex As Short = -1) As Integer
		Dim vExist As Boolean = pr_devices.ContainsKey(pDevice)

		If vExist Then
			pr_noteCount += 1
			If pNoteIndex >= 0 Then
				pNote.NoteIndex = pNoteIndex
			Else
				pNote.NoteIndex = CShort(pr_noteCount)
			End If
			pr_deviceNotes.Add(Format(pr_noteCount, "000"), pNote)

			' Only online mode writes notes to disk, so notes replayed by ReadData are not written
			' again.
			If pr_online Then
				prs_writeNote(pDevice, pNote.NoteTime, pNote.Notes)
			End If
			Return pNote.NoteIndex
		Else
			Return -1
		End If
	End Function

	''' <summary>
	''' A pStatus of "TROVASTATO" marks that no status was passed, and DisplayStatus is then derived
	''' from the previous sample.
	''' </summary>
	Public Overloads Function AddData(ByVal pDevice As String, ByRef pData As TestData, Optional ByVal pStatus As String = "TROVASTATO") As TestData
		' An unset Date equals Date.MinValue, which no sample time is earlier than, so the "=
		' Nothing" test is what lets the first sample set pr_firstTime.
		If pr_firstTime > pData.SampleTime OrElse pr_firstTime = Nothing Then
			pr_firstTime = pData.SampleTime
		End If
		If pr_lastTime < pData.SampleTime OrElse pr_lastTime = Nothing Then
			pr_lastTime = pData.SampleTime
		End If
		' -1 means no value yet. Negative SampleSeconds never change the minimum or maximum.
		If pData.SampleSeconds >= 0 AndAlso (pData.SampleSeconds < pr_minElapsedTime OrElse pr_minElapsedTime < 0) Then
			pr_minElapsedTime = pData.SampleSeconds
		End If
		If pData.SampleSeconds >= 0 AndAlso (pData.SampleSeconds > pr_maxElapsedTime OrElse pr_maxElapsedTime < 0) Then
			pr_maxElapsedTime = pData.SampleSeconds
		End If

		Dim vDatas As TestData()
		Dim vCount As Integer
		If pr_devices.ContainsKey(pDevice) Then
			vDatas = CType(pr_devices(pDevice), TestData())
			vCount = CInt(pr_devicesCount(pDevice))
		Else
			' VB bounds are upper indexes, so this creates 1001 slots (0 to 1000).
			ReDim vDatas(CO_STEP)
			vCount = 0
			pr_devices.Add(pDevice, vDatas)
		End If
		' When count reaches the length, the array grows; for example length 1001 with count 1001
		' gives ReDim Preserve (2001), which is 2002 slots. ReDim Preserve produces a new array,
		' so the table entry is replaced to point at it.
		If vDatas.Length <= vCount Then
			Dim vNewSize As Integer = vDatas.Length + CO_STEP
			ReDim Preserve vDatas(vNewSize)
			pr_devices.Remove(pDevice)
			pr_devices.Add(pDevice, vDatas)
		End If
		Dim vStatus As String
		If pStatus <> "TROVASTATO" Then
			vStatus = pStatus
		Else
			' DisplayStatus is filled only when the status changes. Statuses A, A, B are shown as
			' "A", "", "B".
			If vCount = 0 OrElse vDatas(vCount - 1).Status <> pData.Status Then
				vStatus = pData.Status
			Else
				vStatus = ""
			End If
		End If
		' A fresh TestData is filled field by field, so the stored entry is separate from pData.
		vDatas(vCount) = New TestData
		vDatas(vCount).BathTemperature = pData.BathTemperature
		vDatas(vCount).SampleMeasure = pData.SampleMeasure
		vDatas(vCount).SampleTemperature = pData.SampleTemperature
		vDatas(vCount).SampleTime = pData.SampleTime
		vDatas(vCount).Status = pData.Status
		vDatas(vCount).DisplayStatus = vStatus
		vDatas(vCount).SampleSeconds = pData.SampleSeconds
		vCount += 1
		pr_devicesCount(pDevice) = vCount

		If pr_online Then
			prs_writePoint(pDevice, pData.SampleTime, pData.SampleTemperature, pData.BathTemperature, pData.SampleMeasure, pData.Status)
		End If

		' Returns the stored entry, which carries the computed DisplayStatus.
		Return vDatas(vCount - 1)
	End Function

	Public Sub New(ByVal pOnline As Boolean)
		MyBase.New()
		pr_devices = New Hashtable
		pr_devicesCount = New Hashtable
		pr_deviceNotes = New Hashtable
		pr_noteCount = 0
		pr_minElapsedTime = -1
		pr_maxElapsedTime = -1
		pr_firstTime = Nothing
		pr_lastTime = Nothing
		pr_online = pOnline

		pr_graphicsPath = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, "ValdaVo\devices")
		If Not IO.Directory.Exists(pr_graphicsPath) Then
			IO.Directory.CreateDirectory(pr_graphicsPath)
		End If
	End Sub

	''' <summary>
	''' Works only offline and returns False online without reading. pDevice names the files, and
	''' pKey is the name the data is stored under. Files are read one hour at a time, starting from
	''' the hour of pStartTime.
	''' </summary>
	Public Function ReadData(ByVal pKey As String, ByVal pDevice As String, ByVal pStartTime As Date, ByVal pEndTime As Date) As Boolean
		If pr_online Then Return False

		Dim vFirstDate As Date = pStartTime
		' Starting 10 seconds early makes the first sample pass the 10-second throttle below.
		Dim vLastStatusDate As Date = DateAdd(DateInterval.Second, -10, pStartTime)
		Dim vLastStatus As String = ""
		Do
			Dim vFileName As String = pr_graphicsPath & "\" & pDevice & " " & Format(vFirstDate, "yyyyMMdd.HH") & ".txt"
			If IO.File.Exists(vFileName) Then
				Dim vAllLines As String() = IO.File.ReadAllLines(vFileName)
				If Not vAllLines Is Nothing AndAlso vAllLines.Length > 0 Then
					Dim vIsNote As Boolean = False
					Dim vNote As String = ""
					Dim vNoteTime As Date
					For vI As Integer = 0 To vAllLines.Length - 1
						If vIsNote Then
							' A note block is a "<%NOTE time" line, then text lines joined with no
							' separator, then "%>". Notes outside the window are dropped.
							If vAllLines(vI) = "%>" Then
								vIsNote = False
								If vNoteTime >= pStartTime AndAlso vNoteTime <= pEndTime Then
									Dim vNoteData As New TestNote
									vNoteData.DeviceName = pKey
									vNoteData.NoteTime = vNoteTime
									vNoteData.NoteSeconds = CInt(DateDiff(DateInterval.Second, pStartTime, vNoteTime))
									vNoteData.Notes = vNote
									AddNote(pKey, vNoteData)
								End If
							Else
								vNote &= vAllLines(vI)
							End If
						Else
							If vAllLines(vI).StartsWith("<%NOTE ") Then
								vNote = ""
								' Substring(7) skips "<%NOTE " and leaves the timestamp that
								' prs_writeNote wrote.
								vNoteTime = CDate(vAllLines(vI).Substring(7))
								vIsNote = True
							Else
								If vAllLines(vI).StartsWith("<%DATA ") Then
									Dim vTestData As New TestData
									' Uses the fixed layout from prs_writePoint: characters 7 to
									' 25 hold the 19-character timestamp, and the values start at
									' 27. The values split on spaces into sample temperature, bath
									' temperature, measure, status and "%>", so at least four
									' tokens are needed.
									vTestData.SampleTime = CDate(vAllLines(vI).Substring(7, 19))
									If vTestData.SampleTime >= pStartTime AndAlso vTestData.SampleTime <= pEndTime Then
										vTestData.SampleSeconds = CInt(DateDiff(DateInterval.Second, pStartTime, vTestData.SampleTime))
										Dim vValues As String() = vAllLines(vI).Substring(27).Split(" "c)
										If vValues.Length >= 4 Then
											vTestData.SampleTemperature = CDec(vValues(0))
											vTestData.BathTemperature = CDec(vValues(1))
											vTestData.SampleMeasure = CDec(vValues(2))
											vTestData.Status = vValues(3)
											' A sample is kept only if its status changed or at
											' least 10 seconds have passed since the last kept
											' sample. With the same status at 0, 5 and 10 seconds,
											' the samples at 0 and 10 are kept.
											If vLastStatus <> vTestData.Status OrElse DateDiff(DateInterval.Second, vLastStatusDate, vTestData.SampleTime) >= 10 Then
												vLastStatus = vTestData.Status
												vLastStatusDate = vTestData.SampleTime
												AddData(pKey, vTestData)
											End If
										End If
									End If
								End If
							End If
						End If
					Next
				End If
			End If
			' The loop compares the hour, with its minutes forced to 00, against the end time to
			' the minute. Start 10:30 and end 12:00: the files for hours 10 and 11 are read, then
			' "1200" < "1200" is false, so the hour-12 file is not read. An end time of 12:15
			' would include it.
			vFirstDate = DateAdd(DateInterval.Hour, 1, vFirstDate)
		Loop While Format(vFirstDate, "yyyyMMddHH00") < Format(pEndTime, "yyyyMMddHHmm")

		Return True
	End Function

	''' <summary>
	''' One file per device per hour, and the note is written as a multi-line block that ReadData
	''' parses.
	''' </summary>
	Private Sub prs_writeNote(ByVal pDevice As String, ByVal pTime As Date, ByVal pNote As String)
		Dim vFileName As String = pr_graphicsPath & "\" & pDevice & " " & Format(pTime, "yyyyMMdd.HH") & ".txt"
		IO.File.AppendAllText(vFileName, "<%NOTE " & Format(pTime, "yyyy-MM-dd HH:mm:ss") & vbCrLf & pNote & vbCrLf & "%>" & vbCrLf)
	End Sub

	''' <summary>
	''' The timestamp has a fixed width so ReadData can cut it at fixed offsets. The numbers are
	''' zero-padded and separated by single spaces, with the closing "%&gt;" as the last token.
	''' </summary>
	Private Sub prs_writePoint(ByVal pDevice As String, ByVal pTime As Date, ByVal pSampleTemp As Decimal, ByVal pBathTemp As Decimal, ByVal pMeasure As Decimal, ByVal pStatus As String)
		Dim vFileName As String = pr_graphicsPath & "\" & pDevice & " " & Format(pTime, "yyyyMMdd.HH") & ".txt"
		IO.File.AppendAllText(vFileName, "<%DATA " & Format(pTime, "yyyy-MM-dd HH:mm:ss") & _
				" " & Format(pSampleTemp, "0000.00") & _
				" " & Format(pBathTemp, "0000.00") & _
				" " & Format(pMeasure, "000000.00") & _
				" " & pStatus & " %>" & vbCrLf)
	End Sub

End Class
