Imports System.Data.SqlClient

Namespace Salesroom

    ''' <summary>The cheque books of a bank account: first page serial and page count.</summary>
    Public Class ChequeBook
        Inherits NamedTable
        Public Sub New()
        End Sub
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        Protected Overrides ReadOnly Property Owned() As String()
            Get
                Return New String() {"ChequeBookPage WHERE ChequeBook_ID = @RowID"}
            End Get
        End Property

        Protected Overrides ReadOnly Property Extra() As String
            Get
                Return ", B.RowCode AS BankAccount_ID_C, B.RowName AS BankAccount_ID_N"
            End Get
        End Property

        Protected Overrides ReadOnly Property Joins() As String
            Get
                Return "LEFT JOIN BankAccount B ON B.RowID = T.BankAccount_ID"
            End Get
        End Property

        Public Function Insert_(ByVal BankAccount_ID As Int64, ByVal RowName As String, ByVal FrirsPageSerial As Int64, ByVal PagesCount As Integer, ByVal RowDesc As String) As Boolean
            Return Ins("BankAccount_ID", BankAccount_ID, "RowName", RowName, "FrirsPageSerial", FrirsPageSerial, "PagesCount", PagesCount, "RowDesc", RowDesc)
        End Function

        Public Function Update_(ByVal RowID As Int64, ByVal RowName As String, ByVal FrirsPageSerial As Int64, ByVal PagesCount As Integer, ByVal RowDesc As String, ByVal IsActive As Boolean) As Boolean
            Return Upd(RowID, "RowName", RowName, "FrirsPageSerial", FrirsPageSerial, "PagesCount", PagesCount, "RowDesc", RowDesc, "IsActive", IsActive)
        End Function

        ''' <summary>The books of a bank account (all accounts when -1).</summary>
        Public Overloads Function Select_All(ByVal IsActive As Integer, ByVal BankAccount_ID As Int64, ByVal Where As String) As DataTable
            Return SelectRowsJoin(TableName, Extra, Joins, "AND " & IsActiveCondition(IsActive) & " AND (@B_ = -1 OR BankAccount_ID = @B_) " & Where, "@B_", BankAccount_ID)
        End Function

        Public Function Get_RowID(ByVal IsActive As Integer, ByVal BankAccount_ID As Int64, ByVal RowName As String) As Int64
            Return ScalarID("SELECT MAX(RowID) FROM ChequeBook WHERE BankAccount_ID = @B AND RowName = @N AND " & IsActiveCondition(IsActive), "@B", BankAccount_ID, "@N", RowName)
        End Function

        ''' <summary>Book names are unique within a bank account.</summary>
        Public Overloads Function IsUnique_RowName(ByVal RowName As String, ByVal BankAccount_ID As Int64, ByVal RowID As Int64) As Boolean
            Return CInt(Scalar("SELECT COUNT(*) FROM ChequeBook WHERE RowName = @N AND BankAccount_ID = @B AND RowID <> @RowID", "@N", RowName, "@B", BankAccount_ID, "@RowID", RowID)) = 0
        End Function

        ''' <summary>A book a cheque has been paid from is kept, with its pages: the cheque points at one of them.</summary>
        Public Shadows Function Delete_(ByVal RowID As Int64) As Boolean
            If IsExist_In_ChequePayH(RowID) Then
                SR_Common.PublicVariables.LastErrorDesc_ = "این اطلاعات در جای دیگری به کار رفته است و حذف یا تغییر آن ممکن نیست"
                Return False
            End If
            Return MyBase.Delete_(RowID)
        End Function

        ''' <summary>True when a cheque has been paid from a page of the book.</summary>
        Public Function IsExist_In_ChequePayH(ByVal RowID As Int64) As Boolean
            Return CInt(Scalar("SELECT COUNT(*) FROM ChequePayH H JOIN ChequeBookPage P ON P.RowID = H.ChequeBookPage_ID WHERE P.ChequeBook_ID = @RowID", "@RowID", RowID)) > 0
        End Function

    End Class

    ''' <summary>The pages of a cheque book, one per serial; a page is void or used by one cheque paid (ChequePayH).</summary>
    Public Class ChequeBookPage
        Inherits DBObject
        Public Sub New()
        End Sub
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        Public Function Insert_(ByVal ChequeBook_ID As Int64, ByVal PageSerial As Int64) As Boolean
            Try
                InsertRow("ChequeBookPage", "ChequeBook_ID", ChequeBook_ID, "PageSerial", PageSerial, "IsVoid", False)
                Return True
            Catch ex As Exception
                Return Fail("ChequeBookPage.Insert_")
            End Try
        End Function

        Public Function Update_(ByVal RowID As Int64, ByVal IsVoid As Boolean) As Boolean
            Try
                Return UpdateRow("ChequeBookPage", RowID, "IsVoid", IsVoid)
            Catch ex As Exception
                Return Fail("ChequeBookPage.Update_")
            End Try
        End Function

        ''' <summary>Deletes the pages of a book (before they are made again).</summary>
        Public Function Delete_(ByVal ChequeBook_ID As Int64) As Boolean
            Try
                Exec("DELETE FROM ChequeBookPage WHERE ChequeBook_ID = @ID", "@ID", ChequeBook_ID)
                Return True
            Catch ex As Exception
                Return Fail("ChequeBookPage.Delete_")
            End Try
        End Function

        Public Function Select_By_RowID(ByVal RowID As Int64) As DataTable
            Return SelectRowsJoin("ChequeBookPage", "", "", "AND (RowID = @RowID_)", "@RowID_", RowID)
        End Function

        ''' <summary>The pages of a book, with the cheque paid from each.</summary>
        Public Function Select_All(ByVal ChequeBook_ID As Int64, ByVal Where As String) As DataTable
            Return SelectRowsJoin("ChequeBookPage", ", H.FDate1 AS ChequePayH_FDate1, H.FDate2 AS ChequePayH_FDate2, H.ChequePrice AS ChequePayH_ChequePrice, P.RowCode AS Person_ID_C, P.RowName AS Person_ID_N",
                                  "LEFT JOIN ChequePayH H ON H.ChequeBookPage_ID = T.RowID LEFT JOIN Person P ON P.RowID = H.Person_ID",
                                  "AND (ChequeBook_ID = @Book_) " & Where, "@Book_", ChequeBook_ID)
        End Function

        ''' <summary>The pages of a book that a cheque can be written on: not void, not used by another cheque than ChequePayH_ID.</summary>
        Public Function Select_UsablePages(ByVal ChequeBook_ID As Int64, ByVal ChequePayH_ID As Int64, ByVal Where As String) As DataTable
            Return Table("SELECT RowID, PageSerial FROM ChequeBookPage WHERE ChequeBook_ID = @Book AND IsVoid = 0 AND RowID NOT IN " &
                         "(SELECT ChequeBookPage_ID FROM ChequePayH WHERE RowID <> @H AND ChequeBookPage_ID IS NOT NULL) " & Where & " ORDER BY PageSerial",
                         "@Book", ChequeBook_ID, "@H", ChequePayH_ID)
        End Function

        Public Function IsExist_In_ChequePayH(ByVal RowID As Int64) As Boolean
            Return CInt(Scalar("SELECT COUNT(*) FROM ChequePayH WHERE ChequeBookPage_ID = @RowID", "@RowID", RowID)) > 0
        End Function

    End Class

End Namespace
