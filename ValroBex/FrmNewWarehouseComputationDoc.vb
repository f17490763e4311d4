' Builds and edits a warehouse stock-count document by collecting its lines in a session-local
' temporary table and then posting them to the stored detail table. The form opens one
' SqlConnection, cn_Temp, and creates #WarehouseComputationDocD on it, so any code that reads or
' writes the line items must run on that same connection. Barcode scans, grid edits and deletes
' change only the temp table. Each change recomputes the difference between the counted quantity
' and the recorded stock, and the grid is then refreshed. Saving validates the header, then in one
' transaction writes the header and the detail lines. It also writes an output warehouse document
' and an input warehouse document, which move each good's stock up or down to the counted amount.
Imports AmirLibrary
Imports AmirLibrary.FarsiDate
Imports SR_DatabaseLayer
Imports SR_DatabaseLayer.Salesroom
Imports SR_Common
Imports SR_Common.Enums
Imports System.Data.SqlClient
Imports AmirLibrary.AmirValidation

Public Class FrmNewWarehouseComputationDoc
#Region "Creator"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        LoadProductSettings()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Changes only button images, and only for the Chortke product; the None and CMS cases keep
    ''' the designer images. It runs from the constructor, before Load, so it cannot rely on
    ''' anything FormLoadEvents sets up.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.None
                Case Enums.ProductName.CMS
                Case Enums.ProductName.Chortke
                    btnNewInvoice.Image = My.Resources.btnNewImage
                    btnEditInvoices.Image = My.Resources.btnEditImage
                    btnSaveAndNew.Image = My.Resources.MelvetiaSkin_Save1
                    btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    btnExit.Image = My.Resources.MelvetiaSkin_Exit3
            End Select

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmNewWarehouseComputationDoc\Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
#End Region

#Region "Class Variables"
    ''' <summary>
    ''' Prefix for the method path passed to ErrorLog.WriteLog, so each logged error names the
    ''' routine it came from.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewWarehouseComputationDoc\"
    ''' <summary>
    ''' Set by the caller before Show. New_ builds a fresh document, Edit_ loads and re-posts an
    ''' existing one, and Show_ is read-only. FormLoadEvents, SaveData and the barcode and delete
    ''' paths all branch on it.
    ''' </summary>
    Public FormMode_ As SR_Common.Enums.FrmNewEditModes = FrmNewEditModes.New_
    ''' <summary>
    ''' Header RowID of the document being edited or shown. In New_ mode it stays -1, and
    ''' Validating_ passes it to IsUnique_DocNo in both modes. UPDATE_ uses it as the header to
    ''' re-post.
    ''' </summary>
    Public RowID_ As Int64 = -1
    ''' <summary>
    ''' Set by INSERT_ to the new header's RowID, or -1 if the lookup failed, for use after a save
    ''' with printing.
    ''' </summary>
    Public LastInserted_RowID_ForPrint_ As Int64 = -1
    ''' <summary>
    ''' The form that opened this one. After a save, SaveData refreshes it only when it is a visible
    ''' FrmSelectWarehouseComputationDocH.
    ''' </summary>
    Public CalledForm_ As Form = Nothing

    ''' <summary>
    ''' The single connection that owns the #WarehouseComputationDocD temp table and every
    ''' transaction in this form. Opened in FormLoadEvents, reopened in CLEAR_DATA_, closed on
    ''' FormClosing.
    ''' </summary>
    Dim cn_Temp As SqlClient.SqlConnection
    ''' <summary>
    ''' RowID of the temp-table row that was current before the last grid refresh. Fill_Grid uses it
    ''' to put the cursor back on that row.
    ''' </summary>
    Dim current_RowID As Int64 = -1
    Dim dt_ As New DataTable
#End Region

#Region "Form/Back Buttons"
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub

#End Region

