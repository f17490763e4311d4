' Turns a chosen grid column, a condition and typed text into a SQL fragment that starts with
' "and", which the host appends to its own WHERE. UserControl_Load fills the field combo from the
' GridEX in GridEX_Source, along with two arrays whose indexes match the combo's items. Choosing a
' field fills the condition combo according to the column's type code, and choosing a condition
' shows the inputs that condition needs. A button click, or Enter in either text box, runs
' Build_WhereClause, which reads the selected indexes and the input boxes, stores the result in
' WhereClause and raises Search_Click with it. CurrentLanguage sets caption texts and mirrors
' control positions, so set it before UserControl_Load.
Imports AmirLibrary
Imports System.Math
''' <summary>
''' The toolbox shows this control with the bitmap resource ucWhereBuilder.bmp, looked up beside
''' this type.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(ucWhereBuilder), "ucWhereBuilder.bmp")> _
Public Class ucWhereBuilder
    ''' <summary>
    ''' SQL column name (the GridEX DataMember) for each cboFields item, at the same index as the
    ''' item. Entries 0 and 1 belong to the "show all" and "search all columns" items, and no
    ''' builder ever puts them into SQL.
    ''' </summary>
    Private DataMembers() As String
    ''' <summary>
    ''' Column Key for each cboFields item, at the same index as in DataMembers. It is used to find
    ''' the column in GridEX_Source_.CurrentTable.Columns so its DataTypeCode can be read.
    ''' </summary>
    Private ColumnNames() As String

    ''' <summary>
    ''' Designer size of txtSearch1. The Between layout shrinks the box to txtSearch2's size, and
    ''' every other condition restores this size.
    ''' </summary>
    Private txtSearch1_DefaultSize As Size
    ''' <summary>
    ''' Designer positions, captured once in New and restored when the language is set to Arabic.
    ''' </summary>
    Private cboFields_Right_Location As Point, cboCondition_Right_Location As Point, _
    chkSearch_Right_Location As Point, txtSearch1_Right_Location As Point, _
    txtSearch2_Right_Location As Point, btnSearch_Right_Location As Point

    ''' <summary>
    ''' Mirror images of the designer positions, computed in New and applied when the language is
    ''' set to English.
    ''' </summary>
    Private cboFields_Left_Location As Point, cboCondition_Left_Location As Point, _
    chkSearch_Left_Location As Point, txtSearch1_Left_Location As Point, _
     txtSearch2_Left_Location As Point, btnSearch_Left_Location As Point


    ''' <summary>The search box's size from the designer, which each condition change gives it back; the designer's places are the right-to-left ones, and the left-to-right ones mirror them.</summary>
    Public Sub New()
        InitializeComponent()
        txtSearch1_DefaultSize = txtSearch1.Size
        ' Positions are mirrored across the panel's client width with Top kept. In a 500-pixel
        ' panel, a control whose Right is 480 gets Left 20, so its gap to the left edge equals its
        ' old gap to the right edge. This must run after InitializeComponent so the designer
        ' positions exist.
        Dim W As Integer = PanelBackGround.ClientSize.Width
        cboFields_Right_Location = cboFields.Location : cboFields_Left_Location = New Point(W - cboFields.Right, cboFields.Top)
        cboCondition_Right_Location = cboCondition.Location : cboCondition_Left_Location = New Point(W - cboCondition.Right, cboCondition.Top)
        chkSearch_Right_Location = chkSearch.Location : chkSearch_Left_Location = New Point(W - chkSearch.Right, chkSearch.Top)
        txtSearch1_Right_Location = txtSearch1.Location : txtSearch1_Left_Location = New Point(W - txtSearch1.Right, txtSearch1.Top)
        txtSearch2_Right_Location = txtSearch2.Location : txtSearch2_Left_Location = New Point(W - txtSearch2.Right, txtSearch2.Top)
        btnSearch_Right_Location = btnSearch.Location : btnSearch_Left_Location = New Point(W - btnSearch.Right, btnSearch.Top)
    End Sub

