' Edits one manufacture document: a header with warehouse, document number, date and description,
' plus lines of goods with quantities. While the form is open, the lines live in the session temp
' table #ManufactureDocD on the private connection cn_Temp. Barcode scans, grid edits and
' deletions change that table, and Fill_Grid reloads the grid from it. Saving runs one transaction
' on the same connection: it writes the header, copies the temp lines into ManufactureDocD, then
' builds a warehouse receipt and a warehouse issue document tied to the header and applies both to
' stock. In Edit and View modes the saved lines are first copied back into the temp table, so all
' three modes work on the same structure. FormLoadEvents must open cn_Temp and create the temp
' table before any other method touches the lines.
Option Explicit On
Imports SR_DatabaseLayer.Salesroom
Imports SR_Common
Imports SR_Common.Enums
Imports DevComponents.DotNetBar.Controls
Imports AmirLibrary
Imports ValroBex.General

Public Class FrmNewManufactureDoc
    ''' <summary>
    ''' Prefix for every error-log entry written by this form; each catch block appends the text of
    ''' its method's signature.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewManufactureDoc\"
    ''' <summary>
    ''' Set by the opener before Show. FormLoadEvents reads it to pick the AddNew, Edit or View
    ''' setup, SaveData uses it to choose INSERT_ or UPDATE_, and Fill_Combo uses it to pick the
    ''' warehouse filter.
    ''' </summary>
    Public FormMode_ As SR_Common.Enums.FrmNewEditModes = FrmNewEditModes.AddNew
    ''' <summary>
    ''' RowID_ is -1 for a new document, and the opener must set it to the header RowID for Edit or
    ''' View. It is also passed to IsUnique_DocNo, so an edited document's own number does not count
    ''' as a duplicate of itself.
    ''' </summary>
    Public RowID_ As Long = -1
    ''' <summary>
    ''' INSERT_ sets this to the header id it finds by document number. The assignment happens
    ''' before the -1 check, so a failed lookup also leaves -1 here.
    ''' </summary>
    Public LastInserted_RowID_ForPrint_ As Long = -1
    ''' <summary>
    ''' When this is a FrmSelectManufactureDocH, SaveData refills that list after a save and
    ''' reselects the edited header.
    ''' </summary>
    Public CalledForm_ As Form = Nothing
    ''' <summary>
    ''' Owns the session in which #ManufactureDocD exists. It is opened in FormLoadEvents, closed
    ''' and reopened by CLEAR_DATA_, and closed on FormClosing. Every temp-table command and both
    ''' save transactions must use it, because a local temp table is visible only to the session
    ''' that created it.
    ''' </summary>
    Private cn_Temp As SqlClient.SqlConnection

#Region "Form Events"


    ''' <summary>
    ''' Errors in this and the other handlers built on the same pattern are not shown to the user.
    ''' They are stored in LastErrorDesc_ and written to the error log under ClassFullName_.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Close()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Saves and keeps the form open. CLEAR_DATA_ then empties it and recreates the temp table for
    ''' the next document.
    ''' </summary>
    Private Sub btnSaveAndNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndNew.Click
        SaveData(False, False)
    End Sub
    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        SaveData(True, False)
    End Sub
    ''' <summary>
    ''' In AddNew mode this saves and stays open, in Edit mode it saves and closes, and in View mode
    ''' nothing happens here.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Select Case FormMode_
            Case FrmNewEditModes.AddNew
                SaveData(False, True)

            Case FrmNewEditModes.Edit
                SaveData(True, True)

            Case FrmNewEditModes.View
        End Select
    End Sub
    ''' <summary>
    ''' Closing cn_Temp ends the session that holds #ManufactureDocD, so its lines go with it;
    ''' documents already saved are unaffected.
    ''' </summary>
    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If cn_Temp.State = ConnectionState.Open Then
                cn_Temp.Close()
                cn_Temp = Nothing
            End If
            ' '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            SaveSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Form-level shortcuts: Escape exits, F2 saves and starts a new document, F3 saves and closes,
    ''' F7 prints. Each one calls PerformClick, so it runs the same handler as the button.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    btnExit.PerformClick()
                Case Keys.F2
                    btnSaveAndNew.PerformClick()

                Case Keys.F3
                    btnSaveAndClose.PerformClick()

                Case Keys.F7
                    btnPrint.PerformClick()
            End Select

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' All setup is done in FormLoadEvents. If it fails, the error is only logged and the form
    ''' stays open.
    ''' </summary>
    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Enter in the document number or description moves focus to the next control by sending a Tab
    ''' key. Suppressing the key press stops Enter itself from reaching the text box.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDocNo.KeyDown, txtRowDesc.KeyDown
        Select Case e.KeyCode

            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub
    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
    End Sub
    ''' <summary>
    ''' Home and End jump to the first or last line. The row-count guard skips the move when the
    ''' grid is empty.
    ''' </summary>
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode

            Case Keys.Home
                If GridEX1.RowCount > 0 Then
                    GridEX1.MoveFirst()
                End If


            Case Keys.End
                If GridEX1.RowCount > 0 Then
                    GridEX1.MoveLast()
                End If

        End Select
    End Sub
    Private Sub GridEX1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.CurrentCellChanged
    End Sub
    Private Sub GridEX1_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.CellValueChanged
    End Sub
    ''' <summary>
    ''' Writes an edited grid cell back to the temp table. Only the Quantity and RowDesc columns are
    ''' handled; other columns change only the grid.
    ''' </summary>
    Private Sub GridEX1_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.CellUpdated
        Select Case e.Column.Index
            ' A new quantity changes CalculatedQuantity in the temp table, so the grid is reloaded
            ' to show the derived value. Focus then returns to the barcode box for the next scan.
            Case GridEX1.CurrentTable.Columns("Quantity").Index
                If Update_TempManufactureDocD_Quantity(GridEX1.CurrentRow) = True Then
                    Fill_Grid()
                    txtSearchBarcode.Focus()
                End If

            ' Nothing else depends on the line description, so there is no reload here; only focus
            ' moves back to the barcode box.
            Case GridEX1.CurrentTable.Columns("RowDesc").Index
                If Update_TempManufactureDocD_RowDesc(GridEX1.CurrentRow) = True Then
                    txtSearchBarcode.Focus()
                End If

        End Select
    End Sub
    ''' <summary>
    ''' The button in the unit column opens a unit picker. The three guards make sure a real data
    ''' row is current before its cells are read.
    ''' </summary>
    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Select Case e.Column.Index
            Case GridEX1.CurrentTable.Columns("MeasureUnit_ID_N").Index
                Dim Good_ID_ As Long = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("Good_ID").Value, -1)

                ' Limits the picker to active units that are either listed for this good in
                ' GoodMeasureUnit or are the good's main unit in Good. The leading (1=1) lets
                ' every later condition start with AND.
                Dim WhereClause_ As String = "(1=1)" & vbCrLf
                WhereClause_ &= "AND (IsActive = 1)" & vbCrLf
                WhereClause_ &= "AND (RowID IN(SELECT A.MeasureUnit_ID FROM GoodMeasureUnit A WHERE (A.Good_ID = " & Good_ID_.ToString & ") AND (A.IsActive = 1) UNION SELECT Main_MeasureUnit_ID FROM Good G WHERE G.RowID = " & Good_ID_.ToString & "))" & vbCrLf


                ' Modal picker over the MeasureUnit table. It shows RowName, orders by RowID, and
                ' returns the chosen RowID in ReturnId.
                Dim frmSelector_ As New MelriRia.FrmForienKeySelector
                With frmSelector_
                    .ConnectionString = CnString
                    .TableName = "MeasureUnit"
                    .FieldCode = "RowName"
                    .FieldDesc = "RowName"
                    .FieldDescCaption = "نام واحد اندازه گیری"
                    .FieldId = "RowID"

                    .OrderByField = "RowID"
                    .OrderByMode = MelriRia.FrmForienKeySelector.OrderByClause.ASC

                    .WhereClause = WhereClause_
                    ' Matching this form's TopMost keeps the dialog from opening behind a topmost
                    ' form.
                    .TopMost = TopMost
                    .ShowDialog()
                    ' A ReturnId above zero means a unit was picked. Cancelling leaves the line
                    ' unchanged.
                    If .ReturnId > 0 Then
                        ' The id is written into the cell first because
                        ' Update_TempManufactureDocD_MeasureUnit_ID reads the unit from the grid
                        ' row rather than taking it as an argument.
                        GridEX1.CurrentRow.Cells("MeasureUnit_ID").Value = .ReturnId
                        If Update_TempManufactureDocD_MeasureUnit_ID(GridEX1.CurrentRow) = True Then
                            Fill_Grid()
                            txtSearchBarcode.Focus()
                        End If
                    End If
                End With

        End Select
    End Sub


    ''' <summary>
    ''' Opens a second, independent instance with its own connection and its own temp table.
    ''' </summary>
    Private Sub btnNewInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewInvoice.Click
        Dim frmChild_ As New FrmNewManufactureDoc
        With frmChild_
            ' View mode 0 makes the window float, owned by FrmMain when IsFormOwnerActive is set.
            ' View mode 1 makes it an MDI child of FrmMain.
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If My.Settings.IsFormOwnerActive = True Then
                        .Owner = FrmMain
                    End If
                Case 1
                    .MdiParent = FrmMain
            End Select
            .Show()
            .Focus()
            ' By this point Show has already run the new form's Load, which filled txtDocNo from
            ' Get_New_DocNo. This line overwrites that value with this form's number plus one, for
            ' example 57 becomes 58. If this form's number is not numeric, the lookup gives -1 and
            ' the result is 0.
            .txtDocNo.Text = (AmirLibrary.AmirValidation.Validating.GetNumericValue(Me.txtDocNo.Text, -1) + 1).ToString
        End With
    End Sub
    ''' <summary>
    ''' Opens the document list, not maximized, with the same owner or MDI rules as a new document.
    ''' </summary>
    Private Sub btnEditInvoices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditInvoices.Click
        Dim frmChild_ As New FrmSelectManufactureDocH
        With frmChild_
            .IsShowMaximized = False
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If My.Settings.IsFormOwnerActive = True Then
                        .Owner = FrmMain
                    End If
                Case 1
                    .MdiParent = FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub
    ''' <summary>
    ''' Opens a blank good form and passes this form as CalledForm_, so that form can refer back
    ''' here. It is owned by this form only when IsFormOwnerActive is set.
    ''' </summary>
    Private Sub btnNewGood_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewGood.Click
        Dim frmChild_ As New FrmNewGood
        With frmChild_
            .CalledForm_ = Me
            If My.Settings.IsFormOwnerActive = True Then
                .Owner = Me
            End If
            .Show()
            .Focus()
        End With
    End Sub
    ''' <summary>
    ''' Opens the current line's good for editing. The good's RowID comes from the Good_ID cell and
    ''' is -1 when the cell is empty.
    ''' </summary>
    Private Sub btnEditGood_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditGood.Click
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Dim frmChild_ As New FrmNewGood
        With frmChild_
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.Edit
            .RowID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("Good_ID").Value, -1)
            If My.Settings.IsFormOwnerActive = True Then
                .Owner = Me
            End If
            .Show()
            .Focus()
        End With
    End Sub
    Private Sub btnNewDocNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewDocNo.Click
        Show_NewDocNo()
    End Sub
    ''' <summary>
    ''' Clearing on focus gives every scan an empty box. The other handlers move focus here after
    ''' each edit for the same reason.
    ''' </summary>
    Private Sub txtSearchBarcode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearchBarcode.GotFocus
        txtSearchBarcode.Text = ""
    End Sub
    ''' <summary>
    ''' Enter adds the scanned code as a line. The keypad + and − keys and F4 act on the current
    ''' grid line, but only while the box is empty, so those keys can still be typed as part of a
    ''' code.
    ''' </summary>
    Private Sub txtSearchBarcode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearchBarcode.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True

                Dim KalaBarCode_ As String = txtSearchBarcode.Text
                Dim Quantity_ As Decimal = 1
                ' An empty Enter jumps to Continue_ and does nothing more; the key is already
                ' suppressed.
                If KalaBarCode_.Trim = "" Then GoTo Continue_
                ' A scale barcode carries both the item code and a quantity. BalanceDibal splits
                ' them, and the extracted quantity replaces the default of 1.
                If BalanceDibal.IsBalanceBarcode(KalaBarCode_) = True Then
                    Dim KalaBarCode2_ As String = BalanceDibal.Get_Barcode(KalaBarCode_)
                    Dim Quantity2_ As Decimal = BalanceDibal.Get_Quantity(KalaBarCode_)

                    KalaBarCode_ = KalaBarCode2_
                    Quantity_ = Quantity2_

                End If
                ' For an ordinary barcode the line is added with quantity 1.
                FastInsertKala_via_Barcode(KalaBarCode_, Quantity_)

            ' Keypad +: adds one to the current line's quantity. The key is suppressed only in
            ' that case.
            Case Keys.Add
                If GridEX1.RowCount > 0 Then
                    If IsNothing(GridEX1.CurrentRow) = False Then
                        If GridEX1.CurrentRow.RowIndex >= 0 Then
                            If txtSearchBarcode.Text.Length = 0 Then
                                e.Handled = True
                                e.SuppressKeyPress = True

                                ' For example, a quantity of 2 becomes 3. The cell is written
                                ' first because Update_TempManufactureDocD_Quantity reads the
                                ' value from the row.
                                Dim Quantity_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("Quantity").Value, 0)
                                Quantity_ += 1
                                GridEX1.CurrentRow.Cells("Quantity").Value = Quantity_

                                If Update_TempManufactureDocD_Quantity(GridEX1.CurrentRow) = True Then
                                    Fill_Grid()
                                End If
                            End If
                        End If
                    End If
                End If


            ' Keypad −: a quantity of 0 becomes -1 in the cell.
            ' Update_TempManufactureDocD_Quantity stores 0 instead, and Fill_Grid then shows 0.
            Case Keys.Subtract
                If GridEX1.RowCount > 0 Then
                    If IsNothing(GridEX1.CurrentRow) = False Then
                        If GridEX1.CurrentRow.RowIndex >= 0 Then
                            If txtSearchBarcode.Text.Length = 0 Then
                                e.Handled = True
                                e.SuppressKeyPress = True

                                Dim Quantity_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("Quantity").Value, 0)
                                Quantity_ -= 1
                                GridEX1.CurrentRow.Cells("Quantity").Value = Quantity_

                                If Update_TempManufactureDocD_Quantity(GridEX1.CurrentRow) = True Then
                                    Fill_Grid()
                                End If
                            End If
                        End If
                    End If
                End If

            ' F4 puts the grid cursor on the current line's Quantity cell so a value can be typed
            ' directly. The CellUpdated handler saves it.
            Case Keys.F4
                If GridEX1.RowCount = 0 Then Exit Sub
                If IsNothing(GridEX1.CurrentRow) Then Exit Sub
                If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

                If txtSearchBarcode.Text.Length = 0 Then
                    e.Handled = True
                    e.SuppressKeyPress = True
                    GridEX1.CurrentColumn = GridEX1.CurrentTable.Columns("Quantity")
                    GridEX1.Focus()
                End If
        End Select
