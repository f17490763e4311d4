' Keeps a warehouse document's draft and its satellite rows moving between permanent tables,
' per-session temp tables (#WhDocD, #WhDocHInvoiceDecrease, #WhDocHInvoiceIncrease) and the
' WhDocHTemp/WhDocDTemp draft tables, all over the shared connection cn_Temp, and restores the
' form's display settings. Temp tables live on that one connection, so every copy must run on
' cn_Temp. Saves that write permanent rows run inside a caller-supplied transaction on cn_Temp.
' Draft methods act only in insert mode. INSERT_WhDocHTemp must run first, because it stores
' WhDocHTemp_ID_, which the update and load methods check before doing anything.
Imports SR_Common.Enums
Imports System.Drawing.Printing
Imports AmirLibrary
Imports AmirLibrary.Msg
Imports AmirLibrary.Amir
Imports AmirLibrary.AmirValidation.Validating
Imports AmirLibrary.AmirDateTime.FarsiDate
Imports SR_DatabaseLayer.Temporary
Imports SR_Common.PublicVariables
Imports SR_DatabaseLayer.Salesroom
Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient

Partial Public Class FrmNewWhDoc
  Inherits System.Windows.Forms.Form


  ''' <summary>
  ''' Fills the session table #WhDocHInvoiceDecrease from the decrease rows stored for document
  ''' WhDocH_ID_, so they can be edited before saving. Returns True on success. A SqlException is
  ''' shown to the user and gives False. Other exceptions reach the caller.
  ''' </summary>
  Private Function Insert_INTO_TempWhDocHInvoiceDecrease_From_WhDocHInvoiceDecrease(ByVal WhDocH_ID_ As Long) As Boolean
    Dim ReturnValue As Boolean = False
    Dim cmd As New SqlClient.SqlCommand
    Try

      Dim s As String
      s = ""
      ' Dirty reads let the copy proceed without waiting on locks held by other sessions.
      s += " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " & vbNewLine
      ' Emptying the temp table first means rows from a previous document never mix with this one.
      ' With no stored rows, the table simply ends up empty.
      s += "DELETE FROM [#WhDocHInvoiceDecrease]; " & vbNewLine
      s += "" & vbNewLine
      s += "INSERT INTO [#WhDocHInvoiceDecrease]" & vbNewLine
      s += "(" & vbNewLine
      s += "InvoiceDecrease_ID,Fix_PercentOrPrice_ID,DecreasePercent,DecreasePrice,RowDesc,UniqueIdentifierValue" & vbNewLine
      s += ")" & vbNewLine
      s += "SELECT " & vbNewLine
      s += "A.InvoiceDecrease_ID,A.Fix_PercentOrPrice_ID,A.DecreasePercent,A.DecreasePrice,A.RowDesc,A.UniqueIdentifierValue" & vbNewLine
      s += "FROM [WhDocHInvoiceDecrease] A" & vbNewLine
      s += "WHERE (A.WhDocH_ID = @WhDocH_ID)" & vbNewLine
      s += "" & vbNewLine

      With cmd
        ' #WhDocHInvoiceDecrease exists only in cn_Temp's session, so the command must run on that
        ' same connection.
        .Connection = cn_Temp
        .CommandType = CommandType.Text
        .CommandText = s
        .Parameters.AddWithValue("@WhDocH_ID", WhDocH_ID_)
      End With
      cmd.ExecuteNonQuery()

      ReturnValue = True

    Catch ex As SqlException
      Msg.ErrSql(Msg.GetFarsiException(ex))
    Finally
      cmd = Nothing
    End Try
    Return ReturnValue
  End Function
  ''' <summary>
  ''' Replaces document WhDocH_ID_'s increase rows with the contents of #WhDocHInvoiceIncrease. It
  ''' runs inside tran_, so the caller can roll back the whole document save. Returns False after
  ''' showing a SqlException.
  ''' </summary>
  Private Function Insert_INTO_WhDocHInvoiceIncrease_From_TempWhDocHInvoiceIncrease(ByVal tran_ As SqlClient.SqlTransaction, ByVal WhDocH_ID_ As Long) As Boolean
    Dim ReturnValue As Boolean = False
    Dim cmd As New SqlClient.SqlCommand
    Try

      Dim CurrentFinancialYear As Long = CurrentFinancialYear_.RowID
      Dim s As String
      s = ""
      ' Before deleting, the RowIDs of the existing rows are written to DeletedRecords under table
      ' code 41. The replacement rows are then inserted fresh, and the removals stay on record.
      s += "INSERT INTO DeletedRecords (Fix_PublishTables_ID,DeletedRowID) SELECT 41 , RowID FROM WhDocHInvoiceIncrease " & vbNewLine
      s += "WHERE (WhDocH_ID = @WhDocH_ID) " & vbNewLine
      s += "" & vbNewLine
      s += "DELETE FROM [WhDocHInvoiceIncrease] WHERE (WhDocH_ID = @WhDocH_ID)" & vbNewLine
      s += "" & vbNewLine
      s += "INSERT INTO [WhDocHInvoiceIncrease]" & vbNewLine
      s += "(" & vbNewLine
      s += "WhDocH_ID, InvoiceIncrease_ID, Fix_PercentOrPrice_ID, IncreasePercent, IncreasePrice, RowDesc, UniqueIdentifierValue " & vbNewLine
      s += ")" & vbNewLine
      s += "" & vbNewLine
      s += "SELECT " & vbNewLine
      ' The document id comes from the parameter, not from the temp table, so the temp rows need
      ' no header id of their own.
      s += "@WhDocH_ID, InvoiceIncrease_ID, Fix_PercentOrPrice_ID, IncreasePercent, IncreasePrice, RowDesc, UniqueIdentifierValue" & vbNewLine
      s += "FROM [#WhDocHInvoiceIncrease]" & vbNewLine
      s += "" & vbNewLine

      With cmd
        .Connection = cn_Temp
        ' cn_Temp may carry an open transaction. In that case ADO.NET rejects a command on it that
        ' is not enlisted in that transaction, so tran_ must belong to cn_Temp.
        .Transaction = tran_
        .CommandType = CommandType.Text
        .CommandText = s
        .Parameters.AddWithValue("@WhDocH_ID", WhDocH_ID_)
      End With
      cmd.ExecuteNonQuery()

      ReturnValue = True

    Catch ex As SqlException
      Msg.ErrSql(Msg.GetFarsiException(ex))
    Finally
      cmd = Nothing
    End Try
    Return ReturnValue
  End Function
  ''' <summary>
  ''' Same replace-from-temp pattern as the increase version, applied to WhDocHInvoiceDecrease and
  ''' #WhDocHInvoiceDecrease, with table code 42 in DeletedRecords.
  ''' </summary>
  Private Function Insert_INTO_WhDocHInvoiceDecrease_From_TempWhDocHInvoiceDecrease(ByVal tran_ As SqlClient.SqlTransaction, ByVal WhDocH_ID_ As Long) As Boolean
    Dim ReturnValue As Boolean = False
    Dim cmd As New SqlClient.SqlCommand
    Try

      Dim CurrentFinancialYear As Long = CurrentFinancialYear_.RowID
      Dim s As String
      s = ""
      s += "INSERT INTO DeletedRecords (Fix_PublishTables_ID,DeletedRowID) SELECT 42 , RowID FROM WhDocHInvoiceDecrease " & vbNewLine
      s += "WHERE (WhDocH_ID = @WhDocH_ID) " & vbNewLine
      s += "" & vbNewLine
      s += "DELETE FROM [WhDocHInvoiceDecrease] WHERE (WhDocH_ID = @WhDocH_ID)" & vbNewLine
      s += "" & vbNewLine
      s += "INSERT INTO [WhDocHInvoiceDecrease]" & vbNewLine
      s += "(" & vbNewLine
      s += "WhDocH_ID, InvoiceDecrease_ID, Fix_PercentOrPrice_ID, DecreasePercent, DecreasePrice, RowDesc, UniqueIdentifierValue " & vbNewLine
      s += ")" & vbNewLine
      s += "" & vbNewLine
      s += "SELECT " & vbNewLine
      s += "@WhDocH_ID, InvoiceDecrease_ID, Fix_PercentOrPrice_ID, DecreasePercent, DecreasePrice, RowDesc, UniqueIdentifierValue" & vbNewLine
      s += "FROM [#WhDocHInvoiceDecrease]" & vbNewLine
      s += "" & vbNewLine

      With cmd
        .Connection = cn_Temp
        .Transaction = tran_
        .CommandType = CommandType.Text
        .CommandText = s
        .Parameters.AddWithValue("@WhDocH_ID", WhDocH_ID_)
      End With

      ' A single batch runs the log, delete and insert, so a failure partway leaves the rollback
      ' to the caller holding tran_.
      cmd.ExecuteNonQuery()
      ReturnValue = True
    Catch ex As SqlException
      Msg.ErrSql(Msg.GetFarsiException(ex))
    Finally
      cmd = Nothing
    End Try

    Return ReturnValue
  End Function
