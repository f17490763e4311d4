' Add/edit/preview dialog for one tax group record, with a name, description and tax percent, plus
' an active flag that is shown only when editing or previewing. On load, FormMode_ decides the
' title, which buttons work and whether the record at RowID_ is read into the controls. Save and
' close (F3) or save and new (F2) run SaveData. SaveData validates, then inserts or updates the
' record inside its own SQL transaction, and finally refreshes the opening selection form if one
' was passed in CalledForm_. The caller must set FormMode_, RowID_ and CalledForm_ before the form
' loads, because the load and save steps read them.
Option Strict On
Option Explicit On
Option Infer Off

Imports SR_Common
Imports SR_Common.Enums
Imports SR_Common.PublicVariables
Imports SR_DatabaseLayer
Imports AmirLibrary
Imports AmirLibrary.AmirValidation

Public Class FrmNewTaxGroupGood

#Region " Variables "

    ''' <summary>
    ''' Prefix written into every error log entry so the log shows which form and method failed.
    ''' </summary>
    Const ClassFullName_ As String = "ValroBex\Public Class FrmNewTaxGroupGood\"

    ''' <summary>
    ''' Chooses add, edit or preview behaviour. It is read in FormLoadEvents, SetFormModeProperties
    ''' and SaveData, so it must be set before the form is shown.
    ''' </summary>
    Public FormMode_ As FrmNewEditModes = FrmNewEditModes.DirectAdd
    ''' <summary>
    ''' Key of the record being edited or previewed. It stays -1 in add mode, where it is also
    ''' passed to the uniqueness check, and it is used after an edit to find the row again in the
    ''' selection grid.
    ''' </summary>
    Public RowID_ As Int64 = -1
    ''' <summary>
    ''' Optional form that opened this one. After a save, only a visible FrmSelectTaxGroupGood is
    ''' refreshed; any other form is ignored.
    ''' </summary>
    Public CalledForm_ As Windows.Forms.Form = Nothing

#End Region