' Jump target for an empty Enter in the barcode box.
Continue_:
    End Sub
    ''' <summary>
    ''' Adds every row index to the grid selection so DeleteRecord can remove all lines. Errors in
    ''' the loop are dropped, and the button is disabled while the loop runs.
    ''' </summary>
    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            btnSelectAll.Enabled = False
            Dim i_ As Integer
            Try
                For i_ = 0 To GridEX1.RowCount - 1
                    GridEX1.SelectedItems.Add(i_)
                Next
            Catch ex As Exception

            End Try
        Finally
            btnSelectAll.Enabled = True
        End Try
    End Sub
    ''' <summary>
    ''' Removes the selected lines from the temp table only; saved documents change only when the
    ''' form is saved.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        DeleteRecord()
    End Sub
    ''' <summary>
    ''' Opens the settings drop-down instead of acting as a command.
    ''' </summary>
    Private Sub btnSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSettings.Click
        btnSettings.Expanded = True
    End Sub
    Private Sub btnChangeFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeFont.Click
        ClsGeneral.Change_Font(GridEX1)
    End Sub
    ''' <summary>
    ''' Stores the form size in the form's own settings. It stores the grid layout and properties in
    ''' the database under the form's Name followed by the current user's RowID (user 7 gives Name
    ''' &amp; "7"), so each user keeps a separate layout. Errors are ignored without a message.
    ''' </summary>
    Private Sub btnSaveSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveSettings.Click
        Try
            Settings_FrmNewManufactureDoc.Default.FormSize = Me.Size
            Settings_FrmNewManufactureDoc.Default.Save()

            Dim schemaFullName_ As String = ""
            schemaFullName_ = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
            AmirLibrary.JanusGridEX.Save_GridStructure(CnString, schemaFullName_, GridEX1)
            AmirLibrary.JanusGridEX.Save_Properties(CnString, schemaFullName_, GridEX1)
            AmirLibrary.Msg.Info("تغییرات با موفقیت ذخیره شد", "توجه")
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' After confirmation, resets the stored size to MinimumSize, which FormLoadEvents set to the
    ''' designer size. It then deletes this user's stored grid schema and reloads from the database,
    ''' where nothing is now stored. The message asks the user to close the form once so the default
    ''' layout can show.
    ''' </summary>
    Private Sub btnResetSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetSettings.Click
        Try
            If AmirLibrary.Msg.Delete("آیا تنظیمات به حالت پیش فرض برگردانده شوند", "تائید حذف") = MsgBoxResult.No Then Exit Sub

            Settings_FrmNewManufactureDoc.Default.FormSize = Me.MinimumSize
            Settings_FrmNewManufactureDoc.Default.Save()
            Dim schemaFullName_ As String = ""
            schemaFullName_ = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
            AmirLibrary.JanusGridEX.Delete_OneSchemaProperties(CnString, schemaFullName_)
            AmirLibrary.JanusGridEX.Delete_OneSchema(CnString, schemaFullName_)

            AmirLibrary.JanusGridEX.GridStructure_From_DataBase(CnString, schemaFullName_, GridEX1)
            AmirLibrary.JanusGridEX.GridProperties_From_DataBase(CnString, schemaFullName_, GridEX1)
            AmirLibrary.Msg.Info("تنظیمات پیش فرض با موفقیت بازیابی شد" & vbCrLf & "جهت مشاهده وضعیت جدید فرم را یکبار ببندید", "توجه")
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Lets the user bring back grid columns that are hidden.
    ''' </summary>
    Private Sub btnShowFieldChooser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowFieldChooser.Click
        GridEX1.ShowFieldChooser(Me, "نمایش ستونهای مخفی")
    End Sub
    ''' <summary>
    ''' Only fills the barcode box with the chosen good's barcode; the line is added when Enter is
    ''' pressed.
    ''' </summary>
    Private Sub Uc_GoodSelector1_AfterKalaSelecte() Handles Uc_GoodSelector1.AfterKalaSelecte
        txtSearchBarcode.Text = Uc_GoodSelector1.ReturnBarCode
    End Sub
    ''' <summary>
    ''' Passes the selected warehouse to the good selector, or -1 when nothing is selected.
    ''' Conversion errors are ignored.
    ''' </summary>
    Private Sub cboWarehouse_ID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWarehouse_ID.SelectedIndexChanged
        Try
            Uc_GoodSelector1.Warehouse_ID = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(cboWarehouse_ID.SelectedValue, -1))

        Catch ex As Exception
        End Try
    End Sub
