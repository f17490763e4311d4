Imports System.Data.SqlClient
Imports SR_Common

Namespace General

    ''' <summary>The program's settings: the one row of AppSettings.</summary>
    Public Class AppSettings
        Inherits DBObject
        ''' <summary>
        ''' New() leaves Tr and Cn Nothing, so each query and update opens and closes a connection
        ''' of its own.
        ''' </summary>
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Runs every command inside the caller's transaction; DBObject also remembers Tr as this
        ''' thread's OpenTransaction.
        ''' </summary>
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        ''' <summary>Copies the columns of a row into the fields of the same names of a settings structure.</summary>
        Friend Shared Function Fill(Of T As Structure)(ByVal Settings As T, ByVal Dt As DataTable) As T
            Dim Box As ValueType = Settings ' typed, so that SetValue writes this boxed copy and not a copy of it
            ' With no row, the structure comes back exactly as it was passed in, so
            ' PublicVariables keeps whatever values it held before.
            If Dt.Rows.Count = 0 Then Return Settings
            ' GetFields() without binding flags returns the public fields, so only those can be
            ' filled. Each field is matched to a column by its exact name.
            For Each F As Reflection.FieldInfo In GetType(T).GetFields()
                ' Only the first row is read. A missing column or a NULL cell leaves the field at
                ' its incoming value. Otherwise ChangeType converts the cell to the field's type;
                ' for example, an Int32 cell holding 7 becomes an Int64 field holding 7.
                If Dt.Columns.Contains(F.Name) AndAlso Not IsDBNull(Dt.Rows(0)(F.Name)) Then F.SetValue(Box, Convert.ChangeType(Dt.Rows(0)(F.Name), F.FieldType))
            Next
            ' Unboxes the copy that the loop wrote into; returning Settings here instead would
            ' drop every change.
            Return DirectCast(Box, T)
        End Function

        ''' <summary>
        ''' Takes no RowID: the settings live in the lowest-RowID row, which is the same row Update_
        ''' finds with MIN(RowID).
        ''' </summary>
        Public Function Select_By_RowID() As DataTable
            Return Table("SELECT TOP 1 * FROM AppSettings ORDER BY RowID")
        End Function

        ''' <summary>Reads the settings into PublicVariables.AppSettings_.</summary>
        Public Sub Load_AppSettings()
            ' The current values are passed in so that fields with no matching column, or with a
            ' NULL cell, keep what they held.
            PublicVariables.AppSettings_ = Fill(PublicVariables.AppSettings_, Select_By_RowID())
        End Sub

        ''' <summary>
        ''' Writes every column below into the one settings row. UpdateRow also stamps UpdatedBy and
        ''' the update date and time, bumps RowUpdateVersion and sets IsSend to 0. The result is
        ''' True only when a row was changed.
        ''' </summary>
        Public Function Update_(ByVal InvoiceHeader As String, ByVal InvoiceFooter As String, ByVal DefaultDiscountPercent As Decimal, ByVal DefaultTaxPercent As Decimal,
                                ByVal CanSalePriceLessThanPurchasePrice As Boolean, ByVal CanSaleMoreThanStock As Boolean, ByVal PreferDocNoBySystem As Boolean, ByVal CodingSystems_ID As Int64,
                                ByVal ChequePayAlarm As Boolean, ByVal ChequeRecAlarm As Boolean, ByVal ChequePayAlarmDays As Integer, ByVal ChequeRecAlarmDays As Integer,
                                ByVal PreventNegateCoffer As Boolean, ByVal PreventNegateBankAccount As Boolean, ByVal IsChangePurchasePriceWithInvoice As Boolean,
                                ByVal IsChangeSalePriceWithInvoice As Boolean, ByVal IsAutoCompleteActive As Boolean, ByVal OrderPointAlarm As Boolean, ByVal IsDibaTarazoUsed As Boolean) As Boolean
            Try
                ' MIN(RowID) picks the row that Select_By_RowID reads. On an empty table MIN gives
                ' NULL, Scalar turns it into Nothing and CLng(Nothing) is 0, so the update then
                ' aims at RowID 0.
                Return UpdateRow("AppSettings", CLng(Scalar("SELECT MIN(RowID) FROM AppSettings")), "InvoiceHeader", InvoiceHeader, "InvoiceFooter", InvoiceFooter,
                                 "DefaultDiscountPercent", DefaultDiscountPercent, "DefaultTaxPercent", DefaultTaxPercent, "CanSalePriceLessThanPurchasePrice", CanSalePriceLessThanPurchasePrice,
                                 "CanSaleMoreThanStock", CanSaleMoreThanStock, "PreferDocNoBySystem", PreferDocNoBySystem, "CodingSystems_ID", CodingSystems_ID,
                                 "ChequePayAlarm", ChequePayAlarm, "ChequeRecAlarm", ChequeRecAlarm, "ChequePayAlarmDays", ChequePayAlarmDays, "ChequeRecAlarmDays", ChequeRecAlarmDays,
                                 "PreventNegateCoffer", PreventNegateCoffer, "PreventNegateBankAccount", PreventNegateBankAccount,
                                 "IsChangePurchasePriceWithInvoice", IsChangePurchasePriceWithInvoice, "IsChangeSalePriceWithInvoice", IsChangeSalePriceWithInvoice,
                                 "IsAutoCompleteActive", IsAutoCompleteActive, "OrderPointAlarm", OrderPointAlarm, "IsDibaTarazoUsed", IsDibaTarazoUsed)
            Catch ex As Exception
                ' Any exception, including one from the row lookup, ends here; Fail stores the
                ' message for the form, logs it and returns False.
                Return Fail("General.AppSettings.Update_")
            End Try
        End Function

    End Class

    ''' <summary>The settings of each user: one AppUserSettings row per user (UserInfo_ID).</summary>
    Public Class AppUserSettings
        Inherits DBObject
        ''' <summary>
        ''' New() leaves Tr and Cn Nothing, so each command runs on a connection of its own.
        ''' </summary>
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Runs every command inside the caller's transaction, for example the one that also
        ''' inserts the user.
        ''' </summary>
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        ''' <summary>Makes the settings row of a new user, with the default values.</summary>
        Public Function Insert_(ByVal UserInfo_ID As Int64, ByVal UniqueIdentifierValue As Guid) As Boolean
            Try
                ' InsertRow swaps a Guid.Empty UniqueIdentifierValue for a new Guid. Every column
                ' not named here is left to the table to fill.
                InsertRow("AppUserSettings", "UserInfo_ID", UserInfo_ID, "UniqueIdentifierValue", UniqueIdentifierValue)
                ' The new RowID that InsertRow returns is dropped; only success is reported.
                Return True
            Catch ex As Exception
                Return Fail("General.AppUserSettings.Insert_")
            End Try
        End Function

        ''' <summary>The settings of a user.</summary>
        Public Function Select_By_RowID(ByVal UserInfo_ID As Int64) As DataTable
            ' Filters on UserInfo_ID, not on RowID. If a user has more than one row, Fill reads
            ' whichever row comes first, since no ORDER BY is given.
            Return Table("SELECT * FROM AppUserSettings WHERE UserInfo_ID = @User", "@User", UserInfo_ID)
        End Function

        ''' <summary>Reads the program's settings and those of the logged-in user into PublicVariables.</summary>
        Public Sub Load_AppUserSettings()
            ' The program settings are loaded first, on the same transaction and connection, and
            ' the user's settings after them.
            Call New AppSettings(Tr, Cn).Load_AppSettings()
            ' CurrentUserInfo_ must be set before this runs. A user with no row leaves
            ' AppUserSettings_ at its previous values.
            PublicVariables.AppUserSettings_ = AppSettings.Fill(PublicVariables.AppUserSettings_, Select_By_RowID(PublicVariables.CurrentUserInfo_.RowID))
        End Sub

        ''' <summary>
        ''' Updates the user's lowest-RowID settings row and, through UpdateRow, its update stamps;
        ''' the result is True only when a row was changed.
        ''' </summary>
        Public Function Update_(ByVal UserInfo_ID As Int64, ByVal PrintCount As Integer, ByVal InvoicePrintPreview As Boolean,
                                ByVal ShowSettleFormAfterPurchase As Boolean, ByVal ShowSettleFormAfterSale As Boolean, ByVal ShowSettleFormAfterPurchaseReturn As Boolean, ByVal ShowSettleFormAfterSaleReturn As Boolean,
                                ByVal ShowChequeFormAfterPurchase As Boolean, ByVal ShowChequeFormAfterSale As Boolean, ByVal ShowChequeFormAfterPurchaseReturn As Boolean, ByVal ShowChequeFormAfterSaleReturn As Boolean,
                                ByVal AutomaticSettelAfterSale As Boolean, ByVal AutomaticSettelAfterSaleReturn As Boolean, ByVal VocalAlarmIfNotFoundGood As Boolean, ByVal MsgboxAlarmIfNotFoundGood As Boolean,
                                ByVal AutomaticSummurizeWhDocD As Boolean, ByVal QuestionBeforeDeleteWhDocD As Boolean, ByVal DefaultFix_Reports_ID As Int64, ByVal Coffer_ID As Int64,
                                ByVal ShowSettleWithCardReaderFormAfterSale As Boolean, ByVal ShowSettleWithCardReaderFormAfterPurchaseReturn As Boolean, ByVal IsSaveSearchFDate As Boolean,
                                ByVal ShowSettleWithCardReaderFormAfterPurchase As Boolean, ByVal ShowSettleWithCardReaderFormAfterSaleReturn As Boolean,
                                ByVal DefaultPerson_ID_FactorForosh As Int64, ByVal IsDefaultPerson_ID_FactorForosh As Boolean) As Boolean
            Try
                ' With no row for UserInfo_ID, MIN gives NULL and CLng turns it into 0. The update
                ' then matches no row unless one has RowID 0, and the result is False with no
                ' error recorded.
                Return UpdateRow("AppUserSettings", CLng(Scalar("SELECT MIN(RowID) FROM AppUserSettings WHERE UserInfo_ID = @User", "@User", UserInfo_ID)),
                                 "PrintCount", PrintCount, "InvoicePrintPreview", InvoicePrintPreview, "ShowSettleFormAfterPurchase", ShowSettleFormAfterPurchase,
                                 "ShowSettleFormAfterSale", ShowSettleFormAfterSale, "ShowSettleFormAfterPurchaseReturn", ShowSettleFormAfterPurchaseReturn,
                                 "ShowSettleFormAfterSaleReturn", ShowSettleFormAfterSaleReturn, "ShowChequeFormAfterPurchase", ShowChequeFormAfterPurchase,
                                 "ShowChequeFormAfterSale", ShowChequeFormAfterSale, "ShowChequeFormAfterPurchaseReturn", ShowChequeFormAfterPurchaseReturn,
                                 "ShowChequeFormAfterSaleReturn", ShowChequeFormAfterSaleReturn, "AutomaticSettelAfterSale", AutomaticSettelAfterSale,
                                 "AutomaticSettelAfterSaleReturn", AutomaticSettelAfterSaleReturn, "VocalAlarmIfNotFoundGood", VocalAlarmIfNotFoundGood,
                                 "MsgboxAlarmIfNotFoundGood", MsgboxAlarmIfNotFoundGood, "AutomaticSummurizeWhDocD", AutomaticSummurizeWhDocD,
                                 "QuestionBeforeDeleteWhDocD", QuestionBeforeDeleteWhDocD, "DefaultFix_Reports_ID", DefaultFix_Reports_ID, "Coffer_ID", Coffer_ID,
                                 "ShowSettleWithCardReaderFormAfterSale", ShowSettleWithCardReaderFormAfterSale,
                                 "ShowSettleWithCardReaderFormAfterPurchaseReturn", ShowSettleWithCardReaderFormAfterPurchaseReturn, "IsSaveSearchFDate", IsSaveSearchFDate,
                                 "ShowSettleWithCardReaderFormAfterPurchase", ShowSettleWithCardReaderFormAfterPurchase,
                                 "ShowSettleWithCardReaderFormAfterSaleReturn", ShowSettleWithCardReaderFormAfterSaleReturn,
                                 "DefaultPerson_ID_FactorForosh", DefaultPerson_ID_FactorForosh, "IsDefaultPerson_ID_FactorForosh", IsDefaultPerson_ID_FactorForosh)
            Catch ex As Exception
                ' Fail records the message where the forms look for it, logs it and returns False.
                Return Fail("General.AppUserSettings.Update_")
            End Try
        End Function

    End Class

    ''' <summary>The fixed reports (General.Fix_Reports.FixedReports) and their layouts, designed in the report designer.</summary>
    Public Class Fix_Reports
        Inherits DBObject
        Public Sub New()
        End Sub
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        ''' <summary>
        ''' Leaves out the ReportFile layout, which Get_ReportLayout reads one row at a time. Where
        ''' is appended after (1 = 1), so it must begin with AND.
        ''' </summary>
        Public Function Select_All(ByVal Where As String) As DataTable
            Return Table("SELECT RowID, RowName, RowDesc FROM Fix_Reports WHERE (1 = 1) " & Where & " ORDER BY RowID")
        End Function

        ''' <summary>Stores the layout a report designer saved.</summary>
        Public Function Update_(ByVal RowID As Int64, ByVal ReportFile As IO.MemoryStream) As Boolean
            Try
                ' ToArray copies the whole stream, whatever its Position. The result is True only
                ' when RowID exists. A Nothing stream throws here and is reported through Fail.
                Return Exec("UPDATE Fix_Reports SET ReportFile = @ReportFile WHERE RowID = @RowID", "@ReportFile", ReportFile.ToArray(), "@RowID", RowID) > 0
            Catch ex As Exception
                Return Fail("General.Fix_Reports.Update_")
            End Try
        End Function

        ''' <summary>The stored layout of a report, Nothing when it has none yet.</summary>
        Public Function Get_ReportLayout(ByVal RowID As Int64) As IO.MemoryStream
            ' A NULL ReportFile and a missing row both come back from Scalar as Nothing.
            Dim V As Object = Scalar("SELECT ReportFile FROM Fix_Reports WHERE RowID = @RowID", "@RowID", RowID)
            ' The new stream wraps the stored bytes and starts at Position 0, ready for the
            ' designer to load.
            Return If(V Is Nothing, Nothing, New IO.MemoryStream(CType(V, Byte())))
        End Function

    End Class

    ''' <summary>Operations on several document tables.</summary>
    Public Class GeneralOperations
        Inherits DBObject
        Public Sub New()
        End Sub
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        ''' <summary>Makes the records of a document table that Where picks fixed (Fix_RecordStatusType 2).</summary>
        Public Function Update_Fix_RecordStatusType_ID_(ByVal TableName As String, ByVal Where As String) As Boolean
            Try
                ' TableName and Where go into the SQL as text. The count of changed rows is
                ' ignored, so True comes back even when Where matched nothing.
                Exec("UPDATE " & TableName & " SET Fix_RecordStatusType_ID = 2 WHERE (1 = 1) " & Where)
                Return True
            Catch ex As Exception
                Return Fail("General.GeneralOperations.Update_Fix_RecordStatusType_ID_")
            End Try
        End Function

    End Class

End Namespace
