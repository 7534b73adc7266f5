''' <summary>
''' A dialog for building a list of named time intervals for devices whose data files are .txt files
''' in the ValdaVo\devices folder on the Desktop. The caller passes in a SortedList through
''' SetDevicesGraphicsList and calls LoadDevices to fill the device dropdown. Choosing a device
''' lists the hourly timestamps of its files, and selecting timestamps fills the start date and time
''' pickers. The add button then stores a TestInterval in the same list object, and double-clicking
''' an entry removes it; both set Changed. Accept and Cancel set DialogResult and close the form.
''' </summary>
Public Class rfDeviceGraphicsList
    Dim pr_graphicsPath As String
    Dim pr_list As New SortedList

    ' Controllo se le modifiche sono avvenute
    Dim pr_changed As Boolean
    ReadOnly Property Changed As Boolean
        Get
            Return pr_changed
        End Get
    End Property


    Private pr_device As String

#Region "Routines Pubbliche"
    Public Sub SetDevicesGraphicsList(ByRef pGraphicsList As SortedList)
        rlcGraphics.Items.Clear()
        ' The form keeps the caller's SortedList object, so later adds and removes go straight
        ' into it; Changed tells the caller whether any such edit happened after this call.
        pr_list = pGraphicsList
        Dim strName As String

        For I = 0 To pr_list.Count - 1
            strName = pr_list.GetKey(I)
            rlcGraphics.Items.Add(strName)
        Next

        pr_changed = False
    End Sub

    Public Sub LoadDevices()
        rddlDevice.Items.Clear()

        Dim filesName() As String

        filesName = IO.Directory.GetFiles(pr_graphicsPath, "*.txt")

        Dim Device As String
        For I = 0 To filesName.Length - 1
            ' The device name is the file name minus its last 16 characters, a one-character
            ' separator plus the 15-character "YYYYMMDD?HH.txt" suffix that prs_loadDeviceGraphs
            ' parses.
            Device = filesName(I).Substring(filesName(I).LastIndexOf(IO.Path.DirectorySeparatorChar) + 1, filesName(I).Length - (filesName(I).LastIndexOf(IO.Path.DirectorySeparatorChar) + 17))
            ' A device has one file per hour, so the same name turns up many times and is added
            ' only once.
            If Not rddlDevice.Items.Contains(Device) Then
                rddlDevice.Items.Add(Device)
            End If
        Next

        ' A new device list invalidates the timestamps and the device chosen earlier.
        rlcFiles.Items.Clear()
        pr_device = ""
    End Sub
#End Region

#Region "PictureBox Cliccati o Evidenziati"
#Region "Accetta"
    Private Sub pbAccept_Click(sender As Object, e As EventArgs) Handles pbAccept.Click
        ' The caller reads this DialogResult after the dialog closes; the mouse handlers below
        ' only give hover and press feedback through the background colour.
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub pbAccept_MouseDown(sender As Object, e As MouseEventArgs) Handles pbAccept.MouseDown
        pbAccept.BackColor = Color.LightGray
    End Sub

    Private Sub pbAccept_MouseEnter(sender As Object, e As EventArgs) Handles pbAccept.MouseEnter
        pbAccept.BackColor = Color.Silver
    End Sub

    Private Sub pbAccept_MouseLeave(sender As Object, e As EventArgs) Handles pbAccept.MouseLeave
        pbAccept.BackColor = Color.WhiteSmoke
    End Sub

    Private Sub pbAccept_MouseUp(sender As Object, e As MouseEventArgs) Handles pbAccept.MouseUp
        pbAccept.BackColor = Color.Silver
    End Sub
#End Region