#Region "Save Buttons"
    Private Sub btnSaveAndNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndNew.Click
        SaveData(False, False)
    End Sub

    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        SaveData(True, False)
    End Sub

    ''' <summary>
    ''' Print first saves the document. A new document stays open for the next entry, while an
    ''' edited one is closed after saving. In Show_ mode nothing is saved.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Select Case FormMode_
            Case FrmNewEditModes.New_
                SaveData(False, True)
            Case FrmNewEditModes.Edit_
                SaveData(True, True)
            Case FrmNewEditModes.Show_
        End Select
    End Sub
#End Region

#Region "From/Textbox/Grid KeyDown"
    ''' <summary>
    ''' Closing cn_Temp ends the database session, which also discards the #WarehouseComputationDocD
    ''' rows that were never saved.
    ''' </summary>
    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If cn_Temp.State = ConnectionState.Open Then
                cn_Temp.Close()
                cn_Temp = Nothing
            End If
            SaveSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts reuse the button handlers through PerformClick, so disabled or hidden
    ''' buttons keep their own behaviour: Esc exits, F2 saves and starts a new document, F3 saves
    ''' and closes, and F7 prints.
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
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            FormLoadEvents()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Enter in these text boxes is swallowed and replaced by a Tab, so Enter moves focus to the
    ''' next control instead of triggering anything else.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles _
    txtDocNo.KeyDown, _
    txtRowDesc.KeyDown
        Select Case e.KeyCode
            Case Keys.Return
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub

    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
    End Sub

    ''' <summary>
    ''' Home and End jump to the first or last line. The RowCount check avoids moving in an empty
    ''' grid.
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
    ''' Only edits to the Quantity and RowDesc columns are written back to the temp table. A
    ''' quantity change also recomputes the derived columns, so the grid is reloaded to show them. A
    ''' description change needs no reload. Focus then goes back to the barcode box for the next
    ''' scan.
    ''' </summary>
    Private Sub GridEX1_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.CellUpdated
        Dim intNewIndex_ As Integer = e.Column.Index
        Select Case intNewIndex_
            Case GridEX1.CurrentTable.Columns("Quantity").Index
                If Update_TempWarehouseComputationDocD_Quantity(GridEX1.CurrentRow) = True Then
                    Fill_Grid()
                    txtSearchBarcode.Focus()
                End If
            Case GridEX1.CurrentTable.Columns("RowDesc").Index
                If Update_TempWarehouseComputationDocD_RowDesc(GridEX1.CurrentRow) = True Then
                    txtSearchBarcode.Focus()
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Opens a picker for the line's unit of measure, but only when the grid has a valid current
    ''' row. The chosen unit is written into the MeasureUnit_ID cell and then saved with recomputed
    ''' quantities.
    ''' </summary>
    Private Sub GridEX1_ColumnButtonClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
        If GridEX1.RowCount = 0 Then
            Exit Sub
        End If
        If IsNothing(GridEX1.CurrentRow) = True Then
            Exit Sub
        End If
        If GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If
        Dim _RowID As Int64, _Where_ As String, frm_ As MelriRia.FrmForienKeySelector


        Select Case e.Column.Index
            Case GridEX1.CurrentTable.Columns("MeasureUnit_ID_N").Index
                _RowID = AmirValidation.GetNumericValue(GridEX1.CurrentRow.Cells("Good_ID").Value, -1)
                _Where_ = "(1=1)" + vbCrLf
                _Where_ += "AND (IsActive = 1)" + vbCrLf
                ' Limits the picker to active units linked to this good in GoodMeasureUnit, plus
                ' the good's main unit from Good. The main unit is always offered even when it has
                ' no GoodMeasureUnit row. _RowID here holds the line's Good_ID.
                _Where_ += "AND (RowID IN(SELECT A.MeasureUnit_ID FROM GoodMeasureUnit A WHERE (A.Good_ID = " + _RowID.ToString + ") AND (A.IsActive = 1) UNION SELECT Main_MeasureUnit_ID FROM Good G WHERE G.RowID = " + _RowID.ToString + "))" + vbCrLf
                frm_ = New MelriRia.FrmForienKeySelector
                With frm_
                    .ConnectionString = PublicVariables.CnString
                    .TableName = "MeasureUnit"
                    .FieldCode = "RowName"
                    .FieldDesc = "RowName"
                    .FieldDescCaption = "نام واحد اندازه گیری"
                    .FieldId = "RowID"
                    .OrderByField = "RowID"
                    .OrderByMode = MelriRia.FrmForienKeySelector.OrderByClause.ASC
                    .WhereClause = _Where_
                    .TopMost = Me.TopMost
                    .ShowDialog()
                    ' A ReturnId of zero or less is treated as a cancelled dialog, and the line is
                    ' left unchanged.
                    If .ReturnId > 0 Then
                        GridEX1.CurrentRow.Cells("MeasureUnit_ID").Value = .ReturnId
                        If Update_TempWarehouseComputationDocD_MeasureUnit_ID(GridEX1.CurrentRow) = True Then
                            Fill_Grid()
                            txtSearchBarcode.Focus()
                        End If
                    End If
                End With
        End Select
    End Sub
#End Region

#Region "Form Menu Buttons Command Button Click"
    ''' <summary>
    ''' Opens a second, independent entry form. It is placed as an owned window or an MDI child
    ''' according to AppFormsViewMode.
    ''' </summary>
    Private Sub btnNewInvoice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewInvoice.Click
        Dim frm As New FrmNewWarehouseComputationDoc
        With frm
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
            ' Runs after Show, so it overwrites the number that the new form's own Load generated.
            ' It proposes this form's number plus one; for example "105" becomes "106", and text
            ' that is not a number gives -1 + 1 = 0.
            .txtDocNo.Text = (GetNumericValue(txtDocNo.Text, -1) + 1).ToString
        End With

    End Sub

    Private Sub btnEditInvoices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditInvoices.Click
        Dim frm As New FrmSelectWarehouseComputationDocH
        With frm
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

    Private Sub btnNewGood_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewGood.Click
        Dim frm As New FrmNewGood
        With frm
            .CalledForm_ = Me
            If My.Settings.IsFormOwnerActive = True Then
                .Owner = Me
            End If
            .Show()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Edits the good on the current line. FrmNewGood receives this form as CalledForm_ and the
    ''' line's Good_ID as its RowID_.
    ''' </summary>
    Private Sub btnEditGood_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditGood.Click
        If GridEX1.RowCount = 0 Then
            Exit Sub
        End If
        If IsNothing(GridEX1.CurrentRow) = True Then
            Exit Sub
        End If
        If GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If
        Dim frm As New FrmNewGood
        With frm
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.Edit_
            .RowID_ = GetNumericValue(GridEX1.CurrentRow.Cells("Good_ID").Value, -1)

            If My.Settings.IsFormOwnerActive = True Then
                .Owner = Me
            End If
            .Show()
            .Focus()
        End With
    End Sub
#End Region

#Region "Command Buttons Method"
    Private Sub btnNewDocNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNewDocNo.Click
        Show_NewDocNo()
    End Sub

    ''' <summary>
    ''' Entering the barcode box always empties it. The + and - keypad shortcuts below depend on
    ''' this, since they only act while the box is empty.
    ''' </summary>
    Private Sub txtSearchBarcode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearchBarcode.GotFocus
        txtSearchBarcode.Text = ""
    End Sub

    ''' <summary>
    ''' Enter looks up the typed barcode and adds one unit of that good. The keypad + and - keys
    ''' change the current line's quantity by one, and F4 jumps to the Quantity cell for direct
    ''' typing. The last three act only while the barcode box is empty, so these keys can still be
    ''' typed as part of a barcode.
    ''' </summary>
    Private Sub txtSearchBarcode_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearchBarcode.KeyDown
        Dim KalaBarCode_ As String, Quantity_ As Decimal, Input_Quantity_ As Decimal, Output_Quantity_ As Decimal
        Select Case e.KeyCode
            Case Keys.Return
                e.Handled = True
                e.SuppressKeyPress = True
                KalaBarCode_ = txtSearchBarcode.Text
                Quantity_ = 1
                If KalaBarCode_.Trim = "" Then
                    Exit Sub
                End If
                FastInsertKala_via_Barcode(KalaBarCode_, Quantity_)

            ' Adds one to the current line's quantity and then saves it, which also recomputes the
            ' stock difference. For example, 4 becomes 5.
            Case Keys.Add
                If GridEX1.RowCount > 0 Then
                    If Not IsNothing(GridEX1.CurrentRow) Then
                        If GridEX1.CurrentRow.RowIndex >= 0 Then
                            If txtSearchBarcode.Text.Length = 0 Then
                                e.Handled = True
                                e.SuppressKeyPress = True
                                Input_Quantity_ = AmirValidation.GetNumericValue(GridEX1.CurrentRow.Cells("Quantity").Value, 0)
                                Input_Quantity_ += 1
                                GridEX1.CurrentRow.Cells("Quantity").Value = Input_Quantity_
                                If Update_TempWarehouseComputationDocD_Quantity(GridEX1.CurrentRow) = True Then
                                    Fill_Grid()
                                End If

                            End If
                        End If
                    End If
                End If

            ' Subtracts one from the current line's quantity.
            ' Update_TempWarehouseComputationDocD_Quantity clamps negatives, so pressing - on a
            ' quantity of 0 writes -1 into the cell but stores 0.
            Case Keys.Subtract
                If GridEX1.RowCount > 0 Then
                    If Not IsNothing(GridEX1.CurrentRow) Then
                        If GridEX1.CurrentRow.RowIndex >= 0 Then
                            If txtSearchBarcode.Text.Length = 0 Then
                                e.Handled = True
                                e.SuppressKeyPress = True
                                Output_Quantity_ = AmirValidation.GetNumericValue(GridEX1.CurrentRow.Cells("Quantity").Value, 0)
                                Output_Quantity_ -= 1
                                GridEX1.CurrentRow.Cells("Quantity").Value = Output_Quantity_
                                If Update_TempWarehouseComputationDocD_Quantity(GridEX1.CurrentRow) = True Then
                                    Fill_Grid()
                                End If
                            End If
                        End If
                    End If
                End If
            Case Keys.F4
                If GridEX1.RowCount > 0 Then
                    If Not IsNothing(GridEX1.CurrentRow) Then
                        If GridEX1.CurrentRow.RowIndex >= 0 Then
                            If txtSearchBarcode.Text.Length = 0 Then
                                e.Handled = True
                                e.SuppressKeyPress = True
                                GridEX1.CurrentColumn = GridEX1.CurrentTable.Columns("Quantity")
                                GridEX1.Focus()
                            End If
                        End If
                    End If
                End If


        End Select
    End Sub

    ''' <summary>
    ''' Adds every row index to the grid selection, ready for btnDelete. The button is disabled
    ''' during the loop, and errors are silently ignored.
    ''' </summary>
    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        Dim i As Integer
        Try
            btnSelectAll.Enabled = False
            For i = 0 To GridEX1.RowCount - 1
                GridEX1.SelectedItems.Add(i)
            Next
        Catch ex As Exception

        Finally
            btnSelectAll.Enabled = True
        End Try
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        DeleteRecord()
    End Sub

    Private Sub btnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettings.Click
        btnSettings.Expanded = True
    End Sub

    Private Sub btnChangeFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChangeFont.Click
        ClsGeneral.Change_Font(GridEX1)
    End Sub

    ''' <summary>
    ''' Saves the window size and the grid layout. The layout is stored in the database under the
    ''' form name plus the current user's RowID, so each user keeps their own layout.
    ''' </summary>
    Private Sub btnSaveSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveSettings.Click
        Try
            'Save_Size
            Settings_FrmNewWarehouseComputationDoc.Default.FormSize = Me.Size
            Settings_FrmNewWarehouseComputationDoc.Default.Save()

            'Save_Grid_Structure
            Dim JanusGridName As String = ""

            JanusGridName = Me.Name + PublicVariables.CurrentUserInfo_.RowID.ToString

            JanusGridEX.Save_GridStructure(PublicVariables.CnString, JanusGridName, GridEX1)
            JanusGridEX.Save_Properties(PublicVariables.CnString, JanusGridName, GridEX1)
            Msg.Info("تغییرات با موفقیت ذخیره شد", "توجه")
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' After confirmation, stores MinimumSize as the form size and deletes this user's saved grid
    ''' schema and properties. It then reloads the layout from the database, which now has no saved
    ''' entry for this key.
    ''' </summary>
    Private Sub btnResetSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnResetSettings.Click
        Try
            If Msg.Delete("آیا تنظیمات به حالت پیش فرض برگردانده شوند", "تائید حذف") = MsgBoxResult.No Then
                Exit Sub
            End If

            'Save_Size
            Settings_FrmNewWarehouseComputationDoc.Default.FormSize = Me.MinimumSize
            Settings_FrmNewWarehouseComputationDoc.Default.Save()

            'Save_Grid_Structure
            Dim JanusGridName As String = ""

            JanusGridName = Me.Name + PublicVariables.CurrentUserInfo_.RowID.ToString

            JanusGridEX.Delete_OneSchemaProperties(PublicVariables.CnString, JanusGridName)
            JanusGridEX.Delete_OneSchema(PublicVariables.CnString, JanusGridName)

            JanusGridEX.GridStructure_From_DataBase(PublicVariables.CnString, JanusGridName, GridEX1)
            JanusGridEX.GridProperties_From_DataBase(PublicVariables.CnString, JanusGridName, GridEX1)

            Msg.Info("تنظیمات پیش فرض با موفقیت بازیابی شد" + vbCrLf + _
                     "جهت مشاهده وضعیت جدید فرم را یکبار ببندید", "توجه")

        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnShowFieldChooser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowFieldChooser.Click
        GridEX1.ShowFieldChooser(Me, "نمایش ستونهای مخفی")
    End Sub

    ''' <summary>
    ''' The good selector only fills the barcode box. The line is added when the user then presses
    ''' Enter in that box.
    ''' </summary>
    Private Sub Uc_GoodSelector1_AfterKalaSelecte() Handles Uc_GoodSelector1.AfterKalaSelecte
        txtSearchBarcode.Text = Uc_GoodSelector1.ReturnBarCode
    End Sub

    ''' <summary>
    ''' Gives the good selector the chosen warehouse. A missing or non-numeric value becomes -1.
    ''' </summary>
    Private Sub cboWarehouse_ID_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboWarehouse_ID.SelectedIndexChanged
        Try
            Uc_GoodSelector1.Warehouse_ID = CType(GetNumericValue(cboWarehouse_ID.SelectedValue, -1), Int64)
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Save Method"
    ''' <summary>
    ''' Validates, then inserts or updates inside the posting transaction. If either step fails, the
    ''' form stays as it is. After a successful save it closes or clears for the next document, then
    ''' refreshes the calling list form if that form is still visible.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean, ByVal IsPrint_ As Boolean)
        If Validating_() = False Then
            Exit Sub
        End If
        Select Case FormMode_
            Case FrmNewEditModes.New_
                If INSERT_() = False Then
                    Exit Sub
                End If
                If IsPrint_ = True Then
                End If
            Case FrmNewEditModes.Edit_
                If UPDATE_() = False Then
                    Exit Sub
                End If
        End Select
        ' CLEAR_DATA_ keeps the date and the warehouse selection, so several documents can be
        ' entered in a row with the same settings.
        If IsCloseAfterSave_ = True Then
            Me.Close()
        Else
            CLEAR_DATA_()
        End If
        ' In Edit_ mode the list form is searched for RowID_ after its grid reloads, so its cursor
        ' comes back to the edited document.
        If Not IsNothing(CalledForm_) Then
            If TypeOf CalledForm_ Is FrmSelectWarehouseComputationDocH Then
                Dim ActiveForm_ As FrmSelectWarehouseComputationDocH = CType(CalledForm_, FrmSelectWarehouseComputationDocH)
                If ActiveForm_.Visible = True Then
                    ActiveForm_.Fill_Grid()
                    If FormMode_ = FrmNewEditModes.Edit_ Then
                        ActiveForm_.GridEX1.Find(ActiveForm_.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, RowID_, -1, 1)
                    End If
                End If
            End If
        End If
    End Sub

    'Validating Methods
    Private Function Validating_() As Boolean
        ' Trims the header fields as it checks them, so the values that are later saved are the
        ' trimmed ones. The checks run in order and stop at the first failure, with an error
        ' message and focus on the offending control.
        Dim obj As New SR_DatabaseLayer.Salesroom.WarehouseComputationDocH
        txtDocNo.Text = txtDocNo.Text.Trim
        txtRowDesc.Text = AmirValidation.GetRemoveExtraBlank(txtRowDesc.Text.Trim)

        'Controll For Demo
        If FormMode_ = Enums.FrmNewEditModes.New_ Then
            ' In a demo build, a new document is refused once the WarehouseComputationDocH table
            ' already holds 20 or more rows.
            If EXE_ = Enums.EXE.Demo Then
                Dim strCondition_ As String = " "
                If Functions.Get_RowCount("WarehouseComputationDocH", strCondition_) >= 20 Then
                    Msg.Info("کاربر گرامی بدلیل محدودیت نسخه دمو ، امکان ادامه این عملیات وجود ندارد" + vbCrLf + _
                                  "جهت تهیه نسخه اصلی نرم افزار با شرکت تولید کننده نرم افزار تماس بگیرید" + vbCrLf + vbCrLf, "توجه")
                    Return False
                End If
            End If
        End If

        'Controlling Inputs
        If cboWarehouse_ID.SelectedIndex < 0 Then
            Msg.Err("انبار انتخاب نشده است", "خطا")
            cboWarehouse_ID.Focus()
            Return False
        End If

        ' The document number must be numeric and greater than zero. For example, "0", "-3" and
        ' "12a" are all rejected.
        If IsNumeric(txtDocNo.Text) = False Then
            Msg.Err("شماره صحیح نمی باشد", "خطا")
            txtDocNo.Focus()
            Return False
        Else
            If CDbl(txtDocNo.Text) <= 0 Then
                Msg.Err("شماره صحیح نمی باشد", "خطا")
                txtDocNo.Focus()
                Return False
            End If
        End If
        ' The uniqueness check is scoped to the current financial year and excludes RowID_, so an
        ' edited document does not clash with its own number.
        If obj.IsUnique_DocNo(txtDocNo.Text, CurrentFinancialYear_.RowID, RowID_) = False Then
            Msg.Err("شماره تکراری می باشد", "خطا")
            txtDocNo.Focus()
            Return False
        End If


        ' Test_Date returns an empty string for a valid date. Otherwise its text is shown as the
        ' error message.
        If Test_Date(ucFDate.Value) <> "" Then
            Msg.Err(Test_Date(ucFDate.Value), "خطا")
            ucFDate.Focus()
            Return False
        End If

        ' A document must have at least one line. Only rows already shown in the grid count.
        If GridEX1.RowCount = 0 Then
            Msg.Err("هیچ اقلامی ثبت نشده است ، ادامه عملیات ممکن نیست", "خطا")
            txtSearchBarcode.Focus()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Posts a new document in one transaction on cn_Temp, so every step commits together or rolls
    ''' back together. The steps are: the header; the detail lines copied from the temp table; an
    ''' output warehouse document for the decreases, its lines and the stock update; and an input
    ''' warehouse document for the increases, its lines and the stock update.
    ''' </summary>
    Private Function INSERT_() As Boolean
        Dim Return_ As Boolean = True
        ' Create a SqlTransaction.
        Dim trans As SqlTransaction = cn_Temp.BeginTransaction
        ' Every failure sets Return_ to False and leaves with Exit Try. The Finally block then
        ' decides between commit and rollback, and an exception takes the same path through Catch.
        Try
            'insert WarehouseComputationDocH
            Dim objWarehouseComputationDocH As New WarehouseComputationDocH(trans, cn_Temp)
            If objWarehouseComputationDocH.Insert_(CLng(cboWarehouse_ID.SelectedValue), txtDocNo.Text, ucFDate.Value, txtRowDesc.Text) = False Then
                Return_ = False
                Exit Try
            End If


            'insert WarehouseComputationDocD
            Dim WarehouseComputationDocH_ID_ As Int64 = objWarehouseComputationDocH.Get_RowID(txtDocNo.Text)
            LastInserted_RowID_ForPrint_ = WarehouseComputationDocH_ID_
            ' The header's RowID is read back by its document number inside the same transaction.
            ' The detail and warehouse documents all link to that ID.
            If WarehouseComputationDocH_ID_ = -1 Then
                Return_ = False
                Exit Try
            End If

            ' Clears any existing lines for this header and copies the whole temp table into
            ' WarehouseComputationDocD under the new header ID.
            If Insert_INTO_WarehouseComputationDocD_From_TempWarehouseComputationDocD(trans, WarehouseComputationDocH_ID_) = False Then
                Return_ = False
                Exit Try
            End If

            'insert WhdocH and WhDocD for decrease stock because of WarehouseComputationDocD in this warehouse
            Dim objWhDoch As New WhDocH(trans, cn_Temp)
            ' A new number is generated for each warehouse document type before its header is
            ' inserted. The header is then found again by that number and type, to get its RowID.
            Dim New_DocCode_1 As Double = objWhDoch.Get_New_DocNo(Fix_WhDocType2.ComputationDecrease)
            If objWhDoch.Insert_4(Fix_WhDocType1.Output, Fix_WhDocType2.ComputationDecrease, CType(cboWarehouse_ID.SelectedValue, Int16), New_DocCode_1, ucFDate.Value, "", 0, WarehouseComputationDocH_ID_, True) = False Then
                Return_ = False
                Exit Try
            End If


            Dim WhDocH_ID_1 As Int64 = objWhDoch.Get_RowID(New_DocCode_1, Fix_WhDocType2.ComputationDecrease)
            If WhDocH_ID_1 = -1 Then
                Return_ = False
                Exit Try
            End If

            ' Insert_5 fills the decrease document's lines and Insert_6 fills the increase
            ' document's lines, both from the computation lines of this header. The stock update
            ' that follows each one applies that document's quantities as an output or an input.
            Dim objWhDocD As New WhDocD(trans, cn_Temp)
            If objWhDocD.Insert_5(WhDocH_ID_1, WarehouseComputationDocH_ID_) = False Then
                Return_ = False
                Exit Try
            End If

            'Update Stock in goodWarehouse
            If objWhDocD.Update_Stock_In_GoodWarehouse_After_Insert_WhDoc(WhDocH_ID_1, Fix_WhDocType1.Output) = False Then
                Return_ = False
                Exit Try
            End If

            'insert WhdocH and WhDocD for increase stock because of WarehouseComputationDocD in this warehouse
            Dim New_DocCode_2 As Double = objWhDoch.Get_New_DocNo(Fix_WhDocType2.ComputationIncrease)
            If objWhDoch.Insert_4(Fix_WhDocType1.Input, Fix_WhDocType2.ComputationIncrease, CType(cboWarehouse_ID.SelectedValue, Int16), New_DocCode_2, ucFDate.Value, "", 0, WarehouseComputationDocH_ID_, True) = False Then
                Return_ = False
                Exit Try
            End If


            Dim WhDocH_ID_2 As Int64 = objWhDoch.Get_RowID(New_DocCode_2, Fix_WhDocType2.ComputationIncrease)
            If WhDocH_ID_2 = -1 Then
                Return_ = False
                Exit Try
            End If

            If objWhDocD.Insert_6(WhDocH_ID_2, WarehouseComputationDocH_ID_) = False Then
                Return_ = False
                Exit Try
            End If

            'Update Stock in goodWarehouse
            If objWhDocD.Update_Stock_In_GoodWarehouse_After_Insert_WhDoc(WhDocH_ID_2, Fix_WhDocType1.Input) = False Then
                Return_ = False
                Exit Try
            End If

        Catch ex As Exception
            Return_ = False
            Msg.Err(ex.Message, "خطا")
        Finally
            ' The transaction is always ended here, whichever way the Try block was left. On
            ' rollback, ClsGeneral.MsgLastError is shown in addition to any message already
            ' raised.
            If Return_ = True Then
                trans.Commit()
            Else
                trans.Rollback()
                ClsGeneral.MsgLastError()
            End If
            trans = Nothing
        End Try
        Return Return_
    End Function

    ''' <summary>
    ''' Re-posts an edited document in one transaction. It updates the header and replaces its
    ''' detail lines from the temp table. It then reverses the stock effect of the two existing
    ''' warehouse documents, deletes them, and builds new decrease and increase documents exactly as
    ''' INSERT_ does.
    ''' </summary>
    Private Function UPDATE_() As Boolean
        Dim Return_ As Boolean = True
        ' Create a SqlTransaction.
        Dim trans As SqlTransaction = cn_Temp.BeginTransaction
        Try
            'Update WarehouseComputationDocH
            Dim objWarehouseComputationDocH As New WarehouseComputationDocH(trans, cn_Temp)
            If objWarehouseComputationDocH.Update_(RowID_, txtDocNo.Text, ucFDate.Value, txtRowDesc.Text) = False Then
                Return_ = False
                Exit Try
            End If


            'insert WarehouseComputationDocD
            If Insert_INTO_WarehouseComputationDocD_From_TempWarehouseComputationDocD(trans, RowID_) = False Then
                Return_ = False
                Exit Try
            End If

            'Update WhDocH and WhDocD
            Dim objWhDoch As New WhDocH(trans, cn_Temp)
            Dim objWhDocD As New WhDocD(trans, cn_Temp)

            ' The old decrease and increase warehouse documents are found through the computation
            ' header. Their stock effects must be reversed before Delete_4 removes them, because
            ' the reversal reads their lines.
            Dim WhDocH_ID_1 As Int64 = objWhDoch.Get_RowID_4(RowID_, Fix_WhDocType2.ComputationDecrease)
            Dim WhDocH_ID_2 As Int64 = objWhDoch.Get_RowID_4(RowID_, Fix_WhDocType2.ComputationIncrease)

            'Update Stock in goodWarehouse
            If objWhDocD.Update_Stock_In_GoodWarehouse_Before_Delete_WhDoc(WhDocH_ID_1, Fix_WhDocType1.Output) = False Then
                Return_ = False
                Exit Try
            End If

            'Update Stock in goodWarehouse
            If objWhDocD.Update_Stock_In_GoodWarehouse_Before_Delete_WhDoc(WhDocH_ID_2, Fix_WhDocType1.Input) = False Then
                Return_ = False
                Exit Try
            End If

            'Delete Current WhDocH
            If objWhDoch.Delete_4(RowID_) = False Then
                Return_ = False
                Exit Try
            End If

            'insert WhdocH and WhDocD for decrease stock because of WarehouseComputationDocD in this warehouse
            Dim New_DocCode_1 As Double = objWhDoch.Get_New_DocNo(Fix_WhDocType2.ComputationDecrease)
            ' From here on the steps mirror INSERT_, but they link to the existing RowID_ instead
            ' of a newly inserted header.
            If objWhDoch.Insert_4(Fix_WhDocType1.Output, Fix_WhDocType2.ComputationDecrease, CType(cboWarehouse_ID.SelectedValue, Int16), New_DocCode_1, ucFDate.Value, "", 0, RowID_, True) = False Then
                Return_ = False
                Exit Try
            End If

            Dim WhDocH_ID_1_New As Int64 = objWhDoch.Get_RowID(New_DocCode_1, Fix_WhDocType2.ComputationDecrease)
            If WhDocH_ID_1_New = -1 Then
                Return_ = False
                Exit Try
            End If

            If objWhDocD.Insert_5(WhDocH_ID_1_New, RowID_) = False Then
                Return_ = False
                Exit Try
            End If

            'Update Stock in goodWarehouse
            If objWhDocD.Update_Stock_In_GoodWarehouse_After_Insert_WhDoc(WhDocH_ID_1_New, Fix_WhDocType1.Output) = False Then
                Return_ = False
                Exit Try
            End If

            'insert WhdocH and WhDocD for increase stock because of WarehouseComputationDocD in this warehouse
            Dim New_DocCode_2 As Double = objWhDoch.Get_New_DocNo(Fix_WhDocType2.ComputationIncrease)
            If objWhDoch.Insert_4(Fix_WhDocType1.Input, Fix_WhDocType2.ComputationIncrease, CType(cboWarehouse_ID.SelectedValue, Int16), New_DocCode_2, ucFDate.Value, "", 0, RowID_, True) = False Then
                Return_ = False
                Exit Try
            End If


            Dim WhDocH_ID_2_New As Int64 = objWhDoch.Get_RowID(New_DocCode_2, Fix_WhDocType2.ComputationIncrease)
            If WhDocH_ID_2_New = -1 Then
                Return_ = False
                Exit Try
            End If

            If objWhDocD.Insert_6(WhDocH_ID_2_New, RowID_) = False Then
                Return_ = False
                Exit Try
            End If

            'Update Stock in goodWarehouse
            If objWhDocD.Update_Stock_In_GoodWarehouse_After_Insert_WhDoc(WhDocH_ID_2_New, Fix_WhDocType1.Input) = False Then
                Return_ = False
                Exit Try
            End If
        Catch ex As Exception
            Return_ = False
            Msg.Err(ex.Message, "خطا")
        Finally
            If Return_ = True Then
                trans.Commit()
            Else
                trans.Rollback()
                ClsGeneral.MsgLastError()
            End If
            trans = Nothing
        End Try
        Return Return_
    End Function
#End Region

#Region "Other Method"
    ''' <summary>
    ''' Loads the stored header into the controls, then replaces the temp table contents with the
    ''' stored lines. cboWarehouse_ID must already be bound, which Fill_Combo does first in
    ''' FormLoadEvents, or setting SelectedValue has nothing to match.
    ''' </summary>
    Private Sub SHOW_INFO_()
        Try
            Dim obj As New SR_DatabaseLayer.Salesroom.WarehouseComputationDocH, dt As New DataTable
            dt = obj.Select_By_RowID(RowID_)
            If dt.Rows.Count > 0 Then
                txtDocNo.Text = GetStringValue(dt.Rows(0).Item("DocNo"), "")
                ucFDate.Value = GetStringValue(dt.Rows(0).Item("FDate"), "")
                txtRowDesc.Text = GetStringValue(dt.Rows(0).Item("RowDesc"), "")
                cboWarehouse_ID.SelectedValue = GetNumericValue(dt.Rows(0).Item("Warehouse_ID"), -1)
            End If
            dt.Dispose()
            obj = Nothing

            ' The lines keep the Stock and the computed values saved with the document. They are
            ' not recalculated against the current stock.
            Insert_INTO_TempWarehouseComputationDocD_From_WarehouseComputationDocD(RowID_)
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub
#End Region

