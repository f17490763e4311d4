' Records one processing step for an existing received-cheque header. The form shows the cheque's
' price and page serial, and prefills the bank account from the header's latest detail row. On
' save it checks that the header's status is still وصول_شده. It then inserts a ChequeRecD row with
' status نزد_صندوق, moves the header to that status and builds an accounting document, all in one
' SQL transaction. The caller must set ChequeRecH_ID_ before the form loads, because loading,
' validation and saving all read it. On success a calling FrmSelectChequeRecH_4 is refreshed and
' repositioned on that header.
Imports SR_Common
Imports SR_DatabaseLayer
Imports AmirLibrary
Imports AmirLibrary.AmirValidation
Public Class FrmNewChequeRecD_5
    ''' <summary>
    ''' Prefix for the location string passed to ErrorLog.WriteLog in every Catch block of this
    ''' form.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewChequeRecD_5\"
    ''' <summary>
    ''' Header RowID this form works on. It stays -1 unless the caller assigns it before Load.
    ''' </summary>
    Public ChequeRecH_ID_ As Int64 = -1
    ''' <summary>
    ''' Optional opening form. After a save, it is refreshed only when it is a
    ''' FrmSelectChequeRecH_4.
    ''' </summary>
    Public CalledForm_ As Form = Nothing
#Region "Page Control"
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            ' Each handler records the error text in LastErrorDesc_ and writes a log entry instead
            ' of letting the exception escape the event.
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub

    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        SaveData(True)
    End Sub

    ''' <summary>
    ''' Runs on every close, including the close that follows a successful save.
    ''' </summary>
    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Me.SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Escape closes, F3 saves and closes, and F2 is matched but does nothing.
            Select Case e.KeyCode
                Case Keys.Escape
                    btnExit.PerformClick()
                Case Keys.F2
                Case Keys.F3
                    btnSaveAndClose.PerformClick()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Makes Enter act like Tab in the three textboxes. Handled and SuppressKeyPress stop the Enter
    ''' key from being processed by the textbox itself.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRowDesc.KeyDown, txtPageSerial.KeyDown, txtChequePrice.KeyDown
        '-- all textboxes
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                System.Windows.Forms.SendKeys.Send("{TAB}")
        End Select
    End Sub

#End Region

