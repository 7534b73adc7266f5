' Builds a Telerik report listing the cells stored for one serial number in an evaluation
' database. The constructor writes the product name and version, loads a logo if one is found, and
' opens the database, recording success in pr_enabled. When the report needs data, the handler
' reads the "Serial" parameter and binds the table returned for it, but only if the database
' opened.
Imports System.ComponentModel
Imports Telerik.Reporting
Imports Telerik.Reporting.Drawing
Imports TeltaVan.Devices

''' <summary>
''' Summary description for repCells.
''' </summary>
Partial Public Class repCells

    Inherits Telerik.Reporting.Report

    ''' <summary>
    ''' True only after OpenDB succeeds in the constructor; while it is False the data handler binds
    ''' nothing, so the report renders without rows.
    ''' </summary>
    Protected pr_enabled As Boolean
    Protected pr_dbFunctions As Data.daDAQDBSFunctions  'Evaluation database functions

    Public Sub New()
        MyBase.New()

        Dim l_dbPath As String = SharedFunctions.GetDBPath()

        'This call is required by the Telerik Report Designer.
        InitializeComponent()
        txtSW.Value = Application.ProductName & " " & Application.ProductVersion
        ' Logo search order is gif then png in the parent folder of the common application data
        ' path, then gif then png beside the executable; the first existing file wins, and if none
        ' exists the picture stays unset.
        If (System.IO.File.Exists(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.CommonAppDataPath), "logo.gif"))) Then
            pbLogo.Value = Bitmap.FromFile(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.CommonAppDataPath), "logo.gif"))
        ElseIf (System.IO.File.Exists(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.CommonAppDataPath), "logo.png"))) Then
            pbLogo.Value = Bitmap.FromFile(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.CommonAppDataPath), "logo.png"))
        ElseIf (System.IO.File.Exists(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.ExecutablePath), "logo.gif"))) Then
            pbLogo.Value = Bitmap.FromFile(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.ExecutablePath), "logo.gif"))
        ElseIf (System.IO.File.Exists(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.ExecutablePath), "logo.png"))) Then
            pbLogo.Value = Bitmap.FromFile(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.ExecutablePath), "logo.png"))
        End If

        'database
        pr_enabled = False
        pr_dbFunctions = New Data.daDAQDBSFunctions

        ' When the "magic" module is enabled, AreaEnabled is cleared before the database is
        ' opened.
        If RabInfo.IsModuleEnabled("magic") Then
            pr_dbFunctions.AreaEnabled = False
        End If

        If (pr_dbFunctions.OpenDB(l_dbPath, "", "", "", "")) Then
            pr_enabled = True
        End If

        ' With no data source set, Telerik raises NeedDataSource at processing time, which is
        ' where the cells table is supplied.
        Me.Report.DataSource = Nothing

    End Sub

    Private Sub repCells_NeedDataSource(sender As Object, e As EventArgs) Handles Me.NeedDataSource
        If pr_enabled Then

            ' The sender is the processing report instance, so the parameter value and the bound
            ' table belong to this run rather than to the report definition.
            Dim l_serial As String = CStr(TryCast(sender, Telerik.Reporting.Processing.Report).Parameters("Serial").Value)
            Dim l_cellsDT As System.Data.DataTable = pr_dbFunctions.GetCellsDT(l_serial)

            TryCast(sender, Telerik.Reporting.Processing.Report).DataSource = l_cellsDT

        End If

    End Sub
End Class
