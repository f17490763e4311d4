' A search box and a results grid that together pick a good (an item) and expose its RowCode value
' through ReturnBarCode. Each text change or focus on txtSearch rebuilds a LIKE filter and queries
' Salesroom.Good.Select_1 with the filter properties. The query binds the result table to the grid
' and refreshes ReturnBarCode. The control grows to PanelMaximumHeight while the box or grid has
' focus and shrinks to PanelMinimumHeight when focus leaves both. The btnEN_FA caption cycles
' FA→EN→AL and decides which name column is shown and searched.
Option Explicit On
Option Strict On
Imports SR_Common
Imports SR_DatabaseLayer
Imports AmirLibrary
Imports Janus.Windows.GridEX

Public Class uc_GoodSelector

    Private Const ClassFullName_ As String = "ValroBex\Public Class uc_GoodSelector\"
    Dim dt_ As DataTable = New DataTable
    Dim ControlForGetFocusFromGridEX_ As Control = txtSearch
    Public Event AfterKalaSelecte()
    Public Event SearchValueChanged()
    ''' <summary>
    ''' Optional target for Enter or a double-click; when it is Nothing, Enter is not consumed and
    ''' AfterKalaSelecte is not raised from the key handlers.
    ''' </summary>
    Private FocusedControlAfterEnterValue As Control
    ''' <summary>
    ''' RowCode of the current grid row, or "" when there is no valid current row;
    ''' SetSelectedAccount rewrites it after every search and selection change.
    ''' </summary>
    Private ReturnBarCode_ As String = ""
    Private IsActive_ As Enums.IsActive
    Private WhereCondition_ As String
    ''' <summary>
    ''' These filter values are passed unchanged to Select_1 on every search, so setting them takes
    ''' effect only on the next Search_ call.
    ''' </summary>
    Private Fix_GoodType_ID_ As Enums.Fix_GoodType = Enums.Fix_GoodType.Service
    Private OnlyShowProducts_ As Boolean = False
    Private Warehouse_ID_ As Long = -1
    Private OnlyShowGoodsHaveStock_ As Boolean = False
    Private IsShowStock_ As Boolean = True

    Public Property FocusedControlAfterEnter() As Control
        Set(ByVal value As Control)
            FocusedControlAfterEnterValue = value
        End Set
        Get
            Return FocusedControlAfterEnterValue
        End Get
    End Property
    Public ReadOnly Property ReturnBarCode() As String
        Get
            Return ReturnBarCode_
        End Get
    End Property

    Public Property IsActive() As Enums.IsActive
        Get
            Return IsActive_
        End Get
        Set(ByVal value As Enums.IsActive)
            IsActive_ = value
        End Set
    End Property
    Private Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
    End Property

    Public Property Fix_GoodType_ID() As Enums.Fix_GoodType
        Get
            Return Fix_GoodType_ID_
        End Get
        Set(ByVal value As Enums.Fix_GoodType)
            Fix_GoodType_ID_ = value
        End Set
    End Property
    Public Property OnlyShowProducts() As Boolean
        Get
            Return OnlyShowProducts_
        End Get
        Set(ByVal value As Boolean)
            OnlyShowProducts_ = value
        End Set
    End Property
    Public Property Warehouse_ID() As Long
        Get
            Return Warehouse_ID_
        End Get
        Set(ByVal value As Long)
            Warehouse_ID_ = value
        End Set
    End Property
    Public Property OnlyShowGoodsHaveStock() As Boolean
        Get
            Return OnlyShowGoodsHaveStock_
        End Get
        Set(ByVal value As Boolean)
            OnlyShowGoodsHaveStock_ = value
        End Set
    End Property

    Public Property IsShowStock() As Boolean
        Get
            Return IsShowStock_
        End Get
        Set(ByVal value As Boolean)
            IsShowStock_ = value
            ' Exceptions such as a missing column or no current table are swallowed, so the value
            ' is still stored even when the columns can't be changed yet.
            Try
                GridEX1.CurrentTable.Columns("Stock").Visible = IsShowStock_
                GridEX1.CurrentTable.Columns("Main_MeasureUnit_ID_N").Visible = IsShowStock_
            Catch ex As Exception
            End Try
        End Set
    End Property

