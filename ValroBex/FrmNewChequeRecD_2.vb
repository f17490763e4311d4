' Records the return of a received cheque whose header row is identified by ChequeRecH_ID_, which
' the caller sets before the form loads. On load it shows that cheque's price and page serial. On
' save it checks the date and re-reads the cheque's status, then in one SQL transaction inserts a
' Returned detail row, sets the header to Returned and posts an accounting document. It commits
' only if all three steps succeed. Afterwards the form closes, and a visible calling
' FrmSelectChequeRecH has its grid refilled and the cheque's row found again.
Option Strict On
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.ComponentModel
Imports SR_Common.Enums
Imports SR_Common.PublicVariables
Imports SR_Common.GeneralProcedures
Imports SR_Common.ErrorLog
Imports AmirLibrary.Msg
Imports AmirLibrary.FarsiDate
Imports SR_DatabaseLayer.Salesroom
Imports SR_DatabaseLayer.Accounting
Imports AmirLibrary.AmirValidation.Validating

Public Class FrmNewChequeRecD_2
#Region "Definitions"
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewChequeRecD_2\"
    ''' <summary>
    ''' Key of the cheque header row. Loading, validating, inserting and re-selecting the grid row
    ''' all use it, so it must be set before the form is shown.
    ''' </summary>
    Public ChequeRecH_ID_ As Long = -1
    ''' <summary>
    ''' Optional caller. Only a FrmSelectChequeRecH is refreshed after a save; any other form type
    ''' is ignored.
    ''' </summary>
    Public CalledForm_ As Form = Nothing
#End Region

