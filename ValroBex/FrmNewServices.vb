' A form for adding, editing or viewing one service record, stored as a Good row of type Service.
' Before the form is shown, the caller sets FormMode_, RowID_ and optionally CalledForm_. On load,
' the mode decides the caption, which buttons are usable, whether the row is read from the
' database or a new code is proposed, and whether the inputs are locked. Saving validates the
' inputs, then inserts or updates inside a transaction it opens itself, then closes the form or
' clears it for another entry, and finally refreshes a visible calling selection grid. Handlers
' catch their exceptions and record them in PublicVariables.LastErrorDesc_ and ErrorLog instead of
' letting them escape.
Imports SR_Common
Imports SR_Common.JalsariaFunctions
Imports AmirLibrary
Imports AmirLibrary.AmirValidation

Public Class FrmNewServices
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prefix for the location text written to ErrorLog; each handler appends its own signature to
    ''' it.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewServices\"
    ''' <summary>
    ''' Read during load and save, so it must be set before the form loads; it defaults to a new
    ''' entry.
    ''' </summary>
    Public FormMode_ As Enums.FrmNewEditModes = Enums.FrmNewEditModes.ModeNew
    ''' <summary>
    ''' -1 means no existing row. The value is the key for SHOW_INFO_ and UPDATE_, is passed to both
    ''' uniqueness checks, and is what the caller's grid is searched for after an edit. INSERT_
    ''' never changes it.
    ''' </summary>
    Public RowID_ As Long = -1
    ''' <summary>
    ''' Only a FrmSelectServices instance is refreshed after a save; a form of any other type, or
    ''' Nothing, is ignored.
    ''' </summary>
    Public CalledForm_ As System.Windows.Forms.Form = Nothing

    Public Sub New()
        ' This call is required by the Windows Form Designer.
            InitializeComponent()
            'Add any initialization after the InitializeComponent() call. 
            LoadProductSettings()
    End Sub
    Public Sub LoadProductSettings()
        Try
            ' Only MelvetiaSkin swaps icons. The other products keep the designer images.
            Select Case PublicVariables.ProductName_
                ' These two empty branches match their products and change nothing, just like any
                ' product not listed.
                Case Enums.ProductName.SalesroomDotCom_PayPal
                Case Enums.ProductName.SalesroomJalsaria
                Case Enums.ProductName.MelvetiaSkin
                    Me.Icon = My.Resources.MelvetiaSkin_Service
                    btnSaveAndNew.Image = My.Resources.MelvetiaSkin_Save1
                    btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    btnExit.Image = My.Resources.MelvetiaSkin_Exit3
            End Select
        Catch ex As Exception
            ' Inside a Catch, the VB Err object reflects the caught exception, so its Description
            ' and Number are what get recorded.
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()           
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub

    Private Sub btnSaveAndNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndNew.Click
        SaveData(False)
    End Sub

    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        SaveData(True)
    End Sub

    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Closing always goes through SaveSettings, whether the form was closed by a button or
            ' by the window's close box.
            Me.SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' The shortcuts go through PerformClick, which does nothing for a disabled or hidden
            ' button. So F2 is ignored in edit mode, and F2 and F3 are ignored in view mode, while
            ' Escape still closes the form.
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
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.FormLoadEvents()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRowCode.KeyDown, txtRowName.KeyDown, txtRowDesc.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Marking the key handled and suppressing it keeps the Enter from reaching the
                ' text box; the queued Tab then moves focus to the next control.
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub

    ''' <summary>
    ''' Order matters: validate, write, then close or clear, then refresh the caller. If validation
    ''' or the write fails, the method exits before the form changes.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        If Not Me.Validating_() Then Exit Sub

        ' ModeView has no branch, so nothing is written in that mode. The save buttons are hidden
        ' there anyway.
        Select Case FormMode_
            Case Enums.FrmNewEditModes.ModeNew
                If Not Me.INSERT_() Then Exit Sub
            Case Enums.FrmNewEditModes.ModeEdit
                If Not Me.UPDATE_() Then Exit Sub
        End Select

        ' Closing happens before the caller is refreshed; the method keeps running afterwards
        ' because CalledForm_ and RowID_ are still fields of this instance.
        If IsCloseAfterSave_ Then
            Me.Close()
        Else
            Me.CLEAR_DATA_()
        End If

        If Not IsNothing(CalledForm_) Then
            If TypeOf CalledForm_ Is FrmSelectServices Then
                Dim frmCalledForm As FrmSelectServices = DirectCast(CalledForm_, FrmSelectServices)

                ' A hidden selection form is not refilled, which saves a database round trip
                ' nobody would see.
                If frmCalledForm.Visible Then
                    frmCalledForm.Fill_Grid()
                    ' Only an edit has a known RowID_ to locate. After an insert RowID_ stays -1,
                    ' so the grid is refilled but no row is selected.
                    If FormMode_ = Enums.FrmNewEditModes.ModeEdit Then
                        frmCalledForm.GridEX1.Find(frmCalledForm.GridEX1.CurrentTable.Columns.Item("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, RowID_, -1, 1)
                    End If
                End If
            End If          
        End If
    End Sub
    ''' <summary>
    ''' Each check stops at the first failure, shows an error, focuses the offending control and
    ''' returns False. The two price questions let the user decide whether to go ahead.
    ''' </summary>
    Private Function Validating_() As Boolean
        Dim M As New SR_DatabaseLayer.Salesroom.Good

        ' The cleaned text is written back into the boxes, so the checks and the later insert or
        ' update all see the same normalized values.
        txtRowCode.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRowCode.Text.Trim)
        txtRowName.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRowName.Text.Trim)
        txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRowDesc.Text.Trim)

        If txtRowCode.Text.Trim = "" Then
            Msg.Err("کد را وارد کنید", "خطا")
            Me.txtRowCode.Focus()
            Return False
        End If

        ' IsNumeric also accepts values such as "1.5" or "-3", so this rejects letters but does
        ' not require a whole positive number.
        If Not IsNumeric(txtRowCode.Text) Then
            Msg.Err("کد صحیح نمی باشد", "خطا")
            Me.txtRowCode.Focus()
            Return False
        End If

        If txtRowName.Text.Trim = "" Then
            Msg.Err("نام را وارد کنید", "خطا")
            Me.txtRowName.Focus()
            Return False
        End If

        ' Uniqueness is checked only among Service rows, with RowID_ passed along. In new mode
        ' that value is -1.
        If Not M.IsUnique_RowCode(txtRowCode.Text.Trim, Enums.Fix_GoodType.Service, RowID_) Then
            Msg.Err("کد تکراری می باشد", "خطا")
            Me.txtRowCode.Focus()
            Return False
        End If

        If Not M.IsUnique_RowName(txtRowName.Text.Trim, Enums.Fix_GoodType.Service, RowID_) Then
            Msg.Err("نام تکراری می باشد", "خطا")
            Me.txtRowName.Focus()
            Return False
        End If

        ' Zero is allowed; only a value below zero is rejected, for either price.
        If ucmPurchasePrice.Value < 0 Then
            Msg.Err("مبالغ منفی قابل قبول نیستند", "خطا")
            Me.ucmPurchasePrice.Focus()
            Return False
        End If

        If ucmSalePrice.Value < 0 Then
            Msg.Err("مبالغ منفی قابل قبول نیستند", "خطا")
            Me.ucmSalePrice.Focus()
            Return False
        End If

        ' A loss is allowed only after confirmation. For example, purchase 100 and sale 80 prompts
        ' the user, and answering No returns focus to the sale price.
        If ucmSalePrice.Value < ucmPurchasePrice.Value Then
            If Msg.Question("بهای فروش کمتر از بهای خرید می باشد" & vbNewLine & "آیا با این وجود از ادامه عملیات مطمئن هستید", "خطا در ورود اطلاعات") = MsgBoxResult.No Then
                Me.ucmSalePrice.Focus()
                Return False
            End If
        End If

        ' The positive test lets an all-zero entry (0 and 0) pass without a prompt, while 50 and
        ' 50 asks first.
        If (ucmSalePrice.Value = ucmPurchasePrice.Value) And (ucmSalePrice.Value > 0) Then
            If Msg.Question("بهای فروش و بهای خرید برابر می باشد" & vbNewLine & "آیا با این وجود از ادامه عملیات مطمئن هستید", "خطا در ورود اطلاعات") = MsgBoxResult.No Then
                Me.ucmSalePrice.Focus()
                Return False
            End If
        End If


        Return True
    End Function
    ''' <summary>
    ''' Opens its own connection and transaction and hands both to Good, so the insert runs inside
    ''' that transaction. A False result rolls back and reports the last error. An exception is
    ''' logged and reported. The connection is always closed and disposed in Finally.
    ''' </summary>
    Private Function INSERT_() As Boolean
        Dim SQLTrans As SqlClient.SqlTransaction
        Dim CN As New SqlClient.SqlConnection(PublicVariables.CnString)

        Dim _Result As Boolean = False
        Dim blnOK As Boolean = True

        Try
            CN.Open()
            SQLTrans = CN.BeginTransaction

            Dim M As New SR_DatabaseLayer.Salesroom.Good(SQLTrans, CN)
            ' The identifier comes from the database layer and is passed into the insert together
            ' with the form's values.
            Dim RowIDGuid_ As Guid = SR_DatabaseLayer.Salesroom.Functions.Get_UniqueIdentifier()

            ' chkIsActive is hidden in new mode and is not passed here; the fields this form does
            ' not edit are sent as -1, empty strings or 0D.
            If Not M.Insert_(-1, -1, -1, Enums.Fix_GoodType.Service, Me.txtRowCode.Text, Me.txtRowName.Text, _
                             "", "", Me.ucmPurchasePrice.Value, Me.ucmSalePrice.Value, Me.txtRowDesc.Text, _
                             RowIDGuid_, -1, -1, 0D, 0D, "") Then
                blnOK = False
            End If

            If blnOK Then
                SQLTrans.Commit()
                _Result = True
            Else
                SQLTrans.Rollback()
                ClsGeneral.MsgLastError()
                _Result = False
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function INSERT_() As Boolean", Err.Description)
            ClsGeneral.MsgLastError()
            _Result = False
        Finally
            CN.Close()
            SQLTrans = Nothing
            CN.Dispose()
        End Try

        Return _Result
    End Function

    ''' <summary>
    ''' Same transaction pattern as INSERT_, but keyed by RowID_. It also writes chkIsActive, which
    ''' only this mode shows as editable.
    ''' </summary>
    Private Function UPDATE_() As Boolean
        Dim SQLTrans As SqlClient.SqlTransaction
        Dim CN As New SqlClient.SqlConnection(PublicVariables.CnString)

        Dim _Result As Boolean = False
        Dim blnOK As Boolean = True

        Try
            CN.Open()
            SQLTrans = CN.BeginTransaction

            Dim M As New SR_DatabaseLayer.Salesroom.Good(SQLTrans, CN)

            If Not M.Update_(RowID_, -1, -1, -1, Enums.Fix_GoodType.Service, Me.txtRowCode.Text, Me.txtRowName.Text, _
                             "", "", Me.ucmPurchasePrice.Value, Me.ucmSalePrice.Value, Me.txtRowDesc.Text, chkIsActive.Checked, -1, -1, 0D, 0D) Then
                blnOK = False
            End If

            If blnOK Then
                SQLTrans.Commit()
                _Result = True
            Else
                SQLTrans.Rollback()
                ClsGeneral.MsgLastError()
                _Result = False
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function UPDATE_() As Boolean", Err.Description)
            ClsGeneral.MsgLastError()
            _Result = False
        Finally
            CN.Close()
            SQLTrans = Nothing
            CN.Dispose()
        End Try

        Return _Result
    End Function

    Private Sub SHOW_INFO_()
        Try
            Dim M As New SR_DatabaseLayer.Salesroom.Good
            ' The result of Select_By_RowID replaces the empty table created on this line.
            Dim DT_ As New DataTable : DT_ = M.Select_By_RowID(Me.RowID_)

            ' If no row comes back, the controls keep their designer values and no error is shown.
            If DT_.Rows.Count > 0 Then
                ' Each column is read through a Validating helper, with the second argument as the
                ' fallback value.
                txtRowCode.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(DT_.Rows(0)("RowCode"), "")
                txtRowName.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(DT_.Rows(0)("RowName"), "")
                txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(DT_.Rows(0)("RowDesc"), "")
                chkIsActive.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(DT_.Rows(0)("IsActive"), False)
                ucmPurchasePrice.Value = AmirLibrary.AmirValidation.Validating.GetNumericValue(DT_.Rows(0)("PurchasePrice"), 0D)
                ucmSalePrice.Value = AmirLibrary.AmirValidation.Validating.GetNumericValue(DT_.Rows(0)("SalePrice"), 0D)

            End If

            DT_.Dispose()
            M = Nothing

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Sets limits and hooks first, then applies the mode-specific setup. Mode properties, the size
    ''' floor, access and saved settings come only after the content is in place.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            ' Input length caps: code 50, name 100, description 500 characters.
            txtRowCode.MaxLength = 50
            txtRowName.MaxLength = 100
            txtRowDesc.MaxLength = 500

            FormLoad_Validation()
            Set_ucf_Properties()

            Fill_Combo()
            Select Case FormMode_
                Case Enums.FrmNewEditModes.ModeNew
                    Me.Text = "افزودن خدمات"
                    chkIsActive.Visible = False
                    ' New mode starts with a proposed code that the user may overwrite; it still
                    ' has to pass the uniqueness check.
                    Me.Show_NewRowCode()

                    Set_AutoComplete_Sourse()

                Case Enums.FrmNewEditModes.ModeEdit
                    Me.Text = "ویرایش خدمات"
                    ' Save-and-new is disabled because an edit is bound to a single RowID_, and
                    ' clearing would leave nothing to update.
                    btnSaveAndNew.Enabled = False
                    chkIsActive.Visible = True

                    SHOW_INFO_()

                    Set_AutoComplete_Sourse()

                Case Enums.FrmNewEditModes.ModeView
                    Me.Text = "مشاهده خدمات"
                    btnSaveAndClose.Enabled = False
                    btnSaveAndNew.Enabled = False
                    chkIsActive.Visible = True

                    ' View mode skips the autocomplete setup because the description box is made
                    ' read-only.
                    SHOW_INFO_()
            End Select

            Me.SetFormModeProperties()

            ' The current size becomes the minimum, so the user can enlarge the form but not
            ' shrink it below its loaded layout.
            Me.MinimumSize = Me.Size
            Me.SetUserAccess()

            LoadSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Only ModeView changes anything here; new and edit keep the designer's editable state.
    ''' </summary>
    Private Sub SetFormModeProperties()
        Try
            Select Case FormMode_
                Case Enums.FrmNewEditModes.ModeView
                    txtRowCode.ReadOnly = True
                    txtRowDesc.ReadOnly = True
                    txtRowName.ReadOnly = True
                    ' The money controls expose their inner text box state through
                    ' txtMoney-prefixed properties, so they are locked through those rather than
                    ' directly.
                    Me.ucmPurchasePrice.txtMoneyReadOnly = True
                    Me.ucmSalePrice.txtMoneyReadOnly = True

                    txtRowCode.BackColor = System.Drawing.SystemColors.Info
                    txtRowDesc.BackColor = System.Drawing.SystemColors.Info
                    txtRowName.BackColor = System.Drawing.SystemColors.Info
                    Me.ucmPurchasePrice.txtMoneyBackColor = System.Drawing.SystemColors.Info
                    Me.ucmSalePrice.txtMoneyBackColor = System.Drawing.SystemColors.Info

                    txtRowCode.TabStop = False
                    txtRowDesc.TabStop = False
                    txtRowName.TabStop = False
                    Me.ucmPurchasePrice.txtMoneyTabStop = False
                    Me.ucmSalePrice.txtMoneyTabStop = False

                    chkIsActive.Enabled = False

                    btnSaveAndNew.Visible = False
                    btnSaveAndClose.Visible = False

                    ' With both save buttons hidden, Exit moves into the save-and-new slot.
                    btnExit.Location = btnSaveAndNew.Location

            End Select


        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetFormModeProperties()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Resets the inputs for the next entry but leaves chkIsActive, FormMode_ and RowID_ unchanged.
    ''' </summary>
    Private Sub CLEAR_DATA_()
        txtRowCode.Text = ""
        txtRowName.Text = ""
        ucmPurchasePrice.Value = 0
        ucmSalePrice.Value = 0

        txtRowDesc.Text = ""

        ' In new mode this proposes the next code again, so the code just saved is not offered a
        ' second time.
        Me.Show_NewRowCode()

        txtRowCode.Focus()
    End Sub

    Private Sub Fill_Combo()

    End Sub

    Private Sub Set_ucf_Properties()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub

    Private Sub FormLoad_Validation()

    End Sub

    Private Sub Show_NewRowCode()
        ' Does nothing outside new mode, so an existing row's code is never overwritten.
        If FormMode_ = Enums.FrmNewEditModes.ModeNew Then
            Dim M As New SR_DatabaseLayer.Salesroom.Good
            Me.txtRowCode.Text = M.Get_New_RowCode(Enums.Fix_GoodType.Service).ToString
            M = Nothing
        End If
    End Sub

    Private Sub Set_AutoComplete_Sourse()
        Try
            ' When autocomplete is switched off in the app settings, the description box keeps
            ' whatever autocomplete setup the designer gave it.
            If PublicVariables.AppSettings_.IsAutoCompleteActive Then
                Dim acsc As AutoCompleteStringCollection
                Dim DT_ As New DataTable
                Dim intRow As Integer

                DT_ = SR_DatabaseLayer.Salesroom.Functions.Get_AutoComplete("RowDesc", "Good", "")
                acsc = New AutoCompleteStringCollection()

                ' Only the first column of each returned row is used as a suggestion.
                For intRow = 0 To DT_.Rows.Count - 1
                    acsc.Add(DT_.Rows(intRow).Item(0).ToString)
                Next

                With Me.txtRowDesc
                    ' CustomSource with SuggestAppend both lists matches and completes the typed
                    ' text from the collection built above.
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = acsc
                End With
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_AutoComplete_Sourse()", Err.Description)
        End Try
    End Sub

    Private Sub LoadSettings()
        Try
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

End Class
