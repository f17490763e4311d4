<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAppUserSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAppUserSettings))
        Me.PanelBackground = New DevComponents.DotNetBar.PanelEx()
        Me.txtRowName = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.TabControl1 = New DevComponents.DotNetBar.TabControl()
        Me.TabControlPanel1 = New DevComponents.DotNetBar.TabControlPanel()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.chkIsDefaultPerson_ID_FactorForosh = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ucfPerson_ID = New MelriRia.ucFKSelector()
        Me.lblPerson_ID = New DevComponents.DotNetBar.LabelX()
        Me.chkShowSettleWithCardReaderFormAfterSaleReturn = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chkShowSettleWithCardReaderFormAfterPurchase = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chkShowSettleWithCardReaderFormAfterPurchaseReturn = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chkShowSettleWithCardReaderFormAfterSale = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.cboCoffer = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.cboDefaultFix_Reports_ID = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.chkQuestionBeforeDeleteWhDocD = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.chkAutomaticSummurizeWhDocD = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.txtPrintCount = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.chkMsgboxAlarmIfNotFoundGood = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.chkVocalAlarmIfNotFoundGood = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chkInvoicePrintPreview = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chkAutomaticSettelAfterSaleReturn = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chkShowSettleFormAfterPurchase = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chkAutomaticSettelAfterSale = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chkShowSettleFormAfterPurchaseReturn = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chkShowChequeFormAfterPurchase = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chkShowChequeFormAfterPurchaseReturn = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chkShowChequeFormAfterSaleReturn = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chkShowSettleFormAfterSale = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chkShowSettleFormAfterSaleReturn = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chkShowChequeFormAfterSale = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.TabItem1 = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.TabControlPanel2 = New DevComponents.DotNetBar.TabControlPanel()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.chkIsSaveSearchFDate = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.TabItem2 = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.btnSaveAndClose = New DevComponents.DotNetBar.ButtonX()
        Me.btnExit = New DevComponents.DotNetBar.ButtonX()
        Me.PanelBackground.SuspendLayout()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabControlPanel1.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.TabControlPanel2.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.SuspendLayout()
        'PanelBackground
        Me.PanelBackground.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelBackground.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelBackground.Controls.Add(Me.txtRowName)
        Me.PanelBackground.Controls.Add(Me.TabControl1)
        Me.PanelBackground.Controls.Add(Me.btnSaveAndClose)
        Me.PanelBackground.Controls.Add(Me.btnExit)
        Me.PanelBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBackground.Location = New System.Drawing.Point(0, 0)
        Me.PanelBackground.Name = "PanelBackground"
        Me.PanelBackground.Size = New System.Drawing.Size(542, 761)
        Me.PanelBackground.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelBackground.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelBackground.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelBackground.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelBackground.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelBackground.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelBackground.Style.GradientAngle = 90
        Me.PanelBackground.TabIndex = 0
        'txtRowName
        Me.txtRowName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRowName.BackColor = System.Drawing.SystemColors.Info
        Me.txtRowName.Border.Class = "TextBoxBorder"
        Me.txtRowName.FocusHighlightEnabled = True
        Me.txtRowName.Location = New System.Drawing.Point(279, 5)
        Me.txtRowName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRowName.Name = "txtRowName"
        Me.txtRowName.ReadOnly = True
        Me.txtRowName.Size = New System.Drawing.Size(257, 23)
        Me.txtRowName.TabIndex = 24
        Me.txtRowName.TabStop = False
        'TabControl1
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.BackColor = System.Drawing.Color.Transparent
        Me.TabControl1.CanReorderTabs = True
        Me.TabControl1.Controls.Add(Me.TabControlPanel1)
        Me.TabControl1.Controls.Add(Me.TabControlPanel2)
        Me.TabControl1.Location = New System.Drawing.Point(5, 39)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedTabFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.TabControl1.SelectedTabIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(533, 689)
        Me.TabControl1.Style = CType(10, DevComponents.DotNetBar.eTabStripStyle)
        Me.TabControl1.TabIndex = 23
        Me.TabControl1.TabLayoutType = CType(1, DevComponents.DotNetBar.eTabLayoutType)
        Me.TabControl1.Tabs.Add(Me.TabItem1)
        Me.TabControl1.Tabs.Add(Me.TabItem2)
        Me.TabControl1.Text = "TabControl1"
        'TabControlPanel1
        Me.TabControlPanel1.Controls.Add(Me.PanelEx1)
        Me.TabControlPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlPanel1.Location = New System.Drawing.Point(0, 25)
        Me.TabControlPanel1.Name = "TabControlPanel1"
        Me.TabControlPanel1.Padding = New System.Windows.Forms.Padding(1)
        Me.TabControlPanel1.Size = New System.Drawing.Size(533, 664)
        Me.TabControlPanel1.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.TabControlPanel1.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.TabControlPanel1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel1.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.TabControlPanel1.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Left Or DevComponents.DotNetBar.eBorderSide.Right) _
            Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel1.Style.GradientAngle = 90
        Me.TabControlPanel1.TabIndex = 1
        Me.TabControlPanel1.TabItem = Me.TabItem1
        'PanelEx1
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.chkIsDefaultPerson_ID_FactorForosh)
        Me.PanelEx1.Controls.Add(Me.ucfPerson_ID)
        Me.PanelEx1.Controls.Add(Me.lblPerson_ID)
        Me.PanelEx1.Controls.Add(Me.chkShowSettleWithCardReaderFormAfterSaleReturn)
        Me.PanelEx1.Controls.Add(Me.chkShowSettleWithCardReaderFormAfterPurchase)
        Me.PanelEx1.Controls.Add(Me.chkShowSettleWithCardReaderFormAfterPurchaseReturn)
        Me.PanelEx1.Controls.Add(Me.chkShowSettleWithCardReaderFormAfterSale)
        Me.PanelEx1.Controls.Add(Me.cboCoffer)
        Me.PanelEx1.Controls.Add(Me.LabelX1)
        Me.PanelEx1.Controls.Add(Me.cboDefaultFix_Reports_ID)
        Me.PanelEx1.Controls.Add(Me.chkQuestionBeforeDeleteWhDocD)
        Me.PanelEx1.Controls.Add(Me.LabelX3)
        Me.PanelEx1.Controls.Add(Me.chkAutomaticSummurizeWhDocD)
        Me.PanelEx1.Controls.Add(Me.txtPrintCount)
        Me.PanelEx1.Controls.Add(Me.chkMsgboxAlarmIfNotFoundGood)
        Me.PanelEx1.Controls.Add(Me.LabelX5)
        Me.PanelEx1.Controls.Add(Me.chkVocalAlarmIfNotFoundGood)
        Me.PanelEx1.Controls.Add(Me.chkInvoicePrintPreview)
        Me.PanelEx1.Controls.Add(Me.chkAutomaticSettelAfterSaleReturn)
        Me.PanelEx1.Controls.Add(Me.chkShowSettleFormAfterPurchase)
        Me.PanelEx1.Controls.Add(Me.chkAutomaticSettelAfterSale)
        Me.PanelEx1.Controls.Add(Me.chkShowSettleFormAfterPurchaseReturn)
        Me.PanelEx1.Controls.Add(Me.chkShowChequeFormAfterPurchase)
        Me.PanelEx1.Controls.Add(Me.chkShowChequeFormAfterPurchaseReturn)
        Me.PanelEx1.Controls.Add(Me.chkShowChequeFormAfterSaleReturn)
        Me.PanelEx1.Controls.Add(Me.chkShowSettleFormAfterSale)
        Me.PanelEx1.Controls.Add(Me.chkShowSettleFormAfterSaleReturn)
        Me.PanelEx1.Controls.Add(Me.chkShowChequeFormAfterSale)
        Me.PanelEx1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx1.Location = New System.Drawing.Point(1, 1)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(531, 662)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 0
        'chkIsDefaultPerson_ID_FactorForosh
        Me.chkIsDefaultPerson_ID_FactorForosh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkIsDefaultPerson_ID_FactorForosh.Location = New System.Drawing.Point(163, 605)
        Me.chkIsDefaultPerson_ID_FactorForosh.Name = "chkIsDefaultPerson_ID_FactorForosh"
        Me.chkIsDefaultPerson_ID_FactorForosh.Size = New System.Drawing.Size(356, 21)
        Me.chkIsDefaultPerson_ID_FactorForosh.TabIndex = 31
        Me.chkIsDefaultPerson_ID_FactorForosh.TabStop = False
        Me.chkIsDefaultPerson_ID_FactorForosh.Text = "آیا بعد از ثبت هر فاکتور فروش مشتری پیش فرض انتخاب شود"
        'ucfPerson_ID
        Me.ucfPerson_ID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucfPerson_ID.BackColor = System.Drawing.Color.Transparent
        Me.ucfPerson_ID.ButtonEnabled = True
        Me.ucfPerson_ID.ConnectionString = ""
        Me.ucfPerson_ID.CurrentLanguage = MelriRia.Enums.Language.Farsi
        Me.ucfPerson_ID.FieldCode = "RowCode"
        Me.ucfPerson_ID.FieldCodeCaption = "کد"
        Me.ucfPerson_ID.FieldDesc = "RowName"
        Me.ucfPerson_ID.FieldDescCaption = "نام"
        Me.ucfPerson_ID.FieldId = "RowID"
        Me.ucfPerson_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucfPerson_ID.ID = -1
        Me.ucfPerson_ID.Location = New System.Drawing.Point(6, 578)
        Me.ucfPerson_ID.LostFocusAfterSelect = True
        Me.ucfPerson_ID.Name = "ucfPerson_ID"
        Me.ucfPerson_ID.OrderByField = "RowID"
        Me.ucfPerson_ID.OrderByMode = MelriRia.ucFKSelector.OrderByClause.ASC
        Me.ucfPerson_ID.ReturnCode = ""
        Me.ucfPerson_ID.ReturnDesc = ""
        Me.ucfPerson_ID.ReturnId = -1
        Me.ucfPerson_ID.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucfPerson_ID.Size = New System.Drawing.Size(399, 21)
        Me.ucfPerson_ID.TabIndex = 30
        Me.ucfPerson_ID.TableName = "Person"
        Me.ucfPerson_ID.TextCode = Nothing
        Me.ucfPerson_ID.txtCodeEnabled = True
        Me.ucfPerson_ID.WhereClause = ""
        'lblPerson_ID
        Me.lblPerson_ID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPerson_ID.Location = New System.Drawing.Point(411, 578)
        Me.lblPerson_ID.Name = "lblPerson_ID"
        Me.lblPerson_ID.Size = New System.Drawing.Size(108, 21)
        Me.lblPerson_ID.TabIndex = 29
        Me.lblPerson_ID.Text = "مشتری پیش فرض"
        'chkShowSettleWithCardReaderFormAfterSaleReturn
        Me.chkShowSettleWithCardReaderFormAfterSaleReturn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowSettleWithCardReaderFormAfterSaleReturn.Location = New System.Drawing.Point(108, 389)
        Me.chkShowSettleWithCardReaderFormAfterSaleReturn.Name = "chkShowSettleWithCardReaderFormAfterSaleReturn"
        Me.chkShowSettleWithCardReaderFormAfterSaleReturn.Size = New System.Drawing.Size(411, 21)
        Me.chkShowSettleWithCardReaderFormAfterSaleReturn.TabIndex = 28
        Me.chkShowSettleWithCardReaderFormAfterSaleReturn.TabStop = False
        Me.chkShowSettleWithCardReaderFormAfterSaleReturn.Text = "نمایش فرم تسویه با دستگاه کارتخوان بعد از ثبت فاکتور برگشت از فروش"
        'chkShowSettleWithCardReaderFormAfterPurchase
        Me.chkShowSettleWithCardReaderFormAfterPurchase.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowSettleWithCardReaderFormAfterPurchase.Location = New System.Drawing.Point(168, 364)
        Me.chkShowSettleWithCardReaderFormAfterPurchase.Name = "chkShowSettleWithCardReaderFormAfterPurchase"
        Me.chkShowSettleWithCardReaderFormAfterPurchase.Size = New System.Drawing.Size(351, 21)
        Me.chkShowSettleWithCardReaderFormAfterPurchase.TabIndex = 27
        Me.chkShowSettleWithCardReaderFormAfterPurchase.TabStop = False
        Me.chkShowSettleWithCardReaderFormAfterPurchase.Text = "نمایش فرم تسویه با دستگاه کارتخوان بعد از ثبت فاکتور خرید"
        'chkShowSettleWithCardReaderFormAfterPurchaseReturn
        Me.chkShowSettleWithCardReaderFormAfterPurchaseReturn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowSettleWithCardReaderFormAfterPurchaseReturn.Location = New System.Drawing.Point(108, 337)
        Me.chkShowSettleWithCardReaderFormAfterPurchaseReturn.Name = "chkShowSettleWithCardReaderFormAfterPurchaseReturn"
        Me.chkShowSettleWithCardReaderFormAfterPurchaseReturn.Size = New System.Drawing.Size(411, 21)
        Me.chkShowSettleWithCardReaderFormAfterPurchaseReturn.TabIndex = 26
        Me.chkShowSettleWithCardReaderFormAfterPurchaseReturn.TabStop = False
        Me.chkShowSettleWithCardReaderFormAfterPurchaseReturn.Text = "نمایش فرم تسویه با دستگاه کارتخوان بعد از ثبت فاکتور برگشت از خرید"
        'chkShowSettleWithCardReaderFormAfterSale
        Me.chkShowSettleWithCardReaderFormAfterSale.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowSettleWithCardReaderFormAfterSale.Location = New System.Drawing.Point(150, 310)
        Me.chkShowSettleWithCardReaderFormAfterSale.Name = "chkShowSettleWithCardReaderFormAfterSale"
        Me.chkShowSettleWithCardReaderFormAfterSale.Size = New System.Drawing.Size(369, 21)
        Me.chkShowSettleWithCardReaderFormAfterSale.TabIndex = 25
        Me.chkShowSettleWithCardReaderFormAfterSale.TabStop = False
        Me.chkShowSettleWithCardReaderFormAfterSale.Text = "نمایش فرم تسویه با دستگاه کارتخوان بعد از ثبت فاکتور فروش"
        'cboCoffer
        Me.cboCoffer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCoffer.DisplayMember = "Text"
        Me.cboCoffer.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboCoffer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCoffer.ItemHeight = 17
        Me.cboCoffer.Location = New System.Drawing.Point(150, 38)
        Me.cboCoffer.Name = "cboCoffer"
        Me.cboCoffer.Size = New System.Drawing.Size(247, 23)
        Me.cboCoffer.TabIndex = 23
        Me.cboCoffer.TabStop = False
        'LabelX1
        Me.LabelX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX1.Location = New System.Drawing.Point(403, 38)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(116, 23)
        Me.LabelX1.TabIndex = 24
        Me.LabelX1.Text = "صندوق پیش فرض"
        'cboDefaultFix_Reports_ID
        Me.cboDefaultFix_Reports_ID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDefaultFix_Reports_ID.DisplayMember = "Text"
        Me.cboDefaultFix_Reports_ID.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboDefaultFix_Reports_ID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDefaultFix_Reports_ID.ItemHeight = 17
        Me.cboDefaultFix_Reports_ID.Location = New System.Drawing.Point(150, 9)
        Me.cboDefaultFix_Reports_ID.Name = "cboDefaultFix_Reports_ID"
        Me.cboDefaultFix_Reports_ID.Size = New System.Drawing.Size(81, 23)
        Me.cboDefaultFix_Reports_ID.TabIndex = 21
        Me.cboDefaultFix_Reports_ID.TabStop = False
        'chkQuestionBeforeDeleteWhDocD
        Me.chkQuestionBeforeDeleteWhDocD.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkQuestionBeforeDeleteWhDocD.Location = New System.Drawing.Point(330, 551)
        Me.chkQuestionBeforeDeleteWhDocD.Name = "chkQuestionBeforeDeleteWhDocD"
        Me.chkQuestionBeforeDeleteWhDocD.Size = New System.Drawing.Size(189, 21)
        Me.chkQuestionBeforeDeleteWhDocD.TabIndex = 20
        Me.chkQuestionBeforeDeleteWhDocD.TabStop = False
        Me.chkQuestionBeforeDeleteWhDocD.Text = "سوال قبل از حذف اقلام فاکتور"
        'LabelX3
        Me.LabelX3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX3.Location = New System.Drawing.Point(237, 9)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(88, 23)
        Me.LabelX3.TabIndex = 22
        Me.LabelX3.Text = "نوع چاپ فاکتور"
        'chkAutomaticSummurizeWhDocD
        Me.chkAutomaticSummurizeWhDocD.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAutomaticSummurizeWhDocD.Location = New System.Drawing.Point(226, 524)
        Me.chkAutomaticSummurizeWhDocD.Name = "chkAutomaticSummurizeWhDocD"
        Me.chkAutomaticSummurizeWhDocD.Size = New System.Drawing.Size(293, 21)
        Me.chkAutomaticSummurizeWhDocD.TabIndex = 19
        Me.chkAutomaticSummurizeWhDocD.TabStop = False
        Me.chkAutomaticSummurizeWhDocD.Text = "یکی کردن اقلام تکراری فاکتورها بعد از ثبت فاکتور"
        'txtPrintCount
        Me.txtPrintCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPrintCount.Border.Class = "TextBoxBorder"
        Me.txtPrintCount.FocusHighlightEnabled = True
        Me.txtPrintCount.Location = New System.Drawing.Point(331, 9)
        Me.txtPrintCount.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPrintCount.Name = "txtPrintCount"
        Me.txtPrintCount.Size = New System.Drawing.Size(66, 23)
        Me.txtPrintCount.TabIndex = 1
        'chkMsgboxAlarmIfNotFoundGood
        Me.chkMsgboxAlarmIfNotFoundGood.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkMsgboxAlarmIfNotFoundGood.Location = New System.Drawing.Point(259, 497)
        Me.chkMsgboxAlarmIfNotFoundGood.Name = "chkMsgboxAlarmIfNotFoundGood"
        Me.chkMsgboxAlarmIfNotFoundGood.Size = New System.Drawing.Size(260, 21)
        Me.chkMsgboxAlarmIfNotFoundGood.TabIndex = 18
        Me.chkMsgboxAlarmIfNotFoundGood.TabStop = False
        Me.chkMsgboxAlarmIfNotFoundGood.Text = "پیغام تصویری در صورت یافت نشدن بارکد کالا"
        'LabelX5
        Me.LabelX5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX5.Location = New System.Drawing.Point(403, 9)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(116, 23)
        Me.LabelX5.TabIndex = 0
        Me.LabelX5.Text = "تعداد چاپ فاکتور"
        'chkVocalAlarmIfNotFoundGood
        Me.chkVocalAlarmIfNotFoundGood.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkVocalAlarmIfNotFoundGood.Location = New System.Drawing.Point(259, 470)
        Me.chkVocalAlarmIfNotFoundGood.Name = "chkVocalAlarmIfNotFoundGood"
        Me.chkVocalAlarmIfNotFoundGood.Size = New System.Drawing.Size(260, 21)
        Me.chkVocalAlarmIfNotFoundGood.TabIndex = 17
        Me.chkVocalAlarmIfNotFoundGood.TabStop = False
        Me.chkVocalAlarmIfNotFoundGood.Text = "پیغام صوتی در صورت یافت نشدن بارکد کالا"
        'chkInvoicePrintPreview
        Me.chkInvoicePrintPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkInvoicePrintPreview.Location = New System.Drawing.Point(330, 67)
        Me.chkInvoicePrintPreview.Name = "chkInvoicePrintPreview"
        Me.chkInvoicePrintPreview.Size = New System.Drawing.Size(189, 21)
        Me.chkInvoicePrintPreview.TabIndex = 8
        Me.chkInvoicePrintPreview.TabStop = False
        Me.chkInvoicePrintPreview.Text = "پیش نمایش قبل از چاپ فاکتور"
        'chkAutomaticSettelAfterSaleReturn
        Me.chkAutomaticSettelAfterSaleReturn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAutomaticSettelAfterSaleReturn.Location = New System.Drawing.Point(226, 443)
        Me.chkAutomaticSettelAfterSaleReturn.Name = "chkAutomaticSettelAfterSaleReturn"
        Me.chkAutomaticSettelAfterSaleReturn.Size = New System.Drawing.Size(293, 21)
        Me.chkAutomaticSettelAfterSaleReturn.TabIndex = 16
        Me.chkAutomaticSettelAfterSaleReturn.TabStop = False
        Me.chkAutomaticSettelAfterSaleReturn.Text = "تسویه پیش فرض نقدی در فاکتوربرگشت از فروش"
        'chkShowSettleFormAfterPurchase
        Me.chkShowSettleFormAfterPurchase.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowSettleFormAfterPurchase.Location = New System.Drawing.Point(238, 94)
        Me.chkShowSettleFormAfterPurchase.Name = "chkShowSettleFormAfterPurchase"
        Me.chkShowSettleFormAfterPurchase.Size = New System.Drawing.Size(281, 21)
        Me.chkShowSettleFormAfterPurchase.TabIndex = 9
        Me.chkShowSettleFormAfterPurchase.TabStop = False
        Me.chkShowSettleFormAfterPurchase.Text = "نمایش فرم تسویه نقدی بعد از ثبت فاکتور خرید"
        'chkAutomaticSettelAfterSale
        Me.chkAutomaticSettelAfterSale.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAutomaticSettelAfterSale.Location = New System.Drawing.Point(285, 416)
        Me.chkAutomaticSettelAfterSale.Name = "chkAutomaticSettelAfterSale"
        Me.chkAutomaticSettelAfterSale.Size = New System.Drawing.Size(234, 21)
        Me.chkAutomaticSettelAfterSale.TabIndex = 15
        Me.chkAutomaticSettelAfterSale.TabStop = False
        Me.chkAutomaticSettelAfterSale.Text = "تسویه پیش فرض نقدی در فاکتورفروش"
        'chkShowSettleFormAfterPurchaseReturn
        Me.chkShowSettleFormAfterPurchaseReturn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowSettleFormAfterPurchaseReturn.Location = New System.Drawing.Point(183, 148)
        Me.chkShowSettleFormAfterPurchaseReturn.Name = "chkShowSettleFormAfterPurchaseReturn"
        Me.chkShowSettleFormAfterPurchaseReturn.Size = New System.Drawing.Size(336, 21)
        Me.chkShowSettleFormAfterPurchaseReturn.TabIndex = 9
        Me.chkShowSettleFormAfterPurchaseReturn.TabStop = False
        Me.chkShowSettleFormAfterPurchaseReturn.Text = "نمایش فرم تسویه نقدی بعد از ثبت فاکتور برگشت از خرید"
        'chkShowChequeFormAfterPurchase
        Me.chkShowChequeFormAfterPurchase.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowChequeFormAfterPurchase.Location = New System.Drawing.Point(238, 202)
        Me.chkShowChequeFormAfterPurchase.Name = "chkShowChequeFormAfterPurchase"
        Me.chkShowChequeFormAfterPurchase.Size = New System.Drawing.Size(281, 21)
        Me.chkShowChequeFormAfterPurchase.TabIndex = 14
        Me.chkShowChequeFormAfterPurchase.TabStop = False
        Me.chkShowChequeFormAfterPurchase.Text = "نمایش فرم تسویه چکی بعد از ثبت فاکتور خرید"
        'chkShowChequeFormAfterPurchaseReturn
        Me.chkShowChequeFormAfterPurchaseReturn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowChequeFormAfterPurchaseReturn.Location = New System.Drawing.Point(183, 256)
        Me.chkShowChequeFormAfterPurchaseReturn.Name = "chkShowChequeFormAfterPurchaseReturn"
        Me.chkShowChequeFormAfterPurchaseReturn.Size = New System.Drawing.Size(336, 21)
        Me.chkShowChequeFormAfterPurchaseReturn.TabIndex = 9
        Me.chkShowChequeFormAfterPurchaseReturn.TabStop = False
        Me.chkShowChequeFormAfterPurchaseReturn.Text = "نمایش فرم تسویه چکی بعد از ثبت فاکتور برگشت از خرید"
        'chkShowChequeFormAfterSaleReturn
        Me.chkShowChequeFormAfterSaleReturn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowChequeFormAfterSaleReturn.Location = New System.Drawing.Point(176, 283)
        Me.chkShowChequeFormAfterSaleReturn.Name = "chkShowChequeFormAfterSaleReturn"
        Me.chkShowChequeFormAfterSaleReturn.Size = New System.Drawing.Size(343, 21)
        Me.chkShowChequeFormAfterSaleReturn.TabIndex = 13
        Me.chkShowChequeFormAfterSaleReturn.TabStop = False
        Me.chkShowChequeFormAfterSaleReturn.Text = "نمایش فرم تسویه چکی بعد از ثبت فاکتور برگشت از فروش"
        'chkShowSettleFormAfterSale
        Me.chkShowSettleFormAfterSale.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowSettleFormAfterSale.Location = New System.Drawing.Point(238, 121)
        Me.chkShowSettleFormAfterSale.Name = "chkShowSettleFormAfterSale"
        Me.chkShowSettleFormAfterSale.Size = New System.Drawing.Size(281, 21)
        Me.chkShowSettleFormAfterSale.TabIndex = 10
        Me.chkShowSettleFormAfterSale.TabStop = False
        Me.chkShowSettleFormAfterSale.Text = "نمایش فرم تسویه نقدی بعد از ثبت فاکتور فروش"
        'chkShowSettleFormAfterSaleReturn
        Me.chkShowSettleFormAfterSaleReturn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowSettleFormAfterSaleReturn.Location = New System.Drawing.Point(176, 175)
        Me.chkShowSettleFormAfterSaleReturn.Name = "chkShowSettleFormAfterSaleReturn"
        Me.chkShowSettleFormAfterSaleReturn.Size = New System.Drawing.Size(343, 21)
        Me.chkShowSettleFormAfterSaleReturn.TabIndex = 13
        Me.chkShowSettleFormAfterSaleReturn.TabStop = False
        Me.chkShowSettleFormAfterSaleReturn.Text = "نمایش فرم تسویه نقدی بعد از ثبت فاکتور برگشت از فروش"
        'chkShowChequeFormAfterSale
        Me.chkShowChequeFormAfterSale.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowChequeFormAfterSale.Location = New System.Drawing.Point(238, 229)
        Me.chkShowChequeFormAfterSale.Name = "chkShowChequeFormAfterSale"
        Me.chkShowChequeFormAfterSale.Size = New System.Drawing.Size(281, 21)
        Me.chkShowChequeFormAfterSale.TabIndex = 10
        Me.chkShowChequeFormAfterSale.TabStop = False
        Me.chkShowChequeFormAfterSale.Text = "نمایش فرم تسویه چکی بعد از ثبت فاکتور فروش"
        'TabItem1
        Me.TabItem1.AttachedControl = Me.TabControlPanel1
        Me.TabItem1.Name = "TabItem1"
        Me.TabItem1.Text = "تنظیمات فاکتورها"
        'TabControlPanel2
        Me.TabControlPanel2.Controls.Add(Me.PanelEx2)
        Me.TabControlPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlPanel2.Location = New System.Drawing.Point(0, 25)
        Me.TabControlPanel2.Name = "TabControlPanel2"
        Me.TabControlPanel2.Padding = New System.Windows.Forms.Padding(1)
        Me.TabControlPanel2.Size = New System.Drawing.Size(533, 664)
        Me.TabControlPanel2.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.TabControlPanel2.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.TabControlPanel2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel2.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.TabControlPanel2.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Left Or DevComponents.DotNetBar.eBorderSide.Right) _
            Or DevComponents.DotNetBar.eBorderSide.Bottom), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel2.Style.GradientAngle = 90
        Me.TabControlPanel2.TabIndex = 2
        Me.TabControlPanel2.TabItem = Me.TabItem2
        'PanelEx2
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx2.Controls.Add(Me.chkIsSaveSearchFDate)
        Me.PanelEx2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx2.Location = New System.Drawing.Point(1, 1)
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Size = New System.Drawing.Size(531, 662)
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        Me.PanelEx2.TabIndex = 0
        'chkIsSaveSearchFDate
        Me.chkIsSaveSearchFDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkIsSaveSearchFDate.Location = New System.Drawing.Point(273, 13)
        Me.chkIsSaveSearchFDate.Name = "chkIsSaveSearchFDate"
        Me.chkIsSaveSearchFDate.Size = New System.Drawing.Size(251, 21)
        Me.chkIsSaveSearchFDate.TabIndex = 21
        Me.chkIsSaveSearchFDate.TabStop = False
        Me.chkIsSaveSearchFDate.Text = "تاریخهای جستجو در گزارشات را بیاد بیاور"
        'TabItem2
        Me.TabItem2.AttachedControl = Me.TabControlPanel2
        Me.TabItem2.Name = "TabItem2"
        Me.TabItem2.Text = "سایر تنظیمات"
        'btnSaveAndClose
        Me.btnSaveAndClose.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSaveAndClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndClose.ColorTable = CType(3, DevComponents.DotNetBar.eButtonColor)
        Me.btnSaveAndClose.Image = My.Resources.Resources.GraySave
        Me.btnSaveAndClose.Location = New System.Drawing.Point(435, 733)
        Me.btnSaveAndClose.Name = "btnSaveAndClose"
        Me.btnSaveAndClose.Size = New System.Drawing.Size(101, 23)
        Me.btnSaveAndClose.TabIndex = 11
        Me.btnSaveAndClose.Text = "ثبت و خروج"
        Me.btnSaveAndClose.Tooltip = "F3"
        'btnExit
        Me.btnExit.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.ColorTable = CType(3, DevComponents.DotNetBar.eButtonColor)
        Me.btnExit.Image = My.Resources.Resources.GrayArrowLeft16
        Me.btnExit.Location = New System.Drawing.Point(332, 733)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(101, 23)
        Me.btnExit.TabIndex = 12
        Me.btnExit.Text = "خروج"
        Me.btnExit.Tooltip = "Esc"
        'FrmAppUserSettings
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(542, 761)
        Me.Controls.Add(Me.PanelBackground)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FrmAppUserSettings"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Text = "تنظیمات مخصوص کاربر"
        Me.PanelBackground.ResumeLayout(False)
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabControlPanel1.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.TabControlPanel2.ResumeLayout(False)
        Me.PanelEx2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelBackground As DevComponents.DotNetBar.PanelEx
    Friend WithEvents txtPrintCount As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents btnSaveAndClose As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnExit As DevComponents.DotNetBar.ButtonX
    Friend WithEvents chkInvoicePrintPreview As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents chkShowSettleFormAfterSale As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkShowSettleFormAfterPurchase As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkQuestionBeforeDeleteWhDocD As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkAutomaticSummurizeWhDocD As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkMsgboxAlarmIfNotFoundGood As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkVocalAlarmIfNotFoundGood As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkAutomaticSettelAfterSaleReturn As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkAutomaticSettelAfterSale As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkShowChequeFormAfterPurchase As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkShowChequeFormAfterSaleReturn As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkShowSettleFormAfterSaleReturn As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkShowChequeFormAfterSale As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkShowChequeFormAfterPurchaseReturn As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkShowSettleFormAfterPurchaseReturn As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cboDefaultFix_Reports_ID As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents TabControl1 As DevComponents.DotNetBar.TabControl
    Friend WithEvents TabControlPanel1 As DevComponents.DotNetBar.TabControlPanel
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents cboCoffer As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TabItem1 As DevComponents.DotNetBar.TabItem
    Friend WithEvents chkShowSettleWithCardReaderFormAfterPurchaseReturn As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkShowSettleWithCardReaderFormAfterSale As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents txtRowName As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents TabControlPanel2 As DevComponents.DotNetBar.TabControlPanel
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents chkIsSaveSearchFDate As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents TabItem2 As DevComponents.DotNetBar.TabItem
    Friend WithEvents chkShowSettleWithCardReaderFormAfterSaleReturn As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkShowSettleWithCardReaderFormAfterPurchase As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ucfPerson_ID As MelriRia.ucFKSelector
    Friend WithEvents lblPerson_ID As DevComponents.DotNetBar.LabelX
    Friend WithEvents chkIsDefaultPerson_ID_FactorForosh As DevComponents.DotNetBar.Controls.CheckBoxX
End Class
