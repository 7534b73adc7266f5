' Copies analyses between the class's own connection (pr_dbDriver, pr_dbConn) and a
' caller-supplied daAccessOle driver and connection, toggles hidden flags on analyses and
' projects, and builds DataTables and DataSets for callers. Per-analysis copying is done by
' prf_copyAnalysis, whose direction depends on which driver/connection pair is passed first.
' MoveProject copies every analysis of a project before it deletes the project's rows. The move,
' restore, hide and show methods return False at once when pr_dbEnabled is off, and the hide and
' show methods add their flag column on the fly when their first query fails. The table and
' dataset builders create empty structures with prf_new* helpers and fill them with prs_load*
' helpers.
Imports TeltaVan.DBDrivers

Namespace Devices.Data

    Partial Public Class daDAQDBSFunctions

#Region "Dichiarazioni"

#End Region

#Region "Procedure per backup e ripristino"

        ''' <summary>
        ''' Passes the internal pair as source and the caller's pair as destination, with True as
        ''' the sixth argument where RestoreAnalysis passes False. Because of AndAlso,
        ''' prf_copyAnalysis is not called when the database is disabled, and pExist is then left as
        ''' the caller set it.
        ''' </summary>
        Public Function MoveAnalysis(pAnaId As Integer, ByRef pDriver As daAccessOle, ByRef pConn As Object, ByRef pExist As Boolean) As Boolean
            Return (pr_dbEnabled AndAlso prf_copyAnalysis(pAnaId, pr_dbDriver, pr_dbConn, pDriver, pConn, True, pExist))
        End Function

        ''' <summary>
        ''' Copies all analyses of a project through MoveAnalysis, then deletes the project's
        ''' subproject and project rows in one transaction. Returns False without deleting anything
        ''' if any analysis fails while its exist flag is False.
        ''' </summary>
        Public Function MoveProject(pProId As Integer, ByRef pDriver As daAccessOle, ByRef pConn As Object) As Boolean
            If Not pr_dbEnabled Then
                Return False
            End If

            Dim lCount As Integer = 0
            Dim lDone As Boolean = False
            Dim lSql As String
            Dim lReader As IDataReader = Nothing
            Dim lAnaList() As Integer
            Dim lExist As Boolean
            Dim i As Integer
            Dim lTrans As Object

            ' The count is read first so the id array can be sized before the ids are read.
            lSql = "SELECT count(*) FROM analisi WHERE pro_id = " & pProId
            pr_dbDriver.SelectSql(pr_dbConn, lSql, Nothing, lReader)
            If lReader.Read Then
                lCount = lReader.GetInt32(0)
            End If
            lReader.Close()

            If lCount > 0 Then
                ' ReDim with lCount makes indexes 0 to lCount, one more slot than there are ids;
                ' for example, 3 analyses give 4 slots, and only 0 to 2 are read below.
                ReDim lAnaList(lCount)
                lSql = "SELECT ana_id FROM analisi WHERE pro_id = " & pProId
                pr_dbDriver.SelectSql(pr_dbConn, lSql, Nothing, lReader)
                i = 0
                While lReader.Read
                    lAnaList(i) = lReader.GetInt32(0)
                    i += 1
                End While
                lReader.Close()

                ' The loop does not stop at a failure, so every analysis is tried. A failure
                ' counts only when lExist comes back False; failures reported with lExist True are
                ' tolerated.
                For i = 0 To lCount - 1
                    If Not MoveAnalysis(lAnaList(i), pDriver, pConn, lExist) Then
                        If Not lExist Then
                            lDone = True
                        End If
                    End If
                Next
            End If

            If lDone Then
                Return False
            End If

            ' A project with no analyses comes straight here. Subproject rows are deleted before
            ' the project row, and both deletes share lTrans, so they are rolled back together.
            lTrans = Nothing
            pr_dbDriver.BeginTransaction(pr_dbConn, lTrans)
            Try
                lSql = pr_dbDriver.GetDeleteQuery("sottoprogetto", "sottoprogetto", "pro_id = " & pProId)
                pr_dbDriver.ExecuteSql(pr_dbConn, lSql, lTrans)

                lSql = pr_dbDriver.GetDeleteQuery("progetto", "progetto", "pro_id = " & pProId)
                pr_dbDriver.ExecuteSql(pr_dbConn, lSql, lTrans)
            Catch ex As Exception
                pr_dbDriver.RollbackTransaction(lTrans)
                WriteLog("EXCEPTION", "MoveProject", "Project with id " & pProId & ": " & ex.Message)
                Return False
            End Try
            pr_dbDriver.CommitTransaction(lTrans)

            Return True
        End Function

        ''' <summary>
        ''' Restores every analysis found in the caller's database into the internal one. Returns
        ''' True unless some analysis fails with its exist flag False; an empty source returns True.
        ''' </summary>
        Public Function RestoreAnalysis(ByRef pDriver As daAccessOle, ByRef pConn As Object) As Boolean
            If Not pr_dbEnabled Then
                Return False
            End If

            Dim lCount As Integer = 0
            Dim lDone As Boolean = False
            Dim lSql As String
            Dim lReader As IDataReader = Nothing
            Dim lAnaList() As Integer
            Dim lExist As Boolean
            Dim i As Integer

            ' Both the count and the ids are read through pDriver and pConn, the caller's
            ' connection, not the internal one.
            lSql = "SELECT count(*) FROM analisi"
            pDriver.SelectSql(pConn, lSql, Nothing, lReader)
            If lReader.Read Then
                lCount = lReader.GetInt32(0)
            End If
            lReader.Close()

            If lCount > 0 Then
                ReDim lAnaList(lCount)
                lSql = "SELECT ana_id FROM analisi"
                pDriver.SelectSql(pConn, lSql, Nothing, lReader)
                i = 0
                While lReader.Read
                    lAnaList(i) = lReader.GetInt32(0)
                    i += 1
                End While
                lReader.Close()

                For i = 0 To lCount - 1
                    ' The single-analysis overload is called per id, and lExist is shared across
                    ' iterations.
                    If Not RestoreAnalysis(lAnaList(i), pDriver, pConn, lExist) Then
                        If Not lExist Then
                            lDone = True
                        End If
                    End If
                Next
            End If

            If lDone Then
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Same call as MoveAnalysis, but with the driver/connection pairs swapped and False as the
        ''' sixth argument.
        ''' </summary>
        Public Function RestoreAnalysis(pAnaId As Integer, ByRef pDriver As daAccessOle, ByRef pConn As Object, ByRef pExist As Boolean) As Boolean
            Return (pr_dbEnabled AndAlso prf_copyAnalysis(pAnaId, pDriver, pConn, pr_dbDriver, pr_dbConn, False, pExist))
        End Function

        ''' <summary>
        ''' Marks an analysis as hidden. Returns True both when it was updated and when no visible
        ''' row with that id exists, and False only on a failed update or a disabled database.
        ''' </summary>
        Public Function HideAnalysis(pAnaId As Integer) As Boolean
            Dim lDone As Boolean = False
            Dim lSql As String
            Dim lReader As IDataReader = Nothing

            If Not pr_dbEnabled Then
                Return lDone
            End If

            ' Only rows that are not already hidden match, so an already hidden analysis is not
            ' updated again.
            lSql = "SELECT 1 FROM analisi WHERE ana_id = " & pAnaId & _
                           " and ana_nascosta = " & pr_dbDriver.SQLBoolFormat(False)
            Try
                pr_dbDriver.SelectSql(pr_dbConn, lSql, Nothing, lReader)
            Catch ex As Exception
                pr_dbDriver.ExecuteSql(pr_dbConn, "ALTER TABLE analisi ADD ana_nascosta smallint not null default 0")
                pr_dbDriver.ExecuteSql(pr_dbConn, "UPDATE analisi SET ana_nascosta = 0")
                pr_dbDriver.SelectSql(pr_dbConn, lSql, Nothing, lReader)
            End Try

            ' The reader is closed in both branches before the method returns or runs the update.
            If lReader.Read Then
                lReader.Close()
                Try
                    lSql = "UPDATE analisi SET ana_nascosta = " & pr_dbDriver.SQLBoolFormat(True) & _
                                    " WHERE ana_id = " & pAnaId
                    pr_dbDriver.ExecuteSql(pr_dbConn, lSql)
                Catch ex As Exception
                    Return False
                End Try
            Else
                lReader.Close()
            End If

            lDone = True
            Return lDone
        End Function

        ''' <summary>
        ''' Mirrors HideAnalysis on progetto.pro_nascosto, but matches rows currently flagged as
        ''' hidden and clears the flag.
        ''' </summary>
        Public Function ShowProject(pProId As Integer) As Boolean
            Dim lDone As Boolean = False
            Dim lSql As String
            Dim lReader As IDataReader = Nothing

            If Not pr_dbEnabled Then
                Return lDone
            End If

            lSql = "SELECT 1 FROM progetto WHERE pro_id = " & pProId & _
                           " and pro_nascosto = " & pr_dbDriver.SQLBoolFormat(True)
            Try
                pr_dbDriver.SelectSql(pr_dbConn, lSql, Nothing, lReader)
            Catch ex As Exception
                ' As in HideAnalysis, a failed select adds the flag column with default 0 and
                ' retries the query.
                pr_dbDriver.ExecuteSql(pr_dbConn, "ALTER TABLE progetto ADD pro_nascosto smallint not null default 0")
                pr_dbDriver.ExecuteSql(pr_dbConn, "UPDATE progetto SET pro_nascosto = 0")
                pr_dbDriver.SelectSql(pr_dbConn, lSql, Nothing, lReader)
            End Try

            If lReader.Read Then
                lReader.Close()
                Try
                    lSql = "UPDATE progetto SET pro_nascosto = " & pr_dbDriver.SQLBoolFormat(False) & _
                                    " WHERE pro_id = " & pProId
                    pr_dbDriver.ExecuteSql(pr_dbConn, lSql)
                Catch ex As Exception
                    Return False
                End Try
            Else
                lReader.Close()
            End If

            lDone = True
            Return lDone
        End Function

        ''' <summary>
        ''' Clears ana_nascosta for one analysis. It shares HideAnalysis's column-creation fallback,
        ''' and it also returns True when no hidden row with that id exists.
        ''' </summary>
        Public Function ShowAnalysis(pAnaId As Integer) As Boolean
            Dim lDone As Boolean = False
            Dim lSql As String
            Dim lReader As IDataReader = Nothing

            If Not pr_dbEnabled Then
                Return lDone
            End If

            lSql = "SELECT 1 FROM analisi WHERE ana_id = " & pAnaId & _
                           " and ana_nascosta = " & pr_dbDriver.SQLBoolFormat(True)
            Try
                pr_dbDriver.SelectSql(pr_dbConn, lSql, Nothing, lReader)
            Catch ex As Exception
                pr_dbDriver.ExecuteSql(pr_dbConn, "ALTER TABLE analisi ADD ana_nascosta smallint not null default 0")
                pr_dbDriver.ExecuteSql(pr_dbConn, "UPDATE analisi SET ana_nascosta = 0")
                pr_dbDriver.SelectSql(pr_dbConn, lSql, Nothing, lReader)
            End Try

            If lReader.Read Then
                lReader.Close()
                Try
                    lSql = "UPDATE analisi SET ana_nascosta = " & pr_dbDriver.SQLBoolFormat(False) & _
                                    " WHERE ana_id = " & pAnaId
                    pr_dbDriver.ExecuteSql(pr_dbConn, lSql)
                Catch ex As Exception
                    Return False
                End Try
            Else
                lReader.Close()
            End If

            lDone = True
            Return lDone
        End Function

#End Region

#Region "Procedure DataTable autonomi"

        ''' <summary>
        ''' pWhere &gt; "" is a VB string comparison that is true for any non-empty text; an empty
        ''' or Nothing filter returns the empty table instead of loading all analyses.
        ''' </summary>
        Public Function GetAnalysisDT(pWhere As String, Optional pVisibility As String = "") As DataTable
            Dim lDT As DataTable = prf_newAnalysisDT()

            If pWhere > "" Then
                prs_loadAnalysis(lDT, pWhere, pVisibility, False)
            End If

            Return lDT
        End Function

        ''' <summary>
        ''' Returns a new table on each call, filled by prs_loadSampleTypes with the given exclusion
        ''' flag.
        ''' </summary>
        Public Function GetSampleTypesDT(Optional pExcludeClaristar As Boolean = False) As DataTable
            Dim lDT As DataTable = prf_newSampleTypeDT()
            prs_loadSampleTypes(lDT, pExcludeClaristar)
            Return lDT
        End Function

        Public Function GetSampleTypeParametersDT(pTypId As Integer) As DataTable
            Dim lDT As DataTable = prf_newSampleTypeParametersDT()
            prs_loadSampleTypeParameters(pTypId, lDT, False)
            Return lDT
        End Function

        ''' <summary>
        ''' Saving is fully delegated to prs_saveSampleTypeParameters for the given type id.
        ''' </summary>
        Public Sub SetSampleTypeParametersDT(pTypId As Integer, ByRef pDT As DataTable)
            prs_saveSampleTypeParameters(pTypId, pDT)
        End Sub

        Public Function GetEmailsDT() As DataTable
            Dim lDT As DataTable = prf_newEmailsDT()
            prs_loadEmails(lDT)
            Return lDT
        End Function

        ''' <summary>
        ''' Saving is fully delegated to prs_saveEmails.
        ''' </summary>
        Public Sub SetEmailsDT(ByRef pDT As DataTable)
            prs_saveEmails(pDT)
        End Sub

#End Region

#Region "Procedure per DataSet"

        ''' <summary>
        ''' Fills four named tables of one DataSet in turn. The search data is used in two places:
        ''' it goes to the project/subproject loader, and its SampleName filters analyses on
        ''' ana_descrizione.
        ''' </summary>
        Public Function GetProjectsDS(Optional pVisibility As String = "", Optional pAnalysisVisibility As String = "", Optional pExcludeClaristar As Boolean = False, Optional pSearchData As daDAQDBSFunctions.SearchData = Nothing) As DataSet
            Dim lDS As DataSet = prf_newProjectsDS()
            Dim lWhere As String

            prs_loadProjectsSubprojects(lDS.Tables("projectSubprojectTable"), pVisibility, 0, pSearchData)
            prs_loadSampleTypes(lDS.Tables("sampleTypeTable"), pExcludeClaristar)

            lWhere = ""

            If Not pSearchData Is Nothing Then
                If pSearchData.IsSearchSet() Then
                    ' Apostrophes are doubled and the name is wrapped in % wildcards; for example,
                    ' SampleName O'Neil gives ana_descrizione like '%O''Neil%'.
                    lWhere = "ana_descrizione like '%" & Replace(pSearchData.SampleName, "'", "''") & "%'"
                End If
            End If

            ' Unlike GetAnalysisDT, an empty lWhere is still passed on here. The last argument is
            ' True here, where GetAnalysisDT passes False.
            prs_loadAnalysis(lDS.Tables("analysisTable"), lWhere, pAnalysisVisibility, True)
            prs_loadSampleTypeParameters(0, lDS.Tables("sampleTypeParametersTable"), pExcludeClaristar)

            Return lDS
        End Function

        ''' <summary>
        ''' Builds the same sample type and sample type parameter tables as GetProjectsDS, but
        ''' without projects or analyses.
        ''' </summary>
        Public Function GetSampleTypesDS(Optional pExcludeClaristar As Boolean = False) As DataSet
            Dim lDS As DataSet = prf_newSampleTypeDS()
            prs_loadSampleTypes(lDS.Tables("sampleTypeTable"), pExcludeClaristar)
            prs_loadSampleTypeParameters(0, lDS.Tables("sampleTypeParametersTable"), pExcludeClaristar)

            Return lDS
        End Function

#End Region

    End Class

End Namespace
