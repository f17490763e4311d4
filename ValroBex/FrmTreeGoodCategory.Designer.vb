<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTreeGoodCategory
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmTreeGoodCategory))
        Me.PanelBackGround = New DevComponents.DotNetBar.PanelEx
        Me.btnSelect = New DevComponents.DotNetBar.ButtonX
        Me.Bar1 = New DevComponents.DotNetBar.Bar
        Me.btnFillTreeView = New DevComponents.DotNetBar.ButtonItem
        Me.btnShowAccountTreeForm = New DevComponents.DotNetBar.ButtonItem
        Me.btnChangeFont = New DevComponents.DotNetBar.ButtonItem
        Me.btnExit = New DevComponents.DotNetBar.ButtonItem
        Me.ProgressBarItem1 = New DevComponents.DotNetBar.ProgressBarItem
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.PanelBackGround.SuspendLayout()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelBackGround
        '
        Me.PanelBackGround.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelBackGround.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelBackGround.Controls.Add(Me.btnSelect)
        Me.PanelBackGround.Controls.Add(Me.Bar1)
        Me.PanelBackGround.Controls.Add(Me.TreeView1)
        Me.PanelBackGround.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBackGround.Location = New System.Drawing.Point(0, 0)
        Me.PanelBackGround.Name = "PanelBackGround"
        Me.PanelBackGround.Size = New System.Drawing.Size(784, 564)
        '
        '
        '
        Me.PanelBackGround.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelBackGround.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelBackGround.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelBackGround.Style.Border = DevComponents.DotNetBar.eBorderType.Etched
        Me.PanelBackGround.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.PanelBackGround.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelBackGround.Style.GradientAngle = 90
        Me.PanelBackGround.TabIndex = 0
        '
        'btnSelect
        '
        Me.btnSelect.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelect.ColorTable = DevComponents.DotNetBar.eButtonColor.MagentaWithBackground
        Me.btnSelect.Image = My.Resources.Resources.check21
        Me.btnSelect.Location = New System.Drawing.Point(677, 535)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(104, 26)
        Me.btnSelect.TabIndex = 19
        Me.btnSelect.Text = "انتخاب"
        Me.btnSelect.Visible = False
        '
        'Bar1
        '
        Me.Bar1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Bar1.DockSide = DevComponents.DotNetBar.eDockSide.Document
        Me.Bar1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btnFillTreeView, Me.btnShowAccountTreeForm, Me.btnChangeFont, Me.btnExit, Me.ProgressBarItem1})
        Me.Bar1.Location = New System.Drawing.Point(0, 0)
        Me.Bar1.Name = "Bar1"
        Me.Bar1.Size = New System.Drawing.Size(784, 33)
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Bar1.TabIndex = 18
        Me.Bar1.TabStop = False
        Me.Bar1.Text = "Bar1"
        '
        'btnFillTreeView
        '
        Me.btnFillTreeView.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btnFillTreeView.Image = My.Resources.Resources.GrayRefresh
        Me.btnFillTreeView.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnFillTreeView.ImagePaddingHorizontal = 8
        Me.btnFillTreeView.Name = "btnFillTreeView"
        Me.btnFillTreeView.Text = "تازه سازی"
        Me.btnFillTreeView.Tooltip = "تازه سازی"
        '
        'btnShowAccountTreeForm
        '
        Me.btnShowAccountTreeForm.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btnShowAccountTreeForm.Image = My.Resources.Resources.GrayArrowTopLeft24
        Me.btnShowAccountTreeForm.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnShowAccountTreeForm.ImagePaddingHorizontal = 8
        Me.btnShowAccountTreeForm.Name = "btnShowAccountTreeForm"
        Me.btnShowAccountTreeForm.Text = "نمایش زیر نودها"
        Me.btnShowAccountTreeForm.Tooltip = "نمایش زیر نودها"
        '
        'btnChangeFont
        '
        Me.btnChangeFont.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btnChangeFont.Image = My.Resources.Resources.GrayFont
        Me.btnChangeFont.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnChangeFont.ImagePaddingHorizontal = 8
        Me.btnChangeFont.Name = "btnChangeFont"
        Me.btnChangeFont.Text = "انتخاب فونت"
        Me.btnChangeFont.Tooltip = "انتخاب فونت"
        '
        'btnExit
        '
        Me.btnExit.Image = My.Resources.Resources.GrayExit3
        Me.btnExit.ImageListSizeSelection = CType(-1, DevComponents.DotNetBar.eButtonImageListSelection)
        Me.btnExit.ImagePaddingHorizontal = 8
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Text = "خروج"
        Me.btnExit.Tooltip = "خروج"
        '
        'ProgressBarItem1
        '
        Me.ProgressBarItem1.ChunkGradientAngle = 0.0!
        Me.ProgressBarItem1.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ProgressBarItem1.Name = "ProgressBarItem1"
        Me.ProgressBarItem1.RecentlyUsed = False
        Me.ProgressBarItem1.Text = "... در حال انجام عملیات "
        Me.ProgressBarItem1.TextVisible = True
        Me.ProgressBarItem1.Visible = False
        Me.ProgressBarItem1.Width = 150
        '
        'TreeView1
        '
        Me.TreeView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TreeView1.Location = New System.Drawing.Point(3, 36)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.RightToLeftLayout = True
        Me.TreeView1.Size = New System.Drawing.Size(778, 497)
        Me.TreeView1.TabIndex = 0
        '
        'FrmTreeGoodCategory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 564)
        Me.Controls.Add(Me.PanelBackGround)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FrmTreeGoodCategory"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Text = "درختواره طبقه بندی کالاها"
        Me.PanelBackGround.ResumeLayout(False)
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelBackGround As DevComponents.DotNetBar.PanelEx
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents btnFillTreeView As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnShowAccountTreeForm As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnExit As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ProgressBarItem1 As DevComponents.DotNetBar.ProgressBarItem
    Friend WithEvents btnChangeFont As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btnSelect As DevComponents.DotNetBar.ButtonX
End Class