#Region " Event TExtBox "
    Private Sub txtSearch_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.GotFocus
        ' Records the box as the return target for Up, then requeries so the grid matches the
        ' current text as soon as the box is entered.
        ControlForGetFocusFromGridEX_ = CType(sender, Control)
        Search_()
        SetMaximumSize()
        ' The helper matches the button's search mode; AL searches aliases in right-to-left text,
        ' so it uses the Farsi setting like FA.
        Select Case btnEN_FA.Text.Trim.ToUpper
            Case "EN"
                txtSearch.RightToLeft = Windows.Forms.RightToLeft.No
                Try
                    Common.Common.Set_Application_CurrentLanguageToEnglish()
                Catch ex As Exception
                End Try
            Case "FA"
                txtSearch.RightToLeft = Windows.Forms.RightToLeft.Yes
                Try
                    Common.Common.Set_Application_CurrentLanguageToFarsi()
                Catch ex As Exception
                End Try
            Case "AL"
                txtSearch.RightToLeft = Windows.Forms.RightToLeft.Yes
                Try
                    Common.Common.Set_Application_CurrentLanguageToFarsi()
                Catch ex As Exception
                End Try
        End Select
    End Sub
    Private Sub txtSearch_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.LostFocus
        ' When focus has already moved into the grid, the control stays expanded so the list
        ' remains visible while browsing it.
        If Me.GridEX1.Focused = False Then
            SetMinimumSize()
        End If
        Try
            ' Leaving the box always restores Farsi, whichever mode was active, and errors from
            ' the helper are ignored.
            Common.Common.Set_Application_CurrentLanguageToFarsi()
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region " GridEX1 Handels "
    Private Sub GridEX1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.DoubleClick
        ' A double-click on a row can fire both this handler and RowDoubleClick; only the row
        ' handler raises AfterKalaSelecte.
        SetSelectedAccount()
        If IsNothing(FocusedControlAfterEnterValue) = False Then
            FocusedControlAfterEnterValue.Focus()
        End If
    End Sub
    Private Sub GridEX1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.GotFocus
        SetMaximumSize()
    End Sub
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Enter
                ' Enter is consumed only when a follow-up control exists, so the key doesn't reach
                ' the grid as well, and focus moves before the event is raised.
                If IsNothing(FocusedControlAfterEnterValue) = False Then
                    e.Handled = True
                    e.SuppressKeyPress = True
                    FocusedControlAfterEnterValue.Focus()
                    RaiseEvent AfterKalaSelecte()
                End If
            Case Windows.Forms.Keys.Up
                If Me.GridEX1.RowCount > 0 Then
                    If IsNothing(Me.GridEX1.CurrentRow) = False Then

                        ' Position 0 is the first row, so Up there leaves the grid instead of
                        ' doing nothing, sending focus back to the control that entered it.
                        If Me.GridEX1.CurrentRow.Position = 0 Then
                            If Me.ControlForGetFocusFromGridEX_ Is Nothing Then Me.ControlForGetFocusFromGridEX_ = txtSearch
                            Me.ControlForGetFocusFromGridEX_.Focus()
                        End If
                    End If
                End If
            Case Windows.Forms.Keys.Home
                Me.GridEX1.MoveFirst()
            Case Windows.Forms.Keys.End
                Me.GridEX1.MoveLast()

        End Select
    End Sub
    Private Sub GridEX1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.LostFocus
        SetMinimumSize()
    End Sub
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As RowActionEventArgs) Handles GridEX1.RowDoubleClick
        SetSelectedAccount()
        If IsNothing(FocusedControlAfterEnterValue) = False Then
            FocusedControlAfterEnterValue.Focus()
            RaiseEvent AfterKalaSelecte()
        End If
    End Sub
    Private Sub GridEX1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.SelectionChanged
        SetSelectedAccount()
    End Sub

#End Region

