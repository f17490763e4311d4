' Runs a dialog that adds, edits or shows one discount group for persons: a name, a description, a
' discount percent and, outside Insert mode, an active flag. The caller sets FormMode_, RowID_
' and, optionally, CalledForm_ before showing the form. The Load handler then sets up the controls
' for that mode and, in Update and View modes, loads the stored row. Both save buttons go through
' SaveData, which validates the input, writes it inside a database transaction, then closes or
' clears the form and refreshes a calling selection grid. Handler errors are stored in
' PublicVariables.LastErrorDesc_ and written to ErrorLog rather than raised.
Imports System.Windows.Forms
Imports SR_Common
Public Class FrmNewDiscountGroupPerson
    ''' <summary>
    ''' Every ErrorLog.WriteLog call in the class puts this prefix before a method signature, so
    ''' each log entry shows where the error arose.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewDiscountGroupPerson\"
#Region "Variables"
    ''' <summary>
    ''' Sets the title, which buttons work, whether a stored row is loaded and whether SaveData
    ''' inserts or updates. It must be set before the form loads, because FormLoadEvents reads it
    ''' only once.
    ''' </summary>
    Public FormMode_ As Enums.FrmNewEditModes = Enums.FrmNewEditModes.Insert
    ''' <summary>
    ''' Key of the row being edited or viewed. In Insert mode it stays -1 and is still passed to the
    ''' name uniqueness check.
    ''' </summary>
    Public RowID_ As Int64 = -1
    ''' <summary>
    ''' The grid refresh in SaveData uses this form only when it is a FrmSelectDiscountGroupPerson.
    ''' It is ignored when Nothing or of any other type.
    ''' </summary>
    Public CalledForm_ As Form = Nothing
#End Region

#Region "Buttons Events"
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            ' Closing raises FormClosing, so ThisForm_FormClosing runs SaveSettings on this path
            ' too.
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
#End Region

