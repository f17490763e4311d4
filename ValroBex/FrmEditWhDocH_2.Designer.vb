<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEditWhDocH_2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEditWhDocH_2))
        Dim GridEX1_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.PanelBackground = New DevComponents.DotNetBar.PanelEx
        Me.btnEditCheque = New DevComponents.DotNetBar.ButtonX
        Me.btnReturntoInvoice = New DevComponents.DotNetBar.ButtonX
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX
        Me.ProgressBarItem1 = New DevComponents.DotNetBar.Controls.ProgressBarX
        Me.btnDelete = New DevComponents.DotNetBar.ButtonX
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx
        Me.btnSelectChequeRecH = New DevComponents.DotNetBar.ButtonX
        Me.btnNewChequeRecH = New DevComponents.DotNetBar.ButtonX
        Me.btnNewChequePayH = New DevComponents.DotNetBar.ButtonX
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX
        Me.txtSumChequesPrice = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX
        Me.txtSumCardReaderPrice = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx
        Me.txtSettlePrice = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.txtPayablePrice = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX
        Me.LabelX16 = New DevComponents.DotNetBar.LabelX
        Me.txtRemainder = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX
        Me.btnExit = New DevComponents.DotNetBar.ButtonX
        Me.PanelBackground.SuspendLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx2.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelBackground
        '
        Me.PanelBackground.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelBackground.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelBackground.Controls.Add(Me.btnEditCheque)
        Me.PanelBackground.Controls.Add(Me.btnReturntoInvoice)
        Me.PanelBackground.Controls.Add(Me.GridEX1)
        Me.PanelBackground.Controls.Add(Me.ProgressBarItem1)
        Me.PanelBackground.Controls.Add(Me.btnDelete)
        Me.PanelBackground.Controls.Add(Me.PanelEx2)
        Me.PanelBackground.Controls.Add(Me.PanelEx1)
        Me.PanelBackground.Controls.Add(Me.btnExit)
        Me.PanelBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBackground.Location = New System.Drawing.Point(0, 0)
        Me.PanelBackground.Name = "PanelBackground"
        Me.PanelBackground.Size = New System.Drawing.Size(739, 413)
        Me.PanelBackground.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelBackground.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelBackground.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelBackground.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelBackground.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelBackground.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelBackground.Style.GradientAngle = 90
        Me.PanelBackground.TabIndex = 0
        '
        'btnEditCheque
        '
        Me.btnEditCheque.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnEditCheque.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditCheque.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnEditCheque.Image = My.Resources.Resources.GrayEdit2
        Me.btnEditCheque.ImagePosition = DevComponents.DotNetBar.eImagePosition.Right
        Me.btnEditCheque.Location = New System.Drawing.Point(443, 114)
        Me.btnEditCheque.Name = "btnEditCheque"
        Me.btnEditCheque.Size = New System.Drawing.Size(108, 29)
        Me.btnEditCheque.TabIndex = 20
        Me.btnEditCheque.Text = "ویرایش چک"
        '
        'btnReturntoInvoice
        '
        Me.btnReturntoInvoice.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnReturntoInvoice.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReturntoInvoice.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnReturntoInvoice.Image = My.Resources.Resources.GrayArrowBottomLeft16
        Me.btnReturntoInvoice.Location = New System.Drawing.Point(505, 384)
        Me.btnReturntoInvoice.Name = "btnReturntoInvoice"
        Me.btnReturntoInvoice.Size = New System.Drawing.Size(128, 23)
        Me.btnReturntoInvoice.TabIndex = 19
        Me.btnReturntoInvoice.Text = "بازگشت به فاکتور"
        Me.btnReturntoInvoice.Tooltip = "F5"
        '
        'GridEX1
        '
        Me.GridEX1.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX1.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEX1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridEX1.BuiltInTextsData = resources.GetString("GridEX1.BuiltInTextsData")
        Me.GridEX1.CellToolTip = Janus.Windows.GridEX.CellToolTip.None
        GridEX1_DesignTimeLayout.LayoutString = resources.GetString("GridEX1_DesignTimeLayout.LayoutString")
        Me.GridEX1.DesignTimeLayout = GridEX1_DesignTimeLayout
        Me.GridEX1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GridEX1.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Dotted
        Me.GridEX1.GroupByBoxVisible = False
        Me.GridEX1.GroupMode = Janus.Windows.GridEX.GroupMode.Disabled
        Me.GridEX1.GroupTotals = Janus.Windows.GridEX.GroupTotals.ExpandedGroups
        Me.GridEX1.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX1.Location = New System.Drawing.Point(3, 147)
        Me.GridEX1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.RecordNavigator = True
        Me.GridEX1.RowHeaderContent = Janus.Windows.GridEX.RowHeaderContent.RowIndex
        Me.GridEX1.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEX1.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.GridEX1.Size = New System.Drawing.Size(733, 234)
        Me.GridEX1.TabIndex = 2
        Me.GridEX1.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextControl
        Me.GridEX1.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEX1.TotalRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEX1.TotalRowFormatStyle.FontBold = Janus.Windows.GridEX.TriState.[True]
        Me.GridEX1.TotalRowPosition = Janus.Windows.GridEX.TotalRowPosition.TopFixed
        Me.GridEX1.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'ProgressBarItem1
        '
        Me.ProgressBarItem1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ProgressBarItem1.Location = New System.Drawing.Point(3, 384)
        Me.ProgressBarItem1.Name = "ProgressBarItem1"
        Me.ProgressBarItem1.Size = New System.Drawing.Size(203, 23)
        Me.ProgressBarItem1.TabIndex = 14
        Me.ProgressBarItem1.Text = "ProgressBarX1"
        Me.ProgressBarItem1.Visible = False
        '
        'btnDelete
        '
        Me.btnDelete.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnDelete.Image = My.Resources.Resources.GrayDelete2
        Me.btnDelete.ImagePosition = DevComponents.DotNetBar.eImagePosition.Right
        Me.btnDelete.Location = New System.Drawing.Point(553, 114)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(183, 29)
        Me.btnDelete.TabIndex = 1
        Me.btnDelete.Text = "حذف ارتباط چک و فاکتور"
        '
        'PanelEx2
        '
        Me.PanelEx2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx2.Controls.Add(Me.btnSelectChequeRecH)
        Me.PanelEx2.Controls.Add(Me.btnNewChequeRecH)
        Me.PanelEx2.Controls.Add(Me.btnNewChequePayH)
        Me.PanelEx2.Location = New System.Drawing.Point(307, 3)
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Size = New System.Drawing.Size(429, 40)
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        Me.PanelEx2.TabIndex = 0
        '
        'btnSelectChequeRecH
        '
        Me.btnSelectChequeRecH.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSelectChequeRecH.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnSelectChequeRecH.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.btnSelectChequeRecH.ImagePosition = DevComponents.DotNetBar.eImagePosition.Right
        Me.btnSelectChequeRecH.Location = New System.Drawing.Point(4, 4)
        Me.btnSelectChequeRecH.Name = "btnSelectChequeRecH"
        Me.btnSelectChequeRecH.Size = New System.Drawing.Size(162, 32)
        Me.btnSelectChequeRecH.TabIndex = 2
        Me.btnSelectChequeRecH.Text = "خرج کردن چکهای دریافتی"
        '
        'btnNewChequeRecH
        '
        Me.btnNewChequeRecH.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnNewChequeRecH.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnNewChequeRecH.ImagePosition = DevComponents.DotNetBar.eImagePosition.Right
        Me.btnNewChequeRecH.Location = New System.Drawing.Point(168, 4)
        Me.btnNewChequeRecH.Name = "btnNewChequeRecH"
        Me.btnNewChequeRecH.Size = New System.Drawing.Size(128, 32)
        Me.btnNewChequeRecH.TabIndex = 1
        Me.btnNewChequeRecH.Text = "دریافت چک"
        '
        'btnNewChequePayH
        '
        Me.btnNewChequePayH.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnNewChequePayH.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnNewChequePayH.ImagePosition = DevComponents.DotNetBar.eImagePosition.Right
        Me.btnNewChequePayH.Location = New System.Drawing.Point(298, 4)
        Me.btnNewChequePayH.Name = "btnNewChequePayH"
        Me.btnNewChequePayH.Size = New System.Drawing.Size(128, 32)
        Me.btnNewChequePayH.TabIndex = 0
        Me.btnNewChequePayH.Text = "پرداخت چک"
        '
        'PanelEx1
        '
        Me.PanelEx1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.LabelX3)
        Me.PanelEx1.Controls.Add(Me.txtSumChequesPrice)
        Me.PanelEx1.Controls.Add(Me.LabelX2)
        Me.PanelEx1.Controls.Add(Me.txtSumCardReaderPrice)
        Me.PanelEx1.Controls.Add(Me.PanelEx3)
        Me.PanelEx1.Controls.Add(Me.txtSettlePrice)
        Me.PanelEx1.Controls.Add(Me.txtPayablePrice)
        Me.PanelEx1.Controls.Add(Me.LabelX1)
        Me.PanelEx1.Controls.Add(Me.LabelX16)
        Me.PanelEx1.Controls.Add(Me.txtRemainder)
        Me.PanelEx1.Controls.Add(Me.LabelX4)
        Me.PanelEx1.Location = New System.Drawing.Point(3, 3)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(302, 142)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 12
        '
        'LabelX3
        '
        Me.LabelX3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX3.Location = New System.Drawing.Point(164, 79)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(129, 23)
        Me.LabelX3.TabIndex = 18
        Me.LabelX3.Text = "جمع مبالغ چکها"
        '
        'txtSumChequesPrice
        '
        Me.txtSumChequesPrice.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSumChequesPrice.BackColor = System.Drawing.SystemColors.Info
        '
        '
        '
        Me.txtSumChequesPrice.Border.Class = "TextBoxBorder"
        Me.txtSumChequesPrice.FocusHighlightEnabled = True
        Me.txtSumChequesPrice.Location = New System.Drawing.Point(3, 79)
        Me.txtSumChequesPrice.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSumChequesPrice.Name = "txtSumChequesPrice"
        Me.txtSumChequesPrice.ReadOnly = True
        Me.txtSumChequesPrice.Size = New System.Drawing.Size(155, 23)
        Me.txtSumChequesPrice.TabIndex = 16
        Me.txtSumChequesPrice.TabStop = False
        Me.txtSumChequesPrice.Text = "0"
        Me.txtSumChequesPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX2.Location = New System.Drawing.Point(164, 54)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(129, 23)
        Me.LabelX2.TabIndex = 17
        Me.LabelX2.Text = "جمع مبالغ کارتخوان"
        '
        'txtSumCardReaderPrice
        '
        Me.txtSumCardReaderPrice.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSumCardReaderPrice.BackColor = System.Drawing.SystemColors.Info
        '
        '
        '
        Me.txtSumCardReaderPrice.Border.Class = "TextBoxBorder"
        Me.txtSumCardReaderPrice.FocusHighlightEnabled = True
        Me.txtSumCardReaderPrice.Location = New System.Drawing.Point(3, 54)
        Me.txtSumCardReaderPrice.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSumCardReaderPrice.Name = "txtSumCardReaderPrice"
        Me.txtSumCardReaderPrice.ReadOnly = True
        Me.txtSumCardReaderPrice.Size = New System.Drawing.Size(155, 23)
        Me.txtSumCardReaderPrice.TabIndex = 15
        Me.txtSumCardReaderPrice.TabStop = False
        Me.txtSumCardReaderPrice.Text = "0"
        Me.txtSumCardReaderPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PanelEx3
        '
        Me.PanelEx3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx3.Location = New System.Drawing.Point(3, 107)
        Me.PanelEx3.Name = "PanelEx3"
        Me.PanelEx3.Size = New System.Drawing.Size(282, 3)
        Me.PanelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx3.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx3.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx3.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx3.Style.GradientAngle = 90
        Me.PanelEx3.TabIndex = 8
        '
        'txtSettlePrice
        '
        Me.txtSettlePrice.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSettlePrice.BackColor = System.Drawing.SystemColors.Info
        '
        '
        '
        Me.txtSettlePrice.Border.Class = "TextBoxBorder"
        Me.txtSettlePrice.FocusHighlightEnabled = True
        Me.txtSettlePrice.Location = New System.Drawing.Point(3, 29)
        Me.txtSettlePrice.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSettlePrice.Name = "txtSettlePrice"
        Me.txtSettlePrice.ReadOnly = True
        Me.txtSettlePrice.Size = New System.Drawing.Size(155, 23)
        Me.txtSettlePrice.TabIndex = 7
        Me.txtSettlePrice.TabStop = False
        Me.txtSettlePrice.Text = "0"
        Me.txtSettlePrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPayablePrice
        '
        Me.txtPayablePrice.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPayablePrice.BackColor = System.Drawing.SystemColors.Info
        '
        '
        '
        Me.txtPayablePrice.Border.Class = "TextBoxBorder"
        Me.txtPayablePrice.FocusHighlightEnabled = True
        Me.txtPayablePrice.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtPayablePrice.Location = New System.Drawing.Point(3, 4)
        Me.txtPayablePrice.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPayablePrice.Name = "txtPayablePrice"
        Me.txtPayablePrice.ReadOnly = True
        Me.txtPayablePrice.Size = New System.Drawing.Size(155, 23)
        Me.txtPayablePrice.TabIndex = 1
        Me.txtPayablePrice.TabStop = False
        Me.txtPayablePrice.Text = "0"
        Me.txtPayablePrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX1.Location = New System.Drawing.Point(164, 4)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(129, 23)
        Me.LabelX1.TabIndex = 0
        Me.LabelX1.Text = "مبلغ قابل پرداخت فاکتور"
        '
        'LabelX16
        '
        Me.LabelX16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX16.Location = New System.Drawing.Point(164, 29)
        Me.LabelX16.Name = "LabelX16"
        Me.LabelX16.Size = New System.Drawing.Size(129, 21)
        Me.LabelX16.TabIndex = 2
        Me.LabelX16.Text = "مبلغ تسویه نقدی"
        '
        'txtRemainder
        '
        Me.txtRemainder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRemainder.BackColor = System.Drawing.SystemColors.Info
        '
        '
        '
        Me.txtRemainder.Border.Class = "TextBoxBorder"
        Me.txtRemainder.FocusHighlightEnabled = True
        Me.txtRemainder.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtRemainder.Location = New System.Drawing.Point(3, 114)
        Me.txtRemainder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRemainder.Name = "txtRemainder"
        Me.txtRemainder.ReadOnly = True
        Me.txtRemainder.Size = New System.Drawing.Size(155, 23)
        Me.txtRemainder.TabIndex = 6
        Me.txtRemainder.TabStop = False
        Me.txtRemainder.Text = "0"
        Me.txtRemainder.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelX4
        '
        Me.LabelX4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX4.Location = New System.Drawing.Point(164, 115)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(129, 23)
        Me.LabelX4.TabIndex = 5
        Me.LabelX4.Text = "باقیمانده"
        '
        'btnExit
        '
        Me.btnExit.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnExit.Image = My.Resources.Resources.GraySave
        Me.btnExit.Location = New System.Drawing.Point(635, 384)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(101, 23)
        Me.btnExit.TabIndex = 3
        Me.btnExit.Text = "خروج"
        Me.btnExit.Tooltip = "Esc"
        '
        'FrmEditWhDocH_2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(739, 413)
        Me.Controls.Add(Me.PanelBackground)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FrmEditWhDocH_2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "تسویه فاکتور با چک - چکهای مربوط به فاکتور"
        Me.PanelBackground.ResumeLayout(False)
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx2.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelBackground As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btnExit As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtPayablePrice As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX16 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtRemainder As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents txtSettlePrice As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btnSelectChequeRecH As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnNewChequeRecH As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnNewChequePayH As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnDelete As DevComponents.DotNetBar.ButtonX
    Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
    Friend WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ProgressBarItem1 As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtSumChequesPrice As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtSumCardReaderPrice As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents btnReturntoInvoice As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnEditCheque As DevComponents.DotNetBar.ButtonX
End Class
