<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uc_GoodSelector
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim GridEX1_DesignTimeLayout As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uc_GoodSelector))
        Me.txtSearch = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.btnEN_FA = New DevComponents.DotNetBar.ButtonX()
        Me.GridEX1 = New Janus.Windows.GridEX.GridEX()
        Me.PanelMaximumHeight = New DevComponents.DotNetBar.PanelEx()
        Me.PanelMinimumHeight = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx1.SuspendLayout()
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtSearch
        '
        Me.txtSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtSearch.Border.Class = "TextBoxBorder"
        Me.txtSearch.FocusHighlightEnabled = True
        Me.txtSearch.Location = New System.Drawing.Point(3, 3)
        Me.txtSearch.MaxLength = 50
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(436, 23)
        Me.txtSearch.TabIndex = 2
        Me.txtSearch.WatermarkColor = System.Drawing.SystemColors.ControlLight
        Me.txtSearch.WatermarkFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearch.WatermarkText = "جستجوی نام یا بارکد کالا"
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.btnEN_FA)
        Me.PanelEx1.Controls.Add(Me.GridEX1)
        Me.PanelEx1.Controls.Add(Me.txtSearch)
        Me.PanelEx1.Controls.Add(Me.PanelMaximumHeight)
        Me.PanelEx1.Controls.Add(Me.PanelMinimumHeight)
        Me.PanelEx1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx1.Location = New System.Drawing.Point(0, 0)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(471, 28)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 3
        '
        'btnEN_FA
        '
        Me.btnEN_FA.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnEN_FA.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEN_FA.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnEN_FA.Location = New System.Drawing.Point(441, 3)
        Me.btnEN_FA.Name = "btnEN_FA"
        Me.btnEN_FA.Size = New System.Drawing.Size(27, 22)
        Me.btnEN_FA.TabIndex = 10
        Me.btnEN_FA.TabStop = False
        Me.btnEN_FA.Text = "FA"
        '
        'GridEX1
        '
        Me.GridEX1.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.GridEX1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridEX1.ColumnAutoResize = True
        Me.GridEX1.ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.[True]
        GridEX1_DesignTimeLayout.LayoutString = resources.GetString("GridEX1_DesignTimeLayout.LayoutString")
        Me.GridEX1.DesignTimeLayout = GridEX1_DesignTimeLayout
        Me.GridEX1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridEX1.GridLineStyle = Janus.Windows.GridEX.GridLineStyle.Solid
        Me.GridEX1.GroupByBoxVisible = False
        Me.GridEX1.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.GridEX1.Location = New System.Drawing.Point(3, 27)
        Me.GridEX1.Name = "GridEX1"
        Me.GridEX1.RowHeaderContent = Janus.Windows.GridEX.RowHeaderContent.Position
        Me.GridEX1.Size = New System.Drawing.Size(465, 212)
        Me.GridEX1.TabIndex = 9
        Me.GridEX1.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.ControlNavigation
        Me.GridEX1.TabStop = False
        Me.GridEX1.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
        '
        'PanelMaximumHeight
        '
        Me.PanelMaximumHeight.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelMaximumHeight.Location = New System.Drawing.Point(169, 0)
        Me.PanelMaximumHeight.Name = "PanelMaximumHeight"
        Me.PanelMaximumHeight.Size = New System.Drawing.Size(123, 242)
        Me.PanelMaximumHeight.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelMaximumHeight.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelMaximumHeight.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelMaximumHeight.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelMaximumHeight.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelMaximumHeight.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelMaximumHeight.Style.GradientAngle = 90
        Me.PanelMaximumHeight.TabIndex = 7
        Me.PanelMaximumHeight.Text = "حداکثر ارتفاع کنترل"
        Me.PanelMaximumHeight.Visible = False
        '
        'PanelMinimumHeight
        '
        Me.PanelMinimumHeight.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelMinimumHeight.Location = New System.Drawing.Point(81, 0)
        Me.PanelMinimumHeight.Name = "PanelMinimumHeight"
        Me.PanelMinimumHeight.Size = New System.Drawing.Size(70, 28)
        Me.PanelMinimumHeight.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelMinimumHeight.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelMinimumHeight.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelMinimumHeight.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelMinimumHeight.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelMinimumHeight.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelMinimumHeight.Style.GradientAngle = 90
        Me.PanelMinimumHeight.TabIndex = 8
        Me.PanelMinimumHeight.Text = "حداقل ارتفاع کنترل"
        Me.PanelMinimumHeight.Visible = False
        '
        'uc_GoodSelector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "uc_GoodSelector"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Size = New System.Drawing.Size(471, 28)
        Me.PanelEx1.ResumeLayout(False)
        CType(Me.GridEX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtSearch As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelMaximumHeight As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelMinimumHeight As DevComponents.DotNetBar.PanelEx
    Friend WithEvents GridEX1 As Janus.Windows.GridEX.GridEX
    Friend WithEvents btnEN_FA As DevComponents.DotNetBar.ButtonX

End Class
