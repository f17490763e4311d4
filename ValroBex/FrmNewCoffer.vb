' Dialog for adding, editing or viewing one coffer record, with a name, a description and, outside
' insert mode, an active flag. On load, FormLoadEvents adjusts the controls for FormMode_ and, in
' edit or view mode, fills them from the row picked by RowID_. The save buttons and the F2/F3 keys
' go through SaveData, which validates the text, runs INSERT_ or UPDATE_ in its own transaction,
' then closes or clears the form. It then reloads the selection form that opened it. The caller
' must set FormMode_, RowID_ and CalledForm_ before the form loads, because load and save both
' read them.
Imports SR_Common

Public Class FrmNewCoffer
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewCoffer\"

    ''' <summary>
    ''' Defaults to insert mode. SaveData and FormLoadEvents both branch on this value, and VIEW has
    ''' no branch in SaveData, so nothing is saved in that mode.
    ''' </summary>
    Public FormMode_ As SR_Common.Enums.FrmNewEditModes = Enums.FrmNewEditModes.INSERT
    ''' <summary>
    ''' Key of the record to show or update; -1 in insert mode. CLEAR_DATA_ leaves it alone, so Save
    ''' and New keeps inserting under -1.
    ''' </summary>
    Public RowID_ As Long = -1
    ''' <summary>
    ''' Only a FrmSelectCoffer here is refreshed after a save; any other form, or Nothing, is
    ''' ignored.
    ''' </summary>
    Public CalledForm_ As Form = Nothing

