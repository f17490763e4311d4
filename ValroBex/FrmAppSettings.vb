' Loads one row of application settings from the database into text boxes, check boxes and a
' coding-system picker, validates the user's edits and writes them back inside a single SQL
' transaction. On load, FormLoadEvents sets input limits and gives the picker its connection
' before SHOW_INFO_ fills the controls. Saving runs Validating_, then UPDATE_, then a fresh
' AppSettings call to Load_AppSettings, and closes the form only if every step passes. Escape
' exits, F3 saves and Enter moves to the next field. Each method except the constructor catches
' its own errors, stores the description in PublicVariables.LastErrorDesc_ and writes a log entry
' instead of rethrowing.
Imports DevComponents.DotNetBar
Imports SR_Common

Public Class FrmAppSettings
    ''' <summary>
    ''' Prefix joined with a member signature to form the location string in every error log entry
    ''' from this form.
    ''' </summary>
    Const ClassFullName_ = "ValroBex\Public Class FrmAppSettings\"


#Region "Buttons Events"
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            ' Err is filled from the caught exception, so Err.Description and Err.Number describe
            ' ex.
            PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub

    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        Try
            SaveData(True)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub btnSaveAndClose_Click(...) Handles btnSaveAndClose_Click.Click", Err.Description)
        End Try
    End Sub
#End Region

