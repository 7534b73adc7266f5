' Stand-in for the third-party WinForms control suite (namespace Telerik.WinControls.Data): the sort, filter
' and group descriptors a grid holds. Own code written from the callers in the parts; the enum member names
' are the ones the program stores in its settings.
Imports System.Collections.ObjectModel

Namespace Telerik.WinControls.Data

    Public Enum FilterLogicalOperator
        [And] = 0
        [Or] = 1
    End Enum

    Public Enum FilterOperator
        None = 0
        IsLike
        IsNotLike
        IsLessThan
        IsLessThanOrEqualTo
        IsEqualTo
        IsNotEqualTo
        IsGreaterThanOrEqualTo
        IsGreaterThan
        StartsWith
        EndsWith
        Contains
        NotContains
        IsNull
        IsNotNull
        IsContainedIn
        IsNotContainedIn
    End Enum

    ''' <summary>One condition on a field: PropertyName Operator Value.</summary>
    Public Class FilterDescriptor
        Public Sub New()
        End Sub
        Public Sub New(pPropertyName As String, pOperator As FilterOperator, pValue As Object)
            PropertyName = pPropertyName
            [Operator] = pOperator
            Value = pValue
        End Sub
        Public Property PropertyName As String
        Public Property [Operator] As FilterOperator
        Public Property Value As Object
        Public Property IsFilterEditor As Boolean

        ''' <summary>The condition as a DataView row filter expression ("" when it filters nothing).</summary>
        Public Overridable ReadOnly Property Expression As String
            Get
                If String.IsNullOrEmpty(PropertyName) Then Return ""
                Dim w_field As String = "[" & PropertyName.Replace("]", "\]") & "]"
                Dim w_text As String = Convert.ToString(Value, Globalization.CultureInfo.InvariantCulture).Replace("'", "''")
                Dim w_value As String = prf_Literal(Value)
                Select Case [Operator]
                    Case FilterOperator.IsEqualTo : Return w_field & " = " & w_value
                    Case FilterOperator.IsNotEqualTo : Return w_field & " <> " & w_value
                    Case FilterOperator.IsLessThan : Return w_field & " < " & w_value
                    Case FilterOperator.IsLessThanOrEqualTo : Return w_field & " <= " & w_value
                    Case FilterOperator.IsGreaterThan : Return w_field & " > " & w_value
                    Case FilterOperator.IsGreaterThanOrEqualTo : Return w_field & " >= " & w_value
                    Case FilterOperator.StartsWith : Return "CONVERT(" & w_field & ", 'System.String') LIKE '" & w_text & "*'"
                    Case FilterOperator.EndsWith : Return "CONVERT(" & w_field & ", 'System.String') LIKE '*" & w_text & "'"
                    Case FilterOperator.Contains : Return "CONVERT(" & w_field & ", 'System.String') LIKE '*" & w_text & "*'"
                    Case FilterOperator.NotContains : Return "NOT CONVERT(" & w_field & ", 'System.String') LIKE '*" & w_text & "*'"
                    Case FilterOperator.IsLike : Return "CONVERT(" & w_field & ", 'System.String') LIKE '" & w_text & "'"
                    Case FilterOperator.IsNotLike : Return "NOT CONVERT(" & w_field & ", 'System.String') LIKE '" & w_text & "'"
                    Case FilterOperator.IsNull : Return w_field & " IS NULL"
                    Case FilterOperator.IsNotNull : Return w_field & " IS NOT NULL"
                    Case FilterOperator.IsContainedIn : Return w_field & " IN (" & w_value & ")"
                    Case FilterOperator.IsNotContainedIn : Return w_field & " NOT IN (" & w_value & ")"
                End Select
                Return ""
            End Get
        End Property

        Private Shared Function prf_Literal(pValue As Object) As String
            If pValue Is Nothing OrElse IsDBNull(pValue) Then Return "NULL"
            If TypeOf pValue Is String Then Return "'" & DirectCast(pValue, String).Replace("'", "''") & "'"
            If TypeOf pValue Is Date Then Return "#" & DirectCast(pValue, Date).ToString("MM/dd/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "#"
            If TypeOf pValue Is Boolean Then Return If(DirectCast(pValue, Boolean), "TRUE", "FALSE")
            If TypeOf pValue Is IFormattable Then Return DirectCast(pValue, IFormattable).ToString(Nothing, Globalization.CultureInfo.InvariantCulture)
            Return "'" & pValue.ToString().Replace("'", "''") & "'"
        End Function
    End Class

    ''' <summary>Conditions joined with And or Or.</summary>
    Public Class CompositeFilterDescriptor
        Inherits FilterDescriptor
        Public Property LogicalOperator As FilterLogicalOperator
        Public ReadOnly Property FilterDescriptors As New FilterDescriptorCollection()

        Public Overrides ReadOnly Property Expression As String
            Get
                FilterDescriptors.LogicalOperator = LogicalOperator
                Return FilterDescriptors.Expression
            End Get
        End Property
    End Class

    Public Class FilterDescriptorCollection
        Inherits Collection(Of FilterDescriptor)
        Private pr_logicalOperator As FilterLogicalOperator

        ''' <summary>Raised when the filters change.</summary>
        Public Event CollectionChanged As EventHandler

        Public Property LogicalOperator As FilterLogicalOperator
            Get
                Return pr_logicalOperator
            End Get
            Set(value As FilterLogicalOperator)
                pr_logicalOperator = value
                RaiseEvent CollectionChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Sub AddRange(pItems As IEnumerable(Of FilterDescriptor))
            For Each w_item As FilterDescriptor In pItems.ToList()
                Add(w_item)
            Next
        End Sub

        ''' <summary>All filters as one DataView row filter expression.</summary>
        Public ReadOnly Property Expression As String
            Get
                Dim w_parts As New List(Of String)
                For Each w_item As FilterDescriptor In Me
                    If w_item Is Nothing Then Continue For
                    Dim w_expr As String = w_item.Expression
                    If w_expr <> "" Then w_parts.Add("(" & w_expr & ")")
                Next
                Return String.Join(If(pr_logicalOperator = FilterLogicalOperator.Or, " OR ", " AND "), w_parts)
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As FilterDescriptor)
            MyBase.InsertItem(index, item)
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>Order by one field.</summary>
    Public Class SortDescriptor
        Public Sub New()
        End Sub
        Public Sub New(pPropertyName As String, pDirection As ListSortDirection)
            PropertyName = pPropertyName
            Direction = pDirection
        End Sub
        Public Property PropertyName As String
        Public Property Direction As ListSortDirection
    End Class

    Public Class SortDescriptorCollection
        Inherits Collection(Of SortDescriptor)

        ''' <summary>Raised when the sort order changes.</summary>
        Public Event CollectionChanged As EventHandler

        Public Sub AddRange(pItems As IEnumerable(Of SortDescriptor))
            For Each w_item As SortDescriptor In pItems.ToList()
                Add(w_item)
            Next
        End Sub

        ''' <summary>The order as a DataView sort expression.</summary>
        Public ReadOnly Property Expression As String
            Get
                Return String.Join(", ", Me.Where(Function(s) s IsNot Nothing AndAlso Not String.IsNullOrEmpty(s.PropertyName)).
                    Select(Function(s) "[" & s.PropertyName & "]" & If(s.Direction = ListSortDirection.Descending, " DESC", " ASC")))
            End Get
        End Property

        Friend Sub prs_SetQuiet(pItems As IEnumerable(Of SortDescriptor))
            MyBase.ClearItems()
            For Each w_item As SortDescriptor In pItems
                MyBase.InsertItem(Count, w_item)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As SortDescriptor)
            MyBase.InsertItem(index, item)
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>Grouping by the fields named in GroupNames (the stand-in grid keeps it, it shows no groups).</summary>
    Public Class GroupDescriptor
        Public ReadOnly Property GroupNames As New SortDescriptorCollection()
    End Class

    Public Class GroupDescriptorCollection
        Inherits Collection(Of GroupDescriptor)
        Public Sub AddRange(pItems As IEnumerable(Of GroupDescriptor))
            For Each w_item As GroupDescriptor In pItems.ToList()
                Add(w_item)
            Next
        End Sub
    End Class

End Namespace
