' Stages a warehouse document's detail lines and its invoice increase and decrease rows in session
' temp tables on cn_Temp, and moves rows between those temp tables and the permanent tables. The
' Create_TempTable functions must run first on cn_Temp, because #-prefixed tables exist only in
' that connection's session and every other function here reaches them through cn_Temp.
' Insert_INTO_TempWhDocHInvoiceIncrease_From_WhDocHInvoiceIncrease fills the increase temp table
' from one header's stored rows. The Update subs re-price percent rows from the total price text
' box and refresh the totals shown. Insert_INTO_WhDocD_From_TempWhDocD writes #WhDocD back into
' the stored detail lines inside the caller's transaction. A SqlException is shown through Msg and
' turned into False, an empty table or zero instead of being thrown.
Imports AmirLibrary
Imports AmirLibrary.AmirValidation
Imports AmirLibrary.AmirSettings
Imports AmirLibrary.AmirDate
Imports SR_Common
Imports SR_Common.Utility
Imports AmirLibrary.AmirAssistant
Imports SR_Common.Enums
Imports SR_DatabaseLayer
Imports SR_DatabaseLayer.Salesroom
Imports Janus.Windows.GridEX
Partial Public Class FrmNewWhDoc
    Inherits System.Windows.Forms.Form

#Region "#WhDocD"

#Region "Is_Insert_Update_Delete_OK_WhDoc"


