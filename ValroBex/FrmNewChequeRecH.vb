' Provides a Windows form for entering, editing or viewing a received cheque, stored as one header
' row plus its first status row, and optionally linking it to a warehouse document. Loading runs
' FormLoadEvents, which sets the person picker's filter, fills or defaults the controls according
' to FormMode_, and locks them in View mode. Saving goes through SaveData: Validating_ checks the
' controls and the stored status, then INSERT_ or UPDATE_ writes every row in one SQL transaction
' and runs the accounting step. After saving, the form closes or clears itself. The caller sets
' FormMode_, RowID_, CalledForm_ and WhDocH_ID_ before showing the form, because both the load and
' save paths read them.
#Region "Option & Import"
Option Explicit On

Imports AmirLibrary
Imports SR_Common
#End Region
#Region "========================================================================= FrmNewChequeRecH"
Public Class FrmNewChequeRecH
#Region "Class Data"
#Region "Constants"
    ''' <summary>
    ''' Prefix for the section names passed to ErrorLog.WriteLog, so each logged error names this
    ''' class followed by the member it came from.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewChequeRecH\"
#End Region
#Region "--> Variables. . . "
    ''' <summary>
    ''' Chooses between the Insert, Update and View paths in FormLoadEvents, SetFormModeProperties,
    ''' Set_ucf_Properties and SaveData. A save does not change it, so repeated Save and New in
    ''' Insert mode keeps inserting new rows.
    ''' </summary>
    Public FormMode_ As Enums.FrmNewEditModes = Enums.FrmNewEditModes.Insert
    ''' <summary>
    ''' Key of the ChequeRecH row to show or update; -1 means no row. In Insert mode Select_By_RowID
    ''' therefore finds nothing, and the status check in Validating_ keeps its Pending default.
    ''' </summary>
    Public RowID_ As Int64 = -1
    ''' <summary>
    ''' Form that opened this one; after a successful save its grid is refilled when it is one of
    ''' the two known form types and is still visible.
    ''' </summary>
    Public CalledForm_ As Form = Nothing
    ''' <summary>
    ''' Warehouse document to tie a new cheque to. Only a value above zero causes the payer to be
    ''' taken from that document and a WhDocHChequeRecH link row to be inserted.
    ''' </summary>
    Public WhDocH_ID_ As Int64 = -1
#End Region
#End Region
#Region "Component events and functions"
#Region "Form Main Events"
    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Saves without closing, so the fields are cleared for the next cheque; F2 also reaches here
    ''' through ThisForm_KeyDown.
    ''' </summary>
    Private Sub btnSaveAndNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveAndNew.Click
        SaveData(False)
    End Sub
    ''' <summary>
    ''' Saves and closes; F3 also reaches here through ThisForm_KeyDown.
    ''' </summary>
    Private Sub btnSaveAndClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        SaveData(True)
    End Sub
    ''' <summary>
    ''' Runs on every close, whether it comes from Exit, Escape or Save and Close.
    ''' </summary>
    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            SaveSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Maps Escape, F2 and F3 to the three buttons through PerformClick, so a key takes the same
    ''' path as a click. PerformClick does nothing on a button that cannot be selected, so the save
    ''' button disabled in Update mode and the hidden save buttons in View mode also block their
    ''' keys.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    btnExit.PerformClick()
                Case Keys.F2
                    btnSaveAndNew.PerformClick()
                Case Keys.F3
                    btnSaveAndClose.PerformClick()
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' FormLoadEvents catches and logs its own errors, so the form still opens when a setup step
    ''' fails part way through.
    ''' </summary>
    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Turns Enter into Tab for the listed text boxes. Handled and SuppressKeyPress stop the key
    ''' from reaching the box, and SendKeys then moves focus to the next control in tab order.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRegard.KeyDown, txtRowDesc.KeyDown, txtBankName.KeyDown, txtBranchName.KeyDown, txtAccountNumber.KeyDown, txtPageSerial.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub
#End Region
#Region "Form DB Functions"
    ''' <summary>
    ''' Runs the save in a fixed order: validation, then the mode's database write, then close or
    ''' clear, then the caller refresh. A failed step exits before the form is touched, so the
    ''' entered values stay for correction and a retry. View mode matches neither Case and writes
    ''' nothing.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        If Validating_() = False Then Exit Sub

        Select Case FormMode_
            Case Enums.FrmNewEditModes.Insert
                If INSERT_() = False Then Exit Sub
            Case Enums.FrmNewEditModes.Update
                If UPDATE_() = False Then Exit Sub
        End Select

        ' Closing first does not stop the refresh below, which reads only CalledForm_, FormMode_
        ' and RowID_.
        If IsCloseAfterSave_ = True Then
            Me.Close()
        Else
            CLEAR_DATA_()
        End If

        ' Refreshes the caller only while it is visible. For the cheque list, the grid is refilled
        ' and, after an update, the cursor moves to the row whose RowID equals RowID_. After an
        ' insert RowID_ is still -1, so no search is made.
        If Not IsNothing(CalledForm_) Then
            If TypeOf CalledForm_ Is FrmSelectChequeRecH Then
                Dim F As FrmSelectChequeRecH = CType(CalledForm_, FrmSelectChequeRecH)
                If F.Visible = True Then
                    F.Fill_Grid()
                    If FormMode_ = Enums.FrmNewEditModes.Update Then F.GridEX1.Find(F.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, RowID_, -1, 1)
                End If
            End If
            If TypeOf CalledForm_ Is FrmEditWhDocH_2 Then
                Dim F As FrmEditWhDocH_2 = CType(CalledForm_, FrmEditWhDocH_2)
                If F.Visible = True Then F.Fill_Grid()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Returns False at the first failing check, after showing a message and focusing the control
    ''' concerned. Before the checks it reads the stored status of RowID_. It also rewrites the four
    ''' free-text boxes with trimmed, single-spaced text, and that normalized text is what INSERT_
    ''' and UPDATE_ later save.
    ''' </summary>
    Private Function Validating_() As Boolean
        Dim DT As Data.DataTable
        Dim dbTmp As New SR_DatabaseLayer.Salesroom.ChequeRecH
        DT = dbTmp.Select_By_RowID(RowID_)
        ' Pending is the default so that a missing row, as in Insert mode, passes the status
        ' check. A stored null becomes -1 through GetNumericValue before the cast.
        Dim Fix_ChequeRecStatus_ID_DB As Enums.Fix_ChequeRecStatus = Enums.Fix_ChequeRecStatus.Pending
        If DT.Rows.Count > 0 Then
            Fix_ChequeRecStatus_ID_DB = CType(AmirValidation.Validating.GetNumericValue(DT.Rows.Item(0)("Fix_ChequeRecStatus_ID"), -1), Enums.Fix_ChequeRecStatus)
        End If
        DT.Dispose()

        txtRowDesc.Text = AmirValidation.Validating.GetRemoveExtraBlank(txtRowDesc.Text.Trim)
        txtRegard.Text = AmirValidation.Validating.GetRemoveExtraBlank(txtRegard.Text.Trim)

        txtBankName.Text = AmirValidation.Validating.GetRemoveExtraBlank(txtBankName.Text.Trim)
        txtBranchName.Text = AmirValidation.Validating.GetRemoveExtraBlank(txtBranchName.Text.Trim)

        '=================================================================================================================================================================================
        If FormMode_ = Enums.FrmNewEditModes.Insert Then
            ' Demo builds allow a limited number of cheque headers in total. The blank where
            ' clause counts every ChequeRecH row, so with 19 rows one more insert passes, and with
            ' 20 rows the insert is refused. Updates are not limited.
            If PublicVariables.EXE_ = Enums.EXE.Demo Then
                Dim WhereClause_ As String = " "
                If SR_DatabaseLayer.Salesroom.Functions.Get_RowCount("ChequeRecH", WhereClause_) >= 20 Then
                    Msg.Info("کاربر گرامی بدلیل محدودیت نسخه دمو ، امکان ادامه این عملیات وجود ندارد" & vbNewLine & _
                             "جهت تهیه نسخه اصلی نرم افزار با شرکت تولید کننده نرم افزار تماس بگیرید" & _
                             vbNewLine & vbNewLine, "توجه")
                    Return False
                End If
            End If
        End If

        ' -1 is the picker's value when no person has been chosen.
        If ucfPerson.ReturnId = -1 Then
            Msg.Err("پرداخت کننده چک را انتخاب کنید", "خطا")
            ucfPerson.Focus()
            Return False
        End If

        ' Because the text was normalized above, a name made only of spaces is empty here and is
        ' rejected.
        If txtBankName.Text.Trim = "" Then
            Msg.Err("نام بانک را وارد کنید", "خطا")
            txtBankName.Focus()
            Return False
        End If

        If txtBranchName.Text.Trim = "" Then
            Msg.Err("نام شعبه را وارد کنید", "خطا")
            txtBranchName.Focus()
            Return False
        End If


        ' The account number is only required to be non-empty; its content is not checked, unlike
        ' the page serial.
        If txtAccountNumber.Text.Trim = "" Then
            Msg.Err("شماره حساب را وارد کنید", "خطا")
            txtAccountNumber.Focus()
            Return False
        End If

        ' Zero is accepted; only text that is not a whole number or is negative is rejected. MaxLength 15
        ' keeps the value inside Int64: 999,999,999,999,999 is far below the Int64 limit of about
        ' 9.2 × 10^18.
        Dim PageSerial_ As Int64
        If Not Int64.TryParse(txtPageSerial.Text, PageSerial_) Then
            Msg.Err("شماره چک صحیح نمی باشد", "خطا")
            txtPageSerial.Focus()
            Return False
        End If
        ' The text is converted to a number for this comparison. TryParse above has already shown
        ' it is a whole number, so this only rejects negatives; for example, "-5" parses but fails
        ' here.
        If txtPageSerial.Text < 0 Then
            Msg.Err("شماره چک صحیح نمی باشد", "خطا")
            txtPageSerial.Focus()
            Return False
        End If

        ' Test_Date returns an empty string for a valid date and an error text otherwise, which is
        ' shown as the message. The first date is also saved as the date of the first status row.
        If FarsiDate.Test_Date(ucFDate1.Value) <> "" Then
            Msg.Err(FarsiDate.Test_Date(ucFDate1.Value), "خطا")
            ucFDate1.Focus()
            Return False

        End If

        If FarsiDate.Test_Date(ucFDate2.Value) <> "" Then
            Msg.Err(FarsiDate.Test_Date(ucFDate2.Value), "خطا")
            ucFDate2.Focus()
            Return False
        End If

        ' Zero passes; only negative amounts are refused.
        If ucmChequePrice.Value < 0 Then
            Msg.Err("مبالغ منفی قابل قبول نیستند", "خطا")
            ucmChequePrice.Focus()
            Return False
        End If

        ' Checked last, against the status read at the top of this function. The save is refused
        ' for any cheque whose stored status is no longer Pending, for example after another user
        ' changed it while this form was open.
        If Fix_ChequeRecStatus_ID_DB <> Enums.Fix_ChequeRecStatus.Pending Then
            Msg.Err("وضعیت چک توسط کاربر دیگری تغییر یافته است " & vbNewLine & _
                    "ادامه عملیات ممکن نیست" _
                    , "خطا")
            Return False
        End If


        Return True
    End Function

    ''' <summary>
    ''' Writes a new cheque in one transaction: the header, its first status row, the optional
    ''' warehouse link and the accounting step. Each step runs only while TransStatus is still True,
    ''' so the first failure skips the rest, rolls everything back and shows the last error. The
    ''' result is True only after Commit.
    ''' </summary>
    Private Function INSERT_() As Boolean
        Dim cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim retStatus As Boolean = False
        Dim TransStatus As Boolean = True
        Dim Trans As SqlClient.SqlTransaction

        Try

            cn.Open()
            Trans = cn.BeginTransaction

            '=================================================================================================================================================================================
            Dim RowID_ChequeRecH_ As Int64

            Dim dbChequeRecH As New SR_DatabaseLayer.Salesroom.ChequeRecH(Trans, cn)
            ' Both GUIDs are created before any insert. The header's GUID is used to find its
            ' RowID after the insert, and the detail's GUID is passed to its own insert.
            Dim ChequeRecH_gu As Guid = SR_DatabaseLayer.Salesroom.Functions.Get_UniqueIdentifier
            Dim ChequeRecD_gu As Guid = SR_DatabaseLayer.Salesroom.Functions.Get_UniqueIdentifier
            If TransStatus = True Then
                If dbChequeRecH.Insert_(txtBankName.Text, _
                                        txtBranchName.Text, _
                                        txtAccountNumber.Text, _
                                        CType(txtPageSerial.Text, Int64), _
                                        CType(ucfPerson.ReturnId, Int64), _
                                        ucFDate1.Value, _
                                        ucFDate2.Value, _
                                        ucmChequePrice.Value, _
                                        txtRegard.Text, _
                                        txtRowDesc.Text, _
                                        ChequeRecH_gu) = False Then TransStatus = False
            End If
            ' The new header's RowID is looked up by its GUID; it feeds the status row, the link
            ' row and the accounting step below.
            RowID_ChequeRecH_ = SR_DatabaseLayer.Salesroom.Functions.Get_RowID_By_UniqueIdentifierValue("ChequeRecH", ChequeRecH_gu.ToString)

            '=================================================================================================================================================================================
            If TransStatus = True Then
                Dim dbChequeRecD As New SR_DatabaseLayer.Salesroom.ChequeRecD(Trans, cn)
                ' The first status row starts the cheque as Pending, dated with FDate1 and
                ' described by a fixed text. The three further reference arguments are -1.
                If dbChequeRecD.Insert_(RowID_ChequeRecH_, _
                                       Enums.Fix_ChequeRecStatus.Pending, _
                                       -1, _
                                       -1, _
                                       -1, _
                                       ucFDate1.Value, _
                                       "دریافت چک", _
                                       ChequeRecD_gu) = False Then TransStatus = False
            End If

            '=================================================================================================================================================================================
            If TransStatus = True Then
                ' Only a cheque opened from a warehouse document gets a link row. Otherwise
                ' WhDocH_ID_ stays -1 and this step is skipped.
                If WhDocH_ID_ > 0 Then
                    Dim dbWh As New SR_DatabaseLayer.Salesroom.WhDocHChequeRecH(Trans, cn)
                    If dbWh.Insert_(WhDocH_ID_, RowID_ChequeRecH_, -1) = False Then TransStatus = False
                End If
            End If

            '=================================================================================================================================================================================
            '=================================================================================================================================================================================
            If TransStatus = True Then
                Dim dbAutoDoc As New SR_DatabaseLayer.Accounting.AutoDoc(Trans, cn)
                ' The accounting step runs in the same transaction, so if it fails the cheque rows
                ' written above are rolled back as well.
                If dbAutoDoc.ChequeRec_1(RowID_ChequeRecH_) = False Then TransStatus = False
            End If

            '=================================================================================================================================================================================
            If TransStatus = True Then
                Trans.Commit()
                retStatus = True
            Else
                Trans.Rollback()
                ClsGeneral.MsgLastError()
                retStatus = False
            End If

            '=================================================================================================================================================================================

        Catch ex As Exception
            ' An exception leaves retStatus False, so SaveData stops and the form keeps the
            ' entered values.
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function INSERT_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            ' The connection is closed in Finally on every path, whether the transaction was
            ' committed, rolled back or interrupted.
            cn.Close()
            Trans = Nothing
            cn.Dispose()
        End Try
        Return retStatus
    End Function
    ''' <summary>
    ''' Updates an existing cheque in one transaction, using the same step-by-step TransStatus
    ''' pattern as INSERT_. It updates the header fields, then the date of the first status row,
    ''' then runs the accounting step again for RowID_. The warehouse link is neither added nor
    ''' changed here.
    ''' </summary>
    Private Function UPDATE_() As Boolean
        Dim cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim retStatus As Boolean = False
        Dim TransStatus As Boolean = True
        Dim Trans As SqlClient.SqlTransaction

        Try
            cn.Open()
            Trans = cn.BeginTransaction
            '=================================================================================================================================================================================
            Dim dbChequeRecH As New SR_DatabaseLayer.Salesroom.ChequeRecH(Trans, cn)
            If TransStatus = True Then
                If dbChequeRecH.Update_(RowID_, _
                                             txtBankName.Text, _
                                        txtBranchName.Text, _
                                        txtAccountNumber.Text, _
                                        CType(txtPageSerial.Text, Int64), _
                                        CType(ucfPerson.ReturnId, Int64), _
                                        ucFDate1.Value, _
                                        ucFDate2.Value, _
                                        ucmChequePrice.Value, _
                                        txtRegard.Text, _
                                        txtRowDesc.Text) = False Then TransStatus = False
            End If

            If TransStatus = True Then
                Dim dbChequeRecD As New SR_DatabaseLayer.Salesroom.ChequeRecD(Trans, cn)
                ' Keeps the first status row's date in step with the edited FDate1, the same date
                ' INSERT_ gave it.
                If dbChequeRecD.Update_FirstStatus(RowID_, ucFDate1.Value) = False Then TransStatus = False
                dbChequeRecD = Nothing
            End If

            '=================================================================================================================================================================================
            If TransStatus = True Then
                Dim dbAutoDoc As New SR_DatabaseLayer.Accounting.AutoDoc(Trans, cn)
                If dbAutoDoc.ChequeRec_1(RowID_) = False Then TransStatus = False
            End If

            '=================================================================================================================================================================================
            If TransStatus = True Then
                Trans.Commit()
                retStatus = True
            Else
                Trans.Rollback()
                ClsGeneral.MsgLastError()
                retStatus = False
            End If

            '=================================================================================================================================================================================


        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function UPDATE_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            cn.Close()
            Trans = Nothing
            cn.Dispose()
        End Try
        Return retStatus
    End Function
    ''' <summary>
    ''' Copies the stored header of RowID_ into the controls for Update and View modes. When no row
    ''' is found, the controls keep their defaults. Null columns fall back to -1, empty text or
    ''' zero.
    ''' </summary>
    Private Sub SHOW_INFO_()
        Const SectionName As String = ClassFullName_ & "Sub SHOW_INFO_()"
        Try

            Dim dbChequeRec As New SR_DatabaseLayer.Salesroom.ChequeRecH
            Dim DT As New Data.DataTable
            DT = dbChequeRec.Select_By_RowID(RowID_)
            If DT.Rows.Count > 0 Then

                ' Setting the picker's ID selects the person. This runs after Set_ucf_Properties
                ' has already given the picker its where clause.
                ucfPerson.ID = CType(AmirLibrary.AmirValidation.Validating.GetNumericValue(DT.Rows.Item(0)("Person_ID"), -1), Double)


                ucFDate1.Value = AmirLibrary.AmirValidation.Validating.GetStringValue(DT.Rows.Item(0)("FDate1"), "")
                ucFDate2.Value = AmirLibrary.AmirValidation.Validating.GetStringValue(DT.Rows.Item(0)("FDate2"), "")

                txtBankName.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(DT.Rows.Item(0)("BankName"), "")
                txtBranchName.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(DT.Rows.Item(0)("BranchName"), "")
                txtAccountNumber.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(DT.Rows.Item(0)("AccountNumber"), "")
                txtPageSerial.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(DT.Rows.Item(0)("PageSerial"), "")

                ucmChequePrice.Value = AmirLibrary.AmirValidation.Validating.GetNumericValue(DT.Rows.Item(0)("ChequePrice"), 0)
                txtRegard.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(DT.Rows.Item(0)("Regard"), "")
                txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(DT.Rows.Item(0)("RowDesc"), "")
            End If
            DT.Dispose()
            dbChequeRec = Nothing
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, SectionName, Err.Description)
        Finally
        End Try
    End Sub