#Region " Events "
    Private Sub txtSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearch.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Enter
                If IsNothing(FocusedControlAfterEnterValue) = False Then
                    e.Handled = True
                    e.SuppressKeyPress = True
                    FocusedControlAfterEnterValue.Focus()
                    RaiseEvent AfterKalaSelecte()
                End If
            Case Windows.Forms.Keys.Down
                ' With a single row, Down does nothing. Otherwise the box is recorded as the
                ' return target, and MoveNext after Focus moves the grid to its next row.
                If Me.GridEX1.RowCount > 1 Then
                    ControlForGetFocusFromGridEX_ = CType(sender, Control)
                    Me.GridEX1.Focus()
                    Me.GridEX1.MoveNext()
                End If
        End Select
    End Sub
    Private Sub txtSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
        Search_()
    End Sub
    Private Sub btnEN_FA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEN_FA.Click
        ' Each click moves to the next mode in the cycle FA→EN→AL→FA. It rebinds the visible
        ' RowName column to RowNameEN, RowNameAlias or RowName, matching the column
        ' Set_WhereCondition_ searches. Focus then returns to txtSearch, whose GotFocus handler
        ' reruns the search.
        Select Case btnEN_FA.Text.Trim.ToUpper
            Case "FA"
                btnEN_FA.Text = "EN"
                btnEN_FA.Tooltip = "جستجوی نام لاتین"
                txtSearch.RightToLeft = Windows.Forms.RightToLeft.No
                Me.txtSearch.WatermarkText = "search Latin name or barcode"
                GridEX1.CurrentTable.Columns("RowName").DataMember = "RowNameEN"
                GridEX1.CurrentTable.Columns("RowName").RightToLeft = Windows.Forms.RightToLeft.No
            Case "EN"
                btnEN_FA.Text = "AL"
                btnEN_FA.Tooltip = "جستجوی نام اختصاری"
                txtSearch.RightToLeft = Windows.Forms.RightToLeft.Yes
                Me.txtSearch.WatermarkText = "جستجوی نام اختصاری یا بارکد کالا"
                GridEX1.CurrentTable.Columns("RowName").DataMember = "RowNameAlias"
                GridEX1.CurrentTable.Columns("RowName").RightToLeft = Windows.Forms.RightToLeft.Yes
            Case "AL"
                btnEN_FA.Text = "FA"
                btnEN_FA.Tooltip = "جستجوی نام کالا"
                txtSearch.RightToLeft = Windows.Forms.RightToLeft.Yes
                Me.txtSearch.WatermarkText = "جستجوی نام یا بارکد کالا"
                GridEX1.CurrentTable.Columns("RowName").DataMember = "RowName"
                GridEX1.CurrentTable.Columns("RowName").RightToLeft = Windows.Forms.RightToLeft.Yes
        End Select
        txtSearch.Focus()
    End Sub
