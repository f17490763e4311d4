' Records a transfer of goods from one warehouse to another. The user scans or picks goods into a
' temporary table #ShiftDocD that lives on a private connection, and edits quantities, units and
' notes in a grid bound to that table. Saving runs one SQL transaction on that same connection: it
' writes the ShiftDocH header, copies the temporary lines into ShiftDocD, and creates an input
' warehouse document for the destination and an output document for the source, each with its
' stock update. FormLoadEvents must open the connection and create the table before any line
' method runs. Callers set FormMode_ and RowID_ before showing the form.
Imports System.Data.SqlClient
Imports AmirLibrary.AmirValidation
Imports AmirLibrary.AmirSQL
Imports AmirLibrary.FarsiDate
Imports AmirLibrary.JanusGridEX
Imports AmirLibrary
Imports MelriRia
Imports SR_DatabaseLayer.Salesroom
Imports SR_Common

Public Class FrmNewShiftDoc

    '***********************************************************************
    '*                       Definitions                                   *
    '***********************************************************************


#Region "Definitions"

    ''' <summary>
    ''' Prefix put before the method name in every ErrorLog entry, so each logged error can be
    ''' traced to this form.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewShiftDoc\"
    ''' <summary>
    ''' Chooses Insert, Update or Preview behaviour for load, validation and save. FormLoadEvents
    ''' reads it during Load, so it has to be set before Show.
    ''' </summary>
    Public FormMode_ As Enums.FrmNewEditModes = Enums.FrmNewEditModes.Insert
    ''' <summary>
    ''' Header RowID of the document being edited or previewed. It stays -1 in insert mode, and that
    ''' value is what the DocNo uniqueness check receives as the row to exclude.
    ''' </summary>
    Public RowID_ As Int64 = -1
    ''' <summary>
    ''' INSERT_ sets this to the new header's RowID, or to -1 when the lookup fails, so code holding
    ''' the form can find the document just saved.
    ''' </summary>
    Public LastInserted_RowID_ForPrint_ As Long = -1
    ''' <summary>
    ''' The form that opened this one. When it is a FrmSelectShiftDocH that is still visible,
    ''' SaveData reloads its grid after each save.
    ''' </summary>
    Public CalledForm_ As Form = Nothing
    ''' <summary>
    ''' The single connection that owns the #ShiftDocD temporary table while the form is open. Every
    ''' temporary-table command and both save transactions run on it, because a temporary table is
    ''' visible only to the session that created it.
    ''' </summary>
    Private cn_Temp As SqlConnection
    ''' <summary>
    ''' RowID of the grid row that was current before the last reload. Fill_Grid uses it to put the
    ''' cursor back on that row.
    ''' </summary>
    Private current_RowID As Int64 = -1
    ''' <summary>
    ''' The table last read from #ShiftDocD and bound to GridEX1.
    ''' </summary>
    Private dt_ As New DataTable
#End Region

    '***********************************************************************
    '*                       Class Init                                    *
    '***********************************************************************


#Region "Instructors"
    ''' <summary>
    ''' Product-specific button images are applied in the constructor, before Load runs, so they are
    ''' already in place when the form first appears.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.LoadProductSettings()
    End Sub

#End Region


    '***********************************************************************
    '*                       Usual Events                                  *
    '***********************************************************************

    '-------------------------------------------------------------------------------------------