#Region "SaveData"

    ''' <summary>
    ''' Steps run in a fixed order: validate, then insert, then close or clear, then refresh the
    ''' caller. If validation or the insert fails, the method exits early, so the form stays open
    ''' and the caller is not refreshed.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        '---------- Validating
        If Not Me.Validating_() Then Exit Sub

        '---------- persist data
        If Not INSERT_() Then Exit Sub

        If IsCloseAfterSave_ Then
            Me.Close()
        Else
            Me.CLEAR_DATA_()
        End If

        If Not IsNothing(Me.CalledForm_) Then
            If TypeOf CalledForm_ Is FrmSelectChequeRecH_4 Then
                With CType(Me.CalledForm_, FrmSelectChequeRecH_4)
                    ' The caller is refreshed only while visible. Find then selects the grid row
                    ' whose RowID equals ChequeRecH_ID_, so the user lands back on the cheque just
                    ' processed.
                    If .Visible Then
                        .Fill_Grid()
                        .GridEX1.Find(.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, Me.ChequeRecH_ID_, -1, 1)
                    End If
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks run in order: date, bank account, then current status. The first failure shows a
    ''' message, focuses the control where there is one, and returns False.
    ''' </summary>
    Private Function Validating_() As Boolean
        Dim ChequeRecD_ As New SR_DatabaseLayer.Salesroom.ChequeRecD
        ' The description is trimmed, extra blanks are removed, and the result is written back so
        ' the stored text matches what is shown.
        txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRowDesc.Text.Trim())

        ' Test_Date returns an empty string for a valid date and otherwise the message to display.
        If FarsiDate.Test_Date(ucFDate.Value) <> "" Then
            Msg.Err(FarsiDate.Test_Date(ucFDate.Value), "خطا")
            ucFDate.Focus()
            Return False
        End If
        '----------------------------------
        If (ucfBankAccount.ReturnId < 0) Then
            Msg.Err("حساب بانکی مشخص نیست", "خطا")
            ucfBankAccount.Focus()
            Return False
        End If

        '----------------------------
        If ChequeRecD_.Get_Fix_ChequeRecStatus_ID(ChequeRecH_ID_) <> CInt(SR_Common.Enums.Fix_ChequeRecStatus.وصول_شده) Then
            AmirLibrary.Msg.Err("وضعیت این چک توسط کاربر دیگری تغییر یافته است", "خطا")
            Return False
        End If

        Return True
    End Function

	''' <summary>
	''' Res_ chains the steps: each write runs only if the previous one succeeded, and a single
	''' Commit or Rollback happens at the end. The function returns True only after Commit.
	''' </summary>
	Private Function INSERT_() As Boolean
		Dim myRes_ As Boolean = False
        Dim Res_ As Boolean = True
        Dim Cn_ As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim Tr_ As SqlClient.SqlTransaction

		Try

            Cn_.Open()
            ' The detail writer, the header writer and AutoDoc all share Tr_ and Cn_. The detail
            ' insert, the header status change and the accounting document therefore commit or
            ' roll back together.
            Tr_ = Cn_.BeginTransaction()

            Dim ChequeRecD_ As New SR_DatabaseLayer.Salesroom.ChequeRecD(Tr_, Cn_)
            Dim ChequeRecH_ As New SR_DatabaseLayer.Salesroom.ChequeRecH(Tr_, Cn_)

            Dim NewRecID_ As Int64
            ' The new row is tagged with this GUID so its generated RowID can be found after the
            ' insert.
            Dim MyUniqueIdentifier As Guid = SR_DatabaseLayer.Salesroom.Functions.Get_UniqueIdentifier
            '--------------------
            NewRecID_ = -1

            If Res_ Then
                ' The detail row links to the header with status نزد_صندوق, the chosen bank
                ' account, the form date and the normalized description. The two remaining id
                ' arguments are passed as -1.
                If Not ChequeRecD_.Insert_(CType(ChequeRecH_ID_, Int64), _
                 SR_Common.Enums.Fix_ChequeRecStatus.نزد_صندوق, _
                 -1, _
                 Me.ucfBankAccount.ReturnId, _
                 -1, _
                 Me.ucFDate.Value, _
                 Me.txtRowDesc.Text, _
                 MyUniqueIdentifier) Then

                    Res_ = False
                End If
            End If

            '-------------
            NewRecID_ = SR_DatabaseLayer.Salesroom.Functions.Get_RowID_By_UniqueIdentifierValue("ChequeRecD", MyUniqueIdentifier.ToString())

            '-------------
            If Res_ Then
                ' Moves the header to the same status as the new detail row.
                If Not ChequeRecH_.Update_Fix_ChequeRecStatus_ID(ChequeRecH_ID_, SR_Common.Enums.Fix_ChequeRecStatus.نزد_صندوق) Then
                    Res_ = False
                End If
            End If
            '--------------
            If Res_ Then
                Dim AutoDoc_ As New SR_DatabaseLayer.Accounting.AutoDoc(Tr_, Cn_)
                ' Generates the accounting document for the new detail row inside the same
                ' transaction.
                If Not AutoDoc_.ChequeRec_5(NewRecID_) Then
                    Res_ = False
                End If
            End If
            '--------------
            If Res_ Then
                Tr_.Commit()
                myRes_ = True
            Else
                ' On any failed step everything is undone and the last error is shown to the user.
                Tr_.Rollback()
                ClsGeneral.MsgLastError()
                myRes_ = False
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Function INSERT_()", Err.Description)
            ClsGeneral.MsgLastError()
            myRes_ = False
        Finally
            ' The connection is closed and disposed on every path. A transaction that was not
            ' committed is not kept.
            Cn_.Close()
            Tr_ = Nothing
            Cn_.Dispose()
        End Try
        Return myRes_
    End Function

    Private Function UPDATE_() As Boolean
        Dim myRes_ As Boolean = False

        Return myRes_
    End Function

