' A Windows Forms dialog for adding, editing or viewing one invoice decrease type, which has a
' name, a description and an active flag. The caller sets FormMode_, RowID_ and optionally
' CalledForm_ before the form loads. FormLoadEvents then sets up the controls for that mode. The
' save buttons and the F2/F3 keys go through SaveData: it validates, writes the row in its own SQL
' transaction, closes the form or clears it for the next entry, and then refreshes the calling
' list form. Every handler stores the error text in LastErrorDesc_ and logs it instead of letting
' the exception escape.
Imports SR_DatabaseLayer
Imports AmirLibrary
Public Class FrmNewInvoiceDecrease

    ''' <summary>
    ''' Prefix joined to each method's signature text to give the location written to the error log.
    ''' </summary>
    Const ClassFullName_ As String = "ValroBex\Public Class FrmNewInvoiceDecrease\"

    ''' <summary>
    ''' Read by FormLoadEvents, SetFormModeProperties and SaveData, so the caller must set it before
    ''' the form is shown. It defaults to insert mode.
    ''' </summary>
    Public FormMode_ As SR_Common.Enums.FrmNewEditModes = SR_Common.Enums.FrmNewEditModes.Intert
    ''' <summary>
    ''' Stays -1 in insert mode, and that -1 is what the uniqueness check receives. For Update or
    ''' Preview the caller must set the row's key before Load, because SHOW_INFO_ reads it there.
    ''' </summary>
    Public RowID_ As Long = -1
    ''' <summary>
    ''' Optional form that opened this dialog. It is refreshed after a save only when it is a
    ''' visible FrmSelectInvoiceDecrease.
    ''' </summary>
    Public CalledForm_ As Windows.Forms.Form = Nothing

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub

    Private Sub btnSaveAndNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndNew.Click
        Call SaveData(IsCloseAfterSave_:=False)
    End Sub

    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        Call SaveData(IsCloseAfterSave_:=True)
    End Sub

    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            SaveSettings()
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Escape, F2 and F3 go through PerformClick, so keyboard saves take the same path as mouse
    ''' clicks.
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
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call FormLoadEvents()
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Enter is swallowed and sent on as a Tab, so it moves focus to the next control instead of
    ''' reaching the text box.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRowName.KeyDown, txtRowDesc.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                System.Windows.Forms.SendKeys.Send("{TAB}")
        End Select
    End Sub

    ''' <summary>
    ''' In Preview mode neither case of the Select matches, and the save buttons are disabled and
    ''' hidden there.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        If Not Validating_() Then Exit Sub
        Select Case FormMode_
            Case SR_Common.Enums.FrmNewEditModes.Intert
                ' A failed write returns here, leaving the form open with its data intact so the
                ' user can retry.
                If Not INSERT_() Then Exit Sub
            Case SR_Common.Enums.FrmNewEditModes.Update
                If Not UPDATE_() Then Exit Sub
        End Select
        If IsCloseAfterSave_ Then 'دكمه ثبت و خروج كليك شده است
            Me.Close()
        Else 'دكمه ثبت و جديد كليك شده است
            Call CLEAR_DATA_()
        End If

        ' Runs after Me.Close or the clear, so the list reflects the row that was just saved.
        If Not IsNothing(CalledForm_) Then
            If TypeOf CalledForm_ Is FrmSelectInvoiceDecrease Then
                Dim frm As FrmSelectInvoiceDecrease = CType(CalledForm_, FrmSelectInvoiceDecrease)
                If frm.Visible Then
                    frm.Fill_Grid()
                    ' After an edit the grid is reloaded, then the cursor is moved back to the row
                    ' whose RowID column equals RowID_. After an insert RowID_ is still -1, so no
                    ' row is searched for.
                    If FormMode_ = SR_Common.Enums.FrmNewEditModes.Update Then
                        frm.GridEX1.Find(frm.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, RowID_, -1, 1)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any Exit Function here returns the default False, which stops SaveData before any write.
    ''' </summary>
    Private Function Validating_() As Boolean
        Dim dt As New Salesroom.InvoiceDecrease

        ' The cleaned text is written back into the boxes, so what is checked and saved matches
        ' what the user sees.
        txtRowName.Text = AmirValidation.Validating.GetRemoveExtraBlank(txtRowName.Text.Trim)
        txtRowDesc.Text = AmirValidation.Validating.GetRemoveExtraBlank(txtRowDesc.Text.Trim)

        If txtRowName.Text.Trim = "" Then
            Call Msg.Err("نوع کسورات را وارد کنید", "خطا") : txtRowName.Focus() : Exit Function
        End If

        ' Runs without a transaction, on a separate InvoiceDecrease instance from the one that
        ' later writes. RowID_ is passed along with the name, which is -1 when inserting.
        If Not dt.IsUnique_RowName(txtRowName.Text.Trim, RowID_) Then
            Call Msg.Err("نوع کسورات تکراری می باشد", "خطا") : txtRowName.Focus() : Exit Function
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns True only when Insert_ reports success and the commit has run. A False from Insert_
    ''' rolls back and shows the last error. An exception is logged and shown, and leaves res False.
    ''' </summary>
    Private Function INSERT_() As Boolean
        Dim res As Boolean = False

        Dim cn As New SqlClient.SqlConnection(SR_Common.PublicVariables.CnString)
        Dim trn As SqlClient.SqlTransaction

        Try
            cn.Open()
            trn = cn.BeginTransaction
            Dim db As New Salesroom.InvoiceDecrease(trn, cn)
            ' The active flag is not passed, since chkIsActive is hidden in insert mode.
            If db.Insert_(txtRowName.Text.Trim, txtRowDesc.Text.Trim) Then
                trn.Commit()
                res = True
            Else
                trn.Rollback()
                Call ClsGeneral.MsgLastError()
                res = False
            End If
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function INSERT_()", Err.Description)
            Call ClsGeneral.MsgLastError()
        Finally
            ' Runs on success and failure alike, so the connection is released even when Open or
            ' the write throws.
            cn.Close()
            trn = Nothing
            cn.Dispose()
        End Try

        Return res
    End Function

    ''' <summary>
    ''' Same pattern as INSERT_, but it also writes the active checkbox and targets the row in
    ''' RowID_.
    ''' </summary>
    Private Function UPDATE_() As Boolean
        Dim res As Boolean = False

        Dim cn As New SqlClient.SqlConnection(SR_Common.PublicVariables.CnString)
        Dim trn As SqlClient.SqlTransaction

        Try
            cn.Open()
            trn = cn.BeginTransaction
            Dim db As New Salesroom.InvoiceDecrease(trn, cn)
            If db.Update_(RowID_, txtRowName.Text.Trim, txtRowDesc.Text.Trim, chkIsActive.Checked) Then
                trn.Commit()
                res = True
            Else
                trn.Rollback()
                Call ClsGeneral.MsgLastError()
                res = False
            End If
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function UPDATE_()", Err.Description)
            Call ClsGeneral.MsgLastError()
        Finally
            cn.Close()
            trn = Nothing
            cn.Dispose()
        End Try

        Return res
    End Function

    Private Sub SHOW_INFO_() ' نمايش اطلاعات براي ويرايش و يا مشاهده
        Try
            ' Fills the fields from the first returned row. If no row matches RowID_, the boxes
            ' stay as they were and no message is shown.
            Dim db As New Salesroom.InvoiceDecrease
            Dim dt As New DataTable

            dt = db.Select_By_RowID(RowID_)

            If dt.Rows.Count > 0 Then
                ' Missing values fall back to an empty string for the text fields and to False for
                ' the checkbox.
                txtRowName.Text = AmirValidation.Validating.GetStringValue(dt.Rows(0)("RowName"), "")
                txtRowDesc.Text = AmirValidation.Validating.GetStringValue(dt.Rows(0)("RowDesc"), "")
                chkIsActive.Checked = AmirValidation.Validating.GetBooleanValue(dt.Rows(0)("IsActive"), False)
            End If
            dt.Dispose()
            db = Nothing
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub

    Private Sub FormLoadEvents()
        Try
            ' These limits stop input at 100 and 500 characters before it reaches validation or
            ' the database.
            txtRowName.MaxLength = 100
            txtRowDesc.MaxLength = 500
            Select Case FormMode_
                Case SR_Common.Enums.FrmNewEditModes.Intert
                    Me.Text = "افزودن نوع کسورات فاکتور"
                    chkIsActive.Visible = False
                    Call Set_AutoComplete_Sourse()
                Case SR_Common.Enums.FrmNewEditModes.Update
                    Me.Text = "ویرایش نوع کسورات فاکتور"
                    ' Editing saves only one existing row, so "save and new" is turned off.
                    btnSaveAndNew.Enabled = False
                    chkIsActive.Visible = True
                    ' Loads the stored values before autocomplete is attached.
                    Call SHOW_INFO_()
                    Call Set_AutoComplete_Sourse()
                Case SR_Common.Enums.FrmNewEditModes.Preview
                    Me.Text = "مشاهده نوع کسورات فاکتور"
                    btnSaveAndClose.Enabled = False
                    btnSaveAndNew.Enabled = False
                    chkIsActive.Visible = True
                    Call SHOW_INFO_()
            End Select
            Call SetFormModeProperties()       'اعمال تغييرات در خواص كنترل ها در مودهاي مختلف
            ' Taken after the mode changes, so the current size becomes the smallest size the user
            ' can resize to.
            Me.MinimumSize = Me.Size           'حداقل اندازه طراحي شده انتخاب شود
            Call SetUserAccess()
            Call LoadSettings()

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Only Preview changes anything here. Insert and Update keep the designer's editable settings.
    ''' </summary>
    Private Sub SetFormModeProperties() 'اعمال تغييرات در خواص كنترل ها در مودهاي مختلف
        Try
            Select Case FormMode_
                Case SR_Common.Enums.FrmNewEditModes.Preview
                    txtRowDesc.ReadOnly = True
                    txtRowName.ReadOnly = True
                    txtRowDesc.BackColor = System.Drawing.SystemColors.Info
                    txtRowName.BackColor = System.Drawing.SystemColors.Info
                    txtRowDesc.TabStop = False
                    txtRowName.TabStop = False
                    chkIsActive.Enabled = False
                    btnSaveAndNew.Visible = False
                    btnSaveAndClose.Visible = False
                    ' Moves Exit into the slot of the hidden save button, so no gap is left.
                    btnExit.Location = btnSaveAndNew.Location
            End Select
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetFormModeProperties()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Used after a successful "save and new". FormMode_ and RowID_ are left untouched, so the next
    ''' save is another insert.
    ''' </summary>
    Private Sub CLEAR_DATA_()
        txtRowName.Text = ""
        txtRowDesc.Text = ""
        txtRowName.Focus()
    End Sub

    ''' <summary>
    ''' Suggestions come from the first column of each returned row and are attached only to the
    ''' description box. Nothing happens when the application setting is off.
    ''' </summary>
    Private Sub Set_AutoComplete_Sourse()
        Try
            If SR_Common.PublicVariables.AppSettings_.IsAutoCompleteActive Then
                Dim dt As New DataTable
                dt = Salesroom.Functions.Get_AutoComplete("RowDesc", "InvoiceDecrease", "")
                Dim collection As New System.Windows.Forms.AutoCompleteStringCollection()
                For i As Integer = 0 To dt.Rows.Count - 1
                    collection.Add(dt.Rows(i)(0).ToString)
                Next
                With txtRowDesc
                    .AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = collection
                End With
            End If
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_AutoComplete_Sourse()", Err.Description)
        End Try
    End Sub

#Region " Settings "
    Private Sub LoadSettings()
        Try
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

#End Region

    Private Sub SetUserAccess()
        Try
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' LoadProductSettings runs after InitializeComponent because it assigns images to buttons that
    ''' the designer code creates.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        LoadProductSettings()
    End Sub

    Public Sub LoadProductSettings()
        Try

            ' Only the MelvetiaSkin product swaps the button images. Every other product keeps the
            ' images set in the designer.
            Select Case SR_Common.PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.MelvetiaSkin
                    btnSaveAndNew.Image = My.Resources.MelvetiaSkin_Save1
                    btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    btnExit.Image = My.Resources.MelvetiaSkin_Exit3
            End Select

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

End Class
