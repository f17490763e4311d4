' Creates, edits or displays one SimpleDoc record for the document type in Fix_SimpleDocType_ID_.
' The record holds a number, a date, an amount, debtor and creditor accounts and two text fields.
' The caller sets the public fields and then shows the form; Load runs FormLoadEvents, which
' configures both account lookups for the type, fills the controls for the mode and applies
' permissions. Saving goes through SaveData: Validating_ checks the input, then INSERT_ or UPDATE_
' writes the row and its accounting entries in one SQL transaction, optionally refusing a result
' that leaves a coffer or bank account below zero. Afterwards the form closes or clears for the
' next entry, and a visible FrmSelectSimpleDoc caller is refreshed.
Imports SR_Common
Imports SR_Common.Enums
Imports SR_Common.PublicVariables
Imports SR_Common.ErrorLog
Imports SR_DatabaseLayer
Imports SR_DatabaseLayer.Salesroom
Imports AmirLibrary.AmirValidation

Public Class FrmNewSimpleDoc
    ''' <summary>
    ''' Prefix joined to every method name written to ErrorLog, so each logged entry points back to
    ''' this form and method.
    ''' </summary>
    Const ClassFullName_ As String = "ValroBex\Public Class FrmNewSimpleDoc\"

    ''' <summary>
    ''' Chooses new, edit or show behaviour. Almost every method reads it, so the caller must set it
    ''' before the form loads.
    ''' </summary>
    Public FormMode_ As FrmNewEditModes = FrmNewEditModes.NewMode

    ''' <summary>
    ''' Row key of the document being edited or shown. It stays -1 for a new document and is passed
    ''' as -1 to the uniqueness check in that case.
    ''' </summary>
    Public RowID_ As Int64 = -1
    ''' <summary>
    ''' Form that opened this one. SaveData refreshes its grid only when it is a visible
    ''' FrmSelectSimpleDoc; any other form, or Nothing, gets no refresh.
    ''' </summary>
    Public CalledForm_ As Form = Nothing
    ''' <summary>
    ''' Document type, which must be set before Load. It decides the lookup tables, labels, picture,
    ''' balance checks and permission handling, and it scopes the number sequence, the uniqueness
    ''' check and the demo row count.
    ''' </summary>
    Public Fix_SimpleDocType_ID_ As Fix_SimpleDocType = Nothing

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Save &amp; New keeps the form open: SaveData(False) clears the inputs after a successful
    ''' write instead of closing.
    ''' </summary>
    Private Sub btnSaveAndNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveAndNew.Click
        SaveData(False)
    End Sub

    Private Sub btnSaveAndClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveAndClose.Click
        ' Save & Close: SaveData(True) closes the form only after validation and the database
        ' write both succeed.
        SaveData(True)
    End Sub

    ''' <summary>
    ''' FormClosing fires however the form is closed, including the Me.Close calls in SaveData and
    ''' btnExit_Click.
    ''' </summary>
    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The shortcuts go through PerformClick, which raises Click only on a button that can be
    ''' selected. So F2 does nothing in edit mode, where Save &amp; New is disabled, and F2 and F3
    ''' do nothing in show mode, where both save buttons are hidden.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    Me.btnExit.PerformClick()
                Case Keys.F2
                    Me.btnSaveAndNew.PerformClick()
                Case Keys.F3
                    Me.btnSaveAndClose.PerformClick()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' All setup runs from FormLoadEvents. An exception there is only logged, so the form still
    ''' opens with whatever setup had finished.
    ''' </summary>
    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Enter in these three text boxes acts like Tab and moves focus to the next control. Marking
    ''' the key handled and suppressed keeps it from reaching the box itself.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDocNo.KeyDown, txtRowDesc.KeyDown, txtRegard.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub

