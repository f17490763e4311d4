' Creates a new good from inside a warehouse document and adds it straight away as a row on the
' calling form. On load, the measure-unit picker is pointed at active units and the last unit used
' is restored. Saving, by the button or F3, runs `Validating_`, then `INSERT_`. `INSERT_` writes
' the good in its own transaction, commits it, reads back its new ID and pushes a priced row into
' `CalledForm_`'s grid. Closing the form then stores the chosen unit for next time. Handlers
' record caught errors in `PublicVariables.LastErrorDesc_` and `ErrorLog` instead of raising them.
Imports SR_Common
Imports SR_Common.Enums

Public Class FrmNewGoodInPurchaseInvoice


    ' ******************************************************************************************************
    ' Class Header
    ' ******************************************************************************************************
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewGoodInPurchaseInvoice\"


    ' ******************************************************************************************************
    ' Public Properties
    ' ******************************************************************************************************
    Public FormMode_ As FrmNewEditModes = Nothing
    ''' <summary>
    ''' Passed as the third argument of both uniqueness checks in `Validating_`. It starts at -1,
    ''' and nothing in this class assigns it.
    ''' </summary>
    Public RowID_ As Long = -1
    ''' <summary>
    ''' The document form that receives the new row. The caller must set it before saving, or the
    ''' row never reaches that form's grid; the good itself is still inserted.
    ''' </summary>
    Public CalledForm_ As FrmNewWhDoc


    ' ******************************************************************************************************
    ' Constructor
    ' ******************************************************************************************************
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()

    End Sub


    ''' <summary>
    ''' `Me.Close()` raises `FormClosing`, so the measure-unit setting is saved even when the user
    ''' leaves without saving.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Passes True, but `SaveData` closes the form after any successful insert whatever the flag
    ''' says.
    ''' </summary>
    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        SaveData(True)
    End Sub

    ''' <summary>
    ''' Runs on every close path (Escape, Exit, or after a successful save), so the last selected
    ''' unit is always persisted.
    ''' </summary>
    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyClass.FormClosing
        Try
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyClass.KeyDown
        Try
            ' Escape and F3 are routed through the buttons' `PerformClick`, so the keyboard runs
            ' exactly the same handlers as the mouse.
            Select Case e.KeyCode
                Case Keys.Escape
                    Me.btnExit.PerformClick()
                Case Keys.F2

                Case Keys.F3
                    ' Focus moves onto the save button before the click, which takes it off the
                    ' field being edited first.
                    Me.btnSaveAndClose.Focus()
                    Me.btnSaveAndClose.PerformClick()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyClass.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Enter behaves like Tab in the code, name and quantity boxes. `SuppressKeyPress` stops the
    ''' key from also reaching the text box.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRowCode.KeyDown, txtRowName.KeyDown, txtQuantity.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub
    
    ''' <summary>
    ''' Order matters: nothing touches the database unless every check passes, and the form closes
    ''' only when the insert reports success.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        If Validating_() = False Then Exit Sub

        ' ----------------------------------------------------
        ' Insert Good In Database & Insert Good In Grid
        ' ----------------------------------------------------
        If INSERT_() = False Then Exit Sub

        Me.Close()
    End Sub

    Private Function Validating_() As Boolean
        ' Used only for read-only lookups. It is built without the connection and transaction that
        ' `INSERT_` later opens.
        Dim GoodObj As New SR_DatabaseLayer.Salesroom.Good

        ' اصلاح اسپیسهای اضافی ابتدا و انتهای بارکد و ... 
        txtRowCode.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRowCode.Text.Trim)
        ' The cleaned text is written back into the boxes, so later checks and the insert all see
        ' the same trimmed value.
        txtRowName.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRowName.Text.Trim)

        ' بارکد 
        If txtRowCode.Text.Trim = "" Then
            AmirLibrary.Msg.Err("بارکد را وارد کنید", "خطا")
            Me.txtRowCode.Focus()
            Return False
        End If

        ' نام 
        If txtRowName.Text.Trim = "" Then
            AmirLibrary.Msg.Err("نام را وارد کنید", "خطا")
            Me.txtRowName.Focus()
            Return False
        End If

        ' آیا کد تکراری است؟ 
        If GoodObj.IsUnique_RowCode(txtRowCode.Text.Trim, Fix_GoodType.Kala, RowID_) = False Then
            AmirLibrary.Msg.Err("بارکد تکراری می باشد", "خطا")
            Me.txtRowCode.Focus()
            Return False
        End If

        ' آیا نام تکراری است؟ 
        If GoodObj.IsUnique_RowName(txtRowName.Text.Trim, Fix_GoodType.Kala, RowID_) = False Then
            AmirLibrary.Msg.Err("نام تکراری می باشد", "خطا")
            Me.txtRowName.Focus()
            Return False
        End If

        ' آیا تعداد صحیح است؟ 
        If IsNumeric(txtQuantity.Text) = False Then
            AmirLibrary.Msg.Err("تعداد صحیح نمی باشد", "خطا")
            Me.txtQuantity.Focus()
            Return False
        Else
            If (CDec(txtQuantity.Text) < 0) Then
                AmirLibrary.Msg.Err("تعداد صحیح نمی باشد", "خطا")
                Me.txtQuantity.Focus()
                Return False
            End If
        End If

        ' آیا قیمتها منفی هستند؟ 
        If ucmPurchasePrice.Value < 0 Then
            AmirLibrary.Msg.Err("مبالغ منفی قابل قبول نیستند", "خطا")
            Me.ucmPurchasePrice.Focus()
            Return False
        End If
        If ucmSalePrice.Value < 0 Then
            AmirLibrary.Msg.Err("مبالغ منفی قابل قبول نیستند", "خطا")
            Me.ucmSalePrice.Focus()
            Return False
        End If

        ' آیا واحد اندازه گیری مشخص شده است؟ 
        If Me.ucfMain_MeasureUnit_ID.ReturnId = -1 Then
            AmirLibrary.Msg.Err("واحد اندازه گیری را مشخص نمایید", "خطا")
            Me.ucfMain_MeasureUnit_ID.Focus()
            Return False
        End If

        ' آیا قیمت مصرف کننده برابر بود با قیمت خرید یا آخرین آن کمتر بود؟ 
        If ucmSalePrice.Value < ucmPurchasePrice.Value Then
            Dim Msg_ As String = ""
            Msg_ &= "بهای فروش کمتر از بهای خرید می باشد" & vbCrLf
            Msg_ &= "آیا با این وجود از ادامه عملیات مطمئن هستید"

            Dim Answer_ As MsgBoxResult
            Answer_ = AmirLibrary.Msg.Question(Msg_, "خطا در ورود اطلاعات")
            If Answer_ = MsgBoxResult.No Then
                Me.ucmSalePrice.Focus()
                Return False
            End If
        End If
        ' The `> 0` condition stops two zero prices from triggering the prompt. Purchase 0 and
        ' sale 0 pass silently, while 500 and 500 ask for confirmation.
        If (ucmSalePrice.Value = ucmPurchasePrice.Value) And (ucmSalePrice.Value > 0) Then
            Dim Msg_ As String = ""
            Msg_ &= "بهای فروش و بهای خرید برابر می باشد" & vbCrLf
            Msg_ &= "آیا با این وجود از ادامه عملیات مطمئن هستید"

            Dim Answer_ As MsgBoxResult
            Answer_ = AmirLibrary.Msg.Question(Msg_, "خطا در ورود اطلاعات")
            If Answer_ = MsgBoxResult.No Then
                Me.ucmSalePrice.Focus()
                Return False
            End If
        End If

        ' ***************************************************************************************
        ' آیا از بارکد وارد شده کالای با این کد، با واحد بسته بندی دیگری تعریف شده است؟ 
        ' ***************************************************************************************
        If GoodObj.IsExist_RowCode_In_GoodMeasureUnitCodingSystems(Me.txtRowCode.Text) = True Then
            AmirLibrary.Msg.Err("بارکد وارده شده بدلیل تکراری بودن قابل استفاده نمی باشد" & vbCrLf & _
                                "این بارکد بعنوان بارکد بسته بندی استفاده شده است", "خطا")
            Me.txtRowCode.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns True only when the good row has been committed. Adding the row to the calling form
    ''' happens after the commit and does not affect the result.
    ''' </summary>
    Private Function INSERT_() As Boolean
        Dim Cn As SqlClient.SqlConnection
        Dim Tr As SqlClient.SqlTransaction = Nothing

        Dim Answer_ As Boolean = False
        Dim ExecuteRes_ As Boolean = True

        Cn = New SqlClient.SqlConnection(SR_Common.PublicVariables.CnString)

        Try
            ' -----------------------------------------------------------
            Cn.Open()
            Tr = Cn.BeginTransaction
            ' -----------------------------------------------------------

            ' -------------------------------------------------------
            ' Insert Good
            ' -------------------------------------------------------
            Dim GoodObj As New SR_DatabaseLayer.Salesroom.Good(Tr, Cn)
            Dim UniqueIdentifierValue_ As Guid = SR_DatabaseLayer.Salesroom.Functions.Get_UniqueIdentifier()
            If ExecuteRes_ = True Then
                ' The first call always runs because `ExecuteRes_` starts as True. The selected
                ' unit ID fills both unit positions, and the type is fixed to `Kala`.
                ExecuteRes_ = GoodObj.Insert_(-1, _
                Me.ucfMain_MeasureUnit_ID.ReturnId, _
                Me.ucfMain_MeasureUnit_ID.ReturnId, _
                Fix_GoodType.Kala, _
                txtRowCode.Text, _
                txtRowName.Text, _
                "", _
                "", _
                ucmPurchasePrice.Value, _
                ucmSalePrice.Value, _
                "", _
                UniqueIdentifierValue_, _
                -1, _
                -1, _
                0, _
                0, _
                "")
            End If
            ' Looks up the ID by the GUID string. The lookup is called without `Tr` or `Cn`.
            Dim Good_RowID As Long = SR_DatabaseLayer.Salesroom.Functions.Get_RowID_By_UniqueIdentifierValue("Good", UniqueIdentifierValue_.ToString)
            ' -------------------------------------------------------

            If ExecuteRes_ = True Then
                ' On failure the transaction is rolled back and the last error is shown. The
                ' `Return` still passes through `Finally`, so the connection is closed.
                Tr.Commit()
                Answer_ = True
            Else
                Tr.Rollback()
                ClsGeneral.MsgLastError()
                Answer_ = False
                Return Answer_
            End If

            ' ****************************************************************************
            ' ورود ردیف به گراید صفحه سند انبار
            ' ****************************************************************************
            Try
                ' Quantity and price come from the same inputs validated earlier. For quantity 3
                ' at purchase price 1000, the computed amount passed in both total positions is
                ' 3000, and the sale price goes last.
                If CalledForm_.Insert_TempWhDocD(Good_RowID, _
                                            Me.ucfMain_MeasureUnit_ID.ReturnId, _
                                            Me.ucfMain_MeasureUnit_ID.ReturnId, _
                                            CDec(txtQuantity.Text), _
                                            CDec(txtQuantity.Text), _
                                            ucmPurchasePrice.Value, _
                                            0, _
                                            CDec(txtQuantity.Text) * ucmPurchasePrice.Value, _
                                            0, _
                                            0, _
                                            ucmPurchasePrice.Value, _
                                            0, _
                                            CDec(txtQuantity.Text) * ucmPurchasePrice.Value, _
                                            "", _
                                            ucmSalePrice.Value) = True Then

                    ' After a successful add, the caller's grid is reloaded and moved to its last
                    ' row so the new good is visible.
                    CalledForm_.Fill_Grid()
                    CalledForm_.GridEX1.MoveLast()
                End If
            Catch ex As Exception

            End Try
            ' ****************************************************************************

        Catch ex As Exception
            ' Catches failures from open, begin, insert or commit. `Answer_` stays False unless
            ' the commit already happened.
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Function INSERT_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            ' Runs on success, rollback and exception alike, so no connection outlives the call.
            Cn.Close()
            Tr = Nothing
            Cn.Dispose()
        End Try

        Return Answer_
    End Function

    Private Sub FormLoadEvents()
        ' These limits stop over-long text at input time rather than at insert time.
        txtRowCode.MaxLength = 50
        txtRowName.MaxLength = 100

        Set_ucf_Properties()
        ' Taken after designer layout, so the user can enlarge the form but not shrink it below
        ' its initial size.
        Me.MinimumSize = Me.Size

        SetUserAccess()
        ' Runs after `Set_ucf_Properties`, so the picker already has its connection string and
        ' filter when the saved ID is assigned.
        LoadSettings()
    End Sub

    ''' <summary>
    ''' Resets code, name and both prices and returns focus to the code box. Quantity and measure
    ''' unit keep their values.
    ''' </summary>
    Private Sub CLEAR_DATA_()
        Me.txtRowCode.Text = ""
        Me.txtRowName.Text = ""
        Me.ucmPurchasePrice.Value = 0
        Me.ucmSalePrice.Value = 0
        Me.txtRowCode.Focus()
    End Sub

    Private Sub Set_ucf_Properties()
        Try
            Dim WhereClause_ As String

            ' `(1=1)` lets every real condition start with `AND`. Only active measure units are
            ' offered.
            WhereClause_ = " (1=1) " & vbCrLf
            WhereClause_ &= " AND (IsActive = 1) " & vbCrLf
            With Me.ucfMain_MeasureUnit_ID
                .ConnectionString = PublicVariables.CnString
                .WhereClause = WhereClause_
            End With

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub

    Private Sub LoadSettings()
        Try
            ' Restores the unit chosen the last time the form closed.
            Me.ucfMain_MeasureUnit_ID.ID = My.Settings.LastMeasureUnit_ID_InFrmNewGoodViaInvoice
            If Me.ucfMain_MeasureUnit_ID.ReturnId > -1 Then
                ' When a valid unit is restored, Tab and Enter skip the picker, so entry runs from
                ' barcode to name to quantity without stopping. The picker can still be clicked.
                Me.ucfMain_MeasureUnit_ID.TabStop = False
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try
            ' Stores -1 when no unit is selected, and the next load then keeps the picker in the
            ' tab order.
            My.Settings.LastMeasureUnit_ID_InFrmNewGoodViaInvoice = CLng(Me.ucfMain_MeasureUnit_ID.ReturnId)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Called from the constructor, before Load. Only the Melvetia product replaces the icon and
    ''' button images.
    ''' </summary>
    Public Sub LoadProductSettings()
        ' Runs from the constructor after `InitializeComponent`, so the buttons already exist.
        ' Products without a matching case keep the designer images.
        Try
            Select Case PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.Common

                Case SR_Common.Enums.ProductName.MPLUS

                Case SR_Common.Enums.ProductName.Melvetia
                    Me.Icon = My.Resources.MelvetiaSkin_Good1
                    Me.btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    Me.btnExit.Image = My.Resources.MelvetiaSkin_Exit3
            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

End Class
