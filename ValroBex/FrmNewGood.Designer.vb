<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNewGood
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmNewGood))
        Dim GridEX1_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.PanelBackground = New DevComponents.DotNetBar.PanelEx
        Me.ucmDiscountPrice = New MelriRia.ucMoney
        Me.LabelX19 = New DevComponents.DotNetBar.LabelX
        Me.LabelX18 = New DevComponents.DotNetBar.LabelX
        Me.txtOrderPoint = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.ucfTaxGroupGood = New MelriRia.ucFKSelector2
        Me.LabelX17 = New DevComponents.DotNetBar.LabelX
        Me.ucfDiscountGroupGood = New MelriRia.ucFKSelector2
        Me.LabelX22 = New DevComponents.DotNetBar.LabelX
        Me.btnImageViaWebCam = New DevComponents.DotNetBar.ButtonX
        Me.LabelX15 = New DevComponents.DotNetBar.LabelX
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX
        Me.btnGotoGrid = New DevComponents.DotNetBar.ButtonX
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX
        Me.UcGoodCaterorySelector1 = New ucGoodCaterorySelector
        Me.ucfDefault_MeasureUnit_ID = New MelriRia.ucFKSelector2
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX
        Me.ucfMain_MeasureUnit_ID = New MelriRia.ucFKSelector2
        Me.ucmSalePrice = New MelriRia.ucMoney
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX
        Me.txtRowCode = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.ucmPurchasePrice = New MelriRia.ucMoney
        Me.LabelX16 = New DevComponents.DotNetBar.LabelX
        Me.btnRemovePicture = New DevComponents.DotNetBar.ButtonX
        Me.btnSelectPicture = New DevComponents.DotNetBar.ButtonX
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX
        Me.txtRowNameEN = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.txtRowNameAlias = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.txtRowName = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX
        Me.chkIsActive = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.btnSaveAndClose = New DevComponents.DotNetBar.ButtonX
        Me.btnExit = New DevComponents.DotNetBar.ButtonX
        Me.btnSaveAndNew = New DevComponents.DotNetBar.ButtonX
        Me.txtRowDesc = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX
        Me.PanelBackground.SuspendLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelBackground
        '
        Me.PanelBackground.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelBackground.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelBackground.Controls.Add(Me.ucmDiscountPrice)
        Me.PanelBackground.Controls.Add(Me.LabelX19)
        Me.PanelBackground.Controls.Add(Me.LabelX18)
        Me.PanelBackground.Controls.Add(Me.txtOrderPoint)
        Me.PanelBackground.Controls.Add(Me.ucfTaxGroupGood)
        Me.PanelBackground.Controls.Add(Me.LabelX17)
        Me.PanelBackground.Controls.Add(Me.ucfDiscountGroupGood)
        Me.PanelBackground.Controls.Add(Me.LabelX22)
        Me.PanelBackground.Controls.Add(Me.btnImageViaWebCam)
        Me.PanelBackground.Controls.Add(Me.LabelX15)
        Me.PanelBackground.Controls.Add(Me.LabelX14)
        Me.PanelBackground.Controls.Add(Me.LabelX12)
        Me.PanelBackground.Controls.Add(Me.LabelX11)
        Me.PanelBackground.Controls.Add(Me.LabelX10)
        Me.PanelBackground.Controls.Add(Me.LabelX9)
        Me.PanelBackground.Controls.Add(Me.btnGotoGrid)
        Me.PanelBackground.Controls.Add(Me.GridEX1)
        Me.PanelBackground.Controls.Add(Me.UcGoodCaterorySelector1)
        Me.PanelBackground.Controls.Add(Me.ucfDefault_MeasureUnit_ID)
        Me.PanelBackground.Controls.Add(Me.LabelX6)
        Me.PanelBackground.Controls.Add(Me.ucfMain_MeasureUnit_ID)
        Me.PanelBackground.Controls.Add(Me.ucmSalePrice)
        Me.PanelBackground.Controls.Add(Me.LabelX4)
        Me.PanelBackground.Controls.Add(Me.txtRowCode)
        Me.PanelBackground.Controls.Add(Me.ucmPurchasePrice)
        Me.PanelBackground.Controls.Add(Me.LabelX16)
        Me.PanelBackground.Controls.Add(Me.btnRemovePicture)
        Me.PanelBackground.Controls.Add(Me.btnSelectPicture)
        Me.PanelBackground.Controls.Add(Me.PictureBox1)
        Me.PanelBackground.Controls.Add(Me.LabelX13)
        Me.PanelBackground.Controls.Add(Me.LabelX3)
        Me.PanelBackground.Controls.Add(Me.LabelX7)
        Me.PanelBackground.Controls.Add(Me.LabelX8)
        Me.PanelBackground.Controls.Add(Me.LabelX1)
        Me.PanelBackground.Controls.Add(Me.txtRowNameEN)
        Me.PanelBackground.Controls.Add(Me.txtRowNameAlias)
        Me.PanelBackground.Controls.Add(Me.txtRowName)
        Me.PanelBackground.Controls.Add(Me.LabelX5)
        Me.PanelBackground.Controls.Add(Me.chkIsActive)
        Me.PanelBackground.Controls.Add(Me.btnSaveAndClose)
        Me.PanelBackground.Controls.Add(Me.btnExit)
        Me.PanelBackground.Controls.Add(Me.btnSaveAndNew)
        Me.PanelBackground.Controls.Add(Me.txtRowDesc)
        Me.PanelBackground.Controls.Add(Me.LabelX2)
        Me.PanelBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBackground.Location = New System.Drawing.Point(0, 0)
        Me.PanelBackground.Name = "PanelBackground"
        Me.PanelBackground.Size = New System.Drawing.Size(683, 574)
        Me.PanelBackground.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelBackground.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelBackground.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelBackground.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelBackground.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelBackground.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelBackground.Style.GradientAngle = 90
        Me.PanelBackground.TabIndex = 0
        '
        'ucmDiscountPrice
        '
        Me.ucmDiscountPrice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucmDiscountPrice.BackColor = System.Drawing.Color.Transparent
        Me.ucmDiscountPrice.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucmDiscountPrice.Location = New System.Drawing.Point(329, 386)
        Me.ucmDiscountPrice.LostFocusAfterSelect = True
        Me.ucmDiscountPrice.Name = "ucmDiscountPrice"
        Me.ucmDiscountPrice.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucmDiscountPrice.Size = New System.Drawing.Size(173, 21)
        Me.ucmDiscountPrice.TabIndex = 14
        Me.ucmDiscountPrice.TabStop = False
        Me.ucmDiscountPrice.txtMoneyBackColor = System.Drawing.SystemColors.Window
        Me.ucmDiscountPrice.txtMoneyReadOnly = False
        Me.ucmDiscountPrice.txtMoneyTabStop = True
        Me.ucmDiscountPrice.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'LabelX19
        '
        Me.LabelX19.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX19.Location = New System.Drawing.Point(525, 386)
        Me.LabelX19.Name = "LabelX19"
        Me.LabelX19.Size = New System.Drawing.Size(152, 21)
        Me.LabelX19.TabIndex = 53
        Me.LabelX19.Text = "تخفیف مبلغی"
        '
        'LabelX18
        '
        Me.LabelX18.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX18.Location = New System.Drawing.Point(525, 356)
        Me.LabelX18.Name = "LabelX18"
        Me.LabelX18.Size = New System.Drawing.Size(152, 23)
        Me.LabelX18.TabIndex = 51
        Me.LabelX18.Text = "نقطه سفارش خرید"
        '
        'txtOrderPoint
        '
        Me.txtOrderPoint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtOrderPoint.Border.Class = "TextBoxBorder"
        Me.txtOrderPoint.FocusHighlightEnabled = True
        Me.txtOrderPoint.Location = New System.Drawing.Point(329, 356)
        Me.txtOrderPoint.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtOrderPoint.Name = "txtOrderPoint"
        Me.txtOrderPoint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOrderPoint.Size = New System.Drawing.Size(173, 23)
        Me.txtOrderPoint.TabIndex = 13
        Me.txtOrderPoint.TabStop = False
        '
        'ucfTaxGroupGood
        '
        Me.ucfTaxGroupGood.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucfTaxGroupGood.BackColor = System.Drawing.Color.Transparent
        Me.ucfTaxGroupGood.ButtonEnabled = True
        Me.ucfTaxGroupGood.ConnectionString = ""
        Me.ucfTaxGroupGood.CurrentLanguage = MelriRia.Enums.Language.Farsi
        Me.ucfTaxGroupGood.FieldDesc = "RowName"
        Me.ucfTaxGroupGood.FieldDescCaption = "نام گروه مالیات"
        Me.ucfTaxGroupGood.FieldId = "RowID"
        Me.ucfTaxGroupGood.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucfTaxGroupGood.ID = -1
        Me.ucfTaxGroupGood.Location = New System.Drawing.Point(195, 328)
        Me.ucfTaxGroupGood.LostFocusAfterSelect = True
        Me.ucfTaxGroupGood.Name = "ucfTaxGroupGood"
        Me.ucfTaxGroupGood.OrderByField = "RowID"
        Me.ucfTaxGroupGood.OrderByMode = MelriRia.ucFKSelector2.OrderByClause.forID
        Me.ucfTaxGroupGood.ReturnDesc = ""
        Me.ucfTaxGroupGood.ReturnId = -1
        Me.ucfTaxGroupGood.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucfTaxGroupGood.Size = New System.Drawing.Size(307, 21)
        Me.ucfTaxGroupGood.TabIndex = 12
        Me.ucfTaxGroupGood.TableName = "TaxGroupGood"
        Me.ucfTaxGroupGood.TabStop = False
        Me.ucfTaxGroupGood.WhereClause = ""
        '
        'LabelX17
        '
        Me.LabelX17.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX17.Location = New System.Drawing.Point(508, 328)
        Me.LabelX17.Name = "LabelX17"
        Me.LabelX17.Size = New System.Drawing.Size(169, 21)
        Me.LabelX17.TabIndex = 49
        Me.LabelX17.Text = "گروه مالیات"
        '
        'ucfDiscountGroupGood
        '
        Me.ucfDiscountGroupGood.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucfDiscountGroupGood.BackColor = System.Drawing.Color.Transparent
        Me.ucfDiscountGroupGood.ButtonEnabled = True
        Me.ucfDiscountGroupGood.ConnectionString = ""
        Me.ucfDiscountGroupGood.CurrentLanguage = MelriRia.Enums.Language.Farsi
        Me.ucfDiscountGroupGood.FieldDesc = "RowName"
        Me.ucfDiscountGroupGood.FieldDescCaption = "نام گروه تخفیف"
        Me.ucfDiscountGroupGood.FieldId = "RowID"
        Me.ucfDiscountGroupGood.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucfDiscountGroupGood.ID = -1
        Me.ucfDiscountGroupGood.Location = New System.Drawing.Point(195, 301)
        Me.ucfDiscountGroupGood.LostFocusAfterSelect = True
        Me.ucfDiscountGroupGood.Name = "ucfDiscountGroupGood"
        Me.ucfDiscountGroupGood.OrderByField = "RowID"
        Me.ucfDiscountGroupGood.OrderByMode = MelriRia.ucFKSelector2.OrderByClause.forID
        Me.ucfDiscountGroupGood.ReturnDesc = ""
        Me.ucfDiscountGroupGood.ReturnId = -1
        Me.ucfDiscountGroupGood.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucfDiscountGroupGood.Size = New System.Drawing.Size(307, 21)
        Me.ucfDiscountGroupGood.TabIndex = 11
        Me.ucfDiscountGroupGood.TableName = "DiscountGroupGood"
        Me.ucfDiscountGroupGood.TabStop = False
        Me.ucfDiscountGroupGood.WhereClause = ""
        '
        'LabelX22
        '
        Me.LabelX22.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX22.Location = New System.Drawing.Point(508, 301)
        Me.LabelX22.Name = "LabelX22"
        Me.LabelX22.Size = New System.Drawing.Size(169, 21)
        Me.LabelX22.TabIndex = 47
        Me.LabelX22.Text = "گروه تخفیف"
        '
        'btnImageViaWebCam
        '
        Me.btnImageViaWebCam.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnImageViaWebCam.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btnImageViaWebCam.Image = My.Resources.Resources.GrayWebcam
        Me.btnImageViaWebCam.Location = New System.Drawing.Point(126, 236)
        Me.btnImageViaWebCam.Name = "btnImageViaWebCam"
        Me.btnImageViaWebCam.Size = New System.Drawing.Size(30, 34)
        Me.btnImageViaWebCam.TabIndex = 17
        Me.btnImageViaWebCam.TabStop = False
        Me.btnImageViaWebCam.Tooltip = "انتقال تصویر از طریق وب کم"
        '
        'LabelX15
        '
        Me.LabelX15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX15.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX15.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX15.Location = New System.Drawing.Point(507, 216)
        Me.LabelX15.Name = "LabelX15"
        Me.LabelX15.Size = New System.Drawing.Size(12, 23)
        Me.LabelX15.TabIndex = 41
        Me.LabelX15.Text = "*"
        Me.LabelX15.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX14
        '
        Me.LabelX14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX14.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX14.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX14.Location = New System.Drawing.Point(507, 189)
        Me.LabelX14.Name = "LabelX14"
        Me.LabelX14.Size = New System.Drawing.Size(12, 23)
        Me.LabelX14.TabIndex = 40
        Me.LabelX14.Text = "*"
        Me.LabelX14.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX12
        '
        Me.LabelX12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX12.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX12.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX12.Location = New System.Drawing.Point(507, 243)
        Me.LabelX12.Name = "LabelX12"
        Me.LabelX12.Size = New System.Drawing.Size(12, 23)
        Me.LabelX12.TabIndex = 39
        Me.LabelX12.Text = "*"
        Me.LabelX12.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX11
        '
        Me.LabelX11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX11.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX11.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX11.Location = New System.Drawing.Point(507, 162)
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.Size = New System.Drawing.Size(12, 23)
        Me.LabelX11.TabIndex = 38
        Me.LabelX11.Text = "*"
        Me.LabelX11.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX10
        '
        Me.LabelX10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX10.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX10.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX10.Location = New System.Drawing.Point(508, 43)
        Me.LabelX10.Name = "LabelX10"
        Me.LabelX10.Size = New System.Drawing.Size(12, 23)
        Me.LabelX10.TabIndex = 37
        Me.LabelX10.Text = "*"
        Me.LabelX10.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX9
        '
        Me.LabelX9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX9.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX9.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX9.Location = New System.Drawing.Point(507, 12)
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.Size = New System.Drawing.Size(12, 23)
        Me.LabelX9.TabIndex = 36
        Me.LabelX9.Text = "*"
        Me.LabelX9.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'btnGotoGrid
        '
        Me.btnGotoGrid.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnGotoGrid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGotoGrid.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btnGotoGrid.Image = My.Resources.Resources.GrayArrowBottomLeft16
        Me.btnGotoGrid.Location = New System.Drawing.Point(476, 12)
        Me.btnGotoGrid.Name = "btnGotoGrid"
        Me.btnGotoGrid.Size = New System.Drawing.Size(26, 23)
        Me.btnGotoGrid.TabIndex = 0
        Me.btnGotoGrid.TabStop = False
        Me.btnGotoGrid.Tooltip = "F5"
        '
        'GridEX1
        '
        Me.GridEX1.AllowColumnDrag = False
        Me.GridEX1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridEX1.AutomaticSort = False
        Me.GridEX1.BuiltInTextsData = resources.GetString("GridEX1.BuiltInTextsData")
        Me.GridEX1.CellToolTip = Janus.Windows.GridEX.CellToolTip.Show
        GridEX1_DesignTimeLayout.LayoutString = resources.GetString("GridEX1_DesignTimeLayout.LayoutString")
        Me.GridEX1.DesignTimeLayout = GridEX1_DesignTimeLayout
        Me.GridEX1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GridEX1.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX1.GroupByBoxVisible = False
        Me.GridEX1.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.GridEX1.Location = New System.Drawing.Point(9, 441)
        Me.GridEX1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.RowHeaderContent = Janus.Windows.GridEX.RowHeaderContent.Position
        Me.GridEX1.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX1.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        Me.GridEX1.Size = New System.Drawing.Size(668, 128)
        Me.GridEX1.TabIndex = 22
        Me.GridEX1.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.GridEX1.TableHeaderFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GridEX1.TableHeaderFormatStyle.FontBold = Janus.Windows.GridEX.TriState.[True]
        Me.GridEX1.TableHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX1.TotalRowFormatStyle.BackColor = System.Drawing.SystemColors.Info
        Me.GridEX1.TotalRowFormatStyle.FontBold = Janus.Windows.GridEX.TriState.[True]
        Me.GridEX1.TotalRowPosition = Janus.Windows.GridEX.TotalRowPosition.BottomFixed
        Me.GridEX1.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2007
        '
        'UcGoodCaterorySelector1
        '
        Me.UcGoodCaterorySelector1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UcGoodCaterorySelector1.BackColor = System.Drawing.Color.Transparent
        Me.UcGoodCaterorySelector1.ButtonEnabled = False
        Me.UcGoodCaterorySelector1.CanSelectAnyLevel = False
        Me.UcGoodCaterorySelector1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.UcGoodCaterorySelector1.ID = Nothing
        Me.UcGoodCaterorySelector1.IsActive = SR_Common.Enums.IsActive.Active
        Me.UcGoodCaterorySelector1.KalaGroupID = -1
        Me.UcGoodCaterorySelector1.Location = New System.Drawing.Point(195, 135)
        Me.UcGoodCaterorySelector1.Name = "UcGoodCaterorySelector1"
        Me.UcGoodCaterorySelector1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.UcGoodCaterorySelector1.Size = New System.Drawing.Size(307, 21)
        Me.UcGoodCaterorySelector1.TabIndex = 5
        Me.UcGoodCaterorySelector1.TabStop = False
        '
        'ucfDefault_MeasureUnit_ID
        '
        Me.ucfDefault_MeasureUnit_ID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucfDefault_MeasureUnit_ID.BackColor = System.Drawing.Color.Transparent
        Me.ucfDefault_MeasureUnit_ID.ButtonEnabled = True
        Me.ucfDefault_MeasureUnit_ID.ConnectionString = ""
        Me.ucfDefault_MeasureUnit_ID.CurrentLanguage = MelriRia.Enums.Language.Farsi
        Me.ucfDefault_MeasureUnit_ID.FieldDesc = "RowName"
        Me.ucfDefault_MeasureUnit_ID.FieldDescCaption = "نام واحد اندازه گیری"
        Me.ucfDefault_MeasureUnit_ID.FieldId = "RowID"
        Me.ucfDefault_MeasureUnit_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucfDefault_MeasureUnit_ID.ID = -1
        Me.ucfDefault_MeasureUnit_ID.Location = New System.Drawing.Point(195, 243)
        Me.ucfDefault_MeasureUnit_ID.LostFocusAfterSelect = True
        Me.ucfDefault_MeasureUnit_ID.Name = "ucfDefault_MeasureUnit_ID"
        Me.ucfDefault_MeasureUnit_ID.OrderByField = "RowName"
        Me.ucfDefault_MeasureUnit_ID.OrderByMode = MelriRia.ucFKSelector2.OrderByClause.forID
        Me.ucfDefault_MeasureUnit_ID.ReturnDesc = ""
        Me.ucfDefault_MeasureUnit_ID.ReturnId = -1
        Me.ucfDefault_MeasureUnit_ID.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucfDefault_MeasureUnit_ID.Size = New System.Drawing.Size(307, 21)
        Me.ucfDefault_MeasureUnit_ID.TabIndex = 9
        Me.ucfDefault_MeasureUnit_ID.TableName = "MeasureUnit"
        Me.ucfDefault_MeasureUnit_ID.WhereClause = ""
        '
        'LabelX6
        '
        Me.LabelX6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX6.Location = New System.Drawing.Point(525, 162)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(152, 21)
        Me.LabelX6.TabIndex = 11
        Me.LabelX6.Text = "کوچکترین واحد اندازه گیری"
        '
        'ucfMain_MeasureUnit_ID
        '
        Me.ucfMain_MeasureUnit_ID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucfMain_MeasureUnit_ID.BackColor = System.Drawing.Color.Transparent
        Me.ucfMain_MeasureUnit_ID.ButtonEnabled = True
        Me.ucfMain_MeasureUnit_ID.ConnectionString = ""
        Me.ucfMain_MeasureUnit_ID.CurrentLanguage = MelriRia.Enums.Language.Farsi
        Me.ucfMain_MeasureUnit_ID.FieldDesc = "RowName"
        Me.ucfMain_MeasureUnit_ID.FieldDescCaption = "نام واحد اندازه گیری"
        Me.ucfMain_MeasureUnit_ID.FieldId = "RowID"
        Me.ucfMain_MeasureUnit_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucfMain_MeasureUnit_ID.ID = -1
        Me.ucfMain_MeasureUnit_ID.Location = New System.Drawing.Point(195, 162)
        Me.ucfMain_MeasureUnit_ID.LostFocusAfterSelect = True
        Me.ucfMain_MeasureUnit_ID.Name = "ucfMain_MeasureUnit_ID"
        Me.ucfMain_MeasureUnit_ID.OrderByField = "RowName"
        Me.ucfMain_MeasureUnit_ID.OrderByMode = MelriRia.ucFKSelector2.OrderByClause.forID
        Me.ucfMain_MeasureUnit_ID.ReturnDesc = ""
        Me.ucfMain_MeasureUnit_ID.ReturnId = -1
        Me.ucfMain_MeasureUnit_ID.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucfMain_MeasureUnit_ID.Size = New System.Drawing.Size(307, 21)
        Me.ucfMain_MeasureUnit_ID.TabIndex = 6
        Me.ucfMain_MeasureUnit_ID.TableName = "MeasureUnit"
        Me.ucfMain_MeasureUnit_ID.WhereClause = ""
        '
        'ucmSalePrice
        '
        Me.ucmSalePrice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucmSalePrice.BackColor = System.Drawing.Color.Transparent
        Me.ucmSalePrice.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucmSalePrice.Location = New System.Drawing.Point(329, 216)
        Me.ucmSalePrice.LostFocusAfterSelect = True
        Me.ucmSalePrice.Name = "ucmSalePrice"
        Me.ucmSalePrice.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucmSalePrice.Size = New System.Drawing.Size(173, 21)
        Me.ucmSalePrice.TabIndex = 8
        Me.ucmSalePrice.txtMoneyBackColor = System.Drawing.SystemColors.Window
        Me.ucmSalePrice.txtMoneyReadOnly = False
        Me.ucmSalePrice.txtMoneyTabStop = True
        Me.ucmSalePrice.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'LabelX4
        '
        Me.LabelX4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX4.Location = New System.Drawing.Point(525, 216)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(152, 18)
        Me.LabelX4.TabIndex = 15
        Me.LabelX4.Text = "فی فروش - کوچکترین واحد"
        '
        'txtRowCode
        '
        Me.txtRowCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtRowCode.Border.Class = "TextBoxBorder"
        Me.txtRowCode.FocusHighlightEnabled = True
        Me.txtRowCode.Location = New System.Drawing.Point(195, 12)
        Me.txtRowCode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRowCode.Name = "txtRowCode"
        Me.txtRowCode.Size = New System.Drawing.Size(279, 23)
        Me.txtRowCode.TabIndex = 1
        '
        'ucmPurchasePrice
        '
        Me.ucmPurchasePrice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucmPurchasePrice.BackColor = System.Drawing.Color.Transparent
        Me.ucmPurchasePrice.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucmPurchasePrice.Location = New System.Drawing.Point(329, 189)
        Me.ucmPurchasePrice.LostFocusAfterSelect = True
        Me.ucmPurchasePrice.Name = "ucmPurchasePrice"
        Me.ucmPurchasePrice.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucmPurchasePrice.Size = New System.Drawing.Size(173, 21)
        Me.ucmPurchasePrice.TabIndex = 7
        Me.ucmPurchasePrice.txtMoneyBackColor = System.Drawing.SystemColors.Window
        Me.ucmPurchasePrice.txtMoneyReadOnly = False
        Me.ucmPurchasePrice.txtMoneyTabStop = True
        Me.ucmPurchasePrice.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'LabelX16
        '
        Me.LabelX16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX16.Location = New System.Drawing.Point(525, 189)
        Me.LabelX16.Name = "LabelX16"
        Me.LabelX16.Size = New System.Drawing.Size(152, 21)
        Me.LabelX16.TabIndex = 13
        Me.LabelX16.Text = "فی خرید - کوچکترین واحد"
        '
        'btnRemovePicture
        '
        Me.btnRemovePicture.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnRemovePicture.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btnRemovePicture.Image = My.Resources.Resources.GrayDelete32
        Me.btnRemovePicture.Location = New System.Drawing.Point(95, 236)
        Me.btnRemovePicture.Name = "btnRemovePicture"
        Me.btnRemovePicture.Size = New System.Drawing.Size(30, 34)
        Me.btnRemovePicture.TabIndex = 18
        Me.btnRemovePicture.TabStop = False
        Me.btnRemovePicture.Tooltip = "حذف تصویر"
        '
        'btnSelectPicture
        '
        Me.btnSelectPicture.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSelectPicture.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btnSelectPicture.Image = My.Resources.Resources.GrayImage
        Me.btnSelectPicture.Location = New System.Drawing.Point(157, 236)
        Me.btnSelectPicture.Name = "btnSelectPicture"
        Me.btnSelectPicture.Size = New System.Drawing.Size(30, 34)
        Me.btnSelectPicture.TabIndex = 16
        Me.btnSelectPicture.TabStop = False
        Me.btnSelectPicture.Tooltip = "انتخاب تصویر"
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Location = New System.Drawing.Point(9, 37)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(178, 197)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 35
        Me.PictureBox1.TabStop = False
        '
        'LabelX13
        '
        Me.LabelX13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX13.Location = New System.Drawing.Point(525, 135)
        Me.LabelX13.Name = "LabelX13"
        Me.LabelX13.Size = New System.Drawing.Size(152, 21)
        Me.LabelX13.TabIndex = 9
        Me.LabelX13.Text = "طبقه بندی"
        '
        'LabelX3
        '
        Me.LabelX3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX3.Location = New System.Drawing.Point(525, 243)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(152, 21)
        Me.LabelX3.TabIndex = 17
        Me.LabelX3.Text = "واحد اندازه گیری پیش فرض"
        '
        'LabelX7
        '
        Me.LabelX7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX7.Location = New System.Drawing.Point(525, 105)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(152, 23)
        Me.LabelX7.TabIndex = 7
        Me.LabelX7.Text = "نام لاتین کالا"
        '
        'LabelX8
        '
        Me.LabelX8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX8.Location = New System.Drawing.Point(525, 74)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(152, 23)
        Me.LabelX8.TabIndex = 5
        Me.LabelX8.Text = "نام اختصاری کالا"
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX1.Location = New System.Drawing.Point(525, 43)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(152, 23)
        Me.LabelX1.TabIndex = 3
        Me.LabelX1.Text = "نام کالا"
        '
        'txtRowNameEN
        '
        Me.txtRowNameEN.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtRowNameEN.Border.Class = "TextBoxBorder"
        Me.txtRowNameEN.FocusHighlightEnabled = True
        Me.txtRowNameEN.Location = New System.Drawing.Point(195, 105)
        Me.txtRowNameEN.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRowNameEN.Name = "txtRowNameEN"
        Me.txtRowNameEN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRowNameEN.Size = New System.Drawing.Size(307, 23)
        Me.txtRowNameEN.TabIndex = 4
        '
        'txtRowNameAlias
        '
        Me.txtRowNameAlias.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtRowNameAlias.Border.Class = "TextBoxBorder"
        Me.txtRowNameAlias.FocusHighlightEnabled = True
        Me.txtRowNameAlias.Location = New System.Drawing.Point(195, 74)
        Me.txtRowNameAlias.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRowNameAlias.Name = "txtRowNameAlias"
        Me.txtRowNameAlias.Size = New System.Drawing.Size(307, 23)
        Me.txtRowNameAlias.TabIndex = 3
        '
        'txtRowName
        '
        Me.txtRowName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtRowName.Border.Class = "TextBoxBorder"
        Me.txtRowName.FocusHighlightEnabled = True
        Me.txtRowName.Location = New System.Drawing.Point(195, 43)
        Me.txtRowName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRowName.Name = "txtRowName"
        Me.txtRowName.Size = New System.Drawing.Size(307, 23)
        Me.txtRowName.TabIndex = 2
        '
        'LabelX5
        '
        Me.LabelX5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX5.Location = New System.Drawing.Point(525, 11)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(152, 23)
        Me.LabelX5.TabIndex = 0
        Me.LabelX5.Text = "بارکد"
        '
        'chkIsActive
        '
        Me.chkIsActive.Location = New System.Drawing.Point(9, 12)
        Me.chkIsActive.Name = "chkIsActive"
        Me.chkIsActive.Size = New System.Drawing.Size(52, 23)
        Me.chkIsActive.TabIndex = 15
        Me.chkIsActive.TabStop = False
        Me.chkIsActive.Text = "فعال"
        '
        'btnSaveAndClose
        '
        Me.btnSaveAndClose.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSaveAndClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndClose.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btnSaveAndClose.Image = My.Resources.Resources.GraySave
        Me.btnSaveAndClose.Location = New System.Drawing.Point(298, 413)
        Me.btnSaveAndClose.Name = "btnSaveAndClose"
        Me.btnSaveAndClose.Size = New System.Drawing.Size(101, 23)
        Me.btnSaveAndClose.TabIndex = 20
        Me.btnSaveAndClose.Text = "ثبت و خروج"
        Me.btnSaveAndClose.Tooltip = "F3"
        '
        'btnExit
        '
        Me.btnExit.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btnExit.Image = My.Resources.Resources.GrayArrowLeft16
        Me.btnExit.Location = New System.Drawing.Point(195, 413)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(101, 23)
        Me.btnExit.TabIndex = 21
        Me.btnExit.Text = "خروج"
        Me.btnExit.Tooltip = "Esc"
        '
        'btnSaveAndNew
        '
        Me.btnSaveAndNew.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSaveAndNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndNew.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btnSaveAndNew.Image = My.Resources.Resources.GraySave
        Me.btnSaveAndNew.Location = New System.Drawing.Point(401, 413)
        Me.btnSaveAndNew.Name = "btnSaveAndNew"
        Me.btnSaveAndNew.Size = New System.Drawing.Size(101, 23)
        Me.btnSaveAndNew.TabIndex = 19
        Me.btnSaveAndNew.Text = "ثبت و جدید"
        Me.btnSaveAndNew.Tooltip = "F2"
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
        Me.txtRowDesc.Location = New System.Drawing.Point(195, 271)
        Me.txtRowDesc.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRowDesc.Name = "txtRowDesc"
        Me.txtRowDesc.Size = New System.Drawing.Size(307, 23)
        Me.txtRowDesc.TabIndex = 10
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX2.Location = New System.Drawing.Point(525, 271)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(152, 23)
        Me.LabelX2.TabIndex = 19
        Me.LabelX2.Text = "توضیحات"
        '
        'FrmNewGood
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(683, 574)
        Me.Controls.Add(Me.PanelBackground)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FrmNewGood"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Text = "کالاها"
        Me.PanelBackground.ResumeLayout(False)
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelBackground As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtRowDesc As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents btnSaveAndClose As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnExit As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnSaveAndNew As DevComponents.DotNetBar.ButtonX
    Friend WithEvents chkIsActive As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtRowName As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnSelectPicture As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnRemovePicture As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ucmPurchasePrice As MelriRia.ucMoney
    Friend WithEvents LabelX16 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtRowCode As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ucmSalePrice As MelriRia.ucMoney
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ucfMain_MeasureUnit_ID As MelriRia.ucFKSelector2
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ucfDefault_MeasureUnit_ID As MelriRia.ucFKSelector2
    Friend WithEvents UcGoodCaterorySelector1 As ucGoodCaterorySelector
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtRowNameEN As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
    Friend WithEvents btnGotoGrid As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtRowNameAlias As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX15 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents btnImageViaWebCam As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ucfDiscountGroupGood As MelriRia.ucFKSelector2
    Friend WithEvents LabelX22 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ucfTaxGroupGood As MelriRia.ucFKSelector2
    Friend WithEvents LabelX17 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ucmDiscountPrice As MelriRia.ucMoney
    Friend WithEvents LabelX19 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX18 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtOrderPoint As DevComponents.DotNetBar.Controls.TextBoxX

End Class