#Region " Events "

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)

        End Try
    End Sub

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
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)

        End Try
    End Sub

    ''' <summary>
    ''' Shortcuts go through PerformClick rather than calling SaveData directly. This way the
    ''' per-mode enabling and hiding of the buttons (for example in preview) also controls whether
    ''' F2 and F3 do anything.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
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
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)

        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)

        End Try
    End Sub

    ''' <summary>
    ''' Enter moves to the next control like Tab. SuppressKeyPress keeps the Enter key from reaching
    ''' the text box before SendKeys sends the Tab.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRowName.KeyDown, _
                                                                                                                     txtRowDesc.KeyDown, _
                                                                                                                     txtTaxPercent.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")

        End Select
    End Sub

#End Region

#Region " Methods "

#Region " Save Data "

    ''' <summary>
    ''' Nothing is saved unless Validating_ passes. If the insert or update returns False, the form
    ''' stays open with its data, so the user can correct it and try again.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        If Validating_() = False Then Exit Sub

        '''''''''''''''''''''''''''''''''''''''''
        Select Case FormMode_
            Case FrmNewEditModes.DirectAdd

                If INSERT_() = False Then Exit Sub

            ' Preview mode matches neither case, so nothing would be written; the save buttons are
            ' disabled and hidden in that mode anyway.
            Case FrmNewEditModes.Edit

                If UPDATE_() = False Then Exit Sub

        End Select
        '''''''''''''''''''''''''''''''''''''''''

        If IsCloseAfterSave_ = True Then
            Me.Close()
        Else
            CLEAR_DATA_()
        End If

        '''''''''''''''''''''''''''''''''''''''''
        If Not IsNothing(CalledForm_) Then
            ' The refresh still runs after Me.Close, because the fields of this instance can still
            ' be read. Fill_Grid reloads the list; in edit mode the grid is then searched for
            ' RowID_ so the edited row becomes current again.
            If TypeOf CalledForm_ Is FrmSelectTaxGroupGood Then
                Dim SelectedForm As FrmSelectTaxGroupGood = CType(CalledForm_, FrmSelectTaxGroupGood)
                If SelectedForm.Visible = True Then
                    SelectedForm.Fill_Grid()
                    If FormMode_ = FrmNewEditModes.Edit Then
                        SelectedForm.GridEX1.Find(SelectedForm.GridEX1.CurrentTable.Columns("RowID"), _
                                                  Janus.Windows.GridEX.ConditionOperator.Equal, _
                                                  RowID_)
                    End If
                End If
            End If
        End If
        '''''''''''''''''''''''''''''''''''''''''

    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, which shows a message and puts focus on
    ''' the faulty box.
    ''' </summary>
    Private Function Validating_() As Boolean
        Dim _Obj As New Salesroom.TaxGroupGood

        ' The cleaned-up text is written back into the boxes, so the uniqueness check and the
        ' later insert or update use exactly the text the user now sees.
        txtRowName.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRowName.Text.Trim)
        txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRowDesc.Text.Trim)

        If txtRowName.Text.Trim = "" Then
            Msg.Err("نام گروه را وارد کنید", "خطا")
            txtRowName.Focus()
            Return False
        End If

        ' The uniqueness check gets the current RowID_ along with the name, which is -1 when
        ' adding.
        If _Obj.IsUnique_RowName(txtRowName.Text.Trim, RowID_) = False Then
            Msg.Err("نام گروه تکراری می باشد", "خطا")
            txtRowName.Focus()
            Return False
        End If

        ' The percent must be numeric and from 0 to 100 inclusive. For example, "12.5" passes,
        ' while "-1", "150" and "abc" are all rejected. The CDec calls in INSERT_ and UPDATE_ rely
        ' on this check having passed.
        If Not IsNumeric(txtTaxPercent.Text) Then
            Msg.Err("درصد مالیات صحیح نمی باشد", "خطا")
            txtTaxPercent.Focus()
            Return False
        ElseIf CDec(txtTaxPercent.Text) < 0 Then
            Msg.Err("درصد مالیات صحیح نمی باشد", "خطا")
            txtTaxPercent.Focus()
            Return False
        ElseIf CDec(txtTaxPercent.Text) > 100 Then
            Msg.Err("درصد مالیات صحیح نمی باشد", "خطا")
            txtTaxPercent.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Opens a connection and starts a transaction, then hands both to TaxGroupGood so its insert
    ''' runs inside that transaction. It returns True only after a commit.
    ''' </summary>
    Private Function INSERT_() As Boolean
        Dim ResultValue As Boolean = False

        Using Conn As New SqlClient.SqlConnection(CnString)

            Dim trn As SqlClient.SqlTransaction

            Try
                Conn.Open()

                trn = Conn.BeginTransaction

                Dim _Obj As New Salesroom.TaxGroupGood(trn, Conn)

                If _Obj.Insert_(txtRowName.Text.Trim, _
                                txtRowDesc.Text.Trim, _
                                CDec(txtTaxPercent.Text)) = True Then

                    trn.Commit()

                    ResultValue = True

                Else
                    ' The data object reported failure without throwing, so its work is undone and
                    ' ClsGeneral.MsgLastError is called.
                    trn.Rollback()
                    ClsGeneral.MsgLastError()
                    ResultValue = False
                End If

            Catch ex As Exception
                ' An exception skips both Commit and Rollback. It is logged and reported, and the
                ' method returns False.
                LastErrorDesc_ = Err.Description
                ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function INSERT_()", Err.Description)
                ClsGeneral.MsgLastError()
                ResultValue = False

            Finally
                Conn.Close()
                trn = Nothing
            End Try

        End Using

        Return ResultValue
    End Function

    ''' <summary>
    ''' Same transaction pattern as INSERT_. The update also sends RowID_ to pick the record and the
    ''' active flag, which the insert does not send because the checkbox is hidden when adding.
    ''' </summary>
    Private Function UPDATE_() As Boolean
        Dim ResultValue As Boolean = False

        Using Conn As New SqlClient.SqlConnection(CnString)

            Dim trn As SqlClient.SqlTransaction

            Try
                Conn.Open()

                trn = Conn.BeginTransaction

                Dim _Obj As New Salesroom.TaxGroupGood(trn, Conn)

                If _Obj.Update_(RowID_, _
                                txtRowName.Text.Trim, _
                                txtRowDesc.Text.Trim, _
                                CDec(txtTaxPercent.Text), _
                                chkIsActive.Checked) = True Then

                    trn.Commit()

                    ResultValue = True

                Else
                    trn.Rollback()
                    ClsGeneral.MsgLastError()
                    ResultValue = False
                End If

            Catch ex As Exception
                LastErrorDesc_ = Err.Description
                ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function UPDATE_()", Err.Description)
                ClsGeneral.MsgLastError()
                ResultValue = False

            Finally
                Conn.Close()
                trn = Nothing
            End Try

        End Using

        Return ResultValue
    End Function

