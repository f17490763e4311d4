' Lets the user edit the settle amount and coffer of one warehouse document header, chosen by
' RowID_, and then posts the change. On load it fills the coffer list and shows the stored payable
' and settle amounts, the card-reader and cheque totals, and the remainder. Saving validates the
' input and then runs one SQL transaction: it updates the settle price, rebuilds the automatic
' accounting document, and for some document types checks the coffer balance. It commits only if
' every step succeeds. IsReturn tells the caller whether the form was left through the
' return-to-invoice button.
Option Explicit On

Imports AmirLibrary
Imports AmirLibrary.AmirValidation
Imports SR_DatabaseLayer.Salesroom
Imports SR_Common
Imports System.Data.SqlClient

Public Class FrmEditWhDocH_1
    Inherits System.Windows.Forms.Form
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmEditWhDocH_1\"

    ''' <summary>
    ''' Every query on this form is keyed on this value, so the caller must set it before the form
    ''' loads. If no header row matches, the fields keep their defaults and the document type stays
    ''' 0.
    ''' </summary>
    Public RowID_ As Long = -1
    Public CalledForm_ As Form = Nothing
    Private IsReturn_ As Boolean = False

#Region " For Return to invoice"

    ''' <summary>
    ''' This is True only after btnReturntoInvoice is clicked. Closing with Exit, Escape or a save
    ''' leaves it False, so the caller can read it after the form closes to tell these cases apart.
    ''' </summary>
    Public Property IsReturn() As Boolean
        Get
            Return IsReturn_
        End Get
        Set(value As Boolean)
            IsReturn_ = value
        End Set
    End Property
#End Region

#Region " Events "

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub

    Private Sub btnSaveAndNew_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SaveData(False)
    End Sub

    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        SaveData(True)
    End Sub

    Private Sub ThisForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            SaveSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Shortcuts call PerformClick on the buttons so they run the same handlers as a mouse click:
    ''' Escape exits, F3 saves and closes, and F5 returns to the invoice.
    ''' </summary>
    Private Sub ThisForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    btnExit.PerformClick()

                Case Keys.F2

                Case Keys.F3
                    btnSaveAndClose.PerformClick()

                Case Keys.F5
                    btnReturntoInvoice.PerformClick()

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
    ''' Enter becomes Tab so the user moves to the next control. SuppressKeyPress keeps the Enter
    ''' from reaching the focused control itself.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPayablePrice.KeyDown, txtRemainder.KeyDown, cboCoffer.KeyDown
        Select Case e.KeyCode

            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")

            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' Keeps the remainder box in step with each edit of the settle amount.
    ''' </summary>
    Private Sub ucmSettlePrice_TextChenged() Handles ucmSettlePrice.TextChenged
        Calc_Remainder()
    End Sub

