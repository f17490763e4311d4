' Shows a stock report for a single good, chosen by the caller through Good_ID_ and optionally
' narrowed by WhereCondition, in a Janus GridEX. On load the form sets its window state, fills the
' good's code and name boxes, binds the report rows to the grid, and then applies the grid style
' settings. Fill_Grid is public, so the grid can be reloaded later, and it reselects the row that
' was current before the reload. Every handler catches its own exceptions, records Err.Description
' in PublicVariables.LastErrorDesc_ and writes it to ErrorLog instead of raising it.
Imports SR_Common
Imports AmirLibrary.AmirValidation
Imports SR_DatabaseLayer
Imports SR_DatabaseLayer.Salesroom
Imports SR_DatabaseLayer.Salesroom_Enums
Imports Janus.Windows.GridEX
Public Class FrmReportStockOneGood

    ''' <summary>
    ''' Prefix used in each ErrorLog and TraceLog entry so that the entry names this form and the
    ''' method.
    ''' </summary>
    Const ClassFullName_ As String = "ValroBex\" & "Public Class FrmReportStockOneGood\"
#Region "Member Variables"
    ''' <summary>
    ''' RowID of the grid row selected before a reload, or -1 when there is none; Fill_Grid uses it
    ''' to select the same row again after rebinding.
    ''' </summary>
    Private current_RowID As Int64 = -1

    Private dt_ As New DataTable
    ''' <summary>
    ''' Must be set before the form loads, because both SHOW_INFO_ and the report query read it; the
    ''' default -1 matches no good.
    ''' </summary>
    Public Good_ID_ As Int64 = -1
    ''' <summary>
    ''' Becomes True only after the first Fill_Grid in FormLoadEvents, which marks that the initial
    ''' load has finished.
    ''' </summary>
    Private Is_Fill_Grid_On_ComboBox_Selection_Change As Boolean = False
    ''' <summary>
    ''' Honoured only when AppFormsViewMode is 0.
    ''' </summary>
    Private IsShowMaximized_ As Boolean = True
    ''' <summary>
    ''' Passed unchanged to Reports.Stock_One_Good as its second argument, so it must be set before
    ''' Load or before a later Fill_Grid call.
    ''' </summary>
    Private WhereCondition_ As String
#End Region


#Region "Properties"
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal value As String)
            WhereCondition_ = value
        End Set
    End Property
#End Region

#Region "Form Events"
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            SaveSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        Finally
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Try

            FormLoadEvents()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Escape closes the form, which triggers FormClosed and SaveSettings.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    Me.Close()
            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        Finally
        End Try
    End Sub

#End Region

#Region "Controls Event"
    ''' <summary>
    ''' The RowCount checks keep MoveFirst and MoveLast from running on an empty grid.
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
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
    End Sub

    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick

    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

#End Region

#Region "Sub"
    ''' <summary>
    ''' SHOW_INFO_ and Fill_Grid need Good_ID_ to be set already, and LoadSettings styles the grid
    ''' only after data is bound.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            Fill_Combo()

            ' Mode 0 maximizes the form only if IsShowMaximized_ is True, mode 1 forces the normal
            ' state, and any other value keeps the designer's state.
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If (IsShowMaximized_) Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case 1
                    Me.WindowState = FormWindowState.Normal

            End Select
            SHOW_INFO_()
            Fill_Grid()
            Is_Fill_Grid_On_ComboBox_Selection_Change = True
            SetUserAccess()
            LoadSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Rebinding DataSource replaces the grid's rows, so the current RowID is captured first and
    ''' then searched for again; for example, if the row with RowID 42 was selected and still exists
    ''' after the reload, Find makes it current once more.
    ''' </summary>
    Public Sub Fill_Grid()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Start)
        Try
            Set_current_RowID()


            Dim sl_Reports As New Salesroom.Reports
            dt_ = sl_Reports.Stock_One_Good(Good_ID_, WhereCondition_)
            GridEX1.DataSource = dt_

            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), ConditionOperator.Equal, current_RowID, -1, 1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
        End Try

        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Exit_)
    End Sub

    ''' <summary>
    ''' Starts from -1 and leaves that value when there is no current row or the row index is
    ''' negative; a RowID that is not numeric also yields -1 through the GetNumericValue default.
    ''' </summary>
    Private Sub Set_current_RowID()

        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        current_RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
    End Sub
    Private Sub Fill_Combo()

    End Sub

    ''' <summary>
    ''' Reads the good by Good_ID_ and copies RowCode and RowName from the first row; when no row is
    ''' found, the text boxes keep whatever they held before.
    ''' </summary>
    Private Sub SHOW_INFO_()
        Try

            Dim sl_Good As New SR_DatabaseLayer.Salesroom.Good
            ' This local dt_ hides the field of the same name, so the Dispose below releases only
            ' this lookup table and not the grid's data.
            Dim dt_ As New DataTable

            dt_ = sl_Good.Select_By_RowID(Good_ID_)
            If dt_.Rows.Count > 0 Then

                txtRowCode.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt_.Rows.Item(0).Item("RowCode"), String.Empty)
                txtRowName.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt_.Rows.Item(0).Item("RowName"), String.Empty)

            End If

            dt_.Dispose()
            sl_Good = Nothing

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' The alternating colours come from application settings, and then ClsGeneral applies the
    ''' shared grid style.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ClsGeneral.SetDatagridviewStyle(GridEX1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        Finally
        End Try
    End Sub

    Private Sub SaveSettings()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        Finally
        End Try
    End Sub
    Private Sub SetUserAccess()
        Try
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        Finally
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' LoadProductSettings runs after InitializeComponent so that controls exist, and before the
    ''' Load event.
    ''' </summary>
    Public Sub New()
        ' پشتیبانی تقاضاهای طراح ویندوز فرم این فراخوانی مورد نیاز است.
        InitializeComponent()
        ' لیست هرگونه عملیات مقداردهی اولیه را پس از فراخوانی (InitializeComponent() انجام دهید.
        LoadProductSettings()
    End Sub


#Region "Product Load Settings"
    ''' <summary>
    ''' Branches on PublicVariables.ProductName_; the AmirSR and TordeTix cases change nothing here,
    ''' and other products match no case.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.AmirSR

                Case Enums.ProductName.TordeTix

            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        Finally
        End Try
    End Sub

#End Region


End Class
