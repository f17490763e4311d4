<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNewShiftDoc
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmNewShiftDoc))
        Dim GridEX1_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.PanelBackground = New DevComponents.DotNetBar.PanelEx
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX
        Me.cboWarehouse_ID_To = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.Uc_GoodSelector1 = New ValroBex.uc_GoodSelector
        Me.txtSearchBarcode = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.btnPrint = New DevComponents.DotNetBar.ButtonX
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX
        Me.PanelToolBar = New DevComponents.DotNetBar.PanelEx
        Me.btnDelete = New DevComponents.DotNetBar.ButtonX
        Me.ProgressBarItem1 = New DevComponents.DotNetBar.Controls.ProgressBarX
        Me.btnSettings = New DevComponents.DotNetBar.ButtonX
        Me.btnChangeFont = New DevComponents.DotNetBar.ButtonItem
        Me.btnShowFieldChooser = New DevComponents.DotNetBar.ButtonItem
        Me.btnSaveSettings = New DevComponents.DotNetBar.ButtonItem
        Me.btnResetSettings = New DevComponents.DotNetBar.ButtonItem
        Me.btnSelectAll = New DevComponents.DotNetBar.ButtonX
        Me.Bar1 = New DevComponents.DotNetBar.Bar
        Me.btnNewInvoice = New DevComponents.DotNetBar.ButtonItem
        Me.btnEditInvoices = New DevComponents.DotNetBar.ButtonItem
        Me.btnNewGood = New DevComponents.DotNetBar.ButtonItem
        Me.btnEditGood = New DevComponents.DotNetBar.ButtonItem
        Me.lblWarehouse_ID = New DevComponents.DotNetBar.LabelX
        Me.cboWarehouse_ID_From = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.Panel_WhDocH = New DevComponents.DotNetBar.PanelEx
        Me.btnNewDocNo = New DevComponents.DotNetBar.ButtonX
        Me.lblFDate = New DevComponents.DotNetBar.LabelX
        Me.ucFDate = New MelriRia.ucFarsiDate
        Me.txtDocNo = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.txtRowDesc = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.lblRowDesc = New DevComponents.DotNetBar.LabelX
        Me.lblSearchBarCode = New DevComponents.DotNetBar.LabelX
        Me.btnSaveAndClose = New DevComponents.DotNetBar.ButtonX
        Me.btnExit = New DevComponents.DotNetBar.ButtonX
        Me.btnSaveAndNew = New DevComponents.DotNetBar.ButtonX
        Me.PanelBackground.SuspendLayout()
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
        Me.PanelBackground.Controls.Add(Me.LabelX1)
        Me.PanelBackground.Controls.Add(Me.cboWarehouse_ID_To)
        Me.PanelBackground.Controls.Add(Me.Uc_GoodSelector1)
        Me.PanelBackground.Controls.Add(Me.btnPrint)
        Me.PanelBackground.Controls.Add(Me.GridEX1)
        Me.PanelBackground.Controls.Add(Me.PanelToolBar)
        Me.PanelBackground.Controls.Add(Me.Bar1)
        Me.PanelBackground.Controls.Add(Me.lblWarehouse_ID)
        Me.PanelBackground.Controls.Add(Me.cboWarehouse_ID_From)
        Me.PanelBackground.Controls.Add(Me.Panel_WhDocH)
        Me.PanelBackground.Controls.Add(Me.lblSearchBarCode)
        Me.PanelBackground.Controls.Add(Me.btnSaveAndClose)
        Me.PanelBackground.Controls.Add(Me.btnExit)
        Me.PanelBackground.Controls.Add(Me.btnSaveAndNew)
        Me.PanelBackground.Controls.Add(Me.txtSearchBarcode)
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
        'LabelX1
        '
        Me.LabelX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX1.Location = New System.Drawing.Point(478, 36)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(57, 23)
        Me.LabelX1.TabIndex = 29
        Me.LabelX1.Text = "انبار مقصد"
        '
        'cboWarehouse_ID_To
        '
        Me.cboWarehouse_ID_To.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboWarehouse_ID_To.DisplayMember = "Text"
        Me.cboWarehouse_ID_To.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboWarehouse_ID_To.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWarehouse_ID_To.ItemHeight = 17
        Me.cboWarehouse_ID_To.Location = New System.Drawing.Point(300, 36)
        Me.cboWarehouse_ID_To.Name = "cboWarehouse_ID_To"
        Me.cboWarehouse_ID_To.Size = New System.Drawing.Size(172, 23)
        Me.cboWarehouse_ID_To.TabIndex = 30
        Me.cboWarehouse_ID_To.TabStop = False
        '
        'Uc_GoodSelector1
        '
        Me.Uc_GoodSelector1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Uc_GoodSelector1.Fix_GoodType_ID = SR_Common.Enums.Fix_GoodType.AllWithoutServices
        Me.Uc_GoodSelector1.FocusedControlAfterEnter = Me.txtSearchBarcode
        Me.Uc_GoodSelector1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Uc_GoodSelector1.IsActive = SR_Common.Enums.IsActive.Active
        Me.Uc_GoodSelector1.IsShowStock = True
        Me.Uc_GoodSelector1.Location = New System.Drawing.Point(3, 93)
        Me.Uc_GoodSelector1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Uc_GoodSelector1.Name = "Uc_GoodSelector1"
        Me.Uc_GoodSelector1.OnlyShowGoodsHaveStock = False
        Me.Uc_GoodSelector1.OnlyShowProducts = False
        Me.Uc_GoodSelector1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Uc_GoodSelector1.Size = New System.Drawing.Size(564, 28)
        Me.Uc_GoodSelector1.TabIndex = 1
        Me.Uc_GoodSelector1.Warehouse_ID = -1
        '
        'txtSearchBarcode
        '
        Me.txtSearchBarcode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtSearchBarcode.Border.Class = "TextBoxBorder"
        Me.txtSearchBarcode.FocusHighlightEnabled = True
        Me.txtSearchBarcode.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtSearchBarcode.Location = New System.Drawing.Point(571, 96)
        Me.txtSearchBarcode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSearchBarcode.Name = "txtSearchBarcode"
        Me.txtSearchBarcode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSearchBarcode.Size = New System.Drawing.Size(152, 23)
        Me.txtSearchBarcode.TabIndex = 0
        Me.txtSearchBarcode.WatermarkColor = System.Drawing.SystemColors.ControlLight
        Me.txtSearchBarcode.WatermarkFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearchBarcode.WatermarkText = "محل ورود بارکد کالا"
        '
        'btnPrint
        '
        Me.btnPrint.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btnPrint.Image = My.Resources.Resources.printer2
        Me.btnPrint.Location = New System.Drawing.Point(145, 538)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(101, 23)
        Me.btnPrint.TabIndex = 7
        Me.btnPrint.Text = "ثبت و چاپ"
        Me.btnPrint.Tooltip = "F7"
        Me.btnPrint.Visible = False
        '
        'GridEX1
        '
        Me.GridEX1.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridEX1.AutomaticSort = False
        Me.GridEX1.BuiltInTextsData = resources.GetString("GridEX1.BuiltInTextsData")
        Me.GridEX1.CellToolTip = Janus.Windows.GridEX.CellToolTip.Cell
        GridEX1_DesignTimeLayout.LayoutString = resources.GetString("GridEX1_DesignTimeLayout.LayoutString")
        Me.GridEX1.DesignTimeLayout = GridEX1_DesignTimeLayout
        Me.GridEX1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GridEX1.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.DashDot
        Me.GridEX1.GroupByBoxVisible = False
        Me.GridEX1.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX1.Location = New System.Drawing.Point(3, 161)
        Me.GridEX1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.RecordNavigator = True
        Me.GridEX1.RowHeaderContent = Janus.Windows.GridEX.RowHeaderContent.ChangeMarkAndRowIndex
        Me.GridEX1.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX1.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.GridEX1.Size = New System.Drawing.Size(778, 375)
        Me.GridEX1.TabIndex = 6
        Me.GridEX1.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextCell
        Me.GridEX1.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX1.TotalRowFormatStyle.BackColor = System.Drawing.SystemColors.Info
        Me.GridEX1.TotalRowFormatStyle.FontBold = Janus.Windows.GridEX.TriState.[True]
        Me.GridEX1.TotalRowPosition = Janus.Windows.GridEX.TotalRowPosition.BottomFixed
        Me.GridEX1.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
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
        Me.PanelToolBar.Location = New System.Drawing.Point(3, 123)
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
        Me.PanelToolBar.TabIndex = 6
        '
        'btnDelete
        '
        Me.btnDelete.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btnDelete.Image = My.Resources.Resources.GrayDelete2
        Me.btnDelete.Location = New System.Drawing.Point(711, 3)
        Me.btnDelete.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(31, 32)
        Me.btnDelete.TabIndex = 1
        Me.btnDelete.TabStop = False
        Me.btnDelete.Tooltip = "حذف موارد انتخاب شده"
        '
        'ProgressBarItem1
        '
        Me.ProgressBarItem1.Location = New System.Drawing.Point(3, 3)
        Me.ProgressBarItem1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.ProgressBarItem1.Name = "ProgressBarItem1"
        Me.ProgressBarItem1.Size = New System.Drawing.Size(173, 32)
        Me.ProgressBarItem1.TabIndex = 8
        Me.ProgressBarItem1.Visible = False
        '
        'btnSettings
        '
        Me.btnSettings.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSettings.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btnSettings.Image = My.Resources.Resources.GrayConfig24
        Me.btnSettings.ImagePosition = DevComponents.DotNetBar.eImagePosition.Right
        Me.btnSettings.Location = New System.Drawing.Point(670, 3)
        Me.btnSettings.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.Size = New System.Drawing.Size(40, 32)
        Me.btnSettings.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btnChangeFont, Me.btnShowFieldChooser, Me.btnSaveSettings, Me.btnResetSettings})
        Me.btnSettings.TabIndex = 2
        Me.btnSettings.TabStop = False
        Me.btnSettings.Tooltip = "تنظیمات"
        '
        'btnChangeFont
        '
        Me.btnChangeFont.GlobalItem = False
        Me.btnChangeFont.Image = My.Resources.Resources.GrayFont
        Me.btnChangeFont.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnChangeFont.ImagePaddingHorizontal = 8
        Me.btnChangeFont.Name = "btnChangeFont"
        Me.btnChangeFont.Text = "تغییر فونت اقلام سند"
        '
        'btnShowFieldChooser
        '
        Me.btnShowFieldChooser.GlobalItem = False
        Me.btnShowFieldChooser.Image = My.Resources.Resources.GrayGlass
        Me.btnShowFieldChooser.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnShowFieldChooser.ImagePaddingHorizontal = 8
        Me.btnShowFieldChooser.Name = "btnShowFieldChooser"
        Me.btnShowFieldChooser.Text = "نمایش ستونهای مخفی"
        '
        'btnSaveSettings
        '
        Me.btnSaveSettings.GlobalItem = False
        Me.btnSaveSettings.Image = My.Resources.Resources.GraySave2
        Me.btnSaveSettings.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnSaveSettings.ImagePaddingHorizontal = 8
        Me.btnSaveSettings.Name = "btnSaveSettings"
        Me.btnSaveSettings.Text = "ذخیره کردن تغییرات"
        '
        'btnResetSettings
        '
        Me.btnResetSettings.GlobalItem = False
        Me.btnResetSettings.Image = My.Resources.Resources.GrayRestore2
        Me.btnResetSettings.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnResetSettings.ImagePaddingHorizontal = 8
        Me.btnResetSettings.Name = "btnResetSettings"
        Me.btnResetSettings.Text = "بازگرداندن تنظیمات اولیه"
        '
        'btnSelectAll
        '
        Me.btnSelectAll.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSelectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelectAll.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btnSelectAll.Image = My.Resources.Resources.GraySelectAll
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
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btnNewInvoice, Me.btnEditInvoices, Me.btnNewGood, Me.btnEditGood})
        Me.Bar1.Location = New System.Drawing.Point(0, 0)
        Me.Bar1.Name = "Bar1"
        Me.Bar1.Size = New System.Drawing.Size(784, 33)
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Bar1.TabIndex = 28
        Me.Bar1.TabStop = False
        Me.Bar1.Text = "Bar1"
        '
        'btnNewInvoice
        '
        Me.btnNewInvoice.Image = My.Resources.Resources.GrayAdd
        Me.btnNewInvoice.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnNewInvoice.ImagePaddingHorizontal = 8
        Me.btnNewInvoice.Name = "btnNewInvoice"
        Me.btnNewInvoice.Text = "سند جدید"
        Me.btnNewInvoice.Tooltip = "سند جدید"
        '
        'btnEditInvoices
        '
        Me.btnEditInvoices.Image = My.Resources.Resources.GrayEdit2
        Me.btnEditInvoices.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnEditInvoices.ImagePaddingHorizontal = 8
        Me.btnEditInvoices.Name = "btnEditInvoices"
        Me.btnEditInvoices.Text = "ویرایش اسناد"
        Me.btnEditInvoices.Tooltip = "ویرایش اسناد"
        '
        'btnNewGood
        '
        Me.btnNewGood.Image = My.Resources.Resources.box_add
        Me.btnNewGood.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnNewGood.ImagePaddingHorizontal = 8
        Me.btnNewGood.Name = "btnNewGood"
        Me.btnNewGood.Text = "افزودن کالای جدید"
        Me.btnNewGood.Tooltip = "افزودن کالای جدید"
        Me.btnNewGood.Visible = False
        '
        'btnEditGood
        '
        Me.btnEditGood.Image = My.Resources.Resources.box_preferences
        Me.btnEditGood.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnEditGood.ImagePaddingHorizontal = 8
        Me.btnEditGood.Name = "btnEditGood"
        Me.btnEditGood.Text = "ویرایش کالای انتخاب شده"
        Me.btnEditGood.Tooltip = "ویرایش کالای انتخاب شده"
        Me.btnEditGood.Visible = False
        '
        'lblWarehouse_ID
        '
        Me.lblWarehouse_ID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblWarehouse_ID.Location = New System.Drawing.Point(719, 36)
        Me.lblWarehouse_ID.Name = "lblWarehouse_ID"
        Me.lblWarehouse_ID.Size = New System.Drawing.Size(57, 23)
        Me.lblWarehouse_ID.TabIndex = 2
        Me.lblWarehouse_ID.Text = "انبار مبدا"
        '
        'cboWarehouse_ID_From
        '
        Me.cboWarehouse_ID_From.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboWarehouse_ID_From.DisplayMember = "Text"
        Me.cboWarehouse_ID_From.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboWarehouse_ID_From.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWarehouse_ID_From.ItemHeight = 17
        Me.cboWarehouse_ID_From.Location = New System.Drawing.Point(541, 36)
        Me.cboWarehouse_ID_From.Name = "cboWarehouse_ID_From"
        Me.cboWarehouse_ID_From.Size = New System.Drawing.Size(172, 23)
        Me.cboWarehouse_ID_From.TabIndex = 3
        Me.cboWarehouse_ID_From.TabStop = False
        '
        'Panel_WhDocH
        '
        Me.Panel_WhDocH.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_WhDocH.CanvasColor = System.Drawing.SystemColors.Control
        Me.Panel_WhDocH.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Panel_WhDocH.Controls.Add(Me.btnNewDocNo)
        Me.Panel_WhDocH.Controls.Add(Me.lblFDate)
        Me.Panel_WhDocH.Controls.Add(Me.ucFDate)
        Me.Panel_WhDocH.Controls.Add(Me.txtDocNo)
        Me.Panel_WhDocH.Controls.Add(Me.txtRowDesc)
        Me.Panel_WhDocH.Controls.Add(Me.lblRowDesc)
        Me.Panel_WhDocH.Location = New System.Drawing.Point(3, 61)
        Me.Panel_WhDocH.Name = "Panel_WhDocH"
        Me.Panel_WhDocH.Size = New System.Drawing.Size(778, 29)
        Me.Panel_WhDocH.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.Panel_WhDocH.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.Panel_WhDocH.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.Panel_WhDocH.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.Panel_WhDocH.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.Panel_WhDocH.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.Panel_WhDocH.Style.GradientAngle = 90
        Me.Panel_WhDocH.TabIndex = 5
        '
        'btnNewDocNo
        '
        Me.btnNewDocNo.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnNewDocNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNewDocNo.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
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
        Me.ucFDate.TabIndex = 5
        Me.ucFDate.TabStop = False
        Me.ucFDate.Value = "    /  /"
        '
        'txtDocNo
        '
        Me.txtDocNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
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
        '
        '
        '
        Me.txtRowDesc.Border.Class = "TextBoxBorder"
        Me.txtRowDesc.FocusHighlightEnabled = True
        Me.txtRowDesc.Location = New System.Drawing.Point(142, 3)
        Me.txtRowDesc.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRowDesc.Name = "txtRowDesc"
        Me.txtRowDesc.Size = New System.Drawing.Size(449, 23)
        Me.txtRowDesc.TabIndex = 7
        '
        'lblRowDesc
        '
        Me.lblRowDesc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRowDesc.Location = New System.Drawing.Point(597, 3)
        Me.lblRowDesc.Name = "lblRowDesc"
        Me.lblRowDesc.Size = New System.Drawing.Size(34, 23)
        Me.lblRowDesc.TabIndex = 6
        Me.lblRowDesc.Text = "شرح"
        '
        'lblSearchBarCode
        '
        Me.lblSearchBarCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSearchBarCode.Location = New System.Drawing.Point(729, 96)
        Me.lblSearchBarCode.Name = "lblSearchBarCode"
        Me.lblSearchBarCode.Size = New System.Drawing.Size(52, 23)
        Me.lblSearchBarCode.TabIndex = 4
        Me.lblSearchBarCode.Text = "بارکد کالا"
        '
        'btnSaveAndClose
        '
        Me.btnSaveAndClose.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSaveAndClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndClose.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btnSaveAndClose.Image = My.Resources.Resources.GraySave
        Me.btnSaveAndClose.Location = New System.Drawing.Point(577, 538)
        Me.btnSaveAndClose.Name = "btnSaveAndClose"
        Me.btnSaveAndClose.Size = New System.Drawing.Size(101, 23)
        Me.btnSaveAndClose.TabIndex = 9
        Me.btnSaveAndClose.Text = "ثبت و خروج"
        Me.btnSaveAndClose.Tooltip = "F3"
        '
        'btnExit
        '
        Me.btnExit.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btnExit.Image = My.Resources.Resources.GrayArrowLeft16
        Me.btnExit.Location = New System.Drawing.Point(474, 538)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(101, 23)
        Me.btnExit.TabIndex = 10
        Me.btnExit.Text = "خروج"
        Me.btnExit.Tooltip = "Esc"
        '
        'btnSaveAndNew
        '
        Me.btnSaveAndNew.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSaveAndNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndNew.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.btnSaveAndNew.Image = My.Resources.Resources.GraySave
        Me.btnSaveAndNew.Location = New System.Drawing.Point(680, 538)
        Me.btnSaveAndNew.Name = "btnSaveAndNew"
        Me.btnSaveAndNew.Size = New System.Drawing.Size(101, 23)
        Me.btnSaveAndNew.TabIndex = 8
        Me.btnSaveAndNew.Text = "ثبت و جدید"
        Me.btnSaveAndNew.Tooltip = "F2"
        '
        'FrmNewShiftDoc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 564)
        Me.Controls.Add(Me.PanelBackground)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FrmNewShiftDoc"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Text = "سند انتقال کالا بین انبارها"
        Me.PanelBackground.ResumeLayout(False)
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelToolBar.ResumeLayout(False)
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel_WhDocH.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelBackground As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lblRowDesc As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtRowDesc As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txtSearchBarcode As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents btnSaveAndClose As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnExit As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnSaveAndNew As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lblSearchBarCode As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel_WhDocH As DevComponents.DotNetBar.PanelEx
    Friend WithEvents txtDocNo As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents lblWarehouse_ID As DevComponents.DotNetBar.LabelX
    Friend WithEvents cboWarehouse_ID_From As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents lblFDate As DevComponents.DotNetBar.LabelX
    Friend WithEvents ucFDate As MelriRia.ucFarsiDate
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents PanelToolBar As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btnDelete As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ProgressBarItem1 As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents btnSettings As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnSelectAll As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnPrint As DevComponents.DotNetBar.ButtonX
    Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
    Friend WithEvents btnNewInvoice As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnNewDocNo As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnEditInvoices As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnNewGood As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnEditGood As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnChangeFont As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnSaveSettings As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnResetSettings As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnShowFieldChooser As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Uc_GoodSelector1 As uc_GoodSelector
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cboWarehouse_ID_To As DevComponents.DotNetBar.Controls.ComboBoxEx
End Class
