' A dialog for adding, editing or viewing one discount group of goods: a name, a description, a
' discount percent and, outside add mode, an active flag. The caller sets FormMode_, RowID_ and
' optionally CalledForm_ before the form loads. FormLoadEvents then sets up the controls for that
' mode and, in Edit and View, fills them from the database by RowID_. Saving validates the input,
' runs an insert or update in its own connection and transaction, then closes or clears the form
' and refreshes the calling selection grid. Most handlers catch errors, log them with this class's
' path prefix and record them as the shared last-error description.
Imports SR_Common
Imports AmirLibrary
Imports SR_DatabaseLayer.Salesroom.Functions
Imports SR_DatabaseLayer.Salesroom
Imports System.Data.SqlClient

Public Class FrmNewDiscountGroupGood

    ''' <summary>
    ''' Prefix joined with a method's signature so the error log shows where a failure happened.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewDiscountGroupGood\"

    ''' <summary>
    ''' Chooses add, edit or view behavior. Set it before the form is shown, because FormLoadEvents
    ''' reads it once at load.
    ''' </summary>
    Public FormMode_ As Enums.FrmNewEditModes = Enums.FrmNewEditModes.AddNew
    ''' <summary>
    ''' Key of the group being shown or edited, -1 while adding. Inserts never change it, so
    ''' repeated Save and New keeps it at -1.
    ''' </summary>
    Public RowID_ As Long = -1
    ''' <summary>
    ''' Form that opened this dialog. If it is a visible selection form, its grid is refilled after
    ''' each successful save.
    ''' </summary>
    Public CalledForm_ As Form = Nothing

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()

    End Sub

    ''' <summary>
    ''' Called from the constructor after InitializeComponent, because it replaces images on
    ''' controls that must already exist.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            ' Sepehr_POS keeps the designer images, Lifely_POS changes nothing, and Melvetia_POS
            ' swaps the icon and button images.
            Select Case PublicVariables.ProductName_

                Case Enums.ProductName.Sepehr_POS

                Case Enums.ProductName.Lifely_POS
                    Exit Sub

                Case Enums.ProductName.Melvetia_POS
                    Me.Icon = My.Resources.MelvetiaSkin_Percent
                    btnSaveAndNew.Image = My.Resources.MelvetiaSkin_Save1
                    btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    btnExit.Image = My.Resources.MelvetiaSkin_Exit3

            End Select

        Catch ex As Exception
            ' Failures are recorded as the last error and logged, not rethrown, so any image
            ' assignments made before the failure stay in place.
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
    Private Sub btnExit_Click(sender As System.Object, e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the button and F2. The form stays open and is cleared for the next entry.
    ''' </summary>
    Private Sub btnSaveAndNew_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveAndNew.Click
        SaveData(False)
    End Sub

    ''' <summary>
    ''' Shared by the button and F3. The form closes once the write succeeds.
    ''' </summary>
    Private Sub btnSaveAndClose_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveAndClose.Click
        SaveData(True)
    End Sub

    ''' <summary>
    ''' Settings are saved on every close, including the close triggered by Save and Close.
    ''' </summary>
    Private Sub ThisForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)

        End Try
    End Sub

    Private Sub ThisForm_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            ' Shortcuts call PerformClick so they go through the same handlers as mouse clicks:
            ' Escape exits, F2 saves and clears, F3 saves and closes.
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

    Private Sub ThisForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            FormLoadEvents()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    Private Sub TextBoxes_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtDiscountPercent.KeyDown, txtRowName.KeyDown, txtRowDesc.KeyDown
        ' Enter acts as Tab in the three text boxes. Suppressing the key press keeps Enter from
        ' reaching the box, and the sent Tab moves focus to the next control in tab order.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub

    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)

        ' A failed check has already shown a message and focused the bad field, so nothing is
        ' written.
        If Not Validating_() Then
            Exit Sub
        End If

        ' View mode matches neither case, so it would go straight to close or clear without
        ' writing. Load hides and disables its save buttons.
        Select Case FormMode_
            Case Enums.FrmNewEditModes.AddNew
                If Not INSERT_() Then
                    Exit Sub
                End If

            Case Enums.FrmNewEditModes.Edit
                If Not UPDATE_() Then
                    Exit Sub
                End If

        End Select

        ' The grid refresh below comes after Close. It reads only plain fields of this form, which
        ' can still be read after Close.
        If IsCloseAfterSave_ Then
            Me.Close()
        Else
            CLEAR_DATA_()
        End If

        If Not IsNothing(CalledForm_) Then

            ' Only a visible selection form is refreshed. In Edit mode its grid is then searched
            ' for RowID_ in the RowID column to return to the edited group; after an add RowID_ is
            ' still -1, so no search is made.
            If TypeOf (CalledForm_) Is FrmSelectDiscountGroupGood Then

                Dim Frm As FrmSelectDiscountGroupGood = CalledForm_
                If Frm.Visible Then
                    Frm.Fill_Grid()
                    If FormMode_ = Enums.FrmNewEditModes.Edit Then
                        Frm.GridEX1.Find(Frm.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, RowID_, -1, 1)
                    End If
                End If
            End If
        End If

    End Sub

    Private Function Validating_() As Boolean
        Dim Obj As New SR_DatabaseLayer.Salesroom.DiscountGroupGood
        ' Both texts are trimmed and stripped of extra blanks, and the cleaned text is written
        ' back so the checked value is exactly the saved value.
        txtRowName.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRowName.Text.Trim())
        txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRowDesc.Text.Trim())

        If txtRowName.Text.Trim = "" Then
            AmirLibrary.Msg.Err("نام گروه را وارد کنید", "خطا")
            txtRowName.Focus()
            Return False
        End If

        ' The uniqueness check also receives RowID_: -1 when adding, the edited row's key when
        ' editing.
        If Not Obj.IsUnique_RowName(txtRowName.Text.Trim(), RowID_) Then
            AmirLibrary.Msg.Err("نام گروه تکراری می باشد", "خطا")
            txtRowName.Focus()
            Return False
        End If

        ' The percent must be numeric and within 0 to 100 inclusive. For example, 12.5 and 100
        ' pass, while -1 and 100.5 fail.
        If Not IsNumeric(txtDiscountPercent.Text) Then
            AmirLibrary.Msg.Err("درصد تخفیف صحیح نمی باشد", "خطا")
            txtDiscountPercent.Focus()
            Return False
        End If

        If CType(txtDiscountPercent.Text, Decimal) < 0 Then
            AmirLibrary.Msg.Err("درصد تخفیف صحیح نمی باشد", "خطا")
            txtDiscountPercent.Focus()
            Return False
        End If

        If CType(txtDiscountPercent.Text, Decimal) > 100 Then
            AmirLibrary.Msg.Err("درصد تخفیف صحیح نمی باشد", "خطا")
            txtDiscountPercent.Focus()
            Return False
        End If


        Return True
    End Function

    ''' <summary>
    ''' Inserts a new group in its own transaction and returns True only after a commit.
    ''' </summary>
    Private Function INSERT_() As Boolean

        Dim Flag As Boolean = False
        ' Opens a fresh connection for each save. The data object is given the transaction and
        ' connection so its insert runs inside them.
        Dim Cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim Trans As SqlClient.SqlTransaction

        Try
            Cn.Open()
            Trans = Cn.BeginTransaction
            Dim Obj As New SR_DatabaseLayer.Salesroom.DiscountGroupGood(Trans, Cn)

            ' The active flag is not passed on insert, matching the check box being hidden in add
            ' mode.
            If Obj.Insert_(txtRowName.Text.Trim(), txtRowDesc.Text.Trim, CType(txtDiscountPercent.Text, Decimal)) Then
                Trans.Commit()
                Flag = True
            Else
                ' A False result rolls back and shows the last recorded error. Flag stays False,
                ' so SaveData leaves the form as it is.
                Trans.Rollback()
                ClsGeneral.MsgLastError()
                Flag = False
            End If

        Catch ex As Exception
            ' On an exception Flag is still False. Closing the connection in Finally rolls back
            ' any uncommitted transaction.
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function INSERT_()", Err.Description)
            ClsGeneral.MsgLastError()
            Exit Try
        Finally
            ' Runs on every path, releasing the connection whether a commit, a rollback or an
            ' exception ended the work.
            Cn.Close()
            Trans = Nothing
            Cn.Dispose()
        End Try

        Return Flag
    End Function


    ''' <summary>
    ''' Same transaction pattern as INSERT_, but it writes to the row RowID_ and also saves the
    ''' active check box.
    ''' </summary>
    Private Function UPDATE_() As Boolean

        Dim Flag As Boolean = False
        Dim Cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim Trans As SqlClient.SqlTransaction

        Try
            Cn.Open()
            Trans = Cn.BeginTransaction
            Dim Obj As New SR_DatabaseLayer.Salesroom.DiscountGroupGood(Trans, Cn)

            If Obj.Update_(RowID_, txtRowName.Text.Trim(), txtRowDesc.Text.Trim, CType(txtDiscountPercent.Text, Decimal), chkIsActive.Checked) Then
                Trans.Commit()
                Flag = True
            Else
                Trans.Rollback()
                ClsGeneral.MsgLastError()
                Flag = False
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function UPDATE_()", Err.Description)
            ClsGeneral.MsgLastError()
            Exit Try
        Finally
            Cn.Close()
            Trans = Nothing
            Cn.Dispose()
        End Try

        Return Flag
    End Function

    ''' <summary>
    ''' Fills the fields from the first row returned for RowID_, passing the helpers an empty string
    ''' or False as fallbacks. If no row comes back, the fields keep their current text.
    ''' </summary>
    Private Sub SHOW_INFO_()

        Try
            Dim Obj As New SR_DatabaseLayer.Salesroom.DiscountGroupGood
            Dim DT As New DataTable

            DT = Obj.Select_By_RowID(RowID_)
            If DT.Rows.Count > 0 Then
                Me.txtRowName.Text = AmirValidation.Validating.GetStringValue(DT.Rows(0)("RowName"), "")
                Me.txtRowDesc.Text = AmirValidation.Validating.GetStringValue(DT.Rows(0)("RowDesc"), "")
                chkIsActive.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(DT.Rows(0)("IsActive"), False)
                ' The percent is shown as text, so saving again puts it through the same numeric
                ' and range checks.
                Me.txtDiscountPercent.Text = AmirValidation.Validating.GetStringValue(DT.Rows(0)("DiscountPercent"), "")
            End If

            DT.Dispose()
            Obj = Nothing

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub

    Private Sub FormLoadEvents()
        Try


            ' These limits apply to typing only; text set later by SHOW_INFO_ is not cut to them.
            ' Five characters fit values such as 100 or 12.50.
            txtRowName.MaxLength = 100
            txtRowDesc.MaxLength = 500
            txtDiscountPercent.MaxLength = 5

            Select Case FormMode_
                Case Enums.FrmNewEditModes.AddNew
                    ' Add mode hides the active flag because INSERT_ does not save it.
                    Me.Text = "افزودن گروه تخفیف کالا"
                    chkIsActive.Visible = False
                    Set_AutoComplete_Sourse()

                Case Enums.FrmNewEditModes.Edit
                    Me.Text = "ویرایش گروه تخفیف کالا"
                    ' After CLEAR_DATA_, RowID_ would still point at the edited row, so Save and
                    ' New is disabled here.
                    btnSaveAndNew.Enabled = False
                    chkIsActive.Visible = True

                    SHOW_INFO_()
                    Set_AutoComplete_Sourse()

                ' View mode loads the data but builds no autocomplete list, because its fields are
                ' made read-only below.
                Case Enums.FrmNewEditModes.View
                    Me.Text = "مشاهده گروه تخفیف کالا"
                    btnSaveAndClose.Enabled = False
                    btnSaveAndNew.Enabled = False
                    chkIsActive.Visible = True

                    SHOW_INFO_()
            End Select

            ' Runs after the mode switch so read-only styling applies to fields that are already
            ' filled. MinimumSize then takes the designed size, so the dialog cannot shrink below
            ' it.
            SetFormModeProperties()
            Me.MinimumSize = Me.Size
            LoadSettings()
            SetUserAccess()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    Private Sub SetFormModeProperties()
        Try

            Select Case FormMode_
                Case Enums.FrmNewEditModes.View
                    txtDiscountPercent.ReadOnly = True
                    txtRowDesc.ReadOnly = True
                    txtRowName.ReadOnly = True

                    txtDiscountPercent.BackColor = SystemColors.Info
                    txtRowDesc.BackColor = SystemColors.Info
                    txtRowName.BackColor = SystemColors.Info

                    txtDiscountPercent.TabStop = False
                    txtRowDesc.TabStop = False
                    txtRowName.TabStop = False

                    chkIsActive.Enabled = False

                    btnSaveAndNew.Visible = False
                    btnSaveAndClose.Visible = False
                    ' With both save buttons hidden, Exit moves into the place of Save and New.
                    btnExit.Location = btnSaveAndNew.Location


            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetFormModeProperties()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the three inputs after Save and New and returns focus to the name. RowID_ and the
    ''' active check box are left unchanged.
    ''' </summary>
    Private Sub CLEAR_DATA_()

        txtRowName.Text = ""
        txtRowDesc.Text = ""
        txtDiscountPercent.Text = ""
        txtRowName.Focus()
    End Sub

    Private Sub Set_AutoComplete_Sourse()
        Try
            ' Runs only when autocomplete is on in the app settings. Get_AutoComplete is asked for
            ' the RowDesc column of DiscountGroupGood, and the first column of each returned row
            ' becomes a suggestion for the description box.
            If PublicVariables.AppSettings_.IsAutoCompleteActive Then

                Dim DT As New DataTable
                DT = Functions.Get_AutoComplete("RowDesc", "DiscountGroupGood", "")

                Dim SC As New AutoCompleteStringCollection
                For i As Integer = 0 To DT.Rows.Count - 1
                    SC.Add(DT.Rows(i).Item(0).ToString())
                Next

                With txtRowDesc
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = SC
                End With
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_AutoComplete_Sourse()", Err.Description)
        End Try
    End Sub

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


End Class