#Region "Annulla"
    Private Sub pbCancel_Click(sender As Object, e As EventArgs) Handles pbCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub pbCancel_MouseDown(sender As Object, e As MouseEventArgs) Handles pbCancel.MouseDown
        pbCancel.BackColor = Color.LightGray
    End Sub

    Private Sub pbCancel_MouseEnter(sender As Object, e As EventArgs) Handles pbCancel.MouseEnter
        pbCancel.BackColor = Color.Silver
    End Sub

    Private Sub pbCancel_MouseLeave(sender As Object, e As EventArgs) Handles pbCancel.MouseLeave
        pbCancel.BackColor = Color.WhiteSmoke
    End Sub

    Private Sub pbCancel_MouseUp(sender As Object, e As MouseEventArgs) Handles pbCancel.MouseUp
        pbCancel.BackColor = Color.Silver
    End Sub
#End Region
#End Region

    Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.

        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        ttMain.SetToolTip(pbCancel, My.Resources.NP_ttMainSetToolTipCancel)
        ttMain.SetToolTip(pbAccept, My.Resources.NP_ttMainSetToolTipConfigure)

        ' The folder must exist before LoadDevices runs, because Directory.GetFiles throws on a
        ' missing path.
        pr_graphicsPath = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, "ValdaVo\devices")

        rdtpStart.Value = Today
    End Sub

    Private Sub rddlDevice_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles rddlDevice.SelectedIndexChanged
        prs_loadDeviceGraphs()
    End Sub

    Private Sub rbAddGraphic_Click(sender As Object, e As EventArgs) Handles rbAddGraphic.Click
        Dim sDateName As String
        Dim pdfStartTime As DateTime
        Dim pdfEndTime As DateTime

        pdfStartTime = rdtpStart.Value

        ' An end value not after the start value means the interval crosses midnight, so the end
        ' lands on the following day; for example a start of 22:00 with an end of 02:00 ends the
        ' next day.
        If (rtpEnd.Value <= rtpStart.Value) Then
            pdfEndTime = DateAdd(DateInterval.Day, 1, pdfStartTime)
        Else
            pdfEndTime = pdfStartTime
        End If

        ' Adds the picker's time of day as seconds; for example 02:30:15 adds 2*3600 + 30*60 + 15
        ' = 9015 seconds.
        pdfEndTime = DateAdd(DateInterval.Second, CInt(Format(rtpEnd.Value, "HH")) * 3600 + CInt(Format(rtpEnd.Value, "mm")) * 60 + CInt(Format(rtpEnd.Value, "ss")), pdfEndTime)
        pdfStartTime = DateAdd(DateInterval.Second, CInt(Format(rtpStart.Value, "HH")) * 3600 + CInt(Format(rtpStart.Value, "mm")) * 60 + CInt(Format(rtpStart.Value, "ss")), pdfStartTime)


        ' The label doubles as the SortedList key. An identical label is ignored, so pr_list.Add
        ' never meets a key that is already in the list.
        sDateName = pr_device & " da " & Format(pdfStartTime, "yyyy-MM-dd HH:mm") & " a " & Format(pdfEndTime, "yyyy-MM-dd HH:mm")

        If rlcGraphics.Items.Contains(sDateName) Then Return
        rlcGraphics.Items.Add(sDateName)

        Dim oTestInterval As New SharedFunctions.TestInterval
        oTestInterval.DeviceName = pr_device
        oTestInterval.StartTime = pdfStartTime
        oTestInterval.EndTime = pdfEndTime

        pr_list.Add(sDateName, oTestInterval)

        pr_changed = True
    End Sub

    Private Sub prs_loadDeviceGraphs()
        rlcFiles.Items.Clear()
        pr_device = ""

        If rddlDevice.SelectedItem Is Nothing Then Return

        Dim filesName() As String

        filesName = IO.Directory.GetFiles(pr_graphicsPath, "*.txt")

        Dim Device As String
        Dim sDate As String
        ' The loop walks the files from last to first, which sets the order of the timestamps in
        ' rlcFiles.
        For I = filesName.Length - 1 To 0 Step -1
            Device = filesName(I).Substring(filesName(I).LastIndexOf(IO.Path.DirectorySeparatorChar) + 1, filesName(I).Length - (filesName(I).LastIndexOf(IO.Path.DirectorySeparatorChar) + 17))
            If rddlDevice.SelectedItem.Text = Device Then
                pr_device = Device
                sDate = filesName(I).Substring(filesName(I).LastIndexOf(IO.Path.DirectorySeparatorChar) + 2 + Device.Length)
                ' The suffix after the device name and separator reads "YYYYMMDD?HH.txt":
                ' characters 0-3, 4-5 and 6-7 give the date and 9-10 give the hour. Together they
                ' give a 16-character label such as "YYYY-MM-DD HH:00".
                sDate = sDate.Substring(0, 4) & "-" & sDate.Substring(4, 2) & "-" & sDate.Substring(6, 2) & " " & sDate.Substring(9, 2) & ":00"

                If rlcFiles.Items.Contains(sDate) = False Then
                    rlcFiles.Items.Add(sDate)
                End If
            End If
        Next
    End Sub

    Private Sub rlcGraphics_DoubleClick(sender As Object, e As EventArgs) Handles rlcGraphics.DoubleClick
        If rlcGraphics.SelectedIndex < 0 Then Return

        Dim item = rlcGraphics.Items(rlcGraphics.SelectedIndex)

        ' The item text is the key used when the interval was added, so this removal keeps the
        ' list and the control in step.
        pr_list.Remove(item.Text)

        rlcGraphics.Items.Remove(item)

        pr_changed = True
    End Sub

    Private Sub rlcFiles_SelectedIndexChanged(sender As Object, e As Telerik.WinControls.UI.Data.PositionChangedEventArgs) Handles rlcFiles.SelectedIndexChanged
        ' The starting bounds are deliberately inverted, at tomorrow and ten years ago. Any
        ' selected timestamp between them replaces them, while an empty selection leaves min > max
        ' and the pickers untouched.
        Dim dSearchMin As DateTime = DateAdd(DateInterval.Day, 1, Today)
        Dim dSearchMax As DateTime = DateAdd(DateInterval.Year, -10, Today)
        Dim sUnformattedDate As String

        Dim dStartTime As DateTime
        Dim dEndTime As DateTime
        For I = 0 To rlcFiles.Items.Count - 1
            If rlcFiles.Items.Item(I).Selected Then
                sUnformattedDate = rlcFiles.Items.Item(I).Text.Substring(rlcFiles.Items.Item(I).Text.Length - 16)

                ' Each selected hour covers HH:00:00 to HH:59:59 of its day.
                dStartTime = New DateTime(CInt(sUnformattedDate.Substring(0, 4)), CInt(sUnformattedDate.Substring(5, 2)), CInt(sUnformattedDate.Substring(8, 2)), CInt(sUnformattedDate.Substring(11, 2)), 0, 0)
                dEndTime = New DateTime(CInt(sUnformattedDate.Substring(0, 4)), CInt(sUnformattedDate.Substring(5, 2)), CInt(sUnformattedDate.Substring(8, 2)), CInt(sUnformattedDate.Substring(11, 2)), 59, 59)
                If dSearchMin > dStartTime Then dSearchMin = dStartTime
                If dSearchMax < dEndTime Then dSearchMax = dEndTime
            End If
        Next

        If dSearchMin < dSearchMax Then
            ' Spans of one day or more are cut to 86399 seconds ending at the latest hour. For
            ' example, selecting hour 10 of one day and hour 11 of the next gives an end of
            ' 11:59:59 and a start of 12:00:00 on the first day.
            If (DateDiff(DateInterval.Second, dSearchMin, dSearchMax) >= 86400) Then dSearchMin = DateAdd(DateInterval.Second, -86399, dSearchMax)

            ' rbAddGraphic_Click rebuilds the interval from these three pickers, rolling the end
            ' to the next day when its time of day is not after the start's.
            rdtpStart.Value = dSearchMin.Date
            rtpStart.Value = dSearchMin
            rtpEnd.Value = dSearchMax
        End If
    End Sub
End Class
