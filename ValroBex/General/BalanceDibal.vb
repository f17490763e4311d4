' Parses 13-digit scale barcodes that start with 21 or 22 into an item code and a quantity. Both
' getters check the format first and return an empty string or zero for anything else.
Namespace General
Public Class BalanceDibal

    Private Const ClassFullName_ As String = "ValroBex\Namespace General\Public Class BalanceDibal\"

    Public Shared Function IsBalanceBarcode(ByVal BalanceBarcode_ As String) As Boolean
        ' A null argument throws here. Any other length returns False.
        If BalanceBarcode_.Length <> 13 Then Exit Function
        Select Case BalanceBarcode_.Substring(0, 2)
            Case "21"
            Case "22"
            Case Else
                Exit Function
        End Select
        Return True
    End Function

    Public Shared Function Get_Barcode(ByVal BalanceBarcode_ As String) As String
        Get_Barcode = ""
        If BalanceDibal.IsBalanceBarcode(BalanceBarcode_) = False Then Exit Function
        Return BalanceBarcode_.Substring(0, 7)
    End Function

    Public Shared Function Get_Quantity(ByVal BalanceBarcode_ As String) As Decimal
        Get_Quantity = 0
        If BalanceDibal.IsBalanceBarcode(BalanceBarcode_) = False Then Exit Function
        ' For 2112345012507 the code is 2112345, and digits 7–11 give 01250, read as 1250. The
        ' last digit is not read.
        Dim Quantity_ As String = BalanceBarcode_.Substring(7, 5)
        If IsNumeric(Quantity_) = False Then Exit Function
        Return CDec(Quantity_)
    End Function

End Class
End Namespace
