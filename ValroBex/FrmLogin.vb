Imports SR_Common
Imports SR_DatabaseLayer
Imports SR_Common.Enums
Imports System.Windows.Forms
Imports AmirLibrary.AmirValidation.Validating

''' <summary>
''' Login window that checks the entered credentials, fills PublicVariables.CurrentUserInfo_ and
''' then hands control to FrmMain. On load it fills the name and password boxes from My.Settings,
''' and the stored password is unprotected through DPAPI. The login button either accepts a fixed
''' super-user pair or looks the user up through Security.UserInfo, then loads the app user settings
''' and writes the remember choices back. IsApplicationExit_ is shared between the click handlers
''' and FormClosed, and it decides whether closing this form ends the whole application. Three
''' failed lookups also end the application.
''' </summary>
Public Class FrmLogin

    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmLogin\"
    ''' <summary>
    ''' Starts as True, so every way of closing the window except a successful login ends the
    ''' application in ThisForm_FormClosed.
    ''' </summary>
    Private IsApplicationExit_ As Boolean = True

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try

            '--------------------------------------------------------
            IsApplicationExit_ = True
            ' Closing raises FormClosed, and because the flag was just set, that handler calls
            ' Application.Exit.
            Me.Close()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            ' False only when btnLogin_Click has already shown FrmMain, so the main window is not
            ' taken down with this one.
            If (IsApplicationExit_) Then
                Application.Exit()
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            FormLoadEvents()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    Private Sub btnLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogin.Click
        ' Only the password is checked for blank here; an empty login name still goes on to the
        ' lookup below.
        If txtUserLoginPassword.Text.Trim = "" Then
            AmirLibrary.Msg.Err("کلمه عبور را وارد کنید", "خطا")
            txtUserLoginPassword.Focus()
            Exit Sub
        End If

        Dim iTempUserInfo_RowID As Int64
        Dim dtTempUserInfo As DataTable
        Dim objSecurity_UserInfo As New Security.UserInfo
        Dim objGeneral_AppUserSettings As SR_DatabaseLayer.General.AppUserSettings

        ' The name is trimmed and upper-cased and the password is only trimmed, so the name match
        ' ignores case and the password match does not. This branch never touches the database, so
        ' Load_AppUserSettings and SaveSettings are skipped and the remember choices are not
        ' stored.
        If txtUserLoginName.Text.Trim.ToUpper = "SUPERUSER" AndAlso txtUserLoginPassword.Text.Trim = "SUPERUSER_PASSWORD_PLACEHOLDER" Then
            'Login by SuperUser
            PublicVariables.IsSuperUser_Logged = True
            PublicVariables.CurrentUserInfo_.RowID = -1
            PublicVariables.CurrentUserInfo_.RowName = "تیم فنی"
            PublicVariables.CurrentUserInfo_.RowDesc = ""
            PublicVariables.CurrentUserInfo_.UserLoginName = "تیم فنی"
            PublicVariables.CurrentUserInfo_.IsAdmin = True
        Else
            ' A result of -1 means no user matched. The untrimmed text is passed here, unlike the
            ' comparisons above.
            iTempUserInfo_RowID = objSecurity_UserInfo.Get_RowID(txtUserLoginName.Text, txtUserLoginPassword.Text)
            If iTempUserInfo_RowID = -1 Then 'can not find UserName & Password 
                AmirLibrary.Msg.Err("نام کاربری یا کلمه عبور صحیح نمی باشد", "خطا")
                ' Example: the third wrong pair raises the count from 2 to 3, shows the notice and
                ' calls Application.Exit. The following lines still run, and the handler then
                ' leaves with Exit Sub.
                CountFailedLogin_ += 1

                If CountFailedLogin_ >= 3 Then
                    AmirLibrary.Msg.Info("شما مجوز استفاده از سیستم را ندارید", "توجه")
                    Application.Exit()
                End If

                txtUserLoginPassword.Focus()
                objSecurity_UserInfo = Nothing
                Exit Sub
            End If

            dtTempUserInfo = objSecurity_UserInfo.Select_By_RowID(iTempUserInfo_RowID)
            ' When no row comes back, CurrentUserInfo_ keeps the values it already had and the
            ' login still continues to FrmMain.
            If dtTempUserInfo.Rows.Count > 0 Then 'find Login Information 
                PublicVariables.CurrentUserInfo_.RowID = GetNumericValue(dtTempUserInfo.Rows(0)("RowID"), -1D)
                PublicVariables.CurrentUserInfo_.RowName = GetStringValue(dtTempUserInfo.Rows(0)("RowName"), "")
                PublicVariables.CurrentUserInfo_.RowDesc = GetStringValue(dtTempUserInfo.Rows(0)("RowDesc"), "")
                PublicVariables.CurrentUserInfo_.UserLoginName = GetStringValue(dtTempUserInfo.Rows(0)("UserLoginName"), "")
                PublicVariables.CurrentUserInfo_.IsAdmin = GetBooleanValue(dtTempUserInfo.Rows(0)("IsAdmin"), False)
            End If
            dtTempUserInfo = Nothing
            objSecurity_UserInfo = Nothing

            'Read Settings from DB
            objGeneral_AppUserSettings = New SR_DatabaseLayer.General.AppUserSettings
            objGeneral_AppUserSettings.Load_AppUserSettings()
            objGeneral_AppUserSettings = Nothing

            'Save User Login in Settings
            SaveSettings()

        End If

        ' Runs on FrmMain's default instance, so its product images are applied before the form is
        ' shown.
        FrmMain.LoadProductSettings()
        FrmMain.Show()

        ' Must be cleared before Me.Close, otherwise FormClosed would call Application.Exit right
        ' after FrmMain appears.
        IsApplicationExit_ = False
        Me.Close()
    End Sub

    Private Sub txtUserLoginPassword_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUserLoginPassword.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Marks Enter as handled so the text box does not process it. PerformClick then
                ' runs the same checks as a mouse click on the login button.
                e.Handled = True
                e.SuppressKeyPress = True
                btnLogin.PerformClick()

        End Select
    End Sub

    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUserLoginName.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                ' Enter in the name box acts like Tab and moves focus to the next control in tab
                ' order.
                Windows.Forms.SendKeys.Send("{TAB}")

        End Select
    End Sub

#Region "CurrentLanguage"

    ''' <summary>
    ''' While either box has focus the input language is switched to English, and it is switched
    ''' back to Farsi when focus leaves; any failure is silently ignored.
    ''' </summary>
    Private Sub txtUserLoginName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserLoginName.GotFocus
        Try
            '--------------------------------
            AmirLibrary.Common.Common.Set_Application_CurrentLanguageToEnglish()

        Catch ex As Exception
        End Try
    End Sub
    Private Sub txtUserLoginName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserLoginName.LostFocus
        Try
            '--------------------------------
            AmirLibrary.Common.Common.Set_Application_CurrentLanguageToFarsi()

        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtUserLoginPassword_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserLoginPassword.GotFocus
        Try
            '--------------------------------
            AmirLibrary.Common.Common.Set_Application_CurrentLanguageToEnglish()

        Catch ex As Exception
        End Try
    End Sub
    Private Sub txtUserLoginPassword_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserLoginPassword.LostFocus
        Try
            '--------------------------------
            AmirLibrary.Common.Common.Set_Application_CurrentLanguageToFarsi()

        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "General Functions"
    Private Sub FormLoadEvents()
        Try
            '------------------------------------------------------------
            txtUserLoginName.MaxLength = 50
            txtUserLoginPassword.MaxLength = 20

            LoadSettings()

            ' A box already filled from settings is taken out of the tab order, so Tab skips past
            ' it to the next control.
            If txtUserLoginName.Text.Trim.Length > 0 Then
                txtUserLoginName.TabStop = False
            End If

            If txtUserLoginPassword.Text.Trim.Length > 0 Then
                txtUserLoginPassword.TabStop = False
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    Private Sub LoadSettings()
        Try
            'Username
            chkRememberUserLoginName.Checked = My.Settings.chkRememberUserLoginName

            ' The saved name is shown only when the user earlier chose to remember it.
            If chkRememberUserLoginName.Checked Then
                txtUserLoginName.Text = My.Settings.UserLoginName

            End If

            'Password
            chkRememberUserLoginPassword.Checked = My.Settings.chkRememberUserLoginPassword

            If chkRememberUserLoginPassword.Checked Then
                ' The stored value is base64 text produced by ProtectStoredPassword, so it is
                ' decoded here before being placed in the box.
                txtUserLoginPassword.Text = UnprotectStoredPassword(My.Settings.UserLoginPassword)

            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try
            'Username
            My.Settings.chkRememberUserLoginName = chkRememberUserLoginName.Checked
            ' An unchecked box clears the stored name, so turning the option off also forgets any
            ' value saved earlier.
            If chkRememberUserLoginName.Checked Then
                My.Settings.UserLoginName = txtUserLoginName.Text
            Else
                My.Settings.UserLoginName = ""
            End If

            'Password
            My.Settings.chkRememberUserLoginPassword = chkRememberUserLoginPassword.Checked
            If chkRememberUserLoginPassword.Checked Then
                ' Protection uses the CurrentUser scope, so only the same Windows account can read
                ' the value back. Under another account UnprotectStoredPassword fails and returns
                ' the stored text as it is.
                My.Settings.UserLoginPassword = ProtectStoredPassword(txtUserLoginPassword.Text)
            Else
                My.Settings.UserLoginPassword = ""
            End If

            'Commit Changes
            My.Settings.Save()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Shared Function ProtectStoredPassword(ByVal value As String) As String
        ' Null or empty input is stored as an empty string, and UnprotectStoredPassword maps empty
        ' back to empty, so the round trip holds.
        If String.IsNullOrEmpty(value) Then Return ""
        Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(value)
        Return Convert.ToBase64String(System.Security.Cryptography.ProtectedData.Protect(bytes, Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser))
    End Function

    Private Shared Function UnprotectStoredPassword(ByVal value As String) As String
        If String.IsNullOrEmpty(value) Then Return ""
        Try
            ' Reverses ProtectStoredPassword: base64 decode, DPAPI unprotect, then UTF-8 decode.
            Dim bytes As Byte() = System.Security.Cryptography.ProtectedData.Unprotect(Convert.FromBase64String(value), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser)
            Return System.Text.Encoding.UTF8.GetString(bytes)
        Catch ex As FormatException
            ' Text that is not valid base64, or that cannot be unprotected, is returned unchanged
            ' and shown in the box as plain text.
            Return value
        Catch ex As System.Security.Cryptography.CryptographicException
            Return value
        End Try
    End Function

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Counts failures for this form instance only, and nothing resets it on success.
    ''' </summary>
    Private CountFailedLogin_ As Integer = 0

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.LoadProductSettings()

    End Sub
#End Region

    Public Sub LoadProductSettings()
        Try

            ' CyraDor keeps the designer images, MelvetiaSKin swaps in its own key images, icon
            ' and button images, and any other product leaves the form unchanged.
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.CyraDor
                Case Enums.ProductName.MelvetiaSKin
                    Me.ReflectionImage1.Image = My.Resources.key1
                    Me.Icon = My.Resources.key11

                    Me.btnExit.Image = My.Resources.MelvetiaSkin_Exit3
                    Me.btnLogin.Image = My.Resources.MelvetiaSkin_Login

            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub


End Class
