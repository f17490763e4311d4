Namespace Salesroom

    ''' <summary>
    ''' The data the fixed reports print (General.Fix_Reports in the program). A partial class:
    ''' the invoice's header and lines stand in a file of their own (Partial Public Class Print).
    ''' </summary>
    Partial Public Class Print

        ''' <summary>A good with the names of its category, units and groups, and its codes.</summary>
        Public Function Good(ByVal RowID As Int64, ByVal Where As String) As DataTable
            Return New Salesroom.Good().Select_By_RowID(RowID, Where)
        End Function

        ''' <summary>The reserved barcodes that the invoice window takes as commands (save and print, save, new invoice).</summary>
        Public Function ReservedBarcode(ByVal RowID As Int64, ByVal Where As String) As DataTable
            Dim Dt As New DataTable
            Dt.Columns.Add("Save_Print") : Dt.Columns.Add("Save_New") : Dt.Columns.Add("New_Invoice")
            Dt.Rows.Add("100000000000000000000000001", "100000000000000000000000002", "100000000000000000000000003")
            Return Dt
        End Function

    End Class

End Namespace