#Region "Insert_INTO_WhDocD_From_TempWhDocD"

    ''' <summary>
    ''' Replaces every stored WhDocD line of header WhDocH_ID_ with the rows staged in #WhDocD, in
    ''' one batch run on cn_Temp under tran_, so tran_ must have been begun on cn_Temp. Returns True
    ''' once the batch runs, or False after showing the message for a SqlException, and leaves
    ''' commit or rollback to the caller.
    ''' </summary>
    Private Function Insert_INTO_WhDocD_From_TempWhDocD(ByVal tran_ As SqlClient.SqlTransaction, ByVal WhDocH_ID_ As Long) As Boolean

        Dim Result As Boolean = False

        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand()

        Try

            ' Each inserted line is stamped with the current financial year rather than a value
            ' carried over from #WhDocD.
            Dim FinancialYear_ID_ As Long = PublicVariables.CurrentFinancialYear_.RowID

            Dim SQL_str As String = ""
            ' Before the old lines are deleted, each of their RowIDs is logged in DeletedRecords
            ' with the hardcoded Fix_PublishTables_ID 33; running this after the DELETE would log
            ' nothing.
            SQL_str &= "INSERT INTO DeletedRecords (Fix_PublishTables_ID,DeletedRowID) SELECT 33 , RowID FROM WhDocD " & vbCrLf
            SQL_str &= "WHERE (WhDocH_ID = @WhDocH_ID) " & vbCrLf
            SQL_str &= "" & vbCrLf
            SQL_str &= "DELETE FROM [WhDocD] WHERE (WhDocH_ID = @WhDocH_ID)" & vbCrLf
            SQL_str &= "" & vbCrLf
            SQL_str &= "INSERT INTO [WhDocD]" & vbCrLf
            SQL_str &= "(" & vbCrLf
            SQL_str &= "FinancialYear_ID, WhDocH_ID, Good_ID, MeasureUnit_ID, Main_MeasureUnit_ID, Fix_DiscountType_ID, " & vbCrLf
            SQL_str &= "InputValue, CalculatedInputValue, OutputValue, CalculatedOutputValue, " & vbCrLf
            SQL_str &= "UnitPrice, TotalPrice,QuantityInUnitPrice, DiscountPercent, DiscountPrice, PurchaseUnitPrice, PurchaseTotalPrice, TaxPercent, TaxPrice, RowDesc ,SaleUnitPrice" & vbCrLf
            SQL_str &= ")" & vbCrLf
            SQL_str &= "" & vbCrLf

            ' With the setting off, each staged row becomes one stored line in RowID order. With
            ' it on, staged rows that match on every grouped column collapse into one line whose
            ' quantities and money totals are summed.
            If PublicVariables.AppUserSettings_.AutomaticSummurizeWhDocD = False Then
                SQL_str &= "SELECT " & vbCrLf
                SQL_str &= "@FinancialYear_ID,@WhDocH_ID,Good_ID, MeasureUnit_ID, Main_MeasureUnit_ID, Fix_DiscountType_ID," & vbCrLf
                ' The staged Quantity and CalculatedQuantity go to the input columns for an import
                ' document and to the output columns for an export document, and the other pair is
                ' set to 0.
                Select Case Fix_WhDocType1_ID_
                    Case Enums.Fix_WhDocType1.Import_Way
                        SQL_str &= "Quantity,CalculatedQuantity,0,0," & vbCrLf
                    Case Enums.Fix_WhDocType1.Export_Way
                        SQL_str &= "0,0,Quantity,CalculatedQuantity," & vbCrLf
                End Select
                SQL_str &= " UnitPrice, TotalPrice,QuantityInUnitPrice, DiscountPercent, DiscountPrice, PurchaseUnitPrice, PurchaseTotalPrice, TaxPercent, TaxPrice, RowDesc ,SaleUnitPrice" & vbCrLf
                SQL_str &= "FROM [#WhDocD]" & vbCrLf
                SQL_str &= "ORDER BY RowID ASC " & vbCrLf
                SQL_str &= "" & vbCrLf
            Else
                SQL_str &= "SELECT " & vbCrLf
                SQL_str &= "@FinancialYear_ID,@WhDocH_ID,Good_ID, MeasureUnit_ID, Main_MeasureUnit_ID, Fix_DiscountType_ID," & vbCrLf
                Select Case Fix_WhDocType1_ID_
                    Case Enums.Fix_WhDocType1.Import_Way
                        ' Example: two staged rows share the same good, units, prices, discount,
                        ' tax, RowDesc, SaleUnitPrice and InternalSort. With quantities 3 and 2
                        ' and TotalPrice 300 and 200, they become one line with quantity 5 and
                        ' TotalPrice 500.
                        SQL_str &= "SUM(Quantity),SUM(CalculatedQuantity),0,0," & vbCrLf
                    Case Enums.Fix_WhDocType1.Export_Way
                        SQL_str &= "0,0,SUM(Quantity),SUM(CalculatedQuantity)," & vbCrLf
                End Select
                SQL_str &= " UnitPrice, SUM(TotalPrice),SUM(QuantityInUnitPrice), DiscountPercent, SUM(DiscountPrice), PurchaseUnitPrice, SUM(PurchaseTotalPrice), TaxPercent, SUM(TaxPrice), RowDesc ,SaleUnitPrice" & vbCrLf
                SQL_str &= "FROM [#WhDocD]" & vbCrLf
                ' InternalSort is part of the grouping, so rows merge only when they also share
                ' it, and the merged lines follow the order of that column.
                SQL_str &= "GROUP BY Good_ID,MeasureUnit_ID,Main_MeasureUnit_ID,Fix_DiscountType_ID,UnitPrice,DiscountPercent,PurchaseUnitPrice,TaxPercent,RowDesc ,SaleUnitPrice ,InternalSort" & vbCrLf
                SQL_str &= "ORDER BY InternalSort ASC " & vbCrLf
                SQL_str &= "" & vbCrLf
            End If


            SQL_str &= "" & vbCrLf

            cmd.Connection = cn_Temp
            cmd.Transaction = tran_
            cmd.CommandType = CommandType.Text
            cmd.CommandText = SQL_str
            ' Parameters are matched by name, so their order here does not have to follow their
            ' order in the SQL text.
            cmd.Parameters.AddWithValue("@WhDocH_ID", WhDocH_ID_)
            cmd.Parameters.AddWithValue("@FinancialYear_ID", FinancialYear_ID_)

            ' The log, delete and insert run together here; if the insert fails after the delete
            ' has run, rolling back tran_ is what restores the old lines.
            cmd.ExecuteNonQuery()
            Result = True

        Catch ex As SqlClient.SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            cmd = Nothing
        End Try

        Return Result
    End Function

#End Region

#End Region

#End Region

#Region "#WhDocHInvoiceIncrease"

