Imports Xunit
Imports SR_Common
Imports SR_DatabaseLayer
Imports SR_DatabaseLayer.DatabaseHelper
Imports SR_DatabaseLayer.Salesroom
Imports SR_DatabaseLayer.Accounting

''' <summary>
''' The report windows as FrmMain opens them, on a fresh database holding, dated today: a
''' purchase from person P1 of 10 of good A at 100 and 2 of a service S at 50, a sale to him of 3 of A
''' at 150 settled in cash, a sale of 1 of A at 150 to P2 on credit, a cheque of 500 received from P1
''' and one of 400 paid to him, and a cash receipt of 300 from him into the coffer.
''' </summary>
<Collection("DataLayer1")>
Public Class JobsReportsTests
    Implements IDisposable

    Private ReadOnly SavedCn As Object = Ui.UseNewDatabase()
    Private ReadOnly Today As String = AmirLibrary.FarsiDate.strFarsiDate
    Private Person, Person2, Warehouse, Coffer, Bank, GoodA, Service As Long

    Public Sub New()
        PublicVariables.CurrentUserInfo_ = New PublicVariables.UserInfoRow With {.RowID = 1, .IsAdmin = True}
        PublicVariables.CurrentFinancialYear_ = New PublicVariables.FinancialYearRow With {.RowID = 1}
        Dim Unit As Long = NewRow("INSERT INTO MeasureUnit (RowName) VALUES (N'عدد')")
        Person = NewRow("INSERT INTO Person (RowCode, RowName) VALUES ('P1', N'احمد')")
        Person2 = NewRow("INSERT INTO Person (RowCode, RowName) VALUES ('P2', N'رضا')")
        Warehouse = NewRow("INSERT INTO Warehouse (RowName) VALUES (N'انبار')")
        Coffer = NewRow("INSERT INTO Coffer (RowName) VALUES (N'صندوق')")
        Bank = NewRow("INSERT INTO BankAccount (RowCode, RowName) VALUES ('B1', N'ملی')")
        GoodA = NewRow("INSERT INTO Good (RowCode, RowName, Main_MeasureUnit_ID, OrderPoint) VALUES ('A', N'قند', " & Unit & ", 8)")
        Service = NewRow("INSERT INTO Good (RowCode, RowName, Main_MeasureUnit_ID, Fix_GoodType_ID) VALUES ('S', N'حمل', " & Unit & ", 2)")
        SaveInvoice(Enums.Fix_WhDocType1.Input, Enums.Fix_WhDocType2.Purchase, Person, 0, {GoodA, 10, 100, 0}, {Service, 2, 50, 0})
        SaveInvoice(Enums.Fix_WhDocType1.Output, Enums.Fix_WhDocType2.Sale, Person, 450, {GoodA, 3, 150, 100})
        SaveInvoice(Enums.Fix_WhDocType1.Output, Enums.Fix_WhDocType2.Sale, Person2, 0, {GoodA, 1, 150, 100})
        Using Cn = OpenConnection()
            Dim Tr = Cn.BeginTransaction()
            Assert.True(New ChequeRecH(Tr, Cn).Insert_("ملی", "مرکزی", "123", 777, Person, Today, Today, 500, "", "", Guid.NewGuid().ToString()))
            Dim Rec As Long = CLng(ExecuteScalar(Tr, Cn, "SELECT MAX(RowID) FROM ChequeRecH"))
            Assert.True(New ChequeRecD(Tr, Cn).Insert_(Rec, Enums.Fix_ChequeRecStatus.Pending, -1, -1, -1, Today, "", ""))
            Assert.True(New AutoDoc(Tr, Cn).ChequeRec_1(Rec))
            Dim Book As Long = CLng(ExecuteScalar(Tr, Cn, "INSERT INTO ChequeBook (BankAccount_ID, RowName, FrirsPageSerial, PagesCount) VALUES (@B, N'دسته', 1, 1); SELECT SCOPE_IDENTITY()", "@B", Bank))
            Dim Page As Long = CLng(ExecuteScalar(Tr, Cn, "INSERT INTO ChequeBookPage (ChequeBook_ID, PageSerial, IsVoid) VALUES (@B, 1, 0); SELECT SCOPE_IDENTITY()", "@B", Book))
            Assert.True(New ChequePayH(Tr, Cn).Insert_(Page, Person, Today, Today, 400, "", "", Guid.NewGuid().ToString()))
            Assert.True(New AutoDoc(Tr, Cn).ChequePay_1(CLng(ExecuteScalar(Tr, Cn, "SELECT MAX(RowID) FROM ChequePayH"))))
            Assert.True(New SimpleDoc(Tr, Cn).Insert_(1, 1, Today, 300, Coffer, Person, "", "", Guid.NewGuid().ToString()))
            Assert.True(New AutoDoc(Tr, Cn).SimpleDoc(CLng(ExecuteScalar(Tr, Cn, "SELECT MAX(RowID) FROM SimpleDoc"))))
            Tr.Commit()
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.UseDatabase(SavedCn)
    End Sub

    Private Shared Function NewRow(ByVal Sql As String) As Long
        Return CLng(ExecuteScalar(Nothing, Nothing, Sql & "; SELECT SCOPE_IDENTITY()"))
    End Function

    ''' <summary>Saves an invoice as FrmNewWhDoc does; each line is (good, quantity, unit price, purchase unit price).</summary>
    Private Sub SaveInvoice(ByVal Type1 As Integer, ByVal Type2 As Integer, ByVal Person As Long, ByVal SettlePrice As Decimal, ByVal ParamArray Lines()() As Decimal)
        Using Cn = OpenConnection()
            Dim Tr = Cn.BeginTransaction()
            Dim H As New WhDocH(Tr, Cn)
            Dim DocNo As Long = H.Get_New_DocNo(Type2), Total As Decimal = Lines.Sum(Function(L) L(1) * L(2))
            Assert.True(H.Insert_(Type1, Type2, Warehouse, 0, Coffer, Person, DocNo, Today, 0, 0, SettlePrice, "", 0, 0, Total, 0, 0, Total, "", 0, 0, Total, Guid.NewGuid().ToString()))
            Dim ID As Long = H.Get_RowID(DocNo, Type2)
            For Each L In Lines
                ExecuteCommand(Tr, Cn, "INSERT INTO WhDocD (FinancialYear_ID, WhDocH_ID, Good_ID, Main_MeasureUnit_ID, InputValue, CalculatedInputValue, OutputValue, CalculatedOutputValue," &
                               " UnitPrice, TotalPrice, QuantityInUnitPrice, PurchaseUnitPrice, PurchaseTotalPrice) SELECT 1, @H, RowID, Main_MeasureUnit_ID, @I, @I, @O, @O, @P, @Q * @P, @Q * @P, @B, @Q * @B FROM Good WHERE RowID = @G",
                               "@H", ID, "@G", L(0), "@I", If(Type1 = Enums.Fix_WhDocType1.Input, L(1), 0), "@O", If(Type1 = Enums.Fix_WhDocType1.Input, 0, L(1)), "@Q", L(1), "@P", L(2), "@B", L(3))
            Next
            Assert.True(New WhDocD(Tr, Cn).Update_Stock_In_GoodWarehouse_After_Insert_WhDoc(ID, Type1))
            If Type2 = Enums.Fix_WhDocType2.Purchase Then Assert.True(New WhDocD(Tr, Cn).Update_PurchasePrice_From_PurchaseInvoice(ID))
            Assert.True(New AutoDoc(Tr, Cn).Invoice(ID))
            Tr.Commit()
        End Using
    End Sub

    ''' <summary>Opens a report window as FrmMain does; its Load fills it the first time.</summary>
    Private Shared Function Open(Of T As {Form, New})() As T
        Dim F As New T
        F.Show()
        Return F
    End Function

    ''' <summary>
    ''' Searches with the window's where builder as a user does: all rows, or those whose column
    ''' (its data member) meets condition Condition (the builder's list: 2 "contains" for text, 0
    ''' "equal" for numbers) with Value.
    ''' </summary>
    Private Shared Sub Search(ByVal F As Form, Optional ByVal Column As String = "", Optional ByVal Condition As Integer = 0, Optional ByVal Value As String = "")
        Dim W = Ui.Member(F, "ucWhere1")
        If Column <> "" Then
            Ui.Member(W, "cboFields").SelectedIndex = Array.IndexOf(CType(Ui.Member(W, "DataMembers"), String()), Column)
            Ui.Member(W, "cboCondition").SelectedIndex = Condition
            Dim Box As Control = Ui.Member(W, "txtSearch1")
            Assert.True(Box.Visible AndAlso Box.Width > 0, "the value box shows")
            Box.Text = Value
        End If
        Ui.Press(W, "btnSearch_Click")
    End Sub

    ''' <summary>A column of the window's grid as it shows, its rows joined by commas.</summary>
    Private Shared Function Column(ByVal F As Form, ByVal Name As String) As String
        Dim G = Ui.Member(F, "GridEX1")
        Dim Values As New List(Of String)
        For i As Integer = 0 To G.RowCount - 1
            Dim V As Object = G.GetRow(i).Cells(Name).Value
            Values.Add(If(TypeOf V Is Decimal OrElse TypeOf V Is Double, CDec(V).ToString("0.##"), Convert.ToString(V)))
        Next
        Return String.Join(",", Values)
    End Function

    ''' <summary>The invoices, their lines and the cheques of the person picked (of all with none picked); the where builder narrows the invoices to the sales.</summary>
    <Fact>
    Public Sub PersonReportsShowThePickedPersonsInvoicesAndCheques()
        Using F = Open(Of ValroBex.FrmReportPersonInvoices)()
            ' No person picked: every person's, as the cheque reports do.
            Search(F)
            Assert.Equal("1100,450,150", Column(F, "PayablePrice"))
            Ui.Member(F, "ucfPerson").ID = Person
            Search(F)
            Assert.Equal("1100,450", Column(F, "PayablePrice"))
            Search(F, "Fix_WhDocType2_ID_N", 2, "فروش")
            Assert.Equal("450", Column(F, "PayablePrice"))
        End Using
        Using F = Open(Of ValroBex.FrmReportPersonInvoicesDetails)()
            Ui.Member(F, "ucfPerson").ID = Person
            Search(F)
            Assert.Equal("A,S,A", Column(F, "Good_ID_C"))
            Assert.Equal("10,2,3", Column(F, "Quantity"))
        End Using
        Using F = Open(Of ValroBex.FrmReportPersonCheckRecs)()
            Ui.Member(F, "ucfPerson").ID = Person
            Search(F)
            Assert.Equal("500", Column(F, "ChequePrice"))
        End Using
        Using F = Open(Of ValroBex.FrmReportPersonCheckPays)()
            Ui.Member(F, "ucfPerson").ID = Person2
            Search(F)
            Assert.Equal("", Column(F, "ChequePrice"))
            Ui.Member(F, "ucfPerson").ID = Person
            Search(F)
            Assert.Equal("400", Column(F, "ChequePrice"))
        End Using
    End Sub

    ''' <summary>The where builder's Not Equal leaves out the invoices of that kind.</summary>
    <Fact>
    Public Sub WhereBuilderNotEqualLeavesOutThatKind()
        Using F = Open(Of ValroBex.FrmReportPersonInvoices)()
            Search(F, "Fix_WhDocType2_ID_N", 4, "فاکتور خرید")
            Assert.Equal("450,150", Column(F, "PayablePrice"))
        End Using
    End Sub

    ''' <summary>P2 owes the 150 of his credit sale; P1 is owed what he was credited less what he was debited.</summary>
    <Fact>
    Public Sub DebtorsAndCreditorsListThePersonsByTheirRemainder()
        Using F = Open(Of ValroBex.FrmReportDebtors)()
            Assert.Equal("", Column(F, "Person_ID_C"))
            Search(F)
            Assert.Equal("P2", Column(F, "Person_ID_C"))
            Assert.Equal("150", Column(F, "Remainder"))
        End Using
        Using F = Open(Of ValroBex.FrmReportCreditors)()
            Search(F)
            Assert.Equal("P1", Column(F, "Person_ID_C"))
            Assert.Equal("1500", Column(F, "Remainder"))
        End Using
    End Sub

    ''' <summary>The account book of P1 runs its remainder line by line to the 1500 he is owed; the toolbar's search panel keeps its debits.</summary>
    <Fact>
    Public Sub AccountBookRunsThePersonsRemainder()
        Using F = Open(Of ValroBex.FrmReportAccountBook)()
            Ui.Member(F, "cboFix_Acc2Type").SelectedValue = CInt(Enums.Fix_Acc2Type.Person)
            Ui.Member(F, "ucfAcc2RowID").ID = Person
            Search(F)
            ' Credited 1100 (purchase), debited 450 (sale), credited 450 (its cash), 500 (cheque received), debited 400 (cheque paid), credited 300 (cash receipt).
            Assert.Equal("1100,650,1100,1600,1200,1500", Column(F, "Remainder"))
            Assert.Equal("بستانکار", Column(F, "RemainderType").Split(","c).Last())
            ' The toolbar's search panel: "greater than" picked from the debit row's list, and 0.
            Ui.Press(F, "UcGridToolBar1_Search_Click")
            Dim W = Ui.Member(F, "ucWhere2")
            Dim G As DataGridView = Ui.Member(W, "GridEX1")
            Dim Row = Enumerable.Range(0, G.RowCount).First(Function(i) Ui.Member(W, "GridEX1").GetRow(i).Cells("FieldName").Value.ToString() = "BedPrice")
            G.CurrentCell = G.Rows(Row).Cells(G.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.DataPropertyName = "Condition").Index)
            G.BeginEdit(True)
            CType(G.EditingControl, ComboBox).SelectedIndex = 6
            G.EndEdit()
            Ui.Member(W, "GridEX1").GetRow(Row).Cells("Value1").Value = "0"
            Ui.Press(W, "btnSearch_Click")
            Assert.Equal("450,400", Column(F, "BedPrice"))
        End Using
    End Sub

    ''' <summary>Sales 600 against their purchase price 400; each sale invoice with its own profit.</summary>
    <Fact>
    Public Sub ProfitReportsSetTheSalesAgainstTheirPurchasePrice()
        Using F = Open(Of ValroBex.FrmReportProfit)()
            Ui.Press(F, "btnSearch_Click")
            Assert.Equal("600,0,400,0,200", Column(F, "Price"))
        End Using
        Using F = Open(Of ValroBex.FrmReportSaleInvoiceProfit)()
            Search(F)
            Assert.Equal("150,50", Column(F, "Profit"))
        End Using
    End Sub

    ''' <summary>The yearly chart of the invoice type picked puts this month's sales at 600.</summary>
    <Fact>
    Public Sub InvoicesChartSumsThisMonthsSales()
        Using F = Open(Of ValroBex.FrmReportWhDocH)()
            Ui.Member(F, "cboFix_WhDocType2_ID").SelectedValue = CInt(Enums.Fix_WhDocType2.Sale)
            Dim Points = Ui.Member(F, "Chart1").Series(0).Points
            Assert.Equal(12, Points.Count)
            Assert.Equal(600.0, Points(CInt(Today.Substring(5, 2)) - 1).Value)
        End Using
    End Sub

    ''' <summary>The sale lines, their count by good, the daily sum of the sales, and the count and sum of each invoice type.</summary>
    <Fact>
    Public Sub InvoiceReportsCountAndSumTheSales()
        Using F = Open(Of ValroBex.FrmReportWhDocDItems)()
            Ui.Member(F, "cboFix_WhDocType2_ID").SelectedValue = CInt(Enums.Fix_WhDocType2.Sale)
            Search(F)
            Assert.Equal("3,1", Column(F, "Quantity"))
        End Using
        Using F = Open(Of ValroBex.FrmReportWhDocDItemsCountCompare)()
            Ui.Member(F, "cboFix_WhDocType2_ID").SelectedValue = CInt(Enums.Fix_WhDocType2.Sale)
            Search(F)
            Assert.Equal("A:4", Column(F, "Good_ID_C") & ":" & Column(F, "Quantity"))
        End Using
        Using F = Open(Of ValroBex.FrmReportWhDocHSummurize)()
            Ui.Member(F, "cboFix_WhDocType2_ID").SelectedValue = CInt(Enums.Fix_WhDocType2.Sale)
            Search(F)
            Assert.Equal(Today & ":2:600", Column(F, "FDate") & ":" & Column(F, "CountRecords") & ":" & Column(F, "PayablePrice"))
        End Using
        Using F = Open(Of ValroBex.FrmReportInvoicesSummurize)()
            Ui.Press(F, "btnSearch_Click")
            Assert.Equal("فاکتور خرید,برگشت از فروش,فاکتور فروش,برگشت از خرید:1,0,2,0:1100,0,600,0", Column(F, "RowName") & ":" & Column(F, "CountRecords") & ":" & Column(F, "PayablePrice"))
            ' The rows its print hands to the report.
            Assert.Equal(4, Ui.Member(F, "UcGridToolBar1").DataTableFastReport.Rows.Count)
        End Using
    End Sub

    ''' <summary>The lines of goods on sales and of services on purchases, and their quantities a person.</summary>
    <Fact>
    Public Sub GoodAndServiceInvoiceDetailsKeepGoodsAndServicesApart()
        Using F = Open(Of ValroBex.FrmReportGoodInvoicesDetails)()
            Ui.Member(F, "cboFix_WhDocType2_ID").SelectedValue = CInt(Enums.Fix_WhDocType2.Sale)
            Search(F)
            Assert.Equal("3,1", Column(F, "Quantity"))
        End Using
        Using F = Open(Of ValroBex.FrmReportGoodInvoicesDetailsGroupPerson)()
            Ui.Member(F, "cboFix_WhDocType2_ID").SelectedValue = CInt(Enums.Fix_WhDocType2.Sale)
            Search(F)
            Assert.Equal("P1:3,P2:1", String.Join(",", Column(F, "Person_ID_C").Split(","c).Zip(Column(F, "Quantity").Split(","c), Function(a, b) a & ":" & b)))
        End Using
        Using F = Open(Of ValroBex.FrmReportServiceInvoicesDetails)()
            Ui.Member(F, "cboFix_WhDocType2_ID").SelectedValue = CInt(Enums.Fix_WhDocType2.Purchase)
            Search(F)
            Assert.Equal("S:2", Column(F, "Good_ID_C") & ":" & Column(F, "Quantity"))
        End Using
        Using F = Open(Of ValroBex.FrmReportServiceInvoicesDetailsGroupPerson)()
            Ui.Member(F, "cboFix_WhDocType2_ID").SelectedValue = CInt(Enums.Fix_WhDocType2.Purchase)
            Search(F)
            Assert.Equal("P1:2", Column(F, "Person_ID_C") & ":" & Column(F, "Quantity"))
        End Using
    End Sub

    ''' <summary>View on the last row of the sale lines of goods, the purchase lines of services and good A's cardex shows that row's invoice.</summary>
    <Fact>
    Public Sub InvoiceDetailsAndCardexViewTheRowsInvoice()
        Dim Goods = Open(Of ValroBex.FrmReportGoodInvoicesDetails)(), Services = Open(Of ValroBex.FrmReportServiceInvoicesDetails)(), Cardex = Open(Of ValroBex.FrmReportGoodCardex)()
        Ui.Member(Goods, "cboFix_WhDocType2_ID").SelectedValue = CInt(Enums.Fix_WhDocType2.Sale)
        Ui.Member(Services, "cboFix_WhDocType2_ID").SelectedValue = CInt(Enums.Fix_WhDocType2.Purchase)
        Ui.Member(Cardex, "ucfGood").ID = GoodA
        Ui.Member(Cardex, "cboWarehouse_ID").SelectedValue = Warehouse
        For Each F In New Form() {Goods, Services, Cardex}
            Using F
                Search(F)
                Ui.Member(F, "GridEX1").MoveLast()
                Assert.Empty(Ui.Press(F, "UcGridToolBar1_View_Click"))
                Using Invoice = Application.OpenForms.OfType(Of ValroBex.FrmNewWhDoc)().Single()
                    Assert.Equal(If(F Is Services, "1,100", "150"), Ui.Member(Invoice, "txtPayablePrice").Text)
                End Using
            End Using
        Next
    End Sub

    ''' <summary>A double-click on a report's row shows that row's invoice, cheque or good.</summary>
    <Fact>
    Public Sub DoubleClickOnAReportRowViewsIt()
        Dim Services = Open(Of ValroBex.FrmReportServiceInvoicesDetails)(), Stock = Open(Of ValroBex.FrmReportStock)()
        Ui.Member(Services, "cboFix_WhDocType2_ID").SelectedValue = CInt(Enums.Fix_WhDocType2.Purchase)
        Ui.Member(Stock, "cboWarehouse_ID").SelectedValue = Warehouse
        Dim Goods = Open(Of ValroBex.FrmReportGoodInvoicesDetails)(), Cardex = Open(Of ValroBex.FrmReportGoodCardex)()
        Ui.Member(Goods, "cboFix_WhDocType2_ID").SelectedValue = CInt(Enums.Fix_WhDocType2.Sale)
        Ui.Member(Cardex, "ucfGood").ID = GoodA
        Ui.Member(Cardex, "cboWarehouse_ID").SelectedValue = Warehouse
        For Each Pair In New Tuple(Of Form, Type)() {
                Tuple.Create(Of Form, Type)(Open(Of ValroBex.FrmReportPersonInvoices)(), GetType(ValroBex.FrmNewWhDoc)),
                Tuple.Create(Of Form, Type)(Open(Of ValroBex.FrmReportPersonInvoicesDetails)(), GetType(ValroBex.FrmNewWhDoc)),
                Tuple.Create(Of Form, Type)(Open(Of ValroBex.FrmReportPersonCheckRecs)(), GetType(ValroBex.FrmNewChequeRecH)),
                Tuple.Create(Of Form, Type)(Open(Of ValroBex.FrmReportPersonCheckPays)(), GetType(ValroBex.FrmNewChequePayH)),
                Tuple.Create(Of Form, Type)(Services, GetType(ValroBex.FrmNewWhDoc)),
                Tuple.Create(Of Form, Type)(Goods, GetType(ValroBex.FrmNewWhDoc)),
                Tuple.Create(Of Form, Type)(Cardex, GetType(ValroBex.FrmNewWhDoc)),
                Tuple.Create(Of Form, Type)(Stock, GetType(ValroBex.FrmNewGood))}
            Using F = Pair.Item1
                Search(F)
                Dim G = Ui.Member(F, "GridEX1")
                G.MoveLast()
                G.GetType().GetMethod("OnCellDoubleClick", Ui.Flags).Invoke(G, {New DataGridViewCellEventArgs(0, G.CurrentRow.RowIndex)})
                Using View = Application.OpenForms.Cast(Of Form)().Single(Function(x) x.GetType() Is Pair.Item2)
                    Assert.Equal(CLng(G.CurrentRow.Cells("RowID").Value), CLng(Ui.Member(View, "RowID_")))
                End Using
            End Using
        Next
    End Sub

    ''' <summary>Good A's movements, its stock of 6 and its worth, and A at or below its order point of 8.</summary>
    <Fact>
    Public Sub StockReportsFollowTheGoodsMovements()
        Using F = Open(Of ValroBex.FrmReportGoodCardex)()
            Ui.Member(F, "ucfGood").ID = GoodA
            Ui.Member(F, "cboWarehouse_ID").SelectedValue = Warehouse
            Search(F)
            Assert.Equal("10,0,0", Column(F, "CalculatedInputValue"))
            Assert.Equal("0,3,1", Column(F, "CalculatedOutputValue"))
        End Using
        Using F = Open(Of ValroBex.FrmReportStock)()
            Ui.Member(F, "cboWarehouse_ID").SelectedValue = Warehouse
            Search(F)
            Assert.Equal("A:6", Column(F, "RowCode") & ":" & Column(F, "Stock"))
        End Using
        Using F = Open(Of ValroBex.FrmReportStockPrice)()
            Ui.Member(F, "chkAllWarehouses").Checked = True
            Search(F)
            Assert.Equal("600", Column(F, "StockPurchasePrice"))
        End Using
        Using F = Open(Of ValroBex.FrmReportOrderPoint)()
            Search(F)
            Assert.Equal("A", Column(F, "RowCode"))
        End Using
    End Sub

    ''' <summary>The cheques paid and received today, and today's cash receipt.</summary>
    <Fact>
    Public Sub ChequeAndSimpleDocumentReportsShowTodays()
        Using F = Open(Of ValroBex.FrmReportCheckPay)()
            Search(F)
            Assert.Equal("400", Column(F, "ChequePrice"))
        End Using
        Using F = Open(Of ValroBex.FrmReportCheckRec)()
            Search(F)
            Assert.Equal("500", Column(F, "ChequePrice"))
        End Using
        Using F = Open(Of ValroBex.FrmReportSimpleDocSummurize)()
            Search(F)
            Assert.Equal("300", Column(F, "DocPrice"))
        End Using
    End Sub

    ''' <summary>
    ''' The sheets 1, of the dates given or of all, give each account's debits and credits; the
    ''' sheets 2 its balance, the larger side less the smaller: P1, debited 850 and credited 2350, 1500 credit; the
    ''' search bar of the second-level ones (in Arabic) laid out as designed.
    ''' </summary>
    <Fact>
    Public Sub BalanceSheetsBalance()
        Const Sheet As String = "صندوق,اسناد دریافتنی,اسناد پرداختنی,اشخاص,خرید,فروش:750,500,0,1000,1100,0:0,0,400,2350,0,600"
        Using F = Open(Of ValroBex.FrmReportBalanceSheet_1)()
            Search(F)
            Assert.Equal(Sheet, Column(F, "Fix_Acc1_ID_N") & ":" & Column(F, "BedPrice") & ":" & Column(F, "BesPrice"))
            Ui.Member(F, "UcFarsiDate2").Value = "1400/01/01"
            Search(F)
            Assert.Equal("", Column(F, "BedPrice"))
        End Using
        Using F = Open(Of ValroBex.FrmReportBalanceSheet_2)()
            Search(F)
            Assert.Equal("صندوق,اسناد دریافتنی,اسناد پرداختنی,اشخاص,خرید,فروش:750,500,0,0,1100,0:0,0,400,1350,0,600", Column(F, "Fix_Acc1_ID_N") & ":" & Column(F, "BedPrice") & ":" & Column(F, "BesPrice"))
        End Using
        For Each F As Form In New Form() {Open(Of ValroBex.FrmReportBalanceSheet_1_Acc2)(), Open(Of ValroBex.FrmReportBalanceSheet_2_Acc2)()}
            Using F
                Dim Bar = CType(Ui.Member(Ui.Member(F, "ucWhere1"), "PanelBackGround"), Control).Controls.Cast(Of Control)().Where(Function(c) c.Visible).Select(Function(c) c.Bounds).ToList()
                Assert.True(Bar.All(Function(a) Bar.Where(Function(b) a.IntersectsWith(b)).Count() = 1), "the search bar's controls stand apart")
                Ui.Member(F, "cboFix_Acc2Type").SelectedValue = Enums.Fix_Acc2Type.Person
                Search(F)
                Assert.Equal(If(TypeOf F Is ValroBex.FrmReportBalanceSheet_2_Acc2, "P1,P2:0,150:1500,0", "P1,P2:850,150:2350,0"), Column(F, "Acc2RowID_C") & ":" & Column(F, "BedPrice") & ":" & Column(F, "BesPrice"))
            End Using
        Next
    End Sub

    ''' <summary>A search again keeps on sheet 1 the account that was current.</summary>
    <Fact>
    Public Sub BalanceSheetSearchKeepsTheCurrentAccount()
        Using F = Open(Of ValroBex.FrmReportBalanceSheet_1)()
            Search(F)
            Dim G = Ui.Member(F, "GridEX1")
            G.MoveLast()
            Search(F)
            Assert.Equal("فروش", G.CurrentRow.Cells("Fix_Acc1_ID_N").Value)
        End Using
    End Sub

    ''' <summary>The cash in the coffer (450 + 300) and in cheques received (500); its button lists the coffers.</summary>
    <Fact>
    Public Sub CashBalanceAddsCofferAndChequesInHand()
        Using F = Open(Of ValroBex.FrmReportCashBalance)()
            Assert.Equal("750:500:0:1,250", Ui.Member(F, "txtSumCoffers").Text & ":" & Ui.Member(F, "txtSumCheckRecs").Text & ":" & Ui.Member(F, "txtSumBankAccounts").Text & ":" & Ui.Member(F, "txtSumAll").Text)
            Ui.Press(F, "btnShowAcc2Coffers_Click")
            Dim Coffers = Application.OpenForms.OfType(Of ValroBex.FrmReportBalanceSheet_2_Acc2)().Single()
            Using Coffers
                Assert.Equal("750", Column(Coffers, "BedPrice"))
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The cash balance's forecast: the 600 sold today, over the ten days ending today, is 60 a day, and the five
    ''' days from today to the date forecast give 300.
    ''' </summary>
    <Fact>
    Public Sub CashForecastCountsBothEndsAndWholeDays()
        Using F = Open(Of ValroBex.FrmReportCashBalance)()
            Ui.Member(F, "ucFDate_ForcastingFrom").Value = AmirLibrary.FarsiDate.strFarsiDate(Date.Today.AddDays(-9))
            Ui.Member(F, "ucFDate_ForcastingTo").Value = Today
            Ui.Member(F, "ucFDate_ForcastingUntil").Value = AmirLibrary.FarsiDate.strFarsiDate(Date.Today.AddDays(5))
            Assert.Empty(Ui.Press(F, "btnDoForcasting_Click"))
            Assert.Equal("60:5:300", Ui.Member(F, "txtAverageDailySail").Text & ":" & Ui.Member(F, "txtForcastingDays").Text & ":" & Ui.Member(F, "txtForcastingResults").Text)
        End Using
    End Sub

    ''' <summary>
    ''' A report printed (the debtors report here, every report window the same): the toolbar's print shows the
    ''' grid's preview, and its reports window hands the rows to the report, whose preview shows them.
    ''' </summary>
    <Fact>
    Public Sub ReportPrintsItsRows()
        Using F = Open(Of ValroBex.FrmReportDebtors)()
            Search(F)
            Dim Bar = Ui.Member(F, "UcGridToolBar1")
            Ui.Press(Bar, "btnFastReports_Click")
            Dim Reports = Application.OpenForms.OfType(Of MelriRia.FrmTblFastReports)().Single()
            Using Reports
                Dim Rep As FastReport.Report = GetType(MelriRia.FrmTblFastReports).GetMethod("Load_Report", Ui.Flags).Invoke(Reports, {""})
                Assert.Equal("P2", Rep.GetDataSource("Data")(0)("Person_ID_C"))
                Assert.Equal({"پیش نمایش گزارش: "}, Ui.Press(Rep, "Show"))
            End Using
        End Using
    End Sub
End Class
