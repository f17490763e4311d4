' A Windows Forms dialog for adding, editing or viewing one role record, which holds a name, a
' description and an active flag. The caller sets FormMode_, RowID_ and optionally CalledForm_
' before showing the form, because the Load handler reads them to configure controls and to load
' an existing row. The save buttons, or the F2 and F3 keys, run SaveData. SaveData validates the
' text, inserts or updates the row inside its own SQL transaction, then closes or clears the form
' and refreshes the calling selection form's grid. Handlers that catch errors copy the description
' into the shared PublicVariables.LastErrorDesc_ and write it to the error log under
' ClassFullName_ rather than rethrowing.
Imports SR_Common.Enums
Imports SR_DatabaseLayer.Salesroom
Imports SR_Common

Public Class FrmNewRoles

    ''' <summary>
    ''' Prefix joined with each method's signature text to label entries written to the error log.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewRoles\"

    'Public Properties
    Public FormMode_ As FrmNewEditModes = FrmNewEditModes.Insert
    ''' <summary>
    ''' Key of the role being edited or viewed. It stays -1 in Insert mode, and that -1 is still
    ''' passed to the name uniqueness check.
    ''' </summary>
    Public RowID_ As Long = -1
    ''' <summary>
    ''' Form that opened this dialog. Only a FrmSelectRoles that is still visible gets its grid
    ''' refreshed after a save.
    ''' </summary>
    Public CalledForm_ As System.Windows.Forms.Form = Nothing

    ''' <summary>
    ''' Called from the constructor, so it runs before Load. Only one product value changes
    ''' anything: it swaps the three button images for that skin's resources, and every other
    ''' product keeps the designer images.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.POS
                    'Do nothing
                Case SR_Common.Enums.ProductName.SR
                    'Do nothing
                Case SR_Common.Enums.ProductName.Melvetia
                    btnSaveAndNew.Image = My.Resources.MelvetiaSkin_Save1
                    btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    btnExit.Image = My.Resources.MelvetiaSkin_Exit3
            End Select

        Catch ex As Exception
            ' Err.Description mirrors the caught exception. The copy in LastErrorDesc_ lets shared
            ' helpers such as ClsGeneral.MsgLastError show it later.
            PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()

    End Sub

    ''' <summary>
    ''' Close raises FormClosing, which calls SaveSettings. Escape also reaches this handler through
    ''' PerformClick.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Saves and keeps the form open with cleared fields so another role can be entered.
    ''' </summary>
    Private Sub btnSaveAndNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndNew.Click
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
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Form-level shortcuts reach this handler only when KeyPreview is enabled. PerformClick raises
    ''' Click only if the button can be selected, so F2 and F3 do nothing while the save buttons are
    ''' disabled or hidden in Edit or View mode.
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
            PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Enter moves focus to the next control instead of typing. SuppressKeyPress stops the key from
    ''' also reaching the text box, which would otherwise beep or insert a line.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRowDesc.KeyDown, txtRowName.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub

    'Save Data
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)

        ' Every exit before the close or clear step leaves the form unchanged. This keeps the
        ' typed text when validation, the insert or the update fails.
        If Validating_() = False Then
            Exit Sub
        End If

        Select Case FormMode_
            Case FrmNewEditModes.Insert
                If INSERT_() = False Then
                    Exit Sub
                End If

            Case FrmNewEditModes.Edit
                If UPDATE_() = False Then
                    Exit Sub
                End If
        End Select

        ' The calling form is refreshed after this form closes or clears, because the code after
        ' Close keeps running in this method.
        If IsCloseAfterSave_ = True Then
            Me.Close()
        Else
            CLEAR_DATA_()
        End If

        If IsNothing(CalledForm_) = False Then

            If TypeOf CalledForm_ Is FrmSelectRoles Then
                Dim frm As FrmSelectRoles = CType(CalledForm_, FrmSelectRoles)
                If frm.Visible Then
                    frm.Fill_Grid()
                    ' Only Edit mode knows the row's key, so only then is the grid repositioned on
                    ' the saved row. After an insert the refreshed grid keeps its default
                    ' position.
                    If FormMode_ = FrmNewEditModes.Edit Then
                        frm.GridEX1.Find(frm.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, RowID_, -1, 1)
                    End If
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Trims both text boxes and removes extra blanks in place before checking them, so the
    ''' normalized text is what gets saved. For example, "  Sales   Admin " becomes "Sales Admin".
    ''' </summary>
    Private Function Validating_() As Boolean

        Dim RolesDB As New SR_DatabaseLayer.Security.Roles

        txtRowName.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRowName.Text.Trim)
        txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRowDesc.Text.Trim)

        If txtRowName.Text.Trim = "" Then
            AmirLibrary.Msg.Err("نام نقش را وارد کنید", "خطا")
            txtRowName.Focus()
            Return False
        End If

        ' RowID_ is passed with the name so the check can tell apart the row being edited from
        ' another row with the same name.
        If RolesDB.IsUnique_RowName(txtRowName.Text.Trim, RowID_) = False Then
            AmirLibrary.Msg.Err("نام نقش تکراری می باشد", "خطا")
            txtRowName.Focus()
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Opens its own connection and transaction for a single insert. A False result from Insert_
    ''' rolls back and shows the last error message. An exception is logged and shown instead. Exit
    ''' Function inside Try still runs Finally, so the connection is always closed and False is
    ''' returned in both failure paths.
    ''' </summary>
    Private Function INSERT_() As Boolean

        Dim Success As Boolean = False
        Dim TransactionOK As Boolean = True

        Dim mySqlConnection As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim mySqlTransaction As SqlClient.SqlTransaction

        Try

            mySqlConnection.Open()
            mySqlTransaction = mySqlConnection.BeginTransaction()

            ' A new unique identifier is fetched for each insert and stored with the role.
            Dim UniqueID_ As Guid = SR_DatabaseLayer.Salesroom.Functions.Get_UniqueIdentifier()

            Dim RolesDB As New SR_DatabaseLayer.Security.Roles(mySqlTransaction, mySqlConnection)

            ' The raw text box values are used here; Validating_ has already normalized them.
            If RolesDB.Insert_(txtRowName.Text, txtRowDesc.Text, UniqueID_) = False Then
                TransactionOK = False
            End If

            If TransactionOK Then
                mySqlTransaction.Commit()
                Success = True
            Else
                mySqlTransaction.Rollback()
                ClsGeneral.MsgLastError()
                Success = False
                Exit Function
            End If

        Catch excError As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Function INSERT_()", Err.Description)
            ClsGeneral.MsgLastError()

        Finally

            mySqlConnection.Close()
            mySqlTransaction = Nothing
            mySqlConnection.Dispose()

        End Try

        Return Success

    End Function

    ''' <summary>
    ''' Same transaction pattern as INSERT_, keyed by RowID_. The active flag is written only here,
    ''' because the check box is hidden in Insert mode.
    ''' </summary>
    Private Function UPDATE_() As Boolean

        Dim Success As Boolean = False
        Dim TransactionOK As Boolean = True

        Dim mySqlConnection As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim mySqlTransaction As SqlClient.SqlTransaction

        Try

            mySqlConnection.Open()
            mySqlTransaction = mySqlConnection.BeginTransaction()

            Dim RolesDB As New SR_DatabaseLayer.Security.Roles(mySqlTransaction, mySqlConnection)
            ' A False result from Update_ rolls back the transaction.
            If RolesDB.Update_(RowID_, txtRowName.Text, txtRowDesc.Text, chkIsActive.Checked) = False Then
                TransactionOK = False
            End If

            If TransactionOK Then
                mySqlTransaction.Commit()
                Success = True
            Else
                mySqlTransaction.Rollback()
                ClsGeneral.MsgLastError()
                Success = False
                Exit Function
            End If

        Catch
            PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Function UPDATE_()", Err.Description)
            ClsGeneral.MsgLastError()

        Finally

            mySqlConnection.Close()
            mySqlTransaction = Nothing
            mySqlConnection.Dispose()

        End Try

        Return Success

    End Function

    ''' <summary>
    ''' Fills the controls from the row matching RowID_. If no row is found, the controls keep their
    ''' current values. The helper fallbacks turn missing values into an empty string or False.
    ''' </summary>
    Private Sub SHOW_INFO_()

        Try

            Dim RolesDB As New SR_DatabaseLayer.Security.Roles
            Dim dataTable_ As New DataTable
            dataTable_ = RolesDB.Select_By_RowID(RowID_)

            If dataTable_.Rows.Count > 0 Then
                txtRowName.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dataTable_.Rows(0)("RowName"), "")
                txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dataTable_.Rows(0)("RowDesc"), "")
                chkIsActive.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dataTable_.Rows(0)("IsActive"), False)

            End If

            dataTable_.Dispose()
            RolesDB = Nothing

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. The mode switch sets the title, button states and loaded data first.
    ''' SetFormModeProperties then applies the read-only look, and the minimum size is fixed after
    ''' that.
    ''' </summary>
    Private Sub FormLoadEvents()

        txtRowName.MaxLength = 100
        txtRowDesc.MaxLength = 500

        FormLoad_Validation()
        Set_ucf_Properties()

        Fill_Combo()

        Select Case FormMode_
            Case FrmNewEditModes.Insert
                Me.Text = "افزودن نقش"
                chkIsActive.Visible = False

                Set_AutoComplete_Sourse()
            Case FrmNewEditModes.Edit
                Me.Text = "ویرایش نقش"
                ' Save-and-new is disabled in Edit mode because CLEAR_DATA_ keeps FormMode_ and
                ' RowID_. A second save would then overwrite the same row with the new text.
                btnSaveAndNew.Enabled = False
                chkIsActive.Visible = True
                SHOW_INFO_()
                Set_AutoComplete_Sourse()

            ' View mode loads data but skips the autocomplete source, because the text boxes
            ' become read-only.
            Case FrmNewEditModes.View
                Me.Text = "مشاهده نقش"
                btnSaveAndClose.Enabled = False
                btnSaveAndNew.Enabled = False
                chkIsActive.Visible = True
                SHOW_INFO_()
        End Select

        SetFormModeProperties()

        ' Fixes the current size as the smallest allowed, so the user can enlarge the form but not
        ' shrink it below its design layout.
        Me.MinimumSize = Me.Size

        SetUserAccess()
        LoadSettings()

    End Sub

    ''' <summary>
    ''' Only View mode changes anything here. The text boxes become read-only, get the Info
    ''' background color and leave the tab order. The check box is disabled, and Exit moves into the
    ''' place of the hidden save-and-new button.
    ''' </summary>
    Private Sub SetFormModeProperties()

        Try

            Select Case FormMode_
                Case FrmNewEditModes.Insert

                Case FrmNewEditModes.Edit

                Case FrmNewEditModes.View
                    txtRowDesc.ReadOnly = True
                    txtRowName.ReadOnly = True
                    txtRowDesc.BackColor = System.Drawing.SystemColors.Info
                    txtRowName.BackColor = System.Drawing.SystemColors.Info
                    txtRowDesc.TabStop = False
                    txtRowName.TabStop = False
                    chkIsActive.Enabled = False
                    btnSaveAndNew.Visible = False
                    btnSaveAndClose.Visible = False
                    btnExit.Location = btnSaveAndNew.Location

            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub SetFormModeProperties()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Resets only the two text boxes. RowID_, FormMode_ and the active check box keep their
    ''' values.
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
            PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub

    Private Sub FormLoad_Validation()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' When autocomplete is enabled in the app settings, fills the description box's suggestions
    ''' from the RowDesc values of the Roles table. The first column of each returned row becomes
    ''' one suggestion.
    ''' </summary>
    Private Sub Set_AutoComplete_Sourse()
        Try
            If PublicVariables.AppSettings_.IsAutoCompleteActive = True Then

                Dim dTable_ As New DataTable
                ' Replaces the empty table created on the line above with the query result.
                dTable_ = SR_DatabaseLayer.Salesroom.Functions.Get_AutoComplete("RowDesc", "Roles", "")

                Dim allowedSources As New AutoCompleteStringCollection
                For i As Integer = 0 To dTable_.Rows.Count - 1
                    allowedSources.Add(dTable_.Rows(i).Item(0).ToString())
                Next

                With txtRowDesc
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = allowedSources
                End With
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub Set_AutoComplete_Sourse()", Err.Description)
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


End Class