#End Region

    ''' <summary>
    ''' Reads the record for RowID_ into the controls. GetStringValue and GetBooleanValue get
    ''' fallbacks ("" and False) for empty database values. If no row comes back, the controls keep
    ''' their current contents.
    ''' </summary>
    Private Sub SHOW_INFO_()
        Try
            Dim Obj As New Salesroom.TaxGroupGood
            Dim Dt As New DataTable

            Dt = Obj.Select_By_RowID(RowID_)

            If Dt.Rows.Count > 0 Then
                txtRowName.Text = GetStringValue(Dt.Rows(0).Item("RowName"), "")
                txtRowDesc.Text = GetStringValue(Dt.Rows(0).Item("RowDesc"), "")
                chkIsActive.Checked = GetBooleanValue(Dt.Rows(0).Item("IsActive"), False)
                txtTaxPercent.Text = GetStringValue(Dt.Rows(0).Item("TaxPercent"), "")
            End If

            Dt.Dispose()
            Obj = Nothing

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)

        End Try
    End Sub

    ''' <summary>
    ''' Order matters: the mode switch fills the controls first, then SetFormModeProperties locks
    ''' them for preview, and MinimumSize is taken from the size at that point.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            ' The tax percent box takes at most five characters, which still fits "100.0" or
            ' "12.75".
            txtRowName.MaxLength = 100
            txtRowDesc.MaxLength = 500
            txtTaxPercent.MaxLength = 5

            '''''''''''''''''''''''''''''''
            Select Case FormMode_
                Case FrmNewEditModes.DirectAdd
                    Me.Text = "افزودن گروه مالیات کالا"
                    chkIsActive.Visible = False
                    ' Auto-complete suggestions are only set up in add and edit modes; preview
                    ' loads the record without them.
                    Set_AutoComplete_Sourse()

                Case FrmNewEditModes.Edit
                    Me.Text = "ویرایش گروه مالیات کالا"
                    ' Save-and-new is disabled when editing, because clearing the form after
                    ' saving would leave RowID_ pointing at the edited record.
                    btnSaveAndNew.Enabled = False
                    chkIsActive.Visible = True
                    SHOW_INFO_()
                    Set_AutoComplete_Sourse()

                Case FrmNewEditModes.Preview
                    Me.Text = "مشاهده گروه مالیات کالا"
                    btnSaveAndClose.Enabled = False
                    btnSaveAndNew.Enabled = False
                    chkIsActive.Visible = True
                    SHOW_INFO_()
            End Select
            '''''''''''''''''''''''''''''''

            SetFormModeProperties()

            ' Prevents the user from shrinking the window below the size it opens at.
            Me.MinimumSize = Me.Size

            LoadSettings()
            SetUserAccess()

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)

        End Try
    End Sub

    ''' <summary>
    ''' Only preview mode changes anything here: the inputs become read-only, take the Info
    ''' background and are skipped by Tab. The save buttons are hidden and Exit moves into the place
    ''' of save-and-new.
    ''' </summary>
    Private Sub SetFormModeProperties()
        Try
            Select Case FormMode_
                Case FrmNewEditModes.Preview
                    txtTaxPercent.ReadOnly = True
                    txtRowDesc.ReadOnly = True
                    txtRowName.ReadOnly = True

                    txtTaxPercent.BackColor = SystemColors.Info
                    txtRowDesc.BackColor = SystemColors.Info
                    txtRowName.BackColor = SystemColors.Info

                    txtTaxPercent.TabStop = False
                    txtRowDesc.TabStop = False
                    txtRowName.TabStop = False

                    chkIsActive.Enabled = False

                    btnSaveAndNew.Visible = False
                    btnSaveAndClose.Visible = False
                    btnExit.Location = btnSaveAndNew.Location

            End Select

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetFormModeProperties()", Err.Description)

        End Try
    End Sub

    ''' <summary>
    ''' Prepares the form for the next entry after save-and-new. Only the three text boxes are
    ''' cleared, and focus goes back to the name box.
    ''' </summary>
    Private Sub CLEAR_DATA_()
        txtRowName.Text = ""
        txtRowDesc.Text = ""
        txtTaxPercent.Text = ""
        txtRowName.Focus()
    End Sub

    ''' <summary>
    ''' Fills the description box's suggestion list, but only when AppSettings_.IsAutoCompleteActive
    ''' is set.
    ''' </summary>
    Private Sub Set_AutoComplete_Sourse()
        Try
            If AppSettings_.IsAutoCompleteActive = True Then

                Dim DT As New DataTable
                ' Each row of the result contributes its first column as one suggestion.
                DT = Salesroom.Functions.Get_AutoComplete("RowDesc", "TaxGroupGood", "")

                Dim AutoSource_ As New AutoCompleteStringCollection()

                Dim I As Int32

                For I = 0 To DT.Rows.Count - 1
                    AutoSource_.Add(DT.Rows(I).Item(0).ToString)
                Next

                '''''''''''''''''''''''''''''''''''''''''
                With txtRowDesc
                    ' CustomSource must be set for the collection below to be used. SuggestAppend
                    ' both shows a drop-down and completes the typed text inline.
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = AutoSource_
                End With
                '''''''''''''''''''''''''''''''''''''''''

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

    ''' <summary>
    ''' LoadProductSettings runs after InitializeComponent because it assigns images to controls
    ''' that the designer code creates.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()

    End Sub

    ''' <summary>
    ''' Picks the window icon and button images by ProductName_. Two product cases keep the designer
    ''' images, and only the third case replaces them.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case ProductName_
                Case Enums.ProductName.SalesroomPlus

                Case Enums.ProductName.SalesroomLight

                Case Enums.ProductName.Melvetia
                    Me.Icon = My.Resources.MelvetiaSkin_Percent

                    btnSaveAndNew.Image = My.Resources.MelvetiaSkin_Save1
                    btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    btnExit.Image = My.Resources.MelvetiaSkin_Exit3

            End Select

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)

        End Try
    End Sub

End Class
