' Stand-in for the third-party WinForms control suite (namespace Telerik.WinControls.UI): drop-down and list
' controls whose Items are data items (Text, Value). Own code written from the callers in the parts.
Imports System.Collections.ObjectModel
Imports Telerik.WinControls.UI.Data

Namespace Telerik.WinControls.UI.Data
    Public Class PositionChangedEventArgs
        Inherits EventArgs
        Public Sub New(pPosition As Integer)
            Position = pPosition
        End Sub
        Public ReadOnly Property Position As Integer
    End Class

    Public Delegate Sub PositionChangedEventHandler(sender As Object, e As PositionChangedEventArgs)
End Namespace

Namespace Telerik.WinControls.UI

    ''' <summary>One entry of a list: its Text is shown; Value is the given value, else the bound one, else the Text.</summary>
    Public Class RadListDataItem
        Private pr_value As Object
        Private pr_hasValue As Boolean

        Public Sub New()
        End Sub

        Public Sub New(pText As String)
            Text = pText
        End Sub

        Public Sub New(pText As String, pValue As Object)
            Text = pText
            Value = pValue
        End Sub

        Public Property Text As String = ""
        Public Property TextWrap As Boolean
        Public Property Tag As Object
        Public Property Image As Image
        Public Property DataBoundItem As Object
        Friend Property Owner As ListControl

        Public Property Value As Object
            Get
                If pr_hasValue Then Return pr_value
                Return Text
            End Get
            Set(value As Object)
                pr_value = value
                pr_hasValue = True
            End Set
        End Property

        Public ReadOnly Property Index As Integer
            Get
                If TypeOf Owner Is RadDropDownList Then Return DirectCast(Owner, RadDropDownList).Items.IndexOf(Me)
                If TypeOf Owner Is RadListControl Then Return DirectCast(Owner, RadListControl).Items.IndexOf(Me)
                Return -1
            End Get
        End Property

        Public Property Selected As Boolean
            Get
                Dim w_index As Integer = Index
                If w_index < 0 Then Return False
                If TypeOf Owner Is ListBox Then Return DirectCast(Owner, ListBox).GetSelected(w_index)
                Return Owner.SelectedIndex = w_index
            End Get
            Set(value As Boolean)
                Dim w_index As Integer = Index
                If w_index < 0 Then Return
                If TypeOf Owner Is ListBox Then
                    DirectCast(Owner, ListBox).SetSelected(w_index, value)
                ElseIf value Then
                    Owner.SelectedIndex = w_index
                End If
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Public Class DescriptionTextListDataItem
        Inherits RadListDataItem
    End Class

    ''' <summary>The items of a list control, kept the same as the Windows Forms list that shows them.</summary>
    Public Class RadListDataItemCollection
        Inherits Collection(Of RadListDataItem)
        Private ReadOnly pr_owner As ListControl
        Private ReadOnly pr_shown As IList

        Friend Sub New(pOwner As ListControl, pShown As IList)
            pr_owner = pOwner
            pr_shown = pShown
        End Sub

        Public Overloads Sub Add(pText As String)
            Add(New RadListDataItem(pText))
        End Sub

        Public Sub AddRange(ParamArray pItems As RadListDataItem())
            For Each w_item As RadListDataItem In pItems
                Add(w_item)
            Next
        End Sub

        Public Overloads Function Contains(pText As String) As Boolean
            Return Me.Any(Function(i) i.Text = pText)
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As RadListDataItem)
            MyBase.InsertItem(index, item)
            item.Owner = pr_owner
            pr_shown.Insert(index, item)
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As RadListDataItem)
            MyBase.SetItem(index, item)
            item.Owner = pr_owner
            pr_shown(index) = item
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            pr_shown.RemoveAt(index)
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            pr_shown.Clear()
        End Sub

        ''' <summary>Fills the items from a data source: Text from the display member, Value from the value member.</summary>
        Friend Sub prs_Bind(pSource As Object, pDisplayMember As String, pValueMember As String)
            Clear()
            If pSource Is Nothing Then Return
            Dim w_list As IList = Nothing
            If TypeOf pSource Is IListSource Then
                w_list = DirectCast(pSource, IListSource).GetList()
            ElseIf TypeOf pSource Is IList Then
                w_list = DirectCast(pSource, IList)
            ElseIf TypeOf pSource Is IEnumerable Then
                w_list = New ArrayList()
                For Each w_o As Object In DirectCast(pSource, IEnumerable)
                    w_list.Add(w_o)
                Next
            End If
            If w_list Is Nothing Then Return
            For Each w_row As Object In w_list
                Dim w_item As New RadListDataItem()
                w_item.DataBoundItem = w_row
                w_item.Text = Convert.ToString(prf_Member(w_row, pDisplayMember))
                If Not String.IsNullOrEmpty(pValueMember) Then w_item.Value = prf_Member(w_row, pValueMember)
                Add(w_item)
            Next
        End Sub

        Private Shared Function prf_Member(pRow As Object, pMember As String) As Object
            If String.IsNullOrEmpty(pMember) Then Return pRow
            Dim w_prop As PropertyDescriptor = TypeDescriptor.GetProperties(pRow).Find(pMember, True)
            If w_prop Is Nothing Then Return pRow
            Return w_prop.GetValue(pRow)
        End Function
    End Class

    ''' <summary>A drop-down list of data items; SelectedIndexChanged tells the new position.</summary>
    Public Class RadDropDownList
        Inherits ComboBox
        Implements ISupportInitialize
        Private ReadOnly pr_items As RadListDataItemCollection
        Private pr_dataSource As Object
        Private pr_displayMember As String = ""
        Private pr_valueMember As String = ""

        ''' <summary>
        ''' Only stored here, so setting it changes nothing about how the control looks, unlike the
        ''' Telerik control, where ThemeName picks the theme it is drawn with.
        ''' </summary>
        Public Property ThemeName As String = ""
        Public ReadOnly Property RootElement As New RootRadElement()
        ''' <summary>
        ''' Both auto-complete members are only stored here and nothing reads them, unlike the
        ''' Telerik control, which uses them to build its auto-complete suggestions.
        ''' </summary>
        Public Property AutoCompleteDisplayMember As String = ""
        Public Property AutoCompleteValueMember As String = ""
        Public Shadows Event SelectedIndexChanged As PositionChangedEventHandler

        Public Sub New()
            pr_items = New RadListDataItemCollection(Me, MyBase.Items)
        End Sub

        Public Shadows ReadOnly Property Items As RadListDataItemCollection
            Get
                Return pr_items
            End Get
        End Property

        Public Shadows Property DataSource As Object
            Get
                Return pr_dataSource
            End Get
            Set(value As Object)
                pr_dataSource = value
                pr_items.prs_Bind(value, pr_displayMember, pr_valueMember)
                ' A bound list starts on its first item.
                If pr_items.Count > 0 Then SelectedIndex = 0
            End Set
        End Property

        Public Shadows Property DisplayMember As String
            Get
                Return pr_displayMember
            End Get
            Set(value As String)
                pr_displayMember = If(value, "")
                If pr_dataSource IsNot Nothing Then pr_items.prs_Bind(pr_dataSource, pr_displayMember, pr_valueMember)
            End Set
        End Property

        Public Shadows Property ValueMember As String
            Get
                Return pr_valueMember
            End Get
            Set(value As String)
                pr_valueMember = If(value, "")
                If pr_dataSource IsNot Nothing Then pr_items.prs_Bind(pr_dataSource, pr_displayMember, pr_valueMember)
            End Set
        End Property

        Public Shadows Property SelectedItem As RadListDataItem
            Get
                If SelectedIndex < 0 OrElse SelectedIndex >= pr_items.Count Then Return Nothing
                Return pr_items(SelectedIndex)
            End Get
            Set(value As RadListDataItem)
                SelectedIndex = pr_items.IndexOf(value)
            End Set
        End Property

        Public Shadows Property SelectedValue As Object
            Get
                Dim w_item As RadListDataItem = SelectedItem
                If w_item Is Nothing Then Return Nothing
                Return w_item.Value
            End Get
            Set(value As Object)
                For i As Integer = 0 To pr_items.Count - 1
                    If Object.Equals(pr_items(i).Value, value) OrElse (value IsNot Nothing AndAlso pr_items(i).Value IsNot Nothing AndAlso pr_items(i).Value.ToString() = value.ToString()) Then
                        SelectedIndex = i
                        Return
                    End If
                Next
                SelectedIndex = -1
            End Set
        End Property

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            RaiseEvent SelectedIndexChanged(Me, New PositionChangedEventArgs(SelectedIndex))
        End Sub

        Private Sub prs_BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub prs_EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A list of data items; SelectedIndexChanged tells the new position.</summary>
    Public Class RadListControl
        Inherits ListBox
        Implements ISupportInitialize
        Private ReadOnly pr_items As RadListDataItemCollection

        ''' <summary>
        ''' Only stored here, so setting it changes nothing about how the list looks, unlike the
        ''' Telerik control, where ThemeName picks the theme it is drawn with.
        ''' </summary>
        Public Property ThemeName As String = ""
        Public ReadOnly Property RootElement As New RootRadElement()
        Public Shadows Event SelectedIndexChanged As PositionChangedEventHandler

        Public Sub New()
            pr_items = New RadListDataItemCollection(Me, MyBase.Items)
        End Sub

        Public Shadows ReadOnly Property Items As RadListDataItemCollection
            Get
                Return pr_items
            End Get
        End Property

        Public Shadows ReadOnly Property SelectedItem As RadListDataItem
            Get
                If SelectedIndex < 0 OrElse SelectedIndex >= pr_items.Count Then Return Nothing
                Return pr_items(SelectedIndex)
            End Get
        End Property

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            RaiseEvent SelectedIndexChanged(Me, New PositionChangedEventArgs(SelectedIndex))
        End Sub

        Private Sub prs_BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub prs_EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
