' Provides the add, edit and view dialog for one user record. The caller sets FormMode_, RowID_
' and optionally CalledForm_ before the form loads. FormLoadEvents then shapes the controls for
' that mode and, for Edit and View, fills them through SHOW_INFO_. Both save buttons and their
' F2/F3 keys lead to SaveData, which validates, runs INSERT_ or UPDATE_ inside its own SQL
' transaction, then closes or clears the form and refreshes the calling selection grid. Failures
' are written to ErrorLog and to PublicVariables.LastErrorDesc_ rather than rethrown.
Imports SR_Common
Imports SR_DatabaseLayer
Imports System.Data
Imports AmirLibrary
Imports System.Data.SqlClient

Public Class FrmNewUserInfo
    ''' <summary>
    ''' Prefix for every ErrorLog entry, so each log line names this form followed by the method
    ''' text that each Catch appends.
    ''' </summary>
    Const ClassFullName_ As String = "ValroBex\" & "Public Class FrmNewUserInfo\"
    ''' <summary>
    ''' Must be set before the form is shown, because FormLoadEvents and SaveData both branch on it.
    ''' Add is the default, so a form opened without setting it behaves as a new-user dialog.
    ''' </summary>
    Public FormMode_ As Enums.FrmNewEditModes = SR_Common.Enums.FrmNewEditModes.Add
    ''' <summary>
    ''' Primary key of the user being edited or viewed. The default of -1 means no row; it is also
    ''' what Validating_ passes to the uniqueness checks in Add mode.
    ''' </summary>
    Public RowID_ As Int64 = -1
    ''' <summary>
    ''' Optional form that opened this dialog. Only a visible FrmSelectUserInfo is refreshed after a
    ''' save; any other type is ignored.
    ''' </summary>
    Public CalledForm_ As Form = Nothing

#Region "Events"


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()

    End Sub

    Public Sub LoadProductSettings()
        Try
            ' SimaTosheeh and Barg_Nama keep the designer images. Only Melvetia swaps them.
            Select Case PublicVariables.ProductName_
                ' These two products keep the designer images, so their cases are deliberately
                ' empty.
                Case SR_Common.Enums.ProductName.SimaTosheeh
                Case Enums.ProductName.Barg_Nama
                Case Enums.ProductName.Melvetia
                    btnSaveAndNew.Image = My.Resources.MelvetiaSkin_Save1
                    btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    btnExit.Image = My.Resources.MelvetiaSkin_Exit3
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub


    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            ' Closing raises FormClosing, which calls SaveSettings.
            Close()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub

    Private Sub btnSaveAndNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndNew.Click
        ' F2 reaches this handler through ThisForm_KeyDown.
        SaveData(False)
    End Sub

    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        SaveData(True)
    End Sub

    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each shortcut goes through PerformClick, so it follows the same path as a mouse
            ' click. That includes the Enabled state set per mode, which makes F2 do nothing in
            ' Edit and View.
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
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRowDesc.KeyDown, txtRowName.KeyDown, txtUserLoginName.KeyDown, txtUserLoginPassword.KeyDown, txtUserLoginPasswordRepeat.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Handled and SuppressKeyPress stop the Enter key from reaching the text box.
                ' SendKeys then moves focus to the next control in tab order, so Enter acts like
                ' Tab across these five boxes.
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub

    ''' <summary>
    ''' The login name and both password boxes call the English routine on entry and the Farsi
    ''' routine on exit. Exceptions are swallowed, so a failed switch never blocks the focus change.
    ''' </summary>
    Private Sub txtUserLoginName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserLoginName.GotFocus
        Try
            Common.Common.Set_Application_CurrentLanguageToEnglish()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtUserLoginName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserLoginName.LostFocus
        Try
            Common.Common.Set_Application_CurrentLanguageToFarsi()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtUserLoginPassword_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserLoginPassword.GotFocus
        Try
            Common.Common.Set_Application_CurrentLanguageToEnglish()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtUserLoginPassword_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserLoginPassword.LostFocus
        Try
            Common.Common.Set_Application_CurrentLanguageToFarsi()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtUserLoginPasswordRepeat_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserLoginPasswordRepeat.GotFocus
        Try
            Common.Common.Set_Application_CurrentLanguageToEnglish()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtUserLoginPasswordRepeat_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserLoginPasswordRepeat.LostFocus
        Try
            Common.Common.Set_Application_CurrentLanguageToFarsi()
        Catch ex As Exception

        End Try
    End Sub


