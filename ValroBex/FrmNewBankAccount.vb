' Dialog for adding, editing or viewing one bank account record. The caller sets FormMode_, RowID_
' and, if it wants a refresh afterwards, CalledForm_ before the form loads. On load, the mode
' decides the title, which controls are shown and whether the stored row is read into the boxes.
' Saving first normalizes and validates the inputs, including uniqueness of account number and
' name. It then writes inside a SQL transaction that is committed only when the data layer reports
' success, and afterwards the form closes or clears while a visible selection list that opened it
' is refilled.
Imports SR_Common

Public Class FrmNewBankAccount

#Region " Class Memebers "

    ''' <summary>
    ''' Prefix for the location text passed to ErrorLog.WriteLog, so each logged error names this
    ''' class and the method that failed.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewBankAccount\"

    ''' <summary>
    ''' Read once by FormLoadEvents and again by SaveData, so it must be set before the form is
    ''' shown; Insert is the default when the caller sets nothing.
    ''' </summary>
    Public FormMode_ As Enums.FrmNewEditModes = Enums.FrmNewEditModes.Insert
    ''' <summary>
    ''' Key of the record being edited or viewed; stays -1 for inserts. It is passed to both
    ''' uniqueness checks and is the key used by SHOW_INFO_, UPDATE_ and the caller's grid search.
    ''' </summary>
    Public RowID_ As Long = -1
    ''' <summary>
    ''' Optional opener; SaveData only acts on it when it is a FrmSelectBankAccount.
    ''' </summary>
    Public CalledForm_ As System.Windows.Forms.Form = Nothing

#End Region

#Region " Form Events "

    ''' <summary>
    ''' Closing here raises FormClosing, which calls SaveSettings.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click

        Try

            Me.Close()

        Catch ex As Exception
            ' The same pattern recurs throughout: the error text goes into the shared
            ' LastErrorDesc_ and the log, and no message is shown to the user.
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Saves and keeps the form open for another entry; this button is disabled in Update and View
    ''' modes.
    ''' </summary>
    Private Sub btnSaveAndNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndNew.Click

        SaveData(False)

    End Sub

    ''' <summary>
    ''' Saves and closes the form.
    ''' </summary>
    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click

        SaveData(True)

    End Sub

#End Region

#Region " Form KeyDown & Form Load & Form Closed "

    ''' <summary>
    ''' Runs on every close, whether from Exit, Escape or a successful save-and-close.
    ''' </summary>
    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            SaveSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Shortcuts go through PerformClick, which does nothing on a disabled or hidden button, so F2
    ''' and F3 respect the mode set up during load.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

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
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try

    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            FormLoadEvents()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try

    End Sub

#End Region

#Region " Textbox KeyPress "

    ''' <summary>
    ''' Enter acts like Tab in the three text boxes. Handled and SuppressKeyPress stop the key from
    ''' reaching the box itself before SendKeys moves the focus.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRowCode.KeyDown, txtRowDesc.KeyDown, txtRowName.KeyDown

        Select Case e.KeyCode

            Case Keys.Enter

                e.Handled = True
                e.SuppressKeyPress = True

                System.Windows.Forms.SendKeys.Send("{TAB}")

        End Select

    End Sub

#End Region

