' A form that records a new detail row for one received cheque, identified by ChequeRecH_ID_,
' which the caller sets before showing it. On load it shows the header's price and page serial,
' and preselects the bank account from the header's latest detail row. Save calls Validating_ and
' then INSERT_. INSERT_ adds a detail row with status Fix_ChequeRecStatus.برگشتی, sets the header
' to that status and creates the accounting document, all in one transaction. The form then closes
' and, if CalledForm_ is a visible FrmSelectChequeRecH_4, refreshes that grid and reselects the
' header row.
Imports SR_Common
Imports SR_Common.Enums
Imports SR_DatabaseLayer.Salesroom
Imports System.Data.SqlClient
Imports AmirLibrary
Imports AmirLibrary.AmirValidation

Public Class FrmNewChequeRecD_6
#Region "Class Level Members And Properties"
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewChequeRecD_6\"
    ''' <summary>
    ''' ID of the cheque header this form works on. It stays -1 unless the caller assigns it, and it
    ''' must be set before Load, because SHOW_INFO_ reads it there and Validating_ and INSERT_ read
    ''' it on save.
    ''' </summary>
    Public ChequeRecH_ID_ As Int64 = -1
    ''' <summary>
    ''' Optional caller. Only a FrmSelectChequeRecH_4 is acted on after a successful save.
    ''' </summary>
    Public CalledForm_ As Form = Nothing
#End Region

