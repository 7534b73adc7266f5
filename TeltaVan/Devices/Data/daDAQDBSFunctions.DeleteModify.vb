' Deletes, hides, renames and re-parents project and analysis rows through the shared driver
' pr_dbDriver and connection pr_dbConn; every public method here does nothing and returns False
' when pr_dbEnabled is off. SQL is built by concatenating integer ids with values formatted by the
' driver's SQLTextFormat and SQLBoolFormat helpers. DeleteProject and ChangeProject group their
' multi-step changes in one driver transaction that is rolled back when a step fails. The
' single-statement updates run with no transaction (Nothing). Most failures become a False result
' rather than an exception.
Imports TeltaVan.Collections
Imports DA.Interfaces.Devices.Data
Imports DA.Interfaces
Imports DA.Interfaces.Base
Imports DA.Err
Imports DA.Publisher
Imports TeltaVan.Data
Imports TeltaVan.DBDrivers

Namespace Devices.Data

    Partial Public Class daDAQDBSFunctions

#Region "Metodi di Delete"

        ''' <summary>
        ''' Removes a project and its sub-projects. When pDeleteAnalysis is True, it first removes
        ''' the project's analyses and their sample links. Otherwise it refuses, returning False,
        ''' while any analysis still points at the project. True is returned only after the final
        ''' commit.
        ''' </summary>
        Public Function DeleteProject(ByVal pProId As Integer, ByVal pDeleteAnalysis As Boolean) As Boolean
            'INIT VAR
            Dim strsql As String
            Dim result As Boolean = False
            Dim rs As IDataReader = Nothing
            Dim Transaction As Object = Nothing

            'EXECUTE
            If pr_dbEnabled Then

                If pDeleteAnalysis Then
                    Try
                        ' The transaction opens before the analysis deletes so they commit or roll
                        ' back together with the later sub-project and project deletes.
                        pr_dbDriver.BeginTransaction(pr_dbConn, Transaction)
                    Catch ex As Exception
                        Return False
                    End Try

                    Try
                        ' Sample links are deleted before analisi because they reach pro_id only
                        ' through the join on ana_id, so once the analisi rows are gone the join
                        ' would match nothing.
                        strsql = pr_dbDriver.GetDeleteQuery("analisi_campione", "analisi_campione inner join analisi on analisi_campione.ana_id = analisi.ana_id", "pro_id = " & pProId)
                        pr_dbDriver.ExecuteSql(pr_dbConn, strsql, Transaction)
                        strsql = pr_dbDriver.GetDeleteQuery("analisi", "analisi", "pro_id = " & pProId)
                        pr_dbDriver.ExecuteSql(pr_dbConn, strsql, Transaction)
                    Catch ex As Exception
                        pr_dbDriver.RollbackTransaction(Transaction)
                        Return False
                    End Try

                Else
                    Try
                        ' This is an existence probe: any returned row means the project still has
                        ' analyses, so deletion stops before any transaction is opened.
                        strsql = "SELECT 1 FROM analisi WHERE pro_id = " & pProId
                        pr_dbDriver.SelectSql(pr_dbConn, strsql, Nothing, rs)
                        If (rs.Read) Then
                            rs.Close()
                            Return False
                        Else
                            rs.Close()
                            ' The transaction starts only after the reader is closed, so both
                            ' branches reach the sub-project delete with an open Transaction.
                            pr_dbDriver.BeginTransaction(pr_dbConn, Transaction)
                        End If
                    Catch ex As Exception
                        Return False
                    End Try
                End If

                Try
                    ' Sub-projects are removed before the project row, inside the same
                    ' transaction, so a failure here leaves the project untouched.
                    strsql = pr_dbDriver.GetDeleteQuery("sottoprogetto", "sottoprogetto", "pro_id = " & pProId)
                    pr_dbDriver.ExecuteSql(pr_dbConn, strsql, Transaction)
                Catch ex As Exception
                    pr_dbDriver.RollbackTransaction(Transaction)
                    Return False
                End Try

                Try
                    strsql = pr_dbDriver.GetDeleteQuery("progetto", "progetto", "pro_id = " & pProId)
                    pr_dbDriver.ExecuteSql(pr_dbConn, strsql, Transaction)
                    'DONE
                    pr_dbDriver.CommitTransaction(Transaction)
                    ' The result is set only after the commit has succeeded.
                    result = True
                Catch ex As Exception
                    pr_dbDriver.RollbackTransaction(Transaction)
                    Return False
                End Try

            End If

            'RETURN VALUE
            Return result
        End Function

