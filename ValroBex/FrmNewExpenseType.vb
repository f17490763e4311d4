''' <summary>
''' Dialog for adding, editing or viewing one expense type row; the caller picks the mode and row
''' through FormMode_ and RowID_ before showing it. On load, FormLoadEvents sets captions and
''' buttons for the mode, fills the fields from the database for Update_ and ReadOnly_, and may
''' attach autocomplete suggestions to the description. Saving runs Validating_ first, then INSERT_
''' or UPDATE_ in their own SQL transactions, then either closes the form or clears it for another
''' entry. When CalledForm_ is a visible FrmSelectExpenseType, its grid is refilled after each
''' successful save. Most handlers catch exceptions and write them to the shared error log.
''' </summary>
Public Class FrmNewExpenseType

#Region "Private Constant"

    ''' <summary>
    ''' Prefix for the location text in every error log call here; each Catch appends the method
    ''' signature to it.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewExpenseType\"

#End Region

#Region "Public Variable"

    ''' <summary>
    ''' Defaults to Insert. It is read on load to choose the mode-specific setup, and in SaveData to
    ''' choose INSERT_ or UPDATE_. A ReadOnly_ value matches neither case in SaveData, but the save
    ''' buttons are disabled and hidden in that mode.
    ''' </summary>
    Public FormMode_ As SR_Common.Enums.FrmNewEditModes = SR_Common.Enums.FrmNewEditModes.Insert
    ''' <summary>
    ''' Key of the row to show or update, -1 by default for a new row. It is also passed to
    ''' IsUnique_RowName together with the name, and used to reselect the row in the caller's grid
    ''' after an update.
    ''' </summary>
    Public RowID_ As Long = -1
    ''' <summary>
    ''' Form that opened this one. Only an FrmSelectExpenseType gets refreshed after a save; Nothing
    ''' or any other form type is ignored.
    ''' </summary>
    Public CalledForm_ As Form = Nothing

#End Region

#Region " Button Clicked "

    ''' <summary>
    ''' Also reached by Escape through ThisForm_KeyDown; closing raises FormClosing, which calls
    ''' SaveSettings.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "" & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Also reached by F2; saves and keeps the form open for another entry.
    ''' </summary>
    Private Sub btnSaveAndNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndNew.Click
        SaveData(False)
    End Sub

    ''' <summary>
    ''' Also reached by F3; saves and then closes the form.
    ''' </summary>
    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        SaveData(True)
    End Sub

#End Region

#Region " Form Event "

    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            SaveSettings()
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "" & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Keys are forwarded with PerformClick, so a disabled or hidden button ignores them: F2 does
    ''' nothing in Update_ or ReadOnly_, and F3 does nothing in ReadOnly_.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    btnExit.PerformClick()
                Case Keys.F2
                    btnSaveAndNew.PerformClick()
                Case Keys.F3
                    btnSaveAndClose.PerformClick()
            End Select
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "" & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Load runs after the constructor, so the caller must set FormMode_, RowID_ and CalledForm_
    ''' before the form is shown.
    ''' </summary>
    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "" & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

#End Region

