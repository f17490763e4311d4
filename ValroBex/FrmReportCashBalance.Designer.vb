<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmReportCashBalance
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmReportCashBalance))
        Me.PanelBackGround = New DevComponents.DotNetBar.PanelEx
        Me.TabControl1 = New DevComponents.DotNetBar.TabControl
        Me.TabControlPanel1 = New DevComponents.DotNetBar.TabControlPanel
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx
        Me.btnShowAcc2BankAccounts = New DevComponents.DotNetBar.ButtonX
        Me.btnShowAcc2Coffers = New DevComponents.DotNetBar.ButtonX
        Me.txtSumAll = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx
        Me.txtSumCheckRecs = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX
        Me.txtSumBankAccounts = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX
        Me.txtSumCoffers = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX
        Me.TabItem1 = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.TabControlPanel2 = New DevComponents.DotNetBar.TabControlPanel
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX
        Me.lblCalculationDays = New DevComponents.DotNetBar.LabelX
        Me.btnDoForcasting = New DevComponents.DotNetBar.ButtonX
        Me.PanelEx5 = New DevComponents.DotNetBar.PanelEx
        Me.txtForcastingResults = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX
        Me.lblForcastingResult = New DevComponents.DotNetBar.LabelX
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX
        Me.PanelEx6 = New DevComponents.DotNetBar.PanelEx
        Me.txtForcastingDays = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX
        Me.txtAverageDailySail = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX
        Me.txtSumSale = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX
        Me.ucFDate_ForcastingUntil = New MelriRia.ucFarsiDate
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX
        Me.ucFDate_ForcastingTo = New MelriRia.ucFarsiDate
        Me.lblFDate2 = New DevComponents.DotNetBar.LabelX
        Me.lblFDate1 = New DevComponents.DotNetBar.LabelX
        Me.ucFDate_ForcastingFrom = New MelriRia.ucFarsiDate
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX
        Me.TabItem2 = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.TabControlPanel3 = New DevComponents.DotNetBar.TabControlPanel
        Me.PanelEx4 = New DevComponents.DotNetBar.PanelEx
        Me.TabItem3 = New DevComponents.DotNetBar.TabItem(Me.components)
        Me.lblProgressStatus = New DevComponents.DotNetBar.LabelX
        Me.btnExit = New DevComponents.DotNetBar.ButtonX
        Me.PanelBackGround.SuspendLayout()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabControlPanel1.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.TabControlPanel2.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.PanelEx5.SuspendLayout()
        Me.TabControlPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelBackGround
        '
        Me.PanelBackGround.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelBackGround.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelBackGround.Controls.Add(Me.TabControl1)
        Me.PanelBackGround.Controls.Add(Me.lblProgressStatus)
        Me.PanelBackGround.Controls.Add(Me.btnExit)
        Me.PanelBackGround.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBackGround.Location = New System.Drawing.Point(0, 0)
        Me.PanelBackGround.Name = "PanelBackGround"
        Me.PanelBackGround.Size = New System.Drawing.Size(784, 564)
        Me.PanelBackGround.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelBackGround.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelBackGround.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelBackGround.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelBackGround.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelBackGround.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelBackGround.Style.GradientAngle = 90
        Me.PanelBackGround.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.BackColor = System.Drawing.Color.Transparent
        Me.TabControl1.CanReorderTabs = True
        Me.TabControl1.Controls.Add(Me.TabControlPanel1)
        Me.TabControl1.Controls.Add(Me.TabControlPanel2)
        Me.TabControl1.Controls.Add(Me.TabControlPanel3)
        Me.TabControl1.Location = New System.Drawing.Point(3, 35)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedTabFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.TabControl1.SelectedTabIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(778, 526)
        Me.TabControl1.Style = DevComponents.DotNetBar.eTabStripStyle.VS2005Dock
        Me.TabControl1.TabIndex = 42
        Me.TabControl1.TabLayoutType = DevComponents.DotNetBar.eTabLayoutType.FixedWithNavigationBox
        Me.TabControl1.Tabs.Add(Me.TabItem1)
        Me.TabControl1.Tabs.Add(Me.TabItem2)
        Me.TabControl1.Tabs.Add(Me.TabItem3)
        Me.TabControl1.Text = "TabControl1"
        '
        'TabControlPanel1
        '
        Me.TabControlPanel1.Controls.Add(Me.PanelEx1)
        Me.TabControlPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlPanel1.Location = New System.Drawing.Point(0, 23)
        Me.TabControlPanel1.Name = "TabControlPanel1"
        Me.TabControlPanel1.Padding = New System.Windows.Forms.Padding(1)
        Me.TabControlPanel1.Size = New System.Drawing.Size(778, 503)
        Me.TabControlPanel1.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.TabControlPanel1.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.TabControlPanel1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel1.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.TabControlPanel1.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Left Or DevComponents.DotNetBar.eBorderSide.Top) _
                    Or DevComponents.DotNetBar.eBorderSide.Right), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel1.Style.GradientAngle = 90
        Me.TabControlPanel1.TabIndex = 1
        Me.TabControlPanel1.TabItem = Me.TabItem1
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.btnShowAcc2BankAccounts)
        Me.PanelEx1.Controls.Add(Me.btnShowAcc2Coffers)
        Me.PanelEx1.Controls.Add(Me.txtSumAll)
        Me.PanelEx1.Controls.Add(Me.LabelX4)
        Me.PanelEx1.Controls.Add(Me.PanelEx3)
        Me.PanelEx1.Controls.Add(Me.txtSumCheckRecs)
        Me.PanelEx1.Controls.Add(Me.LabelX3)
        Me.PanelEx1.Controls.Add(Me.txtSumBankAccounts)
        Me.PanelEx1.Controls.Add(Me.LabelX2)
        Me.PanelEx1.Controls.Add(Me.txtSumCoffers)
        Me.PanelEx1.Controls.Add(Me.LabelX1)
        Me.PanelEx1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx1.Location = New System.Drawing.Point(1, 1)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(776, 501)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 0
        '
        'btnShowAcc2BankAccounts
        '
        Me.btnShowAcc2BankAccounts.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnShowAcc2BankAccounts.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnShowAcc2BankAccounts.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnShowAcc2BankAccounts.Location = New System.Drawing.Point(432, 44)
        Me.btnShowAcc2BankAccounts.Name = "btnShowAcc2BankAccounts"
        Me.btnShowAcc2BankAccounts.Size = New System.Drawing.Size(29, 21)
        Me.btnShowAcc2BankAccounts.TabIndex = 1
        Me.btnShowAcc2BankAccounts.Text = "..."
        '
        'btnShowAcc2Coffers
        '
        Me.btnShowAcc2Coffers.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnShowAcc2Coffers.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnShowAcc2Coffers.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnShowAcc2Coffers.Location = New System.Drawing.Point(432, 21)
        Me.btnShowAcc2Coffers.Name = "btnShowAcc2Coffers"
        Me.btnShowAcc2Coffers.Size = New System.Drawing.Size(29, 21)
        Me.btnShowAcc2Coffers.TabIndex = 0
        Me.btnShowAcc2Coffers.Text = "..."
        '
        'txtSumAll
        '
        Me.txtSumAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSumAll.BackColor = System.Drawing.SystemColors.Info
        '
        '
        '
        Me.txtSumAll.Border.Class = "TextBoxBorder"
        Me.txtSumAll.FocusHighlightEnabled = True
        Me.txtSumAll.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtSumAll.Location = New System.Drawing.Point(248, 103)
        Me.txtSumAll.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSumAll.Name = "txtSumAll"
        Me.txtSumAll.ReadOnly = True
        Me.txtSumAll.Size = New System.Drawing.Size(182, 21)
        Me.txtSumAll.TabIndex = 11
        Me.txtSumAll.TabStop = False
        Me.txtSumAll.Text = "0"
        Me.txtSumAll.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelX4
        '
        Me.LabelX4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX4.Location = New System.Drawing.Point(471, 103)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(297, 21)
        Me.LabelX4.TabIndex = 10
        Me.LabelX4.Text = "جمع کل : "
        '
        'PanelEx3
        '
        Me.PanelEx3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx3.Location = New System.Drawing.Point(247, 95)
        Me.PanelEx3.Name = "PanelEx3"
        Me.PanelEx3.Size = New System.Drawing.Size(520, 3)
        Me.PanelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx3.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx3.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx3.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx3.Style.GradientAngle = 90
        Me.PanelEx3.TabIndex = 9
        '
        'txtSumCheckRecs
        '
        Me.txtSumCheckRecs.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSumCheckRecs.BackColor = System.Drawing.SystemColors.Info
        '
        '
        '
        Me.txtSumCheckRecs.Border.Class = "TextBoxBorder"
        Me.txtSumCheckRecs.FocusHighlightEnabled = True
        Me.txtSumCheckRecs.Location = New System.Drawing.Point(248, 67)
        Me.txtSumCheckRecs.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSumCheckRecs.Name = "txtSumCheckRecs"
        Me.txtSumCheckRecs.ReadOnly = True
        Me.txtSumCheckRecs.Size = New System.Drawing.Size(182, 21)
        Me.txtSumCheckRecs.TabIndex = 8
        Me.txtSumCheckRecs.TabStop = False
        Me.txtSumCheckRecs.Text = "0"
        Me.txtSumCheckRecs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelX3
        '
        Me.LabelX3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX3.Location = New System.Drawing.Point(471, 67)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(297, 21)
        Me.LabelX3.TabIndex = 7
        Me.LabelX3.Text = "اسناد دریافتنی (چکهای دریافتی وصول نشده و در جریان وصول)"
        '
        'txtSumBankAccounts
        '
        Me.txtSumBankAccounts.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSumBankAccounts.BackColor = System.Drawing.SystemColors.Info
        '
        '
        '
        Me.txtSumBankAccounts.Border.Class = "TextBoxBorder"
        Me.txtSumBankAccounts.FocusHighlightEnabled = True
        Me.txtSumBankAccounts.Location = New System.Drawing.Point(248, 44)
        Me.txtSumBankAccounts.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSumBankAccounts.Name = "txtSumBankAccounts"
        Me.txtSumBankAccounts.ReadOnly = True
        Me.txtSumBankAccounts.Size = New System.Drawing.Size(182, 21)
        Me.txtSumBankAccounts.TabIndex = 6
        Me.txtSumBankAccounts.TabStop = False
        Me.txtSumBankAccounts.Text = "0"
        Me.txtSumBankAccounts.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX2.Location = New System.Drawing.Point(471, 44)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(297, 21)
        Me.LabelX2.TabIndex = 5
        Me.LabelX2.Text = "موجودی حسابهای بانکی"
        '
        'txtSumCoffers
        '
        Me.txtSumCoffers.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSumCoffers.BackColor = System.Drawing.SystemColors.Info
        '
        '
        '
        Me.txtSumCoffers.Border.Class = "TextBoxBorder"
        Me.txtSumCoffers.FocusHighlightEnabled = True
        Me.txtSumCoffers.Location = New System.Drawing.Point(248, 21)
        Me.txtSumCoffers.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSumCoffers.Name = "txtSumCoffers"
        Me.txtSumCoffers.ReadOnly = True
        Me.txtSumCoffers.Size = New System.Drawing.Size(182, 21)
        Me.txtSumCoffers.TabIndex = 4
        Me.txtSumCoffers.TabStop = False
        Me.txtSumCoffers.Text = "0"
        Me.txtSumCoffers.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX1.Location = New System.Drawing.Point(471, 21)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(297, 21)
        Me.LabelX1.TabIndex = 0
        Me.LabelX1.Text = "موجودی صندوق ها"
        '
        'TabItem1
        '
        Me.TabItem1.AttachedControl = Me.TabControlPanel1
        Me.TabItem1.Name = "TabItem1"
        Me.TabItem1.Text = "جمع نقدینگی"
        '
        'TabControlPanel2
        '
        Me.TabControlPanel2.Controls.Add(Me.PanelEx2)
        Me.TabControlPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlPanel2.Location = New System.Drawing.Point(0, 23)
        Me.TabControlPanel2.Name = "TabControlPanel2"
        Me.TabControlPanel2.Padding = New System.Windows.Forms.Padding(1)
        Me.TabControlPanel2.Size = New System.Drawing.Size(778, 503)
        Me.TabControlPanel2.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.TabControlPanel2.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.TabControlPanel2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel2.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.TabControlPanel2.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Left Or DevComponents.DotNetBar.eBorderSide.Top) _
                    Or DevComponents.DotNetBar.eBorderSide.Right), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel2.Style.GradientAngle = 90
        Me.TabControlPanel2.TabIndex = 2
        Me.TabControlPanel2.TabItem = Me.TabItem2
        '
        'PanelEx2
        '
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx2.Controls.Add(Me.LabelX14)
        Me.PanelEx2.Controls.Add(Me.LabelX13)
        Me.PanelEx2.Controls.Add(Me.LabelX12)
        Me.PanelEx2.Controls.Add(Me.lblCalculationDays)
        Me.PanelEx2.Controls.Add(Me.btnDoForcasting)
        Me.PanelEx2.Controls.Add(Me.PanelEx5)
        Me.PanelEx2.Controls.Add(Me.ucFDate_ForcastingUntil)
        Me.PanelEx2.Controls.Add(Me.LabelX6)
        Me.PanelEx2.Controls.Add(Me.ucFDate_ForcastingTo)
        Me.PanelEx2.Controls.Add(Me.lblFDate2)
        Me.PanelEx2.Controls.Add(Me.lblFDate1)
        Me.PanelEx2.Controls.Add(Me.ucFDate_ForcastingFrom)
        Me.PanelEx2.Controls.Add(Me.LabelX5)
        Me.PanelEx2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx2.Location = New System.Drawing.Point(1, 1)
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Size = New System.Drawing.Size(776, 501)
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        Me.PanelEx2.TabIndex = 1
        '
        'LabelX14
        '
        Me.LabelX14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX14.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX14.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX14.Location = New System.Drawing.Point(637, 40)
        Me.LabelX14.Name = "LabelX14"
        Me.LabelX14.Size = New System.Drawing.Size(12, 23)
        Me.LabelX14.TabIndex = 48
        Me.LabelX14.Text = "*"
        Me.LabelX14.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX13
        '
        Me.LabelX13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX13.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX13.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX13.Location = New System.Drawing.Point(489, 13)
        Me.LabelX13.Name = "LabelX13"
        Me.LabelX13.Size = New System.Drawing.Size(12, 23)
        Me.LabelX13.TabIndex = 47
        Me.LabelX13.Text = "*"
        Me.LabelX13.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX12
        '
        Me.LabelX12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX12.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX12.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX12.Location = New System.Drawing.Point(638, 13)
        Me.LabelX12.Name = "LabelX12"
        Me.LabelX12.Size = New System.Drawing.Size(12, 23)
        Me.LabelX12.TabIndex = 46
        Me.LabelX12.Text = "*"
        Me.LabelX12.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'lblCalculationDays
        '
        Me.lblCalculationDays.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCalculationDays.ForeColor = System.Drawing.Color.Maroon
        Me.lblCalculationDays.Location = New System.Drawing.Point(299, 13)
        Me.lblCalculationDays.Name = "lblCalculationDays"
        Me.lblCalculationDays.Size = New System.Drawing.Size(89, 21)
        Me.lblCalculationDays.TabIndex = 45
        '
        'btnDoForcasting
        '
        Me.btnDoForcasting.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnDoForcasting.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDoForcasting.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnDoForcasting.Image = My.Resources.Resources.cpu
        Me.btnDoForcasting.Location = New System.Drawing.Point(360, 89)
        Me.btnDoForcasting.Name = "btnDoForcasting"
        Me.btnDoForcasting.Size = New System.Drawing.Size(408, 34)
        Me.btnDoForcasting.TabIndex = 38
        Me.btnDoForcasting.Text = "انجام محاسبات پیش بینی"
        '
        'PanelEx5
        '
        Me.PanelEx5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelEx5.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx5.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx5.Controls.Add(Me.txtForcastingResults)
        Me.PanelEx5.Controls.Add(Me.LabelX11)
        Me.PanelEx5.Controls.Add(Me.lblForcastingResult)
        Me.PanelEx5.Controls.Add(Me.LabelX10)
        Me.PanelEx5.Controls.Add(Me.PanelEx6)
        Me.PanelEx5.Controls.Add(Me.txtForcastingDays)
        Me.PanelEx5.Controls.Add(Me.LabelX9)
        Me.PanelEx5.Controls.Add(Me.txtAverageDailySail)
        Me.PanelEx5.Controls.Add(Me.LabelX8)
        Me.PanelEx5.Controls.Add(Me.txtSumSale)
        Me.PanelEx5.Controls.Add(Me.LabelX7)
        Me.PanelEx5.Location = New System.Drawing.Point(360, 129)
        Me.PanelEx5.Name = "PanelEx5"
        Me.PanelEx5.Size = New System.Drawing.Size(408, 214)
        Me.PanelEx5.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx5.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx5.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx5.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx5.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx5.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx5.Style.GradientAngle = 90
        Me.PanelEx5.TabIndex = 39
        '
        'txtForcastingResults
        '
        Me.txtForcastingResults.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtForcastingResults.BackColor = System.Drawing.SystemColors.Info
        '
        '
        '
        Me.txtForcastingResults.Border.Class = "TextBoxBorder"
        Me.txtForcastingResults.FocusHighlightEnabled = True
        Me.txtForcastingResults.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtForcastingResults.Location = New System.Drawing.Point(12, 98)
        Me.txtForcastingResults.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtForcastingResults.Name = "txtForcastingResults"
        Me.txtForcastingResults.ReadOnly = True
        Me.txtForcastingResults.Size = New System.Drawing.Size(182, 21)
        Me.txtForcastingResults.TabIndex = 51
        Me.txtForcastingResults.TabStop = False
        Me.txtForcastingResults.Text = "0"
        Me.txtForcastingResults.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelX11
        '
        Me.LabelX11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX11.Location = New System.Drawing.Point(101, 60)
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.Size = New System.Drawing.Size(25, 21)
        Me.LabelX11.TabIndex = 50
        Me.LabelX11.Text = "روز"
        '
        'lblForcastingResult
        '
        Me.lblForcastingResult.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblForcastingResult.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lblForcastingResult.ForeColor = System.Drawing.Color.Maroon
        Me.lblForcastingResult.Location = New System.Drawing.Point(8, 132)
        Me.lblForcastingResult.Name = "lblForcastingResult"
        Me.lblForcastingResult.Size = New System.Drawing.Size(390, 74)
        Me.lblForcastingResult.TabIndex = 49
        Me.lblForcastingResult.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'LabelX10
        '
        Me.LabelX10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX10.Location = New System.Drawing.Point(200, 98)
        Me.LabelX10.Name = "LabelX10"
        Me.LabelX10.Size = New System.Drawing.Size(195, 21)
        Me.LabelX10.TabIndex = 47
        Me.LabelX10.Text = "نتیجه پیش بینی : "
        '
        'PanelEx6
        '
        Me.PanelEx6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelEx6.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx6.Location = New System.Drawing.Point(8, 88)
        Me.PanelEx6.Name = "PanelEx6"
        Me.PanelEx6.Size = New System.Drawing.Size(390, 3)
        Me.PanelEx6.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx6.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx6.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx6.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx6.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx6.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx6.Style.GradientAngle = 90
        Me.PanelEx6.TabIndex = 46
        '
        'txtForcastingDays
        '
        Me.txtForcastingDays.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtForcastingDays.BackColor = System.Drawing.SystemColors.Info
        '
        '
        '
        Me.txtForcastingDays.Border.Class = "TextBoxBorder"
        Me.txtForcastingDays.FocusHighlightEnabled = True
        Me.txtForcastingDays.Location = New System.Drawing.Point(132, 60)
        Me.txtForcastingDays.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtForcastingDays.Name = "txtForcastingDays"
        Me.txtForcastingDays.ReadOnly = True
        Me.txtForcastingDays.Size = New System.Drawing.Size(62, 21)
        Me.txtForcastingDays.TabIndex = 45
        Me.txtForcastingDays.TabStop = False
        Me.txtForcastingDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelX9
        '
        Me.LabelX9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX9.Location = New System.Drawing.Point(200, 60)
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.Size = New System.Drawing.Size(195, 21)
        Me.LabelX9.TabIndex = 44
        Me.LabelX9.Text = "تعداد روزها تا تاریخ پیش بینی : "
        '
        'txtAverageDailySail
        '
        Me.txtAverageDailySail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAverageDailySail.BackColor = System.Drawing.SystemColors.Info
        '
        '
        '
        Me.txtAverageDailySail.Border.Class = "TextBoxBorder"
        Me.txtAverageDailySail.FocusHighlightEnabled = True
        Me.txtAverageDailySail.Location = New System.Drawing.Point(12, 37)
        Me.txtAverageDailySail.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtAverageDailySail.Name = "txtAverageDailySail"
        Me.txtAverageDailySail.ReadOnly = True
        Me.txtAverageDailySail.Size = New System.Drawing.Size(182, 21)
        Me.txtAverageDailySail.TabIndex = 43
        Me.txtAverageDailySail.TabStop = False
        Me.txtAverageDailySail.Text = "0"
        Me.txtAverageDailySail.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelX8
        '
        Me.LabelX8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX8.Location = New System.Drawing.Point(200, 37)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(195, 21)
        Me.LabelX8.TabIndex = 42
        Me.LabelX8.Text = "میانگین فروش روزانه : "
        '
        'txtSumSale
        '
        Me.txtSumSale.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSumSale.BackColor = System.Drawing.SystemColors.Info
        '
        '
        '
        Me.txtSumSale.Border.Class = "TextBoxBorder"
        Me.txtSumSale.FocusHighlightEnabled = True
        Me.txtSumSale.Location = New System.Drawing.Point(12, 14)
        Me.txtSumSale.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSumSale.Name = "txtSumSale"
        Me.txtSumSale.ReadOnly = True
        Me.txtSumSale.Size = New System.Drawing.Size(182, 21)
        Me.txtSumSale.TabIndex = 41
        Me.txtSumSale.TabStop = False
        Me.txtSumSale.Text = "0"
        Me.txtSumSale.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelX7
        '
        Me.LabelX7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX7.Location = New System.Drawing.Point(200, 14)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(195, 21)
        Me.LabelX7.TabIndex = 40
        Me.LabelX7.Text = "جمع فروش  (با کسر برگشت از فروش) : "
        '
        'ucFDate_ForcastingUntil
        '
        Me.ucFDate_ForcastingUntil.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucFDate_ForcastingUntil.BackColor = System.Drawing.Color.Transparent
        Me.ucFDate_ForcastingUntil.ButtonEnabled = True
        Me.ucFDate_ForcastingUntil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucFDate_ForcastingUntil.Location = New System.Drawing.Point(542, 40)
        Me.ucFDate_ForcastingUntil.LostFocusAfterSelect = False
        Me.ucFDate_ForcastingUntil.Name = "ucFDate_ForcastingUntil"
        Me.ucFDate_ForcastingUntil.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucFDate_ForcastingUntil.Size = New System.Drawing.Size(92, 21)
        Me.ucFDate_ForcastingUntil.TabIndex = 37
        Me.ucFDate_ForcastingUntil.Value = "    /  /"
        '
        'LabelX6
        '
        Me.LabelX6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX6.Location = New System.Drawing.Point(640, 40)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(128, 21)
        Me.LabelX6.TabIndex = 36
        Me.LabelX6.Text = "پیش بینی تا تاریخ"
        '
        'ucFDate_ForcastingTo
        '
        Me.ucFDate_ForcastingTo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucFDate_ForcastingTo.BackColor = System.Drawing.Color.Transparent
        Me.ucFDate_ForcastingTo.ButtonEnabled = True
        Me.ucFDate_ForcastingTo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucFDate_ForcastingTo.Location = New System.Drawing.Point(394, 13)
        Me.ucFDate_ForcastingTo.LostFocusAfterSelect = False
        Me.ucFDate_ForcastingTo.Name = "ucFDate_ForcastingTo"
        Me.ucFDate_ForcastingTo.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucFDate_ForcastingTo.Size = New System.Drawing.Size(92, 21)
        Me.ucFDate_ForcastingTo.TabIndex = 35
        Me.ucFDate_ForcastingTo.Value = "    /  /"
        '
        'lblFDate2
        '
        Me.lblFDate2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFDate2.Location = New System.Drawing.Point(492, 13)
        Me.lblFDate2.Name = "lblFDate2"
        Me.lblFDate2.Size = New System.Drawing.Size(44, 21)
        Me.lblFDate2.TabIndex = 34
        Me.lblFDate2.Text = "تا تاریخ"
        '
        'lblFDate1
        '
        Me.lblFDate1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFDate1.Location = New System.Drawing.Point(640, 13)
        Me.lblFDate1.Name = "lblFDate1"
        Me.lblFDate1.Size = New System.Drawing.Size(44, 21)
        Me.lblFDate1.TabIndex = 32
        Me.lblFDate1.Text = "از تاریخ"
        '
        'ucFDate_ForcastingFrom
        '
        Me.ucFDate_ForcastingFrom.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucFDate_ForcastingFrom.BackColor = System.Drawing.Color.Transparent
        Me.ucFDate_ForcastingFrom.ButtonEnabled = True
        Me.ucFDate_ForcastingFrom.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucFDate_ForcastingFrom.Location = New System.Drawing.Point(542, 13)
        Me.ucFDate_ForcastingFrom.LostFocusAfterSelect = False
        Me.ucFDate_ForcastingFrom.Name = "ucFDate_ForcastingFrom"
        Me.ucFDate_ForcastingFrom.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucFDate_ForcastingFrom.Size = New System.Drawing.Size(92, 21)
        Me.ucFDate_ForcastingFrom.TabIndex = 33
        Me.ucFDate_ForcastingFrom.Value = "    /  /"
        '
        'LabelX5
        '
        Me.LabelX5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX5.Location = New System.Drawing.Point(690, 13)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(78, 21)
        Me.LabelX5.TabIndex = 1
        Me.LabelX5.Text = "مبنای محاسبه"
        '
        'TabItem2
        '
        Me.TabItem2.AttachedControl = Me.TabControlPanel2
        Me.TabItem2.Name = "TabItem2"
        Me.TabItem2.Text = "پیش بینی تاثیر فروش بر نقدینگی"
        '
        'TabControlPanel3
        '
        Me.TabControlPanel3.Controls.Add(Me.PanelEx4)
        Me.TabControlPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlPanel3.Location = New System.Drawing.Point(0, 23)
        Me.TabControlPanel3.Name = "TabControlPanel3"
        Me.TabControlPanel3.Padding = New System.Windows.Forms.Padding(1)
        Me.TabControlPanel3.Size = New System.Drawing.Size(778, 503)
        Me.TabControlPanel3.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.TabControlPanel3.Style.BackColor2.Color = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.TabControlPanel3.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.TabControlPanel3.Style.BorderColor.Color = System.Drawing.Color.FromArgb(CType(CType(146, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(199, Byte), Integer))
        Me.TabControlPanel3.Style.BorderSide = CType(((DevComponents.DotNetBar.eBorderSide.Left Or DevComponents.DotNetBar.eBorderSide.Top) _
                    Or DevComponents.DotNetBar.eBorderSide.Right), DevComponents.DotNetBar.eBorderSide)
        Me.TabControlPanel3.Style.GradientAngle = 90
        Me.TabControlPanel3.TabIndex = 3
        Me.TabControlPanel3.TabItem = Me.TabItem3
        '
        'PanelEx4
        '
        Me.PanelEx4.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx4.Location = New System.Drawing.Point(1, 1)
        Me.PanelEx4.Name = "PanelEx4"
        Me.PanelEx4.Size = New System.Drawing.Size(776, 501)
        Me.PanelEx4.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx4.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx4.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx4.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx4.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx4.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx4.Style.GradientAngle = 90
        Me.PanelEx4.TabIndex = 2
        '
        'TabItem3
        '
        Me.TabItem3.AttachedControl = Me.TabControlPanel3
        Me.TabItem3.Name = "TabItem3"
        Me.TabItem3.Text = "TabItem3"
        Me.TabItem3.Visible = False
        '
        'lblProgressStatus
        '
        Me.lblProgressStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblProgressStatus.ForeColor = System.Drawing.Color.Maroon
        Me.lblProgressStatus.Location = New System.Drawing.Point(3, 9)
        Me.lblProgressStatus.Name = "lblProgressStatus"
        Me.lblProgressStatus.Size = New System.Drawing.Size(741, 20)
        Me.lblProgressStatus.TabIndex = 41
        '
        'btnExit
        '
        Me.btnExit.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnExit.Image = My.Resources.Resources.GrayExit3
        Me.btnExit.Location = New System.Drawing.Point(750, 3)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(31, 30)
        Me.btnExit.TabIndex = 36
        Me.btnExit.TabStop = False
        Me.btnExit.Tooltip = "خروج"
        '
        'FrmReportCashBalance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 564)
        Me.Controls.Add(Me.PanelBackGround)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FrmReportCashBalance"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Text = "وضعیت نقدینگی"
        Me.PanelBackGround.ResumeLayout(False)
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabControlPanel1.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.TabControlPanel2.ResumeLayout(False)
        Me.PanelEx2.ResumeLayout(False)
        Me.PanelEx5.ResumeLayout(False)
        Me.TabControlPanel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelBackGround As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btnExit As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lblProgressStatus As DevComponents.DotNetBar.LabelX
    Friend WithEvents TabControl1 As DevComponents.DotNetBar.TabControl
    Friend WithEvents TabControlPanel1 As DevComponents.DotNetBar.TabControlPanel
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents TabItem1 As DevComponents.DotNetBar.TabItem
    Friend WithEvents TabControlPanel2 As DevComponents.DotNetBar.TabControlPanel
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents TabItem2 As DevComponents.DotNetBar.TabItem
    Friend WithEvents TabControlPanel3 As DevComponents.DotNetBar.TabControlPanel
    Friend WithEvents TabItem3 As DevComponents.DotNetBar.TabItem
    Friend WithEvents txtSumCheckRecs As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtSumBankAccounts As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtSumCoffers As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txtSumAll As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx4 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btnShowAcc2BankAccounts As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnShowAcc2Coffers As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents btnDoForcasting As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ucFDate_ForcastingUntil As MelriRia.ucFarsiDate
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ucFDate_ForcastingTo As MelriRia.ucFarsiDate
    Friend WithEvents lblFDate2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblFDate1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ucFDate_ForcastingFrom As MelriRia.ucFarsiDate
    Friend WithEvents PanelEx5 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lblForcastingResult As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEx6 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents txtForcastingDays As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtAverageDailySail As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtSumSale As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblCalculationDays As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtForcastingResults As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
End Class
