' This form adds, edits or views one invoice increase type: a required name, an optional
' description and, outside Add mode, an active flag. Callers set FormMode_, RowID_ and optionally
' CalledForm_ before showing it, because the Load handler reads them once to pick the title, the
' enabled controls and whether to load the existing row. Saving runs validation, then an insert or
' update on its own connection and transaction, then closes the form or clears it for the next
' entry. Last, it refreshes the calling selection form's grid if that form is still visible. Most
' handlers record errors in PublicVariables.LastErrorDesc_ and the error log instead of raising
' them.
Option Explicit On
Option Strict On
Imports System.Data.sqlclient
Imports SR_Common.Enums
Imports SR_Common
Imports SR_DatabaseLayer
Imports SR_DatabaseLayer.Salesroom
Imports System.Diagnostics.Process
Imports System.Data.SqlClient.SqlException
Imports System.ComponentModel
Imports AmirLibrary
Imports AmirLibrary.WelmeviaGUI

Public Class FrmNewInvoiceIncrease
#Region "Class Designer Declarations"
    ''' <summary>
    ''' Prefix joined to a method description in every error log entry, so a log line names both
    ''' this form and the failing member.
    ''' </summary>
    Const ClassFullName_ As String = "ValroBex\" & "Public Class FrmNewInvoiceIncrease\"

    ''' <summary>
    ''' Must be set before the form loads; FormLoadEvents, SetFormModeProperties and SaveData all
    ''' branch on it, and it defaults to Add.
    ''' </summary>
    Public FormMode_ As Enums.FrmNewEditModes = Enums.FrmNewEditModes.Add
    ''' <summary>
    ''' In Edit and View this selects the row to show and update. It is also passed to the name
    ''' uniqueness check and used to find the row again in the caller's grid. Insert never changes
    ''' it, so it stays -1 in Add mode.
    ''' </summary>
    Public RowID_ As Long = -1
    ''' <summary>
    ''' Only used when it is a FrmSelectInvoiceIncrease; any other form is ignored after saving.
    ''' </summary>
    Public CalledForm_ As Form = Nothing
   
#End Region


#Region "Control Events"
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Also reached by F2 through ThisForm_KeyDown; the form stays open and is cleared after a
    ''' successful save.
    ''' </summary>
    Private Sub btnSaveAndNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndNew.Click
        SaveData(False)
    End Sub
    ''' <summary>
    ''' Also reached by F3; the form closes after a successful save.
    ''' </summary>
    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        SaveData(True)
    End Sub
    Private Sub ThisForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Shortcuts go through PerformClick rather than calling SaveData directly. A disabled or
    ''' hidden button ignores them, so F2 does nothing in Edit mode and F2 and F3 do nothing in
    ''' View.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Windows.Forms.Keys.Escape
                    Me.btnExit.PerformClick()
                Case Windows.Forms.Keys.F2
                    Me.btnSaveAndNew.PerformClick()
                Case Windows.Forms.Keys.F3
                    Me.btnSaveAndClose.PerformClick()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Enter in either text box moves focus like Tab; SuppressKeyPress keeps the key from reaching
    ''' the box itself.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRowName.KeyDown, txtRowDesc.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub
#End Region

