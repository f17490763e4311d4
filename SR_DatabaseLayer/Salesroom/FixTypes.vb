Imports System.Data.SqlClient

Namespace Salesroom

    ''' <summary>
    ''' The lookup lists stand in a module, so that the enums of the same names (SR_Common.Enums)
    ''' win where a file imports both; SR_DatabaseLayer.Salesroom.Fix_WhDocType2 still names the list.
    ''' </summary>
    Public Module FixTypes

        ''' <summary>The kinds of warehouse document, for the forms' type lists.</summary>
        Public Class Fix_WhDocType2
            Inherits DBObject

            ''' <summary>The kinds of one direction (Fix_WhDocType1: input or output).</summary>
            Public Function Select_All(ByVal Fix_WhDocType1_ID As Integer, ByVal Where As String) As DataTable
                Return Table("SELECT * FROM Fix_WhDocType2 WHERE Fix_WhDocType1_ID = @T " & Where & " ORDER BY RowID", "@T", Fix_WhDocType1_ID)
            End Function

            ''' <summary>The invoice kinds: purchase, sale and their returns.</summary>
            Public Function Select_All_Invoices(ByVal Where As String) As DataTable
                Return Table("SELECT * FROM Fix_WhDocType2 WHERE IsInvoice = 1 " & Where & " ORDER BY RowID")
            End Function

        End Class

        ''' <summary>The kinds of simple receipt and payment document.</summary>
        Public Class Fix_SimpleDocType
            Inherits DBObject

            Public Function Select_All(ByVal Where As String) As DataTable
                Return Table("SELECT * FROM Fix_SimpleDocType WHERE (1 = 1) " & Where & " ORDER BY RowID")
            End Function

        End Class

        ''' <summary>The kinds of second-level account: persons, coffers, bank accounts, expense types.</summary>
        Public Class Fix_Acc2Type
            Inherits DBObject

            Public Function Select_All(ByVal Where As String) As DataTable
                Return Table("SELECT * FROM Fix_Acc2Type WHERE (1 = 1) " & Where & " ORDER BY RowID")
            End Function

        End Class

    End Module

End Namespace
