' Form for entering, editing or viewing one paid cheque. On load it sets the lookup filters for
' person and bank account, then either fills defaults for a new entry or reads the stored
' ChequePayH row for edit and view. Choosing a bank account rebuilds the cheque book filter, and
' choosing a cheque book refills the page combo. Saving validates the inputs, then in one SQL
' transaction writes the header, its first ChequePayD status row, an optional WhDocHChequePayH
' link and the AutoDoc.ChequePay_1 entry, committing only when every step succeeds. Afterwards the
' form closes or clears for the next cheque and refreshes the grid of the form that opened it.
Imports SR_Common

'....................................................................................................
Public Class FrmNewChequePayH
    ''' <summary>
    ''' Prefix for every ErrorLog.WriteLog call in this class, so a logged entry names the class and
    ''' then the member that failed.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewChequePayH\"


    ''' <summary>
    ''' Set by the caller before the form is shown; FormLoadEvents, SetFormModeProperties, SaveData
    ''' and the filter builders all branch on it, so it must not change while the form is open.
    ''' </summary>
    Public FormMode_ As Enums.FrmNewEditModes = Enums.FrmNewEditModes.NewItem
    ''' <summary>
    ''' Key of the ChequePayH row being edited or viewed; it stays -1 for a new cheque. Besides
    ''' loading the row, it is passed to the duplicate-page check, the usable-page query and the
    ''' cheque book filter, so the record's own page is not counted as taken by another cheque.
    ''' </summary>
    Public RowID_ As Long = -1
    ''' <summary>
    ''' Form that opened this one; after a successful save its grid is refilled if it is a
    ''' FrmSelectChequePayH or FrmEditWhDocH_2 and is still visible.
    ''' </summary>
    Public CalledForm_ As Form = Nothing

    ''' <summary>
    ''' When greater than zero, a new cheque takes its person from this WhDocH row, locks the person
    ''' picker, and INSERT_ adds a WhDocHChequePayH row linking the two inside the same transaction.
    ''' </summary>
    Public WhDocH_ID_ As Long = -1
    '....................................................................................................
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            ' Closing raises FormClosing, which runs SaveSettings.
            Me.Close()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub
    '....................................................................................................
    Private Sub btnSaveAndNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndNew.Click
        SaveData(False)
    End Sub
    '....................................................................................................
    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        SaveData(True)
    End Sub
    '....................................................................................................
    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Me.SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    '....................................................................................................
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' PerformClick raises Click only for a button that can be selected, so F2 does nothing
            ' in edit mode, where Save and New is disabled, and neither F2 nor F3 does anything in
            ' read-only view, where both save buttons are disabled or hidden.
            Select Case e.KeyCode
                Case Keys.Escape
                    btnExit.PerformClick()
                Case Keys.F2
                    btnSaveAndNew.PerformClick()
                Case Keys.F3
                    btnSaveAndClose.PerformClick()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub
    '....................................................................................................
    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    '....................................................................................................
    Private Sub TextBoxes_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRegard.KeyDown, txtRowDesc.KeyDown
        ' Enter moves focus to the next control like Tab; SuppressKeyPress stops the key from also
        ' reaching the text box.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub
    '....................................................................................................
    Private Sub cboChequeBookPage_ID_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboChequeBookPage_ID.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")

        End Select
    End Sub
    '....................................................................................................
    Private Sub ucfBankAccount_selectedID_Changed() Handles ucfBankAccount.selectedID_Changed
        ' A cheque book belongs to one bank account, so the old choice is dropped, the cheque book
        ' filter is rebuilt from the new account, and the page list is emptied until a book is
        ' picked again.
        ucfChequeBook.ID = -1
        Set_ucf_Properties_ucfChequeBook()
        cboChequeBookPage_ID.DataSource = Nothing
    End Sub
    '....................................................................................................
    Private Sub ucfChequeBook_selectedID_Changed() Handles ucfChequeBook.selectedID_Changed
        ' Pages depend on the chosen cheque book, so the list is cleared and re-read for the new
        ' book.
        cboChequeBookPage_ID.DataSource = Nothing
        Fill_Combo_ChequeBookPage()
    End Sub
    '....................................................................................................
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)

        ' Nothing is written unless every input check passes; the first failing check has already
        ' shown its message and moved focus.
        If (Not Validating_()) Then Exit Sub

        Select Case FormMode_
            ' A failed insert or update leaves the form open with the entered data, so the user
            ' can correct it and save again; the closing, clearing and caller refresh below are
            ' skipped.
            Case Enums.FrmNewEditModes.NewItem : If (INSERT_() = False) Then Exit Sub
            Case Enums.FrmNewEditModes.EditItem : If (UPDATE_() = False) Then Exit Sub
            ' Read-only view writes nothing, but its save buttons are disabled and hidden, so this
            ' branch is not reached from the buttons or the F2 and F3 keys.
            Case Enums.FrmNewEditModes.RoViewItem
        End Select

        If (IsCloseAfterSave_ = True) Then
            Me.Close()
        Else
            ' After Save and New, FormMode_ stays NewItem and RowID_ stays -1, so the next save
            ' inserts another cheque.
            Me.CLEAR_DATA_()
        End If

        ' The caller is refreshed even after Me.Close, because closing this form does not affect
        ' the caller's fields; the visibility test skips a caller that has itself been hidden.
        If (IsNothing(CalledForm_) = False) Then
            If (TypeOf (CalledForm_) Is FrmSelectChequePayH) Then
                Dim frm_ As FrmSelectChequePayH = CalledForm_
                If (frm_.Visible) Then
                    frm_.Fill_Grid()

                    If (FormMode_ = Enums.FrmNewEditModes.EditItem) Then
                        ' Only in edit mode is RowID_ a real key, so only then is the caller's
                        ' grid moved back to the edited row after the refill.
                        frm_.GridEX1.Find(frm_.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, RowID_, -1, 1)
                    End If
                End If
            End If

            If (TypeOf (CalledForm_) Is FrmEditWhDocH_2) Then
                Dim frm_ As FrmEditWhDocH_2 = CalledForm_
                If (frm_.Visible) Then
                    frm_.Fill_Grid()
                End If
            End If
        End If
    End Sub
    '.................................................................................................... 
    Private Function Validating_() As Boolean

        Dim dTable_ As DataTable = Nothing
        ' Created without a transaction or connection; the reads here take place before INSERT_ or
        ' UPDATE_ opens its own transaction.
        Dim ChequePay_ = New SR_DatabaseLayer.Salesroom.ChequePayH

        'تغییر وضعیتت چک توسط کاربران دیگر
        dTable_ = ChequePay_.Select_By_RowID(RowID_)
        Dim ChequePayStatus_ = Enums.Fix_ChequePayStatus.UnConfirm
        ' The stored status is read before any input check so that a cheque whose status another
        ' user has changed since the form opened can be rejected at the end. When no row is found,
        ' the status stays UnConfirm and that check passes; a null status reads as -1.
        If dTable_.Rows.Count > 0 Then ChequePayStatus_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(dTable_.Rows(0).Item("Fix_ChequePayStatus_ID"), -1)
        dTable_.Dispose()

        ' Text is trimmed and inner runs of blanks are reduced, and the cleaned text is written
        ' back to the boxes so the user sees exactly what will be stored.
        txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRowDesc.Text.Trim)
        txtRegard.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRegard.Text.Trim)


        If (FormMode_ = Enums.FrmNewEditModes.NewItem) Then
            ' The demo build caps the ChequePayH table: with 19 rows a new cheque is still
            ' accepted, with 20 or more it is refused. Edits are not limited.
            If (PublicVariables.EXE_ = Enums.EXE.DemoVersion) Then
                Dim Wherestr As String = String.Format(" ")
                If (SR_DatabaseLayer.Salesroom.Functions.Get_RowCount("ChequePayH", Wherestr) >= 20) Then
                    AmirLibrary.Msg.Info("کاربر گرامی بدلیل محدودیت نسخه دمو ، امکان ادامه این عملیات وجود ندارد" & vbCrLf & _
                                         "جهت تهیه نسخه اصلی نرم افزار با شرکت تولید کننده نرم افزار تماس بگیرید" & vbCrLf & vbCrLf, "توجه")
                    Return False
                End If
            End If
        End If

        'گیرنده
        If (ucfPerson.ReturnId = -1) Then
            AmirLibrary.Msg.Err("گیرنده چک را انتخاب کنید", "خطا")
            ucfPerson.Focus()
            Return False
        End If

        'حساب بانکی
        If (ucfBankAccount.ReturnId = -1) Then
            AmirLibrary.Msg.Err("حساب بانکی را انتخاب کنید", "خطا")
            ucfBankAccount.Focus()
            Return False
        End If

        'دسته چک
        If (ucfChequeBook.ReturnId = -1) Then
            AmirLibrary.Msg.Err("دسته چک را انتخاب کنید", "خطا")
            ucfChequeBook.Focus()
            Return False
        End If

        'شماره چک
        If (cboChequeBookPage_ID.SelectedValue Is Nothing) Then
            AmirLibrary.Msg.Err("شماره چک را انتخاب کنید", "خطا")
            cboChequeBookPage_ID.Focus()
            Return False
        End If

        ' Test_Date returns an empty string for a valid Farsi date and otherwise the error
        ' message, which is shown as given; both the issue date and the due date must pass.
        If (AmirLibrary.FarsiDate.Test_Date(ucFDate1.Value) <> "") Then
            AmirLibrary.Msg.Err(AmirLibrary.FarsiDate.Test_Date(ucFDate1.Value), "خطا")
            ucFDate1.Focus()
            Return False
        End If

        If (AmirLibrary.FarsiDate.Test_Date(ucFDate2.Value) <> "") Then
            AmirLibrary.Msg.Err(AmirLibrary.FarsiDate.Test_Date(ucFDate2.Value), "خطا")
            ucFDate2.Focus()
            Return False
        End If

        ' Only negative amounts are refused; zero passes this check.
        If (ucmChequePrice.Value < 0) Then
            AmirLibrary.Msg.Err("مبالغ منفی قابل قبول نیستند", "خطا")
            ucmChequePrice.Focus()
            Return False
        End If

        'بررسی تکراری نبودن فیلدهای با ویژگی غیر تکراری
        If (ChequePay_.IsUnique_ChequeBookPage_ID(CType(cboChequeBookPage_ID.SelectedValue, Long), RowID_) = False) Then
            AmirLibrary.Msg.Err("این شماره چک قبلآ استفاده شده است", "خطا")
            cboChequeBookPage_ID.Focus()
            Return False
        End If

        'تغییر وضعیتت چک توسط کاربران دیگر
        If (ChequePayStatus_ <> Enums.Fix_ChequePayStatus.UnConfirm) Then
            AmirLibrary.Msg.Err("وضعیت چک توسط کاربر دیگری تغییر یافته است " & vbCrLf & "ادامه عملیات ممکن نیست", "خطا")
            Return False
        End If

        Return True
    End Function
    '.................................................................................................... 
    Private Function INSERT_() As Boolean
        ' IsSucceeded becomes True only after Commit, while blnRet tracks whether every step so
        ' far succeeded; once a step fails, the later steps are skipped and the whole transaction
        ' is rolled back.
        Dim IsSucceeded As Boolean = False
        Dim blnRet As Boolean = True

        ' A new connection is opened for every save, so the header, detail, link and accounting
        ' writes share one transaction and succeed or fail together.
        Dim cn_ As SqlClient.SqlConnection = New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim sqlTrans As SqlClient.SqlTransaction = Nothing

        Try
            cn_.Open()

            'Begine Tran
            sqlTrans = cn_.BeginTransaction
            '...................
            Dim ChequePayH_RowID As Long

            Dim ChequePay_ = New SR_DatabaseLayer.Salesroom.ChequePayH(sqlTrans, cn_)
            ' Two separate identifiers are generated before writing: one marks the new header row
            ' so its RowID can be found again, the other is stored with the detail row.
            Dim ChequePayH_UniqueIdentifier = SR_DatabaseLayer.Salesroom.Functions.Get_UniqueIdentifier
            Dim ChequePayD_UniqueIdentifier = SR_DatabaseLayer.Salesroom.Functions.Get_UniqueIdentifier

            ''.......... Insert IN ChequePayH 
            If (ChequePay_.Insert_( _
                    CType(cboChequeBookPage_ID.SelectedValue, Long), _
                    ucfPerson.ReturnId, _
                    ucFDate1.Value, _
                    ucFDate2.Value, _
                    ucmChequePrice.Value, _
                    txtRegard.Text, _
                    txtRowDesc.Text, _
                    ChequePayH_UniqueIdentifier _
                    ) = False) Then

                blnRet = False
            End If

            'پیدا کردن شناسه رکوردی که تازه وارد شده است
            ChequePayH_RowID = SR_DatabaseLayer.Salesroom.Functions.Get_RowID_By_UniqueIdentifierValue("ChequePayH", ChequePayH_UniqueIdentifier.ToString)

            ''.......... Insert IN ChequePayD 
            If (blnRet = True) Then

                Dim ChequePayD_ = New SR_DatabaseLayer.Salesroom.ChequePayD(sqlTrans, cn_)
                ' The first detail row records the cheque as UnConfirm on the issue date; UPDATE_
                ' later changes this row's date through Update_FirstStatus.
                If (ChequePayD_.Insert_( _
                    ChequePayH_RowID, _
                    Enums.Fix_ChequePayStatus.UnConfirm, _
                    ucFDate1.Value, _
                    "پرداخت چک", _
                    ChequePayD_UniqueIdentifier _
                    ) = False) Then

                    blnRet = False
                End If
            End If

            ''.......... Insert IN WhDocHChequePayH 

            If (blnRet = True) Then
                ' Only a cheque opened from a WhDocH gets a link row; for a stand-alone cheque
                ' WhDocH_ID_ is -1 and this step is skipped.
                If (WhDocH_ID_ > 0) Then
                    Dim WhDocHChequePayH_ = New SR_DatabaseLayer.Salesroom.WhDocHChequePayH(sqlTrans, cn_)
                    If (WhDocHChequePayH_.Insert_(WhDocH_ID_, ChequePayH_RowID) = False) Then

                        blnRet = False
                    End If
                End If
            End If
            ''....................
            'صدور سند حسابداری
            If (blnRet = True) Then
                Dim AutoDoc_ = New SR_DatabaseLayer.Accounting.AutoDoc(sqlTrans, cn_)
                ' ChequePay_1 builds the accounting entry for the header just written, using the
                ' same transaction, so a failure here also rolls back the cheque rows.
                If (AutoDoc_.ChequePay_1(ChequePayH_RowID) = False) Then
                    blnRet = False
                End If
            End If


            ''................
            If (blnRet = True) Then
                'Commit Tran
                sqlTrans.Commit()
                IsSucceeded = True
            Else
                'RollBack
                sqlTrans.Rollback()
                ' Shows the error recorded by whichever step returned False.
                ClsGeneral.MsgLastError()
                IsSucceeded = False
            End If


        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function INSERT_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            ' Runs on success, failure and exception. An exception skips Commit, is logged and
            ' shown, and leaves IsSucceeded False, so SaveData stops before closing or clearing.
            cn_.Close()
            sqlTrans = Nothing
            cn_.Dispose()
        End Try

        ' False after any failed step or exception, which makes SaveData keep the form open.
        Return IsSucceeded
    End Function
    '....................................................................................................
    Private Function UPDATE_() As Boolean
        Dim IsSucceeded As Boolean = False
        Dim blnRet As Boolean = True

        Dim cn_ As SqlClient.SqlConnection = New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim sqlTrans As SqlClient.SqlTransaction = Nothing

        Try
            cn_.Open()

            'Begine Tran
            sqlTrans = cn_.BeginTransaction
            '...................
            Dim ChequePay_ = New SR_DatabaseLayer.Salesroom.ChequePayH(sqlTrans, cn_)

            ''.......... Update In ChequePayH 
            If blnRet = True Then
                ' Only the header fields are changed; RowID_ identifies the row, and the unique
                ' identifier written at insert is left as it was.
                If (ChequePay_.Update_( _
                    RowID_, _
                    CType(cboChequeBookPage_ID.SelectedValue, Long), _
                    ucfPerson.ReturnId, _
                    ucFDate1.Value, _
                    ucFDate2.Value, _
                    ucmChequePrice.Value, _
                    txtRegard.Text, _
                    txtRowDesc.Text _
                    ) = False) Then

                    blnRet = False
                End If
            End If

            ''.......... Update In ChequePayD
            If (blnRet = True) Then
                Dim ChequePayD_ = New SR_DatabaseLayer.Salesroom.ChequePayD(sqlTrans, cn_)
                ' Keeps the first status row's date in step with an issue date changed on the
                ' form.
                If (ChequePayD_.Update_FirstStatus(RowID_, ucFDate1.Value) = False) Then
                    blnRet = False
                End If
                ChequePayD_ = Nothing
            End If
            ''..........
            'صدور سند حسابداری
            If (blnRet = True) Then
                Dim AutoDoc_ = New SR_DatabaseLayer.Accounting.AutoDoc(sqlTrans, cn_)
                ' Runs the same accounting routine as INSERT_ for the existing RowID_, so the
                ' entry reflects the edited amount, person and dates.
                If (AutoDoc_.ChequePay_1(RowID_) = False) Then
                    blnRet = False
                End If
            End If
            ''.......... 
            If (blnRet = True) Then
                'Commit Tran 
                sqlTrans.Commit()
                IsSucceeded = True
            Else
                'RollBack
                sqlTrans.Rollback()
                ClsGeneral.MsgLastError()
                IsSucceeded = False
            End If


        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function UPDATE_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            ' Runs on success, failure and exception, so the connection is always released; a
            ' thrown exception skips Commit and leaves IsSucceeded False.
            cn_.Close()
            sqlTrans = Nothing
            cn_.Dispose()
        End Try

        Return IsSucceeded
    End Function
    '....................................................................................................
    Private Sub SHOW_INFO_()

        Try
            Dim ChequePay_ = New SR_DatabaseLayer.Salesroom.ChequePayH
            Dim dTable_ As DataTable = New DataTable

            dTable_ = ChequePay_.Select_By_RowID(RowID_)

            ' With no matching row the fields keep the values they had, since no assignments are
            ' made.
            If (dTable_.Rows.Count > 0) Then

                txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dTable_.Rows(0).Item("RowDesc"), "")
                ucfPerson.ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(dTable_.Rows(0).Item("Person_ID"), -1)
                ' Parents are set before children: bank account, then cheque book, then page. The
                ' change handlers above reset the cheque book and page list when the account
                ' changes and refill the page list when the book changes, so another order could
                ' clear a value that was already loaded.
                ucfBankAccount.ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(dTable_.Rows(0).Item("BankAccount_ID"), -1)
                ucfChequeBook.ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(dTable_.Rows(0).Item("ChequeBook_ID"), -1)
                ' Setting SelectedValue picks the page only if it is present in the list filled
                ' for the chosen cheque book; a null key falls back to -1.
                cboChequeBookPage_ID.SelectedValue = AmirLibrary.AmirValidation.Validating.GetNumericValue(dTable_.Rows(0).Item("ChequeBookPage_ID"), -1)

                ucmChequePrice.Value = AmirLibrary.AmirValidation.Validating.GetNumericValue(dTable_.Rows(0).Item("ChequePrice"), 0)
                txtRegard.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dTable_.Rows(0).Item("Regard"), "")

                ' Dates are held as Farsi date strings; an empty stored value leaves the date
                ' control empty.
                ucFDate1.Value = AmirLibrary.AmirValidation.Validating.GetStringValue(dTable_.Rows(0).Item("FDate1"), "")
                ucFDate2.Value = AmirLibrary.AmirValidation.Validating.GetStringValue(dTable_.Rows(0).Item("FDate2"), "")

            End If
            dTable_.Dispose()
            ChequePay_ = Nothing

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub
    '....................................................................................................
    Private Sub FormLoadEvents()
        Try

            ' Limits typed input to 500 characters for both text fields.
            Me.txtRegard.MaxLength = 500
            Me.txtRowDesc.MaxLength = 500

            ' The picker filters must be in place before SHOW_INFO_ sets IDs, because in edit mode
            ' those filters also admit the stored person and account even when they are no longer
            ' active.
            Set_ucf_Properties()
            Fill_Combo()

            Select Case FormMode_
                Case Enums.FrmNewEditModes.NewItem
                    Me.Text = "افزودن چک پرداختی"
                    ' A new cheque defaults its issue date to today's Farsi date; the due date is
                    ' left for the user to fill in.
                    ucFDate1.Value = AmirLibrary.FarsiDate.strFarsiDate
                    Set_Person_ID_When_Called_From_Invoices()
                    Set_AutoComplete_Sourse()
                Case Enums.FrmNewEditModes.EditItem
                    Me.Text = "ویرایش چک پرداختی"
                    ' In edit mode only Save and Close stays available, since clearing the form
                    ' for a new entry would not suit an edit.
                    btnSaveAndNew.Enabled = False
                    SHOW_INFO_()
                    Set_AutoComplete_Sourse()
                Case Enums.FrmNewEditModes.RoViewItem
                    Me.Text = "مشاهده چک پرداختی"
                    ucfBankAccount.ButtonEnabled = False
                    ucfChequeBook.ButtonEnabled = False
                    ucfPerson.ButtonEnabled = False
                    cboChequeBookPage_ID.Enabled = False
                    btnSaveAndClose.Enabled = False
                    btnSaveAndNew.Enabled = False
                    SHOW_INFO_()
            End Select

            ' Runs after the mode switch so that read-only view also locks the text, amount and
            ' date fields and moves the Exit button.
            Me.SetFormModeProperties()

            ' The size after loading becomes the smallest size the user can shrink the form to.
            MinimumSize = Size

            SetUserAccess()
            LoadSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    '....................................................................................................
    Private Sub SetFormModeProperties()
        Try
            Select Case FormMode_
                Case Enums.FrmNewEditModes.RoViewItem
                    ' Fields are made read-only and tinted with the Info colour rather than
                    ' disabled, so their text stays readable; TabStop is cleared so Tab skips
                    ' them.
                    txtRegard.ReadOnly = True
                    txtRowDesc.ReadOnly = True
                    ucmChequePrice.txtMoneyReadOnly = True

                    txtRegard.BackColor = SystemColors.Info
                    txtRowDesc.BackColor = SystemColors.Info
                    ucmChequePrice.txtMoneyBackColor = SystemColors.Info

                    txtRegard.TabStop = False
                    txtRowDesc.TabStop = False
                    ucmChequePrice.txtMoneyTabStop = False

                    cboChequeBookPage_ID.Enabled = False
                    ucFDate1.Enabled = False
                    ucFDate2.Enabled = False

                    ucfBankAccount.ButtonEnabled = False
                    ucfChequeBook.ButtonEnabled = False
                    ucfPerson.ButtonEnabled = False

                    btnSaveAndNew.Visible = False
                    btnSaveAndClose.Visible = False

                    ' With both save buttons hidden, Exit takes the place of the first one.
                    btnExit.Location = btnSaveAndNew.Location

            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetFormModeProperties()", Err.Description)
        End Try
    End Sub
    '....................................................................................................
    Private Sub CLEAR_DATA_()
        ' Person, bank account, cheque book and issue date are kept, so several cheques for the
        ' same payee and cheque book can be entered in a row; only the per-cheque fields are
        ' reset.
        txtRegard.Text = ""
        ucmChequePrice.Value = 0
        ucFDate2.Value = ""

        txtRowDesc.Text = ""

        ' The page list is re-read after the save rather than kept from before.
        Fill_Combo_ChequeBookPage()
        cboChequeBookPage_ID.Focus()
    End Sub
    '....................................................................................................
    Private Sub Fill_Combo()
    End Sub
    '....................................................................................................
    Private Sub Fill_Combo_ChequeBookPage()

        ' The old source is dropped first so the combo does not keep rows from the previous cheque
        ' book if the query fails.
        cboChequeBookPage_ID.DataSource = Nothing

        Dim ChequeBookPage_ = New SR_DatabaseLayer.Salesroom.ChequeBookPage
        ' With no cheque book chosen, ReturnId is -1 and the query runs for that key; RowID_ and
        ' an empty text are the other arguments.
        Dim dTable As DataTable = ChequeBookPage_.Select_UsablePages(CType(ucfChequeBook.ReturnId, Long), RowID_, "")

        With cboChequeBookPage_ID
            .DataSource = dTable
            ' The combo shows each page's serial while SelectedValue carries the page RowID, which
            ' is what validation and saving store.
            .ValueMember = "RowID"
            .DisplayMember = "PageSerial"
        End With
        ChequeBookPage_ = Nothing

        ' When no pages are returned, the text left over from the previous book is cleared so no
        ' stale page number remains visible.
        If (cboChequeBookPage_ID.Items.Count = 0) Then
            cboChequeBookPage_ID.Text = ""
        End If

    End Sub
    '....................................................................................................
    Private Sub Set_ucf_Properties()

        Try

            ' Both hold -1 unless edit mode finds the stored row. Despite its name,
            ' ChequeBook_Bank_ holds the stored Person_ID and is used only in the person filter.
            Dim ChequeBook_Bank_ As Long = -1
            Dim ChequeBook_Account_ As Long = -1
            Dim WhereClause_ As String

            Dim dTable_ As DataTable
            If (FormMode_ = Enums.FrmNewEditModes.EditItem) Then
                Dim ChequePay_ = New SR_DatabaseLayer.Salesroom.ChequePayH
                dTable_ = ChequePay_.Select_By_RowID(RowID_)
                If (dTable_.Rows.Count > 0) Then
                    ChequeBook_Bank_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(dTable_.Rows(0).Item("Person_ID"), -1)
                    ChequeBook_Account_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(dTable_.Rows(0).Item("BankAccount_ID"), -1)
                End If
                dTable_.Dispose()
                ChequePay_ = Nothing
            End If

            '..............................................
            '.................. ucfPerson .................
            WhereClause_ = " (1=1) "
            Select Case FormMode_
                Case Enums.FrmNewEditModes.NewItem
                    WhereClause_ &= " AND (IsActive = 1) " & vbCrLf

                Case Enums.FrmNewEditModes.EditItem
                    WhereClause_ &= " AND ((IsActive = 1) OR (RowID = " & ChequeBook_Bank_ & ")) " & vbCrLf

                Case Enums.FrmNewEditModes.RoViewItem

            End Select

            With ucfPerson
                .ConnectionString = PublicVariables.CnString
                .WhereClause = WhereClause_
            End With

            '..............................................
            '.................. ucfBankAccount .................
            WhereClause_ = " (1=1) "
            Select Case FormMode_
                Case Enums.FrmNewEditModes.NewItem
                    WhereClause_ &= " AND (IsActive = 1) " & vbCrLf

                Case Enums.FrmNewEditModes.EditItem
                    WhereClause_ &= " AND ((IsActive = 1) OR (RowID = " & ChequeBook_Account_ & ")) " & vbCrLf

                Case Enums.FrmNewEditModes.RoViewItem

            End Select

            With ucfBankAccount
                .ConnectionString = PublicVariables.CnString
                .WhereClause = WhereClause_
            End With


        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try

    End Sub
    '....................................................................................................
    Private Sub Set_ucf_Properties_ucfChequeBook()

        ' Stays -1 outside edit mode, where no stored cheque book has to be admitted.
        Dim ChequeBook_ As Long = -1
        Dim WhereClause_ As String

        If (FormMode_ = Enums.FrmNewEditModes.EditItem) Then
            Dim ChequePay_ = New SR_DatabaseLayer.Salesroom.ChequePayH
            Dim dTable_ = ChequePay_.Select_By_RowID(RowID_)
            If (dTable_.Rows.Count > 0) Then
                ChequeBook_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(dTable_.Rows(0).Item("ChequeBook_ID"), -1)
            End If
            dTable_.Dispose()
            ChequePay_ = Nothing
        End If

        ' Admits only cheque books of the chosen account that still have at least one page that is
        ' not void and not used by another cheque. For example, a book with pages 1 to 3, where
        ' pages 1 and 2 are used by other cheques and page 3 is void, is left out. The join skips
        ' RowID_, so in edit mode the page of the cheque being edited counts as free; for a new
        ' cheque RowID_ is -1.
        WhereClause_ = " (BankAccount_ID = " & ucfBankAccount.ReturnId & ") "
        WhereClause_ &= "AND RowID IN " & vbCrLf
        WhereClause_ &= "(" & vbCrLf
        WhereClause_ &= "SELECT CBP.ChequeBook_ID" & vbCrLf
        WhereClause_ &= "FROM ChequeBookPage CBP" & vbCrLf
        WhereClause_ &= "LEFT JOIN ChequeBook CB ON CBP.ChequeBook_ID = CB.RowID" & vbCrLf
        WhereClause_ &= "LEFT JOIN ChequePayH CPH ON CPH.ChequeBookPage_ID = CBP.RowID AND CPH.RowID <> " & RowID_ & vbCrLf
        WhereClause_ &= "WHERE (CB.BankAccount_ID = " & ucfBankAccount.ReturnId & ")" & vbCrLf
        WhereClause_ &= "AND (CBP.IsVoid = 0)" & vbCrLf
        WhereClause_ &= "AND (CPH.RowID IS NULL)" & vbCrLf
        WhereClause_ &= "GROUP BY CBP.ChequeBook_ID" & vbCrLf
        WhereClause_ &= ")" & vbCrLf
        ' New cheques may use active cheque books only; edit mode also admits the book already
        ' stored on the cheque, even if it is inactive.
        Select Case FormMode_
            Case Enums.FrmNewEditModes.NewItem
                WhereClause_ &= " AND (IsActive = 1) " & vbCrLf

            Case Enums.FrmNewEditModes.EditItem
                WhereClause_ &= " AND ((IsActive = 1) OR (RowID = " & ChequeBook_ & ")) " & vbCrLf

            Case Enums.FrmNewEditModes.RoViewItem

        End Select

        With ucfChequeBook
            .ConnectionString = PublicVariables.CnString
            .WhereClause = WhereClause_
        End With

    End Sub
    '....................................................................................................
    Private Sub Set_Person_ID_When_Called_From_Invoices()
        ' Runs only for a new cheque opened with a WhDocH key: the payee is copied from that
        ' document and the picker is locked so the cheque cannot go to another person.
        If (WhDocH_ID_ > 0) Then
            Dim WhDocH_ = New SR_DatabaseLayer.Salesroom.WhDocH
            Dim dTable As DataTable = WhDocH_.Select_By_RowID(WhDocH_ID_)
            If (dTable.Rows.Count > 0) Then
                Me.ucfPerson.ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(dTable.Rows(0).Item("Person_ID"), -1)
                ucfPerson.ButtonEnabled = False
            End If
            dTable.Dispose()
            WhDocH_ = Nothing
        End If
    End Sub
    '....................................................................................................
    Private Sub Set_AutoComplete_Sourse()
        Try

            ' Suggestions are the values already stored in ChequePayH, the RowDesc column here and
            ' the Regard column below, taken from the first column of each returned row; nothing
            ' is set up when the setting is off.
            If (PublicVariables.AppSettings_.IsAutoCompleteActive) Then

                Dim AutoCompleteSourceDataTable_ As DataTable = New DataTable
                AutoCompleteSourceDataTable_ = SR_DatabaseLayer.Salesroom.Functions.Get_AutoComplete("RowDesc", "ChequePayH", "")

                Dim strAutoCompleteSourse_ As AutoCompleteStringCollection = New AutoCompleteStringCollection()
                Dim i_ As Integer
                For i_ = 0 To AutoCompleteSourceDataTable_.Rows.Count - 1
                    strAutoCompleteSourse_.Add(AutoCompleteSourceDataTable_.Rows(i_).Item(0).ToString)
                Next
                With txtRowDesc
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    ' SuggestAppend both lists matches and completes the text inline as the user
                    ' types.
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = strAutoCompleteSourse_
                End With
            End If
            '..........
            If (PublicVariables.AppSettings_.IsAutoCompleteActive) Then

                Dim AutoCompleteSourceDataTable_ As DataTable = New DataTable
                AutoCompleteSourceDataTable_ = SR_DatabaseLayer.Salesroom.Functions.Get_AutoComplete("Regard", "ChequePayH", "")

                Dim strAutoCompleteSourse_ As AutoCompleteStringCollection = New AutoCompleteStringCollection()
                Dim i_ As Integer
                For i_ = 0 To AutoCompleteSourceDataTable_.Rows.Count - 1
                    strAutoCompleteSourse_.Add(AutoCompleteSourceDataTable_.Rows(i_).Item(0).ToString)
                Next
                With txtRegard
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = strAutoCompleteSourse_
                End With
            End If
            '..........

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_AutoComplete_Sourse()", Err.Description)
        End Try
    End Sub
    '....................................................................................................
    Private Sub LoadSettings()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
    '....................................................................................................
    Private Sub SaveSettings()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
    '....................................................................................................
    Private Sub SetUserAccess()
        Try
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
    '....................................................................................................
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.LoadProductSettings()
    End Sub
    '....................................................................................................
    Sub LoadProductSettings()
        Try
            ' Only Melvetia_v1 changes anything here, giving the save and exit buttons that
            ' product's images; every other product keeps the designer images.
            Select Case PublicVariables.ProductName_

                Case Enums.ProductName.salesroom
                    Exit Select

                Case Enums.ProductName.Ladieswears
                    Exit Select


                Case Enums.ProductName.Melvetia_v1

                    Me.btnSaveAndNew.Image = My.Resources.MelvetiaSkin_Save1
                    Me.btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    Me.btnExit.Image = My.Resources.MelvetiaSkin_Exit3

                    Exit Select


            End Select


        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
    '....................................................................................................
End Class
'....................................................................................................