#End Region


#Region "Save Method"

    ''' <summary>
    ''' Validates first, then writes the document with INSERT_ or UPDATE_ according to FormMode_. On
    ''' success it either closes the form or clears it for the next document, and then refreshes the
    ''' calling list if there is one.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean, ByVal IsPrint_ As Boolean)
        ' When validation fails, the form keeps all its data and focus stays on the control that
        ' failed.
        If Validating_() = False Then Exit Sub
        Select Case FormMode_
            Case FrmNewEditModes.AddNew
                If INSERT_() = False Then
                    Exit Sub
                End If
                If IsPrint_ = True Then

                End If
            Case FrmNewEditModes.Edit
                If UPDATE_() = False Then
                    Exit Sub
                End If
        End Select

        ' Closing discards the temp table. Clearing recreates it empty and, in AddNew mode, takes
        ' a new document number.
        If IsCloseAfterSave_ = True Then
            Me.Close()

        Else
            CLEAR_DATA_()

        End If

        ' A list form that opened this one is refilled only if it is still visible. In Edit mode
        ' its cursor is moved back to this header's RowID.
        If IsNothing(CalledForm_) = False Then
            If TypeOf (CalledForm_) Is FrmSelectManufactureDocH Then
                Dim ParentForm_ As FrmSelectManufactureDocH = DirectCast(CalledForm_, FrmSelectManufactureDocH)
                If ParentForm_.Visible = True Then
                    ParentForm_.Fill_Grid()
                    If FormMode_ = FrmNewEditModes.Edit Then
                        ParentForm_.GridEX1.Find(ParentForm_.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, Me.RowID_, -1, 1)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Normalizes the text fields, then checks the document in a fixed order. The first failure
    ''' shows a message, focuses the offending control and returns False.
    ''' </summary>
    Private Function Validating_() As Boolean
        Dim sp_ As New ManufactureDocH()

        txtDocNo.Text = txtDocNo.Text.Trim
        ' Trims the description and collapses extra blanks inside it before it is saved.
        txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRowDesc.Text.Trim)
        '  +}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}
        If FormMode_ = FrmNewEditModes.AddNew Then
            ' In a demo build, a new document is refused once ManufactureDocH holds 20 or more
            ' rows. The blank where clause counts every row. Editing existing documents is not
            ' limited.
            If EXE_ = EXE.Demo Then
                Dim WhereClause_ As String = " "
                If Functions.Get_RowCount("ManufactureDocH", WhereClause_) >= 20 Then
                    AmirLibrary.Msg.Info("کاربر گرامی بدلیل محدودیت نسخه دمو ، امکان ادامه این عملیات وجود ندارد" & vbCrLf & _
                                         "جهت تهیه نسخه اصلی نرم افزار با شرکت تولید کننده نرم افزار تماس بگیرید" & vbCrLf & vbCrLf, "توجه")
                    Return False
                End If
            End If
        End If
        ' +}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}
        If cboWarehouse_ID.SelectedIndex < 0 Then
            AmirLibrary.Msg.Err("انباری انتخاب نشده است", "خطا")
            cboWarehouse_ID.Focus()
            Return False
        End If

        ' +}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}
        If IsNumeric(txtDocNo.Text) = False Then
            AmirLibrary.Msg.Err("شماره صحیح نمی باشد", "خطا")
            txtDocNo.Focus()
            Return False
        End If
        If CDbl(txtDocNo.Text) <= 0 Then
            AmirLibrary.Msg.Err("شماره صحیح نمی باشد", "خطا")
            txtDocNo.Focus()
            Return False
        End If
        ' The number must be unique within the current financial year. Passing RowID_ lets an
        ' edited document keep its own number; -1 for a new document excludes nothing.
        If sp_.IsUnique_DocNo(CLng(txtDocNo.Text), CurrentFinancialYear_.RowID, RowID_) = False Then
            AmirLibrary.Msg.Err("شماره تکراری می باشد", "خطا")
            txtDocNo.Focus()
            Return False
        End If
        ' +}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}
        If FarsiDate.Test_Date(ucFDate.Value) <> "" Then
            AmirLibrary.Msg.Err(FarsiDate.Test_Date(ucFDate.Value), "خطا")
            ucFDate.Focus()
            Return False
        End If
        ' +}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}
        If GridEX1.RowCount = 0 Then
            AmirLibrary.Msg.Err("هیچ اقلامی ثبت نشده است ، ادامه عملیات ممکن نیست", "خطا")
            txtSearchBarcode.Focus()
            Return False
        End If
        '   }}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}
        Return True
    End Function
    ''' <summary>
    ''' Runs the whole save in one transaction on cn_Temp. Any step that returns False or throws
    ''' sets result_ to False and leaves through Exit Try, and the Finally block then rolls back
    ''' every step, including the header.
    ''' </summary>
    Private Function INSERT_() As Boolean
        Dim tran_ As SqlClient.SqlTransaction = cn_Temp.BeginTransaction
        Dim result_ As Boolean = True
        Try

            ' +}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}
            Dim sp_ As New ManufactureDocH(tran_, cn_Temp)
            ' The warehouse id is converted to Short and the document number to Long for the
            ' header insert.
            If sp_.Insert_(CShort(cboWarehouse_ID.SelectedValue), CLng(txtDocNo.Text), ucFDate.Value, _
                           txtRowDesc.Text _
                           ) = False Then
                result_ = False
                Exit Try
            End If
            ' Finds the new header by its document number inside the same transaction, where the
            ' uncommitted row is visible.
            Dim ManufactureDocH_ID_ As Long = sp_.Get_RowID(CLng(txtDocNo.Text))
            LastInserted_RowID_ForPrint_ = ManufactureDocH_ID_
            If ManufactureDocH_ID_ = -1 Then
                result_ = False
                Exit Try
            End If
            '''''''''''''''''''''''''''''''''
            If Insert_INTO_ManufactureDocD_From_TempManufactureDocD(tran_, ManufactureDocH_ID_) = False Then
                result_ = False
                Exit Try
            End If
            ' +}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}
            '   رسيد از توليد
            '''''''''''''''''''''''''''''''''
            Dim sp2_ As New WhDocH(tran_, cn_Temp)
            '''''''''''''''''''''''''''''''''
            Dim NewDocNo2_ As Double = sp2_.Get_New_DocNo(Enums.Fix_WhDocType2.WhRecipt_Manufacture)
            ' Receipt document: it gets a new number for the receipt type, has direction IN_, is
            ' stored in the chosen warehouse on the header's date, and is linked to the header id.
            If sp2_.Insert_2(Enums.Fix_WhDocType1.IN_, Enums.Fix_WhDocType2.WhRecipt_Manufacture, CShort(cboWarehouse_ID.SelectedValue), CLng(NewDocNo2_), _
                             ucFDate.Value, _
                             "", _
                             0, _
                             ManufactureDocH_ID_, True) = False Then
                result_ = False
                Exit Try
            End If

            ' The receipt's id is found by its number together with its type.
            Dim WhDocH_ID2_ As Long = sp2_.Get_RowID(CLng(NewDocNo2_), Enums.Fix_WhDocType2.WhRecipt_Manufacture)
            If WhDocH_ID2_ = -1 Then
                result_ = False
                Exit Try
            End If
            ' Receipt lines come from Insert_1, which takes only the receipt id and the
            ' manufacture header id. Issue lines, by contrast, are written one grid row at a time
            ' below.
            Dim sp3_ As New WhDocD(tran_, cn_Temp)
            '''''''''''''''''''''''''''''''''
            If sp3_.Insert_1(WhDocH_ID2_, ManufactureDocH_ID_) = False Then
                result_ = False
                Exit Try
            End If

            '''''''''''''''''''''''''''''''''
            If sp3_.Update_Stock_In_GoodWarehouse_After_Insert_WhDoc(WhDocH_ID2_, Enums.Fix_WhDocType1.IN_) = False Then
                result_ = False
                Exit Try
            End If
            ' +}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}
            '   مص+رف در توليد

            ' +}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}
            Dim NewDocNo_ As Double = sp2_.Get_New_DocNo(Enums.Fix_WhDocType2.WhIsue_Manufacture)
            ' Issue document: it gets its own new number for the issue type, has direction OUT,
            ' and is tied to the same header and warehouse.
            If sp2_.Insert_2(Enums.Fix_WhDocType1.OUT, Enums.Fix_WhDocType2.WhIsue_Manufacture, CShort(cboWarehouse_ID.SelectedValue), CLng(NewDocNo_), _
                             ucFDate.Value, _
                             "", _
                             0, _
                             ManufactureDocH_ID_, True) = False Then
                result_ = False
                Exit Try
            End If

            ' The issue document's id is found by its number and type; -1 stops the save.
            Dim WhDocH_ID_ As Long = sp2_.Get_RowID(CLng(NewDocNo_), Enums.Fix_WhDocType2.WhIsue_Manufacture)
            If WhDocH_ID_ = -1 Then
                result_ = False
                Exit Try
            End If
            '''''''''''''''''''''''''''''''''
            Dim Good_ID_ As Long
            Dim Quantity_ As Decimal

            Dim i As Integer
            ' Each grid line becomes one issue line. The quantity is CalculatedQuantity, the
            ' amount in the good's main unit; for example, 3 boxes with a ratio of 12 are issued
            ' as 36.
            For i = 0 To GridEX1.RowCount - 1
                Good_ID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.GetRow(i).Cells("Good_ID").Value, -1)
                Quantity_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.GetRow(i).Cells("CalculatedQuantity").Value, 0)
                If sp3_.Insert_2(WhDocH_ID_, Good_ID_, _
                                 Quantity_) = False Then
                    result_ = False
                    Exit Try
                End If
            Next
            ' Stock is updated once, after every issue line exists.
            If sp3_.Update_Stock_In_GoodWarehouse_After_Insert_WhDoc(WhDocH_ID_, Enums.Fix_WhDocType1.OUT) = False Then
                result_ = False
                Exit Try

            End If

        Catch ex As Exception
            ' Any exception is shown with its message and forces a rollback in the Finally block.
            result_ = False
            AmirLibrary.Msg.Err(ex.Message, "خطا")
        Finally
            ' Commit happens only if every step succeeded. Otherwise everything is rolled back and
            ' the last recorded error is shown.
            If result_ = True Then
                tran_.Commit()
            Else
                tran_.Rollback()
                ClsGeneral.MsgLastError()
            End If
            tran_ = Nothing
        End Try
        Return result_

    End Function
    ''' <summary>
    ''' Rewrites a saved document in one transaction. It updates the header and replaces its lines,
    ''' reverses and deletes the existing receipt and issue documents, then builds new ones the same
    ''' way INSERT_ does. Any failure rolls back all of it.
    ''' </summary>
    Private Function UPDATE_() As Boolean
        Dim tran_ As SqlClient.SqlTransaction = cn_Temp.BeginTransaction
        Dim result_ As Boolean = True
        Try
            ' +}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}
            Dim sp_ As New ManufactureDocH(tran_, cn_Temp)
            If sp_.Update_(RowID_, CShort(cboWarehouse_ID.SelectedValue), CLng(txtDocNo.Text), ucFDate.Value, _
                           txtRowDesc.Text) = False Then
                result_ = False
                Exit Try
            End If
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If Insert_INTO_ManufactureDocD_From_TempManufactureDocD(tran_, RowID_) = False Then
                result_ = False
                Exit Try
            End If
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Dim sp3_ As New WhDocH(tran_, cn_Temp)
            Dim sp33_ As New WhDocD(tran_, cn_Temp)
            ' Finds the existing receipt and issue documents from the manufacture header id and
            ' the document type.
            Dim WhDocH_1_ As Long = sp3_.Get_RowID_2(RowID_, Enums.Fix_WhDocType2.WhRecipt_Manufacture)
            Dim WhDocH_2_ As Long = sp3_.Get_RowID_2(RowID_, Enums.Fix_WhDocType2.WhIsue_Manufacture)
            ' The stock effects of both old documents are reversed while the documents still
            ' exist. Delete_2 runs only after both reversals succeed.
            If sp33_.Update_Stock_In_GoodWarehouse_Before_Delete_WhDoc(WhDocH_1_, Enums.Fix_WhDocType1.IN_) = False Then
                result_ = False
                Exit Try
            End If
            If sp33_.Update_Stock_In_GoodWarehouse_Before_Delete_WhDoc(WhDocH_2_, Enums.Fix_WhDocType1.OUT) = False Then
                result_ = False
                Exit Try
            End If
            ' Removes the warehouse documents linked to this header so they can be rebuilt from
            ' the current lines.
            If sp3_.Delete_2(RowID_) = False Then
                result_ = False
                Exit Try
            End If
            ' +}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}
            '   رسيد از توليد
            Dim NewDocNo_ As Double = sp3_.Get_New_DocNo(Enums.Fix_WhDocType2.WhRecipt_Manufacture)
            ' The rebuilt receipt gets a new document number rather than reusing the old one.
            If sp3_.Insert_2(Enums.Fix_WhDocType1.IN_, Enums.Fix_WhDocType2.WhRecipt_Manufacture, CShort(cboWarehouse_ID.SelectedValue), CLng(NewDocNo_), _
                             ucFDate.Value, _
                             "", _
                             0, _
                             RowID_, True) = False Then
                result_ = False
                Exit Try
            End If
            Dim WhDocH_ID_ As Long = sp3_.Get_RowID(CLng(NewDocNo_), Enums.Fix_WhDocType2.WhRecipt_Manufacture)
            If WhDocH_ID_ = -1 Then
                result_ = False
                Exit Try
            End If
            ' The receipt lines are rebuilt from the header, then their stock is applied as IN_.
            If sp33_.Insert_1(WhDocH_ID_, RowID_) = False Then
                result_ = False
                Exit Try
            End If
            If sp33_.Update_Stock_In_GoodWarehouse_After_Insert_WhDoc(WhDocH_ID_, Enums.Fix_WhDocType1.IN_) = False Then
                result_ = False
                Exit Try
            End If
            ' +}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}
            '   مص+رف در توليد
            Dim NewDocNo2_ As Double = sp3_.Get_New_DocNo(Enums.Fix_WhDocType2.WhIsue_Manufacture)
            ' The issue document is rebuilt with a new number; its lines come from the grid as in
            ' INSERT_.
            If sp3_.Insert_2(Enums.Fix_WhDocType1.OUT, Enums.Fix_WhDocType2.WhIsue_Manufacture, CShort(cboWarehouse_ID.SelectedValue), CLng(NewDocNo2_), _
                             ucFDate.Value, _
                             "", _
                             0, _
                             RowID_, True) = False Then
                result_ = False
                Exit Try
            End If

            Dim WhDocH_ID2_ As Long = sp3_.Get_RowID(CLng(NewDocNo2_), Enums.Fix_WhDocType2.WhIsue_Manufacture)
            If WhDocH_ID2_ = -1 Then
                result_ = False
                Exit Try
            End If
            '''''''''''''''''''''''''''''''''
            Dim Good_ID_ As Long
            Dim Quantity_ As Decimal

            Dim i As Integer
            ' Each line's CalculatedQuantity, in main units, becomes one issue line.
            For i = 0 To GridEX1.RowCount - 1
                Good_ID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.GetRow(i).Cells("Good_ID").Value, -1)
                Quantity_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.GetRow(i).Cells("CalculatedQuantity").Value, 0)
                If sp33_.Insert_2(WhDocH_ID2_, Good_ID_, _
                                 Quantity_) = False Then
                    result_ = False
                    Exit Try
                End If
            Next
            If sp33_.Update_Stock_In_GoodWarehouse_After_Insert_WhDoc(WhDocH_ID2_, Enums.Fix_WhDocType1.OUT) = False Then
                result_ = False
                Exit Try
            End If
            ' +}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}
        Catch ex As Exception
            ' The exception message is shown, and the Finally block rolls back the transaction.
            result_ = False
            AmirLibrary.Msg.Err(ex.Message, "خطا")
        Finally
            ' Commit happens only if every step succeeded. Otherwise the rollback also restores
            ' the old lines and the old warehouse documents.
            If result_ = True Then
                tran_.Commit()
            Else
                tran_.Rollback()
                ClsGeneral.MsgLastError()
            End If
            tran_ = Nothing
        End Try
        Return result_
    End Function
    ''' <summary>
    ''' Loads the header fields for RowID_, then copies its saved lines into the temp table. Errors
    ''' are logged only.
    ''' </summary>
    Private Sub SHOW_INFO_()
        Try
            Dim sp_ As New ManufactureDocH()
            Dim dt_ As New DataTable
            dt_ = sp_.Select_By_RowID(RowID_)
            If dt_.Rows.Count > 0 Then
                txtDocNo.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt_.Rows(0)("DocNo"), "")
                ' The date is stored and shown as text; an empty string is used when the value is
                ' missing.
                ucFDate.Value = AmirLibrary.AmirValidation.Validating.GetStringValue(dt_.Rows(0)("FDate"), "")
                txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt_.Rows(0)("RowDesc"), "")
                ' The warehouse is selected by id, with -1 when the column is empty.
                cboWarehouse_ID.SelectedValue = AmirLibrary.AmirValidation.Validating.GetNumericValue(dt_.Rows(0)("Warehouse_ID"), -1)
            End If
            dt_.Dispose()
            sp_ = Nothing

            ' Copying the saved lines into #ManufactureDocD is what lets Edit and View show and
            ' change them.
            Insert_INTO_TempManufactureDocD_From_ManufactureDocD(RowID_)
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub
#End Region

#Region "Major Methods"
    ''' <summary>
    ''' Sets up the form in an order that matters. The connection and temp table come first, then
    ''' the combo and the mode-specific setup, which may copy lines into the temp table. After that
    ''' come the grid fill, access rights and the stored layout.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            ' The temp table is created on the form's own connection, so it lasts as long as that
            ' session.
            cn_Temp = New SqlClient.SqlConnection(CnString)
            cn_Temp.Open()

            Create_TempTable_ManufactureDocD()

            ' '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            txtSearchBarcode.MaxLength = 50
            ' Input limits for the document number and description.
            txtDocNo.MaxLength = 20
            txtRowDesc.MaxLength = 500
            ' '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Fill_Combo()
            Set_ucf_Properties()
            ' +}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}
            Select Case FormMode_
                ' A new document starts with today's date and the next document number.
                Case FrmNewEditModes.AddNew
                    ucFDate.Value = FarsiDate.strFarsiDate
                    Show_NewDocNo()
                    btnNewDocNo.Enabled = True
                    Me.Text = "افزودن سند تولید"
                    Set_AutoComplete_Sourse()
                    '  '''''''''''''''''''''''''''''''''''''''''''''''''''''
                Case FrmNewEditModes.Edit
                    ' In Edit mode, Save-and-New and opening other documents are turned off. The
                    ' stored header and lines are then loaded.
                    btnSaveAndNew.Enabled = False
                    btnNewInvoice.Enabled = False
                    btnEditInvoices.Enabled = False
                    SHOW_INFO_()
                    ' '''''''''''''''''''''''''''''''''''''''''''''''''''''
                    Me.Text = "ویرایش سند تولید"
                    Set_AutoComplete_Sourse()

                ' In View mode every save, delete and entry control is turned off, and the
                ' document is loaded for display only.
                Case FrmNewEditModes.View
                    btnSaveAndClose.Enabled = False
                    btnSaveAndNew.Enabled = False
                    btnPrint.Text = "چاپ"
                    cboWarehouse_ID.Enabled = False
                    btnNewInvoice.Enabled = False
                    btnEditInvoices.Enabled = False
                    btnSelectAll.Enabled = False
                    btnDelete.Enabled = False
                    txtSearchBarcode.Enabled = False
                    Uc_GoodSelector1.Visible = False

                    SHOW_INFO_()
                    Me.Text = "مشاهده سند تولید"

            End Select
            '  '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            SetFormModeProperties()
            ' MinimumSize is taken from the designer size before LoadSettings restores the saved
            ' size. The form then cannot shrink below it, and a settings reset returns to it.
            MinimumSize = Me.Size
            ' Filling the grid after the mode setup makes lines copied by SHOW_INFO_ appear.
            Fill_Grid()
            SetUserAccess()
            LoadSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Only View mode changes anything here. Fields become read-only, the grid can no longer be
    ''' edited, and the save and delete buttons are hidden.
    ''' </summary>
    Private Sub SetFormModeProperties()
        Try
            Select Case FormMode_
                Case FrmNewEditModes.View
                    txtDocNo.ReadOnly = True
                    txtRowDesc.ReadOnly = True
                    txtSearchBarcode.ReadOnly = True

                    txtDocNo.BackColor = System.Drawing.SystemColors.Info
                    txtRowDesc.BackColor = System.Drawing.SystemColors.Info
                    txtSearchBarcode.BackColor = System.Drawing.SystemColors.Info


                    txtDocNo.TabStop = False
                    txtRowDesc.TabStop = False
                    txtSearchBarcode.TabStop = False

                    ucFDate.Enabled = False
                    cboWarehouse_ID.Enabled = False

                    ' With these grid edits and the unit button turned off, no grid action can
                    ' reach the temp-table update methods.
                    GridEX1.CurrentTable.Columns("Quantity").EditType = Janus.Windows.GridEX.EditType.NoEdit
                    GridEX1.CurrentTable.Columns("RowDesc").EditType = Janus.Windows.GridEX.EditType.NoEdit
                    GridEX1.CurrentTable.Columns("MeasureUnit_ID_N").ButtonStyle = Janus.Windows.GridEX.ButtonStyle.NoButton

                    txtSearchBarcode.Visible = False
                    lblSearchBarCode.Visible = False

                    btnSettings.Visible = False
                    btnDelete.Visible = False
                    btnSelectAll.Visible = False

                    btnSaveAndNew.Visible = False
                    btnSaveAndClose.Visible = False
                    ' Exit moves into the Save-and-New slot because the save buttons are hidden.
                    btnExit.Location = btnSaveAndNew.Location
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub SetFormModeProperties()", Err.Description)
        End Try
    End Sub
    Private Sub Set_ucf_Properties()
        Try

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub

#Region "Grid Method"
    ''' <summary>
    ''' RowID of the line that was current before the last reload; Fill_Grid looks for it again
    ''' after rebinding.
    ''' </summary>
    Private current_RowID As Long = -1
    ''' <summary>
    ''' Grid data source; every Fill_Grid replaces it with a new table.
    ''' </summary>
    Private dt_ As New DataTable
    ''' <summary>
    ''' Remembers the current line, reloads the lines from the temp table and moves back to the same
    ''' RowID. For example, after editing the line with RowID 5, the cursor is on RowID 5 again.
    ''' </summary>
    Public Sub Fill_Grid()
        Set_current_RowID()
        dt_ = Select_All_TempManufactureDocD()
        GridEX1.DataSource = dt_
        GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)
    End Sub
    ''' <summary>
    ''' Gives -1 when there is no valid current row, so the Find in Fill_Grid matches nothing.
    ''' </summary>
    Private Sub Set_current_RowID()
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        current_RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
    End Sub
    ''' <summary>
    ''' Empties the form for the next document. The header text is cleared, the temp table starts
    ''' again empty, and a new number is fetched for a new document.
    ''' </summary>
    Private Sub CLEAR_DATA_()
        txtDocNo.Text = ""
        txtRowDesc.Text = ""

        ' The temp table belongs to the connection's session. Closing and reopening cn_Temp is
        ' relied on to drop it, so that Create_TempTable_ManufactureDocD can create it again
        ' empty.
        If cn_Temp.State = ConnectionState.Open Then
            cn_Temp.Close()
        End If
        cn_Temp.Open()
        Create_TempTable_ManufactureDocD()
        Fill_Grid()

        txtSearchBarcode.Text = ""
        ' '&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&
        txtRowDesc.Text = ""
        ' Only AddNew takes a new number; Edit mode cannot reach here through Save-and-New.
        If FormMode_ = FrmNewEditModes.AddNew Then
            Show_NewDocNo()
        End If
        ' '&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&
        txtSearchBarcode.Focus()
    End Sub
    ''' <summary>
    ''' Fills the warehouse combo. A new document sees only active warehouses; Edit and View also
    ''' list inactive ones, and Edit keeps the document's own warehouse in the list.
    ''' </summary>
    Private Sub Fill_Combo()
        Dim WhereClause_ As String = ""

        ' +}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}
        Dim RowID_ As Long = -1
        If FormMode_ = FrmNewEditModes.Edit Then
            Dim sp2_ As New ManufactureDocH
            Dim dt_ As DataTable = sp2_.Select_By_RowID(Me.RowID_)
            If dt_.Rows.Count > 0 Then
                RowID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(dt_.Rows(0)("Warehouse_ID"), -1)
            End If

            ' For example, a document stored against warehouse 3 gives " AND ((IsActive=1) OR
            ' (RowID = 3)) ".
            WhereClause_ = (" AND ((IsActive=1) OR (RowID = " & RowID_ & ")) ")
        End If

        ' '''''''''''''''''''''''' Fill_WhDocTypes_Combos''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim IsActive_ As Enums.IsActive = Enums.IsActive.All
        ' The active filter depends on mode: only active warehouses for a new document, all of
        ' them in Edit and View.
        Select Case FormMode_
            Case FrmNewEditModes.AddNew
                IsActive_ = Enums.IsActive.Active
            Case FrmNewEditModes.Edit
                IsActive_ = Enums.IsActive.All
            Case FrmNewEditModes.View
                IsActive_ = Enums.IsActive.All
        End Select
        Dim sp_ As New Warehouse
        Dim dt2_ As DataTable = sp_.Select_All(IsActive_, WhereClause_)
        With cboWarehouse_ID
            .DataSource = dt2_
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With
    End Sub
#End Region
#Region "Show New Doc No"
    ''' <summary>
    ''' Turns a code into a new temp line. It looks the good up as a product barcode, then in the
    ''' good coding systems, then in the unit coding systems. It works out the unit and main-unit
    ''' quantity, inserts the line and refreshes the grid, or raises the not-found alarm.
    ''' </summary>
    Private Sub FastInsertKala_via_Barcode(ByVal KalaBarCode_ As String, ByVal Quantity_ As Decimal)
        Dim sp_ As New Good
        Dim sp2_ As New GoodMeasureUnit

        Dim dt_ As New DataTable
        Dim Good_ID_ As Long
        Dim MeasureUnit_ID_ As Long = -1

        ' Each later lookup runs only while Good_ID_ is still -1, so the first match wins.
        Good_ID_ = sp_.Get_RowID_Product(Enums.IsActive.Active, KalaBarCode_)

        If Good_ID_ = -1 Then
            Dim sp6_ As New GoodCodingSystems
            Good_ID_ = sp6_.Get_Good_ID_Product(Enums.IsActive.Active, KalaBarCode_)
            sp6_ = Nothing
        End If
        If Good_ID_ = -1 Then

            Dim sp7_ As New GoodMeasureUnitCodingSystems
            Good_ID_ = sp7_.Get_Good_ID_Product(Enums.IsActive.Active, KalaBarCode_)
            ' A unit-level code also fixes the measure unit, which is looked up with IsActive.All.
            MeasureUnit_ID_ = sp7_.Get_MeasureUnit_ID(Enums.IsActive.All, KalaBarCode_)
            sp7_ = Nothing
        End If

        ' When the good cannot be read as a row, the not-found alarm runs instead of an insert.
        dt_ = sp_.Select_By_RowID(Good_ID_)

        If dt_.Rows.Count > 0 Then

            ' The good's default unit is used unless the code already gave a unit.
            If MeasureUnit_ID_ = -1 Then MeasureUnit_ID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(dt_.Rows(0)("Default_MeasureUnit_ID"), -1)
            Dim Main_MeasureUnit_ID_ As Long = AmirLibrary.AmirValidation.Validating.GetNumericValue(dt_.Rows(0)("Main_MeasureUnit_ID"), -1)
            Dim CalculatedQuantity_ As Decimal = Quantity_
            ' When the unit is not the main unit, the quantity is converted. For example, 2 of a
            ' unit with ratio 12 gives a CalculatedQuantity of 24. A missing ratio reads as 0,
            ' which gives 0.
            If MeasureUnit_ID_ <> Main_MeasureUnit_ID_ Then
                Dim TransformRatio_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(sp2_.Get_TransformRatio(Good_ID_, MeasureUnit_ID_), 0)
                CalculatedQuantity_ = Quantity_ * TransformRatio_
            End If

            Dim RowDesc_ As String = ""
            ' +}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}
            If Insert_TempManufactureDocD(Good_ID_, _
                                          MeasureUnit_ID_, _
                                          Main_MeasureUnit_ID_, _
                                          Quantity_, CalculatedQuantity_, RowDesc_) = True Then

                ' After the insert, the grid is reloaded, both search boxes are cleared and the
                ' cursor moves to the last line. The grid is ordered by RowID ascending, so that
                ' is the new line.
                Fill_Grid()
                txtSearchBarcode.Text = ""
                Uc_GoodSelector1.txtSearch.Text = ""
                GridEX1.MoveLast()
            End If

        Else

            ' ''''''''''''''''''''''''''''''''''''
            ShowAlarm_For_notFoundedBarcode()
        End If
    End Sub
    ''' <summary>
    ''' Fetches the next document number only in AddNew mode. In every mode, the system-numbering
    ''' setting decides whether txtDocNo can be edited.
    ''' </summary>
    Private Sub Show_NewDocNo()
        If FormMode_ = FrmNewEditModes.AddNew Then
            Dim sp_ As New ManufactureDocH()
            txtDocNo.Text = sp_.Get_New_DocNo()
            sp_ = Nothing
        End If

        ' '"''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        If AppSettings_.PreferDocNoBySystem = True Then
            ' With system numbering preferred, the number box is read-only, leaves the tab order
            ' and is tinted like the other read-only fields.
            With txtDocNo
                .TabStop = False
                .ReadOnly = True
                .BackColor = System.Drawing.SystemColors.Info
            End With
        Else
            With txtDocNo
                .TabStop = True
                .ReadOnly = False
                .BackColor = System.Drawing.SystemColors.Window
            End With
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Deletes the selected lines from the temp table inside one transaction on cn_Temp, so a
    ''' failure in the middle undoes the whole batch. A progress bar tracks the loop.
    ''' </summary>
    Private Sub DeleteRecord()
        Dim selectedRows_ As Integer = GridEX1.SelectedItems.Count
        If selectedRows_ = 0 Then Exit Sub

        Dim deleteRowCount_ As Integer = 0
        Dim IsError_ As Boolean = False
        ' Every deletion in this batch shares this transaction.
        Dim tran_ As SqlClient.SqlTransaction = cn_Temp.BeginTransaction
        With ProgressBarItem1
            .Visible = True
            .Maximum = selectedRows_
            .Minimum = 0
            .Value = 0
        End With
        Try
            ' When asking before delete is turned on, a No answer leaves through Exit Sub. The
            ' Finally block still commits the empty transaction and hides the progress bar.
            If AppUserSettings_.QuestionBeforeDeleteWhDocD = True Then
                If AmirLibrary.Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then Exit Sub
            End If
            Dim row_ As Janus.Windows.GridEX.GridEXSelectedItem
            Dim RowID_ As Long
            ' Lines are deleted by RowID. The first failure stops the loop and moves the grid to
            ' that line, and the Finally block then rolls back the deletions already made in this
            ' batch.
            For Each row_ In GridEX1.SelectedItems
                RowID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(row_.GetRow().Cells("RowID").Value, -1)
                If Delete_TempManufactureDocD(RowID_, tran_) = True Then
                    deleteRowCount_ += 1
                Else
                    IsError_ = True
                    GridEX1.MoveTo(row_.GetRow)
                    Exit For
                End If
                ' DoEvents lets the progress bar repaint during a long loop.
                With ProgressBarItem1
                    .Value += 1
                    Bar1.Refresh()
                    My.Application.DoEvents()
                End With
            Next
        Catch ex As Exception
            IsError_ = True
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub DeleteRecord()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            ' After a commit, the grid is reloaded only if something was deleted. The count
            ' message appears only when asking before delete is turned on.
            If IsError_ = False Then
                tran_.Commit()

                If deleteRowCount_ > 0 Then
                    If AppUserSettings_.QuestionBeforeDeleteWhDocD = True Then
                        AmirLibrary.Msg.Info("تعداد " & deleteRowCount_.ToString & " رکورد حذف گردید ", "توجه")
                    End If
                    Fill_Grid()
                End If
            Else
                tran_.Rollback()
            End If

            tran_.Dispose()
            ProgressBarItem1.Visible = False

        End Try

    End Sub
    ''' <summary>
    ''' Warns about an unknown code with a message box, a sound, or both, depending on the two user
    ''' settings.
    ''' </summary>
    Private Sub ShowAlarm_For_notFoundedBarcode()
        If AppUserSettings_.MsgboxAlarmIfNotFoundGood = True Then
            MsgBox("بارکد وارد شده یافت نشد", MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxRight, "هشدار")
        End If
        If AppUserSettings_.VocalAlarmIfNotFoundGood = True Then
            Try
                ' The sound file is played in the background from the application's folder.
                ' Failures, such as a missing file, are ignored. The box is cleared only on this
                ' path.
                My.Computer.Audio.Play(Application.StartupPath & "\AppFiles\Sounds\BarcodeAlarm.WAV", AudioPlayMode.Background)
                txtSearchBarcode.Text = ""
            Catch ex As Exception
            End Try
        End If
    End Sub
    ''' <summary>
    ''' When autocomplete is on, the description box suggests values taken from the first column of
    ''' the table Get_AutoComplete returns for RowDesc in ManufactureDocH.
    ''' </summary>
    Private Sub Set_AutoComplete_Sourse()
        Try
            ' '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If AppSettings_.IsAutoCompleteActive = False Then Exit Sub
            ' '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Dim dt_ As New DataTable
            dt_ = Functions.Get_AutoComplete("RowDesc", "ManufactureDocH", "")
            Dim A_ As New AutoCompleteStringCollection()
            Dim i As Integer

            For i = 0 To dt_.Rows.Count - 1
                A_.Add(dt_.Rows(i)(0).ToString)
            Next
            With txtRowDesc
                .AutoCompleteSource = AutoCompleteSource.CustomSource
                .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                .AutoCompleteCustomSource = A_
            End With
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Sub Set_AutoComplete_Sourse()", Err.Description)
        End Try
    End Sub

#Region "TempManufactureDocD"
    ''' <summary>
    ''' Creates the session temp table that holds the lines while the form is open. On a SQL error
    ''' it shows the error and returns False.
    ''' </summary>
    Private Function Create_TempTable_ManufactureDocD() As Boolean
        Dim result_ As Boolean = False
        Dim comm_ As New SqlClient.SqlCommand
        Try
            Dim sqlTEMPText_ As String = ""
            sqlTEMPText_ = ""
            sqlTEMPText_ &= "CREATE TABLE #ManufactureDocD" & vbCrLf
            sqlTEMPText_ &= "(" & vbCrLf
            ' The identity RowID is each line's key for updates, deletes and reselecting the
            ' current line. Numbering restarts at 1 whenever the table is created again.
            sqlTEMPText_ &= "[RowID] int primary key IDENTITY(1,1) NOT NULL," & vbCrLf
            sqlTEMPText_ &= "[Good_ID] [int] NOT NULL," & vbCrLf
            sqlTEMPText_ &= "[MeasureUnit_ID] [int] NULL," & vbCrLf
            sqlTEMPText_ &= "[Main_MeasureUnit_ID] [int] NULL," & vbCrLf
            sqlTEMPText_ &= "[Quantity] float not NULL," & vbCrLf
            sqlTEMPText_ &= "[CalculatedQuantity] float not NULL," & vbCrLf
            sqlTEMPText_ &= "[RowDesc] [nvarchar](500) NULL" & vbCrLf
            sqlTEMPText_ &= ")" & vbCrLf
            sqlTEMPText_ &= "" & vbCrLf


            With comm_
                .Connection = cn_Temp
                .CommandType = CommandType.Text
                .CommandText = sqlTEMPText_
            End With
            comm_.ExecuteNonQuery()
            result_ = True
        Catch ex As SqlClient.SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            comm_ = Nothing
        End Try
        Return result_
    End Function
    ''' <summary>
    ''' Reads all temp lines in RowID order, with good and unit names added for display.
    ''' </summary>
    Private Function Select_All_TempManufactureDocD() As DataTable
        Dim comm_ As New SqlClient.SqlCommand
        Dim da_ As New SqlClient.SqlDataAdapter
        Dim ds_ As New DataSet
        Try
            Dim sqlText_ As String
            sqlText_ = ""
            sqlText_ &= "SELECT A.*" & vbCrLf
            sqlText_ &= ",G.RowCode AS Good_ID_C" & vbCrLf
            sqlText_ &= ",G.RowName AS Good_ID_N" & vbCrLf
            sqlText_ &= ",G.RowNameEN AS Good_ID_N_EN" & vbCrLf
            sqlText_ &= ",MU1.RowName AS MeasureUnit_ID_N" & vbCrLf
            sqlText_ &= ",MU2.RowName AS Main_MeasureUnit_ID_N" & vbCrLf

            sqlText_ &= "FROM #ManufactureDocD A" & vbCrLf
            ' LEFT JOINs keep a line even when its good or unit row is missing; its name columns
            ' are then NULL.
            sqlText_ &= "LEFT JOIN Good G ON A.Good_ID = G.RowID" & vbCrLf
            sqlText_ &= "LEFT JOIN MeasureUnit MU1 ON A.MeasureUnit_ID = MU1.RowID" & vbCrLf
            sqlText_ &= "LEFT JOIN MeasureUnit MU2 ON A.Main_MeasureUnit_ID = MU2.RowID" & vbCrLf


            sqlText_ &= "ORDER BY A.RowID ASC" & vbCrLf
            sqlText_ &= "" & vbCrLf
            sqlText_ &= "" & vbCrLf

            Dim sqlSet_Transaction As String = ""
            ' Runs the read at READ UNCOMMITTED isolation.
            sqlSet_Transaction &= " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " & vbCrLf
            sqlSet_Transaction &= sqlText_ & vbCrLf
            sqlSet_Transaction &= "" & vbCrLf

            With comm_
                .Connection = cn_Temp
                .CommandType = CommandType.Text
                .CommandText = sqlSet_Transaction
            End With

            da_.SelectCommand = comm_
            da_.Fill(ds_)
        Catch ex As SqlClient.SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            comm_.Dispose()
            da_.Dispose()
        End Try
        ' The first table of the filled DataSet becomes the grid's data source.
        Return ds_.Tables(0)
    End Function
    ''' <summary>
    ''' Inserts one line into the temp table. Unit ids are taken as Object so a negative id, such as
    ''' the -1 given when no unit is found, can be replaced with DBNull.Value and stored as NULL.
    ''' </summary>
    Private Function Insert_TempManufactureDocD(ByVal Good_ID_ As Long, _
                                            ByVal MeasureUnit_ID_ As Object, _
                                            ByVal Main_MeasureUnit_ID_ As Object, _
                                            ByVal Quantity_ As Decimal,
                                            ByVal CalculatedQuantity_ As Decimal,
                                            ByVal RowDesc_ As String
                                            ) As Boolean
        Dim result_ As Boolean = False
        Dim comm_ As New SqlClient.SqlCommand
        Try
            Dim columnsName_() As Object
            Dim ColumnsValue_() As Object
            Dim affectedRows_ As Integer

            ' +}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}
            If MeasureUnit_ID_ < 0 Then MeasureUnit_ID_ = DBNull.Value
            ' ''+}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}

            ' +}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}
            If Main_MeasureUnit_ID_ < 0 Then Main_MeasureUnit_ID_ = DBNull.Value
            ' ''+}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}
            ReDim columnsName_(5)
            ' Names and values are parallel arrays: name i is paired with value i in the built
            ' command.
            columnsName_(0) = "Good_ID"
            columnsName_(1) = "MeasureUnit_ID"
            columnsName_(2) = "Main_MeasureUnit_ID"
            columnsName_(3) = "Quantity"
            columnsName_(4) = "CalculatedQuantity"
            columnsName_(5) = "RowDesc"

            ReDim ColumnsValue_(5)
            ColumnsValue_(0) = Good_ID_
            ColumnsValue_(1) = MeasureUnit_ID_
            ColumnsValue_(2) = Main_MeasureUnit_ID_
            ColumnsValue_(3) = Quantity_
            ColumnsValue_(4) = CalculatedQuantity_
            ColumnsValue_(5) = RowDesc_

            ' The command is built without a connection, so cn_Temp is attached before it runs.
            comm_ = AmirLibrary.AmirSQL.SQL_Builder.Build_Insert_Command("#ManufactureDocD", columnsName_, ColumnsValue_)
            '###########################################################################
            With comm_
                .Connection = cn_Temp
            End With
            affectedRows_ = comm_.ExecuteNonQuery
            ' Success means at least one row was inserted.
            If affectedRows_ > 0 Then
                result_ = True
            End If
        Catch ex As SqlClient.SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            comm_ = Nothing
        End Try
        Return result_
    End Function
    ''' <summary>
    ''' Deletes one temp line by RowID within the caller's transaction. SQL errors are swallowed and
    ''' give False, which makes DeleteRecord stop and roll back.
    ''' </summary>
    Private Function Delete_TempManufactureDocD(ByVal RowID_ As Long, ByVal tran_ As SqlClient.SqlTransaction) As Boolean
        Dim result_ As Boolean = False
        Dim comm_ As New SqlClient.SqlCommand
        Try
            Dim columnsName_() As Object
            Dim ColumnsValue_() As Object
            Dim affectedRows_ As Integer
            ReDim columnsName_(0)
            columnsName_(0) = "RowID"
            ReDim ColumnsValue_(0)
            ColumnsValue_(0) = RowID_
            comm_ = AmirLibrary.AmirSQL.SQL_Builder.Build_Delete_Command("#ManufactureDocD", columnsName_, ColumnsValue_)
            With comm_
                .Connection = cn_Temp
                .Transaction = tran_
            End With
            affectedRows_ = comm_.ExecuteNonQuery
            If affectedRows_ > 0 Then
                result_ = True
            End If
        Catch ex As SqlClient.SqlException

        Finally
            comm_ = Nothing
        End Try
        Return result_
    End Function
    ''' <summary>
    ''' Saves the row's quantity and recomputes CalculatedQuantity from the row's units. All values
    ''' are read from the grid row, so callers must write the new quantity into the cell first.
    ''' </summary>
    Private Function Update_TempManufactureDocD_Quantity(ByVal GridEXRow_ As Janus.Windows.GridEX.GridEXRow) As Boolean
        Dim result_ As Boolean = False
        Dim comm_ As New SqlClient.SqlCommand

        Try
            If GridEXRow_ Is Nothing Then
                result_ = False
                Exit Try
            End If

            ' +}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}

            ' +}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}
            Dim RowID_ As Long = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("RowID").Value, -1)
            Dim Good_ID_ As Long = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("Good_ID").Value, -1)
            Dim MeasureUnit_ID_ As Long = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("MeasureUnit_ID").Value, -1)
            Dim Main_MeasureUnit_ID_ As Long = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("Main_MeasureUnit_ID").Value, -1)

            Dim Quantity_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("Quantity").Value, 0)
            ' A negative quantity is stored as 0; for example, -1 from the keypad minus key
            ' becomes 0.
            If Quantity_ < 0 Then Quantity_ = 0

            Dim CalculatedQuantity_ As Decimal = Quantity_

            ' Same unit rule as FastInsertKala_via_Barcode. With a main unit the quantity is
            ' copied; otherwise it is multiplied by the good's ratio for that unit, for example 5
            ' × 12 = 60.
            If MeasureUnit_ID_ <> Main_MeasureUnit_ID_ Then
                Dim SP2_ As New GoodMeasureUnit
                Dim TransformRatio_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(SP2_.Get_TransformRatio(Good_ID_, MeasureUnit_ID_), 0)
                CalculatedQuantity_ = Quantity_ * TransformRatio_
                SP2_ = Nothing
            End If

            Dim columnsName_() As Object
            Dim ColumnsValue_() As Object
            Dim affectedRows_ As Integer

            ReDim columnsName_(1)

            columnsName_(0) = "Quantity"
            columnsName_(1) = "CalculatedQuantity"


            ReDim ColumnsValue_(1)

            ColumnsValue_(0) = Quantity_
            ColumnsValue_(1) = CalculatedQuantity_

            ' The update is limited to this line by the @RowID parameter, which is added after the
            ' command is built.
            comm_ = AmirLibrary.AmirSQL.SQL_Builder.Build_Update_Command("#ManufactureDocD", columnsName_, ColumnsValue_, "(RowID = @RowID)")
            '###########################################################################
            With comm_
                .Connection = cn_Temp
                .Parameters.AddWithValue("@RowID", RowID_)
            End With
            affectedRows_ = comm_.ExecuteNonQuery
            If affectedRows_ > 0 Then
                result_ = True
            End If
        Catch ex As SqlClient.SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            comm_.Dispose()
        End Try
        Return result_
    End Function
    ''' <summary>
    ''' Saves a new unit for the row and recomputes CalculatedQuantity for it; Quantity itself is
    ''' not changed. The unit is read from the row, which the picker has already written.
    ''' </summary>
    Private Function Update_TempManufactureDocD_MeasureUnit_ID(ByVal GridEXRow_ As Janus.Windows.GridEX.GridEXRow) As Boolean
        Dim result_ As Boolean = False
        Dim comm_ As New SqlClient.SqlCommand

        Try
            If GridEXRow_ Is Nothing Then
                result_ = False
                Exit Try
            End If

            ' +}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}

            ' +}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}
            Dim RowID_ As Long = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("RowID").Value, -1)
            Dim Good_ID_ As Long = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("Good_ID").Value, -1)
            Dim MeasureUnit_ID_ As Long = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("MeasureUnit_ID").Value, -1)
            Dim Main_MeasureUnit_ID_ As Long = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("Main_MeasureUnit_ID").Value, -1)

            Dim Quantity_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("Quantity").Value, 0)
            Dim CalculatedQuantity_ As Decimal = Quantity_

            If MeasureUnit_ID_ <> Main_MeasureUnit_ID_ Then
                Dim SP2_ As New GoodMeasureUnit
                Dim TransformRatio_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(SP2_.Get_TransformRatio(Good_ID_, MeasureUnit_ID_), 0)
                CalculatedQuantity_ = Quantity_ * TransformRatio_
                SP2_ = Nothing
            End If

            Dim columnsName_() As Object
            Dim ColumnsValue_() As Object
            Dim affectedRows_ As Integer

            ReDim columnsName_(1)

            columnsName_(0) = "MeasureUnit_ID"
            columnsName_(1) = "CalculatedQuantity"

            ReDim ColumnsValue_(1)

            ColumnsValue_(0) = MeasureUnit_ID_
            ColumnsValue_(1) = CalculatedQuantity_


            comm_ = AmirLibrary.AmirSQL.SQL_Builder.Build_Update_Command("#ManufactureDocD", columnsName_, ColumnsValue_, "(RowID = @RowID)")
            '###########################################################################
            With comm_
                .Connection = cn_Temp
                .Parameters.AddWithValue("@RowID", RowID_)
            End With
            affectedRows_ = comm_.ExecuteNonQuery
            If affectedRows_ > 0 Then
                result_ = True
            End If
        Catch ex As SqlClient.SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            comm_.Dispose()
        End Try
        Return result_
    End Function
    ''' <summary>
    ''' Saves the row's description only; RowID is taken from the row, and an empty cell gives an
    ''' empty string.
    ''' </summary>
    Private Function Update_TempManufactureDocD_RowDesc(ByVal GridEXRow_ As Janus.Windows.GridEX.GridEXRow) As Boolean
        Dim result_ As Boolean = False
        Dim comm_ As New SqlClient.SqlCommand

        Try
            If GridEXRow_ Is Nothing Then
                result_ = False
                Exit Try
            End If

            ' +}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}

            ' +}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}}

            Dim RowID_ As Long = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("RowID").Value, -1)
            Dim RowDesc_ As String = AmirLibrary.AmirValidation.Validating.GetStringValue(GridEXRow_.Cells("RowDesc").Value, "")

            Dim columnsName_() As Object
            Dim ColumnsValue_() As Object
            Dim affectedRows_ As Integer

            ReDim columnsName_(0)
            columnsName_(0) = "RowDesc"


            ReDim ColumnsValue_(0)
            ColumnsValue_(0) = RowDesc_



            comm_ = AmirLibrary.AmirSQL.SQL_Builder.Build_Update_Command("#ManufactureDocD", columnsName_, ColumnsValue_, "(RowID = @RowID)")
            '###########################################################################
            With comm_
                .Connection = cn_Temp
                .Parameters.AddWithValue("@RowID", RowID_)
            End With
            affectedRows_ = comm_.ExecuteNonQuery
            If affectedRows_ > 0 Then
                result_ = True
            End If
        Catch ex As SqlClient.SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            comm_.Dispose()
        End Try
        Return result_
    End Function
    ''' <summary>
    ''' Refills the temp table with a saved document's lines. The lines get new temp RowIDs, but
    ''' good, units, quantities and descriptions are kept.
    ''' </summary>
    Private Function Insert_INTO_TempManufactureDocD_From_ManufactureDocD(ByVal ManufactureDocH_ID_ As Long) As Boolean
        Dim result_ As Boolean = False
        Dim comm_ As New SqlClient.SqlCommand
        Dim sqlText_ As String
        Try
            sqlText_ = ""
            sqlText_ &= " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " & vbCrLf
            ' Emptying the table first keeps repeated loads from duplicating lines.
            sqlText_ &= "DELETE FROM [#ManufactureDocD]; " & vbCrLf
            sqlText_ &= "" & vbCrLf

            sqlText_ &= "INSERT INTO [#ManufactureDocD]" & vbCrLf
            sqlText_ &= "(" & vbCrLf
            sqlText_ &= "Good_ID,MeasureUnit_ID,Main_MeasureUnit_ID,Quantity,CalculatedQuantity,RowDesc" & vbCrLf
            sqlText_ &= ")" & vbCrLf

            sqlText_ &= "SELECT " & vbCrLf
            sqlText_ &= "A.Good_ID,A.MeasureUnit_ID,A.Main_MeasureUnit_ID,A.Quantity,A.CalculatedQuantity,A.RowDesc" & vbCrLf
            sqlText_ &= "FROM [ManufactureDocD] A" & vbCrLf
            sqlText_ &= "WHERE (A.ManufactureDocH_ID = @ManufactureDocH_ID)" & vbCrLf

            sqlText_ &= "" & vbCrLf

            With comm_
                .Connection = cn_Temp
                .CommandType = CommandType.Text
                .CommandText = sqlText_
                .Parameters.AddWithValue("@ManufactureDocH_ID", ManufactureDocH_ID_)


            End With
            comm_.ExecuteNonQuery()
            result_ = True
        Catch ex As SqlClient.SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            comm_ = Nothing
        End Try
        Return result_
    End Function
    ''' <summary>
    ''' Returns the total CalculatedQuantity of one good across all temp lines. For example, lines
    ''' of 24 and 6 give 30; ISNULL returns 0 when the good has no lines.
    ''' </summary>
    Private Function Get_CalculatedQuantity_TempManufactureDocD(ByVal Good_ID_ As Long) As Decimal
        Dim result_ As Decimal = 0
        Dim comm_ As New SqlClient.SqlCommand
        Try
            Dim sqlText_ As String
            sqlText_ = ""
            sqlText_ &= "SELECT ISNULL(SUM(A.CalculatedQuantity),0) " & vbCrLf
            sqlText_ &= "FROM #ManufactureDocD A" & vbCrLf
            sqlText_ &= "WHERE (A.Good_ID = @Good_ID)" & vbCrLf
            sqlText_ &= "" & vbCrLf
            sqlText_ &= "" & vbCrLf

            Dim sqlSet_Transaction As String = ""
            sqlSet_Transaction &= " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " & vbCrLf
            sqlSet_Transaction &= sqlText_ & vbCrLf
            sqlSet_Transaction &= "" & vbCrLf


            With comm_
                .Connection = cn_Temp
                .CommandType = CommandType.Text
                .CommandText = sqlSet_Transaction
                .Parameters.AddWithValue("@Good_ID", Good_ID_)
            End With

            result_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(comm_.ExecuteScalar(), 0)

        Catch ex As SqlClient.SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            comm_.Dispose()
        End Try
        Return result_
    End Function
    ''' <summary>
    ''' Replaces a header's saved lines with the temp lines inside the caller's transaction,
    ''' stamping each line with the current financial year.
    ''' </summary>
    Private Function Insert_INTO_ManufactureDocD_From_TempManufactureDocD(ByVal tran_ As SqlClient.SqlTransaction, ByVal ManufactureDocH_ID_ As Long) As Boolean
        Dim result_ As Boolean = False
        Dim comm_ As New SqlClient.SqlCommand
        Dim sqlText_ As String
        Try
            Dim FinancialYear_ID_ As Long = CurrentFinancialYear_.RowID
            sqlText_ = ""
            ' Before deleting them, the existing lines' RowIDs are recorded in DeletedRecords with
            ' the fixed table code 20, so replaced lines leave an entry there.
            sqlText_ &= "INSERT INTO DeletedRecords (Fix_PublishTables_ID,DeletedRowID) SELECT 20 , RowID FROM ManufactureDocD " & vbCrLf
            sqlText_ &= "WHERE (ManufactureDocH_ID = @ManufactureDocH_ID) " & vbCrLf
            sqlText_ &= vbCrLf
            ' For a new header there are no old lines, so the DeleteRecords insert and this delete
            ' affect nothing.
            sqlText_ &= "DELETE FROM [ManufactureDocD] WHERE (ManufactureDocH_ID = @ManufactureDocH_ID)" & vbCrLf

            sqlText_ &= "" & vbCrLf

            sqlText_ &= "INSERT INTO [ManufactureDocD]" & vbCrLf
            sqlText_ &= "(" & vbCrLf
            sqlText_ &= "FinancialYear_ID, ManufactureDocH_ID, Good_ID, MeasureUnit_ID, Main_MeasureUnit_ID,Quantity, CalculatedQuantity,RowDesc" & vbCrLf
            sqlText_ &= ")" & vbCrLf
            sqlText_ &= "" & vbCrLf
            ' With automatic summarizing on, lines with the same good, units and description are
            ' merged and their quantities summed. For example, two scans of one item with quantity
            ' 1 each become a single line of 2.
            If AppUserSettings_.AutomaticSummurizeWhDocD = False Then
                sqlText_ &= "SELECT " & vbCrLf
                sqlText_ &= "@FinancialYear_ID,@ManufactureDocH_ID,Good_ID, MeasureUnit_ID, Main_MeasureUnit_ID,Quantity,CalculatedQuantity,RowDesc" & vbCrLf
                sqlText_ &= "FROM [#ManufactureDocD]" & vbCrLf
                sqlText_ &= "" & vbCrLf
            Else
                sqlText_ &= "SELECT " & vbCrLf
                sqlText_ &= "@FinancialYear_ID,@ManufactureDocH_ID,Good_ID, MeasureUnit_ID, Main_MeasureUnit_ID,SUM(Quantity),SUM(CalculatedQuantity),RowDesc" & vbCrLf
                sqlText_ &= "FROM [#ManufactureDocD]" & vbCrLf
                sqlText_ &= "GROUP BY Good_ID,MeasureUnit_ID,Main_MeasureUnit_ID,RowDesc" & vbCrLf
                sqlText_ &= "" & vbCrLf
            End If
            sqlText_ &= "" & vbCrLf
            With comm_
                .Connection = cn_Temp
                ' The command joins the save transaction. SQL errors are swallowed and return
                ' False, which makes INSERT_ or UPDATE_ roll back.
                .Transaction = tran_
                .CommandType = CommandType.Text
                .CommandText = sqlText_
                .Parameters.AddWithValue("@ManufactureDocH_ID", ManufactureDocH_ID_)
                .Parameters.AddWithValue("@FinancialYear_ID", FinancialYear_ID_)
            End With
            comm_.ExecuteNonQuery()
            result_ = True
        Catch ex As SqlClient.SqlException

        Finally
            comm_ = Nothing
        End Try
        Return result_
    End Function
