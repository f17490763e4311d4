' A form that charts, by month, the payable price of warehouse documents of one chosen type for
' one year. Loading fills the document-type combo box, sets the year box from the current date,
' and draws the chart. After that, the previous and next year buttons and a change of document
' type each call Fill_Chart again, which queries the reports layer with the combo's value and the
' year text. Every handler catches its own errors, stores the description in
' PublicVariables.LastErrorDesc_ and writes it to ErrorLog, so a failure is logged rather than
' passed on.
Imports SR_Common
Imports SR_DatabaseLayer

Public Class FrmReportWhDocH
    ''' <summary>
    ''' Prefix put in front of the routine name in every ErrorLog and TraceLog entry from this form.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmReportWhDocH\"

#Region " Property Value Holder "

    ''' <summary>
    ''' Set by the caller before the form loads. -1 means no preset. Any value of 0 or more is
    ''' selected in the combo by Fill_Combo, and the combo is then disabled so the user cannot
    ''' change the document type.
    ''' </summary>
    Public cboFix_WhDocType2_ID_SelectedValue_ As Integer = -1

    ''' <summary>
    ''' Stays False until FormLoadEvents has drawn the first chart. Binding the combo's DataSource
    ''' in Fill_Combo can raise SelectedValueChanged, and this flag stops that event from charting
    ''' before the year box has been filled.
    ''' </summary>
    Private Is_Fill_Grid_On_ComboBox_Selection_Change As Boolean = False
    ''' <summary>
    ''' Read only when AppFormsViewMode is 0; in that mode False leaves the designer's window state
    ''' in place.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True

#End Region


#Region " Property Definition "

    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal Value As Boolean)
            IsShowMaximized_ = Value
        End Set
    End Property

#End Region


#Region " Control Events "

    ''' <summary>
    ''' Runs SaveSettings as the form closes; an error there is logged and does not stop the close.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            SaveSettings()

        Catch Ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()

        Catch Ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Escape closes the form. Insert, F2 and F3 are handled by doing nothing.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    Me.Close()
                    Return
                    '--------------------------------------------------------
                Case Keys.Insert
                    Return
                    '--------------------------------------------------------
                Case Keys.F2
                    Return

                Case Keys.F3

            End Select

        Catch Ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub btnNextYear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNextYear.Click
        ' The year is read as a number with 1300 passed as the second argument, then raised by one
        ' and capped at 1500. For example, 1500 becomes 1501 and is clamped back to 1500, so the
        ' chart is redrawn for the same year.
        Dim Year As Integer = AmirLibrary.AmirValidation.Validating.GetNumericValue(txtYear.Text, 1300D)
        Dim iRet As Integer
        iRet = Year + 1
        If iRet > 1500 Then
            iRet = 1500
        End If
        txtYear.Text = CStr(iRet)
        Fill_Chart()
    End Sub
    Private Sub btnPreviousYear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreviousYear.Click
        ' Mirror of the next-year button: the year is lowered by one and floored at 1300. For
        ' example, 1300 becomes 1299 and is set back to 1300.
        Dim Year As Integer = AmirLibrary.AmirValidation.Validating.GetNumericValue(txtYear.Text, 1300D)
        Dim iRet As Integer
        iRet = Year - 1
        If iRet < 1300 Then
            iRet = 1300
        End If
        txtYear.Text = CStr(iRet)
        Fill_Chart()
    End Sub

    ''' <summary>
    ''' Redraws the chart only once loading has finished (see
    ''' Is_Fill_Grid_On_ComboBox_Selection_Change).
    ''' </summary>
    Private Sub cboFix_WhDocType2_ID_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFix_WhDocType2_ID.SelectedValueChanged
        If Me.Is_Fill_Grid_On_ComboBox_Selection_Change = True Then
            Me.Fill_Chart()
        End If
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
#End Region


#Region " Methods "

    ''' <summary>
    ''' The order matters. The combo must be bound and the year set before Fill_Chart reads them,
    ''' and the selection-change flag is switched on only after that first chart. View mode 0
    ''' maximizes only when IsShowMaximized is True, mode 1 forces a normal window, and any other
    ''' value keeps the designer state.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If Me.IsShowMaximized_ = True Then Me.WindowState = FormWindowState.Maximized
                Case 1
                    Me.WindowState = FormWindowState.Normal
            End Select
            Fill_Combo()
            Set_ucf_Properties()

            ' The first four characters of the current date string become the year shown in the
            ' box.
            txtYear.Text = AmirLibrary.FarsiDate.strFarsiDate.Substring(0, 4)

            Fill_Grid()
            Fill_Chart()
            Is_Fill_Grid_On_ComboBox_Selection_Change = True

            SetUserAccess()

            LoadSettings()
        Catch Ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    Private Sub Set_ucf_Properties()
    End Sub

    Public Sub Fill_Grid()
    End Sub

    ''' <summary>
    ''' Loads every row from Select_All_Invoices with an empty argument. RowID is used as the combo
    ''' value and RowName as the shown text.
    ''' </summary>
    Private Sub Fill_Combo()
        '--------------------------------------------------------------------------------
        Dim dt As DataTable
        '*****----------------------------
        Dim oFix_WhDocType2 As New Salesroom.Fix_WhDocType2
        dt = oFix_WhDocType2.Select_All_Invoices("")
        '*****----------------------------
        With cboFix_WhDocType2_ID
            .DataSource = dt
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With
        '--------------------------------------------------------------------------------
        '--------------------------------------------------------------------------------
        If cboFix_WhDocType2_ID_SelectedValue_ > -1 Then
            cboFix_WhDocType2_ID.SelectedValue = cboFix_WhDocType2_ID_SelectedValue_
            cboFix_WhDocType2_ID.Enabled = False
        End If
        '--------------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' The background panel is disabled and a status message shown while the query runs. DoEvents
    ''' lets the label repaint before the database call blocks the UI thread.
    ''' </summary>
    Private Sub Fill_Chart()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Chart", TraceLog.RutineLocation.Begin)
        Try
            Me.PanelBackGround.Enabled = False
            '-------------------
            Me.lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()
            '-------------------
            Dim Year As String = Me.txtYear.Text
            '***-----------------------------------------------------------------------------------------------------------------------------
            Dim oReports As New Salesroom.Reports
            ' The combo's selected value is cast to the document-type enum. The year is passed as
            ' the raw text from the box.
            Dim dt As DataTable = oReports.WhDocH_PayablePrice_Yearly_Graph(CType(Me.cboFix_WhDocType2_ID.SelectedValue, Enums.Fix_WhDocType2), Year)
            '***-----------------------------------------------------------------------------------------------------------------------------
            With Me.Chart1
                ' Binds the month number to the X axis and PayablePrice to the Y axis of the first
                ' series. Labels show each value with thousands separators.
                .DataSource = dt
                '---
                .Series(0).ValueMemberX = "Fix_Month_N"
                .Series(0).ValueMembersY = "PayablePrice"
                '---
                .Series(0).ShowLabelAsValue = True
                .Series(0).Font = New System.Drawing.Font("tahoma", 8, System.Drawing.FontStyle.Regular)
                .Series(0).LabelFormat = "#,##0"
                .Series(0).SmartLabels.Enabled = True
                '---
                .DataBind()
                '---
                .ChartAreas("Default").AxisX.Margin = False
                ' An X interval of 1 makes every month get its own label, and the labels are
                ' turned vertical so they fit.
                .ChartAreas("Default").AxisX.Interval = 1
                .ChartAreas("Default").AxisX.MajorGrid.Enabled = False
                .ChartAreas("Default").AxisX.LabelStyle.Font = New System.Drawing.Font("tahoma", 8, System.Drawing.FontStyle.Regular)
                .ChartAreas("Default").AxisX.LabelStyle.FontAngle = -90
                '---
                .ChartAreas("Default").AxisY.LabelStyle.Format = "#,##0"
                .ChartAreas("Default").AxisY.LabelStyle.Font = New System.Drawing.Font("tahoma", 8, System.Drawing.FontStyle.Regular)
                '---
            End With
            '***-----------------------------------------------------------------------------------------------------------------------------
        Catch Ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Chart()", Err.Description)
        Finally
            Me.lblProgressStatus.Text = ""
            Me.PanelBackGround.Enabled = True
            Me.Focus()
        End Try
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Chart", TraceLog.RutineLocation.End_)
    End Sub


    Private Sub LoadSettings()
        Try

        Catch Ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub


    Private Sub SaveSettings()
        Try

        Catch Ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try

        Catch Ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub


#End Region


#Region " Procedures "

    ''' <summary>
    ''' LoadProductSettings runs right after InitializeComponent, before Load fires.
    ''' </summary>
    Public Sub New()

        ' Call the InitializeComponent Method, Which Is Required For The Windows Form Designer
        InitializeComponent()

        '   Load Product Settings
        LoadProductSettings()
    End Sub


    ''' <summary>
    ''' Branches on PublicVariables.ProductName_, but none of the listed product values takes any
    ''' action here.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.Fendebex_ACC

                Case Enums.ProductName.Fendebex_REST

                Case Enums.ProductName.Fendebex_SR

            End Select


        Catch Ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
#End Region

End Class
