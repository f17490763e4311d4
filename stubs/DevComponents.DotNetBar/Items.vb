' Stand-in for the item model of the DevComponents DotNetBar library: buttons, labels and
' containers kept as a tree of items, shown as Windows Forms tool-strip items by the bar, menu or
' popup that holds them. Clicking a shown item raises its Click and its holder's ItemClick.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar

    ''' <summary>A control or popup that shows a tree of items and is told when the tree changes or an item is clicked.</summary>
    Friend Interface IItemHost
        Sub RebuildItems()
        Sub OnItemClick(item As BaseItem)
    End Interface

    ''' <summary>The items held by an item or by a host; adding or removing one re-shows the tree.</summary>
    Public Class SubItemsCollection
        Inherits Collection(Of BaseItem)
        Private ReadOnly _item As BaseItem, _host As IItemHost
        Private _bulk As Boolean

        Friend Sub New(item As BaseItem)
            _item = item
        End Sub
        Friend Sub New(host As IItemHost)
            _host = host
        End Sub

        Public Sub AddRange(items As BaseItem())
            _bulk = True
            For Each i In items
                Add(i)
            Next
            _bulk = False
            Changed()
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As BaseItem)
            MyBase.InsertItem(index, item)
            item.Parent = _item
            item.Host = _host
            Changed()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Parent = Nothing
            Me(index).Host = Nothing
            MyBase.RemoveItem(index)
            Changed()
        End Sub
        Protected Overrides Sub ClearItems()
            For Each i In Me
                i.Parent = Nothing
                i.Host = Nothing
            Next
            MyBase.ClearItems()
            Changed()
        End Sub

        Private Sub Changed()
            If _bulk Then Return
            If _item IsNot Nothing Then _item.OnSubItemsChanged() Else _host.RebuildItems()
        End Sub
    End Class

    ''' <summary>Any item of a bar, menu, side bar or ribbon.</summary>
    <ToolboxItem(False), DesignTimeVisible(False)>
    Public Class BaseItem
        Inherits Component
        Private _text As String = "", _tooltip As String = ""
        Private _visible As Boolean = True, _enabled As Boolean = True
        Private _view As ToolStripItem
        Friend Host As IItemHost

        Public Sub New()
            SubItems = New SubItemsCollection(Me)
        End Sub

        Public ReadOnly Property SubItems As SubItemsCollection
        <Browsable(False)> Public Property Parent As BaseItem
        Public Property Name As String = ""
        Public Property BeginGroup As Boolean
        Public Property CanCustomize As Boolean = True
        Public Property GlobalItem As Boolean = True
        Public Property Stretch As Boolean
        Public Event Click As EventHandler

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, "")
                Sync()
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                Sync()
            End Set
        End Property
        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                Sync()
            End Set
        End Property
        Public Property Tooltip As String
            Get
                Return _tooltip
            End Get
            Set(value As String)
                _tooltip = If(value, "")
                Sync()
            End Set
        End Property

        ''' <summary>The tool-strip item that shows this item, made on first use.</summary>
        Protected ReadOnly Property View As ToolStripItem
            Get
                If _view Is Nothing Then
                    _view = CreateView()
                    AddHandler _view.Click, Sub() OnClick(EventArgs.Empty)
                    Sync()
                End If
                Return _view
            End Get
        End Property
        Protected Function HasView() As Boolean
            Return _view IsNot Nothing
        End Function

        Protected Overridable Function CreateView() As ToolStripItem
            Return New ToolStripMenuItem()
        End Function

        ''' <summary>Copies the item's state to its view.</summary>
        Protected Overridable Sub Sync()
            If _view Is Nothing Then Return
            _view.Text = _text
            _view.ToolTipText = _tooltip
            _view.Available = _visible
            _view.Enabled = _enabled
        End Sub

        ''' <summary>The strip items that show this item (in a drop-down when inMenu), its sub-items filled in.</summary>
        Friend Overridable Function Views(inMenu As Boolean) As List(Of ToolStripItem)
            Dim r As New List(Of ToolStripItem)
            If BeginGroup Then r.Add(New ToolStripSeparator() With {.Available = _visible})
            Dim d = TryCast(View, ToolStripDropDownItem)
            If d IsNot Nothing Then
                d.DropDownItems.Clear()
                For Each s In SubItems
                    d.DropDownItems.AddRange(s.Views(True).ToArray())
                Next
            End If
            r.Add(View)
            Return r
        End Function

        ''' <summary>The host that shows the tree this item is in, if any.</summary>
        Friend Function FindHost() As IItemHost
            Dim i = Me
            While i.Parent IsNot Nothing
                i = i.Parent
            End While
            Return i.Host
        End Function

        Friend Sub OnSubItemsChanged()
            Dim h = FindHost()
            If h IsNot Nothing Then h.RebuildItems()
        End Sub

        Protected Overridable Sub OnClick(e As EventArgs)
            RaiseEvent Click(Me, e)
            Dim h = FindHost()
            If h IsNot Nothing Then h.OnItemClick(Me)
        End Sub

        Public Sub Refresh()
            Sync()
        End Sub
    End Class

    ''' <summary>A command: a tool-bar button or menu item, a drop-down when it has sub-items.</summary>
    Public Class ButtonItem
        Inherits BaseItem
        Private _image As Image, _checked As Boolean, _fontBold As Boolean
        Private _onBar As Boolean
        Private Shared ReadOnly Placeholder As Image = MakePlaceholder()

        Private Shared Function MakePlaceholder() As Image
            Dim b As New Bitmap(16, 16)
            Using g = Graphics.FromImage(b)
                g.DrawRectangle(Pens.Gray, 0, 0, 15, 15)
            End Using
            Return b
        End Function
        Private _foreColor As Color = Color.Empty

        Public Property ImageFixedSize As Size
        Public Property ImagePosition As eImagePosition
        Public Property ButtonStyle As eButtonStyle
        Public Property ColorTable As eButtonColor
        Public Property ImageListSizeSelection As eButtonImageListSelection
        Public Property ImagePaddingHorizontal As Integer
        Public Property ImagePaddingVertical As Integer
        Public Property SubItemsExpandWidth As Integer
        Public Property PopupAnimation As ePopupAnimation
        Public Property HotTrackingStyle As eHotTrackingStyle
        Public Property AutoExpandOnClick As Boolean
        Public Property ShowSubItems As Boolean = True
        Public Property Cursor As Cursor
        Public ReadOnly Property Shortcuts As New List(Of eShortcut)

        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value
                Sync()
            End Set
        End Property
        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(value As Boolean)
                _checked = value
                Sync()
            End Set
        End Property
        Public Property FontBold As Boolean
            Get
                Return _fontBold
            End Get
            Set(value As Boolean)
                _fontBold = value
                Sync()
            End Set
        End Property
        Public Property ForeColor As Color
            Get
                Return _foreColor
            End Get
            Set(value As Color)
                _foreColor = value
                Sync()
            End Set
        End Property

        ''' <summary>Whether the item's drop-down of sub-items is open; setting it opens or closes it.</summary>
        Public Property Expanded As Boolean
            Get
                Dim d = TryCast(View, ToolStripDropDownItem)
                Return d IsNot Nothing AndAlso d.DropDown.Visible
            End Get
            Set(value As Boolean)
                Dim d = TryCast(View, ToolStripDropDownItem)
                If d Is Nothing OrElse Not d.HasDropDownItems Then Return
                If value Then d.ShowDropDown() Else d.HideDropDown()
            End Set
        End Property

        Public Sub PerformClick()
            OnClick(EventArgs.Empty)
        End Sub

        Protected Overrides Sub Sync()
            MyBase.Sync()
            If Not HasView() Then Return
            ' A tool-bar button whose picture is missing and that has no text shows a framed box in its place.
            View.Image = If(_image Is Nothing AndAlso _onBar AndAlso Text = "", Placeholder, _image)
            If _foreColor <> Color.Empty Then View.ForeColor = _foreColor
            If _fontBold Then View.Font = New Font(View.Font, FontStyle.Bold)
            Dim m = TryCast(View, ToolStripMenuItem)
            If m Is Nothing Then Return
            m.Checked = _checked
            For Each s In Shortcuts
                If ToolStripManager.IsValidShortcut(CType(s, Keys)) Then m.ShortcutKeys = CType(s, Keys)
            Next
        End Sub

        Friend Overrides Function Views(inMenu As Boolean) As List(Of ToolStripItem)
            _onBar = Not inMenu
            Sync()
            ' On a tool bar a button with a picture shows only the picture unless told to show its text too.
            View.DisplayStyle = If(Not inMenu AndAlso _image IsNot Nothing AndAlso ButtonStyle = eButtonStyle.Default AndAlso Not TypeOf Host Is SideBar AndAlso Not TypeOf Parent Is SideBarPanelItem,
                                   ToolStripItemDisplayStyle.Image, ToolStripItemDisplayStyle.ImageAndText)
            If ImagePosition = eImagePosition.Top Then View.TextImageRelation = TextImageRelation.ImageAboveText
            Return MyBase.Views(inMenu)
        End Function
    End Class

    ''' <summary>The application button of a ribbon: its sub-items open as a menu.</summary>
    Public Class Office2007StartButton
        Inherits ButtonItem
    End Class

    ''' <summary>A text shown in a bar or menu.</summary>
    Public Class LabelItem
        Inherits BaseItem
        Public Property BorderSide As eBorderSide
        Public Property BorderType As eBorderType
        Public Property PaddingBottom As Integer
        Public Property PaddingTop As Integer
        Protected Overrides Function CreateView() As ToolStripItem
            Return New ToolStripLabel()
        End Function
    End Class

    ''' <summary>A check box shown as a checkable menu item.</summary>
    Public Class CheckBoxItem
        Inherits BaseItem
        Private _checked As Boolean
        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(value As Boolean)
                _checked = value
                Sync()
            End Set
        End Property
        Protected Overrides Sub Sync()
            MyBase.Sync()
            If HasView() Then CType(View, ToolStripMenuItem).Checked = _checked
        End Sub
        Protected Overrides Sub OnClick(e As EventArgs)
            Checked = Not Checked
            MyBase.OnClick(e)
        End Sub
    End Class

    ''' <summary>A progress bar in a bar.</summary>
    Public Class ProgressBarItem
        Inherits BaseItem
        Private _min As Integer, _max As Integer = 100, _value As Integer, _width As Integer = 100
        Public Property ChunkGradientAngle As Integer
        Public Property MenuVisibility As eMenuVisibility
        Public Property RecentlyUsed As Boolean
        Public Property TextVisible As Boolean
        Public Property Minimum As Integer
            Get
                Return _min
            End Get
            Set(value As Integer)
                _min = value
                Sync()
            End Set
        End Property
        Public Property Maximum As Integer
            Get
                Return _max
            End Get
            Set(value As Integer)
                _max = value
                Sync()
            End Set
        End Property
        Public Property Value As Integer
            Get
                Return _value
            End Get
            Set(value As Integer)
                _value = value
                Sync()
            End Set
        End Property
        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(value As Integer)
                _width = value
                Sync()
            End Set
        End Property
        Protected Overrides Function CreateView() As ToolStripItem
            Return New ToolStripProgressBar()
        End Function
        Protected Overrides Sub Sync()
            MyBase.Sync()
            If Not HasView() Then Return
            Dim p = CType(View, ToolStripProgressBar)
            p.Minimum = _min
            p.Maximum = Math.Max(_min, _max)
            p.Value = Math.Min(Math.Max(_value, p.Minimum), p.Maximum)
            p.Width = _width
            ' The bar itself is hidden too, as a hidden strip item may leave its control showing.
            p.Control.Visible = Visible
        End Sub
    End Class

    ''' <summary>The look of an element (only its class name is kept).</summary>
    Public Class ElementStyle
        Public Property [Class] As String = ""
    End Class

    ''' <summary>Lays out its sub-items; shown by putting them in its place.</summary>
    Public Class ItemContainer
        Inherits BaseItem
        Public ReadOnly Property BackgroundStyle As New ElementStyle
        Public Property LayoutOrientation As eOrientation
        Public Property HorizontalItemAlignment As eHorizontalItemsAlignment
        Public Property ItemSpacing As Integer
        Public Property MinimumSize As Size
        Friend Overrides Function Views(inMenu As Boolean) As List(Of ToolStripItem)
            Dim r As New List(Of ToolStripItem)
            If Not Visible Then Return r
            If BeginGroup Then r.Add(New ToolStripSeparator())
            For Each s In SubItems
                r.AddRange(s.Views(inMenu))
            Next
            Return r
        End Function
    End Class

    Public Class GalleryContainer
        Inherits ItemContainer
        Public Property EnableGalleryPopup As Boolean
        Public Property MultiLine As Boolean
        Public Property PopupUsesStandardScrollbars As Boolean
    End Class

    ''' <summary>Shows a control inside a bar.</summary>
    Public Class ControlContainerItem
        Inherits BaseItem
        Public Property Control As Control
        Public Property AllowItemResize As Boolean
        Public Property MenuVisibility As eMenuVisibility
        Friend Overrides Function Views(inMenu As Boolean) As List(Of ToolStripItem)
            If Control Is Nothing Then Return New List(Of ToolStripItem)
            Return MyBase.Views(inMenu)
        End Function
        Protected Overrides Function CreateView() As ToolStripItem
            Return New ToolStripControlHost(Control)
        End Function
    End Class

    ''' <summary>The content of a docked bar: its control fills the bar while the item is visible.</summary>
    Public Class DockContainerItem
        Inherits BaseItem
        Private _control As Control
        Public Property DefaultFloatingSize As Size
        Public Property Control As Control
            Get
                Return _control
            End Get
            Set(value As Control)
                _control = value
                Sync()
            End Set
        End Property
        Protected Overrides Sub Sync()
            If _control Is Nothing Then Return
            _control.Dock = DockStyle.Fill
            _control.Visible = Visible
        End Sub
        Friend Overrides Function Views(inMenu As Boolean) As List(Of ToolStripItem)
            Return New List(Of ToolStripItem)
        End Function
    End Class

    ''' <summary>One entry for each MDI child of the holder's form; clicking one activates that child.</summary>
    Public Class MdiWindowListItem
        Inherits BaseItem
        Private _form As Form
        Public Property MaxCaptionLength As Integer = 50
        Public Property ShowWindowIcons As Boolean

        Friend Overrides Function Views(inMenu As Boolean) As List(Of ToolStripItem)
            Dim r As New List(Of ToolStripItem)
            Dim h = FindHost()
            Dim c = TryCast(h, Control)
            Dim f = If(c Is Nothing, Nothing, c.FindForm())
            If f Is Nothing OrElse Not Visible Then Return r
            If f IsNot _form Then
                _form = f
                ' The list follows the children: it is rebuilt after a child is activated or closed.
                Dim Rebuild As EventHandler = Sub() If f.IsHandleCreated Then f.BeginInvoke(New MethodInvoker(AddressOf h.RebuildItems))
                AddHandler f.MdiChildActivate, Rebuild
                For Each mc In f.Controls.OfType(Of MdiClient)()
                    AddHandler mc.ControlRemoved, Sub(s, e) Rebuild(s, e)
                Next
            End If
            If BeginGroup Then r.Add(New ToolStripSeparator())
            For Each child In f.MdiChildren
                Dim t = child.Text
                If t.Length > MaxCaptionLength Then t = t.Substring(0, MaxCaptionLength) & "..."
                Dim b As New ToolStripMenuItem(t) With {.Checked = child Is f.ActiveMdiChild}
                If ShowWindowIcons AndAlso child.Icon IsNot Nothing Then b.Image = child.Icon.ToBitmap()
                Dim w = child
                AddHandler b.Click, Sub()
                                        ' Mono keeps a minimised child's Bounds at its normal place, so a restore to that place
                                        ' moves nothing and leaves it drawn as an icon; the place is put back after the click.
                                        Dim place = w.Bounds
                                        w.Activate()
                                        OnClick(EventArgs.Empty)
                                        If w.WindowState = FormWindowState.Normal AndAlso w.Size = SystemInformation.MinimizedWindowSize Then w.Bounds = place
                                    End Sub
                r.Add(b)
            Next
            Return r
        End Function
    End Class

    ''' <summary>A group of a side bar: a header that shows its buttons below it when expanded.</summary>
    Public Class SideBarPanelItem
        Inherits BaseItem
        Public Property FontBold As Boolean
        Protected Overrides Function CreateView() As ToolStripItem
            Return New ToolStripButton()
        End Function
        Friend Overrides Function Views(inMenu As Boolean) As List(Of ToolStripItem)
            If FontBold Then View.Font = New Font(View.Font, FontStyle.Bold)
            Dim r As New List(Of ToolStripItem) From {View}
            Dim s = TryCast(Host, SideBar)
            If s Is Nothing OrElse s.ExpandedPanel IsNot Me Then Return r
            For Each i In SubItems
                r.AddRange(i.Views(False))
            Next
            Return r
        End Function
    End Class

    ''' <summary>A tab of a ribbon; selecting it shows its panel.</summary>
    Public Class RibbonTabItem
        Inherits BaseItem
        Private _checked As Boolean
        Public Property Panel As RibbonPanel
        Public Property ImageListSizeSelection As eButtonImageListSelection
        Public Property ImagePaddingHorizontal As Integer
        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(value As Boolean)
                _checked = value
                If Panel IsNot Nothing Then Panel.Visible = value
                Sync()
            End Set
        End Property
        Protected Overrides Function CreateView() As ToolStripItem
            Return New ToolStripButton()
        End Function
        Protected Overrides Sub Sync()
            MyBase.Sync()
            If HasView() Then CType(View, ToolStripButton).Checked = _checked
        End Sub
    End Class

    ''' <summary>A colour choice in a menu: clicking it asks for a colour.</summary>
    Public Class ColorPickerDropDown
        Inherits ButtonItem
        Public Property SelectedColor As Color = Color.Empty
        Protected Overrides Sub OnClick(e As EventArgs)
            Using d As New ColorDialog() With {.Color = SelectedColor}
                If d.ShowDialog() = DialogResult.OK Then SelectedColor = d.Color
            End Using
            MyBase.OnClick(e)
        End Sub
    End Class
End Namespace
