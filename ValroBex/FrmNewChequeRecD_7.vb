' A form that records one expense entry against an existing cheque-receipt header, identified by
' ChequeRecH_ID_. On load it shows the header's price and page serial, and preselects the person
' from that header's most recent detail row. Saving runs validation first. It then makes three
' writes in one SQL transaction: a new ChequeRecD row with status Expense, the header's status
' changed to Expense, and an automatic accounting document for the new row. Either all three
' commit or all are rolled back. After a successful save, an opening FrmSelectChequeRecH_5 is
' refreshed and its grid is moved back to the same header.
Imports SR_DatabaseLayer
Imports SR_Common
Imports AmirLibrary

Public Class FrmNewChequeRecD_7
  ''' <summary>
  ''' Prefix for error-log entries; each handler appends its own signature so a log line shows where
  ''' the error was raised.
  ''' </summary>
  Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewChequeRecD_7\"
  ''' <summary>
  ''' The caller must set this before the form loads, because SHOW_INFO_ reads it during Load; -1
  ''' means no header has been set.
  ''' </summary>
  Public ChequeRecH_ID_ As Long = -1

  ''' <summary>
  ''' Optional opener. SaveData refreshes it only when it is a FrmSelectChequeRecH_5.
  ''' </summary>
  Public CalledForm_ As Form = Nothing

  Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
    Try
      Me.Close()
    Catch ex As Exception
      LastErrorDesc_ = Err.Description
      ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
    End Try
  End Sub

  Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
    SaveData(True)
  End Sub

  ''' <summary>
  ''' Runs on every close, whether it comes from Exit, Escape or Save and Close.
  ''' </summary>
  Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    Try
      SaveSettings()
    Catch ex As Exception
      LastErrorDesc_ = Err.Description
      ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
    End Try
  End Sub

  Private Sub ThisForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
    Try
      Select Case e.KeyCode
        ' Escape and F3 reuse the button handlers through PerformClick, so shortcuts and clicks
        ' follow one code path; F2 is caught but does nothing.
        Case Keys.Escape : btnExit.PerformClick()
        Case Keys.F2
        Case Keys.F3 : btnSaveAndClose.PerformClick()
      End Select
    Catch ex As Exception
      LastErrorDesc_ = Err.Description
      ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
    End Try
  End Sub

  Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      FormLoadEvents()
    Catch ex As Exception
      LastErrorDesc_ = Err.Description
      ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
    End Try
  End Sub

  ''' <summary>
  ''' Enter acts as Tab in these textboxes; Handled and SuppressKeyPress stop the Enter key itself
  ''' from reaching the control.
  ''' </summary>
  Private Sub TextBoxes_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
      txtRowDesc.KeyDown, txtPageSerial.KeyDown, txtChequePrice.KeyDown

    Select Case e.KeyCode
      Case Keys.Enter
        e.Handled = True
        e.SuppressKeyPress = True
        SendKeys.Send("{TAB}")
    End Select

  End Sub

#Region "Methods and Functions"
  ''' <summary>
  ''' Each step runs only if the one before it succeeded, so a failed validation or insert leaves
  ''' the form open with its inputs intact.
  ''' </summary>
  Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
    If Not (Validating_()) Then Return
    If Not (INSERT_()) Then Return
    If IsCloseAfterSave_ Then Me.Close() Else CLEAR_DATA_()

    If IsNothing(CalledForm_) = False Then
      If TypeOf CalledForm_ Is FrmSelectChequeRecH_5 Then
        With CType(CalledForm_, FrmSelectChequeRecH_5)
          If .Visible = True Then
            .Fill_Grid()
            ' Selects the grid row whose RowID equals this form's header id, so the user lands
            ' back on the cheque just changed.
            .GridEX1.Find(.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, Me.ChequeRecH_ID_, -1, 1)
          End If
        End With
      End If
    End If
  End Sub

  ''' <summary>
  ''' Normalises the description first, then stops at the first failing check, shows its message and
  ''' focuses the offending control.
  ''' </summary>
  Private Function Validating_() As Boolean
#Region "Create Class"
    Dim _ClsChequeRecD As New SR_DatabaseLayer.Salesroom.ChequeRecD
