Imports SR_Common
Imports SR_DatabaseLayer
Imports AmirLibrary
Imports System.Data.SqlClient

''' <summary>
''' Spends a received cheque still in hand (status 1): gives it to a person, who becomes the
''' holder; the cheque's status becomes Spend_Card and its accounting entry is made.
''' </summary>
Public Class FrmNewChequeRecD_3

    ''' <summary>
    ''' Prefix for every error-log entry written by this form, so each entry names the class path
    ''' and then the method that failed.
    ''' </summary>
    Const ClassFullName_ As String = "ValroBex\Public Class FrmNewChequeRecD_3\"
    ''' <summary>
    ''' Id of the cheque header being spent. The caller must set it before the form loads, because
    ''' SHOW_INFO_, Validating_ and INSERT_ all read it, and so does the grid reselect after saving.
    ''' With the default -1 no header matches, so the form shows no cheque data.
    ''' </summary>
    Public ChequeRecH_ID_ As Long = -1
    ''' <summary>
    ''' Form that opened this one. After a save, only an FrmSelectChequeRecH caller is refreshed;
    ''' any other type, or Nothing, is ignored.
    ''' </summary>
    Public CalledForm_ As Windows.Forms.Form = Nothing

#Region "Events"

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Always passes True, so a save from this button closes the form and the CLEAR_DATA_ branch is
    ''' not reached from here.
    ''' </summary>
    Private Sub btnSaveAndClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        SaveData(True)
    End Sub

    Private Sub ThisForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            SaveSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Esc and F3 run the same code as the Exit and Save-and-close buttons through
            ' PerformClick; F2 is caught but does nothing.
            Select Case e.KeyCode
                Case Keys.Escape
                    btnExit.PerformClick()
                Case Keys.F2

                Case Keys.F3
                    btnSaveAndClose.PerformClick()

            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
        txtPageSerial.KeyDown, _
        txtRowDesc.KeyDown, _
        txtChequePrice.KeyDown
        ' Enter moves focus to the next control like Tab does. Setting Handled and
        ' SuppressKeyPress stops the Enter key from reaching the text box itself.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Steps run in a fixed order: validate, write to the database, then close or clear, then
    ''' refresh the caller. If validation or the insert fails, the method stops early, so the form
    ''' stays open and the caller's grid is left as it was.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)

        If Not Validating_() Then
            Exit Sub
        End If
        If Not INSERT_() Then
            Exit Sub
        End If

        If IsCloseAfterSave_ Then
            Me.Close()
        Else
            CLEAR_DATA_()
        End If

        ' The refresh runs after Me.Close, which still works because the caller is a separate
        ' form. The Visible check skips the refresh when the caller is hidden.
        If Not IsNothing(Me.CalledForm_) Then
            If TypeOf (Me.CalledForm_) Is FrmSelectChequeRecH Then
                Dim FrmSelectChequeRecH_ As FrmSelectChequeRecH = CType(Me.CalledForm_, FrmSelectChequeRecH)
                If FrmSelectChequeRecH_.Visible Then
                    FrmSelectChequeRecH_.Fill_Grid()
                    ' After the grid is refilled, the row whose RowID equals the spent header's id
                    ' is selected again, so the user sees that cheque's new status.
                    FrmSelectChequeRecH_.GridEX1.Find(FrmSelectChequeRecH_.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, Me.ChequeRecH_ID_, -1, 1)
                End If
            End If
        End If

    End Sub

    Private Function Validating_() As Boolean

        Dim clsChequeRecD As New Salesroom.ChequeRecD

        ' The description is trimmed and extra blanks are collapsed before saving, so the stored
        ' text and the autocomplete list stay tidy.
        txtRowDesc.Text = AmirValidation.Validating.GetRemoveExtraBlank(txtRowDesc.Text.Trim)
        ' Test_Date returns an empty string for a valid date. Otherwise it returns the error text,
        ' which is shown to the user.
        If FarsiDate.Test_Date(ucFDate.Value) <> "" Then
            Msg.Err(FarsiDate.Test_Date(ucFDate.Value), "خطا")
            ucFDate.Focus()
            Return False
        End If

        ' A negative ReturnId means no person has been picked in the lookup control.
        If ucfPerson.ReturnId < 0 Then
            Msg.Err("دریافت کننده چک را انتخاب کنید", "خطا")
            ucfPerson.Focus()
            Return False
        End If

        ' The status is read again from the database instead of trusting the values loaded with
        ' the form. A cheque whose status is no longer 1 (in hand) is refused, for example one
        ' already spent from another session.
        If clsChequeRecD.Get_Fix_ChequeRecStatus_ID(ChequeRecH_ID_) <> 1 Then
            Msg.Err("وضعیت این چک توسط کاربر دیگری تغییر یافته است", "خطا")
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Three writes share one connection and one transaction: the detail row, the header status and
    ''' the accounting entry. Each write runs only if the earlier ones succeeded, and any failure
    ''' rolls back all of them.
    ''' </summary>
    Private Function INSERT_() As Boolean

        Dim IsInsertSccessed As Boolean = False
        Dim IsQuerySucced_ As Boolean = True
        Dim cn As New SqlConnection(PublicVariables.CnString)
        Dim tr As SqlTransaction
        Try
            cn.Open()
            tr = cn.BeginTransaction
            Dim clsChequeRecD As New Salesroom.ChequeRecD(tr, cn)
            Dim clsChequeRecH As New Salesroom.ChequeRecH(tr, cn)

            ' A new GUID is stored with the detail row so the row's generated id can be found
            ' again right after the insert.
            Dim rowuid As Guid = Salesroom.Functions.Get_UniqueIdentifier()
            ' The new detail row records the Spend_Card status, the receiving person, the chosen
            ' date and the description. The two -1 arguments fill the remaining id parameters.
            If Not clsChequeRecD.Insert_(Me.ChequeRecH_ID_, SR_Common.Enums.Fix_ChequeRecStatus.Spend_Card, _
                                         ucfPerson.ReturnId, -1, -1, _
                                         ucFDate.Value, txtRowDesc.Text, rowuid) Then
                IsQuerySucced_ = False
            End If
            ' The generated id is looked up by the GUID. ChequeRec_4 uses it to build the
            ' accounting entry for exactly this detail row.
            Dim newRowID As Long = Salesroom.Functions.Get_RowID_By_UniqueIdentifierValue("ChequeRecD", rowuid.ToString)

            If IsQuerySucced_ Then
                ' The header moves to Spend_Card, so a later Validating_ call on the same cheque
                ' fails its status-1 check.
                If Not clsChequeRecH.Update_Fix_ChequeRecStatus_ID(Me.ChequeRecH_ID_, SR_Common.Enums.Fix_ChequeRecStatus.Spend_Card) Then
                    IsQuerySucced_ = False
                End If
            End If

            If IsQuerySucced_ Then
                If Not New SR_DatabaseLayer.Accounting.AutoDoc(tr, cn).ChequeRec_4(newRowID) Then
                    IsQuerySucced_ = False
                End If
            End If

            ' The transaction is committed only when all three writes reported success. On
            ' rollback, the last stored error is shown to the user.
            If IsQuerySucced_ Then
                tr.Commit()
                IsInsertSccessed = True
            Else
                tr.Rollback()
                ClsGeneral.MsgLastError()
                IsInsertSccessed = False
            End If
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function INSERT_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            ' The Finally block closes and disposes the connection on every path, whether the
            ' writes succeeded, failed or threw.
            cn.Close()
            tr = Nothing
            cn.Dispose()
        End Try
        Return IsInsertSccessed

    End Function

    Private Function UPDATE_() As Boolean
        Return False

    End Function

    ''' <summary>
    ''' Shows the cheque amount and serial as read-only context. The price is formatted with
    ''' thousands separators, so 1500000 shows as "1,500,000", and a null price shows "0". If no
    ''' header row is found, both boxes stay empty.
    ''' </summary>
    Private Sub SHOW_INFO_()

        Try
            Dim clsChequeRecH As New Salesroom.ChequeRecH
            Dim dt As New DataTable
            dt = clsChequeRecH.Select_By_RowID(ChequeRecH_ID_)
            If dt.Rows.Count > 0 Then
                txtChequePrice.Text = AmirValidation.Validating.GetNumericValue(dt.Rows(0).Item("ChequePrice"), 0).ToString("#,##0")
                txtPageSerial.Text = AmirValidation.Validating.GetStringValue(dt.Rows(0).Item("PageSerial"), "")
            End If
            dt.Dispose()
            clsChequeRecH = Nothing
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' The date defaults to today, and the cheque data is loaded before MinimumSize is set. Setting
    ''' MinimumSize from the current size means the user cannot shrink the window below its designed
    ''' size.
    ''' </summary>
    Private Sub FormLoadEvents()

        Try
            txtRowDesc.MaxLength = 500

            Set_ucf_Properties()
            Fill_Combo()
            ucFDate.Value = FarsiDate.strFarsiDate
            SHOW_INFO_()
            Set_AutoComplete_Sourse()
            Me.MinimumSize = Me.Size
            SetUserAccess()
            LoadSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try

    End Sub

    Private Sub Set_ucf_Properties()
        Try
            Dim Where_ As String
            ' "(1=1)" gives the clause a base that is always true, so each condition can be
            ' appended with AND. Only active persons are offered as receivers.
            Where_ = " (1=1) "
            Where_ += " AND (IsActive = 1) " & vbCrLf

            With ucfPerson
                .ConnectionString = CnString
                .WhereClause = Where_
            End With
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub

    Private Sub CLEAR_DATA_()
    End Sub

    Private Sub Fill_Combo()
    End Sub

    ''' <summary>
    ''' When the application's autocomplete setting is on, the description box suggests earlier
    ''' RowDesc values from ChequeRecD and appends the rest of the chosen text as the user types.
    ''' </summary>
    Private Sub Set_AutoComplete_Sourse()
        Try
            If PublicVariables.AppSettings_.IsAutoCompleteActive Then
                Dim dt_AutoComplete As New DataTable
                dt_AutoComplete = Salesroom.Functions.Get_AutoComplete("RowDesc", "ChequeRecD", "")
                Dim AutoCompleteCol As New AutoCompleteStringCollection
                Dim i As Integer
                For i = 0 To dt_AutoComplete.Rows.Count - 1
                    AutoCompleteCol.Add(dt_AutoComplete.Rows(i)(0).ToString)
                Next i
                With txtRowDesc
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = AutoCompleteCol
                End With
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

#Region " Constructor "

    ''' <summary>
    ''' Product-specific images are applied right after InitializeComponent, so they replace the
    ''' designer's button images before the form is shown.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        LoadProductSettings()
    End Sub

    Public Sub LoadProductSettings()
        Try
            ' SalesroomWithoutCheck matches but changes nothing and keeps the designer images.
            ' Only MelvetiaSkin swaps the Save and Exit icons.
            Select Case PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.SalesroomWithoutCheck
                Case SR_Common.Enums.ProductName.MelvetiaSkin
                    Me.btnSaveAndClose.Image = My.Resources.Resources.MelvetiaSkin_Save1
                    Me.btnExit.Image = My.Resources.Resources.MelvetiaSkin_Exit3
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

#End Region

End Class