#Region "Control"
    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            LastErrorDesc_ = [Err].Description
            WriteLog([Err].Number.ToString, ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", [Err].Description)
        End Try
    End Sub

    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        SaveData(True)
    End Sub

    ''' <summary>
    ''' Errors here are only logged, and e.Cancel is never set, so a settings failure cannot block
    ''' closing.
    ''' </summary>
    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            SaveSettings()
        Catch ex As Exception
            LastErrorDesc_ = [Err].Description
            WriteLog([Err].Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", [Err].Description)
        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    ' Keys are routed through PerformClick so they run the same handler as a mouse
                    ' click. F3 saves and closes; F2 has no action.
                    btnExit.PerformClick()
                Case Keys.F2
                Case Keys.F3
                    btnSaveAndClose.PerformClick()
            End Select
        Catch ex As Exception
            LastErrorDesc_ = [Err].Description
            WriteLog([Err].Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", [Err].Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            LastErrorDesc_ = [Err].Description
            WriteLog([Err].Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", [Err].Description)
        End Try
    End Sub

    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles txtRowDesc.KeyDown, txtPageSerial.KeyDown, txtChequePrice.KeyDown
        ' Enter acts like Tab in these boxes. SuppressKeyPress stops the Enter key from reaching
        ' the text box.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub

    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        ' Each step must succeed before the next runs. A failed check or a rolled-back insert
        ' leaves the form open with its data intact.
        If Not Validating_() Then Exit Sub
        If Not INSERT_() Then Exit Sub
        If IsCloseAfterSave_ Then
            Me.Close()
        Else
            CLEAR_DATA_()
        End If
        ' This still runs after Me.Close, because Close does not end the current method and the
        ' form's fields stay readable.
        If Not IsNothing(CalledForm_) Then
            If TypeOf CalledForm_ Is FrmSelectChequeRecH Then
                Dim selectForm As FrmSelectChequeRecH = CType(CalledForm_, FrmSelectChequeRecH)
                If selectForm.Visible Then
                    selectForm.Fill_Grid()
                    ' Looks up the header id in the grid's RowID column so the returned cheque is
                    ' selected again after the refill.
                    selectForm.GridEX1.Find(selectForm.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, ChequeRecH_ID_, -1, 1)
                End If
            End If
        End If
    End Sub

#End Region

#Region "SQL"
    Private Function Validating_() As Boolean
        Dim objCheque As New SR_DatabaseLayer.Salesroom.ChequeRecD

        ' The description is normalised and written back into the box first, so the checked and
        ' inserted text is the cleaned one.
        txtRowDesc.Text = GetRemoveExtraBlank(txtRowDesc.Text.Trim)
        ' Test_Date returns an empty string for a valid date; any other result is the message
        ' shown to the user.
        If Not Test_Date(ucFDate.Value) = "" Then
            Err(Test_Date(ucFDate.Value), "خطا")
            ucFDate.Focus()
            Return False
        End If

        ' The status is read fresh from the database at save time, not when the form opened. Any
        ' value other than 1 aborts the save, which catches changes made meanwhile by another
        ' user.
        Dim FixChequeStatusID As Integer = objCheque.Get_Fix_ChequeRecStatus_ID(ChequeRecH_ID_)
        If FixChequeStatusID <> 1 Then
            Err("وضعیت این چک توسط کاربر دیگری تغییر یافته است", "خطا")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns True only after a commit. A False result from any layer call, or an exception,
    ''' leaves IsInsert False.
    ''' </summary>
    Private Function INSERT_() As Boolean
        Dim IsInsert As Boolean = False
        ' Each step after the first runs only while this flag is still True, so the first failure
        ' skips the remaining work and leads to rollback.
        Dim IsAccessToCommit As Boolean = True

        Dim newRowID As Long

        Dim cn As New SqlConnection(CnString)
        Dim ChequeRecDTrs As SqlTransaction
        Try
            cn.Open()
            ChequeRecDTrs = cn.BeginTransaction
            Dim objChequeD As New SR_DatabaseLayer.Salesroom.ChequeRecD(ChequeRecDTrs, cn)
            Dim objChequeH As New SR_DatabaseLayer.Salesroom.ChequeRecH(ChequeRecDTrs, cn)
            ' A fresh GUID is stored with the new detail row so its database-generated RowID can
            ' be looked up right after the insert.
            Dim UniqueColIDValue_ As Guid = Functions.Get_UniqueIdentifier()

            newRowID = -1
            If Not objChequeD.Insert_(ChequeRecH_ID_, SR_Common.Enums.Fix_ChequeRecStatus.Returned, -1, -1, -1, ucFDate.Value, txtRowDesc.Text, UniqueColIDValue_) Then IsAccessToCommit = False
            ' The looked-up RowID is what the accounting step below posts against.
            newRowID = Functions.Get_RowID_By_UniqueIdentifierValue("ChequeRecD", UniqueColIDValue_.ToString)

            If IsAccessToCommit Then
                If Not objChequeH.Update_Fix_ChequeRecStatus_ID(ChequeRecH_ID_, SR_Common.Enums.Fix_ChequeRecStatus.Returned) Then IsAccessToCommit = False
            End If

            If IsAccessToCommit Then
                Dim objAutoDoc As New SR_DatabaseLayer.Accounting.AutoDoc(ChequeRecDTrs, cn)
                ' Builds the accounting document for the new detail row inside the same
                ' transaction, so the cheque and accounting records change together or not at all.
                If Not objAutoDoc.ChequeRec_3(newRowID) Then
                    IsAccessToCommit = False
                End If
            End If

            If IsAccessToCommit Then
                ChequeRecDTrs.Commit()
                IsInsert = True
            Else
                ' Undoes the detail insert and the header update, then shows the last recorded
                ' error to the user.
                ChequeRecDTrs.Rollback()
                ClsGeneral.MsgLastError()
                IsInsert = False
            End If
        Catch ex As Exception
            LastErrorDesc_ = [Err].Description
            WriteLog([Err].Number.ToString, ClassFullName_ & "Private Function INSERT_()", [Err].Description)
            ClsGeneral.MsgLastError()
        Finally
            cn.Close()
            ChequeRecDTrs = Nothing
            cn.Dispose()
        End Try
        Return IsInsert
    End Function

    ''' <summary>
    ''' If no header row matches, both boxes keep their current text. For example, a price of
    ''' 1500000 is shown as 1,500,000.
    ''' </summary>
    Private Sub SHOW_INFO_()
        Try
            Dim objChequeH As New SR_DatabaseLayer.Salesroom.ChequeRecH
            Dim dt As New DataTable
            dt = objChequeH.Select_By_RowID(ChequeRecH_ID_)
            If dt.Rows.Count > 0 Then
                txtChequePrice.Text = GetNumericValue(dt.Rows(0)("ChequePrice"), 0D).ToString("#,##0")
                txtPageSerial.Text = GetStringValue(dt.Rows(0)("PageSerial"), "")
            End If
            dt.Dispose()
            objChequeH = Nothing
        Catch ex As Exception
            LastErrorDesc_ = [Err].Description
            WriteLog([Err].Number.ToString, ClassFullName_ & "Sub SHOW_INFO_()", [Err].Description)
        End Try
    End Sub

#End Region

#Region "Methods"
    ''' <summary>
    ''' The date is set before SHOW_INFO_, and MinimumSize takes the designer size so the window
    ''' cannot be shrunk below it.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            Me.txtRowDesc.MaxLength = 500
            Set_ucf_Properties()
            Fill_Combo()
            ucFDate.Value = strFarsiDate
            SHOW_INFO_()
            Set_AutoComplete_Sourse()
            Me.MinimumSize = Me.Size
            SetUserAccess()
            LoadSettings()
        Catch ex As Exception
            LastErrorDesc_ = [Err].Description
            WriteLog([Err].Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", [Err].Description)
        End Try
    End Sub

    Private Sub Set_ucf_Properties()
        Try

        Catch ex As Exception
            LastErrorDesc_ = [Err].Description
            WriteLog([Err].Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", [Err].Description)
        End Try
    End Sub

    Private Sub CLEAR_DATA_()

    End Sub

    Private Sub Fill_Combo()

    End Sub

    ''' <summary>
    ''' Suggestions come from the RowDesc values already saved in ChequeRecD. When the app setting
    ''' is off, the box keeps its default behaviour.
    ''' </summary>
    Private Sub Set_AutoComplete_Sourse()
        Try
            If AppSettings_.IsAutoCompleteActive Then
                Dim dt As New DataTable
                dt = Functions.Get_AutoComplete("RowDesc", "ChequeRecD", "")
                Dim b As New AutoCompleteStringCollection
                For i As Integer = 0 To dt.Rows.Count - 1
                    b.Add(dt.Rows(i)(0).ToString)
                Next

                With txtRowDesc
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = b
                End With
            End If

        Catch ex As Exception
            LastErrorDesc_ = [Err].Description
            WriteLog([Err].Number.ToString, ClassFullName_ & "Sub Set_AutoComplete_Sourse()", [Err].Description)
        End Try
    End Sub

    Private Sub LoadSettings()
        Try

        Catch ex As Exception
            LastErrorDesc_ = [Err].Description
            WriteLog([Err].Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", [Err].Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try

        Catch ex As Exception
            LastErrorDesc_ = [Err].Description
            WriteLog([Err].Number.ToString, ClassFullName_ & "Sub SaveSettings()", [Err].Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            LastErrorDesc_ = [Err].Description
            WriteLog([Err].Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", [Err].Description)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' LoadProductSettings sets button images, so it must run after InitializeComponent has created
    ''' the buttons.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        LoadProductSettings()
    End Sub

    Public Sub LoadProductSettings()
        Try
            ' Only the Melvetia product swaps the button images; the other listed products keep
            ' the designer's images.
            Select Case ProductName_
                Case Enums.ProductName.Accounting
                Case Enums.ProductName.Restaurant
                Case Enums.ProductName.Melvetia
                    btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    btnExit.Image = My.Resources.MelvetiaSkin_Exit3
            End Select
        Catch ex As Exception
            LastErrorDesc_ = [Err].Description
            WriteLog([Err].Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", [Err].Description)
        End Try
    End Sub

End Class
