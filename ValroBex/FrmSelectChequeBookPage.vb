''' <summary>
''' Lists the pages of one cheque book in a Janus GridEX grid and opens the selected page for
''' editing or viewing. The cheque book comes from the ucfChequeBook picker, and the filter is a
''' WHERE fragment supplied by the ucWhere1 and ucWhere2 search controls. Load configures the
''' window, toolbar and picker, then calls Fill_Grid. Fill_Grid remembers the current RowID, reloads
''' dt_ through ChequeBookPage.Select_All, feeds a captioned copy to the toolbar's report and chart,
''' and then finds the remembered row again. Most handlers log their errors to SR_Common.ErrorLog
''' and LastErrorDesc_ instead of rethrowing them.
''' </summary>
Public Class FrmSelectChequeBookPage
    ''' <summary>
    ''' Prefix for every error and trace log location in this form, joined to the text naming the
    ''' routine that failed.
    ''' </summary>
    Const ClassFullName_ = "ValroBex\Public Class FrmSelectChequeBookPage\"

    ''' <summary>
    ''' RowID of the row that was current before the last reload, with -1 meaning no row.
    ''' Set_current_RowID fills it and Fill_Grid uses it to reposition the grid after rebinding.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' Result of the last Select_All call and the grid's data source. Each Fill_Grid replaces it,
    ''' and SetFastReportDataTable works on a copy of it.
    ''' </summary>
    Private dt_ As New DataTable

    ''' <summary>
    ''' Callers set this before the form loads, because Set_ucf_Properties hands it to the picker
    ''' only once, during load.
    ''' </summary>
    Public ChequeBook_ID_ As Int64 = -1

    ''' <summary>
    ''' Only consulted when AppFormsViewMode is 0.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property

    ''' <summary>
    ''' SQL fragment passed to Select_All. Load sets it to "and (1=1)" and the search controls
    ''' replace it; setting the property alone does not refill the grid.
    ''' </summary>
    Private WhereCondition_ As String
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
    End Property

#Region "Form Events"
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Persists the chosen default search field, so the next load of this form starts with
            ' it.
            SaveSettings()
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            FormLoadEvents()

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try


            ' Escape first hides the search panel, so two presses close the form. Insert, F2 and
            ' F3 act only when the toolbar shows the matching button, which keeps the shortcuts to
            ' the same access as the buttons.
            Select Case e.KeyCode
                Case Keys.Escape
                    If ucWhere2.Visible = True Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If

                Case Keys.Insert
                    If UcGridToolBar1.btnNew_Visible Then Call UcGridToolBar1_Add_Click()
                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible Then Call UcGridToolBar1_Edit_Click()
                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible Then Call UcGridToolBar1_View_Click()

            End Select
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

#End Region

#Region "Grid Events"
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                ' The RowCount guards keep MoveFirst and MoveLast from running on an empty grid.
                If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()
            Case Keys.End
                If GridEX1.RowCount > 0 Then GridEX1.MoveLast()
        End Select
    End Sub
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        ' Unlike F2, a double-click goes to edit without checking btnEdit_Visible.
        UcGridToolBar1_Edit_Click()
    End Sub
    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick

    End Sub
#End Region

#Region "UcGridToolBar Events"
    Private Sub UcGridToolBar1_Add_Click() Handles UcGridToolBar1.Add_Click
        ShowNewForm()
    End Sub
    Private Sub UcGridToolBar1_Delete_Click() Handles UcGridToolBar1.Delete_Click
        DeleteRecord()
    End Sub
    Private Sub UcGridToolBar1_Edit_Click() Handles UcGridToolBar1.Edit_Click
        ShowEditForm()
    End Sub
    Private Sub UcGridToolBar1_View_Click() Handles UcGridToolBar1.View_Click
        ShowViewForm()
    End Sub
    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        ' Toggles the second search panel; its Search or Close buttons hide it again.
        ucWhere2.Visible = Not ucWhere2.Visible
    End Sub
#End Region

#Region "ucWhere Event"
    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        ' The ucWhere1 search leaves its panel in place, whereas ucWhere2 is hidden before the
        ' grid is refilled.
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub
    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        WhereCondition_ = WhereClasue
        ucWhere2.Visible = False
        Fill_Grid()
    End Sub
    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        ucWhere2.Visible = False
    End Sub
#End Region

    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            ' The button stays disabled while every row index is added to the selection, and
            ' Finally re-enables it even if adding fails.
            btnSelectAll.Enabled = False
            For i As Integer = 0 To GridEX1.RowCount - 1
                GridEX1.SelectedItems.Add(i)
            Next

        Catch ex As Exception

        Finally
            btnSelectAll.Enabled = True

        End Try
    End Sub
    Private Sub ucfChequeBook_selectedID_Changed() Handles ucfChequeBook.selectedID_Changed

    End Sub


