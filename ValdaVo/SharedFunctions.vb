' Finds, creates and records the Access database file the program works on, and exports one
' analysis from it to a semicolon-separated CSV file. GetDBPath and GetAlternativeDBPath read a
' one-line pointer file, dbpath.txt, kept either in the parent of the common application-data
' folder or in a fixed folder on drive C. They move a newer drive-C copy of that pointer into the
' common location and fall back to a stored DBPath setting. SetDBInfoPath writes or deletes the
' pointer, and SetDBPath wraps it with database checks and user messages. IsPathWritable is the
' probe behind these location choices, and it creates missing folders as it tests them. CSVExport
' opens the database at the path GetDBPath returns, and once the database is open it always closes
' it again.
Imports System.IO
Public Class SharedFunctions

  ''' <summary>
  ''' Writes analysis pAnaId to pFolderPath\pFileName and returns that full path. It returns "" when
  ''' no database could be opened or no analysis row matched. An empty pAnaName or pFileName is
  ''' filled from the row. pHeaders adds a caption line before each enabled block. pResults writes
  ''' one summary line and pValues writes one line per stored sample, all into the same file in that
  ''' order. Exceptions raised after the database opens are not caught here: the Finally blocks only
  ''' close the writer and the database before the exception reaches the caller.
  ''' </summary>
  Public Shared Function CSVExport(ByRef pDBFunc As TeltaVan.Devices.Data.daDAQDBSFunctions, ByVal pFolderPath As String, ByVal pFileName As String, ByVal pAnaId As Integer, ByVal pAnaName As String, ByVal pHeaders As Boolean, ByVal pResults As Boolean, ByVal pValues As Boolean, ByVal pAppend As Boolean) As String
    Dim lRetPath As String = ""
    Dim lDt As DataTable
    Dim lAccessOpened As Boolean = False
    Dim lHDrCsv As String
    Dim lDPath As String = GetDBPath()
    Dim lRCsv, lVCsv As String
    Dim lSampleTime As Integer
    Dim lReadingType As String
    Dim lCsvWriter As StreamWriter
    Dim lIpt, lIptSaturation, lSaturationTemperature As Decimal
    Dim lSeq As Integer
    ' The path from GetDBPath is tried first; it may be "" and the call may already have shown
    ' dialogs. The hardcoded path on drive E is tried only when that first open fails.
    If pDBFunc.OpenDB(lDPath, "", "", "", "") Then
      lAccessOpened = True
    Else
      If pDBFunc.OpenDB("E:\DA\ValdaVo\daq.mdb", "", "", "", "") Then
        lAccessOpened = True
      End If
    End If

    If lAccessOpened Then
      Try
      'apertura file per export
      lDt = pDBFunc.GetAnalysisDT("analisi.ana_id = " & pAnaId, "")
      If lDt IsNot Nothing AndAlso lDt.Rows.Count > 0 Then
        If pAnaName = "" Then pAnaName = lDt.Rows(0)("Description")
        If pFileName = "" Then
          ' Backslashes and slashes in the name become underscores, so the name cannot add folder
          ' levels, and the id is padded to five digits. Example: name "Run 1/2" with id 42 gives
          ' "Run 1_2_00042_", then today's date as yyyy-MM-dd, then ".csv".
          pFileName = Replace(Replace(pAnaName, "\", "_"), "/", "_") & "_" & Format(pAnaId, "00000") & "_" & Format(Now, "yyyy-MM-dd") & ".csv"
        End If
        lRetPath = pFolderPath & "\" & pFileName

        'dichiarazione CSV file
        If Not Directory.Exists(pFolderPath) Then Directory.CreateDirectory(pFolderPath)
        ' The method appends only when the file already exists and pAppend is set. Otherwise
        ' CreateText starts a new file and overwrites any existing one, so pAppend alone never
        ' creates headers twice.
        If File.Exists(lRetPath) AndAlso pAppend Then
          lCsvWriter = File.AppendText(lRetPath)
        Else
          lCsvWriter = File.CreateText(lRetPath)
        End If
        Try

        ' The reading type selects the column layout in every block below. A null Type becomes ""
        ' and so takes the Case Else layouts.
        If Not lDt.Rows(0).IsNull("Type") Then
          lReadingType = lDt.Rows(0)("Type")
        Else
          lReadingType = ""
        End If

        ' This integer is the divisor for the SEQUENCE column of the sample lines, so a null, zero
        ' or negative value becomes 1 to avoid dividing by zero. It must be read now, because lDt
        ' is later replaced by the sample table.
        If lDt.Rows(0).IsNull("SampleTime") OrElse lDt.Rows(0)("SampleTime") < 1 Then
          lSampleTime = 1
        Else
          lSampleTime = lDt.Rows(0)("SampleTime")
        End If

        ' Every layout appends exactly nine semicolons after the six common fields, so headers and
        ' summary lines all have sixteen fields. Column 7 is SAT TEMPERATURE, then IPT, IPT SAT,
        ' STABILITY, CHECK ISS and PRECIPITATION in column 12; columns 13 to 16 hold the timed
        ' precipitations. Only the SAT layout names columns 7 to 11, and only the MCL layout names
        ' columns 13 to 16.
        If pHeaders AndAlso pResults Then
          lHDrCsv = """ID"";" & """DESCRIPTION"";" & """TYPE"";" & """DATE"";" & """START MEASURE"";" & """END MEASURE"";"
          Select Case lReadingType
            Case "SAT"
              lHDrCsv += """SAT TEMPERATURE"";" & """IPT"";" & """IPT SAT"";" & """STABILITY"";" & """CHECK ISS"";" & """PRECIPITATION"";"
              lHDrCsv += ";"
              lHDrCsv += ";"
              lHDrCsv += ";"

            Case "MCL"
              lHDrCsv += """"";" & """"";" & """"";" & """"";" & """"";" & """PRECIPITATION"";"
              lHDrCsv += """PRECIPITATION AT 4H"";"
              lHDrCsv += """PRECIPITATION AT 12H"";"
              lHDrCsv += """PRECIPITATION AT 24H"";"
              lHDrCsv += """PRECIPITATION AT INF"""
            Case Else
              lHDrCsv += """"";" & """"";" & """"";" & """"";" & """"";" & """PRECIPITATION"";"
              lHDrCsv += ";"
              lHDrCsv += ";"
              lHDrCsv += ";"
          End Select
          lCsvWriter.WriteLine(lHDrCsv)
        End If

        If pResults Then
          ' These placeholders are overwritten when the row holds the values. The stability call
          ' below runs only after both values have been read from non-null fields, so the
          ' placeholders never reach it.
          lSaturationTemperature = -100
          lIpt = 0
          ' The name is quoted with inner quotes doubled, following CSV rules. Example: Tank "A"
          ' is written as "Tank ""A""". The type is quoted without escaping.
          lRCsv = pAnaId & ";" & """" & Replace(pAnaName, """", """""") & """;"
          lRCsv += """" & lReadingType & """;"
          lRCsv += Format(lDt.Rows(0)("SaveTime"), "yyyy-MM-dd HH:mm:ss") & ";"
          ' Numbers are formatted with a fixed pattern, and any comma is then turned into a dot,
          ' so the decimal separator does not depend on the Windows locale. Example: 12.345 under
          ' a comma locale formats as "12,3" and is written as 12.3.
          lRCsv += Trim(Replace(Format(lDt.Rows(0)("StartMeasure"), "####0.0"), ",", ".")) & ";"
          lRCsv += Trim(Replace(Format(lDt.Rows(0)("EndMeasure"), "####0.0"), ",", ".")) & ";"

          Select Case lReadingType
            Case "SAT"
              If lDt.Rows(0).IsNull("SaturationTemperature") Then
                lRCsv += ";"
              Else
                lSaturationTemperature = lDt.Rows(0)("SaturationTemperature")
                lRCsv += Trim(Replace(Format(lSaturationTemperature, "####0.0"), ",", ".")) & ";"
              End If

              ' A null Ipt writes three empty fields, for IPT, IPT SAT and STABILITY, which keeps
              ' the column count at nine.
              If lDt.Rows(0).IsNull("Ipt") Then
                lRCsv += ";"
                lRCsv += ";"
                lRCsv += ";"
              Else
                lIpt = lDt.Rows(0)("Ipt")
                lRCsv += Trim(Replace(Format(lIpt, "####0.00"), ",", ".")) & ";"
                Dim lStab As String = ""
                ' IPT SAT and STABILITY are filled only when a saturation temperature was read and
                ' Ipt is positive; otherwise both fields stay empty. GetSaturationStability
                ' receives the temperature, the IPT and lStab, and its returned value is written
                ' quoted.
                If lDt.Rows(0).IsNull("Ipt") = False AndAlso lDt.Rows(0).IsNull("SaturationTemperature") = False AndAlso lIpt > 0 Then
                  lIptSaturation = pDBFunc.GetIPTSaturation(lIpt)
                  lRCsv += Trim(Replace(Format(lIptSaturation, "####0.00"), ",", ".")) & ";""" & pDBFunc.GetSaturationStability(lSaturationTemperature, lIpt, lStab) & """;"
                Else
                  lRCsv += ";"
                  lRCsv += ";"
                End If
              End If

              ' The CHECK ISS column gets the area difference only when the row has one and
              ' IsModuleEnabled("iss") returns True; otherwise the field is left empty.
              If lDt.Rows(0).IsNull("areadif") = False AndAlso RabInfo.IsModuleEnabled("iss") Then
                lRCsv += Trim(Replace(Format(lDt.Rows(0)("areadif"), "####0.0"), ",", ".")) & ";"
              Else
                lRCsv += ";"
              End If
              If lDt.Rows(0).IsNull("Precipitation") Then
                lRCsv += ";"
              Else
                lRCsv += Trim(Replace(Format(lDt.Rows(0)("Precipitation"), "####0.0"), ",", ".")) & ";"
              End If
              ' These three separators close the 4H, 12H and 24H columns. The INF column stays as
              ' the empty last field.
              lRCsv += ";"
              lRCsv += ";"
              lRCsv += ";"

            Case "MCL"
              ' Five empty fields skip the SAT-only columns 7 to 11, so precipitation lands in
              ' column 12 under its header.
              lRCsv += ";;;;;"
              If lDt.Rows(0).IsNull("Precipitation") Then
                lRCsv += ";"
              Else
                lRCsv += Trim(Replace(Format(lDt.Rows(0)("Precipitation"), "####0.0"), ",", ".")) & ";"
              End If
              If lDt.Rows(0).IsNull("Precipitation4") Then
                lRCsv += ";"
              Else
                lRCsv += Trim(Replace(Format(lDt.Rows(0)("Precipitation4"), "####0.0"), ",", ".")) & ";"
              End If
              If lDt.Rows(0).IsNull("Precipitation12") Then
                lRCsv += ";"
              Else
                lRCsv += Trim(Replace(Format(lDt.Rows(0)("Precipitation12"), "####0.0"), ",", ".")) & ";"
              End If
              If lDt.Rows(0).IsNull("Precipitation24") Then
                lRCsv += ";"
              Else
                lRCsv += Trim(Replace(Format(lDt.Rows(0)("Precipitation24"), "####0.0"), ",", ".")) & ";"
              End If
              ' INF is written without a trailing separator, which matches the header's last
              ' field. When INF is null the line simply ends after the 24H separator and still has
              ' sixteen fields.
              If lDt.Rows(0).IsNull("PrecipitationINF") = False Then
                lRCsv += Trim(Replace(Format(lDt.Rows(0)("PrecipitationINF"), "####0.0"), ",", "."))
              End If

            ' MCC and FST write SaturationTemperature with two decimals in column 7, then four
            ' empty fields before precipitation.
            Case "MCC"
              If lDt.Rows(0).IsNull("SaturationTemperature") Then
                lRCsv += ";"
              Else
                lRCsv += Trim(Replace(Format(lDt.Rows(0)("SaturationTemperature"), "####0.00"), ",", ".")) & ";"
              End If
              lRCsv += ";;;;"
              If lDt.Rows(0).IsNull("Precipitation") Then
                lRCsv += ";"
              Else
                lRCsv += Trim(Replace(Format(lDt.Rows(0)("Precipitation"), "####0.0"), ",", ".")) & ";"
              End If
              lRCsv += ";"
              lRCsv += ";"
              lRCsv += ";"

            Case "FST"
              If lDt.Rows(0).IsNull("SaturationTemperature") Then
                lRCsv += ";"
              Else
                lRCsv += Trim(Replace(Format(lDt.Rows(0)("SaturationTemperature"), "####0.00"), ",", ".")) & ";"
              End If
              lRCsv += ";;;;"
              If lDt.Rows(0).IsNull("Precipitation") Then
                lRCsv += ";"
              Else
                lRCsv += Trim(Replace(Format(lDt.Rows(0)("Precipitation"), "####0.0"), ",", ".")) & ";"
              End If
              lRCsv += ";"
              lRCsv += ";"
              lRCsv += ";"

            ' Unknown or empty types fill only the precipitation column.
            Case Else
              lRCsv += ";;;;;"
              If lDt.Rows(0).IsNull("Precipitation") Then
                lRCsv += ";"
              Else
                lRCsv += Trim(Replace(Format(lDt.Rows(0)("Precipitation"), "####0.0"), ",", ".")) & ";"
              End If
              lRCsv += ";"
              lRCsv += ";"
              lRCsv += ";"
          End Select
          lCsvWriter.WriteLine(lRCsv)
        End If

        ' Sample lines have eight fields: ID, SEQUENCE, TIME, MC TEMPERATURE and MC MEASURE, then
        ' three columns that are titled only for SAT and are empty-quoted for other types.
        If pHeaders AndAlso pValues Then
          lVCsv = """ID"";" & """SEQUENCE"";" & """TIME"";" & """MC TEMPERATURE"";" & """MC MEASURE"""
          Select Case lReadingType
            Case "SAT"
              lVCsv += ";""TEMPERATURE"";" & """MEASURE WITH KHT"";" & """MEASURE WITHOUT KHT"""

            Case Else
              lVCsv += ";""""" & ";" & """""" & ";" & """"""
          End Select
          lCsvWriter.WriteLine(lVCsv)
        End If

        If pValues Then
          ' lDt is cleared first, so the check below sees Nothing unless GetAnalysisSamples
          ' supplies a table. The analysis row is no longer needed, because the type and sample
          ' time were read earlier.
          lDt = Nothing
          pDBFunc.GetAnalysisSamples(pAnaId, lDt)

          If lDt IsNot Nothing AndAlso lDt.Rows.Count > 0 Then
            For lSeq = 0 To lDt.Rows.Count - 1
              ' Str puts a leading space before non-negative numbers, and Trim removes it.
              lRCsv = Trim(Str(pAnaId)) & ";"
              ' The backslash is integer division. Example: Sequence 25 with an analysis
              ' SampleTime of 10 gives 2.
              lRCsv += Trim(Str(lDt.Rows(lSeq)("Sequence") \ lSampleTime)) & ";"
              ' Here SampleTime is the sample's own timestamp. A missing timestamp, or one earlier
              ' than the cutoff literal, writes the raw Sequence instead. Otherwise the field
              ' holds the seconds since the first sample's timestamp: from 14:00:00 to 14:02:30
              ' gives 150.
              If lDt.Rows(lSeq).IsNull("SampleTime") OrElse lDt.Rows(lSeq)("SampleTime") < #1/1/2008# Then
                lRCsv += Trim(Str(lDt.Rows(lSeq)("Sequence"))) & ";"
              Else
                lRCsv += Trim(Str(DateDiff(DateInterval.Second, lDt.Rows(0)("SampleTime"), lDt.Rows(lSeq)("SampleTime")))) & ";"
              End If
              If lDt.Rows(lSeq).IsNull("MCTemperature") Then
                lRCsv += ";"
              Else
                lRCsv += Trim(Replace(Format(lDt.Rows(lSeq)("MCTemperature"), "####0.00"), ",", ".")) & ";"
              End If
              If lDt.Rows(lSeq).IsNull("MCMeasure") Then
                lRCsv += ";"
              Else
                lRCsv += Trim(Replace(Format(lDt.Rows(lSeq)("MCMeasure"), "####0.0"), ",", ".")) & ";"
              End If

              Select Case lReadingType
                Case "SAT"
                  If lDt.Rows(lSeq).IsNull("Temperature") Then
                    lRCsv += ";"
                  Else
                    lRCsv += Trim(Replace(Format(lDt.Rows(lSeq)("Temperature"), "####0.00"), ",", ".")) & ";"
                  End If
                  If lDt.Rows(lSeq).IsNull("InKHTMeasure") Then
                    lRCsv += ";"
                  Else
                    lRCsv += Trim(Replace(Format(lDt.Rows(lSeq)("InKHTMeasure"), "####0.0"), ",", ".")) & ";"
                  End If
                  ' The last SAT field has no trailing separator, so a null OutKHTMeasure still
                  ' leaves eight fields.
                  If lDt.Rows(lSeq).IsNull("OutKHTMeasure") = False Then
                    lRCsv += Trim(Replace(Format(lDt.Rows(lSeq)("OutKHTMeasure"), "####0.0"), ",", "."))
                  End If

                Case Else
                  ' Two separators plus the line's final empty field fill the three SAT-only
                  ' columns.
                  lRCsv += ";;"
              End Select
              lCsvWriter.WriteLine(lRCsv)
            Next
          End If
        End If
        lCsvWriter.Flush()
        Finally
        ' Close runs even when building a line throws, so the file is released. The exception then
        ' continues to the outer Finally and on to the caller.
        lCsvWriter.Close()
        End Try

      End If

      Finally
      ' This Finally is reached only after OpenDB succeeded, so CloseDB always pairs with a
      ' successful open.
      pDBFunc.CloseDB()
      End Try
    End If
    Return lRetPath
  End Function

  ''' <summary>
  ''' Returns the database file to open, or "" after showing an error box. The order is: the first
  ''' line of the pointer file, then the stored DBPath setting, then daq.mdb in the pointer folder.
  ''' If the chosen file is missing, it is created by copying a daq.mdb found elsewhere or one the
  ''' user picks. Failures are appended as "ERRn" lines to errorlog.txt in the pointer folder, and
  ''' every log write ignores its own errors. Calling this method can move pointer files, create
  ''' folders and clear the setting.
  ''' </summary>
  Public Shared Function GetDBPath() As String
    Dim lFileName As String = ""
    Dim lFileName2 As String = ""
    Dim lDbInfoPath As String = ""
    Dim lDbInfoPathOverride As String = ""
    Dim lAryDbInfo() As String = Nothing
    Dim lLastModifFile1 As String
    Dim lErrCode As Int16 = 0
    Dim lErrDesc As String = ""
    Dim lPath As String = ""
    Dim lSettingPath As String
    ' The pointer folder is the parent of CommonAppDataPath, one level above its version segment,
    ' so the same pointer is found whatever the version part is.
    If IsPathWritable(Path.GetDirectoryName(Application.CommonAppDataPath)) Then
      lDbInfoPathOverride = Path.GetDirectoryName(Application.CommonAppDataPath)
      lDbInfoPath = Path.Combine(lDbInfoPathOverride, "dbpath.txt")
      If File.Exists(lDbInfoPath) Then
        ' When pointer files exist in both places, the drive-C one wins only if it was written
        ' later. It is then moved into the common folder; an older drive-C copy is simply deleted.
        If File.Exists("c:\checkstab\dbpath.txt") Then
          lLastModifFile1 = File.GetLastWriteTime(lDbInfoPath)
          If lLastModifFile1 < File.GetLastWriteTime("c:\checkstab\dbpath.txt") Then

            Try
              ' An overwriting copy is tried first. If it fails, the lines are read, the target is
              ' deleted and the lines are rewritten. Code 1 means the read failed, code 2 means
              ' the delete failed (the rewrite is still tried) and code 3 means the rewrite
              ' failed.
              File.Copy("c:\checkstab\dbpath.txt", lDbInfoPath, True)
            Catch ex As Exception
              Try
                lAryDbInfo = File.ReadAllLines("c:\checkstab\dbpath.txt")
              Catch ex2 As Exception
                lErrCode = 1
                lErrDesc = ex2.Message
              End Try
              If lErrCode = 0 Then
                Try
                  Kill(lDbInfoPath)
                Catch ex2 As Exception
                  lErrCode = 2
                  lErrDesc = ex2.Message
                End Try
              End If
              If lErrCode = 0 OrElse lErrCode = 2 Then
                Try
                  File.WriteAllLines(lDbInfoPath, lAryDbInfo)
                Catch ex2 As Exception
                  lErrCode = 3
                  lErrDesc = ex2.Message
                End Try
              End If
              ' A failed rewrite moves the pointer location to the drive-C folder if that folder
              ' is writable. Otherwise lDbInfoPathOverride becomes "", and the later steps then
              ' write no pointer.
              If lErrCode > 2 Then
                If IsPathWritable("c:\checkstab") Then
                  lDbInfoPathOverride = "c:\checkstab"
                  lDbInfoPath = Path.Combine(lDbInfoPathOverride, "dbpath.txt")
                  Try
                    File.AppendAllText(lDbInfoPathOverride & "\errorlog.txt", Now & " ERR" & lErrCode & " " & lErrDesc)
                  Catch ex2 As Exception
                  End Try
                Else
                  lDbInfoPathOverride = ""
                End If
              ElseIf lErrCode > 0 Then
                Try
                  File.AppendAllText(lDbInfoPathOverride & "\errorlog.txt", Now & " ERR" & lErrCode & " " & lErrDesc)
                Catch ex2 As Exception
                End Try
              End If
            End Try
            ' The drive-C copy is deleted only once its content reached the common file, which is
            ' codes 0 and 2. After code 1 or 3 it is kept.
            If lErrCode = 0 OrElse lErrCode = 2 Then
              Try
                Kill("c:\checkstab\dbpath.txt")
              Catch ex As Exception
              End Try
            End If
          Else
            Try
              Kill("c:\checkstab\dbpath.txt")
            Catch ex As Exception
            End Try
          End If

        End If
        Try
          ' Only the first line is taken as the database path, and later lines are ignored. A
          ' failed read logs code 4 and leaves lFileName2 at "".
          lAryDbInfo = File.ReadAllLines(lDbInfoPath)
        Catch ex As Exception
          lErrCode = 4
          lErrDesc = ex.Message
          Try
            File.AppendAllText(lDbInfoPathOverride & "\errorlog.txt", Now & " ERR" & lErrCode & " " & lErrDesc)
          Catch ex2 As Exception
          End Try
        End Try
        If lAryDbInfo IsNot Nothing AndAlso lAryDbInfo.Length > 0 Then
          lFileName2 = lAryDbInfo(0)
        End If
      ElseIf File.Exists("c:\checkstab\dbpath.txt") Then
        Try
          File.Copy("c:\checkstab\dbpath.txt", lDbInfoPath, True)
        Catch ex As Exception
          Try
            lAryDbInfo = File.ReadAllLines("c:\checkstab\dbpath.txt")
          Catch ex2 As Exception
            lErrCode = 5
            lErrDesc = ex2.Message
          End Try
          If lErrCode = 0 Then
            Try
              File.WriteAllLines(lDbInfoPath, lAryDbInfo)
            Catch ex2 As Exception
              lErrCode = 6
              lErrDesc = ex2.Message
            End Try
          End If
          If lErrCode = 6 Then
            If IsPathWritable("c:\checkstab") Then
              lDbInfoPathOverride = "c:\checkstab"
              lDbInfoPath = Path.Combine(lDbInfoPathOverride, "dbpath.txt")
              Try
                File.AppendAllText(lDbInfoPathOverride & "\errorlog.txt", Now & " ERR" & lErrCode & " " & lErrDesc)
              Catch ex2 As Exception
              End Try
            Else
              lDbInfoPathOverride = ""
            End If
          ElseIf lErrCode > 0 Then
            Try
              File.AppendAllText(lDbInfoPathOverride & "\errorlog.txt", Now & " ERR" & lErrCode & " " & lErrDesc)
            Catch ex2 As Exception
            End Try
          End If

        End Try
        ' lErrCode is still 0 here only if the copy or its fallback succeeded, so the drive-C
        ' pointer is never deleted before its content was kept.
        If lErrCode = 0 Then
          Try
            Kill("c:\checkstab\dbpath.txt")
          Catch ex As Exception
          End Try
        End If
        ' After a successful copy the lines have not been read yet, so they are read from
        ' lDbInfoPath. Code 6 may have pointed that variable at the drive-C file.
        If lAryDbInfo Is Nothing Then
          Try
            lAryDbInfo = File.ReadAllLines(lDbInfoPath)
          Catch ex As Exception
            lErrCode = 7
            lErrDesc = ex.Message
            Try
              File.AppendAllText(lDbInfoPathOverride & "\errorlog.txt", Now & " ERR" & lErrCode & " " & lErrDesc)
            Catch ex2 As Exception
            End Try
          End Try
        End If
        If lAryDbInfo IsNot Nothing AndAlso lAryDbInfo.Length > 0 Then
          lFileName2 = lAryDbInfo(0)
        End If
      End If

    ElseIf IsPathWritable("c:\checkstab") Then
      lDbInfoPathOverride = "c:\checkstab"
      lDbInfoPath = Path.Combine(lDbInfoPathOverride, "dbpath.txt")
      If File.Exists(lDbInfoPath) Then
        Try
          lAryDbInfo = File.ReadAllLines(lDbInfoPath)
        Catch ex As Exception
          lErrCode = 8
          lErrDesc = ex.Message
          Try
            File.AppendAllText(lDbInfoPathOverride & "\errorlog.txt", Now & " ERR" & lErrCode & " " & lErrDesc)
          Catch ex2 As Exception
          End Try
        End Try
        If lAryDbInfo IsNot Nothing AndAlso lAryDbInfo.Length > 0 Then
          lFileName2 = lAryDbInfo(0)
        End If
      End If
    End If
    Dim lErr As Boolean = False
    ' When lErr comes back False, My.Settings.DBPath is used instead, or "" if reading it throws,
    ' and that value is saved through RabInfo.SaveSetting.
    lSettingPath = RabInfo.GetSetting("DBPath", lErr)
    If lErr = False Then
      Try
        lSettingPath = My.Settings.DBPath
      Catch ex As Exception
        lSettingPath = ""
      End Try
      RabInfo.SaveSetting("DBPath", lSettingPath)
    End If
    ' The comparison with "" is true for any non-empty string. The setting is used only when no
    ' pointer path was found and the file exists. It is then written into the pointer file and,
    ' unless that write failed with code 9, the setting is cleared so the pointer becomes the
    ' single record.
    If lFileName2 = "" AndAlso lSettingPath > "" AndAlso File.Exists(lSettingPath) Then
      lFileName2 = lSettingPath
      If lDbInfoPathOverride > "" Then
        Try
          File.WriteAllText(lDbInfoPath, lFileName2)
        Catch ex As Exception
          lErrCode = 9
          lErrDesc = ex.Message
          Try
            File.AppendAllText(lDbInfoPathOverride & "\errorlog.txt", Now & " ERR" & lErrCode & " " & lErrDesc)
          Catch ex2 As Exception
          End Try
        End Try
        If lErrCode <> 9 Then
          RabInfo.SaveSetting("DBPath", "")
        End If
      End If
    End If
    ' The pointer path is taken only if the file exists and its folder passes IsPathWritable,
    ' which writes and deletes a test file in that folder.
    If lFileName2 > "" AndAlso File.Exists(lFileName2) Then
      If IsPathWritable(Path.GetDirectoryName(lFileName2)) Then
        lFileName = lFileName2
      End If
    End If
    ' Otherwise daq.mdb in the pointer folder is the default. With no pointer folder, lFileName
    ' stays "" and the final Else reports the error.
    If lFileName = "" AndAlso lDbInfoPathOverride > "" Then
      lFileName = Path.Combine(lDbInfoPathOverride, "daq.mdb")
    End If
    If lFileName > "" Then
      If File.Exists(lFileName) Then
        ' A database inside the common folder is replaced by the drive-C daq.mdb when that file
        ' was written later. The drive-C path is then returned as it is, without copying.
        If lFileName.StartsWith(Path.GetDirectoryName(Application.CommonAppDataPath)) Then
          If File.Exists("c:\checkstab\daq.mdb") Then
            lLastModifFile1 = File.GetLastWriteTime(lFileName)
            If lLastModifFile1 < File.GetLastWriteTime("c:\checkstab\daq.mdb") Then
              lFileName = "c:\checkstab\daq.mdb"
            End If
          End If
        End If
      Else
        ' For a missing database, a daq.mdb to copy is searched for in this order: the common
        ' folder, the local app-data parent, its VirtualStore form, the roaming app-data parent,
        ' its VirtualStore form, and finally the executable folder. The first match wins.
        lPath = Path.GetDirectoryName(Application.CommonAppDataPath)
        If Not File.Exists(Path.Combine(lPath, "daq.mdb")) Then
          lPath = Path.GetDirectoryName(Application.LocalUserAppDataPath)
          If Not File.Exists(Path.Combine(lPath, "daq.mdb")) Then
            lPath = lPath.ToLower.Replace("\local\", "\local\virtualstore\program files (x86)\")
            If Not File.Exists(Path.Combine(lPath, "daq.mdb")) Then
              lPath = Path.GetDirectoryName(Application.UserAppDataPath)
              If Not File.Exists(Path.Combine(lPath, "daq.mdb")) Then
                lPath = lPath.ToLower.Replace("\roaming\", "\roaming\virtualstore\program files (x86)\")
                If Not File.Exists(Path.Combine(lPath, "daq.mdb")) Then
                  lPath = Path.GetDirectoryName(Application.ExecutablePath)
                  If Not File.Exists(Path.Combine(lPath, "daq.mdb")) Then
                    lPath = ""
                  End If
                End If
              End If
            End If
          End If
        End If
        If lPath > "" Then
          Try
            FileCopy(Path.Combine(lPath, "daq.mdb"), lFileName)
          Catch ex As Exception
            lErrCode = 11
            lErrDesc = ex.Message
            Try
              File.AppendAllText(lDbInfoPathOverride & "\errorlog.txt", Now & " ERR" & lErrCode & " " & lErrDesc)
            Catch ex2 As Exception
            End Try
          End Try
        Else
          ' With no template found, the user picks an .mdb file, which is copied to lFileName.
          ' Cancelling the dialog leaves the file missing, and the check below then reports it.
          Dim ofd As New OpenFileDialog
          ofd.Title = "CheckStab DB not found. Select the file daq.mdb to use, please."
          ofd.InitialDirectory = Path.GetDirectoryName(Application.ExecutablePath)
          ofd.Filter = "CheckStab Access MDB|*.mdb"
          ofd.FilterIndex = 2
          ofd.RestoreDirectory = True

          If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
              FileCopy(ofd.FileName, lFileName)
            Catch ex As Exception
              lErrCode = 12
              lErrDesc = ex.Message
              Try
                File.AppendAllText(lDbInfoPathOverride & "\errorlog.txt", Now & " ERR" & lErrCode & " " & lErrDesc)
              Catch ex2 As Exception
              End Try
            End Try
          End If
        End If
      End If
      ' Any route that still leaves no file shows the resource message with $path$ replaced and
      ' returns "", which CSVExport then passes to OpenDB.
      If Not File.Exists(lFileName) Then
        MsgBox(Replace(My.Resources.MB_DBPathError, "$path$", lFileName), MsgBoxStyle.Critical, "ValdaVo")
        lFileName = ""
      End If
    Else
      MsgBox(Replace(My.Resources.MB_DBPathError, "$path$", Path.GetDirectoryName(Application.CommonAppDataPath)), MsgBoxStyle.Critical, "ValdaVo")
    End If

    Return lFileName
  End Function
  ''' <summary>
  ''' Returns True only if the folder exists or can be created and a file testpath.dat can be
  ''' created, written, closed and deleted there. Every failure returns False rather than throwing.
  ''' A missing folder stays created even when a later step fails, and an existing testpath.dat is
  ''' overwritten.
  ''' </summary>
  Public Shared Function IsPathWritable(ByVal pPath As String) As Boolean
    If Not Directory.Exists(pPath) Then
      Try
        Directory.CreateDirectory(pPath)
      Catch ex As Exception
        Return False
      End Try
    End If
    Dim sw As StreamWriter
    Try
      sw = File.CreateText(Path.Combine(pPath, "testpath.dat"))
    Catch ex As Exception
      Return False
    End Try
    Try
      sw.Write("writing test")
    Catch ex As Exception
      ' Closing is attempted here so the handle is released even though the write failed.
      Try
        sw.Close()
      Catch ex2 As Exception
      End Try
      Return False
    End Try
    Try
      sw.Close()
    Catch ex As Exception
      Return False
    End Try
    Try
      Kill(Path.Combine(pPath, "testpath.dat"))
    Catch ex As Exception
      Return False
    End Try
    Return True
  End Function

  ''' <summary>
  ''' Chooses where newdaq.mdb goes: the common-folder parent, then the drive-C folder, then the
  ''' Desktop. The Desktop is not probed, and both probes may create the folders they test.
  ''' </summary>
  Public Shared Function GetCompactDBPath() As String
    Dim lPath As String
    If IsPathWritable(Path.GetDirectoryName(Application.CommonAppDataPath)) Then
      lPath = Path.Combine(Path.GetDirectoryName(Application.CommonAppDataPath), "newdaq.mdb")
    ElseIf IsPathWritable("c:\checkstab") Then
      lPath = "c:\checkstab\newdaq.mdb"
    Else
      lPath = Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, "newdaq.mdb")
    End If
    Return lPath
  End Function

  ''' <summary>
  ''' Runs the same pointer-file and setting steps as GetDBPath, with the same error codes and side
  ''' effects. It returns the pointer path only when the file exists and its folder is writable, and
  ''' the literal "Default" otherwise. It never copies a database and shows no dialog or message.
  ''' </summary>
  Public Shared Function GetAlternativeDBPath() As String
    Dim lFileName As String = ""
    Dim lFileName2 As String = ""
    Dim lDbInfoPath As String = ""
    Dim lDbInfoPathOverride As String = ""
    Dim lAryDbInfo() As String = Nothing
    Dim lLastModifFile1 As String
    Dim lErrCode As Int16 = 0
    Dim lErrDesc As String = ""
    If IsPathWritable(Path.GetDirectoryName(Application.CommonAppDataPath)) Then
      lDbInfoPathOverride = Path.GetDirectoryName(Application.CommonAppDataPath)
      lDbInfoPath = Path.Combine(lDbInfoPathOverride, "dbpath.txt")
      If File.Exists(lDbInfoPath) Then
        If File.Exists("c:\checkstab\dbpath.txt") Then
          lLastModifFile1 = File.GetLastWriteTime(lDbInfoPath)
          If lLastModifFile1 < File.GetLastWriteTime("c:\checkstab\dbpath.txt") Then

            Try
              File.Copy("c:\checkstab\dbpath.txt", lDbInfoPath, True)
            Catch ex As Exception
              Try
                lAryDbInfo = File.ReadAllLines("c:\checkstab\dbpath.txt")
              Catch ex2 As Exception
                lErrCode = 1
                lErrDesc = ex2.Message
              End Try
              If lErrCode = 0 Then
                Try
                  Kill(lDbInfoPath)
                Catch ex2 As Exception
                  lErrCode = 2
                  lErrDesc = ex2.Message
                End Try
              End If
              If lErrCode = 0 OrElse lErrCode = 2 Then
                Try
                  File.WriteAllLines(lDbInfoPath, lAryDbInfo)
                Catch ex2 As Exception
                  lErrCode = 3
                  lErrDesc = ex2.Message
                End Try
              End If
              If lErrCode > 2 Then
                If IsPathWritable("c:\checkstab") Then
                  lDbInfoPathOverride = "c:\checkstab"
                  lDbInfoPath = Path.Combine(lDbInfoPathOverride, "dbpath.txt")
                  Try
                    File.AppendAllText(lDbInfoPathOverride & "\errorlog.txt", Now & " ERR" & lErrCode & " " & lErrDesc)
                  Catch ex2 As Exception
                  End Try
                Else
                  lDbInfoPathOverride = ""
                End If
              ElseIf lErrCode > 0 Then
                Try
                  File.AppendAllText(lDbInfoPathOverride & "\errorlog.txt", Now & " ERR" & lErrCode & " " & lErrDesc)
                Catch ex2 As Exception
                End Try
              End If
            End Try
            If lErrCode = 0 OrElse lErrCode = 2 Then
              Try
                Kill("c:\checkstab\dbpath.txt")
              Catch ex As Exception
              End Try
            End If
          Else
            Try
              Kill("c:\checkstab\dbpath.txt")
            Catch ex As Exception
            End Try
          End If

        End If
        Try
          lAryDbInfo = File.ReadAllLines(lDbInfoPath)
        Catch ex As Exception
          lErrCode = 4
          lErrDesc = ex.Message
          Try
            File.AppendAllText(lDbInfoPathOverride & "\errorlog.txt", Now & " ERR" & lErrCode & " " & lErrDesc)
          Catch ex2 As Exception
          End Try
        End Try
        If lAryDbInfo IsNot Nothing AndAlso lAryDbInfo.Length > 0 Then
          lFileName2 = lAryDbInfo(0)
        End If
      ElseIf File.Exists("c:\checkstab\dbpath.txt") Then
        Try
          File.Copy("c:\checkstab\dbpath.txt", lDbInfoPath, True)
        Catch ex As Exception
          Try
            lAryDbInfo = File.ReadAllLines("c:\checkstab\dbpath.txt")
          Catch ex2 As Exception
            lErrCode = 5
            lErrDesc = ex2.Message
          End Try
          If lErrCode = 0 Then
            Try
              File.WriteAllLines(lDbInfoPath, lAryDbInfo)
            Catch ex2 As Exception
              lErrCode = 6
              lErrDesc = ex2.Message
            End Try
          End If
          If lErrCode = 6 Then
            If IsPathWritable("c:\checkstab") Then
              lDbInfoPathOverride = "c:\checkstab"
              lDbInfoPath = Path.Combine(lDbInfoPathOverride, "dbpath.txt")
              Try
                File.AppendAllText(lDbInfoPathOverride & "\errorlog.txt", Now & " ERR" & lErrCode & " " & lErrDesc)
              Catch ex2 As Exception
              End Try
            Else
              lDbInfoPathOverride = ""
            End If
          ElseIf lErrCode > 0 Then
            Try
              File.AppendAllText(lDbInfoPathOverride & "\errorlog.txt", Now & " ERR" & lErrCode & " " & lErrDesc)
            Catch ex2 As Exception
            End Try
          End If

        End Try
        If lErrCode = 0 Then
          Try
            Kill("c:\checkstab\dbpath.txt")
          Catch ex As Exception
          End Try
        End If
        If lAryDbInfo Is Nothing Then
          Try
            lAryDbInfo = File.ReadAllLines(lDbInfoPath)
          Catch ex As Exception
            lErrCode = 7
            lErrDesc = ex.Message
            Try
              File.AppendAllText(lDbInfoPathOverride & "\errorlog.txt", Now & " ERR" & lErrCode & " " & lErrDesc)
            Catch ex2 As Exception
            End Try
          End Try
        End If
        If lAryDbInfo IsNot Nothing AndAlso lAryDbInfo.Length > 0 Then
          lFileName2 = lAryDbInfo(0)
        End If
      End If

    ElseIf IsPathWritable("c:\checkstab") Then
      lDbInfoPathOverride = "c:\checkstab"
      lDbInfoPath = Path.Combine(lDbInfoPathOverride, "dbpath.txt")
      If File.Exists(lDbInfoPath) Then
        Try
          lAryDbInfo = File.ReadAllLines(lDbInfoPath)
        Catch ex As Exception
          lErrCode = 8
          lErrDesc = ex.Message
          Try
            File.AppendAllText(lDbInfoPathOverride & "\errorlog.txt", Now & " ERR" & lErrCode & " " & lErrDesc)
          Catch ex2 As Exception
          End Try
        End Try
        If lAryDbInfo IsNot Nothing AndAlso lAryDbInfo.Length > 0 Then
          lFileName2 = lAryDbInfo(0)
        End If
      End If
    End If
    Dim lErr As Boolean = False
    ' lFileName briefly holds the setting value here; the final result below replaces it.
    lFileName = RabInfo.GetSetting("DBPath", lErr)
    If lErr = False Then
      Try
        lFileName = My.Settings.DBPath
      Catch ex As Exception
        lFileName = ""
      End Try
      RabInfo.SaveSetting("DBPath", lFileName)
    End If
    If lFileName2 = "" AndAlso lFileName > "" AndAlso File.Exists(lFileName) Then
      lFileName2 = lFileName
      If lDbInfoPathOverride > "" Then
        Try
          File.WriteAllText(lDbInfoPath, lFileName2)
        Catch ex As Exception
          lErrCode = 9
          lErrDesc = ex.Message
          Try
            File.AppendAllText(lDbInfoPathOverride & "\errorlog.txt", Now & " ERR" & lErrCode & " " & lErrDesc)
          Catch ex2 As Exception
          End Try
        End Try
        If lErrCode <> 9 Then
          RabInfo.SaveSetting("DBPath", "")
        End If
      End If
    End If
    If lFileName2 > "" AndAlso File.Exists(lFileName2) Then
      If IsPathWritable(Path.GetDirectoryName(lFileName2)) Then
        lFileName = lFileName2
      Else
        lFileName = "Default"
      End If
    Else
      lFileName = "Default"
    End If
    Return lFileName
  End Function
  ''' <summary>
  ''' For an empty pDBPath, both pointer files are deleted. Otherwise pDBPath becomes the whole
  ''' content of the pointer file: in the common folder first, and in the drive-C folder when the
  ''' common one is not writable or the write there failed. The result tells whether the intended
  ''' change took effect, as the branches below detail.
  ''' </summary>
  Public Shared Function SetDBInfoPath(ByVal pDBPath As String) As Boolean
    Dim lDbInfoPathOverride As String = ""
    Dim lDbInfoPath As String = ""
    Dim lErrCode As Int16 = 0
    Dim lErrDesc As String = ""
    Dim lAryDbInfo() As String = Nothing
    Dim lPath As String = ""
    ' Code 10 marks a failed delete in the common folder and code 11 a failed delete in the
    ' drive-C folder. Each is logged to whichever folder passes IsPathWritable, and either one
    ' makes the result False.
    If pDBPath = "" Then
      If File.Exists(Path.Combine(Path.GetDirectoryName(Application.CommonAppDataPath), "dbpath.txt")) Then
        Try
          Kill(Path.Combine(Path.GetDirectoryName(Application.CommonAppDataPath), "dbpath.txt"))
        Catch ex As Exception
          lErrCode = 10
          lErrDesc = ex.Message
        End Try
        If lErrCode > 0 Then
          If IsPathWritable(Path.GetDirectoryName(Application.CommonAppDataPath)) Then
            Try
              File.AppendAllText(Path.GetDirectoryName(Application.CommonAppDataPath) & "\errorlog.txt", Now & " SetDBInfoPath ERR" & lErrCode & " " & lErrDesc)
            Catch ex As Exception
            End Try
          ElseIf IsPathWritable("c:\checkstab") Then
            Try
              File.AppendAllText("c:\checkstab\errorlog.txt", Now & " SetDBInfoPath ERR" & lErrCode & " " & lErrDesc)
            Catch ex As Exception
            End Try
          End If
        End If
      End If
      If File.Exists("c:\checkstab\dbpath.txt") Then
        Try
          Kill("c:\checkstab\dbpath.txt")
        Catch ex As Exception
          lErrCode = 11
          lErrDesc = ex.Message
        End Try
        If lErrCode = 11 Then
          If IsPathWritable(Path.GetDirectoryName(Application.CommonAppDataPath)) Then
            Try
              File.AppendAllText(Path.GetDirectoryName(Application.CommonAppDataPath) & "\errorlog.txt", Now & " SetDBInfoPath ERR" & lErrCode & " " & lErrDesc)
            Catch ex As Exception
            End Try
          ElseIf IsPathWritable("c:\checkstab") Then
            Try
              File.AppendAllText("c:\checkstab\errorlog.txt", Now & " SetDBInfoPath ERR" & lErrCode & " " & lErrDesc)
            Catch ex As Exception
            End Try
          End If
        End If
      End If
      If lErrCode > 0 Then
        Return False
      Else
        Return True
      End If
    Else
      If IsPathWritable(Path.GetDirectoryName(Application.CommonAppDataPath)) Then
        lDbInfoPathOverride = Path.GetDirectoryName(Application.CommonAppDataPath)
        lDbInfoPath = Path.Combine(lDbInfoPathOverride, "dbpath.txt")
        ' The old pointer is deleted before writing. A failed delete is recorded as code 1.
        If File.Exists(lDbInfoPath) Then
          Try
            Kill(lDbInfoPath)
          Catch ex As Exception
            lErrCode = 1
            lErrDesc = ex.Message
          End Try
        End If
        Try
          File.WriteAllText(lDbInfoPath, pDBPath)
        Catch ex As Exception
          lErrCode = 2
          lErrDesc = ex.Message
        End Try
        ' A failed write in the common folder retries in the drive-C folder. There, code 3 marks a
        ' failed delete and code 4 a failed write. If the drive-C folder is not writable, the
        ' override is cleared.
        If lErrCode = 2 Then
          If IsPathWritable("c:\checkstab") Then
            lDbInfoPathOverride = "c:\checkstab"
            lDbInfoPath = Path.Combine(lDbInfoPathOverride, "dbpath.txt")
            Try
              File.AppendAllText(lDbInfoPathOverride & "\errorlog.txt", Now & " SetDBInfoPath ERR" & lErrCode & " " & lErrDesc)
            Catch ex As Exception
            End Try
            If File.Exists(lDbInfoPath) Then
              Try
                Kill(lDbInfoPath)
              Catch ex As Exception
                lErrCode = 3
                lErrDesc = ex.Message
              End Try
            End If
            Try
              File.WriteAllText(lDbInfoPath, pDBPath)
            Catch ex As Exception
              lErrCode = 4
              lErrDesc = ex.Message
            End Try
          Else
            lDbInfoPathOverride = ""
          End If
        End If
        ' Codes 1 and 3 are logged and count as success; any other non-zero code returns False.
        If lErrCode = 1 OrElse lErrCode = 3 Then
          Try
            File.AppendAllText(lDbInfoPathOverride & "\errorlog.txt", Now & " SetDBInfoPath ERR" & lErrCode & " " & lErrDesc)
          Catch ex As Exception
          End Try
          Return True
        ElseIf lErrCode > 0 Then
          Return False
        Else
          Return True
        End If
      ElseIf IsPathWritable("c:\checkstab") Then
        lDbInfoPathOverride = "c:\checkstab"
        lDbInfoPath = Path.Combine(lDbInfoPathOverride, "dbpath.txt")
        If File.Exists(lDbInfoPath) Then
          Try
            Kill(lDbInfoPath)
          Catch ex As Exception
            lErrCode = 5
            lErrDesc = ex.Message
          End Try
        End If
        Try
          File.WriteAllText(lDbInfoPath, pDBPath)
        Catch ex As Exception
          lErrCode = 6
          lErrDesc = ex.Message
        End Try
      Else
        Return False
      End If
      ' Only the drive-C branch reaches this point. Code 5, a failed delete, is logged and counts
      ' as success; code 6, a failed write, is logged and returns False.
      If lErrCode = 5 Then
        Try
          File.AppendAllText(lDbInfoPathOverride & "\errorlog.txt", Now & " SetDBInfoPath ERR" & lErrCode & " " & lErrDesc)
        Catch ex As Exception
        End Try
        Return True
      ElseIf lErrCode > 0 Then
        Try
          File.AppendAllText(lDbInfoPathOverride & "\errorlog.txt", Now & " SetDBInfoPath ERR" & lErrCode & " " & lErrDesc)
        Catch ex As Exception
        End Try
        Return False
      Else
        Return True
      End If
    End If
  End Function
  ''' <summary>
  ''' Records a new database location and asks for a restart, since nothing here reopens the
  ''' database. An empty pPath clears both the DBPath setting and the pointer files, so the next
  ''' GetDBPath falls back to its defaults.
  ''' </summary>
  Public Shared Sub SetDBPath(ByVal pPath As String)
    Dim lDBFunc As New TeltaVan.Devices.Data.daDAQDBSFunctions
    Dim lAccessEngineNeeded As Boolean = False
    If pPath = "" Then
      RabInfo.SaveSetting("DBPath", "")
      If SharedFunctions.SetDBInfoPath("") Then
        MsgBox("Attention! Restart the application.", MsgBoxStyle.Exclamation)
      Else
        MsgBox("Attention! Invalid delete permits on c:\checkstab or on " & Path.GetDirectoryName(Application.CommonAppDataPath) & ".", MsgBoxStyle.Critical)
      End If
    Else
      ' The pointer is written before IsWritableDB checks the file, so a path reported as invalid
      ' remains stored. The flag passed to IsWritableDB selects between the two error messages.
      If SharedFunctions.SetDBInfoPath(pPath) Then
        If lDBFunc.IsWritableDB(pPath, "", "", "", "", lAccessEngineNeeded) Then
          MsgBox("Attention! Restart the application.", MsgBoxStyle.Exclamation)
        Else
          If lAccessEngineNeeded Then
            MsgBox("Attention! Install the AccessDatabaseEngine.", MsgBoxStyle.Critical)
          Else
            MsgBox("Attention! Invalid DB.", MsgBoxStyle.Critical)
          End If
        End If
      Else
        MsgBox("Attention! Invalid writable permits on c:\checkstab or on " & Path.GetDirectoryName(Application.CommonAppDataPath) & ".", MsgBoxStyle.Critical)
      End If
    End If

  End Sub

  ''' <summary>
  ''' Fits pText for display. Text no longer than pMaxChars is returned unchanged. Otherwise the
  ''' first space at or after index pMinChars decides the result: if there is none (-1) or it lies
  ''' beyond pMaxChars, the text is cut to pMaxChars characters plus "...". If the space is in
  ''' range, the text breaks into two lines there.
  ''' </summary>
  Public Shared Function AdjustText(ByVal pText As String, ByVal pMinChars As Int16, ByVal pMaxChars As Int16) As String
    If pText.Length > pMaxChars Then
      Dim lAdjust As Int16 = pText.IndexOf(" ", pMinChars)
      If lAdjust > pMaxChars OrElse lAdjust < pMinChars Then
        Return pText.Substring(0, pMaxChars) & "..."
      Else
        Dim lStr As String
        ' The second line is limited to pMaxChars only when the text exceeds twice that length,
        ' which also guarantees the Substring stays in range. Example: "Sample tank number seven"
        ' (24 characters) with min 5 and max 10 breaks at index 6 and gives "Sample", a line
        ' break, then "tank numbe...".
        If pText.Length > pMaxChars * 2 Then
          lStr = pText.Substring(0, lAdjust) & vbCrLf
          lStr += pText.Substring(lAdjust + 1, pMaxChars) & "..."
        Else
          lStr = pText.Substring(0, lAdjust) & vbCrLf
          lStr += pText.Substring(lAdjust + 1)
        End If
        Return lStr
      End If
    Else
      Return pText
    End If
  End Function

  ''' <summary>
  ''' Encodes a password with a key, as the panel stores it in the database and compares it: the
  ''' hex HMAC-SHA256 of the text keyed by pKey.
  ''' </summary>
  Public Shared Function Code(ByVal pText As String, ByVal pKey As String) As String
    Dim lHmac As New System.Security.Cryptography.HMACSHA256(System.Text.Encoding.UTF8.GetBytes(pKey))
    ' If(pText, "") makes Nothing hash the same as empty text. The 32-byte hash becomes 64
    ' upper-case hex characters once BitConverter's dashes are removed, so the same text and key
    ' always give the same string to compare.
    Dim lHash As Byte() = lHmac.ComputeHash(System.Text.Encoding.UTF8.GetBytes(If(pText, "")))
    Return BitConverter.ToString(lHash).Replace("-", "")
  End Function

  ''' <summary>
  ''' These nested classes are plain field holders without logic. For example, nothing here enforces
  ''' that StartTime precedes EndTime.
  ''' </summary>
  Public Class TestInterval
    Public DeviceName As String
    Public StartTime As DateTime
    Public EndTime As DateTime
  End Class
  ''' <summary>
  ''' SampleSeconds and SampleTime are separate fields, and nothing here keeps them consistent with
  ''' each other.
  ''' </summary>
  Public Class TestData
    Public SampleSeconds As Integer
    Public SampleTime As DateTime
    Public BathTemperature As Decimal
    Public SampleTemperature As Decimal
    Public SampleMeasure As Decimal
    Public Status As String
    Public DisplayStatus As String
  End Class

  Public Class TestNote
    Public NoteIndex As Int16
    Public NoteSeconds As Integer
    Public NoteTime As DateTime
    Public Notes As String
    Public DeviceName As String
  End Class
End Class
