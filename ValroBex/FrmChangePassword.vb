' A dialog that sets a new password for the user account whose key is in RowID_. Callers set
' FormMode_ and RowID_ before the form loads, because both the load and the save paths branch on
' them. In edit mode, loading reads the account's row name and login name from UserInfo. Saving
' checks the two password boxes and then writes through UserInfo inside one SQL transaction,
' committing only when the update reports success. Key presses map to the buttons, and focus
' changes switch the input language. Exceptions in handlers go to LastErrorDesc_ and the log
' rather than escaping the form.
Imports SR_Common.PublicVariables
Imports SR_Common.Enums
Imports SR_Common.ErrorLog
Imports SR_DatabaseLayer.Security


Public Class FrmChangePassword
    ''' <summary>
    ''' Prefix joined to a method signature in every WriteLog call, so log entries name this form.
    ''' </summary>
    Const ClassFullName_ As String = "ValroBex\Public Class FrmChangePassword\"
    ''' <summary>
    ''' Public so the caller can pick the mode before showing the form; the default edit mode makes
    ''' load show the row and save write the password.
    ''' </summary>
    Public FormMode_ As FrmNewEditModes = FrmNewEditModes.editmode
    ''' <summary>
    ''' Key of the user row, passed both to Select_By_RowID when loading and to Update_Password when
    ''' saving, so it must be set before the form loads.
    ''' </summary>
    Public RowID_ As Long = -1
    Public CalledForm_ As System.Windows.Forms.Form = Nothing

    '***********************************************************************************************************
    '***********************************************************************************************************

#Region "Event Handling"
    '***********************************************************************************************************
    Private Sub btnExit_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) _
                              Handles btnExit.Click
        ' Close raises FormClosing, which runs SaveSettings, so Escape, the exit button and
        ' save-and-close all end on the same closing path.
        Try
            Me.Close()

        Catch ex As Exception
            'To Avoid App Termination
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & _
                        "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub

    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) _
                                      Handles btnSaveAndClose.Click
        ' Passing True makes SaveData close the form after a successful save instead of clearing
        ' the fields for another entry.
        SaveData(True)
    End Sub


    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' FormClosing fires however the form is closed, so settings are saved on every exit
            ' route and not only from the buttons.
            SaveSettings()

        Catch ex As Exception
            'To Avoid App Termination
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & _
                        "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Escape and F3 go through PerformClick so the same handlers run as for a mouse click;
            ' the F2 case is empty, so that key does nothing here.
            Select Case e.KeyCode
                Case Keys.Escape
                    btnExit.PerformClick()

                Case Keys.F2

                Case Keys.F3
                    btnSaveAndClose.PerformClick()

            End Select

        Catch ex As Exception
            'To Avoid App Termination
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & _
                        "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FormLoadEvents()

        Catch ex As Exception
            'To Avoid App Termination
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & _
                        "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    Private Sub TextBoxes_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
            Handles _
            txtRowName.KeyDown, _
            txtUserLoginName.KeyDown, _
            txtUserLoginPassword.KeyDown, _
            txtUserLoginPasswordRepeat.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Marking the key handled and suppressing it keeps Enter from reaching the text
                ' box; the queued Tab then moves focus to the next control in tab order, so Enter
                ' steps through the fields.
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub

    '***********************************************************************************************************
    Private Sub txtUserLoginName_GotFocus(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs) _
                                          Handles txtUserLoginName.GotFocus
        Try
            ' Each login field switches the application's input language to English on focus, so
            ' the login name and passwords are typed in Latin characters; errors are swallowed so
            ' a focus change never fails.
            AmirLibrary.Common.Common.Set_Application_CurrentLanguageToEnglish()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtUserLoginName_LostFocus(ByVal sender As System.Object, _
                                           ByVal e As System.EventArgs) _
                                           Handles txtUserLoginName.LostFocus
        Try
            ' Leaving the field restores Farsi input for the form's other controls; the same
            ' GotFocus/LostFocus pair is repeated for both password boxes.
            AmirLibrary.Common.Common.Set_Application_CurrentLanguageToFarsi()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub txtUserLoginPassword_GotFocus(ByVal sender As System.Object, _
                                              ByVal e As System.EventArgs) _
                                              Handles txtUserLoginPassword.GotFocus
        Try
            AmirLibrary.Common.Common.Set_Application_CurrentLanguageToEnglish()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtUserLoginPassword_LostFocus(ByVal sender As System.Object, _
                                               ByVal e As System.EventArgs) _
                                               Handles txtUserLoginPassword.LostFocus
        Try
            AmirLibrary.Common.Common.Set_Application_CurrentLanguageToFarsi()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub txtUserLoginPasswordRepeat_GotFocus(ByVal sender As System.Object, _
                                                    ByVal e As System.EventArgs) _
                                                    Handles txtUserLoginPasswordRepeat.GotFocus
        Try
            AmirLibrary.Common.Common.Set_Application_CurrentLanguageToEnglish()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtUserLoginPasswordRepeat_LostFocus(ByVal sender As System.Object, _
                                                     ByVal e As System.EventArgs) _
                                                     Handles txtUserLoginPasswordRepeat.LostFocus
        Try
            AmirLibrary.Common.Common.Set_Application_CurrentLanguageToFarsi()
        Catch ex As Exception

        End Try

    End Sub

    '***********************************************************************************************************

#End Region

#Region "Methodes ..."

    '***********************************************************************************************************
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        ' A failed check leaves the form open, and Validating_ has already shown the message and
        ' moved focus to the box to fix.
        If Not Validating_() Then
            Exit Sub
        End If

        ' Only edit mode writes anything; in new or view mode the method still validates and then
        ' closes or clears without touching the database.
        Select Case FormMode_
            Case FrmNewEditModes.newmode

            Case FrmNewEditModes.editmode
                ' On a failed update the method returns early, so the form stays open with the
                ' typed values and the error already shown by Update_.
                If Not Update_() Then Exit Sub

            Case FrmNewEditModes.viewmode

        End Select

        ' With False the fields are wiped and focus returns to the first box, ready for another
        ' entry; the only caller here passes True.
        If IsCloseAfterSave_ Then
            Me.Close()

        Else
            CLEAR_DATA_()

        End If

    End Sub
    '***********************************************************************************************************
    Private Function Validating_() As Boolean

        ' Trim is used only for the emptiness test, so a password of spaces alone is rejected,
        ' while the untrimmed text is compared and saved, e.g. " ab " is stored with its spaces.
        If txtUserLoginPassword.Text.Trim = "" Then
            AmirLibrary.Msg.Err("کلمه عبور را وارد کنید", "خطا")
            txtUserLoginPassword.Focus()
            Return False
        End If

        ' On a mismatch, e.g. "abc" against "abd", both boxes are cleared so the user retypes the
        ' pair rather than correcting one side.
        If txtUserLoginPassword.Text <> txtUserLoginPasswordRepeat.Text Then
            AmirLibrary.Msg.Err("تکرار کلمه عبور صحیح نمی باشد" & vbNewLine & _
                                "کلمه عبور را با دقت بیشتری وارد نمایید", "خطا")
            txtUserLoginPassword.Text = ""
            txtUserLoginPasswordRepeat.Text = ""
            txtUserLoginPassword.Focus()
            Return False
        End If

        Return True

    End Function
    '***********************************************************************************************************
    Private Function Update_() As Boolean

        ' Outcome of the update step; it starts True and is set False only when Update_Password
        ' reports failure.
        Dim Result31_ As Boolean
        Dim Cn_ As New Data.SqlClient.SqlConnection(CnString)
        Dim Trans_ As Data.SqlClient.SqlTransaction = Nothing
        Dim ReturnValue As Boolean = False

        Result31_ = True

        Try
            Cn_.Open()
            ' The transaction is handed to UserInfo together with the connection, so the password
            ' write runs inside it and can be committed or rolled back here.
            Trans_ = Cn_.BeginTransaction()

            Dim UserInfoObj_ As New UserInfo(Trans_, Cn_)

            If Not UserInfoObj_.Update_Password(RowID_, txtUserLoginPassword.Text) Then
                Result31_ = False
            End If

            If Result31_ Then
                Trans_.Commit()
                ReturnValue = True
            Else
                Trans_.Rollback()
                ' After a reported failure the change is rolled back and the stored last error is
                ' shown to the user.
                ClsGeneral.MsgLastError()
                ReturnValue = False
            End If

        Catch ex As Exception
            'To Avoid App Termination
            LastErrorDesc_ = Err.Description
            ' Any exception from opening, starting the transaction or updating leaves ReturnValue
            ' False, so SaveData keeps the form open.
            WriteLog(Err.Number.ToString, ClassFullName_ & _
                        "Function Update_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            ' The finally block closes and disposes the connection on every path, including after
            ' an exception, so each save opens and releases its own connection.
            Cn_.Close() : Trans_ = Nothing : Cn_.Dispose()
        End Try

        Return ReturnValue

    End Function
    '***********************************************************************************************************
    Private Sub SHOW_INFO_()
        Try
            ' The parameterless UserInfo is used here because the read needs no transaction.
            Dim UserInfoObj_ As New UserInfo
            Dim dt As New DataTable

            dt = UserInfoObj_.Select_By_RowID(RowID_)

            ' If no row matches RowID_, both boxes keep their current text; GetStringValue is
            ' given "" as its fallback for a missing value.
            If dt.Rows.Count > 0 Then
                txtRowName.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt.Rows(0)("RowName"), "")
                txtUserLoginName.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt.Rows(0)("UserLoginName"), "")
            End If

            dt.Dispose()
            UserInfoObj_ = Nothing

        Catch ex As Exception
            'To Avoid App Termination
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & _
                        "Sub SHOW_INFO_()", Err.Description)
        End Try



    End Sub
    '***********************************************************************************************************

#End Region

#Region "Forms ..."

    '***********************************************************************************************************
    Private Sub FormLoadEvents()
        ' Both boxes cap typing at 16 characters, so the repeat box cannot hold more than the
        ' first one.
        txtUserLoginPassword.MaxLength = 16
        txtUserLoginPasswordRepeat.MaxLength = 16

        FormLoad_Validation()
        Set_ucf_Properties()
        Fill_Combo()

        ' Only edit mode fills the name fields; the password boxes always start empty, so the
        ' current password is never displayed.
        Select Case FormMode_
            Case FrmNewEditModes.newmode

            Case FrmNewEditModes.editmode
                SHOW_INFO_()

            Case FrmNewEditModes.viewmode

        End Select

        ' Taking the size after InitializeComponent and loading as the minimum stops the user from
        ' shrinking the window below its designed layout.
        Me.MinimumSize = Me.Size
        ' Access and stored settings are applied last, after the fields have been filled, so they
        ' can override what loading set up.
        SetUserAccess()
        LoadSettings()
    End Sub
    '***********************************************************************************************************
    Private Sub CLEAR_DATA_()
        txtRowName.Text = ""
        txtUserLoginName.Text = ""
        txtUserLoginPassword.Text = ""
        txtUserLoginPasswordRepeat.Text = ""

        ' Focus goes back to the first field so the next entry starts from the top of the tab
        ' order.
        txtRowName.Focus()

    End Sub
    '***********************************************************************************************************
    Private Sub Fill_Combo()

    End Sub
    '***********************************************************************************************************
    Private Sub Set_ucf_Properties()
        Try

        Catch ex As Exception
            'To Avoid App Termination
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & _
                        "Sub Set_ucf_Properties()", Err.Description)
        End Try

    End Sub
    '***********************************************************************************************************
    Private Sub FormLoad_Validation()
        Try

        Catch ex As Exception
            'To Avoid App Termination
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & _
                        "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    '***********************************************************************************************************
    Private Sub LoadSettings()
        Try

        Catch ex As Exception
            'To Avoid App Termination
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & _
                        "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
    '***********************************************************************************************************
    Private Sub SaveSettings()
        Try

        Catch ex As Exception
            'To Avoid App Termination
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & _
                        "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
    '***********************************************************************************************************
    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            'To Avoid App Termination
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & _
                        "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
    '***********************************************************************************************************

#End Region

#Region "Constractor & Destractor ..."

    '***********************************************************************************************************
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()
    End Sub
    '***********************************************************************************************************
    Public Sub LoadProductSettings()
        ' Runs from the constructor after InitializeComponent, so the buttons already exist; only
        ' one product value swaps in its own save and exit images, and the other values keep the
        ' designer images.
        Try
            Select Case ProductName_
                Case Enums.ProductName.WelmeviaTakhfifAfzar

                Case Enums.ProductName.AmlakSalar

                Case Enums.ProductName.Melvetia
                    btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    btnExit.Image = My.Resources.MelvetiaSkin_Exit3

            End Select

        Catch ex As Exception
            'To Avoid App Termination
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & _
                        "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
    '***********************************************************************************************************

#End Region
End Class
