' Menu and toolbar click handlers on the main MDI window open the program's lookup lists, document
' forms, reports and settings, and start a few external programs. Most list and report forms are
' reached through their Visual Basic default instance and always placed as MDI children, so
' clicking an item again returns to the window that is already open. Forms for new documents are
' instead built with New on each click and placed according to My.Settings.AppFormsViewMode, while
' IsFormOwnerActive decides whether a separate window is owned by this form. Settings, password
' and maintenance forms open as modal dialogs, and the Window group arranges, minimizes or closes
' the MDI children.
Imports Microsoft.VisualBasic
Imports SR_Common.Enums
Imports SR_Common.PublicVariables
Imports System.ServiceModel
Imports ValroBex.General
Imports AmirLibrary


Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The form is referred to by its class name alone, which in Visual Basic means the project's
    ''' default instance rather than a new object. A second click therefore reaches the same window,
    ''' and once that window has been closed and disposed, the next access yields a fresh one. Every
    ''' handler below that names a form without New works the same way.
    ''' </summary>
    Private Sub mnuMeasureUnit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMeasureUnit.Click
        With FrmSelectMeasureUnit
            ' MdiParent is assigned before Show, so the window opens inside this form's client
            ' area from the start instead of as a top-level window. This holds whatever
            ' AppFormsViewMode contains; only the handlers with a Select Case on that setting read
            ' it.
            .MdiParent = Me
            .Show()
            ' On a default instance that is already visible, Show changes nothing, so Focus is
            ' what moves input back to the reused window.
            .Focus()
        End With
    End Sub

    Private Sub mnuGood_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGood.Click
        With FrmSelectGood
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuWarehouse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWarehouse.Click
        With FrmSelectWarehouse
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuServices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuServices.Click
        With FrmSelectServices
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' The production formula item opens FrmSelectGood_Products; no form in this file carries the
    ''' formula name.
    ''' </summary>
    Private Sub mnuProductionFormula_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProductionFormula.Click
        With FrmSelectGood_Products
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuFix_Reports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFix_Reports.Click
        With FrmSelectFix_Reports
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' A fresh settings form is built on each click and shown modally, so this handler waits until
    ''' the form is closed. With IsFormOwnerActive on, Owner ties the dialog to this window
    ''' explicitly. Otherwise ShowDialog uses whichever window is active as the owner.
    ''' </summary>
    Private Sub mnuAppSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAppSettings.Click
        Dim Frm As New FrmAppSettings
        If My.Settings.IsFormOwnerActive = True Then
            Frm.Owner = Me
        End If
        Frm.ShowDialog()
    End Sub

    Private Sub mnuAppUserSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAppUserSettings.Click
        Dim Frm As New FrmAppUserSettings
        If My.Settings.IsFormOwnerActive = True Then
            Frm.Owner = Me
        End If
        ' RowID_ is copied from CurrentUserInfo_ before ShowDialog, so the value is already in
        ' place when the form loads. CurrentUserInfo_ must already hold a record at this point.
        Frm.RowID_ = CurrentUserInfo_.RowID
        Frm.ShowDialog()
    End Sub

    Private Sub mnuSelectBankAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectBankAccount.Click
        With FrmSelectBankAccount
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuSelectChequeBook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectChequeBook.Click
        With FrmSelectChequeBook
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuSelectCoffer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectCoffer.Click
        With FrmSelectCoffer
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuSelectCodingSystems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectCodingSystems.Click
        With FrmSelectCodingSystems
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub


    ''' <summary>
    ''' The person and good discount group lists, and the tax group list after them, are separate
    ''' default instances, so any of them can be open next to the others.
    ''' </summary>
    Private Sub mnuSelectDiscountGroupPerson_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectDiscountGroupPerson.Click
        With FrmSelectDiscountGroupPerson
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub


    Private Sub mnuSelectDiscountGroupGood_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectDiscountGroupGood.Click
        With FrmSelectDiscountGroupGood
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub


    Private Sub mnuSelectTaxGroupGood_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectTaxGroupGood.Click
        With FrmSelectTaxGroupGood
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub


    ''' <summary>
    ''' Invoice increase and decrease each have their own form and menu item; both follow the
    ''' default-instance MDI pattern.
    ''' </summary>
    Private Sub mnuSelectInvoiceIncrease_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectInvoiceIncrease.Click
        With FrmSelectInvoiceIncrease
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuSelectInvoiceDecrease_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectInvoiceDecrease.Click
        With FrmSelectInvoiceDecrease
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuSelectGoodNumPadCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectGoodNumPadCategory.Click
        With FrmSelectGoodNumPadCategory
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub


    ''' <summary>
    ''' This handler and the next three hand the whole job to GN_FormManager, one method per
    ''' document type. Any choice of instance, owner or MDI placement for these documents is made
    ''' there, not in this form.
    ''' </summary>
    Private Sub mnuNewKharid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewKharid.Click
        GN_FormManager.FrmNewWhDoc_Kharid_Show()
    End Sub

    Private Sub mnuNewForosh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewForosh.Click
        GN_FormManager.FrmNewWhDoc_Forosh_Show()
    End Sub

    Private Sub mnuNewBarghashtAzKharid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewBarghashtAzKharid.Click
        GN_FormManager.FrmNewWhDoc_BarghastAzKharid_Show()
    End Sub

    Private Sub mnuNewBarghashtAzForosh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewBarghashtAzForosh.Click
        GN_FormManager.FrmNewWhDoc_BarghastAzForosh_Show()
    End Sub

    Private Sub mnuWastage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWastage.Click
        ' Unlike the list forms, a new FrmNewWhDoc is created on every click, so several of these
        ' documents can be open at once.
        Dim Frm As New FrmNewWhDoc
        With Frm
            ' The document type pair is fixed to Input and Input_OmoorTolidi_Zaye on the new
            ' instance before anything is displayed.
            .Fix_WhDocType1_ID_ = SR_Common.Enums.Fix_WhDocType1.Input
            .Fix_WhDocType2_ = SR_Common.Enums.Fix_WhDocType2.Input_OmoorTolidi_Zaye
            ' The second-type selector is hidden and the person and good-type pickers are
            ' disabled, so the user cannot move the document off the preset type or pick a person
            ' or good type; the summary panel is hidden as well.
            .cboFix_WhDocType2_ID.Visible = False
            .ucfPerson_ID.Enabled = False
            .cboFix_GoodType.Enabled = False
            .Panel_Summorize.Visible = False
        End With
        ' AppFormsViewMode chooses the placement: 0 opens a separate window and 1 makes the form
        ' an MDI child. Any other value matches neither case, so the form is built and configured
        ' but never shown. For example, a stored value of 2 leaves the click with no visible
        ' effect.
        Select Case My.Settings.AppFormsViewMode
            Case 0 '===================== WinForm
                With Frm
                    ' Owner is set only when IsFormOwnerActive is True. An owned window stays
                    ' above this one and is minimized along with it; an unowned window behaves as
                    ' an independent top-level window.
                    If My.Settings.IsFormOwnerActive = True Then
                        .Owner = Me
                    End If
                    .Show()
                    .Focus()
                End With
            Case 1 '===================== MdIChild
                With Frm
                    ' The owner setting is not read in MDI mode, because an MDI child is already
                    ' held inside this form.
                    .MdiParent = Me
                    .Show()
                    .Focus()
                End With
        End Select
    End Sub


    Private Sub mnuSelectInvoices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectInvoices.Click
        With FrmSelectWhDoc
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuSelectWhDocHTemp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSelectWhDocHTemp.Click
        With FrmSelectWhDocHTemp
            ' IsShowMaximized is set on the shared default instance before Show, so it is in place
            ' when the window first appears. Because that instance is reused, the value is
            ' assigned again on every click.
            .IsShowMaximized = False
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuNewManufactureDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewManufactureDoc.Click
        ' The same placement rules as the wastage handler apply here: a new form on every click,
        ' shown only when AppFormsViewMode is 0 or 1.
        Dim Frm As New FrmNewManufactureDoc
        Select Case My.Settings.AppFormsViewMode
            Case 0 '===================== WinForm
                With Frm
                    If My.Settings.IsFormOwnerActive = True Then
                        Frm.Owner = Me
                    End If
                    .Show()
                    .Focus()
                End With
            Case 1 '===================== MdIChild
                With Frm
                    .MdiParent = Me
                    .Show()
                    .Focus()
                End With
        End Select
    End Sub


    Private Sub mnuSelectManufactureDocH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectManufactureDocH.Click
        With FrmSelectManufactureDocH
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is wired to mnuSelectWhDocWastage. It always creates a new
    ''' FrmSelectWhDoc_2 and always makes it an MDI child, without reading AppFormsViewMode.
    ''' </summary>
    Private Sub mnuSelectWhDocInput_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSelectWhDocWastage.Click
        Dim Frm As New FrmSelectWhDoc_2
        With Frm
            .MdiParent = Me
            ' The type filter is preset to the same Input and Input_OmoorTolidi_Zaye pair that
            ' mnuWastage_Click assigns to the documents it creates.
            .Fix_WhDocType1_ = Fix_WhDocType1.Input
            .cboFix_WhDocType2_ID_SelectedValue_ = Fix_WhDocType2.Input_OmoorTolidi_Zaye
            ' The caption and label text are overwritten on this instance after construction, so
            ' they replace whatever the form itself defines.
            .Text = "ویرایش ضایعات"
            .lblWhDocType2.Text = "نوع سند"
            .Show()
            .Focus()
        End With

    End Sub