#Region "Create_TempTable_WhDocHInvoiceIncrease"

    ''' <summary>
    ''' Creates the session temp table that stages a document's invoice increase rows. It must run
    ''' on cn_Temp before any other #WhDocHInvoiceIncrease function, and creating it twice in one
    ''' session raises a SqlException that is shown and returns False.
    ''' </summary>
    Private Function Create_TempTable_WhDocHInvoiceIncrease() As Boolean

        Dim Result As Boolean = False

        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand()


        Try
            Dim SQL_str As String = ""
            SQL_str &= "CREATE TABLE #WhDocHInvoiceIncrease" & vbCrLf
            SQL_str &= "(" & vbCrLf
            ' RowID is an identity generated on each insert, so temp row numbers are not the
            ' stored table's RowIDs; the delete and the price update find rows by this value.
            SQL_str &= "[RowID] [int] primary key IDENTITY(1,1) NOT NULL," & vbCrLf
            SQL_str &= "[InvoiceIncrease_ID] [int] NOT NULL," & vbCrLf
            SQL_str &= "[Fix_PercentOrPrice_ID] [tinyint] NOT NULL," & vbCrLf
            SQL_str &= "[IncreasePercent] [float] NULL," & vbCrLf
            SQL_str &= "[IncreasePrice] [money] NULL," & vbCrLf
            SQL_str &= "[RowDesc] [nvarchar](500) NULL," & vbCrLf
            SQL_str &= "[UniqueIdentifierValue] [uniqueidentifier] NULL" & vbCrLf
            SQL_str &= ")" & vbCrLf
            SQL_str &= "" & vbCrLf

            cmd.Connection = cn_Temp
            cmd.CommandType = CommandType.Text
            cmd.CommandText = SQL_str
            cmd.ExecuteNonQuery()
            Result = True

        Catch ex As SqlClient.SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            cmd = Nothing
        End Try

        Return Result
    End Function

#End Region

#Region "Select_All_TempWhDocHInvoiceIncrease"

    ''' <summary>
    ''' Returns the staged increase rows with the InvoiceIncrease and Fix_PercentOrPrice names
    ''' joined in. Where_ is appended after WHERE (1=1), so it must be empty or begin with AND, as
    ''' in AND (Fix_PercentOrPrice_ID=1).
    ''' </summary>
    Public Function Select_All_TempWhDocHInvoiceIncrease(ByVal Where_ As String) As DataTable

        Dim ds As New DataSet

        Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter()

        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand

        Try
            Dim SQL_str As String = ""
            SQL_str &= "SELECT A.*" & vbCrLf
            SQL_str &= ",II.RowName AS InvoiceIncrease_ID_N" & vbCrLf
            SQL_str &= ",FPOP.RowName AS Fix_PercentOrPrice_ID_N" & vbCrLf
            SQL_str &= "FROM #WhDocHInvoiceIncrease A" & vbCrLf

            ' The LEFT JOINs keep a staged row even when its ID has no match; that row's name
            ' column is then null.
            SQL_str &= "LEFT JOIN InvoiceIncrease II ON A.InvoiceIncrease_ID = II.RowID" & vbCrLf
            SQL_str &= "LEFT JOIN Fix_PercentOrPrice FPOP ON A.Fix_PercentOrPrice_ID = FPOP.RowID" & vbCrLf

            SQL_str &= "WHERE (1=1)" & vbCrLf
            SQL_str &= Where_ & vbCrLf
            SQL_str &= "ORDER BY A.RowID ASC" & vbCrLf
            SQL_str &= "" & vbCrLf

            Dim SQL_Final_str As String = ""
            ' The read-uncommitted setting applies to the cn_Temp session, so the joined lookup
            ' tables are read without waiting on other transactions' locks. Later commands on the
            ' same connection keep that level.
            SQL_Final_str &= " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " & vbCrLf
            SQL_Final_str &= SQL_str & vbCrLf
            SQL_Final_str &= "" & vbCrLf

            cmd.Connection = cn_Temp
            cmd.CommandType = CommandType.Text
            cmd.CommandText = SQL_Final_str

            da.SelectCommand = cmd

            da.Fill(ds)

        Catch ex As SqlClient.SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            da.Dispose()
            cmd.Dispose()
        End Try

        ' If Fill failed, no table was added, so callers get an empty DataTable instead of an
        ' exception and loop over zero rows.
        If ds.Tables.Count = 0 Then Return New DataTable
        Return ds.Tables(0)
    End Function