#Region "Usual Events"

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click

        Try
            ' Closing raises FormClosing, which closes cn_Temp and so discards any unsaved lines
            ' in #ShiftDocD.
            Me.Close()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
            Exit Sub
        End Try

    End Sub 'btnExit_Click 

    '-------------------------------------------------------------------------------------------

    Private Sub btnSaveAndNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndNew.Click
        ' Saves and keeps the form open. SaveData then clears the lines and, in insert mode,
        ' fetches the next document number.
        SaveData(False, False)
    End Sub

    '-------------------------------------------------------------------------------------------

    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        SaveData(True, False)
    End Sub

    '-------------------------------------------------------------------------------------------

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' Printing only triggers a save here. Insert mode saves and stays open for the next
        ' document, update mode saves and closes, and preview mode does nothing.
        Select Case FormMode_
            Case Enums.FrmNewEditModes.Insert
                SaveData(False, True)
            Case Enums.FrmNewEditModes.Update
                SaveData(True, True)
            Case Enums.FrmNewEditModes.Preview
        End Select
    End Sub


    '-------------------------------------------------------------------------------------------

    Private Sub ThisForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Closing the connection ends the session that holds #ShiftDocD. The form's settings
            ' are saved after that.
            If cn_Temp.State = ConnectionState.Open Then
                cn_Temp.Close()
                cn_Temp = Nothing
            End If
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
            Exit Sub
        End Try
    End Sub
    '-------------------------------------------------------------------------------------------

    Private Sub ThisForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown


        Try

            ' Each shortcut goes through PerformClick on its button, so a key press follows the
            ' same code path as a mouse click.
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
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
            Exit Sub
        End Try

    End Sub
    '-------------------------------------------------------------------------------------------

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
            Exit Sub
        End Try

    End Sub 'Form1_Load 

    '-------------------------------------------------------------------------------------------

    Private Sub TextBoxes_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRowDesc.KeyDown, txtDocNo.KeyDown

        Select Case e.KeyCode
            ' Enter in the document number or description box moves focus to the next control, as
            ' Tab would. Handled and SuppressKeyPress stop the key from also reaching the box as
            ' input.
            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                Windows.Forms.SendKeys.Send("{TAB}")
        End Select

    End Sub

    '-------------------------------------------------------------------------------------------


    Private Sub GridEX1_RowDoubleClick(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick

    End Sub

    '-------------------------------------------------------------------------------------------

    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Home
                ' Home and End jump to the first or last line. The RowCount check avoids moving in
                ' an empty grid.
                If GridEX1.RowCount > 0 Then GridEX1.MoveFirst()
            Case Keys.End
                If GridEX1.RowCount > 0 Then GridEX1.MoveLast()
        End Select
    End Sub

    '-------------------------------------------------------------------------------------------


    Private Sub GridEX1_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX1.CurrentCellChanged


    End Sub

    '-------------------------------------------------------------------------------------------


    Private Sub GridEX1_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.CellValueChanged

    End Sub

    '-------------------------------------------------------------------------------------------


    Private Sub GridEX1_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.CellUpdated


        ' Only edits to Quantity and RowDesc are written back to #ShiftDocD, which stays the data
        ' the save reads. After a quantity change, Fill_Grid re-reads the table so the
        ' recalculated CalculatedQuantity shows. A note change needs no reload because no other
        ' column depends on it.
        Select Case e.Column.Index
            Case GridEX1.CurrentTable.Columns("Quantity").Index
                If Update_TempShiftDocD_Quantity(GridEX1.CurrentRow) = True Then
                    Fill_Grid()
                    txtSearchBarcode.Focus()
                End If
            Case GridEX1.CurrentTable.Columns("RowDesc").Index
                If Update_TempShiftDocD_RowDesc(GridEX1.CurrentRow) = True Then txtSearchBarcode.Focus()
        End Select


    End Sub

    '-------------------------------------------------------------------------------------------


    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick

        ' A current row with a valid index is required, because the good ID and line ID are read
        ' from it.
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) = True Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        Select Case e.Column.Index

            Case GridEX1.CurrentTable.Columns("MeasureUnit_ID_N").Index
                Dim MeasureUnitSelector As FrmForienKeySelector = Nothing
                Dim MeasureUnitFilter_ As String
                Dim Good_ID As Int64

                Good_ID = CType(AmirValidation.GetNumericValue(GridEX1.CurrentRow.Cells("Good_ID").Value, -1), Int64)
                ' The filter allows active measure units that are either assigned to this good in
                ' GoodMeasureUnit (and active there) or are the good's main unit. A line can
                ' therefore only switch among units the good can be counted in. The leading (1=1)
                ' lets every following condition start with AND.
                MeasureUnitFilter_ = "(1=1)" & vbNewLine
                MeasureUnitFilter_ += "AND (IsActive = 1)" & vbNewLine
                MeasureUnitFilter_ += "AND (RowID IN(SELECT A.MeasureUnit_ID FROM GoodMeasureUnit A WHERE (A.Good_ID = " _
                 & Good_ID.ToString & ") AND (A.IsActive = 1) UNION SELECT Main_MeasureUnit_ID FROM Good G WHERE G.RowID = " & Good_ID.ToString & "))" & vbNewLine

                MeasureUnitSelector = New FrmForienKeySelector
                With MeasureUnitSelector
                    .ConnectionString = PublicVariables.CnString
                    .TableName = "MeasureUnit"
                    .FieldCode = "RowName"
                    .FieldDesc = "RowName"
                    .FieldDescCaption = "نام واحد اندازه گیری"
                    .FieldId = "RowID"
                    .OrderByField = "RowID"
                    .OrderByMode = FrmForienKeySelector.OrderByClause.Ascending
                    .WhereClause = MeasureUnitFilter_
                    .TopMost = Me.TopMost
                    .ShowDialog()
                    ' A ReturnId of 0 or less means nothing was chosen, and the line stays
                    ' unchanged. The hidden MeasureUnit_ID cell is set first because
                    ' Update_TempShiftDocD_MeasureUnit_ID reads the new unit from the row and
                    ' recomputes CalculatedQuantity. Fill_Grid then refreshes the unit name shown.
                    If .ReturnId > 0 Then
                        GridEX1.CurrentRow.Cells("MeasureUnit_ID").Value = .ReturnId
                        If Update_TempShiftDocD_MeasureUnit_ID(GridEX1.CurrentRow) = True Then
                            Fill_Grid()
                            txtSearchBarcode.Focus()
                        End If
                    End If
                End With


        End Select

    End Sub

    '-------------------------------------------------------------------------------------------


    Private Sub btnNewInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewInvoice.Click
        ' Opens a new insert-mode copy of this form. It is attached to the main window as owner or
        ' as MDI child, depending on the application's view-mode setting.
        Dim F As New FrmNewShiftDoc
        With F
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

            ' This runs after Show because Show runs the new form's Load, which fills txtDocNo
            ' with the system's next number. The line then replaces that number with this form's
            ' number plus one, e.g. 41 becomes 42.
            .txtDocNo.Text = (AmirValidation.GetNumericValue(txtDocNo.Text, -1) + 1).ToString
        End With
    End Sub

    '-------------------------------------------------------------------------------------------


    Private Sub btnEditInvoices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditInvoices.Click
        ' Opens the list of saved transfer documents, attached to the main window the same way as
        ' a new document form.
        Dim F As New FrmSelectShiftDocH
        With F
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

    '-------------------------------------------------------------------------------------------

    Private Sub btnNewGood_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewGood.Click

        ' The new-good form receives this form as CalledForm_, and this form becomes its owner
        ' when the owner setting is on.
        Dim F As New FrmNewGood
        With F
            .CalledForm_ = Me
            If My.Settings.IsFormOwnerActive = True Then
                .Owner = Me
            End If
            .Show()
            .Focus()
        End With

    End Sub

    '-------------------------------------------------------------------------------------------

    Private Sub btnEditGood_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditGood.Click

        ' Uses the same current-row guard as the unit button, then opens the current line's good
        ' in update mode.
        If GridEX1.RowCount = 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) = True Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub


        Dim F As New FrmNewGood
        With F
            .CalledForm_ = Me
            .FormMode_ = Enums.FrmNewEditModes.Update
            .RowID_ = CType(AmirValidation.GetNumericValue(GridEX1.CurrentRow.Cells("Good_ID").Value, -1), Int64)
            If My.Settings.IsFormOwnerActive = True Then
                .Owner = Me
            End If
            .Show()
            .Focus()
        End With

    End Sub

    '-------------------------------------------------------------------------------------------

    Private Sub btnNewDocNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewDocNo.Click
        Show_NewDocNo()
    End Sub

    '-------------------------------------------------------------------------------------------

    Private Sub txtSearchBarcode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearchBarcode.GotFocus
        ' Clearing on focus means every return to the barcode box, e.g. after a grid edit or a
        ' save, starts with an empty entry.
        txtSearchBarcode.Text = ""
    End Sub

    '-------------------------------------------------------------------------------------------

    Private Sub txtSearchBarcode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearchBarcode.KeyDown
        Dim KalaBarCode_ As String
        Dim Quantity_ As Decimal
        Select Case e.KeyCode
            Case Keys.Enter

                e.Handled = True
                e.SuppressKeyPress = True
                KalaBarCode_ = txtSearchBarcode.Text
                ' Enter adds one unit of the matching good. A blank or whitespace-only box is
                ' ignored.
                If KalaBarCode_.Trim = "" Then Exit Sub
                FastInsertKala_via_Barcode(KalaBarCode_, 1)
            ' The numpad plus and minus keys change the current line's quantity by one, but only
            ' while the barcode box is empty, so they still type normally inside a barcode. The
            ' new value goes through Update_TempShiftDocD_Quantity, which floors negatives at 0:
            ' pressing minus on a line at 0 stores 0.
            Case Keys.Add
                If GridEX1.RowCount > 0 Then
                    If IsNothing(GridEX1.CurrentRow) = True Then Exit Sub
                    If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
                    If txtSearchBarcode.Text.Length <> 0 Then Exit Sub
                    e.Handled = True
                    e.SuppressKeyPress = True
                    Quantity_ = AmirValidation.GetNumericValue(GridEX1.CurrentRow.Cells("Quantity").Value, 0)
                    Quantity_ += 1
                    GridEX1.CurrentRow.Cells("Quantity").Value = Quantity_
                    If Update_TempShiftDocD_Quantity(GridEX1.CurrentRow) = True Then
                        Fill_Grid()
                    End If
                End If
            Case Keys.Subtract
                If GridEX1.RowCount > 0 Then
                    If IsNothing(GridEX1.CurrentRow) = True Then Exit Sub
                    If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
                    If txtSearchBarcode.Text.Length <> 0 Then Exit Sub
                    e.Handled = True
                    e.SuppressKeyPress = True
                    Quantity_ = AmirValidation.GetNumericValue(GridEX1.CurrentRow.Cells("Quantity").Value, 0)
                    Quantity_ -= 1
                    GridEX1.CurrentRow.Cells("Quantity").Value = Quantity_
                    If Update_TempShiftDocD_Quantity(GridEX1.CurrentRow) = True Then
                        Fill_Grid()
                    End If
                End If
            ' F4 with an empty barcode box moves into the Quantity cell of the current line, so
            ' the quantity can be typed directly.
            Case Keys.F4
                If GridEX1.RowCount > 0 Then
                    If IsNothing(GridEX1.CurrentRow) = True Then Exit Sub
                    If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
                    If txtSearchBarcode.Text.Length <> 0 Then Exit Sub
                    e.Handled = True
                    e.SuppressKeyPress = True
                    GridEX1.CurrentColumn = GridEX1.CurrentTable.Columns("Quantity")
                    GridEX1.Focus()
                End If

        End Select
    End Sub

    '-------------------------------------------------------------------------------------------

    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Try
            Try
                ' The button is disabled while rows are selected and re-enabled in Finally even if
                ' adding a row throws. Errors from adding rows are ignored.
                btnSelectAll.Enabled = False
                For i As Integer = 0 To GridEX1.RowCount - 1
                    GridEX1.SelectedItems.Add(i)
                Next
            Catch ex As Exception
            End Try
        Finally
            btnSelectAll.Enabled = True
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        DeleteRecord()
    End Sub

    '-------------------------------------------------------------------------------------------

    Private Sub btnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettings.Click
        btnSettings.Expanded = True
    End Sub

    '-------------------------------------------------------------------------------------------

    Private Sub btnChangeFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeFont.Click
        ClsGeneral.Change_Font(GridEX1)
    End Sub

    '-------------------------------------------------------------------------------------------

    Private Sub btnSaveSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveSettings.Click
        Try
            Settings_FrmNewShiftDoc.Default.FormSize = Me.Size
            Settings_FrmNewShiftDoc.Default.Save()
            Dim TableName As String = ""

            ' The grid layout is stored under the form name followed by the current user's RowID,
            ' so each user keeps a separate layout. The form size goes into the form's own
            ' settings.
            TableName = Me.Name + PublicVariables.CurrentUserInfo_.RowID.ToString
            JanusGridEX.Save_GridStructure(PublicVariables.CnString, TableName, Me.GridEX1)
            JanusGridEX.Save_Properties(PublicVariables.CnString, TableName, Me.GridEX1)

            Msg.Info("تغییرات با موفقیت ذخیره شد", "توجه")
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------

    Private Sub btnResetSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetSettings.Click
        Try
            If Msg.Delete("آیا تنظیمات به حالت پیش فرض برگردانده شوند", "تائید حذف") = MsgBoxResult.No Then Exit Sub
            ' Reset stores MinimumSize, which FormLoadEvents set from the designer size. It then
            ' deletes this user's saved grid schema and properties and reloads the grid from the
            ' database.
            Settings_FrmNewShiftDoc.Default.FormSize = Me.MinimumSize
            Settings_FrmNewShiftDoc.Default.Save()
            Dim TableName As String = ""
            TableName = Me.Name + PublicVariables.CurrentUserInfo_.RowID.ToString
            JanusGridEX.Delete_OneSchemaProperties(PublicVariables.CnString, TableName)
            JanusGridEX.Delete_OneSchema(PublicVariables.CnString, TableName)
            JanusGridEX.GridStructure_From_DataBase(PublicVariables.CnString, TableName, Me.GridEX1)
            JanusGridEX.GridProperties_From_DataBase(PublicVariables.CnString, TableName, Me.GridEX1)
            Msg.Info("تنظیمات پیش فرض با موفقیت بازیابی شد" & vbNewLine & "جهت مشاهده وضعیت جدید فرم را یکبار ببندید", "توجه")
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------

    Private Sub btnShowFieldChooser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowFieldChooser.Click
        GridEX1.ShowFieldChooser(Me, "نمایش ستونهای مخفی")
    End Sub

    '-------------------------------------------------------------------------------------------

    Private Sub Uc_GoodSelector1_AfterKalaSelecte() Handles Uc_GoodSelector1.AfterKalaSelecte
        ' Picking a good in the selector only copies its barcode into the search box. The user
        ' still presses Enter there to add the line.
        txtSearchBarcode.Text = Uc_GoodSelector1.ReturnBarCode
    End Sub


    '-------------------------------------------------------------------------------------------

    Private Sub cboWarehouse_ID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWarehouse_ID_From.SelectedIndexChanged

        Try
            ' The selected source warehouse is passed on to the goods selector as its
            ' Warehouse_ID. With no usable selection the value is -1.
            Uc_GoodSelector1.Warehouse_ID = CType(AmirValidation.GetNumericValue(cboWarehouse_ID_From.SelectedValue, -1), Int64)
        Catch ex As Exception
            Exit Sub
        End Try

    End Sub

    '-------------------------------------------------------------------------------------------

