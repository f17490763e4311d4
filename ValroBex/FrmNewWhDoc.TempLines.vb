' The form keeps the detail lines of a warehouse document in the session temp table #WhDocD on
' cn_Temp. It reads them back with good and unit names, inserts and deletes them, and recalculates
' a line's prices after its quantity, unit or unit price is edited in a GridEX row. Writes to
' #WhDocD are mirrored into a WhDocDTemp record under the header WhDocHTemp_ID_, keyed by the temp
' row's RowID. Insert and delete mirror directly, only in Insert mode; the updates call
' UPDATE_WhDocDTemp. The first inserted line creates the WhDocHTemp header when WhDocHTemp_ID_ is
' still -1.
Imports SR_DatabaseLayer.Salesroom
Imports SR_DatabaseLayer.Salesroom.Functions
Imports SR_DatabaseLayer.Temporary
Imports SR_Common.Enums
Imports SR_Common.CurrentUser

Imports AmirLibrary.Msg
Imports AmirLibrary.WelmeviaType
Imports AmirLibrary.AmirSQL
Imports AmirLibrary.AmirSQL.SQL_Builder
Imports AmirLibrary.AmirSQL.General
Imports AmirLibrary.AmirValidation
Imports AmirLibrary.AmirValidation.Validating
Imports AmirLibrary.AmirValidation.Extending

Partial Public Class FrmNewWhDoc
    Inherits System.Windows.Forms.Form

#Region "WhDocD"
#Region "Select_All_TempWhDocD"
    ''' <summary>
    ''' Returns every #WhDocD row with the good's code, name and English name and the names of both
    ''' measure units. LEFT JOINs keep rows whose good or unit is NULL or not found; those rows get
    ''' NULL names. Rows come in ascending RowID order. A # table exists only on the connection that
    ''' created it, so this must run on cn_Temp.
    ''' </summary>
    Private Function Select_All_TempWhDocD() As DataTable
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter
        Dim cmd As New SqlClient.SqlCommand

        Try
            Dim Sql_SELECT As String = ""
            Sql_SELECT &= "SELECT A.*" & vbCrLf
            Sql_SELECT &= ",G.RowCode AS Good_ID_C" & vbCrLf
            Sql_SELECT &= ",G.RowName AS Good_ID_N" & vbCrLf
            Sql_SELECT &= ",G.RowNameEN AS Good_ID_N_EN" & vbCrLf
            Sql_SELECT &= ",MU1.RowName AS MeasureUnit_ID_N" & vbCrLf
            Sql_SELECT &= ",MU2.RowName AS Main_MeasureUnit_ID_N" & vbCrLf
            Sql_SELECT &= "FROM #WhDocD A" & vbCrLf
            Sql_SELECT &= "LEFT JOIN Good G ON A.Good_ID = G.RowID" & vbCrLf
            Sql_SELECT &= "LEFT JOIN MeasureUnit MU1 ON A.MeasureUnit_ID = MU1.RowID" & vbCrLf
            Sql_SELECT &= "LEFT JOIN MeasureUnit MU2 ON A.Main_MeasureUnit_ID = MU2.RowID" & vbCrLf
            Sql_SELECT &= "ORDER BY A.RowID ASC" & vbCrLf
            Sql_SELECT &= "" & vbCrLf

            Sql_SELECT &= "" & vbCrLf
            Dim Sql_ As String = ""
            ' The SET statement runs in the same batch as the SELECT, so the read does not wait on
            ' locks. In SQL Server, a SET issued in an ad hoc batch stays in effect for the
            ' session, so later commands on cn_Temp also read uncommitted data.
            Sql_ &= " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " & vbCrLf   '<----------This part makes Dirty Read
            Sql_ &= Sql_SELECT & vbCrLf
            Sql_ &= "" & vbCrLf

            With cmd
                .Connection = cn_Temp
                .CommandType = CommandType.Text
                .CommandText = Sql_
            End With

            da.SelectCommand = cmd
            da.Fill(ds)


        Catch ex As SqlClient.SqlException
            ErrSql(GetFarsiException(ex))
        Finally
            cmd.Dispose()
            da.Dispose()
        End Try
        ' When a SqlException was reported, Fill never produced a table. The caller then gets an
        ' empty DataTable with no columns instead of Nothing.
        If ds.Tables.Count = 0 Then Return New DataTable
        Return ds.Tables(0)
    End Function