#Region "General Sub"
    ''' <summary>
    ''' Sets the form up in a fixed order. The connection is opened first and the temp table
    ''' created, before anything reads it. The warehouse combo is bound before SHOW_INFO_ sets its
    ''' value. Mode-specific setup runs next, then the grid is filled and the saved layout and size
    ''' are applied.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            cn_Temp = New SqlClient.SqlConnection(PublicVariables.CnString)
            cn_Temp.Open()

            Create_TempTable_WarehouseComputationDocD()

            txtSearchBarcode.MaxLength = 50
            txtDocNo.MaxLength = 20
            txtRowDesc.MaxLength = 500
            Fill_Combo()
            Set_ucf_Properties()

            ' Edit_ mode locks the warehouse and disables barcode entry, the good selector, delete
            ' and save-and-new. Existing lines can still change quantity, unit or description.
            ' Show_ mode goes further and disables saving altogether.
            Select Case FormMode_
                Case FrmNewEditModes.New_
                    ucFDate.Value = strFarsiDate
                    Show_NewDocNo()
                    btnNewDocNo.Enabled = True
                    Me.Text = "افزودن سند انبارگردانی"
                    Set_AutoComplete_Sourse()

                Case FrmNewEditModes.Edit_

                    btnSaveAndNew.Enabled = False

                    btnNewInvoice.Enabled = False
                    btnEditInvoices.Enabled = False

                    cboWarehouse_ID.Enabled = False
                    txtSearchBarcode.Enabled = False
                    Uc_GoodSelector1.Visible = False
                    btnDelete.Enabled = False

                    SHOW_INFO_()
                    Me.Text = "ویرایش سند انبارگردانی"
                    Set_AutoComplete_Sourse()
                Case FrmNewEditModes.Show_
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
                    btnDelete.Enabled = False

                    SHOW_INFO_()
                    Me.Text = "مشاهده سند انبارگردانی"
            End Select

            SetFormModeProperties()

            ' The designer size becomes the minimum before LoadSettings applies the saved size.
            ' Reset Settings later restores this value.
            Me.MinimumSize = Me.Size


            Fill_Grid()
            SetUserAccess()
            LoadSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub FormLoadEvents()", Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Only Show_ mode changes anything here. Text boxes become read-only with the Info colour, the
    ''' grid's editable columns and the unit picker button are turned off, and the save and entry
    ''' controls are hidden.
    ''' </summary>
    Private Sub SetFormModeProperties()
        Try
            Select Case FormMode_
                Case FrmNewEditModes.Show_
                    txtDocNo.ReadOnly = True
                    txtRowDesc.ReadOnly = True

                    txtSearchBarcode.ReadOnly = True
                    txtDocNo.BackColor = SystemColors.Info
                    txtRowDesc.BackColor = SystemColors.Info

                    txtSearchBarcode.BackColor = SystemColors.Info
                    txtDocNo.TabStop = False
                    txtRowDesc.TabStop = False
                    txtSearchBarcode.TabStop = False


                    ucFDate.Enabled = False
                    cboWarehouse_ID.Enabled = False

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
                    ' With the save buttons hidden, Exit moves into the slot of the first save
                    ' button.
                    btnExit.Location = btnSaveAndNew.Location
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub SetFormModeProperties()", Err.Description)
        End Try
    End Sub

    Private Sub Set_ucf_Properties()


    End Sub

    ''' <summary>
    ''' Rebinding the DataSource resets the grid position. The current row's RowID is therefore
    ''' captured before the reload and searched for afterwards. If the row was deleted or nothing
    ''' was selected, the Find for -1 matches nothing.
    ''' </summary>
    Public Sub Fill_Grid()

        Set_current_RowID()

        dt_ = Select_All_TempWarehouseComputationDocD()
        GridEX1.DataSource = dt_
        GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)
    End Sub

    ''' <summary>
    ''' Defaults to -1, then takes the RowID of the current grid row only when a row with a valid
    ''' index is selected.
    ''' </summary>
    Private Sub Set_current_RowID()
        current_RowID = -1
        If GridEX1.RowCount < 0 Then
            Exit Sub
        End If
        If IsNothing(GridEX1.CurrentRow) = True Then
            Exit Sub
        End If
        If GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If
        current_RowID = AmirValidation.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
    End Sub

    ''' <summary>
    ''' Starts a fresh document on the same form. Closing and reopening cn_Temp discards the old
    ''' #WarehouseComputationDocD, so it can be created again empty. In New_ mode a new number is
    ''' fetched and the warehouse is unlocked again.
    ''' </summary>
    Private Sub CLEAR_DATA_()
        txtDocNo.Text = ""
        txtRowDesc.Text = ""

        If cn_Temp.State = ConnectionState.Open Then
            cn_Temp.Close()
        End If
        cn_Temp.Open()
        Create_TempTable_WarehouseComputationDocD()

        Fill_Grid()

        txtSearchBarcode.Text = ""
        txtRowDesc.Text = ""
        If FormMode_ = FrmNewEditModes.New_ Then
            Show_NewDocNo()
            cboWarehouse_ID.Enabled = True
        End If
        txtSearchBarcode.Focus()
    End Sub

    ''' <summary>
    ''' In New_ mode only active warehouses are offered. In Edit_ mode the extra condition also
    ''' admits the document's own warehouse even if it is now inactive, so the combo can still show
    ''' it. Show_ mode lists all warehouses with no extra condition.
    ''' </summary>
    Private Sub Fill_Combo()
        '------ active warehouse_ID
        Dim strWHERE_ As String = "", obj As Warehouse, dt As DataTable, iActive As IsActive
        Dim WarehouseID_reserve As Int64 = -1
        If FormMode_ = FrmNewEditModes.Edit_ Then
            Dim objWarehouseComputationDocH As New WarehouseComputationDocH, dt2 As DataTable
            dt2 = objWarehouseComputationDocH.Select_By_RowID(RowID_)
            If dt2.Rows.Count > 0 Then
                WarehouseID_reserve = GetNumericValue(dt2.Rows(0).Item("Warehouse_ID"), -1)
            End If
            strWHERE_ = " AND ((IsActive=1) OR (RowID = " & WarehouseID_reserve & ")) "
        End If
        iActive = Enums.IsActive.All
        Select Case FormMode_
            Case Enums.FrmNewEditModes.New_
                iActive = Enums.IsActive.ActiveOnly
            Case Enums.FrmNewEditModes.Edit_
                iActive = Enums.IsActive.All
            Case Enums.FrmNewEditModes.Show_
                iActive = Enums.IsActive.All
        End Select
        obj = New Warehouse
        dt = obj.Select_All(iActive, strWHERE_)
        With cboWarehouse_ID
            .DataSource = dt
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With

    End Sub

    ''' <summary>
    ''' Resolves a barcode to a good in three stages, stopping at the first hit: the good's own
    ''' barcode for active products, then GoodCodingSystems, then GoodMeasureUnitCodingSystems. Only
    ''' the last stage also fixes the unit of measure. It refuses a good already in the document,
    ''' reads the good's stock in the selected warehouse, converts the quantity to the main unit and
    ''' adds the line to the temp table.
    ''' </summary>
    Private Sub FastInsertKala_via_Barcode(ByVal KalaBarCode_ As String, ByVal Quantity_ As Decimal)
        Dim obj As New Good
        Dim obj_MeasureUnit As New GoodMeasureUnit
        Dim dt As New DataTable
        Dim Good_ID_ As Int64 = obj.Get_RowID(Enums.IsActive.ActiveOnly, Enums.Fix_GoodType.Product, KalaBarCode_)
        Dim MeasureUnit_ID_ As Int64 = -1
        If Good_ID_ = -1 Then
            Dim obj_Good_CodingSystems As New GoodCodingSystems
            Good_ID_ = obj_Good_CodingSystems.Get_Good_ID(Enums.IsActive.ActiveOnly, KalaBarCode_)
            obj_Good_CodingSystems = Nothing
        End If

        ' A barcode found here identifies a specific unit of the good, such as a package code.
        ' That unit is then used instead of the good's default unit.
        If Good_ID_ = -1 Then
            Dim obj_GoodMeasureUnit_CodingSystems As New GoodMeasureUnitCodingSystems
            Good_ID_ = obj_GoodMeasureUnit_CodingSystems.Get_Good_ID(Enums.IsActive.ActiveOnly, KalaBarCode_)
            MeasureUnit_ID_ = obj_GoodMeasureUnit_CodingSystems.Get_MeasureUnit_ID(Enums.IsActive.All, KalaBarCode_)
            obj_GoodMeasureUnit_CodingSystems = Nothing
        End If

        '--چنانچه کالا قبلا انتخاب شده باشد
        Dim i As Integer
        ' Each good may appear only once per document. A repeat scan shows an error and moves the
        ' cursor to the existing line instead of adding a new one.
        If IsUnique_Good_ID(Good_ID_) = False Then
            Msg.Err("کالای انتخاب شده هم اکنون در اقلام سند موجود می باشد", "خطا")
            For i = 0 To GridEX1.RowCount - 1
                If GetNumericValue(GridEX1.GetRow(i).Cells("Good_ID").Value, -1) = Good_ID_ Then
                    GridEX1.MoveTo(i)
                    Exit For
                End If
            Next

            Exit Sub
        End If
        '-------------------------------------------
        dt = obj.Select_By_RowID(Good_ID_)

        If dt.Rows.Count > 0 Then
            ' If the barcode did not name a unit, the good's Default_MeasureUnit_ID is used.
            If MeasureUnit_ID_ = -1 Then

                MeasureUnit_ID_ = GetNumericValue(dt.Rows(0).Item("Default_MeasureUnit_ID"), -1)

            End If

            Dim Main_MeasureUnit_ID_ As Int64 = GetNumericValue(dt.Rows(0).Item("Main_MeasureUnit_ID"), -1)

            Dim CalculatedQuantity_ As Decimal = Quantity_
            ' The stock of the good in the selected warehouse at the moment of scanning. It is
            ' stored on the line and is the base for the input and output differences.
            Dim Stock_ As Decimal = Functions.Get_Stock(Good_ID_, cboWarehouse_ID.SelectedValue)

            '-- CalculatedQuantity_
            If MeasureUnit_ID_ <> Main_MeasureUnit_ID_ Then
                ' Quantities in a secondary unit are converted to the main unit through the good's
                ' transform ratio. For example, 1 box with a ratio of 12 gives a
                ' CalculatedQuantity of 12. A missing ratio becomes 0, which makes the
                ' CalculatedQuantity 0.
                Dim TransformRatio_ As Decimal = GetNumericValue(obj_MeasureUnit.Get_TransformRatio(Good_ID_, MeasureUnit_ID_), 0)
                CalculatedQuantity_ = Quantity_ * TransformRatio_
            End If

            Dim Description_ As String = ""

            If Insert_TempWarehouseComputationDocD(Good_ID_, MeasureUnit_ID_, Main_MeasureUnit_ID_, Stock_, Quantity_, CalculatedQuantity_, Description_) = True Then
                Fill_Grid()
                txtSearchBarcode.Text = ""
                Uc_GoodSelector1.txtSearch.Text = ""
                GridEX1.MoveLast()
            End If

            ' Once a new document has a line, its warehouse is locked, because every line's Stock
            ' was read for that warehouse. DeleteRecord unlocks it again when the grid becomes
            ' empty.
            If FormMode_ = Enums.FrmNewEditModes.New_ Then
                If GridEX1.RowCount > 0 Then
                    cboWarehouse_ID.Enabled = False
                End If
            End If
        Else
            ShowAlarm_For_notFoundedBarcode()
        End If

    End Sub

    ''' <summary>
    ''' Outside New_ mode the number is left as it is. In every mode,
    ''' AppSettings_.PreferDocNoBySystem decides whether the user may type their own number.
    ''' </summary>
    Private Sub Show_NewDocNo()
        If FormMode_ = Enums.FrmNewEditModes.New_ Then
            Dim obj As New SR_DatabaseLayer.Salesroom.WarehouseComputationDocH
            txtDocNo.Text = obj.Get_New_DocNo
            obj = Nothing
        End If

        If PublicVariables.AppSettings_.PreferDocNoBySystem = True Then
            With Me.txtDocNo
                .TabStop = False
                .ReadOnly = True
                .BackColor = System.Drawing.SystemColors.Info
            End With
        Else
            With Me.txtDocNo
                .TabStop = True
                .ReadOnly = False
                .BackColor = System.Drawing.SystemColors.Window
            End With
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected lines from the temp table in one transaction on cn_Temp. It stops at
    ''' the first failed delete, moves the cursor to that line and rolls back everything. A progress
    ''' bar advances after each line.
    ''' </summary>
    Private Sub DeleteRecord()
        Dim SelectedRecordsCount As Integer = GridEX1.SelectedItems.Count
        If SelectedRecordsCount = 0 Then
            Exit Sub
        End If
        Dim i As Integer = 0
        Dim IsError_ As Boolean = False
        Dim SelectedItem_ As Janus.Windows.GridEX.GridEXSelectedItem
        ' This local RowID_ hides the form's RowID_ field inside this method. It only holds each
        ' selected line's temp-table RowID.
        Dim RowID_ As Int64

        Dim trans As SqlTransaction = cn_Temp.BeginTransaction
        With Me.ProgressBarItem1
            .Visible = True
            .Maximum = SelectedRecordsCount
            .Minimum = 0
            .Value = 0
        End With
        Try

            ' Exit Sub here still runs the Finally block. With IsError_ False and i at 0, the
            ' empty transaction is committed and the progress bar hidden, and the grid is not
            ' reloaded.
            If PublicVariables.AppUserSettings_.QuestionBeforeDeleteWhDocD = True Then
                If Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If


            For Each SelectedItem_ In GridEX1.SelectedItems
                RowID_ = GetNumericValue(SelectedItem_.GetRow.Cells("RowID").Value, -1)

                If Delete_TempWarehouseComputationDocD(RowID_, trans) = True Then
                    i += 1
                Else
                    IsError_ = True
                    GridEX1.MoveTo(SelectedItem_.GetRow)
                    Exit For
                End If

                Me.ProgressBarItem1.Value += 1
                Bar1.Refresh()
                My.Application.DoEvents()
            Next

        Catch ex As Exception
            IsError_ = True
            Msg.Err(ex.Message, "خطا")
        Finally
            ' The count message appears only when the delete confirmation setting is on. The grid
            ' reloads whenever at least one line was deleted.
            If IsError_ = False Then
                trans.Commit()
                If i > 0 Then
                    If PublicVariables.AppUserSettings_.QuestionBeforeDeleteWhDocD = True Then
                        Msg.Info("تعداد " & i.ToString & " رکورد حذف گردید ", "توجه")
                    End If
                    Fill_Grid()

                    If FormMode_ = Enums.FrmNewEditModes.New_ Then
                        If GridEX1.RowCount = 0 Then
                            cboWarehouse_ID.Enabled = True
                        End If
                    End If
                End If
            Else
                trans.Rollback()
            End If

            trans.Dispose()
            Me.ProgressBarItem1.Visible = False

        End Try
    End Sub

    ''' <summary>
    ''' Each alarm has its own user setting, so a missing barcode can give a message box, a sound,
    ''' both or neither. The barcode box is cleared only on the sound path.
    ''' </summary>
    Private Sub ShowAlarm_For_notFoundedBarcode()
        If PublicVariables.AppUserSettings_.MsgboxAlarmIfNotFoundGood = True Then
            MsgBox("بارکد وارد شده یافت نشد", MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxRight, "هشدار")
        End If
        If PublicVariables.AppUserSettings_.VocalAlarmIfNotFoundGood = True Then
            Try
                My.Computer.Audio.Play(Application.StartupPath & "\AppFiles\Sounds\BarcodeAlarm.WAV", AudioPlayMode.Background)
                txtSearchBarcode.Text = ""
            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' When autocomplete is enabled, the first column of each row returned for
    ''' WarehouseComputationDocH.RowDesc becomes the suggestion list for the header description.
    ''' </summary>
    Private Sub Set_AutoComplete_Sourse()
        Try
            If PublicVariables.AppSettings_.IsAutoCompleteActive = True Then
                Dim i As Integer, dt As New DataTable
                dt = Functions.Get_AutoComplete("RowDesc", "WarehouseComputationDocH", "")
                Dim autoCompeletebuffer As New AutoCompleteStringCollection

                For i = 0 To dt.Rows.Count - 1
                    autoCompeletebuffer.Add(dt.Rows(i).Item(0).ToString)
                Next

                With txtRowDesc
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = autoCompeletebuffer
                End With
            End If
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Sub Set_AutoComplete_Sourse()", Err.Description)
        End Try
    End Sub

#Region "TempWarehouseComputationDocD"

    '-Create table Temp
    Private Function Create_TempTable_WarehouseComputationDocD() As Boolean
        ' Creates the local temp table on cn_Temp's session. Only commands on cn_Temp can see it,
        ' which is why every temp-table method sets that connection. If the table already exists
        ' in this session, CREATE TABLE raises a SqlException; the method then shows the message
        ' and returns False.
        Dim cmd As New SqlCommand
        Dim return_ As Boolean = False
        Try
            Dim SQL_ As String = ""

            SQL_ = ""
            SQL_ += "CREATE TABLE #WarehouseComputationDocD" & vbCrLf
            SQL_ += "(" & vbCrLf
            SQL_ += "[RowID] int primary key IDENTITY(1,1) NOT NULL," & vbCrLf
            SQL_ += "[Good_ID] [int] NOT NULL," & vbCrLf
            SQL_ += "[MeasureUnit_ID] [int] NULL," & vbCrLf
            SQL_ += "[Main_MeasureUnit_ID] [int] NULL," & vbCrLf
            SQL_ += "[Stock] float null," & vbCrLf
            SQL_ += "[Quantity] float not NULL," & vbCrLf
            SQL_ += "[CalculatedQuantity] float not NULL," & vbCrLf
            SQL_ += "[CalculatedInputValue] float not NULL," & vbCrLf
            SQL_ += "[CalculatedOutputValue] float not NULL," & vbCrLf
            SQL_ += "[RowDesc] [nvarchar](500) NULL" & vbCrLf
            SQL_ += ")" & vbCrLf
            SQL_ += "" & vbCrLf


            With cmd
                .Connection = cn_Temp
                .CommandType = CommandType.Text
                .CommandText = SQL_
            End With

            cmd.ExecuteNonQuery()
            return_ = True
        Catch ex As SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            cmd = Nothing
        End Try
        Return return_
    End Function

    '-Select All From Temp
    Private Function Select_All_TempWarehouseComputationDocD() As DataTable
        ' Reads every temp line with the good's code and names and the names of both units. LEFT
        ' JOIN keeps lines whose good or unit row is missing. Ordering by the IDENTITY RowID puts
        ' the newest scan last, which FastInsertKala_via_Barcode relies on when it calls MoveLast.
        Dim ds As New DataSet
        Dim cmd As New SqlClient.SqlCommand
        Dim da As New SqlClient.SqlDataAdapter
        Try
            Dim SQL_ As String = "", SQL_prefix As String = ""


            SQL_ += "SELECT A.*" & vbCrLf
            SQL_ += ",G.RowCode AS Good_ID_C" & vbCrLf
            SQL_ += ",G.RowName AS Good_ID_N" & vbCrLf
            SQL_ += ",G.RowNameEN AS Good_ID_N_EN" & vbCrLf
            SQL_ += ",MU1.RowName AS MeasureUnit_ID_N" & vbCrLf
            SQL_ += ",MU2.RowName AS Main_MeasureUnit_ID_N" & vbCrLf
            SQL_ += "FROM #WarehouseComputationDocD A" & vbCrLf
            SQL_ += "LEFT JOIN Good G ON A.Good_ID = G.RowID" & vbCrLf
            SQL_ += "LEFT JOIN MeasureUnit MU1 ON A.MeasureUnit_ID = MU1.RowID" & vbCrLf
            SQL_ += "LEFT JOIN MeasureUnit MU2 ON A.Main_MeasureUnit_ID = MU2.RowID" & vbCrLf
            SQL_ += "ORDER BY A.RowID ASC" & vbCrLf
            SQL_ += "" & vbCrLf


            SQL_prefix = ""
            ' The prefix runs in the same batch, so the joined lookups from Good and MeasureUnit
            ' read without waiting on locks held by other sessions.
            SQL_prefix += " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " & vbCrLf
            SQL_ = SQL_prefix + SQL_ + vbCrLf
            SQL_ += "" & vbCrLf

            With cmd
                .Connection = cn_Temp
                .CommandType = CommandType.Text
                .CommandText = SQL_
            End With

            da.SelectCommand = cmd
            da.Fill(ds)

        Catch ex As SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            cmd.Dispose()
            da.Dispose()
        End Try
        ' When the query fails, no table was filled and an empty DataTable is returned, so binding
        ' the grid still works.
        If ds.Tables.Count = 0 Then Return New DataTable
        Return ds.Tables(0)
    End Function

    'Insert Into Temp
    Private Function Insert_TempWarehouseComputationDocD(ByVal Good_ID_ As Int64, ByVal MeasureUnit_ID_ As Object, ByVal Main_MeasureUnit_ID_ As Object, ByVal Stock_ As Decimal, ByVal Quantity_ As Decimal, ByVal CalculatedQuantity_ As Decimal, ByVal RowDesc_ As String) As Boolean
        ' The first array holds column names and the second holds the values in the same order.
        ' SQL_Builder pairs them by position into one INSERT. Any change to one array must be
        ' matched in the other.
        Dim cmd As New SqlClient.SqlCommand
        Dim ReturnFlag As Boolean = False
        Try
            Dim CalculatedInputValue_ As Decimal, CalculatedOutputValue_ As Decimal
            Dim FieldsAndValues_() As Object, FieldsAndValuesType_() As Object, RowsAffect As Integer

            ' A -1 unit ID means no unit was found, so it is stored as NULL. Both unit columns in
            ' the temp table allow NULL.
            If MeasureUnit_ID_ < 0 Then
                MeasureUnit_ID_ = DBNull.Value
            End If
            If Main_MeasureUnit_ID_ < 0 Then
                Main_MeasureUnit_ID_ = DBNull.Value
            End If


            CalculatedInputValue_ = 0
            CalculatedOutputValue_ = 0
            ' Splits the gap between the count and the recorded stock into one positive column.
            ' For example, a stock of 10 with a count of 12 gives input 2 and output 0, while a
            ' stock of 10 with a count of 7 gives input 0 and output 3. Equal values give 0 and 0.
            If CalculatedQuantity_ > Stock_ Then
                CalculatedInputValue_ = CalculatedQuantity_ - Stock_
                CalculatedOutputValue_ = 0

            ElseIf CalculatedQuantity_ < Stock_ Then
                CalculatedInputValue_ = 0
                CalculatedOutputValue_ = Stock_ - CalculatedQuantity_

            ElseIf CalculatedQuantity_ = Stock_ Then
                CalculatedInputValue_ = 0
                CalculatedOutputValue_ = 0
            End If



            ReDim FieldsAndValues_(8)
            ReDim FieldsAndValuesType_(8)

            FieldsAndValues_(0) = "Good_ID" : FieldsAndValues_(1) = "MeasureUnit_ID" : FieldsAndValues_(2) = "Main_MeasureUnit_ID" : FieldsAndValues_(3) = "Quantity" : FieldsAndValues_(4) = "CalculatedQuantity" : FieldsAndValues_(5) = "Stock" : FieldsAndValues_(6) = "CalculatedInputValue" : FieldsAndValues_(7) = "CalculatedOutputValue" : FieldsAndValues_(8) = "RowDesc"
            FieldsAndValuesType_(0) = Good_ID_ : FieldsAndValuesType_(1) = MeasureUnit_ID_ : FieldsAndValuesType_(2) = Main_MeasureUnit_ID_ : FieldsAndValuesType_(3) = Quantity_ : FieldsAndValuesType_(4) = CalculatedQuantity_ : FieldsAndValuesType_(5) = Stock_ : FieldsAndValuesType_(6) = CalculatedInputValue_ : FieldsAndValuesType_(7) = CalculatedOutputValue_ : FieldsAndValuesType_(8) = RowDesc_

            cmd = AmirLibrary.AmirSQL.SQL_Builder.Build_Insert_Command("#WarehouseComputationDocD", FieldsAndValues_, FieldsAndValuesType_)
            With cmd
                .Connection = cn_Temp
            End With
            RowsAffect = cmd.ExecuteNonQuery()
            If RowsAffect > 0 Then
                ReturnFlag = True
            End If

        Catch ex As SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            cmd = Nothing
        End Try
        Return ReturnFlag
    End Function

    'Delete From Temp
    Private Function Delete_TempWarehouseComputationDocD(ByVal RowID_ As Int64, ByVal tran_ As SqlTransaction) As Boolean
        ' Runs inside DeleteRecord's transaction. A command on a connection with an open
        ' transaction must carry that transaction. It returns True only if a row with that RowID
        ' was actually removed.
        Dim cmd As New SqlClient.SqlCommand
        Dim ReturnFlag As Boolean = False
        Try
            Dim WhereFieldsAndValues_() As Object, WhereFieldsAndValuesType_() As Object, RowsAffect As Integer

            ReDim WhereFieldsAndValues_(0)
            ReDim WhereFieldsAndValuesType_(0)
            WhereFieldsAndValues_(0) = "RowID" : WhereFieldsAndValuesType_(0) = RowID_

            cmd = AmirLibrary.AmirSQL.SQL_Builder.Build_Delete_Command("#WarehouseComputationDocD", WhereFieldsAndValues_, WhereFieldsAndValuesType_)
            With cmd
                .Connection = cn_Temp
                .Transaction = tran_
            End With
            RowsAffect = cmd.ExecuteNonQuery()
            If RowsAffect > 0 Then
                ReturnFlag = True
            End If

        Catch ex As SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            cmd = Nothing
        End Try
        Return ReturnFlag
    End Function

    ''' <summary>
    ''' Saves the current row's quantity and recomputes the derived values from the row's own Stock
    ''' and units. The same unit conversion and input/output split as in the barcode insert are
    ''' used.
    ''' </summary>
    Private Function Update_TempWarehouseComputationDocD_Quantity(ByVal GridEXRow_ As Janus.Windows.GridEX.GridEXRow) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        Dim ReturnFlag As Boolean = False
        Try

            If GridEXRow_ Is Nothing Then
                ReturnFlag = False
                Exit Try
            End If

            Dim RowID_, Good_ID_, MeasureUnit_ID_, Main_MeasureUnit_ID_ As Int64, Stock_, Quantity_, CalculatedQuantity_, CalculatedInputValue_, CalculatedOutputValue_ As Decimal, RowsAffect As Integer
            Dim FieldsAndValues_() As Object, FieldsAndValuesType_() As Object

            RowID_ = GetNumericValue(GridEXRow_.Cells("RowID").Value, -1)
            Good_ID_ = GetNumericValue(GridEXRow_.Cells("Good_ID").Value, -1)
            MeasureUnit_ID_ = GetNumericValue(GridEXRow_.Cells("MeasureUnit_ID").Value, -1)
            Main_MeasureUnit_ID_ = GetNumericValue(GridEXRow_.Cells("Main_MeasureUnit_ID").Value, -1)
            Stock_ = GetNumericValue(GridEXRow_.Cells("Stock").Value, 0)

            Quantity_ = GetNumericValue(GridEXRow_.Cells("Quantity").Value, 0)
            ' Negative quantities are stored as 0. The grid cell may still show the negative value
            ' until Fill_Grid reloads it.
            If Quantity_ < 0 Then
                Quantity_ = 0
            End If
            CalculatedQuantity_ = Quantity_

            '--CalculatedQuantity
            If MeasureUnit_ID_ <> Main_MeasureUnit_ID_ Then
                ' Worked example: a quantity of 2 in a unit with a ratio of 6 gives a
                ' CalculatedQuantity of 12. Against a Stock of 15 that gives output 3, and against
                ' a Stock of 9 it gives input 3.
                Dim obj_MeasureUnit As New GoodMeasureUnit
                Dim TransformRatio_ As Decimal = GetNumericValue(obj_MeasureUnit.Get_TransformRatio(Good_ID_, MeasureUnit_ID_), 0)
                CalculatedQuantity_ = Quantity_ * TransformRatio_
                obj_MeasureUnit = Nothing
            End If


            CalculatedInputValue_ = 0
            CalculatedOutputValue_ = 0
            If CalculatedQuantity_ > Stock_ Then
                CalculatedInputValue_ = CalculatedQuantity_ - Stock_
                CalculatedOutputValue_ = 0

            ElseIf CalculatedQuantity_ < Stock_ Then
                CalculatedInputValue_ = 0
                CalculatedOutputValue_ = Stock_ - CalculatedQuantity_

            ElseIf CalculatedQuantity_ = Stock_ Then
                CalculatedInputValue_ = 0
                CalculatedOutputValue_ = 0
            End If


            ReDim FieldsAndValues_(3)
            ReDim FieldsAndValuesType_(3)

            FieldsAndValues_(0) = "Quantity" : FieldsAndValues_(1) = "CalculatedQuantity" : FieldsAndValues_(2) = "CalculatedInputValue" : FieldsAndValues_(3) = "CalculatedOutputValue"
            FieldsAndValuesType_(0) = Quantity_ : FieldsAndValuesType_(1) = CalculatedQuantity_ : FieldsAndValuesType_(2) = CalculatedInputValue_ : FieldsAndValuesType_(3) = CalculatedOutputValue_

            cmd = AmirLibrary.AmirSQL.SQL_Builder.Build_Update_Command("#WarehouseComputationDocD", FieldsAndValues_, FieldsAndValuesType_, "(RowID = @RowID)")
            With cmd
                .Connection = cn_Temp
                .Parameters.AddWithValue("@RowID", RowID_)
            End With
            RowsAffect = cmd.ExecuteNonQuery()
            If RowsAffect > 0 Then
                ReturnFlag = True
            End If

        Catch ex As SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            cmd.Dispose()
        End Try
        Return ReturnFlag
    End Function
    ''' <summary>
    ''' Called after the unit picker has written the new MeasureUnit_ID into the row. It stores that
    ''' unit and recomputes CalculatedQuantity and the input/output split for the unchanged
    ''' quantity. Quantity itself is not rewritten, and it is not clamped here.
    ''' </summary>
    Private Function Update_TempWarehouseComputationDocD_MeasureUnit_ID(ByVal GridEXRow_ As Janus.Windows.GridEX.GridEXRow) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        Dim ReturnFlag As Boolean = False
        Try

            If GridEXRow_ Is Nothing Then
                ReturnFlag = False
                Exit Try
            End If

            Dim RowID_, Good_ID_, MeasureUnit_ID_, Main_MeasureUnit_ID_ As Int64, Stock_, Quantity_, CalculatedQuantity_, CalculatedInputValue_, CalculatedOutputValue_ As Decimal, RowsAffect As Integer
            Dim FieldsAndValues_() As Object, FieldsAndValuesType_() As Object

            RowID_ = GetNumericValue(GridEXRow_.Cells("RowID").Value, -1)
            Good_ID_ = GetNumericValue(GridEXRow_.Cells("Good_ID").Value, -1)
            MeasureUnit_ID_ = GetNumericValue(GridEXRow_.Cells("MeasureUnit_ID").Value, -1)
            Main_MeasureUnit_ID_ = GetNumericValue(GridEXRow_.Cells("Main_MeasureUnit_ID").Value, -1)
            Stock_ = GetNumericValue(GridEXRow_.Cells("Stock").Value, 0)

            Quantity_ = GetNumericValue(GridEXRow_.Cells("Quantity").Value, 0)
            CalculatedQuantity_ = Quantity_

            '--CalculatedQuantity
            If MeasureUnit_ID_ <> Main_MeasureUnit_ID_ Then
                Dim obj_MeasureUnit As New GoodMeasureUnit
                Dim TransformRatio_ As Decimal = GetNumericValue(obj_MeasureUnit.Get_TransformRatio(Good_ID_, MeasureUnit_ID_), 0)
                CalculatedQuantity_ = Quantity_ * TransformRatio_
                obj_MeasureUnit = Nothing
            End If


            CalculatedInputValue_ = 0
            CalculatedOutputValue_ = 0
            If CalculatedQuantity_ > Stock_ Then
                CalculatedInputValue_ = CalculatedQuantity_ - Stock_
                CalculatedOutputValue_ = 0

            ElseIf CalculatedQuantity_ < Stock_ Then
                CalculatedInputValue_ = 0
                CalculatedOutputValue_ = Stock_ - CalculatedQuantity_

            ElseIf CalculatedQuantity_ = Stock_ Then
                CalculatedInputValue_ = 0
                CalculatedOutputValue_ = 0
            End If


            ReDim FieldsAndValues_(3)
            ReDim FieldsAndValuesType_(3)

            FieldsAndValues_(0) = "MeasureUnit_ID" : FieldsAndValues_(1) = "CalculatedQuantity" : FieldsAndValues_(2) = "CalculatedInputValue" : FieldsAndValues_(3) = "CalculatedOutputValue"
            FieldsAndValuesType_(0) = MeasureUnit_ID_ : FieldsAndValuesType_(1) = CalculatedQuantity_ : FieldsAndValuesType_(2) = CalculatedInputValue_ : FieldsAndValuesType_(3) = CalculatedOutputValue_

            cmd = AmirLibrary.AmirSQL.SQL_Builder.Build_Update_Command("#WarehouseComputationDocD", FieldsAndValues_, FieldsAndValuesType_, "(RowID = @RowID)")
            With cmd
                .Connection = cn_Temp
                .Parameters.AddWithValue("@RowID", RowID_)
            End With
            RowsAffect = cmd.ExecuteNonQuery()
            If RowsAffect > 0 Then
                ReturnFlag = True
            End If

        Catch ex As SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            cmd.Dispose()
        End Try
        Return ReturnFlag
    End Function
    ''' <summary>
    ''' Stores only the line description. No derived values depend on it, so the grid is not
    ''' reloaded after this update.
    ''' </summary>
    Private Function Update_TempWarehouseComputationDocD_RowDesc(ByVal GridEXRow_ As Janus.Windows.GridEX.GridEXRow) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        Dim ReturnFlag As Boolean = False
        Try

            If GridEXRow_ Is Nothing Then
                ReturnFlag = False
                Exit Try
            End If

            Dim RowID_ As Int64, RowDesc_ As String, RowsAffect As Integer
            Dim FieldsAndValues_() As Object, FieldsAndValuesType_() As Object

            RowID_ = GetNumericValue(GridEXRow_.Cells("RowID").Value, -1)
            RowDesc_ = GetStringValue(GridEXRow_.Cells("RowDesc").Value, "")

            ReDim FieldsAndValues_(0)
            ReDim FieldsAndValuesType_(0)

            FieldsAndValues_(0) = "RowDesc"
            FieldsAndValuesType_(0) = RowDesc_

            cmd = AmirLibrary.AmirSQL.SQL_Builder.Build_Update_Command("#WarehouseComputationDocD", FieldsAndValues_, FieldsAndValuesType_, "(RowID = @RowID)")
            With cmd
                .Connection = cn_Temp
                .Parameters.AddWithValue("@RowID", RowID_)
            End With
            RowsAffect = cmd.ExecuteNonQuery()
            If RowsAffect > 0 Then
                ReturnFlag = True
            End If

        Catch ex As SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            cmd.Dispose()
        End Try
        Return ReturnFlag
    End Function

    ''' <summary>
    ''' Replaces the temp table contents with the stored lines of one header. The DELETE runs first
    ''' so repeated loads never duplicate lines.
    ''' </summary>
    Private Function Insert_INTO_TempWarehouseComputationDocD_From_WarehouseComputationDocD(ByVal WarehouseComputationDocH_ID_ As Int64) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        Dim return_ As Boolean = False
        Try
            Dim SQL_ As String = ""

            SQL_ = ""
            SQL_ += " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " & vbCrLf
            ' The DELETE and the INSERT ... SELECT run as one batch on cn_Temp. The stored table
            ' is read with the session's READ UNCOMMITTED level, set at the start of the batch.
            SQL_ += "DELETE FROM [#WarehouseComputationDocD]; " & vbCrLf

            SQL_ += "" & vbCrLf
            SQL_ += "INSERT INTO [#WarehouseComputationDocD]" & vbCrLf
            SQL_ += "(" & vbCrLf
            SQL_ += "Good_ID,MeasureUnit_ID,Main_MeasureUnit_ID,Quantity,CalculatedQuantity,Stock,CalculatedInputValue,CalculatedOutputValue,RowDesc" & vbCrLf
            SQL_ += ")" & vbCrLf
            SQL_ += "SELECT " & vbCrLf
            SQL_ += "A.Good_ID,A.MeasureUnit_ID,A.Main_MeasureUnit_ID,A.Quantity,A.CalculatedQuantity,A.Stock,A.CalculatedInputValue,A.CalculatedOutputValue,A.RowDesc" & vbCrLf
            SQL_ += "FROM [WarehouseComputationDocD] A" & vbCrLf
            SQL_ += "WHERE (A.WarehouseComputationDocH_ID = @WarehouseComputationDocH_ID)" & vbCrLf
            SQL_ += "" & vbCrLf

            With cmd
                .Connection = cn_Temp
                .CommandType = CommandType.Text
                .CommandText = SQL_
                .Parameters.AddWithValue("@WarehouseComputationDocH_ID", WarehouseComputationDocH_ID_)
            End With

            cmd.ExecuteNonQuery()
            return_ = True
        Catch ex As SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            cmd = Nothing
        End Try
        Return return_
    End Function

    ''' <summary>
    ''' Counts temp lines with this Good_ID; True means none. If the query raises a SqlException,
    ''' ReturnFlag stays False, and the caller treats the good as already present.
    ''' </summary>
    Public Function IsUnique_Good_ID(ByVal Good_ID_ As Int64) As Boolean
        Dim cmd As New SqlClient.SqlCommand
        Dim Return_RowCount As Int64, ReturnFlag As Boolean = False
        Try
            Dim SQL_ As String = ""
            SQL_ = ""
            SQL_ += " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " & vbCrLf
            SQL_ += "SELECT COUNT(*) " & vbCrLf
            SQL_ += "FROM #WarehouseComputationDocD A" & vbCrLf
            SQL_ += "WHERE (A.Good_ID = @Good_ID)" & vbCrLf
            SQL_ += "" & vbCrLf

            With cmd
                .Connection = cn_Temp
                .CommandType = CommandType.Text
                .CommandText = SQL_
                .Parameters.AddWithValue("@Good_ID", Good_ID_)
            End With

            Return_RowCount = 0
            ' A null or non-numeric scalar counts as 0.
            Return_RowCount = CType(GetNumericValue(cmd.ExecuteScalar, 0), Int64)
            If Return_RowCount = 0 Then
                ReturnFlag = True
            Else
                ReturnFlag = False
            End If

        Catch ex As SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            cmd.Dispose()
        End Try
        Return ReturnFlag
    End Function

    '-Insert Into WarehouseComputationDocD From Temp WarehouseComputationDocD
    Private Function Insert_INTO_WarehouseComputationDocD_From_TempWarehouseComputationDocD(ByVal tran_ As SqlTransaction, ByVal WarehouseComputationDocH_ID_ As Int64) As Boolean
        ' Replaces a header's stored lines with the temp table in three steps of one batch. It
        ' logs the old line IDs in DeletedRecords, deletes those lines, and inserts every temp
        ' line tagged with the current financial year and the header ID. INSERT_ and UPDATE_ both
        ' use it.
        Dim cmd As New SqlClient.SqlCommand
        Dim return_ As Boolean = False
        Try
            Dim SQL_ As String = ""
            Dim FinancialYear_ID As Int64 = PublicVariables.CurrentFinancialYear_.RowID

            SQL_ = ""
            ' The old line RowIDs are copied into DeletedRecords before the DELETE removes them.
            ' After the DELETE they can no longer be selected.
            SQL_ += "INSERT INTO DeletedRecords (Fix_PublishTables_ID,DeletedRowID) SELECT 31 , RowID FROM WarehouseComputationDocD " & vbCrLf
            SQL_ += "WHERE (WarehouseComputationDocH_ID = @WarehouseComputationDocH_ID) " & vbCrLf
            SQL_ += "" & vbCrLf
            SQL_ += "DELETE FROM [WarehouseComputationDocD] WHERE (WarehouseComputationDocH_ID = @WarehouseComputationDocH_ID)" & vbCrLf
            SQL_ += "" & vbCrLf
            SQL_ += "INSERT INTO [WarehouseComputationDocD]" & vbCrLf
            SQL_ += "(" & vbCrLf
            SQL_ += "FinancialYear_ID, WarehouseComputationDocH_ID, Good_ID, MeasureUnit_ID, Main_MeasureUnit_ID,Quantity, CalculatedQuantity,Stock,CalculatedInputValue,CalculatedOutputValue,RowDesc" & vbCrLf
            SQL_ += ")" & vbCrLf
            SQL_ += "" & vbCrLf
            SQL_ += "SELECT " & vbCrLf
            SQL_ += "@FinancialYear_ID,@WarehouseComputationDocH_ID,Good_ID, MeasureUnit_ID, Main_MeasureUnit_ID,Quantity,CalculatedQuantity,Stock,CalculatedInputValue,CalculatedOutputValue,RowDesc" & vbCrLf
            SQL_ += "FROM [#WarehouseComputationDocD]" & vbCrLf
            SQL_ += "" & vbCrLf
            SQL_ += "" & vbCrLf


            With cmd
                .Connection = cn_Temp
                ' cn_Temp has an open transaction from INSERT_ or UPDATE_. The command must enlist
                ' in it, and it is then committed or rolled back together with the warehouse
                ' documents.
                .Transaction = tran_
                .CommandType = CommandType.Text
                .CommandText = SQL_
                .Parameters.AddWithValue("@WarehouseComputationDocH_ID", WarehouseComputationDocH_ID_)
                .Parameters.AddWithValue("@FinancialYear_ID", FinancialYear_ID)
            End With

            cmd.ExecuteNonQuery()
            return_ = True
        Catch ex As SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            cmd = Nothing
        End Try
        Return return_
    End Function
#End Region

#Region "LoadSettings, SaveSettings"
    ''' <summary>
    ''' Applies the global grid colours and row style, then restores this form's saved size and the
    ''' grid layout stored for the current user.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            'Acording to Settings Load All Component Position.
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            'change GridEX.RowHeight
            ClsGeneral.SetDatagridviewStyle(GridEX1)

            ' Runs after FormLoadEvents has fixed MinimumSize, so a stored size smaller than the
            ' designer size cannot shrink the form below it.
            Me.Size = Settings_FrmNewWarehouseComputationDoc.Default.FormSize

            'Load_Grid_Structure
            Dim JanusGridName As String = ""

            ' The same key as btnSaveSettings and btnResetSettings, so layouts are saved, reset
            ' and loaded per user for this form.
            JanusGridName = Me.Name + PublicVariables.CurrentUserInfo_.RowID.ToString

            JanusGridEX.GridStructure_From_DataBase(PublicVariables.CnString, JanusGridName, GridEX1)
            JanusGridEX.GridProperties_From_DataBase(PublicVariables.CnString, JanusGridName, GridEX1)

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Called on FormClosing. Its Try block is empty, so closing the form saves no size or layout;
    ''' only btnSaveSettings stores them.
    ''' </summary>
    Private Sub SaveSettings()
        Try

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Sub SaveSettings()", Err.Description)
        End Try
    End Sub
#End Region

#Region "setUserAccess()"
    ''' <summary>
    ''' Called at the end of FormLoadEvents. Its Try block is empty, so user access does not change
    ''' any control here.
    ''' </summary>
    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
#End Region
#End Region

End Class