#End Region




    '***********************************************************************
    '*                       Usual Methods                                 *
    '***********************************************************************

#Region "Usual Methods"


    '-------------------------------------------------------------------------------------------
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean, ByVal IsPrint_ As Boolean)

        ' The steps run in a fixed order: validate, save, then close or clear. If validation or
        ' the save fails, the form and its lines stay as they were so the user can correct them
        ' and retry.
        If Validating_() = False Then Exit Sub

        Select Case FormMode_
            Case Enums.FrmNewEditModes.Insert
                If INSERT_() = False Then Exit Sub
                If IsPrint_ = False Then
                Else
                End If
            Case Enums.FrmNewEditModes.Update
                If UPDATE_() = False Then Exit Sub
        End Select
        ' Close happens before the caller is refreshed. The method still runs to its end after
        ' Close.
        If IsCloseAfterSave_ = True Then
            Me.Close()
        Else
            CLEAR_DATA_()
        End If

        ' The caller's list is reloaded only when it is a visible FrmSelectShiftDocH. In update
        ' mode its cursor is also moved to the edited header's RowID.
        If IsNothing(CalledForm_) = False Then
            If TypeOf CalledForm_ Is FrmSelectShiftDocH Then
                Dim F As FrmSelectShiftDocH = CType(CalledForm_, FrmSelectShiftDocH)
                If F.Visible = True Then
                    F.Fill_Grid()
                    If FormMode_ = Enums.FrmNewEditModes.Update Then
                        F.GridEX1.Find(F.GridEX1.CurrentTable.Columns("RowID") _
                       , Janus.Windows.GridEX.ConditionOperator.Equal, RowID_, -1, 1)
                    End If
                End If
            End If
        End If
    End Sub

    '-------------------------------------------------------------------------------------------
    Private Function Validating_() As Boolean

        ' ShiftDocH is used here only for the DocNo uniqueness check below.
        Dim TB As New ShiftDocH

        ' The trimmed and blank-collapsed text is written back to the boxes, so the values
        ' validated are exactly the ones INSERT_ or UPDATE_ will save.
        txtDocNo.Text = txtDocNo.Text.Trim
        txtRowDesc.Text = AmirValidation.GetRemoveExtraBlank(txtRowDesc.Text.Trim)


        If FormMode_ = Enums.FrmNewEditModes.Insert Then
            ' Demo builds refuse a new document once ShiftDocH already holds 20 or more rows.
            ' Edits are not limited.
            If PublicVariables.EXE_ = Enums.EXE.Demo Then
                Dim WC As String = " "
                If Functions.Get_RowCount("ShiftDocH", WC) >= 20 Then
                    Msg.Info("کاربر گرامی بدلیل محدودیت نسخه دمو ، امکان ادامه این عملیات وجود ندارد" & vbNewLine & _
                             "جهت تهیه نسخه اصلی نرم افزار با شرکت تولید کننده نرم افزار تماس بگیرید" & vbNewLine & vbNewLine, "توجه")
                    Return False
                End If
            End If
        End If

        If cboWarehouse_ID_From.SelectedIndex < 0 Then
            Msg.Err("انبار مبدا انتخاب نشده است", "خطا")
            cboWarehouse_ID_From.Focus() : Return False
        End If

        If cboWarehouse_ID_To.SelectedIndex < 0 Then
            Msg.Err("انبار مقصد انتخاب نشده است", "خطا")
            cboWarehouse_ID_To.Focus() : Return False
        End If

        ' Source and destination must differ, because the save creates an input document for one
        ' and an output document for the other.
        If cboWarehouse_ID_From.SelectedValue = cboWarehouse_ID_To.SelectedValue Then
            Msg.Err("انبار مبدا و انبار مقصد نمی توانند یکی باشند", "خطا")
            cboWarehouse_ID_To.Focus() : Return False
        End If

        ' DocNo must be numeric and above zero. The uniqueness check runs within the current
        ' financial year and excludes RowID_. An edited document can therefore keep its own
        ' number, while insert mode (RowID_ = -1) checks against all rows.
        If IsNumeric(txtDocNo.Text) = False _
        Then Msg.Err("شماره صحیح نمی باشد", "خطا") : txtDocNo.Focus() : Return False
        If CDbl(txtDocNo.Text) <= 0 Then Msg.Err("شماره صحیح نمی باشد", "خطا") : txtDocNo.Focus() : Return False
        If TB.IsUnique_DocNo(CType(txtDocNo.Text, Int64), PublicVariables.CurrentFinancialYear_.RowID, RowID_ _
        ) = False Then Msg.Err("شماره تکراری می باشد", "خطا") : txtDocNo.Focus() : Return False

        Dim FDateTest_ As String
        ' Test_Date returns a message text when the date is not acceptable. Any non-empty result
        ' is shown and stops the save.
        FDateTest_ = Test_Date(ucFDate.Value)

        If FDateTest_ <> "" Then
            Msg.Err(FDateTest_, "خطا")
            ucFDate.Focus()
            Return False
        End If


        ' A document with no lines in #ShiftDocD cannot be saved.
        If GridEX1.RowCount = 0 Then
            Msg.Err("هیچ اقلامی ثبت نشده است ، ادامه عملیات ممکن نیست", "خطا")
            txtSearchBarcode.Focus()
            Return False
        End If

        Return True

    End Function

    '-------------------------------------------------------------------------------------------
    Private Function INSERT_() As Boolean

        ' All writes run in one transaction on cn_Temp, the same session that holds #ShiftDocD.
        ' That lets the line copy read the temporary table, and a failure in any step rolls back
        ' every step before it.
        Dim Tran As SqlTransaction
        Dim TB_ShiftDocH As ShiftDocH
        Dim TB_WhDocH As WhDocH
        Dim TB_WhDocD As WhDocD
        Dim RowID_WhDocH_In As Int64
        Dim RowID_WhDocH_Out As Int64
        Dim DocNo_In As Int64
        Dim DocNo_Out As Int64

        ' The result starts True. Each failing step sets it False and jumps to Labl_Exit. Leaving
        ' the Try that way still runs Finally, which commits only when every step passed and
        ' otherwise rolls back and shows the last error.
        INSERT_ = True
        Tran = cn_Temp.BeginTransaction
        Try

            '_________________________________________________________
            TB_ShiftDocH = New ShiftDocH(Tran, cn_Temp)
            If TB_ShiftDocH.Insert_(CType(cboWarehouse_ID_From.SelectedValue, Int64) _
            , CType(cboWarehouse_ID_To.SelectedValue, Int64) _
            , CType(txtDocNo.Text, Int64), ucFDate.Value, txtRowDesc.Text) = False Then INSERT_ = False : GoTo Labl_Exit

            '_________________________________________________________
            Dim RowID_ShiftDocH_ As Int64
            ' The new header is found again by its DocNo, which relies on the uniqueness checked
            ' in Validating_. A result of -1 means the row was not found and the save is aborted.
            RowID_ShiftDocH_ = TB_ShiftDocH.Get_RowID(CType(txtDocNo.Text, Int64))

            LastInserted_RowID_ForPrint_ = RowID_ShiftDocH_
            If RowID_ShiftDocH_ = -1 Then INSERT_ = False : GoTo Labl_Exit

            '_________________________________________________________
            If Insert_INTO_ShiftDocD_From_TempShiftDocD(Tran, RowID_ShiftDocH_) = False Then _
            INSERT_ = False : GoTo Labl_Exit


            ' The destination warehouse gets an input document of the shift-in type, linked to the
            ' header RowID. WhDocD.Insert_3 then fills its lines and its stock is updated as an
            ' input, all before the output side is written.
            TB_WhDocH = New WhDocH(Tran, cn_Temp)


            ' Each warehouse document number comes from Get_New_DocNo for that document's own
            ' type, so input and output documents are numbered independently. Each RowID is then
            ' looked up by that number together with its type.
            DocNo_In = TB_WhDocH.Get_New_DocNo(Enums.Fix_WhDocType2.Shift_In)
            If TB_WhDocH.Insert_3(Enums.Fix_WhDocType1.Input _
            , Enums.Fix_WhDocType2.Shift_In, CShort(cboWarehouse_ID_To.SelectedValue) _
            , DocNo_In, ucFDate.Value, "" _
            , 0, RowID_ShiftDocH_, True) = False Then INSERT_ = False : GoTo Labl_Exit

            RowID_WhDocH_In = TB_WhDocH.Get_RowID(DocNo_In, Enums.Fix_WhDocType2.Shift_In)
            If RowID_WhDocH_In = -1 Then INSERT_ = False : GoTo Labl_Exit

            TB_WhDocD = New WhDocD(Tran, cn_Temp)

            If TB_WhDocD.Insert_3(RowID_WhDocH_In, RowID_ShiftDocH_) = False Then INSERT_ = False : GoTo Labl_Exit
            If TB_WhDocD.Update_Stock_In_GoodWarehouse_After_Insert_WhDoc(RowID_WhDocH_In, Enums.Fix_WhDocType1.Input) = False Then INSERT_ = False : GoTo Labl_Exit

            ' The source warehouse gets the matching shift-out output document. Its lines come
            ' from Insert_4, and its stock is updated as an output.
            DocNo_Out = TB_WhDocH.Get_New_DocNo(Enums.Fix_WhDocType2.Shift_Out)
            If TB_WhDocH.Insert_3(Enums.Fix_WhDocType1.Output _
            , Enums.Fix_WhDocType2.Shift_Out, CShort(cboWarehouse_ID_From.SelectedValue) _
            , DocNo_Out, ucFDate.Value, "" _
            , 0, RowID_ShiftDocH_, True) = False Then INSERT_ = False : GoTo Labl_Exit

            RowID_WhDocH_Out = TB_WhDocH.Get_RowID(DocNo_Out, Enums.Fix_WhDocType2.Shift_Out)
            If RowID_WhDocH_Out = -1 Then INSERT_ = False : GoTo Labl_Exit

            If TB_WhDocD.Insert_4(RowID_WhDocH_Out, RowID_ShiftDocH_) = False Then INSERT_ = False : GoTo Labl_Exit
            If TB_WhDocD.Update_Stock_In_GoodWarehouse_After_Insert_WhDoc(RowID_WhDocH_Out, Enums.Fix_WhDocType1.Output) = False Then INSERT_ = False : GoTo Labl_Exit


        Catch ex As Exception
            ' Any other exception also marks the save as failed and shows its message. Finally
            ' then rolls back.
            INSERT_ = False
            Msg.Err(ex.Message, "خطا")
        Finally
            If INSERT_ = True Then
                Tran.Commit()
            Else
                Tran.Rollback()
                ClsGeneral.MsgLastError()
            End If
            Tran = Nothing
        End Try
