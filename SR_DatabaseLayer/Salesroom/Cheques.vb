Imports System.Data.SqlClient

Namespace Salesroom

    ''' <summary>
    ''' Cheques received (ChequeRecH). Each change of status is a line (ChequeRecD) and the header
    ''' keeps the current status in Fix_ChequeRecStatus_ID.
    ''' </summary>
    Public Class ChequeRecH
        Inherits DocObject

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Hands a caller's transaction and connection to DocObject. That lets these statements
        ''' join work the caller commits or rolls back as one, such as a cheque together with its
        ''' first status line.
        ''' </summary>
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        ''' <summary>
        ''' Extra select columns placed after the cheque's own: the person's code and name, and the
        ''' names of the cheque status and the record status, suffixed _C and _N. They are Friend so
        ''' other classes in this assembly can reuse them.
        ''' </summary>
        Friend Const Names As String = ", P.RowCode AS Person_ID_C, P.RowName AS Person_ID_N, FS.RowName AS Fix_ChequeRecStatus_ID_N, FR.RowName AS Fix_RecordStatusType_ID_N"
        ''' <summary>
        ''' These are LEFT JOINs, so a cheque stays in the result even when its person or status row
        ''' is missing. The join conditions name the cheque table as T.
        ''' </summary>
        Friend Const Joins As String = " LEFT JOIN Person P ON P.RowID = T.Person_ID LEFT JOIN Fix_ChequeRecStatus FS ON FS.RowID = T.Fix_ChequeRecStatus_ID" &
            " LEFT JOIN Fix_RecordStatusType FR ON FR.RowID = T.Fix_RecordStatusType_ID"

        Public Function Insert_(ByVal BankName As String, ByVal BranchName As String, ByVal AccountNumber As String, ByVal PageSerial As Long, ByVal Person_ID As Long,
                                ByVal FDate1 As String, ByVal FDate2 As String, ByVal ChequePrice As Decimal, ByVal Regard As String, ByVal RowDesc As String,
                                ByVal UniqueIdentifier As Object) As Boolean
            Try
                ' Only the header is written, stamped with the current financial year and starting
                ' at status 1. No ChequeRecD line is added here, so the first status line comes
                ' from a separate ChequeRecD.Insert_ call. MDate1 and MDate2 are computed from
                ' FDate1 and FDate2 by MDate, both here and in Update_, so each pair is refreshed
                ' together.
                InsertDoc("ChequeRecH", UniqueIdentifier, "FinancialYear_ID", FinancialYear_ID(), "BankName", BankName, "BranchName", BranchName, "AccountNumber", AccountNumber,
                          "PageSerial", PageSerial, "Person_ID", Person_ID, "FDate1", FDate1, "FDate2", FDate2, "MDate1", MDate(FDate1), "MDate2", MDate(FDate2),
                          "ChequePrice", ChequePrice, "Regard", Regard, "RowDesc", RowDesc, "Fix_ChequeRecStatus_ID", 1)
                ' Returns True once InsertDoc returns without throwing. Any exception goes to
                ' Fail, named after this method, and Fail's result becomes the return value.
                Return True
            Catch
                Return Fail("ChequeRecH.Insert_")
            End Try
        End Function

        Public Function Update_(ByVal RowID As Long, ByVal BankName As String, ByVal BranchName As String, ByVal AccountNumber As String, ByVal PageSerial As Long,
                                ByVal Person_ID As Long, ByVal FDate1 As String, ByVal FDate2 As String, ByVal ChequePrice As Decimal, ByVal Regard As String, ByVal RowDesc As String) As Boolean
            Try
                ' Rewrites the editable fields but leaves the status, financial year and unique
                ' identifier as they are. Changing FDate1 does not move the date of the first
                ' status line; ChequeRecD.Update_FirstStatus does that.
                Return UpdateRow("ChequeRecH", RowID, "BankName", BankName, "BranchName", BranchName, "AccountNumber", AccountNumber, "PageSerial", PageSerial,
                                 "Person_ID", Person_ID, "FDate1", FDate1, "FDate2", FDate2, "MDate1", MDate(FDate1), "MDate2", MDate(FDate2), "ChequePrice", ChequePrice,
                                 "Regard", Regard, "RowDesc", RowDesc)
            Catch
                Return Fail("ChequeRecH.Update_")
            End Try
        End Function

        Public Function Update_Fix_ChequeRecStatus_ID(ByVal RowID As Long, ByVal Fix_ChequeRecStatus_ID As Integer) As Boolean
            Try
                ' Sets only the header's status and adds no line. A caller changing status
                ' therefore also inserts or deletes a ChequeRecD line, so the header keeps
                ' matching the last line.
                Return UpdateRow("ChequeRecH", RowID, "Fix_ChequeRecStatus_ID", Fix_ChequeRecStatus_ID)
            Catch
                Return Fail("ChequeRecH.Update_Fix_ChequeRecStatus_ID")
            End Try
        End Function

        ''' <summary>Deletes the cheque with its status lines and its links to invoices.</summary>
        Public Function Delete_(ByVal RowID As Long) As Boolean
            Try
                ' Status lines and invoice links are deleted before the header, so no child row is
                ' left pointing at a removed cheque. The numbers 8, 36 and 7 are the table numbers
                ' each deletion is logged under. The 8 and 36 match the numbers ChequeRecD and
                ' WhDocHChequeRecH use for their own deletes.
                DeleteLogged("ChequeRecD", 8, "ChequeRecH_ID", RowID)
                DeleteLogged("WhDocHChequeRecH", 36, "ChequeRecH_ID", RowID)
                DeleteLogged("ChequeRecH", 7, "RowID", RowID)
                Return True
            Catch
                Return Fail("ChequeRecH.Delete_")
            End Try
        End Function

        Public Function Select_By_RowID(ByVal RowID As Long) As DataTable
            Return SelectRowsJoin("ChequeRecH", Names, Joins, " AND RowID = @ID", "@ID", RowID)
        End Function

        ''' <summary>The cheques in a status received from FDate1 to FDate2.</summary>
        Public Function Select_All(ByVal FDate1 As String, ByVal FDate2 As String, ByVal Fix_ChequeRecStatus_ID As Integer, ByVal Where As String) As DataTable
            ' BETWEEN includes both ends and compares the date strings as text. That gives date
            ' order only while every FDate has the same zero-padded year/month/day form that
            ' FDateOf produces.
            Return SelectRowsJoin("ChequeRecH", Names, Joins, " AND FDate1 BETWEEN @F1 AND @F2 AND Fix_ChequeRecStatus_ID = @S " & Where,
                                  "@F1", FDate1, "@F2", FDate2, "@S", Fix_ChequeRecStatus_ID)
        End Function

        ''' <summary>The cheques in a status, of any date, each with a Selector box for the user to tick.</summary>
        Public Function Select_All_2(ByVal Fix_ChequeRecStatus_ID As Integer, ByVal Where As String) As DataTable
            ' Where is appended to the SQL text as given, so it is either empty or a continuation
            ' of the condition, such as one starting with AND.
            Dim Dt As DataTable = SelectRowsJoin("ChequeRecH", Names, Joins, " AND Fix_ChequeRecStatus_ID = @S " & Where, "@S", Fix_ChequeRecStatus_ID)
            ' DefaultValue is set only after Add, so rows already loaded hold DBNull in the new
            ' column. The loop below sets those rows to False, and DefaultValue covers rows added
            ' later.
            Dt.Columns.Add("Selector", GetType(Boolean)).DefaultValue = False
            For Each R As DataRow In Dt.Rows
                R("Selector") = False
            Next
            Return Dt
        End Function

        ''' <summary>The due-cheque alarm: cheques still in hand or at the bank whose due date is at most Days away.</summary>
        Public Function Select_Mature(ByVal Days As Integer, ByVal Where As String) As DataTable
            ' New cheques start at status 1, so they show here as soon as they fall due. The
            ' cutoff is today plus Days, written as Persian-calendar text. With Days = 0, cheques
            ' due today are listed, and every earlier due date matches too. Overdue cheques
            ' therefore stay listed until their status leaves 1 and 3.
            Return SelectRowsJoin("ChequeRecH", Names, Joins, " AND Fix_ChequeRecStatus_ID IN (1, 3) AND FDate2 <= @Due " & Where, "@Due", FDateOf(Today.AddDays(Days)))
        End Function

        Friend Shared Function FDateOf(ByVal D As Date) As String
            ' PersianCalendar from System.Globalization splits the given Gregorian date into
            ' Persian year, month and day.
            Dim Pc As New Globalization.PersianCalendar
            ' The year is padded to four digits and the month and day to two; for example, month 7
            ' and day 5 become "07" and "05". This keeps the string comparisons in the
            ' Select_Mature queries in true date order.
            Return Pc.GetYear(D).ToString("0000") & "/" & Pc.GetMonth(D).ToString("00") & "/" & Pc.GetDayOfMonth(D).ToString("00")
        End Function

    End Class

    ''' <summary>
    ''' The status lines of a cheque (received or paid): one line a change of status, the last one the
    ''' cheque's status now. Deleted lines are logged in DeletedRecords under the table's number.
    ''' </summary>
    Public MustInherit Class ChequeStatusLines
        Inherits DocObject

        ''' <summary>
        ''' Table, header-key column and status column names are set once by the constructor and
        ''' spliced straight into SQL text. Both subclasses shown pass fixed literals.
        ''' </summary>
        Private ReadOnly Table_, Header_, Status_ As String
        ''' <summary>
        ''' The table number deleted lines are logged under. The subclasses pass 8 and 6, the same
        ''' numbers ChequeRecH.Delete_ and ChequePayH.Delete_ use for these tables.
        ''' </summary>
        Private ReadOnly LogNo_ As Integer

        Protected Sub New(ByVal Table As String, ByVal Header As String, ByVal Status As String, ByVal LogNo As Integer)
            Table_ = Table : Header_ = Header : Status_ = Status : LogNo_ = LogNo
        End Sub

        Protected Sub New(ByVal Table As String, ByVal Header As String, ByVal Status As String, ByVal LogNo As Integer, ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
            Table_ = Table : Header_ = Header : Status_ = Status : LogNo_ = LogNo
        End Sub

        ''' <summary>The date of a cheque's first line, the receipt, follows the cheque's date.</summary>
        Public Function Update_FirstStatus(ByVal Cheque_ID As Long, ByVal FDate As String) As Boolean
            ' The first line is the one with the lowest RowID, and only its FDate changes. If the
            ' cheque has no lines, the subquery is NULL and no row is updated.
            Return Run("Update_FirstStatus", "UPDATE " & Table_ & " SET FDate = @F WHERE RowID = (SELECT MIN(RowID) FROM " & Table_ & " WHERE " & Header_ & " = @ID)", "@F", FDate, "@ID", Cheque_ID)
        End Function

        ''' <summary>Deletes every line of a cheque.</summary>
        Public Function Delete_2(ByVal Cheque_ID As Long) As Boolean
            Try
                ' Removes every line whose header column matches the given id. The header row and
                ' its stored status are left as they are.
                DeleteLogged(Table_, LogNo_, Header_, Cheque_ID)
                Return True
            Catch
                Return Fail(Table_ & ".Delete_2")
            End Try
        End Function

        ''' <summary>Undoes a cheque's last change of status: deletes its last line.</summary>
        Public Function Delete_3(ByVal Cheque_ID As Long) As Boolean
            Try
                ' The last line, meaning the one with the highest RowID, is looked up before the
                ' delete. The header's status is not touched here. To keep the header equal to the
                ' new last line, set it again afterwards from the subclass's Get_Fix_ status
                ' method.
                DeleteLogged(Table_, LogNo_, "RowID", Get_MaxRowID(Cheque_ID))
                Return True
            Catch
                Return Fail(Table_ & ".Delete_3")
            End Try
        End Function

        Public Function Get_MaxRowID(ByVal Cheque_ID As Long) As Long
            ' In SQL, MAX over a cheque with no lines is NULL; the -1 handed to Number is the
            ' fallback given for that case.
            Return CLng(Number("SELECT MAX(RowID) FROM " & Table_ & " WHERE " & Header_ & " = @ID", -1, "@ID", Cheque_ID))
        End Function

        ''' <summary>The status of a cheque's last line.</summary>
        Protected Function Get_LastStatus(ByVal Cheque_ID As Long) As Integer
            ' Reads the status of the line with the highest RowID through a nested subquery, so
            ' the newest line decides even if an older line was edited later. A cheque with no
            ' lines gets Number's -1 fallback.
            Return CInt(Number("SELECT " & Status_ & " FROM " & Table_ & " WHERE RowID = (SELECT MAX(RowID) FROM " & Table_ & " WHERE " & Header_ & " = @ID)", -1, "@ID", Cheque_ID))
        End Function

    End Class

    ''' <summary>The status lines of the cheques received: the person, bank account or coffer a status names.</summary>
    Public Class ChequeRecD
        Inherits ChequeStatusLines

        Public Sub New()
            ' Binds the shared line logic to ChequeRecD, keyed by ChequeRecH_ID, with
            ' Fix_ChequeRecStatus_ID as the status column. Deletions are logged under 8.
            MyBase.New("ChequeRecD", "ChequeRecH_ID", "Fix_ChequeRecStatus_ID", 8)
        End Sub

        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New("ChequeRecD", "ChequeRecH_ID", "Fix_ChequeRecStatus_ID", 8, Tr, Cn)
        End Sub

        Public Function Insert_(ByVal ChequeRecH_ID As Long, ByVal Fix_ChequeRecStatus_ID As Integer, ByVal Person_ID As Long, ByVal BankAccount_ID As Long,
                                ByVal Coffer_ID As Long, ByVal FDate As String, ByVal RowDesc As String, ByVal UniqueIdentifier As Object) As Boolean
            Try
                ' Person, bank account and coffer are all written, whatever the status; which of
                ' them a status uses is up to the caller. UniqueIdentifier goes straight to
                ' InsertDoc, as it does for the header.
                InsertDoc("ChequeRecD", UniqueIdentifier, "ChequeRecH_ID", ChequeRecH_ID, "Fix_ChequeRecStatus_ID", Fix_ChequeRecStatus_ID, "Person_ID", Person_ID,
                          "BankAccount_ID", BankAccount_ID, "Coffer_ID", Coffer_ID, "FDate", FDate, "RowDesc", RowDesc)
                Return True
            Catch
                Return Fail("ChequeRecD.Insert_")
            End Try
        End Function

        ''' <summary>The status of a cheque's last line.</summary>
        Public Function Get_Fix_ChequeRecStatus_ID(ByVal ChequeRecH_ID As Long) As Integer
            ' Can differ from the header's Fix_ChequeRecStatus_ID when the two were not updated
            ' together.
            Return Get_LastStatus(ChequeRecH_ID)
        End Function

        Public Function Select_By_RowID(ByVal RowID As Long) As DataTable
            Return SelectRowsJoin("ChequeRecD", "", "", " AND RowID = @ID", "@ID", RowID)
        End Function

        ''' <summary>The lines of a cheque, oldest first.</summary>
        Public Function Select_All(ByVal ChequeRecH_ID As Long, ByVal Where As String) As DataTable
            ' Each of the four lookups is a LEFT JOIN. A line naming only a person therefore still
            ' comes back, with NULL bank account and coffer names.
            Return SelectRowsJoin("ChequeRecD", ", FS.RowName AS Fix_ChequeRecStatus_ID_N, P.RowName AS Person_ID_N, B.RowName AS BankAccount_ID_N, C.RowName AS Coffer_ID_N",
                                  " LEFT JOIN Fix_ChequeRecStatus FS ON FS.RowID = T.Fix_ChequeRecStatus_ID LEFT JOIN Person P ON P.RowID = T.Person_ID" &
                                  " LEFT JOIN BankAccount B ON B.RowID = T.BankAccount_ID LEFT JOIN Coffer C ON C.RowID = T.Coffer_ID", " AND ChequeRecH_ID = @ID " & Where, "@ID", ChequeRecH_ID)
        End Function

    End Class

    ''' <summary>
    ''' Cheques paid (ChequePayH), each on a page of a cheque book; the lines (ChequePayD) are its
    ''' changes of status and the header keeps the current one.
    ''' </summary>
    Public Class ChequePayH
        Inherits DocObject

        Public Sub New()
        End Sub

        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        ''' <summary>
        ''' The bank account is not stored on the cheque. It is reached through page, then book,
        ''' then account, and returned as BankAccount_ID with its code and name, along with the page
        ''' serial and book name.
        ''' </summary>
        Friend Const Names As String = ", BP.PageSerial, CB.RowName AS ChequeBook_ID_N, CB.RowID AS ChequeBook_ID, BA.RowID AS BankAccount_ID, BA.RowCode AS BankAccount_ID_C, BA.RowName AS BankAccount_ID_N," &
            " P.RowCode AS Person_ID_C, P.RowName AS Person_ID_N, FS.RowName AS Fix_ChequePayStatus_ID_N, FR.RowName AS Fix_RecordStatusType_ID_N"
        ''' <summary>
        ''' A cheque whose page row is missing still comes back through the LEFT JOINs, with NULL
        ''' page, book and account columns.
        ''' </summary>
        Friend Const Joins As String = " LEFT JOIN ChequeBookPage BP ON BP.RowID = T.ChequeBookPage_ID LEFT JOIN ChequeBook CB ON CB.RowID = BP.ChequeBook_ID" &
            " LEFT JOIN BankAccount BA ON BA.RowID = CB.BankAccount_ID LEFT JOIN Person P ON P.RowID = T.Person_ID" &
            " LEFT JOIN Fix_ChequePayStatus FS ON FS.RowID = T.Fix_ChequePayStatus_ID LEFT JOIN Fix_RecordStatusType FR ON FR.RowID = T.Fix_RecordStatusType_ID"

        Public Function Insert_(ByVal ChequeBookPage_ID As Long, ByVal Person_ID As Long, ByVal FDate1 As String, ByVal FDate2 As String, ByVal ChequePrice As Decimal,
                                ByVal Regard As String, ByVal RowDesc As String, ByVal UniqueIdentifier As Object) As Boolean
            Try
                ' A new cheque starts at status 1, the only status Select_Mature watches. The page
                ' is not checked here. IsUnique_ChequeBookPage_ID and
                ' ChequeBookPage.Select_UsablePages are the checks this code offers for keeping
                ' one cheque per page.
                InsertDoc("ChequePayH", UniqueIdentifier, "FinancialYear_ID", FinancialYear_ID(), "ChequeBookPage_ID", ChequeBookPage_ID, "Person_ID", Person_ID,
                          "FDate1", FDate1, "FDate2", FDate2, "MDate1", MDate(FDate1), "MDate2", MDate(FDate2), "ChequePrice", ChequePrice, "Regard", Regard,
                          "RowDesc", RowDesc, "Fix_ChequePayStatus_ID", 1)
                Return True
            Catch
                Return Fail("ChequePayH.Insert_")
            End Try
        End Function

        Public Function Update_(ByVal RowID As Long, ByVal ChequeBookPage_ID As Long, ByVal Person_ID As Long, ByVal FDate1 As String, ByVal FDate2 As String,
                                ByVal ChequePrice As Decimal, ByVal Regard As String, ByVal RowDesc As String) As Boolean
            Try
                ' Moving a cheque to another page frees the old one, because Select_UsablePages
                ' only excludes pages that some other cheque points at.
                Return UpdateRow("ChequePayH", RowID, "ChequeBookPage_ID", ChequeBookPage_ID, "Person_ID", Person_ID, "FDate1", FDate1, "FDate2", FDate2,
                                 "MDate1", MDate(FDate1), "MDate2", MDate(FDate2), "ChequePrice", ChequePrice, "Regard", Regard, "RowDesc", RowDesc)
            Catch
                Return Fail("ChequePayH.Update_")
            End Try
        End Function

        Public Function Update_Fix_ChequePayStatus_ID(ByVal RowID As Long, ByVal Fix_ChequePayStatus_ID As Integer) As Boolean
            Try
                ' As on the received side, this sets only the header; the ChequePayD line is
                ' written separately.
                Return UpdateRow("ChequePayH", RowID, "Fix_ChequePayStatus_ID", Fix_ChequePayStatus_ID)
            Catch
                Return Fail("ChequePayH.Update_Fix_ChequePayStatus_ID")
            End Try
        End Function

        Public Function Delete_(ByVal RowID As Long) As Boolean
            Try
                ' Lines (6), invoice links (35) and then the header (5) are deleted, children
                ' first. Once the header is gone, its page counts as usable again and no longer
                ' blocks ChequeBook.Delete_.
                DeleteLogged("ChequePayD", 6, "ChequePayH_ID", RowID)
                DeleteLogged("WhDocHChequePayH", 35, "ChequePayH_ID", RowID)
                DeleteLogged("ChequePayH", 5, "RowID", RowID)
                Return True
            Catch
                Return Fail("ChequePayH.Delete_")
            End Try
        End Function

        ''' <summary>True when no other cheque (RowID &lt;&gt; ExceptRowID) is written on the page.</summary>
        Public Function IsUnique_ChequeBookPage_ID(ByVal ChequeBookPage_ID As Long, ByVal RowID As Long) As Boolean
            ' RowID is the cheque left out of the check, so an edited cheque does not clash with
            ' itself. For a new cheque, pass an id that no row has.
            Return IsUnique("ChequePayH", "ChequeBookPage_ID", ChequeBookPage_ID, RowID)
        End Function

        Public Function Select_By_RowID(ByVal RowID As Long) As DataTable
            Return SelectRowsJoin("ChequePayH", Names, Joins, " AND RowID = @ID", "@ID", RowID)
        End Function

        ''' <summary>The cheques of a bank account (all when it is -1) in a status, dated FDate1 to FDate2.</summary>
        Public Function Select_All(ByVal FDate1 As String, ByVal FDate2 As String, ByVal BankAccount_ID As Long, ByVal Fix_ChequePayStatus_ID As Integer, ByVal Where As String) As DataTable
            ' Worked example: with @B = -1 the OR is true for every row, including cheques whose
            ' account joins to NULL. Any other value drops those cheques.
            Return SelectRowsJoin("ChequePayH", Names, Joins, " AND FDate1 BETWEEN @F1 AND @F2 AND (BankAccount_ID = @B OR @B = -1) AND Fix_ChequePayStatus_ID = @S " & Where,
                                  "@F1", FDate1, "@F2", FDate2, "@B", BankAccount_ID, "@S", Fix_ChequePayStatus_ID)
        End Function

        ''' <summary>The due-cheque alarm: cheques not yet passed whose due date is at most Days away.</summary>
        Public Function Select_Mature(ByVal Days As Integer, ByVal Where As String) As DataTable
            ' Reuses ChequeRecH.FDateOf so both alarms build the cutoff the same way. Past-due
            ' cheques still at status 1 keep appearing.
            Return SelectRowsJoin("ChequePayH", Names, Joins, " AND Fix_ChequePayStatus_ID = 1 AND FDate2 <= @Due " & Where, "@Due", ChequeRecH.FDateOf(Today.AddDays(Days)))
        End Function

    End Class

    ''' <summary>The status lines of the cheques paid.</summary>
    Public Class ChequePayD
        Inherits ChequeStatusLines

        Public Sub New()
            ' Deletions are logged under 6, the same number ChequePayH.Delete_ uses for this
            ' table.
            MyBase.New("ChequePayD", "ChequePayH_ID", "Fix_ChequePayStatus_ID", 6)
        End Sub

        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New("ChequePayD", "ChequePayH_ID", "Fix_ChequePayStatus_ID", 6, Tr, Cn)
        End Sub

        Public Function Insert_(ByVal ChequePayH_ID As Long, ByVal Fix_ChequePayStatus_ID As Integer, ByVal FDate As String, ByVal RowDesc As String, ByVal UniqueIdentifier As Object) As Boolean
            Try
                ' Unlike a line of a received cheque, this line names no person, bank account or
                ' coffer: only status, date and description.
                InsertDoc("ChequePayD", UniqueIdentifier, "ChequePayH_ID", ChequePayH_ID, "Fix_ChequePayStatus_ID", Fix_ChequePayStatus_ID, "FDate", FDate, "RowDesc", RowDesc)
                Return True
            Catch
                Return Fail("ChequePayD.Insert_")
            End Try
        End Function

        Public Function Get_Fix_ChequePayStatus_ID(ByVal ChequePayH_ID As Long) As Integer
            ' Can differ from the header's Fix_ChequePayStatus_ID when the two were not updated
            ' together.
            Return Get_LastStatus(ChequePayH_ID)
        End Function

        Public Function Select_All(ByVal ChequePayH_ID As Long, ByVal Where As String) As DataTable
            Return SelectRowsJoin("ChequePayD", ", FS.RowName AS Fix_ChequePayStatus_ID_N", " LEFT JOIN Fix_ChequePayStatus FS ON FS.RowID = T.Fix_ChequePayStatus_ID",
                                  " AND ChequePayH_ID = @ID " & Where, "@ID", ChequePayH_ID)
        End Function

    End Class

    ''' <summary>A cheque received that settles an invoice (and the status line that spent it, or -1).</summary>
    Public Class WhDocHChequeRecH
        Inherits DocObject

        Public Sub New()
        End Sub

        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        Public Function Insert_(ByVal WhDocH_ID As Long, ByVal ChequeRecH_ID As Long, ByVal ChequeRecD_ID As Long) As Boolean
            Try
                ' The three ids are stored as given; none is checked against its table here.
                InsertDoc("WhDocHChequeRecH", "", "WhDocH_ID", WhDocH_ID, "ChequeRecH_ID", ChequeRecH_ID, "ChequeRecD_ID", ChequeRecD_ID)
                Return True
            Catch
                Return Fail("WhDocHChequeRecH.Insert_")
            End Try
        End Function

        Public Function Delete_(ByVal RowID As Long) As Boolean
            Try
                ' Deletes one link by its own RowID and leaves both the cheque and the invoice.
                ' The log number 36 is the same one ChequeRecH.Delete_ uses when it drops all of a
                ' cheque's links.
                DeleteLogged("WhDocHChequeRecH", 36, "RowID", RowID)
                Return True
            Catch
                Return Fail("WhDocHChequeRecH.Delete_")
            End Try
        End Function

    End Class

    ''' <summary>A cheque paid that settles an invoice.</summary>
    Public Class WhDocHChequePayH
        Inherits DocObject

        Public Sub New()
        End Sub

        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        Public Function Insert_(ByVal WhDocH_ID As Long, ByVal ChequePayH_ID As Long) As Boolean
            Try
                ' Stores only the pairing. Nothing here checks for an existing link between the
                ' same invoice and cheque.
                InsertDoc("WhDocHChequePayH", "", "WhDocH_ID", WhDocH_ID, "ChequePayH_ID", ChequePayH_ID)
                Return True
            Catch
                Return Fail("WhDocHChequePayH.Insert_")
            End Try
        End Function

        Public Function Delete_(ByVal RowID As Long) As Boolean
            Try
                ' The log number 35 matches the one ChequePayH.Delete_ uses for this table.
                DeleteLogged("WhDocHChequePayH", 35, "RowID", RowID)
                Return True
            Catch
                Return Fail("WhDocHChequePayH.Delete_")
            End Try
        End Function

    End Class

    ''' <summary>An amount of an invoice settled through the card reader of a bank account.</summary>
    Public Class WhDocHBankAccount
        Inherits DocObject

        Public Sub New()
        End Sub

        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        Public Function Insert_(ByVal WhDocH_ID As Long, ByVal BankAccount_ID As Long, ByVal SettlePrice As Decimal) As Boolean
            Try
                ' SettlePrice is stored as given; it is not compared with the invoice total here.
                InsertDoc("WhDocHBankAccount", "", "WhDocH_ID", WhDocH_ID, "BankAccount_ID", BankAccount_ID, "SettlePrice", SettlePrice)
                Return True
            Catch
                Return Fail("WhDocHBankAccount.Insert_")
            End Try
        End Function

        Public Function Delete_(ByVal RowID As Long) As Boolean
            Try
                ' Deletions from this table are logged under 34.
                DeleteLogged("WhDocHBankAccount", 34, "RowID", RowID)
                Return True
            Catch
                Return Fail("WhDocHBankAccount.Delete_")
            End Try
        End Function

        ''' <summary>The card-reader settlements of an invoice.</summary>
        Public Function Select_All(ByVal WhDocH_ID As Long, ByVal Where As String) As DataTable
            ' The account join is LEFT, so a settlement whose account row is missing still shows,
            ' with NULL code and name.
            Return SelectRowsJoin("WhDocHBankAccount", ", B.RowCode AS BankAccount_ID_C, B.RowName AS BankAccount_ID_N", " LEFT JOIN BankAccount B ON B.RowID = T.BankAccount_ID",
                                  " AND WhDocH_ID = @ID " & Where, "@ID", WhDocH_ID)
        End Function

    End Class

End Namespace
