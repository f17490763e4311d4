Imports SR_Common

Namespace Salesroom

    ''' <summary>Access codes of actions inside a window (checked with Functions.IsAccess).</summary>
    Public Enum Access_Actions
        ProductsCards_ShowStock = 9003 ' the stock shown on the goods cards of an invoice
    End Enum

    ''' <summary>
    ''' Functions the forms call without an object (Functions.IsAccess, or IsAccess where the file
    ''' imports Salesroom): access checks, autocomplete lists, row ids by their unique identifier,
    ''' the discount and tax of a good or person. A partial module: the stock and account
    ''' remainders stand in a file of their own (Partial Public Module Functions).
    ''' </summary>
    Partial Public Module Functions

        ''' <summary>Access code of the right to edit records that other users entered.</summary>
        Public Const Access_EditOtherUsersRecords As Integer = 9001
        ''' <summary>Access code of the right to edit records whose status is fixed (Fix_RecordStatusType 2).</summary>
        Public Const Access_EditFixedRecords As Integer = 9002

        ''' <summary>
        ''' True when the logged-in user may use the part of the program with this access code:
        ''' the administrator may use all; another user, what a role of his (UserInfoRoles) holds
        ''' (RolesFix_AppObject). ShowMessage tells the user when he may not.
        ''' </summary>
        Public Function IsAccess(ByVal AccessCode As Integer, ByVal ShowMessage As Boolean) As Boolean
            Dim Ok As Boolean = PublicVariables.IsSuperUser_Logged OrElse PublicVariables.CurrentUserInfo_.IsAdmin
            If Not Ok Then
                Ok = CInt(ExecuteScalar(Nothing, Nothing, "SELECT COUNT(*) FROM UserInfoRoles UR JOIN Roles R ON R.RowID = UR.Roles_ID AND R.IsActive = 1 " &
                          "JOIN RolesFix_AppObject RA ON RA.Roles_ID = UR.Roles_ID WHERE UR.UserInfo_ID = @User AND RA.Fix_AppObject_ID = @Code",
                          "@User", PublicVariables.CurrentUserInfo_.RowID, "@Code", AccessCode)) > 0
            End If
            If Not Ok AndAlso ShowMessage Then
                MsgBox("شما مجوز دسترسی به این قسمت را ندارید", MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxRight Or MsgBoxStyle.MsgBoxRtlReading, "خطا")
            End If
            Return Ok
        End Function

        ''' <summary>True when the row was entered by the logged-in user, or he may edit other users' records.</summary>
        Public Function IsAccess_EditOtherUsersRecords(ByVal TableName As String, ByVal RowID As Int64, ByVal ShowMessage As Boolean) As Boolean
            Dim V As Object = ExecuteScalar(Nothing, Nothing, "SELECT InsertedBy FROM " & TableName & " WHERE RowID = @RowID", "@RowID", RowID)
            If V Is Nothing OrElse CLng(V) = PublicVariables.CurrentUserInfo_.RowID Then Return True
            Return IsAccess(Access_EditOtherUsersRecords, ShowMessage)
        End Function

        ''' <summary>True when the row's status is not fixed, or the user may edit fixed records.</summary>
        Public Function IsAccess_EditFixedRecords(ByVal TableName As String, ByVal RowID As Int64, ByVal ShowMessage As Boolean) As Boolean
            Dim V As Object = ExecuteScalar(Nothing, Nothing, "SELECT Fix_RecordStatusType_ID FROM " & TableName & " WHERE RowID = @RowID", "@RowID", RowID)
            If V Is Nothing OrElse CInt(V) <> 2 Then Return True
            Return IsAccess(Access_EditFixedRecords, ShowMessage)
        End Function

        ''' <summary>The distinct values of a column, for a text box's autocomplete list.</summary>
        Public Function Get_AutoComplete(ByVal ColumnName As String, ByVal TableName As String, ByVal Where As String) As DataTable
            Return GetDataTable(Nothing, Nothing, "SELECT DISTINCT " & ColumnName & " FROM " & TableName & " WHERE " & ColumnName & " IS NOT NULL AND " & ColumnName & " <> '' " & Where)
        End Function

        Public Function Get_UniqueIdentifier() As Guid
            Return Guid.NewGuid()
        End Function

        ''' <summary>The RowID of the row inserted with this unique identifier, -1 when none; read inside the form's open transaction, if any.</summary>
        Public Function Get_RowID_By_UniqueIdentifierValue(ByVal TableName As String, ByVal UniqueIdentifierValue As String) As Int64
            Dim Tr As SqlClient.SqlTransaction = DBObject.OpenTransaction
            Dim V As Object = ExecuteScalar(Tr, If(Tr Is Nothing, Nothing, Tr.Connection), "SELECT RowID FROM " & TableName & " WHERE UniqueIdentifierValue = @V", "@V", UniqueIdentifierValue)
            Return If(V Is Nothing, -1, CLng(V))
        End Function

        Public Function Get_RowCount(ByVal TableName As String, ByVal Where As String) As Integer
            Return CInt(ExecuteScalar(Nothing, Nothing, "SELECT COUNT(*) FROM " & TableName & " WHERE (1 = 1) " & Where))
        End Function

        ''' <summary>The discount percent of the good's discount group, 0 when it has none.</summary>
        Public Function Get_DiscountGroupGood(ByVal Good_ID As Int64) As Decimal
            Return CDec(If(ExecuteScalar(Nothing, Nothing, "SELECT D.DiscountPercent FROM Good G JOIN DiscountGroupGood D ON D.RowID = G.DiscountGroupGood_ID AND D.IsActive = 1 WHERE G.RowID = @G", "@G", Good_ID), 0D))
        End Function

        Public Function Get_DiscountPrice_Good(ByVal Good_ID As Int64) As Decimal
            Return CDec(If(ExecuteScalar(Nothing, Nothing, "SELECT DiscountPrice FROM Good WHERE RowID = @G", "@G", Good_ID), 0D))
        End Function

        ''' <summary>The discount percent of the person's discount group, 0 when he has none.</summary>
        Public Function Get_DiscountGroupPerson(ByVal Person_ID As Int64) As Decimal
            Return CDec(If(ExecuteScalar(Nothing, Nothing, "SELECT D.DiscountPercent FROM Person P JOIN DiscountGroupPerson D ON D.RowID = P.DiscountGroupPerson_ID AND D.IsActive = 1 WHERE P.RowID = @P", "@P", Person_ID), 0D))
        End Function

        ''' <summary>The tax percent of the good's tax group, 0 when it has none.</summary>
        Public Function Get_TaxGroupGood(ByVal Good_ID As Int64) As Decimal
            Return CDec(If(ExecuteScalar(Nothing, Nothing, "SELECT X.TaxPercent FROM Good G JOIN TaxGroupGood X ON X.RowID = G.TaxGroupGood_ID AND X.IsActive = 1 WHERE G.RowID = @G", "@G", Good_ID), 0D))
        End Function

    End Module

End Namespace