#End Region

#Region "Select_SUM_IncreasePrice_TempWhDocHInvoiceIncrease"

    ''' <summary>
    ''' Sums IncreasePrice over the staged rows selected by Where_. SUM over no rows gives NULL, and
    ''' 0 is the fallback passed to GetNumericValue for that case, so an empty table totals 0.
    ''' </summary>
    Private Function Select_SUM_IncreasePrice_TempWhDocHInvoiceIncrease(ByVal Where_ As String) As Decimal

        Dim Result As Decimal = 0D

        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand()

        Try
            Dim SQL_str As String = ""
            SQL_str &= "SELECT SUM(A.IncreasePrice)" & vbCrLf
            SQL_str &= "FROM #WhDocHInvoiceIncrease A" & vbCrLf
            SQL_str &= "WHERE (1=1)" & vbCrLf
            SQL_str &= Where_ & vbCrLf
            SQL_str &= "" & vbCrLf

            Dim SQL_Final_str As String = ""
            SQL_Final_str &= " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " & vbCrLf
            SQL_Final_str &= SQL_str & vbCrLf
            SQL_Final_str &= "" & vbCrLf


            cmd.Connection = cn_Temp
            cmd.CommandType = CommandType.Text
            cmd.CommandText = SQL_Final_str

            Result = GetNumericValue(cmd.ExecuteScalar, 0D)

        Catch ex As SqlClient.SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            cmd.Dispose()
        End Try

        Return Result
    End Function

#End Region

