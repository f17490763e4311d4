' Shows a cash-balance summary and a simple sales forecast. On load the form sets its window
' state, restores the three saved forecast dates, and fills three balance boxes and their total
' from the last debtor remainders of the BANK_ACCOUNTS, CHECK_RECIVE and COFFERS Acc1 accounts; a
' tab click repeats that query. The forecast button checks the three dates, sums SALE credits over
' the chosen range, divides by the inclusive day count and multiplies by the days from today to
' the target date. Two buttons open the Acc2 balance-sheet form locked to one account type, and
' closing the form saves the dates if the user setting allows it.
Imports SR_Common
Imports SR_Common.PublicVariables
Imports AmirLibrary


Public Class FrmReportCashBalance

#Region " Constants & Variables "

    ''' <summary>
    ''' Prefix put in front of every location string passed to ErrorLog and TraceLog, so each log
    ''' entry names this form and the routine.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmReportCashBalance\"

    Public cboFix_WhDocType2_ID_SelectedValue_ As Integer = -1
    Dim Is_Fill_Grid_On_ComboBox_Selection_Change As Boolean = False


#End Region

    ''' <summary>
    ''' Defaults to True. FormLoadEvents reads it only when AppFormsViewMode is 0, so a caller must
    ''' set it before Show (which raises Load) for it to have any effect.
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

