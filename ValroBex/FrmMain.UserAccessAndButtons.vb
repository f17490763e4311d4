' Shows or hides the main form's menu items and toolbar buttons according to numeric access codes,
' and sends each toolbar button click to the handler of its matching menu item. SetUserAccess asks
' IsAccess for one code per control and assigns the Boolean result to that control's Visible
' property. A menu item and its button always share a code, so they appear or disappear together.
' Assignments run top to bottom, so a later code for the same control overrides an earlier one. If
' an exception occurs, the remaining assignments are skipped and the error is logged rather than
' rethrown.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports SR_DatabaseLayer.Salesroom
Imports SR_DatabaseLayer.SalesroomSystem
Imports SR_Common
Imports Janus.Windows.GridEX


Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

#Region " After Please Remove It "

    ''' <summary>
    ''' Calls IsAccess once per control, even when a menu item and its button check the same code,
    ''' so each pair costs two lookups. Codes are grouped in blocks starting at 1001, 2001, 3001,
    ''' 4001 and 5014. Each control keeps whatever Visible value it had before until its own line
    ''' runs.
    ''' </summary>
    Private Sub SetUserAccess()
        Try
            ' Codes 1001 to 1008 are assigned to the top-level base-information groups, security
            ' and settings. Their child items below are checked against their own codes, so a
            ' child's Visible value is set independently of its group's value.
            mnuPerson_BaseInfo.Visible = IsAccess(1001, False)
            mnuGoods_BaseInfo.Visible = IsAccess(1002, False)
            mnuInvoices_BaseInfo.Visible = IsAccess(1003, False)
            mnuBank_BaseInfo.Visible = IsAccess(1004, False)
            mnuMali_BaseInfo.Visible = IsAccess(1005, False)
            mnuAnbar_BaseInfo.Visible = IsAccess(1006, False)
            mnuSecurity.Visible = IsAccess(1007, False)
            mnuSettings.Visible = IsAccess(1008, False)

            ' From here, most entries come in pairs: a menu item and a toolbar button with the
            ' same code. For example, a user who passes code 1009 sees both mnuPerson and
            ' btnPerson, and a user who fails it sees neither.
            mnuPerson.Visible = IsAccess(1009, False)
            btnPerson.Visible = IsAccess(1009, False)
            mnuPersonCategory.Visible = IsAccess(1010, False)
            btnPersonCategory.Visible = IsAccess(1010, False)
            ' mnuSelectDiscountGroupPerson has no toolbar counterpart, so code 1011 affects only
            ' this menu item. The same holds for the menu-only entries in the goods block, codes
            ' 1016 to 1022.
            mnuSelectDiscountGroupPerson.Visible = IsAccess(1011, False)

            mnuGood.Visible = IsAccess(1012, False)
            btnGood.Visible = IsAccess(1012, False)
            mnuGoodCategory.Visible = IsAccess(1013, False)
            btnGoodCategory.Visible = IsAccess(1013, False)
            mnuGoodCategoryTree.Visible = IsAccess(1014, False)
            btnGoodCategoryTree.Visible = IsAccess(1014, False)
            mnuServices.Visible = IsAccess(1015, False)
            btnServices.Visible = IsAccess(1015, False)
            mnuMeasureUnit.Visible = IsAccess(1016, False)
            mnuSelectCodingSystems.Visible = IsAccess(1017, False)
            mnuSelectDiscountGroupGood.Visible = IsAccess(1018, False)
            mnuSelectTaxGroupGood.Visible = IsAccess(1019, False)
            mnuSelectInvoiceIncrease.Visible = IsAccess(1020, False)
            mnuSelectInvoiceDecrease.Visible = IsAccess(1021, False)
            mnuSelectGoodNumPadCategory.Visible = IsAccess(1022, False)

            ' Codes 1023 to 1026 each drive a menu/button pair. The buttons' click handlers
            ' further down forward to these same menu handlers.
            mnuSelectBankAccount.Visible = IsAccess(1023, False)
            btnSelectBankAccount.Visible = IsAccess(1023, False)
            mnuSelectChequeBook.Visible = IsAccess(1024, False)
            btnSelectChequeBook.Visible = IsAccess(1024, False)
            mnuSelectCoffer.Visible = IsAccess(1025, False)
            btnSelectCoffer.Visible = IsAccess(1025, False)
            mnuSelectExpenseType.Visible = IsAccess(1026, False)
            btnSelectExpenseType.Visible = IsAccess(1026, False)

            mnuWarehouse.Visible = IsAccess(1027, False)
            mnuProductionFormula.Visible = IsAccess(1028, False)
            btnProductionFormula.Visible = IsAccess(1028, False)

            ' Codes 1029 to 1033 cover user, role, settings and fixed-report menus. None of them
            ' has a toolbar button.
            mnuSelectUserInfo.Visible = IsAccess(1029, False)
            mnuSelectRoles.Visible = IsAccess(1030, False)
            mnuAppSettings.Visible = IsAccess(1031, False)
            mnuAppUserSettings.Visible = IsAccess(1032, False)
            mnuFix_Reports.Visible = IsAccess(1033, False)


            '------------------
            mnuKharidForosh.Visible = IsAccess(2001, False)
            ' Codes 2001 to 2005 set the operation group menus. As in the first block, each child
            ' below uses its own code.
            mnuCheckAndBank.Visible = IsAccess(2002, False)
            mnuMaliOperation.Visible = IsAccess(2003, False)
            mnuAnbar.Visible = IsAccess(2004, False)
            mnuUpdateRecordStatusType.Visible = IsAccess(2005, False)

            ' Codes 2006 to 2009 are assigned here, but the shortcut block at the end reassigns
            ' these same eight controls from codes 5014 to 5017. These values therefore last only
            ' if an exception stops the method before that block runs.
            mnuNewKharid.Visible = IsAccess(2006, False)
            btnNewKharid.Visible = IsAccess(2006, False)
            mnuNewForosh.Visible = IsAccess(2007, False)
            btnNewForosh.Visible = IsAccess(2007, False)
            mnuNewBarghashtAzKharid.Visible = IsAccess(2008, False)
            btnNewBarghashtAzKharid.Visible = IsAccess(2008, False)
            mnuNewBarghashtAzForosh.Visible = IsAccess(2009, False)
            btnNewBarghashtAzForosh.Visible = IsAccess(2009, False)
            mnuSelectInvoices.Visible = IsAccess(2010, False)

            ' The cheque codes do not follow the numeric suffixes: _4 uses 2014, _5 uses 2015, _3
            ' uses 2016 and _2 uses 2017. Keep this mapping in mind when adding or reordering
            ' entries.
            mnuSelectChequePayH.Visible = IsAccess(2011, False)
            mnuSelectChequePayH_Archive.Visible = IsAccess(2012, False)
            mnuSelectChequeRecH.Visible = IsAccess(2013, False)
            mnuSelectChequeRecH_4.Visible = IsAccess(2014, False)
            mnuSelectChequeRecH_5.Visible = IsAccess(2015, False)
            mnuSelectChequeRecH_3.Visible = IsAccess(2016, False)
            mnuSelectChequeRecH_2.Visible = IsAccess(2017, False)

            mnuSelectSimpleDoc.Visible = IsAccess(2018, False)

            ' Codes 2019, 2021, 2023 and 2025 each drive a "new" menu/button pair, and the next
            ' code after each drives the matching select menu. The four "new" pairs are overridden
            ' later by codes 5020 to 5023.
            mnuNewShiftDocH.Visible = IsAccess(2019, False)
            btnNewShiftDocH.Visible = IsAccess(2019, False)
            mnuSelectShiftDocH.Visible = IsAccess(2020, False)

            mnuWastage.Visible = IsAccess(2021, False)
            btnWastage.Visible = IsAccess(2021, False)
            mnuSelectWhDocWastage.Visible = IsAccess(2022, False)

            mnuWarehouseComputationDoc.Visible = IsAccess(2023, False)
            btnWarehouseComputationDoc.Visible = IsAccess(2023, False)
            mnuSelectWarehouseComputationDoc.Visible = IsAccess(2024, False)

            mnuNewManufactureDoc.Visible = IsAccess(2025, False)
            btnNewManufactureDoc.Visible = IsAccess(2025, False)
            mnuSelectManufactureDocH.Visible = IsAccess(2026, False)

            mnuSelectWhDocHTemp.Visible = IsAccess(2027, False)


            '------------------
            mnuReportAccounting.Visible = IsAccess(3001, False)
            ' Report codes run without gaps from 3001 to 3040, one per menu item, and no report
            ' has a toolbar button.
            mnuReportPurchaseAndSale.Visible = IsAccess(3002, False)
            mnuPersonReports.Visible = IsAccess(3003, False)
            mnuGoodReports.Visible = IsAccess(3004, False)
            mnuServicesReport.Visible = IsAccess(3005, False)
            mnuWarhouseReports.Visible = IsAccess(3006, False)
            mnuChecqueReports.Visible = IsAccess(3007, False)
            mnuSimpleDocReport.Visible = IsAccess(3008, False)
            mnuReportAccountBook.Visible = IsAccess(3009, False)
            mnuSelectDoc.Visible = IsAccess(3010, False)
            mnuReportProfit.Visible = IsAccess(3011, False)
            mnuReportWhDocH.Visible = IsAccess(3012, False)
            mnuReportWhDocHSummurize.Visible = IsAccess(3013, False)
            mnuReportWhDocDItems.Visible = IsAccess(3014, False)
            mnuReportWhDocDItemsCountCompare.Visible = IsAccess(3015, False)
            mnuReportSaleInvoiceProfit.Visible = IsAccess(3016, False)
            mnuReportInvoicesSummurize.Visible = IsAccess(3017, False)
            mnuReportPersonInvoices.Visible = IsAccess(3018, False)
            mnuReportPersonInvoicesDetails.Visible = IsAccess(3019, False)
            mnuReportPersonCheckRecs.Visible = IsAccess(3020, False)
            mnuReportPersonCheckPays.Visible = IsAccess(3021, False)
            mnuReportDebtors.Visible = IsAccess(3022, False)
            mnuReportCreditors.Visible = IsAccess(3023, False)
            mnuReportGoodInvoicesDetails.Visible = IsAccess(3024, False)
            mnuReportGoodInvoicesDetailsGroupPerson.Visible = IsAccess(3025, False)
            mnuReportServiceInvoicesDetails.Visible = IsAccess(3026, False)
            mnuReportServiceInvoicesDetailsGroupPerson.Visible = IsAccess(3027, False)
            mnuReportGoodCardex.Visible = IsAccess(3028, False)
            mnuReportStock.Visible = IsAccess(3029, False)
            mnuReportStockPrice.Visible = IsAccess(3030, False)
            mnuReportCheckRec.Visible = IsAccess(3031, False)
            mnuReportCheckPay.Visible = IsAccess(3032, False)
            mnuReportSimpleDocSummurize.Visible = IsAccess(3033, False)
            mnuReportBalanceSheet_1.Visible = IsAccess(3034, False)
            mnuReportBalanceSheet_2.Visible = IsAccess(3035, False)
            mnuReportBalanceSheet_1_Acc2.Visible = IsAccess(3036, False)
            mnuReportBalanceSheet_2_Acc2.Visible = IsAccess(3037, False)
            mnuReportAnalyze.Visible = IsAccess(3038, False)
            mnuReportCashBalance.Visible = IsAccess(3039, False)
            mnuReportOrderPoint.Visible = IsAccess(3040, False)

            ' Code 4005 is skipped: the numbers go from 4004 straight to 4006, and no control in
            ' this method is set from 4005.
            mnuWebCam.Visible = IsAccess(4001, False)
            mnuPrintReservedBarcode.Visible = IsAccess(4002, False)
            mnuRestart.Visible = IsAccess(4003, False)
            mnuChangePassword.Visible = IsAccess(4004, False)
            mnuBackUp.Visible = IsAccess(4006, False)
            mnuRestoreDB.Visible = IsAccess(4007, False)

            'ShortCuts
            mnuNewKharid.Visible = IsAccess(5014, False)
            ' This shortcut block runs last and overwrites the visibility set earlier from codes
            ' 2006 to 2009. For example, a user who passes 2006 but fails 5014 ends with
            ' mnuNewKharid and btnNewKharid hidden.
            btnNewKharid.Visible = IsAccess(5014, False)
            mnuNewForosh.Visible = IsAccess(5015, False)
            btnNewForosh.Visible = IsAccess(5015, False)
            mnuNewBarghashtAzKharid.Visible = IsAccess(5016, False)
            btnNewBarghashtAzKharid.Visible = IsAccess(5016, False)
            mnuNewBarghashtAzForosh.Visible = IsAccess(5017, False)
            btnNewBarghashtAzForosh.Visible = IsAccess(5017, False)

            ' Codes 5020 to 5023 replace 2019, 2021, 2023 and 2025 for these pairs, following the
            ' same last-assignment-wins rule. Codes 5018 and 5019 are not checked anywhere in this
            ' method.
            mnuNewShiftDocH.Visible = IsAccess(5020, False)
            btnNewShiftDocH.Visible = IsAccess(5020, False)
            mnuWastage.Visible = IsAccess(5021, False)
            btnWastage.Visible = IsAccess(5021, False)
            mnuWarehouseComputationDoc.Visible = IsAccess(5022, False)
            btnWarehouseComputationDoc.Visible = IsAccess(5022, False)
            mnuNewManufactureDoc.Visible = IsAccess(5023, False)
            btnNewManufactureDoc.Visible = IsAccess(5023, False)

        Catch ex As Exception
            ' Inside this Catch the VB Err object describes the caught exception, so its
            ' description and number reach both the shared error field and the log entry. The log
            ' entry also carries a fixed location string. The exception is not rethrown, so the
            ' form keeps running with whatever visibility had been assigned before the failure.
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, _
                            "ValroBex\Public Class FrmMain\Private Sub SetUserAccess()", _
                            Err.Description)
        End Try
    End Sub