#End Region
#Region "Insert_TempWhDocD"
    ''' <summary>
    ''' Adds one line to #WhDocD and returns True when that insert affected a row. The unit IDs are
    ''' Object so a negative ID can be replaced by DBNull. The WhDocDTemp mirroring that follows
    ''' does not change the result: its errors are caught and dropped, and a failed mirror still
    ''' returns True.
    ''' </summary>
    Public Function Insert_TempWhDocD(ByVal Good_ID_ As Int64, _
                                      ByVal MeasureUnit_ID_ As Object, _
                                      ByVal Main_MeasureUnit_ID_ As Object, _
                                      ByVal Quantity_ As Decimal, _
                                      ByVal CalculatedQuantity_ As Decimal, _
                                      ByVal UnitPrice_ As Decimal, _
                                      ByVal TaxPercent_ As Decimal, _
                                      ByVal TotalPrice_ As Decimal, _
                                      ByVal DiscountPercent_ As Decimal, _
                                      ByVal DiscountPrice_ As Decimal, _
                                      ByVal PurchaseUnitPrice_ As Decimal, _
                                      ByVal TaxPrice_ As Decimal, _
                                      ByVal PurchaseTotalPrice_ As Decimal, _
                                      ByVal RowDesc_ As String, _
                                      ByVal SaleUnitPrice_ As Decimal) As Boolean
        Dim tran_ As SqlClient.SqlTransaction = Nothing
        Dim isDone As Boolean = False
        Dim cmd As New SqlClient.SqlCommand

        Try
            Dim cols() As Object
            Dim vals() As Object

            ' A negative ID, such as -1 for no unit chosen, is stored as NULL. The SELECT's LEFT
            ' JOIN then shows an empty unit name for that line.
            If MeasureUnit_ID_ < 0 Then MeasureUnit_ID_ = DBNull.Value
            If Main_MeasureUnit_ID_ < 0 Then Main_MeasureUnit_ID_ = DBNull.Value

            'transformation record of detailed row
            'DiscountPercent       =>    Fix_DiscountType
            Dim Fix_DiscountType_ As Fix_DiscountType = Fix_DiscountType.Price_Discount
            ' The discount type follows the percent alone. For example, 0 percent with
            ' DiscountPrice 500 is a Price_Discount, and 5 percent is a Percent_Discount whatever
            ' DiscountPrice holds.
            If DiscountPercent_ > 0 Then Fix_DiscountType_ = Fix_DiscountType.Percent_Discount

            'QuantityInUnitPrice   =>    UnitPrice * Quantity
            Dim QuantityInUnitPrice_ As Decimal = UnitPrice_ * Quantity_

            ' The GUID is written with the row so its RowID can be found again after the insert.
            ' That RowID is the key that links the WhDocDTemp mirror to this line.
            Dim newUniqueIdentifier As Guid = Get_UniqueIdentifier()

            ' ReDim to 17 gives 18 slots, indexes 0 to 17. cols and vals are paired by index, so
            ' adding a column means growing both arrays and filling the same index in each.
            ReDim cols(17)
            ReDim vals(17)

            cols(0) = "Good_ID"
            vals(0) = Good_ID_
            cols(1) = "MeasureUnit_ID"
            vals(1) = MeasureUnit_ID_
            cols(2) = "Main_MeasureUnit_ID"
            vals(2) = Main_MeasureUnit_ID_
            cols(3) = "Fix_DiscountType_ID"
            vals(3) = Fix_DiscountType_
            cols(4) = "Quantity"
            vals(4) = Quantity_
            cols(5) = "CalculatedQuantity"
            vals(5) = CalculatedQuantity_
            cols(6) = "UnitPrice"
            vals(6) = UnitPrice_
            cols(7) = "TaxPercent"
            vals(7) = TaxPercent_
            cols(8) = "TotalPrice"
            vals(8) = TotalPrice_
            cols(9) = "DiscountPercent"
            vals(9) = DiscountPercent_
            cols(10) = "DiscountPrice"
            vals(10) = DiscountPrice_
            cols(11) = "PurchaseUnitPrice"
            vals(11) = PurchaseUnitPrice_
            cols(12) = "TaxPrice"
            vals(12) = TaxPrice_
            cols(13) = "PurchaseTotalPrice"
            vals(13) = PurchaseTotalPrice_
            cols(14) = "RowDesc"
            vals(14) = RowDesc_
            cols(15) = "SaleUnitPrice"
            vals(15) = SaleUnitPrice_
            cols(16) = "QuantityInUnitPrice"
            vals(16) = QuantityInUnitPrice_
            cols(17) = "UniqueIdentifierValue"
            vals(17) = newUniqueIdentifier.ToString

            ' The built command replaces the one created at the top. It is given cn_Temp but no
            ' transaction, so the #WhDocD insert is final before the mirror transaction below
            ' begins.
            cmd = Build_Insert_Command("#WhDocD", cols, vals)
            With cmd
                .Connection = cn_Temp

                Dim rit As Integer = cmd.ExecuteNonQuery()
                If rit > 0 Then isDone = True
            End With

            ' The looked-up RowID is only used inside the isDone branch, where the insert is known
            ' to have added a row.
            Dim Temp_RowID_ As Int64 = Get_RowID_By_UniqueIdentifierValue("#WhDocD", newUniqueIdentifier.ToString)

            If isDone Then
                Try
                    ' Mirroring happens only in Insert mode and only for the Efflux,
                    ' Efflux_Broken, Efflux_Consumpt and Influx document types. Any other selected
                    ' type leaves the WhDocDTemp record untouched.
                    If FormMode_ = FrmNewEditModes.Insert_Mode Then
                        Select Case cboFix_WhDocType2_ID.SelectedValue
                            Case Fix_WhDocType2._Efflux, _
                                Fix_WhDocType2._Efflux_Broken, _
                                Fix_WhDocType2._Efflux_Consumpt, _
                                Fix_WhDocType2._Influx
                                ' The value -1 means no header exists yet, so the first line
                                ' inserted creates it. The check below continues only if
                                ' WhDocHTemp_ID_ is then positive; otherwise the line stays in
                                ' #WhDocD with no mirror.
                                If WhDocHTemp_ID_ = -1 Then   '***** INSERT WhDocHTemp Here
                                    INSERT_WhDocHTemp()
                                End If

                                If WhDocHTemp_ID_ > 0 Then
                                    Try
                                        ' The transaction covers only the WhDocDTemp insert. If it
                                        ' rolls back, the #WhDocD row added above remains, so the
                                        ' grid and the mirror can differ.
                                        tran_ = cn_Temp.BeginTransaction()

                                        Dim _WhDocDTemp As New WhDocDTemp(tran_, cn_Temp)
                                        With _WhDocDTemp
                                            ' Temp_RowID_ is the link key. Delete_ and
                                            ' UPDATE_WhDocDTemp find the same mirror row by it
                                            ' later.
                                            If .Insert_(WhDocHTemp_ID_, _
                                                        Temp_RowID_, _
                                                        Good_ID_, _
                                                        MeasureUnit_ID_, _
                                                        Main_MeasureUnit_ID_, _
                                                        Fix_DiscountType_, _
                                                        Quantity_, _
                                                        CalculatedQuantity_, _
                                                        UnitPrice_, _
                                                        TotalPrice_, _
                                                        DiscountPercent_, _
                                                        DiscountPrice_, _
                                                        PurchaseUnitPrice_, _
                                                        PurchaseTotalPrice_, _
                                                        TaxPercent_, _
                                                        TaxPrice_, _
                                                        RowDesc_, _
                                                        SaleUnitPrice_, _
                                                        QuantityInUnitPrice_) Then

                                                tran_.Commit()

                                            Else
                                                tran_.Rollback()
                                            End If
                                        End With

                                    Catch ex As Exception
                                        ' The rollback undoes a partial mirror insert. The empty
                                        ' outer Catch below discards the exception, so the caller
                                        ' sees no error.
                                        tran_.Rollback()
                                    Finally
                                    End Try
                                End If
                        End Select
                    End If
                Catch ex As Exception
                End Try
            End If
        Catch ex As SqlClient.SqlException
            ' Only SqlException is caught and shown through ErrSql, which returns False if the
            ' insert had not yet completed. Other exceptions propagate to the caller.
            ErrSql(GetFarsiException(ex))
        Finally
            cmd = Nothing
        End Try
        Return isDone
    End Function
