Imports Xunit
Imports SR_Common
Imports SR_DatabaseLayer
Imports ValroBex

''' <summary>
''' The cheques paid and received, the simple receipt / payment documents, the
''' accounting documents and the due-cheque alarms, through the program's own forms on a new
''' database holding a person, a bank account with a cheque book of three pages, and the coffer.
''' </summary>
<Collection("DataLayer1")>
Public Class JobsChequesTests
    Implements IDisposable

    Private ReadOnly SavedCn As Object = Ui.UseNewDatabase()
    Private ReadOnly SavedUser As PublicVariables.UserInfoRow = PublicVariables.CurrentUserInfo_
    Private ReadOnly SavedSettings As PublicVariables.AppSettingsRow = PublicVariables.AppSettings_
    Private ReadOnly Opened As New List(Of Form)
    Private ReadOnly Person, Bank, Book As Long

    Public Sub New()
        PublicVariables.CurrentUserInfo_ = New PublicVariables.UserInfoRow With {.RowID = 1, .IsAdmin = True}
        PublicVariables.AppSettings_ = New PublicVariables.AppSettingsRow
        Person = NewRow("INSERT INTO Person (Fix_PersonType_ID, RowCode, RowName) VALUES (1, '101', N'علی')")
        Bank = NewRow("INSERT INTO BankAccount (RowCode, RowName) VALUES ('1234', N'جاری')")
        Book = NewRow("INSERT INTO ChequeBook (BankAccount_ID, RowName, FrirsPageSerial, PagesCount) VALUES (" & Bank & ", N'دسته', 5001, 3)")
        DatabaseHelper.ExecuteCommand(Nothing, Nothing, "INSERT INTO ChequeBookPage (ChequeBook_ID, PageSerial) VALUES (@B, 5001), (@B, 5002), (@B, 5003)", "@B", Book)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each F In Opened.Concat(Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType().Assembly Is GetType(FrmMain).Assembly)).ToList()
            F.Dispose()
        Next
        PublicVariables.CurrentUserInfo_ = SavedUser
        PublicVariables.AppSettings_ = SavedSettings
        Ui.UseDatabase(SavedCn)
    End Sub

    Private Shared Function NewRow(ByVal Sql As String) As Long
        Return CLng(DatabaseHelper.ExecuteScalar(Nothing, Nothing, Sql & "; SELECT SCOPE_IDENTITY()"))
    End Function

    Private Shared Function Scalar(ByVal Sql As String) As Object
        Return DatabaseHelper.ExecuteScalar(Nothing, Nothing, Sql)
    End Function

    Private Function Open(Of T As {Form, New})(Optional ByVal Setup As Action(Of T) = Nothing) As T
        Dim F As New T
        If Setup IsNot Nothing Then Setup(F)
        Opened.Add(F)
        F.Show()
        Return F
    End Function

    ''' <summary>The form of that type the program opened last.</summary>
    Private Shared Function Shown(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    ''' <summary>Ui.Press, giving back the text of each message shown (the message box form keeps it in a field).</summary>
    Private Shared Function Said(ByVal F As Form, ByVal Method As String, Optional ByVal Answer As String = "") As List(Of String)
        Dim Texts As New List(Of String)
        Ui.Press(F, Method, Answer, Sub(M)
                                        Dim Fi = M.GetType().GetField("msgbox_text", Ui.Flags)
                                        If Fi IsNot Nothing AndAlso Not Texts.Contains(CStr(Fi.GetValue(M))) Then Texts.Add(CStr(Fi.GetValue(M)))
                                    End Sub)
        Return Texts
    End Function

    Private Shared Function Rows(ByVal F As Form, Optional ByVal Grid As String = "GridEX1") As Integer
        Return CType(Ui.Member(F, Grid), Janus.Windows.GridEX.GridEX).RowCount
    End Function

    ''' <summary>Fills FrmNewChequePayH as a user does, on the cheque book's page of that serial, and saves it.</summary>
    Private Function PayCheque(ByVal Serial As Long, ByVal Price As Decimal, ByVal CalledForm As Form) As List(Of String)
        Dim F = Open(Of FrmNewChequePayH)(Sub(x) x.CalledForm_ = CalledForm)
        CType(Ui.Member(F, "ucfPerson"), MelriRia.ucFKSelector).ID = Person
        CType(Ui.Member(F, "ucfBankAccount"), MelriRia.ucFKSelector).ID = Bank
        CType(Ui.Member(F, "ucfChequeBook"), MelriRia.ucFKSelector2).ID = Book
        CType(Ui.Member(F, "cboChequeBookPage_ID"), ComboBox).SelectedValue = CLng(Scalar("SELECT RowID FROM ChequeBookPage WHERE PageSerial = " & Serial))
        CType(Ui.Member(F, "ucFDate2"), MelriRia.ucFarsiDate).Value = "1405/09/30"
        CType(Ui.Member(F, "ucmChequePrice"), MelriRia.ucMoney).Value = Price
        Return Said(F, "btnSaveAndClose_Click")
    End Function

    ''' <summary>Fills FrmNewChequeRecH as a user does and saves it.</summary>
    Private Function ReceiveCheque(ByVal Serial As String, ByVal CalledForm As Form) As List(Of String)
        Dim F = Open(Of FrmNewChequeRecH)(Sub(x) x.CalledForm_ = CalledForm)
        CType(Ui.Member(F, "ucfPerson"), MelriRia.ucFKSelector).ID = Person
        CType(Ui.Member(F, "txtBankName"), Control).Text = "ملی"
        CType(Ui.Member(F, "txtBranchName"), Control).Text = "مرکزی"
        CType(Ui.Member(F, "txtAccountNumber"), Control).Text = "998877"
        CType(Ui.Member(F, "txtPageSerial"), Control).Text = Serial
        CType(Ui.Member(F, "ucFDate2"), MelriRia.ucFarsiDate).Value = "1405/09/26"
        CType(Ui.Member(F, "ucmChequePrice"), MelriRia.ucMoney).Value = 1200000
        Return Said(F, "btnSaveAndClose_Click")
    End Function

    ''' <summary>
    ''' A cheque paid entered in FrmNewChequePayH shows in the list of cheques not passed with
    ''' its first status and its accounting document; passing it there (FrmNewChequePayD_1) moves
    ''' it to the archive, and the archive's undo of the last operation brings it back.
    ''' </summary>
    <Fact>
    Public Sub ChequePaidIsIssuedPassedAndUndoneFromTheArchive()
        Dim List = Open(Of FrmSelectChequePayH)()
        Assert.Empty(PayCheque(5001, 2500000, List))
        Assert.Equal(1, Rows(List))
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM ChequePayD WHERE Fix_ChequePayStatus_ID = 1")))
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM DocH WHERE Fix_DocHType_ID = 6")))

        Ui.Press(List, "btnPassCheque_Click")
        Assert.Empty(Said(Shown(Of FrmNewChequePayD_1)(), "btnSaveAndClose_Click"))
        Assert.Equal(0, Rows(List))
        Dim Archive = Open(Of FrmSelectChequePayH_Archive)()
        Assert.Equal(1, Rows(Archive))
        Assert.Equal(2, CInt(Scalar("SELECT COUNT(*) FROM DocH WHERE Fix_DocHType_ID = 6")))

        Assert.Single(Ui.Press(Archive, "CancelLastOperation_Click", "Yes"))
        Assert.Equal(0, Rows(Archive))
        Assert.Equal(1, CInt(Scalar("SELECT Fix_ChequePayStatus_ID FROM ChequePayH")))
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM ChequePayD")))
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM DocH WHERE Fix_DocHType_ID = 6")))
    End Sub

    ''' <summary>
    ''' A cheque paid opened from the list for editing (F2) shows its own cheque book page and
    ''' saves the new amount with its accounting document.
    ''' </summary>
    <Fact>
    Public Sub ChequePaidIsEditedOnItsOwnPage()
        Dim List = Open(Of FrmSelectChequePayH)()
        Assert.Empty(PayCheque(5003, 1000, List))
        List.GetType().GetMethod("ThisForm_KeyDown", Ui.Flags).Invoke(List, {Nothing, New KeyEventArgs(Keys.F2)})
        Dim Edit = Shown(Of FrmNewChequePayH)()
        Assert.Equal("5003", CType(Ui.Member(Edit, "cboChequeBookPage_ID"), ComboBox).Text)
        CType(Ui.Member(Edit, "ucmChequePrice"), MelriRia.ucMoney).Value = 1500
        Assert.Empty(Said(Edit, "btnSaveAndClose_Click"))
        Assert.Equal("5003", CStr(Scalar("SELECT P.PageSerial FROM ChequePayH H INNER JOIN ChequeBookPage P ON P.RowID = H.ChequeBookPage_ID")))
        Assert.Equal(1500D, CDec(Scalar("SELECT SUM(BedPrice) FROM DocD")))
    End Sub

    ''' <summary>
    ''' Several cheques selected in the list (its select-all button) are passed together in
    ''' FrmNewChequePayD_1_Batch, each with its pass line and accounting document.
    ''' </summary>
    <Fact>
    Public Sub SelectedChequesPaidArePassedTogether()
        Dim List = Open(Of FrmSelectChequePayH)()
        Assert.Empty(PayCheque(5001, 1000, List))
        Assert.Empty(PayCheque(5002, 2000, List))
        Ui.Press(List, "btnSelectAll_Click")
        Ui.Press(List, "btnPassCheque_Click")
        Dim Batch = Shown(Of FrmNewChequePayD_1_Batch)()
        Assert.Equal(2, Rows(Batch))
        Assert.Empty(Said(Batch, "btnSaveAndClose_Click"))
        Assert.Equal(0, Rows(List))
        Assert.Equal(2, CInt(Scalar("SELECT COUNT(*) FROM ChequePayH WHERE Fix_ChequePayStatus_ID = 2")))
        Assert.Equal(4, CInt(Scalar("SELECT COUNT(*) FROM DocH WHERE Fix_DocHType_ID = 6")))
    End Sub

    ''' <summary>In the batch pass, a cheque id not found (the list gives -1 for a row it cannot read) adds no row, and the cheque after it fills its own row and is passed.</summary>
    <Fact>
    Public Sub BatchPassKeepsTheChequesAfterOneNotFoundInTheirRows()
        Assert.Empty(PayCheque(5001, 1000, Nothing))
        Dim Id = CLng(Scalar("SELECT RowID FROM ChequePayH"))
        Dim Batch = Open(Of FrmNewChequePayD_1_Batch)(Sub(x) x.ChequePayH_ID_ = {-1L, Id})
        Assert.Equal(1, Rows(Batch))
        Assert.Empty(Said(Batch, "btnSaveAndClose_Click"))
        Assert.Equal(2, CInt(Scalar("SELECT Fix_ChequePayStatus_ID FROM ChequePayH")))
    End Sub

    ''' <summary>
    ''' A cheque issued after another is passed keeps the pass's accounting document, and
    ''' deleting it from the list takes only its own.
    ''' </summary>
    <Fact>
    Public Sub ChequesPaidKeepEachTheirOwnDocument()
        Dim List = Open(Of FrmSelectChequePayH)()
        Assert.Empty(PayCheque(5001, 1000, List))
        Ui.Press(List, "btnPassCheque_Click")
        Assert.Empty(Said(Shown(Of FrmNewChequePayD_1)(), "btnSaveAndClose_Click"))
        Assert.Empty(PayCheque(5002, 2000, List))
        Assert.Equal(3, CInt(Scalar("SELECT COUNT(*) FROM DocH WHERE Fix_DocHType_ID = 6")))
        Ui.Press(List, "btnSelectAll_Click")
        Ui.Press(List, "UcGridToolBar1_Delete_Click", "Yes")
        Assert.Equal(2000D, CDec(Scalar("SELECT SUM(BedPrice) FROM DocD")))
    End Sub

    ''' <summary>
    ''' A cheque paid deleted from the list (answered yes) goes with its status line and its
    ''' accounting document, and its cheque book page is offered again; answered no, nothing goes.
    ''' </summary>
    <Fact>
    Public Sub ChequePaidDeletedFreesItsPage()
        Dim List = Open(Of FrmSelectChequePayH)()
        Assert.Empty(PayCheque(5001, 1000, List))
        Ui.Press(List, "btnSelectAll_Click")
        Ui.Press(List, "UcGridToolBar1_Delete_Click", "No")
        Assert.Equal(1, Rows(List))
        Ui.Press(List, "UcGridToolBar1_Delete_Click", "Yes")
        Assert.Equal(0, Rows(List))
        Assert.Equal(0, CInt(Scalar("SELECT (SELECT COUNT(*) FROM ChequePayH) + (SELECT COUNT(*) FROM ChequePayD) + (SELECT COUNT(*) FROM DocH)")))
        Assert.Empty(PayCheque(5001, 1000, List))
    End Sub

    ''' <summary>
    ''' The rules of cheques paid: a cheque book page already used is not offered for a second cheque; with the setting
    ''' that keeps bank accounts from going negative, passing a cheque the account cannot cover is
    ''' refused and rolled back; a cheque already passed cannot be passed again.
    ''' </summary>
    <Fact>
    Public Sub ChequePaidRefusesAUsedPageAnUncoveredPassAndASecondPass()
        Dim List = Open(Of FrmSelectChequePayH)()
        Assert.Empty(PayCheque(5002, 1000, List))
        Assert.Contains("شماره چک را انتخاب کنید", PayCheque(5002, 2000, List).Single())
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM ChequePayH")))

        PublicVariables.AppSettings_.PreventNegateBankAccount = True
        Ui.Press(List, "btnPassCheque_Click")
        Dim Pass = Shown(Of FrmNewChequePayD_1)()
        Assert.Contains("موجودی حساب بانکی کافی نمی باشد", Said(Pass, "btnSaveAndClose_Click").Single())
        Assert.Equal(1, CInt(Scalar("SELECT Fix_ChequePayStatus_ID FROM ChequePayH")))
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM ChequePayD")))

        PublicVariables.AppSettings_.PreventNegateBankAccount = False
        Assert.Empty(Said(Pass, "btnSaveAndClose_Click"))
        Dim Again = Open(Of FrmNewChequePayD_1)(Sub(x) x.ChequePayH_ID_ = CLng(Scalar("SELECT RowID FROM ChequePayH")))
        Assert.Contains("این چک قبلآ پاس شده است", Said(Again, "btnSaveAndClose_Click").Single())
        Assert.Equal(2, CInt(Scalar("SELECT COUNT(*) FROM ChequePayD")))
    End Sub

    ''' <summary>
    ''' A cheque received entered in FrmNewChequeRecH shows in the list of cheques not cashed;
    ''' cashing it into the coffer there (FrmNewChequeRecD_1) moves it to the list of cashed ones
    ''' with its status line and the cashing document; undoing the last operation there puts it
    ''' back.
    ''' </summary>
    <Fact>
    Public Sub ChequeReceivedIsEnteredAndCashedIntoTheCoffer()
        Dim List = Open(Of FrmSelectChequeRecH)()
        Assert.Empty(ReceiveCheque("777001", List))
        Assert.Equal(1, Rows(List))
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM DocH WHERE Fix_DocHType_ID = 10")))

        Ui.Press(List, "btnPassCheque_Click")
        Dim Cash = Shown(Of FrmNewChequeRecD_1)()
        CType(Ui.Member(Cash, "cboCoffer"), ComboBox).SelectedValue = 1L
        Assert.Empty(Said(Cash, "btnSaveAndClose_Click"))
        Assert.Equal(0, Rows(List))
        Dim Cashed = Open(Of FrmSelectChequeRecH_2)()
        Assert.Equal(1, Rows(Cashed))
        Assert.Equal(CInt(Enums.Fix_ChequeRecStatus.Cashed), CInt(Scalar("SELECT Fix_ChequeRecStatus_ID FROM ChequeRecH")))
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM DocH WHERE Fix_DocHType_ID = 8")))

        Ui.Press(Cashed, "CancelLastOperation_Click", "Yes")
        Assert.Equal(0, Rows(Cashed))
        Assert.Equal(CInt(Enums.Fix_ChequeRecStatus.Pending), CInt(Scalar("SELECT Fix_ChequeRecStatus_ID FROM ChequeRecH")))
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM DocH WHERE Fix_DocHType_ID = 8")))
    End Sub

    ''' <summary>
    ''' The rules of cheques received: a cheque number that is not a number is refused; a cheque deposited in the bank
    ''' (FrmNewChequeRecD_4) leaves the coffer's list for the deposited list and can no longer be
    ''' cashed at the coffer, only announced cashed from the bank (FrmNewChequeRecD_5).
    ''' </summary>
    <Fact>
    Public Sub ChequeReceivedDepositedIsCashedOnlyFromTheBank()
        Dim List = Open(Of FrmSelectChequeRecH)()
        Assert.Contains("شماره چک صحیح نمی باشد", ReceiveCheque("77x", List).Single())
        Assert.Empty(ReceiveCheque("777002", List))
        Dim H = CLng(Scalar("SELECT RowID FROM ChequeRecH"))

        Ui.Press(List, "btnDepositCheque_Click")
        Dim Deposit = Shown(Of FrmNewChequeRecD_4)()
        CType(Ui.Member(Deposit, "ucfBankAccount"), MelriRia.ucFKSelector).ID = Bank
        Assert.Empty(Said(Deposit, "btnSaveAndClose_Click"))
        Assert.Equal(0, Rows(List))
        Dim Deposited = Open(Of FrmSelectChequeRecH_4)()
        Assert.Equal(1, Rows(Deposited))

        Dim Cash = Open(Of FrmNewChequeRecD_1)(Sub(x) x.ChequeRecH_ID_ = H)
        CType(Ui.Member(Cash, "cboCoffer"), ComboBox).SelectedValue = 1L
        Assert.Contains("وضعیت این چک توسط کاربر دیگری تغییر یافته است", Said(Cash, "btnSaveAndClose_Click").Single())
        Assert.Equal(CInt(Enums.Fix_ChequeRecStatus.PassedToBank), CInt(Scalar("SELECT Fix_ChequeRecStatus_ID FROM ChequeRecH")))

        Dim FromBank = Open(Of FrmNewChequeRecD_5)(Sub(x) x.ChequeRecH_ID_ = H)
        CType(Ui.Member(FromBank, "ucfBankAccount"), MelriRia.ucFKSelector).ID = Bank
        Assert.Empty(Said(FromBank, "btnSaveAndClose_Click"))
        Assert.Equal(CInt(Enums.Fix_ChequeRecStatus.Cashed), CInt(Scalar("SELECT Fix_ChequeRecStatus_ID FROM ChequeRecH")))
    End Sub

    ''' <summary>A received cheque's number with a decimal point is refused, not saved rounded.</summary>
    <Fact>
    Public Sub ChequeReceivedNumberWithADecimalPointIsRefused()
        Dim List = Open(Of FrmSelectChequeRecH)()
        Assert.Contains("شماره چک صحیح نمی باشد", ReceiveCheque("777.5", List).Single())
        Assert.Equal(0, CInt(Scalar("SELECT COUNT(*) FROM ChequeRecH")))
    End Sub

    ''' <summary>
    ''' A deposited cheque cashed from the bank and undone in the list of cashed cheques is back
    ''' in the deposited list, and can be cashed from the bank again.
    ''' </summary>
    <Fact>
    Public Sub ChequeCashedFromTheBankIsUndoneBackToTheDeposited()
        Assert.Empty(ReceiveCheque("777005", Open(Of FrmSelectChequeRecH)()))
        Dim H = CLng(Scalar("SELECT RowID FROM ChequeRecH"))
        Dim Deposit = Open(Of FrmNewChequeRecD_4)(Sub(x) x.ChequeRecH_ID_ = H)
        CType(Ui.Member(Deposit, "ucfBankAccount"), MelriRia.ucFKSelector).ID = Bank
        Assert.Empty(Said(Deposit, "btnSaveAndClose_Click"))
        Dim CashFromBank = Function()
                               Dim F = Open(Of FrmNewChequeRecD_5)(Sub(x) x.ChequeRecH_ID_ = H)
                               CType(Ui.Member(F, "ucfBankAccount"), MelriRia.ucFKSelector).ID = Bank
                               Return Said(F, "btnSaveAndClose_Click")
                           End Function
        Assert.Empty(CashFromBank())
        Ui.Press(Open(Of FrmSelectChequeRecH_2)(), "CancelLastOperation_Click", "Yes")
        Assert.Equal(1, Rows(Open(Of FrmSelectChequeRecH_4)()))
        Assert.Empty(CashFromBank())
    End Sub

    ''' <summary>What the person owes by the accounting documents (debit less credit).</summary>
    Private Shared Function Owes(ByVal P As Long) As Decimal
        Return CDec(DatabaseHelper.ExecuteScalar(Nothing, Nothing, "SELECT ISNULL(SUM(BedPrice - BesPrice), 0) FROM DocD WHERE Fix_Acc2Type_ID = 1 AND Acc2RowID = @P", "@P", P))
    End Function

    ''' <summary>
    ''' A cheque received, spent to another person (FrmNewChequeRecD_3) and given back by
    ''' that person (FrmNewChequeRecD_7, from the list of spent cheques) leaves that person square
    ''' and takes back the credit of the person who gave it.
    ''' </summary>
    <Fact>
    Public Sub SpentChequeGivenBackSquaresBothPersons()
        Dim List = Open(Of FrmSelectChequeRecH)()
        Assert.Empty(ReceiveCheque("777003", List))
        Dim Other = NewRow("INSERT INTO Person (Fix_PersonType_ID, RowCode, RowName) VALUES (1, '102', N'مریم')")
        Ui.Press(List, "btnDisburseCheque_Click")
        Dim Spend = Shown(Of FrmNewChequeRecD_3)()
        CType(Ui.Member(Spend, "ucfPerson"), MelriRia.ucFKSelector).ID = Other
        Assert.Empty(Said(Spend, "btnSaveAndClose_Click"))
        Assert.Equal(-1200000D, Owes(Person))
        Assert.Equal(1200000D, Owes(Other))

        Dim Spent = Open(Of FrmSelectChequeRecH_5)()
        Assert.Equal(1, Rows(Spent))
        Ui.Press(Spent, "btnBounceCheque_Click")
        Assert.Empty(Said(Shown(Of FrmNewChequeRecD_7)(), "btnSaveAndClose_Click"))
        Assert.Equal(0, Rows(Spent))
        Assert.Equal(0D, Owes(Person))
        Assert.Equal(0D, Owes(Other))
    End Sub

    ''' <summary>
    ''' A deposited cheque's deposit is undone from the list of deposited cheques (back in
    ''' hand); deposited again and returned by the bank there (FrmNewChequeRecD_6), it is a
    ''' returned cheque and the person who gave it owes it again.
    ''' </summary>
    <Fact>
    Public Sub ChequeReceivedDepositIsUndoneOrReturnedByTheBank()
        Dim List = Open(Of FrmSelectChequeRecH)()
        Assert.Empty(ReceiveCheque("777004", List))
        Dim Deposit = Sub()
                          Ui.Press(List, "btnDepositCheque_Click")
                          Dim F = Shown(Of FrmNewChequeRecD_4)()
                          CType(Ui.Member(F, "ucfBankAccount"), MelriRia.ucFKSelector).ID = Bank
                          Assert.Empty(Said(F, "btnSaveAndClose_Click"))
                      End Sub
        Deposit()
        Dim Deposited = Open(Of FrmSelectChequeRecH_4)()
        Assert.Equal(1, Rows(Deposited))
        Ui.Press(Deposited, "CancelLastOperation_Click", "Yes")
        Assert.Equal(0, Rows(Deposited))
        List.Fill_Grid()
        Assert.Equal(1, Rows(List))

        Deposit()
        Deposited.Fill_Grid()
        Ui.Press(Deposited, "btnBounceCheque_Click")
        Assert.Empty(Said(Shown(Of FrmNewChequeRecD_6)(), "btnSaveAndClose_Click"))
        Assert.Equal(0, Rows(Deposited))
        Assert.Equal(1, Rows(Open(Of FrmSelectChequeRecH_3)()))
        Assert.Equal(0D, Owes(Person))
    End Sub

    ''' <summary>Fills FrmNewSimpleDoc of that type (its number is the next one offered) and saves it.</summary>
    Private Function SimpleDoc(ByVal Type As Enums.Fix_SimpleDocType, ByVal Price As Decimal, Optional ByVal DocNo As String = Nothing) As List(Of String)
        Dim F = Open(Of FrmNewSimpleDoc)(Sub(x) x.Fix_SimpleDocType_ID_ = Type)
        Dim Receipt = Type = Enums.Fix_SimpleDocType.Cash_Resipt
        CType(Ui.Member(F, If(Receipt, "ucfAccID_Creditor", "ucfAccID_Debtor")), MelriRia.ucFKSelector).ID = Person
        CType(Ui.Member(F, If(Receipt, "ucfAccID_Debtor", "ucfAccID_Creditor")), MelriRia.ucFKSelector).ID = 1
        If DocNo IsNot Nothing Then CType(Ui.Member(F, "txtDocNo"), Control).Text = DocNo
        CType(Ui.Member(F, "ucmDocPrice"), MelriRia.ucMoney).Value = Price
        Return Said(F, "btnSaveAndClose_Click")
    End Function

    ''' <summary>
    ''' A cash receipt from the person saved in FrmNewSimpleDoc shows in FrmSelectSimpleDoc
    ''' with its accounting document: the coffer debtor and the person creditor.
    ''' </summary>
    <Fact>
    Public Sub SimpleReceiptIsSavedWithItsDocument()
        Assert.Empty(SimpleDoc(Enums.Fix_SimpleDocType.Cash_Resipt, 500000))
        Dim List = Open(Of FrmSelectSimpleDoc)()
        Assert.Equal(1, Rows(List))
        Dim H = CLng(Scalar("SELECT RowID FROM DocH WHERE Fix_DocHType_ID = 7"))
        Assert.Equal("500000,0|0,500000", String.Join("|", New Accounting.DocD().Select_All_2(H, "").Rows.Cast(Of DataRow)().Select(Function(r) CDec(r("BedPrice")).ToString("0") & "," & CDec(r("BesPrice")).ToString("0"))))
    End Sub

    ''' <summary>
    ''' The simple documents' rules: a zero amount and a number already used by that type are refused; with the
    ''' setting that keeps the coffer from going negative, a cash payment the coffer cannot cover is
    ''' refused and rolled back, and one it can cover is saved.
    ''' </summary>
    <Fact>
    Public Sub SimpleDocRefusesZeroARepeatedNumberAndAnUncoveredPayment()
        Assert.Contains("مبلغ سند صحیح نیست", SimpleDoc(Enums.Fix_SimpleDocType.Cash_Resipt, 0).Single())
        Assert.Empty(SimpleDoc(Enums.Fix_SimpleDocType.Cash_Resipt, 300))
        Assert.Contains("شماره تکراری می باشد", SimpleDoc(Enums.Fix_SimpleDocType.Cash_Resipt, 300, "1").Single())

        PublicVariables.AppSettings_.PreventNegateCoffer = True
        Assert.Contains("موجودی صندوق کافی نمی باشد", SimpleDoc(Enums.Fix_SimpleDocType.Cash_Disbursement, 301).Single())
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM SimpleDoc")))
        Assert.Empty(SimpleDoc(Enums.Fix_SimpleDocType.Cash_Disbursement, 300))
        Assert.Equal(2, CInt(Scalar("SELECT COUNT(*) FROM DocH WHERE Fix_DocHType_ID = 7")))
    End Sub

    ''' <summary>
    ''' FrmReportDoc opens empty, lists the documents of the date range once searched, and
    ''' shows the lines of the current document below.
    ''' </summary>
    <Fact>
    Public Sub AccountingDocumentsAreListedWithTheirLines()
        Assert.Empty(SimpleDoc(Enums.Fix_SimpleDocType.Cash_Resipt, 500000))
        Dim F = Open(Of FrmReportDoc)()
        Assert.Equal(0, Rows(F))
        CType(Ui.Member(F, "UcFarsiDate1"), MelriRia.ucFarsiDate).Value = "1300/01/01"
        CType(Ui.Member(F, "UcFarsiDate2"), MelriRia.ucFarsiDate).Value = "1500/01/01"
        F.GetType().GetMethod("ucWhere1_Search_Click", Ui.Flags).Invoke(F, {"and (1=1)"})
        Assert.Equal(1, Rows(F))
        F.Fill_Grid_2()
        Assert.Equal(2, Rows(F, "GridEX2"))
    End Sub

    ''' <summary>
    ''' At start the alarm of cheques paid opens only when its setting is on and a cheque not
    ''' passed falls due within its days; the alarm lists only those.
    ''' </summary>
    <Fact>
    Public Sub DueChequeAlarmOpensOnlyWhenOnAndSomethingFallsDue()
        Dim Pc As New Globalization.PersianCalendar, Tomorrow = Today.AddDays(1)
        Dim Due = Pc.GetYear(Tomorrow) & "/" & Pc.GetMonth(Tomorrow).ToString("00") & "/" & Pc.GetDayOfMonth(Tomorrow).ToString("00")
        DatabaseHelper.ExecuteCommand(Nothing, Nothing, "INSERT INTO ChequePayH (ChequeBookPage_ID, Person_ID, FDate1, FDate2, ChequePrice, Fix_ChequePayStatus_ID) VALUES (1, @P, @D, @D, 300, 1), (2, @P, @D, '1499/01/01', 400, 1)", "@P", Person, "@D", Due)
        Dim Forms = GetType(FrmMain).Assembly.GetType("ValroBex.My.MyProject").GetProperty("Forms", Reflection.BindingFlags.Static Or Ui.Flags).GetValue(Nothing)
        Dim Main = CType(Forms.GetType().GetProperty("FrmMain").GetValue(Forms), FrmMain)
        Dim Alarms = Function() Main.MdiChildren.OfType(Of FrmAlarmCheckPay)().ToList()
        Main.Show()
        With PublicVariables.AppSettings_
            .ChequePayAlarm = False : .ChequePayAlarmDays = 3
            General.Alarms.ShowAlarm_CheckPay()
            Assert.Empty(Alarms())
            .ChequePayAlarm = True : .ChequePayAlarmDays = 0
            General.Alarms.ShowAlarm_CheckPay()
            Assert.Empty(Alarms())
            .ChequePayAlarmDays = 3
            General.Alarms.ShowAlarm_CheckPay()
        End With
        Assert.Equal(1, Rows(Alarms().Single()))
    End Sub
End Class
