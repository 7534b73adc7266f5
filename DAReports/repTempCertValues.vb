' Builds a report of a certification's points, keyed by a "CertNumber" report parameter. SetPaths
' must run first: it opens the database and sets pr_enabled only when OpenDB succeeds. When
' Telerik raises NeedDataSource, the handler reads the certification's type to decide which sample
' and bath labels and text boxes are visible. It then binds the certification points to the report
' being processed. If the database did not open, the handler does nothing and no data is bound.
Imports System.Data.OleDb
Imports TeltaVan.Devices.Data
Imports TeltaVan.Data
Partial Public Class repTempCertValues
    Inherits Telerik.Reporting.Report

    ''' <summary>
    ''' True only after OpenDB succeeds in SetPaths; NeedDataSource does nothing while False.
    ''' </summary>
    Protected pr_enabled As Boolean
    Protected pr_dbFunctions As TeltaVan.Devices.Data.daDAQDBSFunctions
    Protected pr_dbPath As String
    ''' <summary>
    ''' Reset to "" on every NeedDataSource, so a missing certification, an empty table or a DBNull
    ''' type takes the branch that shows both column sets.
    ''' </summary>
    Protected pr_tipo As String

#Region "Properties/Propiedades"

    Public Sub SetPaths(ByVal pDBPath As String)
        Me.pr_dbPath = pDBPath
        ' Leaving DataSource as Nothing lets Telerik raise NeedDataSource at render time.
        Me.Report.DataSource = Nothing

        Me.pr_enabled = False
        Me.pr_dbFunctions = New TeltaVan.Devices.Data.daDAQDBSFunctions()

        If Me.pr_dbFunctions.OpenDB(Me.pr_dbPath, "", "", "", "") Then Me.pr_enabled = True

    End Sub
#End Region

    Private Sub repTempCertValues_NeedDataSource(sender As Object, e As System.EventArgs) Handles Me.NeedDataSource
        Dim dbFun As TeltaVan.Devices.Data.daDAQDBSFunctions
        Dim dtValues As DataTable
        Dim dtCert As DataTable
        Dim strCertNumber As String

        Me.pr_tipo = ""

        If Me.pr_enabled Then
            dbFun = Me.pr_dbFunctions

            ' The parameter is read from the processing instance passed as sender, not from this
            ' definition.
            strCertNumber = CStr(TryCast(sender, Telerik.Reporting.Processing.Report).Parameters("CertNumber").Value)

            dtCert = dbFun.GetCertification(strCertNumber)

            If dtCert IsNot Nothing Then

                If dtCert.Rows.Count > 0 Then
                    If Not IsDBNull(dtCert.Rows(0)("crt_tipo")) Then
                        Me.pr_tipo = CStr(dtCert.Rows(0)("crt_tipo"))
                    End If
                End If
            End If

            ' Exact, case-sensitive match: "Bath" would show both sets.
            If Me.pr_tipo = "sampl" Then
                Me.labSampleT.Visible = True
                Me.labSampleD.Visible = True
                Me.labBathT.Visible = False
                Me.labBathD.Visible = False

                Me.txtSampleT.Visible = True
                Me.txtSampleD.Visible = True
                Me.txtBathT.Visible = False
                Me.txtBathD.Visible = False
            ElseIf Me.pr_tipo = "bath" Then
                Me.labSampleT.Visible = False
                Me.labSampleD.Visible = False
                Me.labBathT.Visible = True
                Me.labBathD.Visible = True

                Me.txtSampleT.Visible = False
                Me.txtSampleD.Visible = False
                Me.txtBathT.Visible = True
                Me.txtBathD.Visible = True
            Else
                Me.labSampleT.Visible = True
                Me.labSampleD.Visible = True
                Me.labBathT.Visible = True
                Me.labBathD.Visible = True

                Me.txtSampleT.Visible = True
                Me.txtSampleD.Visible = True
                Me.txtBathT.Visible = True
                Me.txtBathD.Visible = True
            End If

            dtValues = dbFun.GetCertificationPoints(strCertNumber)
            TryCast(sender, Telerik.Reporting.Processing.Report).DataSource = dtValues
        End If

    End Sub

End Class
