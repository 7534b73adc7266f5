' Telerik report holding protected state: a function string, forecast-display and enabled flags, a
' database-functions object and a result DataTable.
Partial Public Class repAnalysis
    Inherits Telerik.Reporting.Report

    Protected pr_function As String
    Protected pr_displayForecast As Boolean
    Protected pr_enabled As Boolean
    Protected pr_dbFunctions As TeltaVan.Devices.Data.daDAQDBSFunctions
    Protected pr_resultdt As DataTable

End Class
