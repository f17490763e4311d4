' Adds, edits or views one person record. Load reads the public FormMode_ and RowID_, so the
' caller must set them before showing the form. Load then sets input limits, lookup filters and
' combo lists, and either proposes a new code or loads the stored row. Saving validates the
' inputs, then writes the record, its picture and an automatic accounting entry in one SQL
' transaction. It then closes or clears the form, and refreshes the grid of the person-selection
' form that opened it, if there is one. Errors are written to LastErrorDesc_ and the error log
' instead of being raised.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Drawing.Graphics
Imports System.Drawing
Imports SR_DatabaseLayer
Imports SR_Common
Imports AmirLibrary

Public Class FrmNewPerson

#Region "Constants"

    'Constants
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewPerson\"

#End Region

#Region "Variables & Properties"

    'Variables & Properties

    Public FormMode_ As Enums.FrmNewEditModes = Enums.FrmNewEditModes.It_Is_New
    ''' <summary>
    ''' Stays -1 in new mode. It is passed as-is to both uniqueness checks in Validating_, and it is
    ''' the row that SHOW_INFO_, Set_ucf_Properties and UPDATE_ read or write in edit and view
    ''' modes.
    ''' </summary>
    Public RowID_ As Long = -1 'Edit or View mode

    ''' <summary>
    ''' Optional form that opened this one. SaveData refreshes it only when it is a FrmSelectPerson
    ''' that is still visible; any other form type is ignored.
    ''' </summary>
    Public CalledForm_ As System.Windows.Forms.Form = Nothing

#End Region

#Region "Form/Controls Events"

    'Form/Controls Events


    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' Close raises FormClosing, so ThisForm_FormClosing runs on this path too. Escape reaches
        ' here through ThisForm_KeyDown.
        Try
            Me.Close()
        Catch ex As Exception
            ' Shared catch pattern for the form: the message is kept in LastErrorDesc_ and written
            ' to the log with the routine's name, and nothing is shown to the user.
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Saves, then keeps the form open and clears it for the next entry (SaveData with False). F2
    ''' triggers the same path.
    ''' </summary>
    Private Sub btnSaveAndNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndNew.Click
        SaveData(False)
    End Sub

    ''' <summary>
    ''' Saves and then closes the form (SaveData with True). F3 triggers the same path.
    ''' </summary>
    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        SaveData(True)
    End Sub

    ''' <summary>
    ''' Runs on every way the form closes, including Escape, the exit button and a successful
    ''' save-and-close.
    ''' </summary>
    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            'Save Form Settings
            SaveSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each shortcut goes through PerformClick, so it follows the target button's state. In
            ' view mode the save buttons are disabled and hidden, so F2 and F3 do nothing there.
            Select Case e.KeyCode
                Case Keys.Escape
                    btnExit.PerformClick()

                Case Keys.F2
                    btnSaveAndNew.PerformClick()

                Case Keys.F3
                    btnSaveAndClose.PerformClick()

            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' All setup is done in FormLoadEvents, which is why FormMode_, RowID_ and CalledForm_ have to
    ''' be assigned before Show or ShowDialog.
    ''' </summary>
    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            'Load Form events
            FormLoadEvents()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRowCode.KeyDown, txtRowName.KeyDown, txtPhoneNumber.KeyDown, txtMobileNumber.KeyDown, txtFaxNumber.KeyDown, txtEmail.KeyDown, txtEconomicCode.KeyDown, txtNationalCode.KeyDown, txtPostalcode.KeyDown, txtRegistrationCode.KeyDown, txtAdress.KeyDown, txtRowDesc.KeyDown
        ' Enter acts like Tab in every listed box. Marking the key handled and suppressed stops it
        ' from reaching the box, so even the address and description boxes get no new line from
        ' Enter.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub

    Private Sub btnSelectPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectPicture.Click
        Dim ofdImportFile As New OpenFileDialog

        ' When the dialog is cancelled FileName stays empty, so the current picture is left
        ' untouched.
        With ofdImportFile
            .Filter = "*.jpg|*.jpg"
            .ShowDialog()
            If .FileName.Trim.Length > 0 Then
                ' The old image is kept until the new one is assigned and is disposed only
                ' afterwards, so the picture box never holds a disposed image.
                Dim OldImage_ As Image = PictureBox1.Image
                PictureBox1.Image = System.Drawing.Image.FromFile(.FileName)
                If OldImage_ IsNot Nothing Then OldImage_.Dispose()
            End If
        End With
    End Sub

    Private Sub btnImageViaWebCam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImageViaWebCam.Click
        Try
            ' The webcam dialog's Image is used only when it is set. If the dialog returns none,
            ' the current picture stays.
            Dim Form As FrmImageViaWebCam = New FrmImageViaWebCam()
            Form.ShowDialog()
            If Not IsNothing(Form.Image) Then
                PictureBox1.Image = Form.Image
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnRemovePicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemovePicture.Click
        ' The image is detached before it is disposed. An empty picture box later makes UPDATE_
        ' clear the stored image.
        Dim OldImage_ As Image = PictureBox1.Image
        PictureBox1.Image = Nothing
        If OldImage_ IsNot Nothing Then OldImage_.Dispose()
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' With no picture, a click acts as the select button, but only while that button is
        ' enabled and visible (it is hidden in view mode). With a picture, the image opens in the
        ' system viewer.
        If PictureBox1.Image Is Nothing Then
            If btnSelectPicture.Enabled And btnSelectPicture.Visible Then btnSelectPicture.PerformClick()
        Else
            OpenFileByOperatingSystem()
        End If
    End Sub

