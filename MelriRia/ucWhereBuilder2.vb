Imports DevComponents.DotNetBar
Imports AmirLibrary.AmirValidation
Imports Janus.Data
Imports Janus.Windows.GridEX

''' <summary>
''' A filter panel that turns the visible columns of another grid into editable criteria rows and
''' turns those rows into a text fragment of SQL conditions. The host sets GridEX_Source and then
''' calls UserControl_Load, which copies each usable source column's caption, data member and type
''' code into GridEX1. The user picks a condition and values per row. Apply Filter runs
''' Build_WhereClause over every row and raises Search_Click with the result, kept in WhereClause_.
''' Remove Filter blanks every row and re-runs the same path. CurrentLanguage relabels the buttons,
''' grid headers and condition list.
''' </summary>
<ToolboxBitmap(GetType(ucWhereBuilder), "ucWhereBuilder.bmp")> _
Public Class ucWhereBuilder2

    ''' <summary>
    ''' Raised after each build; handlers receive the full condition text, which is empty when no
    ''' row produced a condition.
    ''' </summary>
    Public Event Search_Click As Search_ClickEventHandler
    ''' <summary>
    ''' Raised only when the exit button is clicked; closing or hiding the panel is left to the
    ''' handler.
    ''' </summary>
    Public Event Close_Click As Close_ClickEventHandler
    ''' <summary>
    ''' Forwards mouse-down on the background panel so the host can react to it.
    ''' </summary>
    Public Event Panel_MouseDown As Panel_MouseDownEventHandler
    ''' <summary>
    ''' Grid whose columns become filter rows. FillGrid dereferences it without a null check, so it
    ''' must be set before UserControl_Load.
    ''' </summary>
    Private GridEX_Source_ As GridEX
    Property GridEX_Source() As GridEX
        Get
            Return GridEX_Source_
        End Get
        Set(ByVal value As GridEX)
            GridEX_Source_ = value
        End Set
    End Property

    ''' <summary>
    ''' Empty until the first build. Every fragment added to it starts with " and ", so the text
    ''' can't stand alone as a WHERE body. It has to be appended after some existing condition.
    ''' </summary>
    Private WhereClause_ As String = ""
    ''' <summary>
    ''' A build that exits early leaves the previous clause in place.
    ''' </summary>
    ReadOnly Property WhereClause() As String 'store Where clause when Search button hit
        Get
            Return WhereClause_
        End Get
    End Property

    ''' <summary>
    ''' Defaults to Persian, but the grid and buttons keep their designer text until this property
    ''' is assigned.
    ''' </summary>
    Private CurrentLanguage_ As Enums.Language = Enums.Language.Persian
    Property CurrentLanguage() As Enums.Language
        Get
            Return CurrentLanguage_
        End Get
        Set(ByVal value As Enums.Language)
            ' All relabelling runs inside a Try with an empty Catch. If GridEX1 has no current
            ' table or a named column is absent, the remaining captions are silently left
            ' unchanged while the language field is already updated.
            CurrentLanguage_ = value

            Try
                Select Case CurrentLanguage_
                    Case Enums.Language.Persian
                        Me.RightToLeft = RightToLeft.Yes
                        Me.btnSearch.Text = "اعمال فیلتر"
                        Me.btnClearSearch.Text = "حذف فیلتر"
                        Me.btnExit.Text = "خروج"
                        GridEX1.CurrentTable.Columns("FieldCaption").Caption = "نام فیلد"
                        GridEX1.CurrentTable.Columns("Condition").Caption = "شرط جستجو"
                        GridEX1.CurrentTable.Columns("Value1").Caption = "عبارت جستجو"
                        GridEX1.CurrentTable.Columns("Value2").Caption = "عبارت جستجو"
                        GridEX1.CurrentTable.Columns("chkSearch").Caption = ""

                        ' Condition list entries 0 to 7 are labelled in the order SmartSearch,
                        ' StartsWith, Contain, Equel, NotEquel, Between, GraterThan, LessThan. The
                        ' list must contain at least eight items in that order, or the labels land
                        ' on the wrong entries.
                        GridEX1.CurrentTable.Columns("Condition").ValueList.Item(0).Text = "جستجوی هوشمند"
                        GridEX1.CurrentTable.Columns("Condition").ValueList.Item(1).Text = "شباهت از ابتدا"
                        GridEX1.CurrentTable.Columns("Condition").ValueList.Item(2).Text = "شامل"
                        GridEX1.CurrentTable.Columns("Condition").ValueList.Item(3).Text = "برابر"
                        GridEX1.CurrentTable.Columns("Condition").ValueList.Item(4).Text = "مخالف"
                        GridEX1.CurrentTable.Columns("Condition").ValueList.Item(5).Text = "بین"
                        GridEX1.CurrentTable.Columns("Condition").ValueList.Item(6).Text = "بزرگتر از"
                        GridEX1.CurrentTable.Columns("Condition").ValueList.Item(7).Text = "کوچکتر از"
                    Case Enums.Language.English
                        Me.RightToLeft = RightToLeft.No
                        Me.btnSearch.Text = "Apply Filter"
                        Me.btnClearSearch.Text = "Remove Filter"
                        Me.btnExit.Text = "Close"
                        GridEX1.CurrentTable.Columns("FieldCaption").Caption = "Field Name"
                        GridEX1.CurrentTable.Columns("Condition").Caption = "Search term"
                        GridEX1.CurrentTable.Columns("Value1").Caption = "Search phrases"
                        GridEX1.CurrentTable.Columns("Value2").Caption = "Search phrases"
                        GridEX1.CurrentTable.Columns("chkSearch").Caption = ""

                        GridEX1.CurrentTable.Columns("Condition").ValueList.Item(0).Text = "Smart Search"
                        GridEX1.CurrentTable.Columns("Condition").ValueList.Item(1).Text = "Starts with"
                        GridEX1.CurrentTable.Columns("Condition").ValueList.Item(2).Text = "Contains"
                        GridEX1.CurrentTable.Columns("Condition").ValueList.Item(3).Text = "Equal"
                        GridEX1.CurrentTable.Columns("Condition").ValueList.Item(4).Text = "Not Equal"
                        GridEX1.CurrentTable.Columns("Condition").ValueList.Item(5).Text = "Between"
                        GridEX1.CurrentTable.Columns("Condition").ValueList.Item(6).Text = "Greater Than"
                        GridEX1.CurrentTable.Columns("Condition").ValueList.Item(7).Text = "Less Than"

                        ' Only the English branch repositions the buttons, lining them up left to
                        ' right two pixels under the grid at x = 3, 117 and 231, which is 114
                        ' pixels apart. The right-to-left branches keep the designer positions.
                        btnSearch.Location = New Point(3, GridEX1.Bottom + 2)
                        btnClearSearch.Location = New Point(117, GridEX1.Bottom + 2)
                        btnExit.Location = New Point(231, GridEX1.Bottom + 2)
                    Case Enums.Language.Arabic
                        Me.RightToLeft = RightToLeft.Yes
                        Me.btnSearch.Text = "تطبيق فلتر"
                        Me.btnClearSearch.Text = "إزالة فلتر"
                        Me.btnExit.Text = "أغلق"
                        GridEX1.CurrentTable.Columns("FieldCaption").Caption = "اسم العمود"
                        GridEX1.CurrentTable.Columns("Condition").Caption = "مصطلح البحث"
                        GridEX1.CurrentTable.Columns("Value1").Caption = "عبارة البحث"
                        GridEX1.CurrentTable.Columns("Value2").Caption = "عبارة البحث"
                        GridEX1.CurrentTable.Columns("chkSearch").Caption = ""

                        GridEX1.CurrentTable.Columns("Condition").ValueList.Item(0).Text = "البحث الذكية"
                        GridEX1.CurrentTable.Columns("Condition").ValueList.Item(1).Text = "تشابه أول"
                        GridEX1.CurrentTable.Columns("Condition").ValueList.Item(2).Text = "يحتوي"
                        GridEX1.CurrentTable.Columns("Condition").ValueList.Item(3).Text = "متساوية"
                        GridEX1.CurrentTable.Columns("Condition").ValueList.Item(4).Text = "لم متساوية"
                        GridEX1.CurrentTable.Columns("Condition").ValueList.Item(5).Text = "ما بين"
                        GridEX1.CurrentTable.Columns("Condition").ValueList.Item(6).Text = "أكبر من"
                        GridEX1.CurrentTable.Columns("Condition").ValueList.Item(7).Text = "أقل من"
                End Select
            Catch ex As Exception
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Builds one criteria row per usable source column: one shown in the field chooser with a
    ''' non-blank data member and caption. Columns failing either test never appear as rows.
    ''' </summary>
    Private Sub FillGrid()
        ' Guard against a second load appending duplicate rows. Once rows exist, later changes to
        ' the source columns are not picked up.
        If GridEX1.RowCount > 0 Then Exit Sub

        Dim Column_ As GridEXColumn
        For Each Column_ In GridEX_Source_.CurrentTable.Columns
            If Column_.ShowInFieldChooser AndAlso (Column_.DataMember.Trim.Length > 0 And Column_.Caption.Trim.Length > 0) Then
                GridEX1.AddItem()
                Dim row_ = GridEX1.GetRow(GridEX1.RowCount - 1)

                row_.BeginEdit()
                row_.Cells("FieldCaption").Value = Column_.Caption
                ' The type code's name, for example "Int32" or "String", is the key
                ' Build_WhereClause matches against. It decides which conditions a row supports.
                row_.Cells("FieldDataType").Value = Column_.DataTypeCode.ToString
                row_.Cells("FieldName").Value = Column_.DataMember.ToString
                row_.EndEdit()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns one " and (…)" group per word of value_, so every word must occur somewhere in the
    ''' field. Within a group, seven LIKE '%word%' tests are ORed: the word as typed plus its
    ''' ToFarsi, ToFarsi2, ToFarsi3, ToArabic, ToArabic2 and ToArabic3 forms. For example, "ab cd"
    ''' yields two groups of seven tests. An empty value returns "", which the caller treats
    ''' specially.
    ''' </summary>
    Private Function Build_SmartSearch2_WhereClause(ByVal FieldName_ As String, ByVal value_ As String) As String
        Dim str As String = ""
        If value_.Length > 0 Then

            ' RemoveExtraBlank runs before splitting on single spaces. The length check below
            ' still skips any empty word the split produces.
            Dim Words() As String = Split(value_.RemoveExtraBlank(), " ")
            For i As Integer = LBound(Words) To UBound(Words)
                If Words(i).Length > 0 Then
                    str += " and ((" & FieldName_ & " Like N'%" & Words(i).Trim() & "%') " + vbNewLine
                    str += " or (" & FieldName_ & " Like N'%" & Words(i).Trim.ToFarsi & "%') " + vbNewLine
                    str += " or (" & FieldName_ & " Like N'%" & Words(i).Trim.ToFarsi2 & "%') " + vbNewLine
                    str += " or (" & FieldName_ & " Like N'%" & Words(i).Trim.ToFarsi3 & "%') " + vbNewLine
                    str += " or (" & FieldName_ & " Like N'%" & Words(i).Trim.ToArabic & "%') " + vbNewLine
                    str += " or (" & FieldName_ & " Like N'%" & Words(i).Trim.ToArabic2 & "%') " + vbNewLine
                    str += " or (" & FieldName_ & " Like N'%" & Words(i).Trim.ToArabic3 & "%')) " + vbNewLine
                End If
            Next
        End If

        Return str
    End Function

    'Build WhereClause that search DB
    Private Sub Build_WhereClause()
        ' With no source grid or no rows, WhereClause_ is not reset, so Search_Click is then
        ' raised with whatever clause was built last.
        If GridEX_Source_ Is Nothing Then Exit Sub
        If GridEX1.RowCount = 0 Then Exit Sub

        ' Rebuilt from scratch on each call. The loop appends one condition per row that has a
        ' supported condition and adds nothing for rows whose condition is blank.
        WhereClause_ = ""
        For index As Integer = 0 To GridEX1.RowCount - 1
            ' Cells are read with defaults, so a null cell becomes "" (or False for the checkbox).
            ' A row with an empty Condition matches no case below and contributes nothing.
            Dim FieldName = AmirLibrary.AmirValidation.Validating.GetStringValue(GridEX1.GetRow(index).Cells("FieldName").Value, "")
            Dim DataType = AmirLibrary.AmirValidation.Validating.GetStringValue(GridEX1.GetRow(index).Cells("FieldDataType").Value, "")
            Dim Condition = AmirLibrary.AmirValidation.Validating.GetStringValue(GridEX1.GetRow(index).Cells("Condition").Value, "")
            ' Single quotes are doubled so a typed value stays inside the N'…' literal. For
            ' example, ab'c is emitted as N'ab''c'.
            Dim Value1 = AmirLibrary.AmirValidation.Validating.GetStringValue(GridEX1.GetRow(index).Cells("Value1").Value, "").Replace("'", "''")
            Dim Value2 = AmirLibrary.AmirValidation.Validating.GetStringValue(GridEX1.GetRow(index).Cells("Value2").Value, "").Replace("'", "''")
            Dim Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(GridEX1.GetRow(index).Cells("chkSearch").Value, False)

            ' Numeric columns are cast to nvarchar(500) for the text-style conditions, so LIKE can
            ' match against their printed form. Plain comparisons further down use the raw field
            ' name instead.
            Dim SearchField = " cast(" & FieldName & " as nvarchar(500)) "
            Select Case DataType
                Case "String", "Char"

                    Select Case Condition
                        ' An empty value gives " and ((0=1) )", which makes the whole filter match
                        ' nothing. Otherwise the result is " and ((1=1) " followed by the word
                        ' groups and a closing parenthesis. The 1=1 lets every word group start
                        ' with " and ".
                        Case "SmartSearch"
                            Dim str As String = Build_SmartSearch2_WhereClause(FieldName, Value1.Trim)
                            If str.Trim.Length > 0 Then
                                WhereClause_ += " and ((1=1) " + vbNewLine
                            Else
                                WhereClause_ += " and ((0=1) " + vbNewLine
                            End If
                            WhereClause_ += str & ")" + vbNewLine
                        ' The seven ORed tests use the typed text and its six converted forms, as
                        ' in the smart search, so a match in any spelling variant is enough.
                        Case "StartsWith"
                            WhereClause_ += " and ((" & FieldName & " Like N'" & Value1.Trim & "%' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " Like N'" & Value1.Trim.ToFarsi & "%' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " Like N'" & Value1.Trim.ToFarsi2 & "%' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " Like N'" & Value1.Trim.ToFarsi3 & "%' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " Like N'" & Value1.Trim.ToArabic & "%' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " Like N'" & Value1.Trim.ToArabic2 & "%' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " Like N'" & Value1.Trim.ToArabic3 & "%' )) " + vbNewLine
                        Case "Contain"
                            WhereClause_ += " and ((" & FieldName & " Like N'%" & Value1.Trim & "%' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " Like N'%" & Value1.Trim.ToFarsi & "%' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " Like N'%" & Value1.Trim.ToFarsi2 & "%' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " Like N'%" & Value1.Trim.ToFarsi3 & "%' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " Like N'%" & Value1.Trim.ToArabic & "%' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " Like N'%" & Value1.Trim.ToArabic2 & "%' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " Like N'%" & Value1.Trim.ToArabic3 & "%' )) " + vbNewLine
                        ' LIKE with no added % acts as a whole-value match against any of the
                        ' seven forms.
                        Case "Equel"
                            WhereClause_ += " and ((" & FieldName & " Like N'" & Value1.Trim & "' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " Like N'" & Value1.Trim.ToFarsi & "' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " Like N'" & Value1.Trim.ToFarsi2 & "' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " Like N'" & Value1.Trim.ToFarsi3 & "' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " Like N'" & Value1.Trim.ToArabic & "' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " Like N'" & Value1.Trim.ToArabic2 & "' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " Like N'" & Value1.Trim.ToArabic3 & "' )) " + vbNewLine
                        ' Joined with AND rather than OR: the field must differ from all seven
                        ' forms of the value to pass.
                        Case "NotEquel"
                            WhereClause_ += " and ((" & FieldName & " <> N'" & Value1.Trim & "' ) " + vbNewLine
                            WhereClause_ += " and (" & FieldName & " <> N'" & Value1.Trim.ToFarsi & "' ) " + vbNewLine
                            WhereClause_ += " and (" & FieldName & " <> N'" & Value1.Trim.ToFarsi2 & "' ) " + vbNewLine
                            WhereClause_ += " and (" & FieldName & " <> N'" & Value1.Trim.ToFarsi3 & "' ) " + vbNewLine
                            WhereClause_ += " and (" & FieldName & " <> N'" & Value1.Trim.ToArabic & "' ) " + vbNewLine
                            WhereClause_ += " and (" & FieldName & " <> N'" & Value1.Trim.ToArabic2 & "' ) " + vbNewLine
                            WhereClause_ += " and (" & FieldName & " <> N'" & Value1.Trim.ToArabic3 & "' )) " + vbNewLine
                        ' Both bounds go through the same conversion in each alternative, so a
                        ' variant range is compared only against the same variant of the other
                        ' bound.
                        Case "Between"
                            WhereClause_ += " and ((" & FieldName & " between N'" & Value1.Trim & "' and N'" & Value2.Trim & "' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " between N'" & Value1.Trim.ToFarsi & "' and N'" & Value2.Trim.ToFarsi & "' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " between N'" & Value1.Trim.ToFarsi2 & "' and N'" & Value2.Trim.ToFarsi2 & "' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " between N'" & Value1.Trim.ToFarsi3 & "' and N'" & Value2.Trim.ToFarsi3 & "' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " between N'" & Value1.Trim.ToArabic & "' and N'" & Value2.Trim.ToArabic & "' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " between N'" & Value1.Trim.ToArabic2 & "' and N'" & Value2.Trim.ToArabic2 & "' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " between N'" & Value1.Trim.ToArabic3 & "' and N'" & Value2.Trim.ToArabic3 & "' )) " + vbNewLine
                        Case "GraterThan"
                            WhereClause_ += " and ((" & FieldName & " > N'" & Value1.Trim & "' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " > N'" & Value1.Trim.ToFarsi & "' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " > N'" & Value1.Trim.ToFarsi2 & "' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " > N'" & Value1.Trim.ToFarsi3 & "' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " > N'" & Value1.Trim.ToArabic & "' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " > N'" & Value1.Trim.ToArabic2 & "' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " > N'" & Value1.Trim.ToArabic3 & "' )) " + vbNewLine
                        Case "LessThan"
                            WhereClause_ += " and ((" & FieldName & " < N'" & Value1.Trim & "' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " < N'" & Value1.Trim.ToFarsi & "' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " < N'" & Value1.Trim.ToFarsi2 & "' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " < N'" & Value1.Trim.ToFarsi3 & "' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " < N'" & Value1.Trim.ToArabic & "' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " < N'" & Value1.Trim.ToArabic2 & "' ) " + vbNewLine
                            WhereClause_ += " or (" & FieldName & " < N'" & Value1.Trim.ToArabic3 & "' )) " + vbNewLine
                    End Select

                ' Non-numeric input leaves the default -1. For example, "abc" with Equel yields "
                ' and (F = -1 )". Formatting with the invariant culture always writes a period as
                ' the decimal separator, so 2.5 becomes "2.5".
                Case "Int16", "Int32", "Int64", "UInt16", "UInt32", "UInt64", "Single", "Decimal", "Double", "Byte", "SByte"
                    Dim val1 As Decimal = -1
                    Dim val2 As Decimal = -1
                    If IsNumeric(Value1) Then val1 = CDec(Value1)
                    If IsNumeric(Value2) Then val2 = CDec(Value2)

                    Select Case Condition
                        ' The smart search runs on the nvarchar cast, so "12" matches 123 or 512
                        ' as text.
                        Case "SmartSearch"
                            Dim str As String = Build_SmartSearch2_WhereClause(SearchField, Value1.Trim)
                            If str.Trim.Length > 0 Then
                                WhereClause_ += " and ((1=1) " + vbNewLine
                            Else
                                WhereClause_ += " and ((0=1) " + vbNewLine
                            End If
                            WhereClause_ += str & ")" + vbNewLine
                        Case "StartsWith"
                            WhereClause_ += " and ((" & SearchField & " Like N'" & Value1.Trim & "%' ) " + vbNewLine
                            WhereClause_ += " or (" & SearchField & " Like N'" & Value1.Trim.ToFarsi & "%' ) " + vbNewLine
                            WhereClause_ += " or (" & SearchField & " Like N'" & Value1.Trim.ToFarsi2 & "%' ) " + vbNewLine
                            WhereClause_ += " or (" & SearchField & " Like N'" & Value1.Trim.ToFarsi3 & "%' ) " + vbNewLine
                            WhereClause_ += " or (" & SearchField & " Like N'" & Value1.Trim.ToArabic & "%' ) " + vbNewLine
                            WhereClause_ += " or (" & SearchField & " Like N'" & Value1.Trim.ToArabic2 & "%' ) " + vbNewLine
                            WhereClause_ += " or (" & SearchField & " Like N'" & Value1.Trim.ToArabic3 & "%' )) " + vbNewLine
                        Case "Contain"
                            WhereClause_ += " and ((" & SearchField & " Like N'%" & Value1.Trim & "%' ) " + vbNewLine
                            WhereClause_ += " or (" & SearchField & " Like N'%" & Value1.Trim.ToFarsi & "%' ) " + vbNewLine
                            WhereClause_ += " or (" & SearchField & " Like N'%" & Value1.Trim.ToFarsi2 & "%' ) " + vbNewLine
                            WhereClause_ += " or (" & SearchField & " Like N'%" & Value1.Trim.ToFarsi3 & "%' ) " + vbNewLine
                            WhereClause_ += " or (" & SearchField & " Like N'%" & Value1.Trim.ToArabic & "%' ) " + vbNewLine
                            WhereClause_ += " or (" & SearchField & " Like N'%" & Value1.Trim.ToArabic2 & "%' ) " + vbNewLine
                            WhereClause_ += " or (" & SearchField & " Like N'%" & Value1.Trim.ToArabic3 & "%' )) " + vbNewLine
                        ' Numeric comparisons use only val1. Value2 is used only by Between, where
                        ' an unfilled second bound becomes -1.
                        Case "Equel"
                            WhereClause_ += " and (" & FieldName & " = " & val1.ToString(System.Globalization.CultureInfo.InvariantCulture) & " ) " + vbNewLine
                        Case "NotEquel"
                            WhereClause_ += " and (" & FieldName & " <> " & val1.ToString(System.Globalization.CultureInfo.InvariantCulture) & " ) " + vbNewLine
                        Case "Between"
                            WhereClause_ += " and (" & FieldName & " between " & val1.ToString(System.Globalization.CultureInfo.InvariantCulture) & " and " & val2.ToString(System.Globalization.CultureInfo.InvariantCulture) & " ) " + vbNewLine
                        Case "GraterThan"
                            WhereClause_ += " and (" & FieldName & " > " & val1.ToString(System.Globalization.CultureInfo.InvariantCulture) & " ) " + vbNewLine
                        Case "LessThan"
                            WhereClause_ += " and (" & FieldName & " < " & val1.ToString(System.Globalization.CultureInfo.InvariantCulture) & " ) " + vbNewLine
                    End Select
                ' Only Equel is supported. The checkbox gives CInt(True) = -1, made positive by
                ' Math.Abs, so a checked row yields "F = 1" and an unchecked one "F = 0". Any
                ' other chosen condition is wiped from the row and adds nothing.
                Case "Boolean"
                    Select Case Condition
                        Case "SmartSearch"
                            ClearSearchFromUnValidRow(index)
                        Case "StartsWith"
                            ClearSearchFromUnValidRow(index)
                        Case "Contain"
                            ClearSearchFromUnValidRow(index)
                        Case "Equel"
                            WhereClause_ += " and (" & FieldName & " = " & Math.Abs(CInt(Checked)).ToString & " ) " + vbNewLine
                        Case "NotEquel"
                            ClearSearchFromUnValidRow(index)
                        Case "Between"
                            ClearSearchFromUnValidRow(index)
                        Case "GraterThan"
                            ClearSearchFromUnValidRow(index)
                        Case "LessThan"
                            ClearSearchFromUnValidRow(index)
                    End Select
                ' These types have no condition support. Any criteria entered on such a row is
                ' cleared, so the user sees it was ignored.
                Case "Object", "Empty", "DBNull", "DateTime"
                    ClearSearchFromUnValidRow(index)
                Case Else
                    'Not supported
                    ClearSearchFromUnValidRow(index)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Blanks one row's condition, values and checkbox in place. It is called from inside the build
    ''' loop, and since the row count doesn't change, the loop index stays valid.
    ''' </summary>
    Private Sub ClearSearchFromUnValidRow(ByVal RowIndex_ As Integer)
        GridEX1.GetRow(RowIndex_).BeginEdit()
        GridEX1.GetRow(RowIndex_).Cells("Condition").Value = ""
        GridEX1.GetRow(RowIndex_).Cells("Value1").Value = ""
        GridEX1.GetRow(RowIndex_).Cells("Value2").Value = ""
        GridEX1.GetRow(RowIndex_).Cells("chkSearch").Value = False
        GridEX1.GetRow(RowIndex_).EndEdit()
    End Sub

    ''' <summary>
    ''' Public entry point for the host. It only fills the grid, so GridEX_Source must already be
    ''' assigned.
    ''' </summary>
    Public Sub UserControl_Load()
        FillGrid()
    End Sub

    Public Delegate Sub Close_ClickEventHandler()
    ''' <summary>
    ''' The argument is the text of WhereClause_ at the moment of raising.
    ''' </summary>
    Public Delegate Sub Search_ClickEventHandler(ByVal WhereClasue As String)
    Public Delegate Sub Panel_MouseDownEventHandler(ByVal sender As Object, ByVal e As MouseEventArgs)

    ''' <summary>
    ''' The build must finish before the event, since handlers read the clause passed to them rather
    ''' than calling back.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Build_WhereClause()
        RaiseEvent Search_Click(WhereClause_)
    End Sub

    ''' <summary>
    ''' Clears criteria on every row, then clicks Apply Filter. The rebuild therefore runs with all
    ''' conditions blank, yields an empty clause and raises Search_Click with "". If there is no
    ''' source or no rows, the old clause is sent instead.
    ''' </summary>
    Private Sub btnClearSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearSearch.Click
        Dim index As Integer
        For index = 0 To GridEX1.RowCount - 1
            With GridEX1.GetRow(index)
                .BeginEdit()
                .Cells("Condition").Value = ""
                .Cells("Value1").Value = ""
                .Cells("Value2").Value = ""
                .Cells("chkSearch").Value = False
                .EndEdit()
            End With
        Next
        btnSearch.PerformClick()
    End Sub

    ''' <summary>
    ''' Only raises the event. The control itself stays as it is.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        RaiseEvent Close_Click()
    End Sub

    ''' <summary>
    ''' Passes the original sender and mouse arguments through unchanged.
    ''' </summary>
    Private Sub PanelBackground_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PanelBackground.MouseDown
        RaiseEvent Panel_MouseDown(sender, e)
    End Sub

    ''' <summary>
    ''' Styling is applied after InitializeComponent, because the buttons, panel and grid it changes
    ''' don't exist before then.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        ' The default skin keeps the designer look. Melvetia switches the panel, buttons and grid
        ' to the VS2005 style, and Gray only swaps the button images. Any skin name not listed
        ' also keeps the designer look.
        Select Case Skin.DefaultSkin.ActiveSkinName
            Case Skin.DefaultSkin.SkinName.DefaultSkin

            Case Skin.DefaultSkin.SkinName.MelvetiaSkin
                PanelBackground.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
                btnSearch.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
                btnExit.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
                btnClearSearch.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005

                GridEX1.VisualStyle = Janus.Windows.GridEX.VisualStyle.VS2005
            Case Skin.DefaultSkin.SkinName.GraySkin
                btnSearch.Image = My.Resources.GrayFilter16
                btnClearSearch.Image = My.Resources.GrayInActive
                btnExit.Image = My.Resources.GrayArrowLeft16
        End Select

    End Sub

End Class