#Region "Navigation & Exit"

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

    'فرم از این پس بسته شده 
    Private Sub ThisForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Me.SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Escape, F2 and F3 go through PerformClick, so they act like clicking the buttons. In view
    ''' mode the hidden, disabled save buttons do not raise Click this way.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    btnExit.PerformClick() : Exit Sub
                Case Keys.F2
                    btnSaveAndNew.PerformClick() : Exit Sub
                Case Keys.F3
                    btnSaveAndClose.PerformClick() : Exit Sub
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    'در این پائین .حداقل اندازه تعیین می شود
    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

#End Region

#Region "General Functions"

    ''' <summary>
    ''' Enter is swallowed and replaced with a Tab, so pressing Enter in either box moves focus to
    ''' the next control and does not start the save.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRowName.KeyDown, txtRowDesc.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub

    ''' <summary>
    ''' Order matters: validation first, then the database write, then close or clear, then the
    ''' refresh of the calling list. A failed write returns before the form is closed or cleared, so
    ''' the user's input stays in place.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        If Not Validating_() Then Exit Sub

        Select Case FormMode_
            Case Enums.FrmNewEditModes.INSERT
                If Not Me.INSERT_() Then Exit Sub
            Case Enums.FrmNewEditModes.UPDATE
                If Not Me.UPDATE_() Then Exit Sub
        End Select

        ' Save and New is disabled in update mode, so clearing only happens after an insert. The
        ' form is then ready for another new record.
        If IsCloseAfterSave_ Then
            Me.Close()
        Else
            CLEAR_DATA_()
        End If

        ' This block still runs after Me.Close, because the form object stays usable; the calling
        ' list is refreshed in both save paths.
        If Not IsNothing(CalledForm_) AndAlso TypeOf (CalledForm_) Is FrmSelectCoffer Then
            Dim LinckedFrm_ As FrmSelectCoffer = DirectCast(CalledForm_, FrmSelectCoffer)
            If LinckedFrm_.Visible Then
                LinckedFrm_.Fill_Grid()
                ' After an update the grid is reloaded, so the edited row is found again by its
                ' RowID column to put the cursor back on it.
                If FormMode_ = SR_Common.Enums.FrmNewEditModes.UPDATE Then
                    LinckedFrm_.GridEX1.Find(LinckedFrm_.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, RowID_, -1, 1)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Leading, trailing and repeated blanks are removed and written back to the text boxes first,
    ''' so the uniqueness check and the later save both use the cleaned text.
    ''' </summary>
    Private Function Validating_() As Boolean
        Dim CofferTBL_ As New SR_DatabaseLayer.Salesroom.Coffer

        txtRowName.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRowName.Text.Trim)
        txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRowDesc.Text.Trim)

        If txtRowName.Text.Trim = "" Then
            AmirLibrary.Msg.Err("نام صندوق را وارد کنید", "خطا")
            txtRowName.Focus()
            Return False
        End If

        ' The current RowID_ is passed with the name, -1 for a new record. Focus goes back to the
        ' name box so the user can correct it.
        If Not CofferTBL_.IsUnique_RowName(txtRowName.Text.Trim, RowID_) Then
            AmirLibrary.Msg.Err("نام صندوق تکراری می باشد", "خطا")
            txtRowName.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Opens its own connection and transaction for a single insert. A False result from the table
    ''' class rolls back and shows the last stored error, and the Finally block closes and disposes
    ''' the connection on every path.
    ''' </summary>
    Private Function INSERT_() As Boolean
        Dim CN As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim IsInserted_ As Boolean = False
        Dim success_ As Boolean = True
        Dim TR As SqlClient.SqlTransaction = Nothing

        ' An exception skips Commit, is logged and shown, and leaves IsInserted_ False. SaveData
        ' then stops without closing or clearing the form.
        Try
            CN.Open()
            TR = CN.BeginTransaction
            Dim CofferTBL_ As New SR_DatabaseLayer.Salesroom.Coffer(TR, CN)

            ' Insertion writes only the name and description; the active flag is visible and saved
            ' only in update mode.
            If Not CofferTBL_.Insert_(txtRowName.Text, txtRowDesc.Text) Then success_ = False

            If success_ Then
                TR.Commit()
                IsInserted_ = True
            Else
                TR.Rollback()
                ClsGeneral.MsgLastError()
                IsInserted_ = False
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function INSERT_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            CN.Close()
            TR = Nothing
            CN.Dispose()
        End Try

        Return IsInserted_
    End Function

    ''' <summary>
    ''' Same flow as INSERT_, with RowID_ picking the row and the active check box also saved. An
    ''' exception here likewise skips Commit and returns False, so SaveData leaves the form open.
    ''' </summary>
    Private Function UPDATE_() As Boolean
        Dim CN As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim IsUpdated_ As Boolean = False
        Dim success_ As Boolean = True
        Dim TR As SqlClient.SqlTransaction = Nothing

        Try
            CN.Open()
            TR = CN.BeginTransaction
            Dim CofferTBL_ As New SR_DatabaseLayer.Salesroom.Coffer(TR, CN)

            If Not CofferTBL_.Update_(RowID_, txtRowName.Text, txtRowDesc.Text, chkIsActive.Checked) Then success_ = False

            If success_ Then
                TR.Commit()
                IsUpdated_ = True
            Else
                TR.Rollback()
                ClsGeneral.MsgLastError()
                IsUpdated_ = False
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function UPDATE_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            CN.Close()
            TR = Nothing
            CN.Dispose()
        End Try

        Return IsUpdated_
    End Function

    ''' <summary>
    ''' Loads the single row for RowID_ into the controls. If no row comes back, the controls keep
    ''' their current values. Database null values fall back to an empty string or False through the
    ''' helper's default argument.
    ''' </summary>
    Private Sub SHOW_INFO_()
        Try
            Dim CofferTBL_ As New SR_DatabaseLayer.Salesroom.Coffer
            Dim Dt_ As New DataTable
            Dt_ = CofferTBL_.Select_By_RowID(RowID_)

            If Dt_.Rows.Count > 0 Then
                txtRowName.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(Dt_.Rows(0).Item("RowName"), "")
                txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(Dt_.Rows(0).Item("RowDesc"), "")
                chkIsActive.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(Dt_.Rows(0).Item("IsActive"), False)
            End If

            Dt_.Dispose() : CofferTBL_ = Nothing
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub

#End Region

