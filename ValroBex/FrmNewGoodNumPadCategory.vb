' Provides a Windows Forms dialog for adding, editing or viewing one GoodNumPadCategory row, made
' up of a name, a description and an active flag. The caller sets FormMode_, RowID_ and optionally
' CalledForm_ before showing the form, and the Load handler then uses them to set the caption,
' load the stored row and lock or unlock the controls. The save buttons and the F2/F3 keys lead to
' SaveData, which validates, runs the insert or update in its own SQL transaction, then clears or
' closes the form and refreshes the calling grid. Errors are caught in each method, recorded in
' the shared LastErrorDesc_ and written through ErrorLog.
Imports SR_Common
Imports SR_Common.PublicVariables
Imports SR_DatabaseLayer
Imports AmirLibrary.AmirValidation

Public Class FrmNewGoodNumPadCategory

    ''' <summary>
    ''' Identifier for this class, in the same path-like form as the location strings passed to
    ''' ErrorLog.WriteLog.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\" & _
                                            "Public Class FrmNewGoodNumPadCategory\"

    ' MODULE PARAMETERS
    Public FormMode_ As Enums.FrmNewEditModes = Enums.FrmNewEditModes.Insert_Mode
    ''' <summary>
    ''' Key of the row being edited or viewed; it is read by SHOW_INFO_, UPDATE_, the uniqueness
    ''' check and the grid search. It stays -1 in insert mode, and that value is what the uniqueness
    ''' check receives for a new row.
    ''' </summary>
    Public RowID_ As Long = -1
    ''' <summary>
    ''' Optional form that opened this dialog; only a visible FrmSelectGoodNumPadCategory is
    ''' refreshed after a save, and any other form is ignored.
    ''' </summary>
    Public CalledForm_ As Form = Nothing

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            'Error
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ' Handlers in this class share one pattern: the error text goes into the shared
            ' LastErrorDesc_ first, then the error number, a location string and the description
            ' go to the log.
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\" & _
                  "Public Class FrmNewGoodNumPadCategory\" & _
                  "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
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
            'Save Settings
            SaveSettings()
        Catch ex As Exception
            'Error
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\" & _
                  "Public Class FrmNewGoodNumPadCategory\" & _
                  "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode

                Case Keys.Escape
                    ' Keys are routed through PerformClick so the shortcuts run the same handlers
                    ' as the buttons. In edit and view mode the disabled or hidden buttons
                    ' therefore also limit what F2 and F3 can do.
                    btnExit.PerformClick()
                    Return
                Case Keys.F2
                    btnSaveAndNew.PerformClick()
                    Return
                Case Keys.F3
                    btnSaveAndClose.PerformClick()
                    Return
            End Select

        Catch ex As Exception
            'Error
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\" & _
                  "Public Class FrmNewGoodNumPadCategory\" & _
                  "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call FormLoadEvents()
        Catch ex As Exception
            'Error
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\" & _
                  "Public Class FrmNewGoodNumPadCategory\" & _
                  "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRowName.KeyDown, txtRowDesc.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Suppressing the key stops the Enter from reaching the text box, and the sent TAB
                ' moves focus to the next control in tab order, so Enter walks through the fields.
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
                Return
        End Select
    End Sub