#End Region

#Region "Load Settings"
    ''' <summary>
    ''' Applies the grid's color settings and the saved form size, then loads this user's stored
    ''' grid layout and properties under the same schema name that btnSaveSettings uses.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ClsGeneral.SetDatagridviewStyle(GridEX1)
            Me.Size = Settings_FrmNewManufactureDoc.Default.FormSize

            Dim schemaFullName_ As String = ""
            schemaFullName_ = Me.Name & PublicVariables.CurrentUserInfo_.RowID.ToString
            AmirLibrary.JanusGridEX.GridStructure_From_DataBase(CnString, schemaFullName_, GridEX1)
            AmirLibrary.JanusGridEX.GridProperties_From_DataBase(CnString, schemaFullName_, GridEX1)

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub
    Private Sub SaveSettings()
        Try
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
#End Region

#Region "SetUserAccess"
    ''' <summary>
    ''' The result of the access check with code 8009 decides whether the good selector shows stock.
    ''' </summary>
    Private Sub SetUserAccess()
        Try
            Uc_GoodSelector1.IsShowStock = Functions.IsAccess(8009, False)
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
#End Region

#End Region
    ''' <summary>
    ''' LoadProductSettings runs after InitializeComponent because it changes button images that
    ''' must already exist.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        LoadProductSettings()
    End Sub
    '######################################################################################
    Public Sub LoadProductSettings()
        Try
            ' Only one product edition value changes anything: it swaps the images on five
            ' buttons. The other editions keep the designer images.
            Select Case ProductName_
                Case Enums.ProductName.FullPak
                Case Enums.ProductName.Lite
                Case Enums.ProductName.Melvetia
                    btnNewInvoice.Image = My.Resources.btnNewImage
                    btnEditInvoices.Image = My.Resources.btnEditImage

                    btnSaveAndNew.Image = My.Resources.MelvetiaSkin_Save1
                    btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    btnExit.Image = My.Resources.MelvetiaSkin_Exit3

            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
            "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

End Class
'//////////////////////////////////////////END CLASS/////////////////////////////////////////////////////
