' Marks a batch of cheque-pay header records as passed, with one shared date and a description per
' row, inside a single SQL transaction. The caller fills ChequePayH_ID_ and may set CalledForm_
' before showing the form. On load, SHOW_INFO_ puts each header's ID, price and serial into the
' grid. Saving runs Validating_, then INSERT_, which handles each row in turn and commits only if
' every row succeeds. Afterwards the calling form's grid is refreshed when it is one of two known
' list forms and still visible.
Imports SR_Common
Imports SR_Common.PublicVariables
Imports SR_Common.Enums
Imports SR_DatabaseLayer
Imports SR_DatabaseLayer.Salesroom
Imports SR_DatabaseLayer.Persons
Imports SR_DatabaseLayer.Accounting
Imports AmirLibrary
Imports AmirLibrary.AmirValidation
Imports SR_Common.ErrorLog


Public Class FrmNewChequePayD_1_Batch

    ''' <summary>
    ''' Prefix for log entries, so each WriteLog call records the class path followed by the failing
    ''' method's signature.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewChequePayD_1_Batch\"

    ''' <summary>
    ''' Header row IDs to process. They must be assigned before the form loads, because SHOW_INFO_
    ''' takes UBound of this array; if it is Nothing, that call throws, the error is logged and the
    ''' grid stays empty.
    ''' </summary>
    Public ChequePayH_ID_() As Long

    ''' <summary>
    ''' Form to refresh after a successful save; Nothing skips the refresh.
    ''' </summary>
    Public CalledForm_ As Form = Nothing

#Region "Init"
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()

    End Sub

    ''' <summary>
    ''' Only Melvetia swaps the button images. Other products keep the designer images.
    ''' </summary>
    Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.MobileApp
                Case Enums.ProductName.Salesroom
                Case Enums.ProductName.Melvetia
                    btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    btnExit.Image = My.Resources.MelvetiaSkin_Exit3
            End Select
        Catch ex As Exception
            ' Errors are recorded in LastErrorDesc_ and logged rather than rethrown, the same
            ' pattern the other handlers use.
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
#End Region