#Region "SaveData"
    ''' <summary>
    ''' Nothing is written unless Validating_ passes, and the close or clear happens only after a
    ''' successful write. In show mode neither write branch runs. Me.Close does not end this method,
    ''' so the caller refresh below still runs after the form closes.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        If Not Me.Validating_() Then Exit Sub
        Select Case Me.FormMode_
            Case FrmNewEditModes.NewMode
                If Not Me.INSERT_() Then Exit Sub
            Case FrmNewEditModes.EditMode
                If Not Me.UPDATE_() Then Exit Sub
        End Select
        If IsCloseAfterSave_ Then
            Me.Close()
        Else
            Me.CLEAR_DATA_()
        End If
        ' The caller's grid is reloaded only if that form is still visible. In edit mode the grid
        ' is then searched for RowID_ so the edited row is current again after Fill_Grid reloads
        ' the data.
        If Not IsNothing(Me.CalledForm_) Then
            If TypeOf Me.CalledForm_ Is FrmSelectSimpleDoc Then
                Dim objFrmSelectSimpleDoc As FrmSelectSimpleDoc = CType(Me.CalledForm_, FrmSelectSimpleDoc)
                If objFrmSelectSimpleDoc.Visible Then
                    objFrmSelectSimpleDoc.Fill_Grid()
                    If Me.FormMode_ = Enums.FrmNewEditModes.EditMode Then
                        objFrmSelectSimpleDoc.GridEX1.Find(objFrmSelectSimpleDoc.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, Me.RowID_, -1, 1)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, which shows a message, focuses
    ''' the offending control and returns False. The three text boxes are first rewritten with their
    ''' trimmed and GetRemoveExtraBlank-processed values, so the checks and the later save use the
    ''' same text.
    ''' </summary>
    Private Function Validating_() As Boolean
        Dim objSimpleDoc As New SimpleDoc()

        Me.txtDocNo.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(Me.txtDocNo.Text.Trim())
        Me.txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(Me.txtRowDesc.Text.Trim())
        Me.txtRegard.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(Me.txtRegard.Text.Trim())

        ' Demo build limit, applied only in new mode. Once SimpleDoc already holds 20 rows of this
        ' type, every further insert is refused (a count of 19 still allows one more). Edits are
        ' not limited.
        If Me.FormMode_ = FrmNewEditModes.NewMode AndAlso PublicVariables.EXE_ = EXE.SalesroomDemo Then
            Dim strWhereClause As String = " AND (Fix_SimpleDocType_ID = " & CType(Me.Fix_SimpleDocType_ID_, Int32) & ") "
            If Functions.Get_RowCount("SimpleDoc", strWhereClause) >= 20 Then
                AmirLibrary.Msg.Info("کاربر گرامی بدلیل محدودیت نسخه دمو ، امکان ادامه این عملیات وجود ندارد" + vbNewLine + "جهت تهیه نسخه اصلی نرم افزار با شرکت تولید کننده نرم افزار تماس بگیرید" + vbNewLine + vbNewLine, "توجه")
                Return False
            End If
        End If

        ' The number must be present, numeric and not negative. "" and "A1" are rejected and "-3"
        ' fails the sign test, while "0" and "12" pass. The text box MaxLength of 10 caps its
        ' length.
        If Me.txtDocNo.Text.Trim = "" Then
            AmirLibrary.Msg.Err("شماره را وارد کنید", "خطا")
            Me.txtDocNo.Focus()
            Return False
        End If
        If Not IsNumeric(Me.txtDocNo.Text) Then
            AmirLibrary.Msg.Err("شماره صحیح نمی باشد", "خطا")
            Me.txtDocNo.Focus()
            Return False
        End If
        If CType(Me.txtDocNo.Text, Double) < 0 Then
            AmirLibrary.Msg.Err("شماره صحیح نمی باشد", "خطا")
            Me.txtDocNo.Focus()
            Return False
        End If

        ' A ReturnId below zero means no account is chosen, since the lookups use -1 as empty. The
        ' debtor is checked before the creditor, so at most one of these messages appears.
        If Me.ucfAccID_Debtor.ReturnId < 0 Then
            AmirLibrary.Msg.Err(Me.lblAccID_Debtor.Text + " را انتخاب کنید", "خطا")
            Me.ucfAccID_Debtor.Focus()
            Return False
        ElseIf Me.ucfAccID_Creditor.ReturnId < 0 Then
            AmirLibrary.Msg.Err(Me.lblAccID_Creditor.Text + " را انتخاب کنید", "خطا")
            Me.ucfAccID_Creditor.Focus()
            Return False
        End If


        ' The number must be unique within the document type. RowID_ is passed along, and it is -1
        ' for a new document.
        If Not objSimpleDoc.IsUnique_DocNo(Me.txtDocNo.Text.Trim, Me.Fix_SimpleDocType_ID_, Me.RowID_) Then
            AmirLibrary.Msg.Err("شماره تکراری می باشد", "خطا")
            Me.txtDocNo.Focus()
            Return False
        End If

        ' Test_Date returns an empty string for an acceptable date; otherwise the string it
        ' returns is shown as the error. It is called a second time to get that text.
        If Not AmirLibrary.FarsiDate.Test_Date(Me.ucFDate.Value) = "" Then
            AmirLibrary.Msg.Err(AmirLibrary.FarsiDate.Test_Date(Me.ucFDate.Value), "خطا")
            Me.ucFDate.Focus()
            Return False
        End If

        ' Together with the next check, only amounts above zero get through: 0 and -5 are both
        ' refused, each with its own message.
        If Me.ucmDocPrice.Value = 0 Then
            AmirLibrary.Msg.Err("مبلغ سند صحیح نیست", "خطا")
            Me.ucmDocPrice.Focus()
            Return False
        End If

        If Me.ucmDocPrice.Value < 0 Then
            AmirLibrary.Msg.Err("مبالغ منفی قابل قبول نیستند", "خطا")
            Me.ucmDocPrice.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Inserts the document and its accounting entries on one connection and transaction. Each step
    ''' runs only while IsSuccess_ is still True, and the transaction is committed only when every
    ''' step succeeded; otherwise it is rolled back and the last error is reported. Returns True
    ''' only after a commit. An exception is logged and reported, and RES_ stays False.
    ''' </summary>
    Private Function INSERT_() As Boolean
        Dim RES_ As Boolean = False
        Dim IsSuccess_ As Boolean = True

        Dim Cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim tr As SqlClient.SqlTransaction


        Try
            Cn.Open()
            tr = Cn.BeginTransaction

            ' This SimpleDoc instance gets the transaction and connection, so its insert joins the
            ' transaction that is committed or rolled back below.
            Dim objSimpleDoc As New SimpleDoc(tr, Cn)

            ' SimpleDoc Insert -------------------------------------------------------------
            Dim SimpleDocID_ As Int64
            ' A new GUID is stored with the row so the RowID of the inserted row can be looked up
            ' afterwards by that value.
            Dim strUniqueIdentifier As System.Guid = Functions.Get_UniqueIdentifier()
            SimpleDocID_ = -1
            If IsSuccess_ Then
                If Not objSimpleDoc.Insert_(Me.Fix_SimpleDocType_ID_, Me.txtDocNo.Text, Me.ucFDate.Value, Me.ucmDocPrice.Value, Me.ucfAccID_Debtor.ReturnId, Me.ucfAccID_Creditor.ReturnId, Me.txtRegard.Text, Me.txtRowDesc.Text, strUniqueIdentifier) Then
                    IsSuccess_ = False
                End If
            End If

            ' The RowID found through the GUID is the key that AutoDoc.SimpleDoc receives to build
            ' the accounting entries for this document.
            SimpleDocID_ = Functions.Get_RowID_By_UniqueIdentifierValue("SimpleDoc", strUniqueIdentifier.ToString)

            If IsSuccess_ Then
                ' AutoDoc shares the same transaction, so its entries are committed or rolled back
                ' together with the document row.
                Dim objAutoDoc As New Accounting.AutoDoc(tr, Cn)
                If Not objAutoDoc.SimpleDoc(SimpleDocID_) Then
                    IsSuccess_ = False
                End If
            End If

            'PreventNegateCoffer Validating
            If IsSuccess_ AndAlso PublicVariables.AppSettings_.PreventNegateCoffer Then
                ' Coffer check, active only when PreventNegateCoffer is set. The empty first Case
                ' lists the types whose creditor lookup is a Coffer in Set_ucf_Properties; any
                ' other type jumps past the check through Case Else.
                Select Case Me.Fix_SimpleDocType_ID_
                    Case Fix_SimpleDocType.Buy_Offline, Fix_SimpleDocType.Cash_Disbursement, Fix_SimpleDocType.Online_Paying, Fix_SimpleDocType.Expenses_Cash_Disbursement
                    Case Else : GoTo SkipPreventNegateCoffer
                End Select
                ' Reads the remainder of the chosen creditor coffer after the writes above. A
                ' remainder below zero, for example -300, fails the save and sets the message that
                ' is shown after the rollback; exactly 0 passes.
                Dim decLastRemainderAcc2 As Decimal = Functions.Get_LastRemainderAcc2(Fix_Acc2Type.Coffer, ucfAccID_Creditor.ReturnId, RemainderType.All_Remainder)

                If decLastRemainderAcc2 < 0 Then
                    IsSuccess_ = False
                    PublicVariables.LastErrorDesc_ = "موجودی صندوق کافی نمی باشد"
                End If
            End If