#Region " Save & Validating "

    ''' <summary>
    ''' Order matters: validate, write, then close or clear, then refresh the opener. Close does not
    ''' end this method, so the refresh still runs after a save-and-close.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)

        ' On a validation failure the form stays as it is, with focus already moved to the
        ' offending box.
        If Not Validating_() Then Exit Sub

        ' A mode other than Insert or Update matches no case, so nothing is written.
        Select Case FormMode_

            Case Enums.FrmNewEditModes.Insert
                If Not INSERT_() Then Exit Sub

            Case Enums.FrmNewEditModes.Update
                If Not UPDATE_() Then Exit Sub

        End Select

        If IsCloseAfterSave_ Then
            Me.Close()
        Else
            CLEAR_DATA_()
        End If

        If Not IsNothing(Me.CalledForm_) Then

            If TypeOf Me.CalledForm_ Is FrmSelectBankAccount Then

                ' The assignment is safe because the TypeOf test above has already confirmed the
                ' type.
                Dim myCalledForm_ As FrmSelectBankAccount = Me.CalledForm_

                ' The refresh is skipped when the list is no longer visible.
                If myCalledForm_.Visible Then
                    myCalledForm_.Fill_Grid()
                    ' After an update, the edited row is searched again by its RowID column so it
                    ' stays selected after Fill_Grid reloads the grid.
                    If FormMode_ = Enums.FrmNewEditModes.Update Then
                        myCalledForm_.GridEX1.Find(myCalledForm_.GridEX1.CurrentTable.Columns.Item("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, Me.RowID_, -1, 1)
                    End If
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' The checks run in a fixed order: code present, name present, code unique, name unique. The
    ''' first failure shows an error, focuses that box and returns False. The description may be
    ''' empty.
    ''' </summary>
    Private Function Validating_() As Boolean

        Dim clsObj_ As New SR_DatabaseLayer.Salesroom.BankAccount

        ' Trimmed text passes through the helper and the result is written back to each box, so
        ' the checks and the later save both use the value the user now sees.
        txtRowCode.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRowCode.Text.Trim)
        txtRowName.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRowName.Text.Trim)
        txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRowDesc.Text.Trim)

        '**********

        If txtRowCode.Text.Trim = "" Then
            AmirLibrary.Msg.Err("شماره حساب را وارد کنید", "خطا")
            txtRowCode.Focus()
            Return False
        End If

        If txtRowName.Text.Trim = "" Then
            AmirLibrary.Msg.Err("نام حساب را وارد کنید", "خطا")
            txtRowName.Focus()
            Return False
        End If

        '**********

        If Not clsObj_.IsUnique_RowCode(txtRowCode.Text.Trim, Me.RowID_) Then
            AmirLibrary.Msg.Err("شماره حساب تکراری می باشد", "خطا")
            txtRowCode.Focus()
            Return False
        End If

        If Not clsObj_.IsUnique_RowName(txtRowName.Text.Trim, Me.RowID_) Then
            AmirLibrary.Msg.Err("نام حساب تکراری می باشد", "خطا")
            txtRowName.Focus()
            Return False
        End If

        Return True

    End Function

#End Region