Labl_Exit:
    End Function

    '-------------------------------------------------------------------------------------------
    Private Function UPDATE_() As Boolean

        Dim Tran As SqlTransaction
        Dim TB_ShiftDocH As ShiftDocH
        Dim TB_WhDocH As WhDocH
        Dim TB_WhDocD As WhDocD
        Dim RowID_WhDocH_In As Int64
        Dim RowID_WhDocH_Out As Int64
        Dim DocNo_In As Int64
        Dim DocNo_Out As Int64

        ' Uses the same commit-or-rollback pattern as INSERT_, but works on the existing header
        ' RowID_.
        UPDATE_ = True
        Tran = cn_Temp.BeginTransaction

        Try

            TB_ShiftDocH = New ShiftDocH(Tran, cn_Temp)
            If TB_ShiftDocH.Update_(RowID_ _
               , CType(cboWarehouse_ID_From.SelectedValue, Int64) _
               , CType(cboWarehouse_ID_To.SelectedValue, Int64) _
               , CType(txtDocNo.Text, Int64), ucFDate.Value, txtRowDesc.Text) = False _
            Then UPDATE_ = False : GoTo Labl_Exit

            ' The header is rewritten first. Its ShiftDocD lines are then replaced completely from
            ' #ShiftDocD.
            If Insert_INTO_ShiftDocD_From_TempShiftDocD(Tran, RowID_) = False Then _
            UPDATE_ = False : GoTo Labl_Exit

            TB_WhDocH = New WhDocH(Tran, cn_Temp)
            TB_WhDocD = New WhDocD(Tran, cn_Temp)

            ' The old input and output warehouse documents are found through the header RowID.
            ' Their stock effect is reversed before they are deleted. Without this order, both
            ' warehouses' stock would still include the old quantities on top of the new ones.
            RowID_WhDocH_In = TB_WhDocH.Get_RowID_3(RowID_, Enums.Fix_WhDocType2.Shift_In)
            RowID_WhDocH_Out = TB_WhDocH.Get_RowID_3(RowID_, Enums.Fix_WhDocType2.Shift_Out)

            If TB_WhDocD.Update_Stock_In_GoodWarehouse_Before_Delete_WhDoc(RowID_WhDocH_In, Enums.Fix_WhDocType1.Input) = False Then UPDATE_ = False : GoTo Labl_Exit
            If TB_WhDocD.Update_Stock_In_GoodWarehouse_Before_Delete_WhDoc(RowID_WhDocH_Out, Enums.Fix_WhDocType1.Output) = False Then UPDATE_ = False : GoTo Labl_Exit

            ' Removes the warehouse documents linked to this header, so new ones can be created
            ' below.
            If TB_WhDocH.Delete_3(RowID_) = False Then UPDATE_ = False : GoTo Labl_Exit

            ' From here the steps repeat INSERT_. A new input document is created for the
            ' destination and a new output document for the source, each with a new number, lines
            ' and stock update, all linked to RowID_.
            DocNo_In = TB_WhDocH.Get_New_DocNo(Enums.Fix_WhDocType2.Shift_In)
            If TB_WhDocH.Insert_3(Enums.Fix_WhDocType1.Input _
            , Enums.Fix_WhDocType2.Shift_In, CShort(cboWarehouse_ID_To.SelectedValue) _
            , DocNo_In, ucFDate.Value, "" _
            , 0, RowID_, True) = False Then UPDATE_ = False : GoTo Labl_Exit

            RowID_WhDocH_In = TB_WhDocH.Get_RowID(DocNo_In, Enums.Fix_WhDocType2.Shift_In)
            If RowID_WhDocH_In = -1 Then UPDATE_ = False : GoTo Labl_Exit

            If TB_WhDocD.Insert_3(RowID_WhDocH_In, RowID_) = False Then UPDATE_ = False : GoTo Labl_Exit
            If TB_WhDocD.Update_Stock_In_GoodWarehouse_After_Insert_WhDoc(RowID_WhDocH_In, Enums.Fix_WhDocType1.Input) = False Then UPDATE_ = False : GoTo Labl_Exit

            DocNo_Out = TB_WhDocH.Get_New_DocNo(Enums.Fix_WhDocType2.Shift_Out)
            If TB_WhDocH.Insert_3(Enums.Fix_WhDocType1.Output _
            , Enums.Fix_WhDocType2.Shift_Out, CShort(cboWarehouse_ID_From.SelectedValue) _
            , DocNo_Out, ucFDate.Value, "" _
            , 0, RowID_, True) = False Then UPDATE_ = False : GoTo Labl_Exit

            RowID_WhDocH_Out = TB_WhDocH.Get_RowID(DocNo_Out, Enums.Fix_WhDocType2.Shift_Out)
            If RowID_WhDocH_Out = -1 Then UPDATE_ = False : GoTo Labl_Exit

            If TB_WhDocD.Insert_4(RowID_WhDocH_Out, RowID_) = False Then UPDATE_ = False : GoTo Labl_Exit
            If TB_WhDocD.Update_Stock_In_GoodWarehouse_After_Insert_WhDoc(RowID_WhDocH_Out, Enums.Fix_WhDocType1.Output) = False Then UPDATE_ = False : GoTo Labl_Exit

        Catch ex As Exception
            UPDATE_ = False
            AmirLibrary.Msg.Err(ex.Message, "خطا")
        Finally
            If UPDATE_ = True Then
                Tran.Commit()
            Else
                Tran.Rollback()
                ClsGeneral.MsgLastError()
            End If
            Tran = Nothing
        End Try