#End Region

#Region "Methods"


    ''' <summary>
    ''' Steps run in a fixed order: validation, then the write chosen by FormMode_, then close or
    ''' clear, then refresh the caller. Any false result from validation or the write stops the
    ''' method before the form changes. View has no case here, so nothing is written in that mode.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        If Validating_() = False Then
            Exit Sub
        End If

        Select Case FormMode_
            Case SR_Common.Enums.FrmNewEditModes.Add
                If INSERT_() = False Then
                    Exit Sub
                End If
            Case SR_Common.Enums.FrmNewEditModes.Edit
                If UPDATE_() = False Then
                    Exit Sub
                End If
        End Select

        ' The caller refresh below still runs after Close, because it reads only fields of this
        ' instance and CalledForm_.
        If IsCloseAfterSave_ = True Then
            Me.Close()
        Else
            CLEAR_DATA_()
        End If

        If IsNothing(CalledForm_) = False Then
            If TypeOf (CalledForm_) Is FrmSelectUserInfo Then
                Dim CalledForm As FrmSelectUserInfo = CType(CalledForm_, FrmSelectUserInfo)
                If CalledForm.Visible = True Then
                    CalledForm.Fill_Grid()
                    ' Only Edit has a known row to reselect. For example, after editing RowID_ 42,
                    ' Fill_Grid reloads the grid and Find moves to the row whose RowID column
                    ' equals 42. In Add, the field RowID_ stays -1, because INSERT_ stores the new
                    ' id in a local variable.
                    If FormMode_ = SR_Common.Enums.FrmNewEditModes.Edit Then
                        CalledForm.GridEX1.Find(CalledForm.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, RowID_, -1, 1)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Normalises the three text boxes in place before checking them, so the values saved are the
    ''' trimmed, collapsed versions. The checks run in tab order, and the first failure shows an
    ''' error, focuses the offending box and returns False.
    ''' </summary>
    Private Function Validating_() As Boolean
        Dim UserInfo As New Security.UserInfo

        txtRowName.Text = AmirValidation.Validating.GetRemoveExtraBlank(txtRowName.Text.Trim())
        txtUserLoginName.Text = AmirValidation.Validating.GetRemoveExtraBlank(txtUserLoginName.Text.Trim())
        txtRowDesc.Text = AmirValidation.Validating.GetRemoveExtraBlank(txtRowDesc.Text.Trim())

        If txtRowName.Text.Trim() = "" Then
            Msg.Err("نام را وارد کنید", "خطا")
            txtRowName.Focus()
            Return False
        End If
        ' RowID_ is passed along with the name, so the uniqueness check knows which row is being
        ' saved (-1 in Add). Exit Function returns the Boolean default, False, just like Return
        ' False.
        If UserInfo.IsUnique_RowName(txtRowName.Text.Trim(), RowID_) = False Then
            Msg.Err("نام تکراری می باشد", "خطا")
            txtRowName.Focus()
            Exit Function
        End If
        If txtUserLoginName.Text.Trim() = "" Then
            Msg.Err("نام کاربری را وارد کنید", "خطا")
            txtUserLoginName.Focus()
            Return False
        End If
        If UserInfo.IsUnique_UserLoginName(txtUserLoginName.Text.Trim(), RowID_) = False Then
            Msg.Err("نام کاربری تکراری می باشد", "خطا")
            txtUserLoginName.Focus()
            Exit Function
        End If
        ' Passwords are checked only when adding, since UPDATE_ never writes a password. The empty
        ' test trims, but the match test compares raw text. So "   " is rejected as empty, while
        ' "ab " against "ab" is rejected as a mismatch. On a mismatch, both boxes are cleared so
        ' the user retypes both.
        If FormMode_ = SR_Common.Enums.FrmNewEditModes.Add Then
            If txtUserLoginPassword.Text.Trim() = "" Then
                Msg.Err("کلمه عبور را وارد کنید", "خطا")
                txtUserLoginPassword.Focus()
                Return False
            End If
            If txtUserLoginPassword.Text <> txtUserLoginPasswordRepeat.Text Then
                Msg.Err("تکرار کلمه عبور صحیح نمی باشد" & vbCrLf & _
                        "کلمه عبور را با دقت بیشتری وارد نمایید", "خطا")
                txtUserLoginPassword.Text = ""
                txtUserLoginPasswordRepeat.Text = ""
                txtUserLoginPassword.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Creates the user row and its settings row in one transaction, and commits only if both
    ''' inserts report success. Otherwise it rolls back and shows the last error. If an exception is
    ''' thrown, the result stays False and the Finally block closes and disposes the connection.
    ''' </summary>
    Private Function INSERT_() As Boolean
        Dim res_Boolean As Boolean = False
        Dim IsOK_ As Boolean = True
        Dim CN As New SqlConnection(PublicVariables.CnString)
        Dim TR As SqlTransaction

        Try
            CN.Open()
            TR = CN.BeginTransaction

            ' A fresh GUID is passed to Insert_, so the new row can be found again and its
            ' generated RowID read back.
            Dim RowUniqueIdentifier_ As Guid = Salesroom.Functions.Get_UniqueIdentifier()
            Dim UserInfoDL As New Security.UserInfo(TR, CN)
            If UserInfoDL.Insert_(txtRowName.Text, txtUserLoginName.Text, txtUserLoginPassword.Text, txtRowDesc.Text, chkIsAdmin.Checked, RowUniqueIdentifier_) = False Then
                IsOK_ = False
            End If
            ' This local shadows the form field RowID_, so the field keeps its earlier value. The
            ' lookup runs whether or not Insert_ succeeded.
            Dim RowID_ As Int64 = Salesroom.Functions.Get_RowID_By_UniqueIdentifierValue("UserInfo", RowUniqueIdentifier_.ToString())

            If IsOK_ = True Then
                Dim AppUserSettings_ As Guid = Salesroom.Functions.Get_UniqueIdentifier
                Dim AppUserSettingsDL As New SR_DatabaseLayer.General.AppUserSettings(TR, CN)
                ' The settings row is keyed by the RowID just read. It is attempted only when the
                ' user insert reported success.
                If AppUserSettingsDL.Insert_(RowID_, AppUserSettings_) = False Then
                    IsOK_ = False
                End If
            End If

            If IsOK_ = True Then
                TR.Commit()
                res_Boolean = True
            Else
                TR.Rollback()
                ClsGeneral.MsgLastError()
                res_Boolean = False
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Function INSERT_() As Boolean", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            CN.Close()
            TR = Nothing
            CN.Dispose()
        End Try
        Return res_Boolean
    End Function

    ''' <summary>
    ''' Writes name, login name, description, admin flag and active flag for RowID_ in a
    ''' transaction. The password is not among the arguments, so editing never changes it.
    ''' </summary>
    Private Function UPDATE_() As Boolean
        Dim res_Boolean As Boolean = False
        Dim IsOK_ As Boolean = True
        Dim CN As New SqlConnection(PublicVariables.CnString)
        Dim TR As SqlTransaction

        Try
            CN.Open()
            TR = CN.BeginTransaction

            Dim UserInfoDL As New Security.UserInfo(TR, CN)
            If UserInfoDL.Update_(RowID_, txtRowName.Text, txtUserLoginName.Text, txtRowDesc.Text, chkIsAdmin.Checked, chkIsActive.Checked) = False Then
                IsOK_ = False
            End If

            If IsOK_ = True Then
                TR.Commit()
                res_Boolean = True
            Else
                TR.Rollback()
                ClsGeneral.MsgLastError()
                res_Boolean = False
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Function UPDATE_() As Boolean", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            CN.Close()
            TR = Nothing
            CN.Dispose()
        End Try
        Return res_Boolean
    End Function

    ''' <summary>
    ''' Loads the row for RowID_ into the controls. When no row matches, the controls keep their
    ''' current values.
    ''' </summary>
    Private Sub SHOW_INFO_()
        Try
            Dim GeneralDL_ As New Security.UserInfo
            Dim Tbl_ As New DataTable
            Tbl_ = GeneralDL_.Select_By_RowID(RowID_)
            If Tbl_.Rows.Count > 0 Then
                txtRowName.Text = AmirValidation.Validating.GetStringValue(Tbl_.Rows(0).Item("RowName"), "")
                txtRowDesc.Text = AmirValidation.Validating.GetStringValue(Tbl_.Rows(0).Item("RowDesc"), "")
                chkIsActive.Checked = AmirValidation.Validating.GetBooleanValue(Tbl_.Rows(0).Item("IsActive"), False)

                txtUserLoginName.Text = AmirValidation.Validating.GetStringValue(Tbl_.Rows(0).Item("UserLoginName"), "")
                chkIsAdmin.Checked = AmirValidation.Validating.GetBooleanValue(Tbl_.Rows(0).Item("IsAdmin"), False)
                ' Both password boxes get a 16-character filler, which matches their MaxLength.
                ' Edit and View make these boxes read-only, and UPDATE_ ignores them, so this text
                ' is never saved.
                txtUserLoginPassword.Text = "0000000000000000"
                txtUserLoginPasswordRepeat.Text = "0000000000000000"
            End If
            Tbl_.Dispose()
            GeneralDL_ = Nothing
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub

    Private Sub FormLoadEvents()
        ' These limits cap what the user can type. Any constraints on the database side are not
        ' enforced here.
        txtRowName.MaxLength = 100
        txtUserLoginName.MaxLength = 20
        txtUserLoginPassword.MaxLength = 16
        txtUserLoginPasswordRepeat.MaxLength = 16
        txtRowDesc.MaxLength = 500

        FormLoad_Validation()
        Set_ucf_Properties()
        Fill_Combo()

        ' The mode-specific setup runs before SetFormModeProperties and before MinimumSize is
        ' taken. This means View can lock further controls and move btnExit after this branch has
        ' run.
        Select Case FormMode_
            Case SR_Common.Enums.FrmNewEditModes.Add
                Me.Text = "افزودن کاربر"
                chkIsActive.Visible = False
                Set_AutoComplete_Sourse()
            Case SR_Common.Enums.FrmNewEditModes.Edit
                Me.Text = "ویرایش کاربر"
                btnSaveAndNew.Enabled = False
                chkIsActive.Visible = True
                ' In Edit, the password boxes are locked and their required-field stars cleared,
                ' because a password is neither required nor saved on update.
                txtUserLoginPasswordRepeat.ReadOnly = True
                txtUserLoginPasswordRepeat.TabStop = False
                txtUserLoginPasswordRepeat.BackColor = SystemColors.Info
                txtUserLoginPassword.ReadOnly = True
                txtUserLoginPassword.TabStop = False
                txtUserLoginPassword.BackColor = SystemColors.Info
                lblUserLoginPasswordRepeatStar.Text = ""
                lblUserLoginPasswordStar.Text = ""
                SHOW_INFO_()
                Set_AutoComplete_Sourse()
            Case SR_Common.Enums.FrmNewEditModes.View
                Me.Text = "مشاهده کاربر"
                btnSaveAndClose.Enabled = False
                btnSaveAndNew.Enabled = False
                chkIsActive.Visible = True
                txtUserLoginPasswordRepeat.ReadOnly = True
                txtUserLoginPasswordRepeat.TabStop = False
                txtUserLoginPasswordRepeat.BackColor = SystemColors.Info
                txtUserLoginPassword.ReadOnly = True
                txtUserLoginPassword.TabStop = False
                txtUserLoginPassword.BackColor = SystemColors.Info
                lblUserLoginPasswordRepeatStar.Text = ""
                lblUserLoginPasswordStar.Text = ""
                SHOW_INFO_()
        End Select

        SetFormModeProperties()

        ' Freezes the size reached after designer layout as the smallest size the user can resize
        ' to.
        Me.MinimumSize = Me.Size

        SetUserAccess()

        LoadSettings()
    End Sub

    Private Sub SetFormModeProperties()
        Try
            Select Case FormMode_
                Case SR_Common.Enums.FrmNewEditModes.View
                    txtRowDesc.ReadOnly = True
                    txtRowName.ReadOnly = True
                    txtUserLoginName.ReadOnly = True
                    txtUserLoginPassword.ReadOnly = True
                    txtUserLoginPasswordRepeat.ReadOnly = True
                    txtRowDesc.BackColor = SystemColors.Info
                    txtRowName.BackColor = SystemColors.Info
                    txtUserLoginName.BackColor = SystemColors.Info
                    txtUserLoginPassword.BackColor = SystemColors.Info
                    txtUserLoginPasswordRepeat.BackColor = SystemColors.Info
                    txtRowDesc.TabStop = False
                    txtRowName.TabStop = False
                    txtUserLoginName.TabStop = False
                    txtUserLoginPassword.TabStop = False
                    txtUserLoginPasswordRepeat.TabStop = False
                    chkIsActive.Enabled = False
                    chkIsAdmin.Enabled = False
                    btnSaveAndNew.Visible = False
                    btnSaveAndClose.Visible = False
                    ' Both save buttons are hidden, so Exit takes the position of btnSaveAndNew.
                    btnExit.Location = btnSaveAndNew.Location
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub SetFormModeProperties()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the form for the next entry after Save and New. chkIsActive is left alone because it
    ''' is hidden in Add mode.
    ''' </summary>
    Private Sub CLEAR_DATA_()
        txtRowName.Text = ""
        txtUserLoginName.Text = ""
        txtUserLoginPassword.Text = ""
        txtUserLoginPasswordRepeat.Text = ""
        chkIsAdmin.Checked = False
        txtRowDesc.Text = ""
        txtRowName.Focus()
    End Sub

    Private Sub Fill_Combo()

    End Sub

    Private Sub Set_ucf_Properties()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub

    Private Sub FormLoad_Validation()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    Private Sub Set_AutoComplete_Sourse()
        Try
            ' Autocomplete is wired only when the application setting allows it. It suggests
            ' existing RowDesc values from UserInfo, using the first column of each returned row.
            If PublicVariables.AppSettings_.IsAutoCompleteActive = True Then
                Dim Tbl_ As New DataTable
                Tbl_ = Salesroom.Functions.Get_AutoComplete("RowDesc", "UserInfo", "")
                Dim AutoCompleteStringCollection1 As New AutoCompleteStringCollection()
                For IndexI_ As Int32 = 0 To Tbl_.Rows.Count - 1
                    AutoCompleteStringCollection1.Add(Tbl_.Rows(IndexI_).Item(0).ToString())
                Next
                With txtRowDesc
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = AutoCompleteStringCollection1
                End With
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub Set_AutoComplete_Sourse()", Err.Description)
        End Try
    End Sub

    Private Sub LoadSettings()
        Try
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub


#End Region

End Class
