' Stores the warehouse document form's user settings, applies the stock-visibility access right,
' and gives controls product-specific images and colours. It also holds the form's mode, row-id
' and progress-flag state fields. The constructor builds the controls first and then applies the
' product styling. Every method catches its own exceptions, records the description in
' LastErrorDesc_ and writes it to ErrorLog instead of rethrowing.
Imports SR_Common
Imports SR_DatabaseLayer

Partial Public Class FrmNewWhDoc
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts in New mode. SaveSettings remembers the FactorForosh person only while the form is in
    ''' this mode.
    ''' </summary>
    Public FormMode_ As Enums.FrmNewEditModes = Enums.FrmNewEditModes.[New]
    ''' <summary>
    ''' -1 is the sentinel for "no row yet". The two fields below start the same way.
    ''' </summary>
    Public RowID_ As Long = -1
    Public LastInserted_RowID_In_NewMode_ As Long = -1
    Dim current_RowID As Long = -1
    Dim dt_ As New DataTable
    Public WhDocHTemp_ID_ As Long = -1
    Private IsFormLoad_Complete_ As Boolean = False
    Private IsPurchasePriceChanged_ As Boolean = False
    Private Saving_ As Boolean = False

#Region "Save Settings"
    Private Sub SaveSettings()
        Try
            ' Edit mode, or any document type other than FactorForosh, leaves the stored
            ' Person_ID_FactorForosh unchanged.
            Select Case Me.FormMode_
                Case Enums.FrmNewEditModes.[New]
                    Select Case Me.cboFix_WhDocType2_ID.SelectedValue
                        Case Enums.Fix_WhDocType2.FactorForosh
                            ' If CLng or ReturnId throws, control jumps to the Catch. Save is then
                            ' skipped, so none of the three settings are persisted.
                            Settings_FrmNewWhDoc.Default.Person_ID_FactorForosh = CLng(Me.ucfPerson_ID.ReturnId)
                    End Select
            End Select
            Settings_FrmNewWhDoc.Default.SavePayablePriceUntilNewInvoice = Me.chkPayablePrice.Checked
            Settings_FrmNewWhDoc.Default.chkDefaultColorInPurchaseInvoice = Me.chkDefaultColorInPurchaseInvoice.Checked

            ' The assignments above change only the in-memory settings, and this call writes them
            ' all together.
            Settings_FrmNewWhDoc.Default.Save()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmNewWhDoc\Sub SaveSettings()", Err.Description)
        End Try
    End Sub
#End Region

#Region "SetUserAccess"
    Private Sub SetUserAccess()
        Try
            ' The same access action drives both the stock panel and the good selector's stock
            ' display, so the two always agree.
            Me.Panel_Stock.Visible = Salesroom.Functions.IsAccess(DataBaseLayer.Access_Actions.ProductsCards_ShowStock, False)
            Me.Uc_GoodSelector1.IsShowStock = Salesroom.Functions.IsAccess(DataBaseLayer.Access_Actions.ProductsCards_ShowStock, False)
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmNewWhDoc\Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
#End Region

    Public Sub New()

        InitializeComponent()

        ' This must run after InitializeComponent, because it assigns images and colours to
        ' controls created there.
        LoadProductSettings()
    End Sub

#Region "Load Product Settings"
    Public Sub LoadProductSettings()
        Try
            ' Product names other than SalesroomV1 and SalesroomV2 keep the designer's appearance.
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.SalesroomV1
                    Me.lblInstantNumber.ForeColor = Color.Black

                Case Enums.ProductName.SalesroomV2
                    Me.btnNewInvoice.Image = My.Resources.btnNewImage
                    Me.btnEditInvoices.Image = My.Resources.btnEditImage

                    Me.btnNewGood.Image = My.Resources.MelvetiaSkin_NewGood
                    Me.btnNewPerson.Image = My.Resources.MelvetiaSkin_NewPerson


                    Me.btnSaveAndNew.Image = My.Resources.MelvetiaSkin_Save1
                    Me.btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    Me.btnExit.Image = My.Resources.MelvetiaSkin_Exit3

                    Me.lblInstantNumber.ForeColor = Color.Maroon
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmNewWhDoc\Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
#End Region

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click

    End Sub
End Class
