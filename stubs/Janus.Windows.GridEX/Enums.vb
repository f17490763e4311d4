' Stand-in for the GridEX grid's enumerations: every value the forms' designers set. Most only
' change looks on the real grid and are accepted here without effect.

Namespace Janus.Windows.GridEX

    Public Enum BoundMode
        Bound
        Unbound
    End Enum

    Public Enum ButtonStyle
        NoButton
        ButtonCell
    End Enum

    Public Enum CellToolTip
        AllCells
        Ancestor
        Cell
        CellsWithError
        ColumnCaption
        ColumnValue
        Columns
        Control
        ControlContainer
        ControlText
        CurrentCell
        DataCell
        DataErrorToolTip
        DataTooltip
        [Default]
        DisableToolTips
        Disabled
        DisplayErrorMessage
        Enabled
        FullText
        Highlight
        HintText
        InRow
        InformationText
        InnerCellTooltip
        Messages
        MinimumContent
        MultiLine
        NeverVisibleInEditEnabledCells
        NoControlText
        None
        Off
        OnlyWhenNeeded
        Record
        RecordOnly
        RowTextAndError
        Show
        ShowAlways
        ShowCellErrors
        ShowEllipsedTextOnly
        ShowErrorAsToolTip
        ShowForHiddenOnly
        ShowForTruncatedCells
        ShowForTruncatedCellsOnly
        ShowIfTruncated
        ShowOnlyWhenNeeded
        ShowReasons
        SmartItemsOnly
        Submit
        TextAndErrorText
        TextOnly
        [True]
        Truncated
        Value
        Visible
        VisibleTruncatedText
        VisibleValues
    End Enum

    Public Enum ConditionOperator
        Equal
    End Enum

    Public Enum EditType
        TextBox
        NoEdit
    End Enum

    Public Enum GridLineStyle
        Custom
        DashDot
        Dots
        Dotted
        HorizontalLines
        None
        [Single]
        Solid
    End Enum

    Public Enum GridLines
        Both
    End Enum

    Public Enum GroupMode
        Collapsed
        Disabled
        Enabled
        WhenGrouped
    End Enum

    Public Enum GroupTotals
        Always
        Auto
        Automatic
        BottomAndInGroupHeader
        ExpandedAndCollapsed
        ExpandedGroup
        ExpandedGroups
        ExpandedGroupsOnly
        ExpandedOnly
        InGroup
        InGroupFooter
        None
        OnlyInTotalsRow
        VisibleWithoutCaption
    End Enum

    Public Enum HideSelection
        AllExceptGroupRows
        [False]
        Highlight
        HighlightActive
        HighlightActiveInactive
        HighlightInactive
        WhenNOTInGrid
        WithoutFocus
    End Enum

    Public Enum InheritableBoolean
        [Default]
        [False]
        [True]
    End Enum

    Public Enum Office2007ColorScheme
        Black
        Blue
        Silver
    End Enum

    Public Enum RowHeaderContent
        All
        AlternateText
        AutoID
        Both
        ChangeMarkAndRowIndex
        ColumnHeader
        CurrentAndFilter
        CurrentAndNewRowIndicator
        CurrentRow
        CurrentRowIndicator
        CurrentRowPointer
        CurrentRowPointerAndSelection
        CurrentRowPositionIndicator
        DataMember
        DirtyAndCurrentRecord
        DragIndicatorAndSelectionIndicator
        [Error]
        ImageOrCurrentRowOrNewRow
        Indicator
        IndicatorAndInvalidImage
        ItempPosition
        Position
        QuickSelection
        RowIndex
        RowNumber
        RowPointer
        RowPointerAndNewRecord
        RowPosition
        RowPositionNumber
        RowVisualNumber
        SelectorAndCurrent
        SelectorCurrentAndNew
        SelectorOnly
        SelectorOrCurrentIndicator
        SequenceNumber
        SerialNumber
        TotalRowIndicator
    End Enum

    Public Enum SelectionMode
        MultipleSelection
        One
        SingleSelection
    End Enum

    Public Enum SortOrder
        None
        Ascending
        Descending
    End Enum

    Public Enum TabKeyBehavior
        CellNavigation
        Control
        ControlNavigation
        LeaveControl
        MoveBetweenCells
        NavigateControls
        NextCell
        NextControl
        SelectControls
        SkipColumns
    End Enum

    Public Enum TotalRowPosition
        BottomFirstColumn
        BottomFixed
        TopCurrentGroup
        TopFixed
    End Enum

    Public Enum TriState
        Empty
        [False]
        [True]
    End Enum

    Public Enum View
        TableView
        CardView
        SingleCard
    End Enum

    Public Enum VisualStyle
        Office2003
        Office2007
        VS2005
    End Enum

    Public Enum FitColumnsMode
        NoFit
        SizingColumns
    End Enum

End Namespace

Namespace Janus.Data

    Public Enum SearchMode
        FirstMatch
        [Default]
    End Enum

End Namespace
