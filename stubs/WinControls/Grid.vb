' Stand-in for the third-party WinForms control suite (namespace Telerik.WinControls.UI): the data grid.
' Own code written from the callers in the parts. RadGridView holds a Windows Forms DataGridView (its own
' member names would clash with the grid's) and shows the rows, columns, selection and cell styles through it.
Imports System.Collections.ObjectModel
Imports Telerik.WinControls.Data

Namespace Telerik.WinControls.UI

    Public Enum GridViewAutoSizeColumnsMode
        None = 0
        Fill = 1
        HeaderAndCells = 2
    End Enum

    ''' <summary>A grid column; FieldName binds it to a data field, Name finds it in Columns and Cells.</summary>
    Public Class GridViewDataColumn
        Private pr_column As DataGridViewColumn

        Public Sub New()
        End Sub

        Public Sub New(pFieldName As String)
            FieldName = pFieldName
            Name = pFieldName
        End Sub

        Protected Overridable Function prf_NewColumn() As DataGridViewColumn
            Return New DataGridViewTextBoxColumn()
        End Function

        ''' <summary>The Windows Forms column that shows this one.</summary>
        Friend ReadOnly Property GridColumn As DataGridViewColumn
            Get
                If pr_column Is Nothing Then
                    pr_column = prf_NewColumn()
                    pr_column.Tag = Me
                    pr_column.SortMode = DataGridViewColumnSortMode.Automatic
                End If
                Return pr_column
            End Get
        End Property

        Public Property Name As String
            Get
                Return GridColumn.Name
            End Get
            Set(value As String)
                GridColumn.Name = value
            End Set
        End Property

        Public Property FieldName As String
            Get
                Return GridColumn.DataPropertyName
            End Get
            Set(value As String)
                GridColumn.DataPropertyName = value
            End Set
        End Property

        Public Property HeaderText As String
            Get
                Return GridColumn.HeaderText
            End Get
            Set(value As String)
                GridColumn.HeaderText = value
            End Set
        End Property

        Public Property IsVisible As Boolean
            Get
                Return GridColumn.Visible
            End Get
            Set(value As Boolean)
                GridColumn.Visible = value
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return GridColumn.Width
            End Get
            Set(value As Integer)
                GridColumn.Width = Math.Max(value, GridColumn.MinimumWidth)
                ' When the columns fill the grid, their widths share it out.
                GridColumn.FillWeight = Math.Max(1, Math.Min(value, 10000))
            End Set
        End Property

        ''' <summary>
        ''' MaxWidth is only stored and never reaches the shown column, so the user can widen it
        ''' past this value. In the library this value caps the column's width.
        ''' </summary>
        Public Property MaxWidth As Integer

        Public Property [ReadOnly] As Boolean
            Get
                Return GridColumn.ReadOnly
            End Get
            Set(value As Boolean)
                GridColumn.ReadOnly = value
            End Set
        End Property

        Public Property AllowGroup As Boolean = True

        Public Property TextAlignment As ContentAlignment
            Get
                Return CType(CInt(GridColumn.DefaultCellStyle.Alignment), ContentAlignment)
            End Get
            Set(value As ContentAlignment)
                ' The two enums use the same bit values.
                GridColumn.DefaultCellStyle.Alignment = CType(CInt(value), DataGridViewContentAlignment)
            End Set
        End Property

        ''' <summary>A composite format ("{0:N2}"); the grid cell uses its format part.</summary>
        Public Property FormatString As String
            Get
                Dim w_format As String = GridColumn.DefaultCellStyle.Format
                If String.IsNullOrEmpty(w_format) Then Return ""
                Return "{0:" & w_format & "}"
            End Get
            Set(value As String)
                Dim w_format As String = If(value, "")
                If w_format.StartsWith("{0:") AndAlso w_format.EndsWith("}") Then w_format = w_format.Substring(3, w_format.Length - 4)
                If w_format = "{0}" Then w_format = ""
                GridColumn.DefaultCellStyle.Format = w_format
            End Set
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return GridColumn.Index
            End Get
        End Property
    End Class

    Public Class GridViewTextBoxColumn
        Inherits GridViewDataColumn
        Public Sub New()
        End Sub
        Public Sub New(pFieldName As String)
            MyBase.New(pFieldName)
        End Sub
        ''' <summary>
        ''' MaxLength is only stored and no cell editor reads it, so typed text is not cut at this
        ''' length as it would be in the library.
        ''' </summary>
        Public Property MaxLength As Integer
    End Class

    Public Class GridViewCheckBoxColumn
        Inherits GridViewDataColumn
        Public Sub New()
        End Sub
        Public Sub New(pFieldName As String)
            MyBase.New(pFieldName)
        End Sub
        Protected Overrides Function prf_NewColumn() As DataGridViewColumn
            Return New DataGridViewCheckBoxColumn()
        End Function
    End Class

    Public Class GridViewColumnCollection
        Inherits Collection(Of GridViewDataColumn)
        Private ReadOnly pr_grid As DataGridView

        Friend Sub New(pGrid As DataGridView)
            pr_grid = pGrid
        End Sub

        Default Public Overloads ReadOnly Property Item(pName As String) As GridViewDataColumn
            Get
                Return Me.FirstOrDefault(Function(c) String.Equals(c.Name, pName, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        Public Sub AddRange(ParamArray pColumns As GridViewDataColumn())
            For Each w_column As GridViewDataColumn In pColumns
                Add(w_column)
            Next
        End Sub

        Public Overloads Function Contains(pName As String) As Boolean
            Return Item(pName) IsNot Nothing
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As GridViewDataColumn)
            MyBase.InsertItem(index, item)
            pr_grid.Columns.Insert(Math.Min(index, pr_grid.Columns.Count), item.GridColumn)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim w_column As GridViewDataColumn = Me(index)
            MyBase.RemoveItem(index)
            pr_grid.Columns.Remove(w_column.GridColumn)
        End Sub

        Protected Overrides Sub ClearItems()
            For Each w_column As GridViewDataColumn In Me
                pr_grid.Columns.Remove(w_column.GridColumn)
            Next
            MyBase.ClearItems()
        End Sub
    End Class

    ''' <summary>The grid's settings: what the user may do, its columns and its descriptors.</summary>
    Public Class GridViewTemplate
        Implements ISupportInitialize
        Private ReadOnly pr_grid As DataGridView
        Private pr_autoSizeColumnsMode As GridViewAutoSizeColumnsMode
        Private pr_allowEditRow As Boolean = True
        Private pr_dataMember As String = ""

        Friend Sub New(pGrid As DataGridView)
            pr_grid = pGrid
            Columns = New GridViewColumnCollection(pGrid)
            AddHandler pGrid.ColumnAdded, Sub(s, e) prs_SizeColumn(e.Column)
        End Sub

        Public ReadOnly Property Columns As GridViewColumnCollection
        Public ReadOnly Property SortDescriptors As New SortDescriptorCollection()
        Public ReadOnly Property FilterDescriptors As New FilterDescriptorCollection()
        Public ReadOnly Property GroupDescriptors As New GroupDescriptorCollection()

        ''' <summary>
        ''' These switches, like AllowGroup on a column, are only stored. No column chooser, header
        ''' menu, group dragging or group panel exists here for them to turn on or off.
        ''' </summary>
        Public Property AllowColumnChooser As Boolean = True
        Public Property AllowColumnHeaderContextMenu As Boolean = True
        Public Property AllowDragToGroup As Boolean = True
        Public Property AutoExpandGroups As Boolean
        ''' <summary>
        ''' EnableFiltering is only stored, so no filter row appears under the headers as it does in
        ''' the library. Filters reach the data only through FilterDescriptors.
        ''' </summary>
        Public Property EnableFiltering As Boolean
        Public Property EnableGrouping As Boolean = True
        Public Property ShowGroupedColumns As Boolean

        ''' <summary>The row to type a new row into, on unless the designer turns it off, as the library's.</summary>
        Public Property AllowAddNewRow As Boolean
            Get
                Return pr_allowAddNewRow
            End Get
            Set(value As Boolean)
                pr_allowAddNewRow = value
                RaiseEvent AllowAddNewRowChanged(Me, EventArgs.Empty)
            End Set
        End Property
        Private pr_allowAddNewRow As Boolean = True
        Friend Event AllowAddNewRowChanged As EventHandler

        Public Property AllowDeleteRow As Boolean
            Get
                Return pr_grid.AllowUserToDeleteRows
            End Get
            Set(value As Boolean)
                pr_grid.AllowUserToDeleteRows = value
            End Set
        End Property

        Public Property AllowEditRow As Boolean
            Get
                Return pr_allowEditRow
            End Get
            Set(value As Boolean)
                pr_allowEditRow = value
                pr_grid.ReadOnly = Not value
            End Set
        End Property

        Public Property AllowColumnReorder As Boolean
            Get
                Return pr_grid.AllowUserToOrderColumns
            End Get
            Set(value As Boolean)
                pr_grid.AllowUserToOrderColumns = value
            End Set
        End Property

        Public Property AllowColumnResize As Boolean
            Get
                Return pr_grid.AllowUserToResizeColumns
            End Get
            Set(value As Boolean)
                pr_grid.AllowUserToResizeColumns = value
            End Set
        End Property

        Public Property MultiSelect As Boolean
            Get
                Return pr_grid.MultiSelect
            End Get
            Set(value As Boolean)
                pr_grid.MultiSelect = value
            End Set
        End Property

        Public Property AutoGenerateColumns As Boolean
            Get
                Return pr_grid.AutoGenerateColumns
            End Get
            Set(value As Boolean)
                pr_grid.AutoGenerateColumns = value
            End Set
        End Property

        ''' <summary>The table of a bound DataSet to show; a bound DataTable or DataView is shown whatever it names.</summary>
        Public Property DataMember As String
            Get
                Return pr_dataMember
            End Get
            Set(value As String)
                pr_dataMember = If(value, "")
                prs_ApplyDataMember()
            End Set
        End Property

        ''' <summary>The Windows Forms grid takes the DataMember only over a DataSet (over a table it would look for a child list).</summary>
        Friend Sub prs_ApplyDataMember()
            Dim w_member As String = If(TypeOf pr_grid.DataSource Is DataSet, pr_dataMember, "")
            If pr_grid.DataMember <> w_member Then pr_grid.DataMember = w_member
        End Sub

        Public Property AutoSizeColumnsMode As GridViewAutoSizeColumnsMode
            Get
                Return pr_autoSizeColumnsMode
            End Get
            Set(value As GridViewAutoSizeColumnsMode)
                pr_autoSizeColumnsMode = value
                For Each w_column As DataGridViewColumn In pr_grid.Columns
                    prs_SizeColumn(w_column)
                Next
            End Set
        End Property

        ''' <summary>Each column sizes itself the template's way (set per column, which Mono's grid honours).</summary>
        Private Sub prs_SizeColumn(pColumn As DataGridViewColumn)
            Select Case pr_autoSizeColumnsMode
                Case GridViewAutoSizeColumnsMode.Fill : pColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                Case GridViewAutoSizeColumnsMode.HeaderAndCells : pColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
                Case Else : pColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
            End Select
        End Sub

        Private Sub prs_BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub prs_EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A cell's own look; a value is passed to the shown cell only when it changes.</summary>
    Public Class GridViewCellStyle
        Private ReadOnly pr_cell As DataGridViewCell
        Friend Sub New(pCell As DataGridViewCell)
            pr_cell = pCell
        End Sub
        Public Property ForeColor As Color
            Get
                Return pr_cell.Style.ForeColor
            End Get
            Set(value As Color)
                If pr_cell.Style.ForeColor <> value Then pr_cell.Style.ForeColor = value
            End Set
        End Property
        Public Property BackColor As Color
            Get
                Return pr_cell.Style.BackColor
            End Get
            Set(value As Color)
                If pr_cell.Style.BackColor <> value Then pr_cell.Style.BackColor = value
            End Set
        End Property
        Public Property Font As Font
            Get
                Return pr_cell.Style.Font
            End Get
            Set(value As Font)
                If Not Object.Equals(pr_cell.Style.Font, value) Then pr_cell.Style.Font = value
            End Set
        End Property
    End Class

    Public Class GridViewCellInfo
        Private ReadOnly pr_cell As DataGridViewCell
        Friend Sub New(pCell As DataGridViewCell)
            pr_cell = pCell
        End Sub
        Public Property Value As Object
            Get
                Return pr_cell.Value
            End Get
            Set(value As Object)
                pr_cell.Value = value
            End Set
        End Property
        Public ReadOnly Property Style As GridViewCellStyle
            Get
                Return New GridViewCellStyle(pr_cell)
            End Get
        End Property
        Public ReadOnly Property ColumnInfo As GridViewDataColumn
            Get
                Return TryCast(pr_cell.OwningColumn.Tag, GridViewDataColumn)
            End Get
        End Property
    End Class

    Public Class GridViewCellInfoCollection
        Private ReadOnly pr_row As DataGridViewRow
        Friend Sub New(pRow As DataGridViewRow)
            pr_row = pRow
        End Sub
        Default Public ReadOnly Property Item(pIndex As Integer) As GridViewCellInfo
            Get
                Return New GridViewCellInfo(pr_row.Cells(pIndex))
            End Get
        End Property
        Default Public ReadOnly Property Item(pName As String) As GridViewCellInfo
            Get
                Return New GridViewCellInfo(pr_row.Cells(pName))
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return pr_row.Cells.Count
            End Get
        End Property
    End Class

    ''' <summary>One row of the grid: its cells, its bound item and whether it is selected.</summary>
    Public Class GridViewRowInfo
        Friend ReadOnly GridRow As DataGridViewRow
        Friend Sub New(pRow As DataGridViewRow)
            GridRow = pRow
        End Sub
        Public ReadOnly Property Cells As GridViewCellInfoCollection
            Get
                Return New GridViewCellInfoCollection(GridRow)
            End Get
        End Property
        Public ReadOnly Property Index As Integer
            Get
                Return GridRow.Index
            End Get
        End Property
        Public ReadOnly Property DataBoundItem As Object
            Get
                Return GridRow.DataBoundItem
            End Get
        End Property
        Public Property IsSelected As Boolean
            Get
                Return GridRow.Selected
            End Get
            Set(value As Boolean)
                ' Without MultiSelect the row selected takes the place of the selection.
                If value AndAlso GridRow.DataGridView IsNot Nothing AndAlso Not GridRow.DataGridView.MultiSelect Then GridRow.DataGridView.ClearSelection()
                GridRow.Selected = value
            End Set
        End Property
        Public Property IsVisible As Boolean
            Get
                Return GridRow.Visible
            End Get
            Set(value As Boolean)
                GridRow.Visible = value
            End Set
        End Property
        Public Overrides Function Equals(obj As Object) As Boolean
            Return TypeOf obj Is GridViewRowInfo AndAlso DirectCast(obj, GridViewRowInfo).GridRow Is GridRow
        End Function
        Public Overrides Function GetHashCode() As Integer
            Return GridRow.GetHashCode()
        End Function
    End Class

    ''' <summary>The grid's data rows (the new-row line left out), in the order shown.</summary>
    Public Class GridViewRowCollection
        Implements IEnumerable(Of GridViewRowInfo)
        Private ReadOnly pr_rows As Func(Of IList(Of DataGridViewRow))
        Private ReadOnly pr_add As Func(Of Object(), Integer)
        Friend Sub New(pRows As Func(Of IList(Of DataGridViewRow)), pAdd As Func(Of Object(), Integer))
            pr_rows = pRows
            pr_add = pAdd
        End Sub
        ''' <summary>Adds a row with these cell values (in column order); returns its index.</summary>
        Public Function Add(ParamArray pValues As Object()) As Integer
            Return pr_add(pValues)
        End Function
        Default Public ReadOnly Property Item(pIndex As Integer) As GridViewRowInfo
            Get
                Return New GridViewRowInfo(pr_rows()(pIndex))
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return pr_rows().Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator(Of GridViewRowInfo) Implements IEnumerable(Of GridViewRowInfo).GetEnumerator
            Return pr_rows().Select(Function(r) New GridViewRowInfo(r)).GetEnumerator()
        End Function
        Private Function prf_GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class GridViewCellEventArgs
        Inherits EventArgs
        Friend Sub New(pRow As GridViewRowInfo, pColumn As GridViewDataColumn, pRowIndex As Integer, pColumnIndex As Integer, pValue As Object)
            Row = pRow
            Column = pColumn
            RowIndex = pRowIndex
            ColumnIndex = pColumnIndex
            Value = pValue
        End Sub
        Public ReadOnly Property Row As GridViewRowInfo
        Public ReadOnly Property Column As GridViewDataColumn
        Public ReadOnly Property RowIndex As Integer
        Public ReadOnly Property ColumnIndex As Integer
        Public ReadOnly Property Value As Object
    End Class

    Public Delegate Sub GridViewCellEventHandler(sender As Object, e As GridViewCellEventArgs)

    ''' <summary>The shown row being formatted: its data row and the font it is drawn with.</summary>
    Public Class GridRowElement
        Friend Sub New(pData As GridViewRowInfo, pFont As Font)
            Data = pData
            Font = pFont
        End Sub
        Public ReadOnly Property Data As GridViewRowInfo
        ''' <summary>
        ''' Setting Font here changes nothing on screen, because prs_RowPrePaint never reads it
        ''' back. In the library, a RowFormatting handler that sets the row element's font changes
        ''' how the row is drawn.
        ''' </summary>
        Public Property Font As Font
    End Class

    Public Class RowFormattingEventArgs
        Inherits EventArgs
        Friend Sub New(pRowElement As GridRowElement)
            RowElement = pRowElement
        End Sub
        Public ReadOnly Property RowElement As GridRowElement
    End Class

    Public Delegate Sub RowFormattingEventHandler(sender As Object, e As RowFormattingEventArgs)

    ''' <summary>A data grid: bound rows, columns, row selection (several rows only with MultiSelect), sorting and cell click events.</summary>
    Public Class RadGridView
        Inherits Panel
        Implements ISupportInitialize
        Private ReadOnly pr_grid As New DataGridView()
        Private pr_syncingSort As Boolean
        Private pr_binding As Boolean

        ''' <summary>
        ''' ThemeName is only stored, so the grid keeps the Windows Forms look whatever theme it
        ''' names.
        ''' </summary>
        Public Property ThemeName As String = ""
        Public ReadOnly Property RootElement As New RootRadElement()
        Public ReadOnly Property MasterTemplate As GridViewTemplate
        Public ReadOnly Property Rows As GridViewRowCollection
        Public ReadOnly Property ChildRows As GridViewRowCollection
        ''' <summary>
        ''' ShowGroupPanel and EnableHotTracking are only stored. No group panel is shown and rows
        ''' are not highlighted under the mouse, although the library shows both by default.
        ''' </summary>
        Public Property ShowGroupPanel As Boolean = True
        Public Property EnableHotTracking As Boolean = True

        Public Event CellClick As GridViewCellEventHandler
        Public Event CellDoubleClick As GridViewCellEventHandler
        Public Event RowFormatting As RowFormattingEventHandler
        Public Event SelectionChanged As EventHandler
        Public Event CurrentRowChanged As EventHandler

        Public Sub New()
            pr_grid.Dock = DockStyle.Fill
            pr_grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' One row at a time unless MultiSelect is set.
            pr_grid.MultiSelect = False
            pr_grid.RowHeadersVisible = False
            pr_grid.AllowUserToAddRows = False
            pr_grid.BackgroundColor = SystemColors.Window
            Controls.Add(pr_grid)
            MasterTemplate = New GridViewTemplate(pr_grid)
            Rows = New GridViewRowCollection(AddressOf prf_DataRows, AddressOf prf_AddRow)
            ' ChildRows is the same collection as Rows, so both list the rows left after the
            ' DataView's filter, in its sort order. In the library, Rows keeps every row in source
            ' order and only ChildRows follows sorting, filtering and grouping.
            ChildRows = Rows
            AddHandler pr_grid.CellClick, Sub(s, e) RaiseEvent CellClick(Me, prf_CellArgs(e))
            AddHandler pr_grid.CellDoubleClick, Sub(s, e) RaiseEvent CellDoubleClick(Me, prf_CellArgs(e))
            AddHandler pr_grid.SelectionChanged, Sub(s, e) If Not pr_binding Then RaiseEvent SelectionChanged(Me, e)
            AddHandler pr_grid.CurrentCellChanged, Sub(s, e) If Not pr_binding Then RaiseEvent CurrentRowChanged(Me, e)
            AddHandler pr_grid.RowPrePaint, AddressOf prs_RowPrePaint
            AddHandler pr_grid.Sorted, AddressOf prs_GridSorted
            AddHandler pr_grid.DataBindingComplete, Sub(s, e) prs_ApplyDescriptors()
            AddHandler MasterTemplate.SortDescriptors.CollectionChanged, Sub(s, e) prs_ApplyDescriptors()
            AddHandler MasterTemplate.FilterDescriptors.CollectionChanged, Sub(s, e) prs_ApplyDescriptors()
            Controls.Add(pr_newRow)
            AddHandler MasterTemplate.AllowAddNewRowChanged, Sub(s, e) pr_newRow.Visible = MasterTemplate.AllowAddNewRow
            AddHandler pr_grid.ColumnAdded, Sub(s, e) prs_LayoutNewRow()
            AddHandler pr_grid.ColumnWidthChanged, Sub(s, e) prs_LayoutNewRow()
        End Sub

        ' The new row: a box a column under the rows, and Enter adds what they hold as one row. The
        ' grid's own new row is left off: bound, Mono's ends the row at its first typed cell.
        Private ReadOnly pr_newRow As New Panel With {.Dock = DockStyle.Bottom, .Height = 22}

        Private Sub prs_LayoutNewRow()
            Dim w_left As Integer = 0
            For Each w_column As DataGridViewColumn In pr_grid.Columns
                Dim w_box As TextBox = pr_newRow.Controls.OfType(Of TextBox)().FirstOrDefault(Function(b) b.Tag Is w_column)
                If w_box Is Nothing Then
                    w_box = New TextBox With {.Tag = w_column}
                    AddHandler w_box.KeyDown, AddressOf prs_NewRowKeyDown
                    pr_newRow.Controls.Add(w_box)
                End If
                w_box.SetBounds(w_left, 0, w_column.Width, pr_newRow.Height)
                w_box.Visible = w_column.Visible
                If w_column.Visible Then w_left += w_column.Width
            Next
        End Sub

        Private Sub prs_NewRowKeyDown(sender As Object, e As KeyEventArgs)
            If e.KeyCode <> Keys.Enter Then Return
            e.SuppressKeyPress = True
            Dim w_boxes As List(Of TextBox) = pr_newRow.Controls.OfType(Of TextBox)().Where(Function(b) b.Visible).ToList()
            If w_boxes.All(Function(b) b.Text = "") Then Return
            Dim w_values(pr_grid.Columns.Count - 1) As Object
            For Each w_box As TextBox In w_boxes
                If w_box.Text <> "" Then w_values(DirectCast(w_box.Tag, DataGridViewColumn).Index) = w_box.Text
            Next
            Try
                prf_AddRow(w_values)
            Catch ex As DataException
                ' A value the table refuses (an empty or repeated key) stays typed, as the library keeps it.
                Return
            End Try
            w_boxes.ForEach(Sub(b) b.Clear())
        End Sub

        Public ReadOnly Property Columns As GridViewColumnCollection
            Get
                Return MasterTemplate.Columns
            End Get
        End Property

        Public ReadOnly Property SortDescriptors As SortDescriptorCollection
            Get
                Return MasterTemplate.SortDescriptors
            End Get
        End Property

        Public ReadOnly Property FilterDescriptors As FilterDescriptorCollection
            Get
                Return MasterTemplate.FilterDescriptors
            End Get
        End Property

        Public ReadOnly Property GroupDescriptors As GroupDescriptorCollection
            Get
                Return MasterTemplate.GroupDescriptors
            End Get
        End Property

        Public Property DataSource As Object
            Get
                Return pr_grid.DataSource
            End Get
            Set(value As Object)
                prs_Bind(Sub()
                             If Not TypeOf value Is DataSet Then pr_grid.DataMember = ""
                             pr_grid.DataSource = value
                             MasterTemplate.prs_ApplyDataMember()
                         End Sub)
            End Set
        End Property

        Public Property DataMember As String
            Get
                Return MasterTemplate.DataMember
            End Get
            Set(value As String)
                prs_Bind(Sub() MasterTemplate.DataMember = value)
            End Set
        End Property

        Public Property [ReadOnly] As Boolean
            Get
                Return pr_grid.ReadOnly
            End Get
            Set(value As Boolean)
                pr_grid.ReadOnly = value
            End Set
        End Property

        Public Property AutoSizeRows As Boolean
            Get
                Return pr_grid.AutoSizeRowsMode <> DataGridViewAutoSizeRowsMode.None
            End Get
            Set(value As Boolean)
                pr_grid.AutoSizeRowsMode = If(value, DataGridViewAutoSizeRowsMode.AllCells, DataGridViewAutoSizeRowsMode.None)
            End Set
        End Property

        Public ReadOnly Property RowCount As Integer
            Get
                Return prf_DataRows().Count
            End Get
        End Property

        Public ReadOnly Property SelectedRows As List(Of GridViewRowInfo)
            Get
                Return pr_grid.SelectedRows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).
                    OrderBy(Function(r) r.Index).Select(Function(r) New GridViewRowInfo(r)).ToList()
            End Get
        End Property

        Public Property CurrentRow As GridViewRowInfo
            Get
                If pr_grid.CurrentRow Is Nothing OrElse pr_grid.CurrentRow.IsNewRow Then Return Nothing
                Return New GridViewRowInfo(pr_grid.CurrentRow)
            End Get
            Set(value As GridViewRowInfo)
                If value Is Nothing Then
                    pr_grid.CurrentCell = Nothing
                    Return
                End If
                Dim w_cell As DataGridViewCell = value.GridRow.Cells.Cast(Of DataGridViewCell)().FirstOrDefault(Function(c) c.Visible)
                If w_cell IsNot Nothing Then pr_grid.CurrentCell = w_cell
            End Set
        End Property

        Public Property MultiSelect As Boolean
            Get
                Return MasterTemplate.MultiSelect
            End Get
            Set(value As Boolean)
                MasterTemplate.MultiSelect = value
            End Set
        End Property

        Public Sub SelectAll()
            pr_grid.SelectAll()
        End Sub

        Public Sub ClearSelection()
            pr_grid.ClearSelection()
        End Sub

        Protected Overrides Sub OnBackColorChanged(e As EventArgs)
            MyBase.OnBackColorChanged(e)
            pr_grid.BackgroundColor = BackColor
            pr_grid.DefaultCellStyle.BackColor = BackColor
        End Sub

        Protected Overrides Sub OnContextMenuStripChanged(e As EventArgs)
            MyBase.OnContextMenuStripChanged(e)
            pr_grid.ContextMenuStrip = ContextMenuStrip
        End Sub

        ''' <summary>Binds with no selection events: while the grid is bound to a DataSet with no DataMember yet,
        ''' its rows hold no row's values; the callers look at the rows once DataSource and DataMember both stand.</summary>
        Private Sub prs_Bind(pBind As Action)
            pr_binding = True
            Try
                pBind()
            Finally
                pr_binding = False
            End Try
        End Sub

        Private Function prf_DataRows() As IList(Of DataGridViewRow)
            Return pr_grid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).ToList()
        End Function

        ''' <summary>A new row: into the bound table when the grid is bound, else into the grid itself.</summary>
        Private Function prf_AddRow(pValues As Object()) As Integer
            Dim w_view As DataView = prf_BoundView()
            If w_view Is Nothing Then Return pr_grid.Rows.Add(pValues)
            Dim w_row As DataRow = w_view.Table.NewRow()
            For i As Integer = 0 To Math.Min(pValues.Length, Columns.Count) - 1
                Dim w_field As String = Columns(i).FieldName
                If w_field <> "" AndAlso w_view.Table.Columns.Contains(w_field) Then w_row(w_field) = If(pValues(i), DBNull.Value)
            Next
            w_view.Table.Rows.Add(w_row)
            For Each w_gridRow As DataGridViewRow In pr_grid.Rows
                Dim w_item As DataRowView = TryCast(w_gridRow.DataBoundItem, DataRowView)
                If w_item IsNot Nothing AndAlso w_item.Row Is w_row Then Return w_gridRow.Index
            Next
            Return -1
        End Function

        Private Function prf_CellArgs(e As DataGridViewCellEventArgs) As GridViewCellEventArgs
            Dim w_row As GridViewRowInfo = Nothing
            Dim w_column As GridViewDataColumn = Nothing
            Dim w_value As Object = Nothing
            If e.ColumnIndex >= 0 Then w_column = TryCast(pr_grid.Columns(e.ColumnIndex).Tag, GridViewDataColumn)
            If e.RowIndex >= 0 Then
                w_row = New GridViewRowInfo(pr_grid.Rows(e.RowIndex))
                If e.ColumnIndex >= 0 Then w_value = pr_grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            End If
            Return New GridViewCellEventArgs(w_row, w_column, e.RowIndex, e.ColumnIndex, w_value)
        End Function

        Private Sub prs_RowPrePaint(sender As Object, e As DataGridViewRowPrePaintEventArgs)
            If e.RowIndex < 0 OrElse e.RowIndex >= pr_grid.Rows.Count Then Return
            Dim w_row As DataGridViewRow = pr_grid.Rows(e.RowIndex)
            If w_row.IsNewRow Then Return
            RaiseEvent RowFormatting(Me, New RowFormattingEventArgs(New GridRowElement(New GridViewRowInfo(w_row), e.InheritedRowStyle.Font)))
        End Sub

        ''' <summary>A sort made by clicking a column header becomes the grid's sort descriptor.</summary>
        Private Sub prs_GridSorted(sender As Object, e As EventArgs)
            If pr_syncingSort OrElse pr_grid.SortedColumn Is Nothing Then Return
            Dim w_name As String = If(pr_grid.SortedColumn.DataPropertyName <> "", pr_grid.SortedColumn.DataPropertyName, pr_grid.SortedColumn.Name)
            Dim w_direction As ListSortDirection = If(pr_grid.SortOrder = SortOrder.Descending, ListSortDirection.Descending, ListSortDirection.Ascending)
            MasterTemplate.SortDescriptors.prs_SetQuiet({New SortDescriptor(w_name, w_direction)})
        End Sub

        ''' <summary>Puts the sort and filter descriptors onto the bound data view.</summary>
        Private Sub prs_ApplyDescriptors()
            Dim w_view As DataView = prf_BoundView()
            ' An unbound grid, or one bound to anything other than a DataSet table, a DataTable or
            ' a DataView, is never sorted or filtered by the descriptors. The library's grid
            ' applies them to its rows in every case.
            If w_view Is Nothing Then Return
            pr_syncingSort = True
            Try
                Dim w_sort As String = MasterTemplate.SortDescriptors.Expression
                If w_sort <> "" AndAlso w_view.Sort <> w_sort Then
                    Try
                        w_view.Sort = w_sort
                    Catch ex As IndexOutOfRangeException
                        ' a stored sort on a field the data no longer has: the data stays unsorted
                    End Try
                End If
                Dim w_filter As String = MasterTemplate.FilterDescriptors.Expression
                If w_view.RowFilter <> w_filter Then
                    Try
                        w_view.RowFilter = w_filter
                    Catch ex As Exception When TypeOf ex Is EvaluateException OrElse TypeOf ex Is SyntaxErrorException
                        w_view.RowFilter = ""
                    End Try
                End If
            Finally
                pr_syncingSort = False
            End Try
        End Sub

        Private Function prf_BoundView() As DataView
            Dim w_source As Object = pr_grid.DataSource
            If TypeOf w_source Is DataSet AndAlso pr_grid.DataMember <> "" Then
                Dim w_set As DataSet = DirectCast(w_source, DataSet)
                If w_set.Tables.Contains(pr_grid.DataMember) Then Return w_set.Tables(pr_grid.DataMember).DefaultView
            End If
            If TypeOf w_source Is DataTable Then Return DirectCast(w_source, DataTable).DefaultView
            If TypeOf w_source Is DataView Then Return DirectCast(w_source, DataView)
            Return Nothing
        End Function

        Private Sub prs_BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub prs_EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
