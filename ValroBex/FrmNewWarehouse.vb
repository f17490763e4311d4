' A dialog for adding, editing or viewing one warehouse record, opened in the mode set in
' FormMode_ and, for edit or view, the record set in RowID_. On load, FormLoadEvents configures
' the controls for the mode and, for edit or view, reads the record through SHOW_INFO_. A save
' runs Validating_ and then INSERT_ or UPDATE_, each in its own SQL transaction. SaveData then
' clears the form or closes it, and refreshes the calling selection form if one was given in
' CalledForm_.
Imports System.Data.SqlClient
Imports SR_Common
Imports SR_DatabaseLayer.Salesroom
Imports Janus.Windows.GridEX
Imports AmirLibrary
Imports AmirLibrary.AmirValidation

Public Class FrmNewWarehouse

#Region " Constructor "

    ''' <summary>
    ''' Product-specific icons and button images are applied here, before the Load event, so they
    ''' are already set when the mode-dependent setup runs.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()
    End Sub

#End Region

    ''' <summary>
    ''' Prefix for every ErrorLog entry in this form; each handler appends its own routine name.
    ''' </summary>
    Const ClassFullName_ As String = "ValroBex\Public Class FrmNewWarehouse\"

#Region " Properties "

    ''' <summary>
    ''' Set by the caller before showing the form; FormLoadEvents, SetFormModeProperties and
    ''' SaveData all branch on it.
    ''' </summary>
    Public FormMode_ As Enums.FrmNewEditModes = Enums.FrmNewEditModes.Insert_
    ''' <summary>
    ''' Primary key of the record to show or update; -1 until the caller sets it, and in insert mode
    ''' it stays -1 and is still passed to the uniqueness check.
    ''' </summary>
    Public RowID_ As Int64 = -1
    ''' <summary>
    ''' Optional opener; SaveData refreshes it only when it is a FrmSelectWarehouse that is still
    ''' visible.
    ''' </summary>
    Public CalledForm_ As Form = Nothing

#End Region