#Region "Form Events"
    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The shortcuts go through PerformClick, which raises Click only when the button can be
    ''' selected. In View mode, for example, Escape still exits but F2 and F3 do nothing, because
    ''' both save buttons are disabled and hidden.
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
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Enter in any of the three text boxes moves focus to the next control, as Tab would. Handled
    ''' and SuppressKeyPress keep the Enter key from reaching the box itself.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRowName.KeyDown, _
        txtRowDesc.KeyDown, txtDiscountPercent.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub
#End Region

#Region "SaveData Methods"
    ''' <summary>
    ''' Runs the steps in order and stops at the first failure: validation, then insert or update.
    ''' On failure the form stays open with the typed values, so the user can correct them and try
    ''' again.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        'Validations
        If Validating_() = False Then : Exit Sub : End If

        'Insert or Update
        Select Case FormMode_
            Case Enums.FrmNewEditModes.Insert
                If INSERT_() = False Then : Exit Sub : End If
            Case Enums.FrmNewEditModes.Update
                If UPDATE_() = False Then : Exit Sub : End If
        End Select

        'Edit Form Items After Save Data
        If IsCloseAfterSave_ = True Then
            Close()
        Else
            CLEAR_DATA_()
        End If

        'Refresh Called Form
        If Not IsNothing(CalledForm_) Then
            If TypeOf CalledForm_ Is FrmSelectDiscountGroupPerson Then
                Dim FrmObj_ As FrmSelectDiscountGroupPerson = CalledForm_
                If FrmObj_.Visible = True Then
                    FrmObj_.Fill_Grid()
                    If FormMode_ = Enums.FrmNewEditModes.Update Then
                        FrmObj_.GridEX1.Find(FrmObj_.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, RowID_, -1, 1)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cleans the text boxes, then checks the rules in order. The first failure shows a message,
    ''' focuses the offending box and returns False.
    ''' </summary>
    Private Function Validating_() As Boolean
        Dim oDB_ As New SR_DatabaseLayer.Salesroom.DiscountGroupPerson

        'Remove Extra Blank Space
        txtRowName.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRowName.Text.Trim)
        ' The cleaned text is written back into the boxes, so the values checked, saved and
        ' displayed are the same.
        txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRowDesc.Text.Trim)

        'Fields Validation
        If txtRowName.Text.Trim = "" Then : AmirLibrary.Msg.Err("نام گروه را وارد کنید", "خطا") : txtRowName.Focus() : Return False : End If
        ' Passes RowID_ together with the trimmed name, so the data layer receives both the name
        ' and the row being edited (-1 when inserting).
        If oDB_.IsUnique_RowName(txtRowName.Text.Trim, RowID_) = False Then : AmirLibrary.Msg.Err("نام گروه تکراری می باشد", "خطا") : txtRowName.Focus() : Return False : End If
        ' Empty or non-numeric text fails here, before CDec is reached. For example, "12.5" passes
        ' all three checks, while "-1" fails the lower bound and "101" fails the upper bound. Both
        ' 0 and 100 are accepted.
        If IsNumeric(txtDiscountPercent.Text) = False Then : AmirLibrary.Msg.Err("درصد تخفیف صحیح نمی باشد", "خطا") : txtDiscountPercent.Focus() : Return False : End If
        If CDec(txtDiscountPercent.Text) < 0 Then : AmirLibrary.Msg.Err("درصد تخفیف صحیح نمی باشد", "خطا") : txtDiscountPercent.Focus() : Return False : End If
        If CDec(txtDiscountPercent.Text) > 100 Then : AmirLibrary.Msg.Err("درصد تخفیف صحیح نمی باشد", "خطا") : txtDiscountPercent.Focus() : Return False : End If

        Return True
    End Function

    ''' <summary>
    ''' Opens its own connection and transaction and hands both to the data-layer object, so its
    ''' insert runs inside that transaction. It commits only when Insert_ returns True; otherwise it
    ''' rolls back and shows the last error. The active flag is not passed, which matches the
    ''' checkbox being hidden in Insert mode.
    ''' </summary>
    Private Function INSERT_() As Boolean
        Dim Result_ As Boolean = False
        Dim Cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim Tr As SqlClient.SqlTransaction
        Try
            Cn.Open()
            Tr = Cn.BeginTransaction
            Dim oDB_ As New SR_DatabaseLayer.Salesroom.DiscountGroupPerson(Tr, Cn)

            If oDB_.Insert_(txtRowName.Text.Trim, txtRowDesc.Text.Trim, CDec(txtDiscountPercent.Text)) Then
                Tr.Commit()
                Result_ = True
            Else
                Tr.Rollback()
                ClsGeneral.MsgLastError()
                Result_ = False
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function INSERT_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            Cn.Close()
            Tr = Nothing
            Cn.Dispose()
        End Try
        Return Result_
    End Function

    ''' <summary>
    ''' Follows the same transaction pattern as INSERT_, but also sends RowID_ and the active flag
    ''' to Update_.
    ''' </summary>
    Private Function UPDATE_() As Boolean
        Dim Result_ As Boolean = False
        Dim Cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim Tr As SqlClient.SqlTransaction
        Try
            Cn.Open()
            Tr = Cn.BeginTransaction
            Dim oDB_ As New SR_DatabaseLayer.Salesroom.DiscountGroupPerson(Tr, Cn)

            If oDB_.Update_(RowID_, txtRowName.Text.Trim, txtRowDesc.Text.Trim, CDec(txtDiscountPercent.Text), chkIsActive.Checked) Then
                Tr.Commit()
                Result_ = True
            Else
                Tr.Rollback()
                ClsGeneral.MsgLastError()
                Result_ = False
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function UPDATE_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            Cn.Close()
            Tr = Nothing
            Cn.Dispose()
        End Try
        Return Result_
    End Function
#End Region

#Region "Other Methods"
    ''' <summary>
    ''' Fills the controls from the row with key RowID_. If no row is returned, the controls keep
    ''' their current values. Null columns become an empty string or False through the helper's
    ''' default argument.
    ''' </summary>
    Private Sub SHOW_INFO_()
        Try
            Dim oDB_ As New SR_DatabaseLayer.Salesroom.DiscountGroupPerson
            Dim dt As New DataTable
            dt = oDB_.Select_By_RowID(RowID_)
            If dt.Rows.Count > 0 Then
                txtRowName.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt.Rows(0).Item("RowName"), "")
                txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt.Rows(0).Item("RowDesc"), "")
                chkIsActive.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(dt.Rows(0).Item("IsActive"), False)
                txtDiscountPercent.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt.Rows(0).Item("DiscountPercent"), "")
            End If
            dt.Dispose()
            oDB_ = Nothing
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The length limits allow, for example, "100.0" in the percent box: five characters, within
    ''' the 0 to 100 range checked when saving.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            'Set MaxLength
            txtRowName.MaxLength = 100
            txtRowDesc.MaxLength = 500
            txtDiscountPercent.MaxLength = 5

            'Edit Form Items Based On FormMode
            Select Case FormMode_
                Case Enums.FrmNewEditModes.Insert
                    Me.Text = "افزودن گروه تخفیف اشخاص"
                    chkIsActive.Visible = False
                    Set_AutoComplete_Sourse()
                Case Enums.FrmNewEditModes.Update
                    Me.Text = "ویرایش گروه تخفیف اشخاص"
                    ' Save and New is disabled here, so the form cannot be cleared while RowID_
                    ' still holds the key of the edited row.
                    btnSaveAndNew.Enabled = False
                    chkIsActive.Visible = True
                    SHOW_INFO_()
                    Set_AutoComplete_Sourse()
                ' View mode loads the row but skips autocomplete, because its boxes are made
                ' read-only in SetFormModeProperties.
                Case Enums.FrmNewEditModes.View
                    Me.Text = "مشاهده گروه تخفیف اشخاص"
                    btnSaveAndClose.Enabled = False
                    btnSaveAndNew.Enabled = False
                    chkIsActive.Visible = True
                    SHOW_INFO_()
            End Select
            SetFormModeProperties()

            'Settings
            Me.MinimumSize = Me.Size
            LoadSettings()
            SetUserAccess()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Changes the controls only in View mode. The boxes become read-only, take the Info background
    ''' and leave the tab order. Both save buttons are hidden, and Exit moves into the Save and New
    ''' slot so no gap is left.
    ''' </summary>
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

                    btnExit.Location = btnSaveAndNew.Location
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetFormModeProperties()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Clears only the three text boxes; chkIsActive and RowID_ keep their values. In practice it
    ''' follows only inserts, because Update mode disables Save and New.
    ''' </summary>
    Private Sub CLEAR_DATA_()
        txtRowName.Text = ""
        txtRowDesc.Text = ""
        txtDiscountPercent.Text = ""
        txtRowName.Focus()
    End Sub

    ''' <summary>
    ''' When the application setting is on, fills the description box's suggestions with the first
    ''' column of each row returned for RowDesc of DiscountGroupPerson. SuggestAppend both lists
    ''' matches and completes the text inline.
    ''' </summary>
    Private Sub Set_AutoComplete_Sourse()
        Try
            If PublicVariables.AppSettings_.IsAutoCompleteActive = True Then

                Dim dt As New DataTable
                ' The list is built once, when the form loads. Descriptions saved while the form
                ' is open are not suggested until it is opened again.
                dt = SR_DatabaseLayer.Salesroom.Functions.Get_AutoComplete("RowDesc", "DiscountGroupPerson", "")
                Dim Collection_ As New AutoCompleteStringCollection
                For i As Int32 = 0 To dt.Rows.Count - 1
                    Collection_.Add(dt.Rows(i).Item(0).ToString)
                Next
                With txtRowDesc
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = Collection_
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
#End Region

    ''' <summary>
    ''' Runs after InitializeComponent because it replaces the icon and button images that the
    ''' designer code assigns.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()
    End Sub

    ''' <summary>
    ''' The first product value keeps the designer images, and so does any value not listed. The
    ''' second value swaps in alternate icon and button images from the resources.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.Salesroom

                Case Enums.ProductName.Melvetia
                    Me.Icon = My.Resources.Resources.MelvetiaSkin_Percent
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