#End Region

#Region "Functions & Sub Routines"

    'Functions & Sub Routines

    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        ' Validation runs first. On any failure the form keeps its contents and nothing is
        ' written.
        If Not Validating_() Then Exit Sub

        ' Only the new and edit modes write. A failed insert or update returns here before the
        ' form closes or clears, so the user can correct the data and retry.
        Select Case FormMode_
            Case Enums.FrmNewEditModes.It_Is_New : If Not INSERT_() Then Exit Sub
            Case Enums.FrmNewEditModes.It_Is_Edit : If Not UPDATE_() Then Exit Sub
        End Select

        ' The rest of this routine still runs after Close, so the calling form is refreshed in
        ' both cases.
        If IsCloseAfterSave_ Then
            Me.Close()
        Else
            CLEAR_DATA_()
        End If

        If Not IsNothing(CalledForm_) Then
            If TypeOf CalledForm_ Is FrmSelectPerson Then
                Dim DestForm_ As FrmSelectPerson = CType(CalledForm_, FrmSelectPerson)
                If DestForm_.Visible Then
                    DestForm_.Fill_Grid()
                    ' After an edit, the grid is reloaded and the cursor is moved to the row whose
                    ' RowID equals RowID_. After an insert, the grid is only reloaded.
                    If FormMode_ = Enums.FrmNewEditModes.It_Is_Edit Then
                        DestForm_.GridEX1.Find(DestForm_.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, RowID_, -1, 1)
                    End If
                End If
            End If
        End If

    End Sub

    Private Function Validating_() As Boolean
        ' Used only for the two database uniqueness checks below.
        Dim Person_ As New Salesroom.Person

        ' Cleaned text is written back into the boxes, so what is validated is exactly what
        ' INSERT_ or UPDATE_ later saves.
        txtRowCode.Text = AmirValidation.Validating.GetRemoveExtraBlank(txtRowCode.Text.Trim)
        txtRowName.Text = AmirValidation.Validating.GetRemoveExtraBlank(txtRowName.Text.Trim)
        txtRowDesc.Text = AmirValidation.Validating.GetRemoveExtraBlank(txtRowDesc.Text.Trim)
        txtAdress.Text = AmirValidation.Validating.GetRemoveExtraBlank(txtAdress.Text.Trim)

        ' A zero balance always forces the remainder type back to PersonOE. Together with the
        ' checks at 219 and 225: 0 passes with the type reset, 500 with type PersonOE is rejected,
        ' and -5 is rejected whatever the type.
        If ucmRemainderTot.Value = 0 Then cboFix_PersonRemainderType_ID.SelectedValue = Enums.Fix_PersonRemainderType.PersonOE

        ' Checks run in order and stop at the first failure. Each failure shows an error message,
        ' focuses the offending control and returns False.
        If txtRowCode.Text.Trim = "" Then
            Msg.Err("کد را وارد کنید", "خطا")
            txtRowCode.Focus()
            Return False
        End If

        If Not IsNumeric(txtRowCode.Text) Then
            Msg.Err("کد صحیح نمی باشد", "خطا")
            txtRowCode.Focus()
            Return False
        End If

        If txtRowName.Text.Trim = "" Then
            Msg.Err("نام را وارد کنید", "خطا")
            txtRowName.Focus()
            Return False
        End If

        ' Checked against the database using RowID_. INSERT_ finds the new row by this code, so a
        ' duplicate code would make that lookup ambiguous.
        If Not Person_.IsUnique_RowCode(txtRowCode.Text.Trim, RowID_) Then
            Msg.Err("کد تکراری می باشد", "خطا")
            txtRowCode.Focus()
            Return False
        End If

        If Not Person_.IsUnique_RowName(txtRowName.Text.Trim, RowID_) Then
            Msg.Err("نام تکراری می باشد", "خطا")
            txtRowName.Focus()
            Return False
        End If

        ' Test_Date returns an empty string for a valid date, otherwise the text to show. The same
        ' call is made again to produce that message.
        If FarsiDate.Test_Date(ucFDate1.Value) <> "" Then
            Msg.Err(FarsiDate.Test_Date(ucFDate1.Value), "خطا")
            ucFDate1.Focus()
            Return False
        End If

        If ucmRemainderTot.Value < 0 Then
            Msg.Err("مبالغ منفی قابل قبول نیستند", "خطا")
            ucmRemainderTot.Focus()
            Return False
        End If

        If ucmRemainderTot.Value > 0 Then
            If cboFix_PersonRemainderType_ID.SelectedValue = Enums.Fix_PersonRemainderType.PersonOE Then
                Msg.Err("نوع مانده اول دوره را مشخص کنید", "خطا")
                cboFix_PersonRemainderType_ID.Focus()
                Return False
            End If
        End If


        Return True
    End Function

    Private Function INSERT_() As Boolean
        ' DoesSqlWork collects the result of each step. Only when every step succeeded is the
        ' transaction committed; otherwise it is rolled back and the last error is shown.
        Dim INSERT_CORRECT As Boolean = False
        Dim DoesSqlWork As Boolean = True
        Dim cn As New SqlConnection(CnString)
        Dim TRAN As SqlTransaction

        Try
            cn.Open()
            TRAN = cn.BeginTransaction

            ' The person object and the accounting object below get the same connection and
            ' transaction. The row, its image and the accounting entry are therefore committed or
            ' rolled back together.
            Dim Person_ As New Salesroom.Person(TRAN, cn)
            If Not Person_.Insert_(cboFix_PersonType_ID.SelectedValue,
                                   ucfPersonCategory_ID.ReturnId,
                                   cboFix_PersonRemainderType_ID.SelectedValue,
                                   txtRowCode.Text,
                                   txtRowName.Text,
                                   txtPhoneNumber.Text,
                                   txtMobileNumber.Text,
                                   txtFaxNumber.Text,
                                   txtEconomicCode.Text,
                                   txtNationalCode.Text,
                                   txtPostalcode.Text,
                                   txtRegistrationCode.Text,
                                   txtEmail.Text,
                                   txtAdress.Text,
                                   ucFDate1.Value,
                                   ucmRemainderTot.Value,
                                   txtRowDesc.Text,
                                   ucfDiscountGroupPerson.ReturnId,
                                   "") Then DoesSqlWork = False

            ' The new row's ID is looked up by its code inside the same transaction. It then keys
            ' both the image update and the accounting entry.
            Dim NewRowID As Long = Person_.Get_RowID(txtRowCode.Text)

            If Not IsNothing(PictureBox1.Image) Then
                Dim ms As New MemoryStream
                ' Whatever the picture's source (file or webcam), it is stored as JPEG bytes held
                ' in memory.
                PictureBox1.Image.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                If Not Person_.UPDATE_Image_(NewRowID, ms) Then
                    DoesSqlWork = False
                End If
            End If

            If DoesSqlWork Then
                '««« EntryAutoDocRef
                Dim Sabt_ As New Accounting.AutoDoc(TRAN, cn)
                ' Creates the automatic accounting entry for the person's opening balance from the
                ' saved row. This runs only when the earlier writes succeeded.
                If Not Sabt_.PersonRemainder(NewRowID) Then
                    DoesSqlWork = False
                End If
                '»»»

            End If

            If DoesSqlWork Then
                ' On commit the function returns True. SaveData then closes or clears the form and
                ' refreshes the caller.
                TRAN.Commit()
                INSERT_CORRECT = True
            Else
                TRAN.Rollback()
                ClsGeneral.MsgLastError()
                INSERT_CORRECT = False
            End If
        Catch ex As Exception
            ' On an exception the result stays False and the error is both logged and shown.
            ' Nothing is committed, because Commit is never reached.
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function INSERT_()", Err.Description)
            ClsGeneral.MsgLastError()

        Finally
            ' Closing the connection ends any transaction that is still open and uncommitted, so
            ' an exception path leaves no partial writes.
            cn.Close()
            TRAN = Nothing
            cn.Dispose()
        End Try

        Return INSERT_CORRECT
    End Function

    ''' <summary>
    ''' Same transaction pattern as INSERT_, but it targets RowID_, saves the active flag and does
    ''' not need to look up an ID.
    ''' </summary>
    Private Function UPDATE_() As Boolean
        Dim UPDATE_CORRECT As Boolean = False
        Dim DoesSqlWork As Boolean = True
        Dim cn As New SqlConnection(CnString)
        Dim TRAN As SqlTransaction

        Try
            cn.Open()
            TRAN = cn.BeginTransaction

            Dim Person_ As New Salesroom.Person(TRAN, cn)

            If Not Person_.Update_(RowID_,
                                   cboFix_PersonType_ID.SelectedValue,
                                   ucfPersonCategory_ID.ReturnId,
                                   cboFix_PersonRemainderType_ID.SelectedValue,
                                   txtRowCode.Text,
                                   txtRowName.Text,
                                   txtPhoneNumber.Text,
                                   txtMobileNumber.Text,
                                   txtFaxNumber.Text,
                                   txtEconomicCode.Text,
                                   txtNationalCode.Text,
                                   txtPostalcode.Text,
                                   txtRegistrationCode.Text,
                                   txtEmail.Text,
                                   txtAdress.Text,
                                   ucFDate1.Value,
                                   ucmRemainderTot.Value,
                                   txtRowDesc.Text,
                                   chkIsActive.Checked,
                                   ucfDiscountGroupPerson.ReturnId) Then DoesSqlWork = False

            ' A present picture overwrites the stored image, and an empty picture box sets it to
            ' null. Removing a picture while editing therefore persists on save.
            If Not IsNothing(PictureBox1.Image) Then
                Dim ms As New MemoryStream
                PictureBox1.Image.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                If Not Person_.UPDATE_Image_(RowID_, ms) Then
                    DoesSqlWork = False
                End If
            Else
                If Not Person_.UPDATE_Image_To_Null(RowID_) Then
                    DoesSqlWork = False
                End If
            End If


            If DoesSqlWork Then
                '««« EntryAutoDocRef
                Dim Sabt_ As New Accounting.AutoDoc(TRAN, cn)
                ' The accounting entry is rebuilt from RowID_ so that it reflects the edited
                ' balance and remainder type.
                If Not Sabt_.PersonRemainder(RowID_) Then
                    DoesSqlWork = False
                End If
                '»»»

            End If

            If DoesSqlWork Then
                TRAN.Commit()
                UPDATE_CORRECT = True
            Else
                TRAN.Rollback()
                ClsGeneral.MsgLastError()
                UPDATE_CORRECT = False
            End If
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function UPDATE_()", Err.Description)
            ClsGeneral.MsgLastError()

        Finally
            cn.Close()
            TRAN = Nothing
            cn.Dispose()
        End Try

        Return UPDATE_CORRECT
    End Function

    Private Sub SHOW_INFO_()
        Try
            Dim Person_ As New Salesroom.Person
            Dim DT As New DataTable

            ' If no row matches RowID_, the fields keep their current values and only the image
            ' load below is attempted.
            DT = Person_.Select_By_RowID(RowID_)

            If DT.Rows.Count > 0 Then
                ' Each column goes through a helper with a default. A null address, for example,
                ' becomes an empty string, and a null category becomes -1.
                txtRowCode.Text = AmirValidation.Validating.GetStringValue(DT.Rows(0).Item("RowCode"), "")
                txtAdress.Text = AmirValidation.Validating.GetStringValue(DT.Rows(0).Item("Adress"), "")
                txtEconomicCode.Text = AmirValidation.Validating.GetStringValue(DT.Rows(0).Item("EconomicCode"), "")
                txtEmail.Text = AmirValidation.Validating.GetStringValue(DT.Rows(0).Item("Email"), "")
                txtFaxNumber.Text = AmirValidation.Validating.GetStringValue(DT.Rows(0).Item("FaxNumber"), "")
                txtMobileNumber.Text = AmirValidation.Validating.GetStringValue(DT.Rows(0).Item("MobileNumber"), "")
                txtNationalCode.Text = AmirValidation.Validating.GetStringValue(DT.Rows(0).Item("NationalCode"), "")
                txtPhoneNumber.Text = AmirValidation.Validating.GetStringValue(DT.Rows(0).Item("PhoneNumber"), "")
                txtPostalcode.Text = AmirValidation.Validating.GetStringValue(DT.Rows(0).Item("Postalcode"), "")
                txtRegistrationCode.Text = AmirValidation.Validating.GetStringValue(DT.Rows(0).Item("RegistrationCode"), "")
                txtRowName.Text = AmirValidation.Validating.GetStringValue(DT.Rows(0).Item("RowName"), "")
                txtRowDesc.Text = AmirValidation.Validating.GetStringValue(DT.Rows(0).Item("RowDesc"), "")
                chkIsActive.Checked = AmirValidation.Validating.GetBooleanValue(DT.Rows(0).Item("IsActive"), False)
                ucFDate1.Value = AmirValidation.Validating.GetStringValue(DT.Rows(0).Item("FDate"), "")
                ucfPersonCategory_ID.ID = AmirValidation.Validating.GetNumericValue(DT.Rows(0).Item("PersonCategory_ID"), -1)
                ' Setting SelectedValue works only because Fill_Combo has already bound these
                ' combos with RowID as their value member.
                cboFix_PersonRemainderType_ID.SelectedValue = AmirValidation.Validating.GetNumericValue(DT.Rows(0).Item("Fix_PersonRemainderType_ID"), 0)
                cboFix_PersonType_ID.SelectedValue = AmirValidation.Validating.GetNumericValue(DT.Rows(0).Item("Fix_PersonType_ID"), 0)
                ucmRemainderTot.Value = AmirValidation.Validating.GetNumericValue(DT.Rows(0).Item("RemainderTot"), 0)
                ucfDiscountGroupPerson.ID = AmirValidation.Validating.GetNumericValue(DT.Rows(0).Item("DiscountGroupPerson_ID"), -1)
            End If
            DT.Dispose()

            Try
                ' The image is loaded separately. Any exception here is ignored, so the record
                ' still shows without a picture.
                Dim ms As MemoryStream = Person_.GetImage_(RowID_)
                PictureBox1.Image = Image.FromStream(ms)
            Catch ex As Exception

            End Try

            Person_ = Nothing
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub

    Private Sub FormLoadEvents()
        Try
            ' MaxLength limits typing only. Text assigned in code, as SHOW_INFO_ does, is not cut
            ' to these lengths.
            txtRowCode.MaxLength = 50
            txtRowName.MaxLength = 100
            txtPhoneNumber.MaxLength = 200
            txtMobileNumber.MaxLength = 200
            txtFaxNumber.MaxLength = 200
            txtEconomicCode.MaxLength = 100
            txtNationalCode.MaxLength = 10
            txtPostalcode.MaxLength = 20
            txtRegistrationCode.MaxLength = 50
            txtEmail.MaxLength = 200
            txtAdress.MaxLength = 500
            txtRowDesc.MaxLength = 500

            ' The lookup filters and the combo lists have to be ready before SHOW_INFO_ assigns
            ' IDs and selected values to those controls.
            Set_ucf_Properties()

            Fill_Combo()
            Select Case FormMode_
                Case Enums.FrmNewEditModes.It_Is_New
                    Me.Text = "افزودن شخص"
                    chkIsActive.Visible = False
                    ' A new record starts with the current date string and the next proposed code.
                    ucFDate1.Value = FarsiDate.strFarsiDate
                    Show_NewRowCode()
                    Set_AutoComplete_Sourse()
                Case Enums.FrmNewEditModes.It_Is_Edit
                    Me.Text = "ویرایش شخص"
                    ' Only save-and-close is offered in edit mode. Clearing the form here would
                    ' keep edit mode and the old RowID_.
                    btnSaveAndNew.Enabled = False
                    chkIsActive.Visible = True
                    SHOW_INFO_()
                    Set_AutoComplete_Sourse()
                ' View mode shows the record without setting up autocomplete, because every field
                ' is made read-only below.
                Case Enums.FrmNewEditModes.It_Is_View
                    Me.Text = "مشاهده شخص"
                    btnSaveAndClose.Enabled = False
                    btnSaveAndNew.Enabled = False
                    chkIsActive.Visible = True
                    SHOW_INFO_()
            End Select

            ' Runs after the data is loaded. Only view mode changes anything; other modes keep the
            ' designer settings.
            SetFormModeProperties()
            ' The loaded size becomes the minimum, so the form can be enlarged but not shrunk
            ' below it.
            Me.MinimumSize = Me.Size
            SetUserAccess()
            LoadSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    Private Sub SetFormModeProperties()
        Try
            Select Case FormMode_
                Case Enums.FrmNewEditModes.It_Is_View
                    ' Text boxes are locked, tinted and removed from tab order. The other inputs,
                    ' picture buttons and save buttons are disabled or hidden.
                    txtRowCode.ReadOnly = True
                    txtRowDesc.ReadOnly = True
                    txtRowName.ReadOnly = True
                    txtAdress.ReadOnly = True
                    txtEconomicCode.ReadOnly = True
                    txtEmail.ReadOnly = True
                    txtFaxNumber.ReadOnly = True
                    txtMobileNumber.ReadOnly = True
                    txtNationalCode.ReadOnly = True
                    txtPostalcode.ReadOnly = True
                    txtRegistrationCode.ReadOnly = True
                    txtPhoneNumber.ReadOnly = True
                    ucmRemainderTot.txtMoneyReadOnly = True

                    txtRowCode.BackColor = SystemColors.Info
                    txtRowDesc.BackColor = SystemColors.Info
                    txtRowName.BackColor = SystemColors.Info
                    txtAdress.BackColor = SystemColors.Info
                    txtEconomicCode.BackColor = SystemColors.Info
                    txtEmail.BackColor = SystemColors.Info
                    txtFaxNumber.BackColor = SystemColors.Info
                    txtMobileNumber.BackColor = SystemColors.Info
                    txtNationalCode.BackColor = SystemColors.Info
                    txtPostalcode.BackColor = SystemColors.Info
                    txtRegistrationCode.BackColor = SystemColors.Info
                    txtPhoneNumber.BackColor = SystemColors.Info
                    ucmRemainderTot.txtMoneyBackColor = SystemColors.Info

                    txtRowCode.TabStop = False
                    txtRowDesc.TabStop = False
                    txtRowName.TabStop = False
                    txtAdress.TabStop = False
                    txtEconomicCode.TabStop = False
                    txtEmail.TabStop = False
                    txtFaxNumber.TabStop = False
                    txtMobileNumber.TabStop = False
                    txtNationalCode.TabStop = False
                    txtPostalcode.TabStop = False
                    txtRegistrationCode.TabStop = False
                    txtPhoneNumber.TabStop = False
                    ucmRemainderTot.txtMoneyTabStop = False

                    chkIsActive.Enabled = False
                    ucfPersonCategory_ID.ButtonEnabled = False
                    ucfDiscountGroupPerson.ButtonEnabled = False
                    ucFDate1.Enabled = False
                    cboFix_PersonRemainderType_ID.Enabled = False
                    cboFix_PersonType_ID.Enabled = False
                    btnSelectPicture.Visible = False
                    btnImageViaWebCam.Visible = False
                    btnRemovePicture.Visible = False

                    btnSaveAndNew.Visible = False
                    btnSaveAndClose.Visible = False

                    ' With both save buttons hidden, exit takes the save-and-new slot.
                    btnExit.Location = btnSaveAndNew.Location
            End Select

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetFormModeProperties()", Err.Description)
        End Try
    End Sub

    Private Sub CLEAR_DATA_()
        ' Type, category, discount group, date and active flag are left as they were, so
        ' consecutive new entries reuse them. The next code is proposed afterwards and focus
        ' returns to the code box.
        txtRowCode.Text = ""
        txtRowName.Text = ""
        txtEconomicCode.Text = ""
        txtEmail.Text = ""
        txtAdress.Text = ""
        txtFaxNumber.Text = ""
        txtMobileNumber.Text = ""
        txtNationalCode.Text = ""
        txtPhoneNumber.Text = ""
        txtPostalcode.Text = ""
        txtRegistrationCode.Text = ""
        ucmRemainderTot.Value = 0
        cboFix_PersonRemainderType_ID.SelectedValue = Enums.Fix_PersonRemainderType.PersonOE
        PictureBox1.Image = Nothing
        txtRowDesc.Text = ""
        Show_NewRowCode()
        txtRowCode.Focus()
    End Sub

    ''' <summary>
    ''' Both combos are bound to lookup tables with RowID as the value. INSERT_ and UPDATE_ save
    ''' that SelectedValue.
    ''' </summary>
    Private Sub Fill_Combo()
        Dim DT2 As DataTable
        Dim Fix_PersonType_ As New Salesroom.Fix_PersonType

        DT2 = Fix_PersonType_.Select_All("")
        With cboFix_PersonType_ID
            .DataSource = DT2
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With
        Fix_PersonType_ = Nothing

        Dim DT As DataTable
        Dim Fix_PersonRemainderType_ As New Salesroom.Fix_PersonRemainderType

        DT = Fix_PersonRemainderType_.Select_All("")
        With cboFix_PersonRemainderType_ID
            .DataSource = DT
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With
        Fix_PersonRemainderType_ = Nothing
    End Sub

    ''' <summary>
    ''' Builds the row filters for the category and discount-group lookups. This runs before
    ''' SHOW_INFO_, so in edit mode it reads the record's current IDs itself, defaulting to -1 when
    ''' the row or value is missing.
    ''' </summary>
    Private Sub Set_ucf_Properties()
        Try
            Dim PersonCategory_ID_ As Long = -1
            Dim DiscountGroupPerson_ID_ As Long = -1

            If FormMode_ = Enums.FrmNewEditModes.It_Is_Edit Then
                Dim Person_ As New Salesroom.Person
                Dim DT_ As DataTable

                DT_ = Person_.Select_By_RowID(RowID_)

                If DT_.Rows.Count > 0 Then
                    PersonCategory_ID_ = AmirValidation.Validating.GetNumericValue(DT_.Rows(0).Item("PersonCategory_ID"), -1)
                    DiscountGroupPerson_ID_ = AmirValidation.Validating.GetNumericValue(DT_.Rows(0).Item("DiscountGroupPerson_ID"), -1)
                End If

                DT_.Dispose()
                Person_ = Nothing
            End If

            ' Starting from (1=1) lets each condition be appended with AND.
            Dim WhereClause_1 As String = " (1=1) "
            Select Case FormMode_
                Case Enums.FrmNewEditModes.It_Is_New
                    WhereClause_1 &= " AND (IsActive = 1) " & vbNewLine
                Case Enums.FrmNewEditModes.It_Is_Edit
                    ' Edit mode also admits the record's current ID even if it is inactive, so an
                    ' existing assignment can still be shown. For category 7 the filter becomes "
                    ' (1=1)  AND ((IsActive = 1) OR (RowID = 7)) ". View mode adds nothing and
                    ' allows every row.
                    WhereClause_1 &= " AND ((IsActive = 1) OR (RowID = " & PersonCategory_ID_ & ")) " & vbNewLine
                Case Enums.FrmNewEditModes.It_Is_View

            End Select

            With ucfPersonCategory_ID
                .ConnectionString = CnString
                .WhereClause = WhereClause_1
            End With

            Dim WhereClause_2 As String = " (1=1) "
            Select Case FormMode_
                Case Enums.FrmNewEditModes.It_Is_New
                    WhereClause_2 &= " AND (IsActive = 1) " & vbNewLine
                Case Enums.FrmNewEditModes.It_Is_Edit
                    WhereClause_2 &= " AND ((IsActive = 1) OR (RowID = " & DiscountGroupPerson_ID_ & ")) " & vbNewLine
                Case Enums.FrmNewEditModes.It_Is_View

            End Select

            With ucfDiscountGroupPerson
                .ConnectionString = CnString
                .WhereClause = WhereClause_2
            End With

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the picture as JPEG to one fixed file name in the temp folder, replacing any earlier
    ''' copy. It then starts that file by name from the temp folder, so the system's handler for
    ''' .jpg opens it. Failures are shown as a message.
    ''' </summary>
    Private Sub OpenFileByOperatingSystem()
        If PictureBox1.Image Is Nothing Then Exit Sub
        Dim ms As New MemoryStream
        Try
            Const Ext_ As String = ".jpg"
            PictureBox1.Image.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)

            Dim DirPath_ As String = My.Computer.FileSystem.SpecialDirectories.Temp
            Dim FileName_ As String = "TmpFileName" & Ext_

            System.IO.File.WriteAllBytes(DirPath_ & "/" & FileName_, ms.ToArray)

            Dim newProcess_ As New Process()
            newProcess_.StartInfo.WorkingDirectory = DirPath_
            newProcess_.StartInfo.FileName = FileName_
            newProcess_.Start()

        Catch ex As Exception
            Msg.Err(ex.Message, "خطا")
        Finally
            ms = Nothing
        End Try
    End Sub

    Private Sub Show_NewRowCode()
        ' A code is proposed only in new mode. The value comes from the person data class and can
        ' still be edited before saving.
        If FormMode_ = Enums.FrmNewEditModes.It_Is_New Then
            Dim Person_ As New Salesroom.Person
            txtRowCode.Text = Person_.Get_New_RowCode.ToString
            Person_ = Nothing
        End If
    End Sub

    Private Sub Set_AutoComplete_Sourse()
        Try
            ' When the setting is on, the description and address boxes suggest existing values
            ' from the Person table. The first column of each returned row becomes one suggestion.
            If PublicVariables.AppSettings_.IsAutoCompleteActive Then
                Dim DT As New DataTable
                DT = Salesroom.Functions.Get_AutoComplete("RowDesc", "Person", "")
                Dim colection As New AutoCompleteStringCollection
                For i As Integer = 0 To DT.Rows.Count - 1
                    colection.Add(DT.Rows(i)(0).ToString)
                Next
                With txtRowDesc
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = colection
                End With
            End If

            ' Same pattern for the address box, using the Adress column.
            If PublicVariables.AppSettings_.IsAutoCompleteActive Then
                Dim DT As New DataTable
                DT = Salesroom.Functions.Get_AutoComplete("Adress", "Person", "")
                Dim colection As New AutoCompleteStringCollection
                For i As Integer = 0 To DT.Rows.Count - 1
                    colection.Add(DT.Rows(i)(0).ToString)
                Next
                With txtAdress
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = colection
                End With
            End If
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_AutoComplete_Sourse()", Err.Description)
        End Try
    End Sub

    Private Sub LoadSettings()

        Try


        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()

        Try

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()

        Try


        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

#End Region

#Region "Class Events"

    'Class Events
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()
    End Sub

#End Region

    ''' <summary>
    ''' This runs from the constructor, before Load. Only Melvetia_Trader swaps the icons, and
    ''' Salesroom keeps the designer images.
    ''' </summary>
    Public Sub LoadProductSettings()

        Try
            ' The product value comes from shared PublicVariables and is read during construction,
            ' so it must be set before this form is created.
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.Salesroom

                Case Enums.ProductName.Melvetia_Trader
                    Me.Icon = My.Resources.MelvetiaSkin_Person
                    btnSaveAndNew.Image = My.Resources.MelvetiaSkin_Save1
                    btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    btnExit.Image = My.Resources.MelvetiaSkin_Exit3

                    btnSelectPicture.Image = My.Resources.MelvetiaSkin_SelectImage
                    btnImageViaWebCam.Image = My.Resources.MelvetiaSkin_Webcam
                    btnRemovePicture.Image = My.Resources.MelvetiaSkin_FK_Clear_32

            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
End Class
