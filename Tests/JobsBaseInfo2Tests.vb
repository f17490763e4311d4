Imports Xunit
Imports SR_Common

''' <summary>
''' Base information lists, cheque books to fixed reports: each list window with its FrmNew… form, as the user drives
''' them (toolbar new / edit / delete, the form's save buttons), on a database of their own.
''' </summary>
<Collection("DataLayer1")>
Public Class JobsBaseInfo2Tests
    Implements IDisposable

    Private ReadOnly SavedCn As Object = Ui.UseNewDatabase()
    Private ReadOnly SavedSuper As Boolean = PublicVariables.IsSuperUser_Logged

    Public Sub New()
        PublicVariables.IsSuperUser_Logged = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        PublicVariables.IsSuperUser_Logged = SavedSuper
        Ui.UseDatabase(SavedCn)
    End Sub

    Private Shared Function Grid(ByVal S As Form) As Janus.Windows.GridEX.GridEX
        Return CType(Ui.Member(S, "GridEX1"), Janus.Windows.GridEX.GridEX)
    End Function

    Private Shared Sub SetText(ByVal F As Form, ByVal Box As String, ByVal Text As String)
        CType(Ui.Member(F, Box), Control).Text = Text
    End Sub

    ''' <summary>Presses a list window's toolbar command and gives back the FrmNew… form it opened.</summary>
    Private Shared Function Open(Of T As Form)(ByVal S As Form, ByVal Command As String) As T
        Dim Shown = Ui.Press(S, "UcGridToolBar1_" & Command & "_Click")
        Assert.Empty(Shown)
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    ''' <summary>
    ''' The whole round of a list window: new (name and the other boxes filled by Fill), the row
    ''' found with the where builder, edit of its name (the search kept), view, delete with its
    ''' confirmation.
    ''' </summary>
    Private Shared Sub Round(Of TS As {Form, New}, TN As Form)(ByVal Fill As Action(Of Form))
        Using S As New TS
            S.Show()
            Dim Seed As Integer = Grid(S).RowCount
            Dim F = Open(Of TN)(S, "Add")
            SetText(F, "txtRowName", "Row one")
            If Fill IsNot Nothing Then Fill(F)
            Assert.Empty(Ui.Press(F, "btnSaveAndClose_Click"))
            Assert.Equal(Seed + 1, Grid(S).RowCount)
            Search(S, "RowName", "Row one")
            Assert.Equal({"Row one"}, Column(S, "RowName"))
            F = Open(Of TN)(S, "Edit")
            Assert.Equal("Row one", CType(Ui.Member(F, "txtRowName"), Control).Text)
            SetText(F, "txtRowName", "Row two")
            Assert.Empty(Ui.Press(F, "btnSaveAndClose_Click"))
            Assert.Equal(0, Grid(S).RowCount)
            Search(S, "RowName", "")
            Assert.True(Find(S, "Row two"))
            F = Open(Of TN)(S, "View")
            Assert.Equal("Row two", CType(Ui.Member(F, "txtRowName"), Control).Text)
            F.Close()
            Grid(S).SelectedItems.Add(Grid(S).CurrentRow.RowIndex)
            Dim Shown = Ui.Press(S, "UcGridToolBar1_Delete_Click", "Yes")
            Assert.Equal(2, Shown.Count)
            Assert.Equal(Seed, Grid(S).RowCount)
            Assert.False(Find(S, "Row two"))
        End Using
    End Sub

    ''' <summary>Searches the list with its where builder: Column's value equal to Text (an empty Text shows all).</summary>
    Private Shared Sub Search(ByVal S As Form, ByVal Column As String, ByVal Text As String)
        Dim W As Object = Ui.Member(S, "ucWhere1")
        Dim Fields As Object = Ui.Member(W, "cboFields")
        Fields.SelectedIndex = If(Text = "", 0, Fields.Items.IndexOf(Grid(S).CurrentTable.Columns(Column).Caption))
        If Text <> "" Then Ui.Member(W, "cboCondition").SelectedIndex = 3
        Ui.Member(W, "txtSearch1").Text = Text
        Assert.Empty(Ui.Press(W, "btnSearch_Click"))
    End Sub

    Private Shared Function Find(ByVal S As Form, ByVal Name As String) As Boolean
        Dim G = Grid(S)
        Return G.Find(G.CurrentTable.Columns("RowName"), Janus.Windows.GridEX.ConditionOperator.Equal, Name, -1, 1)
    End Function

    ''' <summary>
    ''' Calls a list window's method that opens a dialog and does Act on the dialog while it is
    ''' shown; the messages shown before it (closed) are given back.
    ''' </summary>
    Private Shared Function Dialog(Of T As Form)(ByVal S As Form, ByVal Method As String, ByVal Act As Action(Of T)) As List(Of String)
        Dim Done As Boolean = False, Shown As New List(Of String)
        Dim Before = Application.OpenForms.Cast(Of Form)().ToList()
        Using Tm As New Timer With {.Interval = 50}
            AddHandler Tm.Tick, Sub()
                                    For Each M In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso Not TypeOf x Is T AndAlso Not Before.Contains(x)).ToList()
                                        Shown.Add(M.Text)
                                        M.Close()
                                    Next
                                    Dim D = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Modal)
                                    If D Is Nothing OrElse Done Then Exit Sub
                                    Tm.Stop()
                                    Act(D)
                                    If D.Visible Then D.Close()
                                    Done = True
                                End Sub
            Tm.Start()
            S.GetType().GetMethod(Method, Ui.Flags).Invoke(S, New Object() {})
        End Using
        Assert.True(Done)
        Return Shown
    End Function

    Private Shared Function Column(ByVal S As Form, ByVal Name As String) As List(Of String)
        Dim G = Grid(S)
        Return Enumerable.Range(0, G.RowCount).Select(Function(i) G.GetRow(i).Cells(Name).Value.ToString()).ToList()
    End Function

    ''' <summary>
    ''' Cheque books: a new book on a bank account makes one page a serial from its first
    ''' serial; its page list shows them; an edit to the count makes the pages again; a page is
    ''' voided through FrmNewChequeBookPage; the book is deleted.
    ''' </summary>
    <Fact>
    Public Sub ChequeBookMakesItsPagesAndAPageIsVoided()
        Assert.True(New SR_DatabaseLayer.Salesroom.BankAccount().Insert_("100", "Bank one", False, ""))
        Using S As New ValroBex.FrmSelectChequeBook
            S.Show()
            Dialog(Of ValroBex.FrmNewChequeBook)(S, "UcGridToolBar1_Add_Click",
                Sub(F)
                    CType(Ui.Member(F, "ucfBankAccount"), MelriRia.ucFKSelector).ID = 1
                    SetText(F, "txtRowName", "Book one")
                    SetText(F, "txtFrirsPageSerial", "1000")
                    SetText(F, "txtPagesCount", "3")
                    Assert.Empty(Ui.Press(F, "btnSaveAndClose_Click"))
                End Sub)
            Search(S, "RowName", "Book one")
            Assert.Equal({"Book one"}, Column(S, "RowName"))
            Assert.Empty(Ui.Press(S, "btnViewPages_Click"))
            Dim P = Application.OpenForms.OfType(Of ValroBex.FrmSelectChequeBookPage)().Last()
            Assert.Equal({"1000", "1001", "1002"}, Column(P, "PageSerial"))
            P.Close()

            Dialog(Of ValroBex.FrmNewChequeBook)(S, "UcGridToolBar1_Edit_Click",
                Sub(F)
                    Assert.Equal("1000", CType(Ui.Member(F, "txtFrirsPageSerial"), Control).Text)
                    SetText(F, "txtFrirsPageSerial", "2000")
                    SetText(F, "txtPagesCount", "2")
                    Assert.Empty(Ui.Press(F, "btnSaveAndClose_Click"))
                End Sub)
            Ui.Press(S, "btnViewPages_Click")
            P = Application.OpenForms.OfType(Of ValroBex.FrmSelectChequeBookPage)().Last()
            Assert.Equal({"2000", "2001"}, Column(P, "PageSerial"))
            Dialog(Of ValroBex.FrmNewChequeBookPage)(P, "UcGridToolBar1_Edit_Click",
                Sub(E)
                    CType(Ui.Member(E, "chkIsVoid"), CheckBox).Checked = True
                    Assert.Empty(Ui.Press(E, "btnSaveAndClose_Click"))
                End Sub)
            Assert.Equal(1, Column(P, "IsVoid").Where(Function(v) v = "True").Count())
            P.Close()

            Grid(S).SelectedItems.Add(Grid(S).CurrentRow.RowIndex)
            Assert.Equal(2, Ui.Press(S, "UcGridToolBar1_Delete_Click", "Yes").Count)
            Assert.False(Find(S, "Book one"))
        End Using
    End Sub

    ''' <summary>Coffers: new, edit, view and delete through FrmNewCoffer.</summary>
    <Fact>
    Public Sub CofferListNewEditDelete()
        Round(Of ValroBex.FrmSelectCoffer, ValroBex.FrmNewCoffer)(Nothing)
    End Sub

    ''' <summary>
    ''' Coding systems: the round through FrmNewCodingSystems; a coding system the program
    ''' brought with it is not deleted (its message comes before any confirmation).
    ''' </summary>
    <Fact>
    Public Sub CodingSystemsListNewEditDeleteButNotTheSystemsOwn()
        Round(Of ValroBex.FrmSelectCodingSystems, ValroBex.FrmNewCodingSystems)(Nothing)
        Using S As New ValroBex.FrmSelectCodingSystems
            S.Show()
            Dim Seed As Integer = Grid(S).RowCount
            Grid(S).SelectedItems.Add(0)
            Assert.Equal({"خطا"}, Ui.Press(S, "UcGridToolBar1_Delete_Click", "Yes").Select(Function(m) m.Split(":"c)(0)))
            Assert.Equal(Seed, Grid(S).RowCount)
        End Using
    End Sub

    ''' <summary>Discount groups of persons: new (with its percent), edit, view and delete through FrmNewDiscountGroupPerson.</summary>
    <Fact>
    Public Sub DiscountGroupPersonListNewEditDelete()
        Round(Of ValroBex.FrmSelectDiscountGroupPerson, ValroBex.FrmNewDiscountGroupPerson)(Sub(F) SetText(F, "txtDiscountPercent", "12.5"))
    End Sub

    ''' <summary>Discount groups of goods: new (with its percent), edit, view and delete through FrmNewDiscountGroupGood.</summary>
    <Fact>
    Public Sub DiscountGroupGoodListNewEditDelete()
        Round(Of ValroBex.FrmSelectDiscountGroupGood, ValroBex.FrmNewDiscountGroupGood)(Sub(F) SetText(F, "txtDiscountPercent", "12.5"))
    End Sub

    ''' <summary>Tax groups of goods: new (with its percent), edit, view and delete through FrmNewTaxGroupGood.</summary>
    <Fact>
    Public Sub TaxGroupGoodListNewEditDelete()
        Round(Of ValroBex.FrmSelectTaxGroupGood, ValroBex.FrmNewTaxGroupGood)(Sub(F) SetText(F, "txtTaxPercent", "9"))
    End Sub

    ''' <summary>Invoice increase items: new, edit, view and delete through FrmNewInvoiceIncrease.</summary>
    <Fact>
    Public Sub InvoiceIncreaseListNewEditDelete()
        Round(Of ValroBex.FrmSelectInvoiceIncrease, ValroBex.FrmNewInvoiceIncrease)(Nothing)
    End Sub

    ''' <summary>Invoice decrease items: new, edit, view and delete through FrmNewInvoiceDecrease.</summary>
    <Fact>
    Public Sub InvoiceDecreaseListNewEditDelete()
        Round(Of ValroBex.FrmSelectInvoiceDecrease, ValroBex.FrmNewInvoiceDecrease)(Nothing)
    End Sub

    ''' <summary>
    ''' Num-pad categories and goods: the category's round, then a good linked to a key of a
    ''' category through its goods list (FrmSelectGoodNumPad, FrmNewGoodNumPad); a good already
    ''' linked is refused a second key.
    ''' </summary>
    <Fact>
    Public Sub NumPadCategoryAndItsGoods()
        Round(Of ValroBex.FrmSelectGoodNumPadCategory, ValroBex.FrmNewGoodNumPadCategory)(Nothing)
        Using Cn As New SqlClient.SqlConnection(PublicVariables.CnString), Cmd As New SqlClient.SqlCommand("INSERT INTO Good (RowName) VALUES (@N)", Cn)
            Cn.Open()
            Cmd.Parameters.AddWithValue("@N", "Good one")
            Cmd.ExecuteNonQuery()
        End Using
        Assert.True(New SR_DatabaseLayer.Salesroom.GoodNumPadCategory().Insert_("Keys", ""))
        Using S As New ValroBex.FrmSelectGoodNumPadCategory
            S.Show()
            Assert.True(Find(S, "Keys"))
            Ui.Press(S, "btnGoodNumPad_Click")
            Dim G = Application.OpenForms.OfType(Of ValroBex.FrmSelectGoodNumPad)().Last()
            Dim Link = Sub(Key As Integer, Expect As String())
                           Dialog(Of ValroBex.FrmNewGoodNumPad)(G, "UcGridToolBar1_Add_Click",
                               Sub(F)
                                   CType(Ui.Member(F, "ucfGood"), MelriRia.ucFKSelector).ID = 1
                                   CType(Ui.Member(F, "ucfFix_NumPad"), MelriRia.ucFKSelector2).ID = Key
                                   Assert.Equal(Expect, Ui.Press(F, "btnSaveAndClose_Click").Select(Function(m) m.Split(":"c)(0)).ToArray())
                               End Sub)
                       End Sub
            Link(5, {})
            Assert.Equal({"5"}, Column(G, "Fix_NumPad_ID"))
            Link(6, {"خطا"})
            Assert.Equal(1, Grid(G).RowCount)
            G.Close()
        End Using
    End Sub

    ''' <summary>Expense types: new, edit, view and delete through FrmNewExpenseType.</summary>
    <Fact>
    Public Sub ExpenseTypeListNewEditDelete()
        Round(Of ValroBex.FrmSelectExpenseType, ValroBex.FrmNewExpenseType)(Nothing)
    End Sub
    ''' <summary>
    ''' Fixed reports: each report of the list opens in the designer with the data its layout
    ''' expects registered and no error; a layout saved there is read back the next time, with the
    ''' data still registered.
    ''' </summary>
    <Fact>
    Public Sub FixedReportsOpenInTheDesignerAndKeepTheirLayout()
        Using S As New ValroBex.FrmSelectFix_Reports
            S.Show()
            Assert.Equal(8, Grid(S).RowCount)
            For i As Integer = 0 To 7
                Grid(S).MoveTo(i)
                Dim Row As Integer = i
                Assert.Empty(Dialog(Of ValroBex.FrmFix_ReportDesiner)(S, "UcGridToolBar1_Edit_Click",
                    Sub(D)
                        Dim R = CType(Ui.Member(D, "DesignerControl1"), FastReport.Design.StandardDesigner.DesignerControl).Report
                        Assert.NotEmpty(R.DataSourceNames)
                        R.Layout = "layout " & Row
                        Assert.Equal({"توجه"}, Ui.Press(D, "btnSaveReport_Click").Select(Function(m) m.Split(":"c)(0)))
                    End Sub))
            Next
            Grid(S).MoveTo(4)
            Dialog(Of ValroBex.FrmFix_ReportDesiner)(S, "UcGridToolBar1_Edit_Click",
                Sub(D)
                    Dim R = CType(Ui.Member(D, "DesignerControl1"), FastReport.Design.StandardDesigner.DesignerControl).Report
                    Assert.Equal("layout 4", R.Layout)
                    Assert.Contains(R.DataSourceNames, Function(N) R.GetDataSource(N) IsNot Nothing)
                End Sub)
        End Using
    End Sub

    ''' <summary>Fills a new row's form from the list and presses save; the texts of the messages shown.</summary>
    Private Shared Function SaveNew(Of TN As Form)(ByVal S As Form, ByVal ParamArray Boxes() As String) As List(Of String)
        Dim F = Open(Of TN)(S, "Add")
        For i As Integer = 0 To Boxes.Length - 2 Step 2
            SetText(F, Boxes(i), Boxes(i + 1))
        Next
        SaveNew = Ui.Press(F, "btnSaveAndClose_Click").Select(Function(m) m.Split(":"c)(0)).ToList()
        F.Close()
    End Function

    ''' <summary>
    ''' The FrmNew… forms' checks: a name already in the table is refused (also when it differs only
    ''' in extra blanks); a discount or tax percent outside 0 to 100, or not a number, is refused;
    ''' 0 and 100 pass. Nothing refused is saved.
    ''' </summary>
    <Fact>
    Public Sub NewFormsRefuseADuplicateNameAndAPercentOutOfRange()
        Using S As New ValroBex.FrmSelectCoffer
            S.Show()
            Dim Seed As Integer = Grid(S).RowCount
            Assert.Empty(SaveNew(Of ValroBex.FrmNewCoffer)(S, "txtRowName", "Till  A"))
            Assert.Equal({"خطا"}, SaveNew(Of ValroBex.FrmNewCoffer)(S, "txtRowName", " Till A "))
            Assert.Equal(Seed + 1, Grid(S).RowCount)
        End Using
        Using S As New ValroBex.FrmSelectDiscountGroupGood
            S.Show()
            For Each P In {"101", "-1", "x"}
                Assert.Equal({"خطا"}, SaveNew(Of ValroBex.FrmNewDiscountGroupGood)(S, "txtRowName", "G" & P, "txtDiscountPercent", P))
            Next
            Assert.Equal(0, Grid(S).RowCount)
            Assert.Empty(SaveNew(Of ValroBex.FrmNewDiscountGroupGood)(S, "txtRowName", "G100", "txtDiscountPercent", "100"))
            Assert.Empty(SaveNew(Of ValroBex.FrmNewDiscountGroupGood)(S, "txtRowName", "G0", "txtDiscountPercent", "0"))
            Assert.Equal(2, Grid(S).RowCount)
        End Using
        Using S As New ValroBex.FrmSelectTaxGroupGood
            S.Show()
            Assert.Equal({"خطا"}, SaveNew(Of ValroBex.FrmNewTaxGroupGood)(S, "txtRowName", "T", "txtTaxPercent", "100.5"))
            Assert.Equal(0, Grid(S).RowCount)
        End Using
    End Sub

    ''' <summary>
    ''' The cheque books' rules: a cheque book's name is unique on its bank account only, so another account
    ''' may use it; a book needs an account, and a serial and count that are numbers.
    ''' </summary>
    <Fact>
    Public Sub ChequeBookNameIsUniquePerBankAccount()
        Dim Bank As New SR_DatabaseLayer.Salesroom.BankAccount()
        Assert.True(Bank.Insert_("100", "Bank one", False, ""))
        Assert.True(Bank.Insert_("200", "Bank two", False, ""))
        Using S As New ValroBex.FrmSelectChequeBook
            S.Show()
            Dim Book = Function(Account As Integer, Serial As String)
                           Dim Shown As New List(Of String)
                           Dialog(Of ValroBex.FrmNewChequeBook)(S, "UcGridToolBar1_Add_Click",
                               Sub(F)
                                   If Account > 0 Then CType(Ui.Member(F, "ucfBankAccount"), MelriRia.ucFKSelector).ID = Account
                                   SetText(F, "txtRowName", "Book")
                                   SetText(F, "txtFrirsPageSerial", Serial)
                                   SetText(F, "txtPagesCount", "2")
                                   Shown = Ui.Press(F, "btnSaveAndClose_Click").Select(Function(m) m.Split(":"c)(0)).ToList()
                               End Sub)
                           Return Shown
                       End Function
            Assert.Empty(Book(1, "10"))
            Assert.Equal({"خطا"}, Book(1, "20"))
            Assert.Empty(Book(2, "20"))
            Assert.Equal({"خطا"}, Book(0, "30"))
            Assert.Equal({"خطا"}, Book(2, "3x"))
            Assert.Equal(2, Grid(S).RowCount)
            Dim Pages As New SR_DatabaseLayer.Salesroom.ChequeBookPage()
            Assert.Equal({2, 2}, {Pages.Select_All(1, "").Rows.Count, Pages.Select_All(2, "").Rows.Count})
        End Using
    End Sub

    ''' <summary>
    ''' Cheque books, once a cheque has been paid from a book: its serial and count are locked and an edit
    ''' keeps its pages; the used page is not edited; the book is not deleted.
    ''' </summary>
    <Fact>
    Public Sub ChequeBookWithAPaidChequeKeepsItsPages()
        Assert.True(New SR_DatabaseLayer.Salesroom.BankAccount().Insert_("100", "Bank one", False, ""))
        Assert.True(New SR_DatabaseLayer.Salesroom.ChequeBook().Insert_(1, "Book", 1000, 2, ""))
        Dim Pages As New SR_DatabaseLayer.Salesroom.ChequeBookPage()
        Assert.True(Pages.Insert_(1, 1000) And Pages.Insert_(1, 1001))
        Using Cn As New SqlClient.SqlConnection(PublicVariables.CnString), Cmd As New SqlClient.SqlCommand("INSERT INTO ChequePayH (ChequeBookPage_ID, ChequePrice) VALUES (@P, 500)", Cn)
            Cn.Open()
            Cmd.Parameters.AddWithValue("@P", 2)
            Cmd.ExecuteNonQuery()
        End Using
        Using S As New ValroBex.FrmSelectChequeBook
            S.Show()
            Dialog(Of ValroBex.FrmNewChequeBook)(S, "UcGridToolBar1_Edit_Click",
                Sub(F)
                    Assert.True(CType(Ui.Member(F, "txtFrirsPageSerial"), TextBox).ReadOnly)
                    SetText(F, "txtRowName", "Book renamed")
                    Assert.Empty(Ui.Press(F, "btnSaveAndClose_Click"))
                End Sub)
            Assert.True(Find(S, "Book renamed"))
            Assert.Equal({"1", "2"}, Pages.Select_All(1, "").Rows.Cast(Of DataRow)().Select(Function(r) r("RowID").ToString()))

            Ui.Press(S, "btnViewPages_Click")
            Dim P = Application.OpenForms.OfType(Of ValroBex.FrmSelectChequeBookPage)().Last()
            Grid(P).MoveTo(1)
            Dialog(Of ValroBex.FrmNewChequeBookPage)(P, "UcGridToolBar1_Edit_Click",
                Sub(E)
                    CType(Ui.Member(E, "chkIsVoid"), CheckBox).Checked = True
                    Assert.Equal({"خطا"}, Ui.Press(E, "btnSaveAndClose_Click").Select(Function(m) m.Split(":"c)(0)))
                End Sub)
            Assert.Equal({"False", "False"}, Column(P, "IsVoid"))
            P.Close()

            Grid(S).SelectedItems.Add(Grid(S).CurrentRow.RowIndex)
            Assert.Equal({"تائید حذف", "خطا"}, Ui.Press(S, "UcGridToolBar1_Delete_Click", "Yes").Select(Function(m) m.Split(":"c)(0)))
            Assert.True(Find(S, "Book renamed"))
            Assert.Equal(2, Pages.Select_All(1, "").Rows.Count)
        End Using
    End Sub

End Class
