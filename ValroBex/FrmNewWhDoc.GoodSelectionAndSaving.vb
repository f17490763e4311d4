' Ties the good-picking controls and the save command of the warehouse document form together.
' Picking a good by type, warehouse, selector or shortcut key puts its barcode into
' txtSearchBarcode and sends an Enter keystroke. SaveData is the one save path: it validates, then
' inserts or updates depending on FormMode_, offers the per-type settlement dialogs, prints, and
' either closes or clears the form before refreshing a visible parent FrmSelectWhDoc grid. When a
' settlement dialog reports IsReturn, Open_CurrentInvoiceInEditMode reopens the saved document in
' a new edit-mode instance of this form, and this one is closed. The shared Saving_ flag stops a
' second save from starting while one is running.
Imports System.Data.SqlClient
Imports SR_Common.Enums
Imports SR_Common

Partial Public Class FrmNewWhDoc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passes the chosen good type to the selector so it can filter by it. If SelectedValue cannot
    ''' be converted to Fix_GoodType, for example while the combo is still being bound, the
    ''' exception is swallowed and the selector keeps its previous type.
    ''' </summary>
    Private Sub cboFix_GoodType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFix_GoodType.SelectedIndexChanged
        Try
            Uc_GoodSelector1.Fix_GoodType_ID = CType(CType(cboFix_GoodType, Windows.Forms.ListControl).SelectedValue, SR_Common.Enums.Fix_GoodType)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Copies the barcode the selector returned into the search box, then sends Enter. No focus is
    ''' set here, so the keystroke reaches whatever control is active when SendKeys runs. Any
    ''' SendKeys failure is ignored and the barcode stays in the box.
    ''' </summary>
    Private Sub Uc_GoodSelector1_AfterKalaSelecte() Handles Uc_GoodSelector1.AfterKalaSelecte
        txtSearchBarcode.Text = Uc_GoodSelector1.ReturnBarCode
        Try
            Windows.Forms.SendKeys.Send("{Enter}")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Focus must move to the search box before the text is set and Enter is sent. Otherwise the
    ''' synthetic Enter would land on the shortcut control instead of the barcode box.
    ''' </summary>
    Private Sub Uc_KalaShortKey1_On_Select(ByVal KalaBarCode_ As String) Handles Uc_KalaShortKey1.On_Select
        txtSearchBarcode.Focus()
        txtSearchBarcode.Text = KalaBarCode_
        Try
            Windows.Forms.SendKeys.Send("{ENTER}")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Opens the increase dialog modally and gives it this form through CalledForm_. Execution only
    ''' continues here after the dialog closes.
    ''' </summary>
    Private Sub btnWhDocHInvoiceIncrease_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWhDocHInvoiceIncrease.Click
        With New FrmNewWhDocHInvoiceIncrease
            .CalledForm_FrmNewWhDoc_ = Me
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Works like the increase button but opens the decrease dialog, again modally and with this
    ''' form as CalledForm_.
    ''' </summary>
    Private Sub btnWhDocHInvoiceDecrease_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWhDocHInvoiceDecrease.Click
        With New FrmNewWhDocHInvoiceDecrease
            .CalledForm_FrmNewWhDoc_ = Me
            .ShowDialog()
        End With
    End Sub

    ''' <summary>
    ''' Keeps the selector's warehouse in step with the combo. GetNumericValue gets -1 as its
    ''' fallback argument for a SelectedValue that is not numeric. Any exception is swallowed, and
    ''' the selector keeps its earlier warehouse.
    ''' </summary>
    Private Sub cboWarehouse_ID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWarehouse_ID.SelectedIndexChanged
        Try
            Uc_GoodSelector1.Warehouse_ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(CType(cboWarehouse_ID, Windows.Forms.ListControl).SelectedValue, -1)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' IsCloseAfterSave_ decides between closing and clearing after a successful save. IsPrint_
    ''' prints straight away with the report chosen in cboDefaultFix_Reports_ID. ShowPrintForm_ also
    ''' opens FrmPrintInvoice; if both print flags are set, the direct print runs first.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean, ByVal IsPrint_ As Boolean, Optional ByVal ShowPrintForm_ As Boolean = False)
        ' This is a re-entrancy guard: a second call made while a save is running returns at once.
        ' The check comes before the Try, so such an early exit never touches the flag.
        If Saving_ Then Exit Sub
        Try
            ' The flag is set inside the Try. Every later exit uses Exit Try or an exception that
            ' gets swallowed, so control always reaches the reset after End Try.
            Saving_ = True
            ' A failed validation saves nothing and leaves the form as it was, neither closed nor
            ' cleared.
            If Not Validating_() Then Exit Try

            ' Only New and Edit modes save anything. With any other FormMode_ value no insert or
            ' update happens, but the code still falls through to the close-or-clear step and the
            ' parent refresh below.
            If FormMode_ = Enums.FrmNewEditModes.Mode_New Then 'NEW MODE
                ' Every step after a successful insert uses LastInserted_RowID_In_NewMode_ as the
                ' document id, so it must hold the id of the row just inserted.
                If INSERT_() Then

                    ' For each of the four document types, up to three follow-up dialogs run in a
                    ' fixed order: settle, card-reader settle, then cheque. Each one is gated by
                    ' its own user setting. A type not listed here gets no dialog and goes
                    ' straight to printing.
                    Select Case Fix_WhDocType2_
                        Case Enums.Fix_WhDocType2.Purchase

                            ' Each dialog gets this form and the new document id and is shown
                            ' modally. The code reads its IsReturn property only after the dialog
                            ' has closed.
                            If PublicVariables.AppUserSettings_.ShowSettleFormAfterPurchase Then

                                With New FrmEditWhDocH_1
                                    .CalledForm_ = Me
                                    .RowID_ = LastInserted_RowID_In_NewMode_
                                    .ShowDialog()

                                    ' When IsReturn is set, the saved document is reopened in a
                                    ' new edit-mode form, this form closes, and Exit Try skips the
                                    ' rest. That means no later dialog, no printing, no
                                    ' close-or-clear and no parent refresh. Saving_ is still reset
                                    ' after End Try.
                                    If .IsReturn Then
                                        Open_CurrentInvoiceInEditMode(LastInserted_RowID_In_NewMode_)
                                        ' The new edit form is shown non-modally before this form
                                        ' closes, so both steps run in this order without waiting
                                        ' on the new form.
                                        Close()
                                        Exit Try
                                    End If
                                End With
                            End If

                            ' This step only runs when the settle dialog above was not shown or
                            ' did not set IsReturn.
                            If PublicVariables.AppUserSettings_.ShowSettleWithCardReaderFormAfterPurchase Then

                                With New FrmEditWhDocH_3
                                    .CalledForm_ = Me
                                    .RowID_ = LastInserted_RowID_In_NewMode_
                                    .ShowDialog()

                                    If .IsReturn Then
                                        Open_CurrentInvoiceInEditMode(LastInserted_RowID_In_NewMode_)
                                        Close()
                                        Exit Try
                                    End If
                                End With
                            End If

                            ' The cheque dialog comes last; it is reached only if neither earlier
                            ' dialog returned.
                            If PublicVariables.AppUserSettings_.ShowChequeFormAfterPurchase Then

                                With New FrmEditWhDocH_2
                                    .CalledForm_ = Me
                                    .RowID_ = LastInserted_RowID_In_NewMode_
                                    .ShowDialog()

                                    If .IsReturn Then
                                        Open_CurrentInvoiceInEditMode(LastInserted_RowID_In_NewMode_)
                                        Close()
                                        Exit Try
                                    End If
                                End With
                            End If

                        ' Sale documents follow the same three-dialog sequence, gated by the
                        ' sale-specific settings.
                        Case Enums.Fix_WhDocType2.Sale

                            If PublicVariables.AppUserSettings_.ShowSettleFormAfterSale Then

                                With New FrmEditWhDocH_1
                                    .CalledForm_ = Me
                                    .RowID_ = LastInserted_RowID_In_NewMode_
                                    .ShowDialog()

                                    If .IsReturn Then
                                        Open_CurrentInvoiceInEditMode(LastInserted_RowID_In_NewMode_)
                                        Close()
                                        Exit Try
                                    End If
                                End With
                            End If

                            If PublicVariables.AppUserSettings_.ShowSettleWithCardReaderFormAfterSale Then

                                With New FrmEditWhDocH_3
                                    .CalledForm_ = Me
                                    .RowID_ = LastInserted_RowID_In_NewMode_
                                    .ShowDialog()

                                    If .IsReturn Then
                                        Open_CurrentInvoiceInEditMode(LastInserted_RowID_In_NewMode_)
                                        Close()
                                        Exit Try
                                    End If
                                End With
                            End If

                            If PublicVariables.AppUserSettings_.ShowChequeFormAfterSale Then

                                With New FrmEditWhDocH_2
                                    .CalledForm_ = Me
                                    .RowID_ = LastInserted_RowID_In_NewMode_
                                    .ShowDialog()

                                    If .IsReturn Then
                                        Open_CurrentInvoiceInEditMode(LastInserted_RowID_In_NewMode_)
                                        Close()
                                        Exit Try
                                    End If
                                End With
                            End If

                        ' Purchase returns follow the same sequence, gated by their own three
                        ' settings.
                        Case Enums.Fix_WhDocType2.PurchaseReturn

                            If PublicVariables.AppUserSettings_.ShowSettleFormAfterPurchaseReturn Then

                                With New FrmEditWhDocH_1
                                    .CalledForm_ = Me
                                    .RowID_ = LastInserted_RowID_In_NewMode_
                                    .ShowDialog()

                                    If .IsReturn Then
                                        Open_CurrentInvoiceInEditMode(LastInserted_RowID_In_NewMode_)
                                        Close()
                                        Exit Try
                                    End If
                                End With
                            End If

                            If PublicVariables.AppUserSettings_.ShowSettleWithCardReaderFormAfterPurchaseReturn Then

                                With New FrmEditWhDocH_3
                                    .CalledForm_ = Me
                                    .RowID_ = LastInserted_RowID_In_NewMode_
                                    .ShowDialog()

                                    If .IsReturn Then
                                        Open_CurrentInvoiceInEditMode(LastInserted_RowID_In_NewMode_)
                                        Close()
                                        Exit Try
                                    End If
                                End With
                            End If

                            If PublicVariables.AppUserSettings_.ShowChequeFormAfterPurchaseReturn Then

                                With New FrmEditWhDocH_2
                                    .CalledForm_ = Me
                                    .RowID_ = LastInserted_RowID_In_NewMode_
                                    .ShowDialog()

                                    If .IsReturn Then
                                        Open_CurrentInvoiceInEditMode(LastInserted_RowID_In_NewMode_)
                                        Close()
                                        Exit Try
                                    End If
                                End With
                            End If

                        ' Sale returns follow the same sequence, gated by the sale-return
                        ' settings.
                        Case Enums.Fix_WhDocType2.SaleReturn

                            If PublicVariables.AppUserSettings_.ShowSettleFormAfterSaleReturn Then

                                With New FrmEditWhDocH_1
                                    .CalledForm_ = Me
                                    .RowID_ = LastInserted_RowID_In_NewMode_
                                    .ShowDialog()

                                    If .IsReturn Then
                                        Open_CurrentInvoiceInEditMode(LastInserted_RowID_In_NewMode_)
                                        Close()
                                        Exit Try
                                    End If
                                End With
                            End If

                            If PublicVariables.AppUserSettings_.ShowSettleWithCardReaderFormAfterSaleReturn Then

                                With New FrmEditWhDocH_3
                                    .CalledForm_ = Me
                                    .RowID_ = LastInserted_RowID_In_NewMode_
                                    .ShowDialog()

                                    If .IsReturn Then
                                        Open_CurrentInvoiceInEditMode(LastInserted_RowID_In_NewMode_)
                                        Close()
                                        Exit Try
                                    End If
                                End With
                            End If

                            If PublicVariables.AppUserSettings_.ShowChequeFormAfterSaleReturn Then

                                With New FrmEditWhDocH_2
                                    .CalledForm_ = Me
                                    .RowID_ = LastInserted_RowID_In_NewMode_
                                    .ShowDialog()

                                    If .IsReturn Then
                                        Open_CurrentInvoiceInEditMode(LastInserted_RowID_In_NewMode_)
                                        Close()
                                        Exit Try
                                    End If
                                End With
                            End If
                    End Select

                    ' Printing is reached only when no follow-up dialog returned. The report kind
                    ' is cast directly from the report combo's SelectedValue.
                    If IsPrint_ Then

                        General.Fix_Reports.Print_WhDoc(LastInserted_RowID_In_NewMode_, CType(CType(cboDefaultFix_Reports_ID, Windows.Forms.ListControl).SelectedValue, General.Fix_Reports.FixedReports), "")

                    End If
                    ' This check does not depend on IsPrint_, so a caller can ask for the print
                    ' form without a direct print, or for both.
                    If ShowPrintForm_ Then
                        With New FrmPrintInvoice
                            .RowID_ = LastInserted_RowID_In_NewMode_
                            .ShowDialog()
                        End With
                    End If
                Else
                    ' A failed insert skips close, clear and parent refresh, so the user's entries
                    ' remain on screen.
                    Exit Try
                End If

            ElseIf FormMode_ = Enums.FrmNewEditModes.Mode_Edit Then 'EDIT MODE
                ' In edit mode the document's own RowID_ stands in for the inserted id everywhere
                ' below. Apart from that, the steps mirror the new-mode branch.
                If UPDATE_() Then

                    Select Case Fix_WhDocType2_
                        ' These are the same per-type dialog rules as in new mode, including the
                        ' early return on IsReturn.
                        Case Enums.Fix_WhDocType2.Purchase

                            If PublicVariables.AppUserSettings_.ShowSettleFormAfterPurchase Then

                                With New FrmEditWhDocH_1
                                    .CalledForm_ = Me
                                    .RowID_ = RowID_
                                    .ShowDialog()

                                    If .IsReturn Then
                                        Open_CurrentInvoiceInEditMode(RowID_)
                                        Close()
                                        Exit Try
                                    End If
                                End With
                            End If

                            If PublicVariables.AppUserSettings_.ShowSettleWithCardReaderFormAfterPurchase Then

                                With New FrmEditWhDocH_3
                                    .CalledForm_ = Me
                                    .RowID_ = RowID_
                                    .ShowDialog()

                                    If .IsReturn Then
                                        Open_CurrentInvoiceInEditMode(RowID_)
                                        Close()
                                        Exit Try
                                    End If
                                End With
                            End If

                            If PublicVariables.AppUserSettings_.ShowChequeFormAfterPurchase Then

                                With New FrmEditWhDocH_2
                                    .CalledForm_ = Me
                                    .RowID_ = RowID_
                                    .ShowDialog()

                                    If .IsReturn Then
                                        Open_CurrentInvoiceInEditMode(RowID_)
                                        Close()
                                        Exit Try
                                    End If
                                End With
                            End If

                        Case Enums.Fix_WhDocType2.Sale

                            If PublicVariables.AppUserSettings_.ShowSettleFormAfterSale Then

                                With New FrmEditWhDocH_1
                                    .CalledForm_ = Me
                                    .RowID_ = RowID_
                                    .ShowDialog()

                                    If .IsReturn Then
                                        Open_CurrentInvoiceInEditMode(RowID_)
                                        Close()
                                        Exit Try
                                    End If
                                End With
                            End If

                            If PublicVariables.AppUserSettings_.ShowSettleWithCardReaderFormAfterSale Then

                                With New FrmEditWhDocH_3
                                    .CalledForm_ = Me
                                    .RowID_ = RowID_
                                    .ShowDialog()

                                    If .IsReturn Then
                                        Open_CurrentInvoiceInEditMode(RowID_)
                                        Close()
                                        Exit Try
                                    End If
                                End With
                            End If

                            If PublicVariables.AppUserSettings_.ShowChequeFormAfterSale Then

                                With New FrmEditWhDocH_2
                                    .CalledForm_ = Me
                                    .RowID_ = RowID_
                                    .ShowDialog()

                                    If .IsReturn Then
                                        Open_CurrentInvoiceInEditMode(RowID_)
                                        Close()
                                        Exit Try
                                    End If
                                End With
                            End If

                        Case Enums.Fix_WhDocType2.PurchaseReturn

                            If PublicVariables.AppUserSettings_.ShowSettleFormAfterPurchaseReturn Then

                                With New FrmEditWhDocH_1
                                    .CalledForm_ = Me
                                    .RowID_ = RowID_
                                    .ShowDialog()

                                    If .IsReturn Then
                                        Open_CurrentInvoiceInEditMode(RowID_)
                                        Close()
                                        Exit Try
                                    End If
                                End With
                            End If

                            If PublicVariables.AppUserSettings_.ShowSettleWithCardReaderFormAfterPurchaseReturn Then

                                With New FrmEditWhDocH_3
                                    .CalledForm_ = Me
                                    .RowID_ = RowID_
                                    .ShowDialog()

                                    If .IsReturn Then
                                        Open_CurrentInvoiceInEditMode(RowID_)
                                        Close()
                                        Exit Try
                                    End If
                                End With
                            End If

                            If PublicVariables.AppUserSettings_.ShowChequeFormAfterPurchaseReturn Then

                                With New FrmEditWhDocH_2
                                    .CalledForm_ = Me
                                    .RowID_ = RowID_
                                    .ShowDialog()

                                    If .IsReturn Then
                                        Open_CurrentInvoiceInEditMode(RowID_)
                                        Close()
                                        Exit Try
                                    End If
                                End With
                            End If

                        Case Enums.Fix_WhDocType2.SaleReturn

                            If PublicVariables.AppUserSettings_.ShowSettleFormAfterSaleReturn Then

                                With New FrmEditWhDocH_1
                                    .CalledForm_ = Me
                                    .RowID_ = RowID_
                                    .ShowDialog()

                                    If .IsReturn Then
                                        Open_CurrentInvoiceInEditMode(RowID_)
                                        Close()
                                        Exit Try
                                    End If
                                End With
                            End If

                            If PublicVariables.AppUserSettings_.ShowSettleWithCardReaderFormAfterSaleReturn Then

                                With New FrmEditWhDocH_3
                                    .CalledForm_ = Me
                                    .RowID_ = RowID_
                                    .ShowDialog()

                                    If .IsReturn Then
                                        Open_CurrentInvoiceInEditMode(RowID_)
                                        Close()
                                        Exit Try
                                    End If
                                End With
                            End If

                            If PublicVariables.AppUserSettings_.ShowChequeFormAfterSaleReturn Then

                                With New FrmEditWhDocH_2
                                    .CalledForm_ = Me
                                    .RowID_ = RowID_
                                    .ShowDialog()

                                    If .IsReturn Then
                                        Open_CurrentInvoiceInEditMode(RowID_)
                                        Close()
                                        Exit Try
                                    End If
                                End With
                            End If
                    End Select

                    ' This prints the edited document with the same report combo and the same
                    ' third argument as in new mode.
                    If IsPrint_ Then

                        General.Fix_Reports.Print_WhDoc(RowID_, CType(CType(cboDefaultFix_Reports_ID, Windows.Forms.ListControl).SelectedValue, General.Fix_Reports.FixedReports), "")

                    End If
                    If ShowPrintForm_ Then
                        With New FrmPrintInvoice
                            .RowID_ = RowID_
                            .ShowDialog()
                        End With
                    End If
                Else
                    ' As with a failed insert, a failed update leaves the form open and uncleared.
                    Exit Try
                End If
            End If
            ' Me.Close does not end this method, so the parent refresh below still runs after the
            ' form has closed.
            If IsCloseAfterSave_ Then
                Me.Close()
            Else
                ' Keeping the form open means calling CLEAR_DATA_ so it is ready for the next
                ' document.
                CLEAR_DATA_()
            End If

            'refresh parent form results
            If Not IsNothing(CalledForm_) AndAlso TypeOf (CalledForm_) Is FrmSelectWhDoc Then
                ' The cast is checked first: the refresh only happens when CalledForm_ is set and
                ' is a FrmSelectWhDoc.
                Dim x As FrmSelectWhDoc = CalledForm_
                ' A hidden parent is left alone; its grid is reloaded only while it is visible.
                If x.Visible Then
                    x.Fill_Grid()
                    ' Fill_Grid reloads the rows, so in edit mode the code searches the RowID
                    ' column for this document's id to bring the cursor back to the edited row.
                    ' New documents are not searched for.
                    If FormMode_ = Enums.FrmNewEditModes.Mode_Edit Then
                        x.GridEX1.Find(x.GridEX1.CurrentTable.Columns.Item("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, RowID_, -1, 1)
                    End If
                End If
            End If

        Catch ex As Exception

        End Try
        ' The flag is cleared on every path out of the Try, whether the save succeeded, failed
        ' validation or threw. A later save can then start.
        Saving_ = False
    End Sub

    ''' <summary>
    ''' Opens the document with id WhDocH_ID_ in a new instance of this form in edit mode. A
    ''' negative id, such as a -1 fallback, opens nothing.
    ''' </summary>
    Private Sub Open_CurrentInvoiceInEditMode(ByVal WhDocH_ID_ As Long)
        Try
            If WhDocH_ID_ < 0 Then Exit Sub
            ' This local variable shadows the RowID_ field inside this method; the new form's
            ' RowID_ comes from WhDocH_ID_ instead. If reading the current grid row throws, the
            ' catch below logs the error and no form is opened.
            Dim RowID_ As Int64 = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells.Item("RowID").Value, -1)
            Dim x As New FrmNewWhDoc
            With x
                .CalledForm_ = Me
                .FormMode_ = Enums.FrmNewEditModes.Mode_Edit
                ' The new form takes this form's first document type and the type shown in
                ' cboFix_WhDocType2_ID, so it opens with the same classification.
                .Fix_WhDocType1_ID_ = Fix_WhDocType1_ID_
                .Fix_WhDocType2_ = CType(CType(cboFix_WhDocType2_ID, Windows.Forms.ListControl).SelectedValue, Enums.Fix_WhDocType2)
                .RowID_ = WhDocH_ID_

                ' View mode 1 makes the form an MDI child of FrmMain. Mode 0, or any value other
                ' than 0 and 1, leaves it as a standalone window.
                Select Case My.Settings.AppFormsViewMode
                    Case 0
                    Case 1
                        .MdiParent = FrmMain
                End Select

                ' Show is non-modal, so this method returns right away. The caller in SaveData can
                ' then close the current form.
                .Show()
                .Focus()
            End With

        Catch ex As Exception
            ' Errors are not shown to the user here. The description is kept in LastErrorDesc_ and
            ' written to the error log together with a fixed location string.
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmNewWhDoc\Sub Open_CurrentInvoiceInEditMode()", Err.Description)
        End Try

    End Sub
End Class