#Region "Write Functions"
    ''' <summary>
    ''' Each failed step returns early, so a failed validation or save leaves the form open with its
    ''' input intact and does not refresh the caller.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        If Validating_() = False Then Exit Sub
        Select Case FormMode_
            Case Enums.FrmNewEditModes.Add
                If INSERT_() = False Then Exit Sub
            Case Enums.FrmNewEditModes.Edit
                If UPDATE_() = False Then Exit Sub
        End Select
        ' Me.Close does not end this method, so the caller refresh below still runs after the form
        ' has closed.
        If IsCloseAfterSave_ = True Then
            Me.Close()
        Else
            CLEAR_DATA_()
        End If
        ' The grid is reloaded only while the selection form is visible; a hidden or disposed
        ' caller is skipped.
        If IsNothing(CalledForm_) = False AndAlso TypeOf CalledForm_ Is FrmSelectInvoiceIncrease Then
            Dim Frm_ As FrmSelectInvoiceIncrease = CType(CalledForm_, FrmSelectInvoiceIncrease)
            If Frm_.Visible = True Then
                Frm_.Fill_Grid()
                ' Only Edit mode has a known RowID_ to locate; after an insert the new row's id is
                ' not returned here, so no row is selected.
                If Me.FormMode_ = Enums.FrmNewEditModes.Edit Then
                    Frm_.GridEX1.Find(Frm_.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, Me.RowID_, -1, 1)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The text boxes are rewritten with the normalised values, so what is saved matches what the
    ''' user sees. The name must be non-empty after trimming, and it must pass the uniqueness check.
    ''' </summary>
    Private Function Validating_() As Boolean
        Dim InvoiceIncrease As New InvoiceIncrease()

        txtRowName.Text = AmirValidation.Validating.GetRemoveExtraBlank(txtRowName.Text.Trim)
        txtRowDesc.Text = AmirValidation.Validating.GetRemoveExtraBlank(txtRowDesc.Text.Trim)
        If txtRowName.Text.Trim = "" Then
            Msg.Err("نوع اضافات را وارد کنید", "خطا")
            txtRowName.Focus() : Return False
        End If

        ' RowID_ is passed along with the name, and it is -1 when adding.
        If InvoiceIncrease.IsUnique_RowName(txtRowName.Text.Trim, Me.RowID_) = False Then
            Msg.Err("نوع اضافات تکراری می باشد", "خطا")
            txtRowName.Focus() : Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Uses a fresh connection and transaction for one insert. It commits only when Insert_ reports
    ''' True; on False it rolls back, shows the last error and returns False. An exception is logged
    ''' and shown, and the result stays False. Finally closes and disposes the connection on every
    ''' path, including the early Return.
    ''' </summary>
    Private Function INSERT_() As Boolean
        Dim IsSuccessfully As Boolean = False
        Dim Cn As New SqlConnection(PublicVariables.CnString)
        Dim Tr As SqlTransaction
        Try
            Cn.Open()
            Tr = Cn.BeginTransaction

            Dim InvoiceIncrease As New InvoiceIncrease(Tr, Cn)
            If InvoiceIncrease.Insert_(txtRowName.Text.Trim, txtRowDesc.Text.Trim) = True Then
                ' Exit Try runs Finally and then returns IsSuccessfully, which is now True.
                Tr.Commit() : IsSuccessfully = True : Exit Try
            Else
                Tr.Rollback() : ClsGeneral.MsgLastError() : Return False
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Function INSERT_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            Cn.Close() : Tr = Nothing : Cn.Dispose()
        End Try
        Return IsSuccessfully
    End Function
    ''' <summary>
    ''' Same transaction pattern as INSERT_, but it updates the row identified by RowID_ and also
    ''' saves the active flag.
    ''' </summary>
    Private Function UPDATE_() As Boolean
        Dim IsSuccessfully As Boolean = False
        Dim Cn As New SqlConnection(PublicVariables.CnString)
        Dim Tr As SqlTransaction
        Try
            Cn.Open()
            Tr = Cn.BeginTransaction

            Dim InvoiceIncrease As New InvoiceIncrease(Tr, Cn)
            If InvoiceIncrease.Update_(Me.RowID_, txtRowName.Text.Trim, txtRowDesc.Text.Trim, chkIsActive.Checked) = True Then
                Tr.Commit() : IsSuccessfully = True : Exit Try
            Else
                Tr.Rollback() : ClsGeneral.MsgLastError() : Return False
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Function UPDATE_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            Cn.Close() : Tr = Nothing : Cn.Dispose()
        End Try
        Return IsSuccessfully
    End Function
#End Region


#Region "Read Functions"
    ''' <summary>
    ''' Fills the controls from the row with RowID_. If no row comes back, the controls keep their
    ''' current values. Database nulls become an empty string or False through the defaults passed
    ''' to the converters.
    ''' </summary>
    Private Sub SHOW_INFO_()
        Try
            Dim Dt_ As DataTable
            Dim InvoiceIncrease As New InvoiceIncrease
            Dt_ = New DataTable
            ' This replaces the empty table created on the line above.
            Dt_ = InvoiceIncrease.Select_By_RowID(Me.RowID_)

            If Dt_.Rows.Count > 0 Then
                txtRowName.Text = AmirValidation.Validating.GetStringValue(Dt_.Rows(0)("RowName"), "")
                txtRowDesc.Text = AmirValidation.Validating.GetStringValue(Dt_.Rows(0)("RowDesc"), "")
                chkIsActive.Checked = AmirValidation.Validating.GetBooleanValue(Dt_.Rows(0)("IsActive"), False)
            End If
            Dt_.Dispose() : InvoiceIncrease = Nothing
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub
#End Region

