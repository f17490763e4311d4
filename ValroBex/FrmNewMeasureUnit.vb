' A WinForms dialog that adds, edits or views one measure unit, chosen by FormMode_ and RowID_,
' which the caller sets before the form loads. On load it sets the title, buttons and read-only
' state for the mode, reads the row for Edit and View, and fills the description autocomplete.
' Saving checks that the name is non-empty and unique, then inserts or updates through MeasureUnit
' inside a transaction on a new connection, and then closes or clears for another entry. If a
' visible FrmSelectMeasureUnit opened it, that list is refilled afterwards. Most handlers catch
' errors, store the text in PublicVariables.LastErrorDesc_ and write it to ErrorLog instead of
' rethrowing.
Imports SR_Common.Enums
Imports SR_Common.inventory
Imports DevComponents.DotNetBar
Imports System.Windows.Forms
Imports SR_Common
Imports SR_DatabaseLayer.Salesroom
Imports System.Data.SqlClient
Imports AmirLibrary
Imports AmirLibrary.AmirValidation

Public Class FrmNewMeasureUnit

#Region "ByWelmevia"
    ''' <summary>
    ''' Prefix joined to each method signature, so ErrorLog entries show which class and method
    ''' failed.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewMeasureUnit\"
    ''' <summary>
    ''' Read at load, at save and in SetFormModeProperties, so it must be set before the form is
    ''' shown. Changing it after Load leaves the controls set up for the old mode.
    ''' </summary>
    Public FormMode_ As FrmNewEditModes = FrmNewEditModes.AddNew
    ''' <summary>
    ''' Key of the row shown in Edit or View mode. It stays -1 for new entries. It is also passed
    ''' with the name to IsUnique_RowName and used to re-find the row in the calling grid.
    ''' </summary>
    Public RowID_ As Int64 = -1
    ''' <summary>
    ''' Only acted on when it is a FrmSelectMeasureUnit; any other form is ignored after a save.
    ''' </summary>
    Public CalledForm_ As Form = Nothing

    ''' <summary>
    ''' back to last form
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub
    Private Sub btnSaveAndNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndNew.Click
        ' F2 also reaches here. In Edit mode the button is disabled, so save-and-clear is only
        ' offered when adding.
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

    ''' <summary>
    ''' Esc, F2 and F3 go through PerformClick, so shortcuts run the same handlers as the buttons.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape 'خروج
                    btnExit.PerformClick()
                    Exit Sub
                Case Keys.F2 'ثبت و جدید
                    btnSaveAndNew.PerformClick()
                    Exit Sub
                Case Keys.F3 'ثبت و خروج
                    btnSaveAndClose.PerformClick()
                    Exit Sub
            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FormLoadEvents()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Enter acts like Tab in both text boxes. SuppressKeyPress keeps the key from reaching the
    ''' box, and SendKeys moves focus to the next control.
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
    ''' save and clear or close
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        ' Validation runs before any database work. On a failed check the form stays open with its
        ' input intact.
        If Not Validating_() Then : Exit Sub : End If

        ' View mode matches no case and writes nothing. Its save buttons are disabled and hidden
        ' anyway.
        Select Case FormMode_
            Case FrmNewEditModes.AddNew
                ' When the insert or update fails, the method returns before closing or clearing,
                ' so the user can correct and retry.
                If Not INSERT_() Then : Exit Sub : End If

            Case FrmNewEditModes.Edit
                If Not UPDATE_() Then : Exit Sub : End If

        End Select
        If IsCloseAfterSave_ Then
            Me.Close()
        Else
            ' Clears only the text boxes. FormMode_ and RowID_ keep their values for the next
            ' entry.
            CLEAR_DATA_()
        End If

        ' Runs even after Me.Close, because Close does not stop this method. The list is refreshed
        ' only if it is still visible.
        If Not IsNothing(CalledForm_) AndAlso TypeOf CalledForm_ Is FrmSelectMeasureUnit Then
            With CType(CalledForm_, FrmSelectMeasureUnit)
                If .Visible Then
                    .Fill_Grid()
                    If FormMode_ = FrmNewEditModes.Edit Then
                        ' After the refill, moves the grid cursor back to the edited row by
                        ' matching its RowID column.
                        .GridEX1.Find(.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, RowID_)
                    End If
                End If
            End With
        End If
    End Sub
    Private Function Validating_() As Boolean
        Dim MeasureUnit_ As New MeasureUnit


        'trim txt fields
        txtRowName.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRowName.Text.Trim)
        txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRowDesc.Text.Trim)

        'check RowName
        If txtRowName.Text.Trim = "" Then
            Msg.Err("نام را وارد کنید", "خطا")
            txtRowName.Focus()
            Return False
        Else
            ' This uniqueness check uses a MeasureUnit built without the transaction, separately
            ' from the later insert or update.
            If Not MeasureUnit_.IsUnique_RowName(txtRowName.Text.Trim, RowID_) Then
                Msg.Err("نام تکراری می باشد", "خطا")
                txtRowName.Focus()
                Return False
            End If
        End If

        Return True
    End Function
    Private Function INSERT_() As Boolean
        Dim IsOK_ As Boolean = False
        ' Each save opens its own connection and transaction, which MeasureUnit receives so its
        ' writes join it. The commit happens only when Insert_ returns True.
        Dim cn_ = New SqlConnection(PublicVariables.CnString)
        Dim tr_ As SqlTransaction = Nothing
        Try
            cn_.Open()
            tr_ = cn_.BeginTransaction
            Dim MeasureUnit_ As New MeasureUnit(tr_, cn_)

            If MeasureUnit_.Insert_(txtRowName.Text.Trim, txtRowDesc.Text.Trim()) Then
                tr_.Commit()
                IsOK_ = True
            Else
                tr_.Rollback()
                ' A False result from Insert_ is reported through ClsGeneral.MsgLastError, which
                ' shows the last stored error text.
                ClsGeneral.MsgLastError()
                IsOK_ = False
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Function INSERT_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            ' Runs on success, failure and exception, so the connection is always closed and
            ' disposed.
            cn_.Close()
            tr_ = Nothing
            cn_.Dispose()
        End Try
        Return IsOK_
    End Function
    Private Function UPDATE_() As Boolean
        Dim IsOK_ As Boolean = False
        Dim cn_ = New SqlConnection(PublicVariables.CnString)
        Dim tr_ As SqlTransaction = Nothing
        Try
            cn_.Open()
            tr_ = cn_.BeginTransaction
            Dim MeasureUnit_ As New MeasureUnit(tr_, cn_)

            ' Unlike the insert, the update also sends chkIsActive, which is only visible in Edit
            ' and View modes.
            If MeasureUnit_.Update_(RowID_, txtRowName.Text.Trim, txtRowDesc.Text.Trim(), chkIsActive.Checked) Then
                tr_.Commit()
                IsOK_ = True
            Else
                tr_.Rollback()
                ClsGeneral.MsgLastError()
                IsOK_ = False
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Function UPDATE_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            cn_.Close()
            tr_ = Nothing
            cn_.Dispose()
        End Try
        Return IsOK_
    End Function
    Private Sub SHOW_INFO_()
        Try
            Dim DefinedBySystem_ As Boolean = False
            Dim MeasureUnit_ As New MeasureUnit
            Dim dt_ As New DataTable
            ' If no row matches RowID_, the fields stay empty and the name stays editable.
            dt_ = MeasureUnit_.Select_By_RowID(RowID_)

            If dt_.Rows.Count > 0 Then

                txtRowName.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt_.Rows(0)("RowName"), "")
                txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt_.Rows(0)("RowDesc"), "")
                chkIsActive.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt_.Rows(0)("IsActive"), False)
                ' Marks rows the system created. Only the name is locked for them; the description
                ' and active flag stay editable.
                DefinedBySystem_ = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt_.Rows(0)("DefinedBySystem"), False)
            End If
            dt_.Dispose()
            MeasureUnit_ = Nothing

            If DefinedBySystem_ Then
                txtRowName.ReadOnly = True
                txtRowName.TabStop = False
                txtRowName.BackColor = SystemColors.Info
                lblAlarm.Text = "این واحد اندازه گیری توسط سیستم معرفی شده است . امکان ویرایش نام آن وجود ندارد"
                lblAlarm.Visible = True
                ' The form is made taller by the label height plus 5 pixels so the warning label
                ' fits. MinimumSize is captured afterwards in FormLoadEvents.
                Me.Height += (lblAlarm.Height + 5)
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub
    Private Sub FormLoadEvents()
        Try
            'max length
            txtRowName.MaxLength = 100
            txtRowDesc.MaxLength = 500

            'txtBox '' FormMode_ - Initialize
            Select Case FormMode_
                Case FrmNewEditModes.AddNew
                    Me.Text = "افزودن واحد اندازه گیری"
                    chkIsActive.Visible = False
                    ' Autocomplete is set up for Add and Edit only. The View mode boxes are
                    ' read-only anyway.
                    Set_AutoComplete_Sourse()
                Case FrmNewEditModes.Edit
                    Me.Text = "ویرایش واحد اندازه گیری"
                    btnSaveAndNew.Enabled = False
                    chkIsActive.Visible = True
                    ' Loads the stored values after the Edit title and buttons are set. This is
                    ' also where a system-defined name gets locked.
                    SHOW_INFO_()
                    Set_AutoComplete_Sourse()
                Case FrmNewEditModes.View
                    Me.Text = "مشاهده واحد اندازه گیری"
                    btnSaveAndClose.Enabled = False
                    btnSaveAndNew.Enabled = False
                    chkIsActive.Visible = True
                    SHOW_INFO_()
            End Select

            ' Called after SHOW_INFO_, so in View mode both boxes end up read-only with the info
            ' color, whatever SHOW_INFO_ set.
            Call SetFormModeProperties()

            '----------------
            MinimumSize = Size 'min size
            SetUserAccess()
            LoadSettings() 'checkbox-position-data
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    Private Sub SetFormModeProperties()
        Try
            Select Case FormMode_
                Case FrmNewEditModes.View
                    txtRowDesc.ReadOnly = True
                    txtRowName.ReadOnly = True
                    txtRowDesc.BackColor = SystemColors.Info
                    txtRowName.BackColor = SystemColors.Info
                    txtRowDesc.TabStop = False
                    txtRowName.TabStop = False
                    chkIsActive.Enabled = False

                    btnSaveAndNew.Visible = False
                    btnSaveAndClose.Visible = False
                    ' With both save buttons hidden in View mode, Exit takes the Save-and-new
                    ' button's place.
                    btnExit.Location = btnSaveAndNew.Location
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub SetFormModeProperties()", Err.Description)
        End Try
    End Sub
    Private Sub CLEAR_DATA_()
        txtRowName.Text = ""
        txtRowDesc.Text = ""
        txtRowName.Focus()
    End Sub
    Private Sub Set_AutoComplete_Sourse()
        Try
            ' When autocomplete is switched off in the app settings, the description box keeps its
            ' default behaviour.
            If Not PublicVariables.AppSettings_.IsAutoCompleteActive Then Exit Sub
            '--------------
            Dim Dt_ = New DataTable
            ' Only the first column of each returned row is used as a suggestion.
            Dt_ = Functions.Get_AutoComplete("RowDesc", "MeasureUnit", "")

            Dim AutoComplete = New AutoCompleteStringCollection

            Dim i As Integer
            For i = 0 To Dt_.Rows.Count - 1
                AutoComplete.Add(Dt_.Rows(i).Item(0).ToString())
            Next
            '--------------
            With txtRowDesc
                .AutoCompleteSource = AutoCompleteSource.CustomSource
                ' SuggestAppend both lists matches and completes the typed text inline.
                .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                .AutoCompleteCustomSource = AutoComplete
            End With
            '--------------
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


    ''' <summary>
    ''' LoadProductSettings runs in the constructor, before Load, so product images are in place
    ''' before the mode setup.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()
    End Sub

    Sub LoadProductSettings()
        Try
            ' SalesRoom and any other product keep the designer's images. Only Melvetia swaps the
            ' icon and button images.
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.SalesRoom

                Case Enums.ProductName.Melvetia
                    Icon = My.Resources.MelvetiaSkin_GoodMeasureUnit1
                    btnSaveAndNew.Image = My.Resources.MelvetiaSkin_Save1
                    btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    btnExit.Image = My.Resources.MelvetiaSkin_Exit3
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

End Class
