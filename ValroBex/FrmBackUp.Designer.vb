<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBackUp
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBackUp))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx
        Me.chkAutoBackUp = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.UcProgress1 = New MelriRia.ucProgress
        Me.lblWait1 = New DevComponents.DotNetBar.LabelX
        Me.lblWait2 = New DevComponents.DotNetBar.LabelX
        Me.ReflectionImage2 = New DevComponents.DotNetBar.Controls.ReflectionImage
        Me.btnOK = New DevComponents.DotNetBar.ButtonX
        Me.btnExit = New DevComponents.DotNetBar.ButtonX
        Me.txtPath = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX
        Me.btnSelectPath = New DevComponents.DotNetBar.ButtonX
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.chkAutoBackUp)
        Me.PanelEx1.Controls.Add(Me.UcProgress1)
        Me.PanelEx1.Controls.Add(Me.lblWait1)
        Me.PanelEx1.Controls.Add(Me.lblWait2)
        Me.PanelEx1.Controls.Add(Me.ReflectionImage2)
        Me.PanelEx1.Controls.Add(Me.btnOK)
        Me.PanelEx1.Controls.Add(Me.btnExit)
        Me.PanelEx1.Controls.Add(Me.txtPath)
        Me.PanelEx1.Controls.Add(Me.LabelX1)
        Me.PanelEx1.Controls.Add(Me.btnSelectPath)
        Me.PanelEx1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx1.Location = New System.Drawing.Point(0, 0)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(526, 205)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 0
        '
        'chkAutoBackUp
        '
        Me.chkAutoBackUp.Location = New System.Drawing.Point(92, 181)
        Me.chkAutoBackUp.Name = "chkAutoBackUp"
        Me.chkAutoBackUp.Size = New System.Drawing.Size(267, 21)
        Me.chkAutoBackUp.TabIndex = 13
        Me.chkAutoBackUp.Text = "نمایش فرم تهیه نسخه پشتیبان هنگام خروج از برنامه "
        '
        'UcProgress1
        '
        Me.UcProgress1.BackColor = System.Drawing.Color.Transparent
        Me.UcProgress1.Location = New System.Drawing.Point(229, 102)
        Me.UcProgress1.Name = "UcProgress1"
        Me.UcProgress1.Size = New System.Drawing.Size(144, 20)
        Me.UcProgress1.TabIndex = 12
        Me.UcProgress1.TimerInterval = 300
        Me.UcProgress1.Visible = False
        '
        'lblWait1
        '
        Me.lblWait1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lblWait1.Location = New System.Drawing.Point(255, 77)
        Me.lblWait1.Name = "lblWait1"
        Me.lblWait1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWait1.Size = New System.Drawing.Size(109, 19)
        Me.lblWait1.TabIndex = 11
        Me.lblWait1.Text = "Please wait..."
        Me.lblWait1.Visible = False
        '
        'lblWait2
        '
        Me.lblWait2.Location = New System.Drawing.Point(149, 148)
        Me.lblWait2.Name = "lblWait2"
        Me.lblWait2.Size = New System.Drawing.Size(370, 27)
        Me.lblWait2.TabIndex = 10
        Me.lblWait2.Text = "سیستم در حال انجام عملیات می باشد ، لطفآ تا پایان عملیات منتظر بمانید..."
        Me.lblWait2.Visible = False
        '
        'ReflectionImage2
        '
        Me.ReflectionImage2.Image = My.Resources.Resources.hard_drive_backups
        Me.ReflectionImage2.Location = New System.Drawing.Point(3, 28)
        Me.ReflectionImage2.Name = "ReflectionImage2"
        Me.ReflectionImage2.Size = New System.Drawing.Size(135, 201)
        Me.ReflectionImage2.TabIndex = 9
        '
        'btnOK
        '
        Me.btnOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnOK.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnOK.Location = New System.Drawing.Point(443, 181)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(76, 21)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "تائید"
        '
        'btnExit
        '
        Me.btnExit.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnExit.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnExit.Location = New System.Drawing.Point(365, 181)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(76, 21)
        Me.btnExit.TabIndex = 1
        Me.btnExit.Text = "خروج"
        '
        'txtPath
        '
        Me.txtPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPath.BackColor = System.Drawing.SystemColors.Info
        '
        '
        '
        Me.txtPath.Border.Class = "TextBoxBorder"
        Me.txtPath.FocusHighlightEnabled = True
        Me.txtPath.Location = New System.Drawing.Point(3, 5)
        Me.txtPath.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.ReadOnly = True
        Me.txtPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPath.Size = New System.Drawing.Size(404, 21)
        Me.txtPath.TabIndex = 6
        Me.txtPath.TabStop = False
        '
        'LabelX1
        '
        Me.LabelX1.Location = New System.Drawing.Point(444, 5)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(75, 21)
        Me.LabelX1.TabIndex = 0
        Me.LabelX1.Text = "انتخاب مسیر"
        '
        'btnSelectPath
        '
        Me.btnSelectPath.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSelectPath.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnSelectPath.Location = New System.Drawing.Point(410, 5)
        Me.btnSelectPath.Name = "btnSelectPath"
        Me.btnSelectPath.Size = New System.Drawing.Size(28, 21)
        Me.btnSelectPath.TabIndex = 1
        Me.btnSelectPath.Text = "..."
        '
        'FrmBackUp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(526, 205)
        Me.Controls.Add(Me.PanelEx1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmBackUp"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "تهیه نسخه پشتیبان"
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents btnSelectPath As DevComponents.DotNetBar.ButtonX
    Friend WithEvents txtPath As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents btnOK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnExit As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ReflectionImage2 As DevComponents.DotNetBar.Controls.ReflectionImage
    Friend WithEvents lblWait1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblWait2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents UcProgress1 As MelriRia.ucProgress
    Friend WithEvents chkAutoBackUp As DevComponents.DotNetBar.Controls.CheckBoxX
End Class
