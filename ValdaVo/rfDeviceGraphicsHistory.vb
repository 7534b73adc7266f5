Imports DA.Devices
Imports DA.Temp70Interfaces
Imports TeltaVan

Public Class rfDeviceGraphicsHistory
    ''' <summary>
    ''' Wrapped daDeviceGraphic that every public member and event handler forwards to; it is
    ''' created in the constructor, so none of them may run before construction ends.
    ''' </summary>
    Private pr_deviceGraphic As daDeviceGraphic

    Public Sub AddNewData(ByVal pDevice As String, ByRef pData As SharedFunctions.TestData)
        Me.Cursor = Cursors.WaitCursor
        Me.pr_deviceGraphic.AddNewData(pDevice, pData)
        Me.Cursor = Cursors.Default
    End Sub
    Public Sub AddNewNote(ByVal pDevice As String, ByRef pNote As SharedFunctions.TestNote)
        Me.Cursor = Cursors.WaitCursor
        Me.pr_deviceGraphic.AddNewNote(pDevice, pNote)
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Only the setter shows the wait cursor while the wrapped object takes the new history; the
    ''' getter returns its value directly.
    ''' </summary>
    Public Property HistoryDeviceData() As daDeviceTests
        Get
            Return Me.pr_deviceGraphic.HistoryDeviceData
        End Get
        Set(ByVal pHistoryDeviceData As daDeviceTests)
            Me.Cursor = Cursors.WaitCursor
            Me.pr_deviceGraphic.HistoryDeviceData = pHistoryDeviceData
            Me.Cursor = Cursors.Default
        End Set
    End Property

    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata InitializeComponent().
        Me.pr_deviceGraphic = New daDeviceGraphic(Me.ugTemperatureData, Me.rtbeStartTime, Me.rleStartTime, Me.rddlNote)

    End Sub

    ''' <summary>
    ''' Each change of the start-time editor makes the wrapped object rerun ChangeStartTime with 0.
    ''' </summary>
    Private Sub rtbeStartTime_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rtbeStartTime.ValueChanged
        Me.Cursor = Cursors.WaitCursor
        Me.pr_deviceGraphic.ChangeStartTime(0)
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub rbReport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles rbReport.Click
        ' Landscape is set first so the preview opened next uses it.
        Me.ugTemperatureData.rchGraphic.Printing.PrintDocument.DefaultPageSettings.Landscape = True
        Me.ugTemperatureData.rchGraphic.Printing.PrintChart(Telerik.WinControls.UI.ChartPrintOptions.ShowPrintPreviewDialog)
    End Sub
End Class
