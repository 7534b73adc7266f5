' Builds pipe-delimited text descriptions of sample types from the tipologiaCampione /
' tipologiaAnalisiParametri join, for syncing them to a device. LoadSampleTypesSetToSync clears
' the caller's array and lists sample types that have MCO rows, optionally leaving out Claristar
' codes. It then either formats each row itself or, for newer device versions, gathers ids and
' asks prf_getSampleTypeSetPars for one entry per analysis type. prf_getSampleTypePars builds a
' longer record by chaining five queries (MCO, REL, SAT, DIF, REP visualisations) onto the same
' string. Every query goes through pr_dbDriver on pr_dbConn, and each reader is closed before the
' next query reuses the same reader variable.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports DA.Mobe.Utility
Imports TeltaVan.DBDrivers
Imports DA.Mobe.DbFunctions

Namespace Devices.Data
Partial Public Class daDAQDBSFunctions

    ''' <summary>
    ''' Returns "" when the first query fails or finds no MCO row with a positive sample time, and
    ''' returns the joined record otherwise. Example: code "A1", type "MCL", minX 0, maxX 100, YRif1
    ''' 5, YRif5 1 starts the record as "A1|mcl|0|100|5|1|200|200|255".
    ''' </summary>
    Private Function prf_getSampleTypePars(ByVal pTipId As Integer, ByVal pAnaType As String) As String
        Dim mRet As String = ""
        Dim mSqlstr As String
        Dim mIntObjSel As IDataReader = Nothing
        Dim mRetErr As String
        Dim mError As Exception

        ' pTipId is an Integer, so it can only add digits to the SQL, while quotes in pAnaType are
        ' doubled. Of the selected columns, only 0 and 5 to 8 go into the result.
        mSqlstr = "SELECT tip_codice, tipologiaAnalisiParametri.tip_sampletime, tipologiaAnalisiParametri.tip_samplememories, tip_samplemaxmcl, tip_riservato," & _
                           "tip_minX, tip_maxX, tip_YRif1, tip_YRif5 " & _
                           " FROM tipologiaCampione INNER JOIN tipologiaAnalisiParametri ON tipologiaCampione.tip_id = tipologiaAnalisiParametri.tip_id" & _
                           " WHERE tipologiaCampione.tip_id = " & pTipId & " and ana_tipo = '" & Replace(pAnaType, "'", "''") & _
                           "' and tip_visualizzazione = 'MCO' and tipologiaAnalisiParametri.tip_sampletime > 0"
        Try
            ' SelectSql fills mIntObjSel with the reader. A failure jumps to ExitProcedure, which
            ' returns "", the same value as "no row found", so callers cannot tell the two apart.
            pr_dbDriver.SelectSql(pr_dbConn, mSqlstr, Nothing, mIntObjSel)
        Catch ex As Exception
            mError = ex
            mRetErr = ""
            GoTo ExitProcedure
        End Try

        ' Only the first matching row is used. Any further rows are ignored.
        If mIntObjSel.Read Then
            'Save res
            mRet = mIntObjSel.GetString(0) & "|" & pAnaType.ToLower
            ' Convert.ToInt32 on a Decimal rounds half to even, so 2.5 becomes 2 and 3.5 becomes
            ' 4.
            mRet = mRet & "|" & Convert.ToInt32(mIntObjSel.GetDecimal(5))
            mRet = mRet & "|" & Convert.ToInt32(mIntObjSel.GetDecimal(6))
            mRet = mRet & "|" & Convert.ToInt32(mIntObjSel.GetDecimal(7))
            mRet = mRet & "|" & Convert.ToInt32(mIntObjSel.GetDecimal(8))
            ' A fixed colour triple ends the MCO part. It is the same 200|200|255 value used below
            ' when a band colour is NULL.
            mRet = mRet & "|200|200|255"
        End If
        mIntObjSel.Close()

        ' Any non-empty string compares greater than "", so the four following queries only run
        ' when the MCO row was found.
        If mRet > "" Then
            mSqlstr = "SELECT tip_minX, tip_maxX, tip_YRif5, tip_YRif4, tip_YRif3, tip_YRif2, tip_YRif1," & _
                               "tip_testoBanda4, tip_testoBanda3, tip_testoBanda2, tip_testoBanda1, " & _
                               "tip_coloreBanda4, tip_coloreBanda3, tip_coloreBanda2, tip_coloreBanda1 " & _
                               " FROM tipologiaCampione INNER JOIN tipologiaAnalisiParametri ON tipologiaCampione.tip_id = tipologiaAnalisiParametri.tip_id" & _
                               " WHERE tipologiaCampione.tip_id = " & pTipId & " and ana_tipo = '" & Replace(pAnaType, "'", "''") & _
                               "' and tip_visualizzazione = 'REL'"
            Try
                pr_dbDriver.SelectSql(pr_dbConn, mSqlstr, Nothing, mIntObjSel)
            Catch ex As Exception
                mError = ex
                mRetErr = ""
                GoTo ExitProcedure
            End Try

            ' If no REL row exists, nothing is appended for it. The later SAT, DIF and REP fields
            ' then sit at earlier positions in the string, so the field count depends on which
            ' rows exist.
            If mIntObjSel.Read Then
                'Save res
                mRet = mRet & "|" & Convert.ToInt32(mIntObjSel.GetDecimal(0))
                mRet = mRet & "|" & Convert.ToInt32(mIntObjSel.GetDecimal(1))
                mRet = mRet & "|" & Convert.ToInt32(mIntObjSel.GetDecimal(2))
                ' The nullable middle references YRif4, YRif3 and YRif2 become "0" when NULL,
                ' which keeps one field per column.
                If mIntObjSel.IsDBNull(3) Then
                    mRet = mRet & "|" & "0"
                Else
                    mRet = mRet & "|" & Convert.ToInt32(mIntObjSel.GetDecimal(3))
                End If
                If mIntObjSel.IsDBNull(4) Then
                    mRet = mRet & "|" & "0"
                Else
                    mRet = mRet & "|" & Convert.ToInt32(mIntObjSel.GetDecimal(4))
                End If
                If mIntObjSel.IsDBNull(5) Then
                    mRet = mRet & "|" & "0"
                Else
                    mRet = mRet & "|" & Convert.ToInt32(mIntObjSel.GetDecimal(5))
                End If
                mRet = mRet & "|" & Convert.ToInt32(mIntObjSel.GetDecimal(6))
                ' NULL band texts become a single space, so the field is still there. Pipes inside
                ' the text are changed to "-" so they cannot add extra fields.
                If mIntObjSel.IsDBNull(7) Then
                    mRet = mRet & "|" & " "
                Else
                    mRet = mRet & "|" & Replace(mIntObjSel.GetString(7), "|", "-")
                End If
                If mIntObjSel.IsDBNull(8) Then
                    mRet = mRet & "|" & " "
                Else
                    mRet = mRet & "|" & Replace(mIntObjSel.GetString(8), "|", "-")
                End If
                If mIntObjSel.IsDBNull(9) Then
                    mRet = mRet & "|" & " "
                Else
                    mRet = mRet & "|" & Replace(mIntObjSel.GetString(9), "|", "-")
                End If
                If mIntObjSel.IsDBNull(10) Then
                    mRet = mRet & "|" & " "
                Else
                    mRet = mRet & "|" & Replace(mIntObjSel.GetString(10), "|", "-")
                End If
                ' A colour's decoded text has its spaces turned into pipes, so each part becomes
                ' its own field, as in the 200|200|255 default used for NULL.
                If mIntObjSel.IsDBNull(11) Then
                    mRet = mRet & "|" & "200|200|255"
                Else
                    mRet = mRet & "|" & Replace(prf_decodeColor(mIntObjSel.GetInt32(11)), " ", "|")
                End If
                If mIntObjSel.IsDBNull(12) Then
                    mRet = mRet & "|" & "200|200|255"
                Else
                    mRet = mRet & "|" & Replace(prf_decodeColor(mIntObjSel.GetInt32(12)), " ", "|")
                End If
                If mIntObjSel.IsDBNull(13) Then
                    mRet = mRet & "|" & "200|200|255"
                Else
                    mRet = mRet & "|" & Replace(prf_decodeColor(mIntObjSel.GetInt32(13)), " ", "|")
                End If
                If mIntObjSel.IsDBNull(14) Then
                    mRet = mRet & "|" & "200|200|255"
                Else
                    mRet = mRet & "|" & Replace(prf_decodeColor(mIntObjSel.GetInt32(14)), " ", "|")
                End If
            End If
            mIntObjSel.Close()

            ' The SAT part holds four rounded numbers and ends with the fixed colour triple, like
            ' the MCO part.
            mSqlstr = "SELECT tip_minX, tip_maxX, tip_YRif1, tip_YRif5 " & _
                               " FROM tipologiaCampione INNER JOIN tipologiaAnalisiParametri ON tipologiaCampione.tip_id = tipologiaAnalisiParametri.tip_id" & _
                               " WHERE tipologiaCampione.tip_id = " & pTipId & " and ana_tipo = '" & Replace(pAnaType, "'", "''") & _
                               "' and tip_visualizzazione = 'SAT'"
            Try
                pr_dbDriver.SelectSql(pr_dbConn, mSqlstr, Nothing, mIntObjSel)
            Catch ex As Exception
                mError = ex
                mRetErr = ""
                GoTo ExitProcedure
            End Try

            If mIntObjSel.Read Then
                'Save res
                mRet = mRet & "|" & Convert.ToInt32(mIntObjSel.GetDecimal(0))
                mRet = mRet & "|" & Convert.ToInt32(mIntObjSel.GetDecimal(1))
                mRet = mRet & "|" & Convert.ToInt32(mIntObjSel.GetDecimal(2))
                mRet = mRet & "|" & Convert.ToInt32(mIntObjSel.GetDecimal(3))
                mRet = mRet & "|200|200|255"
            End If
            mIntObjSel.Close()

            ' The DIF part holds four numbers, then two band texts and two band colours, with the
            ' same NULL and pipe handling as REL.
            mSqlstr = "SELECT tip_minX, tip_maxX, tip_YRif1, tip_YRif5,tip_testoBanda1, tip_testoBanda2, tip_coloreBanda1, tip_coloreBanda2 " & _
                               " FROM tipologiaCampione INNER JOIN tipologiaAnalisiParametri ON tipologiaCampione.tip_id = tipologiaAnalisiParametri.tip_id" & _
                               " WHERE tipologiaCampione.tip_id = " & pTipId & " and ana_tipo = '" & Replace(pAnaType, "'", "''") & _
                               "' and tip_visualizzazione = 'DIF'"
            Try
                pr_dbDriver.SelectSql(pr_dbConn, mSqlstr, Nothing, mIntObjSel)
            Catch ex As Exception
                mError = ex
                mRetErr = ""
                GoTo ExitProcedure
            End Try

            If mIntObjSel.Read Then
                'Save res
                mRet = mRet & "|" & Convert.ToInt32(mIntObjSel.GetDecimal(0))
                mRet = mRet & "|" & Convert.ToInt32(mIntObjSel.GetDecimal(1))
                mRet = mRet & "|" & Convert.ToInt32(mIntObjSel.GetDecimal(2))
                mRet = mRet & "|" & Convert.ToInt32(mIntObjSel.GetDecimal(3))
                If mIntObjSel.IsDBNull(4) Then
                    mRet = mRet & "|" & " "
                Else
                    mRet = mRet & "|" & Replace(mIntObjSel.GetString(4), "|", "-")
                End If
                If mIntObjSel.IsDBNull(5) Then
                    mRet = mRet & "|" & " "
                Else
                    mRet = mRet & "|" & Replace(mIntObjSel.GetString(5), "|", "-")
                End If
                If mIntObjSel.IsDBNull(6) Then
                    mRet = mRet & "|" & "200|200|255"
                Else
                    mRet = mRet & "|" & Replace(prf_decodeColor(mIntObjSel.GetInt32(6)), " ", "|")
                End If
                If mIntObjSel.IsDBNull(7) Then
                    mRet = mRet & "|" & "200|200|255"
                Else
                    mRet = mRet & "|" & Replace(prf_decodeColor(mIntObjSel.GetInt32(7)), " ", "|")
                End If
            End If
            mIntObjSel.Close()

            ' The REP part holds five Y references in order YRif5 down to YRif1. Only the middle
            ' three fall back to "0" when NULL.
            mSqlstr = "SELECT tip_YRif5, tip_YRif4, tip_YRif3, tip_YRif2, tip_YRif1 " & _
                               " FROM tipologiaCampione INNER JOIN tipologiaAnalisiParametri ON tipologiaCampione.tip_id = tipologiaAnalisiParametri.tip_id" & _
                               " WHERE tipologiaCampione.tip_id = " & pTipId & " and ana_tipo = '" & Replace(pAnaType, "'", "''") & _
                               "' and tip_visualizzazione = 'REP'"
            Try
                pr_dbDriver.SelectSql(pr_dbConn, mSqlstr, Nothing, mIntObjSel)
            Catch ex As Exception
                mError = ex
                mRetErr = ""
                GoTo ExitProcedure
            End Try

            If mIntObjSel.Read Then
                'Save res
                mRet = mRet & "|" & Convert.ToInt32(mIntObjSel.GetDecimal(0))
                If mIntObjSel.IsDBNull(1) Then
                    mRet = mRet & "|" & "0"
                Else
                    mRet = mRet & "|" & Convert.ToInt32(mIntObjSel.GetDecimal(1))
                End If
                If mIntObjSel.IsDBNull(2) Then
                    mRet = mRet & "|" & "0"
                Else
                    mRet = mRet & "|" & Convert.ToInt32(mIntObjSel.GetDecimal(2))
                End If
                If mIntObjSel.IsDBNull(3) Then
                    mRet = mRet & "|" & "0"
                Else
                    mRet = mRet & "|" & Convert.ToInt32(mIntObjSel.GetDecimal(3))
                End If
                mRet = mRet & "|" & Convert.ToInt32(mIntObjSel.GetDecimal(4))
            End If
            mIntObjSel.Close()
        End If

        ' This is the normal exit, reached after all readers have been closed.
        Return mRet

' This label is only reached by the GoTo in a Catch block, and it returns "".
ExitProcedure:
        Return mRetErr

    End Function

    ''' <summary>
    ''' Returns "" on a query failure or when no row is found. Otherwise it returns "code|type
    ''' lowercased|sampletime|memories|maxmcl|reserved". Example: "A1|mcl|30|10|5|false". Unlike
    ''' prf_getSampleTypePars, the numbers are read with GetInt32, so these columns must come back
    ''' as integers.
    ''' </summary>
    Private Function prf_getSampleTypeSetPars(ByVal pTipId As Integer, ByVal pAnaType As String) As String
        Dim mRet As String = ""
        Dim mSqlstr As String
        Dim mIntObjSel As IDataReader = Nothing
        Dim mRetErr As String
        Dim mError As Exception

        mSqlstr = "SELECT tip_codice, tipologiaAnalisiParametri.tip_sampletime, tipologiaAnalisiParametri.tip_samplememories, tip_samplemaxmcl, tip_riservato " & _
                           " FROM tipologiaCampione INNER JOIN tipologiaAnalisiParametri ON tipologiaCampione.tip_id = tipologiaAnalisiParametri.tip_id" & _
                           " WHERE tipologiaCampione.tip_id = " & pTipId & " and ana_tipo = '" & Replace(pAnaType, "'", "''") & _
                           "' and tip_visualizzazione = 'MCO' and tipologiaAnalisiParametri.tip_sampletime > 0"
        Try
            pr_dbDriver.SelectSql(pr_dbConn, mSqlstr, Nothing, mIntObjSel)
        Catch ex As Exception
            mError = ex
            mRetErr = ""
            GoTo ExitProcedure
        End Try

        If mIntObjSel.Read Then
            'Save res
            mRet = mIntObjSel.GetString(0) & "|" & pAnaType.ToLower
            mRet = mRet & "|" & mIntObjSel.GetInt32(1)
            mRet = mRet & "|" & mIntObjSel.GetInt32(2)
            mRet = mRet & "|" & mIntObjSel.GetInt32(3)
            ' CStr of a Boolean gives "True" or "False", and it is lowered here to "true" or
            ' "false".
            mRet = mRet & "|" & CStr(mIntObjSel.GetBoolean(4)).ToLower
        End If
        mIntObjSel.Close()

        Return mRet

ExitProcedure:
        Return mRetErr

    End Function

    ''' <summary>
    ''' pSampleTypes must already be sized by the caller. Every slot is blanked first, so slots that
    ''' are never filled, and the whole array on early exit or query failure, hold "".
    ''' </summary>
    Public Sub LoadSampleTypesSetToSync(ByRef pData As TeltaVan.Interfaces.daStdDataCommInterface, _
                                          ByRef pSampleTypes() As String, _
                                        ByVal pClaristarEnabled As Boolean)
        Dim mI As Short
        Dim mCount As Integer
        Dim mK As Short
        Dim tip(50) As Integer
        Dim mSqlstr As String
        Dim mInfo As String
        Dim mIntObjSel As IDataReader = Nothing
        Dim mError As Exception

        For mI = 0 To pSampleTypes.Length - 1
            pSampleTypes(mI) = ""
        Next mI

        ' When the database is disabled, the caller gets the cleared array back.
        If pr_dbEnabled = False Then
            Exit Sub
        End If

        ' DISTINCT on the id and the set columns gives one row per sample type whose MCO
        ' parameters are the same across its rows.
        mSqlstr = "SELECT distinct tipologiaCampione.tip_id, tip_codice, tipologiaAnalisiParametri.tip_sampletime, tipologiaAnalisiParametri.tip_samplememories, tip_samplemaxmcl, " & _
                  "tip_riservato  " & _
                  "FROM tipologiaCampione INNER JOIN tipologiaAnalisiParametri ON tipologiaCampione.tip_id = tipologiaAnalisiParametri.tip_id  " & _
                  "WHERE ana_tipo = 'MCO'"
        ' Without Claristar enabled, any sample type code starting with "Claristar" is left out.
        If Not pClaristarEnabled Then
            mSqlstr = mSqlstr & " and not (tip_codice like 'Claristar%') "
        End If
        'Esegue select
        Try
            pr_dbDriver.SelectSql(pr_dbConn, mSqlstr, Nothing, mIntObjSel)
        Catch ex As Exception
            mError = ex
            ' A failed select ends the method with the array still blank. The exception is not
            ' passed on.
            Exit Sub
        End Try

        ' The ISERIESVER device parameter picks the format. Devices below 1.7.4 get one entry per
        ' sample type with no analysis type field. Newer ones get one entry per sample type and
        ' analysis type.
        If Not daDAQConfiguration.VersionAtLeast(pData.GetParameter("ISERIESVER", False), "1.7.4") Then
            mK = 0
            ' At most 30 rows are read, so on this path pSampleTypes needs at least 30 slots.
            ' Entries look like "A1|30|10|5|false".
            Do While (mIntObjSel.Read = True) And (mK < 30)
                pSampleTypes(mK) = mIntObjSel.GetString(1) 'Name
                pSampleTypes(mK) = pSampleTypes(mK) & "|" & mIntObjSel.GetInt32(2)
                pSampleTypes(mK) = pSampleTypes(mK) & "|" & mIntObjSel.GetInt32(3)
                pSampleTypes(mK) = pSampleTypes(mK) & "|" & mIntObjSel.GetInt32(4)
                pSampleTypes(mK) = pSampleTypes(mK) & "|" & CStr(mIntObjSel.GetBoolean(5)).ToLower
                mK = mK + 1
            Loop
            mIntObjSel.Close()
        Else
            mK = 0
            ' Ids are collected first, capped at 30 even though tip has 51 slots. The reader is
            ' closed before the helper calls, each of which runs its own query on pr_dbConn.
            Do While (mIntObjSel.Read = True) And (mK < 30)
                tip(mK) = mIntObjSel.GetInt32(0) 'Id
                mK = mK + 1
            Loop
            mIntObjSel.Close()
            mCount = 0
            ' Each id can add up to seven entries, so mCount can reach 210, and pSampleTypes must
            ' hold that many or indexing fails. Example: two ids that each have MCO and SAT rows
            ' fill slots 0 to 3 in the order id1 MCO, id1 SAT, id2 MCO, id2 SAT.
            For mI = 0 To mK - 1
                'MCO
                mInfo = prf_getSampleTypeSetPars(tip(mI), "MCO")
                If mInfo > "" Then
                    pSampleTypes(mCount) = mInfo
                    mCount = mCount + 1
                End If
                mInfo = prf_getSampleTypeSetPars(tip(mI), "MCL")
                If mInfo > "" Then
                    pSampleTypes(mCount) = mInfo
                    mCount = mCount + 1
                End If
                mInfo = prf_getSampleTypeSetPars(tip(mI), "DIT")
                If mInfo > "" Then
                    pSampleTypes(mCount) = mInfo
                    mCount = mCount + 1
                End If
                mInfo = prf_getSampleTypeSetPars(tip(mI), "SAT")
                If mInfo > "" Then
                    pSampleTypes(mCount) = mInfo
                    mCount = mCount + 1
                End If
                mInfo = prf_getSampleTypeSetPars(tip(mI), "MCC")
                If mInfo > "" Then
                    pSampleTypes(mCount) = mInfo
                    mCount = mCount + 1
                End If
                mInfo = prf_getSampleTypeSetPars(tip(mI), "FST")
                If mInfo > "" Then
                    pSampleTypes(mCount) = mInfo
                    mCount = mCount + 1
                End If
                mInfo = prf_getSampleTypeSetPars(tip(mI), "IST")
                If mInfo > "" Then
                    pSampleTypes(mCount) = mInfo
                    mCount = mCount + 1
                End If
            Next mI
        End If
    End Sub
End Class

End Namespace