#Region "Form Functions"
    ''' <summary>
    ''' In Edit mode Save and New is disabled, so saving from Edit always closes the form.
    ''' CLEAR_DATA_ therefore only runs in Add mode. View mode never sets up autocomplete, because
    ''' its text boxes become read-only.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            txtRowName.MaxLength = 100
            txtRowDesc.MaxLength = 500
            Select Case FormMode_
                Case Enums.FrmNewEditModes.Add
                    Me.Text = "افزودن نوع اضافات فاکتور"
                    chkIsActive.Visible = False
                    Set_AutoComplete_Sourse()
                Case Enums.FrmNewEditModes.Edit
                    Me.Text = "ویرایش نوع اضافات فاکتور"
                    btnSaveAndNew.Enabled = False
                    chkIsActive.Visible = True
                    SHOW_INFO_()
                    Set_AutoComplete_Sourse()
                Case Enums.FrmNewEditModes.View
                    Me.Text = "مشاهده نوع اضافات فاکتور"
                    btnSaveAndClose.Enabled = False
                    btnSaveAndNew.Enabled = False
                    chkIsActive.Visible = True
                    SHOW_INFO_()
            End Select
            ' Runs after the mode switch so View's read-only styling and hidden buttons are
            ' applied on top of the button states set above.
            SetFormModeProperties()
            ' Locks the current size as the minimum, so the user can enlarge the form but not
            ' shrink it below its layout size.
            Me.MinimumSize = Me.Size
            SetUserAccess()
            LoadSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Only View changes anything here. It makes the text read-only and skipped by Tab, hides both
    ''' save buttons and moves Exit into Save and New's place.
    ''' </summary>
    Private Sub SetFormModeProperties()
        Try
            Select Case FormMode_
                Case Enums.FrmNewEditModes.View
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
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub SetFormModeProperties()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Leaves RowID_ and the active check box untouched; that is enough because this only runs in
    ''' Add mode, where the check box is hidden.
    ''' </summary>
    Private Sub CLEAR_DATA_()
        txtRowName.Text = ""
        txtRowDesc.Text = ""
        txtRowName.Focus()
    End Sub
    ''' <summary>
    ''' Only the description box gets suggestions, taken from the first column of each row returned
    ''' for RowDesc in InvoiceIncrease. When the app setting is off, the box keeps its designer
    ''' autocomplete settings.
    ''' </summary>
    Private Sub Set_AutoComplete_Sourse()
        Try
            If PublicVariables.AppSettings_.IsAutoCompleteActive = False Then Exit Sub
            Dim Dt_ As DataTable = New DataTable
            Dt_ = SR_DatabaseLayer.Salesroom.Functions.Get_AutoComplete("RowDesc", "InvoiceIncrease", "")
            Dim AutoComplete_ As New AutoCompleteStringCollection()
            For I_ As Int32 = 0 To Dt_.Rows.Count - 1
                AutoComplete_.Add(Dt_.Rows(I_).Item(0).ToString)
            Next
            With txtRowDesc
                .AutoCompleteSource = AutoCompleteSource.CustomSource
                .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                .AutoCompleteCustomSource = AutoComplete_
            End With
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub Set_AutoComplete_Sourse()", Err.Description)
        End Try
    End Sub
#End Region

#Region "Read/Write Settings"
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
    ''' Button images are applied here, before Load, so they are in place before the mode logic
    ''' moves or hides buttons.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()
    End Sub
    ''' <summary>
    ''' For General the designer images are kept. The other listed product swaps the save and exit
    ''' images, and any other enum value leaves them unchanged.
    ''' </summary>
    Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.General : 'Do Nothing

                Case Enums.ProductName.Melvetia
                    '==============دگمه های لوح فشرده چرتکه
                    btnSaveAndNew.Image = My.Resources.MelvetiaSkin_Save1 : btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    btnExit.Image = My.Resources.MelvetiaSkin_Exit3
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
End Class