#Region "Motaghalebe WhDocHTemp"
  ''' <summary>
  ''' Saves the form's current header as a new WhDocHTemp draft and stores its RowID in
  ''' WhDocHTemp_ID_. Returns False outside insert mode, when a draft already exists, or on any
  ''' failure. Every exception is caught here and only yields False.
  ''' </summary>
  Private Function INSERT_WhDocHTemp() As Boolean

    If FormMode_ <> FrmNewEditModes.Insert_mode Then Return False
    ' A positive WhDocHTemp_ID_ means a draft was already created, so a second header is never
    ' inserted for the same form.
    If Me.WhDocHTemp_ID_ > 0 Then Return False

    '------------------------------------------------------------------------------------
    Dim ReturnValue As Boolean = False
    Dim Run As Boolean = True
    Dim tran As SqlClient.SqlTransaction
    Try
      ' The type defaults to Price and switches to Percent only when the percent box parses above
      ' zero. With "10" it becomes Percent. With "" the default -1 applies, and with "0" the value
      ' is 0, so both stay Price.
      Dim Fix_DiscountType_ID As SR_Common.Enums.Fix_DiscountType = SR_Common.Enums.Fix_DiscountType.Price
      '----------
      '-- check for discount define
      '----------
      If GetNumericValue(Me.txtDiscountPercent.Text, -1) > 0 Then
        Fix_DiscountType_ID = SR_Common.Enums.Fix_DiscountType.Percent
      End If

      ' These two totals come from the grid's total row, the sum over the line items. The
      ' header-level discount and tax come from the text boxes, and both are stored side by side.
      Dim DiscountPrice As Decimal = GetNumericValue(Me.GridEX1.GetTotalRow.Cells("DiscountPrice").Value, 0)
      Dim TaxPrice As Decimal = GetNumericValue(Me.GridEX1.GetTotalRow.Cells("TaxPrice").Value, 0)

      ' The transaction is handed to WhDocHTemp, so its insert joins this transaction on cn_Temp.
      tran = Me.cn_Temp.BeginTransaction
      Dim objTemp As New WhDocHTemp(tran, cn_Temp)
      ' A fresh GUID is written with the row, so the new record can be found again after commit,
      ' since Insert_ returns only a Boolean.
      Dim TempWhDocHUniqueIdentifier As Guid = Functions.Get_UniqueIdentifier()

      '-- table master info
      If Run Then
        If Not objTemp.Insert_(Me.Fix_WhDocType1_ID_, _
                               CType(CInt(Me.cboFix_WhDocType2_ID.SelectedValue), Fix_WhDocType2), _
                               CShort(Me.cboWarehouse_ID.SelectedValue), _
                               Fix_DiscountType_ID, _
                               Me.ucfPerson_ID.ReturnId, _
                               Convert.ToInt64(GetNumericValue(Me.txtDocNo.Text, 0)), _
                               Me.ucFDate.Value, _
                               GetNumericValue(Me.txtDiscountPercent.Text, 0), _
                               GetNumericValue(Me.txtDiscountPrice.Text, 0), _
                               Decimal.Zero, _
                               Me.txtRowDesc.Text, _
                               GetNumericValue(Me.txtTaxPercent.Text, 0), _
                               GetNumericValue(Me.txtTaxPrice.Text, 0), _
                               GetNumericValue(Me.txtTotalPrice.Text, 0), _
                               DiscountPrice, _
                               TaxPrice, _
                               GetNumericValue(Me.txtPayablePrice.Text, 0), _
                               TempWhDocHUniqueIdentifier) Then
          Run = False
        End If
      End If

      '-- commit or rollback
      If Run Then
        tran.Commit()
        ReturnValue = True
        ' The lookup runs after Commit so the committed row is visible. It resolves the new RowID
        ' through the GUID stored above.
        Me.WhDocHTemp_ID_ = Functions.Get_RowID_By_UniqueIdentifierValue("WhDocHTemp", TempWhDocHUniqueIdentifier.ToString)

      Else
        tran.Rollback()
        ReturnValue = False
      End If

    Catch ex As Exception

    Finally
      tran = Nothing
    End Try

    Return ReturnValue

  End Function
  ''' <summary>
  ''' Overwrites the existing draft header WhDocHTemp_ID_ with the form's current values. It uses
  ''' the same discount rule and grid totals as INSERT_WhDocHTemp. Document types and the GUID are
  ''' not passed, so they keep their inserted values. Any exception yields False.
  ''' </summary>
  Private Function UPDATE_WhDocHTemp() As Boolean

    If FormMode_ <> FrmNewEditModes.Insert_mode Then Return False
    ' The guard only rejects -1, the value meaning no draft has been created yet.
    If Me.WhDocHTemp_ID_ = -1 Then Return False

    '------------------------------------------------------------------------------------
    Dim ReturnValue As Boolean = False
    Dim Run As Boolean = True
    Dim tran As SqlClient.SqlTransaction
    Try

      Dim Fix_DiscountType_ID As SR_Common.Enums.Fix_DiscountType = SR_Common.Enums.Fix_DiscountType.Price
      '----------
      '--: check for discount define
      '----------
      If GetNumericValue(Me.txtDiscountPercent.Text, -1) > 0 Then
        Fix_DiscountType_ID = SR_Common.Enums.Fix_DiscountType.Percent
      End If

      Dim DiscountPrice As Decimal = GetNumericValue(Me.GridEX1.GetTotalRow.Cells("DiscountPrice").Value, 0)
      Dim TaxPrice As Decimal = GetNumericValue(Me.GridEX1.GetTotalRow.Cells("TaxPrice").Value, 0)

      tran = Me.cn_Temp.BeginTransaction
      Dim objTemp As New WhDocHTemp(tran, cn_Temp)

      '-- table master info
      If Run Then
        If Not objTemp.Update_(Me.WhDocHTemp_ID_, _
                                CShort(Me.cboWarehouse_ID.SelectedValue), _
                                Fix_DiscountType_ID, _
                                Me.ucfPerson_ID.ReturnId, _
                                    Convert.ToInt64(GetNumericValue(Me.txtDocNo.Text, 0)), _
                                    Me.ucFDate.Value, _
                                    GetNumericValue(Me.txtDiscountPercent.Text, 0), _
                                    GetNumericValue(Me.txtDiscountPrice.Text, 0), _
                                    Me.txtRowDesc.Text, _
                                    GetNumericValue(Me.txtTaxPercent.Text, 0), _
                                    GetNumericValue(Me.txtTaxPrice.Text, 0), _
                                GetNumericValue(Me.txtTotalPrice.Text, 0), _
                                     DiscountPrice, _
                                     TaxPrice, _
                                     GetNumericValue(Me.txtPayablePrice.Text, 0)) Then
          Run = False
        End If
      End If

      '-- commit or rollback
      If Run Then
        tran.Commit()
        ReturnValue = True
      Else
        tran.Rollback()
        ReturnValue = False
      End If

    Catch ex As Exception

    Finally
      tran = Nothing
    End Try

    Return ReturnValue
  End Function
  ''' <summary>
  ''' Re-saves one WhDocDTemp line under the current draft header. It reads the line by
  ''' TempWhDocD_RowID_ and writes the same values back through WhDocDTemp.Update_ inside a
  ''' transaction on cn_Temp, with WhDocHTemp_ID_ as the owner. Any exception yields False.
  ''' </summary>
  Private Function UPDATE_WhDocDTemp(ByVal TempWhDocD_RowID_ As Long) As Boolean

    If FormMode_ <> FrmNewEditModes.Insert_mode Then Return False
    If Me.WhDocHTemp_ID_ = -1 Then Return False
    '------------------------------------------------------------------------------------
    Dim ReturnValue As Boolean = False
    Dim Run As Boolean = True

    Try
      '-- select record by RowID for find it
      Dim dt As DataTable = Select_By_RowID_TempWhDocD(TempWhDocD_RowID_)
      '-- start transaction ...
      Dim tran As SqlClient.SqlTransaction
      ' The row is read before the transaction begins, so the read is not part of the transaction.
      tran = Me.cn_Temp.BeginTransaction

      If Run Then
        ' When no row matches, nothing is updated, Run stays True and the empty transaction
        ' commits, so the method still returns True.
        If dt.Rows.Count > 0 Then
          Dim obj As New WhDocDTemp(tran, cn_Temp)
          ' Missing or non-numeric columns become -1, and a null RowDesc becomes an empty string.
          ' Those sentinels are written back as they are.
          If Not obj.Update_(Me.WhDocHTemp_ID_, _
                                 TempWhDocD_RowID_, _
                                 CLng(GetNumericValue(dt.Rows(0).Item("Good_ID"), -1)), _
                                 (GetNumericValue(dt.Rows(0).Item("MeasureUnit_ID"), -1)), _
                                 (GetNumericValue(dt.Rows(0).Item("Main_MeasureUnit_ID"), -1)), _
                                 Convert.ToInt32(GetNumericValue(dt.Rows(0).Item("Fix_DiscountType_ID"), -1)), _
                                 GetNumericValue(dt.Rows(0).Item("Quantity"), -1), _
                                 GetNumericValue(dt.Rows(0).Item("CalculatedQuantity"), -1), _
                                 GetNumericValue(dt.Rows(0).Item("UnitPrice"), -1), _
                                 GetNumericValue(dt.Rows(0).Item("TotalPrice"), -1), _
                                 GetNumericValue(dt.Rows(0).Item("DiscountPercent"), -1), _
                                 GetNumericValue(dt.Rows(0).Item("DiscountPrice"), -1), _
                                 GetNumericValue(dt.Rows(0).Item("PurchaseUnitPrice"), -1), _
                                 GetNumericValue(dt.Rows(0).Item("PurchaseTotalPrice"), -1), _
                                 GetNumericValue(dt.Rows(0).Item("TaxPercent"), -1), _
                                 GetNumericValue(dt.Rows(0).Item("TaxPrice"), -1), _
                                     GetStringValue(dt.Rows(0).Item("RowDesc"), ""), _
                               CDec(GetNumericValue(dt.Rows(0).Item("SaleUnitPrice"), -1)), _
                                 CDec(GetNumericValue(dt.Rows(0).Item("QuantityInUnitPrice"), -1)) _
                                 ) Then
            Run = False
          End If

        End If
      Else
        Run = False
      End If

      '-- commit or rollback
      If Run Then
        tran.Commit()
        ReturnValue = True
      Else
        tran.Rollback()
        ReturnValue = False
      End If
    Catch ex As Exception

    Finally

    End Try
    Return ReturnValue
  End Function

#End Region


#Region "Load info"

  ''' <summary>
  ''' Loads the saved draft header into the form's controls, then refills #WhDocD with the draft's
  ''' lines. It does nothing outside insert mode or while WhDocHTemp_ID_ is -1.
  ''' </summary>
  Private Sub SHOW_INFO_WhDocHTemp()

    If FormMode_ <> FrmNewEditModes.Insert_mode Then Exit Sub
    If Me.WhDocHTemp_ID_ = -1 Then Exit Sub


    Dim obj As New WhDocHTemp
    Dim dt As New DataTable
    dt = obj.Select_By_RowID(Me.WhDocHTemp_ID_)

    If dt.Rows.Count > 0 Then
      '-- table master info

      Me.txtRowDesc.Text = GetStringValue(dt.Rows(0).Item("RowDesc"), "")
      ' A missing person becomes -1 before it is assigned to the selector.
      Me.ucfPerson_ID.ID = Convert.ToDouble(GetNumericValue(dt.Rows(0).Item("Person_ID"), -1))

      ' Amounts are shown rounded with thousands separators. 1234567.8 displays as "1,234,568",
      ' and a null displays as "0".
      Me.txtTotalPrice.Text = GetNumericValue(dt.Rows(0).Item("TotalPrice"), 0).ToString("#,##0")
      ' Percent fields are copied as raw strings, so a null leaves the box empty. An empty box
      ' then counts as "not percent" under the discount-type rule in INSERT_WhDocHTemp.
      Me.txtDiscountPercent.Text = GetStringValue(dt.Rows(0).Item("DiscountPercent"), "")
      Me.txtDiscountPrice.Text = GetNumericValue(dt.Rows(0).Item("DiscountPrice"), 0).ToString("#,##0")
      Me.txtTaxPercent.Text = GetStringValue(dt.Rows(0).Item("TaxPercent"), "")
      Me.txtTaxPrice.Text = GetNumericValue(dt.Rows(0).Item("TaxPrice"), 0).ToString("#,##0")
      Me.txtPayablePrice.Text = GetNumericValue(dt.Rows(0).Item("PayablePrice"), 0).ToString("#,##0")
      Me.cboWarehouse_ID.SelectedValue = GetNumericValue(dt.Rows(0).Item("Warehouse_ID"), -1)

    End If
    dt.Dispose()
    obj = Nothing

    ' The lines are copied even when no header row was found. In that case #WhDocD is simply
    ' emptied.
    Insert_INTO_TempWhDocD_From_WhDocDTemp()

  End Sub
#End Region

#Region "Insert & Update WhDocD"
  ''' <summary>
  ''' Replaces #WhDocD with the WhDocDTemp lines of draft WhDocHTemp_ID_, so the grid can work from
  ''' the session table. It follows the same error handling as the other temp-table copies.
  ''' </summary>
  Private Function Insert_INTO_TempWhDocD_From_WhDocDTemp() As Boolean
    Dim ReturnValue As Boolean = False
    Dim cmd As New SqlClient.SqlCommand
    Try

      Dim s As String
      s = ""
      ' Reads uncommitted data, then clears the session table before copying, so only this draft's
      ' lines remain.
      s += " SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED; " & vbNewLine
      s += "DELETE FROM [#WhDocD]; " & vbNewLine
      s += "" & vbNewLine
      s += "INSERT INTO [#WhDocD]" & vbNewLine
      s += "(" & vbNewLine
      s += "Good_ID,MeasureUnit_ID,Main_MeasureUnit_ID,Fix_DiscountType_ID," & vbNewLine
      s += "Quantity,CalculatedQuantity," & vbNewLine
      s += "UnitPrice,TotalPrice,QuantityInUnitPrice,DiscountPercent,DiscountPrice," & vbNewLine
      s += "PurchaseUnitPrice,PurchaseTotalPrice,TaxPercent,TaxPrice,RowDesc,SaleUnitPrice" & vbNewLine
      s += ")" & vbNewLine
      s += "SELECT " & vbNewLine
      s += "A.Good_ID,A.MeasureUnit_ID,A.Main_MeasureUnit_ID,A.Fix_DiscountType_ID," & vbNewLine
      s += "A.Quantity,A.CalculatedQuantity," & vbNewLine
      s += "A.UnitPrice,A.TotalPrice,A.QuantityInUnitPrice,A.DiscountPercent,A.DiscountPrice," & vbNewLine
      s += "A.PurchaseUnitPrice,A.PurchaseTotalPrice,A.TaxPercent,A.TaxPrice,A.RowDesc,A.SaleUnitPrice" & vbNewLine
      s += "FROM [WhDocDTemp] A" & vbNewLine
      s += "WHERE (A.WhDocHTemp_ID = @WhDocHTemp_ID)" & vbNewLine
      s += "" & vbNewLine

      With cmd
        .Connection = cn_Temp
        .CommandType = CommandType.Text
        .CommandText = s
        .Parameters.AddWithValue("@WhDocHTemp_ID", WhDocHTemp_ID_)
      End With
      cmd.ExecuteNonQuery()

      ReturnValue = True

    Catch ex As SqlException
      Msg.ErrSql(Msg.GetFarsiException(ex))
    Finally
      cmd = Nothing
    End Try
    Return ReturnValue
  End Function
#End Region

#Region "Settings"

  ''' <summary>
  ''' Applies saved UI preferences, picks default values for a new document, and loads the user's
  ''' saved grid layout. Any exception is logged to LastErrorDesc_ and the error log. The remaining
  ''' settings after the failing line are then skipped.
  ''' </summary>
  Private Sub LoadSettings()
    Try

      'setttings
      Me.chkGridEX_AlternatingColorsEnabled.Checked = Settings_FrmNewWhDoc.Default.GridEX_AlternatingColorsEnabled
      ' The settings checkbox and color picker mirror the stored values that are applied to
      ' GridEX1 next, so the settings panel starts in sync with the grid.
      Me.ColorPicker_GridEX_AlternatingBackColor.SelectedColor = Settings_FrmNewWhDoc.Default.GridEX_AlternatingBackColor

      Me.GridEX1.AlternatingColors = Settings_FrmNewWhDoc.Default.GridEX_AlternatingColorsEnabled
      Me.GridEX1.AlternatingRowFormatStyle.BackColor = Settings_FrmNewWhDoc.Default.GridEX_AlternatingBackColor

      ' The good-selector grid reads the application-wide My.Settings, not the form's own settings
      ' class.
      Me.Uc_GoodSelector1.GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
      Me.Uc_GoodSelector1.GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
      ClsGeneral.SetDatagridviewStyle(Me.GridEX1)
      ClsGeneral.SetDatagridviewStyle(Me.Uc_GoodSelector1.GridEX1)

      ' A default customer is chosen only for a new sell invoice. Editing an existing document
      ' keeps its stored person.
      If Me.FormMode_ = FrmNewEditModes.Insert_mode Then
        Select Case Me.cboFix_WhDocType2_ID.SelectedValue
          Case SR_Common.Enums.Fix_WhDocType2.SellInvoice

            '-- set from settings
            Me.ucfPerson_ID.ID = Settings_FrmNewWhDoc.Default.Person_ID_FactorForosh
            ' The person saved with the form is used first. The user's configured default replaces
            ' it only when that option is enabled, the default is not -1, and it differs from the
            ' value already set.
            If SR_Common.PublicVariables.AppUserSettings_.IsDefaultPerson_ID_FactorForosh Then
              If Me.ucfPerson_ID.ReturnId <> SR_Common.PublicVariables.AppUserSettings_.DefaultPerson_ID_FactorForosh And _
                                              SR_Common.PublicVariables.AppUserSettings_.DefaultPerson_ID_FactorForosh <> -1 Then
                Me.ucfPerson_ID.ID = SR_Common.PublicVariables.AppUserSettings_.DefaultPerson_ID_FactorForosh
              End If
            End If


        End Select
      End If

      Me.Set_WhDocType2_Picture()

      Me.Size = Settings_FrmNewWhDoc.Default.FormSize
      Me.txtPayablePrice.Font = Settings_FrmNewWhDoc.Default.txtPayablePriceFont
      Me.chkPayablePrice.Checked = Settings_FrmNewWhDoc.Default.SavePayablePriceUntilNewInvoice
      Me.chkDefaultColorInPurchaseInvoice.Checked = Settings_FrmNewWhDoc.Default.chkDefaultColorInPurchaseInvoice

      ' The toolbar and its buttons switch to the VS2005 style only for purchase invoices, and
      ' only when that preference is enabled, which makes purchase documents visually distinct.
      If Me.cboFix_WhDocType2_ID.SelectedValue = SR_Common.Enums.Fix_WhDocType2.PurchaseInvoice Then  'Buy
        If Settings_FrmNewWhDoc.Default.chkDefaultColorInPurchaseInvoice Then
          Me.PanelToolBar.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
          Me.btnSettings.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
          Me.btnDelete.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
          Me.btnSelectAll.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        End If
      End If

      Me.Uc_KalaShortKey1.Set_LabelsFontFromSettings()

      '--load Gridex Structure
      Dim grdKey As String = ""
      ' The layout key combines form name, user RowID and the selected document type. For a user
      ' with RowID 5 and a selected value of 3 on a form named FrmNewWhDoc, the key is
      ' "FrmNewWhDoc53", so each user keeps a separate layout per document type.
      grdKey = Me.Name + CurrentUserInfo_.RowID.ToString + Me.cboFix_WhDocType2_ID.SelectedValue.ToString
      ' The column structure is loaded before the grid properties, both under the same key and
      ' read through the main connection string.
      AmirLibrary.JanusGridEX.GridStructure_From_DataBase(SR_Common.PublicVariables.CnString, grdKey, Me.GridEX1)
      AmirLibrary.JanusGridEX.GridProperties_From_DataBase(SR_Common.PublicVariables.CnString, grdKey, GridEX1)

    Catch ex As Exception
      ' The legacy Err object is read here. Its description is kept for later display and is
      ' written to the log together with the error number and location.
      LastErrorDesc_ = Err.Description
      SR_Common.ErrorLog.WriteLog(Err.Number.ToString(),
                        "ValroBex\Public Class FrmNewWhDoc\Private Sub LoadSettings()",
                        Err.Description)

    End Try
  End Sub

#End Region

End Class
