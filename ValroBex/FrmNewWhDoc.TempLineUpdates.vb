' Keeps the session temp table #WhDocD on cn_Temp in step with the detail lines shown in GridEX1.
' Each Update_TempWhDocD_* handler reads one grid row and recomputes the amounts that depend on
' the edited cell. It writes them to #WhDocD by RowID and, only when a row was changed, calls
' UPDATE_WhDocDTemp for that same RowID. Insert_INTO_TempWhDocD_From_WhDocD empties and reloads
' the temp table from WhDocD for one header, which other helpers then query or renumber. Since
' #WhDocD is a connection-local temp table, every command here must run on cn_Temp, the connection
' where that table exists. SqlExceptions are reported through ErrSql and leave the function's
' default return value in place.
Imports AmirLibrary.AmirSQL.SQL_Builder
Imports AmirLibrary.Msg
Imports AmirLibrary.AmirValidation.Validating
Imports SR_Common.Enums
Imports SR_Common

Partial Public Class FrmNewWhDoc
    Inherits System.Windows.Forms.Form

#Region "Update_TempWhDocD"
    ''' <summary>
    ''' Handles an edited discount percent. The percent is clamped to 0..100, the discount amount
    ''' becomes percent × (UnitPrice × Quantity) / 100, and the line total becomes gross − discount
    ''' + TaxPrice. The discount type is set to Percentage. Example: UnitPrice 200, Quantity 3 and
    ''' 10% give gross 600 and discount 60; with a stored TaxPrice of 54 the total is 594. Returns
    ''' True only when #WhDocD had a row with that RowID.
    ''' </summary>
    Private Function Update_TempWhDocD_DiscountPercent(ByVal GridEXRow_ As Janus.Windows.GridEX.GridEXRow) As Boolean
        Dim ReturnValue As Boolean = False


        Dim sSQLCmd As New SqlClient.SqlCommand

        Try

            If Not GridEXRow_ Is Nothing Then



                ' -1 is passed as the fallback, so a row without a usable RowID matches nothing,
                ' and the function returns False.
                Dim RowID_ As Long = CType(GetNumericValue(GridEXRow_.Cells("RowID").Value, -1), Long)

                Dim UnitPrice_ As Decimal = GetNumericValue(GridEXRow_.Cells("UnitPrice").Value, -1)
                Dim Quantity_ As Decimal = GetNumericValue(GridEXRow_.Cells("Quantity").Value, -1)

                Dim DiscountPercent_ As Decimal = GetNumericValue(GridEXRow_.Cells("DiscountPercent").Value, 0)
                ' A negative percent is treated as no discount rather than as a surcharge.
                If DiscountPercent_ < 0 Then DiscountPercent_ = 0
                Dim Fix_DiscountType_ID_ As Fix_DiscountType = Fix_DiscountType.Percentage
                Dim DiscountPrice_ As Decimal = 0
                ' At 0% the stored DiscountPrice is written as 0, so any earlier amount discount
                ' on the line is cleared.
                If DiscountPercent_ > 0 Then
                    If DiscountPercent_ > 100 Then DiscountPercent_ = 100
                    DiscountPrice_ = DiscountPercent_ * (UnitPrice_ * Quantity_) / 100
                End If

                Dim TaxPrice_ As Decimal = GetNumericValue(GridEXRow_.Cells("TaxPrice").Value, 0)
                ' TaxPrice is taken as it stands in the grid and is not recomputed here, so tax
                ' keeps the value from its last calculation on the undiscounted gross.
                Dim Total_ As Decimal = (UnitPrice_ * Quantity_) - DiscountPrice_ + TaxPrice_

                ' The names and values arrays are paired by index for Build_Update_Command, so
                ' adding a column means extending both arrays at the same position.
                Dim ColumnNames(3) As Object
                ColumnNames(0) = "DiscountPercent"
                ColumnNames(1) = "Fix_DiscountType_ID"
                ColumnNames(2) = "DiscountPrice"
                ColumnNames(3) = "TotalPrice"

                Dim ColumnValues(3) As Object
                ColumnValues(0) = DiscountPercent_
                ColumnValues(1) = Fix_DiscountType_ID_
                ColumnValues(2) = DiscountPrice_
                ColumnValues(3) = Total_

                sSQLCmd = Build_Update_Command("#WhDocD", ColumnNames, ColumnValues, _
                                                           "(RowID = @RowID)")

                With sSQLCmd
                    .Connection = cn_Temp
                    .Parameters.AddWithValue("@RowID", RowID_)
                    ' Follow-up work through UPDATE_WhDocDTemp happens only when the UPDATE
                    ' actually touched a row.
                    Dim RowsAffected_ As Integer = sSQLCmd.ExecuteNonQuery()
                    If RowsAffected_ > 0 Then
                        ReturnValue = True
                        UPDATE_WhDocDTemp(RowID_)
                    End If
                End With
            End If
        Catch ex As SqlClient.SqlException
            ErrSql(GetFarsiException(ex))
        Finally
            sSQLCmd.Dispose()
        End Try
        Return ReturnValue
    End Function
    ''' <summary>
    ''' Handles an edited discount amount. The percent is reset to 0 and the type is set to
    ''' CurrencyValue, so the amount is the only discount that applies. The amount is clamped to
    ''' 0..gross. Example: with gross 600 an entry of 700 becomes 600, and with TaxPrice 54 the
    ''' total is 0 + 54 = 54.
    ''' </summary>
    Private Function Update_TempWhDocD_DiscountPrice(ByVal GridEXRow_ As Janus.Windows.GridEX.GridEXRow) As Boolean
        Dim ReturnValue As Boolean = False


        Dim sSQLCmd As New SqlClient.SqlCommand

        Try

            If Not GridEXRow_ Is Nothing Then


                Dim RowID_ As Long = CType(GetNumericValue(GridEXRow_.Cells("RowID").Value, -1), Long)
                Dim UnitPrice_ As Decimal = GetNumericValue(GridEXRow_.Cells("UnitPrice").Value, -1)
                Dim Quantity_ As Decimal = GetNumericValue(GridEXRow_.Cells("Quantity").Value, -1)


                Dim DiscountPercent_ As Decimal = 0
                Dim Fix_DiscountType_ID_ As Fix_DiscountType = Fix_DiscountType.CurrencyValue
                Dim DiscountPrice_ As Decimal = GetNumericValue(GridEXRow_.Cells("DiscountPrice").Value, 0)
                If DiscountPrice_ < 0 Then DiscountPrice_ = 0
                ' Caps the discount at UnitPrice × Quantity so that the discount alone can never
                ' drive the total below the tax.
                If DiscountPrice_ > (UnitPrice_ * Quantity_) Then DiscountPrice_ = UnitPrice_ * Quantity_

                Dim TaxPrice_ As Decimal = GetNumericValue(GridEXRow_.Cells("TaxPrice").Value, 0)
                Dim Total_ As Decimal = (UnitPrice_ * Quantity_) - DiscountPrice_ + TaxPrice_

                Dim ColumnNames(3) As Object
                ColumnNames(0) = "DiscountPercent"
                ColumnNames(1) = "Fix_DiscountType_ID"
                ColumnNames(2) = "DiscountPrice"
                ColumnNames(3) = "TotalPrice"

                Dim ColumnValues(3) As Object
                ColumnValues(0) = DiscountPercent_
                ColumnValues(1) = Fix_DiscountType_ID_
                ColumnValues(2) = DiscountPrice_
                ColumnValues(3) = Total_

                sSQLCmd = Build_Update_Command("#WhDocD", ColumnNames, ColumnValues, _
                                                           "(RowID = @RowID)")

                With sSQLCmd
                    .Connection = cn_Temp
                    .Parameters.AddWithValue("@RowID", RowID_)
                    Dim RowsAffected_ As Integer = sSQLCmd.ExecuteNonQuery()
                    If RowsAffected_ > 0 Then
                        ReturnValue = True
                        UPDATE_WhDocDTemp(RowID_)
                    End If
                End With
            End If
        Catch ex As SqlClient.SqlException
            ErrSql(GetFarsiException(ex))
        Finally
            sSQLCmd.Dispose()
        End Try
        Return ReturnValue
    End Function
    ''' <summary>
    ''' Handles an edited tax percent. It is clamped to 0..100, and tax is percent × gross / 100,
    ''' taken on the undiscounted gross. The stored DiscountPrice is then subtracted. Example: gross
    ''' 600 at 9% gives tax 54; with discount 60 the total is 600 − 60 + 54 = 594.
    ''' </summary>
    Private Function Update_TempWhDocD_TaxPercent(ByVal GridEXRow_ As Janus.Windows.GridEX.GridEXRow) As Boolean
        Dim ReturnValue As Boolean = False


        Dim sSQLCmd As New SqlClient.SqlCommand

        Try

            If Not GridEXRow_ Is Nothing Then

                Dim RowID_ As Long = CType(GetNumericValue(GridEXRow_.Cells("RowID").Value, -1), Long)

                Dim UnitPrice_ As Decimal = GetNumericValue(GridEXRow_.Cells("UnitPrice").Value, -1)
                Dim Quantity_ As Decimal = GetNumericValue(GridEXRow_.Cells("Quantity").Value, -1)
                Dim DiscountPrice_ As Decimal = GetNumericValue(GridEXRow_.Cells("DiscountPrice").Value, 0)

                Dim TaxPercent_ As Decimal = GetNumericValue(GridEXRow_.Cells("TaxPercent").Value, 0)
                If TaxPercent_ < 0 Then TaxPercent_ = 0
                If TaxPercent_ > 100 Then TaxPercent_ = 100
                Dim TaxPrice_ As Decimal = (TaxPercent_ * (UnitPrice_ * Quantity_) / 100)
                Dim Total_ As Decimal = (UnitPrice_ * Quantity_) - DiscountPrice_ + TaxPrice_

                ' Only the tax columns and the total are written, so the discount percent,
                ' discount amount and discount type already in #WhDocD stay as they are.
                Dim ColumnNames(2) As Object
                ColumnNames(0) = "TaxPercent"
                ColumnNames(1) = "TaxPrice"
                ColumnNames(2) = "TotalPrice"

                Dim ColumnValues(2) As Object
                ColumnValues(0) = TaxPercent_
                ColumnValues(1) = TaxPrice_
                ColumnValues(2) = Total_

                sSQLCmd = Build_Update_Command("#WhDocD", ColumnNames, ColumnValues, _
                                                           "(RowID = @RowID)")

                With sSQLCmd
                    .Connection = cn_Temp
                    .Parameters.AddWithValue("@RowID", RowID_)
                    Dim RowsAffected_ As Integer = sSQLCmd.ExecuteNonQuery()
                    If RowsAffected_ > 0 Then
                        ReturnValue = True
                        UPDATE_WhDocDTemp(RowID_)
                    End If
                End With
            End If
        Catch ex As SqlClient.SqlException
            ErrSql(GetFarsiException(ex))
        Finally
            sSQLCmd.Dispose()
        End Try
        Return ReturnValue
    End Function
    ''' <summary>
    ''' Stores the line description only. An empty cell is saved as an empty string, and no amounts
    ''' are recalculated.
    ''' </summary>
    Private Function Update_TempWhDocD_RowDesc(ByVal GridEXRow_ As Janus.Windows.GridEX.GridEXRow) As Boolean
        Dim ReturnValue As Boolean = False


        Dim sSQLCmd As New SqlClient.SqlCommand

        Try

            If Not GridEXRow_ Is Nothing Then


                Dim RowID_ As Long = CType(GetNumericValue(GridEXRow_.Cells("RowID").Value, -1), Long)

                Dim RowDesc_ As String = GetStringValue(GridEXRow_.Cells("RowDesc").Value, "")


                Dim ColumnNames(0) As Object
                ColumnNames(0) = "RowDesc"

                Dim ColumnValues(0) As Object
                ColumnValues(0) = RowDesc_

                sSQLCmd = Build_Update_Command("#WhDocD", ColumnNames, ColumnValues, _
                                                           "(RowID = @RowID)")

                With sSQLCmd
                    .Connection = cn_Temp
                    .Parameters.AddWithValue("@RowID", RowID_)
                    Dim RowsAffected_ As Integer = sSQLCmd.ExecuteNonQuery()
                    If RowsAffected_ > 0 Then
                        ReturnValue = True
                        UPDATE_WhDocDTemp(RowID_)
                    End If
                End With
            End If
        Catch ex As SqlClient.SqlException
            ErrSql(GetFarsiException(ex))
        Finally
            sSQLCmd.Dispose()
        End Try
        Return ReturnValue
    End Function
    ''' <summary>
    ''' Stores SaleUnitPrice on its own. It plays no part in TotalPrice, so no other column changes.
    ''' A missing value falls back to 0.
    ''' </summary>
    Private Function Update_TempWhDocD_SaleUnitPrice(ByVal GridEXRow_ As Janus.Windows.GridEX.GridEXRow) As Boolean
        Dim ReturnValue As Boolean = False


        Dim sSQLCmd As New SqlClient.SqlCommand

        Try

            If Not GridEXRow_ Is Nothing Then


                Dim RowID_ As Long = CType(GetNumericValue(GridEXRow_.Cells("RowID").Value, -1), Long)

                Dim SaleUnitPrice_ As Decimal = GetNumericValue(GridEXRow_.Cells("SaleUnitPrice").Value, 0)

                Dim ColumnNames(0) As Object
                ColumnNames(0) = "SaleUnitPrice"

                Dim ColumnValues(0) As Object
                ColumnValues(0) = SaleUnitPrice_

                sSQLCmd = Build_Update_Command("#WhDocD", ColumnNames, ColumnValues, _
                                                           "(RowID = @RowID)")

                With sSQLCmd
                    .Connection = cn_Temp
                    .Parameters.AddWithValue("@RowID", RowID_)
                    Dim RowsAffected_ As Integer = sSQLCmd.ExecuteNonQuery()
                    If RowsAffected_ > 0 Then
                        ReturnValue = True
                        UPDATE_WhDocDTemp(RowID_)
                    End If
                End With
            End If
        Catch ex As SqlClient.SqlException
            ErrSql(GetFarsiException(ex))
        Finally
            sSQLCmd.Dispose()
        End Try
        Return ReturnValue
    End Function

