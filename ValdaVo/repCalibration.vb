' Builds a Telerik calibration report for one device serial. The constructor writes the product
' name and version, loads a logo if one is found, and opens the database, with pr_enabled
' recording whether opening succeeded. The report's DataSource is cleared, so NeedDataSource runs
' at render time and fills the report from GetCalibrationsDT using the Serial parameter.
Partial Public Class repCalibration

    Protected pr_enabled As Boolean
    Protected pr_dbFunctions As TeltaVan.Devices.Data.daDAQDBSFunctions

    Public Sub New()

        Dim pl_DBLoc As String = SharedFunctions.GetDBPath

        InitializeComponent()

        Me.txtSW.Value = Application.ProductName & " " & Application.ProductVersion

        'Gestione logo
        If IO.File.Exists(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.CommonAppDataPath), "logo.gif")) = True Then
            ' Logo search order is gif then png beside CommonAppDataPath's parent folder, then gif
            ' then png beside the executable; the first existing file wins, and if none exists the
            ' picture stays unset.
            Me.pbLogo.Value = System.Drawing.Image.FromFile(IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.CommonAppDataPath), "logo.gif"))
        Else
            If IO.File.Exists(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.CommonAppDataPath), "logo.png")) = True Then
                Me.pbLogo.Value = System.Drawing.Image.FromFile(IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.CommonAppDataPath), "logo.png"))
            Else
                If IO.File.Exists(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.ExecutablePath), "logo.gif")) = True Then
                    Me.pbLogo.Value = System.Drawing.Image.FromFile(IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.ExecutablePath), "logo.gif"))
                Else
                    If IO.File.Exists(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.ExecutablePath), "logo.png")) = True Then
                        Me.pbLogo.Value = System.Drawing.Image.FromFile(IO.Path.Combine(System.IO.Path.GetDirectoryName(Application.ExecutablePath), "logo.png"))
                    End If
                End If
            End If
        End If

        'Abilitazione
        pr_enabled = False
        pr_dbFunctions = New TeltaVan.Devices.Data.daDAQDBSFunctions()
        If RabInfo.IsModuleEnabled("magic") Then pr_dbFunctions.AreaEnabled = False
        ' pr_enabled becomes True only when OpenDB returns True.
        If pr_dbFunctions.OpenDB(pl_DBLoc, "", "", "", "") = True Then pr_enabled = True

        Me.Report.DataSource = Nothing

    End Sub

    Private Sub repCalibration_NeedDataSource(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.NeedDataSource

        ' With no open database, no data source is assigned, so the report renders without rows.
        If pr_enabled = False Then Return

        Dim pl_serial As String = CStr((TryCast(sender, Telerik.Reporting.Processing.Report).Parameters("Serial").Value))
        Dim pl_DataTable As DataTable = pr_dbFunctions.GetCalibrationsDT(pl_serial)

        ' The table goes to the processing instance passed as sender, not to the report
        ' definition.
        TryCast(sender, Telerik.Reporting.Processing.Report).DataSource = pl_DataTable

    End Sub

End Class