#End Region
#Region "FormsUtility"
    ''' <summary>
    ''' Sets up the form in a fixed order: field lengths, the person picker's filter, the
    ''' mode-specific fill, the View lock, the minimum size, then access and settings.
    ''' Set_ucf_Properties runs before the mode fill, so the picker's where clause is in place
    ''' before a person is assigned to it.
    ''' </summary>
    Private Sub FormLoadEvents()
        Const SectionName As String = ClassFullName_ & "Private Sub FormLoadEvents()"
        Try

            txtRegard.MaxLength = 500
            txtRowDesc.MaxLength = 500
            txtBankName.MaxLength = 100
            txtBranchName.MaxLength = 100
            txtAccountNumber.MaxLength = 100
            ' Fifteen digits keep the page serial inside Int64, which the parse in Validating_ and
            ' the casts in INSERT_ and UPDATE_ rely on.
            txtPageSerial.MaxLength = 15

            Set_ucf_Properties()
            Fill_Combo()

            Select Case FormMode_
                Case Enums.FrmNewEditModes.Insert
                    Me.Text = "افزودن چک دریافتی"
                    ' A new cheque defaults its first date to today's Persian date.
                    ucFDate1.Value = FarsiDate.strFarsiDate
                    Set_Person_ID_When_Called_From_Invoices()
                    Set_AutoComplete_Sourse()
                Case Enums.FrmNewEditModes.Update
                    Me.Text = "ویرایش چک دریافتی"
                    ' Save and New is disabled here because CLEAR_DATA_ keeps FormMode_ and
                    ' RowID_. A second save would therefore update the same row again.
                    Me.btnSaveAndNew.Enabled = False
                    SHOW_INFO_()
                    Set_AutoComplete_Sourse()
                Case Enums.FrmNewEditModes.View
                    Me.Text = "مشاهده چک دریافتی"
                    ucfPerson.ButtonEnabled = False
                    btnSaveAndClose.Enabled = False
                    btnSaveAndNew.Enabled = False
                    SHOW_INFO_()
            End Select

            SetFormModeProperties()

            ' The size after loading becomes the smallest allowed, so the form can be enlarged but
            ' not shrunk below its loaded layout.
            Me.MinimumSize = Me.Size

            SetUserAccess()
            LoadSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, SectionName, Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Only View mode changes anything. The text and money boxes become read-only with the Info
    ''' background and leave the tab order, the dates and person picker are disabled, and both save
    ''' buttons are hidden.
    ''' </summary>
    Private Sub SetFormModeProperties()
        Const SectionName As String = ClassFullName_ & "Private Sub SetFormModeProperties()"
        Try
            Select Case FormMode_
                Case Enums.FrmNewEditModes.View
                    txtRegard.ReadOnly = True
                    txtRowDesc.ReadOnly = True
                    txtAccountNumber.ReadOnly = True
                    txtBankName.ReadOnly = True
                    txtBranchName.ReadOnly = True
                    txtPageSerial.ReadOnly = True
                    ucmChequePrice.txtMoneyReadOnly = True
                    txtRegard.BackColor = SystemColors.Info
                    txtRowDesc.BackColor = SystemColors.Info
                    txtAccountNumber.BackColor = SystemColors.Info
                    txtBankName.BackColor = SystemColors.Info
                    txtBranchName.BackColor = SystemColors.Info
                    txtPageSerial.BackColor = SystemColors.Info
                    ucmChequePrice.txtMoneyBackColor = SystemColors.Info

                    txtRegard.TabStop = False
                    txtRowDesc.TabStop = False
                    txtAccountNumber.TabStop = False
                    txtBankName.TabStop = False
                    txtBranchName.TabStop = False
                    txtPageSerial.TabStop = False
                    ucmChequePrice.txtMoneyTabStop = False

                    ucFDate1.Enabled = False
                    ucFDate2.Enabled = False
                    ucfPerson.ButtonEnabled = False

                    btnSaveAndNew.Visible = False
                    btnSaveAndClose.Visible = False
                    ' The exit button takes the place of the hidden Save and New button, so no gap
                    ' is left where the save buttons were.
                    btnExit.Location = btnSaveAndNew.Location


            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, SectionName, Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Prepares for the next cheque after Save and New. Bank, branch, serial, account, amount,
    ''' texts and the second date are emptied, while the person and the first date stay. Several
    ''' cheques from the same payer and day can therefore be entered in a row. Focus returns to the
    ''' bank name.
    ''' </summary>
    Private Sub CLEAR_DATA_()
        txtBankName.Text = ""
        txtBranchName.Text = ""
        txtPageSerial.Text = ""
        txtAccountNumber.Text = ""
        txtRegard.Text = ""
        ucmChequePrice.Value = 0
        txtRowDesc.Text = ""
        ucFDate2.Value = ""


        txtBankName.Focus()
    End Sub
    Private Sub Fill_Combo()

    End Sub
    ''' <summary>
    ''' Builds the where clause that limits which persons the picker offers. Insert mode shows only
    ''' active persons, and Update mode also admits the person already stored on the cheque so an
    ''' inactive payer still loads. View mode keeps the always-true " (1=1) ". Example: a stored
    ''' Person_ID of 57 gives " (1=1)  AND ((IsActive = 1) OR (RowID = 57)) ".
    ''' </summary>
    Private Sub Set_ucf_Properties()
        Const SectionName As String = ClassFullName_ & "Sub Set_ucf_Properties()"
        Try
            Dim Person_ID_ As Int64 = -1

            If FormMode_ = Enums.FrmNewEditModes.Update Then
                Dim dbChequeRec As New SR_DatabaseLayer.Salesroom.ChequeRecH
                Dim DT As Data.DataTable
                DT = dbChequeRec.Select_By_RowID(RowID_)
                If DT.Rows.Count > 0 Then
                    ' If the row is missing, Person_ID_ stays -1, and the clause is built with
                    ' RowID = -1.
                    Person_ID_ = CType(AmirLibrary.AmirValidation.Validating.GetNumericValue(DT.Rows.Item(0)("Person_ID"), -1), Int64)
                End If
                DT.Dispose()
                dbChequeRec = Nothing
            End If

            Dim WhereClauseStr As String = " (1=1) "
            Select Case FormMode_
                Case Enums.FrmNewEditModes.Insert
                    WhereClauseStr &= " AND (IsActive = 1) " & vbNewLine
                Case Enums.FrmNewEditModes.Update
                    WhereClauseStr &= " AND ((IsActive = 1) OR (RowID = " & Person_ID_ & ")) " & vbNewLine
                Case Enums.FrmNewEditModes.View

                Case Else

            End Select

            With ucfPerson
                .ConnectionString = PublicVariables.CnString
                .WhereClause = WhereClauseStr
            End With

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, SectionName, Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' When the form is opened for a warehouse document, the payer is taken from that document and
    ''' the picker button is disabled. The new cheque is then tied to the same person as the link
    ''' row INSERT_ creates.
    ''' </summary>
    Private Sub Set_Person_ID_When_Called_From_Invoices()
        If WhDocH_ID_ <= 0 Then Exit Sub

        Dim DT2 As Data.DataTable
        Dim dbWhDocH As New SR_DatabaseLayer.Salesroom.WhDocH
        DT2 = dbWhDocH.Select_By_RowID(WhDocH_ID_)

        If DT2.Rows.Count > 0 Then
            ucfPerson.ID = CType(AmirLibrary.AmirValidation.Validating.GetNumericValue(DT2.Rows.Item(0)("Person_ID"), -1), Double)
            ucfPerson.ButtonEnabled = False
        End If
        DT2.Dispose()
        dbWhDocH = Nothing

    End Sub
    ''' <summary>
    ''' When autocomplete is switched on in the application settings, five text boxes each get
    ''' suggestions from their own ChequeRecH column: RowDesc, Regard, BankName, BranchName and
    ''' AccountNumber. The first column of each returned row becomes one suggestion. SuggestAppend
    ''' both lists the matches and completes the typed text.
    ''' </summary>
    Private Sub Set_AutoComplete_Sourse()

        Const SectionName As String = ClassFullName_ & "Sub Set_AutoComplete_Sourse()"
        Try

            If PublicVariables.AppSettings_.IsAutoCompleteActive = True Then
                Dim DT As New Data.DataTable
                DT = SR_DatabaseLayer.Salesroom.Functions.Get_AutoComplete("RowDesc", "ChequeRecH", "")
                Dim stringCollection As New AutoCompleteStringCollection()
                For i As Integer = 0 To DT.Rows.Count - 1
                    stringCollection.Add(DT.Rows(i).Item(0).ToString)
                Next

                With txtRowDesc
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = stringCollection
                End With
            End If


            '=========================================================================================================================================================================================================================
            If PublicVariables.AppSettings_.IsAutoCompleteActive = True Then
                Dim DT As New Data.DataTable
                DT = SR_DatabaseLayer.Salesroom.Functions.Get_AutoComplete("Regard", "ChequeRecH", "")
                Dim stringCollection As New AutoCompleteStringCollection()
                For i As Integer = 0 To DT.Rows.Count - 1
                    stringCollection.Add(DT.Rows(i).Item(0).ToString)
                Next

                With txtRegard
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = stringCollection
                End With
            End If


            '=========================================================================================================================================================================================================================
            If PublicVariables.AppSettings_.IsAutoCompleteActive = True Then
                Dim DT As New Data.DataTable
                DT = SR_DatabaseLayer.Salesroom.Functions.Get_AutoComplete("BankName", "ChequeRecH", "")
                Dim stringCollection As New AutoCompleteStringCollection()
                For i As Integer = 0 To DT.Rows.Count - 1
                    stringCollection.Add(DT.Rows(i).Item(0).ToString)
                Next

                With txtBankName
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = stringCollection
                End With
            End If

            '=========================================================================================================================================================================================================================
            If PublicVariables.AppSettings_.IsAutoCompleteActive = True Then
                Dim DT As New Data.DataTable
                DT = SR_DatabaseLayer.Salesroom.Functions.Get_AutoComplete("BranchName", "ChequeRecH", "")
                Dim stringCollection As New AutoCompleteStringCollection()
                For i As Integer = 0 To DT.Rows.Count - 1
                    stringCollection.Add(DT.Rows(i).Item(0).ToString)
                Next
                With txtBranchName
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = stringCollection
                End With
            End If


            '=========================================================================================================================================================================================================================
            If PublicVariables.AppSettings_.IsAutoCompleteActive = True Then
                Dim DT As New Data.DataTable
                DT = SR_DatabaseLayer.Salesroom.Functions.Get_AutoComplete("AccountNumber", "ChequeRecH", "")
                Dim stringCollection As New AutoCompleteStringCollection()
                For i As Integer = 0 To DT.Rows.Count - 1
                    stringCollection.Add(DT.Rows(i).Item(0).ToString)
                Next
                With txtAccountNumber
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = stringCollection
                End With
            End If

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, SectionName, Err.Description)
        End Try
    End Sub

    Private Sub LoadSettings()
        Const SectionName As String = ClassFullName_ & "Private Sub LoadSettings()"
        Try
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, SectionName, Err.Description)
        End Try
    End Sub
    Private Sub SaveSettings()
        Const SectionName As String = ClassFullName_ & "Sub SaveSettings()"
        Try
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, SectionName, Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Const SectionName As String = ClassFullName_ & "Private Sub SetUserAccess()"
        Try

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, SectionName, Err.Description)
        End Try
    End Sub

#End Region
#End Region
#Region "Constructor"
    ''' <summary>
    ''' LoadProductSettings changes button images, so it must run after InitializeComponent has
    ''' created the buttons.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'INITIALIZE COMPONENTS
        InitializeComponent()
        LoadProductSettings()
    End Sub
#End Region
#Region "Load Products Settings"
    ''' <summary>
    ''' Changes the three button images only for one product value. The other two listed products,
    ''' and any value not listed, keep the images set by the designer.
    ''' </summary>
    Public Sub LoadProductSettings()
        Const SectionName As String = ClassFullName_ & "Sub LoadProductSettings()"
        Try

            Dim ProductName_ As Enums.ProductName = PublicVariables.ProductName_
            Select Case ProductName_
                Case Enums.ProductName.Rahkar_2, Enums.ProductName.Rahkar_99
                Case Enums.ProductName.Melvetia_POS

                    btnSaveAndNew.Image = My.Resources.MelvetiaSkin_Save1
                    btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    btnExit.Image = My.Resources.MelvetiaSkin_Exit3
            End Select

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, SectionName, Err.Description)
        End Try
    End Sub
#End Region
End Class
#End Region
