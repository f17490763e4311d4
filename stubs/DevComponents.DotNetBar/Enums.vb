' Stand-in for the enumerations of the DevComponents DotNetBar library: only the members the
' project's files use. Style and colour values are accepted and ignored by the stand-in controls.
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    Public Enum eDotNetBarStyle
        OfficeXP
        Office2003
        VS2005
        Office2007
    End Enum
    Public Enum eBorderType
        None
        SingleLine
        Etched
    End Enum
    <Flags()> Public Enum eBorderSide
        None = 0
        Left = 1
        Right = 2
        Top = 4
        Bottom = 8
        All = 15
    End Enum
    Public Enum eColorSchemePart
        None
        PanelBackground
        PanelBackground2
        PanelBorder
        PanelText
        ItemText
        BarBackground
        BarBackground2
        BarDockedBorder
    End Enum
    Public Enum eButtonColor
        Flat
        Blue
        Gray
        BlueWithBackground
        OrangeWithBackground
        MagentaWithBackground
        Office2007WithBackground
        BlackWithOrange
        BlueOrb
    End Enum
    Public Enum eButtonImageListSelection
        NotSet = -1
        [Default]
        Automatic
    End Enum
    Public Enum eButtonStyle
        [Default]
        TextOnlyAlways
        ImageAndText
    End Enum
    Public Enum eButtonTextAlignment
        Left
        Center
        Right
    End Enum
    Public Enum eImagePosition
        Left
        Right
        Top
        Bottom
    End Enum
    Public Enum eDockSide
        None
        Left
        Right
        Top
        Bottom
        Document
    End Enum
    Public Enum eMenuVisibility
        VisibleAlways
        VisibleIfRecentlyUsed
    End Enum
    Public Enum eOrientation
        Horizontal
        Vertical
    End Enum
    Public Enum eCornerType
        Square
        Rounded
        Diagonal
    End Enum
    Public Enum eCheckBoxStyle
        CheckBox
        RadioButton
    End Enum
    Public Enum eHotTrackingStyle
        [Default]
        None
        Image
    End Enum
    Public Enum eHorizontalItemsAlignment
        Left
        Center
        Right
    End Enum
    Public Enum eWatermarkBehavior
        HideOnFocus
        HideNonEmpty
    End Enum
    Public Enum eTabStripStyle
        Flat
        VS2005Dock
    End Enum
    Public Enum eTabLayoutType
        FitContainer
        FixedWithNavigationBox
    End Enum
    Public Enum eLayoutType
        Toolbar
        DockContainer
    End Enum
    Public Enum eGrabHandleStyle
        None
        ResizeHandle
    End Enum
    Public Enum ePopupAnimation
        SystemDefault
        None
    End Enum

    ''' <summary>Keyboard shortcuts, valued as the Windows Forms key combinations they stand for.</summary>
    Public Enum eShortcut
        None = 0
        F1 = CInt(Keys.F1)
        F5 = CInt(Keys.F5)
        F6 = CInt(Keys.F6)
        F7 = CInt(Keys.F7)
        Ins = CInt(Keys.Insert)
        Del = CInt(Keys.Delete)
        AltF1 = CInt(Keys.Alt Or Keys.F1)
        CtrlA = CInt(Keys.Control Or Keys.A)
        CtrlC = CInt(Keys.Control Or Keys.C)
        CtrlV = CInt(Keys.Control Or Keys.V)
        CtrlX = CInt(Keys.Control Or Keys.X)
        CtrlY = CInt(Keys.Control Or Keys.Y)
        CtrlZ = CInt(Keys.Control Or Keys.Z)
    End Enum
End Namespace

Namespace DevComponents.DotNetBar.Rendering
    ''' <summary>The colour scheme a user picks; stored as an application setting by its name.</summary>
    Public Enum eOffice2007ColorScheme
        Blue
        Black
        Silver
        VistaGlass
    End Enum
End Namespace
