Namespace DatabaseLayer

    ''' <summary>Access codes the invoice window names through DataBaseLayer.Access_Actions (the other windows give 8009 as a number).</summary>
    Public Enum Access_Actions
        ProductsCards_ShowStock = 8009
    End Enum

End Namespace
