Imports System.Data.SqlClient
Imports Xunit
Imports SR_Common

''' <summary>
''' The warehouse operations (invoices, returns, wastage, drafts, manufacture, shift and stock-count
''' documents) through their own forms, on a database of their own with one person and two goods'
''' worth of base data.
''' </summary>
<Collection("DataLayer1")>
Public Class JobsOperationsTests
    Implements IDisposable

    Private ReadOnly SavedCn As Object = Ui.UseNewDatabase()
    Private ReadOnly SavedUser As PublicVariables.UserInfoRow = PublicVariables.CurrentUserInfo_
    Private ReadOnly SavedUserSettings As PublicVariables.AppUserSettingsRow = PublicVariables.AppUserSettings_

    Public Sub New()
        PublicVariables.CurrentUserInfo_ = New PublicVariables.UserInfoRow With {.RowID = 1, .IsAdmin = True}
        ' the user's settings that open the settle, card-reader and cheque forms after a save are off
        Dim U As ValueType = PublicVariables.AppUserSettings_
        For Each Fi In U.GetType().GetFields().Where(Function(x) x.Name.StartsWith("Show") AndAlso x.FieldType Is GetType(Boolean))
            Fi.SetValue(U, False)
        Next
        PublicVariables.AppUserSettings_ = CType(U, PublicVariables.AppUserSettingsRow)
        ' a person and a good (code 200, unit 1, bought at 1000, sold at 1500); warehouse 1 and unit 1 come with the schema
        Sql("INSERT INTO Person (Fix_PersonType_ID, Fix_PersonRemainderType_ID, RowCode, RowName) VALUES (1, 4, '100', @N)", "@N", "Person 1")
        Sql("INSERT INTO Good (Main_MeasureUnit_ID, Default_MeasureUnit_ID, Fix_GoodType_ID, RowCode, RowName, PurchasePrice, SalePrice) VALUES (1, 1, 1, '200', @N, 1000, 1500)", "@N", "Good 1")
        Sql("INSERT INTO GoodMeasureUnit (Good_ID, MeasureUnit_ID, TransformRatio, PurchasePrice, SalePrice) VALUES (1, 1, 1, 1000, 1500)")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each F In Application.OpenForms.Cast(Of Form)().ToList()
            F.Close()
        Next
        PublicVariables.CurrentUserInfo_ = SavedUser
        PublicVariables.AppUserSettings_ = SavedUserSettings
        Ui.UseDatabase(SavedCn)
    End Sub

    Private Shared Function Sql(ByVal Text As String, ByVal ParamArray NamesValues() As Object) As Object
        Using Cn As New SqlConnection(PublicVariables.CnString), Cmd As New SqlCommand(Text, Cn)
            For i = 0 To NamesValues.Length - 1 Step 2
                Cmd.Parameters.AddWithValue(CStr(NamesValues(i)), NamesValues(i + 1))
            Next
            Cn.Open()
            Return Cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>The stock of a good in a warehouse.</summary>
    Private Shared Function Stock(ByVal Good As Long, ByVal Warehouse As Long) As Decimal
        Return CDec(Sql("SELECT ISNULL(SUM(Stock), 0) FROM GoodWarehouse WHERE Good_ID = @G AND Warehouse_ID = @W", "@G", Good, "@W", Warehouse))
    End Function

    ''' <summary>Scans a code into the form's barcode box (typed, then Enter).</summary>
    Private Shared Sub Scan(ByVal F As Form, ByVal Code As String)
        Dim Box = CType(Ui.Member(F, "txtSearchBarcode"), Control)
        Box.Text = Code
        F.GetType().GetMethod("txtSearchBarcode_KeyDown", Ui.Flags).Invoke(F, {Box, New KeyEventArgs(Keys.Enter)})
    End Sub

    ''' <summary>Shows a form as its menu does and lets it load.</summary>
    Private Shared Function Open(Of T As Form)(ByVal F As T) As T
        F.Show()
        Application.DoEvents()
        Return F
    End Function

    ''' <summary>Opens FrmNewWhDoc as its menu does, for the given direction and kind.</summary>
    Private Shared Function NewWhDoc(ByVal T1 As Enums.Fix_WhDocType1, ByVal T2 As Enums.Fix_WhDocType2) As ValroBex.FrmNewWhDoc
        Dim F As New ValroBex.FrmNewWhDoc
        F.Fix_WhDocType1_ID_ = T1
        F.Fix_WhDocType2_ = T2
        CType(Ui.Member(F, "cboFix_WhDocType2_ID"), Control).Visible = False
        Return Open(F)
    End Function

    ''' <summary>
    ''' FrmNewWhDoc in each mode its menu opens: a scanned good saved with the person
    ''' makes a document of that kind priced at the good's purchase or sale price, and moves the
    ''' stock (10 before) by its direction. The wastage menu makes an input document of its own
    ''' kind, with no person and no price.
    ''' </summary>
    <Theory>
    <InlineData(Enums.Fix_WhDocType1.Input, Enums.Fix_WhDocType2.Purchase, 1000, 11)>
    <InlineData(Enums.Fix_WhDocType1.Output, Enums.Fix_WhDocType2.Sale, 1500, 9)>
    <InlineData(Enums.Fix_WhDocType1.Output, Enums.Fix_WhDocType2.PurchaseReturn, 1000, 9)>
    <InlineData(Enums.Fix_WhDocType1.Input, Enums.Fix_WhDocType2.SaleReturn, 1500, 11)>
    <InlineData(Enums.Fix_WhDocType1.Input, Enums.Fix_WhDocType2.Input_OmoorTolidi_Zaye, 0, 11)>
    Public Sub NewWhDocSavesItsKindAndMovesTheStock(ByVal T1 As Enums.Fix_WhDocType1, ByVal T2 As Enums.Fix_WhDocType2, ByVal Price As Decimal, ByVal After As Decimal)
        Sql("INSERT INTO GoodWarehouse (Good_ID, Warehouse_ID, Stock) VALUES (1, 1, 10)")
        Dim F = NewWhDoc(T1, T2)
        Dim Wastage = (T2 = Enums.Fix_WhDocType2.Input_OmoorTolidi_Zaye)
        If Not Wastage Then CObj(Ui.Member(F, "ucfPerson_ID")).ID = 1
        Scan(F, "200")
        Assert.Empty(Ui.Press(F, "btnSaveAndClose_Click", "Yes"))
        Assert.Equal(CLng(T2), CLng(Sql("SELECT Fix_WhDocType2_ID FROM WhDocH")))
        Assert.Equal(If(Wastage, -1L, 1L), CLng(Sql("SELECT Person_ID FROM WhDocH")))
        Assert.Equal(Price, CDec(Sql("SELECT TotalPrice FROM WhDocH")))
        Assert.Equal(After, Stock(1, 1))
    End Sub

    ''' <summary>
    ''' FrmNewWhDoc's shortcut help button: the help window has a line for each key the form acts
    ''' on and each reserved barcode.
    ''' </summary>
    <Fact>
    Public Sub ShortcutHelpTellsEachKeyAndReservedBarcode()
        Dim F = NewWhDoc(Enums.Fix_WhDocType1.Input, Enums.Fix_WhDocType2.Purchase)
        Ui.Press(F, "btnHelp_Click")
        Dim Lines = Application.OpenForms.OfType(Of ValroBex.FrmHelp)().Single().HelpText.Split({vbCrLf}, StringSplitOptions.None)
        For Each K In {"Esc", "F3", "F4", "F5", "F6", "F7", "F8", "F10", "F11", "F12", "Home", "End", "100000000000000000000000001", "100000000000000000000000002", "100000000000000000000000003"}
            Assert.Contains(Lines, Function(l) l.StartsWith(K & " : "))
        Next
    End Sub

    ''' <summary>
    ''' A price or quantity typed after spaces on the current line ("  2500++", "  250+") sets
    ''' the whole number typed.
    ''' </summary>
    <Fact>
    Public Sub SuffixCommandAfterSpacesReadsTheWholeNumber()
        Dim F = NewWhDoc(Enums.Fix_WhDocType1.Input, Enums.Fix_WhDocType2.Purchase)
        Scan(F, "200")
        Dim G = CObj(Ui.Member(F, "GridEX1"))
        G.MoveFirst()
        Scan(F, "  2500++")
        G.MoveFirst()
        Scan(F, "  250+")
        Assert.Equal("2500:250", CDec(G.GetRow(0).Cells("UnitPrice").Value).ToString("0") & ":" & CDec(G.GetRow(0).Cells("Quantity").Value).ToString("0"))
        F.Close()
    End Sub

    ''' <summary>
    ''' An invoice opened for edit as its list opens it: a quantity typed as "3+" on its line
    ''' replaces the line and the stock; the cash and card-reader settle forms then record the
    ''' amounts paid.
    ''' </summary>
    <Fact>
    Public Sub SavedInvoiceEditedAndSettled()
        Dim F = NewWhDoc(Enums.Fix_WhDocType1.Input, Enums.Fix_WhDocType2.Purchase)
        CObj(Ui.Member(F, "ucfPerson_ID")).ID = 1
        Scan(F, "200")
        Ui.Press(F, "btnSaveAndClose_Click", "Yes")
        Dim Id = CLng(Sql("SELECT RowID FROM WhDocH"))
        Dim E As New ValroBex.FrmNewWhDoc With {.FormMode_ = Enums.FrmNewEditModes.Edit, .Fix_WhDocType1_ID_ = Enums.Fix_WhDocType1.Input,
                                                .Fix_WhDocType2_ = Enums.Fix_WhDocType2.Purchase, .RowID_ = Id}
        Open(E)
        CObj(Ui.Member(E, "GridEX1")).MoveFirst()
        Scan(E, "3+")
        Assert.Empty(Ui.Press(E, "btnSaveAndClose_Click", "Yes"))
        Assert.Equal(3D, Stock(1, 1))
        Assert.Equal(3000D, CDec(Sql("SELECT PayablePrice FROM WhDocH WHERE RowID = @I", "@I", Id)))
        Dim S = Open(New ValroBex.FrmEditWhDocH_1 With {.RowID_ = Id})
        CObj(Ui.Member(S, "ucmSettlePrice")).Value = 1200D
        Ui.Press(S, "btnSaveAndClose_Click", "Yes")
        Assert.Equal(1200D, CDec(Sql("SELECT SettlePrice FROM WhDocH WHERE RowID = @I", "@I", Id)))
        Sql("INSERT INTO BankAccount (RowCode, RowName, HasCardReader) VALUES ('1', @N, 1)", "@N", "Bank")
        Dim C = Open(New ValroBex.FrmEditWhDocH_3 With {.RowID_ = Id})
        Assert.True(CType(Ui.Member(C, "btnSaveAndNew"), Control).Enabled)
        CObj(Ui.Member(C, "cboBankAccount")).SelectedValue = 1
        CObj(Ui.Member(C, "ucmSettlePrice")).Value = 500D
        Assert.Empty(Ui.Press(C, "btnSaveAndNew_Click", "Yes"))
        Assert.Equal(500D, CDec(Sql("SELECT SUM(SettlePrice) FROM WhDocHBankAccount WHERE WhDocH_ID = @I", "@I", Id)))
    End Sub

    ''' <summary>A purchase return of 4 edited down to 3 re-posts its accounting document: the person is debited 3,000.</summary>
    <Fact>
    Public Sub EditedPurchaseReturnPostsItsNewAmount()
        Sql("INSERT INTO GoodWarehouse (Good_ID, Warehouse_ID, Stock) VALUES (1, 1, 10)")
        Dim F = NewWhDoc(Enums.Fix_WhDocType1.Output, Enums.Fix_WhDocType2.PurchaseReturn)
        CObj(Ui.Member(F, "ucfPerson_ID")).ID = 1
        Scan(F, "200")
        CObj(Ui.Member(F, "GridEX1")).MoveFirst()
        Scan(F, "4+")
        Assert.Empty(Ui.Press(F, "btnSaveAndClose_Click", "Yes"))
        Assert.Equal(4000D, CDec(Sql("SELECT SUM(BedPrice) FROM DocD WHERE Fix_Acc1_ID = 5")))
        Dim E As New ValroBex.FrmNewWhDoc With {.FormMode_ = Enums.FrmNewEditModes.Edit, .Fix_WhDocType1_ID_ = Enums.Fix_WhDocType1.Output,
                                                .Fix_WhDocType2_ = Enums.Fix_WhDocType2.PurchaseReturn, .RowID_ = CLng(Sql("SELECT RowID FROM WhDocH"))}
        Open(E)
        CObj(Ui.Member(E, "GridEX1")).MoveFirst()
        Scan(E, "3+")
        Assert.Empty(Ui.Press(E, "btnSaveAndClose_Click", "Yes"))
        Assert.Equal(3000D, CDec(Sql("SELECT SUM(BedPrice) FROM DocD WHERE Fix_Acc1_ID = 5")))
    End Sub

    ''' <summary>
    ''' An invoice closed unsaved stays as a cancelled draft with its line; the draft list
    ''' restores it into a new invoice of its kind and direction (a purchase return goes out, as a
    ''' sale does), and saving that invoice takes the draft away.
    ''' </summary>
    <Theory>
    <InlineData(Enums.Fix_WhDocType1.Output, Enums.Fix_WhDocType2.Sale)>
    <InlineData(Enums.Fix_WhDocType1.Output, Enums.Fix_WhDocType2.PurchaseReturn)>
    Public Sub UnsavedInvoiceKeptAsDraftAndRestored(ByVal T1 As Enums.Fix_WhDocType1, ByVal T2 As Enums.Fix_WhDocType2)
        Sql("INSERT INTO GoodWarehouse (Good_ID, Warehouse_ID, Stock) VALUES (1, 1, 10)")
        Dim F = NewWhDoc(T1, T2)
        CObj(Ui.Member(F, "ucfPerson_ID")).ID = 1
        Scan(F, "200")
        F.Close()
        Assert.Equal(CLng(Enums.Fix_WhDocHTempType.Cancel), CLng(Sql("SELECT Fix_WhDocHTempType_ID FROM WhDocHTemp")))
        Dim L = Open(New ValroBex.FrmSelectWhDocHTemp)
        CObj(Ui.Member(L, "cboFix_WhDocType2_ID")).SelectedValue = T2
        CObj(Ui.Member(L, "GridEX1")).MoveFirst()
        Dim Before = Application.OpenForms.OfType(Of ValroBex.FrmNewWhDoc)().ToList()
        Assert.Empty(Ui.Press(L, "btnRestoreWhDocHTemp_Click"))
        Dim R = Application.OpenForms.OfType(Of ValroBex.FrmNewWhDoc)().Single(Function(x) Not Before.Contains(x))
        Application.DoEvents()
        Assert.Empty(Ui.Press(R, "btnSaveAndClose_Click", "Yes"))
        Assert.Equal(CLng(T2), CLng(Sql("SELECT Fix_WhDocType2_ID FROM WhDocH")))
        Assert.Equal(9D, Stock(1, 1))
        Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM WhDocHTemp")))
    End Sub

    ''' <summary>A manufacture document: the product scanned comes in, its formula's primary good goes out.</summary>
    <Fact>
    Public Sub ManufactureTakesTheFormulaGoodsOut()
        Sql("INSERT INTO Good (Main_MeasureUnit_ID, Default_MeasureUnit_ID, Fix_GoodType_ID, RowCode, RowName) VALUES (1, 1, 1, '300', @N)", "@N", "Product")
        Sql("INSERT INTO GoodMeasureUnit (Good_ID, MeasureUnit_ID, TransformRatio) VALUES (2, 1, 1)")
        Sql("INSERT INTO ProductionFormula (Product_Good_ID, Primary_Good_ID, ConsumeValue) VALUES (2, 1, 2)")
        Sql("INSERT INTO GoodWarehouse (Good_ID, Warehouse_ID, Stock) VALUES (1, 1, 10)")
        Dim F = Open(New ValroBex.FrmNewManufactureDoc)
        Scan(F, "300")
        Assert.Empty(Ui.Press(F, "btnSaveAndClose_Click", "Yes"))
        Assert.Equal(1D, Stock(2, 1))
        Assert.Equal(8D, Stock(1, 1))
    End Sub

    ''' <summary>
    ''' A manufacture document whose save throws (here its warehouse's number is beyond what the
    ''' save keeps), new or edited, is not taken as saved: the form stays open and nothing changes.
    ''' </summary>
    <Fact>
    Public Sub ManufactureThatFailsStaysOpenAndSavesNothing()
        Sql("INSERT INTO Good (Main_MeasureUnit_ID, Default_MeasureUnit_ID, Fix_GoodType_ID, RowCode, RowName) VALUES (1, 1, 1, '300', @N)", "@N", "Product")
        Sql("INSERT INTO GoodMeasureUnit (Good_ID, MeasureUnit_ID, TransformRatio) VALUES (2, 1, 1)")
        Sql("INSERT INTO ProductionFormula (Product_Good_ID, Primary_Good_ID, ConsumeValue) VALUES (2, 1, 2)")
        Sql("INSERT INTO GoodWarehouse (Good_ID, Warehouse_ID, Stock) VALUES (1, 1, 10)")
        Sql("INSERT INTO Warehouse (RowID, RowName) VALUES (40000, @N)", "@N", "Far")
        Dim F = Open(New ValroBex.FrmNewManufactureDoc)
        CObj(Ui.Member(F, "cboWarehouse_ID")).SelectedValue = 40000L
        Scan(F, "300")
        Ui.Press(F, "btnSaveAndClose_Click", "Yes")
        Assert.False(F.IsDisposed)
        Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM ManufactureDocH")))
        F.Close()

        Dim N = Open(New ValroBex.FrmNewManufactureDoc)
        CObj(Ui.Member(N, "cboWarehouse_ID")).SelectedValue = 1L
        Scan(N, "300")
        Assert.Empty(Ui.Press(N, "btnSaveAndClose_Click", "Yes"))
        Dim E = Open(New ValroBex.FrmNewManufactureDoc With {.FormMode_ = Enums.FrmNewEditModes.Edit, .RowID_ = CLng(Sql("SELECT RowID FROM ManufactureDocH"))})
        CObj(Ui.Member(E, "cboWarehouse_ID")).SelectedValue = 40000L
        Ui.Press(E, "btnSaveAndClose_Click", "Yes")
        Assert.False(E.IsDisposed)
        Assert.Equal(1L, CLng(Sql("SELECT Warehouse_ID FROM ManufactureDocH")))
        Assert.Equal(1D, Stock(2, 1))
        E.Close()
    End Sub

    ''' <summary>The wastage list as its menu opens it lists the wastage documents and no other kind.</summary>
    <Fact>
    Public Sub WastageListShowsOnlyWastage()
        For Each T In {Enums.Fix_WhDocType2.Input_OmoorTolidi_Zaye, Enums.Fix_WhDocType2.Purchase}
            Dim F = NewWhDoc(Enums.Fix_WhDocType1.Input, T)
            CObj(Ui.Member(F, "ucfPerson_ID")).ID = 1
            Scan(F, "200")
            Ui.Press(F, "btnSaveAndClose_Click", "Yes")
        Next
        Dim L As New ValroBex.FrmSelectWhDoc_2 With {.Fix_WhDocType1_ = Enums.Fix_WhDocType1.Input,
                                                    .cboFix_WhDocType2_ID_SelectedValue_ = Enums.Fix_WhDocType2.Input_OmoorTolidi_Zaye}
        Open(L)
        Dim G = CObj(Ui.Member(L, "GridEX1"))
        Assert.Equal(1, CInt(G.RowCount))
        G.MoveFirst()
        Assert.Equal(CLng(Enums.Fix_WhDocType2.Input_OmoorTolidi_Zaye), CLng(G.CurrentRow.Cells("Fix_WhDocType2_ID").Value))
    End Sub

    ''' <summary>A shift document moves the scanned good from one warehouse to the other.</summary>
    <Fact>
    Public Sub ShiftMovesStockBetweenWarehouses()
        Sql("INSERT INTO Warehouse (RowName) VALUES (@N)", "@N", "Second")
        Sql("INSERT INTO GoodWarehouse (Good_ID, Warehouse_ID, Stock) VALUES (1, 1, 10)")
        Dim F = Open(New ValroBex.FrmNewShiftDoc)
        CObj(Ui.Member(F, "cboWarehouse_ID_To")).SelectedValue = 2
        Scan(F, "200")
        Assert.Empty(Ui.Press(F, "btnSaveAndClose_Click", "Yes"))
        Assert.Equal(9D, Stock(1, 1))
        Assert.Equal(1D, Stock(1, 2))
    End Sub

    ''' <summary>
    ''' A shift whose save fails midway (here its destination's number is beyond what a stock
    ''' document keeps) leaves nothing saved and the stock as it was.
    ''' </summary>
    <Fact>
    Public Sub ShiftThatFailsMidwayLeavesNothingSaved()
        Sql("INSERT INTO Warehouse (RowID, RowName) VALUES (40000, @N)", "@N", "Far")
        Sql("INSERT INTO GoodWarehouse (Good_ID, Warehouse_ID, Stock) VALUES (1, 1, 10)")
        Dim F = Open(New ValroBex.FrmNewShiftDoc)
        CObj(Ui.Member(F, "cboWarehouse_ID_To")).SelectedValue = 40000L
        Scan(F, "200")
        Ui.Press(F, "btnSaveAndClose_Click", "Yes")
        Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM ShiftDocH")))
        Assert.Equal(10D, Stock(1, 1))
        F.Close()
    End Sub

    ''' <summary>A stock-count document sets the stock to the quantity counted.</summary>
    <Fact>
    Public Sub StockCountSetsTheCountedStock()
        Sql("INSERT INTO GoodWarehouse (Good_ID, Warehouse_ID, Stock) VALUES (1, 1, 10)")
        Dim F = Open(New ValroBex.FrmNewWarehouseComputationDoc)
        Scan(F, "200")
        Assert.Empty(Ui.Press(F, "btnSaveAndClose_Click", "Yes"))
        Assert.Equal(1D, Stock(1, 1))
        Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM WarehouseComputationDocH")))
    End Sub

    ''' <summary>After Save and New the next stock count can be of another warehouse again.</summary>
    <Fact>
    Public Sub StockCountSaveAndNewFreesTheWarehouse()
        Sql("INSERT INTO GoodWarehouse (Good_ID, Warehouse_ID, Stock) VALUES (1, 1, 10)")
        Dim F = Open(New ValroBex.FrmNewWarehouseComputationDoc)
        Scan(F, "200")
        Assert.False(CType(Ui.Member(F, "cboWarehouse_ID"), Control).Enabled)
        Assert.Empty(Ui.Press(F, "btnSaveAndNew_Click", "Yes"))
        Assert.True(CType(Ui.Member(F, "cboWarehouse_ID"), Control).Enabled)
        F.Close()
    End Sub
    ''' <summary>
    ''' Deleting a sale from the invoice list gives its goods back to the stock and takes its
    ''' accounting document away with it.
    ''' </summary>
    <Fact>
    Public Sub DeletedSaleGivesItsStockBack()
        Sql("INSERT INTO GoodWarehouse (Good_ID, Warehouse_ID, Stock) VALUES (1, 1, 10)")
        Dim F = NewWhDoc(Enums.Fix_WhDocType1.Output, Enums.Fix_WhDocType2.Sale)
        CObj(Ui.Member(F, "ucfPerson_ID")).ID = 1
        Scan(F, "200")
        Ui.Press(F, "btnSaveAndClose_Click", "Yes")
        Dim Id = CLng(Sql("SELECT RowID FROM WhDocH"))
        Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM DocH WHERE RelateRowID = @I", "@I", Id)))
        Dim L = Open(New ValroBex.FrmSelectWhDoc)
        CObj(Ui.Member(L, "cboFix_WhDocType2_ID")).SelectedValue = Enums.Fix_WhDocType2.Sale
        Dim G = CObj(Ui.Member(L, "GridEX1"))
        G.MoveFirst()
        G.SelectedItems.Add(0)
        Ui.Press(L, "UcGridToolBar1_Delete_Click", "Yes")
        Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM WhDocH")))
        Assert.Equal(10D, Stock(1, 1))
        Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM DocH WHERE RelateRowID = @I", "@I", Id)))
    End Sub

    ''' <summary>
    ''' An invoice printed from the invoice list while its report was never designed (no layout
    ''' stored) opens the report's preview, not an error.
    ''' </summary>
    <Fact>
    Public Sub InvoiceWithNoDesignedReportPrintsToItsPreview()
        Dim F = NewWhDoc(Enums.Fix_WhDocType1.Input, Enums.Fix_WhDocType2.Purchase)
        CObj(Ui.Member(F, "ucfPerson_ID")).ID = 1
        Scan(F, "200")
        Ui.Press(F, "btnSaveAndClose_Click", "Yes")
        PublicVariables.AppUserSettings_.InvoicePrintPreview = True
        PublicVariables.AppUserSettings_.PrintCount = 1
        Dim L = Open(New ValroBex.FrmSelectWhDoc)
        CObj(Ui.Member(L, "cboFix_WhDocType2_ID")).SelectedValue = Enums.Fix_WhDocType2.Purchase
        CObj(Ui.Member(L, "GridEX1")).MoveFirst()
        Assert.Equal({"پیش نمایش گزارش"}, Ui.Press(L, "btnPrint_A4_Click").Select(Function(m) m.Split(":"c)(0)))
    End Sub

    ''' <summary>
    ''' The sale checks of FrmNewWhDoc: with the stock check on, a sale of more than the stock is
    ''' refused with its message and nothing is saved; with it off, the same sale is saved.
    ''' </summary>
    <Fact>
    Public Sub SaleBeyondStockRefusedOnlyWhenStockIsChecked()
        Dim Saved = PublicVariables.AppSettings_
        Try
            For Each Check In {True, False}
                PublicVariables.AppSettings_.CanSaleMoreThanStock = Check
                Dim F = NewWhDoc(Enums.Fix_WhDocType1.Output, Enums.Fix_WhDocType2.Sale)
                CObj(Ui.Member(F, "ucfPerson_ID")).ID = 1
                Scan(F, "200")
                Dim Shown = Ui.Press(F, "btnSaveAndClose_Click", "Yes")
                Assert.Equal(If(Check, 0, 1), CInt(Sql("SELECT COUNT(*) FROM WhDocH")))
                Assert.Equal(If(Check, 1, 0), Shown.Count)
                F.Close()
            Next
            Assert.Equal(-1D, Stock(1, 1))
        Finally
            PublicVariables.AppSettings_ = Saved
        End Try
    End Sub

    ''' <summary>
    ''' The demo edition's trial limit stays in force: with 20 documents of a kind saved, a new one of
    ''' that kind is refused with its notice, while another kind is still saved.
    ''' </summary>
    <Fact>
    Public Sub DemoEditionStopsAtTwentyDocumentsOfAKind()
        Assert.Equal(Enums.EXE.Demo, PublicVariables.EXE_)
        For i = 1 To 20
            Sql("INSERT INTO WhDocH (Fix_WhDocType1_ID, Fix_WhDocType2_ID, Warehouse_ID, Person_ID, DocNo) VALUES (1, 1, 1, 1, @N)", "@N", i)
        Next
        Dim F = NewWhDoc(Enums.Fix_WhDocType1.Input, Enums.Fix_WhDocType2.Purchase)
        CObj(Ui.Member(F, "ucfPerson_ID")).ID = 1
        Scan(F, "200")
        Assert.Equal({"توجه"}, Ui.Press(F, "btnSaveAndClose_Click", "Yes").Select(Function(m) m.Split(":"c)(0)))
        Assert.Equal(20, CInt(Sql("SELECT COUNT(*) FROM WhDocH")))
        F.Close()
        Dim R = NewWhDoc(Enums.Fix_WhDocType1.Input, Enums.Fix_WhDocType2.SaleReturn)
        CObj(Ui.Member(R, "ucfPerson_ID")).ID = 1
        Scan(R, "200")
        Assert.Empty(Ui.Press(R, "btnSaveAndClose_Click", "Yes"))
        Assert.Equal(21, CInt(Sql("SELECT COUNT(*) FROM WhDocH")))
    End Sub
End Class
