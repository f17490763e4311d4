' Adds, edits or shows a secondary (packaging) measure unit of one good, along with that unit's
' barcodes per coding system, which are held in a grid. The caller sets FormMode_, RowID_,
' CalledForm_ and, for a new row, the Good_ID property before the form loads, because the unit
' picker's filter uses the good's id and main unit. On load, the mode sets the caption and which
' controls can be edited, and in edit or view mode the stored row is read into the controls.
' Saving runs Validating_ and then INSERT_ or UPDATE_. Each of these writes the unit row and
' replaces its barcode rows in one SQL transaction. A visible calling selection form is then
' refreshed.
Option Explicit On
Option Strict On

Imports System.Data.Sql
Imports System.Data.SqlClient
Imports DevComponents.DotNetBar
Imports SR_DatabaseLayer
Imports SR_DatabaseLayer.Salesroom
Imports SR_Common
Imports AmirLibrary
Imports AmirLibrary.AmirGeneral
Imports AmirLibrary.AmirValidation

Imports System.Net.Mime.MediaTypeNames
Imports Janus.Windows.GridEX

Public Class FrmNewGoodMeasureUnit

#Region "Global definitions"

    ''' <summary>
    ''' Prefix joined to each routine's signature in error log entries, so a log line names both
    ''' this form and the failing routine.
    ''' </summary>
    Private Const ClassFullName_ = "ValroBex\Public Class FrmNewGoodMeasureUnit\"

    ''' <summary>
    ''' Read by FormLoadEvents, SetFormModeProperties, Set_ucf_Properties and SaveData, so it has to
    ''' be set before the form loads.
    ''' </summary>
    Public FormMode_ As Enums.FrmNewEditModes = Enums.FrmNewEditModes.FrmNew
    ''' <summary>
    ''' Key of the GoodMeasureUnit row being edited or viewed, and -1 for a new row. Fill_Grid loads
    ''' barcodes by it, both uniqueness checks receive it, and UPDATE_ writes to it. INSERT_ does
    ''' not change it.
    ''' </summary>
    Public RowID_ As Long = -1
    ''' <summary>
    ''' When this holds a FrmSelectGoodMeasureUnit, SaveData refills that form's grid after a
    ''' successful save.
    ''' </summary>
    Public CalledForm_ As System.Windows.Forms.Form = Nothing

    ''' <summary>
    ''' The selected good's main unit, loaded by the Good_ID setter. Set_ucf_Properties keeps it out
    ''' of the unit picker.
    ''' </summary>
    Private Main_MeasureUnit_ID_ As Long = -1
    ''' <summary>
    ''' -1 means no good is chosen, and Validating_ rejects that.
    ''' </summary>
    Private Good_ID_ As Long = -1

#End Region

#Region "Properties"
    ''' <summary>
    ''' Setting the value clears the good's code, name and main-unit-name boxes, then fills them
    ''' again. The good row gives the code, the name and Main_MeasureUnit_ID, and the MeasureUnit
    ''' row with that id gives the unit name. If the good row is not found, the boxes stay empty and
    ''' Main_MeasureUnit_ID_ keeps its earlier value.
    ''' </summary>
    Property [Good_ID]() As Long
        Set(ByVal value As Long)
            Good_ID_ = value
            txtRowCode_Good.Text = ""
            txtRowName_Good.Text = ""
            txtMain_MeasureUnit_ID_N.Text = ""

            Dim Obj As Good = New Good
            Dim Dt = Obj.Select_By_RowID(Good_ID_)
            If Dt.Rows.Count > 0 Then
                txtRowCode_Good.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(Dt.Rows(0)("RowCode"), "")
                txtRowName_Good.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(Dt.Rows(0)("RowName"), "")
                Main_MeasureUnit_ID_ = CLng(AmirLibrary.AmirValidation.Validating.GetStringValue(Dt.Rows(0)("Main_MeasureUnit_ID"), ""))
            End If
            Dt.Dispose()
            Obj = Nothing

            Dim Obj2 As MeasureUnit = New MeasureUnit
            ' Looks up whatever Main_MeasureUnit_ID_ holds now, which is the earlier value (or -1)
            ' when the good row was not found.
            Dim Dt2 = Obj2.Select_By_RowID(Main_MeasureUnit_ID_)
            If Dt2.Rows.Count > 0 Then
                txtMain_MeasureUnit_ID_N.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(Dt2.Rows(0)("RowName"), "")
            End If
            Dt2.Dispose()
            Obj2 = Nothing
        End Set
        Get
            Return [Good_ID_]
        End Get
    End Property