#Region " textBox Event "

    ''' <summary>
    ''' Enter in either text box moves focus onward instead of being typed. Handled and
    ''' SuppressKeyPress stop the key from reaching the box, and SendKeys queues a Tab in its place.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRowDesc.KeyDown, txtRowName.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub

#End Region

#Region " Private method "

    ''' <summary>
    ''' Order matters: nothing is written unless Validating_ passes, and a failed INSERT_ or UPDATE_
    ''' exits before the close or clear, so the user's input stays on screen. With IsCloseAfterSave_
    ''' True the form closes; otherwise the fields are emptied for the next entry.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        Dim ObjTemp__ As Object

        If Validating_() = False Then Exit Sub
        Select Case FormMode_
            Case SR_Common.Enums.FrmNewEditModes.Insert
                If INSERT_() = False Then Exit Sub
            Case SR_Common.Enums.FrmNewEditModes.Update_
                If UPDATE_() = False Then Exit Sub
        End Select

        If IsCloseAfterSave_ Then
            Me.Close()
        Else
            CLEAR_DATA_()
        End If

        ' The caller's grid is refreshed after the close or clear, and Fill_Grid runs only while
        ' that caller is still visible.
        If IsNothing(CalledForm_) = False Then
            ObjTemp__ = CalledForm_
            If TypeOf ObjTemp__ Is FrmSelectExpenseType Then
                Dim FormTemp__ As FrmSelectExpenseType = ObjTemp__
                If FormTemp__.Visible Then
                    FormTemp__.Fill_Grid()
                    If FormMode_ = SR_Common.Enums.FrmNewEditModes.Update_ Then
                        ' Only in Update_ mode, where RowID_ holds the edited row's key: Find
                        ' searches the RowID column for it so the grid returns to the row just
                        ' saved.
                        FormTemp__.GridEX1.Find(FormTemp__.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, RowID_, -1, 1)
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Cleans both text boxes in place with GetRemoveExtraBlank before checking, so the saved text
    ''' is the cleaned text. Fails with a message and focus on the name box when the name is empty
    ''' or IsUnique_RowName returns False. The description may be empty.
    ''' </summary>
    Private Function Validating_() As Boolean
        Dim objExpenseTypeDL_ As New SR_DatabaseLayer.Salesroom.ExpenseType

        txtRowName.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRowName.Text.Trim)
        txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRowDesc.Text.Trim)

        If txtRowName.Text.Trim = "" Then
            Call AmirLibrary.Msg.Err("نوع هزینه را وارد کنید", "خطا")
            Call txtRowName.Focus()
            Return False
        End If

        ' RowID_ is -1 in Insert mode and the edited row's key in Update_ mode.
        If objExpenseTypeDL_.IsUnique_RowName(txtRowName.Text.Trim, RowID_) = False Then
            Call AmirLibrary.Msg.Err("نوع هزینه تکراری می باشد", "خطا")
            Call txtRowName.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns False on a failed Insert_ or on any exception, which the Catch logs and reports.
    ''' Commit happens only when Insert_ succeeds.
    ''' </summary>
    Private Function INSERT_() As Boolean
        Dim blResult As Boolean = False
        Dim TransactionSuccess_ As Boolean = True
        ' Each save opens its own connection and transaction, and the Finally closes and disposes
        ' the connection whether Insert_ succeeds, returns False or throws.
        Dim CnMain_ As New SqlClient.SqlConnection(SR_Common.PublicVariables.CnString)
        Dim SqlTrn_ As SqlClient.SqlTransaction
        Try
            CnMain_.Open()
            SqlTrn_ = CnMain_.BeginTransaction

            ' The data layer object gets the open transaction and connection, so its insert runs
            ' inside this transaction.
            Dim objProductDL_ As New SR_DatabaseLayer.Salesroom.ExpenseType(SqlTrn_, CnMain_)
            If objProductDL_.Insert_(txtRowName.Text, txtRowDesc.Text) = False Then TransactionSuccess_ = False
            If TransactionSuccess_ = True Then
                SqlTrn_.Commit()
                blResult = True
            Else
                ' A False from Insert_ rolls back and shows the last error. SaveData then exits,
                ' which leaves the form open with the input intact.
                SqlTrn_.Rollback()
                ClsGeneral.MsgLastError()
                blResult = False
            End If
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "" & "Private Function INSERT_()", Err.Description)
            ClsGeneral.MsgLastError()
            blResult = False
        Finally
            CnMain_.Close()
            SqlTrn_ = Nothing
            CnMain_.Dispose()
        End Try
        Return blResult
    End Function

    ''' <summary>
    ''' Same connection and transaction pattern as INSERT_, but updates row RowID_ and also writes
    ''' the active flag from chkIsActive. Returns True only after Commit; a False from Update_ rolls
    ''' back, and an exception is logged and reported, and both return False.
    ''' </summary>
    Private Function UPDATE_() As Boolean
        Dim blResult As Boolean = False
        Dim TransactionSuccess_ As Boolean = True
        Dim CnMain_ As New SqlClient.SqlConnection(SR_Common.PublicVariables.CnString)
        Dim SqlTrn_ As SqlClient.SqlTransaction
        Try
            CnMain_.Open()
            SqlTrn_ = CnMain_.BeginTransaction

            Dim objProductDL_ As New SR_DatabaseLayer.Salesroom.ExpenseType(SqlTrn_, CnMain_)
            If objProductDL_.Update_(RowID_, txtRowName.Text, txtRowDesc.Text, chkIsActive.Checked) = False Then TransactionSuccess_ = False
            If TransactionSuccess_ = True Then
                SqlTrn_.Commit()
                blResult = True
            Else
                SqlTrn_.Rollback()
                ClsGeneral.MsgLastError()
                blResult = False
            End If
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "" & "Private Function UPDATE_()", Err.Description)
            ClsGeneral.MsgLastError()
            blResult = False
        Finally
            CnMain_.Close()
            SqlTrn_ = Nothing
            CnMain_.Dispose()
        End Try
        Return blResult
    End Function

    ''' <summary>
    ''' Loads row RowID_ into the fields, using only the first returned row. If no row comes back
    ''' the fields keep their current values. Null or missing values fall back to empty text and
    ''' False through the GetStringValue and GetBooleanValue defaults.
    ''' </summary>
    Private Sub SHOW_INFO_()

        Try
            Dim objExpenseTypeDL_ As New SR_DatabaseLayer.Salesroom.ExpenseType

            Dim TempData As New DataTable
            TempData = objExpenseTypeDL_.Select_By_RowID(RowID_)
            If TempData.Rows.Count > 0 Then
                txtRowName.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(TempData.Rows(0).Item("RowName"), "")
                txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(TempData.Rows(0).Item("RowDesc"), "")
                chkIsActive.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(TempData.Rows(0).Item("IsActive"), False)
            End If
            TempData.Dispose()
            objExpenseTypeDL_ = Nothing
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "" & "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: the fields are filled before SetFormModeProperties locks them in ReadOnly_.
    ''' MinimumSize records the loaded size, so the form can grow but cannot shrink below it.
    ''' </summary>
    Private Sub FormLoadEvents()

        Try
            ' Caps typed input at 100 characters for the name and 500 for the description.
            txtRowName.MaxLength = 100
            txtRowDesc.MaxLength = 500

            FormLoad_Validation()
            Set_ucf_Properties()

            Fill_Combo()

            Select Case FormMode_
                Case SR_Common.Enums.FrmNewEditModes.Insert
                    Me.Text = "افزودن نوع هزینه"
                    chkIsActive.Visible = False
                    ' Insert hides the active checkbox because Insert_ is given only the name and
                    ' description.
                    Set_AutoComplete_Sourse()

                Case SR_Common.Enums.FrmNewEditModes.Update_
                    Me.Text = "ویرایش نوع هزینه"
                    ' If save-and-new stayed enabled here, the cleared form would still be in
                    ' Update_ mode with the same RowID_, and the next save would overwrite that
                    ' row.
                    btnSaveAndNew.Enabled = False
                    chkIsActive.Visible = True
                    SHOW_INFO_()
                    Set_AutoComplete_Sourse()

                ' ReadOnly_ loads the row but skips the autocomplete setup, because the fields
                ' cannot be edited.
                Case SR_Common.Enums.FrmNewEditModes.ReadOnly_
                    Me.Text = "مشاهده نوع هزینه"
                    btnSaveAndClose.Enabled = False
                    btnSaveAndNew.Enabled = False
                    chkIsActive.Visible = True
                    SHOW_INFO_()
            End Select

            SetFormModeProperties()
            Me.MinimumSize = Me.Size

            SetUserAccess()
            LoadSettings()

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "" & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Only ReadOnly_ changes anything. Both text boxes become read-only with the Info background
    ''' and leave the tab order, the checkbox is disabled, both save buttons are hidden, and Exit
    ''' moves to save-and-new's position.
    ''' </summary>
    Private Sub SetFormModeProperties()
        Try

            Select Case FormMode_

                Case SR_Common.Enums.FrmNewEditModes.ReadOnly_
                    txtRowDesc.ReadOnly = True
                    txtRowName.ReadOnly = True
                    txtRowDesc.BackColor = SystemColors.Info
                    txtRowName.BackColor = SystemColors.Info

                    txtRowDesc.TabStop = False
                    txtRowName.TabStop = False

                    chkIsActive.Enabled = False

                    btnSaveAndNew.Visible = False
                    btnSaveAndClose.Visible = False
                    btnExit.Location = btnSaveAndNew.Location

            End Select

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "" & "Private Sub SetFormModeProperties()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Used by save-and-new. The active checkbox is not reset, and FormMode_ and RowID_ stay as
    ''' they are.
    ''' </summary>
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
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "" & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub

    Private Sub FormLoad_Validation()

    End Sub

    ''' <summary>
    ''' Runs only when autocomplete is on in the app settings. It takes the first column of each row
    ''' from Get_AutoComplete for RowDesc of ExpenseType and offers those values as
    ''' suggest-and-append choices in the description box. The name box gets no suggestions.
    ''' </summary>
    Private Sub Set_AutoComplete_Sourse()
        Try
            If SR_Common.PublicVariables.AppSettings_.IsAutoCompleteActive = True Then
                Dim TempData_ As New DataTable
                TempData_ = SR_DatabaseLayer.Salesroom.Functions.Get_AutoComplete("RowDesc", "ExpenseType", "")

                Dim AutoComplete_Source As New AutoCompleteStringCollection
                Dim Indx As Integer
                For Indx = 0 To TempData_.Rows.Count - 1
                    AutoComplete_Source.Add(TempData_.Rows(Indx).Item(0).ToString)
                Next

                With txtRowDesc
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = AutoComplete_Source
                End With
            End If

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "" & "Sub Set_AutoComplete_Sourse()", Err.Description)
        End Try
    End Sub

    Private Sub LoadSettings()
        Try


        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "" & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "" & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "" & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

#End Region

#Region " Constractor "

    ''' <summary>
    ''' Product images are applied right after InitializeComponent, before Load runs, so they are
    ''' set in every form mode.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        LoadProductSettings()
    End Sub

    ''' <summary>
    ''' Only MelvetiaSkin replaces the icon and button images; DotNetBar and any other product keep
    ''' the designer's images.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case SR_Common.PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.DotNetBar

                Case SR_Common.Enums.ProductName.MelvetiaSkin
                    Me.Icon = My.Resources.MelvetiaSkin_Expense
                    btnSaveAndNew.Image = My.Resources.MelvetiaSkin_Save1
                    btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    btnExit.Image = My.Resources.MelvetiaSkin_Exit3

            End Select
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "" & "Sub LoadProductSettings()", Err.Description)
        End Try

    End Sub

#End Region
End Class