#Region "Form"

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub

    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        SaveData(True)
    End Sub

    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            SaveSettings()


        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Escape and F3 go through PerformClick, so they run the same handlers as the Exit and
            ' Save buttons; F2 has no action.
            Select Case e.KeyCode
                Case Keys.Escape

                    btnExit.PerformClick()

                Case Keys.F2


                Case Keys.F3
                    btnSaveAndClose.PerformClick()

            End Select


        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Enter is marked handled and suppressed so the control does not receive it, and a Tab is sent
    ''' instead to move focus to the next control.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub

#End Region

#Region "Grids"

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        ' These guards exit on an empty grid, no current row, or a negative row index, so Delete
        ' only runs on a real data row.
        If Me.GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(Me.GridEX1.CurrentRow) Then Exit Sub
        If Me.GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Me.GridEX1.CurrentRow.Delete()
    End Sub
#End Region

#Region "Database"

    ''' <summary>
    ''' A failed validation or insert returns early, so the form stays open with its rows intact for
    ''' correction.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        If Not Validating_() Then Exit Sub

        If Not INSERT_() Then Exit Sub

        If IsCloseAfterSave_ Then
            Close()
        Else
            CLEAR_DATA_()
        End If

        ' This refresh runs after Close() as well, because Close does not end this method;
        ' Fill_Grid is called only while the other form is visible.
        If IsNothing(CalledForm_) = False Then
            If TypeOf (CalledForm_) Is FrmSelectChequePayH Then
                Dim Frm As FrmSelectChequePayH
                Frm = CalledForm_
                If Frm.Visible = True Then
                    Frm.Fill_Grid()
                End If
            End If

            If TypeOf (CalledForm_) Is FrmAlarmCheckPay Then
                Dim Frm As FrmAlarmCheckPay
                Frm = CalledForm_
                If Frm.Visible = True Then
                    Frm.Fill_Grid()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Makes two passes over the grid: the first normalizes descriptions, and the second rejects
    ''' the batch on the first cheque already in the Passed status.
    ''' </summary>
    Private Function Validating_() As Boolean
        Dim Cls As New ChequePayD

        Dim strValue_ As String

        For i As Integer = 0 To GridEX1.RowCount - 1
            strValue_ = GetStringValue(GridEX1.GetRow(i).Cells("RowDesc").Value, "")
            GridEX1.GetRow(i).BeginEdit()
            ' The trimmed text is run through GetRemoveExtraBlank and written back into the grid,
            ' so INSERT_ stores this normalized text.
            GridEX1.GetRow(i).Cells("RowDesc").Value = GetRemoveExtraBlank(strValue_.Trim)
            GridEX1.GetRow(i).EndEdit()
        Next

        '-----------------------------------
        If FarsiDate.Test_Date(ucFDate.Value) <> "" Then
            Msg.Err(FarsiDate.Test_Date(ucFDate.Value), "خطا")
            ucFDate.Focus()
            Return False
        End If
        '-----------------------------------

        Dim Value As String
        For i As Integer = 0 To GridEX1.RowCount - 1
            ' A missing RowID becomes -1 and is passed to the status lookup as is.
            Value = GetNumericValue(GridEX1.GetRow(i).Cells("RowID").Value, -1)
            If Cls.Get_Fix_ChequePayStatus_ID(CLng(Value)) = Fix_ChequePayStatus.Passed Then
                Msg.Err("این چک قبلآ پاس شده است", "خطا")
                ' Moves the grid to the offending row so the user can remove it before saving
                ' again.
                GridEX1.MoveTo(i)
                Return False
            End If

            '-----------------------------------
        Next i

        Return True

    End Function

    ''' <summary>
    ''' Each data object receives TR and the connection, so their commands share one transaction.
    ''' Any failed step rolls back every row processed so far, not only the current one.
    ''' </summary>
    Private Function INSERT_() As Boolean
        Dim SQLCnnection As New Data.SqlClient.SqlConnection(PublicVariables.CnString)
        Dim TR As Data.SqlClient.SqlTransaction

        Dim logic As Boolean = True
        Dim FunRet As Boolean = False

        Try

            SQLCnnection.Open()
            TR = SQLCnnection.BeginTransaction

            For i = 0 To GridEX1.RowCount - 1
                ' A fresh GUID is passed to the detail insert and then used to look up the new
                ' detail row's ID, which the accounting document step needs.
                Dim Guid_Identifier As Guid = Salesroom.Functions.Get_UniqueIdentifier
                Dim ForiegnKeyID As Long = -1

                Dim ChequePayD As New ChequePayD(TR, SQLCnnection)
                Dim ChequePayH As New ChequePayH(TR, SQLCnnection)
                Dim dt As DataTable


                Dim ChequePayH_ID As String = GetNumericValue(GridEX1.GetRow(i).Cells("RowID").Value, -1)
                Dim RowDesc_ As String = GetStringValue(GridEX1.GetRow(i).Cells("RowDesc").Value, "")

                ' The header is read only to get BankAccount_ID for the balance check; if the
                ' header is missing, the ID stays -1.
                dt = ChequePayH.Select_By_RowID(ChequePayH_ID)
                Dim BankAccount_ID As Long = -1
                If dt.Rows.Count > 0 Then
                    BankAccount_ID = GetNumericValue(dt.Rows(0)("BankAccount_ID"), -1)
                End If

                ' Each step runs only while logic is True. A failure moves the grid to that row
                ' and leaves the loop, and the rollback below undoes all earlier rows.
                If logic = True AndAlso ChequePayD.Insert_(ChequePayH_ID, Fix_ChequePayStatus.Passed, ucFDate.Value, RowDesc_, Guid_Identifier) = False Then logic = False : GridEX1.MoveTo(i) : Exit For

                ForiegnKeyID = Salesroom.Functions.Get_RowID_By_UniqueIdentifierValue("ChequePayD", Guid_Identifier.ToString)

                If logic = True AndAlso ChequePayH.Update_Fix_ChequePayStatus_ID(ChequePayH_ID, Fix_ChequePayStatus.Passed) = False Then logic = False : GridEX1.MoveTo(i) : Exit For

                If logic = True Then
                    Dim AutoDoc As New AutoDoc(TR, SQLCnnection)

                    If AutoDoc.ChequePay_2(ForiegnKeyID) = False Then logic = False : GridEX1.MoveTo(i) : Exit For
                End If
                '-----------------------------------
                If logic = True Then
                    If PublicVariables.AppSettings_.PreventNegateBankAccount Then
                        ' The remainder is read after this row's accounting document has been
                        ' created. For example, a remainder of -500 sets the error text, stops the
                        ' loop and rolls back the batch.
                        Dim Remainder As Decimal = Salesroom.Functions.Get_LastRemainderAcc2(Fix_Acc2Type.BankAccount, BankAccount_ID, RemainderType.BranchAccount)
                        If Remainder < 0 Then
                            logic = False : GridEX1.MoveTo(i)
                            PublicVariables.LastErrorDesc_ = "موجودی حساب بانکی کافی نمی باشد"
                            Exit For
                        End If
                    End If
                End If
            Next i

            ' Commit happens only after every row has passed all steps; otherwise the rollback is
            ' followed by an error message to the user.
            If logic = True Then
                TR.Commit()
                FunRet = True
            Else
                TR.Rollback()
                ClsGeneral.MsgLastError()
                FunRet = False
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Function INSERT_() As Boolean", Err.Description)
            ClsGeneral.MsgLastError()
            FunRet = False
        Finally
            ' The connection is closed and disposed whether the save succeeded, failed or threw.
            SQLCnnection.Close()
            TR = Nothing
            SQLCnnection.Dispose()
        End Try

        Return FunRet
    End Function

    ''' <summary>
    ''' Adds one grid row per ID whose header exists; IDs with no matching record are skipped
    ''' without a message.
    ''' </summary>
    Private Sub SHOW_INFO_()
        Try

            Dim Cls As New ChequePayH

            For i As Integer = 0 To UBound(ChequePayH_ID_)
                Dim dt As New DataTable

                dt = Cls.Select_By_RowID(ChequePayH_ID_(i))
                If dt.Rows.Count > 0 Then
                    GridEX1.AddItem()
                    Dim r As Integer = GridEX1.RowCount - 1
                    With GridEX1
                        .GetRow(r).BeginEdit()

                        .GetRow(r).Cells("RowID").Value = ChequePayH_ID_(i)
                        ' Price is formatted with thousands separators, so 1500000 shows as
                        ' "1,500,000".
                        .GetRow(r).Cells("ChequePrice").Value = GetNumericValue(dt.Rows(0)("ChequePrice"), 0).ToString("#,##0")
                        .GetRow(r).Cells("PageSerial").Value = GetStringValue(dt.Rows(0)("PageSerial"), "")

                        .GetRow(r).EndEdit()
                    End With


                End If

                dt.Dispose()

            Next i

            Cls = Nothing

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub

#End Region

#Region "General Functions"

    ''' <summary>
    ''' Order matters: the date defaults to today's Farsi date before the rows are loaded, and after
    ''' loading, the form's current size becomes its minimum size.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            ' Limits each row description to 500 characters at the grid level.
            Me.GridEX1.CurrentTable.Columns("RowDesc").MaxLength = 500

            Set_ucf_Properties()
            Fill_Combo()
            ucFDate.Value = FarsiDate.strFarsiDate
            SHOW_INFO_()

            Set_AutoComplete_Sourse()
            '------------------------------
            MinimumSize = Size
            Me.SetUserAccess()

            LoadSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    Private Sub Set_ucf_Properties()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Called instead of Close only when SaveData receives False; the Save button always passes
    ''' True.
    ''' </summary>
    Private Sub CLEAR_DATA_()


    End Sub

    Private Sub Fill_Combo()


    End Sub

    Private Sub Set_AutoComplete_Sourse()

    End Sub

    'General
    Private Sub LoadSettings()
        Try


        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try


        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

#End Region


    
End Class