#Region " Shift Doc "

    ''' <summary>
    ''' Browsing shift documents reuses the default instance, while the next handler builds a new
    ''' form for each new document.
    ''' </summary>
    Private Sub mnuSelectShiftDocH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectShiftDocH.Click
        With FrmSelectShiftDocH
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuNewShiftDocH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewShiftDocH.Click
        ' Placement follows AppFormsViewMode exactly as in mnuNewManufactureDoc_Click; any value
        ' other than 0 or 1 shows nothing.
        Dim Frm As New FrmNewShiftDoc
        Select Case My.Settings.AppFormsViewMode
            Case 0 '===================== WinForm
                With Frm
                    If My.Settings.IsFormOwnerActive = True Then
                        Frm.Owner = Me
                    End If
                    .Show()
                    .Focus()
                End With
            Case 1 '===================== MdIChild
                With Frm
                    .MdiParent = Me
                    .Show()
                    .Focus()
                End With
        End Select
    End Sub

#End Region

#Region " WarehouseComputation Doc "

    ''' <summary>
    ''' As with shift documents, the list form is a reused default instance and the new-document
    ''' form below is created fresh on each click.
    ''' </summary>
    Private Sub mnuSelectWarehouseComputationDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectWarehouseComputationDoc.Click
        With FrmSelectWarehouseComputationDocH
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuWarehouseComputationDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWarehouseComputationDoc.Click
        ' The form is built before the Select Case, so it is constructed even when
        ' AppFormsViewMode matches neither case and nothing is shown.
        Dim Frm As New FrmNewWarehouseComputationDoc
        Select Case My.Settings.AppFormsViewMode
            Case 0 '===================== WinForm
                With Frm
                    If My.Settings.IsFormOwnerActive = True Then
                        Frm.Owner = Me
                    End If
                    .Show()
                    .Focus()
                End With
            Case 1 '===================== MdIChild
                With Frm
                    .MdiParent = Me
                    .Show()
                    .Focus()
                End With
        End Select
    End Sub

