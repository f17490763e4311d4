' Configures a warehouse document entry form according to its mode, and fills its lookups, grid
' and totals. FormMode_ (new, edit or view) decides which controls are locked, which persons and
' warehouses the lookups offer, and whether a new document number is fetched. Line items are held
' in temp tables on cn_Temp: CLEAR_DATA_ reopens that connection and recreates the tables, then
' Fill_Grid reloads the grid and recalculates the totals and header adjustments.
' FastInsertKala_via_Barcode resolves a scanned code to a good and a unit, prices the row through
' Get_UnitPrice and the selected document type, inserts it into the temp table and refreshes the
' grid. Methods that branch on cboFix_WhDocType2_ID.SelectedValue depend on Fill_Combo having
' bound that combo.
Partial Public Class FrmNewWhDoc
    Inherits System.Windows.Forms.Form

#Region " Methods "

#Region "SetFormModeProperties"
    ''' <summary>
    ''' Only ViewMode changes anything here; in new and edit modes the controls keep their designer
    ''' settings. In view mode every input is made read-only and shown in the Info colour, and it is
    ''' taken out of the tab order.
    ''' </summary>
    Private Sub SetFormModeProperties()
        Try
            Select Case FormMode_
                Case Is = SR_Common.Enums.FrmNewEditModes.ViewMode
                    txtDocNo.ReadOnly = True
                    txtRowDesc.ReadOnly = True
                    txtSearchBarcode.ReadOnly = True
                    txtReferenceValue.ReadOnly = True
                    txtTaxPercent.ReadOnly = True

                    txtDocNo.BackColor = System.Drawing.SystemColors.Info
                    txtRowDesc.BackColor = System.Drawing.SystemColors.Info
                    txtSearchBarcode.BackColor = System.Drawing.SystemColors.Info
                    txtReferenceValue.BackColor = System.Drawing.SystemColors.Info
                    txtTaxPercent.BackColor = System.Drawing.SystemColors.Info

                    txtDocNo.TabStop = False
                    txtRowDesc.TabStop = False
                    txtSearchBarcode.TabStop = False
                    txtReferenceValue.TabStop = False
                    txtTaxPercent.TabStop = False

                    ucFDate.Enabled = False
                    chkPayablePrice.Enabled = False
                    cboWarehouse_ID.Enabled = False

                    ' Turning off in-place editing on these columns keeps grid rows from being
                    ' changed. Removing the button from the unit column stops the unit from being
                    ' switched.
                    GridEX1.CurrentTable.Columns("Quantity").EditType = Janus.Windows.GridEX.EditType.NoEdit
                    GridEX1.CurrentTable.Columns("RowDesc").EditType = Janus.Windows.GridEX.EditType.NoEdit
                    GridEX1.CurrentTable.Columns("UnitPrice").EditType = Janus.Windows.GridEX.EditType.NoEdit
                    GridEX1.CurrentTable.Columns("DiscountPercent").EditType = Janus.Windows.GridEX.EditType.NoEdit
                    GridEX1.CurrentTable.Columns("DiscountPrice").EditType = Janus.Windows.GridEX.EditType.NoEdit
                    GridEX1.CurrentTable.Columns("TaxPercent").EditType = Janus.Windows.GridEX.EditType.NoEdit
                    GridEX1.CurrentTable.Columns("TaxPrice").EditType = Janus.Windows.GridEX.EditType.NoEdit
                    GridEX1.CurrentTable.Columns("MeasureUnit_ID_N").ButtonStyle = Janus.Windows.GridEX.ButtonStyle.NoButton

                    txtSearchBarcode.Visible = False
                    lblSearchBarCode.Visible = False
                    btnSettings.Visible = False
                    btnDelete.Visible = False
                    btnWhDocHInvoiceDecrease.Visible = False
                    btnWhDocHInvoiceIncrease.Visible = False
                    Me.btnNewPerson.Visible = False
                    Me.btnEditPerson.Visible = False
                    Me.btnHelp.Visible = False
                    Me.btnNewGood.Visible = False
                    Me.btnEditGood.Visible = False
                    PanelToolBar.Visible = False
                    btnSelectAll.Visible = False
                    btnSaveAndNew.Visible = False
                    btnSaveAndClose.Visible = False

                    ' The Exit button takes the position of the now-hidden btnSaveAndNew.
                    btnExit.Location = btnSaveAndNew.Location

                    ' The grid is moved up to sit 2 px below the header panel and is grown into
                    ' the space the hidden toolbar leaves. For example, with a toolbar height of
                    ' 30 the grid grows by 30*2-5 = 55 px.
                    GridEX1.Top = Panel_WhDocH.Top + Panel_WhDocH.Height + 2
                    GridEX1.Height = GridEX1.Height + PanelToolBar.Height * 2 - 5

            End Select

        Catch ex As Exception
            ' Errors are not shown to the user. They are stored in LastErrorDesc_ and logged, and
            ' any control changes made before the failure stay in place.
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmNewWhDoc\Private Sub SetFormModeProperties()", Err.Description)
        End Try

    End Sub
#End Region

#Region "Set_ucf_Properties"
    ''' <summary>
    ''' Builds the WHERE filter for the ucfPerson_ID lookup. It starts with (1=1) so that every
    ''' clause added later can begin with AND.
    ''' </summary>
    Private Sub Set_ucf_Properties()
        Try
            Dim WhereClause_ As String
            WhereClause_ = " (1=1) "

            Select Case FormMode_
                ' In new mode the lookup offers only active persons, narrowed by Fix_PersonType_ID
                ' for the four invoice types. Any other document type gets no person-type filter.
                Case Is = SR_Common.Enums.FrmNewEditModes.NewMode
                    WhereClause_ += " AND (IsActive = 1) " & vbCrLf
                    Select Case cboFix_WhDocType2_ID.SelectedValue
                        Case Is = SR_Common.Enums.Fix_WhDocType2.InPurchaseInvoice
                            WhereClause_ += " AND (Fix_PersonType_ID IN(1,3)) " & vbCrLf
                        Case Is = SR_Common.Enums.Fix_WhDocType2.OutSaleInvoice
                            WhereClause_ += " AND (Fix_PersonType_ID IN(1,2,4,5,6)) " & vbCrLf
                        Case Is = SR_Common.Enums.Fix_WhDocType2.InPurchaseBackInvoice
                            WhereClause_ += " AND (Fix_PersonType_ID IN(1,3)) " & vbCrLf
                        Case Is = SR_Common.Enums.Fix_WhDocType2.OutSaleBackInvoice
                            WhereClause_ += " AND (Fix_PersonType_ID IN(1,2,4,5,6)) " & vbCrLf
                    End Select

                ' In edit mode the saved header is read to get its Person_ID. That ID is ORed into
                ' each condition so the person already on the document stays selectable even if
                ' now inactive or of another type. For example, an inactive person 57 still
                ' matches (IsActive = 1) OR (RowID = 57). If no header row is found or Person_ID
                ' is not numeric, -1 is used.
                Case Is = SR_Common.Enums.FrmNewEditModes.EditMode
                    Dim WhDocH_Person_ID As Int64 = -1
                    Dim tblWhDocH As DataTable
                    Dim clsWhDocH As New SR_DatabaseLayer.Salesroom.WhDocH
                    tblWhDocH = clsWhDocH.Select_By_RowID(RowID_)
                    If tblWhDocH.Rows.Count > 0 Then
                        WhDocH_Person_ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(tblWhDocH.Rows(0)("Person_ID"), -1)
                    End If
                    clsWhDocH = Nothing
                    tblWhDocH.Dispose()

                    WhereClause_ += " AND ((IsActive = 1) OR (RowID = " & WhDocH_Person_ID & ")) " & vbCrLf
                    Select Case cboFix_WhDocType2_ID.SelectedValue
                        Case Is = SR_Common.Enums.Fix_WhDocType2.InPurchaseInvoice
                            WhereClause_ += " AND ((Fix_PersonType_ID IN(1,3)) OR (RowID = " & WhDocH_Person_ID & ")) " & vbCrLf
                        Case Is = SR_Common.Enums.Fix_WhDocType2.OutSaleInvoice
                            WhereClause_ += " AND ((Fix_PersonType_ID IN(1,2,4,5,6)) OR (RowID = " & WhDocH_Person_ID & ")) " & vbCrLf
                        Case Is = SR_Common.Enums.Fix_WhDocType2.InPurchaseBackInvoice
                            WhereClause_ += " AND ((Fix_PersonType_ID IN(1,3)) OR (RowID = " & WhDocH_Person_ID & "))" & vbCrLf
                        Case Is = SR_Common.Enums.Fix_WhDocType2.OutSaleBackInvoice
                            WhereClause_ += " AND ((Fix_PersonType_ID IN(1,2,4,5,6)) OR (RowID = " & WhDocH_Person_ID & "))" & vbCrLf
                    End Select

                ' View mode adds nothing, so the filter stays (1=1).
                Case Is = SR_Common.Enums.FrmNewEditModes.ViewMode

            End Select

            ' The connection string and filter are set on the lookup only at the end. If an
            ' earlier step throws, the lookup keeps its previous settings.
            With ucfPerson_ID
                .ConnectionString = SR_Common.PublicVariables.CnString
                .WhereClause = WhereClause_
            End With


        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmNewWhDoc\Sub Set_ucf_Properties()", Err.Description)
        End Try

    End Sub
#End Region

#Region "Fill_Grid"

    ''' <summary>
    ''' Remembers the selected row's RowID, rebinds the grid to freshly read temp rows, and searches
    ''' for that RowID again so the selection can survive the reload. It then shows the total and
    ''' runs the increase, decrease and header-temp updates in this order.
    ''' </summary>
    Public Sub Fill_Grid()
        Set_current_RowID()
        dt_ = Select_All_TempWhDocD()
        GridEX1.DataSource = dt_
        GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID)
        Show_TotalPrice()
        Update_TempWhDocHInvoiceIncrease_IncreasePrice()
        Update_TempWhDocHInvoiceDecrease_DecreasePrice()
        UPDATE_WhDocHTemp()
    End Sub