#Region "Form Load Event"

    'در این فانکش عملیات پیش از بارگزاری فرم انجام می گردد
    Private Sub FormLoadEvents()
        ' These limits stop typing past 100 and 500 characters.
        txtRowName.MaxLength = 100
        txtRowDesc.MaxLength = 500

        FormLoad_Validation()

        Set_ucf_Properties()

        Fill_Combo()

        Select Case FormMode_
            Case Enums.FrmNewEditModes.INSERT
                Me.Text = "افزودن صندوق"
                chkIsActive.Visible = False
                ' Auto-complete is set up only for editable modes; view mode skips it because the
                ' boxes are read-only there.
                Set_AutoComplete_Sourse()
            Case Enums.FrmNewEditModes.UPDATE
                Me.Text = "ویرایش صندوق"
                btnSaveAndNew.Enabled = False
                chkIsActive.Visible = True
                ' In update mode the existing values are shown before auto-complete is attached to
                ' the description box.
                SHOW_INFO_()
                Set_AutoComplete_Sourse()
            Case Enums.FrmNewEditModes.VIEW
                Me.Text = "مشاهده صندوق"
                btnSaveAndClose.Enabled = False
                btnSaveAndNew.Enabled = False
                chkIsActive.Visible = True
                SHOW_INFO_()
        End Select

        ' Runs after the mode-specific Select, so view mode can override the button and text box
        ' settings made above.
        SetFormModeProperties()

        ' The size taken here already reflects the mode-specific layout changes, so the user
        ' cannot shrink the form below it.
        Me.MinimumSize = Me.Size

        'اعمال تنظیمات ثابت در وضعیت دسترسی ها
        Call SetUserAccess()

        'خواندن تنظیمات فرم بعد از تمام شدن بررسی دسترسی ها
        Call LoadSettings()
    End Sub

    ''' <summary>
    ''' Only view mode changes anything here. The text boxes become read-only with an Info
    ''' background, are left out of the tab order, and both save buttons are hidden.
    ''' </summary>
    Private Sub SetFormModeProperties()
        Try
            Select Case FormMode_
                Case Enums.FrmNewEditModes.VIEW
                    txtRowDesc.ReadOnly = True
                    txtRowName.ReadOnly = True
                    txtRowDesc.BackColor = System.Drawing.SystemColors.Info
                    txtRowName.BackColor = System.Drawing.SystemColors.Info
                    txtRowDesc.TabStop = False
                    txtRowName.TabStop = False
                    chkIsActive.Enabled = False
                    btnSaveAndNew.Visible = False
                    btnSaveAndClose.Visible = False
                    ' Exit moves into the place of the hidden Save and New button so that no gap
                    ' is left.
                    btnExit.Location = btnSaveAndNew.Location
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetFormModeProperties()", Err.Description)
        End Try
    End Sub

    Private Sub CLEAR_DATA_()
        txtRowName.Text = ""
        txtRowDesc.Text = ""
        txtRowName.Focus()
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
        Try
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing unless auto-complete is switched on in the application settings. Otherwise it
    ''' builds a suggestion list from the first column of each row returned for the RowDesc field of
    ''' the Coffer table.
    ''' </summary>
    Private Sub Set_AutoComplete_Sourse()
        Try
            If Not PublicVariables.AppSettings_.IsAutoCompleteActive = True Then Exit Sub

            Dim Dt_ As New DataTable
            Dt_ = SR_DatabaseLayer.Salesroom.Functions.Get_AutoComplete("RowDesc", "Coffer", "")
            Dim autoCol_ As AutoCompleteStringCollection = New AutoCompleteStringCollection
            Dim R_ As Integer
            For R_ = 0 To Dt_.Rows.Count - 1
                autoCol_.Add(Dt_.Rows(R_).Item(0).ToString)
            Next
            With txtRowDesc
                .AutoCompleteSource = AutoCompleteSource.CustomSource
                ' SuggestAppend both shows a drop-down list and completes the typed text inline
                ' from the custom list.
                .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                .AutoCompleteCustomSource = autoCol_
            End With

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_AutoComplete_Sourse()", Err.Description)
        End Try
    End Sub

#End Region

#Region "Load & Save Settings & User Access"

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

#End Region

    ''' <summary>
    ''' LoadProductSettings must run after InitializeComponent, because it sets images on buttons
    ''' that the designer creates.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Call LoadProductSettings()
    End Sub

    ''' <summary>
    ''' Only the third product value replaces the three button images with its own save and exit
    ''' images; the other two listed values keep the designer images.
    ''' </summary>
    Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.WelmeviaRestaurant

                Case Enums.ProductName.WelmeviaShop

                Case Enums.ProductName.MelvetiaSkin
                    btnSaveAndNew.Image = My.Resources.Resources.MelvetiaSkin_Save1
                    btnSaveAndClose.Image = My.Resources.Resources.MelvetiaSkin_Save1
                    btnExit.Image = My.Resources.Resources.MelvetiaSkin_Exit3

            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

End Class
