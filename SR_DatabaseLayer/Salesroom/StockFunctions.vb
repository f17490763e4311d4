Imports SR_Common

Namespace Salesroom

    ''' <summary>Stock and account remainders.</summary>
    Partial Public Module Functions

        ''' <summary>A sum, read inside the form's open transaction if any, so that a document being saved counts.</summary>
        Private Function Value(ByVal Sql As String, ByVal ParamArray Params() As Object) As Decimal
            Dim Tr As SqlClient.SqlTransaction = DBObject.OpenTransaction
            Dim V As Object = ExecuteScalar(Tr, If(Tr Is Nothing, Nothing, Tr.Connection), Sql, Params)
            Return If(V Is Nothing, 0D, CDec(V))
        End Function

        ''' <summary>The stock of a good in a warehouse, in its main measure unit.</summary>
        Public Function Get_Stock(ByVal Good_ID As Long, ByVal Warehouse_ID As Long) As Decimal
            Return Value("SELECT SUM(Stock) FROM GoodWarehouse WHERE Good_ID = @G AND Warehouse_ID = @W", "@G", Good_ID, "@W", Warehouse_ID)
        End Function

        ''' <summary>Debit minus credit of lines, or credit minus debit when a creditor remainder is asked for.</summary>
        Private Function Remainder(ByVal RemainderType As Enums.RemainderType, ByVal Where As String, ByVal ParamArray Params() As Object) As Decimal
            Dim R As Decimal = Value("SELECT SUM(D.BedPrice - D.BesPrice) FROM DocD D INNER JOIN DocH H ON H.RowID = D.DocH_ID WHERE " & Where, Params)
            Return If(RemainderType = Enums.RemainderType.Creditor, -R, R)
        End Function

        ''' <summary>The remainder of a first-level account.</summary>
        Public Function Get_LastRemainderAcc1(ByVal Fix_Acc1_ID As Integer, ByVal RemainderType As Enums.RemainderType) As Decimal
            Return Remainder(RemainderType, "D.Fix_Acc1_ID = @A", "@A", Fix_Acc1_ID)
        End Function

        ''' <summary>The turnover of a first-level account from FDate1 to FDate2.</summary>
        Public Function Get_RemainderAcc1(ByVal FDate1 As String, ByVal FDate2 As String, ByVal Fix_Acc1_ID As Integer, ByVal RemainderType As Enums.RemainderType) As Decimal
            Return Remainder(RemainderType, "D.Fix_Acc1_ID = @A AND H.FDate BETWEEN @F1 AND @F2", "@A", Fix_Acc1_ID, "@F1", FDate1, "@F2", FDate2)
        End Function

        ''' <summary>What is left in a coffer or bank account (debit minus credit), whatever remainder type is asked for.</summary>
        Public Function Get_LastRemainderAcc2(ByVal Fix_Acc2Type_ID As Integer, ByVal Acc2RowID As Long, ByVal RemainderType As Enums.RemainderType) As Decimal
            Return Value("SELECT SUM(BedPrice - BesPrice) FROM DocD WHERE Fix_Acc2Type_ID = @T AND Acc2RowID = @ID", "@T", Fix_Acc2Type_ID, "@ID", Acc2RowID)
        End Function

    End Module

End Namespace