#End Region

    'Validating And Correct
    txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRowDesc.Text.Trim)

    'Validating Control Code
    If FarsiDate.Test_Date(ucFDate.Value) <> "" Then Msg.Err(FarsiDate.Test_Date(ucFDate.Value), "خطا") : ucFDate.Focus() : Return False
    If ucfPerson.ReturnId < 0 Then Msg.Err("حساب بانکی مشخص نیست", "خطا") : ucfPerson.Focus() : Return False
    ' The status is read from the database at save time, not when the form loaded. The save is
    ' refused unless the header's current status equals 4.
    If _ClsChequeRecD.Get_Fix_ChequeRecStatus_ID(ChequeRecH_ID_) <> 4 Then Msg.Err("وضعیت این چک توسط کاربر دیگری تغییر یافته است", "خطا") : Return False

    Return True
  End Function

  ''' <summary>
  ''' Returns True only after a commit; any failed step or exception returns False.
  ''' </summary>
  Private Function INSERT_() As Boolean
    Dim InsertSuccessfully As Boolean = False
    ' Once a step sets this to False, every later step is skipped and the transaction is rolled
    ' back instead of committed.
    Dim TransactionSuccessfully As Boolean = True

    'Insert Data
    Dim cn1 As New SqlClient.SqlConnection(CnString)

    Dim tr1 As SqlClient.SqlTransaction

    Try
      cn1.Open()
      tr1 = cn1.BeginTransaction

      Dim NewChequeRecD_Row_ID As Long
#Region "Create Class"
      ' Both data classes receive the same connection and transaction, so their writes commit or
      ' roll back together.
      Dim _ClsChequeRecD As New SR_DatabaseLayer.Salesroom.ChequeRecD(tr1, cn1)
      Dim _ClsChequeRecH As New SR_DatabaseLayer.Salesroom.ChequeRecH(tr1, cn1)
#End Region
      ' A GUID is generated here and stored with the new row so its RowID can be looked up
      ' afterwards; Insert_ returns only success or failure.
      Dim FK_ChequeRecD_RowGuid As Guid = Salesroom.Functions.Get_UniqueIdentifier()
      NewChequeRecD_Row_ID = -1

      If TransactionSuccessfully = True Then
        If _ClsChequeRecD.Insert_(Me.ChequeRecH_ID_, Enums.Fix_ChequeRecStatus.Expense, Me.ucfPerson.ReturnId _
                                  , -1, -1, Me.ucFDate.Value, Me.txtRowDesc.Text, FK_ChequeRecD_RowGuid) = False Then
          TransactionSuccessfully = False
        End If
      End If

      ' The RowID found here is what AutoDoc.ChequeRec_7 uses to build the accounting document for
      ' this detail row.
      NewChequeRecD_Row_ID = Salesroom.Functions.Get_RowID_By_UniqueIdentifierValue("ChequeRecD", FK_ChequeRecD_RowGuid.ToString)

      If TransactionSuccessfully = True Then
        If _ClsChequeRecH.Update_Fix_ChequeRecStatus_ID(ChequeRecH_ID_, Enums.Fix_ChequeRecStatus.Expense) = False Then
          TransactionSuccessfully = False
        End If
      End If

      'اسناد حسابداری
      If TransactionSuccessfully = True Then
        Dim _AutoDoc As New SR_DatabaseLayer.Accounting.AutoDoc(tr1, cn1)
        If _AutoDoc.ChequeRec_7(NewChequeRecD_Row_ID) = False Then
          TransactionSuccessfully = False
        End If
      End If

      If TransactionSuccessfully = True Then
        tr1.Commit()
        InsertSuccessfully = True
      Else
        tr1.Rollback()
        ClsGeneral.MsgLastError()
        InsertSuccessfully = False
      End If

    Catch Exp As Exception
      LastErrorDesc_ = Err.Description
      ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Function INSERT_()", Err.Description)
      ClsGeneral.MsgLastError()
    Finally
      cn1.Close()
      tr1 = Nothing
      cn1.Dispose()
    End Try

    Return InsertSuccessfully
  End Function

  ''' <summary>
  ''' Header fields come from ChequeRecH. The person comes from the ChequeRecD row with the largest
  ''' RowID for this header, which is its latest detail row.
  ''' </summary>
  Private Sub SHOW_INFO_()
    Try
#Region "Create Class"
      Dim ClsChequeRecH As New SR_DatabaseLayer.Salesroom.ChequeRecH
#End Region
      Dim oDataTable As New DataTable
      oDataTable = ClsChequeRecH.Select_By_RowID(ChequeRecH_ID_)
      If oDataTable.Rows.Count > 0 Then
        ' The price is shown with thousands separators, for example 1234567 becomes "1,234,567"; a
        ' missing value shows as "0".
        Me.txtChequePrice.Text = AmirValidation.Validating.GetNumericValue(oDataTable.Rows(0)("ChequePrice"), 0).ToString("#,##0")
        Me.txtPageSerial.Text = AmirValidation.Validating.GetStringValue(oDataTable.Rows(0)("PageSerial"))
      End If

      oDataTable.Dispose()
      ClsChequeRecH = Nothing
      Dim ClsChequeRecD As New SR_DatabaseLayer.Salesroom.ChequeRecD
      oDataTable = ClsChequeRecD.Select_By_RowID(ClsChequeRecD.Get_MaxRowID(ChequeRecH_ID_))
      If oDataTable.Rows.Count > 0 Then
        ' -1 is used when Person_ID is missing, which is the same value Validating_ treats as no
        ' account chosen.
        Me.ucfPerson.ID = AmirValidation.Validating.GetNumericValue(oDataTable.Rows(0)("Person_ID"), -1)
      End If

      oDataTable.Dispose()
      ClsChequeRecD = Nothing
    Catch ex As Exception
      LastErrorDesc_ = Err.Description
      ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Sub SHOW_INFO_()", Err.Description)
    End Try
  End Sub

  ''' <summary>
  ''' Order matters: ucfPerson gets its connection before SHOW_INFO_ assigns its ID. MinimumSize is
  ''' captured from the designer size.
  ''' </summary>
  Private Sub FormLoadEvents()
    Try
      txtRowDesc.MaxLength = 500
      Set_ucf_Properties()
      ' The lookup button is disabled; the person comes from the header's latest detail row.
      ucfPerson.ButtonEnabled = False
      Fill_Combo()
      ucFDate.Value = FarsiDate.strFarsiDate
      SHOW_INFO_()
      Set_AutoComplete_Sourse()
      Me.MinimumSize = Me.Size
      SetUserAccess()
      LoadSettings()
    Catch ex As Exception
      LastErrorDesc_ = Err.Description
      ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub FormLoadEvents()", Err.Description)
    End Try
  End Sub

  Private Sub Set_ucf_Properties()
    Try
      ' "(1=1)" places no restriction on the lookup's rows.
      Dim WhereClause_ As String = " (1=1) "

      With ucfPerson
        .ConnectionString = CnString
        .WhereClause = WhereClause_
      End With

    Catch Exp As Exception
      LastErrorDesc_ = Err.Description
      ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Sub Set_ucf_Properties()", Err.Description)
    End Try
  End Sub

  Private Sub CLEAR_DATA_()

  End Sub

  Private Sub Fill_Combo()

  End Sub

  ''' <summary>
  ''' Does nothing when autocomplete is off in the app settings. Otherwise it offers the stored
  ''' RowDesc values of ChequeRecD as suggestions while the user types.
  ''' </summary>
  Private Sub Set_AutoComplete_Sourse()
    Try
      If PublicVariables.AppSettings_.IsAutoCompleteActive = False Then Return

      Dim oDataTable As New DataTable
      oDataTable = Salesroom.Functions.Get_AutoComplete("RowDesc", "ChequeRecD", "")
      Dim oAutoCompleteStringCollection As New AutoCompleteStringCollection

      For iRow As Integer = 0 To oDataTable.Rows.Count - 1
        oAutoCompleteStringCollection.Add(oDataTable.Rows(iRow).Item(0).ToString)
      Next

      With txtRowDesc
        .AutoCompleteSource = AutoCompleteSource.CustomSource
        .AutoCompleteMode = AutoCompleteMode.SuggestAppend
        .AutoCompleteCustomSource = oAutoCompleteStringCollection
      End With

    Catch ex As Exception
      LastErrorDesc_ = Err.Description
      ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Sub Set_AutoComplete_Sourse()", Err.Description)
    End Try
  End Sub

  Private Sub LoadSettings()
    Try

    Catch ex As Exception
      LastErrorDesc_ = Err.Description
      ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub LoadSettings()", Err.Description)
    End Try
  End Sub

  Private Sub SaveSettings()
    Try

    Catch ex As Exception
      LastErrorDesc_ = Err.Description
      ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Sub SaveSettings()", Err.Description)
    End Try
  End Sub

  Private Sub SetUserAccess()
    Try

    Catch ex As Exception
      LastErrorDesc_ = Err.Description
      ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub SetUserAccess()", Err.Description)
    End Try
  End Sub

#End Region

#Region "Constructor"
  ''' <summary>
  ''' LoadProductSettings runs after InitializeComponent because it sets images on buttons the
  ''' designer creates.
  ''' </summary>
  Public Sub New()
    InitializeComponent()
    LoadProductSettings()
  End Sub


#End Region

#Region "Methods and Functions For Product Type"
  Public Sub LoadProductSettings()
    Try
      ' TormeVel keeps the designer images; only Melvetia swaps in its own skin images.
      Select Case PublicVariables.ProductName_
        Case Enums.ProductName.TormeVel

        Case Enums.ProductName.Melvetia
          btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
          btnExit.Image = My.Resources.MelvetiaSkin_Exit3
      End Select
    Catch ex As Exception
      LastErrorDesc_ = Err.Description
      ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Sub LoadProductSettings()", Err.Description)
    End Try
  End Sub
#End Region


End Class
