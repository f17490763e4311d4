Imports System.IO

''' <summary>
''' Values the whole program shares: the connection string, the logged-in user, the settings read
''' from the database at login, the product and the last error text.
''' </summary>
Public Module PublicVariables

    ''' <summary>The user who logged in (FrmLogin fills it from the UserInfo row).</summary>
    Public Structure UserInfoRow
        Public RowID As Int64
        Public RowName As String
        Public RowDesc As String
        Public UserLoginName As String
        Public IsAdmin As Boolean
    End Structure

    ''' <summary>The financial period documents are numbered in.</summary>
    Public Structure FinancialYearRow
        Public RowID As Int64
        Public RowName As String
        Public RowDesc As String
        Public FDateStart As String
        Public FDateEnd As String
        Public IsActive As Boolean
        Public IsClosed As Boolean
    End Structure

    ''' <summary>The AppSettings row (one for the whole program), loaded by General.AppSettings.Load_AppSettings.</summary>
    Public Structure AppSettingsRow
        Public DefaultDiscountPercent As Decimal
        Public DefaultTaxPercent As Decimal
        Public CanSalePriceLessThanPurchasePrice As Boolean
        Public CanSaleMoreThanStock As Boolean
        Public PreferDocNoBySystem As Boolean
        Public ChequePayAlarm As Boolean ' the due-cheque and order-point alarms at start (General.Alarms)
        Public ChequeRecAlarm As Boolean
        Public ChequePayAlarmDays As Integer
        Public ChequeRecAlarmDays As Integer
        Public PreventNegateCoffer As Boolean
        Public PreventNegateBankAccount As Boolean
        Public IsChangePurchasePriceWithInvoice As Boolean
        Public IsChangeSalePriceWithInvoice As Boolean
        Public IsAutoCompleteActive As Boolean
        Public OrderPointAlarm As Boolean
        Public IsDibaTarazoUsed As Boolean
    End Structure

    ''' <summary>The AppUserSettings row of the logged-in user, loaded by General.AppUserSettings.Load_AppUserSettings.</summary>
    Public Structure AppUserSettingsRow
        Public Coffer_ID As Int64
        Public DefaultFix_Reports_ID As Int64
        Public IsDefaultPerson_ID_FactorForosh As Boolean
        Public DefaultPerson_ID_FactorForosh As Int64
        Public IsSaveSearchFDate As Boolean
        Public QuestionBeforeDeleteWhDocD As Boolean
        Public MsgboxAlarmIfNotFoundGood As Boolean
        Public VocalAlarmIfNotFoundGood As Boolean
        Public AutomaticSummurizeWhDocD As Boolean
        Public AutomaticSettelAfterSale As Boolean
        Public AutomaticSettelAfterSaleReturn As Boolean
        Public InvoicePrintPreview As Boolean
        Public PrintCount As Integer
        Public ShowSettleFormAfterPurchase As Boolean
        Public ShowSettleFormAfterSale As Boolean
        Public ShowSettleFormAfterPurchaseReturn As Boolean
        Public ShowSettleFormAfterSaleReturn As Boolean
        Public ShowSettleWithCardReaderFormAfterPurchase As Boolean
        Public ShowSettleWithCardReaderFormAfterSale As Boolean
        Public ShowSettleWithCardReaderFormAfterPurchaseReturn As Boolean
        Public ShowSettleWithCardReaderFormAfterSaleReturn As Boolean
        Public ShowChequeFormAfterPurchase As Boolean
        Public ShowChequeFormAfterSale As Boolean
        Public ShowChequeFormAfterPurchaseReturn As Boolean
        Public ShowChequeFormAfterSaleReturn As Boolean
    End Structure

    ''' <summary>The exe's folder: the folder this library is copied to beside the exe.</summary>
    Friend ReadOnly AppFolder As String = Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)

    ''' <summary>The text file beside the exe that holds the connection string.</summary>
    Private Const CnStringFileName As String = "CnString.txt"

    Private CnString_ As String

    ''' <summary>
    ''' The program's connection string, read once from CnString.txt beside the exe (the way
    ''' AttachDB reads CnStringMasterDB.txt). A missing file gives an empty string, so the first
    ''' connection that opens fails with its own message.
    ''' </summary>
    Public ReadOnly Property CnString() As String
        Get
            If CnString_ Is Nothing Then
                Dim Path_ As String = Path.Combine(AppFolder, CnStringFileName)
                CnString_ = If(File.Exists(Path_), File.ReadAllText(Path_).Trim(), "")
            End If
            Return CnString_
        End Get
    End Property

    Public CurrentUserInfo_ As UserInfoRow
    Public IsSuperUser_Logged As Boolean = False
    Public CurrentFinancialYear_ As FinancialYearRow
    Public AppSettings_ As AppSettingsRow
    Public AppUserSettings_ As AppUserSettingsRow

    ''' <summary>The product this build is; the forms' LoadProductSettings choose images and skins by it.</summary>
    Public ProductName_ As Enums.ProductName = Enums.ProductName.CH
    ''' <summary>The build kind: the demo build limits new documents to 20 of each kind.</summary>
    Public EXE_ As Enums.EXE = Enums.EXE.Demo

    ''' <summary>The text of the last error caught; ClsGeneral.MsgLastError shows it.</summary>
    Public LastErrorDesc_ As String = ""

End Module
