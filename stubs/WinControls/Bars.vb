' Stand-in for the third-party WinForms control suite (namespace Telerik.WinControls.UI): menus, command bars
' and status strips. Own code written from the callers in the parts. Each item is shown by a Windows Forms
' ToolStripItem and each bar is a Windows Forms MenuStrip, ToolStrip or StatusStrip.
Imports Telerik.WinControls

Namespace Telerik.WinControls.UI

    ''' <summary>Shows the items of a RadItemCollection in a Windows Forms item list.</summary>
    Friend NotInheritable Class ItemsHost
        Public Shared Function prf_For(pTarget As ToolStripItemCollection, Optional pOwner As RadItem = Nothing) As RadItemCollection
            Return New RadItemCollection(
                Sub(pIndex, pItem)
                    pItem.Owner = pOwner
                    If pItem.HostItem Is Nothing Then Return
                    pTarget.Insert(Math.Min(pIndex, pTarget.Count), pItem.HostItem)
                End Sub,
                Sub(pItem)
                    If pItem.HostItem IsNot Nothing Then pTarget.Remove(pItem.HostItem)
                End Sub)
        End Function
    End Class

    Public Class RadMenu
        Inherits MenuStrip
        Implements ISupportInitialize
        Private ReadOnly pr_items As RadItemCollection
        ''' <summary>
        ''' Stored only: no theme is applied here, unlike Telerik's controls, which restyle
        ''' themselves from ThemeName.
        ''' </summary>
        Public Property ThemeName As String = ""
        ''' <summary>
        ''' A new element linked to none of the menu's items, so changes made through it show
        ''' nothing, unlike Telerik, where RootElement holds the control's element tree.
        ''' </summary>
        Public ReadOnly Property RootElement As New RootRadElement()
        Public Sub New()
            pr_items = ItemsHost.prf_For(MyBase.Items)
        End Sub
        Public Shadows ReadOnly Property Items As RadItemCollection
            Get
                Return pr_items
            End Get
        End Property
        Private Sub prs_BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub prs_EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A menu entry; its Items open below it; CheckOnClick toggles IsChecked.</summary>
    Public Class RadMenuItem
        Inherits RadItem
        Private ReadOnly pr_menuItem As New ToolStripMenuItem()
        Private ReadOnly pr_items As RadItemCollection

        Public Sub New()
            prs_SetHost(pr_menuItem)
            pr_items = ItemsHost.prf_For(pr_menuItem.DropDownItems, Me)
        End Sub

        Public Sub New(pText As String)
            Me.New()
            Text = pText
        End Sub

        Public ReadOnly Property Items As RadItemCollection
            Get
                Return pr_items
            End Get
        End Property

        Public Property CheckOnClick As Boolean
            Get
                Return pr_menuItem.CheckOnClick
            End Get
            Set(value As Boolean)
                pr_menuItem.CheckOnClick = value
            End Set
        End Property

        Public Property IsChecked As Boolean
            Get
                Return pr_menuItem.Checked
            End Get
            Set(value As Boolean)
                pr_menuItem.Checked = value
            End Set
        End Property

        Public Property ToggleState As Enumerations.ToggleState
            Get
                Return If(pr_menuItem.Checked, Enumerations.ToggleState.On, Enumerations.ToggleState.Off)
            End Get
            Set(value As Enumerations.ToggleState)
                pr_menuItem.Checked = (value = Enumerations.ToggleState.On)
            End Set
        End Property
    End Class

    Public Class RadMenuButtonItem
        Inherits RadMenuItem
        ''' <summary>
        ''' A separate item linked to no ToolStripItem of this menu entry, so nothing set on it
        ''' changes what is shown, unlike Telerik, where it is the button part of the item.
        ''' </summary>
        Public ReadOnly Property ButtonElement As New RadItem()
    End Class

    Public Class RadStatusStrip
        Inherits StatusStrip
        Implements ISupportInitialize
        Private ReadOnly pr_items As RadItemCollection
        ''' <summary>
        ''' As on RadMenu, the theme name is kept but never applied.
        ''' </summary>
        Public Property ThemeName As String = ""
        ''' <summary>
        ''' As on RadMenu, this element is linked to none of the strip's items.
        ''' </summary>
        Public ReadOnly Property RootElement As New RootRadElement()
        Public Sub New()
            pr_items = ItemsHost.prf_For(MyBase.Items)
        End Sub
        Public Shadows ReadOnly Property Items As RadItemCollection
            Get
                Return pr_items
            End Get
        End Property
        ''' <summary>A spring item takes the strip's free width.</summary>
        Public Sub SetSpring(pItem As RadElement, pSpring As Boolean)
            If TypeOf pItem.HostItem Is ToolStripStatusLabel Then DirectCast(pItem.HostItem, ToolStripStatusLabel).Spring = pSpring
        End Sub
        Private Sub prs_BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub prs_EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadLabelElement
        Inherits RadItem
        Public Sub New()
            prs_SetHost(New ToolStripStatusLabel())
        End Sub
    End Class

    ''' <summary>A track bar inside a strip; Value moves between Minimum and Maximum.</summary>
    Public Class RadTrackBarElement
        Inherits RadItem
        Private ReadOnly pr_trackBar As New TrackBar()
        Public Event ValueChanged As EventHandler

        Public Sub New()
            pr_trackBar.TickStyle = TickStyle.None
            pr_trackBar.AutoSize = False
            Dim w_host As New ToolStripControlHost(pr_trackBar)
            prs_SetHost(w_host)
            AddHandler pr_trackBar.ValueChanged, Sub(s, e) RaiseEvent ValueChanged(Me, e)
        End Sub

        Public Property Value As Single
            Get
                Return pr_trackBar.Value
            End Get
            Set(value As Single)
                pr_trackBar.Value = CInt(Math.Max(pr_trackBar.Minimum, Math.Min(pr_trackBar.Maximum, value)))
            End Set
        End Property

        Public Property Maximum As Single
            Get
                Return pr_trackBar.Maximum
            End Get
            Set(value As Single)
                pr_trackBar.Maximum = CInt(value)
            End Set
        End Property

        Public Property Minimum As Single
            Get
                Return pr_trackBar.Minimum
            End Get
            Set(value As Single)
                pr_trackBar.Minimum = CInt(value)
            End Set
        End Property
    End Class

    ''' <summary>A command bar: its rows' strips are Windows Forms tool strips stacked at its top.</summary>
    Public Class RadCommandBar
        Inherits Panel
        Implements ISupportInitialize
        ''' <summary>
        ''' Kept but never applied, unlike Telerik's command bar, which takes its look from the
        ''' theme.
        ''' </summary>
        Public Property ThemeName As String = ""
        Public ReadOnly Property RootElement As New RootRadElement()
        Public ReadOnly Property Rows As CommandBarRowElementCollection

        Public Sub New()
            Rows = New CommandBarRowElementCollection(Me)
        End Sub

        Friend Sub prs_AddStrip(pStrip As CommandBarStripElement)
            pStrip.ToolStrip.Dock = DockStyle.Fill
            Controls.Add(pStrip.ToolStrip)
        End Sub

        Private Sub prs_BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub prs_EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class CommandBarRowElementCollection
        Inherits System.Collections.ObjectModel.Collection(Of CommandBarRowElement)
        Private ReadOnly pr_owner As RadCommandBar
        Friend Sub New(pOwner As RadCommandBar)
            pr_owner = pOwner
        End Sub
        Public Sub AddRange(ParamArray pRows As CommandBarRowElement())
            For Each w_row As CommandBarRowElement In pRows
                Add(w_row)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As CommandBarRowElement)
            MyBase.InsertItem(index, item)
            item.prs_SetOwner(pr_owner)
        End Sub
    End Class

    Public Class CommandBarRowElement
        Inherits RadElement
        Private pr_owner As RadCommandBar
        Public ReadOnly Property Strips As New CommandBarStripElementCollection(Me)

        Friend Sub prs_SetOwner(pOwner As RadCommandBar)
            pr_owner = pOwner
            For Each w_strip As CommandBarStripElement In Strips
                pOwner.prs_AddStrip(w_strip)
            Next
        End Sub

        Friend Sub prs_StripAdded(pStrip As CommandBarStripElement)
            If pr_owner IsNot Nothing Then pr_owner.prs_AddStrip(pStrip)
        End Sub
    End Class

    Public Class CommandBarStripElementCollection
        Inherits System.Collections.ObjectModel.Collection(Of CommandBarStripElement)
        Private ReadOnly pr_row As CommandBarRowElement
        Friend Sub New(pRow As CommandBarRowElement)
            pr_row = pRow
        End Sub
        Public Sub AddRange(ParamArray pStrips As CommandBarStripElement())
            For Each w_strip As CommandBarStripElement In pStrips
                Add(w_strip)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As CommandBarStripElement)
            MyBase.InsertItem(index, item)
            pr_row.prs_StripAdded(item)
        End Sub
    End Class

    ''' <summary>One strip of buttons; items that do not fit go to its overflow button's drop-down.</summary>
    Public Class CommandBarStripElement
        Inherits RadElement
        Friend ReadOnly ToolStrip As New ToolStrip()
        Private ReadOnly pr_items As RadItemCollection

        Public Sub New()
            ToolStrip.GripStyle = ToolStripGripStyle.Hidden
            ToolStrip.ImageScalingSize = New Size(32, 32)
            pr_items = ItemsHost.prf_For(ToolStrip.Items)
            OverflowButton = New CommandBarOverflowButton(Me)
        End Sub

        Public Property DisplayName As String
        Public ReadOnly Property OverflowButton As CommandBarOverflowButton

        Public ReadOnly Property Items As RadItemCollection
            Get
                Return pr_items
            End Get
        End Property

        Public ReadOnly Property HasOverflowedItems As Boolean
            Get
                Return pr_items.Any(Function(i) i.HostItem IsNot Nothing AndAlso i.HostItem.Placement = ToolStripItemPlacement.Overflow)
            End Get
        End Property
    End Class

    Public Class CommandBarOverflowButton
        Inherits RadItem
        Private ReadOnly pr_strip As CommandBarStripElement
        Friend Sub New(pStrip As CommandBarStripElement)
            pr_strip = pStrip
        End Sub
        ''' <summary>
        ''' A new empty menu item that nothing here fills or shows, whereas Telerik's overflow
        ''' button lists the strip's items there so they can be shown or hidden.
        ''' </summary>
        Public ReadOnly Property AddRemoveButtonsMenuItem As New RadMenuItem()
        ''' <summary>The items now shown in the overflow drop-down (a snapshot).</summary>
        Public ReadOnly Property ItemsLayout As RadElement
            Get
                Dim w_layout As New RadElement()
                For Each w_item As RadItem In pr_strip.Items
                    If w_item.HostItem IsNot Nothing AndAlso w_item.HostItem.Placement = ToolStripItemPlacement.Overflow Then w_layout.Children.Add(w_item)
                Next
                Return w_layout
            End Get
        End Property
    End Class

    ''' <summary>An item of a command bar strip: it shows its image only unless DrawText is set.</summary>
    Public Class RadCommandBarBaseItem
        Inherits RadItem
        Public Sub New()
            DrawText = False
        End Sub
        ''' <summary>
        ''' Stored only, so the Windows Forms overflow still lists the item, while in Telerik's
        ''' command bar False keeps the item out of the overflow menu.
        ''' </summary>
        Public Property VisibleInOverflowMenu As Boolean = True
    End Class

    Public Class CommandBarButton
        Inherits RadCommandBarBaseItem
        Public Sub New()
            prs_SetHost(New ToolStripButton())
        End Sub
    End Class

    Public Class CommandBarLabel
        Inherits RadCommandBarBaseItem
        Public Sub New()
            prs_SetHost(New ToolStripLabel())
        End Sub
    End Class

    Public Class CommandBarSeparator
        Inherits RadCommandBarBaseItem
        Public Sub New()
            prs_SetHost(New ToolStripSeparator())
        End Sub
    End Class

    ''' <summary>A button whose Items open in a drop-down below it.</summary>
    Public Class CommandBarDropDownButton
        Inherits RadCommandBarBaseItem
        Private ReadOnly pr_button As New ToolStripDropDownButton()
        Private ReadOnly pr_items As RadItemCollection
        Public Sub New()
            prs_SetHost(pr_button)
            pr_items = ItemsHost.prf_For(pr_button.DropDownItems, Me)
        End Sub
        Public ReadOnly Property Items As RadItemCollection
            Get
                Return pr_items
            End Get
        End Property
    End Class

End Namespace