#Region " Form Events "

    ''' <summary>
    ''' Saving happens on close, so dates typed during the session are what the next
    ''' LoadSettings_FDateSave sees. Any failure is only logged, and the form still closes.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            SaveSettings()

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try

    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            FormLoadEvents()

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The form receives these keys before a focused child control only when KeyPreview is on.
    ''' Escape closes the form through the same path as btnExit, so FormClosed still saves the
    ''' dates.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            Select Case e.KeyCode
                Case Windows.Forms.Keys.Escape
                    Me.Close()

                Case Windows.Forms.Keys.Insert

                Case Windows.Forms.Keys.F2

                Case Windows.Forms.Keys.F3

            End Select

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' The order matters. Saved dates are restored before Fill_Controls so the form is set up
    ''' before the first query runs. Is_Fill_Grid_On_ComboBox_Selection_Change is raised only after
    ''' that first fill. AppFormsViewMode 0 maximizes only when IsShowMaximized_ allows it, 1 forces
    ''' Normal, and any other value keeps the designer's state.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If IsShowMaximized_ Then Me.WindowState = FormWindowState.Maximized
                Case 1
                    Me.WindowState = FormWindowState.Normal
                Case Else
            End Select
            Me.Fill_Combo()
            Set_ucf_Properties()
            LoadSettings_FDateSave()

            Fill_Controls()

            Is_Fill_Grid_On_ComboBox_Selection_Change = True


            SetUserAccess()
            LoadSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try

    End Sub

    Private Sub Set_ucf_Properties()

    End Sub

    Public Sub Fill_Grid()

    End Sub

    Private Sub Fill_Combo()

    End Sub

    ''' <summary>
    ''' Refreshes the three balances and the total every time the tab is clicked, so the figures
    ''' reflect the database at that moment rather than at form load.
    ''' </summary>
    Private Sub TabItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabItem1.Click
        TraceLog.WriteLog(ClassFullName_ & "Sub TabItem1_Click", TraceLog.RutineLocation.bgn)

        Try
            Fill_Controls()

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub TabItem1_Click()", Err.Description)
        End Try

        TraceLog.WriteLog(ClassFullName_ & "Sub TabItem1_Click", TraceLog.RutineLocation.end_)

    End Sub

    ''' <summary>
    ''' Each balance box gets the latest debtor remainder of one Acc1 account, with 0 passed to
    ''' GetNumericValue as the fallback. Each is shown with "#,##0", so fractions are rounded away
    ''' for display.
    ''' </summary>
    Private Sub Fill_Controls()
        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Controls", TraceLog.RutineLocation.bgn)

        Try
            Dim sumall_ As Decimal
            ' DoEvents lets the status label repaint before the blocking database calls. The
            ' Finally block clears it again, whether the queries succeed or not.
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..." : My.Application.DoEvents()

            txtSumBankAccounts.Text = AmirValidation.Validating.GetNumericValue(SR_DatabaseLayer.Salesroom.Functions.Get_LastRemainderAcc1(SR_Common.Enums.Fix_Acc1.BANK_ACCOUNTS, SR_Common.Enums.RemainderType.Debtor), 0).ToString("#,##0")

            txtSumCheckRecs.Text = AmirValidation.Validating.GetNumericValue(SR_DatabaseLayer.Salesroom.Functions.Get_LastRemainderAcc1(SR_Common.Enums.Fix_Acc1.CHECK_RECIVE, SR_Common.Enums.RemainderType.Debtor), 0).ToString("#,##0")

            txtSumCoffers.Text = AmirValidation.Validating.GetNumericValue(SR_DatabaseLayer.Salesroom.Functions.Get_LastRemainderAcc1(SR_Common.Enums.Fix_Acc1.COFFERS, SR_Common.Enums.RemainderType.Debtor), 0).ToString("#,##0")

            ' The total is rebuilt from the three displayed texts, not from the raw query results,
            ' so it adds up the rounded figures the user sees in the boxes.
            sumall_ = AmirValidation.Validating.GetNumericValue(txtSumBankAccounts.Text, 0) + AmirValidation.Validating.GetNumericValue(txtSumCheckRecs.Text, 0) + AmirValidation.Validating.GetNumericValue(txtSumCoffers.Text, 0)
            txtSumAll.Text = sumall_.ToString("#,##0")

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub Fill_Controls()", Err.Description)
        Finally
            lblProgressStatus.Text = ""

        End Try

        TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Controls", TraceLog.RutineLocation.end_)

    End Sub

    ''' <summary>
    ''' The child is shown first, which runs its Load handler, and only then is its Acc2 type combo
    ''' set to Coffers and disabled, so the report cannot be switched to another type. An empty
    ''' WhereCondition is set before Fill_Grid loads the rows.
    ''' </summary>
    Private Sub btnShowAcc2Coffers_Click(sender As System.Object, e As System.EventArgs) Handles btnShowAcc2Coffers.Click
        TraceLog.WriteLog(ClassFullName_ & "Sub btnShowAcc2Coffers_Click", TraceLog.RutineLocation.bgn)

        Try

            Dim frm_ As ValroBex.FrmReportBalanceSheet_2_Acc2 = New FrmReportBalanceSheet_2_Acc2

            With frm_
                .IsShowMaximized = False
                If My.Settings.IsFormOwnerActive Then
                    .Owner = Me
                End If
                .Show()
                .cboFix_Acc2Type.SelectedValue = SR_Common.Enums.Fix_Acc2Type.Coffers
                .cboFix_Acc2Type.Enabled = False
                .WhereCondition = ""
                .Fill_Grid()

            End With

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub btnShowAcc2Coffers_Click()", Err.Description)
        Finally


        End Try

        TraceLog.WriteLog(ClassFullName_ & "Sub btnShowAcc2Coffers_Click", TraceLog.RutineLocation.end_)

    End Sub

    ''' <summary>
    ''' Same sequence as the coffers button, but the locked Acc2 type is Banks.
    ''' </summary>
    Private Sub btnShowAcc2BankAccounts_Click(sender As System.Object, e As System.EventArgs) Handles btnShowAcc2BankAccounts.Click
        TraceLog.WriteLog(ClassFullName_ & "Sub btnShowAcc2BankAccounts_Click", TraceLog.RutineLocation.bgn)

        Try

            Dim frm_ As ValroBex.FrmReportBalanceSheet_2_Acc2 = New FrmReportBalanceSheet_2_Acc2

            With frm_
                .IsShowMaximized = False
                If My.Settings.IsFormOwnerActive Then
                    .Owner = Me
                End If
                .Show()
                .cboFix_Acc2Type.SelectedValue = SR_Common.Enums.Fix_Acc2Type.Banks
                .cboFix_Acc2Type.Enabled = False
                .WhereCondition = ""
                .Fill_Grid()

            End With

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub btnShowAcc2BankAccounts_Click()", Err.Description)
        Finally


        End Try

        TraceLog.WriteLog(ClassFullName_ & "Sub btnShowAcc2BankAccounts_Click", TraceLog.RutineLocation.end_)

    End Sub

    ''' <summary>
    ''' The forecast is linear. For example, sales of 1,000 over a three-day range give an average
    ''' of 333.33…; with a target date three days after today the forecast is 999.99…, which is
    ''' displayed as "1,000". The button is disabled while the work runs and re-enabled in Finally,
    ''' even after an error.
    ''' </summary>
    Private Sub btnDoForcasting_Click(sender As System.Object, e As System.EventArgs) Handles btnDoForcasting.Click
        TraceLog.WriteLog(ClassFullName_ & "Sub btnDoForcasting_Click", TraceLog.RutineLocation.bgn)

        Try
            Dim forcasting_days_ As Long, dtfrom_ As DateTime, dtUntil_ As DateTime
            Dim forcasting_days__ As Long
            Dim sum_sale_ As Decimal
            Dim average_sale_ As Decimal
            Dim forcasting_value_ As Decimal

            Dim forcasting_msg_ As String

            ' Exit Try still runs the Finally block, so the status label and the button are reset
            ' even when validation fails.
            If Not Validating_Do_Forcasting() Then Exit Try

            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..." : btnDoForcasting.Enabled = False : My.Application.DoEvents()

            ' The sale total is the creditor remainder of the SALE account between the From and To
            ' dates, taken straight from the date controls' values, with 0 used when the result
            ' isn't numeric.
            sum_sale_ = AmirValidation.Validating.GetNumericValue(SR_DatabaseLayer.Salesroom.Functions.Get_RemainderAcc1(ucFDate_ForcastingFrom.Value, ucFDate_ForcastingTo.Value, SR_Common.Enums.Fix_Acc1.SALE, SR_Common.Enums.RemainderType.Creditor), 0)
            txtSumSale.Text = sum_sale_.ToString("#,##0")


            'محاسبه میانگین فروش روزانه

            ' find forcasting_days_ : days between 2 dates 
            forcasting_days_ = 1
            dtfrom_ = CType(AmirLibrary.FarsiDate.En_Date(ucFDate_ForcastingFrom.Value), DateTime)
            dtUntil_ = CType(AmirLibrary.FarsiDate.En_Date(ucFDate_ForcastingTo.Value), DateTime)
            ' DateDiff counts the days between the two dates, and one is added so both ends are
            ' included, matching the summed range. From the 1st to the 10th gives 10, and the same date twice gives 1.
            forcasting_days_ = DateDiff(DateInterval.Day, dtfrom_, dtUntil_) + 1
            ' A To date earlier than From makes DateDiff+1 zero or negative. For example, From the
            ' 10th and To the 5th gives −4, so the divisor is forced to 1 instead of dividing by
            ' zero or by a negative number.
            If forcasting_days_ <= 0 Then forcasting_days_ = 1
            lblCalculationDays.Text = forcasting_days_.ToString() & " روز"

            ' Decimal division keeps the fraction. Only the displayed text is rounded, and the
            ' unrounded average feeds the forecast below.
            average_sale_ = sum_sale_ / forcasting_days_
            txtAverageDailySail.Text = average_sale_.ToString("#,##0")


            ' پیش بینی مقدار فروش تا تاریخ جدید

            dtUntil_ = CType(AmirLibrary.FarsiDate.En_Date(ucFDate_ForcastingUntil.Value), DateTime)

            ' Counted from Date.Today, the start of the current day, so the time of day does not
            ' shorten the span.
            forcasting_days__ = DateDiff(DateInterval.Day, Date.Today, dtUntil_)
            ' A target date that is today or already past gives zero or less, so at least one day
            ' is forecast. This means a past target date shows one day's average rather than zero.
            If forcasting_days__ <= 0 Then forcasting_days__ = 1
            txtForcastingDays.Text = forcasting_days__.ToString()

            forcasting_value_ = average_sale_ * forcasting_days__

            txtForcastingResults.Text = forcasting_value_.ToString("#,##0")

            forcasting_msg_ = ""
            ' The message repeats the raw date strings and the already formatted forecast text, so
            ' it always matches what the boxes show.
            forcasting_msg_ &= "بر اساس میانگین فروش روزانه از تاریخ " & ucFDate_ForcastingFrom.Value & " تا تاریخ " & ucFDate_ForcastingTo.Value & " :" & vbNewLine
            forcasting_msg_ &= vbNewLine
            forcasting_msg_ &= "پیش بینی می گردد تا تاریخ " & ucFDate_ForcastingUntil.Value & " مبلغ " & txtForcastingResults.Text & vbNewLine
            forcasting_msg_ &= "درآمد حاصل از فروش به نقدینگی فروشگاه اضافه گردد." & vbNewLine
            lblForcastingResult.Text = forcasting_msg_


        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub btnDoForcasting_Click()", Err.Description)
        Finally
            lblProgressStatus.Text = "" : btnDoForcasting.Enabled = True

        End Try

        TraceLog.WriteLog(ClassFullName_ & "Sub btnDoForcasting_Click", TraceLog.RutineLocation.end_)

    End Sub

    ''' <summary>
    ''' Tests From, To and Until in that order. Test_Date returns an empty string for a valid date,
    ''' and otherwise its text is shown as the error. The first bad date gets focus and stops the
    ''' check, so at most one message appears per click.
    ''' </summary>
    Private Function Validating_Do_Forcasting() As Boolean

        If AmirLibrary.FarsiDate.Test_Date(ucFDate_ForcastingFrom.Value) <> "" Then
            AmirLibrary.Msg.Err(AmirLibrary.FarsiDate.Test_Date(ucFDate_ForcastingFrom.Value), "خطا")
            ucFDate_ForcastingFrom.Focus()
            Return False
        End If
        If AmirLibrary.FarsiDate.Test_Date(ucFDate_ForcastingTo.Value) <> "" Then
            AmirLibrary.Msg.Err(AmirLibrary.FarsiDate.Test_Date(ucFDate_ForcastingTo.Value), "خطا")
            ucFDate_ForcastingTo.Focus()
            Return False
        End If
        If AmirLibrary.FarsiDate.Test_Date(ucFDate_ForcastingUntil.Value) <> "" Then
            AmirLibrary.Msg.Err(AmirLibrary.FarsiDate.Test_Date(ucFDate_ForcastingUntil.Value), "خطا")
            ucFDate_ForcastingUntil.Focus()
            Return False
        End If


        Return True
    End Function

    Private Sub LoadSettings()
        Try

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try


    End Sub

    ''' <summary>
    ''' Runs only when the user's IsSaveSearchFDate setting is on. Each stored date is applied only
    ''' if Test_Date accepts it; otherwise that control keeps its designer value.
    ''' </summary>
    Private Sub LoadSettings_FDateSave()
        Try

            If AppUserSettings_.IsSaveSearchFDate Then
                If AmirLibrary.FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportCashBalance_1) = "" Then
                    Me.ucFDate_ForcastingFrom.Value = Settings_FDateSave.Default.FrmReportCashBalance_1
                End If
                If AmirLibrary.FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportCashBalance_2) = "" Then
                    Me.ucFDate_ForcastingTo.Value = Settings_FDateSave.Default.FrmReportCashBalance_2
                End If
                If AmirLibrary.FarsiDate.Test_Date(Settings_FDateSave.Default.FrmReportCashBalance_3) = "" Then
                    Me.ucFDate_ForcastingUntil.Value = Settings_FDateSave.Default.FrmReportCashBalance_3
                End If
            End If


        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub LoadSettings_FDateSave()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Writes all three control values back without validating them. Bad strings are filtered out
    ''' on the next load by LoadSettings_FDateSave, and Save() persists them for later sessions.
    ''' </summary>
    Private Sub SaveSettings()
        Try
            If AppUserSettings_.IsSaveSearchFDate Then
                Settings_FDateSave.Default.FrmReportCashBalance_1 = ucFDate_ForcastingFrom.Value
                Settings_FDateSave.Default.FrmReportCashBalance_2 = ucFDate_ForcastingTo.Value
                Settings_FDateSave.Default.FrmReportCashBalance_3 = ucFDate_ForcastingUntil.Value
                Settings_FDateSave.Default.Save()
            End If
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try

    End Sub
#End Region

#Region " Methods "
    ''' <summary>
    ''' InitializeComponent must run first, so that the controls exist before anything else in the
    ''' constructor or the Load handler touches them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()
        LoadProductSettings()

    End Sub

    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.System1
                Case SR_Common.Enums.ProductName.System2
                Case Else

            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

#End Region

#Region " EventHandlers "

#End Region


End Class
