' Handles the warehouse-document form's picture, row deletion, running totals and temp-table
' setup, sharing the cn_Temp connection and the form's text boxes. Create_TempTable_WhDocD builds
' the session-scoped #WhDocD table on cn_Temp, and DeleteRecord later deletes its rows through a
' transaction on that same connection. The totals chain must run in order: Show_TotalPrice fills
' txtTotalPrice from the grid, the discount and tax methods read that text back, and
' Calculate_PayablePrice combines all of them. Show_Stock, Show_New_Invoice and the alarm and
' discount prompts each react to one user action on their own.
Imports DatabaseLayer = SR_DatabaseLayer.Salesroom


Partial Public Class FrmNewWhDoc
    Inherits System.Windows.Forms.Form

#Region "Fields"

#End Region


#Region "ShowObjects"
    ''' <summary>
    ''' Picks the header image from the selected document type. Eleven type values are mapped, and
    ''' both product values of PublicVariables.ProductName_ get the same resource for each type. Any
    ''' other type or product leaves the current image as it is. Any exception, such as a null
    ''' SelectedValue during form setup, is swallowed, so the picture simply stays unchanged.
    ''' </summary>
    Private Sub Set_WhDocType2_Picture()
        Try

            Select Case Me.cboFix_WhDocType2_ID.SelectedValue

                Case SR_Common.Enums.Fix_WhDocType2.فاکتور_فروش
                    Select Case PublicVariables.ProductName_

                        Case SR_Common.Enums.ProductName.Galvaren
                            Me.PictureBox1.Image = My.Resources.MelvetiaSkin__WhDocType_1

                        Case SR_Common.Enums.ProductName.Melvetia
                            Me.PictureBox1.Image = My.Resources.MelvetiaSkin__WhDocType_1

                    End Select

                Case SR_Common.Enums.Fix_WhDocType2.فاکتور_فروش_برگشتی_از_خرید
                    Select Case PublicVariables.ProductName_

                        Case SR_Common.Enums.ProductName.Galvaren
                            Me.PictureBox1.Image = My.Resources.MelvetiaSkin_WhDocType_2

                        Case SR_Common.Enums.ProductName.Melvetia
                            Me.PictureBox1.Image = My.Resources.MelvetiaSkin_WhDocType_2

                    End Select

                Case SR_Common.Enums.Fix_WhDocType2.فاکتور_خرید
                    Select Case PublicVariables.ProductName_

                        Case SR_Common.Enums.ProductName.Galvaren
                            Me.PictureBox1.Image = My.Resources.MelvetiaSkin_WhDocType_3

                        Case SR_Common.Enums.ProductName.Melvetia
                            Me.PictureBox1.Image = My.Resources.MelvetiaSkin_WhDocType_3

                    End Select

                Case SR_Common.Enums.Fix_WhDocType2.فاکتور_خرید_برگشتی_از_فروش
                    Select Case PublicVariables.ProductName_

                        Case SR_Common.Enums.ProductName.Galvaren
                            Me.PictureBox1.Image = My.Resources.MelvetiaSkin__WhDocType_4

                        Case SR_Common.Enums.ProductName.Melvetia
                            Me.PictureBox1.Image = My.Resources.MelvetiaSkin__WhDocType_4

                    End Select

                Case SR_Common.Enums.Fix_WhDocType2.فاکتور_پیش_فروش
                    Select Case PublicVariables.ProductName_

                        Case SR_Common.Enums.ProductName.Galvaren
                            Me.PictureBox1.Image = My.Resources.MelvetiaSkin_WhDocType_5

                        Case SR_Common.Enums.ProductName.Melvetia
                            Me.PictureBox1.Image = My.Resources.MelvetiaSkin_WhDocType_5

                    End Select

                Case SR_Common.Enums.Fix_WhDocType2.سفارش_مشتری
                    Select Case PublicVariables.ProductName_

                        Case SR_Common.Enums.ProductName.Galvaren
                            Me.PictureBox1.Image = My.Resources.MelvetiaSkin_WhDocType_21

                        Case SR_Common.Enums.ProductName.Melvetia
                            Me.PictureBox1.Image = My.Resources.MelvetiaSkin_WhDocType_21

                    End Select

                Case SR_Common.Enums.Fix_WhDocType2.برگشت_از_سفارش_مشتری
                    Select Case PublicVariables.ProductName_

                        Case SR_Common.Enums.ProductName.Galvaren
                            Me.PictureBox1.Image = My.Resources.MelvetiaSkin_WhDocType_22

                        Case SR_Common.Enums.ProductName.Melvetia
                            Me.PictureBox1.Image = My.Resources.MelvetiaSkin_WhDocType_22

                    End Select

                Case SR_Common.Enums.Fix_WhDocType2.سفارش_تامین_کننده
                    Select Case PublicVariables.ProductName_

                        Case SR_Common.Enums.ProductName.Galvaren
                            Me.PictureBox1.Image = My.Resources.MelvetiaSkin_WhDocType_23

                        Case SR_Common.Enums.ProductName.Melvetia
                            Me.PictureBox1.Image = My.Resources.MelvetiaSkin_WhDocType_23

                    End Select

                Case SR_Common.Enums.Fix_WhDocType2.برگشت_از_سفارش_تامین_کننده
                    Select Case PublicVariables.ProductName_

                        Case SR_Common.Enums.ProductName.Galvaren
                            Me.PictureBox1.Image = My.Resources.MelvetiaSkin_WhDocType_24

                        Case SR_Common.Enums.ProductName.Melvetia
                            Me.PictureBox1.Image = My.Resources.MelvetiaSkin_WhDocType_24

                    End Select

                Case SR_Common.Enums.Fix_WhDocType2.برگشت_کالایی_که_در_اسناد_مونده
                    Select Case PublicVariables.ProductName_

                        Case SR_Common.Enums.ProductName.Galvaren
                            Me.PictureBox1.Image = My.Resources.MelvetiaSkin_WhDocType_25

                        Case SR_Common.Enums.ProductName.Melvetia
                            Me.PictureBox1.Image = My.Resources.MelvetiaSkin_WhDocType_25

                    End Select

                Case SR_Common.Enums.Fix_WhDocType2.افتتاحی_انبار
                    Select Case PublicVariables.ProductName_

                        Case SR_Common.Enums.ProductName.Galvaren
                            Me.PictureBox1.Image = My.Resources.MelvetiaSkin_WhDocType_26

                        Case SR_Common.Enums.ProductName.Melvetia
                            Me.PictureBox1.Image = My.Resources.MelvetiaSkin_WhDocType_26

                    End Select

            End Select

        Catch ex As Exception

        End Try

    End Sub