#End Region

#Region "Set_current_RowID"

    ''' <summary>
    ''' current_RowID is set to -1 first, so every early exit leaves the no-selection value. A RowID
    ''' cell that is not numeric also gives -1.
    ''' </summary>
    Private Sub Set_current_RowID()
        current_RowID = -1
        If GridEX1.RowCount < 0 Then
            Exit Sub
        End If

        If IsNothing(GridEX1.CurrentRow) Then
            Exit Sub
        End If

        ' A negative index means the current row is not a data row, so no RowID is read.
        If GridEX1.CurrentRow.RowIndex() < 0 Then
            Exit Sub
        End If

        current_RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
    End Sub
#End Region

#Region "CLEAR DATA"
    ''' <summary>
    ''' Resets the form for the next document. It keeps the payable amount, recreates the temp
    ''' tables on a reopened cn_Temp, reloads the grid and zeroes the totals. In new mode it also
    ''' fetches a new document number and per-type defaults.
    ''' </summary>
    Private Sub CLEAR_DATA_()

        ' The payable amount is captured before its textbox is zeroed, so it can be put back when
        ' chkPayablePrice is checked. Non-numeric text gives 0.
        Dim PayablePrice_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(txtPayablePrice.Text, 0)

        txtDocNo.Text = ""
        txtReferenceValue.Text = ""
        txtRowDesc.Text = ""

        WhDocHTemp_ID_ = -1

        ' An open connection is closed before Open, because ADO.NET throws when Open is called on
        ' a connection that is already open.
        If cn_Temp.State = ConnectionState.Open Then
            cn_Temp.Close()
        End If
        cn_Temp.Open()

        ' The temp tables are created on the reopened connection before Fill_Grid reads from them.
        Create_TempTable_WhDocD()
        Create_TempTable_WhDocHInvoiceIncrease()
        Create_TempTable_WhDocHInvoiceDecrease()
        Fill_Grid()


        txtSearchBarcode.Text = ""
        txtRowDesc.Text = ""
        ' These assignments run after Fill_Grid, so they override whatever totals it displayed.
        txtTotalPrice.Text = "0"
        txtDiscountPercent.Text = "0"
        txtTaxPercent.Text = "0"
        txtDiscountPrice.Text = "0"
        txtTaxPrice.Text = "0"
        txtPayablePrice.Text = "0"
        txtStock.Text = ""
        lblStockMainMeasurUnit_N.Text = ""
        txtStock.BackColor = System.Drawing.SystemColors.Info
        Panel_Stock.Refresh()


        ' Defaults are applied only to new documents; edit and view modes keep the loaded values.
        If FormMode_ = SR_Common.Enums.FrmNewEditModes.NewMode Then
            Show_NewDocNo()

            Select Case cboFix_WhDocType2_ID.SelectedValue
                Case Is = SR_Common.Enums.Fix_WhDocType2.InPurchaseInvoice
                    ucfPerson_ID.ID = -1

                ' A sale invoice starts with the application's default discount and tax
                ' percentages. The user's default person is set only when that setting is enabled,
                ' the default is not -1 and it differs from the person already chosen.
                Case Is = SR_Common.Enums.Fix_WhDocType2.OutSaleInvoice
                    txtDiscountPercent.Text = SR_Common.PublicVariables.AppSettings_.DefaultDiscountPercent.ToString()
                    txtTaxPercent.Text = SR_Common.PublicVariables.AppSettings_.DefaultTaxPercent.ToString()

                    If SR_Common.PublicVariables.AppUserSettings_.IsDefaultPerson_ID_FactorForosh = True Then
                        If ((ucfPerson_ID.ReturnId <> SR_Common.PublicVariables.AppUserSettings_.DefaultPerson_ID_FactorForosh) And (SR_Common.PublicVariables.AppUserSettings_.DefaultPerson_ID_FactorForosh <> -1)) Then
                            ucfPerson_ID.ID = SR_Common.PublicVariables.AppUserSettings_.DefaultPerson_ID_FactorForosh
                        End If
                    End If

                Case Is = SR_Common.Enums.Fix_WhDocType2.InPurchaseBackInvoice
                    ucfPerson_ID.ID = -1

                ' A sale-back invoice leaves the chosen person as it is.
                Case Is = SR_Common.Enums.Fix_WhDocType2.OutSaleBackInvoice

            End Select
        End If

        ' The saved amount is restored with thousands separators and no decimals. For example,
        ' 1234567.8 is shown as "1,234,568".
        If chkPayablePrice.Checked = True Then
            txtPayablePrice.Text = PayablePrice_.ToString("#,##0")
        End If

        ' Focus returns to the barcode box, ready for the next scan.
        txtSearchBarcode.Focus()

    End Sub
#End Region

#Region "Fill_Combo"
    ''' <summary>
    ''' Binds the warehouse, document-type, good-type and report combos. In edit mode the saved
    ''' header's Warehouse_ID is ORed into the warehouse filter, so that warehouse is listed even if
    ''' it is now inactive. If no header row is found, -1 is used.
    ''' </summary>
    Private Sub Fill_Combo()
        Dim tbl_Warehouse, tbl_Fix_WhDocType2, tbl_Fix_GoodType, tbl_Fix_Reports As DataTable
        Dim clsWarehouse As SR_DatabaseLayer.Salesroom.Warehouse
        Dim clsFix_WhDocType2 As SR_DatabaseLayer.Salesroom.Fix_WhDocType2
        Dim clsFix_GoodType As SR_DatabaseLayer.Salesroom.Fix_GoodType
        Dim clsFix_Reports As SR_DatabaseLayer.General.Fix_Reports

        Dim paramWhereClause As String = ""

        Dim editWarehouse_ID As Int64 = -1

        If FormMode_ = SR_Common.Enums.FrmNewEditModes.EditMode Then
            Dim editWhDocH As New SR_DatabaseLayer.Salesroom.WhDocH
            Dim tblEditWhDocH As DataTable = editWhDocH.Select_By_RowID(RowID_)

            If tblEditWhDocH.Rows.Count > 0 Then
                editWarehouse_ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(tblEditWhDocH.Rows(0)("Warehouse_ID"), -1)
            End If
            tblEditWhDocH.Dispose()
            editWhDocH = Nothing

            paramWhereClause = " AND ((IsActive=1) OR (RowID = " & editWarehouse_ID & ")) "
        End If
        ' New mode asks Select_All for active warehouses only. Edit and view modes pass NotView,
        ' and edit mode also adds the OR clause built above.
        Dim clsIsActive As SR_Common.Enums.IsActive = SR_Common.Enums.IsActive.NotView
        Select Case FormMode_
            Case SR_Common.Enums.FrmNewEditModes.NewMode
                clsIsActive = SR_Common.Enums.IsActive.[True]
            Case SR_Common.Enums.FrmNewEditModes.EditMode
                clsIsActive = SR_Common.Enums.IsActive.NotView
            Case SR_Common.Enums.FrmNewEditModes.ViewMode
                clsIsActive = SR_Common.Enums.IsActive.NotView
        End Select

        clsWarehouse = New SR_DatabaseLayer.Salesroom.Warehouse
        tbl_Warehouse = clsWarehouse.Select_All(clsIsActive, paramWhereClause)
        With cboWarehouse_ID
            .DataSource = tbl_Warehouse
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With

        clsFix_WhDocType2 = New SR_DatabaseLayer.Salesroom.Fix_WhDocType2
        ' Document types are limited to those under Fix_WhDocType1_ID_.
        tbl_Fix_WhDocType2 = clsFix_WhDocType2.Select_All(Fix_WhDocType1_ID_, "")
        With cboFix_WhDocType2_ID
            .DataSource = tbl_Fix_WhDocType2
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With

        ' Only new mode preselects Fix_WhDocType2_, and only when it is positive. Otherwise the
        ' combo keeps the selection it got from binding.
        Select Case FormMode_
            Case SR_Common.Enums.FrmNewEditModes.NewMode
                If Fix_WhDocType2_ > 0 Then
                    cboFix_WhDocType2_ID.SelectedValue = CType(Fix_WhDocType2_, SR_Common.Enums.Fix_WhDocType2)
                End If
            Case SR_Common.Enums.FrmNewEditModes.EditMode
            Case SR_Common.Enums.FrmNewEditModes.ViewMode
        End Select

        clsFix_GoodType = New SR_DatabaseLayer.Salesroom.Fix_GoodType
        tbl_Fix_GoodType = clsFix_GoodType.Select_All("")
        With cboFix_GoodType
            .DataSource = tbl_Fix_GoodType
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With

        clsFix_Reports = New SR_DatabaseLayer.General.Fix_Reports
        ' The report list is restricted to RowIDs 1 to 4 and preselects the user's default report.
        tbl_Fix_Reports = clsFix_Reports.Select_All("AND RowID IN(1,2,3,4)")
        With cboDefaultFix_Reports_ID
            .DataSource = tbl_Fix_Reports
            .DisplayMember = "RowName"
            .ValueMember = "RowID"
            .SelectedValue = SR_Common.PublicVariables.AppUserSettings_.DefaultFix_Reports_ID
        End With

        clsFix_Reports = Nothing

    End Sub