#End Region

#Region "Metodi di Modify"

        ''' <summary>
        ''' Sets the hidden flag on a project that is currently visible. It also returns True when
        ''' the project does not exist or is already hidden, because that path only closes the
        ''' reader.
        ''' </summary>
        Public Function HideProject(ByVal pProId As Integer) As Boolean
            Dim result As Boolean = False
            Dim rs As IDataReader = Nothing
            Dim sqlstring As String = ""

            If pr_dbEnabled Then
                sqlstring = "SELECT 1 FROM progetto WHERE pro_id = " & pProId & " and pro_nascosto = " & pr_dbDriver.SQLBoolFormat(False)
                Try
                    pr_dbDriver.SelectSql(pr_dbConn, sqlstring, Nothing, rs)

                Catch ex As Exception
                    'add column
                    pr_dbDriver.ExecuteSql(pr_dbConn, "ALTER TABLE progetto ADD pro_nascosto smallint not null default 0", Nothing)
                    ' Every existing row gets an explicit not-hidden value before the select is
                    ' retried. Exceptions in this catch path are not caught and reach the caller.
                    pr_dbDriver.ExecuteSql(pr_dbConn, "UPDATE progetto SET pro_nascosto = 0", Nothing)
                    pr_dbDriver.SelectSql(pr_dbConn, sqlstring, Nothing, rs)

                End Try

                ' A row means the project exists and is still visible, and only then is the update
                ' issued.
                If rs.Read() Then
                    rs.Close()
                    'HIDE
                    Try
                        sqlstring = "UPDATE progetto SET pro_nascosto = " & pr_dbDriver.SQLBoolFormat(True) & " WHERE pro_id = " & pProId
                        pr_dbDriver.ExecuteSql(pr_dbConn, sqlstring, Nothing)
                    Catch ex As Exception
                        Return False
                    End Try
                Else
                    rs.Close()
                End If

                ' Reached both after hiding and when nothing matched. The only False inside this
                ' block comes from a failed update.
                result = True
            End If

            'RETURN VALUE
            HideProject = result
        End Function

        ''' <summary>
        ''' Writes the same text into both pro_codice and pro_descrizione.
        ''' </summary>
        Public Function RenameProject(ByVal pProId As Integer, ByVal pProjectName As String) As Boolean
            Dim result As Boolean = False
            Dim strSql As String

            If pr_dbEnabled Then
                ' The "> """ test rejects empty names, and because VB compares a Nothing string as
                ' empty, it rejects Nothing too.
                If (pProjectName > "") Then

                    'PROJECT
                    strSql = "UPDATE progetto SET" & _
                                    " pro_codice = " & pr_dbDriver.SQLTextFormat(pProjectName) & "," & _
                                    " pro_descrizione = " & pr_dbDriver.SQLTextFormat(pProjectName) & _
                                    " WHERE pro_id = " & pProId

                    Try
                        pr_dbDriver.ExecuteSql(pr_dbConn, strSql, Nothing)
                        ' True means the statement ran without error, even if no row had this
                        ' pro_id.
                        result = True
                    Catch ex As Exception

                    End Try

                End If
            End If

            'RETURN VALUE
            RenameProject = result

        End Function

        ''' <summary>
        ''' Changes only ana_descrizione; the analysis keeps its project.
        ''' </summary>
        Public Function RenameAnalysis(ByVal pAnaId As Integer, ByVal pSampleName As String) As Boolean
            Dim result As Boolean = False
            Dim strSql As String

            If pr_dbEnabled Then
                If (pSampleName > "") Then

                    'ANALYSIS
                    strSql = "UPDATE analisi SET" & _
                            " ana_descrizione = " & pr_dbDriver.SQLTextFormat(pSampleName) & _
                            " WHERE ana_id = " & pAnaId

                    Try
                        pr_dbDriver.ExecuteSql(pr_dbConn, strSql, Nothing)
                        ' As in RenameProject, success does not require that a row matched.
                        result = True
                    Catch ex As Exception

                    End Try

                End If
            End If

            'RETURN VALUE
            RenameAnalysis = result

        End Function

        ''' <summary>
        ''' Moves analysis pAnaId to the project whose pro_codice equals pProjectCode, creating that
        ''' project when none matches. For example, with code "P7" missing and a highest pro_id of
        ''' 40 after the insert, the analysis ends up with pro_id 40.
        ''' </summary>
        Public Function ChangeProject(ByVal pAnaId As Integer, ByVal pProjectCode As String) As Boolean

            'INIT VAR
            Dim strsql As String, Proid As Integer
            Dim result As Boolean = False
            Dim rs As IDataReader = Nothing
            Dim Transaction As Object = Nothing

            'EXECUTE
            If pr_dbEnabled AndAlso pProjectCode > "" Then

                'PROJECT
                strsql = "SELECT pro_id FROM progetto WHERE pro_codice = " & pr_dbDriver.SQLTextFormat(pProjectCode)

                Try
                    ' Only the first matching row is read. No row leaves Proid at 0, which
                    ' triggers creation below.
                    pr_dbDriver.SelectSql(pr_dbConn, "SELECT pro_id FROM progetto WHERE pro_codice = " & pr_dbDriver.SQLTextFormat(pProjectCode), Nothing, rs)
                Catch ex As Exception
                    Return False
                End Try

                If (rs.Read()) Then
                    Proid = rs.GetInt32(0)
                Else : Proid = 0
                End If

                rs.Close()

                If Proid = 0 Then

                    ' BeginTransaction sits outside the Try, so a failure here reaches the caller.
                    pr_dbDriver.BeginTransaction(pr_dbConn, Transaction)

                    Try
                    Try
                        pr_dbDriver.ExecuteSql(pr_dbConn, "INSERT INTO progetto (pro_descrizione,pro_codice,pro_tempoInserimento) VALUES(" & _
                                                         pr_dbDriver.SQLTextFormat(pProjectCode) & "," & _
                                                         pr_dbDriver.SQLTextFormat(pProjectCode) & "," & _
                                                         pr_dbDriver.GetFunction("NOW") & ")", Transaction)
                    Catch ex As Exception

                        ' If the plain insert fails, the retry supplies pro_id itself as one past
                        ' the current maximum: a maximum of 40 inserts 41. If the maximum read
                        ' gives 0, no row is inserted by the retry.
                        pr_dbDriver.SelectSql(pr_dbConn, "SELECT max(pro_id) FROM progetto", Transaction, rs)
                        If (rs.Read()) Then Proid = rs.GetInt32(0)
                        rs.Close()
                        If Proid > 0 Then
                            pr_dbDriver.ExecuteSql(pr_dbConn, "INSERT INTO progetto (pro_id,pro_descrizione,pro_codice,pro_tempoInserimento) VALUES(" & _
                                                                            Proid + 1 & "," & _
                                                                            pr_dbDriver.SQLTextFormat(pProjectCode) & "," & _
                                                                            pr_dbDriver.SQLTextFormat(pProjectCode) & "," & _
                                                                            pr_dbDriver.GetFunction("NOW") & ")", Transaction)
                        End If

                    End Try

                    ' The new project's id is read back as max(pro_id) within the same
                    ' transaction, so it is the highest id at that moment.
                    pr_dbDriver.SelectSql(pr_dbConn, "SELECT max(pro_id) FROM progetto", Transaction, rs)
                    If (rs.Read()) Then Proid = rs.GetInt32(0)
                    rs.Close()
                    pr_dbDriver.CommitTransaction(Transaction)
                    Catch ex As Exception
                        pr_dbDriver.RollbackTransaction(Transaction)
                        Return False
                    End Try
                End If

                ' The update runs after the commit and outside the transaction. If it fails, a
                ' newly created project remains and the method returns False.
                strsql = "UPDATE analisi SET pro_id = " & Proid & " WHERE ana_id = " & pAnaId

                Try
                    pr_dbDriver.ExecuteSql(pr_dbConn, strsql, Nothing)
                    result = True
                Catch ex As Exception

                End Try

            End If

            'RETURN VALUE
            Return result

        End Function

#End Region

    End Class

End Namespace
