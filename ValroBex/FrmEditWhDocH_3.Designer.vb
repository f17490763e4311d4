<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEditWhDocH_3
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
        Dim GridEX1_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEditWhDocH_3))
        GridEX1_DesignTimeLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.PanelBackground = New DevComponents.DotNetBar.PanelEx
        Me.btnReturntoInvoice = New DevComponents.DotNetBar.ButtonX
        Me.btnDelete = New DevComponents.DotNetBar.ButtonX
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx
        Me.btnSaveAndNew = New DevComponents.DotNetBar.ButtonX
        Me.LabelX21 = New DevComponents.DotNetBar.LabelX
        Me.ucmSettlePrice = New MelriRia.ucMoney
        Me.lblSettlePrice = New DevComponents.DotNetBar.LabelX
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX
        Me.cboBankAccount = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.lblBankAccount = New DevComponents.DotNetBar.LabelX
        Me.ProgressBarItem1 = New DevComponents.DotNetBar.Controls.ProgressBarX
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX
        Me.txtSumChequesPrice = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX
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
        Me.PanelEx2.SuspendLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelBackground
        '
        Me.PanelBackground.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelBackground.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelBackground.Controls.Add(Me.btnReturntoInvoice)
        Me.PanelBackground.Controls.Add(Me.btnDelete)
        Me.PanelBackground.Controls.Add(Me.PanelEx2)
        Me.PanelBackground.Controls.Add(Me.ProgressBarItem1)
        Me.PanelBackground.Controls.Add(Me.GridEX1)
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
        'btnReturntoInvoice
        '
        Me.btnReturntoInvoice.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnReturntoInvoice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReturntoInvoice.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnReturntoInvoice.Image = My.Resources.Resources.GrayArrowBottomLeft16
        Me.btnReturntoInvoice.Location = New System.Drawing.Point(505, 384)
        Me.btnReturntoInvoice.Name = "btnReturntoInvoice"
        Me.btnReturntoInvoice.Size = New System.Drawing.Size(128, 23)
        Me.btnReturntoInvoice.TabIndex = 20
        Me.btnReturntoInvoice.Text = "بازگشت به فاکتور"
        Me.btnReturntoInvoice.Tooltip = "F5"
        '
        'btnDelete
        '
        Me.btnDelete.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnDelete.Image = My.Resources.Resources.GrayDelete2
        Me.btnDelete.ImagePosition = DevComponents.DotNetBar.eImagePosition.Right
        Me.btnDelete.Location = New System.Drawing.Point(568, 114)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(168, 27)
        Me.btnDelete.TabIndex = 1
        Me.btnDelete.TabStop = False
        Me.btnDelete.Text = "حذف موارد انتخاب شده"
        '
        'PanelEx2
        '
        Me.PanelEx2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx2.Controls.Add(Me.btnSaveAndNew)
        Me.PanelEx2.Controls.Add(Me.LabelX21)
        Me.PanelEx2.Controls.Add(Me.ucmSettlePrice)
        Me.PanelEx2.Controls.Add(Me.lblSettlePrice)
        Me.PanelEx2.Controls.Add(Me.LabelX5)
        Me.PanelEx2.Controls.Add(Me.cboBankAccount)
        Me.PanelEx2.Controls.Add(Me.lblBankAccount)
        Me.PanelEx2.Location = New System.Drawing.Point(307, 3)
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Size = New System.Drawing.Size(429, 55)
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        Me.PanelEx2.TabIndex = 0
        '
        'btnSaveAndNew
        '
        Me.btnSaveAndNew.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSaveAndNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndNew.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnSaveAndNew.Image = My.Resources.Resources.GraySave
        Me.btnSaveAndNew.Location = New System.Drawing.Point(4, 29)
        Me.btnSaveAndNew.Name = "btnSaveAndNew"
        Me.btnSaveAndNew.Size = New System.Drawing.Size(101, 23)
        Me.btnSaveAndNew.TabIndex = 4
        Me.btnSaveAndNew.Text = "ثبت "
        Me.btnSaveAndNew.Tooltip = "F2"
        '
        'LabelX21
        '
        Me.LabelX21.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX21.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX21.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX21.Location = New System.Drawing.Point(277, 29)
        Me.LabelX21.Name = "LabelX21"
        Me.LabelX21.Size = New System.Drawing.Size(12, 23)
        Me.LabelX21.TabIndex = 14
        Me.LabelX21.Text = "*"
        Me.LabelX21.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'ucmSettlePrice
        '
        Me.ucmSettlePrice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucmSettlePrice.BackColor = System.Drawing.Color.Transparent
        Me.ucmSettlePrice.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucmSettlePrice.Location = New System.Drawing.Point(111, 29)
        Me.ucmSettlePrice.LostFocusAfterSelect = True
        Me.ucmSettlePrice.Name = "ucmSettlePrice"
        Me.ucmSettlePrice.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucmSettlePrice.Size = New System.Drawing.Size(160, 21)
        Me.ucmSettlePrice.TabIndex = 3
        Me.ucmSettlePrice.txtMoneyBackColor = System.Drawing.SystemColors.Window
        Me.ucmSettlePrice.txtMoneyReadOnly = False
        Me.ucmSettlePrice.txtMoneyTabStop = True
        Me.ucmSettlePrice.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblSettlePrice
        '
        Me.lblSettlePrice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSettlePrice.Location = New System.Drawing.Point(295, 29)
        Me.lblSettlePrice.Name = "lblSettlePrice"
        Me.lblSettlePrice.Size = New System.Drawing.Size(129, 21)
        Me.lblSettlePrice.TabIndex = 2
        Me.lblSettlePrice.Text = "مبلغ دریافتی"
        '
        'LabelX5
        '
        Me.LabelX5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX5.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX5.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX5.Location = New System.Drawing.Point(277, 4)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(12, 23)
        Me.LabelX5.TabIndex = 11
        Me.LabelX5.Text = "*"
        Me.LabelX5.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'cboBankAccount
        '
        Me.cboBankAccount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboBankAccount.DisplayMember = "Text"
        Me.cboBankAccount.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboBankAccount.ItemHeight = 17
        Me.cboBankAccount.Location = New System.Drawing.Point(4, 4)
        Me.cboBankAccount.Name = "cboBankAccount"
        Me.cboBankAccount.Size = New System.Drawing.Size(267, 23)
        Me.cboBankAccount.TabIndex = 1
        '
        'lblBankAccount
        '
        Me.lblBankAccount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBankAccount.Location = New System.Drawing.Point(295, 4)
        Me.lblBankAccount.Name = "lblBankAccount"
        Me.lblBankAccount.Size = New System.Drawing.Size(129, 23)
        Me.lblBankAccount.TabIndex = 0
        Me.lblBankAccount.Text = "حساب بانکی کارتخوان"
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
        'GridEX1
        '
        Me.GridEX1.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.GridEX1.AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridEX1.BuiltInTextsData = resources.GetString("GridEX1.BuiltInTextsData")
        Me.GridEX1.CellToolTip = Janus.Windows.GridEX.CellToolTip.Show
        GridEX1_DesignTimeLayout.LayoutString = resources.GetString("GridEX1_DesignTimeLayout.LayoutString")
        Me.GridEX1.DesignTimeLayout = GridEX1_DesignTimeLayout
        Me.GridEX1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GridEX1.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX1.GroupByBoxVisible = False
        Me.GridEX1.GroupMode = Janus.Windows.GridEX.GroupMode.Collapsed
        Me.GridEX1.GroupTotals = Janus.Windows.GridEX.GroupTotals.BottomAndInGroupHeader
        Me.GridEX1.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX1.Location = New System.Drawing.Point(3, 143)
        Me.GridEX1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.RecordNavigator = True
        Me.GridEX1.RowHeaderContent = Janus.Windows.GridEX.RowHeaderContent.CurrentRowPositionIndicator
        Me.GridEX1.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX1.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.GridEX1.Size = New System.Drawing.Size(733, 238)
        Me.GridEX1.TabIndex = 2
        Me.GridEX1.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextControl
        Me.GridEX1.TotalRow = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX1.TotalRowFormatStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GridEX1.TotalRowFormatStyle.FontBold = Janus.Windows.GridEX.TriState.[False]
        Me.GridEX1.TotalRowPosition = Janus.Windows.GridEX.TotalRowPosition.BottomFixed
        Me.GridEX1.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'PanelEx1
        '
        Me.PanelEx1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.LabelX3)
        Me.PanelEx1.Controls.Add(Me.txtSumChequesPrice)
        Me.PanelEx1.Controls.Add(Me.LabelX7)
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
        Me.PanelEx1.Size = New System.Drawing.Size(302, 138)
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
        Me.LabelX3.TabIndex = 22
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
        Me.txtSumChequesPrice.TabIndex = 20
        Me.txtSumChequesPrice.TabStop = False
        Me.txtSumChequesPrice.Text = "0"
        Me.txtSumChequesPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelX7
        '
        Me.LabelX7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX7.Location = New System.Drawing.Point(164, 54)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(129, 23)
        Me.LabelX7.TabIndex = 21
        Me.LabelX7.Text = "جمع مبالغ کارتخوان"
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
        Me.txtSumCardReaderPrice.TabIndex = 19
        Me.txtSumCardReaderPrice.TabStop = False
        Me.txtSumCardReaderPrice.Text = "0"
        Me.txtSumCardReaderPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PanelEx3
        '
        Me.PanelEx3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx3.Location = New System.Drawing.Point(4, 105)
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
        Me.txtSettlePrice.TabIndex = 3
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
        Me.LabelX1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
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
        Me.txtRemainder.Location = New System.Drawing.Point(3, 111)
        Me.txtRemainder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRemainder.Name = "txtRemainder"
        Me.txtRemainder.ReadOnly = True
        Me.txtRemainder.Size = New System.Drawing.Size(155, 23)
        Me.txtRemainder.TabIndex = 5
        Me.txtRemainder.TabStop = False
        Me.txtRemainder.Text = "0"
        Me.txtRemainder.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelX4
        '
        Me.LabelX4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX4.Location = New System.Drawing.Point(164, 111)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(129, 23)
        Me.LabelX4.TabIndex = 4
        Me.LabelX4.Text = "باقیمانده"
        '
        'btnExit
        '
        Me.btnExit.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnExit.Image = My.Resources.Resources.GrayArrowLeft16
        Me.btnExit.Location = New System.Drawing.Point(635, 384)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(101, 23)
        Me.btnExit.TabIndex = 3
        Me.btnExit.Text = "خروج"
        Me.btnExit.Tooltip = "Esc"
        '
        'FrmEditWhDocH_3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(739, 413)
        Me.Controls.Add(Me.PanelBackground)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FrmEditWhDocH_3"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "تسویه فاکتور با دستگاه کارتخوان"
        Me.PanelBackground.ResumeLayout(False)
        Me.PanelEx2.ResumeLayout(False)
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
    Friend WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ProgressBarItem1 As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cboBankAccount As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents lblBankAccount As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX21 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ucmSettlePrice As MelriRia.ucMoney
    Friend WithEvents lblSettlePrice As DevComponents.DotNetBar.LabelX
    Friend WithEvents btnSaveAndNew As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnDelete As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtSumChequesPrice As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtSumCardReaderPrice As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents btnReturntoInvoice As DevComponents.DotNetBar.ButtonX

End Class
