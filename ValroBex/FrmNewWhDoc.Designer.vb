Partial Class FrmNewWhDoc
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmNewWhDoc))
        Dim GridEX1_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.PanelBackground = New DevComponents.DotNetBar.PanelEx()
        Me.Panel_Stock = New DevComponents.DotNetBar.PanelEx()
        Me.lblStockMainMeasurUnit_N = New DevComponents.DotNetBar.LabelX()
        Me.txtStock = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.btnTest = New DevComponents.DotNetBar.ButtonX()
        Me.cboDefaultFix_Reports_ID = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.lblInstantNumber = New DevComponents.DotNetBar.LabelX()
        Me.cboFix_GoodType = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.Uc_GoodSelector1 = New ValroBex.uc_GoodSelector()
        Me.txtSearchBarcode = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel_Summorize = New DevComponents.DotNetBar.PanelEx()
        Me.btnWhDocHInvoiceDecrease = New DevComponents.DotNetBar.ButtonX()
        Me.btnWhDocHInvoiceIncrease = New DevComponents.DotNetBar.ButtonX()
        Me.txtTotalDecrease = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.txtTotalIncrease = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.chkPayablePrice = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.lbllblDiscountPercentSymbol = New DevComponents.DotNetBar.LabelX()
        Me.txtTaxPercent = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.txtDiscountPercent = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.txtTaxPrice = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.txtDiscountPrice = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.txtPayablePrice = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lblDiscountPercent = New DevComponents.DotNetBar.LabelX()
        Me.txtTotalPrice = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lblTotalPrice = New DevComponents.DotNetBar.LabelX()
        Me.btnPrint = New DevComponents.DotNetBar.ButtonX()
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX()
        Me.PanelToolBar = New DevComponents.DotNetBar.PanelEx()
        Me.btnDelete = New DevComponents.DotNetBar.ButtonX()
        Me.ProgressBarItem1 = New DevComponents.DotNetBar.Controls.ProgressBarX()
        Me.btnSettings = New DevComponents.DotNetBar.ButtonX()
        Me.btnChangeFont = New DevComponents.DotNetBar.ButtonItem()
        Me.btnChangeFont_txtPayablePrice = New DevComponents.DotNetBar.ButtonItem()
        Me.btnShowFieldChooser = New DevComponents.DotNetBar.ButtonItem()
        Me.btnSaveSettings = New DevComponents.DotNetBar.ButtonItem()
        Me.btnResetSettings = New DevComponents.DotNetBar.ButtonItem()
        Me.btnChangeFont_ucKalaShortKey = New DevComponents.DotNetBar.ButtonItem()
        Me.chkDefaultColorInPurchaseInvoice = New DevComponents.DotNetBar.CheckBoxItem()
        Me.chkGridEX_AlternatingColorsEnabled = New DevComponents.DotNetBar.CheckBoxItem()
        Me.ColorPicker_GridEX_AlternatingBackColor = New DevComponents.DotNetBar.ColorPickerDropDown()
        Me.btnSelectAll = New DevComponents.DotNetBar.ButtonX()
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.btnNewInvoice = New DevComponents.DotNetBar.ButtonItem()
        Me.btnEditInvoices = New DevComponents.DotNetBar.ButtonItem()
        Me.btnNewGood = New DevComponents.DotNetBar.ButtonItem()
        Me.btnEditGood = New DevComponents.DotNetBar.ButtonItem()
        Me.btnStock = New DevComponents.DotNetBar.ButtonItem()
        Me.btnNewPerson = New DevComponents.DotNetBar.ButtonItem()
        Me.btnEditPerson = New DevComponents.DotNetBar.ButtonItem()
        Me.btnHelp = New DevComponents.DotNetBar.ButtonItem()
        Me.lblWarehouse_ID = New DevComponents.DotNetBar.LabelX()
        Me.cboWarehouse_ID = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.cboFix_WhDocType2_ID = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.Panel_WhDocH = New DevComponents.DotNetBar.PanelEx()
        Me.txtReferenceValue = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.btnNewDocNo = New DevComponents.DotNetBar.ButtonX()
        Me.lblFDate = New DevComponents.DotNetBar.LabelX()
        Me.ucFDate = New MelriRia.ucFarsiDate()
        Me.ucfPerson_ID = New MelriRia.ucFKSelector()
        Me.lblPerson_ID = New DevComponents.DotNetBar.LabelX()
        Me.txtDocNo = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.txtRowDesc = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lblRowDesc = New DevComponents.DotNetBar.LabelX()
        Me.lblSearchBarCode = New DevComponents.DotNetBar.LabelX()
        Me.btnSaveAndClose = New DevComponents.DotNetBar.ButtonX()
        Me.btnExit = New DevComponents.DotNetBar.ButtonX()
        Me.btnSaveAndNew = New DevComponents.DotNetBar.ButtonX()
        Me.Uc_KalaShortKey1 = New ValroBex.uc_KalaShortKey()
        Me.ButtonItem2 = New DevComponents.DotNetBar.ButtonItem()
        Me.PanelBackground.SuspendLayout()
        Me.Panel_Stock.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_Summorize.SuspendLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelToolBar.SuspendLayout()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel_WhDocH.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelBackground
        '
        Me.PanelBackground.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelBackground.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelBackground.Controls.Add(Me.Panel_Stock)
        Me.PanelBackground.Controls.Add(Me.btnTest)
        Me.PanelBackground.Controls.Add(Me.cboDefaultFix_Reports_ID)
        Me.PanelBackground.Controls.Add(Me.lblInstantNumber)
        Me.PanelBackground.Controls.Add(Me.cboFix_GoodType)
        Me.PanelBackground.Controls.Add(Me.Uc_GoodSelector1)
        Me.PanelBackground.Controls.Add(Me.PictureBox1)
        Me.PanelBackground.Controls.Add(Me.Panel_Summorize)
        Me.PanelBackground.Controls.Add(Me.btnPrint)
        Me.PanelBackground.Controls.Add(Me.GridEX1)
        Me.PanelBackground.Controls.Add(Me.PanelToolBar)
        Me.PanelBackground.Controls.Add(Me.Bar1)
        Me.PanelBackground.Controls.Add(Me.lblWarehouse_ID)
        Me.PanelBackground.Controls.Add(Me.cboWarehouse_ID)
        Me.PanelBackground.Controls.Add(Me.cboFix_WhDocType2_ID)
        Me.PanelBackground.Controls.Add(Me.Panel_WhDocH)
        Me.PanelBackground.Controls.Add(Me.lblSearchBarCode)
        Me.PanelBackground.Controls.Add(Me.btnSaveAndClose)
        Me.PanelBackground.Controls.Add(Me.btnExit)
        Me.PanelBackground.Controls.Add(Me.btnSaveAndNew)
        Me.PanelBackground.Controls.Add(Me.txtSearchBarcode)
        Me.PanelBackground.Controls.Add(Me.Uc_KalaShortKey1)
        Me.PanelBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBackground.Location = New System.Drawing.Point(0, 0)
        Me.PanelBackground.Name = "PanelBackground"
        Me.PanelBackground.Size = New System.Drawing.Size(784, 564)
        Me.PanelBackground.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelBackground.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelBackground.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelBackground.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelBackground.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelBackground.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelBackground.Style.GradientAngle = 90
        Me.PanelBackground.TabIndex = 0
        '
        'Panel_Stock
        '
        Me.Panel_Stock.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_Stock.CanvasColor = System.Drawing.SystemColors.Control
        Me.Panel_Stock.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Panel_Stock.Controls.Add(Me.lblStockMainMeasurUnit_N)
        Me.Panel_Stock.Controls.Add(Me.txtStock)
        Me.Panel_Stock.Controls.Add(Me.LabelX5)
        Me.Panel_Stock.Location = New System.Drawing.Point(370, 386)
        Me.Panel_Stock.Name = "Panel_Stock"
        Me.Panel_Stock.Size = New System.Drawing.Size(411, 29)
        Me.Panel_Stock.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.Panel_Stock.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.Panel_Stock.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.Panel_Stock.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.Panel_Stock.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.Panel_Stock.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.Panel_Stock.Style.GradientAngle = 90
        Me.Panel_Stock.TabIndex = 33
        '
        'lblStockMainMeasurUnit_N
        '
        Me.lblStockMainMeasurUnit_N.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStockMainMeasurUnit_N.Location = New System.Drawing.Point(3, 3)
        Me.lblStockMainMeasurUnit_N.Name = "lblStockMainMeasurUnit_N"
        Me.lblStockMainMeasurUnit_N.Size = New System.Drawing.Size(140, 23)
        Me.lblStockMainMeasurUnit_N.TabIndex = 8
        '
        'txtStock
        '
        Me.txtStock.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtStock.BackColor = System.Drawing.SystemColors.Info
        Me.txtStock.Border.Class = "TextBoxBorder"
        Me.txtStock.FocusHighlightEnabled = True
        Me.txtStock.Location = New System.Drawing.Point(149, 3)
        Me.txtStock.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtStock.Name = "txtStock"
        Me.txtStock.ReadOnly = True
        Me.txtStock.Size = New System.Drawing.Size(96, 23)
        Me.txtStock.TabIndex = 7
        Me.txtStock.TabStop = False
        Me.txtStock.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelX5
        '
        Me.LabelX5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX5.Location = New System.Drawing.Point(251, 3)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(155, 23)
        Me.LabelX5.TabIndex = 6
        Me.LabelX5.Text = "موجودی کالای انتخاب شده"
        '
        'btnTest
        '
        Me.btnTest.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTest.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnTest.Location = New System.Drawing.Point(470, 36)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(75, 23)
        Me.btnTest.TabIndex = 13
        Me.btnTest.Text = "Test"
        Me.btnTest.Visible = False
        '
        'cboDefaultFix_Reports_ID
        '
        Me.cboDefaultFix_Reports_ID.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDefaultFix_Reports_ID.DisplayMember = "Text"
        Me.cboDefaultFix_Reports_ID.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboDefaultFix_Reports_ID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDefaultFix_Reports_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.cboDefaultFix_Reports_ID.ItemHeight = 15
        Me.cboDefaultFix_Reports_ID.Location = New System.Drawing.Point(728, 516)
        Me.cboDefaultFix_Reports_ID.Name = "cboDefaultFix_Reports_ID"
        Me.cboDefaultFix_Reports_ID.Size = New System.Drawing.Size(52, 21)
        Me.cboDefaultFix_Reports_ID.TabIndex = 16
        Me.cboDefaultFix_Reports_ID.TabStop = False
        '
        'lblInstantNumber
        '
        Me.lblInstantNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInstantNumber.BackColor = System.Drawing.Color.Transparent
        Me.lblInstantNumber.Font = New System.Drawing.Font("Arial", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lblInstantNumber.Location = New System.Drawing.Point(374, 435)
        Me.lblInstantNumber.Name = "lblInstantNumber"
        Me.lblInstantNumber.Size = New System.Drawing.Size(84, 73)
        Me.lblInstantNumber.TabIndex = 30
        Me.lblInstantNumber.Text = "1"
        Me.lblInstantNumber.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'cboFix_GoodType
        '
        Me.cboFix_GoodType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFix_GoodType.DisplayMember = "Text"
        Me.cboFix_GoodType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboFix_GoodType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFix_GoodType.ItemHeight = 17
        Me.cboFix_GoodType.Location = New System.Drawing.Point(489, 121)
        Me.cboFix_GoodType.Name = "cboFix_GoodType"
        Me.cboFix_GoodType.Size = New System.Drawing.Size(80, 23)
        Me.cboFix_GoodType.TabIndex = 2
        Me.cboFix_GoodType.TabStop = False
        '
        'Uc_GoodSelector1
        '
        Me.Uc_GoodSelector1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Uc_GoodSelector1.Fix_GoodType_ID = SR_Common.Enums.Fix_GoodType.Kala
        Me.Uc_GoodSelector1.FocusedControlAfterEnter = Me.txtSearchBarcode
        Me.Uc_GoodSelector1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Uc_GoodSelector1.IsActive = SR_Common.Enums.IsActive.Yes
        Me.Uc_GoodSelector1.IsShowStock = True
        Me.Uc_GoodSelector1.Location = New System.Drawing.Point(3, 118)
        Me.Uc_GoodSelector1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Uc_GoodSelector1.Name = "Uc_GoodSelector1"
        Me.Uc_GoodSelector1.OnlyShowGoodsHaveStock = False
        Me.Uc_GoodSelector1.OnlyShowProducts = False
        Me.Uc_GoodSelector1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Uc_GoodSelector1.Size = New System.Drawing.Size(483, 28)
        Me.Uc_GoodSelector1.TabIndex = 3
        Me.Uc_GoodSelector1.Warehouse_ID = CType(-1, Long)
        '
        'txtSearchBarcode
        '
        Me.txtSearchBarcode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSearchBarcode.Border.Class = "TextBoxBorder"
        Me.txtSearchBarcode.FocusHighlightEnabled = True
        Me.txtSearchBarcode.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtSearchBarcode.Location = New System.Drawing.Point(571, 121)
        Me.txtSearchBarcode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSearchBarcode.Name = "txtSearchBarcode"
        Me.txtSearchBarcode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSearchBarcode.Size = New System.Drawing.Size(152, 23)
        Me.txtSearchBarcode.TabIndex = 1
        Me.txtSearchBarcode.WatermarkColor = System.Drawing.SystemColors.ControlLight
        Me.txtSearchBarcode.WatermarkFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearchBarcode.WatermarkText = "محل ورود بارکد کالا"
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Location = New System.Drawing.Point(370, 431)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(410, 79)
        Me.PictureBox1.TabIndex = 29
        Me.PictureBox1.TabStop = False
        '
        'Panel_Summorize
        '
        Me.Panel_Summorize.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel_Summorize.CanvasColor = System.Drawing.SystemColors.Control
        Me.Panel_Summorize.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Panel_Summorize.Controls.Add(Me.btnWhDocHInvoiceDecrease)
        Me.Panel_Summorize.Controls.Add(Me.btnWhDocHInvoiceIncrease)
        Me.Panel_Summorize.Controls.Add(Me.txtTotalDecrease)
        Me.Panel_Summorize.Controls.Add(Me.LabelX4)
        Me.Panel_Summorize.Controls.Add(Me.txtTotalIncrease)
        Me.Panel_Summorize.Controls.Add(Me.LabelX3)
        Me.Panel_Summorize.Controls.Add(Me.chkPayablePrice)
        Me.Panel_Summorize.Controls.Add(Me.LabelX2)
        Me.Panel_Summorize.Controls.Add(Me.lbllblDiscountPercentSymbol)
        Me.Panel_Summorize.Controls.Add(Me.txtTaxPercent)
        Me.Panel_Summorize.Controls.Add(Me.txtDiscountPercent)
        Me.Panel_Summorize.Controls.Add(Me.txtTaxPrice)
        Me.Panel_Summorize.Controls.Add(Me.LabelX6)
        Me.Panel_Summorize.Controls.Add(Me.txtDiscountPrice)
        Me.Panel_Summorize.Controls.Add(Me.txtPayablePrice)
        Me.Panel_Summorize.Controls.Add(Me.lblDiscountPercent)
        Me.Panel_Summorize.Controls.Add(Me.txtTotalPrice)
        Me.Panel_Summorize.Controls.Add(Me.lblTotalPrice)
        Me.Panel_Summorize.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Panel_Summorize.Location = New System.Drawing.Point(3, 386)
        Me.Panel_Summorize.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Panel_Summorize.Name = "Panel_Summorize"
        Me.Panel_Summorize.Size = New System.Drawing.Size(365, 174)
        Me.Panel_Summorize.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.Panel_Summorize.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.Panel_Summorize.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.Panel_Summorize.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.Panel_Summorize.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.Panel_Summorize.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.Panel_Summorize.Style.GradientAngle = 90
        Me.Panel_Summorize.TabIndex = 10
        '
        'btnWhDocHInvoiceDecrease
        '
        Me.btnWhDocHInvoiceDecrease.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnWhDocHInvoiceDecrease.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnWhDocHInvoiceDecrease.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnWhDocHInvoiceDecrease.Image = Global.ValroBex.My.Resources.Resources.GraySqMinus24
        Me.btnWhDocHInvoiceDecrease.Location = New System.Drawing.Point(243, 117)
        Me.btnWhDocHInvoiceDecrease.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnWhDocHInvoiceDecrease.Name = "btnWhDocHInvoiceDecrease"
        Me.btnWhDocHInvoiceDecrease.Size = New System.Drawing.Size(30, 27)
        Me.btnWhDocHInvoiceDecrease.TabIndex = 17
        Me.btnWhDocHInvoiceDecrease.TabStop = False
        '
        'btnWhDocHInvoiceIncrease
        '
        Me.btnWhDocHInvoiceIncrease.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnWhDocHInvoiceIncrease.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnWhDocHInvoiceIncrease.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnWhDocHInvoiceIncrease.Image = Global.ValroBex.My.Resources.Resources.GraySq_Plus24
        Me.btnWhDocHInvoiceIncrease.Location = New System.Drawing.Point(243, 89)
        Me.btnWhDocHInvoiceIncrease.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnWhDocHInvoiceIncrease.Name = "btnWhDocHInvoiceIncrease"
        Me.btnWhDocHInvoiceIncrease.Size = New System.Drawing.Size(30, 27)
        Me.btnWhDocHInvoiceIncrease.TabIndex = 16
        Me.btnWhDocHInvoiceIncrease.TabStop = False
        '
        'txtTotalDecrease
        '
        Me.txtTotalDecrease.BackColor = System.Drawing.SystemColors.Info
        Me.txtTotalDecrease.Border.Class = "TextBoxBorder"
        Me.txtTotalDecrease.FocusHighlightEnabled = True
        Me.txtTotalDecrease.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtTotalDecrease.Location = New System.Drawing.Point(4, 117)
        Me.txtTotalDecrease.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTotalDecrease.Name = "txtTotalDecrease"
        Me.txtTotalDecrease.ReadOnly = True
        Me.txtTotalDecrease.Size = New System.Drawing.Size(237, 27)
        Me.txtTotalDecrease.TabIndex = 15
        Me.txtTotalDecrease.TabStop = False
        Me.txtTotalDecrease.Text = "0"
        Me.txtTotalDecrease.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelX4
        '
        Me.LabelX4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX4.Location = New System.Drawing.Point(279, 117)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(81, 27)
        Me.LabelX4.TabIndex = 14
        Me.LabelX4.Text = "کسورات فاکتور"
        '
        'txtTotalIncrease
        '
        Me.txtTotalIncrease.BackColor = System.Drawing.SystemColors.Info
        Me.txtTotalIncrease.Border.Class = "TextBoxBorder"
        Me.txtTotalIncrease.FocusHighlightEnabled = True
        Me.txtTotalIncrease.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtTotalIncrease.Location = New System.Drawing.Point(5, 89)
        Me.txtTotalIncrease.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTotalIncrease.Name = "txtTotalIncrease"
        Me.txtTotalIncrease.ReadOnly = True
        Me.txtTotalIncrease.Size = New System.Drawing.Size(236, 27)
        Me.txtTotalIncrease.TabIndex = 13
        Me.txtTotalIncrease.TabStop = False
        Me.txtTotalIncrease.Text = "0"
        Me.txtTotalIncrease.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelX3
        '
        Me.LabelX3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX3.Location = New System.Drawing.Point(279, 89)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(81, 27)
        Me.LabelX3.TabIndex = 12
        Me.LabelX3.Text = "اضافات فاکتور"
        '
        'chkPayablePrice
        '
        Me.chkPayablePrice.Location = New System.Drawing.Point(247, 145)
        Me.chkPayablePrice.Name = "chkPayablePrice"
        Me.chkPayablePrice.Size = New System.Drawing.Size(113, 27)
        Me.chkPayablePrice.TabIndex = 10
        Me.chkPayablePrice.TabStop = False
        Me.chkPayablePrice.Text = "مبلغ قابل پرداخت"
        '
        'LabelX2
        '
        Me.LabelX2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX2.Location = New System.Drawing.Point(169, 61)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(19, 23)
        Me.LabelX2.TabIndex = 8
        Me.LabelX2.Text = "%"
        '
        'lbllblDiscountPercentSymbol
        '
        Me.lbllblDiscountPercentSymbol.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lbllblDiscountPercentSymbol.Location = New System.Drawing.Point(169, 33)
        Me.lbllblDiscountPercentSymbol.Name = "lbllblDiscountPercentSymbol"
        Me.lbllblDiscountPercentSymbol.Size = New System.Drawing.Size(19, 23)
        Me.lbllblDiscountPercentSymbol.TabIndex = 4
        Me.lbllblDiscountPercentSymbol.Text = "%"
        '
        'txtTaxPercent
        '
        Me.txtTaxPercent.Border.Class = "TextBoxBorder"
        Me.txtTaxPercent.FocusHighlightEnabled = True
        Me.txtTaxPercent.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtTaxPercent.Location = New System.Drawing.Point(191, 61)
        Me.txtTaxPercent.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTaxPercent.Name = "txtTaxPercent"
        Me.txtTaxPercent.Size = New System.Drawing.Size(50, 27)
        Me.txtTaxPercent.TabIndex = 7
        Me.txtTaxPercent.Text = "0"
        Me.txtTaxPercent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDiscountPercent
        '
        Me.txtDiscountPercent.BackColor = System.Drawing.SystemColors.Window
        Me.txtDiscountPercent.Border.Class = "TextBoxBorder"
        Me.txtDiscountPercent.FocusHighlightEnabled = True
        Me.txtDiscountPercent.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtDiscountPercent.Location = New System.Drawing.Point(191, 33)
        Me.txtDiscountPercent.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtDiscountPercent.Name = "txtDiscountPercent"
        Me.txtDiscountPercent.Size = New System.Drawing.Size(50, 27)
        Me.txtDiscountPercent.TabIndex = 3
        Me.txtDiscountPercent.Text = "0"
        Me.txtDiscountPercent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTaxPrice
        '
        Me.txtTaxPrice.BackColor = System.Drawing.SystemColors.Info
        Me.txtTaxPrice.Border.Class = "TextBoxBorder"
        Me.txtTaxPrice.FocusHighlightEnabled = True
        Me.txtTaxPrice.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtTaxPrice.Location = New System.Drawing.Point(4, 61)
        Me.txtTaxPrice.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTaxPrice.Name = "txtTaxPrice"
        Me.txtTaxPrice.ReadOnly = True
        Me.txtTaxPrice.Size = New System.Drawing.Size(159, 27)
        Me.txtTaxPrice.TabIndex = 9
        Me.txtTaxPrice.TabStop = False
        Me.txtTaxPrice.Text = "0"
        Me.txtTaxPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelX6
        '
        Me.LabelX6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX6.Location = New System.Drawing.Point(248, 61)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(113, 27)
        Me.LabelX6.TabIndex = 6
        Me.LabelX6.Text = "مالیات بر ارزش افزوده"
        '
        'txtDiscountPrice
        '
        Me.txtDiscountPrice.BackColor = System.Drawing.SystemColors.Window
        Me.txtDiscountPrice.Border.Class = "TextBoxBorder"
        Me.txtDiscountPrice.FocusHighlightEnabled = True
        Me.txtDiscountPrice.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtDiscountPrice.Location = New System.Drawing.Point(4, 33)
        Me.txtDiscountPrice.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtDiscountPrice.Name = "txtDiscountPrice"
        Me.txtDiscountPrice.Size = New System.Drawing.Size(159, 27)
        Me.txtDiscountPrice.TabIndex = 5
        Me.txtDiscountPrice.Text = "0"
        Me.txtDiscountPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPayablePrice
        '
        Me.txtPayablePrice.BackColor = System.Drawing.SystemColors.Info
        Me.txtPayablePrice.Border.Class = "TextBoxBorder"
        Me.txtPayablePrice.FocusHighlightEnabled = True
        Me.txtPayablePrice.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtPayablePrice.Location = New System.Drawing.Point(4, 145)
        Me.txtPayablePrice.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPayablePrice.Name = "txtPayablePrice"
        Me.txtPayablePrice.ReadOnly = True
        Me.txtPayablePrice.Size = New System.Drawing.Size(237, 27)
        Me.txtPayablePrice.TabIndex = 11
        Me.txtPayablePrice.TabStop = False
        Me.txtPayablePrice.Text = "0"
        Me.txtPayablePrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDiscountPercent
        '
        Me.lblDiscountPercent.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lblDiscountPercent.Location = New System.Drawing.Point(247, 33)
        Me.lblDiscountPercent.Name = "lblDiscountPercent"
        Me.lblDiscountPercent.Size = New System.Drawing.Size(113, 27)
        Me.lblDiscountPercent.TabIndex = 2
        Me.lblDiscountPercent.Text = "تخفیف کلی"
        '
        'txtTotalPrice
        '
        Me.txtTotalPrice.BackColor = System.Drawing.SystemColors.Info
        Me.txtTotalPrice.Border.Class = "TextBoxBorder"
        Me.txtTotalPrice.FocusHighlightEnabled = True
        Me.txtTotalPrice.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtTotalPrice.Location = New System.Drawing.Point(4, 5)
        Me.txtTotalPrice.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTotalPrice.Name = "txtTotalPrice"
        Me.txtTotalPrice.ReadOnly = True
        Me.txtTotalPrice.Size = New System.Drawing.Size(237, 27)
        Me.txtTotalPrice.TabIndex = 1
        Me.txtTotalPrice.TabStop = False
        Me.txtTotalPrice.Text = "0"
        Me.txtTotalPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTotalPrice
        '
        Me.lblTotalPrice.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lblTotalPrice.Location = New System.Drawing.Point(247, 5)
        Me.lblTotalPrice.Name = "lblTotalPrice"
        Me.lblTotalPrice.Size = New System.Drawing.Size(113, 27)
        Me.lblTotalPrice.TabIndex = 0
        Me.lblTotalPrice.Text = "جمع مبلغ کالاها"
        '
        'btnPrint
        '
        Me.btnPrint.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnPrint.Image = Global.ValroBex.My.Resources.Resources.GrayPrint16
        Me.btnPrint.Location = New System.Drawing.Point(680, 538)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(101, 23)
        Me.btnPrint.TabIndex = 6
        Me.btnPrint.Text = "ثبت و چاپ"
        Me.btnPrint.Tooltip = "F7"
        '
        'GridEX1
        '
        Me.GridEX1.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridEX1.AutomaticSort = False
        Me.GridEX1.BuiltInTextsData = resources.GetString("GridEX1.BuiltInTextsData")
        Me.GridEX1.CellToolTip = Janus.Windows.GridEX.CellToolTip.InformationText
        GridEX1_DesignTimeLayout.LayoutString = resources.GetString("GridEX1_DesignTimeLayout.LayoutString")
        Me.GridEX1.DesignTimeLayout = GridEX1_DesignTimeLayout
        Me.GridEX1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GridEX1.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX1.GroupByBoxVisible = False
        Me.GridEX1.HideSelection = Janus.Windows.GridEX.HideSelection.WithoutFocus
        Me.GridEX1.Location = New System.Drawing.Point(3, 187)
        Me.GridEX1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.RecordNavigator = True
        Me.GridEX1.RowHeaderContent = Janus.Windows.GridEX.RowHeaderContent.DataMember
        Me.GridEX1.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX1.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.GridEX1.Size = New System.Drawing.Size(778, 197)
        Me.GridEX1.TabIndex = 5
        Me.GridEX1.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
        Me.GridEX1.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX1.TotalRowFormatStyle.BackColor = System.Drawing.SystemColors.Info
        Me.GridEX1.TotalRowFormatStyle.FontBold = Janus.Windows.GridEX.TriState.[True]
        Me.GridEX1.TotalRowPosition = Janus.Windows.GridEX.TotalRowPosition.BottomFixed
        Me.GridEX1.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'PanelToolBar
        '
        Me.PanelToolBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelToolBar.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelToolBar.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelToolBar.Controls.Add(Me.btnDelete)
        Me.PanelToolBar.Controls.Add(Me.ProgressBarItem1)
        Me.PanelToolBar.Controls.Add(Me.btnSettings)
        Me.PanelToolBar.Controls.Add(Me.btnSelectAll)
        Me.PanelToolBar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.PanelToolBar.Location = New System.Drawing.Point(3, 148)
        Me.PanelToolBar.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.PanelToolBar.Name = "PanelToolBar"
        Me.PanelToolBar.Size = New System.Drawing.Size(778, 37)
        Me.PanelToolBar.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelToolBar.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelToolBar.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelToolBar.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelToolBar.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelToolBar.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelToolBar.Style.GradientAngle = 90
        Me.PanelToolBar.TabIndex = 4
        '
        'btnDelete
        '
        Me.btnDelete.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnDelete.Image = Global.ValroBex.My.Resources.Resources.GrayDelete2
        Me.btnDelete.Location = New System.Drawing.Point(711, 3)
        Me.btnDelete.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(31, 32)
        Me.btnDelete.TabIndex = 1
        Me.btnDelete.TabStop = False
        Me.btnDelete.Tooltip = "حذف موارد انتخاب شده F11"
        '
        'ProgressBarItem1
        '
        Me.ProgressBarItem1.Location = New System.Drawing.Point(3, 3)
        Me.ProgressBarItem1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ProgressBarItem1.Name = "ProgressBarItem1"
        Me.ProgressBarItem1.Size = New System.Drawing.Size(173, 32)
        Me.ProgressBarItem1.TabIndex = 3
        Me.ProgressBarItem1.Visible = False
        '
        'btnSettings
        '
        Me.btnSettings.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSettings.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnSettings.Image = Global.ValroBex.My.Resources.Resources.GrayConfig24
        Me.btnSettings.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btnSettings.Location = New System.Drawing.Point(670, 3)
        Me.btnSettings.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.Size = New System.Drawing.Size(40, 32)
        Me.btnSettings.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btnChangeFont, Me.btnChangeFont_txtPayablePrice, Me.btnShowFieldChooser, Me.btnSaveSettings, Me.btnResetSettings, Me.btnChangeFont_ucKalaShortKey, Me.chkDefaultColorInPurchaseInvoice, Me.chkGridEX_AlternatingColorsEnabled, Me.ColorPicker_GridEX_AlternatingBackColor})
        Me.btnSettings.TabIndex = 2
        Me.btnSettings.TabStop = False
        Me.btnSettings.Tooltip = "تنظیمات"
        '
        'btnChangeFont
        '
        Me.btnChangeFont.GlobalItem = False
        Me.btnChangeFont.Image = Global.ValroBex.My.Resources.Resources.GrayFont
        Me.btnChangeFont.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnChangeFont.ImagePaddingHorizontal = 8
        Me.btnChangeFont.Name = "btnChangeFont"
        Me.btnChangeFont.Text = "تغییر فونت اقلام فاکتور"
        '
        'btnChangeFont_txtPayablePrice
        '
        Me.btnChangeFont_txtPayablePrice.GlobalItem = False
        Me.btnChangeFont_txtPayablePrice.Image = Global.ValroBex.My.Resources.Resources.GrayFont
        Me.btnChangeFont_txtPayablePrice.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnChangeFont_txtPayablePrice.ImagePaddingHorizontal = 8
        Me.btnChangeFont_txtPayablePrice.Name = "btnChangeFont_txtPayablePrice"
        Me.btnChangeFont_txtPayablePrice.Text = "تغییر فونت مبلغ قابل پرداخت"
        '
        'btnShowFieldChooser
        '
        Me.btnShowFieldChooser.GlobalItem = False
        Me.btnShowFieldChooser.Image = Global.ValroBex.My.Resources.Resources.GrayGlass
        Me.btnShowFieldChooser.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnShowFieldChooser.ImagePaddingHorizontal = 8
        Me.btnShowFieldChooser.Name = "btnShowFieldChooser"
        Me.btnShowFieldChooser.Text = "نمایش ستونهای مخفی"
        '
        'btnSaveSettings
        '
        Me.btnSaveSettings.GlobalItem = False
        Me.btnSaveSettings.Image = Global.ValroBex.My.Resources.Resources.GraySave2
        Me.btnSaveSettings.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnSaveSettings.ImagePaddingHorizontal = 8
        Me.btnSaveSettings.Name = "btnSaveSettings"
        Me.btnSaveSettings.Text = "ذخیره کردن تغییرات"
        '
        'btnResetSettings
        '
        Me.btnResetSettings.GlobalItem = False
        Me.btnResetSettings.Image = Global.ValroBex.My.Resources.Resources.GrayRestore2
        Me.btnResetSettings.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnResetSettings.ImagePaddingHorizontal = 8
        Me.btnResetSettings.Name = "btnResetSettings"
        Me.btnResetSettings.Text = "بازگرداندن تنظیمات اولیه"
        '
        'btnChangeFont_ucKalaShortKey
        '
        Me.btnChangeFont_ucKalaShortKey.GlobalItem = False
        Me.btnChangeFont_ucKalaShortKey.Image = Global.ValroBex.My.Resources.Resources.GrayFont
        Me.btnChangeFont_ucKalaShortKey.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnChangeFont_ucKalaShortKey.ImagePaddingHorizontal = 8
        Me.btnChangeFont_ucKalaShortKey.Name = "btnChangeFont_ucKalaShortKey"
        Me.btnChangeFont_ucKalaShortKey.Text = "تغییر فونت دکمه های ماشین حسابی"
        '
        'chkDefaultColorInPurchaseInvoice
        '
        Me.chkDefaultColorInPurchaseInvoice.GlobalItem = False
        Me.chkDefaultColorInPurchaseInvoice.Name = "chkDefaultColorInPurchaseInvoice"
        Me.chkDefaultColorInPurchaseInvoice.Text = "رنگ فاکتور خرید متمایز شود"
        Me.chkDefaultColorInPurchaseInvoice.Visible = False
        '
        'chkGridEX_AlternatingColorsEnabled
        '
        Me.chkGridEX_AlternatingColorsEnabled.GlobalItem = False
        Me.chkGridEX_AlternatingColorsEnabled.Name = "chkGridEX_AlternatingColorsEnabled"
        Me.chkGridEX_AlternatingColorsEnabled.Text = "آیا رنگ ردیفهای اقلام فاکتور یک در میان متفاوت باشد"
        '
        'ColorPicker_GridEX_AlternatingBackColor
        '
        Me.ColorPicker_GridEX_AlternatingBackColor.GlobalItem = False
        Me.ColorPicker_GridEX_AlternatingBackColor.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.ColorPicker_GridEX_AlternatingBackColor.ImagePaddingHorizontal = 8
        Me.ColorPicker_GridEX_AlternatingBackColor.Name = "ColorPicker_GridEX_AlternatingBackColor"
        Me.ColorPicker_GridEX_AlternatingBackColor.Text = "انتخاب رنگ ردیفها"
        '
        'btnSelectAll
        '
        Me.btnSelectAll.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSelectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelectAll.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnSelectAll.Image = Global.ValroBex.My.Resources.Resources.GraySelectAll
        Me.btnSelectAll.Location = New System.Drawing.Point(743, 3)
        Me.btnSelectAll.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(31, 32)
        Me.btnSelectAll.TabIndex = 0
        Me.btnSelectAll.TabStop = False
        Me.btnSelectAll.Tooltip = "انتخاب همه رکوردها"
        '
        'Bar1
        '
        Me.Bar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Bar1.DockSide = DevComponents.DotNetBar.eDockSide.Document
        Me.Bar1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btnNewInvoice, Me.btnEditInvoices, Me.btnNewGood, Me.btnEditGood, Me.btnStock, Me.btnNewPerson, Me.btnEditPerson, Me.btnHelp})
        Me.Bar1.Location = New System.Drawing.Point(0, 0)
        Me.Bar1.Name = "Bar1"
        Me.Bar1.Size = New System.Drawing.Size(784, 35)
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Bar1.TabIndex = 28
        Me.Bar1.TabStop = False
        Me.Bar1.Text = "Bar1"
        '
        'btnNewInvoice
        '
        Me.btnNewInvoice.Image = Global.ValroBex.My.Resources.Resources.GrayAdd
        Me.btnNewInvoice.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnNewInvoice.ImagePaddingHorizontal = 8
        Me.btnNewInvoice.Name = "btnNewInvoice"
        Me.btnNewInvoice.Text = "فاکتور جدید"
        Me.btnNewInvoice.Tooltip = "فاکتور جدید"
        '
        'btnEditInvoices
        '
        Me.btnEditInvoices.Image = Global.ValroBex.My.Resources.Resources.GrayEdit2
        Me.btnEditInvoices.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnEditInvoices.ImagePaddingHorizontal = 8
        Me.btnEditInvoices.Name = "btnEditInvoices"
        Me.btnEditInvoices.Text = "ویرایش فاکتورها"
        Me.btnEditInvoices.Tooltip = "ویرایش فاکتورها"
        '
        'btnNewGood
        '
        Me.btnNewGood.Image = Global.ValroBex.My.Resources.Resources.GrayBox24_2
        Me.btnNewGood.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnNewGood.ImagePaddingHorizontal = 8
        Me.btnNewGood.Name = "btnNewGood"
        Me.btnNewGood.Text = "افزودن کالای جدید"
        Me.btnNewGood.Tooltip = "افزودن کالای جدید"
        '
        'btnEditGood
        '
        Me.btnEditGood.Image = Global.ValroBex.My.Resources.Resources.GrayBox24
        Me.btnEditGood.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnEditGood.ImagePaddingHorizontal = 8
        Me.btnEditGood.Name = "btnEditGood"
        Me.btnEditGood.Text = "ویرایش کالای انتخاب شده"
        Me.btnEditGood.Tooltip = "ویرایش کالای انتخاب شده"
        '
        'btnStock
        '
        Me.btnStock.Image = Global.ValroBex.My.Resources.Resources.GrayTag24
        Me.btnStock.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnStock.ImagePaddingHorizontal = 8
        Me.btnStock.Name = "btnStock"
        Me.btnStock.Text = "نمایش موجودی کالای انتخاب شده"
        Me.btnStock.Tooltip = "نمایش موجودی کالای انتخاب شده"
        '
        'btnNewPerson
        '
        Me.btnNewPerson.Image = Global.ValroBex.My.Resources.Resources.GrayUser241
        Me.btnNewPerson.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnNewPerson.ImagePaddingHorizontal = 8
        Me.btnNewPerson.Name = "btnNewPerson"
        Me.btnNewPerson.Text = "افزودن شخص جدید"
        Me.btnNewPerson.Tooltip = "افزودن شخص جدید"
        '
        'btnEditPerson
        '
        Me.btnEditPerson.Image = Global.ValroBex.My.Resources.Resources.GrayContact24
        Me.btnEditPerson.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnEditPerson.ImagePaddingHorizontal = 8
        Me.btnEditPerson.Name = "btnEditPerson"
        Me.btnEditPerson.Text = "ویرایش شخص انتخاب شده"
        Me.btnEditPerson.Tooltip = "ویرایش شخص انتخاب شده"
        '
        'btnHelp
        '
        Me.btnHelp.Image = Global.ValroBex.My.Resources.Resources.GrayHelp26
        Me.btnHelp.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnHelp.ImagePaddingHorizontal = 8
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Text = "راهنمای کلیدهای میانبر"
        Me.btnHelp.Tooltip = "راهنمای کلیدهای میانبر"
        '
        'lblWarehouse_ID
        '
        Me.lblWarehouse_ID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblWarehouse_ID.Location = New System.Drawing.Point(729, 36)
        Me.lblWarehouse_ID.Name = "lblWarehouse_ID"
        Me.lblWarehouse_ID.Size = New System.Drawing.Size(47, 23)
        Me.lblWarehouse_ID.TabIndex = 11
        Me.lblWarehouse_ID.Text = "انبار"
        '
        'cboWarehouse_ID
        '
        Me.cboWarehouse_ID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboWarehouse_ID.DisplayMember = "Text"
        Me.cboWarehouse_ID.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboWarehouse_ID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWarehouse_ID.ItemHeight = 17
        Me.cboWarehouse_ID.Location = New System.Drawing.Point(551, 36)
        Me.cboWarehouse_ID.Name = "cboWarehouse_ID"
        Me.cboWarehouse_ID.Size = New System.Drawing.Size(172, 23)
        Me.cboWarehouse_ID.TabIndex = 12
        Me.cboWarehouse_ID.TabStop = False
        '
        'cboFix_WhDocType2_ID
        '
        Me.cboFix_WhDocType2_ID.DisplayMember = "Text"
        Me.cboFix_WhDocType2_ID.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboFix_WhDocType2_ID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFix_WhDocType2_ID.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.cboFix_WhDocType2_ID.ItemHeight = 17
        Me.cboFix_WhDocType2_ID.Location = New System.Drawing.Point(3, 36)
        Me.cboFix_WhDocType2_ID.Name = "cboFix_WhDocType2_ID"
        Me.cboFix_WhDocType2_ID.Size = New System.Drawing.Size(190, 23)
        Me.cboFix_WhDocType2_ID.TabIndex = 14
        '
        'Panel_WhDocH
        '
        Me.Panel_WhDocH.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_WhDocH.CanvasColor = System.Drawing.SystemColors.Control
        Me.Panel_WhDocH.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Panel_WhDocH.Controls.Add(Me.txtReferenceValue)
        Me.Panel_WhDocH.Controls.Add(Me.LabelX1)
        Me.Panel_WhDocH.Controls.Add(Me.btnNewDocNo)
        Me.Panel_WhDocH.Controls.Add(Me.lblFDate)
        Me.Panel_WhDocH.Controls.Add(Me.ucFDate)
        Me.Panel_WhDocH.Controls.Add(Me.ucfPerson_ID)
        Me.Panel_WhDocH.Controls.Add(Me.lblPerson_ID)
        Me.Panel_WhDocH.Controls.Add(Me.txtDocNo)
        Me.Panel_WhDocH.Controls.Add(Me.txtRowDesc)
        Me.Panel_WhDocH.Controls.Add(Me.lblRowDesc)
        Me.Panel_WhDocH.Location = New System.Drawing.Point(3, 61)
        Me.Panel_WhDocH.Name = "Panel_WhDocH"
        Me.Panel_WhDocH.Size = New System.Drawing.Size(778, 55)
        Me.Panel_WhDocH.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.Panel_WhDocH.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.Panel_WhDocH.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.Panel_WhDocH.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.Panel_WhDocH.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.Panel_WhDocH.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.Panel_WhDocH.Style.GradientAngle = 90
        Me.Panel_WhDocH.TabIndex = 4
        '
        'txtReferenceValue
        '
        Me.txtReferenceValue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtReferenceValue.Border.Class = "TextBoxBorder"
        Me.txtReferenceValue.FocusHighlightEnabled = True
        Me.txtReferenceValue.Location = New System.Drawing.Point(637, 28)
        Me.txtReferenceValue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtReferenceValue.Name = "txtReferenceValue"
        Me.txtReferenceValue.Size = New System.Drawing.Size(83, 23)
        Me.txtReferenceValue.TabIndex = 6
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX1.Location = New System.Drawing.Point(722, 28)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(53, 23)
        Me.LabelX1.TabIndex = 5
        Me.LabelX1.Text = "رفرنس"
        '
        'btnNewDocNo
        '
        Me.btnNewDocNo.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnNewDocNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNewDocNo.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnNewDocNo.Enabled = False
        Me.btnNewDocNo.Location = New System.Drawing.Point(722, 3)
        Me.btnNewDocNo.Name = "btnNewDocNo"
        Me.btnNewDocNo.Size = New System.Drawing.Size(53, 23)
        Me.btnNewDocNo.TabIndex = 0
        Me.btnNewDocNo.TabStop = False
        Me.btnNewDocNo.Text = "شماره"
        Me.btnNewDocNo.Tooltip = "پیشنهاد شماره فاکتور توسط سیستم"
        '
        'lblFDate
        '
        Me.lblFDate.Location = New System.Drawing.Point(104, 5)
        Me.lblFDate.Name = "lblFDate"
        Me.lblFDate.Size = New System.Drawing.Size(32, 21)
        Me.lblFDate.TabIndex = 4
        Me.lblFDate.Text = "تاریخ"
        '
        'ucFDate
        '
        Me.ucFDate.BackColor = System.Drawing.Color.Transparent
        Me.ucFDate.ButtonEnabled = True
        Me.ucFDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucFDate.Location = New System.Drawing.Point(5, 5)
        Me.ucFDate.LostFocusAfterSelect = False
        Me.ucFDate.Name = "ucFDate"
        Me.ucFDate.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucFDate.Size = New System.Drawing.Size(92, 21)
        Me.ucFDate.TabIndex = 4
        Me.ucFDate.TabStop = False
        Me.ucFDate.Value = "    /  /"
        '
        'ucfPerson_ID
        '
        Me.ucfPerson_ID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucfPerson_ID.BackColor = System.Drawing.Color.Transparent
        Me.ucfPerson_ID.ButtonEnabled = True
        Me.ucfPerson_ID.ConnectionString = ""
        Me.ucfPerson_ID.CurrentLanguage = MelriRia.Enums.Language.Persian
        Me.ucfPerson_ID.FieldCode = "RowCode"
        Me.ucfPerson_ID.FieldCodeCaption = "کد"
        Me.ucfPerson_ID.FieldDesc = "RowName"
        Me.ucfPerson_ID.FieldDescCaption = "نام"
        Me.ucfPerson_ID.FieldId = "RowID"
        Me.ucfPerson_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucfPerson_ID.ID = -1.0R
        Me.ucfPerson_ID.Location = New System.Drawing.Point(142, 5)
        Me.ucfPerson_ID.LostFocusAfterSelect = True
        Me.ucfPerson_ID.Name = "ucfPerson_ID"
        Me.ucfPerson_ID.OrderByField = "RowID"
        Me.ucfPerson_ID.OrderByMode = MelriRia.ucFKSelector.OrderByClause.None
        Me.ucfPerson_ID.ReturnCode = ""
        Me.ucfPerson_ID.ReturnDesc = ""
        Me.ucfPerson_ID.ReturnId = -1.0R
        Me.ucfPerson_ID.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucfPerson_ID.Size = New System.Drawing.Size(401, 21)
        Me.ucfPerson_ID.TabIndex = 3
        Me.ucfPerson_ID.TableName = "Person"
        Me.ucfPerson_ID.TextCode = Nothing
        Me.ucfPerson_ID.txtCodeEnabled = True
        Me.ucfPerson_ID.WhereClause = ""
        '
        'lblPerson_ID
        '
        Me.lblPerson_ID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPerson_ID.Location = New System.Drawing.Point(549, 5)
        Me.lblPerson_ID.Name = "lblPerson_ID"
        Me.lblPerson_ID.Size = New System.Drawing.Size(82, 21)
        Me.lblPerson_ID.TabIndex = 2
        Me.lblPerson_ID.Text = "طرف حساب"
        '
        'txtDocNo
        '
        Me.txtDocNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDocNo.Border.Class = "TextBoxBorder"
        Me.txtDocNo.FocusHighlightEnabled = True
        Me.txtDocNo.Location = New System.Drawing.Point(637, 3)
        Me.txtDocNo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtDocNo.Name = "txtDocNo"
        Me.txtDocNo.Size = New System.Drawing.Size(83, 23)
        Me.txtDocNo.TabIndex = 1
        '
        'txtRowDesc
        '
        Me.txtRowDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRowDesc.Border.Class = "TextBoxBorder"
        Me.txtRowDesc.FocusHighlightEnabled = True
        Me.txtRowDesc.Location = New System.Drawing.Point(5, 28)
        Me.txtRowDesc.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRowDesc.Name = "txtRowDesc"
        Me.txtRowDesc.Size = New System.Drawing.Size(538, 23)
        Me.txtRowDesc.TabIndex = 8
        '
        'lblRowDesc
        '
        Me.lblRowDesc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRowDesc.Location = New System.Drawing.Point(548, 28)
        Me.lblRowDesc.Name = "lblRowDesc"
        Me.lblRowDesc.Size = New System.Drawing.Size(83, 23)
        Me.lblRowDesc.TabIndex = 7
        Me.lblRowDesc.Text = "شرح"
        '
        'lblSearchBarCode
        '
        Me.lblSearchBarCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSearchBarCode.Location = New System.Drawing.Point(729, 121)
        Me.lblSearchBarCode.Name = "lblSearchBarCode"
        Me.lblSearchBarCode.Size = New System.Drawing.Size(52, 23)
        Me.lblSearchBarCode.TabIndex = 0
        Me.lblSearchBarCode.Text = "بارکد کالا"
        '
        'btnSaveAndClose
        '
        Me.btnSaveAndClose.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSaveAndClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndClose.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnSaveAndClose.Image = Global.ValroBex.My.Resources.Resources.GraySave
        Me.btnSaveAndClose.Location = New System.Drawing.Point(474, 538)
        Me.btnSaveAndClose.Name = "btnSaveAndClose"
        Me.btnSaveAndClose.Size = New System.Drawing.Size(101, 23)
        Me.btnSaveAndClose.TabIndex = 8
        Me.btnSaveAndClose.Text = "ثبت و خروج"
        Me.btnSaveAndClose.Tooltip = "F3"
        '
        'btnExit
        '
        Me.btnExit.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnExit.Image = Global.ValroBex.My.Resources.Resources.GrayArrowLeft16
        Me.btnExit.Location = New System.Drawing.Point(371, 538)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(101, 23)
        Me.btnExit.TabIndex = 9
        Me.btnExit.Text = "خروج"
        '
        'btnSaveAndNew
        '
        Me.btnSaveAndNew.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSaveAndNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndNew.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnSaveAndNew.Image = Global.ValroBex.My.Resources.Resources.GraySave
        Me.btnSaveAndNew.Location = New System.Drawing.Point(577, 538)
        Me.btnSaveAndNew.Name = "btnSaveAndNew"
        Me.btnSaveAndNew.Size = New System.Drawing.Size(101, 23)
        Me.btnSaveAndNew.TabIndex = 7
        Me.btnSaveAndNew.Text = "ثبت و جدید"
        Me.btnSaveAndNew.Tooltip = "F8"
        '
        'Uc_KalaShortKey1
        '
        Me.Uc_KalaShortKey1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Uc_KalaShortKey1.ControlFocusedAfterUnVisible = Me.txtSearchBarcode
        Me.Uc_KalaShortKey1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Uc_KalaShortKey1.Location = New System.Drawing.Point(3, 148)
        Me.Uc_KalaShortKey1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Uc_KalaShortKey1.Name = "Uc_KalaShortKey1"
        Me.Uc_KalaShortKey1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Uc_KalaShortKey1.Size = New System.Drawing.Size(778, 413)
        Me.Uc_KalaShortKey1.TabIndex = 32
        Me.Uc_KalaShortKey1.Visible = False
        '
        'ButtonItem2
        '
        Me.ButtonItem2.GlobalItem = False
        Me.ButtonItem2.Image = Global.ValroBex.My.Resources.Resources.font
        Me.ButtonItem2.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.ButtonItem2.ImagePaddingHorizontal = 8
        Me.ButtonItem2.Name = "ButtonItem2"
        Me.ButtonItem2.Text = "تغییر فونت اقلام فاکتور"
        '
        'FrmNewWhDoc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 564)
        Me.Controls.Add(Me.PanelBackground)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FrmNewWhDoc"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Text = "سند انبار : رسید/حواله"
        Me.PanelBackground.ResumeLayout(False)
        Me.Panel_Stock.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_Summorize.ResumeLayout(False)
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelToolBar.ResumeLayout(False)
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_WhDocH.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