#End Region

    ''' <summary>
    ''' Fills the display fields from two separate reads that use no transaction. A missing or null
    ''' price shows as 0. The "#,##0" format adds thousands separators, so 1500000 becomes
    ''' "1,500,000".
    ''' </summary>
    Private Sub SHOW_INFO_()
        Try
            Dim ChequeRecH_ As New SR_DatabaseLayer.Salesroom.ChequeRecH
            Dim Dt_ As New DataTable
            Dt_ = ChequeRecH_.Select_By_RowID(ChequeRecH_ID_)
            If Dt_.Rows.Count > 0 Then
                txtChequePrice.Text = AmirLibrary.AmirValidation.Validating.GetNumericValue(Dt_.Rows(0)("ChequePrice"), 0).ToString("#,##0")
                txtPageSerial.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(Dt_.Rows(0)("PageSerial"), "")
            End If
            Dt_.Dispose()
            ChequeRecH_ = Nothing

            '--------------------------------------------------------
            Dim ChequeRecD_ As New SR_DatabaseLayer.Salesroom.ChequeRecD
            ' Get_MaxRowID picks the header's latest detail row. Its BankAccount_ID prefills the
            ' picker, or -1 when the value is missing.
            Dt_ = ChequeRecD_.Select_By_RowID(ChequeRecD_.Get_MaxRowID(ChequeRecH_ID_))
            If Dt_.Rows.Count > 0 Then
                ucfBankAccount.ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(Dt_.Rows(0)("BankAccount_ID"), -1)
            End If
            Dt_.Dispose()
            ChequeRecD_ = Nothing
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub

#Region "Form Functions"
    ''' <summary>
    ''' Order matters: the picker gets its connection and filter before SHOW_INFO_ assigns its ID.
    ''' The date is set to strFarsiDate before display. MinimumSize is taken from the designer size,
    ''' so the form cannot shrink below it.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            Me.txtRowDesc.MaxLength = 500

            Me.Set_ucf_Properties()

            ' The picker's button is disabled, which limits the account to the one prefilled from
            ' the latest detail row.
            ucfBankAccount.ButtonEnabled = False

            Me.Fill_Combo()
            Me.ucFDate.Value = FarsiDate.strFarsiDate

            SHOW_INFO_()

            Me.Set_AutoComplete_Sourse()
            Me.MinimumSize = Me.Size
            Me.SetUserAccess()
            Me.LoadSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    Private Sub Set_ucf_Properties()
        Try
            ' "(1=1)" is always true, so the picker's account list is not narrowed.
            Dim myWhereClause As String = " (1=1) "
            With ucfBankAccount
                .ConnectionString = SR_Common.PublicVariables.CnString
                .WhereClause = myWhereClause
            End With
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub

    Private Sub CLEAR_DATA_()
    End Sub

    Private Sub Fill_Combo()
    End Sub

    Private Sub Set_AutoComplete_Sourse()
        Try

            ' Autocomplete is built only when the application setting is on. It offers the
            ' existing RowDesc values from ChequeRecD, read from the first column of the returned
            ' table.
            If PublicVariables.AppSettings_.IsAutoCompleteActive Then
                Dim dt As New DataTable
                dt = SR_DatabaseLayer.Salesroom.Functions.Get_AutoComplete("RowDesc", "ChequeRecD", "")

                Dim strAutoComplete As System.Windows.Forms.AutoCompleteStringCollection
                Dim Index As Integer

                strAutoComplete = New System.Windows.Forms.AutoCompleteStringCollection

                For Index = 0 To dt.Rows.Count - 1
                    strAutoComplete.Add(dt.Rows(Index)(0).ToString)
                Next

                With txtRowDesc
                    ' A custom source with SuggestAppend both lists matches and completes the
                    ' typed text inline.
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = strAutoComplete
                End With

            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub Set_AutoComplete_Sourse()", Err.Description)
        End Try
    End Sub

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

#Region "Initialize"
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Called after InitializeComponent because it assigns images to buttons that the designer
        ' code creates.
        LoadProductSettings()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Sub LoadProductSettings() 'Vanda,Tadbir,Melvetia
        Try
            ' Only the Melvetia case replaces the button images. The other product values keep the
            ' designer images.
            Select Case PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.Vanda
                Case SR_Common.Enums.ProductName.Tadbir
                Case SR_Common.Enums.ProductName.Melvetia
                    btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    btnExit.Image = My.Resources.MelvetiaSkin_Exit3
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
#End Region

End Class
