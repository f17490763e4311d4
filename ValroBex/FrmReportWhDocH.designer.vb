<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmReportWhDocH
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
        Dim ChartArea7 As Dundas.Charting.WinControl.ChartArea = New Dundas.Charting.WinControl.ChartArea
        Dim Legend7 As Dundas.Charting.WinControl.Legend = New Dundas.Charting.WinControl.Legend
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmReportWhDocH))
        Dim Series7 As Dundas.Charting.WinControl.Series = New Dundas.Charting.WinControl.Series
        Me.PanelBackGround = New DevComponents.DotNetBar.PanelEx
        Me.lblProgressStatus = New DevComponents.DotNetBar.LabelX
        Me.btnExit = New DevComponents.DotNetBar.ButtonX
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX
        Me.cboFix_WhDocType2_ID = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.btnNextYear = New DevComponents.DotNetBar.ButtonX
        Me.btnPreviousYear = New DevComponents.DotNetBar.ButtonX
        Me.txtYear = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.Chart1 = New Dundas.Charting.WinControl.Chart
        Me.PanelBackGround.SuspendLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelBackGround
        '
        Me.PanelBackGround.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelBackGround.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelBackGround.Controls.Add(Me.lblProgressStatus)
        Me.PanelBackGround.Controls.Add(Me.btnExit)
        Me.PanelBackGround.Controls.Add(Me.LabelX1)
        Me.PanelBackGround.Controls.Add(Me.cboFix_WhDocType2_ID)
        Me.PanelBackGround.Controls.Add(Me.btnNextYear)
        Me.PanelBackGround.Controls.Add(Me.btnPreviousYear)
        Me.PanelBackGround.Controls.Add(Me.txtYear)
        Me.PanelBackGround.Controls.Add(Me.Chart1)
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
        'lblProgressStatus
        '
        Me.lblProgressStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblProgressStatus.ForeColor = System.Drawing.Color.Maroon
        Me.lblProgressStatus.Location = New System.Drawing.Point(3, 9)
        Me.lblProgressStatus.Name = "lblProgressStatus"
        Me.lblProgressStatus.Size = New System.Drawing.Size(422, 20)
        Me.lblProgressStatus.TabIndex = 41
        '
        'btnExit
        '
        Me.btnExit.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnExit.Image = My.Resources.Resources.GrayExit3
        Me.btnExit.Location = New System.Drawing.Point(431, 3)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(31, 30)
        Me.btnExit.TabIndex = 36
        Me.btnExit.TabStop = False
        Me.btnExit.Tooltip = "خروج"
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX1.Location = New System.Drawing.Point(639, 8)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(53, 21)
        Me.LabelX1.TabIndex = 35
        Me.LabelX1.Text = "نوع فاکتور"
        '
        'cboFix_WhDocType2_ID
        '
        Me.cboFix_WhDocType2_ID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFix_WhDocType2_ID.DisplayMember = "Text"
        Me.cboFix_WhDocType2_ID.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboFix_WhDocType2_ID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFix_WhDocType2_ID.ItemHeight = 15
        Me.cboFix_WhDocType2_ID.Location = New System.Drawing.Point(468, 8)
        Me.cboFix_WhDocType2_ID.Name = "cboFix_WhDocType2_ID"
        Me.cboFix_WhDocType2_ID.Size = New System.Drawing.Size(165, 21)
        Me.cboFix_WhDocType2_ID.TabIndex = 34
        '
        'btnNextYear
        '
        Me.btnNextYear.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnNextYear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNextYear.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnNextYear.Image = My.Resources.Resources.GrayBrNext
        Me.btnNextYear.Location = New System.Drawing.Point(759, 8)
        Me.btnNextYear.Name = "btnNextYear"
        Me.btnNextYear.Size = New System.Drawing.Size(22, 21)
        Me.btnNextYear.TabIndex = 33
        Me.btnNextYear.TabStop = False
        Me.btnNextYear.Tooltip = "سال بعد"
        '
        'btnPreviousYear
        '
        Me.btnPreviousYear.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnPreviousYear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreviousYear.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnPreviousYear.Image = My.Resources.Resources.GrayBrPrev
        Me.btnPreviousYear.Location = New System.Drawing.Point(696, 8)
        Me.btnPreviousYear.Name = "btnPreviousYear"
        Me.btnPreviousYear.Size = New System.Drawing.Size(22, 21)
        Me.btnPreviousYear.TabIndex = 32
        Me.btnPreviousYear.TabStop = False
        Me.btnPreviousYear.Tooltip = "سال قبل"
        '
        'txtYear
        '
        Me.txtYear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtYear.BackColor = System.Drawing.SystemColors.Info
        '
        '
        '
        Me.txtYear.Border.Class = "TextBoxBorder"
        Me.txtYear.FocusHighlightEnabled = True
        Me.txtYear.Location = New System.Drawing.Point(720, 8)
        Me.txtYear.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtYear.Name = "txtYear"
        Me.txtYear.ReadOnly = True
        Me.txtYear.Size = New System.Drawing.Size(37, 21)
        Me.txtYear.TabIndex = 31
        Me.txtYear.TabStop = False
        Me.txtYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Chart1
        '
        Me.Chart1.AlwaysRecreateHotregions = True
        Me.Chart1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Chart1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Chart1.BackGradientEndColor = System.Drawing.Color.White
        Me.Chart1.BackGradientType = Dundas.Charting.WinControl.GradientType.DiagonalLeft
        Me.Chart1.BorderLineColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.Chart1.BorderLineStyle = Dundas.Charting.WinControl.ChartDashStyle.Solid
        Me.Chart1.BorderSkin.FrameBackColor = System.Drawing.Color.CornflowerBlue
        Me.Chart1.BorderSkin.FrameBackGradientEndColor = System.Drawing.Color.CornflowerBlue
        Me.Chart1.BorderSkin.PageColor = System.Drawing.SystemColors.Control
        Me.Chart1.BorderSkin.SkinStyle = Dundas.Charting.WinControl.BorderSkinStyle.Emboss
        ChartArea7.AxisX.MajorGrid.LineColor = System.Drawing.Color.Silver
        ChartArea7.AxisX.MinorGrid.LineColor = System.Drawing.Color.Silver
        ChartArea7.AxisX2.MajorGrid.LineColor = System.Drawing.Color.Silver
        ChartArea7.AxisX2.MinorGrid.LineColor = System.Drawing.Color.Silver
        ChartArea7.AxisY.MajorGrid.LineColor = System.Drawing.Color.Silver
        ChartArea7.AxisY.MinorGrid.LineColor = System.Drawing.Color.Silver
        ChartArea7.AxisY2.MajorGrid.LineColor = System.Drawing.Color.Silver
        ChartArea7.AxisY2.MinorGrid.LineColor = System.Drawing.Color.Silver
        ChartArea7.BackColor = System.Drawing.Color.White
        ChartArea7.BorderColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(105, Byte), Integer))
        ChartArea7.BorderStyle = Dundas.Charting.WinControl.ChartDashStyle.Solid
        ChartArea7.Name = "Default"
        ChartArea7.ShadowOffset = 2
        Me.Chart1.ChartAreas.Add(ChartArea7)
        Legend7.BackColor = System.Drawing.Color.White
        Legend7.BorderColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(105, Byte), Integer))
        Legend7.Enabled = False
        Legend7.Name = "Default"
        Legend7.ShadowOffset = 2
        Me.Chart1.Legends.Add(Legend7)
        Me.Chart1.Location = New System.Drawing.Point(3, 35)
        Me.Chart1.Name = "Chart1"
        Me.Chart1.Palette = Dundas.Charting.WinControl.ChartColorPalette.Pastel
        Series7.BorderColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(105, Byte), Integer))
        Series7.Name = "Series1"
        Series7.PaletteCustomColors = New System.Drawing.Color(-1) {}
        Series7.ShadowOffset = 2
        Me.Chart1.Series.Add(Series7)
        Me.Chart1.Size = New System.Drawing.Size(778, 525)
        Me.Chart1.TabIndex = 0
        Me.Chart1.Text = "Chart1"
        Me.Chart1.UI.Toolbar.BorderColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.Chart1.UI.Toolbar.BorderSkin.PageColor = System.Drawing.Color.Transparent
        Me.Chart1.UI.Toolbar.BorderSkin.SkinStyle = Dundas.Charting.WinControl.BorderSkinStyle.Emboss
        Me.Chart1.UI.Toolbar.Enabled = True
        '
        'FrmReportWhDocH
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 564)
        Me.Controls.Add(Me.PanelBackGround)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FrmReportWhDocH"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Text = "نمودار خرید و فروش سالانه"
        Me.PanelBackGround.ResumeLayout(False)
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelBackGround As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Chart1 As Dundas.Charting.WinControl.Chart
    Friend WithEvents btnPreviousYear As DevComponents.DotNetBar.ButtonX
    Friend WithEvents txtYear As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents btnNextYear As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cboFix_WhDocType2_ID As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents btnExit As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lblProgressStatus As DevComponents.DotNetBar.LabelX
End Class
