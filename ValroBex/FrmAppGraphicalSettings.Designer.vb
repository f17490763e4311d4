<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAppGraphicalSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAppGraphicalSettings))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx
        Me.chkIsFormOwnerActive = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.ColorPicker_GridEX_SelectionBackColor = New DevComponents.DotNetBar.ColorPickerButton
        Me.ColorPicker_GridEX_AlternatingBackColor = New DevComponents.DotNetBar.ColorPickerButton
        Me.chkGridEX_AlternatingColorsEnabled = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX
        Me.cboAppFormsViewMode = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.btnSave = New DevComponents.DotNetBar.ButtonX
        Me.btnExit = New DevComponents.DotNetBar.ButtonX
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX
        Me.cboBackgrndPicLayout = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.txtBackGrndPicpath = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX
        Me.btnSelectBackGrndPic = New DevComponents.DotNetBar.ButtonX
        Me.picBackGrndPreview = New System.Windows.Forms.PictureBox
        Me.cboOffice2007colorTable = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX
        Me.PanelEx1.SuspendLayout()
        CType(Me.picBackGrndPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.chkIsFormOwnerActive)
        Me.PanelEx1.Controls.Add(Me.ColorPicker_GridEX_SelectionBackColor)
        Me.PanelEx1.Controls.Add(Me.ColorPicker_GridEX_AlternatingBackColor)
        Me.PanelEx1.Controls.Add(Me.chkGridEX_AlternatingColorsEnabled)
        Me.PanelEx1.Controls.Add(Me.LabelX4)
        Me.PanelEx1.Controls.Add(Me.cboAppFormsViewMode)
        Me.PanelEx1.Controls.Add(Me.btnSave)
        Me.PanelEx1.Controls.Add(Me.btnExit)
        Me.PanelEx1.Controls.Add(Me.LabelX3)
        Me.PanelEx1.Controls.Add(Me.cboBackgrndPicLayout)
        Me.PanelEx1.Controls.Add(Me.txtBackGrndPicpath)
        Me.PanelEx1.Controls.Add(Me.LabelX2)
        Me.PanelEx1.Controls.Add(Me.btnSelectBackGrndPic)
        Me.PanelEx1.Controls.Add(Me.picBackGrndPreview)
        Me.PanelEx1.Controls.Add(Me.cboOffice2007colorTable)
        Me.PanelEx1.Controls.Add(Me.LabelX1)
        Me.PanelEx1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx1.Location = New System.Drawing.Point(0, 0)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(571, 229)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 0
        '
        'chkIsFormOwnerActive
        '
        Me.chkIsFormOwnerActive.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkIsFormOwnerActive.Location = New System.Drawing.Point(174, 118)
        Me.chkIsFormOwnerActive.Name = "chkIsFormOwnerActive"
        Me.chkIsFormOwnerActive.Size = New System.Drawing.Size(209, 23)
        Me.chkIsFormOwnerActive.TabIndex = 137
        Me.chkIsFormOwnerActive.Text = "رعایت قانون پدر و فرزندی در فرمها"
        '
        'ColorPicker_GridEX_SelectionBackColor
        '
        Me.ColorPicker_GridEX_SelectionBackColor.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ColorPicker_GridEX_SelectionBackColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColorPicker_GridEX_SelectionBackColor.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ColorPicker_GridEX_SelectionBackColor.Image = CType(resources.GetObject("ColorPicker_GridEX_SelectionBackColor.Image"), System.Drawing.Image)
        Me.ColorPicker_GridEX_SelectionBackColor.Location = New System.Drawing.Point(153, 178)
        Me.ColorPicker_GridEX_SelectionBackColor.Name = "ColorPicker_GridEX_SelectionBackColor"
        Me.ColorPicker_GridEX_SelectionBackColor.SelectedColorImageRectangle = New System.Drawing.Rectangle(2, 2, 12, 12)
        Me.ColorPicker_GridEX_SelectionBackColor.Size = New System.Drawing.Size(230, 23)
        Me.ColorPicker_GridEX_SelectionBackColor.TabIndex = 136
        Me.ColorPicker_GridEX_SelectionBackColor.Text = "انتخاب رنگ رکورد انتخاب شده"
        Me.ColorPicker_GridEX_SelectionBackColor.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Right
        '
        'ColorPicker_GridEX_AlternatingBackColor
        '
        Me.ColorPicker_GridEX_AlternatingBackColor.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ColorPicker_GridEX_AlternatingBackColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ColorPicker_GridEX_AlternatingBackColor.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ColorPicker_GridEX_AlternatingBackColor.Image = CType(resources.GetObject("ColorPicker_GridEX_AlternatingBackColor.Image"), System.Drawing.Image)
        Me.ColorPicker_GridEX_AlternatingBackColor.Location = New System.Drawing.Point(153, 149)
        Me.ColorPicker_GridEX_AlternatingBackColor.Name = "ColorPicker_GridEX_AlternatingBackColor"
        Me.ColorPicker_GridEX_AlternatingBackColor.SelectedColorImageRectangle = New System.Drawing.Rectangle(2, 2, 12, 12)
        Me.ColorPicker_GridEX_AlternatingBackColor.Size = New System.Drawing.Size(129, 23)
        Me.ColorPicker_GridEX_AlternatingBackColor.TabIndex = 135
        Me.ColorPicker_GridEX_AlternatingBackColor.Text = "انتخاب رنگ"
        Me.ColorPicker_GridEX_AlternatingBackColor.TextAlignment = DevComponents.DotNetBar.eButtonTextAlignment.Right
        '
        'chkGridEX_AlternatingColorsEnabled
        '
        Me.chkGridEX_AlternatingColorsEnabled.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkGridEX_AlternatingColorsEnabled.Location = New System.Drawing.Point(288, 149)
        Me.chkGridEX_AlternatingColorsEnabled.Name = "chkGridEX_AlternatingColorsEnabled"
        Me.chkGridEX_AlternatingColorsEnabled.Size = New System.Drawing.Size(278, 23)
        Me.chkGridEX_AlternatingColorsEnabled.TabIndex = 134
        Me.chkGridEX_AlternatingColorsEnabled.Text = "شبکه های نمایش داده یک در میان رنگی شوند"
        '
        'LabelX4
        '
        Me.LabelX4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX4.Location = New System.Drawing.Point(389, 89)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(177, 23)
        Me.LabelX4.TabIndex = 133
        Me.LabelX4.Text = "نحوه نمایش فرمهای برنامه"
        '
        'cboAppFormsViewMode
        '
        Me.cboAppFormsViewMode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboAppFormsViewMode.DisplayMember = "Text"
        Me.cboAppFormsViewMode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboAppFormsViewMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAppFormsViewMode.ItemHeight = 17
        Me.cboAppFormsViewMode.Location = New System.Drawing.Point(153, 89)
        Me.cboAppFormsViewMode.Name = "cboAppFormsViewMode"
        Me.cboAppFormsViewMode.Size = New System.Drawing.Size(230, 23)
        Me.cboAppFormsViewMode.TabIndex = 132
        '
        'btnSave
        '
        Me.btnSave.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnSave.Location = New System.Drawing.Point(500, 194)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(66, 23)
        Me.btnSave.TabIndex = 130
        Me.btnSave.Text = "ذخیره"
        '
        'btnExit
        '
        Me.btnExit.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnExit.Location = New System.Drawing.Point(433, 194)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(66, 23)
        Me.btnExit.TabIndex = 131
        Me.btnExit.Text = "انصراف"
        '
        'LabelX3
        '
        Me.LabelX3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX3.Location = New System.Drawing.Point(389, 63)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(177, 23)
        Me.LabelX3.TabIndex = 128
        Me.LabelX3.Text = "نوع نمایش تصویر"
        '
        'cboBackgrndPicLayout
        '
        Me.cboBackgrndPicLayout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboBackgrndPicLayout.DisplayMember = "Text"
        Me.cboBackgrndPicLayout.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboBackgrndPicLayout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBackgrndPicLayout.ItemHeight = 17
        Me.cboBackgrndPicLayout.Location = New System.Drawing.Point(153, 63)
        Me.cboBackgrndPicLayout.Name = "cboBackgrndPicLayout"
        Me.cboBackgrndPicLayout.Size = New System.Drawing.Size(230, 23)
        Me.cboBackgrndPicLayout.TabIndex = 127
        '
        'txtBackGrndPicpath
        '
        Me.txtBackGrndPicpath.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBackGrndPicpath.BackColor = System.Drawing.SystemColors.Info
        '
        '
        '
        Me.txtBackGrndPicpath.Border.Class = "TextBoxBorder"
        Me.txtBackGrndPicpath.Location = New System.Drawing.Point(153, 37)
        Me.txtBackGrndPicpath.Name = "txtBackGrndPicpath"
        Me.txtBackGrndPicpath.ReadOnly = True
        Me.txtBackGrndPicpath.Size = New System.Drawing.Size(230, 23)
        Me.txtBackGrndPicpath.TabIndex = 126
        Me.txtBackGrndPicpath.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX2.Location = New System.Drawing.Point(426, 37)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(140, 23)
        Me.LabelX2.TabIndex = 125
        Me.LabelX2.Text = "تصویر زمینه"
        '
        'btnSelectBackGrndPic
        '
        Me.btnSelectBackGrndPic.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSelectBackGrndPic.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelectBackGrndPic.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnSelectBackGrndPic.Location = New System.Drawing.Point(385, 37)
        Me.btnSelectBackGrndPic.Name = "btnSelectBackGrndPic"
        Me.btnSelectBackGrndPic.Size = New System.Drawing.Size(27, 23)
        Me.btnSelectBackGrndPic.TabIndex = 124
        Me.btnSelectBackGrndPic.Text = "..."
        '
        'picBackGrndPreview
        '
        Me.picBackGrndPreview.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picBackGrndPreview.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picBackGrndPreview.Location = New System.Drawing.Point(3, 12)
        Me.picBackGrndPreview.Name = "picBackGrndPreview"
        Me.picBackGrndPreview.Size = New System.Drawing.Size(144, 205)
        Me.picBackGrndPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picBackGrndPreview.TabIndex = 123
        Me.picBackGrndPreview.TabStop = False
        '
        'cboOffice2007colorTable
        '
        Me.cboOffice2007colorTable.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboOffice2007colorTable.DisplayMember = "Text"
        Me.cboOffice2007colorTable.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboOffice2007colorTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOffice2007colorTable.ItemHeight = 17
        Me.cboOffice2007colorTable.Location = New System.Drawing.Point(153, 11)
        Me.cboOffice2007colorTable.Name = "cboOffice2007colorTable"
        Me.cboOffice2007colorTable.Size = New System.Drawing.Size(230, 23)
        Me.cboOffice2007colorTable.TabIndex = 12
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX1.Location = New System.Drawing.Point(389, 11)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(177, 23)
        Me.LabelX1.TabIndex = 11
        Me.LabelX1.Text = "رنگ فرمها"
        '
        'FrmAppGraphicalSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(571, 229)
        Me.Controls.Add(Me.PanelEx1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MinimumSize = New System.Drawing.Size(452, 202)
        Me.Name = "FrmAppGraphicalSettings"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Text = "تنظیمات ظاهر گرافیکی برنامه"
        Me.PanelEx1.ResumeLayout(False)
        CType(Me.picBackGrndPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents cboOffice2007colorTable As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents picBackGrndPreview As System.Windows.Forms.PictureBox
    Friend WithEvents txtBackGrndPicpath As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents btnSelectBackGrndPic As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cboBackgrndPicLayout As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents btnSave As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnExit As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cboAppFormsViewMode As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents ColorPicker_GridEX_AlternatingBackColor As DevComponents.DotNetBar.ColorPickerButton
    Friend WithEvents chkGridEX_AlternatingColorsEnabled As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ColorPicker_GridEX_SelectionBackColor As DevComponents.DotNetBar.ColorPickerButton
    Friend WithEvents chkIsFormOwnerActive As DevComponents.DotNetBar.Controls.CheckBoxX
End Class
