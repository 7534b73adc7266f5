' A user control for picking one or more e-mail addresses from a grid, where column 0 of each row
' holds a name and column 1 holds an address. Callers set DataSource and can optionally set
' MultiSelect and EmailTo; setting EmailTo preselects matching rows. Reading EmailTo back returns
' the selection joined with semicolons. The Accept button raises OnSelect with address and name
' arrays taken from the selected rows, falling back to the current row, and raises OnCancel when
' neither exists. On its first Resize the control records the layout of the grid and the Accept
' button, and on later resizes it recomputes their bounds from that record.
Namespace DA.Devices.Controls
Public Class ucDAQEmails

    ''' <summary>
    ''' Stays False until the first Resize has registered baseline sizes in pr_resize; the Resize
    ''' handler branches on it.
    ''' </summary>
    Private pr_resizeSet As Boolean = False
    Private pr_resize As TeltaVan.Utilities.daResize

    Public Event OnSelect(ByVal pEmail() As String, pName() As String)
    Public Event OnCancel()

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Property MultiSelect() As Boolean
        Get
            Return rgvEmails.MultiSelect
        End Get
        Set(ByVal value As Boolean)
            rgvEmails.MultiSelect = value
        End Set
    End Property
    Public Property EmailTo() As String
        Get
            Dim ppEmail As String = ""

            ' Selected rows take precedence, and the current row is used only when nothing is
            ' selected, so the result is empty only when neither exists.
            If rgvEmails.SelectedRows IsNot Nothing AndAlso rgvEmails.SelectedRows.Count > 0 Then
                For I As Integer = 0 To rgvEmails.SelectedRows.Count - 1
                    ' Each address gets a leading ";" so the loop needs no first-item check; for
                    ' example, "a@x" and "b@y" build ";a@x;b@y", and Substring(1) then yields
                    ' "a@x;b@y".
                    ppEmail = ppEmail + ";" + rgvEmails.SelectedRows(I).Cells(1).Value

                Next
                If ppEmail > "" Then ppEmail = ppEmail.Substring(1)
            Else
                If rgvEmails.CurrentRow IsNot Nothing Then
                    ppEmail = rgvEmails.CurrentRow.Cells(1).Value
                End If
            End If

            Return ppEmail
        End Get
        Set(ByVal value As String)
            ' An empty or Nothing value leaves the grid untouched.
            If value > "" Then
                Dim ppEmails As String = value
                Dim ppSplit() As String
                Dim ppLook As String
                Dim bb As Boolean = False
                Dim ppRow(1) As String
                ' Empty entries are dropped, so "a@x;;b@y;" produces exactly two lookups.
                ppSplit = ppEmails.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries)
                Dim x As Int16
                Dim ppRowInd As Int16

                For Each ppLook In ppSplit
                    For x = 0 To rgvEmails.Rows.Count - 1
                        ' Matching ignores case, and Exit For stops at the first match, so only
                        ' one of several duplicate rows is selected.
                        If rgvEmails.Rows(x).Cells(1).Value.ToString.ToLower = ppLook.ToLower Then
                            rgvEmails.Rows(x).IsSelected = True
                            Exit For
                        End If
                    Next

                    ' x reaches Rows.Count only when the loop finished without a match, so the
                    ' address is appended as a new row with a blank name and selected.
                    If x >= rgvEmails.Rows.Count Then
                        ppRow(0) = ""
                        ppRow(1) = ppLook
                        ppRowInd = rgvEmails.Rows.Add(ppRow)
                        rgvEmails.Rows(ppRowInd).IsSelected = True
                    End If

                    ' Only the first address in the list becomes the current row; with no match, x
                    ' is the position just past the old rows, where the appended row was added.
                    If Not bb Then
                        bb = True
                        rgvEmails.CurrentRow = rgvEmails.Rows(x)
                    End If
                Next


            End If
        End Set
    End Property
    Public Property DataSource As Object
        Get
            Return rgvEmails.DataSource
        End Get
        Set(ByVal value As Object)
            rgvEmails.DataSource = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the same parallel arrays as OnSelect expects, using the same precedence as EmailTo:
    ''' selected rows first, then the current row.
    ''' </summary>
    Private Sub pbAccept_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.Click
        Dim ppEmail(), ppName() As String

        If rgvEmails.SelectedRows IsNot Nothing AndAlso rgvEmails.SelectedRows.Count > 0 Then
            ReDim ppEmail(rgvEmails.SelectedRows.Count - 1)
            ReDim ppName(rgvEmails.SelectedRows.Count - 1)

            For I As Integer = 0 To rgvEmails.SelectedRows.Count - 1
                ppEmail(I) = rgvEmails.SelectedRows(I).Cells(1).Value
                ppName(I) = rgvEmails.SelectedRows(I).Cells(0).Value

            Next
            RaiseEvent OnSelect(ppEmail, ppName)
        Else
            If rgvEmails.CurrentRow IsNot Nothing Then
                ReDim ppEmail(0)
                ReDim ppName(0)
                ppEmail(0) = rgvEmails.CurrentRow.Cells(1).Value
                ppName(0) = rgvEmails.CurrentRow.Cells(0).Value
                RaiseEvent OnSelect(ppEmail, ppName)
            Else
                ' With no selection and no current row, pressing Accept is reported as a cancel.
                RaiseEvent OnCancel()
            End If
        End If

    End Sub

    Private Sub pbCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbCancel.Click
        RaiseEvent OnCancel()
    End Sub

    ''' <summary>
    ''' The buttons rest at WhiteSmoke, turn Silver on hover and after release, and turn LightGray
    ''' while pressed.
    ''' </summary>
    Private Sub pbCancel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseDown
        pbCancel.BackColor = Drawing.Color.LightGray
    End Sub

    Private Sub pbCancel_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbCancel.MouseEnter
        pbCancel.BackColor = Drawing.Color.Silver
    End Sub

    Private Sub pbCancel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbCancel.MouseLeave
        pbCancel.BackColor = Drawing.Color.WhiteSmoke
    End Sub

    Private Sub pbCancel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbCancel.MouseUp
        pbCancel.BackColor = Drawing.Color.Silver
    End Sub

    Private Sub pbAccept_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseDown
        pbAccept.BackColor = Drawing.Color.LightGray
    End Sub

    Private Sub pbAccept_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.MouseEnter
        pbAccept.BackColor = Drawing.Color.Silver
    End Sub

    Private Sub pbAccept_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbAccept.MouseLeave
        pbAccept.BackColor = Drawing.Color.WhiteSmoke
    End Sub

    Private Sub pbAccept_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbAccept.MouseUp
        pbAccept.BackColor = Drawing.Color.Silver
    End Sub

    ''' <summary>
    ''' The first Resize moves nothing; it only captures the control's current size and each child's
    ''' geometry as the baseline for later scaling.
    ''' </summary>
    Private Sub ucDAQEmails_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If pr_resizeSet Then
            rgvEmails.Top = pr_resize.GetTop(rgvEmails.Name, Me.Height, rgvEmails.Top)
            rgvEmails.Left = pr_resize.GetLeft(rgvEmails.Name, Me.Width, rgvEmails.Left)
            ' Only the grid's font is rescaled; the Accept button was registered with font size 0
            ' and gets no font call.
            pr_resize.SetFontSize(rgvEmails, pr_resize.GetFontSize(rgvEmails.Name, Me.Width, Me.Height, rgvEmails.Font.SizeInPoints))
            rgvEmails.Height = pr_resize.GetHeight(rgvEmails.Name, Me.Height, rgvEmails.Height)
            rgvEmails.Width = pr_resize.GetWidth(rgvEmails.Name, Me.Width, rgvEmails.Width)

            pbAccept.Top = pr_resize.GetTop(pbAccept.Name, Me.Height, pbAccept.Top)
            pbAccept.Left = pr_resize.GetLeft(pbAccept.Name, Me.Width, pbAccept.Left)
            pbAccept.Height = pr_resize.GetHeight(pbAccept.Name, Me.Height, pbAccept.Height)
            pbAccept.Width = pr_resize.GetWidth(pbAccept.Name, Me.Width, pbAccept.Width)

        Else
            pr_resize = New TeltaVan.Utilities.daResize(CShort(Me.Width), CShort(Me.Height))
            pr_resize.AddControlDefaults(rgvEmails.Name, rgvEmails.Font.Size, rgvEmails.Width, rgvEmails.Height, rgvEmails.Top, rgvEmails.Left)
            ' The Cancel button is never registered, so resizing leaves it where it is.
            pr_resize.AddControlDefaults(pbAccept.Name, 0, pbAccept.Width, pbAccept.Height, pbAccept.Top, pbAccept.Left)
            pr_resizeSet = True
        End If

    End Sub
End Class
End Namespace