#Region "Insert_TempWhDocHInvoiceIncrease"

    ''' <summary>
    ''' Stages one increase row on cn_Temp outside any transaction. The row is typed as percent when
    ''' IncreasePercent_ is above 0 and as price otherwise, and the function returns True when a row
    ''' was inserted.
    ''' </summary>
    Public Function Insert_TempWhDocHInvoiceIncrease(ByVal InvoiceIncrease_ID_ As Long, ByVal IncreasePercent_ As Decimal, ByVal IncreasePrice_ As Decimal, ByVal RowDesc_ As String) As Boolean

        Dim Result As Boolean = False

        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand()

        Try

            ' Example: percent 5 with price 0 gives Percent, and percent 0 with price 5000 gives
            ' Price. A zero or negative percent always gives Price.
            Dim Fix_PercentOrPrice_ID_ As Fix_PercentOrPrice = Fix_PercentOrPrice.Price
            If IncreasePercent_ > 0 Then Fix_PercentOrPrice_ID_ = Fix_PercentOrPrice.Percent

            ' Each staged row gets a fresh GUID, passed as text for the uniqueidentifier column.
            Dim UniqueIdentifierValue_ As Guid = Functions.Get_UniqueIdentifier()

            Dim FieldsName_(5) As String
            Dim FieldsValue_(5) As Object

            FieldsName_(0) = "InvoiceIncrease_ID" : FieldsValue_(0) = InvoiceIncrease_ID_
            FieldsName_(1) = "Fix_PercentOrPrice_ID" : FieldsValue_(1) = Fix_PercentOrPrice_ID_
            FieldsName_(2) = "IncreasePercent" : FieldsValue_(2) = IncreasePercent_
            FieldsName_(3) = "IncreasePrice" : FieldsValue_(3) = IncreasePrice_
            FieldsName_(4) = "RowDesc" : FieldsValue_(4) = RowDesc_
            FieldsName_(5) = "UniqueIdentifierValue" : FieldsValue_(5) = UniqueIdentifierValue_.ToString

            ' Build_Insert_Command returns a new command that replaces the one created above, so
            ' the connection must be set on the returned object.
            cmd = AmirLibrary.AmirSQL.SQL_Builder.Build_Insert_Command("#WhDocHInvoiceIncrease", FieldsName_, FieldsValue_)

            cmd.Connection = cn_Temp

            Dim affectedRows As Integer = cmd.ExecuteNonQuery

            If affectedRows > 0 Then Result = True

        Catch ex As SqlClient.SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            cmd = Nothing
        End Try

        Return Result
    End Function

#End Region

#Region "Delete_TempWhDocHInvoiceIncrease"

    ''' <summary>
    ''' Removes one staged increase row by its temp RowID under tran_, which must belong to cn_Temp.
    ''' A RowID that matches nothing returns False without a message.
    ''' </summary>
    Public Function Delete_TempWhDocHInvoiceIncrease(ByVal RowID_ As Long, ByVal tran_ As SqlClient.SqlTransaction) As Boolean

        Dim Result As Boolean = False

        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand()

        Try
            Dim FieldsName_(0) As String
            Dim FieldsValue_(0) As Object

            FieldsName_(0) = "RowID" : FieldsValue_(0) = RowID_

            cmd = AmirLibrary.AmirSQL.SQL_Builder.Build_Delete_Command("#WhDocHInvoiceIncrease", FieldsName_, FieldsValue_)

            cmd.Connection = cn_Temp
            cmd.Transaction = tran_

            Dim affectedRows As Integer = cmd.ExecuteNonQuery

            If affectedRows > 0 Then Result = True

        Catch ex As SqlClient.SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            cmd = Nothing
        End Try

        Return Result
    End Function

#End Region

#Region "Update_TempWhDocHInvoiceIncrease_IncreasePrice"

    ''' <summary>
    ''' Recomputes IncreasePrice for staged rows whose Fix_PercentOrPrice_ID is 1, as that row's
    ''' percent of the total price text box. It then shows the sum of all staged IncreasePrice
    ''' values in txtTotalIncrease.
    ''' </summary>
    Private Sub Update_TempWhDocHInvoiceIncrease_IncreasePrice()

        Try

            Dim dt As DataTable = Select_All_TempWhDocHInvoiceIncrease("AND (Fix_PercentOrPrice_ID=1)")

            ' The base is read from the displayed total, so the result follows whatever
            ' txtTotalPrice shows when this runs.
            Dim BaseValue_ As Decimal = GetNumericValue(txtTotalPrice.Text, 0D)

            For i As Integer = 0 To dt.Rows.Count - 1
                ' A RowID that cannot be read becomes -1, which matches no row, so that update
                ' changes nothing.
                Dim RowID_ As Int64 = GetNumericValue(dt.Rows(i).Item("RowID"), -1D)
                Dim IncreasePercent_ As Decimal = GetNumericValue(dt.Rows(i).Item("IncreasePercent"), 0D)

                Dim IncreasePrice_ As Decimal = 0D
                ' Example: percent 5 on a base of 200000 gives 5 * 200000 / 100 = 10000. A base or
                ' percent of 0 or less stores 0 instead.
                If BaseValue_ > 0 And IncreasePercent_ > 0 Then
                    IncreasePrice_ = (IncreasePercent_ * BaseValue_) / 100
                End If

                Dim FieldsName_(0) As String
                Dim FieldsValue_(0) As Object

                Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand()

                FieldsName_(0) = "IncreasePrice" : FieldsValue_(0) = IncreasePrice_

                ' Only the row with this temp RowID is updated; rows outside the filter keep the
                ' IncreasePrice they were staged with.
                cmd = AmirLibrary.AmirSQL.SQL_Builder.Build_Update_Command("#WhDocHInvoiceIncrease", FieldsName_, FieldsValue_, "(RowID = @RowID)")

                cmd.Connection = cn_Temp
                cmd.Parameters.AddWithValue("@RowID", RowID_)
                cmd.ExecuteNonQuery()
                cmd = Nothing
            Next

            dt = Nothing

        Catch ex As Exception
        Finally
            ' This runs even when the loop stops on an exception, so the total reflects whichever
            ' rows were updated before it stopped. For example, 10000 and 2500 show as 12,500.
            txtTotalIncrease.Text = Select_SUM_IncreasePrice_TempWhDocHInvoiceIncrease("").ToString("#,##0")
        End Try

    End Sub

#End Region