#End Region
    ''' <summary>
    ''' Each button handler below calls the click handler of the same-named menu item and passes
    ''' that menu item as sender. Any sender checks in the menu handler therefore behave the same
    ''' whether the user clicks the menu or the button.
    ''' </summary>
    Private Sub btnPerson_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPerson.Click
        mnuPerson_Click(mnuPerson, e)
    End Sub

    Private Sub btnGood_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGood.Click
        mnuGood_Click(mnuGood, e)
    End Sub

    Private Sub btnGoodCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGoodCategory.Click
        mnuGoodCategory_Click(mnuGoodCategory, e)
    End Sub

    Private Sub btnGoodCategoryTree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGoodCategoryTree.Click
        mnuGoodCategoryTree_Click(mnuGoodCategoryTree, e)
    End Sub

    Private Sub btnPersonCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPersonCategory.Click
        mnuPersonCategory_Click(mnuPersonCategory, e)
    End Sub

    ''' <summary>
    ''' The four invoice buttons from here down forward to their menu handlers. Their visibility
    ''' ends up decided by codes 5014 to 5017, not by the 2000-range codes.
    ''' </summary>
    Private Sub btnNewKharid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewKharid.Click
        mnuNewKharid_Click(mnuNewKharid, e)
    End Sub

    Private Sub btnNewForosh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewForosh.Click
        mnuNewForosh_Click(mnuNewForosh, e)
    End Sub

    Private Sub btnNewBarghashtAzKharid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewBarghashtAzKharid.Click
        mnuNewBarghashtAzKharid_Click(mnuNewBarghashtAzKharid, e)
    End Sub

    Private Sub btnNewBarghashtAzForosh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewBarghashtAzForosh.Click
        mnuNewBarghashtAzForosh_Click(mnuNewBarghashtAzForosh, e)
    End Sub

    ''' <summary>
    ''' btnServices shares code 1015 with mnuServices, so the button can only be clicked when that
    ''' menu handler's feature is visible.
    ''' </summary>
    Private Sub btnServices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnServices.Click
        mnuServices_Click(mnuServices, e)
    End Sub

    ''' <summary>
    ''' The manufacture, wastage, shift and computation buttons forward to their menu handlers.
    ''' Their visibility comes from the 5020 to 5023 shortcut codes.
    ''' </summary>
    Private Sub btnNewManufactureDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewManufactureDoc.Click
        mnuNewManufactureDoc_Click(mnuNewManufactureDoc, e)
    End Sub

    Private Sub btnWastage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWastage.Click
        mnuWastage_Click(mnuWastage, e)
    End Sub

    ''' <summary>
    ''' The bank, cheque book, coffer and expense type buttons map one to one onto menu items with
    ''' codes 1023 to 1026.
    ''' </summary>
    Private Sub btnSelectBankAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectBankAccount.Click
        mnuSelectBankAccount_Click(mnuSelectBankAccount, e)
    End Sub

    Private Sub btnSelectChequeBook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectChequeBook.Click
        mnuSelectChequeBook_Click(mnuSelectChequeBook, e)
    End Sub

    ''' <summary>
    ''' btnProductionFormula and mnuProductionFormula are both governed by code 1028.
    ''' </summary>
    Private Sub btnProductionFormula_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProductionFormula.Click
        mnuProductionFormula_Click(mnuProductionFormula, e)
    End Sub

    Private Sub btnSelectCoffer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectCoffer.Click
        mnuSelectCoffer_Click(mnuSelectCoffer, e)
    End Sub

    Private Sub btnSelectExpenseType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectExpenseType.Click
        mnuSelectExpenseType_Click(mnuSelectExpenseType, e)
    End Sub

    Private Sub btnNewShiftDocH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewShiftDocH.Click
        mnuNewShiftDocH_Click(mnuNewShiftDocH, e)
    End Sub

    ''' <summary>
    ''' The last forwarding handler. Its button and menu item are shown or hidden together by code
    ''' 5022, which is assigned after 2023 in SetUserAccess.
    ''' </summary>
    Private Sub btnWarehouseComputationDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWarehouseComputationDoc.Click
        mnuWarehouseComputationDoc_Click(mnuWarehouseComputationDoc, e)
    End Sub

End Class