#Region " INSERT "

    ''' <summary>
    ''' Each call opens its own connection and transaction. Flag_ becomes True only after a commit,
    ''' so both a rejected write and an exception return False and leave SaveData's form state
    ''' untouched.
    ''' </summary>
    Private Function INSERT_() As Boolean

        Dim Flag_ As Boolean = False
        Dim IsOK_ As Boolean = True

        Dim sqlConn_ As New System.Data.SqlClient.SqlConnection(PublicVariables.CnString)
        Dim sqlTrans_ As System.Data.SqlClient.SqlTransaction

        Try

            sqlConn_.Open()
            sqlTrans_ = sqlConn_.BeginTransaction

            Dim clsObj_ As New SR_DatabaseLayer.Salesroom.BankAccount(sqlTrans_, sqlConn_)

            ' No active flag is passed here, which matches chkIsActive being hidden in Insert
            ' mode.
            If Not clsObj_.Insert_(txtRowCode.Text, _
                                   txtRowName.Text, _
                                   chkHasCardReader.Checked, _
                                   txtRowDesc.Text) Then
                IsOK_ = False
            End If

            If IsOK_ Then
                sqlTrans_.Commit()
                Flag_ = True
            Else
                ' The same error message helper is called for a rejected write and, in the Catch
                ' block, for an exception.
                sqlTrans_.Rollback()
                ClsGeneral.MsgLastError()
                Flag_ = False
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Function INSERT_() As Boolean", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            ' The connection is closed and disposed on every path, including failures before the
            ' transaction started.
            sqlConn_.Close()
            sqlTrans_ = Nothing
            sqlConn_.Dispose()
        End Try

        Return Flag_

    End Function

#End Region

#Region " UPDATE "

    ''' <summary>
    ''' Same transaction pattern as INSERT_, with the row key and the active flag added to the
    ''' write.
    ''' </summary>
    Private Function UPDATE_() As Boolean

        Dim Flag_ As Boolean = False
        Dim IsOK_ As Boolean = True

        Dim sqlConn_ As New System.Data.SqlClient.SqlConnection(PublicVariables.CnString)
        Dim sqlTrans_ As System.Data.SqlClient.SqlTransaction

        Try

            sqlConn_.Open()
            sqlTrans_ = sqlConn_.BeginTransaction

            Dim clsObj_ As New SR_DatabaseLayer.Salesroom.BankAccount(sqlTrans_, sqlConn_)

            If Not clsObj_.Update_(Me.RowID_, _
                                    txtRowCode.Text, _
                                    txtRowName.Text, _
                                    chkHasCardReader.Checked, _
                                    txtRowDesc.Text, _
                                    chkIsActive.Checked) Then
                IsOK_ = False
            End If

            If IsOK_ Then
                sqlTrans_.Commit()
                Flag_ = True
            Else
                sqlTrans_.Rollback()
                ClsGeneral.MsgLastError()
                Flag_ = False
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Function UPDATE_() As Boolean", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            sqlConn_.Close()
            sqlTrans_ = Nothing
            sqlConn_.Dispose()
        End Try

        Return Flag_

    End Function

#End Region

#Region " SHOW_INFO_ "

    ''' <summary>
    ''' Reads the row for RowID_. When no row comes back, the controls keep their current values.
    ''' Each field falls back to "" or False as given in its helper call.
    ''' </summary>
    Private Sub SHOW_INFO_()

        Try

            Dim clsObj_ As New SR_DatabaseLayer.Salesroom.BankAccount
            Dim myData As New DataTable

            myData = clsObj_.Select_By_RowID(Me.RowID_)

            If myData.Rows.Count > 0 Then

                txtRowCode.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(myData.Rows(0).Item("RowCode"), "")
                txtRowName.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(myData.Rows(0).Item("RowName"), "")
                txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(myData.Rows(0).Item("RowDesc"), "")
                chkIsActive.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(myData.Rows(0).Item("IsActive"), False)
                chkHasCardReader.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(myData.Rows(0).Item("HasCardReader"), False)

            End If

            myData.Dispose()
            clsObj_ = Nothing

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
        End Try

    End Sub

#End Region

#Region " FormLoadEvents & SetFormModeProperties"

    ''' <summary>
    ''' Runs once from Load. Limits and hooks come first, then the mode-specific setup, then
    ''' SetFormModeProperties. Only after that does the size become the minimum, followed by access
    ''' rules and saved settings.
    ''' </summary>
    Private Sub FormLoadEvents()

        Try

            ' Caps of 50, 100 and 500 characters on account number, name and description.
            Me.txtRowCode.MaxLength = 50
            Me.txtRowName.MaxLength = 100
            Me.txtRowDesc.MaxLength = 500

            FormLoad_Validation()

            Set_ucf_Properties()
            Fill_Combo()

            Select Case Me.FormMode_

                Case Enums.FrmNewEditModes.Insert
                    Me.Text = "افزودن حساب بانکی"
                    ' Hidden on insert because INSERT_ sends no active flag.
                    Me.chkIsActive.Visible = False
                    Set_AutoComplete_Sourse()

                Case Enums.FrmNewEditModes.Update
                    Me.Text = "ویرایش حساب بانکی"
                    ' CLEAR_DATA_ resets neither RowID_ nor FormMode_, so a save-and-new here
                    ' would update the same row again on the next save.
                    Me.btnSaveAndNew.Enabled = False
                    Me.chkIsActive.Visible = True
                    SHOW_INFO_()
                    Set_AutoComplete_Sourse()

                ' View mode gets no autocomplete list because the boxes become read-only in
                ' SetFormModeProperties.
                Case Enums.FrmNewEditModes.View
                    Me.Text = "مشاهده حساب بانکی"
                    Me.btnSaveAndClose.Enabled = False
                    Me.btnSaveAndNew.Enabled = False
                    Me.chkIsActive.Visible = True
                    SHOW_INFO_()

            End Select

            SetFormModeProperties()

            ' Taken after all layout changes so the user cannot shrink the window below its loaded
            ' size.
            Me.MinimumSize = Me.Size

            SetUserAccess()
            LoadSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Only View mode changes anything. Boxes become read-only, tinted and out of the tab order,
    ''' both save buttons are hidden, and Exit moves into the slot of the first save button.
    ''' </summary>
    Private Sub SetFormModeProperties()

        Try

            Select Case Me.FormMode_

                Case Enums.FrmNewEditModes.View

                    Me.txtRowCode.ReadOnly = True
                    Me.txtRowDesc.ReadOnly = True
                    Me.txtRowName.ReadOnly = True

                    Me.txtRowCode.BackColor = System.Drawing.SystemColors.Info
                    Me.txtRowDesc.BackColor = System.Drawing.SystemColors.Info
                    Me.txtRowName.BackColor = System.Drawing.SystemColors.Info

                    Me.txtRowCode.TabStop = False
                    Me.txtRowDesc.TabStop = False
                    Me.txtRowName.TabStop = False

                    Me.chkIsActive.Enabled = False
                    Me.chkHasCardReader.Enabled = False

                    Me.btnSaveAndNew.Visible = False
                    Me.btnSaveAndClose.Visible = False

                    Me.btnExit.Location = Me.btnSaveAndNew.Location

            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetFormModeProperties()", Err.Description)
        End Try

    End Sub