#End Region

#Region "Insert_TempWhDocD"
    ''' <summary>
    ''' Replaces the contents of #WhDocD with the lines of one WhDocD header, so the grid can edit
    ''' copies instead of the stored rows. Returns True once the batch runs, even when the header
    ''' has no lines.
    ''' </summary>
    Private Function Insert_INTO_TempWhDocD_From_WhDocD(ByVal WhDocH_ID_ As Long) As Boolean
        Dim ReturnValue As Boolean = False

        Dim sSQLCmd As New SqlClient.SqlCommand

        Try
            Dim sSQL As String = ""

            ' The isolation level set in this batch stays in effect for the rest of the session on
            ' cn_Temp, so later commands on that connection read uncommitted data too.
            sSQL &= " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " & vbCrLf
            ' The temp table is emptied first in the same batch, so reloading a document does not
            ' stack duplicate lines on top of old ones.
            sSQL &= "DELETE FROM [#WhDocD]; " & vbCrLf
            sSQL &= vbCrLf

            sSQL &= "INSERT INTO [#WhDocD]" & vbCrLf
            sSQL &= "(" & vbCrLf
            sSQL &= "Good_ID,MeasureUnit_ID,Main_MeasureUnit_ID,Fix_DiscountType_ID," & vbCrLf
            sSQL &= "Quantity,CalculatedQuantity," & vbCrLf
            sSQL &= "UnitPrice,TotalPrice,DiscountPercent,DiscountPrice," & vbCrLf
            sSQL &= "PurchaseUnitPrice,PurchaseTotalPrice,TaxPercent,TaxPrice,RowDesc,SaleUnitPrice,QuantityInUnitPrice" & vbCrLf
            sSQL &= ")" & vbCrLf
            sSQL &= "SELECT " & vbCrLf
            sSQL &= "A.Good_ID,A.MeasureUnit_ID,A.Main_MeasureUnit_ID,A.Fix_DiscountType_ID," & vbCrLf
            ' Input documents fill Quantity and CalculatedQuantity from InputValue and
            ' CalculatedInputValue, and output documents fill them from the Output columns. The
            ' insert column list depends on this branch to supply exactly two values.
            Select Case Fix_WhDocType1_ID_
                Case Fix_WhDocType1.InputWarehouse
                    sSQL &= "A.InputValue,A.CalculatedInputValue," & vbCrLf

                Case Fix_WhDocType1.OutPutWareHouse
                    sSQL &= "A.OutputValue,A.CalculatedOutputValue," & vbCrLf

            End Select
            sSQL &= "A.UnitPrice,A.TotalPrice,A.DiscountPercent,A.DiscountPrice," & vbCrLf
            sSQL &= "A.PurchaseUnitPrice,A.PurchaseTotalPrice,A.TaxPercent,A.TaxPrice,A.RowDesc,SaleUnitPrice,QuantityInUnitPrice" & vbCrLf
            sSQL &= "FROM [WhDocD] A" & vbCrLf
            sSQL &= "WHERE (A.WhDocH_ID = @WhDocH_ID)" & vbCrLf
            sSQL &= vbCrLf

            With sSQLCmd
                .Connection = cn_Temp
                .CommandType = CommandType.Text
                .CommandText = sSQL
                .Parameters.AddWithValue("@WhDocH_ID", WhDocH_ID_)
            End With

            sSQLCmd.ExecuteNonQuery()

            ReturnValue = True

        Catch ex As SqlClient.SqlException
            ErrSql(GetFarsiException(ex))
        Finally
            sSQLCmd = Nothing
        End Try

        Return ReturnValue

    End Function

#End Region


#Region "Sum"
    ''' <summary>
    ''' Returns the total CalculatedQuantity of every temp line for one good, across all of its
    ''' rows. Example: two lines of the same good with 5 and 2.5 give 7.5. ISNULL turns "no lines"
    ''' into 0, and a SqlException also yields 0.
    ''' </summary>
    Private Function Get_CalculatedQuantity_TempWhDocD(ByVal Good_ID_ As Long) As Decimal
        Dim Total_ As Decimal = 0
        Dim sSQLCmd As New SqlClient.SqlCommand
        Try
            Dim sSQL As String = ""


            sSQL &= "SELECT ISNULL(SUM(A.CalculatedQuantity),0) " & vbCrLf
            sSQL &= "FROM #WhDocD A" & vbCrLf
            sSQL &= "WHERE (A.Good_ID = @Good_ID)" & vbCrLf
            sSQL &= "" & vbCrLf
            sSQL &= vbCrLf

            Dim sSQL1 As String = ""

            ' The isolation setting is placed ahead of the SELECT so both go to the server as one
            ' batch on cn_Temp.
            sSQL1 &= " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " & vbCrLf

            sSQL1 &= sSQL & vbCrLf
            sSQL1 &= "" & vbCrLf

            With sSQLCmd
                .Connection = cn_Temp
                .CommandType = CommandType.Text
                .CommandText = sSQL1
                .Parameters.AddWithValue("@Good_ID", Good_ID_)
            End With

            Total_ = GetNumericValue(sSQLCmd.ExecuteScalar(), 0)

        Catch ex As SqlClient.SqlException
            ErrSql(GetFarsiException(ex))
        Finally
            sSQLCmd.Dispose()
        End Try
        Return Total_


    End Function