#End Region


#Region "CRUD"

    ''' <summary>
    ''' Deletes the selected grid rows from #WhDocD inside one transaction, so a multi-row delete
    ''' either fully applies or is fully undone. The selection count is read before the empty-grid
    ''' and no-current-row checks, and those checks exit before any transaction is opened.
    ''' </summary>
    Private Sub DeleteRecord()
        Dim SelectedRowCount As Integer = Me.GridEX1.SelectedItems.Count

        If Me.GridEX1.RowCount = 0 Then Exit Sub
        If Me.GridEX1.CurrentRow Is Nothing Then Exit Sub

        Dim Deleted_RowCounter As Integer = 0
        Dim IsRollBack As Boolean = False
        ' The transaction is opened before the confirmation question. If the user answers No, Exit
        ' Sub still runs the Finally block, which commits an empty transaction and disposes it.
        Dim tr As SqlClient.SqlTransaction = cn_Temp.BeginTransaction

        ' The progress bar is shown only for batch deletes. Single deletes finish too quickly to
        ' need it.
        If SelectedRowCount > 1 Then
            With ProgressBarItem1
                .Visible = True
                .Maximum = SelectedRowCount
                .Minimum = 0
                .Value = 0
            End With
        End If

        Try
            If PublicVariables.AppUserSettings_.QuestionBeforeDeleteWhDocD = True Then
                If Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            If SelectedRowCount > 1 Then
                For Each selectedItem As Janus.Windows.GridEX.GridEXSelectedItem In Me.GridEX1.SelectedItems
                    ' A RowID that cannot be read as a number becomes -1, and it is up to
                    ' Delete_TempWhDocD to report that as a failure.
                    Dim DeletingRecord_ID As Long = AmirValidation.Validating.GetNumericValue(selectedItem.GetRow.Cells("RowID").Value, -1)

                    If Me.Delete_TempWhDocD(DeletingRecord_ID, tr) = True Then
                        Deleted_RowCounter = Deleted_RowCounter + 1
                    Else
                        ' On the first failed row the grid is moved to that row so the user can
                        ' see it, and GoTo jumps past the loop. The Finally block then rolls back
                        ' every row already deleted in this batch.
                        IsRollBack = True
                        Me.GridEX1.MoveTo(selectedItem.GetRow)
                        GoTo Except
                    End If

                    With ProgressBarItem1
                        .Value += 1
                        Bar1.Refresh()
                        ' DoEvents lets the progress bar repaint during a long loop, but it also
                        ' lets other UI events run while the transaction is still open.
                        Application.DoEvents()
                    End With
                Next

            ElseIf SelectedRowCount = 1 Then
                ' With exactly one row selected, the current row is used rather than the
                ' selected-items collection. If nothing is selected but a current row exists,
                ' nothing is deleted and the empty transaction is committed.
                Dim DeletingRecord_ID As Long = AmirValidation.Validating.GetNumericValue(Me.GridEX1.CurrentRow.Cells("RowID").Value, -1)

                If Me.Delete_TempWhDocD(DeletingRecord_ID, tr) = True Then
                    Deleted_RowCounter = 1
                Else
                    IsRollBack = True
                End If
            End If

' Target of the GoTo above. It sits at the end of the Try block, so the jump falls straight into
' Finally without entering Catch.
Except:
        Catch ex As Exception
            IsRollBack = True
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmNewWhDoc\Private Sub DeleteRecord()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            If IsRollBack = False Then
                tr.Commit()

                If Deleted_RowCounter > 1 Then
                    ' The summary message reuses the confirm-before-delete setting, so users who
                    ' turned confirmation off also get no count message.
                    If PublicVariables.AppUserSettings_.QuestionBeforeDeleteWhDocD = True Then Msg.Info("تعداد " & Deleted_RowCounter.ToString & " رکورد حذف گردید ", "توجه")
                    Me.Fill_Grid()

                ElseIf Deleted_RowCounter = 1 Then
                    ' The row index is captured before Fill_Grid rebuilds the rows. If the deleted
                    ' row was the last one, the index steps back by one. For example, with 5 rows
                    ' and the current index 4, the grid returns to index 3 after the refill.
                    Dim SelectedRowIndex As Integer = Me.GridEX1.CurrentRow.RowIndex

                    If SelectedRowIndex = Me.GridEX1.RowCount - 1 And Me.GridEX1.RowCount > 0 Then
                        SelectedRowIndex = SelectedRowIndex - 1
                    End If

                    Me.Fill_Grid()

                    ' MoveTo may fail, for example with index -1 after the only row is removed.
                    ' That failure is ignored so a successful delete is not reported as an error.
                    Try
                        Me.GridEX1.MoveTo(SelectedRowIndex)
                    Catch ex1 As Exception

                    End Try
                End If
            Else
                tr.Rollback()
            End If

            tr.Dispose()

            Me.ProgressBarItem1.Visible = False
        End Try
    End Sub

#End Region


#Region "Business"

    ''' <summary>
    ''' Numbers this form among the open FrmNewWhDoc windows and shows the number in
    ''' lblInstantNumber. It counts those forms and finds the highest number already displayed,
    ''' where a blank or non-numeric label counts as 0.
    ''' </summary>
    Private Sub Set_InstanceNumber()
        Try
            Dim InstanceSum As Integer = 0
            Dim InstanceNo As Integer = 1
            Dim CurrentlyOpen As Integer = 0

            For Each Frm As Form In My.Application.OpenForms
                If TypeOf Frm Is FrmNewWhDoc Then
                    InstanceSum += 1

                    Dim MDI As FrmNewWhDoc = CType(Frm, FrmNewWhDoc)

                    If CDec(AmirLibrary.AmirValidation.Validating.GetNumericValue(MDI.lblInstantNumber.Text, 0)) > CurrentlyOpen Then
                        CurrentlyOpen = Convert.ToInt32(AmirLibrary.AmirValidation.Validating.GetNumericValue(MDI.lblInstantNumber.Text, 0))
                    End If
                End If
            Next

            InstanceNo = InstanceSum
            ' When the count does not exceed the highest number shown, the next number above it is
            ' used. For example, with labels 1, 4 and a blank one, the count is 3 and the highest
            ' is 4, so this form gets 5. With labels 1, 2 and a blank one, the count is 3, which
            ' stays as the number.
            If InstanceSum < CurrentlyOpen Then
                InstanceNo = CurrentlyOpen + 1
            ElseIf InstanceSum = CurrentlyOpen Then
                InstanceNo = CurrentlyOpen + 1
            End If

            ' A lone form is always numbered 1, whatever its label held before.
            If InstanceSum = 1 Then
                InstanceNo = 1
            End If

            Me.lblInstantNumber.Text = InstanceNo.ToString

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Two independent user settings control the not-found feedback: a sound, and a message box.
    ''' </summary>
    Private Sub ShowAlarm_For_notFoundedBarcode()
        If PublicVariables.AppUserSettings_.VocalAlarmIfNotFoundGood = True Then
            Try
                ' The sound plays in the background without blocking. The barcode box is cleared
                ' only in this branch, and only if Play did not throw, for example because the
                ' sound file is missing.
                My.Computer.Audio.Play(Application.StartupPath & "\AppFiles\Sounds\BarcodeAlarm.WAV", AudioPlayMode.Background)
                Me.txtSearchBarcode.Text = ""
            Catch ex As Exception

            End Try
        End If

        If PublicVariables.AppUserSettings_.MsgboxAlarmIfNotFoundGood = True Then
            MsgBox("بارکد وارد شده یافت نشد", MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight, "هشدار")
        End If

    End Sub

    ''' <summary>
    ''' Offers a person's group discount only while creating a new document of the سفارش_مشتری type,
    ''' and only after the form has finished loading. That keeps the prompt from appearing while an
    ''' existing document is being loaded.
    ''' </summary>
    Private Sub Show_DiscountGroupPerson()
        If Me.IsFormLoad_Complete_ = True AndAlso Me.FormMode_ = SR_Common.Enums.FrmNewEditModes.New_ Then
            If Me.cboFix_WhDocType2_ID.SelectedValue = SR_Common.Enums.Fix_WhDocType2.سفارش_مشتری Then
                Dim DiscountPercent As Decimal = DatabaseLayer.Functions.Get_DiscountGroupPerson(CLng(Me.ucfPerson_ID.ReturnId))

                ' A discount of 0 or less means the person is in no discount group, so no question
                ' is asked.
                If DiscountPercent > 0 Then
                    If Msg.Question("شخص انتخاب شده در یکی از گروههای تخفیف اشخاص می باشد" & vbCrLf & _
                        "درصد تخفیف : " & DiscountPercent.ToString & " درصد " & vbCrLf & _
                        "آیا تخفیف برای وی منظور شود", "سوال") = MsgBoxResult.Yes Then
                        Me.txtDiscountPercent.Focus()
                        ' Writing the percent here is what Calculate_DiscountPercent later reads
                        ' to work out the discount amount.
                        Me.txtDiscountPercent.Text = DiscountPercent.ToString
                        Msg.Info(" میزان " & DiscountPercent.ToString & " درصد تخفیف منظور شد ", "توجه")
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads earlier row descriptions into txtRowDesc as suggestions, when the application setting
    ''' allows it. The empty where-string asks the data layer for no extra filter.
    ''' </summary>
    Private Sub Set_AutoComplete_Sourse()
        Try
            If PublicVariables.AppSettings_.IsAutoCompleteActive = True Then
                Dim Autowhere As String = ""

                Dim dtable As New DataTable
                dtable = DatabaseLayer.Functions.Get_AutoComplete("RowDesc", "WhDocH", Autowhere)

                Dim memberList As New AutoCompleteStringCollection

                For i As Integer = 0 To dtable.Rows.Count - 1
                    ' Only the first column of each returned row is used as a suggestion.
                    Dim var As String = dtable.Rows(i).Item(0).ToString

                    memberList.Add(var)
                Next

                With Me.txtRowDesc
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = memberList
                End With
            End If

        Catch ex As Exception
            ' Failures are logged without a message box, so the form still opens with no
            ' suggestions.
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmNewWhDoc\Sub Set_AutoComplete_Sourse()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the stock of a good in the selected warehouse, together with the name of its main
    ''' measure unit. The fields are cleared first so a stale value never stays on screen after an
    ''' early exit or an error.
    ''' </summary>
    Private Sub Show_Stock(ByVal Good_ID_ As Long)
        Try
            Me.txtStock.Text = ""
            Me.lblStockMainMeasurUnit_N.Text = ""
            Me.txtStock.BackColor = SystemColors.Info

            ' Without the access right checked here, the stock is hidden behind a text notice
            ' instead of a number.
            If DatabaseLayer.Functions.IsAccess(8009, False) = False Then
                Me.txtStock.Text = "عدم مجوز"
                Exit Sub
            End If

            ' -1 means no good is selected, so the fields are left blank.
            If Good_ID_ = -1 Then Exit Sub

            Dim tblGood, tblMeasureUnit As DataTable
            Dim Good_Fix_GoodType_ID As Integer = -1
            Dim strStock As String
            Dim Good_Main_MeasureUnit_ID As Long = -1
            Dim Main_MeasureUnit_Name_ As String
            ' If no warehouse is selected, -1 is passed to Get_Stock.
            Dim WareHouse_ID_Selected As Long = AmirLibrary.AmirValidation.Validating.GetNumericValue(Me.cboWarehouse_ID.SelectedValue, -1)

            Dim cls_Good As New DatabaseLayer.Good

            tblGood = cls_Good.Select_By_RowID(Good_ID_)
            If tblGood.Rows.Count > 0 Then
                Good_Fix_GoodType_ID = Convert.ToInt32(AmirLibrary.AmirValidation.Validating.GetNumericValue(tblGood.Rows(0)("Fix_GoodType_ID"), -1))
                ' If the good is not found, the unit ID stays -1, the unit lookup returns no rows,
                ' and the unit name stays empty.
                Good_Main_MeasureUnit_ID = Convert.ToInt64(AmirLibrary.AmirValidation.Validating.GetNumericValue(tblGood.Rows(0)("Main_MeasureUnit_ID"), -1))
            End If

            cls_Good = Nothing
            tblGood = Nothing

            Main_MeasureUnit_Name_ = ""
            Dim cls_MeasureUnit As New DatabaseLayer.MeasureUnit
            tblMeasureUnit = cls_MeasureUnit.Select_By_RowID(Good_Main_MeasureUnit_ID)
            If tblMeasureUnit.Rows.Count > 0 Then
                Main_MeasureUnit_Name_ = AmirLibrary.AmirValidation.Validating.GetStringValue(tblMeasureUnit.Rows(0)("RowName"), "")
            End If

            cls_MeasureUnit = Nothing
            tblMeasureUnit = Nothing

            Dim CurrentStock As Decimal = 0
            CurrentStock = AmirLibrary.AmirValidation.Validating.GetNumericValue(DatabaseLayer.Functions.Get_Stock(Good_ID_, WareHouse_ID_Selected), 0)


            strStock = CurrentStock.ToString
            ' This truncates the value to three decimals without rounding. InStr gives the 1-based
            ' position of the dot, so Substring of that position yields the digits after it. For
            ' example, "12.34567" has the dot at position 3, "34567" is longer than 3, and the
            ' text becomes "12.345". If the culture's decimal separator is not a dot, no
            ' truncation happens.
            If strStock.Contains(".") = True AndAlso strStock.Substring(InStr(strStock, ".")).Length > 3 Then
                strStock = strStock.Substring(0, InStr(strStock, ".") + 3)
            End If

            Me.txtStock.Text = strStock
            Me.lblStockMainMeasurUnit_N.Text = Main_MeasureUnit_Name_
            ' A zero or negative stock turns the box red as a warning.
            If CurrentStock > 0 Then
                Me.txtStock.BackColor = SystemColors.Info
            Else
                Me.txtStock.BackColor = Color.Red
            End If

            Me.Panel_Stock.Refresh()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmNewWhDoc\Private Sub Show_Stock()", Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Opens a fresh form of the same document kind and type and proposes the next document number.
    ''' The owner or MDI parent follows the application's form view setting.
    ''' </summary>
    Private Sub Show_New_Invoice()
        Dim New_form As New FrmNewWhDoc

        With New_form
            .Fix_WhDocType1_ID_ = Me.Fix_WhDocType1_ID_
            .Fix_WhDocType2_ = CInt(Me.cboFix_WhDocType2_ID.SelectedValue)

            Select Case My.Settings.AppFormsViewMode
                Case SR_Common.Enums.FormViewMode.ViewAsFormOwner
                    If My.Settings.IsFormOwnerActive = True Then
                        .Owner = FrmMain
                    End If
                Case SR_Common.Enums.FormViewMode.ViewAsMdiForm
                    .MdiParent = FrmMain
                Case Else
            End Select

            ' The form is shown before its fields are set, so anything its load code writes to
            ' txtDocNo is overwritten here.
            .Show()
            .Focus()

            ' The next number is the current one plus one. A non-numeric current number becomes
            ' -1, so the new form gets 0.
            .txtDocNo.Text = (AmirLibrary.AmirValidation.Validating.GetNumericValue(Me.txtDocNo.Text, -1) + 1).ToString

            ' For these four sales and customer-order types the new form hides the type selector,
            ' which keeps the new document's type fixed. Other types leave it visible.
            Select Case Me.cboFix_WhDocType2_ID.SelectedValue
                Case SR_Common.Enums.Fix_WhDocType2.سفارش_مشتری
                    .cboFix_WhDocType2_ID.Visible = False
                Case SR_Common.Enums.Fix_WhDocType2.فاکتور_فروش
                    .cboFix_WhDocType2_ID.Visible = False
                Case SR_Common.Enums.Fix_WhDocType2.برگشت_از_سفارش_مشتری
                    .cboFix_WhDocType2_ID.Visible = False
                Case SR_Common.Enums.Fix_WhDocType2.فاکتور_فروش_برگشتی_از_خرید
                    .cboFix_WhDocType2_ID.Visible = False
                Case Else
            End Select
        End With

    End Sub

    ''' <summary>
    ''' Takes the sum from the grid's total row. The "#,##0" format rounds to whole units and adds
    ''' group separators, so 1234567.6 shows as "1,234,568".
    ''' </summary>
    Private Sub Show_TotalPrice()
        Dim TotalPrice As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(Me.GridEX1.GetTotalRow.Cells("TotalPrice").Value, 0)

        Me.txtTotalPrice.Text = TotalPrice.ToString("#,##0")
    End Sub

    ''' <summary>
    ''' Works from the displayed text of the total and the percent. For example, a total of 200,000
    ''' at 5 percent gives a discount of 10,000.
    ''' </summary>
    Private Sub Calculate_DiscountPercent()
        Dim TotalPrice As Decimal = CDec(AmirLibrary.AmirValidation.Validating.GetNumericValue(Me.txtTotalPrice.Text, 0))
        Dim DiscountPercent As Decimal = CDec(AmirLibrary.AmirValidation.Validating.GetNumericValue(Me.txtDiscountPercent.Text, 0))
        Dim DiscountPrice As Decimal

        ' With a percent of zero or less, txtDiscountPrice keeps whatever amount it already held,
        ' so a manually typed discount is not overwritten.
        If DiscountPercent > 0 Then
            DiscountPrice = (TotalPrice * DiscountPercent) / 100
            Me.txtDiscountPrice.Text = DiscountPrice.ToString("#,##0")
        End If

    End Sub

    Private Sub Calculate_TaxPercent()
        Dim TotalPrice As Decimal = CDec(AmirLibrary.AmirValidation.Validating.GetNumericValue(Me.txtTotalPrice.Text, 0))
        Dim TaxPercent As Decimal = CDec(AmirLibrary.AmirValidation.Validating.GetNumericValue(Me.txtTaxPercent.Text, 0))
        ' Unlike the discount, the tax amount is always rewritten, so a percent of 0 resets it to
        ' 0.
        Dim TaxPrice As Decimal = (TotalPrice * TaxPercent) / 100

        Me.txtTaxPrice.Text = TaxPrice.ToString("#,##0")
    End Sub

    ''' <summary>
    ''' Reads the totals text boxes, so it must run after Show_TotalPrice and the discount and tax
    ''' calculations. For example, 200,000 - 10,000 + 18,000 + 5,000 - 3,000 gives a payable amount
    ''' of 210,000.
    ''' </summary>
    Private Sub Calculate_PayablePrice()
        Dim TotalPrice As Decimal = CDec(AmirLibrary.AmirValidation.Validating.GetNumericValue(Me.txtTotalPrice.Text, 0))
        Dim DiscountPrice As Decimal = CDec(AmirLibrary.AmirValidation.Validating.GetNumericValue(Me.txtDiscountPrice.Text, 0))
        Dim TaxPrice As Decimal = CDec(AmirLibrary.AmirValidation.Validating.GetNumericValue(Me.txtTaxPrice.Text, 0))
        Dim TotalIncrease As Decimal = CDec(AmirLibrary.AmirValidation.Validating.GetNumericValue(Me.txtTotalIncrease.Text, 0))
        Dim TotalDecrease As Decimal = CDec(AmirLibrary.AmirValidation.Validating.GetNumericValue(Me.txtTotalDecrease.Text, 0))
        Dim PayablePrice As Decimal = TotalPrice - DiscountPrice + TaxPrice + TotalIncrease - TotalDecrease

        Me.txtPayablePrice.Text = PayablePrice.ToString("#,##0")
    End Sub

    ''' <summary>
    ''' Creates the #WhDocD local temporary table on cn_Temp. It exists only for that connection's
    ''' session, so every later read or write of document rows must use the same open connection. It
    ''' returns True only when the CREATE succeeds.
    ''' </summary>
    Private Function Create_TempTable_WhDocD() As Boolean
        Dim Res As Boolean = False
        Dim sql_com As New SqlClient.SqlCommand

        Try
            Try
                Dim strSql As String = ""

                strSql &= "CREATE TABLE #WhDocD" & vbCrLf
                strSql &= "(" & vbCrLf
                ' The identity RowID is the key that DeleteRecord reads from the grid to delete
                ' rows.
                strSql &= "[RowID] int primary key IDENTITY(1,1) NOT NULL," & vbCrLf
                strSql &= "[Good_ID] [int] NOT NULL," & vbCrLf
                strSql &= "[MeasureUnit_ID] [int] NULL," & vbCrLf
                strSql &= "[Main_MeasureUnit_ID] [int] NULL," & vbCrLf
                strSql &= "[Fix_DiscountType_ID] [tinyint] NULL," & vbCrLf
                strSql &= "[Quantity] float not NULL," & vbCrLf
                strSql &= "[CalculatedQuantity] float not NULL," & vbCrLf
                strSql &= "[UnitPrice] money NULL," & vbCrLf
                strSql &= "[TotalPrice] [money] NULL," & vbCrLf
                strSql &= "[DiscountPercent] [float] NULL," & vbCrLf
                strSql &= "[DiscountPrice] [money] NULL," & vbCrLf
                strSql &= "[PurchaseUnitPrice] [money] NULL," & vbCrLf
                strSql &= "[PurchaseTotalPrice] [money] NULL," & vbCrLf
                strSql &= "[TaxPercent] float NULL," & vbCrLf
                strSql &= "[TaxPrice] [money] NULL," & vbCrLf
                strSql &= "[RowDesc] [nvarchar](500) NULL," & vbCrLf
                strSql &= "[SaleUnitPrice] [money] NULL," & vbCrLf
                strSql &= "[InternalSort] [int] NULL," & vbCrLf
                strSql &= "[QuantityInUnitPrice] [money] NULL," & vbCrLf
                strSql &= "[UniqueIdentifierValue] [uniqueidentifier] NULL" & vbCrLf
                strSql &= ")" & vbCrLf
                strSql &= "" & vbCrLf

                With sql_com
                    .Connection = cn_Temp
                    .CommandType = CommandType.Text
                    .CommandText = strSql
                End With
                ' Running this twice on the same connection fails because the table already
                ' exists. That raises the SqlException handled below, and the function returns
                ' False.
                sql_com.ExecuteNonQuery()

                Res = True

            Catch ex_sql As SqlClient.SqlException
                ' Only SQL errors are caught and shown here. Other exceptions pass to the caller,
                ' because the outer Try has only a Finally block.
                Msg.ErrSql(Msg.GetFarsiException(ex_sql))

            End Try

        Finally
            sql_com = Nothing
        End Try

        Return Res
    End Function

#End Region

End Class
