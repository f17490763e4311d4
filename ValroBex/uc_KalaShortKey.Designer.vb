<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class uc_KalaShortKey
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(uc_KalaShortKey))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx
        Me.PanelNumPads = New DevComponents.DotNetBar.PanelEx
        Me.PanelEnter = New DevComponents.DotNetBar.PanelEx
        Me.LabelX27 = New DevComponents.DotNetBar.LabelX
        Me.LabelX28 = New DevComponents.DotNetBar.LabelX
        Me.txtKalaShortKeyCategoryName = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.PanelAdd = New DevComponents.DotNetBar.PanelEx
        Me.LabelX25 = New DevComponents.DotNetBar.LabelX
        Me.LabelX26 = New DevComponents.DotNetBar.LabelX
        Me.txtHandleKeyDown = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.Panel0 = New DevComponents.DotNetBar.PanelEx
        Me.LabelX19 = New DevComponents.DotNetBar.LabelX
        Me.lbl0 = New DevComponents.DotNetBar.LabelX
        Me.PanelDot = New DevComponents.DotNetBar.PanelEx
        Me.LabelX21 = New DevComponents.DotNetBar.LabelX
        Me.LabelX22 = New DevComponents.DotNetBar.LabelX
        Me.Panel3 = New DevComponents.DotNetBar.PanelEx
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX
        Me.lbl3 = New DevComponents.DotNetBar.LabelX
        Me.Panel2 = New DevComponents.DotNetBar.PanelEx
        Me.LabelX15 = New DevComponents.DotNetBar.LabelX
        Me.lbl2 = New DevComponents.DotNetBar.LabelX
        Me.Panel1 = New DevComponents.DotNetBar.PanelEx
        Me.LabelX17 = New DevComponents.DotNetBar.LabelX
        Me.lbl1 = New DevComponents.DotNetBar.LabelX
        Me.Panel6 = New DevComponents.DotNetBar.PanelEx
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX
        Me.lbl6 = New DevComponents.DotNetBar.LabelX
        Me.Panel5 = New DevComponents.DotNetBar.PanelEx
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX
        Me.lbl5 = New DevComponents.DotNetBar.LabelX
        Me.Panel4 = New DevComponents.DotNetBar.PanelEx
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX
        Me.lbl4 = New DevComponents.DotNetBar.LabelX
        Me.Panel9 = New DevComponents.DotNetBar.PanelEx
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX
        Me.lbl9 = New DevComponents.DotNetBar.LabelX
        Me.Panel8 = New DevComponents.DotNetBar.PanelEx
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX
        Me.lbl8 = New DevComponents.DotNetBar.LabelX
        Me.Panel7 = New DevComponents.DotNetBar.PanelEx
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX
        Me.lbl7 = New DevComponents.DotNetBar.LabelX
        Me.PanelEx1.SuspendLayout()
        Me.PanelNumPads.SuspendLayout()
        Me.PanelEnter.SuspendLayout()
        Me.PanelAdd.SuspendLayout()
        Me.Panel0.SuspendLayout()
        Me.PanelDot.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.PanelNumPads)
        Me.PanelEx1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx1.Location = New System.Drawing.Point(0, 0)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(778, 413)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 0
        '
        'PanelNumPads
        '
        Me.PanelNumPads.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelNumPads.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelNumPads.Controls.Add(Me.PanelEnter)
        Me.PanelNumPads.Controls.Add(Me.txtKalaShortKeyCategoryName)
        Me.PanelNumPads.Controls.Add(Me.PanelAdd)
        Me.PanelNumPads.Controls.Add(Me.txtHandleKeyDown)
        Me.PanelNumPads.Controls.Add(Me.Panel0)
        Me.PanelNumPads.Controls.Add(Me.PanelDot)
        Me.PanelNumPads.Controls.Add(Me.Panel3)
        Me.PanelNumPads.Controls.Add(Me.Panel2)
        Me.PanelNumPads.Controls.Add(Me.Panel1)
        Me.PanelNumPads.Controls.Add(Me.Panel6)
        Me.PanelNumPads.Controls.Add(Me.Panel5)
        Me.PanelNumPads.Controls.Add(Me.Panel4)
        Me.PanelNumPads.Controls.Add(Me.Panel9)
        Me.PanelNumPads.Controls.Add(Me.Panel8)
        Me.PanelNumPads.Controls.Add(Me.Panel7)
        Me.PanelNumPads.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNumPads.Location = New System.Drawing.Point(0, 0)
        Me.PanelNumPads.Name = "PanelNumPads"
        Me.PanelNumPads.Size = New System.Drawing.Size(778, 413)
        Me.PanelNumPads.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelNumPads.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelNumPads.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelNumPads.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelNumPads.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelNumPads.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelNumPads.Style.GradientAngle = 90
        Me.PanelNumPads.TabIndex = 2
        '
        'PanelEnter
        '
        Me.PanelEnter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelEnter.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEnter.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEnter.Controls.Add(Me.LabelX27)
        Me.PanelEnter.Controls.Add(Me.LabelX28)
        Me.PanelEnter.Location = New System.Drawing.Point(700, 213)
        Me.PanelEnter.Name = "PanelEnter"
        Me.PanelEnter.Size = New System.Drawing.Size(74, 197)
        Me.PanelEnter.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEnter.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEnter.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEnter.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEnter.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEnter.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelEnter.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEnter.Style.GradientAngle = 90
        Me.PanelEnter.TabIndex = 13
        '
        'LabelX27
        '
        Me.LabelX27.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelX27.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX27.ForeColor = System.Drawing.Color.Firebrick
        Me.LabelX27.Image = My.Resources.Resources.Enter
        Me.LabelX27.Location = New System.Drawing.Point(3, 164)
        Me.LabelX27.Name = "LabelX27"
        Me.LabelX27.Size = New System.Drawing.Size(68, 27)
        Me.LabelX27.TabIndex = 0
        Me.LabelX27.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX28
        '
        Me.LabelX28.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX28.Image = My.Resources.Resources.NextPage
        Me.LabelX28.Location = New System.Drawing.Point(3, 68)
        Me.LabelX28.Name = "LabelX28"
        Me.LabelX28.Size = New System.Drawing.Size(68, 44)
        Me.LabelX28.TabIndex = 1
        Me.LabelX28.TextAlignment = System.Drawing.StringAlignment.Center
        Me.LabelX28.WordWrap = True
        '
        'txtKalaShortKeyCategoryName
        '
        Me.txtKalaShortKeyCategoryName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKalaShortKeyCategoryName.BackColor = System.Drawing.SystemColors.Info
        '
        '
        '
        Me.txtKalaShortKeyCategoryName.Border.Class = "TextBoxBorder"
        Me.txtKalaShortKeyCategoryName.FocusHighlightEnabled = True
        Me.txtKalaShortKeyCategoryName.Location = New System.Drawing.Point(44, 3)
        Me.txtKalaShortKeyCategoryName.Name = "txtKalaShortKeyCategoryName"
        Me.txtKalaShortKeyCategoryName.ReadOnly = True
        Me.txtKalaShortKeyCategoryName.Size = New System.Drawing.Size(730, 23)
        Me.txtKalaShortKeyCategoryName.TabIndex = 1
        Me.txtKalaShortKeyCategoryName.TabStop = False
        Me.txtKalaShortKeyCategoryName.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PanelAdd
        '
        Me.PanelAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelAdd.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelAdd.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelAdd.Controls.Add(Me.LabelX25)
        Me.PanelAdd.Controls.Add(Me.LabelX26)
        Me.PanelAdd.Location = New System.Drawing.Point(700, 27)
        Me.PanelAdd.Name = "PanelAdd"
        Me.PanelAdd.Size = New System.Drawing.Size(74, 184)
        Me.PanelAdd.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelAdd.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelAdd.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelAdd.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelAdd.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelAdd.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelAdd.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelAdd.Style.GradientAngle = 90
        Me.PanelAdd.TabIndex = 12
        '
        'LabelX25
        '
        Me.LabelX25.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelX25.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX25.ForeColor = System.Drawing.Color.Firebrick
        Me.LabelX25.Image = My.Resources.Resources.Numbers_Add
        Me.LabelX25.Location = New System.Drawing.Point(3, 148)
        Me.LabelX25.Name = "LabelX25"
        Me.LabelX25.Size = New System.Drawing.Size(49, 33)
        Me.LabelX25.TabIndex = 0
        Me.LabelX25.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX26
        '
        Me.LabelX26.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX26.Image = My.Resources.Resources.PreviousPage
        Me.LabelX26.Location = New System.Drawing.Point(3, 41)
        Me.LabelX26.Name = "LabelX26"
        Me.LabelX26.Size = New System.Drawing.Size(68, 45)
        Me.LabelX26.TabIndex = 1
        Me.LabelX26.TextAlignment = System.Drawing.StringAlignment.Center
        Me.LabelX26.WordWrap = True
        '
        'txtHandleKeyDown
        '
        '
        '
        '
        Me.txtHandleKeyDown.Border.Class = "TextBoxBorder"
        Me.txtHandleKeyDown.FocusHighlightEnabled = True
        Me.txtHandleKeyDown.Location = New System.Drawing.Point(3, 3)
        Me.txtHandleKeyDown.Name = "txtHandleKeyDown"
        Me.txtHandleKeyDown.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHandleKeyDown.Size = New System.Drawing.Size(39, 23)
        Me.txtHandleKeyDown.TabIndex = 0
        '
        'Panel0
        '
        Me.Panel0.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel0.CanvasColor = System.Drawing.SystemColors.Control
        Me.Panel0.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Panel0.Controls.Add(Me.LabelX19)
        Me.Panel0.Controls.Add(Me.lbl0)
        Me.Panel0.Location = New System.Drawing.Point(3, 306)
        Me.Panel0.Name = "Panel0"
        Me.Panel0.Size = New System.Drawing.Size(465, 104)
        Me.Panel0.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.Panel0.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.Panel0.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.Panel0.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.Panel0.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.Panel0.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.Panel0.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.Panel0.Style.GradientAngle = 90
        Me.Panel0.TabIndex = 9
        '
        'LabelX19
        '
        Me.LabelX19.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelX19.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX19.ForeColor = System.Drawing.Color.Firebrick
        Me.LabelX19.Image = CType(resources.GetObject("LabelX19.Image"), System.Drawing.Image)
        Me.LabelX19.Location = New System.Drawing.Point(3, 54)
        Me.LabelX19.Name = "LabelX19"
        Me.LabelX19.Size = New System.Drawing.Size(25, 49)
        Me.LabelX19.TabIndex = 0
        Me.LabelX19.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'lbl0
        '
        Me.lbl0.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl0.Location = New System.Drawing.Point(34, 3)
        Me.lbl0.Name = "lbl0"
        Me.lbl0.Size = New System.Drawing.Size(427, 97)
        Me.lbl0.TabIndex = 1
        Me.lbl0.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbl0.WordWrap = True
        '
        'PanelDot
        '
        Me.PanelDot.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelDot.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelDot.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelDot.Controls.Add(Me.LabelX21)
        Me.PanelDot.Controls.Add(Me.LabelX22)
        Me.PanelDot.Location = New System.Drawing.Point(470, 306)
        Me.PanelDot.Name = "PanelDot"
        Me.PanelDot.Size = New System.Drawing.Size(228, 104)
        Me.PanelDot.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelDot.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelDot.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelDot.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelDot.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelDot.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.PanelDot.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelDot.Style.GradientAngle = 90
        Me.PanelDot.TabIndex = 10
        '
        'LabelX21
        '
        Me.LabelX21.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelX21.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX21.ForeColor = System.Drawing.Color.Firebrick
        Me.LabelX21.Image = My.Resources.Resources.Numbers_Dot
        Me.LabelX21.Location = New System.Drawing.Point(3, 54)
        Me.LabelX21.Name = "LabelX21"
        Me.LabelX21.Size = New System.Drawing.Size(25, 47)
        Me.LabelX21.TabIndex = 0
        Me.LabelX21.Text = "."
        Me.LabelX21.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX22
        '
        Me.LabelX22.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX22.Image = My.Resources.Resources.Exit1
        Me.LabelX22.Location = New System.Drawing.Point(46, 35)
        Me.LabelX22.Name = "LabelX22"
        Me.LabelX22.Size = New System.Drawing.Size(130, 39)
        Me.LabelX22.TabIndex = 1
        Me.LabelX22.TextAlignment = System.Drawing.StringAlignment.Center
        Me.LabelX22.WordWrap = True
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.CanvasColor = System.Drawing.SystemColors.Control
        Me.Panel3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Panel3.Controls.Add(Me.LabelX13)
        Me.Panel3.Controls.Add(Me.lbl3)
        Me.Panel3.Location = New System.Drawing.Point(470, 213)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(228, 90)
        Me.Panel3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.Panel3.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.Panel3.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.Panel3.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.Panel3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.Panel3.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.Panel3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.Panel3.Style.GradientAngle = 90
        Me.Panel3.TabIndex = 8
        '
        'LabelX13
        '
        Me.LabelX13.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelX13.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX13.ForeColor = System.Drawing.Color.Firebrick
        Me.LabelX13.Image = My.Resources.Resources.Number_3
        Me.LabelX13.Location = New System.Drawing.Point(3, 33)
        Me.LabelX13.Name = "LabelX13"
        Me.LabelX13.Size = New System.Drawing.Size(25, 56)
        Me.LabelX13.TabIndex = 0
        Me.LabelX13.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'lbl3
        '
        Me.lbl3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl3.Location = New System.Drawing.Point(34, 3)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(190, 83)
        Me.lbl3.TabIndex = 1
        Me.lbl3.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbl3.WordWrap = True
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.CanvasColor = System.Drawing.SystemColors.Control
        Me.Panel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Panel2.Controls.Add(Me.LabelX15)
        Me.Panel2.Controls.Add(Me.lbl2)
        Me.Panel2.Location = New System.Drawing.Point(240, 213)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(228, 90)
        Me.Panel2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.Panel2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.Panel2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.Panel2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.Panel2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.Panel2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.Panel2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.Panel2.Style.GradientAngle = 90
        Me.Panel2.TabIndex = 7
        '
        'LabelX15
        '
        Me.LabelX15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelX15.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX15.ForeColor = System.Drawing.Color.Firebrick
        Me.LabelX15.Image = CType(resources.GetObject("LabelX15.Image"), System.Drawing.Image)
        Me.LabelX15.Location = New System.Drawing.Point(3, 33)
        Me.LabelX15.Name = "LabelX15"
        Me.LabelX15.Size = New System.Drawing.Size(25, 56)
        Me.LabelX15.TabIndex = 0
        Me.LabelX15.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'lbl2
        '
        Me.lbl2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl2.Location = New System.Drawing.Point(32, 3)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(192, 83)
        Me.lbl2.TabIndex = 1
        Me.lbl2.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbl2.WordWrap = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.Panel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Panel1.Controls.Add(Me.LabelX17)
        Me.Panel1.Controls.Add(Me.lbl1)
        Me.Panel1.Location = New System.Drawing.Point(3, 213)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(234, 90)
        Me.Panel1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.Panel1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.Panel1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.Panel1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.Panel1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.Panel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.Panel1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.Panel1.Style.GradientAngle = 90
        Me.Panel1.TabIndex = 6
        '
        'LabelX17
        '
        Me.LabelX17.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelX17.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX17.ForeColor = System.Drawing.Color.Firebrick
        Me.LabelX17.Image = CType(resources.GetObject("LabelX17.Image"), System.Drawing.Image)
        Me.LabelX17.Location = New System.Drawing.Point(3, 33)
        Me.LabelX17.Name = "LabelX17"
        Me.LabelX17.Size = New System.Drawing.Size(25, 56)
        Me.LabelX17.TabIndex = 0
        Me.LabelX17.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'lbl1
        '
        Me.lbl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl1.Location = New System.Drawing.Point(34, 3)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(196, 83)
        Me.lbl1.TabIndex = 1
        Me.lbl1.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbl1.WordWrap = True
        '
        'Panel6
        '
        Me.Panel6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel6.CanvasColor = System.Drawing.SystemColors.Control
        Me.Panel6.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Panel6.Controls.Add(Me.LabelX7)
        Me.Panel6.Controls.Add(Me.lbl6)
        Me.Panel6.Location = New System.Drawing.Point(470, 121)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(228, 90)
        Me.Panel6.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.Panel6.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.Panel6.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.Panel6.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.Panel6.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.Panel6.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.Panel6.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.Panel6.Style.GradientAngle = 90
        Me.Panel6.TabIndex = 5
        '
        'LabelX7
        '
        Me.LabelX7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelX7.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX7.ForeColor = System.Drawing.Color.Firebrick
        Me.LabelX7.Image = My.Resources.Resources.Number_6
        Me.LabelX7.Location = New System.Drawing.Point(4, 40)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(24, 46)
        Me.LabelX7.TabIndex = 0
        Me.LabelX7.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'lbl6
        '
        Me.lbl6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl6.Location = New System.Drawing.Point(34, 3)
        Me.lbl6.Name = "lbl6"
        Me.lbl6.Size = New System.Drawing.Size(190, 83)
        Me.lbl6.TabIndex = 1
        Me.lbl6.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbl6.WordWrap = True
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.CanvasColor = System.Drawing.SystemColors.Control
        Me.Panel5.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Panel5.Controls.Add(Me.LabelX9)
        Me.Panel5.Controls.Add(Me.lbl5)
        Me.Panel5.Location = New System.Drawing.Point(240, 121)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(228, 90)
        Me.Panel5.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.Panel5.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.Panel5.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.Panel5.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.Panel5.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.Panel5.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.Panel5.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.Panel5.Style.GradientAngle = 90
        Me.Panel5.TabIndex = 4
        '
        'LabelX9
        '
        Me.LabelX9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelX9.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX9.ForeColor = System.Drawing.Color.Firebrick
        Me.LabelX9.Image = My.Resources.Resources.Number_5
        Me.LabelX9.Location = New System.Drawing.Point(3, 40)
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.Size = New System.Drawing.Size(25, 49)
        Me.LabelX9.TabIndex = 0
        Me.LabelX9.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'lbl5
        '
        Me.lbl5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl5.Location = New System.Drawing.Point(34, 3)
        Me.lbl5.Name = "lbl5"
        Me.lbl5.Size = New System.Drawing.Size(190, 83)
        Me.lbl5.TabIndex = 1
        Me.lbl5.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbl5.WordWrap = True
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.CanvasColor = System.Drawing.SystemColors.Control
        Me.Panel4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Panel4.Controls.Add(Me.LabelX11)
        Me.Panel4.Controls.Add(Me.lbl4)
        Me.Panel4.Location = New System.Drawing.Point(3, 121)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(234, 90)
        Me.Panel4.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.Panel4.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.Panel4.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.Panel4.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.Panel4.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.Panel4.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.Panel4.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.Panel4.Style.GradientAngle = 90
        Me.Panel4.TabIndex = 3
        '
        'LabelX11
        '
        Me.LabelX11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelX11.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX11.ForeColor = System.Drawing.Color.Firebrick
        Me.LabelX11.Image = My.Resources.Resources.Number_4
        Me.LabelX11.Location = New System.Drawing.Point(3, 40)
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.Size = New System.Drawing.Size(25, 49)
        Me.LabelX11.TabIndex = 0
        Me.LabelX11.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'lbl4
        '
        Me.lbl4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl4.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lbl4.Location = New System.Drawing.Point(34, 3)
        Me.lbl4.Name = "lbl4"
        Me.lbl4.Size = New System.Drawing.Size(196, 83)
        Me.lbl4.TabIndex = 1
        Me.lbl4.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbl4.WordWrap = True
        '
        'Panel9
        '
        Me.Panel9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel9.CanvasColor = System.Drawing.SystemColors.Control
        Me.Panel9.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Panel9.Controls.Add(Me.LabelX5)
        Me.Panel9.Controls.Add(Me.lbl9)
        Me.Panel9.Location = New System.Drawing.Point(470, 27)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.ShowFocusRectangle = True
        Me.Panel9.Size = New System.Drawing.Size(228, 90)
        Me.Panel9.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.Panel9.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.Panel9.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.Panel9.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.Panel9.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.Panel9.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.Panel9.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.Panel9.Style.GradientAngle = 90
        Me.Panel9.TabIndex = 2
        '
        'LabelX5
        '
        Me.LabelX5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelX5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX5.ForeColor = System.Drawing.Color.Firebrick
        Me.LabelX5.Image = My.Resources.Resources.Number_9
        Me.LabelX5.Location = New System.Drawing.Point(3, 43)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(25, 46)
        Me.LabelX5.TabIndex = 0
        Me.LabelX5.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'lbl9
        '
        Me.lbl9.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl9.Location = New System.Drawing.Point(34, 3)
        Me.lbl9.Name = "lbl9"
        Me.lbl9.Size = New System.Drawing.Size(190, 83)
        Me.lbl9.TabIndex = 1
        Me.lbl9.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbl9.WordWrap = True
        '
        'Panel8
        '
        Me.Panel8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel8.CanvasColor = System.Drawing.SystemColors.Control
        Me.Panel8.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Panel8.Controls.Add(Me.LabelX2)
        Me.Panel8.Controls.Add(Me.lbl8)
        Me.Panel8.Location = New System.Drawing.Point(240, 28)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(228, 90)
        Me.Panel8.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.Panel8.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.Panel8.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.Panel8.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.Panel8.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.Panel8.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.Panel8.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.Panel8.Style.GradientAngle = 90
        Me.Panel8.TabIndex = 1
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelX2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX2.ForeColor = System.Drawing.Color.Firebrick
        Me.LabelX2.Image = My.Resources.Resources.Number_8
        Me.LabelX2.Location = New System.Drawing.Point(3, 42)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(25, 47)
        Me.LabelX2.TabIndex = 0
        Me.LabelX2.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'lbl8
        '
        Me.lbl8.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl8.Location = New System.Drawing.Point(34, 3)
        Me.lbl8.Name = "lbl8"
        Me.lbl8.Size = New System.Drawing.Size(190, 83)
        Me.lbl8.TabIndex = 1
        Me.lbl8.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbl8.WordWrap = True
        '
        'Panel7
        '
        Me.Panel7.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel7.CanvasColor = System.Drawing.SystemColors.Control
        Me.Panel7.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Panel7.Controls.Add(Me.LabelX1)
        Me.Panel7.Controls.Add(Me.lbl7)
        Me.Panel7.Location = New System.Drawing.Point(3, 28)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(234, 90)
        Me.Panel7.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.Panel7.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.Panel7.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.Panel7.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.Panel7.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.Panel7.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.Panel7.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.Panel7.Style.GradientAngle = 90
        Me.Panel7.TabIndex = 0
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelX1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX1.ForeColor = System.Drawing.Color.Firebrick
        Me.LabelX1.Image = My.Resources.Resources.Number_7
        Me.LabelX1.Location = New System.Drawing.Point(3, 42)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(25, 45)
        Me.LabelX1.TabIndex = 0
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'lbl7
        '
        Me.lbl7.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl7.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.lbl7.Location = New System.Drawing.Point(34, 4)
        Me.lbl7.Name = "lbl7"
        Me.lbl7.Size = New System.Drawing.Size(196, 83)
        Me.lbl7.TabIndex = 1
        Me.lbl7.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbl7.WordWrap = True
        '
        'uc_KalaShortKey
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "uc_KalaShortKey"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Size = New System.Drawing.Size(778, 413)
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelNumPads.ResumeLayout(False)
        Me.PanelEnter.ResumeLayout(False)
        Me.PanelAdd.ResumeLayout(False)
        Me.Panel0.ResumeLayout(False)
        Me.PanelDot.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents txtHandleKeyDown As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents PanelNumPads As DevComponents.DotNetBar.PanelEx
    Friend WithEvents txtKalaShortKeyCategoryName As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents Panel7 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel0 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX19 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl0 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel3 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX15 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX17 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel6 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel5 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel4 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel9 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Panel8 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEnter As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX27 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX28 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelAdd As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX25 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX26 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelDot As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX21 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX22 As DevComponents.DotNetBar.LabelX

End Class
