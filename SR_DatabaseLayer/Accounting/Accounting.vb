Imports System.Data.SqlClient

Namespace Accounting

    ''' <summary>
    ''' Accounting documents. Each is made by a document of the program (Fix_DocHType_ID, RelateRowID)
    ''' and has lines (DocD) that debit (BedPrice) or credit (BesPrice) a first-level account
    ''' (Fix_Acc1_ID) and, where one is named, a person, coffer, bank account or expense type
    ''' (Fix_Acc2Type_ID, Acc2RowID).
    ''' </summary>
    Public Class DocH
        Inherits DocObject

        Public Sub New()
        End Sub

        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        ''' <summary>Deletes the documents a document of the program made.</summary>
        Public Function Delete_2(ByVal Fix_DocHType_ID As Integer, ByVal RelateRowID As Long) As Boolean
            Try
                For Each R As DataRow In Table("SELECT RowID FROM DocH WHERE Fix_DocHType_ID = @T AND RelateRowID = @ID", "@T", Fix_DocHType_ID, "@ID", RelateRowID).Rows
                    DeleteLogged("DocD", 12, "DocH_ID", R(0))
                    DeleteLogged("DocH", 11, "RowID", R(0))
                Next
                Return True
            Catch
                Return Fail("DocH.Delete_2")
            End Try
        End Function

        Public Function Select_All(ByVal FDate1 As String, ByVal FDate2 As String, ByVal Where As String) As DataTable
            Return SelectRowsJoin("DocH", ", F.RowName AS Fix_DocHType_ID_N", " LEFT JOIN Fix_DocHType F ON F.RowID = T.Fix_DocHType_ID",
                                  " AND FDate BETWEEN @F1 AND @F2 " & Where, "@F1", FDate1, "@F2", FDate2)
        End Function

    End Class

    Public Class DocD
        Inherits DocObject

        ''' <summary>The lines of a document with the names of their accounts.</summary>
        Public Function Select_All_2(ByVal DocH_ID As Long, ByVal Where As String) As DataTable
            Return SelectRowsJoin("DocD", ", A1.RowName AS Fix_Acc1_ID_N, A2.RowName AS Fix_Acc2Type_ID_N, " & Acc2("RowCode", "T.Fix_Acc2Type_ID", "T.Acc2RowID") & " AS Acc2RowID_C, " &
                                  Acc2("RowName", "T.Fix_Acc2Type_ID", "T.Acc2RowID") & " AS Acc2RowID_N",
                                  " LEFT JOIN Fix_Acc1 A1 ON A1.RowID = T.Fix_Acc1_ID LEFT JOIN Fix_Acc2Type A2 ON A2.RowID = T.Fix_Acc2Type_ID", " AND DocH_ID = @ID " & Where, "@ID", DocH_ID)
        End Function

    End Class

    ''' <summary>
    ''' Posts the accounting document of an invoice, a cheque's receipt or change of status, a simple
    ''' document or a person's opening remainder. Posting again replaces the document it made before.
    ''' First-level accounts: 1 coffers, 2 banks, 3 cheques received, 4 cheques paid, 5 persons,
    ''' 6 purchase, 7 sale, 8 purchase returns, 9 sale returns, 10 expenses, 11 opening.
    ''' </summary>
    Public Class AutoDoc
        Inherits DocObject

        Public Sub New()
        End Sub

        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        ''' <summary>The first-level account of a second-level account type (person, coffer, bank account, expense type).</summary>
        Private Shared Function Acc1(ByVal Fix_Acc2Type_ID As Integer) As Integer
            Return CInt(Choose(Fix_Acc2Type_ID, 5, SR_Common.Enums.Fix_Acc1.COFFERS, SR_Common.Enums.Fix_Acc1.BANK_ACCOUNTS, 10))
        End Function

        Private Function NewDoc(ByVal Fix_DocHType_ID As Integer, ByVal RelateRowID As Long, ByVal FDate As Object, ByVal RowDesc As String) As Long
            If Not New DocH(Tr, Cn).Delete_2(Fix_DocHType_ID, RelateRowID) Then Throw New ApplicationException(Err.Description)
            Return InsertDoc("DocH", "", "FinancialYear_ID", FinancialYear_ID(), "Fix_DocHType_ID", Fix_DocHType_ID, "RelateRowID", RelateRowID,
                             "FDate", FDate, "MDate", MDate(FDate.ToString()), "RowDesc", RowDesc)
        End Function

        ''' <summary>Debits account 1 and credits account 2 by Price (Fix_Acc2Type 0: no second-level account).</summary>
        Private Sub Pair(ByVal DocH_ID As Long, ByVal Acc1_1 As Integer, ByVal Type1 As Integer, ByVal ID1 As Object, ByVal Acc1_2 As Integer, ByVal Type2 As Integer, ByVal ID2 As Object,
                         ByVal Price As Decimal, ByVal RowDesc As String)
            If Price = 0 Then Return
            InsertDoc("DocD", "", "DocH_ID", DocH_ID, "Fix_Acc1_ID", Acc1_1, "Fix_Acc2Type_ID", If(Type1 = 0, Nothing, CObj(Type1)), "Acc2RowID", If(Type1 = 0, Nothing, ID1),
                      "BedPrice", Price, "BesPrice", 0, "RowDesc", RowDesc)
            InsertDoc("DocD", "", "DocH_ID", DocH_ID, "Fix_Acc1_ID", Acc1_2, "Fix_Acc2Type_ID", If(Type2 = 0, Nothing, CObj(Type2)), "Acc2RowID", If(Type2 = 0, Nothing, ID2),
                      "BedPrice", 0, "BesPrice", Price, "RowDesc", RowDesc)
        End Sub

        ''' <summary>
        ''' A purchase (1), sale return (2), sale (21) or purchase return (22): the person against the
        ''' invoice's account by PayablePrice, and the amounts settled in cash and by card reader. The
        ''' document's type is 1 for a purchase, 2 a sale, 3 a purchase return, 4 a sale return.
        ''' </summary>
        Public Function Invoice(ByVal WhDocH_ID As Long) As Boolean
            Try
                Dim H As DataRow = Table("SELECT * FROM WhDocH WHERE RowID = @ID", "@ID", WhDocH_ID).Rows(0)
                Dim T As Integer = Array.IndexOf(New Integer() {SR_Common.Enums.Fix_WhDocType2.None, SR_Common.Enums.Fix_WhDocType2.Purchase, SR_Common.Enums.Fix_WhDocType2.Sale, SR_Common.Enums.Fix_WhDocType2.PurchaseReturn, SR_Common.Enums.Fix_WhDocType2.SaleReturn}, CInt(H("Fix_WhDocType2_ID")))
                If T < 1 Then Return True
                Dim Desc As String = "فاکتور شماره " & H("DocNo").ToString()
                Dim D As Long = NewDoc(T, WhDocH_ID, H("FDate"), Desc)
                Dim Person As Object = H("Person_ID"), Paid As Boolean = (T = SR_Common.Enums.Fix_DocHType.DocH_AccDoc_Faktor_Kharid OrElse T = SR_Common.Enums.Fix_DocHType.DocH_AccDoc_Faktor_Masraf_Daxeli_Record)
                Dim Cards As DataTable = Table("SELECT BankAccount_ID, SettlePrice FROM WhDocHBankAccount WHERE WhDocH_ID = @ID", "@ID", WhDocH_ID)
                If Paid Then
                    Pair(D, CInt(Choose(T, 6, SR_Common.Enums.Fix_Acc1.SALE, 8, 9)), 0, Nothing, 5, SR_Common.Enums.Fix_Acc2Type.Person, Person, CDec(H("PayablePrice")), Desc)
                    Pair(D, 5, SR_Common.Enums.Fix_Acc2Type.Person, Person, SR_Common.Enums.Fix_Acc1.COFFERS, SR_Common.Enums.Fix_Acc2Type.Coffer, H("Coffer_ID"), CDec(H("SettlePrice")), Desc)
                    For Each C As DataRow In Cards.Rows
                        Pair(D, 5, SR_Common.Enums.Fix_Acc2Type.Person, Person, SR_Common.Enums.Fix_Acc1.BANK_ACCOUNTS, SR_Common.Enums.Fix_Acc2Type.BankAccount, C("BankAccount_ID"), CDec(C("SettlePrice")), Desc)
                    Next
                Else
                    Pair(D, 5, SR_Common.Enums.Fix_Acc2Type.Person, Person, CInt(Choose(T, 6, SR_Common.Enums.Fix_Acc1.SALE, 8, 9)), 0, Nothing, CDec(H("PayablePrice")), Desc)
                    Pair(D, SR_Common.Enums.Fix_Acc1.COFFERS, SR_Common.Enums.Fix_Acc2Type.Coffer, H("Coffer_ID"), 5, SR_Common.Enums.Fix_Acc2Type.Person, Person, CDec(H("SettlePrice")), Desc)
                    For Each C As DataRow In Cards.Rows
                        Pair(D, SR_Common.Enums.Fix_Acc1.BANK_ACCOUNTS, SR_Common.Enums.Fix_Acc2Type.BankAccount, C("BankAccount_ID"), 5, SR_Common.Enums.Fix_Acc2Type.Person, Person, CDec(C("SettlePrice")), Desc)
                    Next
                End If
                Return True
            Catch
                Return Fail("AutoDoc.Invoice")
            End Try
        End Function

        ''' <summary>A cheque received: cheques received against the person who gave it.</summary>
        Public Function ChequeRec_1(ByVal ChequeRecH_ID As Long) As Boolean
            Try
                Dim H As DataRow = Table("SELECT * FROM ChequeRecH WHERE RowID = @ID", "@ID", ChequeRecH_ID).Rows(0)
                Dim Desc As String = "دریافت چک شماره " & H("PageSerial").ToString()
                Pair(NewDoc(10, ChequeRecH_ID, H("FDate1"), Desc), SR_Common.Enums.Fix_Acc1.CHECK_RECIVE, 0, Nothing, 5, SR_Common.Enums.Fix_Acc2Type.Person, H("Person_ID"), CDec(H("ChequePrice")), Desc)
                Return True
            Catch
                Return Fail("AutoDoc.ChequeRec_1")
            End Try
        End Function

        ''' <summary>
        ''' A change of status of a cheque received: the account that takes it (Kind: 1 coffer, 2 bank
        ''' account, 3 person of the line, 4 person who gave it) against cheques received. Cashing is
        ''' document type 8, the other changes 5.
        ''' </summary>
        Private Function ChequeRec(ByVal ChequeRecD_ID As Long, ByVal Kind As Integer) As Boolean
            Try
                Dim R As DataRow = Table("SELECT D.*, H.Person_ID AS H_Person_ID, H.ChequePrice, H.PageSerial FROM ChequeRecD D INNER JOIN ChequeRecH H ON H.RowID = D.ChequeRecH_ID WHERE D.RowID = @ID",
                                         "@ID", ChequeRecD_ID).Rows(0)
                Dim Desc As String = "تغییر وضعیت چک شماره " & R("PageSerial").ToString()
                Dim Type As Integer = CInt(Choose(Kind, SR_Common.Enums.Fix_Acc2Type.Coffer, SR_Common.Enums.Fix_Acc2Type.BankAccount, SR_Common.Enums.Fix_Acc2Type.Person, SR_Common.Enums.Fix_Acc2Type.Person))
                Dim ID As Object = R(CStr(Choose(Kind, "Coffer_ID", "BankAccount_ID", "Person_ID", "H_Person_ID")))
                Pair(NewDoc(If(Kind <= 2, SR_Common.Enums.Fix_DocHType.Get_ChequeRec_PaidStatuseReocord, SR_Common.Enums.Fix_DocHType.ChequeRec), ChequeRecD_ID, R("FDate"), Desc), Acc1(Type), Type, ID, SR_Common.Enums.Fix_Acc1.CHECK_RECIVE, 0, Nothing, CDec(R("ChequePrice")), Desc)
                Return True
            Catch
                Return Fail("AutoDoc.ChequeRec")
            End Try
        End Function

        ''' <summary>Cashed into a coffer.</summary>
        Public Function ChequeRec_2(ByVal ChequeRecD_ID As Long) As Boolean
            Return ChequeRec(ChequeRecD_ID, 1)
        End Function

        ''' <summary>Returned to the person who gave it.</summary>
        Public Function ChequeRec_3(ByVal ChequeRecD_ID As Long) As Boolean
            Return ChequeRec(ChequeRecD_ID, 4)
        End Function

        ''' <summary>Spent to a person on a purchase.</summary>
        Public Function ChequeRec_4(ByVal ChequeRecD_ID As Long) As Boolean
            Return ChequeRec(ChequeRecD_ID, 3)
        End Function

        ''' <summary>Collected into a bank account.</summary>
        Public Function ChequeRec_5(ByVal ChequeRecD_ID As Long) As Boolean
            Return ChequeRec(ChequeRecD_ID, 2)
        End Function

        ''' <summary>Returned by the bank: back to the person who gave it.</summary>
        Public Function ChequeRec_6(ByVal ChequeRecD_ID As Long) As Boolean
            Return ChequeRec(ChequeRecD_ID, 4)
        End Function

        ''' <summary>A spent cheque given back by the person it was spent to (the person of the line): the person who gave it against that person.</summary>
        Public Function ChequeRec_7(ByVal ChequeRecD_ID As Long) As Boolean
            Try
                Dim R As DataRow = Table("SELECT D.Person_ID, D.FDate, H.Person_ID AS H_Person_ID, H.ChequePrice, H.PageSerial FROM ChequeRecD D INNER JOIN ChequeRecH H ON H.RowID = D.ChequeRecH_ID WHERE D.RowID = @ID",
                                         "@ID", ChequeRecD_ID).Rows(0)
                Dim Desc As String = "تغییر وضعیت چک شماره " & R("PageSerial").ToString()
                Pair(NewDoc(SR_Common.Enums.Fix_DocHType.ChequeRec, ChequeRecD_ID, R("FDate"), Desc), 5, SR_Common.Enums.Fix_Acc2Type.Person, R("H_Person_ID"), 5, SR_Common.Enums.Fix_Acc2Type.Person, R("Person_ID"), CDec(R("ChequePrice")), Desc)
                Return True
            Catch
                Return Fail("AutoDoc.ChequeRec_7")
            End Try
        End Function

        ''' <summary>A cheque paid: the person against cheques paid.</summary>
        Public Function ChequePay_1(ByVal ChequePayH_ID As Long) As Boolean
            Try
                Dim H As DataRow = Table("SELECT H.*, BP.PageSerial FROM ChequePayH H LEFT JOIN ChequeBookPage BP ON BP.RowID = H.ChequeBookPage_ID WHERE H.RowID = @ID", "@ID", ChequePayH_ID).Rows(0)
                Dim Desc As String = "پرداخت چک شماره " & H("PageSerial").ToString()
                Pair(NewDoc(SR_Common.Enums.Fix_DocHType.ChequePayH, ChequePayH_ID, H("FDate1"), Desc), 5, SR_Common.Enums.Fix_Acc2Type.Person, H("Person_ID"), 4, 0, Nothing, CDec(H("ChequePrice")), Desc)
                Return True
            Catch
                Return Fail("AutoDoc.ChequePay_1")
            End Try
        End Function

        ''' <summary>A cheque paid is passed: cheques paid against the bank account of its cheque book.</summary>
        Public Function ChequePay_2(ByVal ChequePayD_ID As Long) As Boolean
            Try
                Dim R As DataRow = Table("SELECT D.FDate, H.ChequePrice, BP.PageSerial, CB.BankAccount_ID FROM ChequePayD D INNER JOIN ChequePayH H ON H.RowID = D.ChequePayH_ID" &
                                         " LEFT JOIN ChequeBookPage BP ON BP.RowID = H.ChequeBookPage_ID LEFT JOIN ChequeBook CB ON CB.RowID = BP.ChequeBook_ID WHERE D.RowID = @ID",
                                         "@ID", ChequePayD_ID).Rows(0)
                Dim Desc As String = "پاس شدن چک شماره " & R("PageSerial").ToString()
                Pair(NewDoc(SR_Common.Enums.Fix_DocHType.ChequePayH, ChequePayD_ID, R("FDate"), Desc), 4, 0, Nothing, SR_Common.Enums.Fix_Acc1.BANK_ACCOUNTS, SR_Common.Enums.Fix_Acc2Type.BankAccount, R("BankAccount_ID"), CDec(R("ChequePrice")), Desc)
                Return True
            Catch
                Return Fail("AutoDoc.ChequePay_2")
            End Try
        End Function

        ''' <summary>A simple document: its debtor account against its creditor account.</summary>
        Public Function SimpleDoc(ByVal SimpleDoc_ID As Long) As Boolean
            Try
                Dim R As DataRow = Table("SELECT S.*, F.RowName AS TypeName, F.Debtor_Fix_Acc2Type_ID, F.Creditor_Fix_Acc2Type_ID FROM SimpleDoc S INNER JOIN Fix_SimpleDocType F ON F.RowID = S.Fix_SimpleDocType_ID WHERE S.RowID = @ID",
                                         "@ID", SimpleDoc_ID).Rows(0)
                Dim Desc As String = R("TypeName").ToString() & " شماره " & R("DocNo").ToString()
                Dim T1 As Integer = CInt(R("Debtor_Fix_Acc2Type_ID")), T2 As Integer = CInt(R("Creditor_Fix_Acc2Type_ID"))
                Pair(NewDoc(SR_Common.Enums.Fix_DocHType.SimpleDoc, SimpleDoc_ID, R("FDate"), Desc), Acc1(T1), T1, R("AccID_Debtor"), Acc1(T2), T2, R("AccID_Creditor"), CDec(R("DocPrice")), Desc)
                Return True
            Catch
                Return Fail("AutoDoc.SimpleDoc")
            End Try
        End Function

        ''' <summary>A person's opening remainder (RemainderTot): debtor (Fix_PersonRemainderType 1) or creditor (2) against the opening account.</summary>
        Public Function PersonRemainder(ByVal Person_ID As Long) As Boolean
            Try
                Dim R As DataRow = Table("SELECT * FROM Person WHERE RowID = @ID", "@ID", Person_ID).Rows(0)
                Dim Kind As Integer = CInt(If(IsDBNull(R("Fix_PersonRemainderType_ID")), 0, R("Fix_PersonRemainderType_ID")))
                If (Kind <> 1 AndAlso Kind <> 2) OrElse CDec(R("RemainderTot")) = 0 Then Return New DocH(Tr, Cn).Delete_2(9, Person_ID)
                Dim FDate As Object = If(IsDBNull(R("FDate")) OrElse R("FDate").ToString() = "", FDateNow(), R("FDate"))
                Dim D As Long = NewDoc(9, Person_ID, FDate, "مانده اول دوره " & R("RowName").ToString())
                If Kind = 1 Then
                    Pair(D, 5, SR_Common.Enums.Fix_Acc2Type.Person, Person_ID, 11, 0, Nothing, CDec(R("RemainderTot")), "")
                Else
                    Pair(D, 11, 0, Nothing, 5, SR_Common.Enums.Fix_Acc2Type.Person, Person_ID, CDec(R("RemainderTot")), "")
                End If
                Return True
            Catch
                Return Fail("AutoDoc.PersonRemainder")
            End Try
        End Function

    End Class

End Namespace