Labl_Exit:
    End Function
    '-------------------------------------------------------------------------------------------
    Private Sub SHOW_INFO_()

        Try

            ' Fills the header controls from the saved ShiftDocH row, then copies that document's
            ' lines into #ShiftDocD. If RowID_ matches no row, the controls stay unchanged and the
            ' copy finds no lines.
            Dim TB As New ShiftDocH
            Dim DT_H As New DataTable

            DT_H = TB.Select_By_RowID(RowID_)
            If DT_H.Rows.Count > 0 Then
                txtDocNo.Text = AmirValidation.GetStringValue(DT_H.Rows(0).Item("DocNo"), "")
                ucFDate.Value = AmirValidation.GetStringValue(DT_H.Rows(0).Item("FDate"), "")
                txtRowDesc.Text = AmirValidation.GetStringValue(DT_H.Rows(0).Item("RowDesc"), "")
                ' Setting SelectedValue works because Fill_Combo has already bound both combos,
                ' including this document's own warehouses.
                cboWarehouse_ID_From.SelectedValue = AmirValidation.GetNumericValue(DT_H.Rows(0).Item("Warehouse_ID_From"), -1)
                cboWarehouse_ID_To.SelectedValue = AmirValidation.GetNumericValue(DT_H.Rows(0).Item("Warehouse_ID_To"), -1)
            End If
            DT_H.Dispose()
            TB = Nothing

            Insert_INTO_TempShiftDocD_From_ShiftDocD(RowID_)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Sub SHOW_INFO_()", Err.Description)
            Exit Sub
        End Try

    End Sub


    '-------------------------------------------------------------------------------------------

    Private Sub FormLoadEvents()

        Try

            ' The connection must be open before the temporary table is created. The table must
            ' exist before SHOW_INFO_ fills it and Fill_Grid reads it.
            cn_Temp = New SqlConnection(PublicVariables.CnString)
            cn_Temp.Open()

            Create_TempTable_ShiftDocD()

            txtSearchBarcode.MaxLength = 50
            txtDocNo.MaxLength = 20
            txtRowDesc.MaxLength = 500


            ' The combos are filled before the mode switch, so SHOW_INFO_ can select the saved
            ' warehouses.
            Fill_Combo()
            Set_ucf_Properties()

            Select Case FormMode_
                Case Enums.FrmNewEditModes.Insert

                    ' Insert mode starts with the date string from FarsiDate.strFarsiDate and a
                    ' system-generated document number.
                    ucFDate.Value = AmirLibrary.FarsiDate.strFarsiDate
                    Show_NewDocNo()
                    btnNewDocNo.Enabled = True
                    Me.Text = "افزودن سند انتقال کالا بین انبارها"
                    Set_AutoComplete_Sourse()

                ' Update mode disables save-and-new and the buttons that open other documents, so
                ' the form stays on one document. Its fields and lines come from SHOW_INFO_.
                Case Enums.FrmNewEditModes.Update
                    btnSaveAndNew.Enabled = False
                    btnNewInvoice.Enabled = False
                    btnEditInvoices.Enabled = False
                    SHOW_INFO_()
                    Me.Text = "ویرایش سند انتقال کالا بین انبارها"
                    Set_AutoComplete_Sourse()
                ' Preview disables the editing buttons and controls here. SetFormModeProperties,
                ' called below, also makes the text boxes and grid columns read-only.
                Case Enums.FrmNewEditModes.Preview
                    btnSaveAndClose.Enabled = False
                    btnSaveAndNew.Enabled = False
                    btnPrint.Text = "چاپ"
                    cboWarehouse_ID_From.Enabled = False
                    cboWarehouse_ID_To.Enabled = False
                    btnNewInvoice.Enabled = False
                    btnEditInvoices.Enabled = False
                    btnSelectAll.Enabled = False
                    btnDelete.Enabled = False
                    txtSearchBarcode.Enabled = False
                    Uc_GoodSelector1.Visible = False
                    SHOW_INFO_()
                    Me.Text = "مشاهده سند انتقال کالا بین انبارها"


            End Select

            ' When the CanSaleMoreThanStock setting is on, the goods selector is set to show only
            ' goods that have stock.
            If PublicVariables.AppSettings_.CanSaleMoreThanStock = True Then
                Uc_GoodSelector1.OnlyShowGoodsHaveStock = True
            End If


            SetFormModeProperties()
            ' MinimumSize is taken from the designer size before LoadSettings applies the saved
            ' size. The reset button later restores this value.
            Me.MinimumSize = Me.Size


            ' The lines are loaded first, then the user's access rights, and then the saved form
            ' size and grid layout.
            Fill_Grid()
            SetUserAccess()
            LoadSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub FormLoadEvents()", Err.Description)
            Exit Sub
        End Try

    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub SetFormModeProperties()

        Try
            Select Case FormMode_

                Case Enums.FrmNewEditModes.Preview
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
                    cboWarehouse_ID_From.Enabled = False
                    cboWarehouse_ID_To.Enabled = False

                    ' Preview locks the editable grid columns and removes the unit-picker button.
                    ' It then moves Exit into the place of the hidden save-and-new button.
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
                    btnExit.Location = btnSaveAndNew.Location

            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub SetFormModeProperties()", Err.Description)
            Exit Sub
        End Try

    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub Set_ucf_Properties()


    End Sub
    '-------------------------------------------------------------------------------------------
    Public Sub Fill_Grid()

        ' The current line's RowID is captured before the data source is replaced, because
        ' rebinding loses the grid position. Find then puts the cursor back on that RowID. For
        ' example, after editing the quantity of the line with RowID 5, the refreshed grid is
        ' again on RowID 5.
        Set_current_RowID()
        dt_ = Select_All_TempShiftDocD()
        GridEX1.DataSource = dt_
        GridEX1.Find(GridEX1.CurrentTable.Columns("RowID") _
                       , Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)

    End Sub
    '-------------------------------------------------------------------------------------------
    Private Sub Set_current_RowID()

        ' Stays -1 when there is no valid current row, and then Find matches nothing.
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) = True Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        current_RowID = CType(AmirValidation.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1), Int64)

    End Sub


    '-------------------------------------------------------------------------------------------
    Private Sub CLEAR_DATA_()
        ' Prepares the form for the next document. cn_Temp is reopened so that
        ' Create_TempTable_ShiftDocD can create #ShiftDocD again empty; creating it fails if the
        ' table still exists in the session.
        txtDocNo.Text = ""
        txtRowDesc.Text = ""

        If cn_Temp.State = ConnectionState.Open Then cn_Temp.Close()
        cn_Temp.Open()
        Create_TempTable_ShiftDocD()
        Fill_Grid()

        txtSearchBarcode.Text = ""
        txtRowDesc.Text = ""

        ' Only insert mode fetches a new document number.
        If FormMode_ = Enums.FrmNewEditModes.Insert Then Show_NewDocNo()
        txtSearchBarcode.Focus()
    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub Fill_Combo()
        Dim DT_WhFrom As DataTable
        Dim DT_WhTo As DataTable

        Dim FixIsActive As Enums.IsActive
        Dim TB As Warehouse

        Dim WC As String = ""
        Dim WC1 As String = ""
        Dim RowID_From As Int64 = -1
        Dim RowID_To As Int64 = -1

        ' In update mode the document's stored warehouses are read first and added to each combo
        ' filter with OR. A warehouse that has since become inactive therefore still appears and
        ' can stay selected.
        If FormMode_ = Enums.FrmNewEditModes.Update Then

            Dim TB_ShiftDocH As ShiftDocH
            Dim DT_ShiftDocH As DataTable

            TB_ShiftDocH = New ShiftDocH
            DT_ShiftDocH = TB_ShiftDocH.Select_By_RowID(RowID_)

            If DT_ShiftDocH.Rows.Count > 0 Then
                RowID_From = CType(AmirValidation.GetNumericValue(DT_ShiftDocH.Rows(0).Item("Warehouse_ID_From"), -1), Int64)
                RowID_To = CType(AmirValidation.GetNumericValue(DT_ShiftDocH.Rows(0).Item("Warehouse_ID_To"), -1), Int64)
            End If

            DT_ShiftDocH.Dispose()
            TB_ShiftDocH = Nothing

            WC = " AND ((IsActive = 1)" & " OR (RowID = " & RowID_From & "))"
            WC1 = " AND ((IsActive = 1)" & " OR (RowID = " & RowID_To & "))"

        End If


        ' Insert mode lists only active warehouses. Update and preview use All, together with the
        ' extra filter above.
        FixIsActive = Enums.IsActive.All
        Select Case FormMode_
            Case Enums.FrmNewEditModes.Insert
                FixIsActive = Enums.IsActive.Active
            Case Enums.FrmNewEditModes.Update
                FixIsActive = Enums.IsActive.All
            Case Enums.FrmNewEditModes.Preview
                FixIsActive = Enums.IsActive.All
        End Select

        TB = New Warehouse
        ' Each combo gets its own table, so changing the source does not move the destination
        ' selection, as it would with one shared data source.
        DT_WhFrom = TB.Select_All(FixIsActive, WC)
        With Me.cboWarehouse_ID_From
            .DataSource = DT_WhFrom
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With

        DT_WhTo = TB.Select_All(FixIsActive, WC1)
        With Me.cboWarehouse_ID_To
            .DataSource = DT_WhTo
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With

    End Sub

    '-------------------------------------------------------------------------------------------

    Private Sub FastInsertKala_via_Barcode(ByVal KalaBarCode_ As String, ByVal Quantity_ As Decimal)

        ' Turns the scanned text into a good and a unit, then appends one line to #ShiftDocD.
        Dim TB As New Good
        Dim TB_Ratio As New GoodMeasureUnit
        Dim DT As New DataTable
        Dim Good_ID_ As Int64
        Dim MeasureUnit_ID_ As Int64
        Dim CalculatedQuantity As Decimal

        '1) Search in Good_ID
        Good_ID_ = TB.Get_RowID(Enums.IsActive.Active, Enums.Fix_GoodType.AllWithoutServices, KalaBarCode_)
        ' -1 means the good's default unit will be used, unless step 3 finds a unit-specific code.
        MeasureUnit_ID_ = -1

        '2) Search in Good Coding Systems
        If Good_ID_ = -1 Then
            Dim TB_GoodCodingSystems As New GoodCodingSystems
            Good_ID_ = TB_GoodCodingSystems.Get_Good_ID(Enums.IsActive.Active, KalaBarCode_)
            TB_GoodCodingSystems = Nothing
        End If

        '3) Search in GoodMeasureUnit Coding Systems
        If Good_ID_ = -1 Then
            Dim TB_GoodMeasureUnitCodingSystems As New GoodMeasureUnitCodingSystems
            Good_ID_ = TB_GoodMeasureUnitCodingSystems.Get_Good_ID(Enums.IsActive.Active, KalaBarCode_)
            ' A unit-specific code gives both the good and the unit that the code belongs to.
            MeasureUnit_ID_ = TB_GoodMeasureUnitCodingSystems.Get_MeasureUnit_ID(Enums.IsActive.All, KalaBarCode_)
            TB_GoodMeasureUnitCodingSystems = Nothing
        End If


        '4) Find Good_ID_ & Default MeasureUnit
        DT = TB.Select_By_RowID(Good_ID_)
        If DT.Rows.Count > 0 Then
            If MeasureUnit_ID_ = -1 Then
                MeasureUnit_ID_ = AmirValidation.GetNumericValue(DT.Rows(0).Item("Default_MeasureUnit_ID"), -1)
            End If
            Dim MainMeasureUnit_ID_ As Int64
            MainMeasureUnit_ID_ = CType(AmirValidation.GetNumericValue(DT.Rows(0).Item("Main_MeasureUnit_ID"), -1), Int64)
            ' CalculatedQuantity is the quantity in the main unit. When the chosen unit differs,
            ' Quantity_ is multiplied by the good's transform ratio for that unit, e.g. 1 of a
            ' unit with ratio 12 gives 12. A missing ratio counts as 0.
            CalculatedQuantity = Quantity_
            If MeasureUnit_ID_ <> MainMeasureUnit_ID_ Then
                Dim Ratio As Decimal
                Ratio = AmirValidation.GetNumericValue(TB_Ratio.Get_TransformRatio(Good_ID_, MeasureUnit_ID_), 0)
                CalculatedQuantity = Quantity_ * Ratio
            End If
            Dim Note_ As String = ""
            ' Every scan adds a new line, even for a good already listed. Lines are merged only at
            ' save time, and only when AutomaticSummurizeWhDocD is on.
            If Insert_TempShiftDocD(Good_ID_, MeasureUnit_ID_, MainMeasureUnit_ID_, Quantity_, CalculatedQuantity, Note_) = True Then
                Fill_Grid()
                txtSearchBarcode.Text = ""
                Uc_GoodSelector1.txtSearch.Text = ""
                ' After the reload the cursor moves to the new line, which is last because the
                ' select orders by RowID.
                GridEX1.MoveLast()
            End If

        Else
            ShowAlarm_For_notFoundedBarcode()

        End If
    End Sub


    '-------------------------------------------------------------------------------------------
    Private Sub Show_NewDocNo()
        If FormMode_ = Enums.FrmNewEditModes.Insert Then
            Dim TB As New ShiftDocH
            ' Insert mode asks ShiftDocH for the next document number.
            txtDocNo.Text = TB.Get_New_DocNo()
            TB = Nothing
        End If

        ' With PreferDocNoBySystem on, the number box is read-only and skipped by Tab. Otherwise
        ' the user can edit it.
        If PublicVariables.AppSettings_.PreferDocNoBySystem = True Then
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

    '-------------------------------------------------------------------------------------------
    Private Sub DeleteRecord()
        ' The selected lines are deleted from #ShiftDocD in one transaction, so a failure part-way
        ' through keeps all of them.
        Dim SelectedCount As Integer = GridEX1.SelectedItems.Count
        If SelectedCount = 0 Then Exit Sub

        Dim DelCount As Integer = 0
        Dim IsErrDelete As Boolean = False
        Dim Tran As SqlTransaction = Nothing

        ' From here cn_Temp has an open transaction, so every command on it in the loop must carry
        ' Tran. That is why Delete_TempShiftDocD takes the transaction as a parameter.
        Tran = cn_Temp.BeginTransaction

        With Me.ProgressBarItem1
            .Visible = True
            .Maximum = SelectedCount
            .Minimum = 0
            .Value = 0
        End With

        Dim RowID_ As Int64
        Dim Item As Janus.Windows.GridEX.GridEXSelectedItem

        Try

            If PublicVariables.AppUserSettings_.QuestionBeforeDeleteWhDocD = True Then
                ' Answering No leaves through Exit Sub. Finally still runs, committing the empty
                ' transaction and hiding the progress bar.
                If Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then Exit Sub
            End If

            ' A row that deletes nothing stops the loop, moves the grid to that row and marks the
            ' batch as failed, which causes a rollback. DoEvents lets the progress bar repaint
            ' between rows.
            For Each Item In GridEX1.SelectedItems
                RowID_ = CType(AmirValidation.GetNumericValue(Item.GetRow().Cells("RowID").Value, -1), Int64)
                If Delete_TempShiftDocD(RowID_, Tran) = True Then
                    DelCount += 1
                Else
                    IsErrDelete = True
                    GridEX1.MoveTo(Item.GetRow())
                    Exit For
                End If
                Me.ProgressBarItem1.Value += 1
                Me.Bar1.Refresh()
                My.Application.DoEvents()
            Next

        Catch ex As Exception
            IsErrDelete = True
            Msg.Err(ex.Message, "خطا")
        Finally
            If IsErrDelete = False Then
                ' The grid is reloaded only when something was deleted. The count message appears
                ' only when delete confirmations are on.
                Tran.Commit() : If DelCount > 0 Then
                    If PublicVariables.AppUserSettings_.QuestionBeforeDeleteWhDocD = True Then
                        Msg.Info("تعداد " & DelCount.ToString & " رکورد حذف گردید ", "توجه")
                    End If
                    Fill_Grid()
                End If
            Else
                Tran.Rollback()
            End If
            Tran.Dispose()
            Me.ProgressBarItem1.Visible = False
        End Try

    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub ShowAlarm_For_notFoundedBarcode()

        ' A barcode that is not found raises a message box, a sound, or both, depending on user
        ' settings.
        If PublicVariables.AppUserSettings_.MsgboxAlarmIfNotFoundGood = True Then
            MsgBox("بارکد وارد شده یافت نشد", CType(MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight + MsgBoxStyle.OKOnly, MsgBoxStyle), "هشدار")
        End If
        If PublicVariables.AppUserSettings_.VocalAlarmIfNotFoundGood = True Then
            Try
                ' The sound plays in the background so scanning can continue. If Play throws, the
                ' empty Catch swallows the error and the box is not cleared.
                My.Computer.Audio.Play(Application.StartupPath + "\AppFiles\Sounds\BarcodeAlarm.WAV", AudioPlayMode.Background)
                txtSearchBarcode.Text = ""
            Catch ex As Exception
            End Try
        End If

    End Sub

    '-------------------------------------------------------------------------------------------
    Private Sub Set_AutoComplete_Sourse()
        Try
            ' When auto-complete is on, descriptions already stored in ShiftDocH are offered as
            ' suggestions in txtRowDesc.
            If PublicVariables.AppSettings_.IsAutoCompleteActive = True Then
                Dim i As Integer
                Dim DT As New DataTable

                DT = Functions.Get_AutoComplete("RowDesc", "ShiftDocH", "")
                Dim AttendanceWC As New AutoCompleteStringCollection

                For i = 0 To DT.Rows.Count - 1
                    AttendanceWC.Add(DT.Rows(i).Item(0).ToString)
                Next

                With Me.txtRowDesc
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = AttendanceWC
                End With
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Sub Set_AutoComplete_Sourse()", Err.Description)
            Exit Sub
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------

