<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNewProductionFormula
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmNewProductionFormula))
        Me.PanelBackground = New DevComponents.DotNetBar.PanelEx
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX
        Me.txtMainMasureUnit_ID_N_Primary = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.ucfGood = New MelriRia.ucFKSelector
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX
        Me.txtConsumeValue = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX
        Me.txtRowCode_Good = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.txtMain_MeasureUnit_ID_N_Product = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX
        Me.txtRowName_Good = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX
        Me.btnSaveAndClose = New DevComponents.DotNetBar.ButtonX
        Me.btnExit = New DevComponents.DotNetBar.ButtonX
        Me.btnSaveAndNew = New DevComponents.DotNetBar.ButtonX
        Me.txtRowDesc = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX
        Me.PanelBackground.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelBackground
        '
        Me.PanelBackground.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelBackground.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelBackground.Controls.Add(Me.LabelX3)
        Me.PanelBackground.Controls.Add(Me.PanelEx1)
        Me.PanelBackground.Controls.Add(Me.txtRowCode_Good)
        Me.PanelBackground.Controls.Add(Me.txtMain_MeasureUnit_ID_N_Product)
        Me.PanelBackground.Controls.Add(Me.LabelX1)
        Me.PanelBackground.Controls.Add(Me.txtRowName_Good)
        Me.PanelBackground.Controls.Add(Me.LabelX5)
        Me.PanelBackground.Controls.Add(Me.btnSaveAndClose)
        Me.PanelBackground.Controls.Add(Me.btnExit)
        Me.PanelBackground.Controls.Add(Me.btnSaveAndNew)
        Me.PanelBackground.Controls.Add(Me.txtRowDesc)
        Me.PanelBackground.Controls.Add(Me.LabelX2)
        Me.PanelBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBackground.Location = New System.Drawing.Point(0, 0)
        Me.PanelBackground.Name = "PanelBackground"
        Me.PanelBackground.Size = New System.Drawing.Size(502, 237)
        Me.PanelBackground.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelBackground.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelBackground.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelBackground.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelBackground.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelBackground.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelBackground.Style.GradientAngle = 90
        Me.PanelBackground.TabIndex = 0
        '
        'LabelX3
        '
        Me.LabelX3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX3.Location = New System.Drawing.Point(398, 74)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(92, 23)
        Me.LabelX3.TabIndex = 10
        Me.LabelX3.Text = "واحد اندازه گیری"
        '
        'PanelEx1
        '
        Me.PanelEx1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.LabelX8)
        Me.PanelEx1.Controls.Add(Me.LabelX7)
        Me.PanelEx1.Controls.Add(Me.txtMainMasureUnit_ID_N_Primary)
        Me.PanelEx1.Controls.Add(Me.ucfGood)
        Me.PanelEx1.Controls.Add(Me.LabelX6)
        Me.PanelEx1.Controls.Add(Me.txtConsumeValue)
        Me.PanelEx1.Controls.Add(Me.LabelX4)
        Me.PanelEx1.Location = New System.Drawing.Point(9, 103)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(488, 65)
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
        Me.LabelX8.Location = New System.Drawing.Point(387, 34)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(12, 23)
        Me.LabelX8.TabIndex = 13
        Me.LabelX8.Text = "*"
        Me.LabelX8.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX7
        '
        Me.LabelX7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX7.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX7.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX7.Location = New System.Drawing.Point(387, 6)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(12, 23)
        Me.LabelX7.TabIndex = 13
        Me.LabelX7.Text = "*"
        Me.LabelX7.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'txtMainMasureUnit_ID_N_Primary
        '
        Me.txtMainMasureUnit_ID_N_Primary.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMainMasureUnit_ID_N_Primary.BackColor = System.Drawing.SystemColors.Info
        Me.txtMainMasureUnit_ID_N_Primary.Border.Class = "TextBoxBorder"
        Me.txtMainMasureUnit_ID_N_Primary.FocusHighlightEnabled = True
        Me.txtMainMasureUnit_ID_N_Primary.Location = New System.Drawing.Point(6, 34)
        Me.txtMainMasureUnit_ID_N_Primary.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtMainMasureUnit_ID_N_Primary.Name = "txtMainMasureUnit_ID_N_Primary"
        Me.txtMainMasureUnit_ID_N_Primary.ReadOnly = True
        Me.txtMainMasureUnit_ID_N_Primary.Size = New System.Drawing.Size(248, 23)
        Me.txtMainMasureUnit_ID_N_Primary.TabIndex = 5
        Me.txtMainMasureUnit_ID_N_Primary.TabStop = False
        '
        'ucfGood
        '
        Me.ucfGood.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucfGood.BackColor = System.Drawing.Color.Transparent
        Me.ucfGood.ButtonEnabled = True
        Me.ucfGood.ConnectionString = ""
        Me.ucfGood.CurrentLanguage = MelriRia.Enums.Language.Persian
        Me.ucfGood.FieldCode = "RowCode"
        Me.ucfGood.FieldCodeCaption = "بارکد کالا"
        Me.ucfGood.FieldDesc = "RowName"
        Me.ucfGood.FieldDescCaption = "نام کالا"
        Me.ucfGood.FieldId = "RowID"
        Me.ucfGood.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucfGood.ID = -1
        Me.ucfGood.Location = New System.Drawing.Point(6, 6)
        Me.ucfGood.LostFocusAfterSelect = True
        Me.ucfGood.Name = "ucfGood"
        Me.ucfGood.OrderByField = "RowID"
        Me.ucfGood.OrderByMode = MelriRia.ucFKSelector.OrderByClause.Ascending
        Me.ucfGood.ReturnCode = ""
        Me.ucfGood.ReturnDesc = ""
        Me.ucfGood.ReturnId = -1.0R
        Me.ucfGood.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucfGood.Size = New System.Drawing.Size(375, 21)
        Me.ucfGood.TabIndex = 1
        Me.ucfGood.TableName = "Good"
        Me.ucfGood.TextCode = Nothing
        Me.ucfGood.txtCodeEnabled = True
        Me.ucfGood.WhereClause = ""
        '
        'LabelX6
        '
        Me.LabelX6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX6.Location = New System.Drawing.Point(387, 6)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(94, 21)
        Me.LabelX6.TabIndex = 0
        Me.LabelX6.Text = "کالای مصرفی"
        '
        'txtConsumeValue
        '
        Me.txtConsumeValue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConsumeValue.Border.Class = "TextBoxBorder"
        Me.txtConsumeValue.FocusHighlightEnabled = True
        Me.txtConsumeValue.Location = New System.Drawing.Point(256, 34)
        Me.txtConsumeValue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtConsumeValue.Name = "txtConsumeValue"
        Me.txtConsumeValue.Size = New System.Drawing.Size(125, 23)
        Me.txtConsumeValue.TabIndex = 3
        '
        'LabelX4
        '
        Me.LabelX4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX4.Location = New System.Drawing.Point(387, 34)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(94, 23)
        Me.LabelX4.TabIndex = 2
        Me.LabelX4.Text = "مقدار مصرف"
        '
        'txtRowCode_Good
        '
        Me.txtRowCode_Good.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRowCode_Good.BackColor = System.Drawing.SystemColors.Info
        Me.txtRowCode_Good.Border.Class = "TextBoxBorder"
        Me.txtRowCode_Good.FocusHighlightEnabled = True
        Me.txtRowCode_Good.Location = New System.Drawing.Point(196, 12)
        Me.txtRowCode_Good.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRowCode_Good.Name = "txtRowCode_Good"
        Me.txtRowCode_Good.ReadOnly = True
        Me.txtRowCode_Good.Size = New System.Drawing.Size(196, 23)
        Me.txtRowCode_Good.TabIndex = 1
        Me.txtRowCode_Good.TabStop = False
        '
        'txtMain_MeasureUnit_ID_N_Product
        '
        Me.txtMain_MeasureUnit_ID_N_Product.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMain_MeasureUnit_ID_N_Product.BackColor = System.Drawing.SystemColors.Info
        Me.txtMain_MeasureUnit_ID_N_Product.Border.Class = "TextBoxBorder"
        Me.txtMain_MeasureUnit_ID_N_Product.FocusHighlightEnabled = True
        Me.txtMain_MeasureUnit_ID_N_Product.Location = New System.Drawing.Point(9, 74)
        Me.txtMain_MeasureUnit_ID_N_Product.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtMain_MeasureUnit_ID_N_Product.Name = "txtMain_MeasureUnit_ID_N_Product"
        Me.txtMain_MeasureUnit_ID_N_Product.ReadOnly = True
        Me.txtMain_MeasureUnit_ID_N_Product.Size = New System.Drawing.Size(383, 23)
        Me.txtMain_MeasureUnit_ID_N_Product.TabIndex = 4
        Me.txtMain_MeasureUnit_ID_N_Product.TabStop = False
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX1.Location = New System.Drawing.Point(398, 43)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(92, 23)
        Me.LabelX1.TabIndex = 2
        Me.LabelX1.Text = "نام محصول"
        '
        'txtRowName_Good
        '
        Me.txtRowName_Good.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRowName_Good.BackColor = System.Drawing.SystemColors.Info
        Me.txtRowName_Good.Border.Class = "TextBoxBorder"
        Me.txtRowName_Good.FocusHighlightEnabled = True
        Me.txtRowName_Good.Location = New System.Drawing.Point(9, 43)
        Me.txtRowName_Good.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRowName_Good.Name = "txtRowName_Good"
        Me.txtRowName_Good.ReadOnly = True
        Me.txtRowName_Good.Size = New System.Drawing.Size(383, 23)
        Me.txtRowName_Good.TabIndex = 3
        Me.txtRowName_Good.TabStop = False
        '
        'LabelX5
        '
        Me.LabelX5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX5.Location = New System.Drawing.Point(398, 12)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(92, 23)
        Me.LabelX5.TabIndex = 0
        Me.LabelX5.Text = "بارکد محصول"
        '
        'btnSaveAndClose
        '
        Me.btnSaveAndClose.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSaveAndClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndClose.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btnSaveAndClose.Image = My.Resources.GraySave
        Me.btnSaveAndClose.Location = New System.Drawing.Point(188, 205)
        Me.btnSaveAndClose.Name = "btnSaveAndClose"
        Me.btnSaveAndClose.Size = New System.Drawing.Size(101, 23)
        Me.btnSaveAndClose.TabIndex = 8
        Me.btnSaveAndClose.Text = "ثبت و خروج"
        Me.btnSaveAndClose.Tooltip = "F3"
        '
        'btnExit
        '
        Me.btnExit.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btnExit.Image = My.Resources.GrayArrowLeft16
        Me.btnExit.Location = New System.Drawing.Point(85, 205)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(101, 23)
        Me.btnExit.TabIndex = 9
        Me.btnExit.Text = "خروج"
        Me.btnExit.Tooltip = "Esc"
        '
        'btnSaveAndNew
        '
        Me.btnSaveAndNew.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSaveAndNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndNew.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btnSaveAndNew.Image = My.Resources.GraySave
        Me.btnSaveAndNew.Location = New System.Drawing.Point(291, 205)
        Me.btnSaveAndNew.Name = "btnSaveAndNew"
        Me.btnSaveAndNew.Size = New System.Drawing.Size(101, 23)
        Me.btnSaveAndNew.TabIndex = 7
        Me.btnSaveAndNew.Text = "ثبت و جدید"
        Me.btnSaveAndNew.Tooltip = "F2"
        '
        'txtRowDesc
        '
        Me.txtRowDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRowDesc.Border.Class = "TextBoxBorder"
        Me.txtRowDesc.FocusHighlightEnabled = True
        Me.txtRowDesc.Location = New System.Drawing.Point(9, 175)
        Me.txtRowDesc.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRowDesc.Name = "txtRowDesc"
        Me.txtRowDesc.Size = New System.Drawing.Size(383, 23)
        Me.txtRowDesc.TabIndex = 6
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX2.Location = New System.Drawing.Point(398, 175)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(99, 23)
        Me.LabelX2.TabIndex = 5
        Me.LabelX2.Text = "توضیحات"
        '
        'FrmNewProductionFormula
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(502, 237)
        Me.Controls.Add(Me.PanelBackground)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FrmNewProductionFormula"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Text = "معرفی اجزاء فرمول ساخت کالا"
        Me.PanelBackground.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelBackground As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtRowDesc As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents btnSaveAndClose As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnExit As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnSaveAndNew As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtRowName_Good As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txtRowCode_Good As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents txtMain_MeasureUnit_ID_N_Product As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txtConsumeValue As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ucfGood As MelriRia.ucFKSelector
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtMainMasureUnit_ID_N_Primary As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
End Class
