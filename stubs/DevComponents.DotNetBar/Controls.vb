' Stand-in for the plain controls of the DevComponents DotNetBar library (labels, buttons, panels,
' text and combo boxes, tabs, ...): each one a thin Windows Forms control. Colour and style
' settings are taken and ignored.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar

    ''' <summary>A colour given directly or as a part of the colour scheme.</summary>
    Public Class ColorEx
        Public Property Color As Color = Color.Empty
        Public Property ColorSchemePart As eColorSchemePart
    End Class

    ''' <summary>The look of a panel (kept, not drawn).</summary>
    Public Class ItemStyle
        Public ReadOnly Property BackColor1 As New ColorEx
        Public ReadOnly Property BackColor2 As New ColorEx
        Public ReadOnly Property BorderColor As New ColorEx
        Public ReadOnly Property ForeColor As New ColorEx
        Public Property Alignment As StringAlignment
        Public Property Border As eBorderType
        Public Property BorderSide As eBorderSide
        Public Property CornerType As eCornerType
        Public Property GradientAngle As Integer
    End Class

    Public Class LabelX
        Inherits Label
        Private _align As StringAlignment, _lineAlign As StringAlignment = StringAlignment.Center

        Public Sub New()
            TextAlign = ContentAlignment.MiddleLeft
        End Sub
        Public Property Style As eDotNetBarStyle
        Public Property WordWrap As Boolean
        Public Property TextAlignment As StringAlignment
            Get
                Return _align
            End Get
            Set(value As StringAlignment)
                _align = value
                Align()
            End Set
        End Property
        Public Property TextLineAlignment As StringAlignment
            Get
                Return _lineAlign
            End Get
            Set(value As StringAlignment)
                _lineAlign = value
                Align()
            End Set
        End Property
        Private Sub Align()
            ' ContentAlignment holds one bit per cell: rows of 1, 16, 256 and columns of x1, x2, x4.
            TextAlign = CType((1 << (4 * _lineAlign)) << _align, ContentAlignment)
        End Sub
    End Class

    Public Class ButtonX
        Inherits Button
        Implements IItemHost
        Private Shared ReadOnly Tips As New ToolTip()
        Private ReadOnly _menu As New ContextMenuStrip()
        Private _tooltip As String = "", _imagePosition As eImagePosition

        Public Sub New()
            SubItems = New SubItemsCollection(Me)
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            TextImageRelation = TextImageRelation.ImageBeforeText
        End Sub
        Public ReadOnly Property SubItems As SubItemsCollection
        Public Property ColorTable As eButtonColor
        Public Property Style As eDotNetBarStyle
        Public Property ImageFixedSize As Size
        Public Property ImagePosition As eImagePosition
            Get
                Return _imagePosition
            End Get
            Set(value As eImagePosition)
                _imagePosition = value
                TextImageRelation = {TextImageRelation.ImageBeforeText, TextImageRelation.TextBeforeImage, TextImageRelation.ImageAboveText, TextImageRelation.TextAboveImage}(value)
            End Set
        End Property
        Public Property Tooltip As String
            Get
                Return _tooltip
            End Get
            Set(value As String)
                _tooltip = value
                Tips.SetToolTip(Me, value)
            End Set
        End Property

        ''' <summary>Whether the menu of sub-items is open; setting it opens it under the button.</summary>
        Public Property Expanded As Boolean
            Get
                Return _menu.Visible
            End Get
            Set(value As Boolean)
                If Not value Then
                    _menu.Close()
                ElseIf SubItems.Count > 0 Then
                    RebuildItems()
                    _menu.RightToLeft = RightToLeft
                    _menu.Show(Me, New Point(0, Height))
                End If
            End Set
        End Property

        Public Sub RebuildItems() Implements IItemHost.RebuildItems
            _menu.Items.Clear()
            For Each i In SubItems
                _menu.Items.AddRange(i.Views(True).ToArray())
            Next
        End Sub
        Public Sub OnItemClick(item As BaseItem) Implements IItemHost.OnItemClick
        End Sub
    End Class

    ''' <summary>A button that asks for a colour and shows it.</summary>
    Public Class ColorPickerButton
        Inherits ButtonX
        Private _color As Color = Color.Empty
        ''' <summary>
        ''' SelectedColorImageRectangle is only stored here. This stub paints the chosen colour as a
        ''' strip near the bottom of the whole button (see OnPaint), whereas DotNetBar paints it
        ''' into that rectangle of the button's image.
        ''' </summary>
        Public Property SelectedColorImageRectangle As Rectangle
        Public Property TextAlignment As eButtonTextAlignment
        Public Property SelectedColor As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                _color = value
                Invalidate()
            End Set
        End Property
        Protected Overrides Sub OnClick(e As EventArgs)
            Using d As New ColorDialog() With {.Color = _color}
                If d.ShowDialog(FindForm()) = DialogResult.OK Then SelectedColor = d.Color
            End Using
            MyBase.OnClick(e)
        End Sub
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _color = Color.Empty Then Return
            Using b As New SolidBrush(_color)
                e.Graphics.FillRectangle(b, 4, Height - 8, Width - 8, 4)
            End Using
        End Sub
    End Class

    Public Class PanelEx
        Inherits Panel
        Public ReadOnly Property Style As New ItemStyle
        Public Property ColorSchemeStyle As eDotNetBarStyle
        Public Property CanvasColor As Color
        Public Property ShowFocusRectangle As Boolean
        <Browsable(True)> Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
                Invalidate()
            End Set
        End Property
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak)
        End Sub
    End Class

    Public Class PanelDockContainer
        Inherits PanelEx
    End Class

    ''' <summary>A tab of a tab control; its attached panel is shown while it is selected.</summary>
    <ToolboxItem(False), DesignTimeVisible(False)>
    Public Class TabItem
        Inherits Component
        Private _visible As Boolean = True
        Friend ReadOnly Button As New ToolStripButton()
        Public Event Click As EventHandler

        Public Sub New()
            AddHandler Button.Click, Sub() RaiseEvent Click(Me, EventArgs.Empty)
        End Sub
        Public Sub New(container As IContainer)
            Me.New()
            container.Add(Me)
        End Sub
        Public Property Name As String
        Public Property AttachedControl As Control
        Public Property Text As String
            Get
                Return Button.Text
            End Get
            Set(value As String)
                Button.Text = value
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                Button.Available = value
            End Set
        End Property
    End Class

    Public Class TabControlPanel
        Inherits PanelEx
        Public Property TabItem As TabItem
    End Class

    ''' <summary>Tabs on a strip at the top; the selected tab's panel fills the rest.</summary>
    Public Class TabControl
        Inherits Control
        Implements ISupportInitialize
        Private ReadOnly _strip As New ToolStrip() With {.GripStyle = ToolStripGripStyle.Hidden, .Dock = DockStyle.Top}
        Private _selected As Integer = -1

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            Controls.Add(_strip)
        End Sub
        Public ReadOnly Property Tabs As New TabsCollection(Me)
        ''' <summary>
        ''' CanReorderTabs and SelectedTabFont are only stored here. In this stub tabs cannot be
        ''' dragged to a new place, and the selected tab keeps the strip's font. DotNetBar's
        ''' TabControl honours both settings.
        ''' </summary>
        Public Property CanReorderTabs As Boolean
        Public Property SelectedTabFont As Font
        Public Property Style As eTabStripStyle
        Public Property TabLayoutType As eTabLayoutType

        Public Property SelectedTabIndex As Integer
            Get
                Return _selected
            End Get
            Set(value As Integer)
                _selected = value
                For i = 0 To Tabs.Count - 1
                    Tabs(i).Button.Checked = i = value
                    If Tabs(i).AttachedControl IsNot Nothing Then Tabs(i).AttachedControl.Visible = i = value
                Next
            End Set
        End Property

        Public Class TabsCollection
            Inherits Collections.ObjectModel.Collection(Of TabItem)
            Private ReadOnly _owner As TabControl
            Friend Sub New(owner As TabControl)
                _owner = owner
            End Sub
            Protected Overrides Sub InsertItem(index As Integer, item As TabItem)
                MyBase.InsertItem(index, item)
                _owner._strip.Items.Insert(index, item.Button)
                AddHandler item.Button.Click, Sub() _owner.SelectedTabIndex = IndexOf(item)
                _owner.SelectedTabIndex = Math.Max(_owner._selected, 0)
            End Sub
        End Class

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            _strip.SendToBack()
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DevComponents.DotNetBar.Controls

    Public Class TextBoxX
        Inherits TextBox
        Public ReadOnly Property Border As New ElementStyle
        ''' <summary>
        ''' FocusHighlightEnabled and the watermark settings are only stored here. This stub neither
        ''' highlights the box while it has focus nor draws WatermarkText in an empty box, unlike
        ''' DotNetBar's TextBoxX, which does both.
        ''' </summary>
        Public Property FocusHighlightEnabled As Boolean
        Public Property WatermarkText As String = ""
        Public Property WatermarkColor As Color
        Public Property WatermarkFont As Font
        Public Property WatermarkBehavior As eWatermarkBehavior
    End Class

    ''' <summary>A check box; in radio-button style checking one unchecks its radio-style siblings.</summary>
    Public Class CheckBoxX
        Inherits CheckBox
        Public Property CheckBoxStyle As eCheckBoxStyle
        ''' <summary>The box's value as a flag: "Y" when checked, "N" when not.</summary>
        Public Property CheckValue As Object
            Get
                Return If(Checked, "Y", "N")
            End Get
            Set(value As Object)
                Checked = "Y".Equals(value) OrElse True.Equals(value)
            End Set
        End Property
        Protected Overrides Sub OnCheckedChanged(e As EventArgs)
            If Checked AndAlso CheckBoxStyle = eCheckBoxStyle.RadioButton AndAlso Parent IsNot Nothing Then
                For Each c In Parent.Controls.OfType(Of CheckBoxX)()
                    If c IsNot Me AndAlso c.CheckBoxStyle = eCheckBoxStyle.RadioButton Then c.Checked = False
                Next
            End If
            MyBase.OnCheckedChanged(e)
        End Sub
    End Class

    ''' <summary>A combo box that also draws its items itself when set to owner-draw.</summary>
    Public Class ComboBoxEx
        Inherits ComboBox
        Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index >= 0 Then
                Dim flags = TextFormatFlags.VerticalCenter Or If(RightToLeft = RightToLeft.Yes, TextFormatFlags.Right Or TextFormatFlags.RightToLeft, TextFormatFlags.Left)
                TextRenderer.DrawText(e.Graphics, GetItemText(Items(e.Index)), e.Font, e.Bounds, e.ForeColor, flags)
            End If
            e.DrawFocusRectangle()
            MyBase.OnDrawItem(e)
        End Sub

        ''' <summary>Setting it picks the row whose value equals it; a number finds the same number of another type (1D finds a Long 1).</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Shadows Property SelectedValue As Object
            Get
                Return MyBase.SelectedValue
            End Get
            Set(value As Object)
                MyBase.SelectedValue = value
                If ValueMember = "" OrElse Not IsNumeric(value) Then Exit Property
                For i = 0 To Items.Count - 1
                    Dim v = FilterItemOnProperty(Items(i), ValueMember)
                    If IsNumeric(v) AndAlso CDec(v) = CDec(value) Then SelectedIndex = i : Exit For
                Next
            End Set
        End Property
    End Class

    Public Class ProgressBarX
        Inherits ProgressBar
    End Class

    Public Class ReflectionImage
        Inherits PictureBox
        ''' <summary>
        ''' This stub only zooms the picture. Unlike DotNetBar's ReflectionImage, it draws no
        ''' mirrored reflection below the image.
        ''' </summary>
        Public Sub New()
            SizeMode = PictureBoxSizeMode.Zoom
        End Sub
    End Class
End Namespace

Namespace DevComponents.Editors
    ''' <summary>An entry of a combo box: a text and an optional picture.</summary>
    Public Class ComboItem
        Public Property Text As String = ""
        Public Property Image As Image
        Public Property TextAlignment As StringAlignment
        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class
End Namespace