#Region "Methods"

    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        ' The order is fixed: validation runs first, then the database write, and closing,
        ' clearing or refreshing happen only if both succeed. A failed write returns here with the
        ' user's input still in the form.
        If Not Me.Validating_() Then Return
        ' View_Mode matches neither case, so in that mode no database call is made.
        Select Case Me.FormMode_
            Case Enums.FrmNewEditModes.Insert_Mode
                If Not Me.INSERT_() Then Return
            Case Enums.FrmNewEditModes.Edit_Mode
                If Not Me.UPDATE_() Then Return
        End Select

        ' Save and Close passes True; Save and New passes False and empties the fields for the
        ' next entry.
        If IsCloseAfterSave_ Then
            Me.Close()
        Else
            Me.CLEAR_DATA_()
        End If

        'REFRESH CALLED FORMS
        If Not IsNothing(CalledForm_) Then
            ' The refresh runs after Me.Close() as well, because it reads only CalledForm_ and
            ' fields of this instance.
            If TypeOf Me.CalledForm_ Is FrmSelectGoodNumPadCategory Then
                Dim obj_ As FrmSelectGoodNumPadCategory = CType(Me.CalledForm_, FrmSelectGoodNumPadCategory)
                If obj_.Visible Then
                    obj_.Fill_Grid()
                    If Me.FormMode_ = Enums.FrmNewEditModes.Edit_Mode Then
                        ' After refilling the grid in edit mode, the edited row is found by its
                        ' RowID so the user lands on the record just saved. A new row has no known
                        ' RowID here, so no search runs after an insert.
                        obj_.GridEX1.Find(obj_.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, Me.RowID_, -1, 1)
                    End If
                End If
            End If
        End If
    End Sub

    Private Function Validating_() As Boolean
        ' This instance is built without a transaction or connection and is used only for the
        ' uniqueness query.
        Dim obj As New Salesroom.GoodNumPadCategory()
        ' The trimmed and cleaned text is written back into the boxes, so the text that INSERT_
        ' and UPDATE_ later save matches what the user sees. The next check also runs on this
        ' cleaned text.
        Me.txtRowName.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank( _
            Me.txtRowName.Text.Trim)
        Me.txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank( _
            Me.txtRowDesc.Text.Trim)

        ' An empty name blocks the save and puts focus back on the name box.
        If Me.txtRowName.Text.Trim = "" Then
            AmirLibrary.Msg.Err("نام گروه را وارد کنید", "خطا")
            Me.txtRowName.Focus()
            Return False
        End If

        ' Passing RowID_ along with the name lets the check handle the row being edited; in insert
        ' mode the value is -1.
        If Not obj.IsUnique_RowName(Me.txtRowName.Text.Trim, Me.RowID_) Then
            AmirLibrary.Msg.Err("نام گروه تکراری می باشد", "خطا")
            Me.txtRowName.Focus()
            Return False
        End If
        Return True
    End Function

    Private Function INSERT_() As Boolean
        Dim IsSuccessfull_ As Boolean = False
        ' Each save opens its own connection and transaction, and the data object is bound to
        ' both, so the insert is committed or rolled back as one unit.
        Dim cn As New SqlClient.SqlConnection(CnString)
        Dim trn As SqlClient.SqlTransaction
        Try
            cn.Open()
            trn = cn.BeginTransaction
            Dim obj As New Salesroom.GoodNumPadCategory(trn, cn)
            ' No IsActive value is passed on insert; the check box is hidden in insert mode.
            If obj.Insert_(Me.txtRowName.Text.Trim, Me.txtRowDesc.Text.Trim) Then
                trn.Commit()
                IsSuccessfull_ = True
            Else
                ' A False result from Insert_ rolls back and shows the last error message, and
                ' this function returns False so SaveData keeps the form as it is.
                trn.Rollback()
                ClsGeneral.MsgLastError()
                IsSuccessfull_ = False
            End If
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\" & _
                  "Public Class FrmNewGoodNumPadCategory\" & _
                  "Private Function INSERT_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            ' Runs on success, failure and exception alike, so the connection is closed and
            ' disposed on every path.
            cn.Close()
            trn = Nothing
            cn.Dispose()
        End Try
        Return IsSuccessfull_
    End Function

    Private Function UPDATE_() As Boolean
        Dim IsSuccessfull_ As Boolean = False
        Dim cn As New SqlClient.SqlConnection(CnString)
        Dim trn As SqlClient.SqlTransaction
        Try
            cn.Open()
            trn = cn.BeginTransaction
            Dim obj As New Salesroom.GoodNumPadCategory(trn, cn)
            ' Unlike insert, the update sends the active flag from chkIsActive along with the key,
            ' name and description.
            If obj.Update_(Me.RowID_, Me.txtRowName.Text.Trim, _
                   Me.txtRowDesc.Text.Trim, Me.chkIsActive.Checked) Then
                trn.Commit()
                IsSuccessfull_ = True
            Else
                ' Rollback and error message mirror INSERT_; a False return stops SaveData before
                ' it clears, closes or refreshes.
                trn.Rollback()
                ClsGeneral.MsgLastError()
                IsSuccessfull_ = False
            End If
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\" & _
                  "Public Class FrmNewGoodNumPadCategory\" & _
                  "Private Function UPDATE_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            cn.Close()
            trn = Nothing
            cn.Dispose()
        End Try
        Return IsSuccessfull_
    End Function

    Private Sub SHOW_INFO_()
        Try
            Dim obj As New Salesroom.GoodNumPadCategory()
            Dim dt As New DataTable
            ' Only the first returned row is used. If none comes back, the boxes keep their empty
            ' designer values and chkIsActive keeps its designer state.
            dt = obj.Select_By_RowID(RowID_)
            If dt.Rows.Count > 0 Then
                ' Field values are read through helpers given defaults of "" and False, which then
                ' fill the boxes and the check box.
                Me.txtRowName.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt.Rows(0).Item("RowName"), "")
                Me.txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt.Rows(0).Item("RowDesc"), "")
                Me.chkIsActive.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt.Rows(0).Item("IsActive"), False)
            End If
            dt.Dispose()
            obj = Nothing
        Catch ex As Exception
            'Error
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\" & _
                  "Public Class FrmNewGoodNumPadCategory\" & _
                  "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub

    Private Sub FormLoadEvents()
        Try
            'Set TextBoxes Max Lenght
            Me.txtRowName.MaxLength = 100
            Me.txtRowDesc.MaxLength = 500

            Select Case Me.FormMode_
                Case Enums.FrmNewEditModes.Insert_Mode
                    Me.Text = "ارتباط کالا با کلیدهای صفحه کلید - افزودن گروه"
                    ' The active flag is hidden for new rows because INSERT_ does not save it.
                    Me.chkIsActive.Visible = False
                    Me.Set_AutoComplete_Sourse()

                Case Enums.FrmNewEditModes.Edit_Mode
                    Me.Text = "ارتباط کالا با کلیدهای صفحه کلید - ویرایش گروه"
                    ' Edit mode allows only Save and Close, so after an update the form closes
                    ' rather than clearing.
                    Me.btnSaveAndNew.Enabled = False
                    Me.chkIsActive.Visible = True
                    ' The stored row is loaded before autocomplete is attached to the description
                    ' box.
                    Call Me.SHOW_INFO_()
                    Me.Set_AutoComplete_Sourse()

                Case Enums.FrmNewEditModes.View_Mode
                    Me.Text = "ارتباط کالا با کلیدهای صفحه کلید - مشاهده گروه"
                    Me.btnSaveAndClose.Enabled = False
                    Me.btnSaveAndNew.Enabled = False
                    Me.chkIsActive.Visible = True
                    ' View mode loads the row but skips autocomplete, since SetFormModeProperties
                    ' makes the boxes read-only.
                    Call Me.SHOW_INFO_()
            End Select

            ' Called after the mode switch so that the view-mode locking applies to controls
            ' already filled by SHOW_INFO_.
            Call Me.SetFormModeProperties()

            'Windows Size 
            Me.MinimumSize = Me.Size

            'Load User Control Settings
            Call Me.LoadSettings()

            'Set User Access
            Call Me.SetUserAccess()

        Catch ex As Exception
            'Error
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\" & _
                  "Public Class FrmNewGoodNumPadCategory\" & _
                  "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    Private Sub SetFormModeProperties()
        Try
            Select Case Me.FormMode_
                Case Enums.FrmNewEditModes.View_Mode
                    Me.txtRowDesc.ReadOnly = True
                    Me.txtRowName.ReadOnly = True
                    Me.txtRowDesc.BackColor = SystemColors.Info
                    Me.txtRowName.BackColor = SystemColors.Info
                    Me.txtRowDesc.TabStop = False
                    Me.txtRowName.TabStop = False
                    Me.chkIsActive.Enabled = False
                    Me.btnSaveAndNew.Visible = False
                    Me.btnSaveAndClose.Visible = False
                    ' With both save buttons hidden, Exit takes the Save and New position.
                    Me.btnExit.Location = Me.btnSaveAndNew.Location
            End Select
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\" & _
                  "Public Class FrmNewGoodNumPadCategory\" & _
                  "Private Sub SetFormModeProperties()", Err.Description)
        End Try
    End Sub

    Private Sub CLEAR_DATA_()
        ' chkIsActive is not reset; it is hidden in insert mode, the only mode where Save and New
        ' is enabled.
        Me.txtRowName.Text = ""
        Me.txtRowDesc.Text = ""
        Me.txtRowName.Focus()
    End Sub

    Private Sub Set_AutoComplete_Sourse()
        Try
            ' Suggestions are built only when the shared application setting enables autocomplete;
            ' otherwise the description box keeps its designer settings.
            If SR_Common.PublicVariables.AppSettings_.IsAutoCompleteActive Then
                Dim dt As New DataTable
                ' Suggestions come from the RowDesc column of GoodNumPadCategory, and only the
                ' first column of each returned row is added.
                dt = SR_DatabaseLayer.Salesroom.Functions.Get_AutoComplete("RowDesc", "GoodNumPadCategory", "")
                Dim MySource As New AutoCompleteStringCollection
                For i As Integer = 0 To dt.Rows.Count - 1
                    MySource.Add(dt.Rows(i).Item(0).ToString)
                Next
                ' Only the description box gets these suggestions; the name box gets none.
                With Me.txtRowDesc
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = MySource
                End With
            End If
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\" & _
                  "Public Class FrmNewGoodNumPadCategory\" & _
                  "Sub Set_AutoComplete_Sourse()", Err.Description)
        End Try
    End Sub

    Private Sub LoadSettings()
        Try

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\" & _
                  "Public Class FrmNewGoodNumPadCategory\" & _
                  "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\" & _
                  "Public Class FrmNewGoodNumPadCategory\" & _
                  "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\" & _
                  "Public Class FrmNewGoodNumPadCategory\" & _
                  "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

#End Region

#Region "Constructor"

    ''' <summary>
    ''' LoadProductSettings has to run after InitializeComponent because it sets images on the
    ''' buttons that InitializeComponent creates.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        'LoadProduct Settings
        Me.LoadProductSettings()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Rahkar and Gozar keep the designer images. Melvetia swaps in its own button images.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            ' The choice depends on the shared ProductName_ value; a value with no matching case
            ' also leaves the designer images in place.
            Select Case SR_Common.PublicVariables.ProductName_
                Case Enums.ProductName.SR_Rahkar
                    Return

                Case Enums.ProductName.SR_Gozar
                    Return

                Case Enums.ProductName.SR_Melvetia
                    Me.btnSaveAndNew.Image = My.Resources.MelvetiaSkin_Save1
                    Me.btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    Me.btnExit.Image = My.Resources.MelvetiaSkin_Exit3
            End Select
        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\" & _
                  "Public Class FrmNewGoodNumPadCategory\" & _
                  "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

#End Region

End Class
