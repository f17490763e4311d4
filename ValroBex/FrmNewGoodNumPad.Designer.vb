<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNewGoodNumPad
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmNewGoodNumPad))
        Me.PanelBackground = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.ucfFix_NumPad = New MelriRia.ucFKSelector2()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.txtGoodNumPadCategory_ID_N = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.ucfGood = New MelriRia.ucFKSelector()
        Me.btnSaveAndClose = New DevComponents.DotNetBar.ButtonX()
        Me.btnExit = New DevComponents.DotNetBar.ButtonX()
        Me.btnSaveAndNew = New DevComponents.DotNetBar.ButtonX()
        Me.txtRowDesc = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.PanelBackground.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelBackground
        '
        Me.PanelBackground.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelBackground.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelBackground.Controls.Add(Me.LabelX11)
        Me.PanelBackground.Controls.Add(Me.ucfFix_NumPad)
        Me.PanelBackground.Controls.Add(Me.LabelX10)
        Me.PanelBackground.Controls.Add(Me.txtGoodNumPadCategory_ID_N)
        Me.PanelBackground.Controls.Add(Me.LabelX9)
        Me.PanelBackground.Controls.Add(Me.LabelX3)
        Me.PanelBackground.Controls.Add(Me.ucfGood)
        Me.PanelBackground.Controls.Add(Me.btnSaveAndClose)
        Me.PanelBackground.Controls.Add(Me.btnExit)
        Me.PanelBackground.Controls.Add(Me.btnSaveAndNew)
        Me.PanelBackground.Controls.Add(Me.txtRowDesc)
        Me.PanelBackground.Controls.Add(Me.LabelX2)
        Me.PanelBackground.Controls.Add(Me.LabelX1)
        Me.PanelBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBackground.Location = New System.Drawing.Point(0, 0)
        Me.PanelBackground.Name = "PanelBackground"
        Me.PanelBackground.Size = New System.Drawing.Size(542, 160)
        Me.PanelBackground.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelBackground.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelBackground.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelBackground.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelBackground.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelBackground.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelBackground.Style.GradientAngle = 90
        Me.PanelBackground.TabIndex = 0
        '
        'LabelX11
        '
        Me.LabelX11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX11.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX11.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX11.Location = New System.Drawing.Point(394, 69)
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.Size = New System.Drawing.Size(12, 23)
        Me.LabelX11.TabIndex = 24
        Me.LabelX11.Text = "*"
        Me.LabelX11.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'ucfFix_NumPad
        '
        Me.ucfFix_NumPad.BackColor = System.Drawing.Color.Transparent
        Me.ucfFix_NumPad.ButtonEnabled = True
        Me.ucfFix_NumPad.ConnectionString = ""
        Me.ucfFix_NumPad.CurrentLanguage = MelriRia.Enums.Language.Persian
        Me.ucfFix_NumPad.FieldDesc = "RowName"
        Me.ucfFix_NumPad.FieldDescCaption = "نام کلید عددی"
        Me.ucfFix_NumPad.FieldId = "RowID"
        Me.ucfFix_NumPad.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucfFix_NumPad.ID = -1.0R
        Me.ucfFix_NumPad.Location = New System.Drawing.Point(9, 69)
        Me.ucfFix_NumPad.LostFocusAfterSelect = True
        Me.ucfFix_NumPad.Name = "ucfFix_NumPad"
        Me.ucfFix_NumPad.OrderByField = "RowID"
        Me.ucfFix_NumPad.OrderByMode = MelriRia.ucFKSelector2.OrderByClause.ASC
        Me.ucfFix_NumPad.ReturnDesc = ""
        Me.ucfFix_NumPad.ReturnId = -1.0R
        Me.ucfFix_NumPad.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucfFix_NumPad.Size = New System.Drawing.Size(379, 21)
        Me.ucfFix_NumPad.TabIndex = 2
        Me.ucfFix_NumPad.TableName = "Fix_NumPad"
        Me.ucfFix_NumPad.WhereClause = ""
        '
        'LabelX10
        '
        Me.LabelX10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX10.Location = New System.Drawing.Point(431, 69)
        Me.LabelX10.Name = "LabelX10"
        Me.LabelX10.Size = New System.Drawing.Size(99, 21)
        Me.LabelX10.TabIndex = 22
        Me.LabelX10.Text = "کلید میانبر"
        '
        'txtGoodNumPadCategory_ID_N
        '
        Me.txtGoodNumPadCategory_ID_N.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGoodNumPadCategory_ID_N.BackColor = System.Drawing.SystemColors.Info
        '
        '
        '
        Me.txtGoodNumPadCategory_ID_N.Border.Class = "TextBoxBorder"
        Me.txtGoodNumPadCategory_ID_N.FocusHighlightEnabled = True
        Me.txtGoodNumPadCategory_ID_N.Location = New System.Drawing.Point(9, 12)
        Me.txtGoodNumPadCategory_ID_N.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtGoodNumPadCategory_ID_N.Name = "txtGoodNumPadCategory_ID_N"
        Me.txtGoodNumPadCategory_ID_N.ReadOnly = True
        Me.txtGoodNumPadCategory_ID_N.Size = New System.Drawing.Size(379, 23)
        Me.txtGoodNumPadCategory_ID_N.TabIndex = 0
        Me.txtGoodNumPadCategory_ID_N.TabStop = False
        '
        'LabelX9
        '
        Me.LabelX9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX9.Location = New System.Drawing.Point(431, 12)
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.Size = New System.Drawing.Size(99, 23)
        Me.LabelX9.TabIndex = 20
        Me.LabelX9.Text = "گروه مربوطه"
        '
        'LabelX3
        '
        Me.LabelX3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX3.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX3.Location = New System.Drawing.Point(394, 42)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(12, 23)
        Me.LabelX3.TabIndex = 16
        Me.LabelX3.Text = "*"
        Me.LabelX3.TextAlignment = System.Drawing.StringAlignment.Center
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
        Me.ucfGood.ID = -1.0R
        Me.ucfGood.Location = New System.Drawing.Point(9, 42)
        Me.ucfGood.LostFocusAfterSelect = True
        Me.ucfGood.Name = "ucfGood"
        Me.ucfGood.OrderByField = "RowID"
        Me.ucfGood.OrderByMode = MelriRia.ucFKSelector.OrderByClause.ASC
        Me.ucfGood.ReturnCode = ""
        Me.ucfGood.ReturnDesc = ""
        Me.ucfGood.ReturnId = -1.0R
        Me.ucfGood.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucfGood.Size = New System.Drawing.Size(379, 21)
        Me.ucfGood.TabIndex = 1
        Me.ucfGood.TableName = "Good"
        Me.ucfGood.TextCode = Nothing
        Me.ucfGood.txtCodeEnabled = True
        Me.ucfGood.WhereClause = ""
        '
        'btnSaveAndClose
        '
        Me.btnSaveAndClose.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSaveAndClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndClose.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btnSaveAndClose.Image = My.Resources.Resources.GraySave
        Me.btnSaveAndClose.Location = New System.Drawing.Point(184, 127)
        Me.btnSaveAndClose.Name = "btnSaveAndClose"
        Me.btnSaveAndClose.Size = New System.Drawing.Size(101, 23)
        Me.btnSaveAndClose.TabIndex = 5
        Me.btnSaveAndClose.Text = "ثبت و خروج"
        Me.btnSaveAndClose.Tooltip = "F3"
        '
        'btnExit
        '
        Me.btnExit.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btnExit.Image = My.Resources.Resources.GrayArrowLeft16
        Me.btnExit.Location = New System.Drawing.Point(81, 127)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(101, 23)
        Me.btnExit.TabIndex = 6
        Me.btnExit.Text = "خروج"
        Me.btnExit.Tooltip = "Esc"
        '
        'btnSaveAndNew
        '
        Me.btnSaveAndNew.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSaveAndNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndNew.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btnSaveAndNew.Image = My.Resources.Resources.GraySave
        Me.btnSaveAndNew.Location = New System.Drawing.Point(287, 127)
        Me.btnSaveAndNew.Name = "btnSaveAndNew"
        Me.btnSaveAndNew.Size = New System.Drawing.Size(101, 23)
        Me.btnSaveAndNew.TabIndex = 4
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
        Me.txtRowDesc.Location = New System.Drawing.Point(9, 97)
        Me.txtRowDesc.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRowDesc.Name = "txtRowDesc"
        Me.txtRowDesc.Size = New System.Drawing.Size(379, 23)
        Me.txtRowDesc.TabIndex = 3
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX2.Location = New System.Drawing.Point(431, 92)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(99, 23)
        Me.LabelX2.TabIndex = 9
        Me.LabelX2.Text = "توضیحات"
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX1.Location = New System.Drawing.Point(431, 42)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(99, 21)
        Me.LabelX1.TabIndex = 0
        Me.LabelX1.Text = "کالا"
        '
        'FrmNewGoodNumPad
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(542, 160)
        Me.Controls.Add(Me.PanelBackground)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FrmNewGoodNumPad"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Text = "ارتباط کالا با کلیدهای صفحه کلید"
        Me.PanelBackground.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelBackground As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtRowDesc As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents btnSaveAndClose As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnExit As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnSaveAndNew As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ucfGood As MelriRia.ucFKSelector
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ucfFix_NumPad As MelriRia.ucFKSelector2
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtGoodNumPadCategory_ID_N As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
End Class
