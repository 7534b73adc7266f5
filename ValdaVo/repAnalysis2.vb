' Declares the protected fields of a partial Telerik report: a function string, two flags, a
' daDAQDBSFunctions helper and a result DataTable.
Imports Telerik.Reporting
Imports Telerik.Reporting.Drawing

Partial Public Class repAnalysis2
    Inherits Telerik.Reporting.Report

#Region " Variables "

    Protected pr_function As String
    Protected pr_displayForecast As Boolean
    Protected pr_enabled As Boolean

    Protected pr_dbFunctions As TeltaVan.Devices.Data.daDAQDBSFunctions
    Protected pr_resultdt As DataTable

#End Region

End Class
