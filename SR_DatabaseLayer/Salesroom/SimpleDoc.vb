Imports System.Data.SqlClient

Namespace Salesroom

    ''' <summary>
    ''' Simple receipt and payment documents: an amount from one account (AccID_Creditor) to another
    ''' (AccID_Debtor), of the kinds Fix_SimpleDocType names with their account types.
    ''' </summary>
    Public Class SimpleDoc
        Inherits DocObject

        Public Sub New()
        End Sub

        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        ''' <summary>
        ''' Column list added after the document's own columns, hence the leading comma. The debtor
        ''' and creditor names come from Acc2, given the account type that the document kind (alias
        ''' F) sets for each side.
        ''' </summary>
        Private Shared ReadOnly Names As String = ", F.RowName AS Fix_SimpleDocType_ID_N, " & Acc2("RowName", "F.Debtor_Fix_Acc2Type_ID", "T.AccID_Debtor") & " AS AccID_Debtor_N, " &
            Acc2("RowName", "F.Creditor_Fix_Acc2Type_ID", "T.AccID_Creditor") & " AS AccID_Creditor_N, FR.RowName AS Fix_RecordStatusType_ID_N"
        ''' <summary>
        ''' Both joins are LEFT, so a document whose kind or status has no row is still listed, with
        ''' a null name. They refer to the document as T, so the select built from them must give
        ''' SimpleDoc that alias.
        ''' </summary>
        Private Const Joins As String = " LEFT JOIN Fix_SimpleDocType F ON F.RowID = T.Fix_SimpleDocType_ID LEFT JOIN Fix_RecordStatusType FR ON FR.RowID = T.Fix_RecordStatusType_ID"

        Public Function Insert_(ByVal Fix_SimpleDocType_ID As Integer, ByVal DocNo As Long, ByVal FDate As String, ByVal DocPrice As Decimal, ByVal AccID_Debtor As Long,
                                ByVal AccID_Creditor As Long, Optional ByVal Regard As String = "", Optional ByVal RowDesc As String = "", Optional ByVal UniqueIdentifier As Object = "") As Boolean
            ' The row gets the current financial year and an MDate derived from FDate. Any
            ' exception returns the result of Fail; success always returns True.
            Try
                InsertDoc("SimpleDoc", UniqueIdentifier, "FinancialYear_ID", FinancialYear_ID(), "Fix_SimpleDocType_ID", Fix_SimpleDocType_ID, "DocNo", DocNo, "FDate", FDate,
                          "MDate", MDate(FDate), "DocPrice", DocPrice, "AccID_Debtor", AccID_Debtor, "AccID_Creditor", AccID_Creditor, "Regard", Regard, "RowDesc", RowDesc)
                Return True
            Catch
                Return Fail("SimpleDoc.Insert_")
            End Try
        End Function

        Public Function Update_(ByVal RowID As Long, ByVal DocNo As Long, ByVal FDate As String, ByVal DocPrice As Decimal, ByVal AccID_Debtor As Long,
                                ByVal AccID_Creditor As Long, ByVal Regard As String, ByVal RowDesc As String) As Boolean
            Try
                ' The kind and the financial year are not in the list, so an update keeps both.
                ' MDate is derived again from the new FDate.
                Return UpdateRow("SimpleDoc", RowID, "DocNo", DocNo, "FDate", FDate, "MDate", MDate(FDate), "DocPrice", DocPrice, "AccID_Debtor", AccID_Debtor,
                                 "AccID_Creditor", AccID_Creditor, "Regard", Regard, "RowDesc", RowDesc)
            Catch
                Return Fail("SimpleDoc.Update_")
            End Try
        End Function

        Public Function Delete_(ByVal RowID As Long) As Boolean
            Try
                ' The row is removed through DeleteLogged with the fixed value 24. StockDocH makes
                ' the same call with its PublishH.
                DeleteLogged("SimpleDoc", 24, "RowID", RowID)
                Return True
            Catch
                Return Fail("SimpleDoc.Delete_")
            End Try
        End Function

        ''' <summary>The next number of a kind in the current financial year.</summary>
        Public Function Get_New_DocNo(ByVal Fix_SimpleDocType_ID As Integer) As Long
            ' With no document of this kind in the year, MAX is null and ISNULL makes the next
            ' number 1. If the highest is 41, the next is 42.
            Return CLng(Number("SELECT ISNULL(MAX(DocNo), 0) + 1 FROM SimpleDoc WHERE Fix_SimpleDocType_ID = @T AND FinancialYear_ID = @FY", 1,
                               "@T", Fix_SimpleDocType_ID, "@FY", FinancialYear_ID()))
        End Function

        Public Function IsUnique_DocNo(ByVal DocNo As Long, ByVal Fix_SimpleDocType_ID As Integer, ByVal RowID As Long) As Boolean
            ' The row being edited is left out by RowID, so a document saved with its own number
            ' still counts as unique. A count of 0 means no other document of this kind in the
            ' year has DocNo.
            Return Number("SELECT COUNT(*) FROM SimpleDoc WHERE DocNo = @No AND Fix_SimpleDocType_ID = @T AND FinancialYear_ID = @FY AND RowID <> @RowID", 0,
                          "@No", DocNo, "@T", Fix_SimpleDocType_ID, "@FY", FinancialYear_ID(), "@RowID", RowID) = 0
        End Function

        Public Function Select_By_RowID(ByVal RowID As Long) As DataTable
            Return SelectRowsJoin("SimpleDoc", Names, Joins, " AND RowID = @ID", "@ID", RowID)
        End Function

        ''' <summary>The documents of a kind (all kinds when it is 0 or less) dated FDate1 to FDate2.</summary>
        Public Function Select_All(ByVal FDate1 As String, ByVal FDate2 As String, ByVal Fix_SimpleDocType_ID As Integer, ByVal Where As String) As DataTable
            ' The test @T <= 0 lets every kind through, so 0 lists all kinds and 3 lists only kind
            ' 3. BETWEEN includes both dates. The caller's Where is appended as further
            ' conditions, so it has to open with AND.
            Return SelectRowsJoin("SimpleDoc", Names, Joins, " AND FDate BETWEEN @F1 AND @F2 AND (Fix_SimpleDocType_ID = @T OR @T <= 0) " & Where,
                                  "@F1", FDate1, "@F2", FDate2, "@T", Fix_SimpleDocType_ID)
        End Function

    End Class

End Namespace