#End Region

    Private Sub Search_()
        Set_WhereCondition_()
        Dim SR_Good As Salesroom.Good = New Salesroom.Good
        ' The previous table is replaced, not merged, so the grid shows only the latest result.
        dt_ = SR_Good.Select_1(IsActive_, Fix_GoodType_ID_, OnlyShowProducts_, Warehouse_ID_, OnlyShowGoodsHaveStock_, WhereCondition_)
        GridEX1.DataSource = dt_
        ' Refreshing here keeps ReturnBarCode consistent with the new rows even if
        ' SelectionChanged doesn't fire; an empty result leaves it "".
        SetSelectedAccount()
        SR_Good = Nothing
        RaiseEvent SearchValueChanged()
    End Sub

    Private Sub SetMaximumSize()
        Me.Size = New System.Drawing.Size(Me.Size.Width, Me.PanelMaximumHeight.Size.Height)
        Me.BringToFront()
    End Sub
    Private Sub SetMinimumSize()
        Me.Size = New System.Drawing.Size(Me.Size.Width, Me.PanelMinimumHeight.Size.Height)
    End Sub
    Private Sub SetSelectedAccount()

        ' Cleared first so each early return below leaves an empty code rather than the previous
        ' row's value.
        ReturnBarCode_ = ""
        If Me.GridEX1.RowCount = 0 Then
            Return
        End If
        If IsNothing(GridEX1.CurrentRow) = True Then
            Return
        End If
        If GridEX1.CurrentRow.RowIndex < 0 Then
            Return
        End If
        ReturnBarCode_ = GridEX1.CurrentRow.Cells("RowCode").Value().ToString
    End Sub

    Private Function Build_SmartSearch2_WhereClause( _
                                ByVal FieldName_ As String, _
                                ByVal value_ As String _
                        ) As String
        Dim mystr_ As String = ""
        ' Each space-separated word becomes one AND-ed group that matches the word as typed, its
        ' GetFarsi form or its GetArabic form anywhere in the field, with quotes doubled. Example:
        ' "ab cd" on RowCode gives " and ((RowCode Like N'%ab%') or (…GetFarsi(ab)…) or
        ' (…GetArabic(ab)…) ) and ((…cd…) …)". Empty words are skipped, and empty input returns
        ' "".
        If value_.Length > 0 Then
            Dim arr_ As String() = Split(AmirValidation.Validating.GetRemoveExtraBlank(value_), " ")
            For i As Integer = LBound(arr_) To UBound(arr_)
                If arr_(i).Length > 0 Then
                    mystr_ &= " and ((" & FieldName_ & " Like N'%" & arr_(i).Trim.Replace("'", "''") & "%') " & vbNewLine
                    mystr_ &= " or (" & FieldName_ & " Like N'%" & AmirValidation.Validating.GetFarsi(arr_(i).Trim).Replace("'", "''") & "%') " & vbNewLine
                    mystr_ &= " or (" & FieldName_ & " Like N'%" & AmirValidation.Validating.GetArabic(arr_(i).Trim).Replace("'", "''") & "%') " & vbNewLine
                    mystr_ &= " )" & vbNewLine
                End If
            Next
        End If
        Return mystr_
    End Function
    Private Sub Set_WhereCondition_()
        WhereCondition_ = ""
        Dim str_RowCode As String = Build_SmartSearch2_WhereClause("RowCode", txtSearch.Text) & vbNewLine
        Dim str_RowNameEN As String = ""
        Select Case btnEN_FA.Text.Trim.ToUpper
            Case "EN"
                str_RowNameEN = Build_SmartSearch2_WhereClause("RowNameEN", txtSearch.Text) & vbNewLine
            Case "FA"
                str_RowNameEN = Build_SmartSearch2_WhereClause("RowName", txtSearch.Text) & vbNewLine
            Case "AL"
                str_RowNameEN = Build_SmartSearch2_WhereClause("RowNameAlias", txtSearch.Text) & vbNewLine
        End Select
        ' Trim ignores the vbNewLine added above, so an empty search text gets a neutral "and
        ' (1=1)" placeholder instead of a bare connector.
        If str_RowCode.Trim.Length <= 0 Then
            str_RowCode = "and (1=1)" & vbNewLine
        End If
        If str_RowNameEN.Trim.Length <= 0 Then
            str_RowNameEN &= "and (1=1) " & vbNewLine
        End If
        ' The result opens with "and", so it has to follow another predicate. Code matches are
        ' joined by OR with the name matches, and (1=1) leads the group so its first "and" has a
        ' left side. For empty text the result is "and (1=1) OR ( (1=1) and (1=1) )".
        WhereCondition_ = str_RowCode & " OR ( (1=1) " & str_RowNameEN & ")" & vbNewLine


        ' In the EN and AL modes, rows with a NULL English name or alias are excluded, since that
        ' column is the one shown.
        If btnEN_FA.Text.Trim.ToUpper = "EN" Then
            WhereCondition_ &= "and (RowNameEN IS NOT NULL)" & vbNewLine
        End If
        If btnEN_FA.Text.Trim.ToUpper = "AL" Then
            WhereCondition_ &= "and (RowNameAlias IS NOT NULL)" & vbNewLine
        End If
    End Sub

End Class
