' A picker dialog that lists good categories in a Janus GridEX and hands the chosen row's ID back
' to the caller through ReturnRowID. Fill_Grid drives the list. It queries the database layer
' using the active-status combo, the parent category held by ucfGoodCategory and WhereCondition_,
' then binds the grid, feeds a relabelled copy to the toolbar's report and chart, and re-focuses
' the previously focused row. Accepting a row, by the button or by a double-click, either closes
' the dialog with that ID or, when CanSelectAnyLevel is off and the row has children, makes that
' row the parent filter and refills the grid. Both search controls replace WhereCondition_ and
' refill. Load configures the window, toolbar and filters before the first fill, and closing saves
' the chosen search field.
Imports SR_Common

Public Class FrmReturnGoodCategory
#Region "Declarations"
    ''' <summary>
    ''' Prefix written into every error-log and trace-log entry so the log shows which class and
    ''' routine failed.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\" + _
                                                   "Public Class " + _
                                                   "FrmReturnGoodCategory\"
    ''' <summary>
    ''' RowID of the row focused before a refill, or -1 when there was none; Fill_Grid uses it to
    ''' re-find that row after rebinding.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Result table currently bound to the grid; SetFastReportDataTable works on a copy of it.
    ''' </summary>
    Private dt_ As New DataTable

    ''' <summary>
    ''' Parent category used as the list filter. Set_ucf_Properties pushes it into ucfGoodCategory
    ''' at load, and ReturnINFO overwrites it when drilling down into a category that has children.
    ''' </summary>
    Public GoodCategory_ID_ As Int64 = -1

    ''' <summary>
    ''' Only honoured when My.Settings.AppFormsViewMode is 0; mode 1 always opens the form in the
    ''' normal window state.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal Value As Boolean)
            IsShowMaximized_ = Value
        End Set
    End Property

    ''' <summary>
    ''' SQL fragment passed to Select_All_. FormLoadEvents resets it to "and (1=1)", so a value
    ''' assigned before the form loads is replaced. Each search control later overwrites it whole.
    ''' </summary>
    Private WhereCondition_ As String
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal Value As String)
            WhereCondition_ = Value
        End Set
    End Property

    ''' <summary>
    ''' When False, only categories with no children can be returned; choosing a category with
    ''' children drills into it instead.
    ''' </summary>
    Private CanSelectAnyLevelValue As Boolean = False
    Public Property CanSelectAnyLevel() As Boolean
        Get
            Return CanSelectAnyLevelValue
        End Get
        Set(ByVal Value As Boolean)
            CanSelectAnyLevelValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Stays -1 unless ReturnINFO accepts a row, so the caller can tell a cancelled dialog from a
    ''' real choice after it closes.
    ''' </summary>
    Private ReturnRowIDValue As Int64 = -1
    Public Property ReturnRowID() As Int64
        Get
            Return ReturnRowIDValue
        End Get
        Set(ByVal Value As Int64)
            ReturnRowIDValue = Value
        End Set
    End Property
#End Region

#Region "Form Events"
    ''' <summary>
    ''' Persists the search-field choice; failures are logged and swallowed so closing is never
    ''' blocked.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As System.Object, _
                                   ByVal e As System.Windows.Forms.FormClosedEventArgs) _
                                   Handles Me.FormClosed
        Try
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), _
                          ClassFullName_ + _
                          "Private Sub This_FormClosed(...) Handles Me.FormClosed", _
                          Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_Load(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) _
                              Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), _
                          ClassFullName_ + _
                          "Private Sub This_Form_Load(...) Handles Me.Load", _
                          Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' The first Escape hides the pop-up search panel if it is open, and only a second Escape
    ''' closes the form. Insert, F2 and F3 are caught but do nothing.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As System.Object, _
                                 ByVal e As System.Windows.Forms.KeyEventArgs) _
                                 Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    If ucWhere2.Visible Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If
                Case Keys.Insert
                Case Keys.F2
                Case Keys.F3
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), _
                          ClassFullName_ + _
                          "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", _
                          Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Changing the active/inactive filter re-queries at once, because Fill_Grid reads the combo's
    ''' SelectedIndex directly.
    ''' </summary>
    Private Sub cboIsActive_SelectedIndexChanged(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) _
                                        Handles cboIsActive_GoodCategory.SelectedIndexChanged
        Fill_Grid()
    End Sub
#End Region

#Region "GridEX Events"
    ''' <summary>
    ''' The RowCount guards keep Home and End from moving on an empty grid.
    ''' </summary>
    Private Sub GridEX1_KeyDown(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.KeyEventArgs) _
                                Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                If GridEX1.RowCount > 0 Then
                    GridEX1.MoveFirst()
                End If
            Case Keys.End
                If GridEX1.RowCount > 0 Then
                    GridEX1.MoveLast()
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Routed through btnSelect so a double-click obeys the same rules as the button, including
    ''' ReturnINFO's visibility check.
    ''' </summary>
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        btnSelect.PerformClick()
    End Sub
    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick

    End Sub
#End Region

#Region "ucGridToolbar Events"
    Private Sub UcGridToolBar1_Add_Click() Handles UcGridToolBar1.Add_Click
    End Sub
    Private Sub UcGridToolBar1_Delete_Click() Handles UcGridToolBar1.Delete_Click
    End Sub
    Private Sub UcGridToolBar1_Edit_Click() Handles UcGridToolBar1.Edit_Click
    End Sub
    Private Sub UcGridToolBar1_View_Click() Handles UcGridToolBar1.View_Click
    End Sub
    ''' <summary>
    ''' Toggles the pop-up search panel; its own Search or Close hides it again.
    ''' </summary>
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub
#End Region

