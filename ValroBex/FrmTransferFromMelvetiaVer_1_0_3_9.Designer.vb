<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTransferFromMelvetiaVer_1_0_3_9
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
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.btnDo2 = New DevComponents.DotNetBar.ButtonX()
        Me.txtOperation = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.txtConnStringSource = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.ProgressBarX2 = New DevComponents.DotNetBar.Controls.ProgressBarX()
        Me.ProgressBarX1 = New DevComponents.DotNetBar.Controls.ProgressBarX()
        Me.btnDo1 = New DevComponents.DotNetBar.ButtonX()
        Me.txtInfo = New System.Windows.Forms.TextBox()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.btnDo2)
        Me.PanelEx1.Controls.Add(Me.txtOperation)
        Me.PanelEx1.Controls.Add(Me.LabelX1)
        Me.PanelEx1.Controls.Add(Me.txtConnStringSource)
        Me.PanelEx1.Controls.Add(Me.ProgressBarX2)
        Me.PanelEx1.Controls.Add(Me.ProgressBarX1)
        Me.PanelEx1.Controls.Add(Me.btnDo1)
        Me.PanelEx1.Controls.Add(Me.txtInfo)
        Me.PanelEx1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx1.Location = New System.Drawing.Point(0, 0)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(784, 561)
        '
        '
        '
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 0
        '
        'btnDo2
        '
        Me.btnDo2.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnDo2.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnDo2.Location = New System.Drawing.Point(400, 526)
        Me.btnDo2.Name = "btnDo2"
        Me.btnDo2.Size = New System.Drawing.Size(183, 23)
        Me.btnDo2.TabIndex = 7
        Me.btnDo2.Text = "انتقال اطلاعات فاکتورها"
        Me.btnDo2.Visible = False
        '
        'txtOperation
        '
        Me.txtOperation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOperation.BackColor = System.Drawing.SystemColors.Info
        '
        '
        '
        Me.txtOperation.Border.Class = "TextBoxBorder"
        Me.txtOperation.Location = New System.Drawing.Point(12, 154)
        Me.txtOperation.Name = "txtOperation"
        Me.txtOperation.ReadOnly = True
        Me.txtOperation.Size = New System.Drawing.Size(760, 21)
        Me.txtOperation.TabIndex = 6
        Me.txtOperation.TabStop = False
        Me.txtOperation.Text = "..."
        Me.txtOperation.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtOperation.Visible = False
        '
        'LabelX1
        '
        Me.LabelX1.Location = New System.Drawing.Point(12, 127)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelX1.Size = New System.Drawing.Size(106, 21)
        Me.LabelX1.TabIndex = 5
        Me.LabelX1.Text = "Connection String :"
        '
        'txtConnStringSource
        '
        Me.txtConnStringSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtConnStringSource.Border.Class = "TextBoxBorder"
        Me.txtConnStringSource.Location = New System.Drawing.Point(124, 127)
        Me.txtConnStringSource.Name = "txtConnStringSource"
        Me.txtConnStringSource.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtConnStringSource.Size = New System.Drawing.Size(648, 21)
        Me.txtConnStringSource.TabIndex = 4
        Me.txtConnStringSource.Text = "server=.;Database=FinancialPeriod1;UID=sa;PWD=YourPassword;Connect Timeout=100;"
        '
        'ProgressBarX2
        '
        Me.ProgressBarX2.Location = New System.Drawing.Point(12, 208)
        Me.ProgressBarX2.Name = "ProgressBarX2"
        Me.ProgressBarX2.Size = New System.Drawing.Size(760, 27)
        Me.ProgressBarX2.TabIndex = 3
        Me.ProgressBarX2.Text = "ProgressBarX2"
        Me.ProgressBarX2.Visible = False
        '
        'ProgressBarX1
        '
        Me.ProgressBarX1.Location = New System.Drawing.Point(12, 179)
        Me.ProgressBarX1.Name = "ProgressBarX1"
        Me.ProgressBarX1.Size = New System.Drawing.Size(760, 27)
        Me.ProgressBarX1.TabIndex = 2
        Me.ProgressBarX1.Text = "ProgressBarX1"
        Me.ProgressBarX1.Visible = False
        '
        'btnDo1
        '
        Me.btnDo1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnDo1.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnDo1.Location = New System.Drawing.Point(589, 526)
        Me.btnDo1.Name = "btnDo1"
        Me.btnDo1.Size = New System.Drawing.Size(183, 23)
        Me.btnDo1.TabIndex = 1
        Me.btnDo1.Text = "انجام عملیات انتقال اطلاعات"
        '
        'txtInfo
        '
        Me.txtInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInfo.BackColor = System.Drawing.SystemColors.Info
        Me.txtInfo.Location = New System.Drawing.Point(12, 12)
        Me.txtInfo.Multiline = True
        Me.txtInfo.Name = "txtInfo"
        Me.txtInfo.ReadOnly = True
        Me.txtInfo.Size = New System.Drawing.Size(760, 109)
        Me.txtInfo.TabIndex = 0
        Me.txtInfo.TabStop = False
        '
        'FrmTransferFromMelvetiaVer_1_0_3_9
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.PanelEx1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.KeyPreview = True
        Me.Name = "FrmTransferFromMelvetiaVer_1_0_3_9"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "انتقال اطلاعات از روی نرم افزار چرتکه نسخه 1.0.3.9"
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents txtInfo As System.Windows.Forms.TextBox
    Friend WithEvents ProgressBarX2 As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents ProgressBarX1 As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents btnDo1 As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtConnStringSource As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txtOperation As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents btnDo2 As DevComponents.DotNetBar.ButtonX
End Class