#Region "Insert_INTO_TempWhDocHInvoiceIncrease_From_WhDocHInvoiceIncrease"

    ''' <summary>
    ''' Loads one stored header's increase rows into the staging table after emptying it, so no rows
    ''' from an earlier document remain. The copied rows get new temp RowIDs but keep their stored
    ''' GUIDs, percents and prices.
    ''' </summary>
    Private Function Insert_INTO_TempWhDocHInvoiceIncrease_From_WhDocHInvoiceIncrease(ByVal WhDocH_ID_ As Long) As Boolean

        Dim Result As Boolean = False

        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand()

        Try
            Dim SQL_str As String = ""
            SQL_str &= " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " & vbCrLf
            SQL_str &= "DELETE FROM [#WhDocHInvoiceIncrease]; " & vbCrLf
            SQL_str &= "" & vbCrLf
            SQL_str &= "INSERT INTO [#WhDocHInvoiceIncrease]" & vbCrLf
            SQL_str &= "(" & vbCrLf
            SQL_str &= "InvoiceIncrease_ID,Fix_PercentOrPrice_ID,IncreasePercent,IncreasePrice,RowDesc,UniqueIdentifierValue" & vbCrLf
            SQL_str &= ")" & vbCrLf
            SQL_str &= "SELECT " & vbCrLf
            SQL_str &= "A.InvoiceIncrease_ID,A.Fix_PercentOrPrice_ID,A.IncreasePercent,A.IncreasePrice,A.RowDesc,A.UniqueIdentifierValue" & vbCrLf
            SQL_str &= "FROM [WhDocHInvoiceIncrease] A" & vbCrLf
            ' The header ID is used only to filter the stored rows, because the temp table has no
            ' header column and holds one document's rows at a time.
            SQL_str &= "WHERE (A.WhDocH_ID = @WhDocH_ID)" & vbCrLf
            SQL_str &= "" & vbCrLf

            cmd.Connection = cn_Temp
            cmd.CommandType = CommandType.Text
            cmd.CommandText = SQL_str
            cmd.Parameters.AddWithValue("@WhDocH_ID", WhDocH_ID_)
            cmd.ExecuteNonQuery()
            Result = True

        Catch ex As SqlClient.SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            cmd = Nothing
        End Try

        Return Result
    End Function

#End Region

#End Region

#Region "#WhDocHInvoiceDecrease"

#Region "Create_TempTable_WhDocHInvoiceDecrease"

    ''' <summary>
    ''' Creates the decrease staging table with the same layout as the increase one. It too must
    ''' exist on cn_Temp before the other #WhDocHInvoiceDecrease functions run.
    ''' </summary>
    Private Function Create_TempTable_WhDocHInvoiceDecrease() As Boolean

        Dim Result As Boolean = False

        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand()


        Try
            Dim SQL_str As String = ""
            SQL_str &= "CREATE TABLE #WhDocHInvoiceDecrease" & vbCrLf
            SQL_str &= "(" & vbCrLf
            SQL_str &= "[RowID] [int] primary key IDENTITY(1,1) NOT NULL," & vbCrLf
            SQL_str &= "[InvoiceDecrease_ID] [int] NOT NULL," & vbCrLf
            SQL_str &= "[Fix_PercentOrPrice_ID] [tinyint] NOT NULL," & vbCrLf
            SQL_str &= "[DecreasePercent] [float] NULL," & vbCrLf
            SQL_str &= "[DecreasePrice] [money] NULL," & vbCrLf
            SQL_str &= "[RowDesc] [nvarchar](500) NULL," & vbCrLf
            SQL_str &= "[UniqueIdentifierValue] [uniqueidentifier] NULL" & vbCrLf
            SQL_str &= ")" & vbCrLf
            SQL_str &= "" & vbCrLf

            cmd.Connection = cn_Temp
            cmd.CommandType = CommandType.Text
            cmd.CommandText = SQL_str
            cmd.ExecuteNonQuery()
            Result = True

        Catch ex As SqlClient.SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            cmd = Nothing
        End Try

        Return Result
    End Function

#End Region

#Region "Select_All_TempWhDocHInvoiceDecrease"

    ''' <summary>
    ''' Mirrors the increase query for decrease rows and joins InvoiceDecrease names instead; Where_
    ''' again must be empty or start with AND.
    ''' </summary>
    Public Function Select_All_TempWhDocHInvoiceDecrease(ByVal Where_ As String) As DataTable

        Dim ds As New DataSet

        Dim da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter()

        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand

        Try
            Dim SQL_str As String = ""
            SQL_str &= "SELECT A.*" & vbCrLf
            SQL_str &= ",ID.RowName AS InvoiceDecrease_ID_N" & vbCrLf
            SQL_str &= ",FPOP.RowName AS Fix_PercentOrPrice_ID_N" & vbCrLf
            SQL_str &= "FROM #WhDocHInvoiceDecrease A" & vbCrLf

            SQL_str &= "LEFT JOIN InvoiceDecrease ID ON A.InvoiceDecrease_ID = ID.RowID" & vbCrLf
            SQL_str &= "LEFT JOIN Fix_PercentOrPrice FPOP ON A.Fix_PercentOrPrice_ID = FPOP.RowID" & vbCrLf

            SQL_str &= "WHERE (1=1)" & vbCrLf
            SQL_str &= Where_ & vbCrLf
            SQL_str &= "ORDER BY A.RowID ASC" & vbCrLf
            SQL_str &= "" & vbCrLf

            Dim SQL_Final_str As String = ""
            SQL_Final_str &= " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " & vbCrLf
            SQL_Final_str &= SQL_str & vbCrLf
            SQL_Final_str &= "" & vbCrLf

            cmd.Connection = cn_Temp
            cmd.CommandType = CommandType.Text
            cmd.CommandText = SQL_Final_str

            da.SelectCommand = cmd

            da.Fill(ds)

        Catch ex As SqlClient.SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            da.Dispose()
            cmd.Dispose()
        End Try

        ' A failed read yields an empty DataTable, so callers see zero rows.
        If ds.Tables.Count = 0 Then Return New DataTable
        Return ds.Tables(0)
    End Function

#End Region

#Region "Select_SUM_DecreasePrice_TempWhDocHInvoiceDecrease"

    ''' <summary>
    ''' Totals DecreasePrice the same way, giving 0 when no staged row matches or all the amounts
    ''' are null.
    ''' </summary>
    Private Function Select_SUM_DecreasePrice_TempWhDocHInvoiceDecrease(ByVal Where_ As String) As Decimal

        Dim Result As Decimal = 0D

        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand()

        Try
            Dim SQL_str As String = ""
            SQL_str &= "SELECT SUM(A.DecreasePrice)" & vbCrLf
            SQL_str &= "FROM #WhDocHInvoiceDecrease A" & vbCrLf
            SQL_str &= "WHERE (1=1)" & vbCrLf
            SQL_str &= Where_ & vbCrLf
            SQL_str &= "" & vbCrLf

            Dim SQL_Final_str As String = ""
            SQL_Final_str &= " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " & vbCrLf
            SQL_Final_str &= SQL_str & vbCrLf
            SQL_Final_str &= "" & vbCrLf


            cmd.Connection = cn_Temp
            cmd.CommandType = CommandType.Text
            cmd.CommandText = SQL_Final_str

            Result = GetNumericValue(cmd.ExecuteScalar, 0D)

        Catch ex As SqlClient.SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            cmd.Dispose()
        End Try

        Return Result
    End Function

#End Region

#Region "Insert_TempWhDocHInvoiceDecrease"

    ''' <summary>
    ''' Stages one decrease row on cn_Temp without a transaction. A DecreasePercent_ above 0 marks
    ''' it as a percent row, and any other value marks it as a price row.
    ''' </summary>
    Public Function Insert_TempWhDocHInvoiceDecrease(ByVal InvoiceDecrease_ID_ As Long, ByVal DecreasePercent_ As Decimal, ByVal DecreasePrice_ As Decimal, ByVal RowDesc_ As String) As Boolean

        Dim Result As Boolean = False

        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand()

        Try

            Dim Fix_PercentOrPrice_ID_ As Fix_PercentOrPrice = Fix_PercentOrPrice.Price
            If DecreasePercent_ > 0 Then Fix_PercentOrPrice_ID_ = Fix_PercentOrPrice.Percent

            Dim UniqueIdentifierValue_ As Guid = Functions.Get_UniqueIdentifier()

            Dim FieldsName_(5) As String
            Dim FieldsValue_(5) As Object

            FieldsName_(0) = "InvoiceDecrease_ID" : FieldsValue_(0) = InvoiceDecrease_ID_
            FieldsName_(1) = "Fix_PercentOrPrice_ID" : FieldsValue_(1) = Fix_PercentOrPrice_ID_
            FieldsName_(2) = "DecreasePercent" : FieldsValue_(2) = DecreasePercent_
            FieldsName_(3) = "DecreasePrice" : FieldsValue_(3) = DecreasePrice_
            FieldsName_(4) = "RowDesc" : FieldsValue_(4) = RowDesc_
            FieldsName_(5) = "UniqueIdentifierValue" : FieldsValue_(5) = UniqueIdentifierValue_.ToString

            cmd = AmirLibrary.AmirSQL.SQL_Builder.Build_Insert_Command("#WhDocHInvoiceDecrease", FieldsName_, FieldsValue_)

            cmd.Connection = cn_Temp

            Dim affectedRows As Integer = cmd.ExecuteNonQuery

            If affectedRows > 0 Then Result = True

        Catch ex As SqlClient.SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            cmd = Nothing
        End Try

        Return Result
    End Function

#End Region

#Region "Delete_TempWhDocHInvoiceDecrease"

    ''' <summary>
    ''' Deletes a staged decrease row by its temp RowID under tran_. False means either no row had
    ''' that RowID or a SqlException was shown.
    ''' </summary>
    Public Function Delete_TempWhDocHInvoiceDecrease(ByVal RowID_ As Long, ByVal tran_ As SqlClient.SqlTransaction) As Boolean

        Dim Result As Boolean = False

        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand()

        Try
            Dim FieldsName_(0) As String
            Dim FieldsValue_(0) As Object

            FieldsName_(0) = "RowID" : FieldsValue_(0) = RowID_

            cmd = AmirLibrary.AmirSQL.SQL_Builder.Build_Delete_Command("#WhDocHInvoiceDecrease", FieldsName_, FieldsValue_)

            cmd.Connection = cn_Temp
            cmd.Transaction = tran_

            Dim affectedRows As Integer = cmd.ExecuteNonQuery

            If affectedRows > 0 Then Result = True

        Catch ex As SqlClient.SqlException
            Msg.ErrSql(Msg.GetFarsiException(ex))
        Finally
            cmd = Nothing
        End Try

        Return Result
    End Function

#End Region

#Region "Update_TempWhDocHInvoiceDecrease_DecreasePrice"

    ''' <summary>
    ''' Re-prices the decrease rows whose Fix_PercentOrPrice_ID is 1 from the same txtTotalPrice
    ''' base and shows the new total in txtTotalDecrease. For example, 2 percent of 200000 stores
    ''' 4000.
    ''' </summary>
    Private Sub Update_TempWhDocHInvoiceDecrease_DecreasePrice()

        Try

            Dim dt As DataTable = Select_All_TempWhDocHInvoiceDecrease("AND (Fix_PercentOrPrice_ID=1)")

            Dim BaseValue_ As Decimal = GetNumericValue(txtTotalPrice.Text, 0D)

            For i As Integer = 0 To dt.Rows.Count - 1
                Dim RowID_ As Int64 = GetNumericValue(dt.Rows(i).Item("RowID"), -1D)
                Dim DecreasePercent_ As Decimal = GetNumericValue(dt.Rows(i).Item("DecreasePercent"), 0D)

                Dim DecreasePrice_ As Decimal = 0D
                ' A base or percent of 0 or less leaves the row's DecreasePrice at 0.
                If BaseValue_ > 0 And DecreasePercent_ > 0 Then
                    DecreasePrice_ = (DecreasePercent_ * BaseValue_) / 100
                End If

                Dim FieldsName_(0) As String
                Dim FieldsValue_(0) As Object

                Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand()

                FieldsName_(0) = "DecreasePrice" : FieldsValue_(0) = DecreasePrice_

                cmd = AmirLibrary.AmirSQL.SQL_Builder.Build_Update_Command("#WhDocHInvoiceDecrease", FieldsName_, FieldsValue_, "(RowID = @RowID)")

                cmd.Connection = cn_Temp
                cmd.Parameters.AddWithValue("@RowID", RowID_)
                cmd.ExecuteNonQuery()
                cmd = Nothing
            Next

            dt = Nothing

        Catch ex As Exception
        Finally
            ' The decrease total is refreshed even when an exception stopped the loop part way.
            txtTotalDecrease.Text = Select_SUM_DecreasePrice_TempWhDocHInvoiceDecrease("").ToString("#,##0")
        End Try

    End Sub


#End Region

#End Region

End Class
