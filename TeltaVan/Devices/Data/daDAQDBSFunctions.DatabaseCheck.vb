Namespace Devices.Data
Partial Public Class daDAQDBSFunctions

    ''' <summary>
    ''' Brings an older database up to the structure the queries use: every table and column
    ''' that the code adds elsewhere with ALTER TABLE is probed with a "WHERE 1=2" select and
    ''' created when the probe fails. Existing tables and columns are left as they are.
    ''' </summary>
    Protected Sub prs_checkDB()
        If Not pr_dbEnabled Then Exit Sub

        prs_checkDBTable("emails", "CREATE TABLE emails (ema_email varchar(255) not null, ema_name varchar(255) null)")
        prs_checkDBTable("tipologiaAnalisiParametri", "CREATE TABLE tipologiaAnalisiParametri (tip_id int not null, tip_visualizzazione varchar(255) null, ana_tipo varchar(50) null, " & _
                         "tip_YRif1 decimal(9,2) null, tip_YRif2 decimal(9,2) null, tip_YRif3 decimal(9,2) null, tip_YRif4 decimal(9,2) null, tip_YRif5 decimal(9,2) null, " & _
                         "tip_coloreBanda1 int null, tip_coloreBanda2 int null, tip_coloreBanda3 int null, tip_coloreBanda4 int null, " & _
                         "tip_testoBanda1 varchar(255) null, tip_testoBanda2 varchar(255) null, tip_testoBanda3 varchar(255) null, tip_testoBanda4 varchar(255) null, " & _
                         "tip_minX decimal(9,2) null, tip_maxX decimal(9,2) null, tip_sampletime int null, tip_samplememories int null)")

        prs_checkDBColumn("analisi", "ana_nascosta", "ALTER TABLE analisi ADD ana_nascosta smallint not null default 0")
        prs_checkDBColumn("analisi", "ana_simstabilab", "ALTER TABLE analisi ADD ana_simstabilab bit default 0")
        prs_checkDBColumn("progetto", "pro_nascosto", "ALTER TABLE progetto ADD pro_nascosto smallint not null default 0")
        prs_checkDBColumn("calibrazione", "cal_conduttivitaPrec", "alter table calibrazione add cal_conduttivitaPrec decimal(9,2) null")
        prs_checkDBColumn("calibrazione", "cal_conduttivitaSucc", "alter table calibrazione add cal_conduttivitaSucc decimal(9,2) null")
        prs_checkDBColumn("device", "dev_top", "alter table device add dev_top decimal(9,2) null")
        prs_checkDBColumn("device", "dev_left", "alter table device add dev_left decimal(9,2) null")
        prs_checkDBColumn("device", "dev_nome", "alter table device add dev_nome varchar(255) null")
        prs_checkDBColumn("device", "dev_dosatore", "alter table device add dev_dosatore bit default 0")
        prs_checkDBColumn("device", "dev_fattoreCorrezioneMin", "alter table device add dev_fattoreCorrezioneMin decimal(5,2)")
        prs_checkDBColumn("device", "dev_fattoreCorrezioneMax", "alter table device add dev_fattoreCorrezioneMax decimal(5,2)")
        prs_checkDBColumn("device", "dev_simstabilab", "ALTER TABLE device ADD dev_simstabilab bit default 0")
        prs_checkDBColumn("tipologiaAnalisiParametri", "tip_sampletime", "ALTER TABLE tipologiaAnalisiParametri ADD tip_sampletime int null")
        prs_checkDBColumn("tipologiaAnalisiParametri", "tip_samplememories", "ALTER TABLE tipologiaAnalisiParametri ADD tip_samplememories int null")
    End Sub

    ''' <summary>
    ''' Creates the table with pCreateSql when selecting from it fails. A table that the database
    ''' does not hold at all and cannot create is skipped.
    ''' </summary>
    Private Sub prs_checkDBTable(ByVal pTable As String, ByVal pCreateSql As String)
        Dim lReader As IDataReader = Nothing
        Try
            pr_dbDriver.SelectSql(pr_dbConn, "SELECT * FROM " & pTable & " WHERE 1=2", Nothing, lReader)
            lReader.Close()
        Catch ex As Exception
            Try
                pr_dbDriver.ExecuteSql(pr_dbConn, pCreateSql, Nothing)
            Catch ex2 As Exception
                WriteLog("WARNING", "prs_checkDB", ex2.Message)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Adds the column with pAlterSql when selecting it fails while its table exists. A table
    ''' that is missing too is left alone.
    ''' </summary>
    Private Sub prs_checkDBColumn(ByVal pTable As String, ByVal pColumn As String, ByVal pAlterSql As String)
        Dim lReader As IDataReader = Nothing
        Try
            pr_dbDriver.SelectSql(pr_dbConn, "SELECT " & pColumn & " FROM " & pTable & " WHERE 1=2", Nothing, lReader)
            lReader.Close()
        Catch ex As Exception
            Try
                pr_dbDriver.SelectSql(pr_dbConn, "SELECT * FROM " & pTable & " WHERE 1=2", Nothing, lReader)
                lReader.Close()
            Catch exTable As Exception
                Exit Sub
            End Try
            Try
                pr_dbDriver.ExecuteSql(pr_dbConn, pAlterSql, Nothing)
            Catch ex2 As Exception
                WriteLog("WARNING", "prs_checkDB", ex2.Message)
            End Try
        End Try
    End Sub

End Class
End Namespace
