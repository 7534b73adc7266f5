' Builds a Telerik certificate report. The constructor picks a yearly certification logo, opens
' the database and passes its path to two subreports. The NeedDataSource handler later fills the
' report using the certificate-number and password parameters. If the database open fails, the
' flag it sets stays False and the report gets no data.
Imports Telerik.Reporting
Imports Telerik.Reporting.Drawing
Imports TeltaVan.Devices.Data

Partial Public Class repCertTemp
    ''' <summary>
    ''' Set only when OpenDB succeeds; NeedDataSource loads nothing while it is False.
    ''' </summary>
    Protected pr_enabled As Boolean
    Protected pr_dbFunctions As daDAQDBSFunctions
    Public Sub New()
        Dim strDBPath As String = SharedFunctions.GetDBPath()
        InitializeComponent()

        ' The offset from 2016 selects the logo: in 2019 the offset is 3, which picks the 2019
        ' resource. Years before 2016 or after 2030 reach Case Else and hide the picture box.
        Select Case Year(Today) - 2016
            Case 0
                pbCertLogo.Value = My.Resources.Logo_Certificazione_ISO_2016
            Case 1
                pbCertLogo.Value = My.Resources.Logo_Certificazione_ISO_2017
            Case 2
                pbCertLogo.Value = My.Resources.Logo_Certificazione_ISO_2018
            Case 3
                pbCertLogo.Value = My.Resources.Logo_Certificazione_ISO_2019
            Case 4
                pbCertLogo.Value = My.Resources.Logo_Certificazione_ISO_2020
            Case 5
                pbCertLogo.Value = My.Resources.Logo_Certificazione_ISO_2021
            Case 6
                pbCertLogo.Value = My.Resources.Logo_Certificazione_ISO_2022
            Case 7
                pbCertLogo.Value = My.Resources.Logo_Certificazione_ISO_2023
            Case 8
                pbCertLogo.Value = My.Resources.Logo_Certificazione_ISO_2024
            Case 9
                pbCertLogo.Value = My.Resources.Logo_Certificazione_ISO_2025
            Case 10
                pbCertLogo.Value = My.Resources.Logo_Certificazione_ISO_2026
            Case 11
                pbCertLogo.Value = My.Resources.Logo_Certificazione_ISO_2027
            Case 12
                pbCertLogo.Value = My.Resources.Logo_Certificazione_ISO_2028
            Case 13
                pbCertLogo.Value = My.Resources.Logo_Certificazione_ISO_2029
            Case 14
                pbCertLogo.Value = My.Resources.Logo_Certificazione_ISO_2030
            Case Else
                pbCertLogo.Visible = False
        End Select

        pr_enabled = False
        pr_dbFunctions = New daDAQDBSFunctions
        If RabInfo.IsModuleEnabled("magic") Then
        End If
        If pr_dbFunctions.OpenDB(strDBPath, "", "", "", "") Then
            pr_enabled = True
            RepTempCertGraphic1.SetPaths(strDBPath)
            RepTempCertValues1.SetPaths(strDBPath)
        End If
        ' Clearing the data source makes the engine raise NeedDataSource, so the handler below
        ' supplies the data.
        Me.Report.DataSource = Nothing
    End Sub

    Private Sub repCertTemp_NeedDataSource(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.NeedDataSource

        If pr_enabled = True Then
            Dim strNumber As String
            Dim strPassword As String

            ' Parameters are read from the processing report passed as sender, not from this
            ' definition object.
            strNumber = CStr(TryCast(sender, Telerik.Reporting.Processing.Report).Parameters("CertNumber").Value)
            strPassword = CStr(TryCast(sender, Telerik.Reporting.Processing.Report).Parameters("UserPwd").Value)

            ' pbFirma gets a signature only when the password matches an admin user; otherwise it
            ' is left unchanged.
            Dim currentUser As RabInfo.AdminUser = RabInfo.GetAdminUser(strPassword)
            If currentUser IsNot Nothing Then
                pbFirma.Value = currentUser.UserSign
            End If

            Dim dt As DataTable = pr_dbFunctions.GetCertification(strNumber)
            ' The table is bound to the processing instance that is actually rendered.
            TryCast(sender, Telerik.Reporting.Processing.Report).DataSource = dt
        End If
    End Sub

End Class
