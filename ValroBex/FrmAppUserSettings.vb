' Edits one application-user settings row, picked by RowID_, which must be set before the form
' loads because every read and the update use it. On load the form fills the report and coffer
' combos, builds the filter for the person picker, then copies the stored settings row and the
' user's name into the controls. Saving first validates the print count and the required
' selections. It then writes every control value through AppUserSettings.Update_ inside one SQL
' transaction, calls Load_AppUserSettings on a fresh instance, and closes the form. Each handler
' catches its own errors, stores the text in PublicVariables.LastErrorDesc_ and logs it through
' ErrorLog instead of rethrowing.
Imports System.Data.SqlClient
Imports SR_DatabaseLayer.Sales_Marketing
Imports SR_DatabaseLayer.Purchase
Imports SR_DatabaseLayer.Salesroom
Imports SR_DatabaseLayer.Defining
Imports SR_Common
Imports SR_Common.Enums
Imports SR_DatabaseLayer

Public Class FrmAppUserSettings
    ''' <summary>
    ''' Prefix joined to a method description in every ErrorLog.WriteLog call, so log entries show
    ''' the class and the method that failed.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmAppUserSettings\"
    ''' <summary>
    ''' Key used for two lookups: the settings row (AppUserSettings.Select_By_RowID) and the user
    ''' row (UserInfo.Select_By_RowID). Both lookups take the same value, so the settings row and
    ''' the user are addressed by one ID.
    ''' </summary>
    Public RowID_ As Int64 = -1

    ''' <summary>
    ''' Closing here raises FormClosing, so SaveSettings still runs on this path.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) _
                        Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Passes True so SaveData closes the form only after validation and the database update have
    ''' both succeeded.
    ''' </summary>
    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) _
                        Handles btnSaveAndClose.Click
        Try
            Call Me.SaveData(True)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub btnSaveAndClose_Click(...) btnSaveAndClose.Click", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Runs on every close path: the Exit button, Escape, and the Me.Close inside SaveData after a
    ''' successful save.
    ''' </summary>
    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
                "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Shortcut keys call PerformClick on the buttons, so the keyboard goes through the same click
    ''' handlers and the same error logging as the mouse.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    btnExit.PerformClick()
                Case Keys.F2

                Case Keys.F3
                    btnSaveAndClose.PerformClick()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call Me.FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
                "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Enter in the print-count box moves focus to the next control. Handled and SuppressKeyPress
    ''' stop the Enter key itself from being processed, and SendKeys then sends a TAB to the active
    ''' window.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPrintCount.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True
                    e.SuppressKeyPress = True
                    SendKeys.Send("{TAB}")
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub TextBoxes_KeyDown(...) Handles ...", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The order is required: invalid input never reaches the database, and a failed update (which
    ''' has already rolled back) returns before the reload and the close. The form therefore stays
    ''' open for correction.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        Try
            If Not Validating_() Then Exit Sub
            If Not UPDATE_() Then Exit Sub

            ' Runs only after the transaction in UPDATE_ has committed, so Load_AppUserSettings is
            ' called after the new values are stored.
            Dim SR_ As New SR_DatabaseLayer.General.AppUserSettings
            SR_.Load_AppUserSettings()
            SR_ = Nothing

            If IsCloseAfterSave_ Then Me.Close()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
                "Sub SaveData()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Checks run in a fixed order, and the first failure shows its message, focuses the offending
    ''' control and returns False. Example: "-1" fits MaxLength 2 and passes IsNumeric, but CInt
    ''' gives -1, which fails the &lt;= 0 check. The accepted print count is 1 through 99.
    ''' </summary>
    Private Function Validating_() As Boolean
        Try
            If Not IsNumeric(txtPrintCount.Text) Then
                AmirLibrary.Msg.Err("تعداد چاپ صحیح نمی باشد", "خطا")
                txtPrintCount.Focus()
                Return False
            End If
            If CInt(txtPrintCount.Text) <= 0 Then
                AmirLibrary.Msg.Err("تعداد چاپ صحیح نمی باشد", "خطا")
                txtPrintCount.Focus()
                Return False
            End If
            If CInt(txtPrintCount.Text) > 99 Then
                AmirLibrary.Msg.Err("تعداد چاپ صحیح نمی باشد", "خطا")
                txtPrintCount.Focus()
                Return False
            End If
            ' Requires a coffer whose ID is positive. Since Fill_Combo binds ValueMember to RowID,
            ' SelectedValue holds the selected coffer's RowID.
            If cboCoffer.SelectedValue <= 0 Then
                AmirLibrary.Msg.Err("صندوق پیش فرض را انتخاب کنید", "خطا")
                cboCoffer.Focus()
                Return False
            End If

            If cboDefaultFix_Reports_ID.SelectedValue <= 0 Then
                AmirLibrary.Msg.Err("نوع چاپ فاکتور را انتخاب کنید", "خطا")
                cboDefaultFix_Reports_ID.Focus()
                Return False
            End If
            ' A default customer is required only when its checkbox is ticked. ReturnId = -1 is
            ' the picker's "nothing chosen" value, the same -1 that UPDATE_ stores when no person
            ' is picked.
            If chkIsDefaultPerson_ID_FactorForosh.Checked = True AndAlso ucfPerson_ID.ReturnId = -1 Then
                AmirLibrary.Msg.Err("مشتری پبش فرض را انتخاب کنید", "خطا")
                ucfPerson_ID.Focus()
                Return False
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
                "Function Validating_", Err.Description)
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Opens its own connection and transaction for this single update. It commits only when
    ''' Update_ returns True. Otherwise it rolls back and lets ClsGeneral.MsgLastError show the
    ''' stored error. The Finally block closes and disposes the connection on every path.
    ''' </summary>
    Private Function UPDATE_() As Boolean
        UPDATE_ = False
        Dim Cn As New SqlConnection(PublicVariables.CnString)
        Dim Tr As SqlTransaction
        Try
            Cn.Open()
            Tr = Cn.BeginTransaction

            Dim Obj As New SR_DatabaseLayer.General.AppUserSettings(Tr, Cn)
            ' Arguments are positional and must follow Update_'s parameter order, which differs
            ' from the column order in SHOW_INFO_. For example, DefaultFix_Reports_ID and
            ' Coffer_ID come after the checkbox flags here. Adding a setting means changing both
            ' lists in step.
            If Obj.Update_(RowID_, _
                           CInt(txtPrintCount.Text), _
                           chkInvoicePrintPreview.Checked, _
                           chkShowSettleFormAfterPurchase.Checked, _
                           chkShowSettleFormAfterSale.Checked, _
                           chkShowSettleFormAfterPurchaseReturn.Checked, _
                           chkShowSettleFormAfterSaleReturn.Checked, _
                           chkShowChequeFormAfterPurchase.Checked, _
                           chkShowChequeFormAfterSale.Checked, _
                           chkShowChequeFormAfterPurchaseReturn.Checked, _
                           chkShowChequeFormAfterSaleReturn.Checked, _
                           chkAutomaticSettelAfterSale.Checked, _
                           chkAutomaticSettelAfterSaleReturn.Checked, _
                           chkVocalAlarmIfNotFoundGood.Checked, _
                           chkMsgboxAlarmIfNotFoundGood.Checked, _
                           chkAutomaticSummurizeWhDocD.Checked, _
                           chkQuestionBeforeDeleteWhDocD.Checked, _
                           cboDefaultFix_Reports_ID.SelectedValue, _
                           cboCoffer.SelectedValue, _
                           chkShowSettleWithCardReaderFormAfterSale.Checked, _
                           chkShowSettleWithCardReaderFormAfterPurchaseReturn.Checked, _
                           chkIsSaveSearchFDate.Checked, _
                           chkShowSettleWithCardReaderFormAfterPurchase.Checked, _
                           chkShowSettleWithCardReaderFormAfterSaleReturn.Checked, _
                           ucfPerson_ID.ReturnId, _
                           chkIsDefaultPerson_ID_FactorForosh.Checked _
                           ) = True Then
                Tr.Commit()
                Return True
            Else
                Tr.Rollback()
                Call ClsGeneral.MsgLastError()
                Return False
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
                "Function UPDATE_", Err.Description)
        Finally
            Cn.Close()
            Tr = Nothing
            Cn.Dispose()
        End Try
        ' Reached only when an exception skipped both Return statements inside the Try block.
        ' SaveData then stops before reloading or closing.
        Return False
    End Function
    ''' <summary>
    ''' Copies the single settings row into the controls. Each column goes through a GetXValue
    ''' helper with a default ("" for text, -1 for IDs, False for flags), so database nulls become
    ''' those defaults. When no row is found, the controls keep their designer values.
    ''' </summary>
    Private Sub SHOW_INFO_()
        Try
            Dim UsedRecord As Boolean = False
            Dim SR_ As New SR_DatabaseLayer.General.AppUserSettings()
            Dim dt As New DataTable
            dt = SR_.Select_By_RowID(RowID_)
            If dt.Rows.Count > 0 Then
                txtPrintCount.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt.Rows(0).Item("PrintCount"), "")
                ' Fill_Combo has already bound this combo with ValueMember = RowID, so assigning
                ' SelectedValue picks the matching report item.
                cboDefaultFix_Reports_ID.SelectedValue = AmirLibrary.AmirValidation.Validating.GetNumericValue(dt.Rows(0).Item("DefaultFix_Reports_ID"), -1)
                chkInvoicePrintPreview.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt.Rows(0).Item("InvoicePrintPreview"), False)
                chkShowSettleFormAfterPurchase.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt.Rows(0).Item("ShowSettleFormAfterPurchase"), False)
                chkShowSettleFormAfterSale.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt.Rows(0).Item("ShowSettleFormAfterSale"), False)
                chkShowSettleFormAfterPurchaseReturn.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt.Rows(0).Item("ShowSettleFormAfterPurchaseReturn"), False)
                chkShowSettleFormAfterSaleReturn.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt.Rows(0).Item("ShowSettleFormAfterSaleReturn"), False)
                chkShowChequeFormAfterPurchase.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt.Rows(0).Item("ShowChequeFormAfterPurchase"), False)
                chkShowChequeFormAfterSale.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt.Rows(0).Item("ShowChequeFormAfterSale"), False)
                chkShowChequeFormAfterPurchaseReturn.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt.Rows(0).Item("ShowChequeFormAfterPurchaseReturn"), False)
                chkShowChequeFormAfterSaleReturn.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt.Rows(0).Item("ShowChequeFormAfterSaleReturn"), False)
                chkAutomaticSettelAfterSale.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt.Rows(0).Item("AutomaticSettelAfterSale"), False)
                chkAutomaticSettelAfterSaleReturn.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt.Rows(0).Item("AutomaticSettelAfterSaleReturn"), False)
                chkVocalAlarmIfNotFoundGood.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt.Rows(0).Item("VocalAlarmIfNotFoundGood"), False)
                chkMsgboxAlarmIfNotFoundGood.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt.Rows(0).Item("MsgboxAlarmIfNotFoundGood"), False)
                chkAutomaticSummurizeWhDocD.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt.Rows(0).Item("AutomaticSummurizeWhDocD"), False)
                chkQuestionBeforeDeleteWhDocD.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt.Rows(0).Item("QuestionBeforeDeleteWhDocD"), False)
                cboCoffer.SelectedValue = AmirLibrary.AmirValidation.Validating.GetNumericValue(dt.Rows(0).Item("Coffer_ID"), -1)
                chkShowSettleWithCardReaderFormAfterSale.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt.Rows(0).Item("ShowSettleWithCardReaderFormAfterSale"), False)
                chkShowSettleWithCardReaderFormAfterPurchaseReturn.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt.Rows(0).Item("ShowSettleWithCardReaderFormAfterPurchaseReturn"), False)
                chkIsSaveSearchFDate.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt.Rows(0).Item("IsSaveSearchFDate"), False)
                chkShowSettleWithCardReaderFormAfterPurchase.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt.Rows(0).Item("ShowSettleWithCardReaderFormAfterPurchase"), False)
                chkShowSettleWithCardReaderFormAfterSaleReturn.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt.Rows(0).Item("ShowSettleWithCardReaderFormAfterSaleReturn"), False)
                ' FormLoadEvents calls Set_ucf_Properties before this method, so the picker
                ' already has its connection string and WhereClause when its ID is set here.
                ucfPerson_ID.ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(dt.Rows(0).Item("DefaultPerson_ID_FactorForosh"), -1)
                chkIsDefaultPerson_ID_FactorForosh.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt.Rows(0).Item("IsDefaultPerson_ID_FactorForosh"), False)
            End If
            dt.Dispose()
            SR_ = Nothing
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
                "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the name of the user with the same RowID_ as the settings row in txtRowName.
    ''' </summary>
    Private Sub SHOW_INFO_User()
        Try
            Dim SR_User As New SR_DatabaseLayer.Security.UserInfo()
            Dim dt As New DataTable
            dt = SR_User.Select_By_RowID(RowID_)
            If dt.Rows.Count > 0 Then
                txtRowName.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt.Rows(0).Item("RowName"), "")
            End If
            dt.Dispose()
            SR_User = Nothing
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
                "Sub SHOW_INFO_User()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' The order matters. The combos are filled and the picker is configured before SHOW_INFO_
    ''' assigns SelectedValue and ID to them.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            ' Limits typing to two characters, which together with Validating_ keeps the print
            ' count between 1 and 99.
            txtPrintCount.MaxLength = 2

            Call Fill_Combo()
            Call Set_ucf_Properties()
            Call SHOW_INFO_()
            Call SHOW_INFO_User()
            ' Taken after the data has loaded, so the user can enlarge the window but never shrink
            ' it below its opening size.
            Me.MinimumSize = Me.Size
            Call SetUserAccess()
            Call LoadSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
                "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the person picker filter. A person is listed when they are active and of one of the
    ''' listed Fix_PersonType_ID values. The OR on RowID always keeps the currently saved default
    ''' customer, so a stored default that is inactive or of another type still resolves.
    ''' </summary>
    Private Sub Set_ucf_Properties()
        Dim DefaultPerson_ID_FactorForosh_ As Int64
        Dim PersonWhereClause_ As String
        Try
            PersonWhereClause_ = " (1=1) "

            ' Stays -1 when no settings row exists, so the RowID alternatives in the filter only
            ' match a row whose RowID is -1.
            DefaultPerson_ID_FactorForosh_ = -1

            Dim Person_ As New SR_DatabaseLayer.General.AppUserSettings
            Dim dt As DataTable = Person_.Select_By_RowID(Me.RowID_)
            If dt.Rows.Count > 0 Then
                DefaultPerson_ID_FactorForosh_ = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(dt.Rows(0).Item("DefaultPerson_ID_FactorForosh"), -1))
            End If
            ' Example with a saved default of 57: the clause becomes " AND ((IsActive = 1) OR
            ' (RowID = 57)) ", so person 57 stays listed even when it is inactive.
            PersonWhereClause_ &= " AND ((IsActive = 1) OR (RowID = " & DefaultPerson_ID_FactorForosh_ & ")) " & vbNewLine
            PersonWhereClause_ &= " AND ((Fix_PersonType_ID IN(1,2,4,5,6)) OR (RowID = " & DefaultPerson_ID_FactorForosh_ & ")) " & vbNewLine

            With ucfPerson_ID
                .ConnectionString = PublicVariables.CnString
                .WhereClause = PersonWhereClause_
            End With
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
                "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Binds both combos to DataTables with RowName as the text and RowID as the value.
    ''' Validating_, SHOW_INFO_ and UPDATE_ all treat SelectedValue as these RowIDs.
    ''' </summary>
    Private Sub Fill_Combo()
        Try
            Dim dt, dt2 As DataTable

            Dim Fix_Reports_ As New SR_DatabaseLayer.General.Fix_Reports
            ' Restricts the report list to the RowIDs named in this extra condition, which
            ' Select_All receives as text.
            dt = Fix_Reports_.Select_All("AND RowID IN(1,2,3,4)")
            With Me.cboDefaultFix_Reports_ID
                .DataSource = dt
                .DisplayMember = "RowName"
                .ValueMember = "RowID"
            End With
            Fix_Reports_ = Nothing

            Dim SR_Coffer As New Coffer
            ' Lists only coffers whose IsActive state is Enums.IsActive.Verified, so only those
            ' can be chosen as the default coffer.
            dt2 = SR_Coffer.Select_All(Enums.IsActive.Verified, "")
            With Me.cboCoffer
                .DataSource = dt2
                .DisplayMember = "RowName"
                .ValueMember = "RowID"
            End With
            SR_Coffer = Nothing
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
                "Sub Fill_Combo()", Err.Description)
        End Try
    End Sub
#Region "Form Settings"
    Private Sub LoadSettings()
        Try
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
                "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
    Private Sub SaveSettings()
        Try
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
                "Private Sub SaveSettings()", Err.Description)
        End Try
    End Sub
#End Region
#Region "User Access Level"
    Private Sub SetUserAccess()
        Try
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
                "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' LoadProductSettings must run after InitializeComponent, because it assigns images to buttons
    ''' that InitializeComponent creates.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()
    End Sub

    ''' <summary>
    ''' Only one ProductName case replaces the save and exit button images with images from the
    ''' resources. The other listed case, and any value not listed, keeps the designer images.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.ShrSoft1
                Case Enums.ProductName.ShrSoft2
                    btnSaveAndClose.Image = My.Resources.Resources.MelvetiaSkin_Save1
                    btnExit.Image = My.Resources.Resources.MelvetiaSkin_Exit3
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
                "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

End Class