#End Region

    ''' <summary>
    ''' TableName_ is placed into the SQL text as written, so callers must pass a fixed table name.
    ''' Returns -1 when no row matches. On a SqlException -1 is returned as well.
    ''' </summary>
    Private Function Get_RowID_By_UniqueIdentifierValue(ByVal TableName_ As String, _
                                                         ByVal UniqueIdentifierValue_ As String) As Long
        Dim ReturnValue As Long = -1

        Dim sSQLCmd As New SqlClient.SqlCommand

        Try
            Dim sSQL As String = ""

            sSQL &= " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " & vbCrLf
            sSQL &= "SELECT A.RowID " & vbCrLf
            sSQL &= "FROM " & TableName_ & " A" & vbCrLf
            sSQL &= "WHERE (A.UniqueIdentifierValue = @UniqueIdentifierValue) " & vbCrLf
            sSQL &= vbCrLf

            With sSQLCmd
                .Connection = cn_Temp
                .CommandType = CommandType.Text
                .CommandText = sSQL
                .Parameters.AddWithValue("@UniqueIdentifierValue", UniqueIdentifierValue_)
            End With

            ' ExecuteScalar reads the first column of the first row, so if several rows share the
            ' identifier, only one RowID comes back.
            ReturnValue = CType(GetNumericValue(sSQLCmd.ExecuteScalar(), -1), Long)

        Catch ex As SqlClient.SqlException
            ErrSql(GetFarsiException(ex))
        Finally
            sSQLCmd = Nothing
        End Try

        Return ReturnValue

    End Function

    ''' <summary>
    ''' Returns the #WhDocD row or rows whose RowID matches, as a DataTable. Unlike the other
    ''' helpers, any exception is caught here and reported, and an empty DataTable is then returned
    ''' instead of a filled one.
    ''' </summary>
    Function Select_By_RowID_TempWhDocD(ByVal RowID_ As Long) As DataTable
        Dim ReturnValue As New DataTable
        Dim ds As New DataSet()
        Dim da As New SqlClient.SqlDataAdapter
        Dim sSQLCmd As New SqlClient.SqlCommand
        Try

            sSQLCmd = Build_SelectAll_Command("#WhDocD", "RowID = @RowID")
            With sSQLCmd
                .Connection = cn_Temp
                .Parameters.AddWithValue("@RowID", RowID_)
            End With
            da.SelectCommand = sSQLCmd
            da.Fill(ds)
            ' The first table of the filled DataSet holds the single SELECT result.
            ReturnValue = ds.Tables(0)

        Catch ex As SqlClient.SqlException
            ErrSql(GetFarsiException(ex))
        Catch ex1 As Exception
            ErrMsg(ex1.Message)
        Finally
            sSQLCmd.Dispose()
            ds.Dispose()
            da.Dispose()
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Numbers the lines so that every row of the same Good_ID shares one InternalSort value.
    ''' Groups are numbered 1, 2, 3… in the order each good first appears in the grid. Example: grid
    ''' goods 7, 9, 7, 4 get 1, 2, 1, 3. Both #WhDocD and the grid cells are updated, and the
    ''' database writes run inside the caller's tran_, which the caller must commit or roll back.
    ''' </summary>
    Private Function Update_InternalSort(ByVal tran_ As SqlClient.SqlTransaction) As Boolean

        Dim ReturnValue As Boolean = False
        Dim sSQLCmd As New SqlClient.SqlCommand
        Dim sSQLCmd1 As New SqlClient.SqlCommand
        Try

            Dim ColumnNames(0) As Object
            ColumnNames(0) = "InternalSort"

            Dim ColumnValues(0) As Object
            ColumnValues(0) = DBNull.Value

            ' The "(1=1)" filter clears InternalSort on every temp row before renumbering, so no
            ' stale value survives.
            sSQLCmd1 = Build_Update_Command("#WhDocD", ColumnNames, ColumnValues, _
                                                       "(1=1)")
            With sSQLCmd1
                .Connection = cn_Temp
                .Transaction = tran_
                .ExecuteNonQuery()

            End With

            ' In the grid, -1 marks a row as not yet numbered, and the loops below test for it.
            For I As Integer = 0 To GridEX1.RowCount - 1
                GridEX1.GetRow(I).BeginEdit()
                GridEX1.GetRow(I).Cells("InternalSort").Value = -1
                GridEX1.GetRow(I).EndEdit()
            Next

            Dim InternalSortIndex_ As Long = 0
            Dim SortA As Long
            Dim SortB As Long
            Dim Good_ID_A As Long
            Dim Good_ID_B As Long
            Dim RowID_A As Long
            Dim RowID_B As Long
            For A As Integer = 0 To GridEX1.RowCount - 1
                SortA = CType(GetNumericValue(GridEX1.GetRow(A).Cells("InternalSort").Value, -1), Long)
                RowID_A = CType(GetNumericValue(GridEX1.GetRow(A).Cells("RowID").Value, -1), Long)
                Good_ID_A = CType(GetNumericValue(GridEX1.GetRow(A).Cells("Good_ID").Value, -1), Long)

                ' A new group number is taken only at a row no earlier group has claimed, which is
                ' each good's first occurrence.
                If SortA = -1 Then
                    InternalSortIndex_ += 1

                    ' The inner scan starts at A itself, so the row that opens a group receives
                    ' the group number as well.
                    For B As Integer = A To GridEX1.RowCount - 1
                        SortB = CType(GetNumericValue(GridEX1.GetRow(B).Cells("InternalSort").Value, -1), Long)
                        Good_ID_B = CType(GetNumericValue(GridEX1.GetRow(B).Cells("Good_ID").Value, -1), Long)
                        RowID_B = CType(GetNumericValue(GridEX1.GetRow(B).Cells("RowID").Value, -1), Long)

                        If Good_ID_A = Good_ID_B And SortB = -1 Then
                            ColumnNames(0) = "InternalSort"

                            ColumnValues(0) = InternalSortIndex_

                            ' The previous command is disposed before a new one is built for the
                            ' next row, so one command is held at a time.
                            sSQLCmd.Dispose()
                            sSQLCmd = Build_Update_Command("#WhDocD", ColumnNames, ColumnValues, _
                                                                       "(RowID = @RowID)")
                            With sSQLCmd
                                .Connection = cn_Temp
                                .Transaction = tran_
                                .Parameters.AddWithValue("@RowID", RowID_B)
                                .ExecuteNonQuery()

                            End With

                            GridEX1.GetRow(B).BeginEdit()
                            GridEX1.GetRow(B).Cells("InternalSort").Value = InternalSortIndex_
                            GridEX1.GetRow(B).EndEdit()

                        End If
                    Next
                End If

            Next

            ' True is reached only if every update ran. After a SqlException partway through, the
            ' grid keeps whatever values were already set, even if tran_ is rolled back.
            ReturnValue = True

        Catch ex As SqlClient.SqlException
            ErrSql(GetFarsiException(ex))
        Finally
            sSQLCmd1.Dispose()
            sSQLCmd.Dispose()
        End Try


        Return ReturnValue

    End Function

End Class