#End Region
#Region "Delete_TempWhDocD"
    ''' <summary>
    ''' Deletes the #WhDocD row with this RowID inside the caller's transaction and, in Insert mode,
    ''' deletes its mirror in the same transaction. The caller owns tran_ and decides whether to
    ''' commit. The result reflects only the #WhDocD delete.
    ''' </summary>
    Private Function Delete_TempWhDocD(ByVal RowID_ As Int64, _
                                       ByVal tran_ As SqlClient.SqlTransaction) As Boolean
        Dim isDone As Boolean = False
        Dim cmd As New SqlClient.SqlCommand

        Try
            Dim cols() As Object
            Dim vals() As Object

            ReDim cols(0)
            ReDim vals(0)

            cols(0) = "RowID"
            vals(0) = RowID_

            cmd = Build_Delete_Command("#WhDocD", cols, vals)
            With cmd
                .Connection = cn_Temp
                ' tran_ must belong to cn_Temp. ADO.NET rejects a command on a connection with a
                ' pending local transaction unless its Transaction is set.
                .Transaction = tran_

                Dim rit As Integer = cmd.ExecuteNonQuery()
                If rit > 0 Then isDone = True
            End With

            ' The mirror delete runs even when no #WhDocD row matched. Its exceptions are
            ' swallowed, so a failed mirror delete still returns the temp table's result.
            If FormMode_ = FrmNewEditModes.Insert_Mode Then
                If WhDocHTemp_ID_ > 0 Then
                    Try
                        Dim _WhDocDTemp As New WhDocDTemp(tran_, cn_Temp)
                        With _WhDocDTemp
                            .Delete_(WhDocHTemp_ID_, RowID_)
                        End With
                    Catch ex As Exception
                    End Try
                End If
            End If

        Catch ex As SqlClient.SqlException
            ErrSql(GetFarsiException(ex))
        Finally
            cmd = Nothing
        End Try
        Return isDone
    End Function
#End Region
#Region "Update_TempWhDocD_Quantity"
    ''' <summary>
    ''' Recalculates a line after its quantity changes and writes seven derived columns back by
    ''' RowID. UnitPrice, DiscountPercent and TaxPercent are read from the cells but not written
    ''' back, so their clamped values only feed the arithmetic.
    ''' </summary>
    Private Function Update_TempWhDocD_Quantity(ByVal GridEXRow_ As Janus.Windows.GridEX.GridEXRow) As Boolean
        Dim isDone As Boolean = False
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand

        Try

            ' A row of Nothing returns False before any query runs. In that case nothing is
            ' written and no mirror update happens.
            If GridEXRow_ Is Nothing Then
                Return False   'BUG of Janus.Windows.GridEX, probably because of Filter of the grid & scrolling of it.
            End If


            Dim cols() As Object
            Dim vals() As Object

            ' A missing or non-numeric RowID becomes -1. That matches no row, so the update
            ' affects nothing and the method returns False.
            Dim RowID_ As Int64 = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("RowID").Value, -1))

            Dim Good_ID_ As Int64 = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("Good_ID").Value, -1))
            Dim MeasureUnit_ID_ As Int64 = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("MeasureUnit_ID").Value, -1))
            Dim Main_MeasureUnit_ID_ As Int64 = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("Main_MeasureUnit_ID").Value, -1))

            Dim Quantity_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("Quantity").Value, 0)
            ' A negative quantity is treated as 0. Every price derived from it is then 0, except a
            ' fixed DiscountPrice, which makes TotalPrice negative.
            If Quantity_ < 0 Then Quantity_ = 0

            'Calculate CalculatedQuantity_
            Dim CalculatedQuantity_ As Decimal
            CalculatedQuantity_ = Quantity_
            ' When the chosen unit is not the main unit, quantity is converted to the main unit.
            ' For example, 3 boxes with a TransformRatio of 12 gives CalculatedQuantity 36. A
            ' missing or non-numeric ratio becomes 0, which makes CalculatedQuantity 0.
            If MeasureUnit_ID_ <> Main_MeasureUnit_ID_ Then
                Dim _GoodMeasureUnit As New GoodMeasureUnit
                Dim TransformRatio_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(_GoodMeasureUnit.Get_TransformRatio(Good_ID_, MeasureUnit_ID_), 0)
                CalculatedQuantity_ = Quantity_ * TransformRatio_
                _GoodMeasureUnit = Nothing
            End If

            Dim UnitPrice_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("UnitPrice").Value, 0)

            'Validating DiscountPercent
            Dim DiscountPercent_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("DiscountPercent").Value, 0)
            Dim DiscountPrice_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("DiscountPrice").Value, 0)

            ' A positive percent replaces the DiscountPrice cell. For example, 10 percent of 2000
            ' × 3 gives 600. With a percent of 0, the DiscountPrice cell is kept as a fixed
            ' amount.
            If DiscountPercent_ > 0 Then
                If DiscountPercent_ > 100 Then DiscountPercent_ = 100

                'Calculating DiscountPrice
                DiscountPrice_ = (DiscountPercent_ * (UnitPrice_ * Quantity_)) / 100
            End If

            'Validating TaxPercent
            Dim TaxPercent_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("TaxPercent").Value, 0)
            ' Only values above 100 are capped; a negative percent passes through. Worked example:
            ' UnitPrice 2000, Quantity 3 and 9 percent give TaxPrice 540. TotalPrice is then 6000
            ' − 600 + 540 = 5940.
            If TaxPercent_ > 100 Then TaxPercent_ = 100

            'Calculating TaxPrice
            Dim TaxPrice_ As Decimal = (TaxPercent_ * (UnitPrice_ * Quantity_)) / 100

            'Calculating TotalPrice
            Dim TotalPrice_ As Decimal = ((UnitPrice_ * Quantity_) - DiscountPrice_) + TaxPrice_

            Dim PurchaseUnitPrice_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("PurchaseUnitPrice").Value, 0)
            ' PurchaseTotalPrice multiplies by Quantity, not CalculatedQuantity, so the purchase
            ' unit price is per selected unit.
            Dim PurchaseTotalPrice_ As Decimal = PurchaseUnitPrice_ * Quantity_

            Dim QuantityInUnitPrice_ As Decimal = UnitPrice_ * Quantity_

            ReDim cols(6)
            ReDim vals(6)

            cols(0) = "Quantity"
            vals(0) = Quantity_

            cols(1) = "CalculatedQuantity"
            vals(1) = CalculatedQuantity_

            cols(2) = "TotalPrice"
            vals(2) = TotalPrice_

            cols(3) = "DiscountPrice"
            vals(3) = DiscountPrice_

            cols(4) = "TaxPrice"
            vals(4) = TaxPrice_

            cols(5) = "PurchaseTotalPrice"
            vals(5) = PurchaseTotalPrice_

            cols(6) = "QuantityInUnitPrice"
            vals(6) = QuantityInUnitPrice_

            ' The WHERE text uses the @RowID parameter, which has to be added to the built command
            ' before it runs.
            cmd = Build_Update_Command("#WhDocD", cols, vals, "(RowID = @RowID)")
            With cmd
                .Connection = cn_Temp
                .Parameters.AddWithValue("@RowID", RowID_)

                Dim rit As Integer = cmd.ExecuteNonQuery()
                If rit > 0 Then
                    isDone = True
                    ' The mirror is synced only when a #WhDocD row actually changed, using the
                    ' same RowID key.
                    UPDATE_WhDocDTemp(RowID_)
                End If
            End With

        Catch ex As SqlClient.SqlException
            ErrSql(GetFarsiException(ex))
        Finally
            cmd.Dispose()
        End Try
        Return isDone
    End Function