#Region "Propertie"
    Private CurrentLanguage_ As Enums.Language
    ''' <summary>
    ''' Setting this changes only the layout and the button caption. Combo texts are read from
    ''' CurrentLanguage_ when the combos are filled, so the field list follows a language change
    ''' only on the next UserControl_Load, and the condition list only on the next field selection.
    ''' </summary>
    Public Property CurrentLanguage() As Enums.Language
        Get
            Return CurrentLanguage_
        End Get
        Set(ByVal value As Enums.Language)
            CurrentLanguage_ = value
            Select Case CurrentLanguage_
                ' Persian turns right-to-left on and sets anchors but does not move any control,
                ' so controls keep their current positions. Anchoring the small controls to Left
                ' and Top holds them at a fixed distance from the left edge when the control is
                ' resized, while cboFields, anchored on both sides, absorbs the width change.
                Case Enums.Language.Persian
                    Me.RightToLeft = Windows.Forms.RightToLeft.Yes
                    btnSearch.Text = "تایید"
                    cboFields.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
                    cboCondition.Anchor = AnchorStyles.Left Or AnchorStyles.Top
                    chkSearch.Anchor = AnchorStyles.Left Or AnchorStyles.Top
                    txtSearch1.Anchor = AnchorStyles.Left Or AnchorStyles.Top
                    txtSearch2.Anchor = AnchorStyles.Left Or AnchorStyles.Top
                    btnSearch.Anchor = AnchorStyles.Left Or AnchorStyles.Top
                Case Enums.Language.English
                    ' English moves every control to its mirrored place from New and anchors the
                    ' small controls to the right edge. The layout becomes the flip of the
                    ' right-to-left one, and cboFields still stretches.
                    Me.RightToLeft = Windows.Forms.RightToLeft.No
                    btnSearch.Text = "Go"
                    cboFields.Location = cboFields_Left_Location
                    cboFields.Location = cboFields_Left_Location
                    cboCondition.Location = cboCondition_Left_Location
                    chkSearch.Location = chkSearch_Left_Location
                    txtSearch1.Location = txtSearch1_Left_Location
                    txtSearch2.Location = txtSearch2_Left_Location
                    btnSearch.Location = btnSearch_Left_Location

                    cboFields.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
                    cboCondition.Anchor = AnchorStyles.Right Or AnchorStyles.Top
                    chkSearch.Anchor = AnchorStyles.Right Or AnchorStyles.Top
                    txtSearch1.Anchor = AnchorStyles.Right Or AnchorStyles.Top
                    txtSearch2.Anchor = AnchorStyles.Right Or AnchorStyles.Top
                    btnSearch.Anchor = AnchorStyles.Right Or AnchorStyles.Top
                Case Enums.Language.Arabic
                    ' Arabic moves every control back to its designer position and uses the same
                    ' anchors as Persian.
                    Me.RightToLeft = Windows.Forms.RightToLeft.Yes
                    btnSearch.Text = "موافق"
                    cboFields.Location = cboFields_Right_Location
                    cboFields.Location = cboFields_Right_Location
                    cboCondition.Location = cboCondition_Right_Location
                    chkSearch.Location = chkSearch_Right_Location
                    txtSearch1.Location = txtSearch1_Right_Location
                    txtSearch2.Location = txtSearch2_Right_Location
                    btnSearch.Location = btnSearch_Right_Location

                    cboFields.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
                    cboCondition.Anchor = AnchorStyles.Left Or AnchorStyles.Top
                    chkSearch.Anchor = AnchorStyles.Left Or AnchorStyles.Top
                    txtSearch1.Anchor = AnchorStyles.Left Or AnchorStyles.Top
                    txtSearch2.Anchor = AnchorStyles.Left Or AnchorStyles.Top
                    btnSearch.Anchor = AnchorStyles.Left Or AnchorStyles.Top
            End Select
        End Set
    End Property


    ''' <summary>
    ''' Raised once per search with the fragment just built; the same string can then be read from
    ''' WhereClause.
    ''' </summary>
    Public Event Search_Click(ByVal WhereClasue As String)

    ''' <summary>
    ''' Grid whose current table supplies the searchable columns and their type codes. When it is
    ''' Nothing, Fill_cboFields_And_Arrays, Build_WhereClause and Build_SerachAllFields exit at
    ''' once.
    ''' </summary>
    Private GridEX_Source_ As Janus.Windows.GridEX.GridEX
    Public Property GridEX_Source() As Janus.Windows.GridEX.GridEX
        Get
            Return GridEX_Source_
        End Get
        Set(ByVal value As Janus.Windows.GridEX.GridEX)
            GridEX_Source_ = value
        End Set
    End Property

    Private WhereClause_ As String
    ''' <summary>
    ''' The clause from the last search. It stays Nothing until the first click and keeps its old
    ''' value when Build_WhereClause exits early.
    ''' </summary>
    Public ReadOnly Property WhereClause() As String
        Get
            Return WhereClause_
        End Get
    End Property
    Private btnSearch_Enabled_ As Boolean
    Public Property btnSearch_Enabled() As Boolean
        Get
            ' The button's own state is read on every get, so the value reflects changes made
            ' directly to btnSearch.
            btnSearch_Enabled_ = Me.btnSearch.Enabled
            Return btnSearch_Enabled_
        End Get
        Set(ByVal value As Boolean)
            btnSearch_Enabled_ = value
            Me.btnSearch.Enabled = btnSearch_Enabled_
        End Set
    End Property

    Private DefaultSearchField_ As String
    ''' <summary>
    ''' Caption text (not the DataMember) of the field to preselect. It is compared with each item's
    ''' text exactly, case included, only when the field combo is filled.
    ''' </summary>
    Public Property DefaultSearchField() As String
        Get
            Return DefaultSearchField_
        End Get
        Set(ByVal value As String)
            DefaultSearchField_ = value
        End Set
    End Property


    Private ComboBoxSearchFields_ As DevComponents.DotNetBar.Controls.ComboBoxEx
    Public Property ComboBoxSearchFields() As DevComponents.DotNetBar.Controls.ComboBoxEx
        Get
            ' The getter always returns the inner cboFields. The setter replaces the cboFields
            ' reference with the given combo.
            ComboBoxSearchFields_ = cboFields
            Return ComboBoxSearchFields_
        End Get
        Set(ByVal value As DevComponents.DotNetBar.Controls.ComboBoxEx)
            ComboBoxSearchFields_ = value
            cboFields = ComboBoxSearchFields_
        End Set
    End Property

    Private FieldNamesCommaSeprated_ As String
    ''' <summary>
    ''' Comma-separated SQL column expressions that "search all columns" uses when
    ''' SearchAllFieldsSource is the list mode. Each piece goes into SQL as written, including any
    ''' spaces around the commas.
    ''' </summary>
    Public Property FieldNamesCommaSeprated() As String
        Get
            Return FieldNamesCommaSeprated_
        End Get
        Set(ByVal value As String)
            FieldNamesCommaSeprated_ = value
        End Set
    End Property

    ''' <summary>
    ''' Build_SerachAllFields branches only on the values 0 (walk the grid's offered columns) and 1
    ''' (walk FieldNamesCommaSeprated), so any name whose value is 0 gives grid mode.
    ''' </summary>
    Public Enum SearchAllFieldsMode
        FromGridEX
        FromFieldNamesCommaSeprated
        ' The designers write the grid mode under many names, and the one caller that gives a list of
        ' field names writes the list mode as SearchGridDates.
        All = 0 : AllFields = 0 : AllFieldsInGridEX = 0 : AllGridColumns = 0 : AllVisibleFields = 0 : All_Grid_Columns = 0 : Auto = 0 : ByDataTable = 0
        BytabindexProperty = 0 : ColumnsAllSearchable = 0 : ComboxEXLayout = 0 : Comma_Separated = 0 : comma_seprated = 0 : CurrentField = 0 : Database = 0
        DataSourceColumns = 0 : DataTableDataSourceColumn = 0 : DbSource = 0 : DefaultField = 0 : EX_Table = 0 : FieldNamesCommaSeprated = 0 : FiledNames = 0
        Free = 0 : FromGridColumnHeaders = 0 : Grid = 0 : GridColumns = 0 : GridEX = 0 : GridExFields = 0 : GridEX_All_Fields = 0 : GridEX_FieldNames = 0
        GridEX_FilterDisplayValue = 0 : GridEx_Visible_Columns = 0 : ItemTextOnly = 0 : JustThisWindow = 0 : MultiColumnsByComma = 0 : MultipleColumn = 0 : No = 0
        None = 0 : NonMask = 0 : NoSearch = 0 : [Nothing] = 0 : OnlyDefaultField = 0 : OnlyString_AndNumbers = 0 : SaveSearchText = 0 : SearchInGridStructure = 0
        SearchLoadedFields = 0 : SearchTextBox = 0 : sFormName = 0 : ThisGrid = 0 : UnboundReportColumnsOnly = 0 : UseFieldsCommaSperatedList = 0 : UseGridEXForFieldNames = 0 : Yes = 0
        SearchGridDates = 1
    End Enum

    Private SearchAllFieldsSource_ As SearchAllFieldsMode
    ''' <summary>
    ''' Read by Build_SerachAllFields at each search, so it can be changed between searches without
    ''' refilling anything.
    ''' </summary>
    Public Property SearchAllFieldsSource() As SearchAllFieldsMode
        Get
            Return SearchAllFieldsSource_
        End Get
        Set(ByVal value As SearchAllFieldsMode)
            SearchAllFieldsSource_ = value
        End Set
    End Property
#End Region

#Region "Method & Function"

    ''' <summary>
    ''' Doubles each single quote so the typed text stays inside the N'...' literal; for example,
    ''' O'Neil becomes O''Neil. Nothing is returned unchanged. Only quotes are touched, so any % or
    ''' _ the user types is still read by LIKE as a wildcard.
    ''' </summary>
    Private Function EscapeSqlText(ByVal value_ As String) As String
        If value_ Is Nothing Then Return value_
        Return value_.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Rebuilds cboFields and both arrays together so that item i always maps to DataMembers(i) and
    ''' ColumnNames(i). Items 0 and 1 are fixed entries and columns start at index 2.
    ''' Build_WhereClause and Build_SerachAllFields depend on this layout.
    ''' </summary>
    Private Sub Fill_cboFields_And_Arrays()
        If GridEX_Source_ Is Nothing Then Exit Sub
        cboFields.Items.Clear()
        Dim SearchAllText As String = "نمایش همه"
        Select Case CurrentLanguage_
            Case Enums.Language.Persian
                SearchAllText = "نمایش همه"
            Case Enums.Language.English
                SearchAllText = "Show all"
            Case Enums.Language.Arabic
                SearchAllText = "عرض كل"
            Case Else
                SearchAllText = "نمایش همه"
        End Select
        ' Item 0 means "no filter": Build_WhereClause returns an empty string for it.
        cboFields.Items.Add(SearchAllText)
        Dim cboIndex As Integer = 0
        ReDim DataMembers(0 To cboIndex)
        ReDim ColumnNames(0 To cboIndex)
        'جستجو در همه ستونها
        DataMembers(0) = ""
        ColumnNames(0) = ""
        Dim WhereClasuseText As String = "جستجو در همه ستونها"
        Select Case CurrentLanguage_
            Case Enums.Language.Persian
                WhereClasuseText = "جستجو در همه ستونها"
            Case Enums.Language.English
                WhereClasuseText = "Search all columns"
            Case Enums.Language.Arabic
                WhereClasuseText = "البحث في جميع الأعمدة"
            Case Else
                WhereClasuseText = "جستجو در همه ستونها"
        End Select
        ' Item 1 means "search every offered column for the text in txtSearch1".
        cboFields.Items.Add(WhereClasuseText)
        cboIndex = 1
        ' This ReDim has no Preserve and allocates fresh arrays of two entries. Both placeholders
        ' carry no column, so their contents are never used.
        ReDim DataMembers(0 To cboIndex)
        ReDim ColumnNames(0 To cboIndex)
        DataMembers(1) = ""
        ColumnNames(1) = ""

        ' A column is offered only if it is shown in the field chooser and has a non-blank
        ' DataMember and caption. Grid-mode "search all columns" searches exactly this set.
        For Each Col As Janus.Windows.GridEX.GridEXColumn In GridEX_Source_.CurrentTable.Columns
            If Col.ShowInFieldChooser = True And Col.DataMember.Trim.Length > 0 _
               And Col.Caption.Trim.Length > 0 Then
                With cboFields
                    .Items.Add(Col.Caption)
                    cboIndex += 1
                    ' Each ReDim Preserve grows both arrays by one and keeps the earlier entries,
                    ' so cboIndex is always the index of the item just added; the third offered
                    ' column lands at index 4.
                    ReDim Preserve DataMembers(0 To cboIndex)
                    ReDim Preserve ColumnNames(0 To cboIndex)
                    DataMembers(cboIndex) = Col.DataMember
                    ColumnNames(cboIndex) = Col.Key
                End With
            End If
        Next
        ' Setting SelectedIndex raises cboFields_SelectedIndexChanged, which fills the condition
        ' combo and sets which inputs are visible. A blank default selects "show all".
        If DefaultSearchField_ Is Nothing OrElse DefaultSearchField_.Trim = "" Then
            Me.cboFields.SelectedIndex = 0
        Else
            ' The match is against item text, which is the column caption. If nothing matches,
            ' nothing is selected, because Items.Clear above reset the selection.
            For idx As Integer = 0 To cboFields.Items.Count - 1
                If cboFields.Items.Item(idx).ToString = DefaultSearchField_ Then
                    Me.cboFields.SelectedIndex = idx
                    Exit For
                End If
            Next
        End If


    End Sub
    ''' <summary>
    ''' Fills cboCondition for the selected column's type. Build_WhereClause reads the condition by
    ''' position, not by text: for text columns 0 to 5 mean smart search, starts with, contains,
    ''' equal, not equal and between; for numbers 0 to 3 mean equal, greater, less and between.
    ''' Reordering these items changes the SQL produced.
    ''' </summary>
    Private Sub Fill_cboCondition()
        cboCondition.Items.Clear()
        ' Indexes 0 and 1, and -1 when nothing is selected, have no column behind them, so the
        ' combo is cleared and disabled.
        If cboFields.SelectedIndex <= 1 Then
            cboCondition.Enabled = False
            Exit Sub
        End If
        ' DataTypeCode.ToString gives the TypeCode name, such as "Int32", which is compared with
        ' the literal names below.
        Select Case GridEX_Source_.CurrentTable.Columns(ColumnNames(cboFields.SelectedIndex)).DataTypeCode.ToString
            Case "String", "Char"
                ' The "Between" and "Equal" texts here must stay identical to the words in
                ' cboCondition_SelectedIndexChanged, because that handler chooses the input layout
                ' by text.
                With cboCondition
                    Select Case CurrentLanguage_
                        Case Enums.Language.Persian
                            .Items.Add("جستجوي هوشمند")
                            .Items.Add("شباهت از ابتدا")
                            .Items.Add("شامل")
                            .Items.Add("برابر")
                            .Items.Add("مخالف")
                            .Items.Add("بين")
                        Case Enums.Language.English
                            .Items.Add("Smart Search")
                            .Items.Add("Starts with")
                            .Items.Add("Contains")
                            .Items.Add("Equal")
                            .Items.Add("Not Equal")
                            .Items.Add("Between")
                        Case Enums.Language.Arabic
                            .Items.Add("البحث الذكية")
                            .Items.Add("تشابه أول")
                            .Items.Add("يحتوي")
                            .Items.Add("متساوية")
                            .Items.Add("لم متساوية")
                            .Items.Add("ما بين")
                    End Select
                End With
            Case "Int16", "Int32", "Int64", "UInt16", "UInt32", "UInt64", "Single", "Decimal", "Double", "Byte", "SByte"
                With cboCondition
                    Select Case CurrentLanguage_
                        Case Enums.Language.Persian
                            .Items.Add("برابر")
                            .Items.Add("بزرگتر از")
                            .Items.Add("كوچكتر از")
                            .Items.Add("بين")
                        Case Enums.Language.English
                            .Items.Add("Equal")
                            .Items.Add("Greater Than")
                            .Items.Add("Less Than")
                            .Items.Add("Between")
                        Case Enums.Language.Arabic
                            .Items.Add("متساوية")
                            .Items.Add("أكبر من")
                            .Items.Add("أقل من")
                            .Items.Add("ما بين")

                    End Select


                End With
            ' A Boolean column offers only Equal, and with it the checkbox replaces the text
            ' boxes.
            Case "Boolean"
                With cboCondition
                    Select Case CurrentLanguage_
                        Case Enums.Language.Persian
                            .Items.Add("برابر")
                        Case Enums.Language.English
                            .Items.Add("Equal")
                        Case Enums.Language.Arabic
                            .Items.Add("متساوية")
                    End Select


                End With
            ' These types add no items, so the combo ends up empty and disabled, and
            ' Build_WhereClause yields an empty string for them.
            Case "Object"
            Case "Empty"
            Case "DBNull"
            Case "DateTime"
        End Select
        ' Selecting item 0 raises cboCondition_SelectedIndexChanged, so the visible inputs match
        ' the first condition. A language outside the three cases also leaves the list empty and
        ' disabled.
        If cboCondition.Items.Count > 0 Then
            cboCondition.Enabled = True
            cboCondition.SelectedIndex = 0
        Else
            cboCondition.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Builds WhereClause_ from the field index, the condition index and the input boxes. Every
    ''' non-empty result begins with "and", so the host appends it to a WHERE that already has a
    ''' condition. Each text condition is tried on the raw text and on its six ToFarsi/ToArabic
    ''' forms.
    ''' </summary>
    Private Sub Build_WhereClause()
        If GridEX_Source_ Is Nothing Then Exit Sub
        Select Case cboFields.SelectedIndex
            Case 0
                WhereClause_ = ""
            Case 1
                WhereClause_ = Build_SerachAllFields()
            Case Else
                Dim S As String
                ' The column's type is looked up again by Key, so the branch here matches the
                ' condition list built in Fill_cboCondition.
                Select Case GridEX_Source_.CurrentTable.Columns(ColumnNames(cboFields.SelectedIndex)).DataTypeCode.ToString
                    Case "String", "Char"
                        Select Case cboCondition.SelectedIndex
                            Case 0
                                'SmartSearch2
                                S = Build_SmartSearch2_WhereClause(DataMembers(cboFields.SelectedIndex), txtSearch1.Text.Trim)
                                ' With input "ab cd" the result is " and ((1=1) " followed by one
                                ' group for ab and one for cd, then ")". With blank input the
                                ' result is " and ((0=1) )", which matches no row.
                                If S.Trim.Length > 0 Then
                                    WhereClause_ = " and ((1=1) " & vbNewLine
                                Else
                                    WhereClause_ = " and ((0=1) " & vbNewLine
                                End If
                                WhereClause_ &= S & ")" & vbNewLine
                            ' The pattern is the text followed by %, for each of the seven forms
                            ' joined by OR, so a row matches if the column begins with any form.
                            Case 1
                                'Starts with
                                WhereClause_ = " and ((" & DataMembers(cboFields.SelectedIndex) & " Like N'" & EscapeSqlText(txtSearch1.Text.Trim) & "%' ) " & _
                                    " or (" & DataMembers(cboFields.SelectedIndex) & " Like N'" & EscapeSqlText(txtSearch1.Text.Trim.ToFarsi) & "%' ) " & _
                                    " or (" & DataMembers(cboFields.SelectedIndex) & " Like N'" & EscapeSqlText(txtSearch1.Text.Trim.ToFarsi2) & "%' ) " & _
                                    " or (" & DataMembers(cboFields.SelectedIndex) & " Like N'" & EscapeSqlText(txtSearch1.Text.Trim.ToFarsi3) & "%' ) " & _
                                    " or (" & DataMembers(cboFields.SelectedIndex) & " Like N'" & EscapeSqlText(txtSearch1.Text.Trim.ToArabic) & "%' ) " & _
                                    " or (" & DataMembers(cboFields.SelectedIndex) & " Like N'" & EscapeSqlText(txtSearch1.Text.Trim.ToArabic2) & "%' ) " & _
                                    " or (" & DataMembers(cboFields.SelectedIndex) & " Like N'" & EscapeSqlText(txtSearch1.Text.Trim.ToArabic3) & "%' )) "
                            ' The same seven forms are each wrapped in % on both sides, so a row
                            ' matches if any form appears anywhere in the column.
                            Case 2
                                'Contains
                                WhereClause_ = " and ((" & DataMembers(cboFields.SelectedIndex) & " Like N'%" & EscapeSqlText(txtSearch1.Text.Trim) & "%' ) " & _
                                    " or (" & DataMembers(cboFields.SelectedIndex) & " Like N'%" & EscapeSqlText(txtSearch1.Text.Trim.ToFarsi) & "%' ) " & _
                                    " or (" & DataMembers(cboFields.SelectedIndex) & " Like N'%" & EscapeSqlText(txtSearch1.Text.Trim.ToFarsi2) & "%' ) " & _
                                    " or (" & DataMembers(cboFields.SelectedIndex) & " Like N'%" & EscapeSqlText(txtSearch1.Text.Trim.ToFarsi3) & "%' ) " & _
                                    " or (" & DataMembers(cboFields.SelectedIndex) & " Like N'%" & EscapeSqlText(txtSearch1.Text.Trim.ToArabic) & "%' ) " & _
                                    " or (" & DataMembers(cboFields.SelectedIndex) & " Like N'%" & EscapeSqlText(txtSearch1.Text.Trim.ToArabic2) & "%' ) " & _
                                    " or (" & DataMembers(cboFields.SelectedIndex) & " Like N'%" & EscapeSqlText(txtSearch1.Text.Trim.ToArabic3) & "%' )) "
                            ' Like is used with no wildcards added, so a row matches only when the
                            ' whole value equals one of the seven forms.
                            Case 3
                                'Equal
                                WhereClause_ = " and ((" & DataMembers(cboFields.SelectedIndex) & " Like N'" & EscapeSqlText(txtSearch1.Text.Trim) & "' ) " & _
                                    " or (" & DataMembers(cboFields.SelectedIndex) & " Like N'" & EscapeSqlText(txtSearch1.Text.Trim.ToFarsi) & "' ) " & _
                                    " or (" & DataMembers(cboFields.SelectedIndex) & " Like N'" & EscapeSqlText(txtSearch1.Text.Trim.ToFarsi2) & "' ) " & _
                                    " or (" & DataMembers(cboFields.SelectedIndex) & " Like N'" & EscapeSqlText(txtSearch1.Text.Trim.ToFarsi3) & "' ) " & _
                                    " or (" & DataMembers(cboFields.SelectedIndex) & " Like N'" & EscapeSqlText(txtSearch1.Text.Trim.ToArabic) & "' ) " & _
                                    " or (" & DataMembers(cboFields.SelectedIndex) & " Like N'" & EscapeSqlText(txtSearch1.Text.Trim.ToArabic2) & "' ) " & _
                                    " or (" & DataMembers(cboFields.SelectedIndex) & " Like N'" & EscapeSqlText(txtSearch1.Text.Trim.ToArabic3) & "' )) "
                            ' The seven tests are joined by AND, so a row is kept only if the
                            ' value differs from every form.
                            Case 4
                                'Not Equal
                                WhereClause_ = " and ((" & DataMembers(cboFields.SelectedIndex) & " <> N'" & EscapeSqlText(txtSearch1.Text.Trim) & "' ) " & _
                                    " and (" & DataMembers(cboFields.SelectedIndex) & " <> N'" & EscapeSqlText(txtSearch1.Text.Trim.ToFarsi) & "' ) " & _
                                    " and (" & DataMembers(cboFields.SelectedIndex) & " <> N'" & EscapeSqlText(txtSearch1.Text.Trim.ToFarsi2) & "' ) " & _
                                    " and (" & DataMembers(cboFields.SelectedIndex) & " <> N'" & EscapeSqlText(txtSearch1.Text.Trim.ToFarsi3) & "' ) " & _
                                    " and (" & DataMembers(cboFields.SelectedIndex) & " <> N'" & EscapeSqlText(txtSearch1.Text.Trim.ToArabic) & "' ) " & _
                                    " and (" & DataMembers(cboFields.SelectedIndex) & " <> N'" & EscapeSqlText(txtSearch1.Text.Trim.ToArabic2) & "' ) " & _
                                    " and (" & DataMembers(cboFields.SelectedIndex) & " <> N'" & EscapeSqlText(txtSearch1.Text.Trim.ToArabic3) & "' )) "
                            ' Each lower bound from txtSearch1 is paired with the upper bound from
                            ' txtSearch2 in the same form. The bounds are strings, so the database
                            ' compares them in its text order.
                            Case 5
                                'Between
                                WhereClause_ = " and ((" & DataMembers(cboFields.SelectedIndex) & " between N'" & EscapeSqlText(txtSearch1.Text.Trim) & "' and N'" & EscapeSqlText(txtSearch2.Text.Trim) & "' ) " & _
                                    " or (" & DataMembers(cboFields.SelectedIndex) & " between N'" & EscapeSqlText(txtSearch1.Text.Trim.ToFarsi) & "' and N'" & EscapeSqlText(txtSearch2.Text.Trim.ToFarsi) & "' ) " & _
                                    " or (" & DataMembers(cboFields.SelectedIndex) & " between N'" & EscapeSqlText(txtSearch1.Text.Trim.ToFarsi2) & "' and N'" & EscapeSqlText(txtSearch2.Text.Trim.ToFarsi2) & "' ) " & _
                                    " or (" & DataMembers(cboFields.SelectedIndex) & " between N'" & EscapeSqlText(txtSearch1.Text.Trim.ToFarsi3) & "' and N'" & EscapeSqlText(txtSearch2.Text.Trim.ToFarsi3) & "' ) " & _
                                    " or (" & DataMembers(cboFields.SelectedIndex) & " between N'" & EscapeSqlText(txtSearch1.Text.Trim.ToArabic) & "' and N'" & EscapeSqlText(txtSearch2.Text.Trim.ToArabic) & "' ) " & _
                                    " or (" & DataMembers(cboFields.SelectedIndex) & " between N'" & EscapeSqlText(txtSearch1.Text.Trim.ToArabic2) & "' and N'" & EscapeSqlText(txtSearch2.Text.Trim.ToArabic2) & "' ) " & _
                                    " or (" & DataMembers(cboFields.SelectedIndex) & " between N'" & EscapeSqlText(txtSearch1.Text.Trim.ToArabic3) & "' and N'" & EscapeSqlText(txtSearch2.Text.Trim.ToArabic3) & "' )) "
                        End Select
                    Case "Int16", "Int32", "Int64", "UInt16", "UInt32", "UInt64", "Single", "Decimal", "Double", "Byte", "SByte"
                        ' Each bound defaults to -1 when its box does not pass IsNumeric; for
                        ' example, "abc" with Equal gives " and (Col = -1 ) ".
                        Dim Num_1 As Decimal = -1, Num_2 As Decimal = -1
                        If IsNumeric(txtSearch1.Text) Then
                            ' The conversion parses with the current culture, but output below
                            ' uses the invariant culture, so the SQL always uses a dot as the
                            ' decimal separator: 2.5 is written as "2.5".
                            Num_1 = CType(txtSearch1.Text, Decimal)
                        End If
                        If IsNumeric(txtSearch2.Text) Then
                            Num_2 = CType(txtSearch2.Text, Decimal)
                        End If
                        ' Only Between reads Num_2; the other conditions ignore txtSearch2.
                        Select Case cboCondition.SelectedIndex
                            Case 0
                                'Equal
                                WhereClause_ = " and (" & DataMembers(cboFields.SelectedIndex) & " = " & Num_1.ToString(System.Globalization.CultureInfo.InvariantCulture) & " ) "
                            Case 1
                                'Greater Than
                                WhereClause_ = " and (" & DataMembers(cboFields.SelectedIndex) & " > " & Num_1.ToString(System.Globalization.CultureInfo.InvariantCulture) & " ) "
                            Case 2
                                'Less Than
                                WhereClause_ = " and (" & DataMembers(cboFields.SelectedIndex) & " < " & Num_1.ToString(System.Globalization.CultureInfo.InvariantCulture) & " ) "
                            Case 3
                                'Between
                                WhereClause_ = " and (" & DataMembers(cboFields.SelectedIndex) & " between " & Num_1.ToString(System.Globalization.CultureInfo.InvariantCulture) & " and " & Num_2.ToString(System.Globalization.CultureInfo.InvariantCulture) & " ) "
                        End Select
                    Case "Boolean"
                        ' In VB, CInt(True) is -1, and Abs turns it into 1. A ticked box therefore
                        ' gives "= 1" and an empty one gives "= 0".
                        WhereClause_ = " and (" & DataMembers(cboFields.SelectedIndex) & " = " & Abs(CInt(chkSearch.Checked)).ToString & " ) "
                    ' Types with no conditions add no filter.
                    Case "Object"
                        WhereClause_ = ""
                    Case "Empty"
                        WhereClause_ = ""
                    Case "DBNull"
                        WhereClause_ = ""
                    Case "DateTime"
                        WhereClause_ = ""
                    Case Else
                        WhereClause_ = ""
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Splits the value into words and builds one group per word that ORs seven contains-tests (raw
    ''' text plus the six ToFarsi/ToArabic forms). Groups are joined by "and", so every word must
    ''' appear in the field, in any order. An empty value returns "", and Build_WhereClause turns
    ''' that into a clause that matches no row.
    ''' </summary>
    Private Function Build_SmartSearch2_WhereClause(ByVal FieldName_ As String, ByVal value_ As String) As String
        Dim S As String = ""
        If value_.Length > 0 Then
            ' The value first passes through RemoveExtraBlank and is then split on single spaces;
            ' any empty piece left over is skipped below, so it adds no group.
            Dim Part() As String = Split(RemoveExtraBlank(value_), " ")
            For arrIndex As Integer = LBound(Part) To UBound(Part)
                If Part(arrIndex).Length > 0 Then
                    S &= " and ((" & FieldName_ & " Like N'%" & EscapeSqlText(Part(arrIndex).Trim) & "%') " & vbNewLine
                    S &= " or (" & FieldName_ & " Like N'%" & EscapeSqlText(Part(arrIndex).Trim.ToFarsi) & "%') " & vbNewLine
                    S &= " or (" & FieldName_ & " Like N'%" & EscapeSqlText(Part(arrIndex).Trim.ToFarsi2) & "%') " & vbNewLine
                    S &= " or (" & FieldName_ & " Like N'%" & EscapeSqlText(Part(arrIndex).Trim.ToFarsi3) & "%') " & vbNewLine
                    S &= " or (" & FieldName_ & " Like N'%" & EscapeSqlText(Part(arrIndex).Trim.ToArabic) & "%') " & vbNewLine
                    S &= " or (" & FieldName_ & " Like N'%" & EscapeSqlText(Part(arrIndex).Trim.ToArabic2) & "%') " & vbNewLine
                    S &= " or (" & FieldName_ & " Like N'%" & EscapeSqlText(Part(arrIndex).Trim.ToArabic3) & "%')) " & vbNewLine
                End If
            Next arrIndex
        End If
        Return S
    End Function

    ''' <summary>
    ''' Searches many columns for the whole text in txtSearch1. Each column is cast to
    ''' NVARCHAR(2000) so numbers and other non-text columns can be matched with LIKE, and the
    ''' per-column groups are joined by OR, so one matching column is enough. Grid mode needs
    ''' DataMembers filled by Fill_cboFields_And_Arrays first.
    ''' </summary>
    Private Function Build_SerachAllFields() As String
        If GridEX_Source_ Is Nothing Then Return ""
        Dim S As String = ""
        ' Starting from (1=0) lets every column group begin with OR. With no columns, the result
        ' "and((1=0) ) " matches no row.
        S &= "and((1=0) "
        Select Case SearchAllFieldsSource_
            Case SearchAllFieldsMode.FromGridEX
                ' The loop starts at 2 to skip the two placeholder entries, so it covers exactly
                ' the columns offered in cboFields.
                For I As Integer = 2 To UBound(DataMembers)
                    S &= " OR ((CAST(" & DataMembers(I) & " AS NVARCHAR(2000)) Like N'%" & EscapeSqlText(txtSearch1.Text.Trim) & "%' ) " & _
                      " or (CAST(" & DataMembers(I) & " AS NVARCHAR(2000)) Like N'%" & EscapeSqlText(txtSearch1.Text.Trim.ToFarsi) & "%' ) " & _
                      " or (CAST(" & DataMembers(I) & " AS NVARCHAR(2000)) Like N'%" & EscapeSqlText(txtSearch1.Text.Trim.ToFarsi2) & "%' ) " & _
                      " or (CAST(" & DataMembers(I) & " AS NVARCHAR(2000)) Like N'%" & EscapeSqlText(txtSearch1.Text.Trim.ToFarsi3) & "%' ) " & _
                      " or (CAST(" & DataMembers(I) & " AS NVARCHAR(2000)) Like N'%" & EscapeSqlText(txtSearch1.Text.Trim.ToArabic) & "%' ) " & _
                      " or (CAST(" & DataMembers(I) & " AS NVARCHAR(2000)) Like N'%" & EscapeSqlText(txtSearch1.Text.Trim.ToArabic2) & "%' ) " & _
                      " or (CAST(" & DataMembers(I) & " AS NVARCHAR(2000)) Like N'%" & EscapeSqlText(txtSearch1.Text.Trim.ToArabic3) & "%' )) " & vbNewLine
                Next I
            Case SearchAllFieldsMode.FromFieldNamesCommaSeprated
                ' Split on commas: "Name,Code" yields two columns, each given the same seven
                ' tests.
                Dim FieldNames() As String = Split(FieldNamesCommaSeprated_, ",")
                For I As Integer = 0 To UBound(FieldNames)
                    S &= " OR ((CAST(" & FieldNames(I) & " AS NVARCHAR(2000)) Like N'%" & EscapeSqlText(txtSearch1.Text.Trim) & "%' ) " & _
                   " or (CAST(" & FieldNames(I) & " AS NVARCHAR(2000)) Like N'%" & EscapeSqlText(txtSearch1.Text.Trim.ToFarsi) & "%' ) " & _
                   " or (CAST(" & FieldNames(I) & " AS NVARCHAR(2000)) Like N'%" & EscapeSqlText(txtSearch1.Text.Trim.ToFarsi2) & "%' ) " & _
                   " or (CAST(" & FieldNames(I) & " AS NVARCHAR(2000)) Like N'%" & EscapeSqlText(txtSearch1.Text.Trim.ToFarsi3) & "%' ) " & _
                   " or (CAST(" & FieldNames(I) & " AS NVARCHAR(2000)) Like N'%" & EscapeSqlText(txtSearch1.Text.Trim.ToArabic) & "%' ) " & _
                   " or (CAST(" & FieldNames(I) & " AS NVARCHAR(2000)) Like N'%" & EscapeSqlText(txtSearch1.Text.Trim.ToArabic2) & "%' ) " & _
                   " or (CAST(" & FieldNames(I) & " AS NVARCHAR(2000)) Like N'%" & EscapeSqlText(txtSearch1.Text.Trim.ToArabic3) & "%' )) " & vbNewLine
                Next I
        End Select
        S &= ") "
        Return S
    End Function

    ''' <summary>
    ''' Call after setting GridEX_Source, CurrentLanguage and DefaultSearchField. Each call clears
    ''' and rebuilds the field list, which selects a field and so refreshes the conditions.
    ''' </summary>
    Public Sub UserControl_Load()
        Fill_cboFields_And_Arrays()
    End Sub

#End Region

#Region "Events"
    ''' <summary>
    ''' Builds first and then raises the event with the stored text, so handlers and WhereClause see
    ''' the same string.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Build_WhereClause()
        RaiseEvent Search_Click(WhereClause_)
    End Sub

    Private Sub cboFields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFields.SelectedIndexChanged
        ' Fill_cboCondition runs first. For a real column, its selection of item 0 has already set
        ' the inputs through the condition handler. The two cases below then override visibility
        ' for the fixed items: "show all" hides every input, and "search all columns" shows only
        ' txtSearch1.
        Fill_cboCondition()
        Select Case cboFields.SelectedIndex
            Case 0
                Me.chkSearch.Visible = False
                Me.txtSearch1.Visible = False
                Me.txtSearch2.Visible = False
            Case 1
                Me.chkSearch.Visible = False
                Me.txtSearch1.Visible = True
                Me.txtSearch2.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Chooses which inputs are visible by comparing the condition's displayed text, in upper case,
    ''' with the current language's words for Between and Equal. The other columns' conditions all
    ''' share the single-box layout.
    ''' </summary>
    Private Sub cboCondition_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCondition.SelectedIndexChanged
        Dim BetweenText As String = "بين"
        Dim EqualText As String = "برابر"
        Select Case CurrentLanguage_
            Case Enums.Language.Persian
                BetweenText = "بين"
                EqualText = "برابر"
            Case Enums.Language.English
                BetweenText = "Between"
                EqualText = "Equal"
            Case Enums.Language.Arabic
                BetweenText = "ما بين"
                EqualText = "متساوية"

        End Select
        Select Case cboCondition.Text.ToUpper
            Case BetweenText.ToUpper

                Me.txtSearch2.Visible = True
                Me.txtSearch1.Visible = True
                Me.chkSearch.Visible = False
                ' Between shows both boxes. txtSearch1 takes txtSearch2's size and sits one pixel
                ' past txtSearch2's right edge in right-to-left languages, or one pixel past
                ' cboCondition's right edge in English: if cboCondition's Right is 300,
                ' txtSearch1's Left becomes 301.
                Me.txtSearch1.Size = txtSearch2.Size
                Select Case CurrentLanguage
                    Case Enums.Language.Persian
                        Me.txtSearch1.Left = (txtSearch2.Right) + 1
                    Case Enums.Language.English
                        Me.txtSearch1.Left = cboCondition.Right + 1
                    Case Enums.Language.Arabic
                        Me.txtSearch1.Left = txtSearch2.Right + 1
                End Select
            Case EqualText.ToUpper
                ' For a Boolean column, Equal swaps the text boxes for the checkbox, whose state
                ' Build_WhereClause reads.
                Dim FieldType As String = GridEX_Source_.CurrentTable.Columns(ColumnNames(cboFields.SelectedIndex)).DataTypeCode.ToString()
                If FieldType = "Boolean" Then
                    Me.chkSearch.Visible = True
                    Me.txtSearch1.Visible = False
                    Me.txtSearch2.Visible = False
                Else
                    Me.txtSearch2.Visible = False
                    Me.txtSearch1.Visible = True
                    Me.chkSearch.Visible = False
                    ' The single box returns to its designer size. In right-to-left languages it
                    ' takes txtSearch2's place; in English it sits just past cboCondition.
                    Me.txtSearch1.Size = txtSearch1_DefaultSize
                    Select Case CurrentLanguage
                        Case Enums.Language.Persian
                            Me.txtSearch1.Location = txtSearch2.Location
                        Case Enums.Language.English
                            Me.txtSearch1.Left = cboCondition.Right + 1
                        Case Enums.Language.Arabic
                            Me.txtSearch1.Location = txtSearch2.Location
                    End Select
                End If

            ' Every other condition uses one text box, laid out the same way as a non-Boolean
            ' Equal.
            Case Else
                Me.txtSearch2.Visible = False
                Me.txtSearch1.Visible = True
                Me.chkSearch.Visible = False
                Me.txtSearch1.Size = txtSearch1_DefaultSize
                Select Case CurrentLanguage
                    Case Enums.Language.Persian
                        Me.txtSearch1.Location = txtSearch2.Location
                    Case Enums.Language.English
                        Me.txtSearch1.Left = cboCondition.Right + 1
                    Case Enums.Language.Arabic
                        Me.txtSearch1.Location = txtSearch2.Location
                End Select
        End Select
    End Sub
    ''' <summary>
    ''' Handles both text boxes. Enter runs the search as if the button had been clicked, and
    ''' SuppressKeyPress keeps the key from reaching the box.
    ''' </summary>
    Private Sub txtSearch2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearch2.KeyDown, txtSearch1.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            e.Handled = True
            e.SuppressKeyPress = True
            btnSearch.PerformClick()
        End If
    End Sub

#End Region
End Class