#End Region

    Private Sub mnuSelectChequePayH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectChequePayH.Click
        With FrmSelectChequePayH
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' The archived paid-cheque list is its own form and default instance, so it can be open at the
    ''' same time as the current list.
    ''' </summary>
    Private Sub mnuSelectChequePayH_Archive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectChequePayH_Archive.Click
        With FrmSelectChequePayH_Archive
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuSelectChequeRecH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectChequeRecH.Click
        With FrmSelectChequeRecH
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Received cheques have five list forms, FrmSelectChequeRecH and _2 through _5, each with its
    ''' own menu item and default instance.
    ''' </summary>
    Private Sub mnuSelectChequeRecH_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectChequeRecH_2.Click
        With FrmSelectChequeRecH_2
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuSelectChequeRecH_3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectChequeRecH_3.Click
        With FrmSelectChequeRecH_3
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuSelectChequeRecH_4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectChequeRecH_4.Click
        With FrmSelectChequeRecH_4
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuSelectChequeRecH_5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectChequeRecH_5.Click
        With FrmSelectChequeRecH_5
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuSelectSimpleDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectSimpleDoc.Click
        With FrmSelectSimpleDoc
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuSelectExpenseType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectExpenseType.Click
        With FrmSelectExpenseType
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' The document item opens FrmReportDoc, a report form, rather than a selection form.
    ''' </summary>
    Private Sub mnuSelectDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectDoc.Click
        With FrmReportDoc
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Every report item from here down to the cash balance report opens its form's default
    ''' instance as an MDI child. A report left open is reached again unchanged when its item is
    ''' clicked a second time.
    ''' </summary>
    Private Sub mnuReportAccountBook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportAccountBook.Click
        With FrmReportAccountBook
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuReportProfit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportProfit.Click
        With FrmReportProfit
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuReportWhDocH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportWhDocH.Click
        With FrmReportWhDocH
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuReportWhDocDItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportWhDocDItems.Click
        With FrmReportWhDocDItems
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuReportWhDocDItemsCountCompare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportWhDocDItemsCountCompare.Click
        With FrmReportWhDocDItemsCountCompare
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuReportWhDocHSummurize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportWhDocHSummurize.Click
        With FrmReportWhDocHSummurize
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuReportSaleInvoiceProfit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportSaleInvoiceProfit.Click
        With FrmReportSaleInvoiceProfit
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuReportInvoicesSummurize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportInvoicesSummurize.Click
        With FrmReportInvoicesSummurize
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuReportPersonInvoices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportPersonInvoices.Click
        With FrmReportPersonInvoices
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuReportPersonInvoicesDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportPersonInvoicesDetails.Click
        With FrmReportPersonInvoicesDetails
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub


    Private Sub mnuReportPersonCheckRecs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportPersonCheckRecs.Click
        With FrmReportPersonCheckRecs
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuReportPersonCheckPays_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportPersonCheckPays.Click
        With FrmReportPersonCheckPays
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuReportDebtors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportDebtors.Click
        With FrmReportDebtors
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuReportCreditors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportCreditors.Click
        With FrmReportCreditors
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuReportGoodInvoicesDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportGoodInvoicesDetails.Click
        With FrmReportGoodInvoicesDetails
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuReportGoodInvoicesDetailsGroupPerson_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportGoodInvoicesDetailsGroupPerson.Click
        With FrmReportGoodInvoicesDetailsGroupPerson
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuReportServiceInvoicesDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportServiceInvoicesDetails.Click
        With FrmReportServiceInvoicesDetails
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuReportServiceInvoicesDetailsGroupPerson_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportServiceInvoicesDetailsGroupPerson.Click
        With FrmReportServiceInvoicesDetailsGroupPerson
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuReportGoodCardex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportGoodCardex.Click
        With FrmReportGoodCardex
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuReportStock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportStock.Click
        With FrmReportStock
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuReportStockPrice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportStockPrice.Click
        With FrmReportStockPrice
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub


    Private Sub mnuReportOrderPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportOrderPoint.Click
        With FrmReportOrderPoint
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuReportCheckPay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportCheckPay.Click
        With FrmReportCheckPay
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuReportCheckRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportCheckRec.Click
        With FrmReportCheckRec
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuReportSimpleDocSummurize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportSimpleDocSummurize.Click
        With FrmReportSimpleDocSummurize
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

