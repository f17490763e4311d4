<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNewGoodMeasureUnit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmNewGoodMeasureUnit))
        Dim GridEX1_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout
        Me.PanelBackground = New DevComponents.DotNetBar.PanelEx
        Me.btnGotoGrid = New DevComponents.DotNetBar.ButtonX
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX
        Me.ucmSalePrice = New MelriRia.ucMoney
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX
        Me.ucmPurchasePrice = New MelriRia.ucMoney
        Me.LabelX16 = New DevComponents.DotNetBar.LabelX
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX
        Me.txtMain_MeasureUnit_ID_N = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.ucfMeasureUnit_ID = New MelriRia.ucFKSelector2
        Me.txtTransformRatio = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX
        Me.txtRowCode_Good = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX
        Me.txtRowName_Good = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX
        Me.chkIsActive = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.btnSaveAndClose = New DevComponents.DotNetBar.ButtonX
        Me.btnExit = New DevComponents.DotNetBar.ButtonX
        Me.btnSaveAndNew = New DevComponents.DotNetBar.ButtonX
        Me.txtRowDesc = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX
        Me.PanelBackground.SuspendLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelBackground
        '
        Me.PanelBackground.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelBackground.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelBackground.Controls.Add(Me.btnGotoGrid)
        Me.PanelBackground.Controls.Add(Me.GridEX1)
        Me.PanelBackground.Controls.Add(Me.LabelX10)
        Me.PanelBackground.Controls.Add(Me.LabelX9)
        Me.PanelBackground.Controls.Add(Me.ucmSalePrice)
        Me.PanelBackground.Controls.Add(Me.LabelX3)
        Me.PanelBackground.Controls.Add(Me.ucmPurchasePrice)
        Me.PanelBackground.Controls.Add(Me.LabelX16)
        Me.PanelBackground.Controls.Add(Me.PanelEx1)
        Me.PanelBackground.Controls.Add(Me.txtRowCode_Good)
        Me.PanelBackground.Controls.Add(Me.LabelX1)
        Me.PanelBackground.Controls.Add(Me.txtRowName_Good)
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
        Me.PanelBackground.Size = New System.Drawing.Size(659, 443)
        Me.PanelBackground.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelBackground.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelBackground.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelBackground.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelBackground.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelBackground.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelBackground.Style.GradientAngle = 90
        Me.PanelBackground.TabIndex = 0
        '
        'btnGotoGrid
        '
        Me.btnGotoGrid.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnGotoGrid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGotoGrid.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnGotoGrid.Image = My.Resources.GrayArrowBottomLeft16
        Me.btnGotoGrid.Location = New System.Drawing.Point(523, 12)
        Me.btnGotoGrid.Name = "btnGotoGrid"
        Me.btnGotoGrid.Size = New System.Drawing.Size(26, 23)
        Me.btnGotoGrid.TabIndex = 26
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
        Me.GridEX1.CellToolTip = Janus.Windows.GridEX.CellToolTip.HintText
        GridEX1_DesignTimeLayout.LayoutString = resources.GetString("GridEX1_DesignTimeLayout.LayoutString")
        Me.GridEX1.DesignTimeLayout = GridEX1_DesignTimeLayout
        Me.GridEX1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GridEX1.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX1.GroupByBoxVisible = False
        Me.GridEX1.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightActiveInactive
        Me.GridEX1.Location = New System.Drawing.Point(9, 256)
        Me.GridEX1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.RowHeaderContent = Janus.Windows.GridEX.RowHeaderContent.Position
        Me.GridEX1.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Me.GridEX1.SelectionMode = Janus.Windows.GridEX.SelectionMode.SingleSelection
        Me.GridEX1.Size = New System.Drawing.Size(643, 182)
        Me.GridEX1.TabIndex = 25
        Me.GridEX1.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextControl
        Me.GridEX1.TableHeaderFormatStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GridEX1.TableHeaderFormatStyle.FontBold = Janus.Windows.GridEX.TriState.True
        Me.GridEX1.TableHeaders = Janus.Windows.GridEX.InheritableBoolean.True
        Me.GridEX1.TotalRowFormatStyle.BackColor = System.Drawing.SystemColors.Info
        Me.GridEX1.TotalRowFormatStyle.FontBold = Janus.Windows.GridEX.TriState.True
        Me.GridEX1.TotalRowPosition = Janus.Windows.GridEX.TotalRowPosition.BottomFixed
        Me.GridEX1.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'LabelX10
        '
        Me.LabelX10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX10.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX10.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX10.Location = New System.Drawing.Point(555, 170)
        Me.LabelX10.Name = "LabelX10"
        Me.LabelX10.Size = New System.Drawing.Size(12, 23)
        Me.LabelX10.TabIndex = 16
        Me.LabelX10.Text = "*"
        Me.LabelX10.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX9
        '
        Me.LabelX9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX9.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX9.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX9.Location = New System.Drawing.Point(555, 143)
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.Size = New System.Drawing.Size(12, 23)
        Me.LabelX9.TabIndex = 15
        Me.LabelX9.Text = "*"
        Me.LabelX9.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'ucmSalePrice
        '
        Me.ucmSalePrice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucmSalePrice.BackColor = System.Drawing.Color.Transparent
        Me.ucmSalePrice.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucmSalePrice.Location = New System.Drawing.Point(376, 170)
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
        'LabelX3
        '
        Me.LabelX3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX3.Location = New System.Drawing.Point(557, 170)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(99, 18)
        Me.LabelX3.TabIndex = 7
        Me.LabelX3.Text = "فی فروش"
        '
        'ucmPurchasePrice
        '
        Me.ucmPurchasePrice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucmPurchasePrice.BackColor = System.Drawing.Color.Transparent
        Me.ucmPurchasePrice.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucmPurchasePrice.Location = New System.Drawing.Point(376, 143)
        Me.ucmPurchasePrice.LostFocusAfterSelect = True
        Me.ucmPurchasePrice.Name = "ucmPurchasePrice"
        Me.ucmPurchasePrice.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucmPurchasePrice.Size = New System.Drawing.Size(173, 21)
        Me.ucmPurchasePrice.TabIndex = 6
        Me.ucmPurchasePrice.txtMoneyBackColor = System.Drawing.SystemColors.Window
        Me.ucmPurchasePrice.txtMoneyReadOnly = False
        Me.ucmPurchasePrice.txtMoneyTabStop = True
        Me.ucmPurchasePrice.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'LabelX16
        '
        Me.LabelX16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX16.Location = New System.Drawing.Point(557, 143)
        Me.LabelX16.Name = "LabelX16"
        Me.LabelX16.Size = New System.Drawing.Size(99, 21)
        Me.LabelX16.TabIndex = 5
        Me.LabelX16.Text = "فی خرید"
        '
        'PanelEx1
        '
        Me.PanelEx1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.LabelX8)
        Me.PanelEx1.Controls.Add(Me.LabelX7)
        Me.PanelEx1.Controls.Add(Me.LabelX6)
        Me.PanelEx1.Controls.Add(Me.txtMain_MeasureUnit_ID_N)
        Me.PanelEx1.Controls.Add(Me.ucfMeasureUnit_ID)
        Me.PanelEx1.Controls.Add(Me.txtTransformRatio)
        Me.PanelEx1.Controls.Add(Me.LabelX4)
        Me.PanelEx1.Location = New System.Drawing.Point(9, 72)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(645, 65)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 4
        '
        'LabelX8
        '
        Me.LabelX8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX8.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX8.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX8.Location = New System.Drawing.Point(544, 34)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(12, 23)
        Me.LabelX8.TabIndex = 15
        Me.LabelX8.Text = "*"
        Me.LabelX8.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX7
        '
        Me.LabelX7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX7.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX7.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX7.Location = New System.Drawing.Point(544, 6)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(12, 23)
        Me.LabelX7.TabIndex = 15
        Me.LabelX7.Text = "*"
        Me.LabelX7.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX6
        '
        Me.LabelX6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX6.Location = New System.Drawing.Point(544, 6)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(94, 21)
        Me.LabelX6.TabIndex = 0
        Me.LabelX6.Text = "هر یک  : "
        '
        'txtMain_MeasureUnit_ID_N
        '
        Me.txtMain_MeasureUnit_ID_N.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMain_MeasureUnit_ID_N.BackColor = System.Drawing.SystemColors.Info
        Me.txtMain_MeasureUnit_ID_N.Border.Class = "TextBoxBorder"
        Me.txtMain_MeasureUnit_ID_N.FocusHighlightEnabled = True
        Me.txtMain_MeasureUnit_ID_N.Location = New System.Drawing.Point(3, 34)
        Me.txtMain_MeasureUnit_ID_N.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtMain_MeasureUnit_ID_N.Name = "txtMain_MeasureUnit_ID_N"
        Me.txtMain_MeasureUnit_ID_N.ReadOnly = True
        Me.txtMain_MeasureUnit_ID_N.Size = New System.Drawing.Size(421, 23)
        Me.txtMain_MeasureUnit_ID_N.TabIndex = 4
        Me.txtMain_MeasureUnit_ID_N.TabStop = False
        '
        'ucfMeasureUnit_ID
        '
        Me.ucfMeasureUnit_ID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucfMeasureUnit_ID.BackColor = System.Drawing.Color.Transparent
        Me.ucfMeasureUnit_ID.ButtonEnabled = True
        Me.ucfMeasureUnit_ID.ConnectionString = ""
        Me.ucfMeasureUnit_ID.CurrentLanguage = MelriRia.Enums.Language.English
        Me.ucfMeasureUnit_ID.FieldDesc = "RowName"
        Me.ucfMeasureUnit_ID.FieldDescCaption = "نام واحد اندازه گیری"
        Me.ucfMeasureUnit_ID.FieldId = "RowID"
        Me.ucfMeasureUnit_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucfMeasureUnit_ID.ID = -1.0R
        Me.ucfMeasureUnit_ID.Location = New System.Drawing.Point(3, 6)
        Me.ucfMeasureUnit_ID.LostFocusAfterSelect = True
        Me.ucfMeasureUnit_ID.Name = "ucfMeasureUnit_ID"
        Me.ucfMeasureUnit_ID.OrderByField = "RowName"
        Me.ucfMeasureUnit_ID.OrderByMode = MelriRia.ucFKSelector2.OrderByClause.Ascending
        Me.ucfMeasureUnit_ID.ReturnDesc = ""
        Me.ucfMeasureUnit_ID.ReturnId = -1.0R
        Me.ucfMeasureUnit_ID.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucfMeasureUnit_ID.Size = New System.Drawing.Size(535, 21)
        Me.ucfMeasureUnit_ID.TabIndex = 1
        Me.ucfMeasureUnit_ID.TableName = "MeasureUnit"
        Me.ucfMeasureUnit_ID.WhereClause = ""
        '
        'txtTransformRatio
        '
        Me.txtTransformRatio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTransformRatio.Border.Class = "TextBoxBorder"
        Me.txtTransformRatio.FocusHighlightEnabled = True
        Me.txtTransformRatio.Location = New System.Drawing.Point(426, 34)
        Me.txtTransformRatio.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTransformRatio.Name = "txtTransformRatio"
        Me.txtTransformRatio.Size = New System.Drawing.Size(112, 23)
        Me.txtTransformRatio.TabIndex = 3
        '
        'LabelX4
        '
        Me.LabelX4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX4.Location = New System.Drawing.Point(544, 34)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(94, 23)
        Me.LabelX4.TabIndex = 2
        Me.LabelX4.Text = "برابر است با :"
        '
        'txtRowCode_Good
        '
        Me.txtRowCode_Good.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRowCode_Good.BackColor = System.Drawing.SystemColors.Info
        Me.txtRowCode_Good.Border.Class = "TextBoxBorder"
        Me.txtRowCode_Good.FocusHighlightEnabled = True
        Me.txtRowCode_Good.Location = New System.Drawing.Point(326, 12)
        Me.txtRowCode_Good.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRowCode_Good.Name = "txtRowCode_Good"
        Me.txtRowCode_Good.ReadOnly = True
        Me.txtRowCode_Good.Size = New System.Drawing.Size(196, 23)
        Me.txtRowCode_Good.TabIndex = 1
        Me.txtRowCode_Good.TabStop = False
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX1.Location = New System.Drawing.Point(555, 43)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(92, 23)
        Me.LabelX1.TabIndex = 2
        Me.LabelX1.Text = "نام کالا"
        '
        'txtRowName_Good
        '
        Me.txtRowName_Good.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRowName_Good.BackColor = System.Drawing.SystemColors.Info
        Me.txtRowName_Good.Border.Class = "TextBoxBorder"
        Me.txtRowName_Good.FocusHighlightEnabled = True
        Me.txtRowName_Good.Location = New System.Drawing.Point(10, 43)
        Me.txtRowName_Good.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRowName_Good.Name = "txtRowName_Good"
        Me.txtRowName_Good.ReadOnly = True
        Me.txtRowName_Good.Size = New System.Drawing.Size(539, 23)
        Me.txtRowName_Good.TabIndex = 3
        Me.txtRowName_Good.TabStop = False
        '
        'LabelX5
        '
        Me.LabelX5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX5.Location = New System.Drawing.Point(555, 12)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(92, 23)
        Me.LabelX5.TabIndex = 0
        Me.LabelX5.Text = "بارکد"
        '
        'chkIsActive
        '
        Me.chkIsActive.Location = New System.Drawing.Point(9, 12)
        Me.chkIsActive.Name = "chkIsActive"
        Me.chkIsActive.Size = New System.Drawing.Size(52, 23)
        Me.chkIsActive.TabIndex = 11
        Me.chkIsActive.TabStop = False
        Me.chkIsActive.Text = "فعال"
        '
        'btnSaveAndClose
        '
        Me.btnSaveAndClose.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSaveAndClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndClose.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnSaveAndClose.Image = My.Resources.GraySave
        Me.btnSaveAndClose.Location = New System.Drawing.Point(345, 228)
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
        Me.btnExit.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnExit.Image = My.Resources.GrayArrowLeft16
        Me.btnExit.Location = New System.Drawing.Point(242, 228)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(101, 23)
        Me.btnExit.TabIndex = 14
        Me.btnExit.Text = "خروج"
        Me.btnExit.Tooltip = "Esc"
        '
        'btnSaveAndNew
        '
        Me.btnSaveAndNew.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSaveAndNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndNew.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnSaveAndNew.Image = My.Resources.GraySave
        Me.btnSaveAndNew.Location = New System.Drawing.Point(448, 228)
        Me.btnSaveAndNew.Name = "btnSaveAndNew"
        Me.btnSaveAndNew.Size = New System.Drawing.Size(101, 23)
        Me.btnSaveAndNew.TabIndex = 12
        Me.btnSaveAndNew.Text = "ثبت و جدید"
        Me.btnSaveAndNew.Tooltip = "F2"
        '
        'txtRowDesc
        '
        Me.txtRowDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRowDesc.Border.Class = "TextBoxBorder"
        Me.txtRowDesc.FocusHighlightEnabled = True
        Me.txtRowDesc.Location = New System.Drawing.Point(12, 198)
        Me.txtRowDesc.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRowDesc.Name = "txtRowDesc"
        Me.txtRowDesc.Size = New System.Drawing.Size(537, 23)
        Me.txtRowDesc.TabIndex = 10
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX2.Location = New System.Drawing.Point(557, 198)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(99, 23)
        Me.LabelX2.TabIndex = 9
        Me.LabelX2.Text = "توضیحات"
        '
        'FrmNewGoodMeasureUnit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(659, 443)
        Me.Controls.Add(Me.PanelBackground)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FrmNewGoodMeasureUnit"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Text = "واحد فرعی اندازه گیری کالا/بسته بندی کالا"
        Me.PanelBackground.ResumeLayout(False)
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx1.ResumeLayout(False)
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
    Friend WithEvents txtRowName_Good As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txtRowCode_Good As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ucfMeasureUnit_ID As MelriRia.ucFKSelector2
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents txtMain_MeasureUnit_ID_N As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txtTransformRatio As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ucmSalePrice As MelriRia.ucMoney
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ucmPurchasePrice As MelriRia.ucMoney
    Friend WithEvents LabelX16 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
    Friend WithEvents btnGotoGrid As DevComponents.DotNetBar.ButtonX
End Class
