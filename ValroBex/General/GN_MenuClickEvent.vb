' Dispatches a function row ID to the matching GN_FormManager launcher, each of which opens a new
' FrmNewWhDoc preset to one document type.
Namespace General
    Public Class GN_MenuClickEvent
        Public Shared Sub Do_Functions(ByVal Function_RowID_ As Long)
            ' IDs other than these four match no Case, so the call returns without doing anything.
            Select Case Function_RowID_
                Case 20100100
                    GN_FormManager.FrmNewWhDoc_Kharid_Show()
                Case 20100101
                    GN_FormManager.FrmNewWhDoc_Forosh_Show()
                Case 20100102
                    GN_FormManager.FrmNewWhDoc_BarghastAzKharid_Show()
                Case 20100103
                    GN_FormManager.FrmNewWhDoc_BarghastAzForosh_Show()
            End Select
        End Sub
    End Class
End Namespace