#End Region

#Region "FastInsertKala_via_Barcode"

    ''' <summary>
    ''' Looks up the code in stages, and each later stage runs only while Good_ID_ is still -1. The
    ''' first stage checks the good code within the selected good type. For Kala, the second checks
    ''' GoodCodingSystems and the third checks GoodMeasureUnitCodingSystems, which also supplies the
    ''' unit tied to that code.
    ''' </summary>
    Private Sub FastInsertKala_via_Barcode(ByVal KalaBarCode_ As String, ByVal Quantity_ As Decimal)

        Dim clsGood As New SR_DatabaseLayer.Salesroom.Good
        Dim clsGoodMeasureUnit As New SR_DatabaseLayer.Salesroom.GoodMeasureUnit
        Dim dt_ As New DataTable
        Dim Good_ID_ As Int64 = clsGood.Get_RowID(SR_Common.Enums.IsActive.[True], cboFix_GoodType.SelectedValue, KalaBarCode_)
        Dim MeasureUnit_ID_ As Int64 = -1

        If Good_ID_ = -1 And cboFix_GoodType.SelectedValue = SR_Common.Enums.Fix_GoodType.Kala Then
            Dim clsGoodCodingSystems As New SR_DatabaseLayer.Salesroom.GoodCodingSystems
            Good_ID_ = clsGoodCodingSystems.Get_Good_ID(SR_Common.Enums.IsActive.[True], KalaBarCode_)
            clsGoodCodingSystems = Nothing
        End If

        If Good_ID_ = -1 And cboFix_GoodType.SelectedValue = SR_Common.Enums.Fix_GoodType.Kala Then
            Dim clsGoodMeasureUnitCodingSystems As New SR_DatabaseLayer.Salesroom.GoodMeasureUnitCodingSystems
            Good_ID_ = clsGoodMeasureUnitCodingSystems.Get_Good_ID(SR_Common.Enums.IsActive.[True], KalaBarCode_)
            MeasureUnit_ID_ = clsGoodMeasureUnitCodingSystems.Get_MeasureUnit_ID(SR_Common.Enums.IsActive.NotView, KalaBarCode_)
            clsGoodMeasureUnitCodingSystems = Nothing
        End If

        ' If no good was found, Good_ID_ is still -1 and the else branch handles the unknown code.
        dt_ = clsGood.Select_By_RowID(Good_ID_)

        If dt_.Rows.Count > 0 Then

            ' A unit taken from the barcode wins; otherwise the good's default unit is used.
            If MeasureUnit_ID_ = -1 Then
                MeasureUnit_ID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(dt_.Rows(0)("Default_MeasureUnit_ID"), -1)
            End If

            Dim KalaMainMeasureUnit_ID_ As Int64 = AmirLibrary.AmirValidation.Validating.GetNumericValue(dt_.Rows(0)("Main_MeasureUnit_ID"), -1)

            Dim MainQuantity_ As Decimal = Quantity_
            ' MainQuantity_ is the quantity in the good's main unit. For example, 2 of a unit with
            ' ratio 12 gives 24. A missing ratio reads as 0, which makes MainQuantity_ 0.
            If MeasureUnit_ID_ <> KalaMainMeasureUnit_ID_ Then
                Dim TransformRatio As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(clsGoodMeasureUnit.Get_TransformRatio(Good_ID_, MeasureUnit_ID_), 0)
                MainQuantity_ = Quantity_ * TransformRatio
            End If


            Dim UnitPrice As Decimal
            UnitPrice = Get_UnitPrice(Good_ID_, MeasureUnit_ID_)

            Dim RowDesc As String = ""

            ' The purchase price is for the chosen unit, or -1 if the value is not numeric. Its
            ' total uses Quantity_ in that unit, not MainQuantity_.
            Dim PurchasePrice_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(clsGood.Get_PurchasePrice(Good_ID_, MeasureUnit_ID_), -1)
            Dim TotalPurchasePrice_ As Decimal = PurchasePrice_ * Quantity_

            Dim DiscountPercent_ As Decimal = 0
            Dim DiscountPrice_ As Decimal = 0
            ' Discounts apply only to sale invoices. The group percentage is tried first, and only
            ' when it is not positive is the good's fixed discount amount used. For example, 10%
            ' of 5000*3 gives 1500.
            If cboFix_WhDocType2_ID.SelectedValue = SR_Common.Enums.Fix_WhDocType2.OutSaleInvoice Then
                DiscountPercent_ = SR_DatabaseLayer.Salesroom.Functions.Get_DiscountGroupGood(Good_ID_)
                If DiscountPercent_ > 0 Then
                    DiscountPrice_ = (DiscountPercent_ * (UnitPrice * Quantity_)) / 100
                Else
                    DiscountPrice_ = SR_DatabaseLayer.Salesroom.Functions.Get_DiscountPrice_Good(Good_ID_)
                End If
            End If

            Dim TaxPercent_ As Decimal = 0
            If cboFix_WhDocType2_ID.SelectedValue = SR_Common.Enums.Fix_WhDocType2.OutSaleInvoice Then
                TaxPercent_ = SR_DatabaseLayer.Salesroom.Functions.Get_TaxGroupGood(Good_ID_)
            End If

            ' Tax is taken on the gross amount before discount, and the total is gross minus
            ' discount plus tax. For example, 15000 - 1500 + 9% of 15000 (1350) gives 14850.
            Dim TaxPrice_ As Decimal = (TaxPercent_ * (UnitPrice * Quantity_)) / 100
            Dim TotalPrice_ As Decimal = ((UnitPrice * Quantity_) - DiscountPrice_) + TaxPrice_

            Dim SalePrice_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(clsGood.Get_SalePrice(Good_ID_, MeasureUnit_ID_), -1)
            If Insert_TempWhDocD(Good_ID_, _
                                   MeasureUnit_ID_, _
                                   KalaMainMeasureUnit_ID_, _
                                   Quantity_, _
                                   MainQuantity_, _
                                   UnitPrice, _
                                   TaxPercent_, _
                                   TotalPrice_, _
                                   DiscountPercent_, _
                                   DiscountPrice_, _
                                   PurchasePrice_, _
                                   TaxPrice_, _
                                   TotalPurchasePrice_, _
                                   RowDesc, _
                                   SalePrice_) = True Then

                ' After a successful insert the grid is reloaded, both search boxes are cleared
                ' and the new last row is selected.
                Fill_Grid()
                txtSearchBarcode.Text = ""
                Uc_GoodSelector1.txtSearch.Text = ""
                GridEX1.MoveLast()

                ' Purchase invoices move focus to the quantity cell for editing. Errors there are
                ' ignored, so the insert is not affected.
                If cboFix_WhDocType2_ID.SelectedValue = SR_Common.Enums.Fix_WhDocType2.InPurchaseInvoice Then
                    Try
                        GridEX1.Focus()
                        GridEX1.CurrentColumn = GridEX1.CurrentTable.Columns("Quantity")
                    Catch ex As Exception

                    End Try
                End If

            End If
        Else
            ' For purchase invoices, an unknown code opens the new-good dialog as a modal window,
            ' prefilled from txtSearchBarcode rather than from KalaBarCode_. Other document types
            ' only show an alarm.
            If cboFix_WhDocType2_ID.SelectedValue = SR_Common.Enums.Fix_WhDocType2.InPurchaseInvoice Then
                Dim FrmNewGoodInPurchaseInvoice_ As New FrmNewGoodInPurchaseInvoice
                With FrmNewGoodInPurchaseInvoice_
                    .CalledForm_ = Me
                    .txtRowCode.Text = txtSearchBarcode.Text.Trim

                    .ShowDialog()
                End With
            Else
                ShowAlarm_For_notFoundedBarcode()
            End If

        End If

    End Sub