#Region "Form Tools"

    Private Sub FormLoadEvents()
        Try


            ' With mode 0 the form is maximized only when IsShowMaximized is set, mode 1 forces
            ' Normal, and any other value keeps the designer's window state.
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If IsShowMaximized_ Then Me.WindowState = FormWindowState.Maximized
                Case 1
                    Me.WindowState = FormWindowState.Normal
            End Select

            With UcGridToolBar1
                ' Pairing the form name with the current user's RowID gives the toolbar a separate
                ' identity per user, while the report name is shared by all users of this form.
                .UniqName = Me.Name & SR_Common.PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = SR_Common.PublicVariables.CnString
            End With

            ' The picker must be configured before Fill_Grid, because Fill_Grid reads
            ' ucfChequeBook.ReturnId. The first fill therefore runs before ucWhere1 receives its
            ' saved default field.
            Set_ucf_Properties()
            WhereCondition_ = "and (1=1)"
            Fill_Grid()
            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectChequeBookPage
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()

            UcGridToolBar1.UserControl_Load()

            SetUserAccess()

            LoadSettings()

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)

        End Try
    End Sub
    Private Sub Set_ucf_Properties()
        Try
            Dim whereclause As String
            ' "(1=1)" places no restriction on which cheque books the picker offers.
            whereclause = " (1=1) " & vbNewLine
            With ucfChequeBook
                .ConnectionString = SR_Common.PublicVariables.CnString
                .WhereClause = whereclause
                .ID = ChequeBook_ID_
            End With

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub
    Sub Fill_Grid()
        SR_Common.TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", SR_Common.TraceLog.RutineLocation.Start)
        Try

            ' Search is disabled and DoEvents lets the status label paint before the query blocks;
            ' Finally restores both, even when the query fails.
            ucWhere1.btnSearch_Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            ' Read before DataSource is replaced, since rebinding loses the current row.
            Set_current_RowID()

            Dim sr As New SR_DatabaseLayer.Salesroom.ChequeBookPage
            dt_ = sr.Select_All(CLng(ucfChequeBook.ReturnId), WhereCondition_)

            GridEX1.DataSource = dt_

            SetFastReportDataTable()

            ' Moves back to the row whose RowID matches the one remembered before the reload.
            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True

        End Try

        SR_Common.TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", SR_Common.TraceLog.RutineLocation.Ends)
    End Sub
    Private Sub Set_current_RowID()
        ' The reset comes first, so every early exit leaves -1, meaning no row to restore. A
        ' non-numeric RowID cell also yields -1 through the default passed to GetNumericValue.
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        current_RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D)
    End Sub

    Private Sub SetFastReportDataTable()

        ' Works on a copy so the captions and removed columns never reach the grid's dt_. A
        ' missing column throws here, and the exception is logged by Fill_Grid, which then skips
        ' the Find step.
        Dim dt_FR As DataTable = dt_.Copy
        With dt_FR.Columns
            .Item("RowID").Caption = "کد سیستمی"
            .Remove("ChequeBook_ID")
            .Item("PageSerial").Caption = "سریال چک"
            .Item("IsVoid").Caption = "ابطال"
            .Item("ChequePayH_FDate1").Caption = "تاریخ صدور"
            .Item("ChequePayH_FDate2").Caption = "سررسید"
            .Item("ChequePayH_ChequePrice").Caption = "مبلغ چک"
            .Item("Person_ID_C").Caption = "کد شخص"
            .Item("Person_ID_N").Caption = "نام شخص"
            .Remove("UniqueIdentifierValue")
            .Remove("Branch_ID")
            .Remove("IsSend")

        End With

        ' The same captioned table serves both the toolbar's report and its chart.
        UcGridToolBar1.DataTableFastReport = dt_FR
        UcGridToolBar1.DataTableChart = dt_FR
    End Sub

    Private Sub ShowNewForm()

    End Sub
    Private Sub ShowEditForm()
        ' Both edit and view require a real current row, and then pass its RowID, with -1 if it is
        ' non-numeric, to FrmNewChequeBookPage. ShowDialog blocks until that form closes, after
        ' which it is disposed. The grid is not refilled here afterwards.
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        With New FrmNewChequeBookPage
            .CalledForm_ = Me
            .FormMode_ = SR_Common.Enums.FrmNewEditModes.Edit
            .RowID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D)
            .ShowDialog()
            .Dispose()

        End With

    End Sub
    Private Sub ShowViewForm()
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        With New FrmNewChequeBookPage
            .CalledForm_ = Me
            .FormMode_ = SR_Common.Enums.FrmNewEditModes.View
            .RowID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1D)
            .ShowDialog()
            .Dispose()

        End With

    End Sub
    Private Sub DeleteRecord()

    End Sub
    Private Sub LoadSettings()
        Try
            ' Applies the user's alternating-row settings before the shared grid style from
            ' ClsGeneral.
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ClsGeneral.SetDatagridviewStyle(GridEX1)
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
    Private Sub SaveSettings()
        Try
            ' Read back by FormLoadEvents on the next open. If no field is selected, SelectedItem
            ' is Nothing, so ToString throws; that error is logged and nothing is saved.
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectChequeBookPage = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString

            Settings_ucWhere1DefaultSearchField.Default.Save()
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)

        End Try
    End Sub
    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' LoadProductSettings has to run after InitializeComponent, because it uses UcGridToolBar1 and
    ''' sets the icon.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()

    End Sub
    Public Sub LoadProductSettings()
        Try
            ' Both listed products apply the toolbar's active skin, and Melvetia also swaps the
            ' form icon; any other product keeps the designer's icon and skin.
            Select Case SR_Common.PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.Works_Mehvar
                    UcGridToolBar1.Set_ActiveSkin()
                Case SR_Common.Enums.ProductName.Melvetia
                    Me.Icon = My.Resources.MelvetiaSkin_BankAccount
                    UcGridToolBar1.Set_ActiveSkin()
                Case Else

            End Select
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try

    End Sub

End Class
