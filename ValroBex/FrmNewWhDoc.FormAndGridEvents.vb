' Connects the document form's buttons, keyboard shortcuts, text boxes and grid to its save,
' print, temporary-row update and recalculation routines. The save and print buttons and the F10
' key all call SaveData with three flags. Each grid cell edit calls the matching
' Update_TempWhDocD_ routine for the current row; when that routine succeeds, the grid is reloaded
' with Fill_Grid. For Buy documents, the Enter key moves through Quantity, UnitPrice and
' SaleUnitPrice, and IsPurchasePriceChanged_ (set in CellValueChanged, cleared in KeyDown) decides
' whether SaleUnitPrice is visited. When a new document is closed, its temporary header on cn_Temp
' is cancelled in one transaction, and deleted if it has no items, before the connection is
' closed.
Imports SR_DatabaseLayer
Imports ValroBex.General
Imports SR_Common
Imports SR_Common.Enums
Imports System.Data.SqlClient
Imports AmirLibrary
Imports SR_DatabaseLayer.Main
Imports SR_DatabaseLayer.Temporary

Partial Public Class FrmNewWhDoc
    Inherits System.Windows.Forms.Form

#Region "Events"
    ''' <summary>
    ''' Close raises ThisForm_FormClosing, which cleans up the temporary header. Any error here is
    ''' only logged and is not shown to the user.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmNewWhDoc\Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Differs from btnSaveAndClose_Click only in the first SaveData argument, which is False here
    ''' and True there.
    ''' </summary>
    Private Sub btnSaveAndNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveAndNew.Click
        SaveData(False, False, False)
    End Sub


    Private Sub btnSaveAndClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveAndClose.Click
        SaveData(True, False, False)
    End Sub

    ''' <summary>
    ''' New and edit documents are saved first, with the second SaveData flag set. Their first flag
    ''' matches Save-and-New and Save-and-Close respectively. View mode saves nothing and prints the
    ''' stored document by RowID_, using the report selected in cboDefaultFix_Reports_ID.
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Select Case FormMode_
            Case FrmNewEditModes.NEW
                SaveData(False, True, False)
            Case FrmNewEditModes.EDIT
                SaveData(True, True, False)
            Case FrmNewEditModes.VIEW
                Fix_Reports.Print_WhDoc(RowID_, cboDefaultFix_Reports_ID.SelectedValue, "")
        End Select
    End Sub

    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If cn_Temp.State = ConnectionState.Open Then
                ' Cleanup happens only for new documents that already created a temporary header,
                ' meaning WhDocHTemp_ID_ is greater than zero. Edit and view modes go straight to
                ' closing the connection.
                If FormMode_ = FrmNewEditModes.NEW Then
                    If WhDocHTemp_ID_ > 0 Then
                        Dim trx As SqlTransaction = Nothing
                        Try
                            ' The cancel flag and the optional delete are committed together. If
                            ' either step throws, both are rolled back and the error is logged.
                            trx = cn_Temp.BeginTransaction
                            Dim q As New SR_DatabaseLayer.Temporary.WhDocHTemp(trx, cn_Temp)
                            UPDATE_WhDocHTemp()
                            ' The header is always marked Cancel. It is removed only when
                            ' Get_CountItems returns zero, so a header that still has item rows is
                            ' kept with the Cancel type.
                            q.Update_Fix_WhDocHTempType_ID(WhDocHTemp_ID_, Fix_WhDocHTempType.Cancel)
                            If q.Get_CountItems(WhDocHTemp_ID_) = 0 Then
                                q.Delete_(WhDocHTemp_ID_)
                            End If
                            trx.Commit()
                            q = Nothing
                        Catch ex As Exception
                            PublicVariables.LastErrorDesc_ = Err.Description
                            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmNewWhDoc\Private Sub ThisForm_FormClosing(...) Handles Me.FormClosing", Err.Description)
                            ' The rollback has its own empty Catch, so a failed rollback cannot
                            ' replace the logged error or stop the connection from closing.
                            If trx IsNot Nothing Then
                                Try
                                    trx.Rollback()
                                Catch
                                End Try
                            End If
                        Finally

                        End Try

                    End If
                End If
                ' Runs in every mode whenever the connection was open. SaveSettings then runs
                ' whether or not the connection was open.
                cn_Temp.Close()
                cn_Temp = Nothing
            End If
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmNewWhDoc\Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                ' Escape is consumed here so no other control acts on it, and focus returns to the
                ' barcode search box.
                Case Keys.Escape
                    e.Handled = 1
                    e.SuppressKeyPress = True
                    txtSearchBarcode.Focus()
                    Exit Sub
                Case Keys.F8
                    btnSaveAndNew.PerformClick()
                Case Keys.F3
                    btnSaveAndClose.PerformClick()
                Case Keys.F6
                    Uc_GoodSelector1.Focus()
                Case Keys.F7
                    btnPrint.PerformClick()
                Case Keys.F11
                    btnDelete.PerformClick()
                Case Keys.F12
                    ' F12 selects every row and then deletes them. Any exception from either click
                    ' is ignored.
                    Try
                        btnSelectAll.PerformClick()
                        btnDelete.PerformClick()
                    Catch ex As Exception

                    End Try

                ' F4 jumps to the Quantity cell only when there is a current row with a
                ' non-negative index and the barcode box is empty. Otherwise the key passes
                ' through unhandled.
                Case Keys.F4
                    If GridEX1.RowCount > 0 Then
                        If Not IsNothing(GridEX1.CurrentRow) Then
                            If GridEX1.CurrentRow.RowIndex >= 0 Then
                                If txtSearchBarcode.Text.Length = 0 Then
                                    e.Handled = 1
                                    e.SuppressKeyPress = True
                                    GridEX1.CurrentColumn = GridEX1.CurrentTable.Columns("Quantity")
                                    GridEX1.Focus()
                                End If
                            End If
                        End If
                    End If

                ' Same conditions as F4, but F5 jumps to the UnitPrice column.
                Case Keys.F5

                    If GridEX1.RowCount > 0 Then
                        If Not IsNothing(GridEX1.CurrentRow) Then
                            If GridEX1.CurrentRow.RowIndex >= 0 Then
                                If txtSearchBarcode.Text.Length = 0 Then
                                    e.Handled = 1
                                    e.SuppressKeyPress = True
                                    GridEX1.CurrentColumn = GridEX1.CurrentTable.Columns("UnitPrice")
                                    GridEX1.Focus()
                                End If
                            End If
                        End If
                    End If

                Case Keys.F10
                    SaveData(False, False, True)
            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmNewWhDoc\Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmNewWhDoc\Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

#Region "TextBoxes_Events"
    ''' <summary>
    ''' In these text boxes, Enter is consumed and turned into a Tab, so focus moves to the next
    ''' control in tab order.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtDocNo.KeyDown, txtPayablePrice.KeyDown, txtDiscountPrice.KeyDown, txtDiscountPercent.KeyDown, txtTaxPrice.KeyDown, txtTaxPercent.KeyDown, txtTotalPrice.KeyDown, txtRowDesc.KeyDown, txtReferenceValue.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = 1
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub
#End Region