#Region "ucWhere1 Events"
    ''' <summary>
    ''' The inline search replaces the whole condition rather than adding to it, and the panel stays
    ''' visible.
    ''' </summary>
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub
#End Region

#Region "ucWhere2 Events"
    ''' <summary>
    ''' The pop-up panel is hidden before the refill so the grid is not covered while it reloads.
    ''' </summary>
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub
    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub
#End Region

#Region "ucFKSeleror Events"

#End Region

#Region "New Item Events"

#End Region

#Region "SubAndFunctions"
    Private Sub btnSelect_Click(sender As System.Object, e As System.EventArgs) Handles btnSelect.Click
        ReturnINFO()
    End Sub
    ''' <summary>
    ''' Order matters here. The ucf properties must be set and the condition reset before Fill_Grid,
    ''' because Fill_Grid reads ucfGoodCategory.ReturnId and WhereCondition_. Search controls,
    ''' styling and access are set up after the first fill.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If IsShowMaximized_ Then
                        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    End If
                Case 1
                    Me.WindowState = System.Windows.Forms.FormWindowState.Normal
            End Select
            With UcGridToolBar1
                ' Keyed per user: for user RowID 7 the name is the form's Name followed by "7".
                .UniqName = Me.Name + PublicVariables.CurrentUserInfo_.RowID.ToString()
                .UniqNameReport = Me.Name
                .ConnectionString = PublicVariables.CnString
            End With

            Set_ucf_Properties()

            ' An always-true clause keeps the query's shape valid when no search has been made.
            WhereCondition_ = "and (1=1)"
            Fill_Grid()


            ' Restores the search field saved by SaveSettings on the last close.
            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectGoodCategory
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()

            UcGridToolBar1.UserControl_Load()
            LoadSettings()
            SetUserAccess()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), _
                          ClassFullName_ + _
                          "Private Sub FormLoadEvents()", _
                          Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Points the parent-category selector at the same connection with an always-true filter and
    ''' preselects GoodCategory_ID_, which is -1 unless the caller set it.
    ''' </summary>
    Private Sub Set_ucf_Properties()
        Dim WhereClause As String
        Try
            WhereClause = " (1=1) " + vbCrLf

            With ucfGoodCategory
                .ConnectionString = PublicVariables.CnString
                .WhereClause = WhereClause
                .ID = GoodCategory_ID_
            End With
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), _
                          ClassFullName_ + _
                          "Sub Set_ucf_Properties()", _
                          Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Refreshes the grid from the current filters and keeps the focused row. Any failure,
    ''' including a missing column in SetFastReportDataTable, is logged, and the Finally block still
    ''' clears the status label and re-enables search.
    ''' </summary>
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ + _
                          "Sub Fill_Grid", _
                          TraceLog.RutineLocation.In_)
        Try
            ' Search is disabled while the query runs so it cannot be started again mid-load;
            ' DoEvents lets the status label paint before the blocking call.
            ucWhere1.btnSearch_Enabled = False

            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            ' Must run before DataSource is replaced, since rebinding loses the current row.
            Set_current_RowID()

            Dim objDB As New SR_DatabaseLayer.Salesroom.GoodCategory
            ' The combo's index is cast straight to Enums.IsActive, so the order of its items must
            ' match the enum values.
            dt_ = objDB.Select_All_(CType(cboIsActive_GoodCategory.SelectedIndex, Enums.IsActive), CLng(ucfGoodCategory.ReturnId), WhereCondition_)
            GridEX1.DataSource = dt_

            SetFastReportDataTable()

            ' Tries to re-focus the row whose RowID was captured by Set_current_RowID.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), _
                          ClassFullName_ + _
                          "Sub Fill_Grid()", _
                          Err.Description)
        Finally
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try

        TraceLog.WriteLog(ClassFullName_ + _
                          "Sub Fill_Grid", _
                          TraceLog.RutineLocation.Out_)
    End Sub
    ''' <summary>
    ''' Leaves current_RowID at -1 when there is no current row or its index is negative. A
    ''' non-numeric RowID cell also yields -1 through GetNumericValue's default.
    ''' </summary>
    Private Sub Set_current_RowID()
        current_RowID = -1

        If GridEX1.RowCount < 0 Then Return
        If IsNothing(GridEX1.CurrentRow) Then Return
        If GridEX1.CurrentRow.RowIndex < 0 Then Return

        current_RowID = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1))
    End Sub
    ''' <summary>
    ''' Works on a copy so that removing columns does not touch the bound grid. It drops the
    ''' internal ID, audit-user ID and unique-identifier columns and gives the rest display
    ''' captions. The same table serves both the report and the chart, and a column missing from the
    ''' query result raises an error into Fill_Grid's handler.
    ''' </summary>
    Private Sub SetFastReportDataTable()
        Dim dt As DataTable = _
            dt_.Copy()

        With dt.Columns
            .Remove("RowID")
            .Remove("GoodCategory_ID")
            .Item("RowCode").Caption = "کد طبقه بندی"
            .Item("RowName").Caption = "نام طبقه بندی"
            .Item("GoodCategory_ID_C").Caption = "کد طبقه بندی اصلی"
            .Item("GoodCategory_ID_N").Caption = "نام طبقه بندی اصلی"
            .Item("InsertedBy_N").Caption = "کاربر ثبت کننده"
            .Item("UpdatedBy_N").Caption = "کاربر ویرایش کننده"
            .Item("IsActive").Caption = "فعال"
            .Item("RowDesc").Caption = "توضیحات"
            .Remove("InsertedBy")
            .Remove("UpdatedBy")
            .Item("FDateInsert").Caption = "تاریخ ثبت رکورد"
            .Item("FDateUpdate").Caption = "تاریخ ویرایش رکورد"
            .Item("FTimeInsert").Caption = "زمان ثبت رکورد"
            .Item("FTimeUpdate").Caption = "زمان ویرایش رکورد"
            .Item("InsertServerDateTime").Caption = "تاریخ و زمان ثبت رکورد در سرور"
            .Item("UpdateServerDateTime").Caption = "تاریخ و زمان ویرایش رکورد در سرور"
            .Item("RowUpdateVersion").Caption = "نسخه رکورد"
            .Remove("UniqueIdentifierValue")
        End With

        UcGridToolBar1.DataTableFastReport = _
            dt

        UcGridToolBar1.DataTableChart = _
            dt
    End Sub
    ''' <summary>
    ''' Example: with CanSelectAnyLevel False, choosing RowID 12, which has 3 children, sets the
    ''' parent filter to 12 and refills, and the dialog stays open. Choosing RowID 15, which has 0
    ''' children, sets ReturnRowID to 15 and closes.
    ''' </summary>
    Private Sub ReturnINFO()
        If Me.btnSelect.Visible = False Then Return

        If IsNothing(GridEX1.CurrentRow) Then Return
        If GridEX1.CurrentRow.RowIndex < 0 Then Return

        Dim GoodCategory_ID As Int64 = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1))
        If CanSelectAnyLevelValue = False Then
            Dim ChildCount As Double
            Dim objGoodCategory As New SR_DatabaseLayer.Salesroom.GoodCategory
            ' Children are counted under the same active/inactive filter as the grid, so a
            ' category whose children are all filtered out counts as a leaf.
            ChildCount = objGoodCategory.Get_CountChilds(GoodCategory_ID, CType(cboIsActive_GoodCategory.SelectedIndex, Enums.IsActive))
            If ChildCount > 0 Then
                GoodCategory_ID_ = GoodCategory_ID
                ucfGoodCategory.ID = GoodCategory_ID

                Fill_Grid()

                Return
            End If
        End If

        ' The value is already Int64 here; passing it through GetNumericValue keeps it unchanged.
        ReturnRowIDValue = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(GoodCategory_ID, -1))

        Me.Close()
    End Sub
    ''' <summary>
    ''' Applies the user's alternating-row colours first, then the shared grid style from
    ''' ClsGeneral.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ClsGeneral.SetDatagridviewStyle(GridEX1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), _
                          ClassFullName_ + _
                          "Private Sub LoadSettings()", _
                          Err.Description)
        End Try
    End Sub
    Private Sub SaveSettings()
        Try
            ' If no search field is selected, SelectedItem is Nothing, the ToString call throws,
            ' and the stored setting stays as it was.
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectGoodCategory = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString
            Settings_ucWhere1DefaultSearchField.Default.Save()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), _
                          ClassFullName_ + _
                          "Sub SaveSettings()", _
                          Err.Description)
        End Try
    End Sub
    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), _
                          ClassFullName_ + _
                          "Private Sub SetUserAccess()", _
                          Err.Description)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' LoadProductSettings must follow InitializeComponent because it touches designer-created
    ''' controls.
    ''' </summary>
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()
    End Sub
    ''' <summary>
    ''' Applies the per-product skin, and the product icon for Melvetia; TakrirAfzar leaves the form
    ''' unchanged.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.FromSchool
                    Me.UcGridToolBar1.Set_ActiveSkin()
                Case Enums.ProductName.Melvetia
                    Me.Icon = My.Resources.Resources.MelvetiaSkin_Good1
                    Me.UcGridToolBar1.Set_ActiveSkin()
                Case Enums.ProductName.TakrirAfzar
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), _
                          ClassFullName_ + _
                          "Sub LoadProductSettings()", _
                          Err.Description)
        End Try
    End Sub
End Class