#Region "  BalanceSheet  "

    ''' <summary>
    ''' The balance sheet reports come as _1 and _2, each with an _Acc2 counterpart, giving four
    ''' forms and four menu items.
    ''' </summary>
    Private Sub mnuReportBalanceSheet_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportBalanceSheet_1.Click
        With FrmReportBalanceSheet_1
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuReportBalanceSheet_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportBalanceSheet_2.Click
        With FrmReportBalanceSheet_2
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub


    Private Sub mnuReportBalanceSheet_1_Acc2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportBalanceSheet_1_Acc2.Click
        With FrmReportBalanceSheet_1_Acc2
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuReportBalanceSheet_2_Acc2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportBalanceSheet_2_Acc2.Click
        With FrmReportBalanceSheet_2_Acc2
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

#End Region

    Private Sub mnuReportCashBalance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReportCashBalance.Click
        With FrmReportCashBalance
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        ' Close raises this form's usual closing events, so handlers attached to them can still
        ' cancel the exit. Closing an MDI parent also closes its children.
        Close()
    End Sub

    Private Sub mnuWebCam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWebCam.Click
        Try
            ' Process.Start is given the file in the program's own folder, whatever the working
            ' directory. If the program is missing or fails to start, the error is logged and shown.
            Process.Start(IO.Path.Combine(Application.StartupPath, "Capture_WinApp.exe"))
        Catch ex As Exception
            ' Inside the Catch, Err reflects the caught exception. Its description is saved to
            ' LastErrorDesc_ and written to the log with the error number and this handler's path
            ' string, before ClsGeneral.MsgLastError is called.
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmMain\Private Sub mnuWebCam_Click()", Err.Description)
            ClsGeneral.MsgLastError()
        End Try
    End Sub

    Private Sub mnuSelectUserInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectUserInfo.Click
        ' User accounts and roles each have their own reused list form; both open as MDI children.
        With FrmSelectUserInfo
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuSelectRoles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectRoles.Click
        With FrmSelectRoles
            .MdiParent = Me
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub mnuUpdateRecordStatusType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUpdateRecordStatusType.Click
        ' A new modal dialog is opened with no Owner assigned and IsFormOwnerActive is not read,
        ' so ShowDialog falls back to the active window as owner.
        Dim Frm As New FrmUpdateRecordStatusType
        Frm.ShowDialog()
    End Sub

    Private Sub mnuBackUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBackUp.Click
        ' The backup form is opened the same way, as a fresh modal dialog on each click with no
        ' explicit owner.
        Dim Frm As New FrmBackUp
        Frm.ShowDialog()
    End Sub

    Private Sub mnuRestoreDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRestoreDB.Click
        ' Only an explicit No stops here; any other result from Msg.Question goes on to start the
        ' restore program.
        If Msg.Question("جهت بازیابی نسخه پشتیبان نرم افزار بسته خواهد شد" & vbCrLf & "آیا از ادامه عملیات مطمئن هستید", "تایید بازیابی نسخه پشتیبان") = MsgBoxResult.No Then Exit Sub
        ' If RestoreDB.exe cannot be started, the exception is caught, End is never reached, and
        ' the program keeps running after showing the error to the user.
        Try
            ' After a successful start, End stops this process at once without raising form
            ' closing events, so only RestoreDB.exe is left running.
            Process.Start(IO.Path.Combine(Application.StartupPath, "RestoreDB.exe"))
            End
        Catch ex As Exception
            Msg.Err(ex.Message, "خطا")

        End Try

    End Sub

    Private Sub mnuChangePassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangePassword.Click
        Dim Frm As New FrmChangePassword
        ' The current user's RowID_ is handed to the password form before it opens. Unlike the
        ' settings dialogs, this form never receives an Owner, whatever IsFormOwnerActive
        ' contains.
        Frm.RowID_ = CurrentUserInfo_.RowID
        Frm.ShowDialog()
    End Sub

    Private Sub mnuRestart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRestart.Click
        Try
            ' Application.Restart shuts this instance down and launches a new one. Any exception
            ' it throws is caught and discarded, so if the restart fails, the session continues
            ' without a message.
            Application.Restart()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub mnuPrintReservedBarcode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintReservedBarcode.Click
        Try
            ' The arguments are passed as they stand. Any error while building or printing the
            ' report is shown to the user in a message.
            Fix_Reports.Print_ReservedBarcode(-1, Fix_Reports.FixedReports.بارکدهای_رزرو_شده, "")
        Catch ex As Exception
            ' Only the exception message is shown; unlike the webcam and calculator handlers,
            ' nothing is written to the log or to LastErrorDesc_.
            Msg.Err(ex.Message, "خطا")

        End Try
    End Sub