#Region "GridEX1"

    Private Sub GridEX1_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GridEX1.CurrentCellChanged
        Try
            ' Stays -1 when there is no current row or when GetNumericValue falls back to its
            ' default, so Show_Stock receives -1 in those cases. Exceptions are ignored.
            Dim Good_ID As Int64 = -1

            If Not IsNothing(GridEX1.CurrentRow) Then
                Good_ID = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("Good_ID").Value, -1)
            End If
            Show_Stock(Good_ID)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub GridEX1_CellValueChanged(sender As Object, e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.CellValueChanged
        Try

            Select Case e.Column.Key

                ' Only a UnitPrice change on a Buy document sets the flag. The flag is read and
                ' cleared by the Enter branch of GridEX1_KeyDown.
                Case GridEX1.CurrentTable.Columns("UnitPrice").Key
                    If cboFix_WhDocType2_ID.SelectedValue = Fix_WhDocType2.Buy Then
                        IsPurchasePriceChanged_ = True
                    End If

            End Select

        Catch ex As Exception

        End Try
    End Sub
    Private Sub GridEX1_KeyDown(sender As Object, e As KeyEventArgs) Handles GridEX1.KeyDown
        Select Case e.KeyCode


            Case Keys.Home
                If GridEX1.RowCount > 0 Then
                    GridEX1.MoveFirst()
                End If

            Case Keys.End
                If GridEX1.RowCount > 0 Then
                    GridEX1.MoveLast()
                End If

            ' For Buy documents, Enter on Quantity moves to UnitPrice. On UnitPrice it moves to
            ' SaleUnitPrice only if the price was edited, clearing the flag; otherwise focus goes
            ' back to the barcode box. Example: editing a unit price from 100 to 120 sets the
            ' flag, so Enter opens SaleUnitPrice, while pressing Enter on an unchanged price
            ' returns to barcode entry. Every other document type always returns to the barcode
            ' box.
            Case Keys.Enter

                If cboFix_WhDocType2_ID.SelectedValue = Fix_WhDocType2.Buy Then
                    Try
                        Select Case GridEX1.CurrentColumn.Key
                            Case GridEX1.CurrentTable.Columns("Quantity").Key
                                GridEX1.Focus()
                                GridEX1.CurrentColumn = GridEX1.CurrentTable.Columns("UnitPrice")

                            Case GridEX1.CurrentTable.Columns("UnitPrice").Key
                                If IsPurchasePriceChanged_ = True Then
                                    IsPurchasePriceChanged_ = False
                                    GridEX1.Focus()
                                    GridEX1.CurrentColumn = GridEX1.CurrentTable.Columns("SaleUnitPrice")
                                Else
                                    txtSearchBarcode.Focus()
                                End If

                            Case GridEX1.CurrentTable.Columns("SaleUnitPrice").Key
                                txtSearchBarcode.Focus()

                        End Select

                    Catch ex As Exception

                    End Try
                Else
                    txtSearchBarcode.Focus()
                End If

        End Select
    End Sub


    ''' <summary>
    ''' Each editable column has its own update routine, which returns True on success. Only then is
    ''' the grid refilled. When the routine returns False, the grid and the focus are left
    ''' unchanged.
    ''' </summary>
    Private Sub GridEX1_CellUpdated(sender As Object, e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.CellUpdated


        Select Case e.Column.Index

            Case GridEX1.CurrentTable.Columns("Quantity").Index
                Dim q As Boolean = Update_TempWhDocD_Quantity(GridEX1.CurrentRow)
                If q = True Then
                    Fill_Grid()
                    ' The Buy branch is empty on purpose: focus stays in the grid so the Enter
                    ' navigation in GridEX1_KeyDown can continue. Other document types go straight
                    ' back to barcode entry.
                    If cboFix_WhDocType2_ID.SelectedValue = Fix_WhDocType2.Buy Then

                    Else
                        txtSearchBarcode.Focus()
                    End If
                End If

            Case GridEX1.CurrentTable.Columns("UnitPrice").Index
                Dim q As Boolean = Update_TempWhDocD_UnitPrice(GridEX1.CurrentRow)
                If q = True Then
                    Fill_Grid()
                    If cboFix_WhDocType2_ID.SelectedValue = Fix_WhDocType2.Buy Then

                    Else
                        txtSearchBarcode.Focus()
                    End If
                End If

            Case GridEX1.CurrentTable.Columns("SaleUnitPrice").Index
                Dim q As Boolean = Update_TempWhDocD_SaleUnitPrice(GridEX1.CurrentRow)
                If q = True Then
                    Fill_Grid()
                    If cboFix_WhDocType2_ID.SelectedValue = Fix_WhDocType2.Buy Then

                    Else
                        txtSearchBarcode.Focus()
                    End If
                End If


            ' Discount, tax and description edits always return focus to the barcode box after a
            ' successful update, whatever the document type.
            Case GridEX1.CurrentTable.Columns("DiscountPercent").Index
                Dim q As Boolean = Update_TempWhDocD_DiscountPercent(GridEX1.CurrentRow)
                If q = True Then
                    Fill_Grid()
                    txtSearchBarcode.Focus()
                End If
            Case GridEX1.CurrentTable.Columns("DiscountPrice").Index
                Dim q As Boolean = Update_TempWhDocD_DiscountPrice(GridEX1.CurrentRow)
                If q = True Then
                    Fill_Grid()
                    txtSearchBarcode.Focus()
                End If
            Case GridEX1.CurrentTable.Columns("TaxPercent").Index
                Dim q As Boolean = Update_TempWhDocD_TaxPercent(GridEX1.CurrentRow)
                If q = True Then
                    Fill_Grid()
                    txtSearchBarcode.Focus()
                End If
            Case GridEX1.CurrentTable.Columns("RowDesc").Index
                Dim q As Boolean = Update_TempWhDocD_RowDesc(GridEX1.CurrentRow)
                If q = True Then
                    Fill_Grid()
                    txtSearchBarcode.Focus()
                End If


        End Select

    End Sub

    Private Sub GridEX1_ColumnButtonClick(sender As Object, e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
        ' These three guards make sure the column button only acts on an existing current row with
        ' a non-negative index.
        If GridEX1.RowCount = 0 Then
            Exit Sub
        End If

        If IsNothing(GridEX1.CurrentRow) Then
            Exit Sub
        End If

        If GridEX1.CurrentRow.RowIndex < 0 Then
            Exit Sub
        End If

        Select Case e.Column.Index
            Case GridEX1.CurrentTable.Columns("MeasureUnit_ID_N").Index

                Dim Good_ID As Int64
                Dim s As String
                Dim q As MelriRia.FrmForienKeySelector

                ' Becomes -1 when the row has no numeric Good_ID. The filter then matches no
                ' linked units, and no good's main unit unless a Good row has RowID -1.
                Good_ID = AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("Good_ID").Value, -1)

                ' Starting with "(1=1)" lets every later condition begin with AND. The list holds
                ' active units that are either linked and active for this good in GoodMeasureUnit
                ' or the good's Main_MeasureUnit_ID. Example: for Good_ID 42, both subqueries
                ' filter on 42.
                s = "(1=1)" & vbCrLf
                s &= "AND (IsActive = 1)" & vbCrLf
                s &= "AND (RowID IN(SELECT A.MeasureUnit_ID FROM GoodMeasureUnit A WHERE (A.Good_ID = " & Good_ID.ToString & ") AND (A.IsActive = 1) UNION SELECT Main_MeasureUnit_ID FROM Good G WHERE G.RowID = " & Good_ID.ToString & "))" & vbCrLf

                q = New MelriRia.FrmForienKeySelector
                With q
                    .ConnectionString = PublicVariables.CnString
                    .TableName = "MeasureUnit"
                    .FieldCode = "RowName"
                    .FieldDesc = "RowName"
                    .FieldDescCaption = "نام واحد اندازه گیری"
                    .FieldId = "RowID"
                    .OrderByField = "RowID"
                    .OrderByMode = MelriRia.FrmForienKeySelector.OrderByClause.Ascending
                    .WhereClause = s
                    ' Uses this form's TopMost value, so the selector is not hidden behind a
                    ' top-most form.
                    .TopMost = TopMost
                    .ShowDialog()
                    ' A ReturnId above zero means a unit was chosen. The cell is written before
                    ' Update_TempWhDocD_MeasureUnit_ID is called, which receives the current row
                    ' after the new MeasureUnit_ID is set.
                    If .ReturnId > 0 Then
                        GridEX1.CurrentRow.Cells("MeasureUnit_ID").Value = .ReturnId
                        Dim r As Boolean = Update_TempWhDocD_MeasureUnit_ID(GridEX1.CurrentRow)
                        If r = True Then
                            Fill_Grid()
                            txtSearchBarcode.Focus()
                        End If
                    End If
                End With

        End Select
    End Sub

#End Region

#Region "Text Changed Combos"

    ''' <summary>
    ''' Every change to the total refreshes the discount percent, then the tax percent, and
    ''' calculates the payable price last.
    ''' </summary>
    Private Sub txtTotalPrice_TextChanged(sender As Object, e As EventArgs) Handles txtTotalPrice.TextChanged
        Calculate_DiscountPercent()
        Calculate_TaxPercent()
        Calculate_PayablePrice()
    End Sub

#End Region
#End Region

End Class