SkipPreventNegateCoffer:

            'PreventNegateBankAccount Validating
            If IsSuccess_ AndAlso PublicVariables.AppSettings_.PreventNegateBankAccount Then
                ' Same pattern for bank accounts when PreventNegateBankAccount is set. These three
                ' types use a BankAccount table for the creditor lookup.
                Select Case Me.Fix_SimpleDocType_ID_
                    Case Fix_SimpleDocType.Online_Receipt, Fix_SimpleDocType.Cheque_Receipt, Fix_SimpleDocType.BankAccs_Tranc_DeptorOrCreditor
                    Case Else : GoTo SkipPreventNegateBankAccount
                End Select
                Dim decLastRemainderAcc2 As Decimal = Functions.Get_LastRemainderAcc2(Fix_Acc2Type.BankAccount, ucfAccID_Creditor.ReturnId, RemainderType.All_Remainder)

                If decLastRemainderAcc2 < 0 Then
                    IsSuccess_ = False
                    PublicVariables.LastErrorDesc_ = "موجودی حساب بانکی کافی نمی باشد"
                End If
            End If

SkipPreventNegateBankAccount:


            If IsSuccess_ Then
                tr.Commit()
                RES_ = True
            Else
                ' On failure LastErrorDesc_ already holds the reason set by a failed step or a
                ' balance check, and MsgLastError is called after the rollback.
                tr.Rollback()
                ClsGeneral.MsgLastError()
                RES_ = False
            End If


        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Function INSERT_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            ' Runs on every path, so the connection is closed and disposed even after an
            ' exception.
            Cn.Close()
            tr = Nothing
            Cn.Dispose()
        End Try

        Return RES_
    End Function

    ''' <summary>
    ''' Works like INSERT_, but updates the existing row RowID_ and rebuilds its accounting entries
    ''' with that key. The type is not passed because an update does not change it. The balance
    ''' checks and the commit or rollback handling match INSERT_.
    ''' </summary>
    Private Function UPDATE_() As Boolean
        Dim RES_ As Boolean = False
        Dim IsSuccess_ As Boolean = True

        Dim Cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim tr As SqlClient.SqlTransaction


        Try
            Cn.Open()
            tr = Cn.BeginTransaction

            Dim objSimpleDoc As New SimpleDoc(tr, Cn)

            If IsSuccess_ Then
                If Not objSimpleDoc.Update_(Me.RowID_, Me.txtDocNo.Text, Me.ucFDate.Value, Me.ucmDocPrice.Value, Me.ucfAccID_Debtor.ReturnId, Me.ucfAccID_Creditor.ReturnId, Me.txtRegard.Text, Me.txtRowDesc.Text) Then
                    IsSuccess_ = False
                End If
            End If

            If IsSuccess_ Then
                Dim objAutoDoc As New Accounting.AutoDoc(tr, Cn)
                ' No GUID lookup is needed here, since the row key is already known from RowID_.
                If Not objAutoDoc.SimpleDoc(Me.RowID_) Then
                    IsSuccess_ = False
                End If
            End If

            'PreventNegateCoffer Validating
            If IsSuccess_ AndAlso PublicVariables.AppSettings_.PreventNegateCoffer Then
                Select Case Me.Fix_SimpleDocType_ID_
                    Case Fix_SimpleDocType.Buy_Offline, Fix_SimpleDocType.Cash_Disbursement, Fix_SimpleDocType.Online_Paying, Fix_SimpleDocType.Expenses_Cash_Disbursement
                    Case Else : GoTo SkipPreventNegateCoffer
                End Select
                Dim decLastRemainderAcc2 As Decimal = Functions.Get_LastRemainderAcc2(Fix_Acc2Type.Coffer, ucfAccID_Creditor.ReturnId, RemainderType.All_Remainder)

                If decLastRemainderAcc2 < 0 Then
                    IsSuccess_ = False
                    PublicVariables.LastErrorDesc_ = "موجودی صندوق کافی نمی باشد"
                End If
            End If

' Labels are local to each procedure, so these names do not clash with the ones in INSERT_.
SkipPreventNegateCoffer:

            'PreventNegateBankAccount Validating
            If IsSuccess_ AndAlso PublicVariables.AppSettings_.PreventNegateBankAccount Then
                Select Case Me.Fix_SimpleDocType_ID_
                    Case Fix_SimpleDocType.Online_Receipt, Fix_SimpleDocType.Cheque_Receipt, Fix_SimpleDocType.BankAccs_Tranc_DeptorOrCreditor
                    Case Else : GoTo SkipPreventNegateBankAccount
                End Select
                Dim decLastRemainderAcc2 As Decimal = Functions.Get_LastRemainderAcc2(Fix_Acc2Type.BankAccount, ucfAccID_Creditor.ReturnId, RemainderType.All_Remainder)

                If decLastRemainderAcc2 < 0 Then
                    IsSuccess_ = False
                    PublicVariables.LastErrorDesc_ = "موجودی حساب بانکی کافی نمی باشد"
                End If
            End If

SkipPreventNegateBankAccount:

            If IsSuccess_ Then
                tr.Commit()
                RES_ = True
            Else
                tr.Rollback()
                ClsGeneral.MsgLastError()
                RES_ = False
            End If


        Catch ex As Exception
            ' An exception skips the commit, and RES_ stays False, so SaveData neither closes nor
            ' clears the form.
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Function UPDATE_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            Cn.Close()
            tr = Nothing
            Cn.Dispose()
        End Try

        Return RES_
    End Function
#End Region

#Region "Form Load"

    ''' <summary>
    ''' Loads row RowID_ into the controls. Missing values fall back to "" for text, 0 for the
    ''' amount and -1 (no selection) for the accounts. If no row is found the controls keep their
    ''' current values, and errors are only logged.
    ''' </summary>
    Private Sub SHOW_INFO_()
        Try
            Dim objSimpleDoc As New SimpleDoc()
            Dim dt As New DataTable()

            dt = objSimpleDoc.Select_By_RowID(Me.RowID_)

            If dt.Rows.Count > 0 Then
                Me.txtDocNo.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt.Rows(0)("DocNo"), "")
                Me.ucFDate.Value = AmirLibrary.AmirValidation.Validating.GetStringValue(dt.Rows(0)("FDate"), "")
                Me.txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt.Rows(0)("RowDesc"), "")
                Me.txtRegard.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt.Rows(0)("Regard"), "")
                Me.ucmDocPrice.Value = AmirLibrary.AmirValidation.Validating.GetNumericValue(dt.Rows(0)("DocPrice"), 0)
                ' Setting ID on the lookups depends on Set_ucf_Properties having already
                ' configured their tables, which FormLoadEvents does first.
                Me.ucfAccID_Debtor.ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(dt.Rows(0)("AccID_Debtor"), -1)
                Me.ucfAccID_Creditor.ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(dt.Rows(0)("AccID_Creditor"), -1)
            End If
            dt.Dispose()
            objSimpleDoc = Nothing
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the form in a fixed order. The lookups are configured before SHOW_INFO_ assigns
    ''' account IDs to them, and mode-specific values come next. SetFormModeProperties then locks
    ''' the controls in show mode, and SetUserAccess runs last so its permission results override
    ''' any ButtonEnabled set earlier.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            Me.txtDocNo.MaxLength = 10
            Me.txtRegard.MaxLength = 500
            Me.txtRowDesc.MaxLength = 500

            Me.Set_ucf_Properties()

            Me.Fill_Combo()

            Select Case Me.FormMode_
                Case FrmNewEditModes.NewMode
                    Me.Text = "امور مالی - افزودن"
                    ' A new document starts with the current date string and the next number for
                    ' its type.
                    Me.ucFDate.Value = AmirLibrary.FarsiDate.strFarsiDate
                    Me.Show_NewDocNo()
                    Me.Set_AutoComplete_Sourse()
                Case FrmNewEditModes.EditMode
                    Me.Text = "امور مالی - ویرایش"
                    ' Save & New is disabled in edit mode because CLEAR_DATA_ would leave the form
                    ' in edit mode with RowID_ still set.
                    Me.btnSaveAndNew.Enabled = False
                    Me.SHOW_INFO_()
                    Me.Set_AutoComplete_Sourse()
                Case FrmNewEditModes.ShowMode
                    Me.Text = "امور مالی - مشاهده"
                    Me.btnSaveAndClose.Enabled = False
                    Me.btnSaveAndNew.Enabled = False
                    ' In show mode both lookup buttons are disabled here; SetUserAccess skips show
                    ' mode, so they stay disabled.
                    Me.ucfAccID_Debtor.ButtonEnabled = False
                    Me.ucfAccID_Creditor.ButtonEnabled = False
                    Me.SHOW_INFO_()
                Case Else
            End Select

            Me.SetFormModeProperties()

            ' The size the form has after loading becomes its minimum size.
            MinimumSize = Size

            LoadSettings()
            SetUserAccess()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Only show mode changes anything here. The inputs become read-only, tinted and skipped by
    ''' Tab, both save buttons are hidden, and btnExit moves into the Save &amp; New position.
    ''' </summary>
    Private Sub SetFormModeProperties()
        Try
            Select Case Me.FormMode_
                Case FrmNewEditModes.ShowMode
                    Me.txtDocNo.ReadOnly = True
                    Me.txtRowDesc.ReadOnly = True
                    Me.txtRegard.ReadOnly = True
                    Me.ucmDocPrice.txtMoneyReadOnly = True

                    Me.txtDocNo.BackColor = SystemColors.Info
                    Me.txtRowDesc.BackColor = SystemColors.Info
                    Me.txtRegard.BackColor = SystemColors.Info
                    Me.ucmDocPrice.txtMoneyBackColor = SystemColors.Info

                    Me.txtDocNo.TabStop = False
                    Me.txtRowDesc.TabStop = False
                    Me.txtRegard.TabStop = False
                    Me.ucmDocPrice.txtMoneyTabStop = False

                    Me.ucfAccID_Creditor.ButtonEnabled = False
                    Me.ucfAccID_Debtor.ButtonEnabled = False
                    Me.ucFDate.Enabled = False

                    Me.btnSaveAndNew.Visible = False
                    Me.btnSaveAndClose.Visible = False
                    Me.btnExit.Location = Me.btnSaveAndNew.Location

                Case Else
            End Select


        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub SetFormModeProperties()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Configures both account lookups for the document type: table, key, code and description
    ''' fields, captions and a WHERE clause. In edit mode the saved debtor and creditor IDs are read
    ''' first, so those accounts stay selectable even when the filters would exclude them.
    ''' </summary>
    Private Sub Set_ucf_Properties()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Sub Set_ucf_Properties()", Err.Description)
        End Try


        ' Both clauses start as the always-true " (1=1) " so every later part can be appended
        ' starting with AND. In show mode nothing is appended.
        Dim strAccID_DebtorWhere As String = " (1=1) "
        Dim strAccID_CreditorWhere As String = " (1=1) "
        Me.ucfAccID_Debtor.ConnectionString = PublicVariables.CnString
        Me.ucfAccID_Creditor.ConnectionString = PublicVariables.CnString

        Dim RowID_Debtor As Int64 = -1
        Dim RowID_Creditor As Int64 = -1

        If Me.FormMode_ = FrmNewEditModes.EditMode Then
            Dim objSimpleDoc As New SimpleDoc()
            Dim dt As DataTable = objSimpleDoc.Select_By_RowID(Me.RowID_)

            If dt.Rows.Count > 0 Then
                RowID_Debtor = AmirLibrary.AmirValidation.Validating.GetNumericValue(dt.Rows(0)("AccID_Debtor"), -1)
                RowID_Creditor = AmirLibrary.AmirValidation.Validating.GetNumericValue(dt.Rows(0)("AccID_Creditor"), -1)
            End If
            dt.Dispose()
            objSimpleDoc = Nothing
        End If

        ' Types not listed leave the lookup tables unset, but the IsActive filter below is still
        ' appended.
        Select Case Me.Fix_SimpleDocType_ID_
            Case Fix_SimpleDocType.Cash_Resipt
                Me.lblAccID_Debtor.Text = "صندوق"
                With Me.ucfAccID_Debtor
                    .TableName = "Coffer"
                    .FieldId = "RowID"
                    .FieldCode = "RowName"
                    .FieldDesc = "RowName"
                    .FieldCodeCaption = "کد سیستمی صندوق"
                    .FieldDescCaption = "نام صندوق"

                    ' The coffer side defaults to the user's Coffer_ID setting. When that is above
                    ' zero, the lookup is taken out of the Tab order, and CLEAR_DATA_ then keeps
                    ' the choice between entries.
                    .ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(PublicVariables.AppUserSettings_.Coffer_ID, -1)
                    If .ID > 0 Then
                        .TabStop = False
                    End If
                End With
                Me.lblAccID_Creditor.Text = "پرداخت کننده"
                With Me.ucfAccID_Creditor
                    .TableName = "Person"
                    .FieldId = "RowID"
                    .FieldCode = "RowCode"
                    .FieldDesc = "RowName"
                    .FieldCodeCaption = "کد شخص"
                    .FieldDescCaption = "نام شخص"
                End With
            Case Fix_SimpleDocType.Buy_Offline
                Me.lblAccID_Debtor.Text = "دریافت کننده"
                With Me.ucfAccID_Debtor
                    .TableName = "Person"
                    .FieldId = "RowID"
                    .FieldCode = "RowCode"
                    .FieldDesc = "RowName"
                    .FieldCodeCaption = "کد شخص"
                    .FieldDescCaption = "نام شخص"
                End With
                Me.lblAccID_Creditor.Text = "صندوق"
                With Me.ucfAccID_Creditor
                    .TableName = "Coffer"
                    .FieldId = "RowID"
                    .FieldCode = "RowName"
                    .FieldDesc = "RowName"
                    .FieldCodeCaption = "کد سیستمی صندوق"
                    .FieldDescCaption = "نام صندوق"

                    .ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(PublicVariables.AppUserSettings_.Coffer_ID, -1)
                    If .ID > 0 Then
                        .TabStop = False
                    End If
                End With
            Case Fix_SimpleDocType.Cash_Disbursement
                Me.lblAccID_Debtor.Text = "برداشت کننده"

                Select Case FormMode_
                    Case FrmNewEditModes.NewMode
                        ' For a new document the debtor person is restricted to Fix_PersonType_ID
                        ' 1, 5 or 6. In edit mode the saved person RowID_Debtor is also allowed.
                        strAccID_DebtorWhere &= "AND (Fix_PersonType_ID IN(1,5,6))" & vbNewLine
                    Case FrmNewEditModes.EditMode
                        strAccID_DebtorWhere &= " AND ((Fix_PersonType_ID IN(1,5,6)) OR (RowID = " & RowID_Debtor & ")) " & vbNewLine
                End Select

                With Me.ucfAccID_Debtor
                    .TableName = "Person"
                    .FieldId = "RowID"
                    .FieldCode = "RowCode"
                    .FieldDesc = "RowName"
                    .FieldCodeCaption = "کد شخص"
                    .FieldDescCaption = "نام شخص"
                End With
                Me.lblAccID_Creditor.Text = "صندوق"
                With Me.ucfAccID_Creditor
                    .TableName = "Coffer"
                    .FieldId = "RowID"
                    .FieldCode = "RowName"
                    .FieldDesc = "RowName"
                    .FieldCodeCaption = "کد سیستمی صندوق"
                    .FieldDescCaption = "نام صندوق"

                    .ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(PublicVariables.AppUserSettings_.Coffer_ID, -1)
                    If .ID > 0 Then
                        .TabStop = False
                    End If
                End With
            Case Fix_SimpleDocType.Bank_trans
                Me.lblAccID_Debtor.Text = "صندوق"
                With Me.ucfAccID_Debtor
                    .TableName = "Coffer"
                    .FieldId = "RowID"
                    .FieldCode = "RowName"
                    .FieldDesc = "RowName"
                    .FieldCodeCaption = "کد سیستمی صندوق"
                    .FieldDescCaption = "نام صندوق"

                    .ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(PublicVariables.AppUserSettings_.Coffer_ID, -1)
                    If .ID > 0 Then
                        .TabStop = False
                    End If
                End With
                Me.lblAccID_Creditor.Text = "واریز کننده"

                Select Case FormMode_
                    Case FrmNewEditModes.NewMode
                        ' Same person-type filter as for Cash_Disbursement, but applied to the
                        ' creditor side, with RowID_Creditor exempted in edit mode.
                        strAccID_CreditorWhere &= "AND (Fix_PersonType_ID IN(1,5,6))" & vbNewLine
                    Case FrmNewEditModes.EditMode
                        strAccID_CreditorWhere &= " AND ((Fix_PersonType_ID IN(1,5,6)) OR (RowID = " & RowID_Creditor & ")) " & vbNewLine
                End Select

                With Me.ucfAccID_Creditor
                    .TableName = "Person"
                    .FieldId = "RowID"
                    .FieldCode = "RowCode"
                    .FieldDesc = "RowName"
                    .FieldCodeCaption = "کد شخص"
                    .FieldDescCaption = "نام شخص"
                End With
            Case Fix_SimpleDocType.Online_Paying
                Me.lblAccID_Debtor.Text = "حساب بانکی"
                With Me.ucfAccID_Debtor
                    .TableName = "BankAccount"
                    .FieldId = "RowID"
                    .FieldCode = "RowCode"
                    .FieldDesc = "RowName"
                    .FieldCodeCaption = "شماره حساب"
                    .FieldDescCaption = "نام حساب"
                End With
                Me.lblAccID_Creditor.Text = "صندوق"
                With Me.ucfAccID_Creditor
                    .TableName = "Coffer"
                    .FieldId = "RowID"
                    .FieldCode = "RowName"
                    .FieldDesc = "RowName"
                    .FieldCodeCaption = "کد سیستمی صندوق"
                    .FieldDescCaption = "نام صندوق"

                    .ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(PublicVariables.AppUserSettings_.Coffer_ID, -1)
                    If .ID > 0 Then
                        .TabStop = False
                    End If
                End With
            Case Fix_SimpleDocType.Online_Receipt
                Me.lblAccID_Debtor.Text = "صندوق"
                With Me.ucfAccID_Debtor
                    .TableName = "Coffer"
                    .FieldId = "RowID"
                    .FieldCode = "RowName"
                    .FieldDesc = "RowName"
                    .FieldCodeCaption = "کد سیستمی صندوق"
                    .FieldDescCaption = "نام صندوق"

                    .ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(PublicVariables.AppUserSettings_.Coffer_ID, -1)
                    If .ID > 0 Then
                        .TabStop = False
                    End If
                End With
                Me.lblAccID_Creditor.Text = "حساب بانکی"
                With Me.ucfAccID_Creditor
                    .TableName = "BankAccount"
                    .FieldId = "RowID"
                    .FieldCode = "RowCode"
                    .FieldDesc = "RowName"
                    .FieldCodeCaption = "شماره حساب"
                    .FieldDescCaption = "نام حساب"
                End With
            Case Fix_SimpleDocType.Cheque_Receipt
                Me.lblAccID_Debtor.Text = "گیرنده"
                With Me.ucfAccID_Debtor
                    .TableName = "Person"
                    .FieldId = "RowID"
                    .FieldCode = "RowCode"
                    .FieldDesc = "RowName"
                    .FieldCodeCaption = "کد شخص"
                    .FieldDescCaption = "نام شخص"
                End With
                Me.lblAccID_Creditor.Text = "حساب بانکی"
                With Me.ucfAccID_Creditor
                    .TableName = "BankAccount"
                    .FieldId = "RowID"
                    .FieldCode = "RowCode"
                    .FieldDesc = "RowName"
                    .FieldCodeCaption = "شماره حساب"
                    .FieldDescCaption = "نام حساب"
                End With
            Case Fix_SimpleDocType.BankAccs_Tranc_Creditor
                Me.lblAccID_Debtor.Text = "حساب بانکی"
                With Me.ucfAccID_Debtor
                    .TableName = "BankAccount"
                    .FieldId = "RowID"
                    .FieldCode = "RowCode"
                    .FieldDesc = "RowName"
                    .FieldCodeCaption = "شماره حساب"
                    .FieldDescCaption = "نام حساب"
                End With
                Me.lblAccID_Creditor.Text = "حواله کننده"
                With Me.ucfAccID_Creditor
                    .TableName = "Person"
                    .FieldId = "RowID"
                    .FieldCode = "RowCode"
                    .FieldDesc = "RowName"
                    .FieldCodeCaption = "کد شخص"
                    .FieldDescCaption = "نام شخص"
                End With
            Case Fix_SimpleDocType.BankAccs_Tranc_DeptorOrCreditor
                Me.lblAccID_Debtor.Text = "حساب بانکی - واریزی"
                With Me.ucfAccID_Debtor
                    .TableName = "BankAccount"
                    .FieldId = "RowID"
                    .FieldCode = "RowCode"
                    .FieldDesc = "RowName"
                    .FieldCodeCaption = "شماره حساب"
                    .FieldDescCaption = "نام حساب"
                End With
                Me.lblAccID_Creditor.Text = "حساب بانکی - برداشتی"
                With Me.ucfAccID_Creditor
                    .TableName = "BankAccount"
                    .FieldId = "RowID"
                    .FieldCode = "RowCode"
                    .FieldDesc = "RowName"
                    .FieldCodeCaption = "شماره حساب"
                    .FieldDescCaption = "نام حساب"
                End With
            Case Fix_SimpleDocType.Expenses_Cash_Disbursement
                Me.lblAccID_Debtor.Text = "نوع هزینه"
                With Me.ucfAccID_Debtor
                    .TableName = "ExpenseType"
                    .FieldId = "RowID"
                    .FieldCode = "RowName"
                    .FieldDesc = "RowName"
                    .FieldCodeCaption = "کد سیستمی نوع هزینه"
                    .FieldDescCaption = "نوع هزینه"
                End With
                Me.lblAccID_Creditor.Text = "صندوق"
                With Me.ucfAccID_Creditor
                    .TableName = "Coffer"
                    .FieldId = "RowID"
                    .FieldCode = "RowName"
                    .FieldDesc = "RowName"
                    .FieldCodeCaption = "کد سیستمی صندوق"
                    .FieldDescCaption = "نام صندوق"

                    .ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(PublicVariables.AppUserSettings_.Coffer_ID, -1)
                    If .ID > 0 Then
                        .TabStop = False
                    End If
                End With
            Case Else
        End Select

        ' Adds an active-only filter, with the saved ID exempted in edit mode. For a
        ' Cash_Disbursement debtor in edit mode with saved ID 42, the clause becomes " (1=1) AND
        ' ((Fix_PersonType_ID IN(1,5,6)) OR (RowID = 42)) AND ((IsActive = 1) OR (RowID = 42)) ".
        Select Case FormMode_
            Case FrmNewEditModes.NewMode
                strAccID_DebtorWhere &= "AND (IsActive = 1)" & vbNewLine
                strAccID_CreditorWhere &= "AND (IsActive = 1)" & vbNewLine
            Case FrmNewEditModes.EditMode
                strAccID_DebtorWhere &= "AND ((IsActive = 1) OR (RowID = " & RowID_Debtor & ")) " & vbNewLine
                strAccID_CreditorWhere &= "AND ((IsActive = 1) OR (RowID = " & RowID_Creditor & ")) " & vbNewLine
        End Select

        Me.ucfAccID_Debtor.WhereClause = strAccID_DebtorWhere
        Me.ucfAccID_Creditor.WhereClause = strAccID_CreditorWhere
    End Sub

    ''' <summary>
    ''' Picks the header picture from the document type and ProductName_. Types or products not
    ''' listed leave the picture as designed, and any error is ignored.
    ''' </summary>
    Private Sub Set_Fix_SimpleDocType_Picture()
        Try
            Select Case Me.Fix_SimpleDocType_ID_
                Case Fix_SimpleDocType.Cash_Resipt
                    Select Case PublicVariables.ProductName_
                        Case Enums.ProductName.SalesRoom
                            Me.PictureBox1.Image = My.Resources.Resources.Fix_SimpleDocType1
                        Case Enums.ProductName.Melvetia
                            Me.PictureBox1.Image = My.Resources.Resources.MelvetiaSkin_Fix_SimpleDocType1

                    End Select
                Case Fix_SimpleDocType.Buy_Offline
                    Select Case PublicVariables.ProductName_
                        Case Enums.ProductName.SalesRoom
                            Me.PictureBox1.Image = My.Resources.Resources.Fix_SimpleDocType2
                        Case Enums.ProductName.Melvetia
                            Me.PictureBox1.Image = My.Resources.Resources.MelvetiaSkin_Fix_SimpleDocType2

                    End Select
                Case Fix_SimpleDocType.Cash_Disbursement
                    Select Case PublicVariables.ProductName_
                        Case Enums.ProductName.SalesRoom
                            Me.PictureBox1.Image = My.Resources.Resources.Fix_SimpleDocType3
                        Case Enums.ProductName.Melvetia
                            Me.PictureBox1.Image = My.Resources.Resources.MelvetiaSkin_Fix_SimpleDocType3

                    End Select
                Case Fix_SimpleDocType.Bank_trans
                    Select Case PublicVariables.ProductName_
                        Case Enums.ProductName.SalesRoom
                            Me.PictureBox1.Image = My.Resources.Resources.Fix_SimpleDocType4
                        Case Enums.ProductName.Melvetia
                            Me.PictureBox1.Image = My.Resources.Resources.MelvetiaSkin_Fix_SimpleDocType4

                    End Select
                Case Fix_SimpleDocType.Online_Paying
                    Select Case PublicVariables.ProductName_
                        Case Enums.ProductName.SalesRoom
                            Me.PictureBox1.Image = My.Resources.Resources.Fix_SimpleDocType5
                        Case Enums.ProductName.Melvetia
                            Me.PictureBox1.Image = My.Resources.Resources.MelvetiaSkin_Fix_SimpleDocType5

                    End Select
                Case Fix_SimpleDocType.Online_Receipt
                    Select Case PublicVariables.ProductName_
                        Case Enums.ProductName.SalesRoom
                            Me.PictureBox1.Image = My.Resources.Resources.Fix_SimpleDocType6
                        Case Enums.ProductName.Melvetia
                            Me.PictureBox1.Image = My.Resources.Resources.MelvetiaSkin_Fix_SimpleDocType6

                    End Select
                Case Fix_SimpleDocType.Cheque_Receipt
                    Select Case PublicVariables.ProductName_
                        Case Enums.ProductName.SalesRoom
                            Me.PictureBox1.Image = My.Resources.Resources.Fix_SimpleDocType7
                        Case Enums.ProductName.Melvetia
                            Me.PictureBox1.Image = My.Resources.Resources.MelvetiaSkin_Fix_SimpleDocType7

                    End Select
                Case Fix_SimpleDocType.BankAccs_Tranc_Creditor
                    Select Case PublicVariables.ProductName_
                        Case Enums.ProductName.SalesRoom
                            Me.PictureBox1.Image = My.Resources.Resources.Fix_SimpleDocType8
                        Case Enums.ProductName.Melvetia
                            Me.PictureBox1.Image = My.Resources.Resources.MelvetiaSkin_Fix_SimpleDocType8

                    End Select
                Case Fix_SimpleDocType.BankAccs_Tranc_DeptorOrCreditor
                    Select Case PublicVariables.ProductName_
                        Case Enums.ProductName.SalesRoom
                            Me.PictureBox1.Image = My.Resources.Resources.Fix_SimpleDocType9
                        Case Enums.ProductName.Melvetia
                            Me.PictureBox1.Image = My.Resources.Resources.MelvetiaSkin_Fix_SimpleDocType9

                    End Select
                Case Fix_SimpleDocType.Expenses_Cash_Disbursement
                    Select Case PublicVariables.ProductName_
                        Case Enums.ProductName.SalesRoom
                            Me.PictureBox1.Image = My.Resources.Resources.Fix_SimpleDocType10
                        Case Enums.ProductName.Melvetia
                            Me.PictureBox1.Image = My.Resources.Resources.MelvetiaSkin_Fix_SimpleDocType10

                    End Select
                Case Else
            End Select
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Prepares the form for the next entry after Save &amp; New. It fetches a new number in new
    ''' mode, empties the texts and zeroes the amount, while the date is kept.
    ''' </summary>
    Private Sub CLEAR_DATA_()
        If Me.FormMode_ = FrmNewEditModes.NewMode Then
            Me.Show_NewDocNo()
        End If
        Me.txtRegard.Text = ""
        Me.ucmDocPrice.Value = 0
        Me.txtRowDesc.Text = ""

        ' Only lookups still in the Tab order are reset to -1, so a preset default coffer stays
        ' selected.
        If Me.ucfAccID_Debtor.TabStop Then
            Me.ucfAccID_Debtor.ID = -1
        End If
        If Me.ucfAccID_Creditor.TabStop Then
            Me.ucfAccID_Creditor.ID = -1
        End If

        Me.txtDocNo.Focus()
    End Sub

    Private Sub Fill_Combo()
    End Sub