#Region "Window"

    Private Sub btnSoftwareName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSoftwareName.Click
        ' The name and version buttons both open the same About default instance as a modal
        ' dialog.
        About.ShowDialog()
    End Sub

    Private Sub btnSoftwareVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSoftwareVersion.Click
        About.ShowDialog()
    End Sub

    Private Sub tolArrangeIcons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolArrangeIcons.Click
        ' These layout commands act on this form's MDI children. ArrangeIcons repositions only the
        ' minimized ones, while the tile and cascade commands resize and move the open windows.
        LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    Private Sub tolTileVertical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolTileVertical.Click
        LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub tolTileHorizontal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolTileHorizontal.Click
        LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub tolCascade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolCascade.Click
        LayoutMdi(MdiLayout.Cascade)
    End Sub


    Private Sub tolWindows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolWindows.Click
        ' The click only sets Expanded on tolWindows itself; this handler builds no list of
        ' windows.
        tolWindows.Expanded = True
    End Sub

    Private Sub tolCloseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolCloseAll.Click
        Dim Child As Form
        ' MdiChildren is read once when the loop starts, so children closing during the loop do
        ' not change which forms are visited. A child whose closing event cancels the close stays
        ' open.
        For Each Child In Me.MdiChildren
            Child.Close()
        Next
    End Sub

    Private Sub tolMinimizeAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolMinimizeAll.Click
        Dim Child As Form
        For Each Child In Me.MdiChildren
            ' Children that are already minimized are skipped, so only the others get a new
            ' WindowState.
            If Not Child.WindowState = FormWindowState.Minimized Then
                Child.WindowState = FormWindowState.Minimized
            End If
        Next
    End Sub


#End Region

    Private Sub tolAppGraphicalSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolAppGraphicalSetting.Click
        ' The graphical settings form is a reused default instance and is never made an MDI child.
        ' It is shown modelessly, so the main window stays usable while it is open, and it gets
        ' this form as Owner only when IsFormOwnerActive is True.
        With FrmAppGraphicalSettings
            If My.Settings.IsFormOwnerActive = True Then
                .Owner = Me
            End If
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub tolCalculator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolCalculator.Click
        Try
            ' Calc.exe is resolved through the system search path. If it cannot be started, the
            ' error is logged and shown.
            Process.Start("Calc.exe")
        Catch ex As Exception
            ' Error handling follows mnuWebCam_Click, except that the log entry carries this
            ' handler's own path string.
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmMain\Private Sub tolCalculator_Click()", Err.Description)
            ClsGeneral.MsgLastError()
        End Try
    End Sub

End Class
