<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEditWhDocH_1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEditWhDocH_1))
        Me.PanelBackground = New DevComponents.DotNetBar.PanelEx()
        Me.btnReturntoInvoice = New DevComponents.DotNetBar.ButtonX()
        Me.ReflectionImage1 = New DevComponents.DotNetBar.Controls.ReflectionImage()
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.txtSumChequesPrice = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.txtSumCardReaderPrice = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.cboCoffer = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.txtRemainder = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX21 = New DevComponents.DotNetBar.LabelX()
        Me.ucmSettlePrice = New MelriRia.ucMoney()
        Me.LabelX16 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.txtPayablePrice = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.btnSaveAndClose = New DevComponents.DotNetBar.ButtonX()
        Me.btnExit = New DevComponents.DotNetBar.ButtonX()
        Me.PanelBackground.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelBackground
        '
        Me.PanelBackground.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelBackground.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelBackground.Controls.Add(Me.btnReturntoInvoice)
        Me.PanelBackground.Controls.Add(Me.ReflectionImage1)
        Me.PanelBackground.Controls.Add(Me.PanelEx3)
        Me.PanelBackground.Controls.Add(Me.LabelX3)
        Me.PanelBackground.Controls.Add(Me.txtSumChequesPrice)
        Me.PanelBackground.Controls.Add(Me.LabelX2)
        Me.PanelBackground.Controls.Add(Me.txtSumCardReaderPrice)
        Me.PanelBackground.Controls.Add(Me.LabelX5)
        Me.PanelBackground.Controls.Add(Me.cboCoffer)
        Me.PanelBackground.Controls.Add(Me.LabelX6)
        Me.PanelBackground.Controls.Add(Me.LabelX4)
        Me.PanelBackground.Controls.Add(Me.txtRemainder)
        Me.PanelBackground.Controls.Add(Me.LabelX21)
        Me.PanelBackground.Controls.Add(Me.ucmSettlePrice)
        Me.PanelBackground.Controls.Add(Me.LabelX16)
        Me.PanelBackground.Controls.Add(Me.LabelX1)
        Me.PanelBackground.Controls.Add(Me.txtPayablePrice)
        Me.PanelBackground.Controls.Add(Me.btnSaveAndClose)
        Me.PanelBackground.Controls.Add(Me.btnExit)
        Me.PanelBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBackground.Location = New System.Drawing.Point(0, 0)
        Me.PanelBackground.Name = "PanelBackground"
        Me.PanelBackground.Size = New System.Drawing.Size(540, 214)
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
        Me.btnReturntoInvoice.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnReturntoInvoice.Image = My.Resources.Resources.GrayArrowBottomLeft16
        Me.btnReturntoInvoice.Location = New System.Drawing.Point(400, 180)
        Me.btnReturntoInvoice.Name = "btnReturntoInvoice"
        Me.btnReturntoInvoice.Size = New System.Drawing.Size(128, 23)
        Me.btnReturntoInvoice.TabIndex = 18
        Me.btnReturntoInvoice.Text = "بازگشت به فاکتور"
        Me.btnReturntoInvoice.Tooltip = "F5"
        '
        'ReflectionImage1
        '
        Me.ReflectionImage1.Image = My.Resources.Resources.cashbox
        Me.ReflectionImage1.Location = New System.Drawing.Point(4, 3)
        Me.ReflectionImage1.Name = "ReflectionImage1"
        Me.ReflectionImage1.Size = New System.Drawing.Size(129, 190)
        Me.ReflectionImage1.TabIndex = 17
        '
        'PanelEx3
        '
        Me.PanelEx3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx3.Location = New System.Drawing.Point(139, 139)
        Me.PanelEx3.Name = "PanelEx3"
        Me.PanelEx3.Size = New System.Drawing.Size(388, 3)
        Me.PanelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx3.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx3.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx3.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx3.Style.GradientAngle = 90
        Me.PanelEx3.TabIndex = 16
        '
        'LabelX3
        '
        Me.LabelX3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX3.Location = New System.Drawing.Point(399, 109)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(129, 23)
        Me.LabelX3.TabIndex = 14
        Me.LabelX3.Text = "جمع مبالغ چکها"
        '
        'txtSumChequesPrice
        '
        Me.txtSumChequesPrice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSumChequesPrice.BackColor = System.Drawing.SystemColors.Info
        '
        '
        '
        Me.txtSumChequesPrice.Border.Class = "TextBoxBorder"
        Me.txtSumChequesPrice.FocusHighlightEnabled = True
        Me.txtSumChequesPrice.Location = New System.Drawing.Point(139, 109)
        Me.txtSumChequesPrice.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSumChequesPrice.Name = "txtSumChequesPrice"
        Me.txtSumChequesPrice.ReadOnly = True
        Me.txtSumChequesPrice.Size = New System.Drawing.Size(236, 23)
        Me.txtSumChequesPrice.TabIndex = 4
        Me.txtSumChequesPrice.TabStop = False
        Me.txtSumChequesPrice.Text = "0"
        Me.txtSumChequesPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX2.Location = New System.Drawing.Point(399, 85)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(129, 23)
        Me.LabelX2.TabIndex = 12
        Me.LabelX2.Text = "جمع مبالغ کارتخوان"
        '
        'txtSumCardReaderPrice
        '
        Me.txtSumCardReaderPrice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSumCardReaderPrice.BackColor = System.Drawing.SystemColors.Info
        '
        '
        '
        Me.txtSumCardReaderPrice.Border.Class = "TextBoxBorder"
        Me.txtSumCardReaderPrice.FocusHighlightEnabled = True
        Me.txtSumCardReaderPrice.Location = New System.Drawing.Point(139, 85)
        Me.txtSumCardReaderPrice.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSumCardReaderPrice.Name = "txtSumCardReaderPrice"
        Me.txtSumCardReaderPrice.ReadOnly = True
        Me.txtSumCardReaderPrice.Size = New System.Drawing.Size(236, 23)
        Me.txtSumCardReaderPrice.TabIndex = 3
        Me.txtSumCardReaderPrice.TabStop = False
        Me.txtSumCardReaderPrice.Text = "0"
        Me.txtSumCardReaderPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelX5
        '
        Me.LabelX5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX5.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX5.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX5.Location = New System.Drawing.Point(381, 12)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(12, 23)
        Me.LabelX5.TabIndex = 8
        Me.LabelX5.Text = "*"
        Me.LabelX5.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'cboCoffer
        '
        Me.cboCoffer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCoffer.DisplayMember = "Text"
        Me.cboCoffer.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboCoffer.ItemHeight = 17
        Me.cboCoffer.Location = New System.Drawing.Point(139, 12)
        Me.cboCoffer.Name = "cboCoffer"
        Me.cboCoffer.Size = New System.Drawing.Size(236, 23)
        Me.cboCoffer.TabIndex = 0
        '
        'LabelX6
        '
        Me.LabelX6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX6.Location = New System.Drawing.Point(399, 12)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(129, 23)
        Me.LabelX6.TabIndex = 0
        Me.LabelX6.Text = "صندوق"
        '
        'LabelX4
        '
        Me.LabelX4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX4.Location = New System.Drawing.Point(399, 150)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(129, 23)
        Me.LabelX4.TabIndex = 5
        Me.LabelX4.Text = "باقیمانده"
        '
        'txtRemainder
        '
        Me.txtRemainder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRemainder.BackColor = System.Drawing.SystemColors.Info
        '
        '
        '
        Me.txtRemainder.Border.Class = "TextBoxBorder"
        Me.txtRemainder.FocusHighlightEnabled = True
        Me.txtRemainder.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtRemainder.Location = New System.Drawing.Point(139, 150)
        Me.txtRemainder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRemainder.Name = "txtRemainder"
        Me.txtRemainder.ReadOnly = True
        Me.txtRemainder.Size = New System.Drawing.Size(236, 23)
        Me.txtRemainder.TabIndex = 5
        Me.txtRemainder.TabStop = False
        Me.txtRemainder.Text = "0"
        Me.txtRemainder.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelX21
        '
        Me.LabelX21.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX21.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX21.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX21.Location = New System.Drawing.Point(381, 62)
        Me.LabelX21.Name = "LabelX21"
        Me.LabelX21.Size = New System.Drawing.Size(12, 23)
        Me.LabelX21.TabIndex = 3
        Me.LabelX21.Text = "*"
        Me.LabelX21.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'ucmSettlePrice
        '
        Me.ucmSettlePrice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucmSettlePrice.BackColor = System.Drawing.Color.Transparent
        Me.ucmSettlePrice.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucmSettlePrice.Location = New System.Drawing.Point(139, 62)
        Me.ucmSettlePrice.LostFocusAfterSelect = True
        Me.ucmSettlePrice.Name = "ucmSettlePrice"
        Me.ucmSettlePrice.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucmSettlePrice.Size = New System.Drawing.Size(236, 21)
        Me.ucmSettlePrice.TabIndex = 2
        Me.ucmSettlePrice.txtMoneyBackColor = System.Drawing.SystemColors.Window
        Me.ucmSettlePrice.txtMoneyReadOnly = False
        Me.ucmSettlePrice.txtMoneyTabStop = True
        Me.ucmSettlePrice.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'LabelX16
        '
        Me.LabelX16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX16.Location = New System.Drawing.Point(399, 62)
        Me.LabelX16.Name = "LabelX16"
        Me.LabelX16.Size = New System.Drawing.Size(129, 21)
        Me.LabelX16.TabIndex = 2
        Me.LabelX16.Text = "مبلغ تسویه نقدی"
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX1.Location = New System.Drawing.Point(399, 37)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(129, 23)
        Me.LabelX1.TabIndex = 0
        Me.LabelX1.Text = "مبلغ قابل پرداخت فاکتور"
        '
        'txtPayablePrice
        '
        Me.txtPayablePrice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPayablePrice.BackColor = System.Drawing.SystemColors.Info
        '
        '
        '
        Me.txtPayablePrice.Border.Class = "TextBoxBorder"
        Me.txtPayablePrice.FocusHighlightEnabled = True
        Me.txtPayablePrice.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.txtPayablePrice.Location = New System.Drawing.Point(139, 37)
        Me.txtPayablePrice.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPayablePrice.Name = "txtPayablePrice"
        Me.txtPayablePrice.ReadOnly = True
        Me.txtPayablePrice.Size = New System.Drawing.Size(236, 23)
        Me.txtPayablePrice.TabIndex = 1
        Me.txtPayablePrice.TabStop = False
        Me.txtPayablePrice.Text = "0"
        Me.txtPayablePrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnSaveAndClose
        '
        Me.btnSaveAndClose.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSaveAndClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndClose.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnSaveAndClose.Image = My.Resources.Resources.GraySave
        Me.btnSaveAndClose.Location = New System.Drawing.Point(274, 180)
        Me.btnSaveAndClose.Name = "btnSaveAndClose"
        Me.btnSaveAndClose.Size = New System.Drawing.Size(101, 23)
        Me.btnSaveAndClose.TabIndex = 6
        Me.btnSaveAndClose.Text = "ثبت و خروج"
        Me.btnSaveAndClose.Tooltip = "F3"
        '
        'btnExit
        '
        Me.btnExit.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnExit.Image = My.Resources.Resources.GrayArrowLeft16
        Me.btnExit.Location = New System.Drawing.Point(171, 180)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(101, 23)
        Me.btnExit.TabIndex = 7
        Me.btnExit.Text = "خروج"
        Me.btnExit.Tooltip = "Esc"
        '
        'FrmEditWhDocH_1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(540, 214)
        Me.Controls.Add(Me.PanelBackground)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FrmEditWhDocH_1"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "تسویه فاکتور بصورت نقدی"
        Me.PanelBackground.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelBackground As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btnSaveAndClose As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnExit As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtPayablePrice As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX21 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ucmSettlePrice As MelriRia.ucMoney
    Friend WithEvents LabelX16 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtRemainder As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cboCoffer As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtSumChequesPrice As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtSumCardReaderPrice As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ReflectionImage1 As DevComponents.DotNetBar.Controls.ReflectionImage
    Friend WithEvents btnReturntoInvoice As DevComponents.DotNetBar.ButtonX
End Class
