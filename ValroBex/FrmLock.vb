' Locks the application behind the current user's password: the form cannot be closed until the
' typed password matches a stored user row. Both the login button and any other close attempt go
' through IsPasswordCorrect, which reports problems in lblMsg and keeps focus in the password box.
' Pressing Enter in that box acts like clicking the button.
Imports SR_Common
Imports SR_Common.Enums
Imports SR_DatabaseLayer
Imports DevComponents.DotNetBar

Public Class FrmLock

#Region "Class Memberes"
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmLock\"
    Private CountFailedLogin_ As Integer = 0
#End Region

#Region "Class Events"
    ''' <summary>
    ''' Every close path, including the window's close box, must pass the password check. A failed
    ''' check or any exception cancels the close, so the form stays open.
    ''' </summary>
    Private Sub FrmLock_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            If (IsPasswordCorrect() = False) Then e.Cancel = True

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
            e.Cancel = True
        End Try

    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            FormLoadEvents()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Me.Close raises FormClosing, which checks the password again, so a successful click runs the
    ''' lookup twice.
    ''' </summary>
    Private Sub btnLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogin.Click

        If (IsPasswordCorrect() = False) Then
            Exit Sub
        Else
            Me.Close()
        End If

    End Sub


    Private Sub txtUserLoginPassword_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUserLoginPassword.KeyDown

        Select Case e.KeyCode

            ' Enter is marked handled and its key press suppressed, so the text box does not
            ' process it further. The click then goes through the same check as the button.
            Case Keys.Enter

                e.Handled = True
                e.SuppressKeyPress = True
                btnLogin.PerformClick()

        End Select

    End Sub
    ''' <summary>
    ''' The input language switches to English while the password box has focus. Errors are ignored
    ''' so that a focus change never raises an exception.
    ''' </summary>
    Private Sub txtUserLoginPassword_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserLoginPassword.GotFocus
        Try

            AmirLibrary.Common.Common.Set_Application_CurrentLanguageToEnglish()

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Leaving the box restores Farsi input, mirroring the GotFocus handler.
    ''' </summary>
    Private Sub txtUserLoginPassword_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserLoginPassword.LostFocus
        Try

            AmirLibrary.Common.Common.Set_Application_CurrentLanguageToFarsi()

        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Class Methods"
    Private Sub FormLoadEvents()

        Try
            txtUserLoginPassword.MaxLength = 20
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when a row exists for the current user's login name with this password.
    ''' Blank or whitespace-only text, such as "   ", fails on the trimmed test with no lookup. Any
    ''' other text is passed untrimmed. Get_RowID returning -1 means no match, so the box is cleared
    ''' for a retry.
    ''' </summary>
    Private Function IsPasswordCorrect() As Boolean
        lblMsg.Text = ""
        If (txtUserLoginPassword.Text.Trim = "") Then
            lblMsg.Text = "کلمه عبور را وارد کنید"
            txtUserLoginPassword.Focus()
            Return False
        End If

        Dim targetRowId As Long

        Dim oUserInfo As New SR_DatabaseLayer.Security.UserInfo()
        targetRowId = oUserInfo.Get_RowID(PublicVariables.CurrentUserInfo_.UserLoginName, Me.txtUserLoginPassword.Text)
        If (targetRowId = -1) Then
            lblMsg.Text = "کلمه عبور صحیح نمی باشد"
            txtUserLoginPassword.Text = ""
            txtUserLoginPassword.Focus()
            oUserInfo = Nothing
            Return False
        End If
        Return True
    End Function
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

    Public Sub LoadProductSettings()
        Try

            ' For Invoice the designer's look is kept. For POS the image and styles are swapped,
            ' and any other product changes nothing.
            Select Case PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.Invoice

                Case SR_Common.Enums.ProductName.POS
                    Me.ReflectionImage1.Image = My.Resources.file_locked
                    Me.PanelBackGround.ColorSchemeStyle = eDotNetBarStyle.VS2005
                    Me.btnLogin.Style = eDotNetBarStyle.VS2005


            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
#End Region


End Class
