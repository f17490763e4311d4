Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.DotNetBarManager1 = New DevComponents.DotNetBar.DotNetBarManager(Me.components)
        Me.DockSite4 = New DevComponents.DotNetBar.DockSite
        Me.DockSite1 = New DevComponents.DotNetBar.DockSite
        Me.DockSite2 = New DevComponents.DotNetBar.DockSite
        Me.DockBar = New DevComponents.DotNetBar.Bar
        Me.PanelDockContainer1 = New DevComponents.DotNetBar.PanelDockContainer
        Me.SideBar1 = New DevComponents.DotNetBar.SideBar
        Me.sbpBaseInfo = New DevComponents.DotNetBar.SideBarPanelItem
        Me.btnPerson = New DevComponents.DotNetBar.ButtonItem
        Me.btnGood = New DevComponents.DotNetBar.ButtonItem
        Me.btnServices = New DevComponents.DotNetBar.ButtonItem
        Me.btnPersonCategory = New DevComponents.DotNetBar.ButtonItem
        Me.btnGoodCategory = New DevComponents.DotNetBar.ButtonItem
        Me.btnGoodCategoryTree = New DevComponents.DotNetBar.ButtonItem
        Me.btnSelectBankAccount = New DevComponents.DotNetBar.ButtonItem
        Me.btnSelectChequeBook = New DevComponents.DotNetBar.ButtonItem
        Me.btnProductionFormula = New DevComponents.DotNetBar.ButtonItem
        Me.btnSelectCoffer = New DevComponents.DotNetBar.ButtonItem
        Me.btnSelectExpenseType = New DevComponents.DotNetBar.ButtonItem
        Me.sbpOperation = New DevComponents.DotNetBar.SideBarPanelItem
        Me.btnNewKharid = New DevComponents.DotNetBar.ButtonItem
        Me.btnNewForosh = New DevComponents.DotNetBar.ButtonItem
        Me.btnNewBarghashtAzKharid = New DevComponents.DotNetBar.ButtonItem
        Me.btnNewBarghashtAzForosh = New DevComponents.DotNetBar.ButtonItem
        Me.btnNewManufactureDoc = New DevComponents.DotNetBar.ButtonItem
        Me.btnWastage = New DevComponents.DotNetBar.ButtonItem
        Me.btnNewShiftDocH = New DevComponents.DotNetBar.ButtonItem
        Me.btnWarehouseComputationDoc = New DevComponents.DotNetBar.ButtonItem
        Me.DockContainerItem1 = New DevComponents.DotNetBar.DockContainerItem
        Me.DockSite8 = New DevComponents.DotNetBar.DockSite
        Me.DockSite5 = New DevComponents.DotNetBar.DockSite
        Me.DockSite6 = New DevComponents.DotNetBar.DockSite
        Me.DockSite7 = New DevComponents.DotNetBar.DockSite
        Me.Bar1 = New DevComponents.DotNetBar.Bar
        Me.mnuBaseInfo = New DevComponents.DotNetBar.ButtonItem
        Me.mnuPerson_BaseInfo = New DevComponents.DotNetBar.ButtonItem
        Me.mnuPerson = New DevComponents.DotNetBar.ButtonItem
        Me.mnuPersonCategory = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSelectDiscountGroupPerson = New DevComponents.DotNetBar.ButtonItem
        Me.mnuGoods_BaseInfo = New DevComponents.DotNetBar.ButtonItem
        Me.mnuGood = New DevComponents.DotNetBar.ButtonItem
        Me.mnuGoodCategory = New DevComponents.DotNetBar.ButtonItem
        Me.mnuGoodCategoryTree = New DevComponents.DotNetBar.ButtonItem
        Me.mnuServices = New DevComponents.DotNetBar.ButtonItem
        Me.mnuMeasureUnit = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSelectCodingSystems = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSelectDiscountGroupGood = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSelectTaxGroupGood = New DevComponents.DotNetBar.ButtonItem
        Me.mnuInvoices_BaseInfo = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSelectInvoiceIncrease = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSelectInvoiceDecrease = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSelectGoodNumPadCategory = New DevComponents.DotNetBar.ButtonItem
        Me.mnuBank_BaseInfo = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSelectBankAccount = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSelectChequeBook = New DevComponents.DotNetBar.ButtonItem
        Me.mnuMali_BaseInfo = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSelectCoffer = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSelectExpenseType = New DevComponents.DotNetBar.ButtonItem
        Me.mnuAnbar_BaseInfo = New DevComponents.DotNetBar.ButtonItem
        Me.mnuWarehouse = New DevComponents.DotNetBar.ButtonItem
        Me.mnuProductionFormula = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSecurity = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSelectUserInfo = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSelectRoles = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSettings = New DevComponents.DotNetBar.ButtonItem
        Me.mnuAppSettings = New DevComponents.DotNetBar.ButtonItem
        Me.mnuAppUserSettings = New DevComponents.DotNetBar.ButtonItem
        Me.mnuFix_Reports = New DevComponents.DotNetBar.ButtonItem
        Me.mnuOperation = New DevComponents.DotNetBar.ButtonItem
        Me.mnuKharidForosh = New DevComponents.DotNetBar.ButtonItem
        Me.mnuNewKharid = New DevComponents.DotNetBar.ButtonItem
        Me.mnuNewForosh = New DevComponents.DotNetBar.ButtonItem
        Me.mnuNewBarghashtAzKharid = New DevComponents.DotNetBar.ButtonItem
        Me.mnuNewBarghashtAzForosh = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSelectInvoices = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSelectWhDocHTemp = New DevComponents.DotNetBar.ButtonItem
        Me.mnuCheckAndBank = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSelectChequePayH = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSelectChequePayH_Archive = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSelectChequeRecH = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSelectChequeRecH_4 = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSelectChequeRecH_5 = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSelectChequeRecH_3 = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSelectChequeRecH_2 = New DevComponents.DotNetBar.ButtonItem
        Me.mnuMaliOperation = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSelectSimpleDoc = New DevComponents.DotNetBar.ButtonItem
        Me.mnuAnbar = New DevComponents.DotNetBar.ButtonItem
        Me.mnuNewShiftDocH = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSelectShiftDocH = New DevComponents.DotNetBar.ButtonItem
        Me.mnuWastage = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSelectWhDocWastage = New DevComponents.DotNetBar.ButtonItem
        Me.mnuWarehouseComputationDoc = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSelectWarehouseComputationDoc = New DevComponents.DotNetBar.ButtonItem
        Me.mnuNewManufactureDoc = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSelectManufactureDocH = New DevComponents.DotNetBar.ButtonItem
        Me.mnuUpdateRecordStatusType = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReport = New DevComponents.DotNetBar.ButtonItem
        Me.mnuPersonReports = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportPersonInvoices = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportPersonInvoicesDetails = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportPersonCheckRecs = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportPersonCheckPays = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportDebtors = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportCreditors = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportPurchaseAndSale = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportWhDocH = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportWhDocHSummurize = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportWhDocDItems = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportWhDocDItemsCountCompare = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportSaleInvoiceProfit = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportInvoicesSummurize = New DevComponents.DotNetBar.ButtonItem
        Me.mnuGoodReports = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportGoodInvoicesDetails = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportGoodInvoicesDetailsGroupPerson = New DevComponents.DotNetBar.ButtonItem
        Me.mnuServicesReport = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportServiceInvoicesDetails = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportServiceInvoicesDetailsGroupPerson = New DevComponents.DotNetBar.ButtonItem
        Me.mnuWarhouseReports = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportGoodCardex = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportStock = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportStockPrice = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportOrderPoint = New DevComponents.DotNetBar.ButtonItem
        Me.mnuChecqueReports = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportCheckRec = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportCheckPay = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSimpleDocReport = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportSimpleDocSummurize = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportAnalyze = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportCashBalance = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportAccounting = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportAccountBook = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSelectDoc = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportProfit = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportBalanceSheet_1 = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportBalanceSheet_2 = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportBalanceSheet_1_Acc2 = New DevComponents.DotNetBar.ButtonItem
        Me.mnuReportBalanceSheet_2_Acc2 = New DevComponents.DotNetBar.ButtonItem
        Me.mnuPossibilities = New DevComponents.DotNetBar.ButtonItem
        Me.mnuBackUp = New DevComponents.DotNetBar.ButtonItem
        Me.mnuRestoreDB = New DevComponents.DotNetBar.ButtonItem
        Me.mnuChangePassword = New DevComponents.DotNetBar.ButtonItem
        Me.mnuPrintReservedBarcode = New DevComponents.DotNetBar.ButtonItem
        Me.mnuWebCam = New DevComponents.DotNetBar.ButtonItem
        Me.mnuRestart = New DevComponents.DotNetBar.ButtonItem
        Me.mnuView = New DevComponents.DotNetBar.ButtonItem
        Me.mnuViewBar3 = New DevComponents.DotNetBar.ButtonItem
        Me.mnuViewBar4 = New DevComponents.DotNetBar.ButtonItem
        Me.mnuExit = New DevComponents.DotNetBar.ButtonItem
        Me.mnuSuperAdmin = New DevComponents.DotNetBar.ButtonItem
        Me.mnuTransfer = New DevComponents.DotNetBar.ButtonItem
        Me.mnuTransferFromMelvetiaVer_1039 = New DevComponents.DotNetBar.ButtonItem
        Me.Bar3 = New DevComponents.DotNetBar.Bar
        Me.tolWindows = New DevComponents.DotNetBar.ButtonItem
        Me.tolArrangeIcons = New DevComponents.DotNetBar.ButtonItem
        Me.tolTileVertical = New DevComponents.DotNetBar.ButtonItem
        Me.tolTileHorizontal = New DevComponents.DotNetBar.ButtonItem
        Me.tolCascade = New DevComponents.DotNetBar.ButtonItem
        Me.tolCloseAll = New DevComponents.DotNetBar.ButtonItem
        Me.tolMinimizeAll = New DevComponents.DotNetBar.ButtonItem
        Me.tolAppGraphicalSetting = New DevComponents.DotNetBar.ButtonItem
        Me.tolCalculator = New DevComponents.DotNetBar.ButtonItem
        Me.tolOnScreenKeyboard = New DevComponents.DotNetBar.ButtonItem
        Me.tolMagnifier = New DevComponents.DotNetBar.ButtonItem
        Me.tolLock = New DevComponents.DotNetBar.ButtonItem
        Me.tolShowDockBar = New DevComponents.DotNetBar.ButtonItem
        Me.tolMenues = New DevComponents.DotNetBar.ButtonItem
        Me.tolDesktop = New DevComponents.DotNetBar.ButtonItem
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem
        Me.btnSoftwareName = New DevComponents.DotNetBar.ButtonItem
        Me.btnSoftwareVersion = New DevComponents.DotNetBar.ButtonItem
        Me.Bar2 = New DevComponents.DotNetBar.Bar
        Me.ButtonItem14 = New DevComponents.DotNetBar.ButtonItem
        Me.MdiWindowListItem1 = New DevComponents.DotNetBar.MdiWindowListItem
        Me.DockSite3 = New DevComponents.DotNetBar.DockSite
        Me.ControlContainerItem1 = New DevComponents.DotNetBar.ControlContainerItem
        Me.Bar4 = New DevComponents.DotNetBar.Bar
        Me.btnTest = New DevComponents.DotNetBar.ButtonItem
        Me.btnCurrentUserInfo = New DevComponents.DotNetBar.ButtonItem
        Me.btnToday = New DevComponents.DotNetBar.ButtonItem
        Me.RibbonControl1 = New DevComponents.DotNetBar.RibbonControl
        Me.RibbonPanel1 = New DevComponents.DotNetBar.RibbonPanel
        Me.RibbonBar1 = New DevComponents.DotNetBar.RibbonBar
        Me.RibbonPanel2 = New DevComponents.DotNetBar.RibbonPanel
        Me.RibbonTabItem1 = New DevComponents.DotNetBar.RibbonTabItem
        Me.RibbonTabItem2 = New DevComponents.DotNetBar.RibbonTabItem
        Me.Office2007StartButton1 = New DevComponents.DotNetBar.Office2007StartButton
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer
        Me.ItemContainer2 = New DevComponents.DotNetBar.ItemContainer
        Me.ItemContainer3 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItem2 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem3 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem4 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem5 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem6 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem7 = New DevComponents.DotNetBar.ButtonItem
        Me.GalleryContainer1 = New DevComponents.DotNetBar.GalleryContainer
        Me.labelItem8 = New DevComponents.DotNetBar.LabelItem
        Me.ButtonItem8 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem9 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem10 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem11 = New DevComponents.DotNetBar.ButtonItem
        Me.ItemContainer4 = New DevComponents.DotNetBar.ItemContainer
        Me.ButtonItem12 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem13 = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem
        Me.Timer_SiteView = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_StartInternetCommunication = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_NewVersion = New System.Windows.Forms.Timer(Me.components)
        Me.DockSite2.SuspendLayout()
        CType(Me.DockBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockBar.SuspendLayout()
        Me.PanelDockContainer1.SuspendLayout()
        Me.DockSite7.SuspendLayout()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bar3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Bar4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RibbonControl1.SuspendLayout()
        Me.RibbonPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DotNetBarManager1
        '
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.F1)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlC)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlA)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlV)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlX)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlZ)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.CtrlY)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.Del)
        Me.DotNetBarManager1.AutoDispatchShortcuts.Add(DevComponents.DotNetBar.eShortcut.Ins)
        Me.DotNetBarManager1.BottomDockSite = Me.DockSite4
        Me.DotNetBarManager1.DefinitionName = ""
        Me.DotNetBarManager1.EnableFullSizeDock = False
        Me.DotNetBarManager1.LeftDockSite = Me.DockSite1
        Me.DotNetBarManager1.ParentForm = Me
        Me.DotNetBarManager1.RightDockSite = Me.DockSite2
        Me.DotNetBarManager1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.DotNetBarManager1.ToolbarBottomDockSite = Me.DockSite8
        Me.DotNetBarManager1.ToolbarLeftDockSite = Me.DockSite5
        Me.DotNetBarManager1.ToolbarRightDockSite = Me.DockSite6
        Me.DotNetBarManager1.ToolbarTopDockSite = Me.DockSite7
        Me.DotNetBarManager1.TopDockSite = Me.DockSite3
        '
        'DockSite4
        '
        Me.DockSite4.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DockSite4.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer
        Me.DockSite4.Location = New System.Drawing.Point(0, 564)
        Me.DockSite4.Name = "DockSite4"
        Me.DockSite4.Size = New System.Drawing.Size(784, 0)
        Me.DockSite4.TabIndex = 4
        Me.DockSite4.TabStop = False
        '
        'DockSite1
        '
        Me.DockSite1.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite1.Dock = System.Windows.Forms.DockStyle.Left
        Me.DockSite1.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer
        Me.DockSite1.Location = New System.Drawing.Point(0, 79)
        Me.DockSite1.Name = "DockSite1"
        Me.DockSite1.Size = New System.Drawing.Size(0, 485)
        Me.DockSite1.TabIndex = 1
        Me.DockSite1.TabStop = False
        '
        'DockSite2
        '
        Me.DockSite2.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite2.Controls.Add(Me.DockBar)
        Me.DockSite2.Dock = System.Windows.Forms.DockStyle.Right
        Me.DockSite2.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer(New DevComponents.DotNetBar.DocumentBaseContainer() {New DevComponents.DotNetBar.DocumentBarContainer(Me.DockBar, 248, 485)}, DevComponents.DotNetBar.eOrientation.Horizontal)
        Me.DockSite2.Location = New System.Drawing.Point(533, 79)
        Me.DockSite2.Name = "DockSite2"
        Me.DockSite2.Size = New System.Drawing.Size(251, 485)
        Me.DockSite2.TabIndex = 2
        Me.DockSite2.TabStop = False
        '
        'DockBar
        '
        Me.DockBar.AccessibleDescription = "DotNetBar Bar (DockBar)"
        Me.DockBar.AccessibleName = "DotNetBar Bar"
        Me.DockBar.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.DockBar.AutoSyncBarCaption = True
        Me.DockBar.CanCustomize = False
        Me.DockBar.CanDockBottom = False
        Me.DockBar.CanDockTab = False
        Me.DockBar.CanDockTop = False
        Me.DockBar.CanHide = True
        Me.DockBar.CloseSingleTab = True
        Me.DockBar.Controls.Add(Me.PanelDockContainer1)
        Me.DockBar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DockBar.GrabHandleStyle = DevComponents.DotNetBar.eGrabHandleStyle.ResizeHandle
        Me.DockBar.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.DockContainerItem1})
        Me.DockBar.LayoutType = DevComponents.DotNetBar.eLayoutType.DockContainer
        Me.DockBar.Location = New System.Drawing.Point(3, 0)
        Me.DockBar.Name = "DockBar"
        Me.DockBar.Size = New System.Drawing.Size(248, 485)
        Me.DockBar.Stretch = True
        Me.DockBar.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.DockBar.TabIndex = 0
        Me.DockBar.TabStop = False
        Me.DockBar.Text = "منوهای برنامه"
        Me.DockBar.Visible = False
        '
        'PanelDockContainer1
        '
        Me.PanelDockContainer1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelDockContainer1.Controls.Add(Me.SideBar1)
        Me.PanelDockContainer1.Location = New System.Drawing.Point(3, 23)
        Me.PanelDockContainer1.Name = "PanelDockContainer1"
        Me.PanelDockContainer1.Size = New System.Drawing.Size(242, 459)
        Me.PanelDockContainer1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelDockContainer1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.PanelDockContainer1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground2
        Me.PanelDockContainer1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.PanelDockContainer1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelDockContainer1.Style.GradientAngle = 90
        Me.PanelDockContainer1.TabIndex = 0
        '
        'SideBar1
        '
        Me.SideBar1.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.SideBar1.BorderStyle = DevComponents.DotNetBar.eBorderType.None
        Me.SideBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SideBar1.ExpandedPanel = Me.sbpBaseInfo
        Me.SideBar1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.SideBar1.Location = New System.Drawing.Point(0, 0)
        Me.SideBar1.Name = "SideBar1"
        Me.SideBar1.Panels.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.sbpBaseInfo, Me.sbpOperation})
        Me.SideBar1.Size = New System.Drawing.Size(242, 459)
        Me.SideBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.SideBar1.TabIndex = 0
        Me.SideBar1.Text = "SideBar1"
        '
        'sbpBaseInfo
        '
        Me.sbpBaseInfo.FontBold = True
        Me.sbpBaseInfo.Name = "sbpBaseInfo"
        Me.sbpBaseInfo.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btnPerson, Me.btnGood, Me.btnServices, Me.btnPersonCategory, Me.btnGoodCategory, Me.btnGoodCategoryTree, Me.btnSelectBankAccount, Me.btnSelectChequeBook, Me.btnProductionFormula, Me.btnSelectCoffer, Me.btnSelectExpenseType})
        Me.sbpBaseInfo.Text = "تعاریف"
        '
        'btnPerson
        '
        Me.btnPerson.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnPerson.ImagePaddingHorizontal = 8
        Me.btnPerson.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btnPerson.Name = "btnPerson"
        Me.btnPerson.Text = "اشخاص"
        '
        'btnGood
        '
        Me.btnGood.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnGood.ImagePaddingHorizontal = 8
        Me.btnGood.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btnGood.Name = "btnGood"
        Me.btnGood.Text = "کالاها"
        '
        'btnServices
        '
        Me.btnServices.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnServices.ImagePaddingHorizontal = 8
        Me.btnServices.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btnServices.Name = "btnServices"
        Me.btnServices.Text = "خدمات"
        '
        'btnPersonCategory
        '
        Me.btnPersonCategory.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnPersonCategory.ImagePaddingHorizontal = 8
        Me.btnPersonCategory.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btnPersonCategory.Name = "btnPersonCategory"
        Me.btnPersonCategory.Text = "طبقه بندی اشخاص"
        '
        'btnGoodCategory
        '
        Me.btnGoodCategory.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnGoodCategory.ImagePaddingHorizontal = 8
        Me.btnGoodCategory.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btnGoodCategory.Name = "btnGoodCategory"
        Me.btnGoodCategory.Text = "طبقه بندی کالاها"
        '
        'btnGoodCategoryTree
        '
        Me.btnGoodCategoryTree.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnGoodCategoryTree.ImagePaddingHorizontal = 8
        Me.btnGoodCategoryTree.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btnGoodCategoryTree.Name = "btnGoodCategoryTree"
        Me.btnGoodCategoryTree.Text = "درختواره طبقه بندی کالاها"
        '
        'btnSelectBankAccount
        '
        Me.btnSelectBankAccount.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnSelectBankAccount.ImagePaddingHorizontal = 8
        Me.btnSelectBankAccount.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btnSelectBankAccount.Name = "btnSelectBankAccount"
        Me.btnSelectBankAccount.Text = "حسابهای بانکی"
        '
        'btnSelectChequeBook
        '
        Me.btnSelectChequeBook.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnSelectChequeBook.ImagePaddingHorizontal = 8
        Me.btnSelectChequeBook.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btnSelectChequeBook.Name = "btnSelectChequeBook"
        Me.btnSelectChequeBook.Text = "دسته چکها"
        '
        'btnProductionFormula
        '
        Me.btnProductionFormula.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnProductionFormula.ImagePaddingHorizontal = 8
        Me.btnProductionFormula.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btnProductionFormula.Name = "btnProductionFormula"
        Me.btnProductionFormula.Text = "فرمول ساخت کالا"
        '
        'btnSelectCoffer
        '
        Me.btnSelectCoffer.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnSelectCoffer.ImagePaddingHorizontal = 8
        Me.btnSelectCoffer.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btnSelectCoffer.Name = "btnSelectCoffer"
        Me.btnSelectCoffer.Text = "صندوق ها"
        '
        'btnSelectExpenseType
        '
        Me.btnSelectExpenseType.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnSelectExpenseType.ImagePaddingHorizontal = 8
        Me.btnSelectExpenseType.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btnSelectExpenseType.Name = "btnSelectExpenseType"
        Me.btnSelectExpenseType.Text = "انواع هزینه ها"
        '
        'sbpOperation
        '
        Me.sbpOperation.FontBold = True
        Me.sbpOperation.Name = "sbpOperation"
        Me.sbpOperation.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btnNewKharid, Me.btnNewForosh, Me.btnNewBarghashtAzKharid, Me.btnNewBarghashtAzForosh, Me.btnNewManufactureDoc, Me.btnWastage, Me.btnNewShiftDocH, Me.btnWarehouseComputationDoc})
        Me.sbpOperation.Text = "عملیات"
        '
        'btnNewKharid
        '
        Me.btnNewKharid.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnNewKharid.ImagePaddingHorizontal = 8
        Me.btnNewKharid.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btnNewKharid.Name = "btnNewKharid"
        Me.btnNewKharid.Text = "ثبت فاکتور خرید"
        '
        'btnNewForosh
        '
        Me.btnNewForosh.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnNewForosh.ImagePaddingHorizontal = 8
        Me.btnNewForosh.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btnNewForosh.Name = "btnNewForosh"
        Me.btnNewForosh.Text = "ثبت فاکتور فروش"
        '
        'btnNewBarghashtAzKharid
        '
        Me.btnNewBarghashtAzKharid.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnNewBarghashtAzKharid.ImagePaddingHorizontal = 8
        Me.btnNewBarghashtAzKharid.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btnNewBarghashtAzKharid.Name = "btnNewBarghashtAzKharid"
        Me.btnNewBarghashtAzKharid.Text = "ثبت فاکتور برگشت از خرید"
        '
        'btnNewBarghashtAzForosh
        '
        Me.btnNewBarghashtAzForosh.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnNewBarghashtAzForosh.ImagePaddingHorizontal = 8
        Me.btnNewBarghashtAzForosh.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btnNewBarghashtAzForosh.Name = "btnNewBarghashtAzForosh"
        Me.btnNewBarghashtAzForosh.Text = "ثبت فاکتور برگشت از فروش"
        '
        'btnNewManufactureDoc
        '
        Me.btnNewManufactureDoc.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnNewManufactureDoc.ImagePaddingHorizontal = 8
        Me.btnNewManufactureDoc.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btnNewManufactureDoc.Name = "btnNewManufactureDoc"
        Me.btnNewManufactureDoc.Text = "ثبت سند تولید"
        '
        'btnWastage
        '
        Me.btnWastage.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnWastage.ImagePaddingHorizontal = 8
        Me.btnWastage.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btnWastage.Name = "btnWastage"
        Me.btnWastage.Text = "ثبت ضایعات"
        '
        'btnNewShiftDocH
        '
        Me.btnNewShiftDocH.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnNewShiftDocH.ImagePaddingHorizontal = 8
        Me.btnNewShiftDocH.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btnNewShiftDocH.Name = "btnNewShiftDocH"
        Me.btnNewShiftDocH.Text = "ثبت سند انتقال کالا بین انبارها"
        '
        'btnWarehouseComputationDoc
        '
        Me.btnWarehouseComputationDoc.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnWarehouseComputationDoc.ImagePaddingHorizontal = 8
        Me.btnWarehouseComputationDoc.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btnWarehouseComputationDoc.Name = "btnWarehouseComputationDoc"
        Me.btnWarehouseComputationDoc.Text = "ثبت سند انبارگردانی"
        '
        'DockContainerItem1
        '
        Me.DockContainerItem1.Control = Me.PanelDockContainer1
        Me.DockContainerItem1.DefaultFloatingSize = New System.Drawing.Size(202, 400)
        Me.DockContainerItem1.Name = "DockContainerItem1"
        Me.DockContainerItem1.Text = "منوهای برنامه"
        '
        'DockSite8
        '
        Me.DockSite8.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite8.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DockSite8.Location = New System.Drawing.Point(0, 564)
        Me.DockSite8.Name = "DockSite8"
        Me.DockSite8.Size = New System.Drawing.Size(784, 0)
        Me.DockSite8.TabIndex = 8
        Me.DockSite8.TabStop = False
        '
        'DockSite5
        '
        Me.DockSite5.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite5.Dock = System.Windows.Forms.DockStyle.Left
        Me.DockSite5.Location = New System.Drawing.Point(0, 79)
        Me.DockSite5.Name = "DockSite5"
        Me.DockSite5.Size = New System.Drawing.Size(0, 485)
        Me.DockSite5.TabIndex = 5
        Me.DockSite5.TabStop = False
        '
        'DockSite6
        '
        Me.DockSite6.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite6.Dock = System.Windows.Forms.DockStyle.Right
        Me.DockSite6.Location = New System.Drawing.Point(784, 79)
        Me.DockSite6.Name = "DockSite6"
        Me.DockSite6.Size = New System.Drawing.Size(0, 485)
        Me.DockSite6.TabIndex = 6
        Me.DockSite6.TabStop = False
        '
        'DockSite7
        '
        Me.DockSite7.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite7.Controls.Add(Me.Bar1)
        Me.DockSite7.Controls.Add(Me.Bar3)
        Me.DockSite7.Controls.Add(Me.Bar2)
        Me.DockSite7.Dock = System.Windows.Forms.DockStyle.Top
        Me.DockSite7.Location = New System.Drawing.Point(0, 0)
        Me.DockSite7.Name = "DockSite7"
        Me.DockSite7.Size = New System.Drawing.Size(784, 79)
        Me.DockSite7.TabIndex = 7
        Me.DockSite7.TabStop = False
        '
        'Bar1
        '
        Me.Bar1.AccessibleDescription = "DotNetBar Bar (Bar1)"
        Me.Bar1.AccessibleName = "DotNetBar Bar"
        Me.Bar1.AccessibleRole = System.Windows.Forms.AccessibleRole.MenuBar
        Me.Bar1.CanCustomize = False
        Me.Bar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Bar1.DockSide = DevComponents.DotNetBar.eDockSide.Top
        Me.Bar1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuBaseInfo, Me.mnuOperation, Me.mnuReport, Me.mnuPossibilities, Me.mnuExit, Me.mnuSuperAdmin})
        Me.Bar1.Location = New System.Drawing.Point(0, 0)
        Me.Bar1.MenuBar = True
        Me.Bar1.Name = "Bar1"
        Me.Bar1.Size = New System.Drawing.Size(784, 24)
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Bar1.TabIndex = 0
        Me.Bar1.TabStop = False
        Me.Bar1.Text = "Bar1"
        '
        'mnuBaseInfo
        '
        Me.mnuBaseInfo.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuBaseInfo.ImagePaddingHorizontal = 8
        Me.mnuBaseInfo.Name = "mnuBaseInfo"
        Me.mnuBaseInfo.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuPerson_BaseInfo, Me.mnuGoods_BaseInfo, Me.mnuInvoices_BaseInfo, Me.mnuBank_BaseInfo, Me.mnuMali_BaseInfo, Me.mnuAnbar_BaseInfo, Me.mnuSecurity, Me.mnuSettings})
        Me.mnuBaseInfo.Text = "تعاریف"
        '
        'mnuPerson_BaseInfo
        '
        Me.mnuPerson_BaseInfo.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuPerson_BaseInfo.ImagePaddingHorizontal = 8
        Me.mnuPerson_BaseInfo.Name = "mnuPerson_BaseInfo"
        Me.mnuPerson_BaseInfo.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuPerson, Me.mnuPersonCategory, Me.mnuSelectDiscountGroupPerson})
        Me.mnuPerson_BaseInfo.Text = "طرف حسابها"
        '
        'mnuPerson
        '
        Me.mnuPerson.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuPerson.ImagePaddingHorizontal = 8
        Me.mnuPerson.Name = "mnuPerson"
        Me.mnuPerson.Text = "طرف حسابها"
        '
        'mnuPersonCategory
        '
        Me.mnuPersonCategory.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuPersonCategory.ImagePaddingHorizontal = 8
        Me.mnuPersonCategory.Name = "mnuPersonCategory"
        Me.mnuPersonCategory.Text = "طبقه بندی طرف حسابها"
        '
        'mnuSelectDiscountGroupPerson
        '
        Me.mnuSelectDiscountGroupPerson.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSelectDiscountGroupPerson.ImagePaddingHorizontal = 8
        Me.mnuSelectDiscountGroupPerson.Name = "mnuSelectDiscountGroupPerson"
        Me.mnuSelectDiscountGroupPerson.Text = "گروه تخفیف طرف حسابها"
        '
        'mnuGoods_BaseInfo
        '
        Me.mnuGoods_BaseInfo.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuGoods_BaseInfo.ImagePaddingHorizontal = 8
        Me.mnuGoods_BaseInfo.Name = "mnuGoods_BaseInfo"
        Me.mnuGoods_BaseInfo.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuGood, Me.mnuGoodCategory, Me.mnuGoodCategoryTree, Me.mnuServices, Me.mnuMeasureUnit, Me.mnuSelectCodingSystems, Me.mnuSelectDiscountGroupGood, Me.mnuSelectTaxGroupGood})
        Me.mnuGoods_BaseInfo.Text = "کالاها و خدمات"
        '
        'mnuGood
        '
        Me.mnuGood.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuGood.ImagePaddingHorizontal = 8
        Me.mnuGood.Name = "mnuGood"
        Me.mnuGood.Text = "کالاها"
        '
        'mnuGoodCategory
        '
        Me.mnuGoodCategory.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuGoodCategory.ImagePaddingHorizontal = 8
        Me.mnuGoodCategory.Name = "mnuGoodCategory"
        Me.mnuGoodCategory.Text = "طبقه بندی کالاها"
        '
        'mnuGoodCategoryTree
        '
        Me.mnuGoodCategoryTree.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuGoodCategoryTree.ImagePaddingHorizontal = 8
        Me.mnuGoodCategoryTree.Name = "mnuGoodCategoryTree"
        Me.mnuGoodCategoryTree.Text = "درختواره طبقه بندی کالاها"
        '
        'mnuServices
        '
        Me.mnuServices.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuServices.ImagePaddingHorizontal = 8
        Me.mnuServices.Name = "mnuServices"
        Me.mnuServices.Text = "خدمات"
        '
        'mnuMeasureUnit
        '
        Me.mnuMeasureUnit.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuMeasureUnit.ImagePaddingHorizontal = 8
        Me.mnuMeasureUnit.Name = "mnuMeasureUnit"
        Me.mnuMeasureUnit.Text = "واحدهای اندازه گیری"
        '
        'mnuSelectCodingSystems
        '
        Me.mnuSelectCodingSystems.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSelectCodingSystems.ImagePaddingHorizontal = 8
        Me.mnuSelectCodingSystems.Name = "mnuSelectCodingSystems"
        Me.mnuSelectCodingSystems.Text = "سیستمهای کدینگ کالا"
        '
        'mnuSelectDiscountGroupGood
        '
        Me.mnuSelectDiscountGroupGood.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSelectDiscountGroupGood.ImagePaddingHorizontal = 8
        Me.mnuSelectDiscountGroupGood.Name = "mnuSelectDiscountGroupGood"
        Me.mnuSelectDiscountGroupGood.Text = "گروه تخفیف کالاها"
        '
        'mnuSelectTaxGroupGood
        '
        Me.mnuSelectTaxGroupGood.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSelectTaxGroupGood.ImagePaddingHorizontal = 8
        Me.mnuSelectTaxGroupGood.Name = "mnuSelectTaxGroupGood"
        Me.mnuSelectTaxGroupGood.Text = "گروه مالیات کالاها"
        '
        'mnuInvoices_BaseInfo
        '
        Me.mnuInvoices_BaseInfo.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuInvoices_BaseInfo.ImagePaddingHorizontal = 8
        Me.mnuInvoices_BaseInfo.Name = "mnuInvoices_BaseInfo"
        Me.mnuInvoices_BaseInfo.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuSelectInvoiceIncrease, Me.mnuSelectInvoiceDecrease, Me.mnuSelectGoodNumPadCategory})
        Me.mnuInvoices_BaseInfo.Text = "فاکتورها"
        '
        'mnuSelectInvoiceIncrease
        '
        Me.mnuSelectInvoiceIncrease.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSelectInvoiceIncrease.ImagePaddingHorizontal = 8
        Me.mnuSelectInvoiceIncrease.Name = "mnuSelectInvoiceIncrease"
        Me.mnuSelectInvoiceIncrease.Text = "انواع اضافات فاکتور"
        '
        'mnuSelectInvoiceDecrease
        '
        Me.mnuSelectInvoiceDecrease.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSelectInvoiceDecrease.ImagePaddingHorizontal = 8
        Me.mnuSelectInvoiceDecrease.Name = "mnuSelectInvoiceDecrease"
        Me.mnuSelectInvoiceDecrease.Text = "انواع کسورات فاکتور"
        '
        'mnuSelectGoodNumPadCategory
        '
        Me.mnuSelectGoodNumPadCategory.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSelectGoodNumPadCategory.ImagePaddingHorizontal = 8
        Me.mnuSelectGoodNumPadCategory.Name = "mnuSelectGoodNumPadCategory"
        Me.mnuSelectGoodNumPadCategory.Text = "ارتباط کالا با کلیدهای صفحه کلید"
        '
        'mnuBank_BaseInfo
        '
        Me.mnuBank_BaseInfo.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuBank_BaseInfo.ImagePaddingHorizontal = 8
        Me.mnuBank_BaseInfo.Name = "mnuBank_BaseInfo"
        Me.mnuBank_BaseInfo.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuSelectBankAccount, Me.mnuSelectChequeBook})
        Me.mnuBank_BaseInfo.Text = "چک و بانک"
        '
        'mnuSelectBankAccount
        '
        Me.mnuSelectBankAccount.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSelectBankAccount.ImagePaddingHorizontal = 8
        Me.mnuSelectBankAccount.Name = "mnuSelectBankAccount"
        Me.mnuSelectBankAccount.Text = "حسابهای بانکی"
        '
        'mnuSelectChequeBook
        '
        Me.mnuSelectChequeBook.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSelectChequeBook.ImagePaddingHorizontal = 8
        Me.mnuSelectChequeBook.Name = "mnuSelectChequeBook"
        Me.mnuSelectChequeBook.Text = "دسته چکها"
        '
        'mnuMali_BaseInfo
        '
        Me.mnuMali_BaseInfo.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuMali_BaseInfo.ImagePaddingHorizontal = 8
        Me.mnuMali_BaseInfo.Name = "mnuMali_BaseInfo"
        Me.mnuMali_BaseInfo.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuSelectCoffer, Me.mnuSelectExpenseType})
        Me.mnuMali_BaseInfo.Text = "امور مالی"
        '
        'mnuSelectCoffer
        '
        Me.mnuSelectCoffer.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSelectCoffer.ImagePaddingHorizontal = 8
        Me.mnuSelectCoffer.Name = "mnuSelectCoffer"
        Me.mnuSelectCoffer.Text = "صندوق ها"
        '
        'mnuSelectExpenseType
        '
        Me.mnuSelectExpenseType.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSelectExpenseType.ImagePaddingHorizontal = 8
        Me.mnuSelectExpenseType.Name = "mnuSelectExpenseType"
        Me.mnuSelectExpenseType.Text = "انواع هزینه ها"
        '
        'mnuAnbar_BaseInfo
        '
        Me.mnuAnbar_BaseInfo.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuAnbar_BaseInfo.ImagePaddingHorizontal = 8
        Me.mnuAnbar_BaseInfo.Name = "mnuAnbar_BaseInfo"
        Me.mnuAnbar_BaseInfo.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuWarehouse, Me.mnuProductionFormula})
        Me.mnuAnbar_BaseInfo.Text = "تولید و انبار"
        '
        'mnuWarehouse
        '
        Me.mnuWarehouse.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuWarehouse.ImagePaddingHorizontal = 8
        Me.mnuWarehouse.Name = "mnuWarehouse"
        Me.mnuWarehouse.Text = "انبارها"
        '
        'mnuProductionFormula
        '
        Me.mnuProductionFormula.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuProductionFormula.ImagePaddingHorizontal = 8
        Me.mnuProductionFormula.Name = "mnuProductionFormula"
        Me.mnuProductionFormula.Text = "فرمول ساخت کالا"
        '
        'mnuSecurity
        '
        Me.mnuSecurity.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSecurity.ImagePaddingHorizontal = 8
        Me.mnuSecurity.Name = "mnuSecurity"
        Me.mnuSecurity.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuSelectUserInfo, Me.mnuSelectRoles})
        Me.mnuSecurity.Text = "امنیت"
        '
        'mnuSelectUserInfo
        '
        Me.mnuSelectUserInfo.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSelectUserInfo.ImagePaddingHorizontal = 8
        Me.mnuSelectUserInfo.Name = "mnuSelectUserInfo"
        Me.mnuSelectUserInfo.Text = "کاربر"
        '
        'mnuSelectRoles
        '
        Me.mnuSelectRoles.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSelectRoles.ImagePaddingHorizontal = 8
        Me.mnuSelectRoles.Name = "mnuSelectRoles"
        Me.mnuSelectRoles.Text = "نقش"
        '
        'mnuSettings
        '
        Me.mnuSettings.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSettings.ImagePaddingHorizontal = 8
        Me.mnuSettings.Name = "mnuSettings"
        Me.mnuSettings.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuAppSettings, Me.mnuAppUserSettings, Me.mnuFix_Reports})
        Me.mnuSettings.Text = "تنظیمات"
        '
        'mnuAppSettings
        '
        Me.mnuAppSettings.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuAppSettings.ImagePaddingHorizontal = 8
        Me.mnuAppSettings.Name = "mnuAppSettings"
        Me.mnuAppSettings.Text = "تنظیمات عمومی"
        '
        'mnuAppUserSettings
        '
        Me.mnuAppUserSettings.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuAppUserSettings.ImagePaddingHorizontal = 8
        Me.mnuAppUserSettings.Name = "mnuAppUserSettings"
        Me.mnuAppUserSettings.Text = "تنظیمات کاربر"
        '
        'mnuFix_Reports
        '
        Me.mnuFix_Reports.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuFix_Reports.ImagePaddingHorizontal = 8
        Me.mnuFix_Reports.Name = "mnuFix_Reports"
        Me.mnuFix_Reports.Text = "ویرایش قالب گزارشات"
        '
        'mnuOperation
        '
        Me.mnuOperation.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuOperation.ImagePaddingHorizontal = 8
        Me.mnuOperation.Name = "mnuOperation"
        Me.mnuOperation.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuKharidForosh, Me.mnuCheckAndBank, Me.mnuMaliOperation, Me.mnuAnbar, Me.mnuUpdateRecordStatusType})
        Me.mnuOperation.Text = "عملیات"
        '
        'mnuKharidForosh
        '
        Me.mnuKharidForosh.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuKharidForosh.ImagePaddingHorizontal = 8
        Me.mnuKharidForosh.Name = "mnuKharidForosh"
        Me.mnuKharidForosh.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuNewKharid, Me.mnuNewForosh, Me.mnuNewBarghashtAzKharid, Me.mnuNewBarghashtAzForosh, Me.mnuSelectInvoices, Me.mnuSelectWhDocHTemp})
        Me.mnuKharidForosh.Text = "فاکتورها"
        '
        'mnuNewKharid
        '
        Me.mnuNewKharid.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuNewKharid.ImagePaddingHorizontal = 8
        Me.mnuNewKharid.Name = "mnuNewKharid"
        Me.mnuNewKharid.Text = "افزودن فاکتور خرید"
        '
        'mnuNewForosh
        '
        Me.mnuNewForosh.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuNewForosh.ImagePaddingHorizontal = 8
        Me.mnuNewForosh.Name = "mnuNewForosh"
        Me.mnuNewForosh.Text = "افزودن فاکتور فروش"
        '
        'mnuNewBarghashtAzKharid
        '
        Me.mnuNewBarghashtAzKharid.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuNewBarghashtAzKharid.ImagePaddingHorizontal = 8
        Me.mnuNewBarghashtAzKharid.Name = "mnuNewBarghashtAzKharid"
        Me.mnuNewBarghashtAzKharid.Text = "افزودن فاکتور برگشت از خرید"
        '
        'mnuNewBarghashtAzForosh
        '
        Me.mnuNewBarghashtAzForosh.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuNewBarghashtAzForosh.ImagePaddingHorizontal = 8
        Me.mnuNewBarghashtAzForosh.Name = "mnuNewBarghashtAzForosh"
        Me.mnuNewBarghashtAzForosh.Text = "افزودن فاکتور برگشت از فروش"
        '
        'mnuSelectInvoices
        '
        Me.mnuSelectInvoices.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSelectInvoices.ImagePaddingHorizontal = 8
        Me.mnuSelectInvoices.Name = "mnuSelectInvoices"
        Me.mnuSelectInvoices.Text = "ویرایش فاکتورها"
        '
        'mnuSelectWhDocHTemp
        '
        Me.mnuSelectWhDocHTemp.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSelectWhDocHTemp.ImagePaddingHorizontal = 8
        Me.mnuSelectWhDocHTemp.Name = "mnuSelectWhDocHTemp"
        Me.mnuSelectWhDocHTemp.Text = "فاکتورهای ثبت نشده"
        '
        'mnuCheckAndBank
        '
        Me.mnuCheckAndBank.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuCheckAndBank.ImagePaddingHorizontal = 8
        Me.mnuCheckAndBank.Name = "mnuCheckAndBank"
        Me.mnuCheckAndBank.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuSelectChequePayH, Me.mnuSelectChequePayH_Archive, Me.mnuSelectChequeRecH, Me.mnuSelectChequeRecH_4, Me.mnuSelectChequeRecH_5, Me.mnuSelectChequeRecH_3, Me.mnuSelectChequeRecH_2})
        Me.mnuCheckAndBank.Text = "چک و بانک"
        '
        'mnuSelectChequePayH
        '
        Me.mnuSelectChequePayH.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSelectChequePayH.ImagePaddingHorizontal = 8
        Me.mnuSelectChequePayH.Name = "mnuSelectChequePayH"
        Me.mnuSelectChequePayH.Text = "چکهای پرداختی پاس نشده"
        '
        'mnuSelectChequePayH_Archive
        '
        Me.mnuSelectChequePayH_Archive.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSelectChequePayH_Archive.ImagePaddingHorizontal = 8
        Me.mnuSelectChequePayH_Archive.Name = "mnuSelectChequePayH_Archive"
        Me.mnuSelectChequePayH_Archive.Text = "چکهای پرداختی پاس شده"
        '
        'mnuSelectChequeRecH
        '
        Me.mnuSelectChequeRecH.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSelectChequeRecH.ImagePaddingHorizontal = 8
        Me.mnuSelectChequeRecH.Name = "mnuSelectChequeRecH"
        Me.mnuSelectChequeRecH.Text = "چکهای دریافتی وصول نشده"
        '
        'mnuSelectChequeRecH_4
        '
        Me.mnuSelectChequeRecH_4.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSelectChequeRecH_4.ImagePaddingHorizontal = 8
        Me.mnuSelectChequeRecH_4.Name = "mnuSelectChequeRecH_4"
        Me.mnuSelectChequeRecH_4.Text = "چکهای دریافتی به حساب خوابانده شده"
        '
        'mnuSelectChequeRecH_5
        '
        Me.mnuSelectChequeRecH_5.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSelectChequeRecH_5.ImagePaddingHorizontal = 8
        Me.mnuSelectChequeRecH_5.Name = "mnuSelectChequeRecH_5"
        Me.mnuSelectChequeRecH_5.Text = "چکهای دریافتی خرج شده"
        '
        'mnuSelectChequeRecH_3
        '
        Me.mnuSelectChequeRecH_3.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSelectChequeRecH_3.ImagePaddingHorizontal = 8
        Me.mnuSelectChequeRecH_3.Name = "mnuSelectChequeRecH_3"
        Me.mnuSelectChequeRecH_3.Text = "چکهای دریافتی برگشتی"
        '
        'mnuSelectChequeRecH_2
        '
        Me.mnuSelectChequeRecH_2.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSelectChequeRecH_2.ImagePaddingHorizontal = 8
        Me.mnuSelectChequeRecH_2.Name = "mnuSelectChequeRecH_2"
        Me.mnuSelectChequeRecH_2.Text = "چکهای دریافتی وصول شده"
        '
        'mnuMaliOperation
        '
        Me.mnuMaliOperation.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuMaliOperation.ImagePaddingHorizontal = 8
        Me.mnuMaliOperation.Name = "mnuMaliOperation"
        Me.mnuMaliOperation.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuSelectSimpleDoc})
        Me.mnuMaliOperation.Text = "امور مالی"
        '
        'mnuSelectSimpleDoc
        '
        Me.mnuSelectSimpleDoc.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSelectSimpleDoc.ImagePaddingHorizontal = 8
        Me.mnuSelectSimpleDoc.Name = "mnuSelectSimpleDoc"
        Me.mnuSelectSimpleDoc.Text = "امور مالی"
        '
        'mnuAnbar
        '
        Me.mnuAnbar.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuAnbar.ImagePaddingHorizontal = 8
        Me.mnuAnbar.Name = "mnuAnbar"
        Me.mnuAnbar.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuNewShiftDocH, Me.mnuSelectShiftDocH, Me.mnuWastage, Me.mnuSelectWhDocWastage, Me.mnuWarehouseComputationDoc, Me.mnuSelectWarehouseComputationDoc, Me.mnuNewManufactureDoc, Me.mnuSelectManufactureDocH})
        Me.mnuAnbar.Text = "تولید و انبار"
        '
        'mnuNewShiftDocH
        '
        Me.mnuNewShiftDocH.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuNewShiftDocH.ImagePaddingHorizontal = 8
        Me.mnuNewShiftDocH.Name = "mnuNewShiftDocH"
        Me.mnuNewShiftDocH.Text = "افزودن سند انتقال کالا بین انبارها"
        '
        'mnuSelectShiftDocH
        '
        Me.mnuSelectShiftDocH.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSelectShiftDocH.ImagePaddingHorizontal = 8
        Me.mnuSelectShiftDocH.Name = "mnuSelectShiftDocH"
        Me.mnuSelectShiftDocH.Text = "ویرایش اسناد انتقال کالا بین انبارها"
        '
        'mnuWastage
        '
        Me.mnuWastage.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuWastage.ImagePaddingHorizontal = 8
        Me.mnuWastage.Name = "mnuWastage"
        Me.mnuWastage.Text = "افزودن ضایعات"
        '
        'mnuSelectWhDocWastage
        '
        Me.mnuSelectWhDocWastage.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSelectWhDocWastage.ImagePaddingHorizontal = 8
        Me.mnuSelectWhDocWastage.Name = "mnuSelectWhDocWastage"
        Me.mnuSelectWhDocWastage.Text = "ویرایش ضایعات"
        '
        'mnuWarehouseComputationDoc
        '
        Me.mnuWarehouseComputationDoc.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuWarehouseComputationDoc.ImagePaddingHorizontal = 8
        Me.mnuWarehouseComputationDoc.Name = "mnuWarehouseComputationDoc"
        Me.mnuWarehouseComputationDoc.Text = "افزودن سند انبارگردانی"
        '
        'mnuSelectWarehouseComputationDoc
        '
        Me.mnuSelectWarehouseComputationDoc.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSelectWarehouseComputationDoc.ImagePaddingHorizontal = 8
        Me.mnuSelectWarehouseComputationDoc.Name = "mnuSelectWarehouseComputationDoc"
        Me.mnuSelectWarehouseComputationDoc.Text = "ویرایش اسناد انبارگردانی"
        '
        'mnuNewManufactureDoc
        '
        Me.mnuNewManufactureDoc.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuNewManufactureDoc.ImagePaddingHorizontal = 8
        Me.mnuNewManufactureDoc.Name = "mnuNewManufactureDoc"
        Me.mnuNewManufactureDoc.Text = "افزودن سند تولید"
        '
        'mnuSelectManufactureDocH
        '
        Me.mnuSelectManufactureDocH.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSelectManufactureDocH.ImagePaddingHorizontal = 8
        Me.mnuSelectManufactureDocH.Name = "mnuSelectManufactureDocH"
        Me.mnuSelectManufactureDocH.Text = "ویرایش اسناد تولید"
        '
        'mnuUpdateRecordStatusType
        '
        Me.mnuUpdateRecordStatusType.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuUpdateRecordStatusType.ImagePaddingHorizontal = 8
        Me.mnuUpdateRecordStatusType.Name = "mnuUpdateRecordStatusType"
        Me.mnuUpdateRecordStatusType.Text = "قطعی کردن اسناد"
        '
        'mnuReport
        '
        Me.mnuReport.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReport.ImagePaddingHorizontal = 8
        Me.mnuReport.Name = "mnuReport"
        Me.mnuReport.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuPersonReports, Me.mnuReportPurchaseAndSale, Me.mnuGoodReports, Me.mnuServicesReport, Me.mnuWarhouseReports, Me.mnuChecqueReports, Me.mnuSimpleDocReport, Me.mnuReportAnalyze, Me.mnuReportAccounting})
        Me.mnuReport.Text = "گزارش ها"
        '
        'mnuPersonReports
        '
        Me.mnuPersonReports.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuPersonReports.ImagePaddingHorizontal = 8
        Me.mnuPersonReports.Name = "mnuPersonReports"
        Me.mnuPersonReports.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuReportPersonInvoices, Me.mnuReportPersonInvoicesDetails, Me.mnuReportPersonCheckRecs, Me.mnuReportPersonCheckPays, Me.mnuReportDebtors, Me.mnuReportCreditors})
        Me.mnuPersonReports.Text = "اشخاص"
        '
        'mnuReportPersonInvoices
        '
        Me.mnuReportPersonInvoices.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportPersonInvoices.ImagePaddingHorizontal = 8
        Me.mnuReportPersonInvoices.Name = "mnuReportPersonInvoices"
        Me.mnuReportPersonInvoices.Text = "فاکتورهای مربوط به یک شخص"
        '
        'mnuReportPersonInvoicesDetails
        '
        Me.mnuReportPersonInvoicesDetails.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportPersonInvoicesDetails.ImagePaddingHorizontal = 8
        Me.mnuReportPersonInvoicesDetails.Name = "mnuReportPersonInvoicesDetails"
        Me.mnuReportPersonInvoicesDetails.Text = "اقلام فاکتورهای مربوط به یک شخص"
        '
        'mnuReportPersonCheckRecs
        '
        Me.mnuReportPersonCheckRecs.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportPersonCheckRecs.ImagePaddingHorizontal = 8
        Me.mnuReportPersonCheckRecs.Name = "mnuReportPersonCheckRecs"
        Me.mnuReportPersonCheckRecs.Text = "چکهای دریافتی مربوط به یک شخص"
        '
        'mnuReportPersonCheckPays
        '
        Me.mnuReportPersonCheckPays.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportPersonCheckPays.ImagePaddingHorizontal = 8
        Me.mnuReportPersonCheckPays.Name = "mnuReportPersonCheckPays"
        Me.mnuReportPersonCheckPays.Text = "چکهای پرداختی مربوط به یک شخص"
        '
        'mnuReportDebtors
        '
        Me.mnuReportDebtors.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportDebtors.ImagePaddingHorizontal = 8
        Me.mnuReportDebtors.Name = "mnuReportDebtors"
        Me.mnuReportDebtors.Text = "لیست بدهکاران"
        '
        'mnuReportCreditors
        '
        Me.mnuReportCreditors.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportCreditors.ImagePaddingHorizontal = 8
        Me.mnuReportCreditors.Name = "mnuReportCreditors"
        Me.mnuReportCreditors.Text = "لیست بستانکاران"
        '
        'mnuReportPurchaseAndSale
        '
        Me.mnuReportPurchaseAndSale.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportPurchaseAndSale.ImagePaddingHorizontal = 8
        Me.mnuReportPurchaseAndSale.Name = "mnuReportPurchaseAndSale"
        Me.mnuReportPurchaseAndSale.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuReportWhDocH, Me.mnuReportWhDocHSummurize, Me.mnuReportWhDocDItems, Me.mnuReportWhDocDItemsCountCompare, Me.mnuReportSaleInvoiceProfit, Me.mnuReportInvoicesSummurize})
        Me.mnuReportPurchaseAndSale.Text = "فاکتورها"
        '
        'mnuReportWhDocH
        '
        Me.mnuReportWhDocH.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportWhDocH.ImagePaddingHorizontal = 8
        Me.mnuReportWhDocH.Name = "mnuReportWhDocH"
        Me.mnuReportWhDocH.Text = "نمودار خرید و فروش سالانه"
        '
        'mnuReportWhDocHSummurize
        '
        Me.mnuReportWhDocHSummurize.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportWhDocHSummurize.ImagePaddingHorizontal = 8
        Me.mnuReportWhDocHSummurize.Name = "mnuReportWhDocHSummurize"
        Me.mnuReportWhDocHSummurize.Text = "جمع روزانه و ماهیانه مبالغ فاکتورها"
        '
        'mnuReportWhDocDItems
        '
        Me.mnuReportWhDocDItems.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportWhDocDItems.ImagePaddingHorizontal = 8
        Me.mnuReportWhDocDItems.Name = "mnuReportWhDocDItems"
        Me.mnuReportWhDocDItems.Text = "گزارش اقلام فاکتورها"
        '
        'mnuReportWhDocDItemsCountCompare
        '
        Me.mnuReportWhDocDItemsCountCompare.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportWhDocDItemsCountCompare.ImagePaddingHorizontal = 8
        Me.mnuReportWhDocDItemsCountCompare.Name = "mnuReportWhDocDItemsCountCompare"
        Me.mnuReportWhDocDItemsCountCompare.Text = "مقایسه تعدادی اقلام فاکتورها"
        '
        'mnuReportSaleInvoiceProfit
        '
        Me.mnuReportSaleInvoiceProfit.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportSaleInvoiceProfit.ImagePaddingHorizontal = 8
        Me.mnuReportSaleInvoiceProfit.Name = "mnuReportSaleInvoiceProfit"
        Me.mnuReportSaleInvoiceProfit.Text = "گزارش سود فاکتورهای فروش"
        '
        'mnuReportInvoicesSummurize
        '
        Me.mnuReportInvoicesSummurize.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportInvoicesSummurize.ImagePaddingHorizontal = 8
        Me.mnuReportInvoicesSummurize.Name = "mnuReportInvoicesSummurize"
        Me.mnuReportInvoicesSummurize.Text = "آمار کلی فاکتورها"
        '
        'mnuGoodReports
        '
        Me.mnuGoodReports.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuGoodReports.ImagePaddingHorizontal = 8
        Me.mnuGoodReports.Name = "mnuGoodReports"
        Me.mnuGoodReports.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuReportGoodInvoicesDetails, Me.mnuReportGoodInvoicesDetailsGroupPerson})
        Me.mnuGoodReports.Text = "کالاها"
        '
        'mnuReportGoodInvoicesDetails
        '
        Me.mnuReportGoodInvoicesDetails.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportGoodInvoicesDetails.ImagePaddingHorizontal = 8
        Me.mnuReportGoodInvoicesDetails.Name = "mnuReportGoodInvoicesDetails"
        Me.mnuReportGoodInvoicesDetails.Text = "آمار خرید و فروش یک کالا"
        '
        'mnuReportGoodInvoicesDetailsGroupPerson
        '
        Me.mnuReportGoodInvoicesDetailsGroupPerson.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportGoodInvoicesDetailsGroupPerson.ImagePaddingHorizontal = 8
        Me.mnuReportGoodInvoicesDetailsGroupPerson.Name = "mnuReportGoodInvoicesDetailsGroupPerson"
        Me.mnuReportGoodInvoicesDetailsGroupPerson.Text = "آمار فروشندگان و خریداران یک کالا"
        '
        'mnuServicesReport
        '
        Me.mnuServicesReport.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuServicesReport.ImagePaddingHorizontal = 8
        Me.mnuServicesReport.Name = "mnuServicesReport"
        Me.mnuServicesReport.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuReportServiceInvoicesDetails, Me.mnuReportServiceInvoicesDetailsGroupPerson})
        Me.mnuServicesReport.Text = "خدمات"
        '
        'mnuReportServiceInvoicesDetails
        '
        Me.mnuReportServiceInvoicesDetails.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportServiceInvoicesDetails.ImagePaddingHorizontal = 8
        Me.mnuReportServiceInvoicesDetails.Name = "mnuReportServiceInvoicesDetails"
        Me.mnuReportServiceInvoicesDetails.Text = "آمار خرید و فروش خدمات"
        '
        'mnuReportServiceInvoicesDetailsGroupPerson
        '
        Me.mnuReportServiceInvoicesDetailsGroupPerson.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportServiceInvoicesDetailsGroupPerson.ImagePaddingHorizontal = 8
        Me.mnuReportServiceInvoicesDetailsGroupPerson.Name = "mnuReportServiceInvoicesDetailsGroupPerson"
        Me.mnuReportServiceInvoicesDetailsGroupPerson.Text = "آمار فروشندگان و خریداران خدمات"
        '
        'mnuWarhouseReports
        '
        Me.mnuWarhouseReports.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuWarhouseReports.ImagePaddingHorizontal = 8
        Me.mnuWarhouseReports.Name = "mnuWarhouseReports"
        Me.mnuWarhouseReports.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuReportGoodCardex, Me.mnuReportStock, Me.mnuReportStockPrice, Me.mnuReportOrderPoint})
        Me.mnuWarhouseReports.Text = "انبار"
        '
        'mnuReportGoodCardex
        '
        Me.mnuReportGoodCardex.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportGoodCardex.ImagePaddingHorizontal = 8
        Me.mnuReportGoodCardex.Name = "mnuReportGoodCardex"
        Me.mnuReportGoodCardex.Text = "کاردکس کالا"
        '
        'mnuReportStock
        '
        Me.mnuReportStock.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportStock.ImagePaddingHorizontal = 8
        Me.mnuReportStock.Name = "mnuReportStock"
        Me.mnuReportStock.Text = "موجودی کالاها"
        '
        'mnuReportStockPrice
        '
        Me.mnuReportStockPrice.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportStockPrice.ImagePaddingHorizontal = 8
        Me.mnuReportStockPrice.Name = "mnuReportStockPrice"
        Me.mnuReportStockPrice.Text = "ارزش ریالی موجودی کالاها"
        '
        'mnuReportOrderPoint
        '
        Me.mnuReportOrderPoint.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportOrderPoint.ImagePaddingHorizontal = 8
        Me.mnuReportOrderPoint.Name = "mnuReportOrderPoint"
        Me.mnuReportOrderPoint.Text = "لیست کالاهای به نقطه سفارش خرید رسیده"
        '
        'mnuChecqueReports
        '
        Me.mnuChecqueReports.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuChecqueReports.ImagePaddingHorizontal = 8
        Me.mnuChecqueReports.Name = "mnuChecqueReports"
        Me.mnuChecqueReports.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuReportCheckRec, Me.mnuReportCheckPay})
        Me.mnuChecqueReports.Text = "چکها"
        '
        'mnuReportCheckRec
        '
        Me.mnuReportCheckRec.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportCheckRec.ImagePaddingHorizontal = 8
        Me.mnuReportCheckRec.Name = "mnuReportCheckRec"
        Me.mnuReportCheckRec.Text = "چکهای دریافتی"
        '
        'mnuReportCheckPay
        '
        Me.mnuReportCheckPay.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportCheckPay.ImagePaddingHorizontal = 8
        Me.mnuReportCheckPay.Name = "mnuReportCheckPay"
        Me.mnuReportCheckPay.Text = "چکهای پرداختی"
        '
        'mnuSimpleDocReport
        '
        Me.mnuSimpleDocReport.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSimpleDocReport.ImagePaddingHorizontal = 8
        Me.mnuSimpleDocReport.Name = "mnuSimpleDocReport"
        Me.mnuSimpleDocReport.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuReportSimpleDocSummurize})
        Me.mnuSimpleDocReport.Text = "امور مالی"
        '
        'mnuReportSimpleDocSummurize
        '
        Me.mnuReportSimpleDocSummurize.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportSimpleDocSummurize.ImagePaddingHorizontal = 8
        Me.mnuReportSimpleDocSummurize.Name = "mnuReportSimpleDocSummurize"
        Me.mnuReportSimpleDocSummurize.Text = "جمع روزانه و ماهیانه مبالغ اسناد امور مالی"
        '
        'mnuReportAnalyze
        '
        Me.mnuReportAnalyze.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportAnalyze.ImagePaddingHorizontal = 8
        Me.mnuReportAnalyze.Name = "mnuReportAnalyze"
        Me.mnuReportAnalyze.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuReportCashBalance})
        Me.mnuReportAnalyze.Text = "گزارشات تحلیلی"
        '
        'mnuReportCashBalance
        '
        Me.mnuReportCashBalance.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportCashBalance.ImagePaddingHorizontal = 8
        Me.mnuReportCashBalance.Name = "mnuReportCashBalance"
        Me.mnuReportCashBalance.Text = "وضعیت نقدینگی"
        '
        'mnuReportAccounting
        '
        Me.mnuReportAccounting.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportAccounting.ImagePaddingHorizontal = 8
        Me.mnuReportAccounting.Name = "mnuReportAccounting"
        Me.mnuReportAccounting.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuReportAccountBook, Me.mnuSelectDoc, Me.mnuReportProfit, Me.mnuReportBalanceSheet_1, Me.mnuReportBalanceSheet_2, Me.mnuReportBalanceSheet_1_Acc2, Me.mnuReportBalanceSheet_2_Acc2})
        Me.mnuReportAccounting.Text = "حسابداری"
        '
        'mnuReportAccountBook
        '
        Me.mnuReportAccountBook.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportAccountBook.ImagePaddingHorizontal = 8
        Me.mnuReportAccountBook.Name = "mnuReportAccountBook"
        Me.mnuReportAccountBook.Text = "دفتر حساب"
        '
        'mnuSelectDoc
        '
        Me.mnuSelectDoc.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSelectDoc.ImagePaddingHorizontal = 8
        Me.mnuSelectDoc.Name = "mnuSelectDoc"
        Me.mnuSelectDoc.Text = "اسناد حسابداری"
        '
        'mnuReportProfit
        '
        Me.mnuReportProfit.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportProfit.ImagePaddingHorizontal = 8
        Me.mnuReportProfit.Name = "mnuReportProfit"
        Me.mnuReportProfit.Text = "سود و زیان"
        '
        'mnuReportBalanceSheet_1
        '
        Me.mnuReportBalanceSheet_1.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportBalanceSheet_1.ImagePaddingHorizontal = 8
        Me.mnuReportBalanceSheet_1.Name = "mnuReportBalanceSheet_1"
        Me.mnuReportBalanceSheet_1.Text = "گردش حسابهای کل"
        '
        'mnuReportBalanceSheet_2
        '
        Me.mnuReportBalanceSheet_2.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportBalanceSheet_2.ImagePaddingHorizontal = 8
        Me.mnuReportBalanceSheet_2.Name = "mnuReportBalanceSheet_2"
        Me.mnuReportBalanceSheet_2.Text = "مانده حسابهای کل"
        '
        'mnuReportBalanceSheet_1_Acc2
        '
        Me.mnuReportBalanceSheet_1_Acc2.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportBalanceSheet_1_Acc2.ImagePaddingHorizontal = 8
        Me.mnuReportBalanceSheet_1_Acc2.Name = "mnuReportBalanceSheet_1_Acc2"
        Me.mnuReportBalanceSheet_1_Acc2.Text = "گردش حسابهای معین"
        '
        'mnuReportBalanceSheet_2_Acc2
        '
        Me.mnuReportBalanceSheet_2_Acc2.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuReportBalanceSheet_2_Acc2.ImagePaddingHorizontal = 8
        Me.mnuReportBalanceSheet_2_Acc2.Name = "mnuReportBalanceSheet_2_Acc2"
        Me.mnuReportBalanceSheet_2_Acc2.Text = "مانده حسابهای معین"
        '
        'mnuPossibilities
        '
        Me.mnuPossibilities.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuPossibilities.ImagePaddingHorizontal = 8
        Me.mnuPossibilities.Name = "mnuPossibilities"
        Me.mnuPossibilities.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuBackUp, Me.mnuRestoreDB, Me.mnuChangePassword, Me.mnuPrintReservedBarcode, Me.mnuWebCam, Me.mnuRestart, Me.mnuView})
        Me.mnuPossibilities.Text = "امکانات"
        '
        'mnuBackUp
        '
        Me.mnuBackUp.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuBackUp.ImagePaddingHorizontal = 8
        Me.mnuBackUp.Name = "mnuBackUp"
        Me.mnuBackUp.Text = "تهیه نسخه پشتیبان Backup"
        '
        'mnuRestoreDB
        '
        Me.mnuRestoreDB.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuRestoreDB.ImagePaddingHorizontal = 8
        Me.mnuRestoreDB.Name = "mnuRestoreDB"
        Me.mnuRestoreDB.Text = "بازیابی نسخه پشتیبان Restore"
        '
        'mnuChangePassword
        '
        Me.mnuChangePassword.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuChangePassword.ImagePaddingHorizontal = 8
        Me.mnuChangePassword.Name = "mnuChangePassword"
        Me.mnuChangePassword.Text = "تغییر کلمه عبور"
        '
        'mnuPrintReservedBarcode
        '
        Me.mnuPrintReservedBarcode.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuPrintReservedBarcode.ImagePaddingHorizontal = 8
        Me.mnuPrintReservedBarcode.Name = "mnuPrintReservedBarcode"
        Me.mnuPrintReservedBarcode.Text = "چاپ بارکدهای رزرو شده"
        '
        'mnuWebCam
        '
        Me.mnuWebCam.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuWebCam.ImagePaddingHorizontal = 8
        Me.mnuWebCam.Name = "mnuWebCam"
        Me.mnuWebCam.Text = "ضبط تصویر توسط وب کم"
        '
        'mnuRestart
        '
        Me.mnuRestart.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuRestart.ImagePaddingHorizontal = 8
        Me.mnuRestart.Name = "mnuRestart"
        Me.mnuRestart.Text = "راه اندازی مجدد نرم افزار"
        '
        'mnuView
        '
        Me.mnuView.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuView.ImagePaddingHorizontal = 8
        Me.mnuView.Name = "mnuView"
        Me.mnuView.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuViewBar3, Me.mnuViewBar4})
        Me.mnuView.Text = "نمایش"
        '
        'mnuViewBar3
        '
        Me.mnuViewBar3.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuViewBar3.ImagePaddingHorizontal = 8
        Me.mnuViewBar3.Name = "mnuViewBar3"
        Me.mnuViewBar3.Text = "نوار ابزار"
        '
        'mnuViewBar4
        '
        Me.mnuViewBar4.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuViewBar4.ImagePaddingHorizontal = 8
        Me.mnuViewBar4.Name = "mnuViewBar4"
        Me.mnuViewBar4.Text = "نوار وضعیت"
        '
        'mnuExit
        '
        Me.mnuExit.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuExit.ImagePaddingHorizontal = 8
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Text = "خروج"
        '
        'mnuSuperAdmin
        '
        Me.mnuSuperAdmin.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuSuperAdmin.ImagePaddingHorizontal = 8
        Me.mnuSuperAdmin.Name = "mnuSuperAdmin"
        Me.mnuSuperAdmin.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuTransfer})
        Me.mnuSuperAdmin.Text = "مدیریت فرا کاربری"
        Me.mnuSuperAdmin.Visible = False
        '
        'mnuTransfer
        '
        Me.mnuTransfer.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuTransfer.ImagePaddingHorizontal = 8
        Me.mnuTransfer.Name = "mnuTransfer"
        Me.mnuTransfer.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.mnuTransferFromMelvetiaVer_1039})
        Me.mnuTransfer.Text = "انتقال اطلاعات از سایر نرم افزارها"
        '
        'mnuTransferFromMelvetiaVer_1039
        '
        Me.mnuTransferFromMelvetiaVer_1039.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.mnuTransferFromMelvetiaVer_1039.ImagePaddingHorizontal = 8
        Me.mnuTransferFromMelvetiaVer_1039.Name = "mnuTransferFromMelvetiaVer_1039"
        Me.mnuTransferFromMelvetiaVer_1039.Text = "انتقال اطلاعات از نرم افزار چرتکه نسخه 1.0.3.9"
        '
        'Bar3
        '
        Me.Bar3.AccessibleDescription = "Bar3 (Bar3)"
        Me.Bar3.AccessibleName = "Bar3"
        Me.Bar3.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.Bar3.CanCustomize = False
        Me.Bar3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Bar3.DockLine = 1
        Me.Bar3.DockSide = DevComponents.DotNetBar.eDockSide.Top
        Me.Bar3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bar3.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tolWindows, Me.tolAppGraphicalSetting, Me.tolCalculator, Me.tolOnScreenKeyboard, Me.tolMagnifier, Me.tolLock, Me.tolShowDockBar, Me.tolMenues, Me.tolDesktop, Me.LabelItem1, Me.btnSoftwareName, Me.btnSoftwareVersion})
        Me.Bar3.Location = New System.Drawing.Point(0, 27)
        Me.Bar3.Name = "Bar3"
        Me.Bar3.Size = New System.Drawing.Size(784, 25)
        Me.Bar3.Stretch = True
        Me.Bar3.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Bar3.TabIndex = 2
        Me.Bar3.TabStop = False
        Me.Bar3.Text = "Bar3"
        '
        'tolWindows
        '
        Me.tolWindows.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tolWindows.Image = My.Resources.Resources.GrayForm
        Me.tolWindows.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.tolWindows.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.tolWindows.ImagePaddingHorizontal = 8
        Me.tolWindows.Name = "tolWindows"
        Me.tolWindows.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tolArrangeIcons, Me.tolTileVertical, Me.tolTileHorizontal, Me.tolCascade, Me.tolCloseAll, Me.tolMinimizeAll})
        Me.tolWindows.Tooltip = "نحوه نمایش فرمهای برنامه"
        '
        'tolArrangeIcons
        '
        Me.tolArrangeIcons.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tolArrangeIcons.Image = My.Resources.Resources.GrayForm
        Me.tolArrangeIcons.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.tolArrangeIcons.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.tolArrangeIcons.ImagePaddingHorizontal = 8
        Me.tolArrangeIcons.Name = "tolArrangeIcons"
        Me.tolArrangeIcons.Text = "مرتب سازی"
        '
        'tolTileVertical
        '
        Me.tolTileVertical.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tolTileVertical.Image = My.Resources.Resources.GrayForm6
        Me.tolTileVertical.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.tolTileVertical.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.tolTileVertical.ImagePaddingHorizontal = 8
        Me.tolTileVertical.Name = "tolTileVertical"
        Me.tolTileVertical.Text = "عمودی"
        '
        'tolTileHorizontal
        '
        Me.tolTileHorizontal.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tolTileHorizontal.Image = My.Resources.Resources.GrayForm5
        Me.tolTileHorizontal.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.tolTileHorizontal.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.tolTileHorizontal.ImagePaddingHorizontal = 8
        Me.tolTileHorizontal.Name = "tolTileHorizontal"
        Me.tolTileHorizontal.Text = "افقی"
        '
        'tolCascade
        '
        Me.tolCascade.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tolCascade.Image = My.Resources.Resources.GrayForm2
        Me.tolCascade.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.tolCascade.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.tolCascade.ImagePaddingHorizontal = 8
        Me.tolCascade.Name = "tolCascade"
        Me.tolCascade.Text = "آبشاری"
        '
        'tolCloseAll
        '
        Me.tolCloseAll.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tolCloseAll.Image = My.Resources.Resources.GrayForm3
        Me.tolCloseAll.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.tolCloseAll.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.tolCloseAll.ImagePaddingHorizontal = 8
        Me.tolCloseAll.Name = "tolCloseAll"
        Me.tolCloseAll.Text = "بستن همه"
        '
        'tolMinimizeAll
        '
        Me.tolMinimizeAll.Image = My.Resources.Resources.GrayMinimize
        Me.tolMinimizeAll.ImageFixedSize = New System.Drawing.Size(24, 24)
        Me.tolMinimizeAll.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.tolMinimizeAll.ImagePaddingHorizontal = 8
        Me.tolMinimizeAll.Name = "tolMinimizeAll"
        Me.tolMinimizeAll.Text = "کوچک کردن همه"
        '
        'tolAppGraphicalSetting
        '
        Me.tolAppGraphicalSetting.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tolAppGraphicalSetting.Image = My.Resources.Resources.GrayGraphicalConfig
        Me.tolAppGraphicalSetting.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.tolAppGraphicalSetting.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.tolAppGraphicalSetting.ImagePaddingHorizontal = 8
        Me.tolAppGraphicalSetting.Name = "tolAppGraphicalSetting"
        Me.tolAppGraphicalSetting.Tooltip = "تنظیمات ظاهر گرافیکی برنامه"
        '
        'tolCalculator
        '
        Me.tolCalculator.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tolCalculator.Image = My.Resources.Resources.GrayCalc
        Me.tolCalculator.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.tolCalculator.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.tolCalculator.ImagePaddingHorizontal = 8
        Me.tolCalculator.Name = "tolCalculator"
        Me.tolCalculator.Tooltip = "ماشین حساب"
        '
        'tolOnScreenKeyboard
        '
        Me.tolOnScreenKeyboard.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tolOnScreenKeyboard.Image = My.Resources.Resources.GrayKeayboard2
        Me.tolOnScreenKeyboard.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.tolOnScreenKeyboard.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.tolOnScreenKeyboard.ImagePaddingHorizontal = 8
        Me.tolOnScreenKeyboard.Name = "tolOnScreenKeyboard"
        Me.tolOnScreenKeyboard.Tooltip = "صفحه کلید مجازی"
        '
        'tolMagnifier
        '
        Me.tolMagnifier.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tolMagnifier.Image = My.Resources.Resources.GrayZoomIn
        Me.tolMagnifier.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.tolMagnifier.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.tolMagnifier.ImagePaddingHorizontal = 8
        Me.tolMagnifier.Name = "tolMagnifier"
        Me.tolMagnifier.Tooltip = "ذره بین"
        '
        'tolLock
        '
        Me.tolLock.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tolLock.Image = My.Resources.Resources.GrayLock
        Me.tolLock.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.tolLock.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.tolLock.ImagePaddingHorizontal = 8
        Me.tolLock.Name = "tolLock"
        Me.tolLock.Tooltip = "قفل صفحه"
        '
        'tolShowDockBar
        '
        Me.tolShowDockBar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tolShowDockBar.Image = My.Resources.Resources.GrayForm4
        Me.tolShowDockBar.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.tolShowDockBar.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.tolShowDockBar.ImagePaddingHorizontal = 8
        Me.tolShowDockBar.Name = "tolShowDockBar"
        Me.tolShowDockBar.Tooltip = "نمایش منوهای شناور"
        Me.tolShowDockBar.Visible = False
        '
        'tolMenues
        '
        Me.tolMenues.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tolMenues.FontBold = True
        Me.tolMenues.ForeColor = System.Drawing.Color.DarkGoldenrod
        Me.tolMenues.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.tolMenues.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.tolMenues.ImagePaddingHorizontal = 8
        Me.tolMenues.Name = "tolMenues"
        Me.tolMenues.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.AltF1)
        Me.tolMenues.Text = "CADA"
        Me.tolMenues.Visible = False
        '
        'tolDesktop
        '
        Me.tolDesktop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tolDesktop.FontBold = True
        Me.tolDesktop.ForeColor = System.Drawing.Color.DarkGoldenrod
        Me.tolDesktop.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.tolDesktop.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.tolDesktop.ImagePaddingHorizontal = 8
        Me.tolDesktop.Name = "tolDesktop"
        Me.tolDesktop.Shortcuts.Add(DevComponents.DotNetBar.eShortcut.F1)
        Me.tolDesktop.Text = "میزکار"
        Me.tolDesktop.Visible = False
        '
        'LabelItem1
        '
        Me.LabelItem1.Name = "LabelItem1"
        Me.LabelItem1.Text = "|"
        '
        'btnSoftwareName
        '
        Me.btnSoftwareName.ForeColor = System.Drawing.Color.DarkGoldenrod
        Me.btnSoftwareName.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnSoftwareName.ImagePaddingHorizontal = 8
        Me.btnSoftwareName.Name = "btnSoftwareName"
        Me.btnSoftwareName.Text = "نرم افزار حسابداری فروشگاهی راهکار"
        '
        'btnSoftwareVersion
        '
        Me.btnSoftwareVersion.ForeColor = System.Drawing.Color.DarkGoldenrod
        Me.btnSoftwareVersion.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnSoftwareVersion.ImagePaddingHorizontal = 8
        Me.btnSoftwareVersion.Name = "btnSoftwareVersion"
        Me.btnSoftwareVersion.Text = "نسخه برنامه"
        '
        'Bar2
        '
        Me.Bar2.AccessibleDescription = "Bar2 (Bar2)"
        Me.Bar2.AccessibleName = "Bar2"
        Me.Bar2.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.Bar2.BackColor = System.Drawing.Color.White
        Me.Bar2.CanCustomize = False
        Me.Bar2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Bar2.DockLine = 2
        Me.Bar2.DockSide = DevComponents.DotNetBar.eDockSide.Top
        Me.Bar2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bar2.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem14, Me.MdiWindowListItem1})
        Me.Bar2.Location = New System.Drawing.Point(0, 52)
        Me.Bar2.Name = "Bar2"
        Me.Bar2.SingleLineColor = System.Drawing.Color.Empty
        Me.Bar2.Size = New System.Drawing.Size(784, 27)
        Me.Bar2.Stretch = True
        Me.Bar2.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Bar2.TabIndex = 1
        Me.Bar2.TabStop = False
        Me.Bar2.Text = "Bar2"
        '
        'ButtonItem14
        '
        Me.ButtonItem14.Image = My.Resources.Resources.Add_24
        Me.ButtonItem14.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.ButtonItem14.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.ButtonItem14.ImagePaddingHorizontal = 8
        Me.ButtonItem14.Name = "ButtonItem14"
        Me.ButtonItem14.Text = "ButtonItem14"
        Me.ButtonItem14.Visible = False
        '
        'MdiWindowListItem1
        '
        Me.MdiWindowListItem1.CanCustomize = False
        Me.MdiWindowListItem1.MaxCaptionLength = 50
        Me.MdiWindowListItem1.Name = "MdiWindowListItem1"
        Me.MdiWindowListItem1.ShowWindowIcons = True
        '
        'DockSite3
        '
        Me.DockSite3.AccessibleRole = System.Windows.Forms.AccessibleRole.Window
        Me.DockSite3.Dock = System.Windows.Forms.DockStyle.Top
        Me.DockSite3.DocumentDockContainer = New DevComponents.DotNetBar.DocumentDockContainer
        Me.DockSite3.Location = New System.Drawing.Point(0, 79)
        Me.DockSite3.Name = "DockSite3"
        Me.DockSite3.Size = New System.Drawing.Size(784, 0)
        Me.DockSite3.TabIndex = 3
        Me.DockSite3.TabStop = False
        '
        'ControlContainerItem1
        '
        Me.ControlContainerItem1.AllowItemResize = False
        Me.ControlContainerItem1.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem1.Name = "ControlContainerItem1"
        '
        'Bar4
        '
        Me.Bar4.CanCustomize = False
        Me.Bar4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Bar4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Bar4.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btnTest, Me.btnCurrentUserInfo, Me.btnToday})
        Me.Bar4.Location = New System.Drawing.Point(0, 539)
        Me.Bar4.Name = "Bar4"
        Me.Bar4.Size = New System.Drawing.Size(533, 25)
        Me.Bar4.Stretch = True
        Me.Bar4.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Bar4.TabIndex = 13
        Me.Bar4.TabStop = False
        Me.Bar4.Text = "Bar4"
        '
        'btnTest
        '
        Me.btnTest.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnTest.ImagePaddingHorizontal = 8
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Text = "Test"
        Me.btnTest.Visible = False
        '
        'btnCurrentUserInfo
        '
        Me.btnCurrentUserInfo.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnCurrentUserInfo.ImagePaddingHorizontal = 8
        Me.btnCurrentUserInfo.Name = "btnCurrentUserInfo"
        Me.btnCurrentUserInfo.Text = "نام کاربر :"
        '
        'btnToday
        '
        Me.btnToday.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnToday.ImagePaddingHorizontal = 8
        Me.btnToday.Name = "btnToday"
        Me.btnToday.Text = "تاریخ امروز:"
        '
        'RibbonControl1
        '
        Me.RibbonControl1.CaptionVisible = True
        Me.RibbonControl1.Controls.Add(Me.RibbonPanel1)
        Me.RibbonControl1.Controls.Add(Me.RibbonPanel2)
        Me.RibbonControl1.DataBindings.Add(New System.Windows.Forms.Binding("Office2007ColorTable", My.MySettings.Default, "Office2007Colortable", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.RibbonControl1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.RibbonTabItem1, Me.RibbonTabItem2})
        Me.RibbonControl1.KeyTipsFont = New System.Drawing.Font("Tahoma", 7.0!)
        Me.RibbonControl1.Location = New System.Drawing.Point(38, 227)
        Me.RibbonControl1.Name = "RibbonControl1"
        Me.RibbonControl1.Office2007ColorTable = My.MySettings.Default.Office2007Colortable
        Me.RibbonControl1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.RibbonControl1.QuickToolbarItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.Office2007StartButton1, Me.ButtonItem1})
        Me.RibbonControl1.Size = New System.Drawing.Size(304, 105)
        Me.RibbonControl1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonControl1.TabGroupHeight = 14
        Me.RibbonControl1.TabIndex = 12
        Me.RibbonControl1.Text = "RibbonControl1"
        Me.RibbonControl1.Visible = False
        '
        'RibbonPanel1
        '
        Me.RibbonPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonPanel1.Controls.Add(Me.RibbonBar1)
        Me.RibbonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RibbonPanel1.Location = New System.Drawing.Point(0, 55)
        Me.RibbonPanel1.Name = "RibbonPanel1"
        Me.RibbonPanel1.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.RibbonPanel1.Size = New System.Drawing.Size(304, 48)
        Me.RibbonPanel1.TabIndex = 1
        '
        'RibbonBar1
        '
        Me.RibbonBar1.AutoOverflowEnabled = True
        Me.RibbonBar1.Dock = System.Windows.Forms.DockStyle.Left
        Me.RibbonBar1.Location = New System.Drawing.Point(3, 0)
        Me.RibbonBar1.Name = "RibbonBar1"
        Me.RibbonBar1.Size = New System.Drawing.Size(100, 45)
        Me.RibbonBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonBar1.TabIndex = 0
        Me.RibbonBar1.Text = "RibbonBar1"
        '
        'RibbonPanel2
        '
        Me.RibbonPanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RibbonPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RibbonPanel2.Location = New System.Drawing.Point(0, 0)
        Me.RibbonPanel2.Name = "RibbonPanel2"
        Me.RibbonPanel2.Padding = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.RibbonPanel2.Size = New System.Drawing.Size(304, 103)
        Me.RibbonPanel2.TabIndex = 2
        Me.RibbonPanel2.Visible = False
        '
        'RibbonTabItem1
        '
        Me.RibbonTabItem1.Checked = True
        Me.RibbonTabItem1.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.RibbonTabItem1.ImagePaddingHorizontal = 8
        Me.RibbonTabItem1.Name = "RibbonTabItem1"
        Me.RibbonTabItem1.Panel = Me.RibbonPanel1
        Me.RibbonTabItem1.Text = "RibbonTabItem1"
        '
        'RibbonTabItem2
        '
        Me.RibbonTabItem2.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.RibbonTabItem2.ImagePaddingHorizontal = 8
        Me.RibbonTabItem2.Name = "RibbonTabItem2"
        Me.RibbonTabItem2.Panel = Me.RibbonPanel2
        Me.RibbonTabItem2.Text = "RibbonTabItem2"
        '
        'Office2007StartButton1
        '
        Me.Office2007StartButton1.AutoExpandOnClick = True
        Me.Office2007StartButton1.CanCustomize = False
        Me.Office2007StartButton1.HotTrackingStyle = DevComponents.DotNetBar.eHotTrackingStyle.Image
        Me.Office2007StartButton1.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.Office2007StartButton1.ImagePaddingHorizontal = 2
        Me.Office2007StartButton1.ImagePaddingVertical = 2
        Me.Office2007StartButton1.Name = "Office2007StartButton1"
        Me.Office2007StartButton1.ShowSubItems = False
        Me.Office2007StartButton1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer1})
        Me.Office2007StartButton1.Text = "&File"
        '
        'ItemContainer1
        '
        Me.ItemContainer1.BackgroundStyle.Class = "RibbonFileMenuContainer"
        Me.ItemContainer1.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer1.MinimumSize = New System.Drawing.Size(0, 0)
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer2, Me.ItemContainer4})
        '
        'ItemContainer2
        '
        Me.ItemContainer2.BackgroundStyle.Class = "RibbonFileMenuTwoColumnContainer"
        Me.ItemContainer2.ItemSpacing = 0
        Me.ItemContainer2.MinimumSize = New System.Drawing.Size(0, 0)
        Me.ItemContainer2.Name = "ItemContainer2"
        Me.ItemContainer2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer3, Me.GalleryContainer1})
        '
        'ItemContainer3
        '
        Me.ItemContainer3.BackgroundStyle.Class = "RibbonFileMenuColumnOneContainer"
        Me.ItemContainer3.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer3.MinimumSize = New System.Drawing.Size(120, 0)
        Me.ItemContainer3.Name = "ItemContainer3"
        Me.ItemContainer3.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem2, Me.ButtonItem3, Me.ButtonItem4, Me.ButtonItem5, Me.ButtonItem6, Me.ButtonItem7})
        '
        'ButtonItem2
        '
        Me.ButtonItem2.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItem2.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.ButtonItem2.ImagePaddingHorizontal = 8
        Me.ButtonItem2.Name = "ButtonItem2"
        Me.ButtonItem2.SubItemsExpandWidth = 24
        Me.ButtonItem2.Text = "&New"
        '
        'ButtonItem3
        '
        Me.ButtonItem3.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItem3.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.ButtonItem3.ImagePaddingHorizontal = 8
        Me.ButtonItem3.Name = "ButtonItem3"
        Me.ButtonItem3.SubItemsExpandWidth = 24
        Me.ButtonItem3.Text = "&Open..."
        '
        'ButtonItem4
        '
        Me.ButtonItem4.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItem4.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.ButtonItem4.ImagePaddingHorizontal = 8
        Me.ButtonItem4.Name = "ButtonItem4"
        Me.ButtonItem4.SubItemsExpandWidth = 24
        Me.ButtonItem4.Text = "&Save..."
        '
        'ButtonItem5
        '
        Me.ButtonItem5.BeginGroup = True
        Me.ButtonItem5.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItem5.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.ButtonItem5.ImagePaddingHorizontal = 8
        Me.ButtonItem5.Name = "ButtonItem5"
        Me.ButtonItem5.SubItemsExpandWidth = 24
        Me.ButtonItem5.Text = "S&hare..."
        '
        'ButtonItem6
        '
        Me.ButtonItem6.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItem6.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.ButtonItem6.ImagePaddingHorizontal = 8
        Me.ButtonItem6.Name = "ButtonItem6"
        Me.ButtonItem6.SubItemsExpandWidth = 24
        Me.ButtonItem6.Text = "&Print..."
        '
        'ButtonItem7
        '
        Me.ButtonItem7.BeginGroup = True
        Me.ButtonItem7.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItem7.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.ButtonItem7.ImagePaddingHorizontal = 8
        Me.ButtonItem7.Name = "ButtonItem7"
        Me.ButtonItem7.SubItemsExpandWidth = 24
        Me.ButtonItem7.Text = "&Close"
        '
        'GalleryContainer1
        '
        Me.GalleryContainer1.BackgroundStyle.Class = "RibbonFileMenuColumnTwoContainer"
        Me.GalleryContainer1.EnableGalleryPopup = False
        Me.GalleryContainer1.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.GalleryContainer1.MinimumSize = New System.Drawing.Size(180, 240)
        Me.GalleryContainer1.MultiLine = False
        Me.GalleryContainer1.Name = "GalleryContainer1"
        Me.GalleryContainer1.PopupUsesStandardScrollbars = False
        Me.GalleryContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.labelItem8, Me.ButtonItem8, Me.ButtonItem9, Me.ButtonItem10, Me.ButtonItem11})
        '
        'labelItem8
        '
        Me.labelItem8.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.labelItem8.BorderType = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.labelItem8.CanCustomize = False
        Me.labelItem8.Name = "labelItem8"
        Me.labelItem8.PaddingBottom = 2
        Me.labelItem8.PaddingTop = 2
        Me.labelItem8.Stretch = True
        Me.labelItem8.Text = "Recent Documents"
        '
        'ButtonItem8
        '
        Me.ButtonItem8.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.ButtonItem8.ImagePaddingHorizontal = 8
        Me.ButtonItem8.Name = "ButtonItem8"
        Me.ButtonItem8.Text = "&1. Short News 5-7.rtf"
        '
        'ButtonItem9
        '
        Me.ButtonItem9.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.ButtonItem9.ImagePaddingHorizontal = 8
        Me.ButtonItem9.Name = "ButtonItem9"
        Me.ButtonItem9.Text = "&2. Prospect Email.rtf"
        '
        'ButtonItem10
        '
        Me.ButtonItem10.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.ButtonItem10.ImagePaddingHorizontal = 8
        Me.ButtonItem10.Name = "ButtonItem10"
        Me.ButtonItem10.Text = "&3. Customer Email.rtf"
        '
        'ButtonItem11
        '
        Me.ButtonItem11.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.ButtonItem11.ImagePaddingHorizontal = 8
        Me.ButtonItem11.Name = "ButtonItem11"
        Me.ButtonItem11.Text = "&4. example.rtf"
        '
        'ItemContainer4
        '
        Me.ItemContainer4.BackgroundStyle.Class = "RibbonFileMenuBottomContainer"
        Me.ItemContainer4.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Right
        Me.ItemContainer4.MinimumSize = New System.Drawing.Size(0, 0)
        Me.ItemContainer4.Name = "ItemContainer4"
        Me.ItemContainer4.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem12, Me.ButtonItem13})
        '
        'ButtonItem12
        '
        Me.ButtonItem12.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItem12.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonItem12.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.ButtonItem12.ImagePaddingHorizontal = 8
        Me.ButtonItem12.Name = "ButtonItem12"
        Me.ButtonItem12.SubItemsExpandWidth = 24
        Me.ButtonItem12.Text = "Opt&ions"
        '
        'ButtonItem13
        '
        Me.ButtonItem13.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItem13.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonItem13.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.ButtonItem13.ImagePaddingHorizontal = 8
        Me.ButtonItem13.Name = "ButtonItem13"
        Me.ButtonItem13.SubItemsExpandWidth = 24
        Me.ButtonItem13.Text = "E&xit"
        '
        'ButtonItem1
        '
        Me.ButtonItem1.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.ButtonItem1.ImagePaddingHorizontal = 8
        Me.ButtonItem1.Name = "ButtonItem1"
        Me.ButtonItem1.Text = "ButtonItem1"
        '
        'Timer_SiteView
        '
        Me.Timer_SiteView.Interval = 300000
        '
        'Timer_StartInternetCommunication
        '
        Me.Timer_StartInternetCommunication.Enabled = True
        Me.Timer_StartInternetCommunication.Interval = 300000
        '
        'Timer_NewVersion
        '
        Me.Timer_NewVersion.Enabled = True
        Me.Timer_NewVersion.Interval = 150000
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 564)
        Me.Controls.Add(Me.Bar4)
        Me.Controls.Add(Me.RibbonControl1)
        Me.Controls.Add(Me.DockSite2)
        Me.Controls.Add(Me.DockSite1)
        Me.Controls.Add(Me.DockSite3)
        Me.Controls.Add(Me.DockSite4)
        Me.Controls.Add(Me.DockSite5)
        Me.Controls.Add(Me.DockSite6)
        Me.Controls.Add(Me.DockSite7)
        Me.Controls.Add(Me.DockSite8)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FrmMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Text = "نرم افزار حسابداری فروشگاهی راهکار"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.DockSite2.ResumeLayout(False)
        CType(Me.DockBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DockBar.ResumeLayout(False)
        Me.PanelDockContainer1.ResumeLayout(False)
        Me.DockSite7.ResumeLayout(False)
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bar3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Bar4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RibbonControl1.ResumeLayout(False)
        Me.RibbonPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
