' Shows a summary of invoices for a range of two Persian-calendar dates, as a grid and a chart. On
' load, FormLoadEvents sets the window state and configures the grid toolbar. It defaults both
' dates to today, optionally restores the dates saved last time, and runs the first query through
' Fill_Grid. Fill_Grid stores the result in dt_, which Fill_Chart and SetFastReportDataTable then
' read, so both must run after it is assigned. On close the chosen dates are saved if the user
' setting allows it. Every handler logs exceptions through WriteLog and LastErrorDesc_ rather than
' rethrowing them.
Imports SR_Common.PublicVariables
Imports SR_Common.TraceLog
Imports SR_Common.Enums
Imports SR_Common.ErrorLog
Imports SR_DatabaseLayer


Public Class FrmReportInvoicesSummurize
    ''' <summary>
    ''' Prefix for the location strings passed to WriteLog, so every logged error names this form
    ''' and its routine.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmReportInvoicesSummurize\"
    ''' <summary>
    ''' Holds the latest query result, bound directly to GridEX1 and Chart1; replaced on each
    ''' successful Fill_Grid.
    ''' </summary>
    Private dt_ As DataTable = New DataTable
    Private IsShowMaximized_ As Boolean = True
    ''' <summary>
    ''' Only takes effect when AppFormsViewMode is 0, and must be set before the form loads to
    ''' matter.
    ''' </summary>
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property

    ''' <summary>
    ''' Persists the search dates; a failure here is logged and does not stop the form from closing.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            FormLoadEvents()

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Escape closes the form; the other listed keys do nothing here.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    Me.Close()
                    Return
                Case Keys.Insert
                    Return
                Case Keys.F2
                    Return
                Case Keys.F3
            End Select

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The RowCount checks keep Home and End from moving on an empty grid.
    ''' </summary>
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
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

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Fill_Grid()
    End Sub


    ''' <summary>
    ''' Order matters: the dates default to today before LoadSettings_FDateSave so saved dates can
    ''' override them, and Fill_Grid runs after both so the first query uses the final range. The
    ''' toolbar properties are set before UserControl_Load.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            ' Mode 0 maximizes only when IsShowMaximized_ is True, and mode 1 forces Normal. Any
            ' other value keeps the designer's window state.
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If IsShowMaximized_ Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case 1
                    Me.WindowState = FormWindowState.Normal
            End Select

            Fill_Combo()

            Set_ucf_Properties()
            With UcGridToolBar1
                ' The key combines form name and user RowID, e.g. user 5 gives
                ' "FrmReportInvoicesSummurize5", so each user gets a separate toolbar key, while
                ' the report key stays per form.
                .UniqName = Me.Name & CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = CnString
                .OwenerForm = Me
            End With

            UcFarsiDate1.Value = AmirLibrary.FarsiDate.strFarsiDate
            UcFarsiDate2.Value = AmirLibrary.FarsiDate.strFarsiDate


            LoadSettings_FDateSave()
            Fill_Grid()

            UcGridToolBar1.UserControl_Load()
            SetUserAccess()
            LoadSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    Private Sub Set_ucf_Properties()

    End Sub

    ''' <summary>
    ''' Disables the panel and calls DoEvents so the status text paints before the blocking query.
    ''' The Finally block restores the panel and focus whether or not the query fails.
    ''' </summary>
    Public Sub Fill_Grid()
        WriteLog(ClassFullName_ & "Sub Fill_Grid", RutineLocation.Start)
        Try
            Me.PanelBackGround.Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            Dim RP As SR_DatabaseLayer.Salesroom.Reports = New SR_DatabaseLayer.Salesroom.Reports

            ' The returned table must contain RowID, SortField, RowName, CountRecords and
            ' PayablePrice, because the chart and the report copy refer to these columns by name.
            dt_ = RP.WhDocH_Summorize(UcFarsiDate1.Value, UcFarsiDate2.Value, "")


            Me.GridEX1.DataSource = dt_

            ' Skipped if the query throws, leaving the previous dt_ in place on the grid and in
            ' the chart.
            Fill_Chart()

            SetFastReportDataTable()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            Me.PanelBackGround.Enabled = True
            Me.btnSearch.Focus()
        End Try
        WriteLog(ClassFullName_ & "Sub Fill_Grid", RutineLocation.Finished)
    End Sub

    ''' <summary>
    ''' Works on a copy so that removing columns does not change the table bound to GridEX1. Remove
    ''' throws if either column is absent, and the captions become the column headers the toolbar
    ''' receives.
    ''' </summary>
    Private Sub SetFastReportDataTable()
        Dim TmpDataTable As DataTable = dt_.Copy
        With TmpDataTable.Columns
            .Remove("RowID")
            .Remove("SortField")
            .Item("RowName").Caption = "نوع فاکتور"
            .Item("CountRecords").Caption = "تعداد فاکتورها"
            .Item("PayablePrice").Caption = "جمع مبالغ فاکتورها"
        End With


        Me.UcGridToolBar1.DataTableFastReport = TmpDataTable

        ' Passes the current date range so the printed report can show it.
        Me.UcGridToolBar1.DataTableFastReportParams = ReportParameters()

        ' The chart export receives the same trimmed table object as the report.
        Me.UcGridToolBar1.DataTableChart = TmpDataTable
    End Sub

    ''' <summary>
    ''' Builds a single-row table holding the From and To dates, with captions used as labels.
    ''' </summary>
    Private Function ReportParameters() As DataTable
        Dim Params As DataTable = New DataTable
        With Params
            .Columns.Add("FDate_1")
            .Columns.Add("FDate_2")

            .Columns.Item("FDate_1").Caption = "از تاریخ"
            .Columns.Item("FDate_2").Caption = "تا تاریخ"

            .Rows.Add(UcFarsiDate1.Value, UcFarsiDate2.Value)

        End With
        Return Params
    End Function

    Private Sub Fill_Combo()

    End Sub
    ''' <summary>
    ''' Binds Series(0) with RowName on X and PayablePrice on Y. Labels use "#,##0", so 1234567
    ''' shows as 1,234,567. This relies on the designer providing a first series and a chart area
    ''' named "Default".
    ''' </summary>
    Private Sub Fill_Chart()
        With Me.Chart1
            .DataSource = Me.dt_
            .Series(0).ValueMemberX = "RowName"
            .Series(0).ValueMembersY = "PayablePrice"
            .Series(0).ShowLabelAsValue = True
            .Series(0).Font = New System.Drawing.Font("tahoma", 8, FontStyle.Regular)
            .Series(0).LabelFormat = "#,##0"
            .Series(0).SmartLabels.Enabled = True
            .DataBind()


            .ChartAreas("Default").AxisX.Margin = False
            ' An interval of 1 makes every RowName category label appear.
            .ChartAreas("Default").AxisX.Interval = 1
            .ChartAreas("Default").AxisX.MajorGrid.Enabled = False
            .ChartAreas("Default").AxisX.LabelStyle.Font = New System.Drawing.Font("tahoma", 8, FontStyle.Regular)

            .ChartAreas("Default").AxisY.LabelStyle.Format = "#,##0"
            .ChartAreas("Default").AxisY.LabelStyle.Font = New System.Drawing.Font("tahoma", 8, FontStyle.Regular)

        End With
    End Sub

    ''' <summary>
    ''' Called after Fill_Grid, so the styling applies to a grid that is already bound.
    ''' </summary>
    Private Sub LoadSettings()
        Try

            With GridEX1
                .AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
                .AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor


                ' Applies the shared grid style after the alternating-color settings above.
                SetDatagridviewStyle(Me.GridEX1)
            End With
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Each saved date is applied only when Test_Date returns an empty string for it; otherwise
    ''' today's date set in FormLoadEvents stays.
    ''' </summary>
    Private Sub LoadSettings_FDateSave()
        Try
            If AppUserSettings_.IsSaveSearchFDate Then
                If AmirLibrary.FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportInvoicesSummurize_1) = "" Then
                    UcFarsiDate1.Value = Settings_FDateSave.Default.FrmReportInvoicesSummurize_1
                End If
                If AmirLibrary.FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportInvoicesSummurize_2) = "" Then
                    UcFarsiDate2.Value = Settings_FDateSave.Default.FrmReportInvoicesSummurize_2
                End If
            End If
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings_FDateSave()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Writes both dates and calls Save so they persist across sessions; nothing is written when
    ''' IsSaveSearchFDate is False.
    ''' </summary>
    Private Sub SaveSettings()
        Try


            If AppUserSettings_.IsSaveSearchFDate Then
                Settings_FDateSave.Default.FrmReportInvoicesSummurize_1 = UcFarsiDate1.Value
                Settings_FDateSave.Default.FrmReportInvoicesSummurize_2 = UcFarsiDate2.Value
                Settings_FDateSave.Default.Save()
            End If
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent because it uses UcGridToolBar1, which exists only once
        ' the designer code has built it.
        LoadProductSettings()
    End Sub

    ''' <summary>
    ''' Only POS_Lite and Fendebex_Company apply the toolbar skin; the other listed products and any
    ''' unlisted value change nothing.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case ProductName_
                Case SR_Common.Enums.ProductName.POS_Lite
                    UcGridToolBar1.Set_ActiveSkin()
                Case SR_Common.Enums.ProductName.Fendebex_Company
                    UcGridToolBar1.Set_ActiveSkin()
                Case SR_Common.Enums.ProductName.TordeTix
                Case SR_Common.Enums.ProductName.Salesman_Lite
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
End Class
