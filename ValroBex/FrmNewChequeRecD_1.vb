' Records that a received cheque is cashed into a chosen coffer on a given date, with a
' description. On load the form fills the coffer list, sets today's date and shows the cheque
' header's price and serial. It also loads description suggestions and applies user access. On
' save it validates the input and re-checks the header status. INSERT_ then runs one transaction
' that adds the cashed detail row, marks the header cashed and builds the accounting document, and
' afterwards the calling selection form's grid is refreshed. Callers must set ChequeRecH_ID_, and
' optionally CalledForm_, before the form loads, because loading and saving both read them.
Imports SR_Common
Imports AmirLibrary

Public Class FrmNewChequeRecD_1

#Region "Methods & Functions"

    ''' <summary>
    ''' Prefix written to the error log so each entry names this class and, after it, the failing
    ''' method.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewChequeRecD_1\"
    ''' <summary>
    ''' Header row being cashed; SHOW_INFO_, Validating_, INSERT_ and the grid search after saving
    ''' all key on it, so -1 means no header was assigned.
    ''' </summary>
    Public ChequeRecH_ID_ As Long = -1
    ''' <summary>
    ''' Only a visible FrmSelectChequeRecH passed here gets refreshed after saving; any other form
    ''' or Nothing is ignored.
    ''' </summary>
    Public CalledForm_ As Form = Nothing

    '************************ Sub btnExit
    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            ' Handlers in this class share one pattern: keep Err.Description in LastErrorDesc_,
            ' log it with the class path and method text, and swallow the exception so the form
            ' stays open.
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ _
             & "Private Sub btnExit_Click(...) Handles btnExit.Click" _
             , Err.Description)
        End Try
    End Sub
    '************************ Sub btnSaveAndClose
    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object _
        , ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        ' Passing True closes the form after a successful save; the F3 shortcut reaches here
        ' through PerformClick.
        SaveData(True)
    End Sub
    '************************ Sub Form_Closing
    Private Sub ThisForm_FormClosing(ByVal _
       sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing
        Try
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ _
             & "Private Sub This_FormClosed(...) Handles Me.FormClosed" _
             , Err.Description)
        End Try
    End Sub
    '************************ Sub ThisForm_KeyDown
    Private Sub ThisForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Shortcuts go through PerformClick so they run exactly the same handlers as clicking
            ' the buttons.
            Select Case e.KeyCode
                Case System.Windows.Forms.Keys.Escape
                    Me.btnExit.PerformClick()
                Case System.Windows.Forms.Keys.F2
                    'Ignore This Button
                Case System.Windows.Forms.Keys.F3
                    Me.btnSaveAndClose.PerformClick()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ _
             & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown" _
             , Err.Description)
        End Try
    End Sub
    '************************ Sub Form_Load
    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles MyBase.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ _
             & "Private Sub This_Form_Load(...) Handles Me.Load" _
             , Err.Description)
        End Try
    End Sub
    '************************ Sub TextBoxes_KeyDown
    Private Sub TextBoxes_KeyDown(ByVal sender As Object _
        , ByVal e As System.Windows.Forms.KeyEventArgs) _
     Handles txtChequePrice.KeyDown, txtRowDesc.KeyDown _
     , txtPageSerial.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Marking the key handled and suppressed stops the Enter keystroke itself; sending
                ' TAB then moves focus to the next control in tab order.
                e.Handled = True : e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub
    '************************ Sub SaveData
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        ' A failed validation or insert exits here, leaving the form open with the user's entries
        ' intact.
        If Not Validating_() Then Exit Sub
        If Not INSERT_() Then Exit Sub
        If IsCloseAfterSave_ Then
            Me.Close()
        Else
            CLEAR_DATA_()
        End If
        ' Runs even after Me.Close, since the form's fields are still readable; the caller reloads
        ' its grid and finds the row whose RowID equals ChequeRecH_ID_ so the cheque just cashed
        ' stays selected.
        If Not IsNothing(CalledForm_) Then
            If TypeOf CalledForm_ Is FrmSelectChequeRecH Then
                Dim FrmSelectChequeRecH_ As FrmSelectChequeRecH = CalledForm_
                If FrmSelectChequeRecH_.Visible Then
                    FrmSelectChequeRecH_.Fill_Grid()
                    FrmSelectChequeRecH_.GridEX1.Find(FrmSelectChequeRecH_.GridEX1.CurrentTable.Columns("RowID") _
                     , Janus.Windows.GridEX.ConditionOperator.Equal, Me.ChequeRecH_ID_, -1, 1)
                End If
            End If
        End If
    End Sub
    '************************ Function Validating_
    Private Function Validating_() As Boolean
        ' Created without a transaction; used here only to read the header's current status.
        Dim ChequeRecD_ As New SR_DatabaseLayer.Salesroom.ChequeRecD
        'Fix Strings
        txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRowDesc.Text.Trim)
        '-----------
        'Check Date
        If Not FarsiDate.Test_Date(ucFDate.Value) = "" Then
            Msg.Err(FarsiDate.Test_Date(ucFDate.Value), _
              "خطا")
            ucFDate.Focus()
            Return False
        End If
        '----------
        'Check Coffer
        If cboCoffer.SelectedValue <= 0 Then
            Msg.Err("صندوق را انتخاب کنید", "خطا")
            cboCoffer.Focus()
            Return False
        End If
        '----------
        'Check Chekque Status
        If ChequeRecD_.Get_Fix_ChequeRecStatus_ID(ChequeRecH_ID_) <> Enums.Fix_ChequeRecStatus.Wait_Recieve Then
            Msg.Err("وضعیت این چک توسط کاربر دیگری تغییر یافته است", "خطا")
            Return False
        End If
        '----------
        Return True
    End Function
    '************************ Function INSERT_
    Private Function INSERT_() As Boolean
        ' Becomes True only after a commit.
        Dim ReturnV As Boolean = False
        ' Gates each later step, so the first failure skips the rest and leads to a rollback.
        Dim IsOK_ As Boolean = True
        Dim cn_ As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim tr As SqlClient.SqlTransaction
        Try
            cn_.Open()
            tr = cn_.BeginTransaction
            Dim NewRowCode As Long
            ' Both data objects share tr and cn_, so their inserts and updates commit or roll back
            ' together.
            Dim ChequeRecD_ As New SR_DatabaseLayer.Salesroom.ChequeRecD(tr, cn_)
            Dim ChequeRecH_ As New SR_DatabaseLayer.Salesroom.ChequeRecH(tr, cn_)
            ' A fresh unique identifier is stored with the new row so its RowID can be found right
            ' after the insert.
            Dim NewGUID_ As Guid = SR_DatabaseLayer.Salesroom.Functions.Get_UniqueIdentifier
            NewRowCode = -1
            'Insert In ChequeRecD
            If Not ChequeRecD_.Insert_(Me.ChequeRecH_ID_, _
               Enums.Fix_ChequeRecStatus.Cashed, -1, -1, cboCoffer.SelectedValue(), ucFDate.Value, txtRowDesc.Text, NewGUID_) Then
                IsOK_ = False
            End If
            'Get Identity
            NewRowCode = SR_DatabaseLayer.Salesroom.Functions.Get_RowID_By_UniqueIdentifierValue("ChequeRecD", NewGUID_.ToString)
            '----------
            'Update ChequeRecH
            If IsOK_ Then
                ' The header gets the same Cashed status, so a later Validating_ for this header
                ' fails its status check.
                If Not ChequeRecH_.Update_Fix_ChequeRecStatus_ID(Me.ChequeRecH_ID_, Enums.Fix_ChequeRecStatus.Cashed) Then
                    IsOK_ = False
                End If
            End If
            '----------
            'Transfer To Accounting
            If IsOK_ Then
                ' The accounting document is built inside the same transaction, so its failure
                ' also undoes the detail insert and the status change.
                Dim AutoDoc_ As New SR_DatabaseLayer.Accounting.AutoDoc(tr, cn_)
                If Not AutoDoc_.ChequeRec_2(NewRowCode) Then
                    IsOK_ = False
                End If
            End If
            '----------
            If IsOK_ Then
                tr.Commit()
                ReturnV = True
            Else
                tr.Rollback()
                ClsGeneral.MsgLastError()
                ReturnV = False
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ _
             & "Private Function INSERT_()" _
             , Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            ' The connection is closed and disposed on every path, success or failure.
            cn_.Close()
            tr = Nothing
            cn_.Dispose()
        End Try
        Return ReturnV
    End Function
    '************************ Sub SHOW_INFO_
    Private Sub SHOW_INFO_()
        Try
            Dim ChequeRecH_ As New SR_DatabaseLayer.Salesroom.ChequeRecH
            Dim dt_ As New DataTable
            ' Reads the header row; if none is found, the price and serial boxes stay as designed.
            dt_ = ChequeRecH_.Select_By_RowID(ChequeRecH_ID_)
            If dt_.Rows.Count > 0 Then
                ' Group separators are added, so 1500000 shows as 1,500,000 where the culture uses
                ' commas.
                txtChequePrice.Text = AmirLibrary.AmirValidation.Validating.GetNumericValue(dt_.Rows(0)("ChequePrice"), 0).ToString("#,##0")
                txtPageSerial.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt_.Rows(0)("PageSerial"), "")
            End If
            dt_.Dispose()
            ChequeRecH_ = Nothing
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ _
             & "Sub SHOW_INFO_()" _
             , Err.Description)
        End Try
    End Sub
    '************************ Sub FormLoadEvents
    Private Sub FormLoadEvents()
        Try
            ' Order matters: the combo is filled before SetUserAccess may disable it, and
            ' SHOW_INFO_ needs ChequeRecH_ID_ already set.
            Me.txtRowDesc.MaxLength = 500
            Set_ucf_Properties()
            Fill_Combo()
            Me.ucFDate.Value = FarsiDate.strFarsiDate
            SHOW_INFO_()
            Set_AutoComplete_Sourse()
            ' Captures the current size as the minimum, so the user can enlarge the form but not
            ' shrink it below its design size.
            Me.MinimumSize = Me.Size
            LoadSettings()
            SetUserAccess()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ _
             & "Private Sub FormLoadEvents()" _
             , Err.Description)
        End Try
    End Sub
    '************************ Sub Set_ucf_Properties
    Private Sub Set_ucf_Properties()
        Try
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ _
             & "Sub Set_ucf_Properties()" _
             , Err.Description)
        End Try
    End Sub
    '************************ Sub CLEAR_DATA_
    Private Sub CLEAR_DATA_()
    End Sub
    '************************ Sub Fill_Combo
    Private Sub Fill_Combo()
        Dim Coffer_ As New SR_DatabaseLayer.Salesroom.Coffer
        ' Lists coffers whatever their active state; RowID is the value Validating_ and INSERT_
        ' read, and RowName is the text shown.
        Dim dt As DataTable = Coffer_.Select_All(Enums.IsActive.All, "")
        cboCoffer.DataSource = dt
        cboCoffer.ValueMember = "RowID"
        cboCoffer.DisplayMember = "RowName"
        ' The user's saved default coffer is preselected.
        cboCoffer.SelectedValue = AmirLibrary.AmirValidation.Validating.GetNumericValue(PublicVariables.AppUserSettings_.Coffer_ID, -1)
        Coffer_ = Nothing
    End Sub
    '************************ Sub Set_AutoComplete_Sourse
    Private Sub Set_AutoComplete_Sourse()
        Try
            ' Suggestions load only when the application setting is on; each row's first column
            ' from the existing ChequeRecD descriptions becomes one entry.
            If PublicVariables.AppSettings_.IsAutoCompleteActive = True Then
                Dim dt_ As New DataTable
                dt_ = SR_DatabaseLayer.Salesroom.Functions.Get_AutoComplete("RowDesc", "ChequeRecD", "")
                Dim acsc_ As New AutoCompleteStringCollection
                Dim i As Integer
                For i = 0 To dt_.Rows.Count - 1
                    acsc_.Add(dt_.Rows(i).Item(0).ToString)
                Next
                With txtRowDesc
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = acsc_
                End With
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ _
             & "Sub Set_AutoComplete_Sourse()" _
             , Err.Description)
        End Try
    End Sub
    '************************ Sub LoadSettings
    Private Sub LoadSettings()
        Try
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ _
             & "Private Sub LoadSettings()" _
             , Err.Description)
        End Try
    End Sub
    '************************ Sub SaveSettings
    Private Sub SaveSettings()
        Try
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ _
             & "Sub SaveSettings()" _
             , Err.Description)
        End Try
    End Sub
    '************************ Sub SetUserAccess
    Private Sub SetUserAccess()
        Try
            ' The combo is enabled only for users with this access right; otherwise the default
            ' coffer from Fill_Combo cannot be changed.
            cboCoffer.Enabled = SR_DatabaseLayer.Salesroom.Functions.IsAccess(8005, False) 'Show Cofer DropDown
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ _
             & "Private Sub SetUserAccess()" _
             , Err.Description)
        End Try
    End Sub

#End Region

#Region "Public Sub New"

    '************************ Sub New
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()
    End Sub

#End Region

#Region "Public Sub & Func"

    '************************ Sub LoadProductSettings
    Public Sub LoadProductSettings()
        Try
            ' Called from the constructor after InitializeComponent, so the buttons exist;
            ' SmartRetailerPro keeps the designer images and ShortkehSystem swaps in its own.
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.SmartRetailerPro
                Case Enums.ProductName.ShortkehSystem
                    Me.btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    Me.btnExit.Image = My.Resources.MelvetiaSkin_Exit3
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ _
             & "Sub LoadProductSettings()" _
             , Err.Description)
        End Try
    End Sub

#End Region

End Class