#End Region
#Region "Update_TempWhDocD_MeasureUnit_ID"
    ''' <summary>
    ''' Recalculates a line after its measure unit changes. Unlike the quantity edit, it re-fetches
    ''' the unit price, purchase price and sale price for the good in the new unit. It writes ten
    ''' columns back by RowID. Quantity is not clamped here.
    ''' </summary>
    Private Function Update_TempWhDocD_MeasureUnit_ID(ByVal GridEXRow_ As Janus.Windows.GridEX.GridEXRow) As Boolean
        Dim isDone As Boolean = False
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand

        Try

            If GridEXRow_ Is Nothing Then
                Return False   'BUG of Janus.Windows.GridEX, probably because of Filter of the grid & scrolling of it.
            End If

            Dim cols() As Object
            Dim vals() As Object

            Dim RowID_ As Int64 = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("RowID").Value, -1))

            Dim Good_ID_ As Int64 = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("Good_ID").Value, -1))
            Dim MeasureUnit_ID_ As Int64 = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("MeasureUnit_ID").Value, -1))
            Dim Main_MeasureUnit_ID_ As Int64 = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("Main_MeasureUnit_ID").Value, -1))

            Dim Quantity_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("Quantity").Value, 0)

            'Calculate CalculatedQuantity_
            Dim CalculatedQuantity_ As Decimal = Quantity_
            ' The conversion is the same as in the quantity edit, but now uses the newly chosen
            ' unit's ratio.
            If MeasureUnit_ID_ <> Main_MeasureUnit_ID_ Then
                Dim _GoodMeasureUnit As New GoodMeasureUnit
                Dim TransformRatio_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(_GoodMeasureUnit.Get_TransformRatio(Good_ID_, MeasureUnit_ID_), 0)
                CalculatedQuantity_ = Quantity_ * TransformRatio_
                _GoodMeasureUnit = Nothing
            End If

            ' The price comes from Get_UnitPrice for this good and unit, and the UnitPrice cell is
            ' ignored. A percent discount therefore follows the new price, while a fixed
            ' DiscountPrice stays the same.
            Dim UnitPrice_ As Decimal = CDec(Get_UnitPrice(Good_ID_, MeasureUnit_ID_))

            'Validating DiscountPercent
            Dim DiscountPercent_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("DiscountPercent").Value, 0)
            Dim DiscountPrice_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("DiscountPrice").Value, 0)

            If DiscountPercent_ > 0 Then
                If DiscountPercent_ > 100 Then DiscountPercent_ = 100

                'Calculating DiscountPrice
                DiscountPrice_ = (DiscountPercent_ * (UnitPrice_ * Quantity_)) / 100
            End If

            'Validating TaxPercent
            Dim TaxPercent_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("TaxPercent").Value, 0)
            If TaxPercent_ > 100 Then TaxPercent_ = 100

            'Calculating TaxPrice
            Dim TaxPrice_ As Decimal = (TaxPercent_ * (UnitPrice_ * Quantity_)) / 100

            'Calculating TotalPrice
            Dim TotalPrice_ As Decimal = ((UnitPrice_ * Quantity_) - DiscountPrice_) + TaxPrice_

            'Calculating Purchase Price_ in relation to selected MeasureUnit
            Dim _Good As New Good

            ' The purchase price is looked up per selected unit. A missing or non-numeric value
            ' becomes 0, which also makes PurchaseTotalPrice 0.
            Dim PurchaseUnitPrice_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(_Good.Get_PurchasePrice(Good_ID_, MeasureUnit_ID_), 0)
            Dim PurchaseTotalPrice_ As Decimal = PurchaseUnitPrice_ * Quantity_

            ' A missing or non-numeric sale price becomes -1, and that -1 is what gets stored in
            ' SaleUnitPrice.
            Dim SalePrice_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(_Good.Get_SalePrice(Good_ID_, MeasureUnit_ID_), -1)

            Dim QuantityInUnitPrice_ As Decimal = UnitPrice_ * Quantity_
            _Good = Nothing


            ReDim cols(9)
            ReDim vals(9)

            cols(0) = "MeasureUnit_ID"
            vals(0) = MeasureUnit_ID_

            cols(1) = "CalculatedQuantity"
            vals(1) = CalculatedQuantity_

            cols(2) = "UnitPrice"
            vals(2) = UnitPrice_

            cols(3) = "TotalPrice"
            vals(3) = TotalPrice_

            cols(4) = "DiscountPrice"
            vals(4) = DiscountPrice_

            cols(5) = "PurchaseUnitPrice"
            vals(5) = PurchaseUnitPrice_

            cols(6) = "PurchaseTotalPrice"
            vals(6) = PurchaseTotalPrice_

            cols(7) = "TaxPrice"
            vals(7) = TaxPrice_

            cols(8) = "SaleUnitPrice"
            vals(8) = SalePrice_

            cols(9) = "QuantityInUnitPrice"
            vals(9) = QuantityInUnitPrice_

            cmd = Build_Update_Command("#WhDocD", cols, vals, "(RowID = @RowID)")
            With cmd
                .Connection = cn_Temp
                .Parameters.AddWithValue("@RowID", RowID_)

                Dim rit As Integer = cmd.ExecuteNonQuery()
                If rit > 0 Then
                    isDone = True
                    UPDATE_WhDocDTemp(RowID_)
                End If
            End With

        Catch ex As SqlClient.SqlException
            ErrSql(GetFarsiException(ex))
        Finally
            cmd.Dispose()
        End Try
        Return isDone
    End Function
#End Region
#Region "Update_TempWhDocD_UnitPrice"
    ''' <summary>
    ''' Recalculates a line after its unit price is edited and writes six columns back by RowID.
    ''' Quantity, unit and CalculatedQuantity are not written.
    ''' </summary>
    Private Function Update_TempWhDocD_UnitPrice(ByVal GridEXRow_ As Janus.Windows.GridEX.GridEXRow) As Boolean
        Dim isDone As Boolean = False
        Dim cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand

        Try

            If GridEXRow_ Is Nothing Then
                Return False   'BUG of Janus.Windows.GridEX, probably because of Filter of the grid & scrolling of it.
            End If


            Dim cols() As Object
            Dim vals() As Object

            Dim RowID_ As Int64 = CLng(AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("RowID").Value, -1))

            Dim UnitPrice_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("UnitPrice").Value, -1)
            ' Nothing assigned to a Decimal is 0. A negative or unreadable price is therefore
            ' stored and calculated as 0.
            If UnitPrice_ < 0 Then UnitPrice_ = Nothing

            ' An unreadable quantity becomes -1 and is not clamped here. It enters the discount,
            ' tax, purchase and total products as -1.
            Dim Quantity_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("Quantity").Value, -1)

            'Validating DiscountPercent
            Dim DiscountPercent_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("DiscountPercent").Value, 0)
            Dim DiscountPrice_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("DiscountPrice").Value, 0)

            If DiscountPercent_ > 0 Then
                If DiscountPercent_ > 100 Then DiscountPercent_ = 100

                'Calculating DiscountPrice
                DiscountPrice_ = (DiscountPercent_ * (UnitPrice_ * Quantity_)) / 100
            End If

            'Validating TaxPercent
            Dim TaxPercent_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("TaxPercent").Value, 0)
            If TaxPercent_ > 100 Then TaxPercent_ = 100

            'Calculating TaxPrice
            Dim TaxPrice_ As Decimal = (TaxPercent_ * (UnitPrice_ * Quantity_)) / 100

            ' The purchase unit price is taken from the cell as shown, not looked up again. The
            ' purchase total changes only through Quantity.
            Dim PurchaseUnitPrice_ As Decimal = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEXRow_.Cells("PurchaseUnitPrice").Value, 0)
            Dim PurchaseTotalPrice_ As Decimal = PurchaseUnitPrice_ * Quantity_

            'Calculating TotalPrice
            Dim TotalPrice_ As Decimal = ((UnitPrice_ * Quantity_) - DiscountPrice_) + TaxPrice_

            Dim QuantityInUnitPrice_ As Decimal = UnitPrice_ * Quantity_

            ReDim cols(5)
            ReDim vals(5)

            cols(0) = "UnitPrice"
            vals(0) = UnitPrice_

            cols(1) = "DiscountPrice"
            vals(1) = DiscountPrice_

            cols(2) = "TaxPrice"
            vals(2) = TaxPrice_

            cols(3) = "PurchaseTotalPrice"
            vals(3) = PurchaseTotalPrice_

            cols(4) = "TotalPrice"
            vals(4) = TotalPrice_

            cols(5) = "QuantityInUnitPrice"
            vals(5) = QuantityInUnitPrice_

            ' Same RowID filter as the other updates; the parameter is added just below.
            cmd = Build_Update_Command("#WhDocD", cols, vals, "(RowID = @RowID)")
            With cmd
                .Connection = cn_Temp
                .Parameters.AddWithValue("@RowID", RowID_)

                Dim rit As Integer = cmd.ExecuteNonQuery()
                If rit > 0 Then
                    isDone = True
                    ' Syncs the WhDocDTemp mirror row keyed by this RowID after the temp table
                    ' changed.
                    UPDATE_WhDocDTemp(RowID_)
                End If
            End With

        Catch ex As SqlClient.SqlException
            ' Only SqlException is reported here. Other exceptions reach the caller after the
            ' command is disposed.
            ErrSql(GetFarsiException(ex))
        Finally
            cmd.Dispose()
        End Try
        Return isDone
    End Function
#End Region
#End Region
End Class