#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        LoadProductSettings()

    End Sub

    ''' <summary>
    ''' Changes only images. The Salesroom product keeps the designer images.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.Salesroom

                Case Enums.ProductName.Melvetia
                    ReflectionImage1.Image = My.Resources.Resources.MelvetiaSkin_Coffer2
                    btnSaveAndClose.Image = My.Resources.Resources.MelvetiaSkin_Save1
                    btnExit.Image = My.Resources.Resources.MelvetiaSkin_Exit3

            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' If validation or the database update fails, the form stays open with its values intact so
    ''' the user can correct them. Closing happens only after a successful save.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)

        'تمامي اطلاعات فرم معتبر هستند
        If Not Validating_() Then
            Exit Sub
        End If

        If Not UPDATE_() Then
            Exit Sub
        End If

        'پاک کردن اطلاعات صفحه براي درج مجدد
        If IsCloseAfterSave_ Then
            Me.Close()
        Else
            CLEAR_DATA_()
        End If

    End Sub

    ''' <summary>
    ''' Each check stops at the first failure, shows the message and puts focus on the bad control.
    ''' A coffer id of zero or less counts as no coffer chosen.
    ''' </summary>
    Private Function Validating_() As Boolean

        If ucmSettlePrice.Value < 0 Then
            AmirLibrary.Msg.Err("مبالغ منفی قابل قبول نیستند", "خطا")
            ucmSettlePrice.Focus()
            Return False
        End If

        If cboCoffer.SelectedValue <= 0 Then
            AmirLibrary.Msg.Err("صندوق را انتخاب کنید", "خطا")
            cboCoffer.Focus()
            Return False
        End If

        Return True
    End Function

    Private Function UPDATE_() As Boolean
        Dim ReturnValue_ As Boolean = False
        Dim ret_ As Boolean = True

        ' The WhDocH and AutoDoc objects share this one connection and transaction, so the settle
        ' update and the accounting document commit or roll back together.
        Dim cn As New SqlConnection(PublicVariables.CnString)
        Dim tr_ As SqlTransaction
        Try

            cn.Open()
            tr_ = cn.BeginTransaction

            Dim obj_ As New SR_DatabaseLayer.Salesroom.WhDocH(tr_, cn)

            ' The document type is read before anything changes. It decides below whether the
            ' coffer-balance check applies.
            Dim CheckDt_ As DataTable = obj_.Select_By_RowID(RowID_)

            Dim Fix_WhDocType2_ As Enums.Fix_WhDocType2 = 0
            If CheckDt_.Rows.Count > 0 Then
                Fix_WhDocType2_ = CInt(AmirValidation.Validating.GetNumericValue(CheckDt_.Rows(0)("Fix_WhDocType2_ID"), 0))
            End If

            'تغییر مبلغ تسویه
            If ret_ Then
                ' The chosen coffer is saved with the new settle price so the accounting document
                ' built next can use it.
                If Not obj_.Update_SettlePrice(RowID_, ucmSettlePrice.Value, CLng(cboCoffer.SelectedValue)) Then
                    ret_ = False
                End If
            End If

            'سند اتوماتیک مالی
            If ret_ Then
                Dim obj2_ As New SR_DatabaseLayer.Accounting.AutoDoc(tr_, cn)
                ' The automatic accounting document for this document is regenerated inside the
                ' same transaction, so a failure here also undoes the settle update.
                If Not obj2_.Invoice(RowID_) Then
                    ret_ = False
                End If
            End If

            If ret_ Then

                'اگر صندوق منفی شده
                If (Fix_WhDocType2_ = Enums.Fix_WhDocType2.Mored Or Fix_WhDocType2_ = Enums.Fix_WhDocType2.Forosh) Then
                    If PublicVariables.AppSettings_.PreventNegateCoffer Then
                        Dim ret2_ As Decimal = Functions.Get_LastRemainderAcc2(Enums.Fix_Acc2Type.Coffer, CLng(cboCoffer.SelectedValue), Enums.RemainderType.RemainderBedehkar)
                        If ret2_ < 0 Then
                            ret_ = False
                            PublicVariables.LastErrorDesc_ = "موجودی صندوق کافی نمی باشد"
                        End If
                    End If
                End If
            End If

            ' On any failed step the whole transaction rolls back and MsgLastError shows whatever
            ' LastErrorDesc_ holds.
            If ret_ Then
                tr_.Commit()
                ReturnValue_ = True
            Else
                tr_.Rollback()
                ClsGeneral.MsgLastError()
                ReturnValue_ = False
            End If

        Catch ex As Exception
            ' After an exception ReturnValue_ stays False. Closing the connection in Finally
            ' discards the uncommitted transaction.
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function UPDATE_()", Err.Description)
            ClsGeneral.MsgLastError()

        Finally
            cn.Close()
            tr_ = Nothing
            cn.Dispose()
        End Try

        Return ReturnValue_
    End Function

    ''' <summary>
    ''' Fills the display fields from the stored header. Amounts are formatted with "#,##0", so
    ''' 1234567.8 shows as "1,234,568".
    ''' </summary>
    Private Sub SHOW_INFO_()
        Try
            Dim obj_ As New SR_DatabaseLayer.Salesroom.WhDocH

            Dim dt_ As New DataTable
            dt_ = obj_.Select_By_RowID(RowID_)

            If dt_.Rows.Count > 0 Then
                txtPayablePrice.Text = AmirValidation.Validating.GetNumericValue(dt_.Rows(0)("PayablePrice"), 0).ToString("#,##0")
                ucmSettlePrice.Value = AmirValidation.Validating.GetNumericValue(dt_.Rows(0)("SettlePrice"), 0)

                ' The coffer is selected only when the stored id is positive. This works only
                ' because Fill_Combo has already loaded the list that this value must match.
                Dim CofferID_ As Long = CLng(AmirValidation.Validating.GetNumericValue(dt_.Rows(0)("Coffer_ID"), -1))
                If CofferID_ > 0 Then cboCoffer.SelectedValue = CofferID_

            End If
            dt_.Dispose()

            ' These totals are shown only as text, and Calc_Remainder reads them back from the
            ' boxes.
            txtSumCardReaderPrice.Text = obj_.Get_SUM_CardReaderSettlePrice(RowID_).ToString("#,##0")
            txtSumChequesPrice.Text = obj_.Get_SUM_CheckPrice(RowID_).ToString("#,##0")

            obj_ = Nothing

            Calc_Remainder()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub


#Region " Form Stuf "

    ''' <summary>
    ''' The order matters here. The combo must be filled before SHOW_INFO_ selects the stored
    ''' coffer, and the minimum size is taken from the size the form has at that point.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            'if some validations or somthing else must be done ,write its code in this sub and do not write code in the Loadform event
            FormLoad_Validation()

            'set custom properties of UserControls in this sub
            Set_ucf_Properties()

            Fill_Combo()


            SHOW_INFO_()


            Me.MinimumSize = Me.Size

            LoadSettings()
            SetUserAccess()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try

    End Sub

    Private Sub CLEAR_DATA_()

    End Sub

    ''' <summary>
    ''' The list holds active coffers plus the document's current coffer even when it is inactive,
    ''' so older documents still show their coffer. With coffer 7 the filter is " AND ((IsActive =
    ''' 1) OR (RowID = 7))". With no header row it uses RowID = -1.
    ''' </summary>
    Private Sub Fill_Combo()
        Dim WhDocH_CofferID_ As Long = -1

        Dim obj_ As New WhDocH
        Dim dtC_ As DataTable = obj_.Select_By_RowID(RowID_)

        If dtC_.Rows.Count > 0 Then
            WhDocH_CofferID_ = CLng(AmirValidation.Validating.GetNumericValue(dtC_.Rows(0)("Coffer_ID"), -1))
        End If
        dtC_.Dispose()
        obj_ = Nothing

        Dim str_Filter_ As String = ""
        str_Filter_ += " AND ((IsActive = 1) OR (RowID = " & WhDocH_CofferID_ & ")) " & vbNewLine

        Dim obj As New Coffer
        Dim dt As DataTable = obj.Select_All(SR_Common.Enums.IsActive.All, str_Filter_)
        With cboCoffer
            .DataSource = dt
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With

    End Sub

    Private Sub Set_ucf_Properties()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try

    End Sub

    Private Sub FormLoad_Validation()

    End Sub

    ''' <summary>
    ''' Remainder is payable minus settle, cheques and card-reader totals, using the displayed
    ''' texts. For example, 1,000,000 − (600,000 + 250,000 + 100,000) = 50,000. An overpayment gives
    ''' a negative value.
    ''' </summary>
    Private Sub Calc_Remainder()

        Dim PayablePrice_ As Decimal = AmirValidation.Validating.GetNumericValue(txtPayablePrice.Text, 0)
        Dim SumCardReader_ As Decimal = AmirValidation.Validating.GetNumericValue(txtSumCardReaderPrice.Text, 0)
        Dim SumCheques_ As Decimal = AmirValidation.Validating.GetNumericValue(txtSumChequesPrice.Text, 0)

        Dim BankMoney_ As Decimal = ucmSettlePrice.Value + SumCheques_ + SumCardReader_
        Dim Remainder_ As Decimal = PayablePrice_ - BankMoney_

        txtRemainder.Text = Remainder_.ToString("#,##0")

    End Sub

    ''' <summary>
    ''' Closes without saving. IsReturn_ marks this path for the caller.
    ''' </summary>
    Private Sub btnReturntoInvoice_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReturntoInvoice.Click
        IsReturn_ = True
        Me.Close()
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

    ''' <summary>
    ''' The user can change the coffer only when IsAccess grants permission code 8005. Otherwise the
    ''' loaded coffer stays fixed.
    ''' </summary>
    Private Sub SetUserAccess()
        Try
            cboCoffer.Enabled = SR_DatabaseLayer.Salesroom.Functions.IsAccess(8005, False)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

#End Region

End Class