#End Region

#Region "Classes"
    ''' <summary>
    ''' Does nothing outside new mode, so an edited or shown document keeps its stored number.
    ''' </summary>
    Private Sub Show_NewDocNo()
        If Me.FormMode_ = FrmNewEditModes.NewMode Then
            Dim objSimpleDoc As New SimpleDoc()
            ' Get_New_DocNo works per document type, so each type has its own number sequence.
            Me.txtDocNo.Text = objSimpleDoc.Get_New_DocNo(Me.Fix_SimpleDocType_ID_).ToString
            objSimpleDoc = Nothing
        End If
    End Sub

    ''' <summary>
    ''' When auto-complete is on, builds suggestion lists for RowDesc and Regard from the first
    ''' column of the Get_AutoComplete results. It is called only in new and edit mode.
    ''' </summary>
    Private Sub Set_AutoComplete_Sourse()
        Try
            If PublicVariables.AppSettings_.IsAutoCompleteActive Then
                Dim t As New DataTable()
                t = Functions.Get_AutoComplete("RowDesc", "SimpleDoc", "")
                Dim MyCollection As New AutoCompleteStringCollection()

                For i As Int32 = 0 To t.Rows.Count - 1
                    Dim Row As String = t.Rows(i).Item(0).ToString()
                    MyCollection.Add(Row)
                Next
                With Me.txtRowDesc
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    ' A custom source with SuggestAppend both lists matches and completes the
                    ' typed text inline.
                    .AutoCompleteCustomSource = MyCollection
                End With
            End If

            If PublicVariables.AppSettings_.IsAutoCompleteActive Then
                Dim t As New DataTable()
                t = Functions.Get_AutoComplete("Regard", "SimpleDoc", "")
                Dim MyCollection As New AutoCompleteStringCollection()

                For i As Int32 = 0 To t.Rows.Count - 1
                    Dim Row As String = t.Rows(i).Item(0).ToString()
                    MyCollection.Add(Row)
                Next
                With Me.txtRegard
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = MyCollection
                End With
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Sub Set_AutoComplete_Sourse()", Err.Description)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Runs near the end of FormLoadEvents, after the mode setup, and sets the header picture for
    ''' the type.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            Set_Fix_SimpleDocType_Picture()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after all other setup so its results stand. For each listed type, the lookup holding
    ''' the coffer gets its button enabled only when IsAccess grants permission 8005; in show mode
    ''' the button stays disabled.
    ''' </summary>
    Private Sub SetUserAccess()
        Try
            Select Case Me.Fix_SimpleDocType_ID_
                Case Fix_SimpleDocType.Cash_Resipt
                    If Me.FormMode_ <> FrmNewEditModes.ShowMode Then
                        Me.ucfAccID_Debtor.ButtonEnabled = Functions.IsAccess(8005, False)
                    End If
                Case Fix_SimpleDocType.Buy_Offline
                    If Me.FormMode_ <> FrmNewEditModes.ShowMode Then
                        Me.ucfAccID_Creditor.ButtonEnabled = Functions.IsAccess(8005, False)
                    End If
                Case Fix_SimpleDocType.Cash_Disbursement
                    If Me.FormMode_ <> FrmNewEditModes.ShowMode Then
                        Me.ucfAccID_Creditor.ButtonEnabled = Functions.IsAccess(8005, False)
                    End If
                Case Fix_SimpleDocType.Bank_trans
                    If Me.FormMode_ <> FrmNewEditModes.ShowMode Then
                        Me.ucfAccID_Debtor.ButtonEnabled = Functions.IsAccess(8005, False)
                    End If
                Case Fix_SimpleDocType.Online_Paying
                    If Me.FormMode_ <> FrmNewEditModes.ShowMode Then
                        Me.ucfAccID_Creditor.ButtonEnabled = Functions.IsAccess(8005, False)
                    End If
                Case Fix_SimpleDocType.Online_Receipt
                    If Me.FormMode_ <> FrmNewEditModes.ShowMode Then
                        Me.ucfAccID_Debtor.ButtonEnabled = Functions.IsAccess(8005, False)
                    End If
                ' Visual Basic Case blocks do not fall through, so Cheque_Receipt,
                ' BankAccs_Tranc_Creditor and BankAccs_Tranc_DeptorOrCreditor leave the buttons
                ' unchanged. Only Expenses_Cash_Disbursement reaches the check below.
                Case Fix_SimpleDocType.Cheque_Receipt
                Case Fix_SimpleDocType.BankAccs_Tranc_Creditor
                Case Fix_SimpleDocType.BankAccs_Tranc_DeptorOrCreditor
                Case Fix_SimpleDocType.Expenses_Cash_Disbursement
                    If Me.FormMode_ <> FrmNewEditModes.ShowMode Then
                        Me.ucfAccID_Creditor.ButtonEnabled = Functions.IsAccess(8005, False)
                    End If
                Case Else
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub SetUserAccess()", Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' LoadProductSettings must follow InitializeComponent because it changes images on buttons
    ''' created there.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        LoadProductSettings()
    End Sub

    ''' <summary>
    ''' Only the non-SalesRoom product listed here swaps the three button images; SalesRoom keeps
    ''' the designer images.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case ProductName_
                Case Enums.ProductName.SalesRoom

                Case Enums.ProductName.Melvetia
                    Me.btnSaveAndNew.Image = My.Resources.MelvetiaSkin_Save1
                    Me.btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    Me.btnExit.Image = My.Resources.MelvetiaSkin_Exit3
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

End Class
