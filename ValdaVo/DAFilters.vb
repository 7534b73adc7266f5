' Converts Telerik grid filter and sort descriptors into plain data-contract classes and back, so
' a grid's filtering and sorting can be stored as an XML string and restored later. GetFilters and
' GetDescriptors walk a descriptor tree recursively. Composite descriptors become daFilterSet
' nodes and leaf descriptors become DAFilter items. FilterSerialize wraps the tree in a root
' daFilterSet that carries the collection's logical operator and writes it with
' DataContractSerializer as UTF-8 text, and FiltersRehydrate reverses those steps. Sorts follow
' the same path, using a flat list of DASort.
Option Strict On
Option Explicit On

Imports Telerik.WinControls.Data
Imports System.IO
Imports System.Text
Imports System.Runtime.Serialization
Imports System.ComponentModel

''' <summary>
''' A filter item of a daFilterSet: a nested set or a single filter.
''' </summary>
Public Interface IDAFilter
	''' <summary>
	''' Both the set and the leaf carry the descriptor's IsFilterEditor value, so it survives a
	''' round trip at every level of nesting.
	''' </summary>
	Property IsFilterEditor() As Boolean
End Interface

''' <summary>
''' The contract and member names set the XML element names, so renaming a class or member in code
''' does not change strings that are already stored.
''' </summary>
<DataContract(Name:="daFilterSet")> _
Public Class daFilterSet
	Implements IDAFilter

	<DataMember(Name:="IsFilterEditor")> Public Property IsFilterEditor() As Boolean Implements IDAFilter.IsFilterEditor

	''' <summary>
	''' Typed by the interface, so the serializer must be told the concrete item types: DAFilter is
	''' passed as a known type and daFilterSet is known as the root type.
	''' </summary>
	<DataMember(Name:="Filters")> Public Filters As List(Of IDAFilter)

	<DataMember(Name:="FOperator")> Public Property FOperator() As FilterLogicalOperator
End Class

<DataContract(Name:="DAFilter")> _
Public Class DAFilter
	Implements IDAFilter

	<DataMember(Name:="IsFilterEditor")> Public Property IsFilterEditor() As Boolean Implements IDAFilter.IsFilterEditor

	<DataMember(Name:="Member")> Public Property Member() As String

	''' <summary>
	''' Typed as Object, so the XML records the runtime type of the value, and a value of a type the
	''' serializer cannot resolve makes WriteObject throw.
	''' </summary>
	<DataMember(Name:="Value")> Public Property Value() As Object

	<DataMember(Name:="FOperator")> Public Property FOperator() As FilterOperator
End Class


Public Class DAFilters
	''' <summary>
	''' Null entries are dropped. The composite test comes first because CompositeFilterDescriptor
	''' derives from FilterDescriptor, so testing for the base type first would turn every composite
	''' into a leaf and lose its children.
	''' </summary>
	Public Shared Function GetFilters(ByRef pList As IEnumerable(Of FilterDescriptor)) As List(Of IDAFilter)
		Dim vResult As New List(Of IDAFilter)
		For Each vItem As FilterDescriptor In pList
			If Not vItem Is Nothing Then
				If TypeOf vItem Is CompositeFilterDescriptor Then
					Dim vFS As New daFilterSet
					vFS.IsFilterEditor = CType(vItem, CompositeFilterDescriptor).IsFilterEditor
					vFS.FOperator = CType(vItem, CompositeFilterDescriptor).LogicalOperator
					With vFS
						.Filters = GetFilters(CType(vItem, CompositeFilterDescriptor).FilterDescriptors.ToList)
					End With
					vResult.Add(vFS)
				ElseIf TypeOf vItem Is FilterDescriptor Then
					Dim vFD As New DAFilter
					vFD.IsFilterEditor = vItem.IsFilterEditor
					vFD.Member = vItem.PropertyName
					vFD.FOperator = vItem.Operator
					vFD.Value = vItem.Value
					vResult.Add(vFD)
				End If
			End If
		Next
		Return vResult
	End Function
	''' <summary>
	''' Inverse of GetFilters. Any item that is not a daFilterSet is cast to DAFilter, so the list
	''' is expected to hold only these two classes.
	''' </summary>
	Public Shared Function GetDescriptors(ByRef pList As List(Of IDAFilter)) As IEnumerable(Of FilterDescriptor)
		Dim vResult As New List(Of FilterDescriptor)
		For Each vItem As IDAFilter In pList
			If Not vItem Is Nothing Then
				If TypeOf vItem Is daFilterSet Then
					Dim vCompF As New CompositeFilterDescriptor
					vCompF.IsFilterEditor = CType(vItem, daFilterSet).IsFilterEditor
					vCompF.LogicalOperator = CType(vItem, daFilterSet).FOperator
					' Children are rebuilt recursively and added before the composite joins the
					' result, which keeps the original nesting depth.
					vCompF.FilterDescriptors.AddRange(GetDescriptors(CType(vItem, daFilterSet).Filters))
					vResult.Add(vCompF)
				Else
					Dim vFD As New FilterDescriptor
					vFD.IsFilterEditor = CType(vItem, DAFilter).IsFilterEditor
					vFD.PropertyName = CType(vItem, DAFilter).Member
					vFD.Operator = CType(vItem, DAFilter).FOperator
					vFD.Value = CType(vItem, DAFilter).Value
					vResult.Add(vFD)
				End If
			End If
		Next
		Return vResult
	End Function
	''' <summary>
	''' The top-level collection becomes a root daFilterSet whose FOperator is the collection's
	''' LogicalOperator, so the whole filter state is one XML document.
	''' </summary>
	Public Shared Function FilterSerialize(ByRef pFilterDescriptors As FilterDescriptorCollection) As String
		Dim vDAFSet As New daFilterSet
		With vDAFSet
			.Filters = GetFilters(pFilterDescriptors.ToList)
			.FOperator = pFilterDescriptors.LogicalOperator
		End With
		Dim vKnownTypes As New List(Of Type)
		vKnownTypes.Add(GetType(DAFilter))
		Dim vSerializer As New DataContractSerializer(GetType(daFilterSet), vKnownTypes)
		Dim vMStream As New MemoryStream
		vSerializer.WriteObject(vMStream, vDAFSet)
		Dim vEncod As New UTF8Encoding
		' WriteObject puts UTF-8 bytes into the stream, and decoding them gives XML text that
		' FiltersRehydrate turns back into the same bytes.
		Return vEncod.GetString(vMStream.ToArray)
	End Function

	''' <summary>
	''' Reads a string produced by FilterSerialize. ReadObject runs before Clear, so input that
	''' fails to deserialize throws and leaves the current filters as they were.
	''' </summary>
	Public Shared Sub FiltersRehydrate(ByRef pFilterDescriptors As FilterDescriptorCollection, ByVal pSerialized As String)
		Dim vKnownTypes As New List(Of Type)
		vKnownTypes.Add(GetType(DAFilter))
		Dim vSerializer As New DataContractSerializer(GetType(daFilterSet), vKnownTypes)
		Dim vEncod As New UTF8Encoding
		Dim vMStream As New MemoryStream(vEncod.GetBytes(pSerialized))
		Dim vDAFSet As daFilterSet = CType(vSerializer.ReadObject(vMStream), daFilterSet)
		pFilterDescriptors.Clear()
		pFilterDescriptors.LogicalOperator = vDAFSet.FOperator
		pFilterDescriptors.AddRange(GetDescriptors(vDAFSet.Filters))
	End Sub