#Region " Form Events "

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

    ''' <summary>
    ''' SaveSettings currently has an empty body, so closing stores nothing yet.
    ''' </summary>
    Private Sub ThisForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts go through PerformClick, which raises Click only when the button can be
    ''' selected, so F2 does nothing when Save-and-New is disabled or hidden.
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
                Case Else

            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            Me.FormLoadEvents()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Enter moves focus to the next control rather than triggering any default button; suppressing
    ''' the key press stops the Enter from reaching the text box.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRowName.KeyDown, txtRowDesc.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
            Case Else

        End Select
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Validation comes first, and a failed validation or a failed insert or update returns before
    ''' the form is cleared, closed or the caller refreshed. A mode other than Insert_ or Update_,
    ''' such as View_, saves nothing but still clears or closes.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)

        If Not Validating_() Then
            Exit Sub
        End If

        Select Case FormMode_
            Case Enums.FrmNewEditModes.Insert_
                If INSERT_() = False Then
                    Exit Sub
                End If
            Case Enums.FrmNewEditModes.Update_
                If UPDATE_() = False Then
                    Exit Sub
                End If
            Case Else
        End Select

        ' Close does not leave this method, so the caller refresh below still runs after a
        ' Save-and-Close.
        If IsCloseAfterSave_ Then
            Me.Close()
        Else
            CLEAR_DATA_()
        End If

        ' After refilling the caller's grid, an update also moves its cursor back to the edited
        ' row by searching the RowID column for RowID_.
        If Not IsNothing(CalledForm_) Then
            If TypeOf CalledForm_ Is FrmSelectWarehouse Then
                Dim frm As FrmSelectWarehouse = CType(CalledForm_, FrmSelectWarehouse)
                If frm.Visible Then
                    frm.Fill_Grid()
                    If FormMode_ = Enums.FrmNewEditModes.Update_ Then
                        frm.GridEX1.Find(frm.GridEX1.CurrentTable.Columns("RowID"), ConditionOperator.Equal, RowID_, -1, 1)
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns False after showing an error and focusing the name box; the name must be non-blank
    ''' and must pass the uniqueness check.
    ''' </summary>
    Private Function Validating_() As Boolean
        Dim Warehouse As New Warehouse

        ' Both boxes are rewritten with the cleaned text, so the values checked here are exactly
        ' the ones INSERT_ or UPDATE_ later read from the controls.
        Me.txtRowName.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(Me.txtRowName.Text.Trim)
        Me.txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(Me.txtRowDesc.Text.Trim)

        If Me.txtRowName.Text.Trim = "" Then
            Msg.Err("نام انبار را وارد کنید", "خطا")
            Me.txtRowName.Focus()
            Return False
        End If

        ' RowID_ is passed with the name so the check is made relative to the record being edited.
        If Warehouse.IsUnique_RowName(Me.txtRowName.Text.Trim, RowID_) = False Then
            Msg.Err("نام انبار تکراری می باشد", "خطا")
            Me.txtRowName.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Opens a fresh connection and transaction, commits only when Warehouse.Insert_ reports True,
    ''' and otherwise rolls back and shows the last stored error. An exception is logged and shown,
    ''' and the result stays False.
    ''' </summary>
    Private Function INSERT_() As Boolean
        Dim Result As Boolean = False
        Dim Cn As New SqlConnection(PublicVariables.CnString)
        Dim Tr As SqlTransaction
        Try
            Cn.Open()
            Tr = Cn.BeginTransaction()
            Dim Warehouse As New Warehouse(Tr, Cn)

            If Warehouse.Insert_(Me.txtRowName.Text.Trim, Me.txtRowDesc.Text.Trim) = True Then
                Tr.Commit()
                Result = True
            Else
                Tr.Rollback()
                ClsGeneral.MsgLastError()
                Result = False
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function INSERT_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            ' This cleanup runs on every path, including when Open throws before a transaction
            ' exists.
            Cn.Close()
            Tr = Nothing
            Cn.Dispose()
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Same flow as INSERT_, but it passes RowID_ and the active checkbox so the existing record is
    ''' overwritten.
    ''' </summary>
    Private Function UPDATE_() As Boolean
        Dim Result As Boolean = False
        Dim Cn As New SqlConnection(PublicVariables.CnString)
        Dim Tr As SqlTransaction
        Try
            Cn.Open()
            Tr = Cn.BeginTransaction()
            Dim Warehouse As New Warehouse(Tr, Cn)

            If Warehouse.Update_(RowID_, Me.txtRowName.Text.Trim, Me.txtRowDesc.Text.Trim, Me.chkIsActive.Checked) = True Then
                Tr.Commit()
                Result = True
            Else
                Tr.Rollback()
                ClsGeneral.MsgLastError()
                Result = False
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
        Return Result
    End Function

    ''' <summary>
    ''' Fills the text boxes and the checkbox from the first row returned for RowID_. If no row is
    ''' found, the controls keep their current values, and errors are only logged.
    ''' </summary>
    Private Sub SHOW_INFO_()
        Try

            Dim Warehouse As New Warehouse
            Dim Dt As New DataTable

            Dt = Warehouse.Select_By_RowID(Me.RowID_)
            If Dt.Rows.Count > 0 Then
                ' The second argument of each Validating getter is the fallback used for that
                ' column.
                Me.txtRowName.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(Dt.Rows(0).Item("RowName"), "")
                Me.txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(Dt.Rows(0).Item("RowDesc"), "")
                Me.chkIsActive.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(Dt.Rows(0).Item("IsActive"), False)
            End If
            Dt.Dispose()
            Warehouse = Nothing
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: the mode branch sets the title, the buttons and the data first, then
    ''' SetFormModeProperties applies the view-only styling, and only then is the minimum size
    ''' fixed.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            ' Input limits are set here: 100 characters for the name and 500 for the description.
            Me.txtRowName.MaxLength = 100
            Me.txtRowDesc.MaxLength = 500

            Select Case FormMode_
                Case Enums.FrmNewEditModes.Insert_
                    Me.Text = "افزودن انبار"
                    Me.chkIsActive.Visible = False

                    Call Set_AutoComplete_Sourse()

                Case Enums.FrmNewEditModes.Update_
                    Me.Text = "ویرایش انبار"
                    ' Save-and-New is disabled in edit mode, so CLEAR_DATA_ is reached only when
                    ' inserting.
                    Me.btnSaveAndNew.Enabled = False
                    Me.chkIsActive.Visible = True

                    SHOW_INFO_()

                    Call Set_AutoComplete_Sourse()

                Case Enums.FrmNewEditModes.View_
                    Me.Text = "مشاهده انبار"
                    Me.btnSaveAndClose.Enabled = False
                    Me.btnSaveAndNew.Enabled = False
                    Me.chkIsActive.Visible = True

                    SHOW_INFO_()

            End Select

            Call SetFormModeProperties()
            ' The current size becomes the minimum, so the user can enlarge the form but not
            ' shrink it below its loaded layout.
            Me.MinimumSize = Me.Size
            Call SetUserAccess()
            Call LoadSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Only View_ changes anything here: the boxes become read-only with the Info background and
    ''' leave the tab order, the checkbox is disabled and both save buttons are hidden.
    ''' </summary>
    Private Sub SetFormModeProperties()
        Try
            Select Case FormMode_
                Case Enums.FrmNewEditModes.View_

                    Me.txtRowDesc.ReadOnly = True
                    Me.txtRowName.ReadOnly = True

                    Me.txtRowDesc.BackColor = System.Drawing.SystemColors.Info
                    Me.txtRowName.BackColor = System.Drawing.SystemColors.Info

                    Me.txtRowDesc.TabStop = False
                    Me.txtRowName.TabStop = False

                    Me.chkIsActive.Enabled = False

                    Me.btnSaveAndNew.Visible = False
                    Me.btnSaveAndClose.Visible = False

                    ' Exit takes the hidden Save-and-New slot so no gap remains where the save
                    ' buttons were.
                    Me.btnExit.Location = Me.btnSaveAndNew.Location

            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetFormModeProperties()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares for the next insert; the active checkbox is untouched because it is hidden in
    ''' insert mode.
    ''' </summary>
    Private Sub CLEAR_DATA_()
        Me.txtRowName.Text = ""
        Me.txtRowDesc.Text = ""
        Me.txtRowName.Focus()
    End Sub

    ''' <summary>
    ''' Called only in insert and edit modes, and only when the application setting enables
    ''' autocomplete. It loads suggestions for the description box from the RowDesc values that
    ''' Functions.Get_AutoComplete returns for Warehouse.
    ''' </summary>
    Private Sub Set_AutoComplete_Sourse()
        Try
            'txtRowDesc
            If PublicVariables.AppSettings_.IsAutoCompleteActive = True Then
                Dim Dt As New DataTable
                Dt = Functions.Get_AutoComplete("RowDesc", "Warehouse", "")
                Dim MyAutoCompleteStringCollection_ As New AutoCompleteStringCollection()
                ' Only the first column of each returned row becomes a suggestion.
                For i As Integer = 0 To Dt.Rows.Count - 1 Step +1
                    MyAutoCompleteStringCollection_.Add(Dt.Rows(i).Item(0).ToString)
                Next

                With Me.txtRowDesc
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = MyAutoCompleteStringCollection_
                End With
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_AutoComplete_Sourse()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Empty body; only the error handling is in place.
    ''' </summary>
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
    ''' Only the Melvetia product swaps the icon and button images; Sepidar, Hamkar and any other
    ''' value keep the designer images.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.Sepidar

                Case Enums.ProductName.Hamkar

                Case Enums.ProductName.Melvetia
                    Me.Icon = My.Resources.MelvetiaSkin_Warehouse
                    Me.btnSaveAndNew.Image = My.Resources.MelvetiaSkin_Save1
                    Me.btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    Me.btnExit.Image = My.Resources.MelvetiaSkin_Exit3
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

End Class
