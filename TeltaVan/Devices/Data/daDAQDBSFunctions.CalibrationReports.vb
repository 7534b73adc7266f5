' Turns DataTable query results into lists of report objects for analysis samples, cells,
' calibrations, certifications and certification points, and holds a sample-name search filter.
' Each shared Get function walks the table's rows in order, copies named columns into a new object
' and returns the list. Only the analysis-sample function drops rows, keeping one per half hour.
' The certification point builder also derives two temperature differences from the primary
' reading. SearchData escapes a sample name by doubling certain characters when it is assigned.
Imports System.Data

Namespace Devices.Data
Partial Public Class daDAQDBSFunctions

#Region "Scheduling Routines"
#Region "Related Types"
    Partial Public Class ReportStabilabAnalysisSamples
        ''' <summary>
        ''' Keeps the first row of each 30-minute window, counted from the first row's SampleTime,
        ''' plus the final row, and converts each kept row into a ReportAnalysisSample. An empty
        ''' table fails at Rows(0), and pStartMeasure must be nonzero for the percentage.
        ''' </summary>
        Public Shared Function GetReportDITAnalysisSamples(ByVal pSampleTime As Integer, ByVal pStartMeasure As Decimal, ByRef pSamplesDT As DataTable) As List(Of TeltaVan.Devices.Data.daDAQDBSFunctions.ReportAnalysisSample)
            ' INSERISCO SOLO OGNI 1/2 ORA, quindi garantisco 48 campioni al giorno
            ' per una corsa di 14 gg ho disponibili 672 campioni.
            Dim samplesList As New List(Of TeltaVan.Devices.Data.daDAQDBSFunctions.ReportAnalysisSample)
            Dim startTime As Date
            Dim lastPointer As Integer
            Dim samplePointer As Integer
            Dim dsize As Integer
            Dim fil As DataRow
            Dim aSample As ReportAnalysisSample
            Dim numberOfSamples As Integer
            Dim totalSamples As Integer

            ' Every offset below is measured from this first row, so rows are expected in
            ' ascending SampleTime order; a row whose window is not past the last kept one is
            ' skipped.
            startTime = pSamplesDT.Rows(0)("SampleTime")

            lastPointer = -1
            ' Window width in seconds, 30 × 60 = 1800.
            numberOfSamples = 30 * 60 ' 30 minuti
            totalSamples = 0

            For Each fil In pSamplesDT.Rows
                dsize = DateDiff(DateInterval.Second, startTime, fil("SampleTime"))
                ' Integer division gives the window index: rows at 0, 900, 1800, 2000 and 3700
                ' seconds get indexes 0, 0, 1, 1 and 2, so the rows at 0, 1800 and 3700 are kept.
                samplePointer = dsize \ numberOfSamples
                totalSamples = totalSamples + 1
                ' non permetto codice uscita utilizzando anche flag totalRecord < RecordCount
                If (samplePointer > lastPointer) OrElse (totalSamples >= pSamplesDT.Rows.Count) Then
                    ' Storing the index makes later rows in the same window fail the first test.
                    lastPointer = samplePointer
                    aSample = New ReportAnalysisSample

                    aSample.anaId = fil("anaId")
                    ' Elapsed minutes since the first row; / is floating division, so 90 seconds
                    ' gives 1.5 before conversion to the property's type.
                    aSample.Sequence = dsize / 60
                    aSample.MCMeasure = fil("MCMeasure")
                    ' Temperature and MCTemperature are both filled from the MCTemperature column.
                    aSample.Temperature = fil("MCTemperature")
                    aSample.MCTemperature = fil("MCTemperature")
                    ' Drop from the start measure as a percentage, rounded to two decimals by
                    ' scaling by 100, applying CInt and dividing back: start 300 and measure
                    ' 199.99 give 33.336667, then 3333.6667, CInt 3334, result 33.34. CInt rounds
                    ' halves to even.
                    aSample.Percentage = CInt((100 - ((fil("MCMeasure") * 100) / pStartMeasure)) * 100) / 100
                    samplesList.Add(aSample)

                End If
            Next
            Return samplesList
        End Function
    End Class
    Public Class ReportCells
        Public Property Code As String
        Public Property Serial As String
        Public Property StartDate As Date
        Public Property EndDate As Date
        Public Property Costant As Decimal
        Public Property SATCount As Integer
        Public Property MCOCount As Integer
        Public Property MCLCount As Integer
        Public Property Version As String
        ''' <summary>
        ''' Copies each row into a ReportCells in table order; the non-generic IList returned wraps
        ''' a List(Of ReportCells). A DBNull in any copied column fails the conversion and aborts
        ''' the whole call.
        ''' </summary>
        Public Shared Function GetReportCells(ByRef pCellsDT As DataTable) As IList
            Dim cellsList As New List(Of ReportCells)
            Dim rep As ReportCells
            For Each daRow As DataRow In pCellsDT.Rows
                rep = New ReportCells
                rep.Code = daRow("Code")
                rep.Serial = daRow("Serial")
                rep.StartDate = daRow("StartDate")
                rep.EndDate = daRow("EndDate")
                rep.Costant = daRow("Costant")
                rep.SATCount = daRow("SATCount")
                rep.MCOCount = daRow("MCOCount")
                rep.MCLCount = daRow("MCLCount")
                rep.Version = daRow("Version")
                cellsList.Add(rep)
            Next
            Return cellsList
        End Function
    End Class
    Public Class ReportCalibrations
        Public Property Id As Integer
        Public Property Serial As String
        Public Property StartDate As Date
        Public Property EndDate As Date
        Public Property CellSerial As String
        Public Property CellPercentage As Decimal
        Public Property CalibrationOK As Boolean
        Public Property SampleTemperature As Decimal
        Public Property SampleCalBefore As Decimal
        Public Property SampleCalAfter As Decimal
        ''' <summary>
        ''' Uses the same one-row, one-object copy for calibrations; a DBNull in any column throws
        ''' rather than leaving a default.
        ''' </summary>
        Public Shared Function GetReportCalibrations(ByRef pCalibrationsDT As DataTable) As IList
            Dim calibrationsList As New List(Of ReportCalibrations)
            Dim rep As ReportCalibrations
            For Each daRow As DataRow In pCalibrationsDT.Rows
                rep = New ReportCalibrations
                rep.Id = daRow("Id")
                rep.Serial = daRow("Serial")
                rep.StartDate = daRow("StartDate")
                rep.EndDate = daRow("EndDate")
                rep.CellSerial = daRow("CellSerial")
                rep.CellPercentage = daRow("CellPercentage")
                rep.CalibrationOK = daRow("CalibrationOK")
                rep.SampleTemperature = daRow("SampleTemperature")
                rep.SampleCalBefore = daRow("SampleCalBefore")
                rep.SampleCalAfter = daRow("SampleCalAfter")
                calibrationsList.Add(rep)
            Next
            Return calibrationsList
        End Function
    End Class
    Public Class ReportCertifications
        Public Property crt_certificato As String
        Public Property crt_fornitore As String
        Public Property crt_cliente As String
        Public Property crt_indirizzo As String
        Public Property crt_tecnico As String
        Public Property crt_tempAmbiente As Decimal
        Public Property crt_data As Date
        Public Property crt_risultatovalido As Boolean
        Public Property crt_tipo As String
        Public Property crt_primoBagno As Decimal
        Public Property crt_primoCampione As Decimal
        Public Property crt_primoPrimario As Decimal
        Public Property crt_primoTempo As Date
        Public Property crt_secondoBagno As Decimal
        Public Property crt_secondoCampione As Decimal
        Public Property crt_secondoPrimario As Decimal
        Public Property crt_secondoTempo As Date
        Public Property crt_serial As String
        Public Property crt_sampleserial As String
        Public Property crt_model As String
        Public Property crt_bathserial As String
        Public Property ist_id As Integer
        Public Property crt_primaryMessage As String

        ''' <summary>
        ''' Builds one ReportCertifications per row, with every column copied by its own name, so
        ''' the table must carry all 23 columns or the lookup throws.
        ''' </summary>
        Public Shared Function GetReportCertifications(ByRef pCertificationsDT As DataTable) As IList
            Dim certificationsList As New List(Of ReportCertifications)
            Dim rep As ReportCertifications
            For Each daRow As DataRow In pCertificationsDT.Rows
                rep = New ReportCertifications
                rep.crt_certificato = daRow("crt_certificato")
                rep.crt_fornitore = daRow("crt_fornitore")
                rep.crt_cliente = daRow("crt_cliente")
                rep.crt_indirizzo = daRow("crt_indirizzo")
                rep.crt_tecnico = daRow("crt_tecnico")
                rep.crt_tempAmbiente = daRow("crt_tempAmbiente")
                rep.crt_data = daRow("crt_data")
                rep.crt_risultatovalido = daRow("crt_risultatovalido")
                rep.crt_tipo = daRow("crt_tipo")
                rep.crt_primoBagno = daRow("crt_primoBagno")
                rep.crt_primoCampione = daRow("crt_primoCampione")
                rep.crt_primoPrimario = daRow("crt_primoPrimario")
                rep.crt_primoTempo = daRow("crt_primoTempo")
                rep.crt_secondoBagno = daRow("crt_secondoBagno")
                rep.crt_secondoCampione = daRow("crt_secondoCampione")
                rep.crt_secondoPrimario = daRow("crt_secondoPrimario")
                rep.crt_secondoTempo = daRow("crt_secondoTempo")
                rep.crt_serial = daRow("crt_serial")
                rep.crt_sampleserial = daRow("crt_sampleserial")
                rep.crt_model = daRow("crt_model")
                rep.crt_bathserial = daRow("crt_bathserial")
                rep.ist_id = daRow("ist_id")
                rep.crt_primaryMessage = daRow("crt_primaryMessage")
                certificationsList.Add(rep)
            Next
            Return certificationsList
        End Function
    End Class
    Public Class ReportCertificationPoints
        Public Property crt_certificato As String
        Public Property pcr_templavoro As Decimal
        Public Property pcr_tempcampione As Decimal
        Public Property pcr_tempbagno As Decimal
        Public Property pcr_tempprimario As Decimal
        Public Property pcr_tempdiffcampione As Decimal
        Public Property pcr_tempdiffbagno As Decimal
        Public Property pcr_incertezzacampione As Decimal
        Public Property pcr_incertezzabagno As Decimal
        Public Property pcr_incertezzaprimario As Decimal
        Public Property pcr_tempo As Date
        Public Property pcr_conduttivitaRif As Decimal
        Public Property pcr_conduttivita As Decimal
        Public Property pcr_valido As Boolean

        ''' <summary>
        ''' Builds certification points; apart from the two differences, each property comes
        ''' straight from its column.
        ''' </summary>
        Public Shared Function GetReportCertificationPoints(ByRef pCertificationPointsDT As DataTable) As IList
            Dim certificationPointsList As New List(Of ReportCertificationPoints)
            Dim rep As ReportCertificationPoints
            For Each daRow As DataRow In pCertificationPointsDT.Rows
                rep = New ReportCertificationPoints
                rep.crt_certificato = daRow("crt_certificato")
                rep.pcr_templavoro = daRow("pcr_templavoro")
                rep.pcr_tempcampione = daRow("pcr_tempcampione")
                rep.pcr_tempbagno = daRow("pcr_tempbagno")
                rep.pcr_tempprimario = daRow("pcr_tempprimario")
                ' Both differences are computed from the sample, bath and primary readings, not
                ' read from the table, so they must follow the assignments above; sample 25.10 and
                ' primary 25.02 give 0.08.
                rep.pcr_tempdiffcampione = rep.pcr_tempcampione - rep.pcr_tempprimario
                rep.pcr_tempdiffbagno = rep.pcr_tempbagno - rep.pcr_tempprimario
                rep.pcr_incertezzacampione = daRow("pcr_incertezzacampione")
                rep.pcr_incertezzabagno = daRow("pcr_incertezzabagno")
                rep.pcr_incertezzaprimario = daRow("pcr_incertezzaprimario")
                rep.pcr_tempo = daRow("pcr_tempo")
                rep.pcr_conduttivitaRif = daRow("pcr_conduttivitaRif")
                rep.pcr_conduttivita = daRow("pcr_conduttivita")
                rep.pcr_valido = daRow("pcr_valido")
                certificationPointsList.Add(rep)
            Next
            Return certificationPointsList
        End Function
    End Class
#End Region

#Region "Related Types"
    ''' <summary>
    ''' Holds the sample-name search filter; the value is escaped when assigned, so the getter
    ''' returns the escaped form.
    ''' </summary>
    Public Class SearchData
        Private pr_samplename As String
        Public Property SampleName() As String
            Get
                Return pr_samplename
            End Get
            Set(ByVal value As String)
                ' Doubles single quotes, double quotes and percent signs, so a'b 5% is stored as
                ' a''b 5%%; assigning Nothing throws on the first Replace.
                pr_samplename = value.Replace("'", "''").Replace("""", """""").Replace("%", "%%")
            End Set
        End Property
        Public Function IsSearchSet() As Boolean
            ' VB string comparison treats Nothing as empty, so this is False until a non-empty
            ' name is set and True for any non-empty name.
            Return (SampleName > "")
        End Function
    End Class
#End Region

#End Region

End Class
End Namespace