#End Region

    '***********************************************************************
    '*                       DML  Public                                   *
    '***********************************************************************

    'Create_TempTable_ShiftDocD
    '-------------------------------------------------------------------------------------------

    Private Function Create_TempTable_ShiftDocD() As Boolean

        Dim cmd As New SqlCommand
        Dim sql As String

        Create_TempTable_ShiftDocD = False
        Try

            sql = ""
            ' Session-local table for the lines being edited. Its identity RowID is what the grid
            ' uses to find, update and delete lines. CalculatedQuantity holds the quantity
            ' converted to the good's main unit. The table disappears when cn_Temp's session ends.
            sql += "CREATE TABLE #ShiftDocD" & vbNewLine
            sql += "(" & vbNewLine
            sql += "[RowID] int primary key IDENTITY(1,1) NOT NULL," & vbNewLine
            sql += "[Good_ID] [int] NOT NULL," & vbNewLine
            sql += "[MeasureUnit_ID] [int] NULL," & vbNewLine
            sql += "[Main_MeasureUnit_ID] [int] NULL," & vbNewLine
            sql += "[Quantity] float not NULL," & vbNewLine
            sql += "[CalculatedQuantity] float not NULL," & vbNewLine
            sql += "[RowDesc] [nvarchar](500) NULL" & vbNewLine
            sql += ")" & vbNewLine
            sql += "" & vbNewLine


            With cmd
                .Connection = cn_Temp
                .CommandType = CommandType.Text
                .CommandText = sql
            End With

            ' Fails if #ShiftDocD already exists in this session. SQL errors are shown and the
            ' function returns False.
            cmd.ExecuteNonQuery()
            Create_TempTable_ShiftDocD = True

        Catch ex As SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
            Exit Function
        Finally
            cmd = Nothing
        End Try

    End Function

    '-------------------------------------------------------------------------------------------

    'Select_All_TempShiftDocD
    '-------------------------------------------------------------------------------------------

    Private Function Select_All_TempShiftDocD() As DataTable

        Dim DS As New DataSet, cmd As New SqlCommand, sql As String, da As New SqlDataAdapter

        Try

            sql = ""
            ' Adds the code and names of the good and both measure units through LEFT JOINs, so a
            ' line still appears if a referenced row is missing. Ordering by RowID keeps lines in
            ' the order they were entered.
            sql += "SELECT A.*" & vbNewLine
            sql += ",G.RowCode AS Good_ID_C" & vbNewLine
            sql += ",G.RowName AS Good_ID_N" & vbNewLine
            sql += ",G.RowNameEN AS Good_ID_N_EN" & vbNewLine
            sql += ",MU1.RowName AS MeasureUnit_ID_N" & vbNewLine
            sql += ",MU2.RowName AS Main_MeasureUnit_ID_N" & vbNewLine
            sql += "FROM #ShiftDocD A" & vbNewLine
            sql += "LEFT JOIN Good G ON A.Good_ID = G.RowID" & vbNewLine
            sql += "LEFT JOIN MeasureUnit MU1 ON A.MeasureUnit_ID = MU1.RowID" & vbNewLine
            sql += "LEFT JOIN MeasureUnit MU2 ON A.Main_MeasureUnit_ID = MU2.RowID" & vbNewLine
            sql += "ORDER BY A.RowID ASC" & vbNewLine
            sql += "" & vbNewLine
            sql += "" & vbNewLine

            Dim str_AllSql As String
            str_AllSql = ""
            ' The READ UNCOMMITTED prefix lets the joined reads proceed without waiting on locks
            ' held by other sessions.
            str_AllSql += " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " & vbNewLine
            str_AllSql += sql & vbNewLine
            str_AllSql += "" & vbNewLine


            With cmd
                .Connection = cn_Temp
                .CommandType = CommandType.Text
                .CommandText = str_AllSql
            End With

            da.SelectCommand = cmd
            da.Fill(DS)

        Catch ex As SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
            Exit Function
        Finally
            cmd.Dispose() : cmd = Nothing
            da.Dispose() : da = Nothing
        End Try

        ' On an SqlException the function exits before reaching this line and returns Nothing.
        Return DS.Tables(0)

    End Function

    '-------------------------------------------------------------------------------------------


    Private Function Insert_TempShiftDocD(ByVal Good_ID_ As Int64, ByVal MeasureUnit_ID_ As Object _
    , ByVal Main_MeasureUnit_ID_ As Object, ByVal Quantity_ As Decimal _
    , ByVal CalculatedQuantity_ As Decimal, ByVal RowDesc_ As String) As Boolean

        Dim cmd As New SqlCommand, F(5) As Object, V(5) As Object, i As Integer

        Insert_TempShiftDocD = False

        Try
            ' Negative unit IDs, such as the -1 used for "not found", are stored as NULL.
            If MeasureUnit_ID_ < 0 Then MeasureUnit_ID_ = DBNull.Value
            If Main_MeasureUnit_ID_ < 0 Then Main_MeasureUnit_ID_ = DBNull.Value

            F(0) = "Good_ID" : V(0) = Good_ID_
            F(1) = "MeasureUnit_ID" : V(1) = MeasureUnit_ID_
            F(2) = "Main_MeasureUnit_ID" : V(2) = Main_MeasureUnit_ID_
            F(3) = "Quantity" : V(3) = Quantity_
            F(4) = "CalculatedQuantity" : V(4) = CalculatedQuantity_
            F(5) = "RowDesc" : V(5) = RowDesc_

            ' Build_Insert_Command builds the INSERT from the parallel field and value arrays. The
            ' result is True only when a row was inserted.
            cmd = AmirLibrary.AmirSQL.SQL_Builder.Build_Insert_Command("#ShiftDocD", F, V)

            With cmd
                .Connection = cn_Temp
                i = cmd.ExecuteNonQuery
                If i > 0 Then Insert_TempShiftDocD = True
            End With

        Catch ex As SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
            Exit Function
        Finally
            cmd = Nothing
        End Try

    End Function


    '-------------------------------------------------------------------------------------------

    Private Function Delete_TempShiftDocD(ByVal RowID_ As Int64, ByVal tran_ As SqlTransaction) As Boolean

        Dim cmd As New SqlCommand, f(0) As Object, v(0) As Object, i As Integer
        Delete_TempShiftDocD = False

        Try

            ' Deletes one line by RowID inside the caller's transaction. Returns False when no row
            ' matched or the SQL failed.
            f(0) = "RowID" : v(0) = RowID_

            cmd = AmirLibrary.AmirSQL.SQL_Builder.Build_Delete_Command("#ShiftDocD", f, v)

            With cmd
                .Connection = cn_Temp
                .Transaction = tran_
                i = cmd.ExecuteNonQuery
                If i > 0 Then Delete_TempShiftDocD = True
            End With

        Catch ex As SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            cmd = Nothing
        End Try

    End Function


    '-------------------------------------------------------------------------------------------

    Private Function Update_TempShiftDocD_Quantity(ByVal GridEXRow_ As Janus.Windows.GridEX.GridEXRow) As Boolean

        Dim cmd As New SqlCommand, i As Integer

        Update_TempShiftDocD_Quantity = False
        Try

            Dim Good_ID_ As Int64
            Dim MeasureUnit_ID_ As Int64
            Dim Main_MeasureUnit_ID_ As Int64
            Dim Quantity_ As Decimal
            Dim RowID_ As Int64
            Dim CalculatedQuantity As Decimal


            If IsNothing(GridEXRow_) = True Then Update_TempShiftDocD_Quantity = False : Exit Function


            ' The IDs and quantity are read from the grid row, not from the table, so the row must
            ' already hold the edited value.
            RowID_ = CType(AmirValidation.GetNumericValue(GridEXRow_.Cells("RowID").Value, -1), Int64)
            Good_ID_ = CType(AmirValidation.GetNumericValue(GridEXRow_.Cells("Good_ID").Value, -1), Int64)
            MeasureUnit_ID_ = CType(AmirValidation.GetNumericValue(GridEXRow_.Cells("MeasureUnit_ID").Value, -1), Int64)
            Main_MeasureUnit_ID_ = CType(AmirValidation.GetNumericValue(GridEXRow_.Cells("Main_MeasureUnit_ID").Value, -1), Int64)
            Quantity_ = AmirValidation.GetNumericValue(GridEXRow_.Cells("Quantity").Value, 0)
            ' Quantities are floored at 0, so -1 becomes 0. In the main unit CalculatedQuantity
            ' equals Quantity. For any other unit it is Quantity times the good's transform ratio,
            ' e.g. 3 of a unit with ratio 6 gives 18.
            If Quantity_ < 0 Then Quantity_ = 0
            CalculatedQuantity = Quantity_
            If MeasureUnit_ID_ <> Main_MeasureUnit_ID_ Then
                Dim TB_Ratio As New GoodMeasureUnit
                Dim Ratio As Decimal

                Ratio = AmirLibrary.AmirValidation.GetNumericValue(TB_Ratio.Get_TransformRatio(Good_ID_, MeasureUnit_ID_), 0)
                CalculatedQuantity = Quantity_ * Ratio
                TB_Ratio = Nothing
            End If


            Dim F(1) As Object, V(1) As Object


            F(0) = "Quantity" : V(0) = Quantity_
            F(1) = "CalculatedQuantity" : V(1) = CalculatedQuantity

            ' @RowID limits the update to one line. The result is True only when a row changed.
            cmd = AmirLibrary.AmirSQL.SQL_Builder.Build_Update_Command("#ShiftDocD", F, V, "(RowID = @RowID)")

            With cmd
                .Connection = cn_Temp
                .Parameters.AddWithValue("@RowID", RowID_)
                i = cmd.ExecuteNonQuery
                If i > 0 Then Update_TempShiftDocD_Quantity = True
            End With

        Catch ex As SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
            Exit Function
        Finally
            cmd.Dispose() : cmd = Nothing
        End Try

    End Function

    '-------------------------------------------------------------------------------------------


    Private Function Update_TempShiftDocD_MeasureUnit_ID(ByVal GridEXRow_ As Janus.Windows.GridEX.GridEXRow) As Boolean

        Dim cmd As New SqlCommand, i As Integer

        Update_TempShiftDocD_MeasureUnit_ID = False
        Try

            Dim Good_ID_ As Int64
            Dim MeasureUnit_ID_ As Int64
            Dim Main_MeasureUnit_ID_ As Int64
            Dim Quantity_ As Decimal
            Dim RowID_ As Int64
            Dim CalculatedQuantity As Decimal


            If IsNothing(GridEXRow_) = True Then Update_TempShiftDocD_MeasureUnit_ID = False : Exit Function


            RowID_ = CType(AmirValidation.GetNumericValue(GridEXRow_.Cells("RowID").Value, -1), Int64)
            Good_ID_ = CType(AmirValidation.GetNumericValue(GridEXRow_.Cells("Good_ID").Value, -1), Int64)
            ' The new unit is read from the hidden MeasureUnit_ID cell that the selector just set.
            ' CalculatedQuantity is recomputed with the same ratio rule as for quantity edits, but
            ' without flooring negative quantities.
            MeasureUnit_ID_ = CType(AmirValidation.GetNumericValue(GridEXRow_.Cells("MeasureUnit_ID").Value, -1), Int64)
            Main_MeasureUnit_ID_ = CType(AmirValidation.GetNumericValue(GridEXRow_.Cells("Main_MeasureUnit_ID").Value, -1), Int64)
            Quantity_ = AmirValidation.GetNumericValue(GridEXRow_.Cells("Quantity").Value, 0)
            CalculatedQuantity = Quantity_
            If MeasureUnit_ID_ <> Main_MeasureUnit_ID_ Then
                Dim TB_Ratio As New GoodMeasureUnit
                Dim Ratio As Decimal

                Ratio = AmirLibrary.AmirValidation.GetNumericValue(TB_Ratio.Get_TransformRatio(Good_ID_, MeasureUnit_ID_), 0)
                CalculatedQuantity = Quantity_ * Ratio
                TB_Ratio = Nothing
            End If


            Dim F(1) As Object, V(1) As Object


            F(0) = "MeasureUnit_ID" : V(0) = MeasureUnit_ID_
            F(1) = "CalculatedQuantity" : V(1) = CalculatedQuantity

            cmd = AmirLibrary.AmirSQL.SQL_Builder.Build_Update_Command("#ShiftDocD", F, V, "(RowID = @RowID)")

            With cmd
                .Connection = cn_Temp
                .Parameters.AddWithValue("@RowID", RowID_)
                i = cmd.ExecuteNonQuery
                If i > 0 Then Update_TempShiftDocD_MeasureUnit_ID = True
            End With

        Catch ex As SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
            Exit Function

        Finally
            cmd.Dispose() : cmd = Nothing
        End Try

    End Function

    '-------------------------------------------------------------------------------------------


    Private Function Update_TempShiftDocD_RowDesc(ByVal GridEXRow_ As Janus.Windows.GridEX.GridEXRow) As Boolean

        Dim cmd As New SqlCommand, i As Integer

        Update_TempShiftDocD_RowDesc = False
        Try

            Dim RowID_ As Int64
            Dim RowDesc_ As String

            If IsNothing(GridEXRow_) = True Then Update_TempShiftDocD_RowDesc = False : Exit Function

            RowID_ = CType(AmirValidation.GetNumericValue(GridEXRow_.Cells("RowID").Value, -1), Int64)
            ' Only the note changes here, so no quantity is recalculated.
            RowDesc_ = AmirValidation.GetStringValue(GridEXRow_.Cells("RowDesc").Value, "")

            Dim F(0) As Object, V(0) As Object

            F(0) = "RowDesc" : V(0) = RowDesc_

            cmd = AmirLibrary.AmirSQL.SQL_Builder.Build_Update_Command("#ShiftDocD", F, V, "(RowID = @RowID)")

            With cmd
                .Connection = cn_Temp
                .Parameters.AddWithValue("@RowID", RowID_)
                i = cmd.ExecuteNonQuery
                If i > 0 Then Update_TempShiftDocD_RowDesc = True
            End With

        Catch ex As SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
            Exit Function
        Finally
            cmd.Dispose() : cmd = Nothing
        End Try

    End Function

    '-------------------------------------------------------------------------------------------

    Private Function Insert_INTO_TempShiftDocD_From_ShiftDocD(ByVal ShiftDocH_ID_ As Int64) As Boolean

        Dim cmd As New SqlCommand, sql As String

        Insert_INTO_TempShiftDocD_From_ShiftDocD = False
        Try


            sql = ""
            sql += " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " & vbNewLine
            ' #ShiftDocD is emptied first, so loading twice does not duplicate lines. The copied
            ' lines get new temporary RowIDs, not their ShiftDocD IDs.
            sql += "DELETE FROM [#ShiftDocD]; " & vbNewLine
            sql += "" & vbNewLine

            sql += "INSERT INTO [#ShiftDocD]" & vbNewLine
            sql += "(" & vbNewLine
            sql += "Good_ID,MeasureUnit_ID,Main_MeasureUnit_ID,Quantity,CalculatedQuantity,RowDesc" & vbNewLine
            sql += ")" & vbNewLine
            sql += "SELECT " & vbNewLine
            sql += "A.Good_ID,A.MeasureUnit_ID,A.Main_MeasureUnit_ID,A.Quantity,A.CalculatedQuantity,A.RowDesc" & vbNewLine
            sql += "FROM [ShiftDocD] A" & vbNewLine
            sql += "WHERE (A.ShiftDocH_ID = @ShiftDocH_ID)" & vbNewLine
            sql += "" & vbNewLine


            With cmd
                .Connection = cn_Temp
                .CommandType = CommandType.Text
                .CommandText = sql
                .Parameters.AddWithValue("@ShiftDocH_ID", ShiftDocH_ID_)
            End With
            cmd.ExecuteNonQuery()
            Insert_INTO_TempShiftDocD_From_ShiftDocD = True

        Catch ex As SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
            Exit Function
        Finally
            cmd = Nothing
        End Try

    End Function


    '-------------------------------------------------------------------------------------------
    Private Function Get_CalculatedQuantity_TempShiftDocD(ByVal Good_ID_ As Int64) As Decimal

        Dim cmd As New SqlCommand, sql As String

        Get_CalculatedQuantity_TempShiftDocD = 0
        Try

            sql = ""
            ' Total main-unit quantity of one good across all lines. ISNULL makes it 0 when the
            ' good has no lines.
            sql += "SELECT ISNULL(SUM(A.CalculatedQuantity),0) " & vbNewLine
            sql += "FROM #ShiftDocD A" & vbNewLine
            sql += "WHERE (A.Good_ID = @Good_ID)" & vbNewLine
            sql += "" & vbNewLine
            sql += "" & vbNewLine

            Dim str_AllSql As String
            str_AllSql = ""
            str_AllSql += " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " & vbNewLine
            str_AllSql += sql & vbNewLine
            str_AllSql += "" & vbNewLine


            With cmd
                .Connection = cn_Temp
                .CommandType = CommandType.Text
                .CommandText = str_AllSql
                .Parameters.AddWithValue("@Good_ID", Good_ID_)
            End With
            Get_CalculatedQuantity_TempShiftDocD = AmirLibrary.AmirValidation.GetNumericValue(cmd.ExecuteScalar, 0)

        Catch ex As SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
            Exit Function
        Finally
            cmd.Dispose() : cmd = Nothing
        End Try

    End Function

    '-------------------------------------------------------------------------------------------

    Private Function Insert_INTO_ShiftDocD_From_TempShiftDocD(ByVal tran_ As SqlTransaction, ByVal ShiftDocH_ID_ As Int64) As Boolean

        Dim cmd As New SqlCommand, sql As String

        Insert_INTO_ShiftDocD_From_TempShiftDocD = False
        Try

            Dim FinancialYear_ID_ As Int64
            FinancialYear_ID_ = PublicVariables.CurrentFinancialYear_.RowID
            sql = ""

            '--------------------------------------------------------------------
            sql += "INSERT INTO DeletedRecords (Fix_PublishTables_ID,DeletedRowID) SELECT 26 , RowID FROM ShiftDocD " & vbNewLine
            sql += "WHERE (ShiftDocH_ID = @ShiftDocH_ID) " & vbNewLine
            sql += "" & vbNewLine
            sql += "DELETE FROM [ShiftDocD] WHERE (ShiftDocH_ID = @ShiftDocH_ID)" & vbNewLine
            sql += "" & vbNewLine

            sql += "INSERT INTO [ShiftDocD]" & vbNewLine
            sql += "(" & vbNewLine
            sql += "FinancialYear_ID, ShiftDocH_ID, Good_ID, MeasureUnit_ID, Main_MeasureUnit_ID,Quantity, CalculatedQuantity,RowDesc" & vbNewLine
            sql += ")" & vbNewLine
            sql += "" & vbNewLine


            ' With AutomaticSummurizeWhDocD on, lines with the same good, unit, main unit and note
            ' are merged by summing Quantity and CalculatedQuantity, e.g. lines of 1 and 2 become
            ' one line of 3. Lines whose notes differ stay separate.
            If PublicVariables.AppUserSettings_.AutomaticSummurizeWhDocD = False Then
                sql += "SELECT " & vbNewLine
                sql += "@FinancialYear_ID,@ShiftDocH_ID,Good_ID, MeasureUnit_ID, Main_MeasureUnit_ID,Quantity,CalculatedQuantity,RowDesc" & vbNewLine
                sql += "FROM [#ShiftDocD]" & vbNewLine
                sql += "" & vbNewLine
            Else
                sql += "SELECT " & vbNewLine
                sql += "@FinancialYear_ID,@ShiftDocH_ID,Good_ID, MeasureUnit_ID, Main_MeasureUnit_ID,SUM(Quantity),SUM(CalculatedQuantity),RowDesc" & vbNewLine
                sql += "FROM [#ShiftDocD]" & vbNewLine
                sql += "GROUP BY Good_ID,MeasureUnit_ID,Main_MeasureUnit_ID,RowDesc" & vbNewLine
                sql += "" & vbNewLine
            End If

            sql += "" & vbNewLine

            With cmd
                .Connection = cn_Temp
                ' Must run under tran_, because cn_Temp has an open transaction and the copy has
                ' to roll back together with the header.
                .Transaction = tran_
                .CommandType = CommandType.Text
                .CommandText = sql
                .Parameters.AddWithValue("@ShiftDocH_ID", ShiftDocH_ID_)
                .Parameters.AddWithValue("@FinancialYear_ID", FinancialYear_ID_)
            End With

            cmd.ExecuteNonQuery()
            Insert_INTO_ShiftDocD_From_TempShiftDocD = True

        Catch ex As SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            cmd = Nothing
        End Try

    End Function
    '-------------------------------------------------------------------------------------------
