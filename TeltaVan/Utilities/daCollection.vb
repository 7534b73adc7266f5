' Keeps an ordered set of fields in three parallel arrays, where each key carries a stored value
' and a separate request value, so a pending value can differ from the stored one. Lookups scan
' the keys linearly and resolve a name through GetIndexKey, or work by position. The Set methods
' append unknown keys until MaxFields is reached and then throw. MaxFields, FieldCount and the
' array property setters resize all three arrays together, so one index names the same field in
' each. The Set, Remove and Clear methods throw once Writeable is False and raise Changed when
' they alter data. SetRequestFields merges another collection's request values into this one.
Namespace Utilities
    Public Class daCollection

#Region "Class variables"

        Protected pr_requestPrefix As String
        ''' <summary>
        ''' Starts True; once set False through Writeable it cannot be set True again, and the Set,
        ''' Remove and Clear methods then throw.
        ''' </summary>
        Protected pr_writeable As Boolean = True
        Protected pr_changed As Boolean = False

        ''' <summary>
        ''' Capacity for appended keys; each array uses it as its upper bound, so an array has one
        ''' slot more than the Set methods will fill.
        ''' </summary>
        Protected pr_maxFields As Int16 = 10
        ''' <summary>
        ''' Entries 0 to pr_fieldCount - 1 are live; RemoveFieldByIndex and Clear reset slots past
        ''' it to Nothing.
        ''' </summary>
        Protected pr_fieldCount As Int16 = 0

        ''' <summary>
        ''' Field initializers run in order, so these arrays get upper bound 10 (11 slots) from the
        ''' value above; all three must keep the same size.
        ''' </summary>
        Protected pr_fieldKey(pr_maxFields) As String
        Protected pr_fieldValue(pr_maxFields) As Object
        Protected pr_requestFieldValue(pr_maxFields) As Object

#End Region

#Region "Public"

        ''' <summary>
        ''' Returns True when at least one field was added or had its request value replaced; stored
        ''' values of existing fields are never touched.
        ''' </summary>
        Public Function SetRequestFields(ByRef pSourceCollection As daCollection) As Boolean
            Dim i As Int16
            Dim tKey As String
            Dim tValue As Object
            Dim tValueChanged As Boolean = False

            '--- Adjust Max Fields 
            If pSourceCollection.MaxFields > Me.MaxFields Then
                ' Matches the source's capacity up front; the MaxFields setter ignores a value
                ' that is not above this collection's FieldCount.
                Me.MaxFields = pSourceCollection.MaxFields
            End If

            '--- Save Fields 
            For i = 0 To pSourceCollection.FieldCount - 1
                tKey = pSourceCollection.GetFieldKey(i)
                tValue = pSourceCollection.GetRequestFieldValueByIndex(i)
                If Me.IsField(tKey) Then
                    ' Only a differing request value counts as a change, so a field already equal
                    ' to the source's leaves the result False.
                    If Me.GetRequestFieldValue(tKey) <> tValue Then
                        Me.SetRequestFieldValue(tKey, tValue)
                        tValueChanged = True
                    End If
                Else
                    '++ Adjust Max Fields 
                    If Me.MaxFields - 2 <= Me.FieldCount Then Me.MaxFields = Me.MaxFields + 5
                    ' A new key is appended with Nothing as its stored value. Growth runs two
                    ' slots ahead: with MaxFields 10 and FieldCount 8, 10 - 2 <= 8 raises
                    ' MaxFields to 15 before the append.
                    Me.SetRequestFieldValue(tKey, tValue)
                    tValueChanged = True
                End If
            Next

            Return tValueChanged
        End Function

#End Region