#Region "Forms and Controls Events"
    ''' <summary>
    ''' Closing raises FormClosing, which calls SaveSettings before the form goes away.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Passes True, so a successful save closes the form instead of clearing it.
    ''' </summary>
    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        SaveData(True)
    End Sub
    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Escape and F3 go through PerformClick so the same button handlers, with their own error
    ''' handling, run for keys and clicks.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    btnExit.PerformClick()
                Case Keys.F2

                Case Keys.F3
                    btnSaveAndClose.PerformClick()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Enter moves focus to the next control. SuppressKeyPress keeps the Enter key from reaching
    ''' the text box itself.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRowDesc.KeyDown, txtPageSerial.KeyDown, txtChequePrice.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub
#End Region

#Region "Functions And Procedures"
    ''' <summary>
    ''' Order matters: if validation or the insert fails, the method returns before closing, so the
    ''' user can correct the data. Code after Me.Close still runs, because Close does not end this
    ''' method.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)

        If Not (Validating_()) Then Return
        If Not (INSERT_()) Then Return

        If IsCloseAfterSave_ = True Then
            '------------------------CLose-----------------------
            Me.Close()
        Else
            CLEAR_DATA_()
        End If

        '------------------------------------------------------
        If Not (IsNothing(CalledForm_)) Then
            ' The caller's grid is refreshed only while it is visible. Find then selects the row
            ' whose RowID equals ChequeRecH_ID_, which is the header just changed.
            If TypeOf CalledForm_ Is FrmSelectChequeRecH_4 Then
                Dim frmchequerec As FrmSelectChequeRecH_4 = CType(CalledForm_, FrmSelectChequeRecH_4)
                If frmchequerec.Visible = True Then
                    frmchequerec.Fill_Grid()
                    frmchequerec.GridEX1.Find(frmchequerec.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, ChequeRecH_ID_, -1, 1)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs the checks in order. The first failure shows a message, focuses the offending control
    ''' where there is one, and returns False.
    ''' </summary>
    Private Function Validating_() As Boolean

        Dim frd As New ChequeRecD()

        ' The cleaned description is written back to the box, so the saved text is exactly what
        ' the user sees.
        txtRowDesc.Text = AmirValidation.Validating.GetRemoveExtraBlank(txtRowDesc.Text.Trim)

        ' A non-empty result from Test_Date is itself the error text and is shown as is.
        If FarsiDate.Test_Date(ucFDate.Value) <> "" Then
            Msg.Err(FarsiDate.Test_Date(ucFDate.Value), "خطا")
            ucFDate.Focus()
            Return False
        End If
        ' A negative ReturnId means no bank account is selected.
        If ucfBankAccount.ReturnId < 0 Then
            Msg.Err("حساب بانکی مشخص نیست", "خطا")
            ucfBankAccount.Focus()
            Return False
        End If
        ' Reads the header status from the database, not from the form. The save goes ahead only
        ' while the cheque is still Fix_ChequeRecStatus.واگذارشده, so a change made by another
        ' user since the form opened blocks it.
        If frd.Get_Fix_ChequeRecStatus_ID(ChequeRecH_ID_) <> Fix_ChequeRecStatus.واگذارشده Then
            Msg.Err("وضعیت این چک توسط کاربر دیگری تغییر یافته است", "خطا")
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' The detail insert, the header update and the accounting document share Edit_Cn and Edit_Tr,
    ''' so they commit or roll back together. bSuccessful_ gates each step, and after the first
    ''' failure the remaining steps are skipped.
    ''' </summary>
    Private Function INSERT_() As Boolean
        Dim bResult_ As Boolean = False
        Dim bSuccessful_ As Boolean = True

        Dim Edit_Cn As New SqlConnection(PublicVariables.CnString)
        Dim Edit_Tr As SqlTransaction

        Try
            Edit_Cn.Open()

            Edit_Tr = Edit_Cn.BeginTransaction

            Dim NewRowID As Int64
            Dim frd As New ChequeRecD(Edit_Tr, Edit_Cn)
            Dim frh As New ChequeRecH(Edit_Tr, Edit_Cn)
            ' A fresh GUID is stored with the new row so its generated RowID can be found again
            ' after the insert.
            Dim UID As Guid = Functions.Get_UniqueIdentifier
            NewRowID = -1

            If bSuccessful_ AndAlso frd.Insert_(ChequeRecH_ID_, Fix_ChequeRecStatus.برگشتی, -1, ucfBankAccount.ReturnId, -1, ucFDate.Value, txtRowDesc.Text, UID) = False Then
                bSuccessful_ = False
            End If
            ' Looks up the new detail row's RowID through the GUID written just above. If the
            ' insert failed, the value is never used, because the later steps check bSuccessful_.
            NewRowID = Functions.Get_RowID_By_UniqueIdentifierValue("ChequeRecD", UID.ToString)

            ' Moves the header to the same status as the new detail row, inside the same
            ' transaction.
            If bSuccessful_ AndAlso frh.Update_Fix_ChequeRecStatus_ID(ChequeRecH_ID_, Fix_ChequeRecStatus.برگشتی) = False Then
                bSuccessful_ = False
            End If

            If bSuccessful_ Then
                'اعلام برگشتی چک دریافتی به حساب خوابانده شده
                Dim ad As New SR_DatabaseLayer.Accounting.AutoDoc(Edit_Tr, Edit_Cn)
                ' Builds the accounting document for the new detail row. A False result rolls back
                ' both earlier writes.
                If ad.ChequeRec_6(NewRowID) = False Then
                    bSuccessful_ = False
                End If
            End If

            ' Commits only when all three steps succeeded. Otherwise it rolls back and
            ' ClsGeneral.MsgLastError reports the stored error.
            If bSuccessful_ Then
                Edit_Tr.Commit()
                bResult_ = True
            Else
                Edit_Tr.Rollback()
                ClsGeneral.MsgLastError()
                bResult_ = False
            End If
        Catch ex As Exception
            ' On an exception bResult_ stays False. The open transaction is not committed, and
            ' SqlClient rolls it back when the connection is closed below.
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Function INSERT_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            ' Runs on every path, so the connection is always closed and disposed, whether the
            ' save succeeds, fails or throws.
            Edit_Cn.Close()
            Edit_Tr = Nothing
            Edit_Cn.Dispose()
        End Try

        Return bResult_
    End Function
    ''' <summary>
    ''' Missing values fall back to defaults: price 0, page serial empty, bank account -1.
    ''' </summary>
    Private Sub SHOW_INFO_()
        Try
            Dim frd As ChequeRecD
            Dim frh As ChequeRecH

            frh = New ChequeRecH
            Dim dtH As New DataTable
            dtH = frh.Select_By_RowID(ChequeRecH_ID_)
            If dtH.Rows.Count > 0 Then
                ' The price is formatted with thousands separators, so 1500000 is shown as
                ' "1,500,000".
                txtChequePrice.Text = AmirValidation.Validating.GetNumericValue(dtH.Rows(0)("ChequePrice"), 0).ToString("#,##0")
                txtPageSerial.Text = AmirValidation.Validating.GetStringValue(dtH.Rows(0)("PageSerial"), "")
            End If
            dtH.Dispose()
            frh = Nothing

            frd = New ChequeRecD
            Dim dt As DataTable
            ' Get_MaxRowID picks the header's latest detail row, and its bank account becomes the
            ' default for the new row.
            dt = frd.Select_By_RowID(frd.Get_MaxRowID(ChequeRecH_ID_))
            If dt.Rows.Count > 0 Then
                ucfBankAccount.ID = CType(AmirValidation.Validating.GetNumericValue(dt.Rows(0)("BankAccount_ID"), -1), Double)
            End If
            dt.Dispose()
            frd = Nothing
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Set_ucf_Properties runs before SHOW_INFO_, so ucfBankAccount already has its connection
    ''' string and filter when its ID is assigned.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            txtRowDesc.MaxLength = 500

            Set_ucf_Properties()
            ucfBankAccount.ButtonEnabled = False
            Fill_Combo()

            ucFDate.Value = FarsiDate.strFarsiDate
            SHOW_INFO_()

            Set_AutoComplete_Sourse()

            ' The designer size becomes the minimum, so the form cannot shrink below its initial
            ' layout.
            Me.MinimumSize = Me.Size

            SetUserAccess()
            LoadSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    Private Sub Set_ucf_Properties()
        Try
            Dim whereClause_ As String = ""
            ' "(1=1)" is always true, so the bank-account lookup is not restricted.
            whereClause_ = " (1=1) "
            With ucfBankAccount
                .ConnectionString = PublicVariables.CnString
                .WhereClause = whereClause_
            End With
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub
    Private Sub CLEAR_DATA_()

    End Sub
    Private Sub Fill_Combo()

    End Sub
    ''' <summary>
    ''' Runs only when the auto-complete setting is on. It offers existing ChequeRecD descriptions,
    ''' taken from the first column of each returned row, as suggestions for txtRowDesc.
    ''' </summary>
    Private Sub Set_AutoComplete_Sourse()
        Try
            If PublicVariables.AppSettings_.IsAutoCompleteActive = False Then Return

            Dim i As Integer
            Dim dt As New DataTable
            dt = Functions.Get_AutoComplete("RowDesc", "ChequeRecD", "")

            Dim namesList As New AutoCompleteStringCollection
            For i = 0 To dt.Rows.Count - 1
                namesList.Add(dt.Rows(i).Item(0).ToString)
            Next i
            With txtRowDesc
                .AutoCompleteSource = AutoCompleteSource.CustomSource
                .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                .AutoCompleteCustomSource = namesList
            End With
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Sub Set_AutoComplete_Sourse()", Err.Description)
        End Try
    End Sub

    Private Sub LoadSettings()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
    Private Sub SaveSettings()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' LoadProductSettings must follow InitializeComponent, because it replaces images on buttons
    ''' the designer creates.
    ''' </summary>
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()

    End Sub

    Sub LoadProductSettings()
        Try
            ' Generic and Security keep the designer's images. Only the listed products change
            ' anything.
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.Generic

                Case Enums.ProductName.Security

                ' Only the Melvetia product swaps in its own button images.
                Case Enums.ProductName.Melvetia
                    Me.btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    Me.btnExit.Image = My.Resources.MelvetiaSkin_Exit3

            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
End Class