#End Region

#Region "Get_UnitPrice"
    ''' <summary>
    ''' Uses the purchase price for purchase, purchase-back and transfer-out documents, and the sale
    ''' price for sale and sale-back documents. Any other type returns 0, and a price that is not
    ''' numeric returns -1. The unit defaults to -1 when none is passed.
    ''' </summary>
    Private Function Get_UnitPrice(ByVal Good_RowID_ As Int64, Optional ByVal MeasureUnit_ID_ As Int64 = -1)
        Dim clsGood As New SR_DatabaseLayer.Salesroom.Good
        Dim UnitPrice_ As Decimal = 0

        Select Case cboFix_WhDocType2_ID.SelectedValue
            Case Is = SR_Common.Enums.Fix_WhDocType2.InPurchaseInvoice 'خرید جنس
                UnitPrice_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(clsGood.Get_PurchasePrice(Good_RowID_, MeasureUnit_ID_), -1)

            Case Is = SR_Common.Enums.Fix_WhDocType2.OutSaleBackInvoice 'برگشت از فروش
                UnitPrice_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(clsGood.Get_SalePrice(Good_RowID_, MeasureUnit_ID_), -1)

            Case Is = SR_Common.Enums.Fix_WhDocType2.OutSaleInvoice 'فروش جنس
                UnitPrice_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(clsGood.Get_SalePrice(Good_RowID_, MeasureUnit_ID_), -1)

            Case Is = SR_Common.Enums.Fix_WhDocType2.InPurchaseBackInvoice 'برگشت از خرید
                UnitPrice_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(clsGood.Get_PurchasePrice(Good_RowID_, MeasureUnit_ID_), -1)

            Case Is = SR_Common.Enums.Fix_WhDocType2.TransferOutFromWarehouse 'حواله انبار
                UnitPrice_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(clsGood.Get_PurchasePrice(Good_RowID_, MeasureUnit_ID_), -1)
        End Select

        Return UnitPrice_

    End Function
#End Region

#Region "Show_NewDocNo"

    ''' <summary>
    ''' In new mode this asks WhDocH for the next number for the selected document type. Locking or
    ''' unlocking txtDocNo by PreferDocNoBySystem happens in every mode.
    ''' </summary>
    Private Sub Show_NewDocNo()
        If (FormMode_ = SR_Common.Enums.FrmNewEditModes.NewMode) Then
            Dim clsWhDocH As New SR_DatabaseLayer.Salesroom.WhDocH
            txtDocNo.Text = clsWhDocH.Get_New_DocNo(cboFix_WhDocType2_ID.SelectedValue)
            clsWhDocH = Nothing
        End If

        If SR_Common.PublicVariables.AppSettings_.PreferDocNoBySystem = True Then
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

#End Region

End Class