#Region "Protected"

        ''' <summary>
        ''' Setting a value beyond capacity grows all three arrays to that upper bound. It neither
        ''' clears nor fills slots, checks Writeable or raises Changed. Pairing it with the
        ''' FieldKey, FieldValue and RequestFieldValue setters is what makes copied entries live.
        ''' </summary>
        Public Property FieldCount As Int16
            Get
                Return pr_fieldCount
            End Get
            Set(value As Int16)
                If value > pr_maxFields Then
                    pr_maxFields = value
                    ReDim Preserve pr_fieldKey(pr_maxFields)
                    ReDim Preserve pr_fieldValue(pr_maxFields)
                    ReDim Preserve pr_requestFieldValue(pr_maxFields)
                End If
                pr_fieldCount = value
            End Set
        End Property

        Public Property FieldKey As String()
            Get
                ' The upper bound is pr_fieldCount, so the copy has one more slot than there are
                ' fields and its last slot stays Nothing; with 3 fields it has length 4.
                Dim tValue(pr_fieldCount) As String
                Dim i As Int16

                For i = 0 To pr_fieldCount - 1
                    tValue(i) = pr_fieldKey(i)
                Next

                Return tValue
            End Get
            Set(value As String())
                Dim i As Int16

                ' Grows capacity to value.Length so the copy from slot 0 fits; FieldCount is not
                ' changed here. FieldValue and RequestFieldValue repeat this pattern.
                If value.Length > pr_maxFields Then
                    pr_maxFields = value.Length
                    ReDim Preserve pr_fieldKey(pr_maxFields)
                    ReDim Preserve pr_fieldValue(pr_maxFields)
                    ReDim Preserve pr_requestFieldValue(pr_maxFields)
                End If

                For i = 0 To value.Length - 1
                    pr_fieldKey(i) = value(i)
                Next
            End Set
        End Property

        Public Property FieldValue As Object()
            Get
                Dim tValue(pr_fieldCount) As Object
                Dim i As Int16

                For i = 0 To pr_fieldCount - 1
                    tValue(i) = pr_fieldValue(i)
                Next

                Return tValue
            End Get
            Set(value As Object())
                Dim i As Int16

                If value.Length > pr_maxFields Then
                    pr_maxFields = value.Length
                    ReDim Preserve pr_fieldKey(pr_maxFields)
                    ReDim Preserve pr_fieldValue(pr_maxFields)
                    ReDim Preserve pr_requestFieldValue(pr_maxFields)
                End If

                For i = 0 To value.Length - 1
                    pr_fieldValue(i) = value(i)
                Next
            End Set
        End Property

        Public Property RequestFieldValue As Object()
            Get
                Dim tValue(pr_fieldCount) As Object
                Dim i As Int16

                For i = 0 To pr_fieldCount - 1
                    tValue(i) = pr_requestFieldValue(i)
                Next

                Return tValue
            End Get
            Set(value As Object())
                Dim i As Int16

                If value.Length > pr_maxFields Then
                    pr_maxFields = value.Length
                    ReDim Preserve pr_fieldKey(pr_maxFields)
                    ReDim Preserve pr_fieldValue(pr_maxFields)
                    ReDim Preserve pr_requestFieldValue(pr_maxFields)
                End If

                For i = 0 To value.Length - 1
                    pr_requestFieldValue(i) = value(i)
                Next
            End Set
        End Property

        ''' <summary>
        ''' MaxFields and the Set, Remove and Clear methods raise this flag; nothing in this class
        ''' resets it, so only this setter clears it.
        ''' </summary>
        Public Property Changed As Boolean
            Get
                Return pr_changed
            End Get
            Set(value As Boolean)
                pr_changed = value
            End Set
        End Property

        Sub New()
            '--- nothing 
        End Sub

#End Region

#Region "Public Members"

        Public Property Writeable As Boolean
            Get
                Return pr_writeable
            End Get
            Set(value As Boolean)
                ' One-way: the value is taken only while pr_writeable is True, so a read-only
                ' collection stays read-only.
                If pr_writeable = True Then
                    pr_writeable = value
                End If
            End Set
        End Property

        Public Property RequestPrefix As String
            Get
                Return pr_requestPrefix
            End Get
            Set(value As String)
                ' Ignored rather than thrown when the collection is read-only.
                If pr_writeable = True Then
                    pr_requestPrefix = value
                End If
            End Set
        End Property

        Public Overridable Property MaxFields As Int16
            Get
                Return pr_maxFields
            End Get
            Set(value As Int16)
                ' Rejects zero, negatives and any value not above FieldCount, so shrinking never
                ' drops a live field. An accepted value resizes all three arrays and raises
                ' Changed; Writeable is not checked.
                If value > 0 And pr_fieldCount < value Then
                    pr_maxFields = value
                    ReDim Preserve pr_fieldKey(pr_maxFields)
                    ReDim Preserve pr_fieldValue(pr_maxFields)
                    ReDim Preserve pr_requestFieldValue(pr_maxFields)
                    pr_changed = True
                End If
            End Set
        End Property

        Public Sub RemoveField(ByVal pField As Object)
            Dim tIndex As Int16
            If pr_writeable = False Then
                Throw New System.ApplicationException("RemoveField :: Read Only")
            Else
                Try
                    ' A missing key makes GetIndexKey throw, and that error is rewrapped with the
                    ' key in the message and the original as the inner exception.
                    tIndex = Me.GetIndexKey(pField)
                    Me.RemoveFieldByIndex(tIndex)
                Catch ex As Exception
                    Throw New System.ApplicationException("RemoveField :: Catched Error :: Field: " + pField, ex)
                End Try
            End If
        End Sub
        Public Overridable Sub RemoveFieldByIndex(ByVal pIndex As Int16)
            Dim i As Int16
            If pr_writeable = False Then
                Throw New System.ApplicationException("RemoveFieldByIndex :: Read Only")
            Else
                ' A negative index is ignored. An index at or past FieldCount skips both the shift
                ' loop and the decrement, so it is a no-op rather than an error.
                If pIndex >= 0 Then
                    ' Shifts later entries down one so live entries stay contiguous: with 3
                    ' fields, removing index 0 moves slots 1 and 2 to 0 and 1, clears slot 2 and
                    ' leaves FieldCount 2.
                    For i = pIndex To pr_fieldCount - 2
                        pr_fieldKey(i) = pr_fieldKey(i + 1)
                        pr_fieldValue(i) = pr_fieldValue(i + 1)
                        pr_requestFieldValue(i) = pr_requestFieldValue(i + 1)
                    Next
                    If pIndex < pr_fieldCount Then
                        pr_fieldKey(pr_fieldCount - 1) = Nothing
                        pr_fieldValue(pr_fieldCount - 1) = Nothing
                        pr_requestFieldValue(pr_fieldCount - 1) = Nothing
                        pr_fieldCount = pr_fieldCount - 1
                        pr_changed = True
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Empties the live slots but keeps MaxFields and the array size; Changed is raised only if
        ''' there was something to clear.
        ''' </summary>
        Public Overridable Sub Clear()
            Dim i As Int16
            If pr_writeable = False Then
                Throw New System.ApplicationException("Clear :: Read Only")
            Else
                For i = 0 To pr_fieldCount - 1
                    pr_fieldKey(i) = Nothing
                    pr_fieldValue(i) = Nothing
                    pr_requestFieldValue(i) = Nothing
                Next
                If pr_fieldCount > 0 Then
                    pr_changed = True
                End If
                pr_fieldCount = 0
            End If
        End Sub

        Public Function IsField(ByVal pField As Object) As Boolean
            Dim i As Int16
            ' Linear scan using late-bound =; when nothing matches, the loop ends with i equal to
            ' pr_fieldCount, which the test below turns into False.
            For i = 0 To pr_fieldCount - 1
                If pr_fieldKey(i) = pField Then
                    Exit For
                End If
            Next
            If i < pr_fieldCount Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Function GetFieldKey(ByVal pIndex As Int16) As String
            If pIndex >= 0 And pIndex < pr_fieldCount Then
                Return pr_fieldKey(pIndex)
            Else
                Throw New System.ApplicationException("GetFieldKey :: Index Error")
            End If
        End Function

        Public Function GetIndexKey(ByVal pField As Object) As Int16
            Dim i As Int16
            ' Same scan as IsField, but returns the first matching index; the Set methods append a
            ' key only after IsField finds none.
            For i = 0 To pr_fieldCount - 1
                If pr_fieldKey(i) = pField Then
                    Exit For
                End If
            Next
            If i < pr_fieldCount Then
                Return i
            Else
                Throw New System.ApplicationException("GetIndexKey :: Field Not Found")
            End If
        End Function

        Public Function GetFieldValue(ByVal pField As Object) As Object
            Dim tVal As Object
            Dim tIndex As Int16
            ' Any failure, such as a missing key from GetIndexKey, is rethrown as an
            ' ApplicationException naming the key.
            Try
                tIndex = Me.GetIndexKey(pField)
                tVal = pr_fieldValue(tIndex)
            Catch ex As Exception
                Throw New System.ApplicationException("GetFieldValue :: Catched Error :: pField: " + CStr(pField))
            End Try
            Return tVal
        End Function

        Public Function GetRequestFieldValue(ByVal pField As Object) As Object
            Dim tVal As Object
            Dim tIndex As Int16
            Try
                tIndex = Me.GetIndexKey(pField)
                tVal = pr_requestFieldValue(tIndex)
            Catch ex As Exception
                Throw New System.ApplicationException("GetRequestFieldValue :: Catched Error :: pField: " + CStr(pField))
            End Try
            Return tVal
        End Function

        Public Function GetFieldValueByIndex(ByVal pIndex As Int16) As Object
            If pIndex >= 0 And pIndex < pr_fieldCount Then
                Return (pr_fieldValue(pIndex))
            Else
                Throw New System.ApplicationException("GetFieldValueByIndex :: Index Error")
            End If
        End Function

        Public Function GetRequestFieldValueByIndex(ByVal pIndex As Int16) As Object
            If pIndex >= 0 And pIndex < pr_fieldCount Then
                Return (pr_requestFieldValue(pIndex))
            Else
                Throw New System.ApplicationException("GetRequestFieldValueByIndex :: Index Error")
            End If
        End Function

        ''' <summary>
        ''' Writes both stored and request values so they match afterwards. An unknown key goes into
        ''' slot pr_fieldCount while pr_fieldCount &lt; pr_maxFields; at capacity it throws instead
        ''' of growing.
        ''' </summary>
        Public Sub SetFieldValue(ByVal pField As Object, ByRef pValue As Object)
            Dim tIndex As Int16
            If pr_writeable = False Then
                Throw New System.ApplicationException("SetFieldValue :: Read Only")
            Else
                If Me.IsField(pField) Then
                    tIndex = Me.GetIndexKey(pField)
                    pr_fieldValue(tIndex) = pValue
                    pr_requestFieldValue(tIndex) = pValue
                ElseIf pr_fieldCount < pr_maxFields Then
                    pr_fieldKey(pr_fieldCount) = pField
                    pr_fieldValue(pr_fieldCount) = pValue
                    pr_requestFieldValue(pr_fieldCount) = pValue
                    pr_fieldCount = pr_fieldCount + 1
                Else
                    Throw New System.ApplicationException("SetFieldValue :: Collection overflow")
                End If
                ' Raised on every successful call, even when the new value equals the old one.
                pr_changed = True
            End If
        End Sub
        ''' <summary>
        ''' Changes only the request value and leaves the stored value as it was; a key appended
        ''' here starts with Nothing as its stored value.
        ''' </summary>
        Public Sub SetRequestFieldValue(ByVal pField As Object, ByRef pValue As Object)
            Dim tIndex As Int16
            If pr_writeable = False Then
                Throw New System.ApplicationException("SetRequestFieldValue :: Read Only")
            Else
                If Me.IsField(pField) Then
                    tIndex = Me.GetIndexKey(pField)
                    pr_requestFieldValue(tIndex) = pValue
                ElseIf pr_fieldCount < pr_maxFields Then
                    pr_fieldKey(pr_fieldCount) = pField
                    pr_fieldValue(pr_fieldCount) = Nothing
                    pr_requestFieldValue(pr_fieldCount) = pValue
                    pr_fieldCount = pr_fieldCount + 1
                Else
                    Throw New System.ApplicationException("SetRequestFieldValue :: Collection overflow")
                End If
                pr_changed = True
            End If
        End Sub

        ''' <summary>
        ''' Positional form of SetFieldValue that cannot append, so an index outside 0 to FieldCount
        ''' - 1 throws; both values are set.
        ''' </summary>
        Public Sub SetFieldValueByIndex(ByVal pIndex As Int16, ByRef pValue As Object)
            If pr_writeable = False Then
                Throw New System.ApplicationException("SetFieldValueByIndex :: Read Only")
            Else
                If pIndex < pr_fieldCount And pIndex >= 0 Then
                    pr_fieldValue(pIndex) = pValue
                    pr_requestFieldValue(pIndex) = pValue
                Else
                    Throw New System.ApplicationException("SetFieldValueByIndex :: Index Error")
                End If
                pr_changed = True
            End If
        End Sub
        ''' <summary>
        ''' Positional form of SetRequestFieldValue; the stored value at that index is left as it
        ''' was, and a bad index throws.
        ''' </summary>
        Public Sub SetRequestFieldValueByIndex(ByVal pIndex As Int16, ByRef pValue As Object)
            If pr_writeable = False Then
                Throw New System.ApplicationException("SetRequestFieldValueByIndex :: Read Only")
            Else
                If pIndex < pr_fieldCount And pIndex >= 0 Then
                    pr_requestFieldValue(pIndex) = pValue
                Else
                    Throw New System.ApplicationException("SetRequestFieldValueByIndex :: Index Error")
                End If
                pr_changed = True
            End If
        End Sub

#End Region

    End Class
End Namespace