End Class

<DataContract(Name:="DASort")> _
Public Class DASort
	<DataMember(Name:="Direction")> Public Property Direction() As ListSortDirection
	<DataMember(Name:="PropertyName")> Public Property PropertyName() As String
End Class

Public Class DASorts
	''' <summary>
	''' List order is kept, so the order of the sort columns survives the round trip. Null entries
	''' are skipped.
	''' </summary>
	Public Shared Function GetSorts(ByRef pList As IEnumerable(Of SortDescriptor)) As List(Of DASort)
		Dim vResult As New List(Of DASort)
		For Each vItem As SortDescriptor In pList
			If Not vItem Is Nothing Then
				Dim vDAS As New DASort
				vDAS.Direction = vItem.Direction
				vDAS.PropertyName = vItem.PropertyName
				vResult.Add(vDAS)
			End If
		Next
		Return vResult
	End Function
	Public Shared Function GetDescriptors(ByRef pList As List(Of DASort)) As IEnumerable(Of SortDescriptor)
		Dim vResult As New List(Of SortDescriptor)
		For Each vItem As DASort In pList
			If Not vItem Is Nothing Then
				Dim vDAS As New SortDescriptor(vItem.PropertyName, vItem.Direction)
				vResult.Add(vDAS)
			End If
		Next
		Return vResult
	End Function

	''' <summary>
	''' The root type is List(Of DASort) rather than a wrapper class, so the XML holds only the
	''' columns and their directions.
	''' </summary>
	Public Shared Function SortSerialize(ByRef pSortDescriptors As SortDescriptorCollection) As String
		Dim vDASorts As New List(Of DASort)
		vDASorts = GetSorts(pSortDescriptors.ToList)
		Dim vKnownTypes As New List(Of Type)
		vKnownTypes.Add(GetType(DASort))
		Dim vSerializer As New DataContractSerializer(GetType(List(Of DASort)), vKnownTypes)
		Dim vMStream As New MemoryStream
		vSerializer.WriteObject(vMStream, vDASorts)
		Dim vEncod As New UTF8Encoding
		Return vEncod.GetString(vMStream.ToArray)
	End Function

	''' <summary>
	''' As with filters, the collection is cleared only after the string has been read successfully.
	''' </summary>
	Public Shared Sub SortsRehydrate(ByRef pSortDescriptors As SortDescriptorCollection, ByVal pSerialized As String)
		Dim vKnownTypes As New List(Of Type)
		vKnownTypes.Add(GetType(DASort))
		Dim vSerializer As New DataContractSerializer(GetType(List(Of DASort)), vKnownTypes)
		Dim vEncod As New UTF8Encoding
		Dim vMStream As New MemoryStream(vEncod.GetBytes(pSerialized))
		Dim vDASorts As List(Of DASort) = CType(vSerializer.ReadObject(vMStream), List(Of DASort))
		pSortDescriptors.Clear()
		pSortDescriptors.AddRange(GetDescriptors(vDASorts))
	End Sub
End Class