#Region "Form Events"
    ''' <summary>
    ''' Runs on every close path, including Me.Close from btnExit_Click and from SaveData, so
    ''' whatever SaveSettings does happens whether or not a save took place.
    ''' </summary>
    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Escape and F3 go through PerformClick, so the button handlers and their error logging run
    ''' exactly as for a mouse click. F2 returns without doing anything.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode

                Case Keys.Escape
                    Me.btnExit.PerformClick()

                Case Keys.F2
                    Exit Sub

                Case Keys.F3
                    Me.btnSaveAndClose.PerformClick()

            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Only these four boxes are wired, so Enter does not advance focus from the cheque day boxes.
    ''' Handled and SuppressKeyPress stop the key from reaching the control, so a multiline box gets
    ''' no new line, and the sent Tab then moves focus to the next control.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInvoiceHeader.KeyDown, txtInvoiceFooter.KeyDown, txtDefaultDiscountPercent.KeyDown, txtDefaultTaxPercent.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True
                    e.SuppressKeyPress = True
                    SendKeys.Send("{TAB}")
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub TextBoxes_KeyDown(...) Handles ...", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: nothing is written unless validation passes, and the reload runs only
    ''' after UPDATE_ has committed. The only caller passes True.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        Try
            If Me.Validating_() = False Then Exit Sub
            If Me.UPDATE_() = False Then Exit Sub
            ' Created without the transaction and after the commit, so anything Load_AppSettings
            ' reads from the database reflects the values just saved.
            Dim appSetting_ As New SR_DatabaseLayer.General.AppSettings
            appSetting_.Load_AppSettings()
            appSetting_ = Nothing

            If IsCloseAfterSave_ Then Me.Close()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub SaveData(...)", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Checks run top to bottom, and the first failure shows a message, focuses the offending
    ''' control and returns False. Percent values must be numeric and between 0 and 100 inclusive:
    ''' "100" passes, "100.5" and "-1" fail. IsNumeric runs before each CDec, so CDec is never given
    ''' non-numeric text, and any other exception ends in the Catch, which also returns False.
    ''' </summary>
    Private Function Validating_() As Boolean
        Try
            If IsNumeric(txtDefaultDiscountPercent.Text) = False Then AmirLibrary.Msg.Err("درصد تخفیف صحیح نمی باشد", "خطا") : txtDefaultDiscountPercent.Focus() : Return False
            If CDec(txtDefaultDiscountPercent.Text) < 0 Then AmirLibrary.Msg.Err("درصد تخفیف صحیح نمی باشد", "خطا") : txtDefaultDiscountPercent.Focus() : Return False
            If CDec(txtDefaultDiscountPercent.Text) > 100 Then AmirLibrary.Msg.Err("درصد تخفیف صحیح نمی باشد", "خطا") : txtDefaultDiscountPercent.Focus() : Return False
            If IsNumeric(txtDefaultTaxPercent.Text) = False Then AmirLibrary.Msg.Err("درصد مالیات صحیح نمی باشد", "خطا") : txtDefaultTaxPercent.Focus() : Return False
            If CDec(txtDefaultTaxPercent.Text) < 0 Then AmirLibrary.Msg.Err("درصد مالیات صحیح نمی باشد", "خطا") : txtDefaultTaxPercent.Focus() : Return False
            If CDec(txtDefaultTaxPercent.Text) > 100 Then AmirLibrary.Msg.Err("درصد مالیات صحیح نمی باشد", "خطا") : txtDefaultTaxPercent.Focus() : Return False
            ' A negative ReturnId is rejected. SHOW_INFO_ uses -1 as the fallback ID when the
            ' stored column is null, so that case fails here.
            If ucfCodingSystems.ReturnId < 0 Then AmirLibrary.Msg.Err("سیستم کدینگ پیش فرض کالاها را انتخاب نمائید", "خطا") : ucfCodingSystems.Focus() : Return False
            If IsNumeric(txtChequePayAlarmDays.Text) = False Then AmirLibrary.Msg.Err("تعداد روزها صحیح نمی باشد", "خطا") : txtChequePayAlarmDays.Focus() : Return False
            If IsNumeric(txtChequeRecAlarmDays.Text) = False Then AmirLibrary.Msg.Err("تعداد روزها صحیح نمی باشد", "خطا") : txtChequeRecAlarmDays.Focus() : Return False
            ' Compares the Text string with 0 through implicit numeric conversion, which the
            ' IsNumeric checks above make possible. MaxLength 2 still allows "-1", so this check
            ' is what rejects negative day counts.
            If txtChequePayAlarmDays.Text < 0 Then AmirLibrary.Msg.Err("تعداد روزها صحیح نمی باشد", "خطا") : txtChequePayAlarmDays.Focus() : Return False
            If txtChequeRecAlarmDays.Text < 0 Then AmirLibrary.Msg.Err("تعداد روزها صحیح نمی باشد", "خطا") : txtChequeRecAlarmDays.Focus() : Return False
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Function Validating_() As Boolean", Err.Description)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Opens its own connection and transaction and passes both to AppSettings so that Update_ runs
    ''' inside them. It returns True only after a commit. On an exception ret_ stays False and the
    ''' Finally block still closes and disposes the connection.
    ''' </summary>
    Private Function UPDATE_() As Boolean
        Dim ret_ As Boolean = False
        Dim cn As New System.Data.SqlClient.SqlConnection(PublicVariables.CnString)
        Dim tr As System.Data.SqlClient.SqlTransaction
        Try
            cn.Open() : tr = cn.BeginTransaction()
            Dim appSetting_ As New SR_DatabaseLayer.General.AppSettings(tr, cn)
            ' Arguments are positional and must follow Update_'s parameter order exactly. The
            ' conversions rely on Validating_ having run first. CInt rounds half to even, so a day
            ' count of "2.5" is stored as 2 and "1.5" as 2.
            If appSetting_.Update_(txtInvoiceHeader.Text, txtInvoiceFooter.Text, CDec(txtDefaultDiscountPercent.Text), CDec(txtDefaultTaxPercent.Text), chkCanSalePriceLessThanPurchasePrice.Checked, chkCanSaleMoreThanStock.Checked, chkPreferDocNoBySystem.Checked, CLng(ucfCodingSystems.ReturnId), chkChequePayAlarm.Checked, chkChequeRecAlarm.Checked, CInt(txtChequePayAlarmDays.Text), CInt(txtChequeRecAlarmDays.Text), chkPreventNegateCoffer.Checked, chkPreventNegateBankAccount.Checked, chkIsChangePurchasePriceWithInvoice.Checked, chkIsChangeSalePriceWithInvoice.Checked, chkIsAutoCompleteActive.Checked, chkOrderPointAlarm.Checked, chkIsDibaTarazoUsed.Checked) Then
                tr.Commit() : ret_ = True
            Else
                ' When Update_ returns False, the transaction is undone and
                ' ClsGeneral.MsgLastError reports the failure. ret_ stays False, so SaveData stops
                ' before reloading or closing.
                tr.Rollback() : ClsGeneral.MsgLastError() : ret_ = False
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Function UPDATE_() As Boolean", Err.Description)
        Finally
            ' Runs on success, rollback and exception alike, so the connection is always closed
            ' and disposed.
            cn.Close() : tr = Nothing : cn.Dispose()
        End Try
        Return ret_
    End Function

    ''' <summary>
    ''' Only the first returned row is used. If no row comes back, every control keeps its designer
    ''' value. Each column goes through a Get*Value helper with a fallback for null, so a missing
    ''' value becomes "", False, "1" for the day counts or -1 for the coding system.
    ''' </summary>
    Private Sub SHOW_INFO_()
        Try
            Dim HasRow As Boolean = False
            Dim appSetting_ As New SR_DatabaseLayer.General.AppSettings
            Dim dt_ As New DataTable

            ' Replaces the DataTable created on the line above with the one returned by
            ' Select_By_RowID.
            dt_ = appSetting_.Select_By_RowID

            If dt_.Rows.Count > 0 Then
                txtInvoiceHeader.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt_.Rows(0).Item("InvoiceHeader"), "")
                txtInvoiceFooter.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt_.Rows(0).Item("InvoiceFooter"), "")
                txtDefaultDiscountPercent.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt_.Rows(0).Item("DefaultDiscountPercent"), "")
                txtDefaultTaxPercent.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt_.Rows(0).Item("DefaultTaxPercent"), "")
                chkCanSaleMoreThanStock.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt_.Rows(0).Item("CanSaleMoreThanStock"), False)
                chkCanSalePriceLessThanPurchasePrice.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt_.Rows(0).Item("CanSalePriceLessThanPurchasePrice"), False)
                chkPreferDocNoBySystem.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt_.Rows(0).Item("PreferDocNoBySystem"), False)
                ' The numeric fallback -1D is converted to Double for the picker's ID property.
                ' After a null column, Validating_ blocks saving until a coding system is chosen.
                ucfCodingSystems.ID = CDbl(AmirLibrary.AmirValidation.Validating.GetNumericValue(dt_.Rows(0).Item("CodingSystems_ID"), -1D))
                chkChequePayAlarm.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt_.Rows(0).Item("ChequePayAlarm"), False)
                chkChequeRecAlarm.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt_.Rows(0).Item("ChequeRecAlarm"), False)
                txtChequePayAlarmDays.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt_.Rows(0).Item("ChequePayAlarmDays"), "1")
                txtChequeRecAlarmDays.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt_.Rows(0).Item("ChequeRecAlarmDays"), "1")
                chkPreventNegateCoffer.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt_.Rows(0).Item("PreventNegateCoffer"), False)
                chkPreventNegateBankAccount.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt_.Rows(0).Item("PreventNegateBankAccount"), False)
                chkIsChangePurchasePriceWithInvoice.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt_.Rows(0).Item("IsChangePurchasePriceWithInvoice"), False)
                chkIsChangeSalePriceWithInvoice.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt_.Rows(0).Item("IsChangeSalePriceWithInvoice"), False)
                chkIsAutoCompleteActive.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt_.Rows(0).Item("IsAutoCompleteActive"), False)
                chkOrderPointAlarm.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt_.Rows(0).Item("OrderPointAlarm"), False)
                chkIsDibaTarazoUsed.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt_.Rows(0).Item("IsDibaTarazoUsed"), False)
            End If
            dt_.Dispose()
            appSetting_ = Nothing

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' MaxLength 5 lets the percent boxes hold values such as "12.50" or "100", and MaxLength 2
    ''' caps typed day counts at "99". The picker is configured before SHOW_INFO_ so it has its
    ''' connection when its ID is set. Then the size is captured, followed by SetUserAccess and
    ''' LoadSettings.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            txtInvoiceHeader.MaxLength = 500
            txtInvoiceFooter.MaxLength = 500
            txtDefaultDiscountPercent.MaxLength = 5
            txtDefaultTaxPercent.MaxLength = 5
            txtChequePayAlarmDays.MaxLength = 2
            txtChequeRecAlarmDays.MaxLength = 2

            Set_ucf_Properties()


            SHOW_INFO_()
            Me.MinimumSize = Me.Size 'To Prevent Of Changing Size Of Form
            SetUserAccess()
            LoadSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    Private Sub Set_ucf_Properties()
        Try
            ' " (1=1) " is always true, so the picker applies no filter and lists every coding
            ' system its query returns.
            Dim WhereClause_ As String = " (1=1) "
            With ucfCodingSystems
                .ConnectionString = PublicVariables.CnString
                .WhereClause = WhereClause_
            End With
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub

    Private Sub LoadSettings()
        Try
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' LoadProductSettings runs after InitializeComponent because the buttons must exist before
    ''' their images are replaced. It sits outside any Try here but catches its own errors.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        LoadProductSettings()
    End Sub

    Public Sub LoadProductSettings()
        Try
            ' Only Melvetia replaces the button images. Any other product value matches no Case,
            ' or the empty MellaZa one, and keeps the designer images.
            Select Case PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.Melvetia
                    Me.btnSaveAndClose.Image = My.Resources.Resources.MelvetiaSkin_Save1
                    Me.btnExit.Image = My.Resources.Resources.MelvetiaSkin_Exit3

                ' For MellaZa the designer images are kept.
                Case SR_Common.Enums.ProductName.MellaZa

            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
End Class
