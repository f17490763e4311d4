' The program's enums. The Fix_ ones mirror the rows of the database's fixed tables of the same
' name (their RowID is the enum value):
'   Fix_WhDocType1      - the direction of a warehouse document (in / out)
'   Fix_WhDocType2      - the kind of a warehouse document (purchase, sale, returns, wastage, ...)
'   Fix_ChequeRecStatus - the states of a received cheque
'   Fix_ChequePayStatus - the states of a paid cheque
'   Fix_SimpleDocType   - the kinds of simple receipt / payment documents
'   Fix_GoodType        - goods and services
'   Fix_PercentOrPrice  - an invoice increase / decrease as a percent or an amount
'   Fix_DiscountType    - a discount group as a percent or an amount
'   Fix_PersonRemainderType, Fix_Acc1, Fix_Acc2Type, Fix_DocHType, Fix_NumPad, Fix_WhDocHTempType:
'   the person remainder kinds, the first and second level accounts, the accounting document
'   kinds, the num-pad keys and the temporary invoice states.
' Where the callers give one member several names, the extra names are members with the same value.
' Enums is a namespace (not a module) so that it merges with the other libraries' Enums namespaces
' in files that import several of them.
Namespace Enums

    ''' <summary>
    ''' The product a build is. Each form's LoadProductSettings picks its images and skin by
    ''' PublicVariables.ProductName_; this build is CH.
    ''' </summary>
    Public Enum ProductName
        None = -1 ' no product, also named:
        NotSelected = None
        NotSepecified = None
        Default_ = None
        Generic = None
        Common = None
        General = None
        CH = 0
        Accounting
        ajina
        AManagement
        Amir
        AmirGnj
        AmirReporter
        AmirSR
        Amir_Sitan
        AmlakSalar
        Anbar
        ATSR
        Auto_Expert
        AzinNegar
        BargPLUS
        Barg_Nama
        BazargamiPLUS
        BazrasPLUS
        BK
        BribeRen
        Browser
        Browser_Lite
        CafeGame
        Charkheh
        Chortakeh
        ChortKar
        Chortke
        ChortkeSkin
        CMS
        Coffee
        Compact
        CyraDor
        DCStore
        DoctorPaziresh
        DokanSpPlus
        DotNetBar
        EasySR
        Emdadyar
        FactorSrawAnalyze
        Fendebex
        Fendebex_ACC
        Fendebex_Company
        Fendebex_ERP
        Fendebex_REST
        Fendebex_RMS
        Fendebex_Service
        Fendebex_SR
        FlSalesroom
        FromSchool
        FullPak
        Galvaren
        Gerdoo
        GozideGar
        Gozideh
        Hamkar
        HesabyarPLUS
        HotelObnenix
        Ideal
        INV
        Invoice
        IxraLio_S
        IxtevelWaterBottling
        Jaltador_SH
        Ladieswears
        Laser
        Lifely_POS
        Light
        Lite
        LordeNia
        ManategSystems
        MeliPayamak
        MellaZa
        Melvetia
        MelvetiaSkin
        MelvetiaSoft
        MelvetiaSystem
        Melvetia_
        Melvetia_POS
        Melvetia_Trader
        Melvetia_v1
        MetroPole
        MobileApp
        Moshtari
        MPLUS
        MyneShop
        MyneShop_Free
        Namayandegi
        Nargan
        NasimNegar
        Omid
        OOK_Salesroom
        Parnik
        PGS
        Pharmacy
        plusManager
        POS
        POS_Lite
        PrimeSR
        PrirotraInformation
        Product_3
        Product_4
        Professional
        Rahkar
        Rahkar_2
        Rahkar_99
        RayanRestaurant
        Restaurant
        Retail
        RP
        Runako
        SaleRoomSystem
        SalesCenter
        Salesman_Lite
        Salesroom
        SalesRoom11
        SalesroomAddinFor7
        SalesroomAnalyze
        SalesroomDotCom_PayPal
        SalesroomFendebex
        SalesroomFendebexPro
        SalesroomFree
        SalesroomI
        SalesroomII
        SalesroomJalsaria
        SalesroomLight
        SalesroomMelvetia
        SalesroomOrginal
        SalesroomPlus
        SalesroomPortable
        SalesroomPos
        SalesroomPro
        SalesroomSoft
        SalesroomStd
        SalesroomV1
        SalesroomV2
        SalesroomWcb
        SalesroomWcc
        SalesroomWithoutCheck
        Salesroom_Melvetia
        Salesroom_SQL
        SalesSupervisor
        Sales_Room
        Sales_Room_For_Accounting
        Sales_Room_For_Management
        Sales_Visitor_Distribution
        Samane
        Secretarial
        Security
        Sepehr_POS
        Sepidar
        ServiceCenter
        Shop
        ShortenedFactor
        Shortkeh
        ShortkehSystem
        ShortKeySystem
        ShrSoft1
        ShrSoft2
        ShwPak
        SimaTosheeh
        SK
        SmartRetailerPro
        SmartShop
        SR
        SRReports
        SRS
        SRSystem
        SRTran
        SR_Gozar
        SR_Melvetia
        SR_Rahkar
        SupermarketSystem
        System1
        System2
        Tadbir
        TAJ
        TAJ2
        TakrirAfzar
        Tola
        TordeTix
        TormeVel
        UOSys
        ValnotroSalesroom
        Vanda
        Waiter
        WelmeviaRestaurant
        WelmeviaShop
        WelmeviaTakhfifAfzar
        Welneren
        WHR
        WorkShopSalesRoom
        Works_Mehvar
    End Enum

    ''' <summary>How a FrmNew... form is opened: to add a row, to edit one or only to show one (FrmReportSaleInvoiceProfit opens an invoice for viewing as 2).</summary>
    Public Enum FrmNewEditModes
        None = -1
        Insert = 0
        Insert_ = Insert
        Insert_Mode = Insert
        Intert = Insert
        [New] = Insert
        New_ = Insert
        NewMode = Insert
        NewItem = Insert
        NewInsert = Insert
        ModeNew = Insert
        Mode_New = Insert
        It_Is_New = Insert
        FrmNew = Insert
        Add = Insert
        AddNew = Insert
        AddNewMode = Insert
        DirectAdd = Insert
        Edit = 1
        Edit_ = Edit
        EditMode = Edit
        Edit_Mode = Edit
        EditItem = Edit
        EditRecord = Edit
        FrmEdit = Edit
        It_Is_Edit = Edit
        ModeEdit = Edit
        Mode_Edit = Edit
        Update = Edit
        Update_ = Edit
        FillData = Edit
        View = 2
        View_ = View
        ViewMode = View
        View_Mode = View
        ViewData = View
        ViewForm = View
        ViewRecord = View
        FrmView = View
        FormView = View
        FormModeView = View
        FormMode_View = View
        FrmInfo = View
        It_Is_View = View
        ModeView = View
        Preview = View
        [ReadOnly] = View
        ReadOnly_ = View
        RoViewItem = View
        Show = View
        Show_ = View
        ShowMode = View
    End Enum

    ''' <summary>
    ''' Which rows a list shows. The values are the indexes of the lists' IsActive combos (active,
    ''' inactive, all), which the forms pass as they are.
    ''' </summary>
    Public Enum IsActive
        Active = 0
        ActiveOnly = Active
        ActiveItems = Active
        Yes = Active
        [True] = Active
        Verified = Active
        InActive = 1
        All = 2
        Both = All
        NotView = All
    End Enum

    ''' <summary>The build kind (PublicVariables.EXE_).</summary>
    Public Enum EXE
        Full = 0
        Demo = 1
        DemoVersion = Demo
        SalesroomDemo = Demo
    End Enum

    ''' <summary>Fix_WhDocType1: a warehouse document brings goods in or takes them out.</summary>
    Public Enum Fix_WhDocType1
        None = 0
        Input = 1
        IN_ = Input
        Input_Warehouse = Input
        InputWarehouse = Input
        Import_Way = Input
        Receipt = Input
        Receive = Input
        WhReceipt = Input
        Warehouse_Ent = Input
        WhDoc_Buy = Input
        Amani = Input
        Output = 2
        OUT = Output
        Output_Warehouse = Output
        OutPutWareHouse = Output
        Export_Way = Output
        Publish = Output
        Payment = Output
        WhHavale = Output
        Warehouse_Exit = Output
        WhDoc_Sell = Output
        Sale = Output
    End Enum

    ''' <summary>
    ''' Fix_WhDocType2: the kind of a warehouse document. FrmUpdateRecordStatusType names purchase 1,
    ''' sales return 2, sale 21, purchase return 22 and wastage 23; a production document's receipt is
    ''' 3 and its issue 24 (FrmSelectManufactureDocH); the transfer and stock-count pairs follow.
    ''' </summary>
    Public Enum Fix_WhDocType2
        None = 0
        null_ = None
        Purchase = 1
        Buy = Purchase
        BuyInvoice = Purchase
        PurchaseInvoice = Purchase
        InPurchaseInvoice = Purchase
        WhDoc_BuyFactor = Purchase
        WhReceipt_BuyFromCustomer = Purchase
        Invoices = Purchase
        _Influx = Purchase
        فاکتور_خريد = Purchase
        فاکتور_خرید = Purchase
        سفارش_تامین_کننده = Purchase
        SaleReturn = 2
        SaleReturnInvoice = SaleReturn
        OutSaleBackInvoice = SaleReturn
        ReturnBuy_CofferPayment = SaleReturn
        WhDoc_ReturnSell = SaleReturn
        WhReceipt_BarForForosh = SaleReturn
        Mored = SaleReturn
        sold = SaleReturn
        EDIT_Factor = SaleReturn
        _Efflux_Consumpt = SaleReturn
        فاکتور_خرید_برگشتی_از_فروش = SaleReturn
        فاکتور_مصرف_داخلي_انبار_هاي_رکوردي = SaleReturn
        برگشت_از_سفارش_مشتری = SaleReturn
        WhRecipt_Manufacture = 3
        ManufactureDoc_To_WhDoc = WhRecipt_Manufacture
        Shift_In = 4
        Warehouse_Ent_By_ShiftDoc = Shift_In
        ComputationIncrease = 5
        WarehouseComputationRecptiveDocH = ComputationIncrease
        Sale = 21
        SaleInvoice = Sale
        SellInvoice = Sale
        OutSaleInvoice = Sale
        FactorForosh = Sale
        Forosh = Sale
        WhDoc_SellFactor = Sale
        WhHavale_SaleToCustomer = Sale
        FactorEmptingFee = Sale
        Gheymat_Foroosh = Sale
        _Efflux = Sale
        فاکتور_فروش = Sale
        سفارش_مشتری = Sale
        PurchaseReturn = 22
        InPurchaseBackInvoice = PurchaseReturn
        ReturnBuy_DeductFromPerson = PurchaseReturn
        WhHavale_BarForKharid = PurchaseReturn
        FactorFeeEntrance = PurchaseReturn
        Pre_Invoice = PurchaseReturn
        _Efflux_Broken = PurchaseReturn
        فاکتور_فروش_برگشتی_از_خرید = PurchaseReturn
        فاکتور_مصرف_داخلي_انبار_هاي_غير_رکوردي = PurchaseReturn
        برگشت_از_سفارش_تامین_کننده = PurchaseReturn
        WhDoc_PreSellFactor = PurchaseReturn
        فاکتور_پیش_فروش = PurchaseReturn
        OtherInvoice = PurchaseReturn
        Input_OmoorTolidi_Zaye = 23
        Consignment = Input_OmoorTolidi_Zaye
        ConsumptionInvoice = Input_OmoorTolidi_Zaye
        WhIsue_Manufacture = 24
        MasterConsumerDoc_To_WhDoc = WhIsue_Manufacture
        Shift_Out = 25
        Warehouse_Exit_By_ShiftDoc = Shift_Out
        ComputationDecrease = 26
        WarehouseComputationPaymentDocH = ComputationDecrease
        ' kinds the forms name but the program has no rows for
        برگشت_کالایی_که_در_اسناد_مونده = 32
        افتتاحی_انبار
        TransferOutFromWarehouse
        ConversionInvoice
        ScrapingInvoice
        CustomerPurchaseInvoice
        MassAveerageInvoice
        FIFOInvoice
        EndFirstInvoice
        WhDoc_Fix_DirectStockAdjusment
        ' the card-reader settle form's names of the four invoices: paid out, then received
        DarEnte = Purchase
        DarEnteDasti = SaleReturn
        PornForush = PurchaseReturn
        ForoshForoush = Sale
    End Enum

    ''' <summary>Fix_ChequeRecStatus: where a received cheque is.</summary>
    Public Enum Fix_ChequeRecStatus
        Pending = 1 ' in the coffer, not cashed yet
        Wait_Recieve = Pending
        Dar_Anbar = Pending
        Cheque_Not_Cashed = Pending
        OpenedChequePayable = Pending
        Infrastructure1 = Pending
        Have_Card = Pending
        Paid = 2 ' cashed
        Cashed = Paid
        نزد_صندوق = Paid ' FrmNewChequeRecD_5 writes it when a cheque deposited in the bank is cashed
        PassedToBank = 3 ' deposited in a bank account
        به_حساب_خواباندن_چک_دریافتی = PassedToBank
        واگذارشده = PassedToBank
        وصول_شده = PassedToBank ' FrmNewChequeRecD_5 cashes only cheques in this state
        NotOpenChequeExtend = PassedToBank
        Spend_Card = 4 ' spent: given to a person
        BeParRakht = Spend_Card
        Returned = 5 ' returned from the coffer or the bank
        برگشتی = Returned
        Expense = 6 ' a spent cheque that came back
        Converted = 7
    End Enum

    ''' <summary>Fix_ChequePayStatus: a paid cheque is waiting to pass or has passed.</summary>
    Public Enum Fix_ChequePayStatus
        UnConfirm = 1
        CHEQUE_Returned = UnConfirm
        Pass = 2
        Passed = Pass
        CHEQUE_Archive = Pass
    End Enum

    ''' <summary>Fix_SimpleDocType: the kinds of simple receipt / payment documents (their access codes are 5023 + the value).</summary>
    Public Enum Fix_SimpleDocType
        NONE = 0
        VORDE = 1
        Cash_Resipt = VORDE
        ReceiveFromPerson = VORDE
        VARIZ = 2
        Buy_Offline = VARIZ
        PARDAKHT = 3
        Cash_Disbursement = PARDAKHT
        CurrencyPayment = PARDAKHT
        DARYAFT = 4
        Bank_trans = DARYAFT
        HAVALE = 5
        Online_Paying = HAVALE
        EBTAL = 6
        Online_Receipt = EBTAL
        KARMOZD = 7
        Cheque_Receipt = KARMOZD
        EZAFEKAR = 8
        BankAccs_Tranc_Creditor = EZAFEKAR
        ELAM_BEDEHI_VORDE = 9
        BankAccs_Tranc_DeptorOrCreditor = ELAM_BEDEHI_VORDE
        ELAM_BEDEHI_PARDAKHT = 10
        Expenses_Cash_Disbursement = ELAM_BEDEHI_PARDAKHT
        ExpenseDeclaration = ELAM_BEDEHI_PARDAKHT
    End Enum

    ''' <summary>Fix_GoodType: goods (1) and services (2).</summary>
    Public Enum Fix_GoodType
        AllWithoutServices = 0 ' a filter: every good that is not a service
        Kala = 1
        Product = Kala
        EventGood = Kala
        non_material = Kala
        Service = 2
    End Enum

    ''' <summary>Fix_PercentOrPrice: an invoice increase or decrease is a percent (1) or an amount (2).</summary>
    Public Enum Fix_PercentOrPrice
        Percent = 1
        Price = 2
    End Enum

    ''' <summary>Fix_DiscountType: a discount as a percent (1) or an amount (2).</summary>
    Public Enum Fix_DiscountType
        NotDefined = 0
        Free = NotDefined
        Percent = 1
        Percentage = Percent
        DiscountPercent = Percent
        Percent_Discount = Percent
        Price = 2
        Price_Discount = Price
        CurrencyValue = Price
    End Enum

    ''' <summary>Fix_PersonRemainderType: when a person's opening remainder was made.</summary>
    Public Enum Fix_PersonRemainderType
        BeforeProjectActivity = 1
        AfterProjectActivity = 2
        HisAccounted = 3
        PersonOE = 4
    End Enum

    ''' <summary>Which side of an account's remainder is asked for: debit minus credit, or credit minus debit.</summary>
    Public Enum RemainderType
        Debtor = 1
        RemainderBedehkar = Debtor
        All_Remainder = Debtor
        WithFactor = Debtor
        WithoutSanad = Debtor
        BranchAccount = Debtor
        Creditor = 2
    End Enum

    ''' <summary>Fix_Acc1: the first level accounts the cash balance report sums.</summary>
    Public Enum Fix_Acc1
        COFFERS = 1
        BANK_ACCOUNTS = 2
        CHECK_RECIVE = 3
        SALE = 7
    End Enum

    ''' <summary>Fix_Acc2Type: what a second level account stands for.</summary>
    Public Enum Fix_Acc2Type
        Person = 1
        Coffer = 2
        Coffers = Coffer
        BankAccount = 3
        Banks = BankAccount
        ExpenseType = 4
    End Enum

    ''' <summary>Fix_DocHType: what made an accounting document.</summary>
    Public Enum Fix_DocHType
        DocH_AccDoc_Faktor_Kharid = 1 ' purchase invoice
        DocH_AccDoc_Faktor_Froush = 2 ' sale invoice
        DocH_AccDoc_Faktor_Masraf_Daxeli_NonRecord = 3 ' purchase return
        DocH_AccDoc_Faktor_Masraf_Daxeli_Record = 4 ' sales return
        ChequeRec = 5
        ChequePayH = 6
        SimpleDoc = 7
        Get_ChequeRec_PaidStatuseReocord = 8 ' FrmSelectChequeRecH_2: a cashed cheque's document is type 8
        OpenCloseCashBankBalance = 10
        Get_ChequeRec_ConvertedStatuseReocord = 11 ' FrmSelectChequeRecH_2: type 11
    End Enum

    ''' <summary>Fix_NumPad: the keys 0 to 9 of the num-pad good buttons.</summary>
    Public Enum Fix_NumPad
        Num0 = 0
        Num1
        Num2
        Num3
        Num4
        Num5
        Num6
        Num7
        Num8
        Num9
    End Enum

    ''' <summary>Fix_WhDocHTempType: what became of a temporary invoice.</summary>
    Public Enum Fix_WhDocHTempType ' 1 is a temporary invoice still open
        Cancel = 2
        Restored_ByUser = 3
    End Enum

    ' Access codes (the Access table): 5xxx add, 6xxx edit, 7xxx delete, 8xxx other rights.
    Public Enum AccessID
        فرم_کالا_جدید = 5003
        فرم_کالا_ویرایش = 6003
        فرم_کالا_حذف = 7003
    End Enum

    Public Enum AccessLevelList
        Salesroom_Service_FromAdd = 5005
        Salesroom_Service_FromEdit = 6005
        Salesroom_Service_FromDelete = 7005
    End Enum

    Public Enum APIs
        Salesroom_WhDocH_Add = 5021
        Salesroom_WhDocH_Edit = 6021
        Salesroom_WhDocH_Delete = 7021
    End Enum

    Public Enum AccessNames_Home
        WarehouseComputationDocH_Add = 5022
        WarehouseComputationDocH_Edit = 6022
        WarehouseComputationDocH_Delete = 7022
    End Enum

    Public Enum UserAccess
        ACCESS_ChequePay_PassCheque = 6018
    End Enum

    ''' <summary>Restoring a temporary invoice needs the right to add an invoice of its kind.</summary>
    Public Enum UserPermissions
        Access_CreateNew_BuyFactor_AfterSave = 5014
        Access_CreateNew_SellFactor_AfterSave = 5015
        Access_CreateNew_PreSellFactor_AfterSave = 5016
        Access_CreateNew_ReturnSellFactor_AfterSave = 5017
    End Enum

    ' My.Settings.AppFormsViewMode (FrmAppGraphicalSettings): 0 = each form in its own window,
    ' maximized on request and owned by the main window when IsFormOwnerActive is set; 1 = every
    ' form inside the main window. The forms name the two values in these ways:
    Public Enum AppFormsViewMode
        Maximized = 0
        Workspace = 0
        ShowSingleForm = 0
        Child = 0
        FormsMode_Maximized = 0
        BoundToMainFormOwner = 0
        Replace = 0
        Normal = 1
        MDI = 1
        IsMDIChild = 1
        ShowMultiChildForms = 1
        FormsMode_Normal = 1
        AllFormsMdiChild = 1
        WindowState = 1
        StartPosition = 1
    End Enum

    Public Enum AppFormsViewModes
        SinglePage = 0
        ShowFormOnTabPage = 0
        ShowMaxmized = 0
        MDI = 1
        ShowFormNormal = 1
        Restored = 1
        ShowFormAsMDIChild = 2
    End Enum

    Public Enum Fix_AppFormsViewModes
        ByUserSettings = 0
        MdiChild = 1
        TabForm = 2
    End Enum

    Public Enum FormsViewMode
        Dialog = 0
        Normal = 0
        Default_ViewMode = 0
        MDI_Children = 0
        Forms = 1
        MDI = 1
        SmallSize_ViewMode = 1
        Tabbed_MDI_Children = 1
    End Enum

    Public Enum FormViewMode
        Maximized = 0
        ViewAsFormOwner = 0
        FormViewMode_MaximizeSizeAndDock = 0
        Normal = 1
        ViewAsMdiForm = 1
        FormViewMode_NormalSizeAndDock = 1
    End Enum

    Public Enum Enums_AppFormsViewMode
        MDI_Child_Form = 0
        InMdi_NewWindow = 1
    End Enum

    Public Enum ViewMdiMode
        Normal = 0
        Maximized = 1
    End Enum

    Public Enum ShowMode
        Maximized = 0
        Normal = 1
    End Enum

    Public Enum MDIFormsViewMode
        Maximized = 0
        Normal = 1
    End Enum

    Public Enum frmWindowState
        Max = 0
        min = 1
    End Enum

    Public Enum AppFormsViewModeEnum
        MdiChildMaximized = 0
        MdiChildNormal = 1
    End Enum

    Public Enum ForminWindowsModes
        Maximized = 0
        Normal = 1
    End Enum

    ''' <summary>
    ''' The invoice kinds FrmEditWhDocH_2 (settling an invoice) groups: Forosh holds the invoices
    ''' this side pays for (no received cheque is registered on them), kharid the ones it is paid
    ''' for (no cheque is paid or spent on them).
    ''' </summary>
    Public NotInheritable Class Fix_WhuttAl_
        Public Enum Forosh
            pFac = Fix_WhDocType2.Purchase
            pFac_Mosadar = Fix_WhDocType2.SaleReturn
        End Enum
        Public Enum kharid
            pFac_moshtaree = Fix_WhDocType2.Sale
            pFac_Bar_gasht_AZ_forush = Fix_WhDocType2.PurchaseReturn
        End Enum
    End Class

End Namespace

' Two names of the AppFormsViewMode setting that files importing only SR_Common use.
Public Enum ApplicationFormsViewMode
    Maximized = 0
    Normal = 1
End Enum

Public Enum eAppFormsViewMode
    FromOwner = 0
    FromMDI = 1
End Enum
