' Stand-in for the third-party WinForms control suite (namespace Telerik.WinControls): elements and items.
' Own code written from the callers in the parts; only the members they use. An element that shows on
' screen is carried by a Windows Forms ToolStripItem (its host), so menus and status strips really work.
Imports System.Collections.ObjectModel

Namespace Telerik.WinControls

    Public Enum ElementVisibility
        Visible = 0
        Hidden = 1
        Collapsed = 2
    End Enum

    Public Enum DisplayStyle
        None = 0
        Text = 1
        Image = 2
        ImageAndText = 3
    End Enum

    ''' <summary>A plain visual element: values it is given, shown through its host item when it has one.</summary>
    Public Class RadElement
        Private pr_text As String = ""
        Private pr_visibility As ElementVisibility = ElementVisibility.Visible
        Private pr_host As ToolStripItem
        Private pr_children As RadElementCollection
        Private pr_autoSize As Boolean = True
        Private pr_enabled As Boolean = True
        Private pr_toolTip As String
        Private pr_bounds As Rectangle
        Private pr_font As Font
        Private pr_foreColor As Color
        Private pr_backColor As Color
        Private pr_hasFont As Boolean
        Private pr_hasForeColor As Boolean
        Private pr_hasBackColor As Boolean

        Public Property Name As String = ""
        Public Property AccessibleName As String
        Public Property AccessibleDescription As String
        Public Property Alignment As ContentAlignment
        Public Property AngleTransform As Single
        Public Property FlipText As Boolean
        ''' <summary>
        ''' Margin, Padding, Alignment, AngleTransform, FlipText, TextOrientation, MaxSize, MinSize
        ''' and the stretch and fit values are only stored here. Nothing passes them to the host
        ''' item. In the library they take part in laying out and drawing the element.
        ''' </summary>
        Public Property Margin As Padding
        Public Property Padding As Padding
        Public Property TextOrientation As Orientation
        Public Property MaxSize As Size
        Public Property MinSize As Size
        Public Property StretchHorizontally As Boolean
        Public Property StretchVertically As Boolean
        Public Property FitInAvailableSize As Boolean
        Public Property Tag As Object
        Public Property Parent As RadElement

        Public Sub New()
        End Sub

        ''' <summary>The Windows Forms item that shows this element (Nothing when it only holds values).</summary>
        Public Property HostItem As ToolStripItem
            Get
                Return pr_host
            End Get
            Protected Set(value As ToolStripItem)
                pr_host = value
                If pr_host IsNot Nothing Then
                    pr_host.Text = pr_text
                    pr_host.Visible = (pr_visibility = ElementVisibility.Visible)
                    pr_host.Tag = Me
                    pr_host.AutoSize = pr_autoSize
                    pr_host.Enabled = pr_enabled
                    If pr_toolTip IsNot Nothing Then pr_host.ToolTipText = pr_toolTip
                    If Not pr_bounds.IsEmpty Then pr_host.Size = pr_bounds.Size
                    prs_ApplyToHost()
                End If
            End Set
        End Property

        ''' <summary>Puts the element's own look values onto its host (items override it).</summary>
        Protected Overridable Sub prs_ApplyToHost()
        End Sub

        Public Property AutoSize As Boolean
            Get
                Return pr_autoSize
            End Get
            Set(value As Boolean)
                pr_autoSize = value
                If pr_host IsNot Nothing Then pr_host.AutoSize = value
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return pr_enabled
            End Get
            Set(value As Boolean)
                pr_enabled = value
                If pr_host IsNot Nothing Then pr_host.Enabled = value
            End Set
        End Property

        Public Property ToolTipText As String
            Get
                Return pr_toolTip
            End Get
            Set(value As String)
                pr_toolTip = value
                If pr_host IsNot Nothing Then pr_host.ToolTipText = value
            End Set
        End Property

        Public Overridable Property Text As String
            Get
                Return pr_text
            End Get
            Set(value As String)
                pr_text = If(value, "")
                If pr_host IsNot Nothing Then pr_host.Text = pr_text
            End Set
        End Property

        Public Overridable Property Visibility As ElementVisibility
            Get
                Return pr_visibility
            End Get
            Set(value As ElementVisibility)
                pr_visibility = value
                ' A Hidden element's host item is made invisible just as a Collapsed one's is, so
                ' it gives up its place in the strip or menu. In the library, Hidden keeps the
                ' element's layout space and only Collapsed removes it.
                If pr_host IsNot Nothing Then pr_host.Visible = (value = ElementVisibility.Visible)
            End Set
        End Property

        Public Property Font As Font
            Get
                If pr_host IsNot Nothing Then Return pr_host.Font
                Return If(pr_hasFont, pr_font, Control.DefaultFont)
            End Get
            Set(value As Font)
                pr_font = value
                pr_hasFont = True
                If pr_host IsNot Nothing Then pr_host.Font = value
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                If pr_host IsNot Nothing Then Return pr_host.ForeColor
                Return If(pr_hasForeColor, pr_foreColor, Control.DefaultForeColor)
            End Get
            Set(value As Color)
                pr_foreColor = value
                pr_hasForeColor = True
                If pr_host IsNot Nothing Then pr_host.ForeColor = value
            End Set
        End Property

        Public Property BackColor As Color
            Get
                If pr_host IsNot Nothing Then Return pr_host.BackColor
                Return If(pr_hasBackColor, pr_backColor, Control.DefaultBackColor)
            End Get
            Set(value As Color)
                pr_backColor = value
                pr_hasBackColor = True
                If pr_host IsNot Nothing Then pr_host.BackColor = value
            End Set
        End Property

        Public Property Bounds As Rectangle
            Get
                If pr_host IsNot Nothing Then Return pr_host.Bounds
                Return pr_bounds
            End Get
            Set(value As Rectangle)
                pr_bounds = value
                If pr_host IsNot Nothing Then pr_host.Size = value.Size
            End Set
        End Property

        Public ReadOnly Property Children As RadElementCollection
            Get
                If pr_children Is Nothing Then pr_children = New RadElementCollection(Me)
                Return pr_children
            End Get
        End Property

        Public Function GetChildAt(pIndex As Integer) As RadElement
            Return Children(pIndex)
        End Function

        Public Overrides Function ToString() As String
            Return pr_text
        End Function
    End Class

    Public Class RadElementCollection
        Inherits Collection(Of RadElement)
        Private ReadOnly pr_owner As RadElement
        Public Sub New(pOwner As RadElement)
            pr_owner = pOwner
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As RadElement)
            MyBase.InsertItem(index, item)
            item.Parent = pr_owner
        End Sub
    End Class

    ''' <summary>The root element every control carries: the values the designers give it.</summary>
    Public Class RootRadElement
        Inherits RadElement
        Public Property ApplyShapeToControl As Boolean
        Public Property KeyTip As String
    End Class

    ''' <summary>An element that can be clicked and can be put into Items collections.</summary>
    Public Class RadItem
        Inherits RadElement
        Private pr_image As Image
        Private pr_owner As RadItem

        Public Event Click As EventHandler

        Private pr_drawText As Boolean = True
        Private pr_textAlignment As ContentAlignment = ContentAlignment.MiddleCenter
        Private pr_imageAlignment As ContentAlignment = ContentAlignment.MiddleCenter
        Private pr_textImageRelation As TextImageRelation = TextImageRelation.ImageBeforeText
        Private pr_displayStyle As DisplayStyle = DisplayStyle.ImageAndText

        Public Property DisplayName As String
        ''' <summary>
        ''' TextWrap is only stored and never reaches the host item, so long text is not wrapped as
        ''' it would be in the library.
        ''' </summary>
        Public Property TextWrap As Boolean

        Public Property DrawText As Boolean
            Get
                Return pr_drawText
            End Get
            Set(value As Boolean)
                pr_drawText = value
                prs_ApplyToHost()
            End Set
        End Property

        Public Property DisplayStyle As DisplayStyle
            Get
                Return pr_displayStyle
            End Get
            Set(value As DisplayStyle)
                pr_displayStyle = value
                prs_ApplyToHost()
            End Set
        End Property

        Public Property TextAlignment As ContentAlignment
            Get
                Return pr_textAlignment
            End Get
            Set(value As ContentAlignment)
                pr_textAlignment = value
                prs_ApplyToHost()
            End Set
        End Property

        Public Property ImageAlignment As ContentAlignment
            Get
                Return pr_imageAlignment
            End Get
            Set(value As ContentAlignment)
                pr_imageAlignment = value
                prs_ApplyToHost()
            End Set
        End Property

        Public Property TextImageRelation As TextImageRelation
            Get
                Return pr_textImageRelation
            End Get
            Set(value As TextImageRelation)
                pr_textImageRelation = value
                prs_ApplyToHost()
            End Set
        End Property

        Protected Overrides Sub prs_ApplyToHost()
            Dim w_host As ToolStripItem = HostItem
            If w_host Is Nothing Then Return
            Dim w_style As DisplayStyle = pr_displayStyle
            If Not pr_drawText Then w_style = w_style And DisplayStyle.Image
            w_host.DisplayStyle = CType(CInt(w_style), ToolStripItemDisplayStyle)
            If pr_textAlignment <> 0 Then w_host.TextAlign = pr_textAlignment
            If pr_imageAlignment <> 0 Then w_host.ImageAlign = pr_imageAlignment
            w_host.TextImageRelation = pr_textImageRelation
        End Sub

        Public Property Image As Image
            Get
                Return pr_image
            End Get
            Set(value As Image)
                pr_image = value
                If HostItem IsNot Nothing Then HostItem.Image = value
            End Set
        End Property

        ''' <summary>The item on the bar or menu whose drop-down holds this one, however deep in its sub-menus
        ''' (Nothing at the top of a bar).</summary>
        Public Property Owner As RadItem
            Get
                If pr_owner IsNot Nothing AndAlso pr_owner.Owner IsNot Nothing Then Return pr_owner.Owner
                Return pr_owner
            End Get
            Set(value As RadItem)
                pr_owner = value
            End Set
        End Property

        Public Sub [Select]()
            If HostItem IsNot Nothing Then HostItem.Select()
        End Sub

        Public Sub PerformClick()
            OnClick(EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnClick(e As EventArgs)
            RaiseEvent Click(Me, e)
        End Sub

        ''' <summary>Gives the element a Windows Forms item to show it; its clicks become this item's clicks.</summary>
        Protected Sub prs_SetHost(pHost As ToolStripItem)
            HostItem = pHost
            If pr_image IsNot Nothing Then pHost.Image = pr_image
            AddHandler pHost.Click, Sub(s, e) OnClick(e)
        End Sub
    End Class

    ''' <summary>Items of a menu, strip or item: each one added is shown by the owner's callback.</summary>
    Public Class RadItemCollection
        Inherits Collection(Of RadItem)
        Private ReadOnly pr_added As Action(Of Integer, RadItem)
        Private ReadOnly pr_removed As Action(Of RadItem)

        Public Sub New()
        End Sub

        Public Sub New(pAdded As Action(Of Integer, RadItem), pRemoved As Action(Of RadItem))
            pr_added = pAdded
            pr_removed = pRemoved
        End Sub

        Public Sub AddRange(ParamArray pItems As RadItem())
            For Each w_item As RadItem In pItems
                Add(w_item)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As RadItem)
            MyBase.InsertItem(index, item)
            If pr_added IsNot Nothing Then pr_added(index, item)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim w_item As RadItem = Me(index)
            MyBase.RemoveItem(index)
            If pr_removed IsNot Nothing Then pr_removed(w_item)
        End Sub

        Protected Overrides Sub ClearItems()
            Dim w_items As New List(Of RadItem)(Me)
            MyBase.ClearItems()
            If pr_removed IsNot Nothing Then
                For Each w_item As RadItem In w_items
                    pr_removed(w_item)
                Next
            End If
        End Sub
    End Class

    Public Class TextChangingEventArgs
        Inherits CancelEventArgs
        Public Sub New(pOldValue As String, pNewValue As String)
            OldValue = pOldValue
            NewValue = pNewValue
        End Sub
        Public ReadOnly Property OldValue As String
        Public ReadOnly Property NewValue As String
    End Class

    Public Delegate Sub TextChangingEventHandler(sender As Object, e As TextChangingEventArgs)

End Namespace

Namespace Telerik.WinControls.Enumerations
    Public Enum ToggleState
        Off = 0
        [On] = 1
        Indeterminate = 2
    End Enum
End Namespace

Namespace Telerik.WinControls.Themes
    ''' <summary>A theme component the designers place on forms; the stand-in draws with Windows Forms' look.</summary>
    Public Class Office2010BlackTheme
        Inherits Component
        Public ReadOnly Property ThemeName As String = "Office2010Black"
    End Class

    Public Class DesertTheme
        Inherits Component
        Public ReadOnly Property ThemeName As String = "Desert"
    End Class
End Namespace