#End Region

#Region " CLEAR_DATA_ "

    ''' <summary>
    ''' Leaves chkIsActive, RowID_ and FormMode_ untouched. This is used only after an insert, where
    ''' those values do not matter.
    ''' </summary>
    Private Sub CLEAR_DATA_()

        txtRowCode.Text = ""
        txtRowName.Text = ""
        chkHasCardReader.Checked = False
        txtRowDesc.Text = ""

        txtRowCode.Focus()

    End Sub

#End Region

#Region " Fill or Set Something "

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

    ''' <summary>
    ''' When the app setting allows it, the description box suggests values taken from the RowDesc
    ''' column of BankAccount. The source is built once per load, so descriptions saved later in
    ''' this session do not appear until the form opens again.
    ''' </summary>
    Private Sub Set_AutoComplete_Sourse()

        Try

            If PublicVariables.AppSettings_.IsAutoCompleteActive Then

                Dim Dt_ As New DataTable
                Dt_ = SR_DatabaseLayer.Salesroom.Functions.Get_AutoComplete("RowDesc", "BankAccount", "")

                Dim myCollection_ As New System.Windows.Forms.AutoCompleteStringCollection
                Dim i As Integer

                ' Only the first column of each returned row is used. With zero rows the
                ' collection is empty and no suggestions appear.
                For i = 0 To Dt_.Rows.Count - 1
                    myCollection_.Add(Dt_.Rows(i).Item(0).ToString)
                Next

                With Me.txtRowDesc
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = myCollection_
                End With

            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_AutoComplete_Sourse()", Err.Description)
        End Try

    End Sub

#End Region

#Region " LoadSettings & SaveSettings "

    Private Sub LoadSettings()

        Try



        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadSettings()", Err.Description)
        End Try

    End Sub

    Private Sub SaveSettings()

        Try



        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try

    End Sub

#End Region

#Region " SetUserAccess "

    Private Sub SetUserAccess()

        Try



        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try

    End Sub

#End Region

#Region " New - Load Product Settings "

    ''' <summary>
    ''' LoadProductSettings must follow InitializeComponent because it moves and restyles designer
    ''' controls. It runs before Load, so FormLoadEvents sees the adjusted layout when it records
    ''' MinimumSize.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()

    End Sub

    ''' <summary>
    ''' The SR product keeps the designer layout. The other branch aligns the description box and
    ''' the active check with the name box, and it swaps the icon and button images for that
    ''' product's resources.
    ''' </summary>
    Sub LoadProductSettings()

        Try

            Select Case PublicVariables.ProductName_

                Case Enums.ProductName.SR
                    ' DO NOTHING

                Case Enums.ProductName.Melvetia
                    Me.Icon = My.Resources.MelvetiaSkin_BankAccount
                    Me.txtRowDesc.Left = Me.txtRowName.Left
                    Me.txtRowDesc.Width = Me.txtRowName.Width
                    Me.chkIsActive.Left = Me.txtRowName.Left
                    Me.btnSaveAndNew.Image = My.Resources.MelvetiaSkin_Save1
                    Me.btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    Me.btnExit.Image = My.Resources.MelvetiaSkin_Exit3

            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try

    End Sub

#End Region

End Class