#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' Closing raises FormClosing, which runs SaveSettings.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog([Err].Number.ToString, ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' On success the entry fields are cleared through CLEAR_DATA_ and the form stays open for the
    ''' next unit of the same good.
    ''' </summary>
    Private Sub btnSaveAndNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndNew.Click
        SaveData(False)
    End Sub

    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        SaveData(True)
    End Sub

    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog([Err].Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' F2, F3 and F5 press the matching buttons through PerformClick, so their Click handlers do
    ''' the work and Escape works like Exit.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    btnExit.PerformClick()
                Case Keys.F2        'btnSaveAndNew
                    btnSaveAndNew.PerformClick()
                Case Keys.F3        'btnSaveAndClose
                    btnSaveAndClose.PerformClick()
                Case Keys.F5        'btnGotoGrid
                    btnGotoGrid.PerformClick()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog([Err].Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog([Err].Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Enter moves to the next control as Tab does. Marking the key handled and suppressed stops it
    ''' from reaching the text box.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRowDesc.KeyDown, txtRowName_Good.KeyDown, txtRowCode_Good.KeyDown, txtTransformRatio.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter 'Enter
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub

    ''' <summary>
    ''' F5 toggles focus between the grid and the good code box. The grid only takes focus when it
    ''' has rows and a current row. RowCode then becomes the current column, so typing edits the
    ''' barcode.
    ''' </summary>
    Private Sub btnGotoGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGotoGrid.Click
        If GridEX1.Focused = False Then
            If GridEX1.RowCount > 0 Then
                If IsNothing(GridEX1.CurrentRow) = False Then
                    If GridEX1.CurrentRow.RowIndex >= 0 Then
                        GridEX1.CurrentColumn = GridEX1.CurrentTable.Columns("RowCode")
                        GridEX1.Focus()
                    End If
                End If
            End If
        Else
            txtRowCode_Good.Focus()
        End If
    End Sub

#End Region

#Region "Custom Functions"

    ''' <summary>
    ''' Validation comes first and any failed write ends the routine early. The FrmInfo branch
    ''' writes nothing, so it goes straight on to the close or clear step.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        If Not Validating_() Then Exit Sub
        Select Case FormMode_
            Case Enums.FrmNewEditModes.FrmNew
                If Not INSERT_() Then Exit Sub
            Case Enums.FrmNewEditModes.FrmEdit
                If Not UPDATE_() Then Exit Sub
            Case Enums.FrmNewEditModes.FrmInfo
        End Select

        If IsCloseAfterSave_ Then
            Close()
        Else
            ' Only the unit fields are cleared; Good_ID_ and RowID_ keep their values.
            CLEAR_DATA_()
        End If

        ' The caller's grid is refilled only if it is still visible. In edit mode the row with
        ' RowID_ is then found again, so the edited record stays selected.
        If Not IsNothing(CalledForm_) Then
            If TypeOf (CalledForm_) Is FrmSelectGoodMeasureUnit Then
                Dim FrmSelectGoodMeasureUnit As FrmSelectGoodMeasureUnit = DirectCast(CalledForm_, FrmSelectGoodMeasureUnit)
                If FrmSelectGoodMeasureUnit.Visible Then
                    FrmSelectGoodMeasureUnit.Fill_Grid()
                    If FormMode_ = Enums.FrmNewEditModes.FrmEdit Then
                        FrmSelectGoodMeasureUnit.GridEX1.Find(FrmSelectGoodMeasureUnit.GridEX1.CurrentTable.Columns("RowID"), ConditionOperator.Equal, RowID_, -1, 1)
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, which shows a message and moves focus to
    ''' the control at fault. The result is True only when every check passes. The two price
    ''' comparisons ask a question, so the user may accept them and go on.
    ''' </summary>
    Private Function Validating_() As Boolean
        Dim Obj As GoodMeasureUnit = New GoodMeasureUnit
        Dim Dt As DataTable
        Dim Result As Boolean
        ' The trimmed text is written back to the box, so INSERT_ and UPDATE_ convert the same
        ' value that was checked here.
        txtTransformRatio.Text = txtTransformRatio.Text.Trim

        If Good_ID_ < 0 Then
            Msg.Err("کالایی انتخاب نشده است", "خطا")
            txtRowCode_Good.Focus()
            Return False
        End If

        If ucfMeasureUnit_ID.ReturnId = -1 Then
            Msg.Err("واحد اندازه گیری را مشخص نمایید", "خطا")
            ucfMeasureUnit_ID.Focus()
            Return False
        End If

        ' The ratio must be numeric and greater than 1. For example, "12" passes, while "1", "0.5"
        ' and "abc" each fail with the same message.
        If Not IsNumeric(txtTransformRatio.Text) Then
            Msg.Err("نسبت تبدیل صحیح نمی باشد", "خطا")
            txtTransformRatio.Focus()
            Return False
        ElseIf CDec(txtTransformRatio.Text) <= 1 Then
            Msg.Err("نسبت تبدیل صحیح نمی باشد", "خطا")
            txtTransformRatio.Focus()
            Return False
        End If

        ' The chosen unit, the good and RowID_ are passed to the database layer to decide whether
        ' this good already has this secondary unit.
        If Not Obj.IsUnique_MeasureUnit_ID(CLng(ucfMeasureUnit_ID.ReturnId), Good_ID_, RowID_) Then
            Msg.Err("این واحد اندازه گیری فرعی پیشتر برای این کالا تعریف شده است", "خطای اطلاعات تکراری")
            ucfMeasureUnit_ID.Focus()
            Return False
        End If

        ' The main unit is read again from the database here rather than taken from
        ' Main_MeasureUnit_ID_. It stays -1 when the good row is missing.
        Dim Main_MeasureUnit_ID As Long = -1
        Dim ObjGood As Good = New Good
        Dt = ObjGood.Select_By_RowID(Good_ID_)
        If Dt.Rows.Count > 0 Then
            Main_MeasureUnit_ID = CType(AmirLibrary.AmirValidation.Validating.GetNumericValue(Dt.Rows(0)("Main_MeasureUnit_ID"), -1), Long)
        End If
        If Main_MeasureUnit_ID = ucfMeasureUnit_ID.ReturnId Then
            Msg.Err("واحد اندازه گیری فرعی و واحد اندازه گیری اصلی نمی توانند یکی باشند", "خطا")
            ucfMeasureUnit_ID.Focus()
            Return False
        End If

        ' Both prices must be zero or more before the two prices are compared.
        If ucmPurchasePrice.Value < 0 Then
            Msg.Err("مبالغ منفی قابل قبول نیستند", "خطا")
            ucmPurchasePrice.Focus()
            Return False
        End If
        If ucmSalePrice.Value < 0 Then
            Msg.Err("مبالغ منفی قابل قبول نیستند", "خطا")
            ucmSalePrice.Focus()
            Return False
        End If
        ' Example: purchase 100 and sale 80 asks for confirmation, and answering No cancels the
        ' save with focus on the sale price.
        If ucmSalePrice.Value < ucmPurchasePrice.Value Then
            If Msg.Question("بهای فروش کمتر از بهای خرید می باشد" & vbNewLine & _
                            "آیا با این وجود از ادامه عملیات مطمئن هستید", "خطا در ورود اطلاعات") = MsgBoxResult.No Then
                ucmSalePrice.Focus()
                Return False
            End If
        End If
        ' Equal prices ask only when they are above zero. Purchase and sale both 50 asks, while
        ' both 0 passes without a question.
        If ucmSalePrice.Value = ucmPurchasePrice.Value And ucmSalePrice.Value > 0 Then
            If Msg.Question("بهای فروش و بهای خرید برابر می باشد" & vbNewLine & _
                            "آیا با این وجود از ادامه عملیات مطمئن هستید", "خطا در ورود اطلاعات") = MsgBoxResult.No Then
                ucmSalePrice.Focus()
                Return False
            End If
        End If

        'Checking uniqope RowCodes 
        Result = True
        ' Compares every pair of grid barcodes, ignoring case and skipping blank codes. At the
        ' first match the grid moves to the earlier row of the pair. Example: with rows "ab1", ""
        ' and "AB1", i=0 matches j=2, so row 0 is selected and the duplicate message is shown.
        For i As Integer = 0 To GridEX1.RowCount - 1
            Dim CurentCode_ = AmirLibrary.AmirValidation.Validating.GetStringValue(GridEX1.GetRow(i).Cells("RowCode").Value, "")
            If CurentCode_.Trim.Length > 0 Then
                For j As Integer = 0 To GridEX1.RowCount - 1
                    If i <> j Then
                        Dim RowCode_ = AmirLibrary.AmirValidation.Validating.GetStringValue(GridEX1.GetRow(j).Cells("RowCode").Value, "")
                        If CurentCode_.ToUpper = RowCode_.ToUpper Then
                            Result = False
                            GridEX1.Focus()
                            GridEX1.MoveTo(i)
                            Exit For
                        End If
                    End If
                Next
                If Result = False Then
                    Exit For
                End If
            End If
        Next
        If Result = False Then
            Msg.Err("در بارکدهای وارد شده مواردی تکراری یافت شد", "خطا")
            Return False
        End If

        'Checking RowCodes unique in coding systems table and good table
        Dim CodingSystems As GoodMeasureUnitCodingSystems = New GoodMeasureUnitCodingSystems
        ' Each non-blank barcode is checked against the coding-system barcode table, with RowID_
        ' passed in as well. The message names the row's coding system from its CodingSystems_ID_N
        ' cell.
        For i As Integer = 0 To GridEX1.RowCount - 1
            Dim Coe_ = AmirLibrary.AmirValidation.Validating.GetStringValue(GridEX1.GetRow(i).Cells("RowCode").Value, "")
            Dim CodSysName_ = AmirLibrary.AmirValidation.Validating.GetStringValue(GridEX1.GetRow(i).Cells("CodingSystems_ID_N").Value, "")
            If Coe_.Trim.Length > 0 Then
                If Not CodingSystems.IsUnique_RowCode(Coe_, RowID_) Then
                    Msg.Err("بارکد وارد شده برای سیستم کدینگ" & vbNewLine & _
                            CodSysName_ & vbNewLine & _
                            "قبلآ برای کالای دیگری استفاده شده است", _
                            "خطا")
                    GridEX1.Focus()
                    GridEX1.MoveTo(i)
                    Return False
                End If
            End If
        Next
        ' A second pass rejects any non-blank barcode that is already used as a good's own
        ' barcode.
        For i As Integer = 0 To GridEX1.RowCount - 1
            Dim Coe_ = AmirLibrary.AmirValidation.Validating.GetStringValue(GridEX1.GetRow(i).Cells("RowCode").Value, "")
            Dim CodSysName_ = AmirLibrary.AmirValidation.Validating.GetStringValue(GridEX1.GetRow(i).Cells("CodingSystems_ID_N").Value, "")
            If Coe_.Trim.Length > 0 Then
                If CodingSystems.IsExist_RowCode_In_Good(Coe_) Then
                    Msg.Err("بارکد وارد شده برای سیستم کدینگ" & vbNewLine & _
                            CodSysName_ & vbNewLine & _
                            "بدلیل تکراری بودن قابل استفاده نمی باشد" & vbNewLine & _
                            "این بارکد بعنوان بارکد کالا استفاده شده است", _
                            "خطا")
                    GridEX1.Focus()
                    GridEX1.MoveTo(i)
                    Return False
                End If
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Opens its own connection and transaction, and builds both data objects on that transaction,
    ''' so the unit row and its barcodes are committed or rolled back together. Each step runs only
    ''' while Status is still True. A False result rolls back and shows the last error. An exception
    ''' is logged and shown, and Res stays False.
    ''' </summary>
    Private Function INSERT_() As Boolean
        Dim Res As Boolean = False
        Dim Status As Boolean = True
        Dim ConnectionString As String = PublicVariables.CnString
        Dim SqlConnection = New SqlConnection(ConnectionString)
        Dim Transaction As SqlTransaction

        Try
            SqlConnection.Open()
            Transaction = SqlConnection.BeginTransaction
            Dim RowID As Long

            ' A new GUID is stored with the row, so the row's generated RowID can be found again
            ' afterwards by that GUID.
            Dim UniqueIdentifier_ As Guid = Functions.Get_UniqueIdentifier()
            Dim ObjM As GoodMeasureUnit = New GoodMeasureUnit(Transaction, SqlConnection)
            If ObjM.Insert_(Good_ID_, _
                            CLng(ucfMeasureUnit_ID.ReturnId), _
                            CDec(txtTransformRatio.Text), _
                            ucmPurchasePrice.Value, _
                            ucmSalePrice.Value, _
                            txtRowDesc.Text, _
                            UniqueIdentifier_) = False Then
                Status = False
            End If
            ' The lookup runs even when Insert_ returned False. Status is False then, so the steps
            ' that use RowID are skipped.
            RowID = Functions.Get_RowID_By_UniqueIdentifierValue("GoodMeasureUnit", UniqueIdentifier_.ToString)

            'Add Coding Systems for Goods that have Coding Systems
            Dim ObjM_CS As GoodMeasureUnitCodingSystems = New GoodMeasureUnitCodingSystems(Transaction, SqlConnection)
            'Deleting All CodingSystems for this Good
            If Status = True Then
                ' All barcode rows of this unit are deleted before the grid rows are inserted, so
                ' the saved set is exactly what the grid shows.
                If ObjM_CS.Delete_By_GoodMeasureUnit_ID(RowID) = False Then
                    Status = False
                End If
            End If
            'Adding CodingSystems
            If Status = True Then
                ' Each grid row is inserted with its RowID cell (-1 when empty) and its RowCode
                ' (empty when null), including rows with a blank code. The first failure stops the
                ' loop.
                For i As Integer = 0 To GridEX1.RowCount - 1
                    If ObjM_CS.Insert_(RowID, _
                                       CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.GetRow(i).Cells("RowID").Value, -1)), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(GridEX1.GetRow(i).Cells("RowCode").Value, "")) = False Then
                        Status = False
                        Exit For
                    End If
                Next
            End If

            ' Commits only if the unit insert, the delete and every barcode insert all succeeded.
            If Status = True Then
                Transaction.Commit()
                Res = True
            Else
                Transaction.Rollback()
                ClsGeneral.MsgLastError()
                Res = False
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog([Err].Number.ToString, ClassFullName_ & "Private Function INSERT_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            ' Runs after a commit, a rollback or an exception, so the connection is always closed
            ' and disposed.
            SqlConnection.Close()
            Transaction = Nothing
            SqlConnection.Dispose()
        End Try
        Return Res
    End Function

    ''' <summary>
    ''' Uses the same transaction pattern as INSERT_, but updates row RowID_ with the ratio, prices,
    ''' description and IsActive flag. No unit id or good id is passed. The unit picker button is
    ''' disabled in edit mode, which matches this.
    ''' </summary>
    Private Function UPDATE_() As Boolean
        Dim Res As Boolean = False
        Dim Status As Boolean = True
        Dim ConnectionString As String = PublicVariables.CnString
        Dim SqlConnection = New SqlConnection(ConnectionString)
        Dim Transaction As SqlTransaction

        Try
            SqlConnection.Open()
            Transaction = SqlConnection.BeginTransaction
            Dim Obj As GoodMeasureUnit = New GoodMeasureUnit(Transaction, SqlConnection)
            If Obj.Update_(CLng(RowID_), _
                           CDec(txtTransformRatio.Text), _
                           CDec(ucmPurchasePrice.Value), _
                           CDec(ucmSalePrice.Value), _
                           txtRowDesc.Text, _
                           chkIsActive.Checked) = False Then
                Status = False
            End If

            'Update Coding Systems for Goods that have Coding Systems
            Dim ObjM_CS As GoodMeasureUnitCodingSystems = New GoodMeasureUnitCodingSystems(Transaction, SqlConnection)
            'Deleting All CodingSystems for this Good
            If Status = True Then
                ' The unit's barcodes are replaced completely: they are deleted and then the grid
                ' rows are inserted again under RowID_.
                If ObjM_CS.Delete_By_GoodMeasureUnit_ID(RowID_) = False Then
                    Status = False
                End If
            End If
            'Adding CodingSystems
            If Status = True Then
                For i As Integer = 0 To GridEX1.RowCount - 1
                    If ObjM_CS.Insert_(RowID_, _
                                       CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.GetRow(i).Cells("RowID").Value, -1)), _
                                       AmirLibrary.AmirValidation.Validating.GetStringValue(GridEX1.GetRow(i).Cells("RowCode").Value, "")) = False Then
                        Status = False
                        Exit For
                    End If
                Next
            End If

            If Status = True Then
                Transaction.Commit()
                Res = True
            Else
                Transaction.Rollback()
                ClsGeneral.MsgLastError()
                Res = False
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog([Err].Number.ToString, ClassFullName_ & "Private Function UPDATE_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            SqlConnection.Close()
            Transaction = Nothing
            SqlConnection.Dispose()
        End Try
        Return Res
    End Function

    ''' <summary>
    ''' Reads row RowID_ into the controls, using -1 for a missing unit and 0 for missing prices.
    ''' The local Good_ID_ hides the field. It is then passed to the Good_ID property, which loads
    ''' the good's boxes and Main_MeasureUnit_ID_. If the row is not found, the property receives
    ''' -1.
    ''' </summary>
    Private Sub SHOW_INFO_()
        Try
            Dim Good_ID_ As Long = -1
            Dim Obj As GoodMeasureUnit = New GoodMeasureUnit
            Dim Dt As New DataTable
            Dt = Obj.Select_By_RowID(RowID_)
            If Dt.Rows.Count > 0 Then
                Good_ID_ = CType(AmirLibrary.AmirValidation.Validating.GetNumericValue(Dt.Rows(0)("Good_ID"), -1), Long)
                txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(Dt.Rows(0)("RowDesc"), "")
                chkIsActive.Checked = AmirLibrary.AmirValidation.Validating.GetBooleanValue(Dt.Rows(0)("IsActive"), False)

                ' The picker's ID is set as a Double, while ReturnId is read back and converted
                ' with CLng elsewhere.
                ucfMeasureUnit_ID.ID = CDbl(AmirLibrary.AmirValidation.Validating.GetNumericValue(Dt.Rows(0)("MeasureUnit_ID"), -1))
                txtTransformRatio.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(Dt.Rows(0)("TransformRatio"), "")
                ucmPurchasePrice.Value = CDec(AmirLibrary.AmirValidation.Validating.GetNumericValue(Dt.Rows(0)("PurchasePrice"), 0))
                ucmSalePrice.Value = CDec(AmirLibrary.AmirValidation.Validating.GetNumericValue(Dt.Rows(0)("SalePrice"), 0))
            End If
            Dt.Dispose()
            Obj = Nothing

            Me.Good_ID = Good_ID_
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog([Err].Number.ToString, ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. Set_ucf_Properties runs before the mode switch and again after it,
    ''' because SHOW_INFO_ sets Good_ID and so Main_MeasureUnit_ID_, which the picker filter uses.
    ''' Autocomplete is set up only in new and edit mode.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            'Defining MaxLenghts
            txtTransformRatio.MaxLength = 18
            txtRowDesc.MaxLength = 500

            'Defining ucf_Properties
            FormLoad_Validation()
            Fill_Combo()
            Fill_Grid()
            Set_ucf_Properties()

            Select Case FormMode_
                Case Enums.FrmNewEditModes.FrmNew
                    Me.Text = "افزودن واحد اندازه گیری فرعی/بسته بندی کالا"
                    chkIsActive.Visible = False
                    Set_AutoComplete_Sourse()
                Case Enums.FrmNewEditModes.FrmEdit
                    Me.Text = "ویرایش واحد اندازه گیری فرعی/بسته بندی کالا"
                    btnSaveAndNew.Enabled = False
                    chkIsActive.Visible = False
                    ucfMeasureUnit_ID.ButtonEnabled = False
                    SHOW_INFO_()
                    Set_AutoComplete_Sourse()
                Case Enums.FrmNewEditModes.FrmInfo
                    Me.Text = "مشاهده واحد اندازه گیری فرعی/بسته بندی کالا"
                    btnSaveAndClose.Enabled = False
                    btnSaveAndNew.Enabled = False
                    chkIsActive.Visible = False
                    ucfMeasureUnit_ID.ButtonEnabled = False
                    SHOW_INFO_()
            End Select

            ' Runs after SHOW_INFO_, so view mode locks fields that already hold their loaded
            ' values.
            SetFormModeProperties()
            Set_ucf_Properties()

            ' Taken after the layout is built, so the form cannot be made smaller than its
            ' designed size.
            Me.MinimumSize = Me.Size
            SetUserAccess()
            LoadSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog([Err].Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Only FrmInfo changes anything here. The fields become read-only, use the info colour and are
    ''' skipped by Tab. The grid's RowCode column cannot be edited. The save buttons are hidden, and
    ''' Exit moves into the Save-and-new position.
    ''' </summary>
    Private Sub SetFormModeProperties()
        Try
            Select Case FormMode_
                Case Enums.FrmNewEditModes.FrmInfo
                    txtRowDesc.ReadOnly = True
                    txtTransformRatio.ReadOnly = True
                    ucmPurchasePrice.txtMoneyReadOnly = True
                    ucmSalePrice.txtMoneyReadOnly = True

                    txtRowDesc.BackColor = SystemColors.Info
                    txtTransformRatio.BackColor = SystemColors.Info
                    ucmPurchasePrice.txtMoneyBackColor = SystemColors.Info
                    ucmSalePrice.txtMoneyBackColor = SystemColors.Info

                    txtRowDesc.TabStop = False
                    txtTransformRatio.TabStop = False
                    ucmPurchasePrice.txtMoneyTabStop = False
                    ucmSalePrice.txtMoneyTabStop = False

                    chkIsActive.Enabled = False
                    ucfMeasureUnit_ID.ButtonEnabled = False
                    btnGotoGrid.Enabled = False

                    GridEX1.CurrentTable.Columns("RowCode").EditType = Janus.Windows.GridEX.EditType.NoEdit

                    'Hiding Some Buttons
                    btnSaveAndNew.Visible = False
                    btnSaveAndClose.Visible = False
                    btnExit.Location = btnSaveAndNew.Location
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog([Err].Number.ToString, ClassFullName_ & "Private Sub SetFormModeProperties()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' RowID_ is not reset, so Fill_Grid reloads the barcodes that belong to the current RowID_.
    ''' </summary>
    Private Sub CLEAR_DATA_()
        ucfMeasureUnit_ID.ID = -1
        txtTransformRatio.Text = ""
        txtRowDesc.Text = ""
        ucmPurchasePrice.Value = 0
        ucmSalePrice.Value = 0

        Fill_Grid()
        ucfMeasureUnit_ID.Focus()
    End Sub

    ''' <summary>
    ''' Loads every coding-system row (active and inactive) for RowID_ with an empty filter and
    ''' binds it to the grid. The Validating_, INSERT_ and UPDATE_ loops read this grid.
    ''' </summary>
    Public Sub Fill_Grid()
        Dim Good_MeasureUnit_ID As Long = RowID_
        Dim ObjGoodCodingSystems As GoodMeasureUnitCodingSystems = New GoodMeasureUnitCodingSystems
        Dim Dt As DataTable = ObjGoodCodingSystems.Select_All(Good_MeasureUnit_ID, Enums.IsActive.All, "")
        GridEX1.DataSource = Dt
        ObjGoodCodingSystems = Nothing
    End Sub

    Private Sub Fill_Combo()

    End Sub

    ''' <summary>
    ''' Builds the SQL WHERE clause for the unit picker. The good's main unit is always excluded. In
    ''' new mode the clause also keeps only active units and drops units already linked to this
    ''' good. Example: with Good_ID_ 7 and main unit 3 it becomes "(1=1) AND (RowID &lt;&gt; 3) AND
    ''' (IsActive = 1) AND (RowID NOT IN(SELECT MeasureUnit_ID FROM dbo.GoodMeasureUnit WHERE
    ''' Good_ID = 7))". Edit and view mode add nothing more.
    ''' </summary>
    Private Sub Set_ucf_Properties()
        Try
            Dim Where_Clause_String = " (1=1) " & vbNewLine

            ' The leading "(1=1)" lets each condition be added with AND, whatever comes before it.
            Where_Clause_String &= " AND (RowID <> " & Main_MeasureUnit_ID_ & " ) " & vbNewLine

            Select Case FormMode_
                Case Enums.FrmNewEditModes.FrmNew
                    Where_Clause_String &= " AND (IsActive = 1) " & vbNewLine
                    Where_Clause_String &= " AND (RowID NOT IN(SELECT MeasureUnit_ID FROM dbo.GoodMeasureUnit WHERE Good_ID = " & Good_ID_.ToString & " ))" & vbNewLine
                Case Enums.FrmNewEditModes.FrmEdit

                Case Enums.FrmNewEditModes.FrmInfo

            End Select
            With ucfMeasureUnit_ID
                .ConnectionString = PublicVariables.CnString
                .WhereClause = Where_Clause_String
            End With
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog([Err].Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub

    Private Sub FormLoad_Validation()

    End Sub

    ''' <summary>
    ''' Only when the app setting is on, earlier RowDesc values from GoodMeasureUnit become
    ''' suggestions for the description box. The first column of each returned row is used.
    ''' </summary>
    Private Sub Set_AutoComplete_Sourse()
        Try
            If PublicVariables.AppSettings_.IsAutoCompleteActive Then
                Dim dt As DataTable = New DataTable
                dt = Functions.Get_AutoComplete("RowDesc", "GoodMeasureUnit", "")

                Dim col As AutoCompleteStringCollection = New AutoCompleteStringCollection()
                For i As Integer = 0 To dt.Rows.Count() - 1 Step 1
                    col.Add(dt.Rows.Item(i).Item(0).ToString())
                Next

                With txtRowDesc
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = col
                End With
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog([Err].Number.ToString, ClassFullName_ & "Sub Set_AutoComplete_Sourse()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the user's alternating-row colour settings to the grid, then the shared grid style.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ClsGeneral.SetDatagridviewStyle(GridEX1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog([Err].Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog([Err].Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog([Err].Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Product images are set right after InitializeComponent, so they are in place before the Load
    ''' event.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()

    End Sub

    ''' <summary>
    ''' Chooses the icon and button images from PublicVariables.ProductName_. The first case keeps
    ''' the designer images, as does any value without a case.
    ''' </summary>
    Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.AmirReporter
                Case Enums.ProductName.MelvetiaSkin
                    Me.Icon = My.Resources.MelvetiaSkin_GoodMeasureUnit1
                    btnSaveAndNew.Image = My.Resources.MelvetiaSkin_Save1
                    btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    btnExit.Image = My.Resources.MelvetiaSkin_Exit3
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog([Err].Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

End Class