#Region "Settings"
    Private Sub LoadSettings()

        Try
            ' Applies the shared alternating-colour style, then the saved form size, then this
            ' user's stored grid layout, using the same table name as btnSaveSettings.
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ClsGeneral.SetDatagridviewStyle(GridEX1)

            Me.Size = Settings_FrmNewShiftDoc.Default.FormSize
            Dim TableName As String = ""
            TableName = Me.Name + PublicVariables.CurrentUserInfo_.RowID.ToString
            JanusGridEX.GridStructure_From_DataBase(PublicVariables.CnString, TableName, Me.GridEX1)
            JanusGridEX.GridProperties_From_DataBase(PublicVariables.CnString, TableName, Me.GridEX1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub LoadSettings()", Err.Description)
            Exit Sub
        End Try

    End Sub

    '-------------------------------------------------------------------------------------------

    Private Sub SaveSettings()
        Try
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Sub SaveSettings()", Err.Description)
            Exit Sub
        End Try

    End Sub

    '-------------------------------------------------------------------------------------------

#End Region

    '-------------------------------------------------------------------------------------------
    Private Sub SetUserAccess()
        Try
            ' Stock figures in the goods selector are shown only when the user passes access check
            ' 8009.
            Uc_GoodSelector1.IsShowStock = Functions.IsAccess(8009, False)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub SetUserAccess()", Err.Description)
            Exit Sub
        End Try
    End Sub

    Public Sub LoadProductSettings()
        Try
            ' Only one product setting swaps the button images. The other settings keep the
            ' designer images.
            Select Case PublicVariables.ProductName_

                Case Enums.ProductName.NotSepecified
                Case Enums.ProductName.NasimNegar

                Case Enums.ProductName.Chortakeh
                    Me.btnNewInvoice.Image = My.Resources.btnNewImage
                    Me.btnEditInvoices.Image = My.Resources.btnEditImage
                    Me.btnNewGood.Image = My.Resources.MelvetiaSkin_NewGood
                    Me.btnSaveAndNew.Image = My.Resources.MelvetiaSkin_Save1
                    Me.btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    Me.btnExit.Image = My.Resources.MelvetiaSkin_Exit3

            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Sub LoadProductSettings()", Err.Description)
            Exit Sub
        End Try
    End Sub

End Class
