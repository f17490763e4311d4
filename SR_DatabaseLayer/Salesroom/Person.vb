Imports System.Data.SqlClient

Namespace Salesroom

    ''' <summary>Persons (customers, suppliers, ...): their category, type, opening balance and discount group.</summary>
    Public Class Person
        Inherits NamedTable
        ''' <summary>
        ''' Gives the base no transaction or connection; the two-argument form below is the one that
        ''' passes them on.
        ''' </summary>
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Hands Tr and Cn to NamedTable. Delete_ later builds its DocH with the same Tr and Cn, so
        ''' the person row and its accounting document are deleted through one connection and
        ''' transaction.
        ''' </summary>
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        Protected Overrides ReadOnly Property Extra() As String
            Get
                ' Columns added to the base select: each lookup's RowName under the foreign key's
                ' name plus _N, such as PersonCategory_ID_N. The aliases PC, PT, RT and DG must
                ' match those in Joins.
                Return ", PC.RowName AS PersonCategory_ID_N, PT.RowName AS Fix_PersonType_ID_N, RT.RowName AS Fix_PersonRemainderType_ID_N, DG.RowName AS DiscountGroupPerson_ID_N"
            End Get
        End Property

        Protected Overrides ReadOnly Property Joins() As String
            Get
                ' LEFT JOINs keep a person whose key is null or has no matching lookup row; that
                ' person gets a null _N column. T is the person row, the alias the joins are
                ' written against.
                Return "LEFT JOIN PersonCategory PC ON PC.RowID = T.PersonCategory_ID LEFT JOIN Fix_PersonType PT ON PT.RowID = T.Fix_PersonType_ID " &
                       "LEFT JOIN Fix_PersonRemainderType RT ON RT.RowID = T.Fix_PersonRemainderType_ID LEFT JOIN DiscountGroupPerson DG ON DG.RowID = T.DiscountGroupPerson_ID"
            End Get
        End Property

        Public Function Insert_(ByVal Fix_PersonType_ID As Integer, Optional ByVal PersonCategory_ID As Int64 = -1, Optional ByVal Fix_PersonRemainderType_ID As Integer = 1,
                                Optional ByVal RowCode As String = "", Optional ByVal RowName As String = "", Optional ByVal PhoneNumber As String = "", Optional ByVal MobileNumber As String = "",
                                Optional ByVal FaxNumber As String = "", Optional ByVal EconomicCode As String = "", Optional ByVal NationalCode As String = "", Optional ByVal Postalcode As String = "",
                                Optional ByVal RegistrationCode As String = "", Optional ByVal Email As String = "", Optional ByVal Adress As String = "", Optional ByVal FDate As String = "",
                                Optional ByVal RemainderTot As Decimal = 0, Optional ByVal RowDesc As String = "", Optional ByVal DiscountGroupPerson_ID As Int64 = -1, Optional ByVal ConvertRowID As String = "") As Boolean
            ' Fix_PersonType_ID is the only required value. The defaults (-1 for the category and
            ' discount group, 1 for the remainder type, 0 for RemainderTot, empty strings) go to
            ' Ins as name/value pairs like any other value. MDate is derived from FDate by
            ' FDateToDate, so both dates are written together.
            Return Ins("Fix_PersonType_ID", Fix_PersonType_ID, "PersonCategory_ID", PersonCategory_ID, "Fix_PersonRemainderType_ID", Fix_PersonRemainderType_ID,
                       "RowCode", RowCode, "RowName", RowName, "PhoneNumber", PhoneNumber, "MobileNumber", MobileNumber, "FaxNumber", FaxNumber,
                       "EconomicCode", EconomicCode, "NationalCode", NationalCode, "Postalcode", Postalcode, "RegistrationCode", RegistrationCode,
                       "Email", Email, "Adress", Adress, "FDate", FDate, "MDate", FDateToDate(FDate), "RemainderTot", RemainderTot, "RowDesc", RowDesc,
                       "DiscountGroupPerson_ID", DiscountGroupPerson_ID, "ConvertRowID", ConvertRowID)
        End Function

        Public Function Update_(ByVal RowID As Int64, ByVal Fix_PersonType_ID As Integer, ByVal PersonCategory_ID As Int64, ByVal Fix_PersonRemainderType_ID As Integer, ByVal RowCode As String, ByVal RowName As String,
                                ByVal PhoneNumber As String, ByVal MobileNumber As String, ByVal FaxNumber As String, ByVal EconomicCode As String, ByVal NationalCode As String,
                                ByVal Postalcode As String, ByVal RegistrationCode As String, ByVal Email As String, ByVal Adress As String, ByVal FDate As String,
                                ByVal RemainderTot As Decimal, ByVal RowDesc As String, ByVal IsActive As Boolean, ByVal DiscountGroupPerson_ID As Int64) As Boolean
            ' Every column is required here. Unlike Insert_, IsActive is set and ConvertRowID is
            ' left out, so ConvertRowID keeps its inserted value. MDate is recomputed from FDate
            ' just as on insert.
            Return Upd(RowID, "Fix_PersonType_ID", Fix_PersonType_ID, "PersonCategory_ID", PersonCategory_ID, "Fix_PersonRemainderType_ID", Fix_PersonRemainderType_ID,
                       "RowCode", RowCode, "RowName", RowName, "PhoneNumber", PhoneNumber, "MobileNumber", MobileNumber, "FaxNumber", FaxNumber,
                       "EconomicCode", EconomicCode, "NationalCode", NationalCode, "Postalcode", Postalcode, "RegistrationCode", RegistrationCode,
                       "Email", Email, "Adress", Adress, "FDate", FDate, "MDate", FDateToDate(FDate), "RemainderTot", RemainderTot, "RowDesc", RowDesc,
                       "IsActive", IsActive, "DiscountGroupPerson_ID", DiscountGroupPerson_ID)
        End Function

        ''' <summary>Deletes a person with the accounting document of his opening remainder.</summary>
        Public Shadows Function Delete_(ByVal RowID As Int64) As Boolean
            ' AndAlso runs Delete_2 only after the base delete returns True, and the result is
            ' True only when both do. Because of Shadows, a call through a NamedTable reference
            ' reaches the base Delete_ and skips Delete_2.
            Return MyBase.Delete_(RowID) AndAlso New Accounting.DocH(Tr, Cn).Delete_2(9, RowID)
        End Function

        Public Function Get_New_RowCode() As Int64
            ' Passes an empty string to the base's NewRowCode and returns its result as the code
            ' for a new person.
            Return NewRowCode("")
        End Function

        ''' <summary>The RowID of the person with this code, -1 when there is none.</summary>
        Public Function Get_RowID(ByVal RowCode As String) As Int64
            ' The code goes to Scalar as a parameter, not pasted into the SQL text; a Nothing
            ' result becomes -1 on the next line.
            Dim V As Object = Scalar("SELECT RowID FROM Person WHERE RowCode = @RowCode", "@RowCode", RowCode)
            Return If(V Is Nothing, -1, CLng(V))
        End Function

    End Class

End Namespace
