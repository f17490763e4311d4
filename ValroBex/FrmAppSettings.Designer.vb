<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAppSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAppSettings))
        Me.PanelBackground = New DevComponents.DotNetBar.PanelEx()
        Me.chkIsDibaTarazoUsed = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chkOrderPointAlarm = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chkIsAutoCompleteActive = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chkIsChangeSalePriceWithInvoice = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chkIsChangePurchasePriceWithInvoice = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chkPreventNegateBankAccount = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chkPreventNegateCoffer = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.txtChequeRecAlarmDays = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.chkChequeRecAlarm = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.txtChequePayAlarmDays = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.chkChequePayAlarm = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX18 = New DevComponents.DotNetBar.LabelX()
        Me.ucfCodingSystems = New MelriRia.ucFKSelector2()
        Me.chkPreferDocNoBySystem = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chkCanSaleMoreThanStock = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.txtDefaultTaxPercent = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.txtDefaultDiscountPercent = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.chkCanSalePriceLessThanPurchasePrice = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.btnSaveAndClose = New DevComponents.DotNetBar.ButtonX()
        Me.btnExit = New DevComponents.DotNetBar.ButtonX()
        Me.txtInvoiceFooter = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.txtInvoiceHeader = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.PanelBackground.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelBackground
        '
        Me.PanelBackground.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelBackground.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelBackground.Controls.Add(Me.chkIsDibaTarazoUsed)
        Me.PanelBackground.Controls.Add(Me.chkOrderPointAlarm)
        Me.PanelBackground.Controls.Add(Me.chkIsAutoCompleteActive)
        Me.PanelBackground.Controls.Add(Me.chkIsChangeSalePriceWithInvoice)
        Me.PanelBackground.Controls.Add(Me.chkIsChangePurchasePriceWithInvoice)
        Me.PanelBackground.Controls.Add(Me.chkPreventNegateBankAccount)
        Me.PanelBackground.Controls.Add(Me.chkPreventNegateCoffer)
        Me.PanelBackground.Controls.Add(Me.LabelX4)
        Me.PanelBackground.Controls.Add(Me.txtChequeRecAlarmDays)
        Me.PanelBackground.Controls.Add(Me.chkChequeRecAlarm)
        Me.PanelBackground.Controls.Add(Me.LabelX3)
        Me.PanelBackground.Controls.Add(Me.txtChequePayAlarmDays)
        Me.PanelBackground.Controls.Add(Me.chkChequePayAlarm)
        Me.PanelBackground.Controls.Add(Me.LabelX18)
        Me.PanelBackground.Controls.Add(Me.ucfCodingSystems)
        Me.PanelBackground.Controls.Add(Me.chkPreferDocNoBySystem)
        Me.PanelBackground.Controls.Add(Me.chkCanSaleMoreThanStock)
        Me.PanelBackground.Controls.Add(Me.txtDefaultTaxPercent)
        Me.PanelBackground.Controls.Add(Me.LabelX6)
        Me.PanelBackground.Controls.Add(Me.txtDefaultDiscountPercent)
        Me.PanelBackground.Controls.Add(Me.LabelX1)
        Me.PanelBackground.Controls.Add(Me.LabelX5)
        Me.PanelBackground.Controls.Add(Me.chkCanSalePriceLessThanPurchasePrice)
        Me.PanelBackground.Controls.Add(Me.btnSaveAndClose)
        Me.PanelBackground.Controls.Add(Me.btnExit)
        Me.PanelBackground.Controls.Add(Me.txtInvoiceFooter)
        Me.PanelBackground.Controls.Add(Me.txtInvoiceHeader)
        Me.PanelBackground.Controls.Add(Me.LabelX2)
        Me.PanelBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBackground.Location = New System.Drawing.Point(0, 0)
        Me.PanelBackground.Name = "PanelBackground"
        Me.PanelBackground.Size = New System.Drawing.Size(537, 496)
        Me.PanelBackground.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelBackground.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelBackground.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelBackground.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelBackground.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelBackground.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelBackground.Style.GradientAngle = 90
        Me.PanelBackground.TabIndex = 0
        '
        'chkIsDibaTarazoUsed
        '
        Me.chkIsDibaTarazoUsed.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkIsDibaTarazoUsed.Location = New System.Drawing.Point(321, 422)
        Me.chkIsDibaTarazoUsed.Name = "chkIsDibaTarazoUsed"
        Me.chkIsDibaTarazoUsed.Size = New System.Drawing.Size(207, 23)
        Me.chkIsDibaTarazoUsed.TabIndex = 27
        Me.chkIsDibaTarazoUsed.TabStop = False
        Me.chkIsDibaTarazoUsed.Text = "آیا از ترازوی دیبا استفاده می کنید"
        '
        'chkOrderPointAlarm
        '
        Me.chkOrderPointAlarm.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkOrderPointAlarm.Location = New System.Drawing.Point(259, 248)
        Me.chkOrderPointAlarm.Name = "chkOrderPointAlarm"
        Me.chkOrderPointAlarm.Size = New System.Drawing.Size(269, 23)
        Me.chkOrderPointAlarm.TabIndex = 26
        Me.chkOrderPointAlarm.TabStop = False
        Me.chkOrderPointAlarm.Text = "هشدار کالاهای به نقطه سفارش خرید رسیده"
        '
        'chkIsAutoCompleteActive
        '
        Me.chkIsAutoCompleteActive.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkIsAutoCompleteActive.Location = New System.Drawing.Point(259, 393)
        Me.chkIsAutoCompleteActive.Name = "chkIsAutoCompleteActive"
        Me.chkIsAutoCompleteActive.Size = New System.Drawing.Size(269, 23)
        Me.chkIsAutoCompleteActive.TabIndex = 25
        Me.chkIsAutoCompleteActive.TabStop = False
        Me.chkIsAutoCompleteActive.Text = "فعال کردن خاصیت تکمیل کننده اتوماتیک متن"
        '
        'chkIsChangeSalePriceWithInvoice
        '
        Me.chkIsChangeSalePriceWithInvoice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkIsChangeSalePriceWithInvoice.Location = New System.Drawing.Point(232, 364)
        Me.chkIsChangeSalePriceWithInvoice.Name = "chkIsChangeSalePriceWithInvoice"
        Me.chkIsChangeSalePriceWithInvoice.Size = New System.Drawing.Size(296, 23)
        Me.chkIsChangeSalePriceWithInvoice.TabIndex = 24
        Me.chkIsChangeSalePriceWithInvoice.TabStop = False
        Me.chkIsChangeSalePriceWithInvoice.Text = "تغییر اتوماتیک بهای فروش کالاها با ثبت فاکتور خرید"
        '
        'chkIsChangePurchasePriceWithInvoice
        '
        Me.chkIsChangePurchasePriceWithInvoice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkIsChangePurchasePriceWithInvoice.Location = New System.Drawing.Point(232, 335)
        Me.chkIsChangePurchasePriceWithInvoice.Name = "chkIsChangePurchasePriceWithInvoice"
        Me.chkIsChangePurchasePriceWithInvoice.Size = New System.Drawing.Size(296, 23)
        Me.chkIsChangePurchasePriceWithInvoice.TabIndex = 23
        Me.chkIsChangePurchasePriceWithInvoice.TabStop = False
        Me.chkIsChangePurchasePriceWithInvoice.Text = "تغییر اتوماتیک بهای خرید کالاها با ثبت فاکتور خرید"
        '
        'chkPreventNegateBankAccount
        '
        Me.chkPreventNegateBankAccount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkPreventNegateBankAccount.Location = New System.Drawing.Point(232, 306)
        Me.chkPreventNegateBankAccount.Name = "chkPreventNegateBankAccount"
        Me.chkPreventNegateBankAccount.Size = New System.Drawing.Size(296, 23)
        Me.chkPreventNegateBankAccount.TabIndex = 22
        Me.chkPreventNegateBankAccount.TabStop = False
        Me.chkPreventNegateBankAccount.Text = "جلوگیری از منفی شدن موجودی حسابهای بانکی"
        '
        'chkPreventNegateCoffer
        '
        Me.chkPreventNegateCoffer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkPreventNegateCoffer.Location = New System.Drawing.Point(285, 277)
        Me.chkPreventNegateCoffer.Name = "chkPreventNegateCoffer"
        Me.chkPreventNegateCoffer.Size = New System.Drawing.Size(243, 23)
        Me.chkPreventNegateCoffer.TabIndex = 21
        Me.chkPreventNegateCoffer.TabStop = False
        Me.chkPreventNegateCoffer.Text = "جلوگیری از منفی شدن موجودی صندوق"
        '
        'LabelX4
        '
        Me.LabelX4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX4.Location = New System.Drawing.Point(71, 219)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(199, 23)
        Me.LabelX4.TabIndex = 20
        Me.LabelX4.Text = "تعداد روزهای مانده به سررسید چک"
        '
        'txtChequeRecAlarmDays
        '
        Me.txtChequeRecAlarmDays.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtChequeRecAlarmDays.Border.Class = "TextBoxBorder"
        Me.txtChequeRecAlarmDays.FocusHighlightEnabled = True
        Me.txtChequeRecAlarmDays.Location = New System.Drawing.Point(9, 219)
        Me.txtChequeRecAlarmDays.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtChequeRecAlarmDays.Name = "txtChequeRecAlarmDays"
        Me.txtChequeRecAlarmDays.Size = New System.Drawing.Size(56, 23)
        Me.txtChequeRecAlarmDays.TabIndex = 19
        '
        'chkChequeRecAlarm
        '
        Me.chkChequeRecAlarm.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkChequeRecAlarm.Location = New System.Drawing.Point(303, 219)
        Me.chkChequeRecAlarm.Name = "chkChequeRecAlarm"
        Me.chkChequeRecAlarm.Size = New System.Drawing.Size(225, 23)
        Me.chkChequeRecAlarm.TabIndex = 18
        Me.chkChequeRecAlarm.TabStop = False
        Me.chkChequeRecAlarm.Text = "هشدار چکهای دریافتی موعد رسیده"
        '
        'LabelX3
        '
        Me.LabelX3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX3.Location = New System.Drawing.Point(71, 195)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(199, 23)
        Me.LabelX3.TabIndex = 17
        Me.LabelX3.Text = "تعداد روزهای مانده به سررسید چک"
        '
        'txtChequePayAlarmDays
        '
        Me.txtChequePayAlarmDays.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtChequePayAlarmDays.Border.Class = "TextBoxBorder"
        Me.txtChequePayAlarmDays.FocusHighlightEnabled = True
        Me.txtChequePayAlarmDays.Location = New System.Drawing.Point(9, 195)
        Me.txtChequePayAlarmDays.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtChequePayAlarmDays.Name = "txtChequePayAlarmDays"
        Me.txtChequePayAlarmDays.Size = New System.Drawing.Size(56, 23)
        Me.txtChequePayAlarmDays.TabIndex = 16
        '
        'chkChequePayAlarm
        '
        Me.chkChequePayAlarm.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkChequePayAlarm.Location = New System.Drawing.Point(303, 195)
        Me.chkChequePayAlarm.Name = "chkChequePayAlarm"
        Me.chkChequePayAlarm.Size = New System.Drawing.Size(225, 23)
        Me.chkChequePayAlarm.TabIndex = 15
        Me.chkChequePayAlarm.TabStop = False
        Me.chkChequePayAlarm.Text = "هشدار چکهای پرداختی موعد رسیده"
        '
        'LabelX18
        '
        Me.LabelX18.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX18.Enabled = False
        Me.LabelX18.Location = New System.Drawing.Point(383, 87)
        Me.LabelX18.Name = "LabelX18"
        Me.LabelX18.Size = New System.Drawing.Size(145, 21)
        Me.LabelX18.TabIndex = 8
        Me.LabelX18.Text = "سیستم کدینگ پیش فرض"
        '
        'ucfCodingSystems
        '
        Me.ucfCodingSystems.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucfCodingSystems.BackColor = System.Drawing.Color.Transparent
        Me.ucfCodingSystems.ButtonEnabled = False
        Me.ucfCodingSystems.ConnectionString = ""
        Me.ucfCodingSystems.CurrentLanguage = MelriRia.Enums.Language.Farsi
        Me.ucfCodingSystems.FieldDesc = "RowName"
        Me.ucfCodingSystems.FieldDescCaption = "نام سیستم کدینگ کالا"
        Me.ucfCodingSystems.FieldId = "RowID"
        Me.ucfCodingSystems.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucfCodingSystems.ID = -1
        Me.ucfCodingSystems.Location = New System.Drawing.Point(9, 87)
        Me.ucfCodingSystems.LostFocusAfterSelect = True
        Me.ucfCodingSystems.Name = "ucfCodingSystems"
        Me.ucfCodingSystems.OrderByField = "RowName"
        Me.ucfCodingSystems.OrderByMode = MelriRia.ucFKSelector2.OrderByClause.asc
        Me.ucfCodingSystems.ReturnDesc = ""
        Me.ucfCodingSystems.ReturnId = -1
        Me.ucfCodingSystems.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucfCodingSystems.Size = New System.Drawing.Size(368, 21)
        Me.ucfCodingSystems.TabIndex = 9
        Me.ucfCodingSystems.TableName = "CodingSystems"
        Me.ucfCodingSystems.TabStop = False
        Me.ucfCodingSystems.WhereClause = ""
        '
        'chkPreferDocNoBySystem
        '
        Me.chkPreferDocNoBySystem.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkPreferDocNoBySystem.Location = New System.Drawing.Point(267, 168)
        Me.chkPreferDocNoBySystem.Name = "chkPreferDocNoBySystem"
        Me.chkPreferDocNoBySystem.Size = New System.Drawing.Size(261, 21)
        Me.chkPreferDocNoBySystem.TabIndex = 12
        Me.chkPreferDocNoBySystem.TabStop = False
        Me.chkPreferDocNoBySystem.Text = "پیشنهاد شماره فاکتور فقط توسط سیستم"
        '
        'chkCanSaleMoreThanStock
        '
        Me.chkCanSaleMoreThanStock.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkCanSaleMoreThanStock.Location = New System.Drawing.Point(311, 141)
        Me.chkCanSaleMoreThanStock.Name = "chkCanSaleMoreThanStock"
        Me.chkCanSaleMoreThanStock.Size = New System.Drawing.Size(217, 21)
        Me.chkCanSaleMoreThanStock.TabIndex = 11
        Me.chkCanSaleMoreThanStock.TabStop = False
        Me.chkCanSaleMoreThanStock.Text = "هشدار فروش بیش از موجودی کالا"
        '
        'txtDefaultTaxPercent
        '
        Me.txtDefaultTaxPercent.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtDefaultTaxPercent.Border.Class = "TextBoxBorder"
        Me.txtDefaultTaxPercent.FocusHighlightEnabled = True
        Me.txtDefaultTaxPercent.Location = New System.Drawing.Point(108, 62)
        Me.txtDefaultTaxPercent.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtDefaultTaxPercent.Name = "txtDefaultTaxPercent"
        Me.txtDefaultTaxPercent.Size = New System.Drawing.Size(56, 23)
        Me.txtDefaultTaxPercent.TabIndex = 7
        '
        'LabelX6
        '
        Me.LabelX6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX6.Location = New System.Drawing.Point(170, 62)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(145, 23)
        Me.LabelX6.TabIndex = 6
        Me.LabelX6.Text = "درصد مالیات پیش فرض"
        '
        'txtDefaultDiscountPercent
        '
        Me.txtDefaultDiscountPercent.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtDefaultDiscountPercent.Border.Class = "TextBoxBorder"
        Me.txtDefaultDiscountPercent.FocusHighlightEnabled = True
        Me.txtDefaultDiscountPercent.Location = New System.Drawing.Point(321, 62)
        Me.txtDefaultDiscountPercent.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtDefaultDiscountPercent.Name = "txtDefaultDiscountPercent"
        Me.txtDefaultDiscountPercent.Size = New System.Drawing.Size(56, 23)
        Me.txtDefaultDiscountPercent.TabIndex = 5
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX1.Location = New System.Drawing.Point(383, 62)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(145, 23)
        Me.LabelX1.TabIndex = 4
        Me.LabelX1.Text = "درصد تخفیف پیش فرض"
        '
        'LabelX5
        '
        Me.LabelX5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX5.Location = New System.Drawing.Point(383, 12)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(145, 23)
        Me.LabelX5.TabIndex = 0
        Me.LabelX5.Text = "عنوان بالای چاپ فاکتور"
        '
        'chkCanSalePriceLessThanPurchasePrice
        '
        Me.chkCanSalePriceLessThanPurchasePrice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkCanSalePriceLessThanPurchasePrice.Location = New System.Drawing.Point(347, 114)
        Me.chkCanSalePriceLessThanPurchasePrice.Name = "chkCanSalePriceLessThanPurchasePrice"
        Me.chkCanSalePriceLessThanPurchasePrice.Size = New System.Drawing.Size(181, 21)
        Me.chkCanSalePriceLessThanPurchasePrice.TabIndex = 10
        Me.chkCanSalePriceLessThanPurchasePrice.TabStop = False
        Me.chkCanSalePriceLessThanPurchasePrice.Text = "هشدار فروش زیر قیمت خرید"
        '
        'btnSaveAndClose
        '
        Me.btnSaveAndClose.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSaveAndClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndClose.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btnSaveAndClose.Image = Global.ValroBex.My.Resources.Resources.GraySave
        Me.btnSaveAndClose.Location = New System.Drawing.Point(427, 461)
        Me.btnSaveAndClose.Name = "btnSaveAndClose"
        Me.btnSaveAndClose.Size = New System.Drawing.Size(101, 23)
        Me.btnSaveAndClose.TabIndex = 13
        Me.btnSaveAndClose.Text = "ثبت و خروج"
        Me.btnSaveAndClose.Tooltip = "F3"
        '
        'btnExit
        '
        Me.btnExit.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btnExit.Image = Global.ValroBex.My.Resources.Resources.GrayArrowLeft16
        Me.btnExit.Location = New System.Drawing.Point(324, 461)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(101, 23)
        Me.btnExit.TabIndex = 14
        Me.btnExit.Text = "خروج"
        Me.btnExit.Tooltip = "Esc"
        '
        'txtInvoiceFooter
        '
        Me.txtInvoiceFooter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtInvoiceFooter.Border.Class = "TextBoxBorder"
        Me.txtInvoiceFooter.FocusHighlightEnabled = True
        Me.txtInvoiceFooter.Location = New System.Drawing.Point(9, 37)
        Me.txtInvoiceFooter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtInvoiceFooter.Name = "txtInvoiceFooter"
        Me.txtInvoiceFooter.Size = New System.Drawing.Size(368, 23)
        Me.txtInvoiceFooter.TabIndex = 3
        '
        'txtInvoiceHeader
        '
        Me.txtInvoiceHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtInvoiceHeader.Border.Class = "TextBoxBorder"
        Me.txtInvoiceHeader.FocusHighlightEnabled = True
        Me.txtInvoiceHeader.Location = New System.Drawing.Point(9, 12)
        Me.txtInvoiceHeader.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtInvoiceHeader.Name = "txtInvoiceHeader"
        Me.txtInvoiceHeader.Size = New System.Drawing.Size(368, 23)
        Me.txtInvoiceHeader.TabIndex = 1
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX2.Location = New System.Drawing.Point(383, 37)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(145, 23)
        Me.LabelX2.TabIndex = 2
        Me.LabelX2.Text = "عنوان پایین چاپ فاکتور"
        '
        'FrmAppSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(537, 496)
        Me.Controls.Add(Me.PanelBackground)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FrmAppSettings"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Text = "تنظیمات عمومی برنامه"
        Me.PanelBackground.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelBackground As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtInvoiceFooter As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txtInvoiceHeader As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents btnSaveAndClose As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnExit As DevComponents.DotNetBar.ButtonX
    Friend WithEvents chkCanSalePriceLessThanPurchasePrice As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents chkPreferDocNoBySystem As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkCanSaleMoreThanStock As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents txtDefaultTaxPercent As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtDefaultDiscountPercent As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX18 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ucfCodingSystems As MelriRia.ucFKSelector2
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtChequeRecAlarmDays As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents chkChequeRecAlarm As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtChequePayAlarmDays As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents chkChequePayAlarm As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkPreventNegateBankAccount As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkPreventNegateCoffer As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkIsChangePurchasePriceWithInvoice As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkIsChangeSalePriceWithInvoice As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkIsAutoCompleteActive As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkOrderPointAlarm As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkIsDibaTarazoUsed As DevComponents.DotNetBar.Controls.CheckBoxX
End Class
