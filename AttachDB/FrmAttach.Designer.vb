Imports DevComponents.DotNetBar

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAttach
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAttach))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.cmdCancel = New DevComponents.DotNetBar.ButtonX()
        Me.btnAttach = New DevComponents.DotNetBar.ButtonX()
        Me.lblWait1 = New DevComponents.DotNetBar.LabelX()
        Me.UcProgress1 = New MelriRia.ucProgress()
        Me.ReflectionImage1 = New DevComponents.DotNetBar.Controls.ReflectionImage()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.cmdCancel)
        Me.PanelEx1.Controls.Add(Me.btnAttach)
        Me.PanelEx1.Controls.Add(Me.lblWait1)
        Me.PanelEx1.Controls.Add(Me.UcProgress1)
        Me.PanelEx1.Controls.Add(Me.ReflectionImage1)
        Me.PanelEx1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx1.Location = New System.Drawing.Point(0, 0)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(463, 101)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 0
        '
        'cmdCancel
        '
        Me.cmdCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cmdCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.cmdCancel.Enabled = False
        Me.cmdCancel.Location = New System.Drawing.Point(229, 70)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 62
        Me.cmdCancel.Text = "خروج"
        '
        'btnAttach
        '
        Me.btnAttach.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnAttach.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btnAttach.Location = New System.Drawing.Point(310, 70)
        Me.btnAttach.Name = "btnAttach"
        Me.btnAttach.Size = New System.Drawing.Size(75, 23)
        Me.btnAttach.TabIndex = 61
        Me.btnAttach.Text = "ادامه"
        '
        'lblWait1
        '
        Me.lblWait1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lblWait1.Location = New System.Drawing.Point(32, 12)
        Me.lblWait1.Name = "lblWait1"
        Me.lblWait1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblWait1.Size = New System.Drawing.Size(109, 19)
        Me.lblWait1.TabIndex = 60
        Me.lblWait1.Text = "Please wait..."
        Me.lblWait1.Visible = False
        '
        'UcProgress1
        '
        Me.UcProgress1.BackColor = System.Drawing.Color.Transparent
        Me.UcProgress1.Location = New System.Drawing.Point(16, 38)
        Me.UcProgress1.Name = "UcProgress1"
        Me.UcProgress1.Size = New System.Drawing.Size(144, 20)
        Me.UcProgress1.TabIndex = 6
        Me.UcProgress1.TimerInterval = 300
        Me.UcProgress1.Visible = False
        '
        'ReflectionImage1
        '
        Me.ReflectionImage1.Image = Global.AttachDB.My.Resources.Resources.data_add
        Me.ReflectionImage1.Location = New System.Drawing.Point(391, 12)
        Me.ReflectionImage1.Name = "ReflectionImage1"
        Me.ReflectionImage1.Size = New System.Drawing.Size(60, 81)
        Me.ReflectionImage1.TabIndex = 5
        '
        'FrmAttach
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(463, 101)
        Me.Controls.Add(Me.PanelEx1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAttach"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "متصل کردن فایل پایگاه داده به سرور"
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ReflectionImage1 As DevComponents.DotNetBar.Controls.ReflectionImage
    Friend WithEvents UcProgress1 As MelriRia.ucProgress
    Friend WithEvents lblWait1 As LabelX
    Friend WithEvents btnAttach As ButtonX
    Friend WithEvents cmdCancel As ButtonX
End Class
