' Stand-in for the bars, dock sites, side bar and ribbon of the DevComponents DotNetBar library:
' each control shows its items on a Windows Forms tool strip (a menu strip for a menu bar).
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar

    ''' <summary>A control that shows its items on a tool strip and raises ItemClick when one is clicked.</summary>
    Public Class ItemStripControl
        Inherits Control
        Implements IItemHost
        Protected Strip As ToolStrip

        Public Sub New()
            Items = New SubItemsCollection(Me)
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            SetStrip(New ToolStrip())
        End Sub

        Public ReadOnly Property Items As SubItemsCollection
        Public Property Style As eDotNetBarStyle
        Public Event ItemClick As EventHandler

        Protected Sub SetStrip(s As ToolStrip)
            If Strip IsNot Nothing Then
                Controls.Remove(Strip)
                Strip.Dispose()
            End If
            Strip = s
            s.GripStyle = ToolStripGripStyle.Hidden
            s.Dock = DockStyle.Fill
            Controls.Add(s)
        End Sub

        ''' <summary>The items shown on the strip, in order.</summary>
        Protected Overridable Function ShownItems() As IEnumerable(Of BaseItem)
            Return Items
        End Function

        Public Sub RebuildItems() Implements IItemHost.RebuildItems
            If Not IsHandleCreated Then Return
            Strip.SuspendLayout()
            Strip.Items.Clear()
            For Each i In ShownItems()
                Strip.Items.AddRange(i.Views(False).ToArray())
            Next
            Strip.ResumeLayout()
        End Sub

        Public Overridable Sub OnItemClick(item As BaseItem) Implements IItemHost.OnItemClick
            RaiseEvent ItemClick(item, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            RebuildItems()
            ShortcutFilter.Hosts.Add(Me)
        End Sub

        Protected Overrides Sub OnHandleDestroyed(e As EventArgs)
            ShortcutFilter.Hosts.Remove(Me)
            MyBase.OnHandleDestroyed(e)
        End Sub

        ''' <summary>The enabled button item (at any depth) that has the shortcut Key.</summary>
        Friend Shared Function FindShortcut(items As IEnumerable(Of BaseItem), key As Keys) As ButtonItem
            For Each i In items
                Dim b = TryCast(i, ButtonItem)
                If b IsNot Nothing AndAlso b.Enabled AndAlso b.Shortcuts.Contains(CType(key, eShortcut)) Then Return b
                Dim s = FindShortcut(i.SubItems, key)
                If s IsNot Nothing Then Return s
            Next
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' The shortcuts of a form's bar items work too while one of its MDI child windows has the focus
    ''' (the tool strip itself answers them only when its own window has it).
    ''' </summary>
    Friend Class ShortcutFilter
        Implements IMessageFilter
        Friend Shared ReadOnly Hosts As New HashSet(Of ItemStripControl)

        Shared Sub New()
            Application.AddMessageFilter(New ShortcutFilter())
        End Sub

        Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            If m.Msg <> &H100 AndAlso m.Msg <> &H104 Then Return False ' key down, with Alt too
            Dim key = CType(m.WParam.ToInt32() And &HFFFF, Keys) Or Control.ModifierKeys
            For Each h In Hosts.ToList()
                Dim f = h.FindForm()
                If f Is Nothing OrElse f.ActiveMdiChild Is Nothing OrElse Not f.ActiveMdiChild.ContainsFocus Then Continue For
                Dim b = ItemStripControl.FindShortcut(h.Items, key)
                If b IsNot Nothing Then b.PerformClick() : Return True
            Next
            Return False
        End Function
    End Class

    ''' <summary>A tool bar, menu bar, status bar or docked window.</summary>
    Public Class Bar
        Inherits ItemStripControl
        Implements ISupportInitialize
        Private _menuBar As Boolean, _layout As eLayoutType
        Friend Shown As Boolean = True

        Public Property AutoSyncBarCaption As Boolean
        Public Property CanAutoHide As Boolean
        Public Property CanCustomize As Boolean
        Public Property CanDockBottom As Boolean
        Public Property CanDockLeft As Boolean
        Public Property CanDockRight As Boolean
        Public Property CanDockTab As Boolean
        Public Property CanDockTop As Boolean
        Public Property CanHide As Boolean
        Public Property CanUndock As Boolean
        Public Property CloseSingleTab As Boolean
        Public Property DockLine As Integer
        Public Property DockSide As eDockSide
        Public Property GrabHandleStyle As eGrabHandleStyle
        Public Property SingleLineColor As Color
        Public Property Stretch As Boolean

        ''' <summary>A menu bar shows its items as a menu strip.</summary>
        Public Property MenuBar As Boolean
            Get
                Return _menuBar
            End Get
            Set(value As Boolean)
                If value = _menuBar Then Return
                _menuBar = value
                SetStrip(If(value, New MenuStrip(), New ToolStrip()))
                RebuildItems()
            End Set
        End Property

        ''' <summary>A dock container shows the control of its item in place of the strip.</summary>
        Public Property LayoutType As eLayoutType
            Get
                Return _layout
            End Get
            Set(value As eLayoutType)
                _layout = value
                Strip.Visible = value = eLayoutType.Toolbar
            End Set
        End Property

        Protected Overrides Sub SetVisibleCore(value As Boolean)
            Shown = value
            MyBase.SetVisibleCore(value)
            If Parent IsNot Nothing Then Parent.PerformLayout()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>An edge of a form holding bars; its depth follows the bars that are shown.</summary>
    Public Class DockSite
        Inherits Control
        Public Property DocumentDockContainer As DocumentDockContainer

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            Dim across = Dock = DockStyle.Left OrElse Dock = DockStyle.Right
            Dim n = 0
            For Each c As Control In Controls
                Dim b = TryCast(c, Bar)
                If b IsNot Nothing AndAlso Not b.Shown Then Continue For
                If c.Dock = DockStyle.None Then
                    n = Math.Max(n, If(across, c.Right, c.Bottom))
                Else
                    n += If(across, c.Width, c.Height)
                End If
            Next
            If across AndAlso Width <> n Then Width = n
            If (Dock = DockStyle.Top OrElse Dock = DockStyle.Bottom) AndAlso Height <> n Then Height = n
            MyBase.OnLayout(e)
        End Sub
    End Class

    ''' <summary>The layout of the bars docked in a dock site (kept, not used).</summary>
    Public Class DocumentBaseContainer
    End Class
    Public Class DocumentBarContainer
        Inherits DocumentBaseContainer
        Public Sub New(bar As Bar, width As Integer, height As Integer)
        End Sub
    End Class
    Public Class DocumentDockContainer
        Inherits DocumentBaseContainer
        Public Sub New()
        End Sub
        Public Sub New(documents As DocumentBaseContainer(), orientation As eOrientation)
        End Sub
    End Class

    ''' <summary>Ties a form's bars and dock sites together (the settings are kept).</summary>
    Public Class DotNetBarManager
        Inherits Component
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub
        Public ReadOnly Property AutoDispatchShortcuts As New List(Of eShortcut)
        Public Property ParentForm As Form
        Public Property Style As eDotNetBarStyle
        Public Property DefinitionName As String
        Public Property EnableFullSizeDock As Boolean
        Public Property TopDockSite As DockSite
        Public Property BottomDockSite As DockSite
        Public Property LeftDockSite As DockSite
        Public Property RightDockSite As DockSite
        Public Property ToolbarTopDockSite As DockSite
        Public Property ToolbarBottomDockSite As DockSite
        Public Property ToolbarLeftDockSite As DockSite
        Public Property ToolbarRightDockSite As DockSite
    End Class

    ''' <summary>A vertical bar of groups; the expanded group shows its buttons under its header.</summary>
    Public Class SideBar
        Inherits ItemStripControl
        Private _expanded As SideBarPanelItem

        Public Sub New()
            Strip.LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow
        End Sub

        Public ReadOnly Property Panels As SubItemsCollection
            Get
                Return Items
            End Get
        End Property
        Public Property BorderStyle As eBorderType
        Public Property ExpandedPanel As SideBarPanelItem
            Get
                Return _expanded
            End Get
            Set(value As SideBarPanelItem)
                _expanded = value
                RebuildItems()
            End Set
        End Property

        Public Overrides Sub OnItemClick(item As BaseItem)
            If TypeOf item Is SideBarPanelItem Then ExpandedPanel = item Else MyBase.OnItemClick(item)
        End Sub
    End Class

    ''' <summary>A group of items on a ribbon panel.</summary>
    Public Class RibbonBar
        Inherits ItemStripControl
        Public Property AutoOverflowEnabled As Boolean
    End Class

    ''' <summary>The page of a ribbon tab.</summary>
    Public Class RibbonPanel
        Inherits Panel
        Public Property ColorSchemeStyle As eDotNetBarStyle
    End Class

    ''' <summary>A ribbon: quick-access items and tabs on a strip, the checked tab's panel below.</summary>
    Public Class RibbonControl
        Inherits ItemStripControl

        Public Sub New()
            QuickToolbarItems = New SubItemsCollection(Me)
            Strip.Dock = DockStyle.Top
        End Sub

        Public ReadOnly Property QuickToolbarItems As SubItemsCollection
        Public Property CaptionVisible As Boolean
        Public Property KeyTipsFont As Font
        Public Property TabGroupHeight As Integer
        Public Property Office2007ColorTable As Rendering.eOffice2007ColorScheme

        Protected Overrides Function ShownItems() As IEnumerable(Of BaseItem)
            Return QuickToolbarItems.Concat(Items)
        End Function

        Public Overrides Sub OnItemClick(item As BaseItem)
            If TypeOf item Is RibbonTabItem Then
                For Each t In Items.OfType(Of RibbonTabItem)()
                    t.Checked = t Is item
                Next
            End If
            MyBase.OnItemClick(item)
        End Sub

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            ' The strip is laid out first so that a filling panel takes the room under it.
            If Strip IsNot Nothing Then Strip.SendToBack()
        End Sub
    End Class
End Namespace
