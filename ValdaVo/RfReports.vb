' Handles the report viewer's export event. For an Excel export of a repAnalysis report it first
' switches on the DisplayDetails parameter, and then it replaces the page settings for every
' export.
Imports Telerik.Reporting
Imports Telerik.Reporting.Drawing
Imports System.Drawing.Printing
Imports Telerik.ReportViewer.WinForms
Public Class RfReports
    Private Sub rpvReports_Export(ByVal sender As Object, ByVal args As Telerik.ReportViewer.WinForms.ExportEventArgs) Handles rpvReports.Export
         
            If args.RenderingExtension = "Excel" Then
                If TypeOf rpvReports.Report Is repAnalysis Then
                    DirectCast(rpvReports.Report, repAnalysis).ReportParameters("DisplayDetails").Value = True
                End If
            End If
            Dim pd As New PrinterSettings
            ' Margins are in hundredths of an inch (left, right, top, bottom), so this gives 0.59
            ' inch on the left and 0.39 inch on the other sides.
            pd.DefaultPageSettings.Margins = New Margins(59, 39, 39, 39)
            rpvReports.Report.PageSettings = New Telerik.Reporting.Drawing.PageSettings(pd.DefaultPageSettings, pd)
             
    End Sub
End Class
