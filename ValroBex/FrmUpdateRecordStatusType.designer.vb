<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmUpdateRecordStatusType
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmUpdateRecordStatusType))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX
        Me.ucFDate = New MelriRia.ucFarsiDate
        Me.btnSaveAndClose = New DevComponents.DotNetBar.ButtonX
        Me.btnExit = New DevComponents.DotNetBar.ButtonX
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx
        Me.chkManufactureDocH = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkWarehouseComputationDocH = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkFactorZayeat = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkShiftDocH = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkSimpleDoc = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkChequeRec = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkChequePay = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkFactorBarForosh = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkFactorBarKharid = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkFactorForosh = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.chkFactorKharid = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.ReflectionImage1 = New DevComponents.DotNetBar.Controls.ReflectionImage
        Me.PanelEx1.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.LabelX1)
        Me.PanelEx1.Controls.Add(Me.LabelX7)
        Me.PanelEx1.Controls.Add(Me.LabelX14)
        Me.PanelEx1.Controls.Add(Me.ucFDate)
        Me.PanelEx1.Controls.Add(Me.btnSaveAndClose)
        Me.PanelEx1.Controls.Add(Me.btnExit)
        Me.PanelEx1.Controls.Add(Me.PanelEx2)
        Me.PanelEx1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx1.Location = New System.Drawing.Point(0, 0)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Size = New System.Drawing.Size(499, 394)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 0
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX1.Location = New System.Drawing.Point(214, 5)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(112, 21)
        Me.LabelX1.TabIndex = 30
        Me.LabelX1.Text = "اسناد قطعی گردند"
        '
        'LabelX7
        '
        Me.LabelX7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX7.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX7.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX7.Location = New System.Drawing.Point(430, 5)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(12, 23)
        Me.LabelX7.TabIndex = 29
        Me.LabelX7.Text = "*"
        Me.LabelX7.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX14
        '
        Me.LabelX14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX14.Location = New System.Drawing.Point(448, 5)
        Me.LabelX14.Name = "LabelX14"
        Me.LabelX14.Size = New System.Drawing.Size(48, 21)
        Me.LabelX14.TabIndex = 27
        Me.LabelX14.Text = "تا تاریخ"
        '
        'ucFDate
        '
        Me.ucFDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucFDate.BackColor = System.Drawing.Color.Transparent
        Me.ucFDate.ButtonEnabled = True
        Me.ucFDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucFDate.Location = New System.Drawing.Point(332, 5)
        Me.ucFDate.LostFocusAfterSelect = False
        Me.ucFDate.Name = "ucFDate"
        Me.ucFDate.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucFDate.Size = New System.Drawing.Size(92, 21)
        Me.ucFDate.TabIndex = 28
        Me.ucFDate.TabStop = False
        Me.ucFDate.Value = "    /  /"
        '
        'btnSaveAndClose
        '
        Me.btnSaveAndClose.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSaveAndClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndClose.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btnSaveAndClose.Image = Global.ValroBex.My.Resources.Resources.GraySave
        Me.btnSaveAndClose.Location = New System.Drawing.Point(278, 366)
        Me.btnSaveAndClose.Name = "btnSaveAndClose"
        Me.btnSaveAndClose.Size = New System.Drawing.Size(218, 23)
        Me.btnSaveAndClose.TabIndex = 21
        Me.btnSaveAndClose.Text = "قطعی کردن موارد انتخاب شده"
        Me.btnSaveAndClose.Tooltip = "F3"
        '
        'btnExit
        '
        Me.btnExit.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.btnExit.Image = Global.ValroBex.My.Resources.Resources.GrayArrowLeft16
        Me.btnExit.Location = New System.Drawing.Point(171, 366)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(101, 23)
        Me.btnExit.TabIndex = 22
        Me.btnExit.Text = "خروج"
        Me.btnExit.Tooltip = "Esc"
        '
        'PanelEx2
        '
        Me.PanelEx2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx2.Controls.Add(Me.chkManufactureDocH)
        Me.PanelEx2.Controls.Add(Me.chkWarehouseComputationDocH)
        Me.PanelEx2.Controls.Add(Me.chkFactorZayeat)
        Me.PanelEx2.Controls.Add(Me.chkShiftDocH)
        Me.PanelEx2.Controls.Add(Me.chkSimpleDoc)
        Me.PanelEx2.Controls.Add(Me.chkChequeRec)
        Me.PanelEx2.Controls.Add(Me.chkChequePay)
        Me.PanelEx2.Controls.Add(Me.chkFactorBarForosh)
        Me.PanelEx2.Controls.Add(Me.chkFactorBarKharid)
        Me.PanelEx2.Controls.Add(Me.chkFactorForosh)
        Me.PanelEx2.Controls.Add(Me.chkFactorKharid)
        Me.PanelEx2.Controls.Add(Me.ReflectionImage1)
        Me.PanelEx2.Location = New System.Drawing.Point(3, 28)
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Size = New System.Drawing.Size(493, 335)
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        Me.PanelEx2.TabIndex = 0
        '
        'chkManufactureDocH
        '
        Me.chkManufactureDocH.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkManufactureDocH.Checked = True
        Me.chkManufactureDocH.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkManufactureDocH.CheckValue = "Y"
        Me.chkManufactureDocH.Location = New System.Drawing.Point(310, 299)
        Me.chkManufactureDocH.Name = "chkManufactureDocH"
        Me.chkManufactureDocH.Size = New System.Drawing.Size(174, 23)
        Me.chkManufactureDocH.TabIndex = 30
        Me.chkManufactureDocH.Text = "اسناد تولید"
        '
        'chkWarehouseComputationDocH
        '
        Me.chkWarehouseComputationDocH.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkWarehouseComputationDocH.Checked = True
        Me.chkWarehouseComputationDocH.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWarehouseComputationDocH.CheckValue = "Y"
        Me.chkWarehouseComputationDocH.Location = New System.Drawing.Point(310, 270)
        Me.chkWarehouseComputationDocH.Name = "chkWarehouseComputationDocH"
        Me.chkWarehouseComputationDocH.Size = New System.Drawing.Size(174, 23)
        Me.chkWarehouseComputationDocH.TabIndex = 29
        Me.chkWarehouseComputationDocH.Text = "اسناد انبارگردانی"
        '
        'chkFactorZayeat
        '
        Me.chkFactorZayeat.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkFactorZayeat.Checked = True
        Me.chkFactorZayeat.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFactorZayeat.CheckValue = "Y"
        Me.chkFactorZayeat.Location = New System.Drawing.Point(310, 241)
        Me.chkFactorZayeat.Name = "chkFactorZayeat"
        Me.chkFactorZayeat.Size = New System.Drawing.Size(174, 23)
        Me.chkFactorZayeat.TabIndex = 28
        Me.chkFactorZayeat.Text = "فاکتورهای ضایعات"
        '
        'chkShiftDocH
        '
        Me.chkShiftDocH.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShiftDocH.Checked = True
        Me.chkShiftDocH.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShiftDocH.CheckValue = "Y"
        Me.chkShiftDocH.Location = New System.Drawing.Point(310, 212)
        Me.chkShiftDocH.Name = "chkShiftDocH"
        Me.chkShiftDocH.Size = New System.Drawing.Size(174, 23)
        Me.chkShiftDocH.TabIndex = 27
        Me.chkShiftDocH.Text = "اسناد انتقال کالا بین انبارها"
        '
        'chkSimpleDoc
        '
        Me.chkSimpleDoc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkSimpleDoc.Checked = True
        Me.chkSimpleDoc.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSimpleDoc.CheckValue = "Y"
        Me.chkSimpleDoc.Location = New System.Drawing.Point(310, 183)
        Me.chkSimpleDoc.Name = "chkSimpleDoc"
        Me.chkSimpleDoc.Size = New System.Drawing.Size(174, 23)
        Me.chkSimpleDoc.TabIndex = 26
        Me.chkSimpleDoc.Text = "اسناد امور مالی"
        '
        'chkChequeRec
        '
        Me.chkChequeRec.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkChequeRec.Checked = True
        Me.chkChequeRec.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkChequeRec.CheckValue = "Y"
        Me.chkChequeRec.Location = New System.Drawing.Point(310, 151)
        Me.chkChequeRec.Name = "chkChequeRec"
        Me.chkChequeRec.Size = New System.Drawing.Size(174, 23)
        Me.chkChequeRec.TabIndex = 25
        Me.chkChequeRec.Text = "چکهای دریافتی"
        '
        'chkChequePay
        '
        Me.chkChequePay.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkChequePay.Checked = True
        Me.chkChequePay.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkChequePay.CheckValue = "Y"
        Me.chkChequePay.Location = New System.Drawing.Point(310, 122)
        Me.chkChequePay.Name = "chkChequePay"
        Me.chkChequePay.Size = New System.Drawing.Size(174, 23)
        Me.chkChequePay.TabIndex = 24
        Me.chkChequePay.Text = "چکهای پرداختی"
        '
        'chkFactorBarForosh
        '
        Me.chkFactorBarForosh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkFactorBarForosh.Checked = True
        Me.chkFactorBarForosh.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFactorBarForosh.CheckValue = "Y"
        Me.chkFactorBarForosh.Location = New System.Drawing.Point(310, 93)
        Me.chkFactorBarForosh.Name = "chkFactorBarForosh"
        Me.chkFactorBarForosh.Size = New System.Drawing.Size(174, 23)
        Me.chkFactorBarForosh.TabIndex = 23
        Me.chkFactorBarForosh.Text = "فاکتورهای برگشت از فروش"
        '
        'chkFactorBarKharid
        '
        Me.chkFactorBarKharid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkFactorBarKharid.Checked = True
        Me.chkFactorBarKharid.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFactorBarKharid.CheckValue = "Y"
        Me.chkFactorBarKharid.Location = New System.Drawing.Point(310, 64)
        Me.chkFactorBarKharid.Name = "chkFactorBarKharid"
        Me.chkFactorBarKharid.Size = New System.Drawing.Size(174, 23)
        Me.chkFactorBarKharid.TabIndex = 22
        Me.chkFactorBarKharid.Text = "فاکتورهای برگشت از خرید"
        '
        'chkFactorForosh
        '
        Me.chkFactorForosh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkFactorForosh.Checked = True
        Me.chkFactorForosh.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFactorForosh.CheckValue = "Y"
        Me.chkFactorForosh.Location = New System.Drawing.Point(310, 35)
        Me.chkFactorForosh.Name = "chkFactorForosh"
        Me.chkFactorForosh.Size = New System.Drawing.Size(174, 23)
        Me.chkFactorForosh.TabIndex = 21
        Me.chkFactorForosh.Text = "فاکتورهای فروش"
        '
        'chkFactorKharid
        '
        Me.chkFactorKharid.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkFactorKharid.Checked = True
        Me.chkFactorKharid.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFactorKharid.CheckValue = "Y"
        Me.chkFactorKharid.Location = New System.Drawing.Point(310, 6)
        Me.chkFactorKharid.Name = "chkFactorKharid"
        Me.chkFactorKharid.Size = New System.Drawing.Size(174, 23)
        Me.chkFactorKharid.TabIndex = 20
        Me.chkFactorKharid.Text = "فاکتورهای خرید"
        '
        'ReflectionImage1
        '
        Me.ReflectionImage1.Image = Global.ValroBex.My.Resources.Resources.GrayLock256
        Me.ReflectionImage1.Location = New System.Drawing.Point(3, 3)
        Me.ReflectionImage1.Name = "ReflectionImage1"
        Me.ReflectionImage1.Size = New System.Drawing.Size(237, 261)
        Me.ReflectionImage1.TabIndex = 19
        '
        'FrmUpdateRecordStatusType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(499, 394)
        Me.Controls.Add(Me.PanelEx1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FrmUpdateRecordStatusType"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "قطعی کردن اسناد"
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btnSaveAndClose As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnExit As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ucFDate As MelriRia.ucFarsiDate
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ReflectionImage1 As DevComponents.DotNetBar.Controls.ReflectionImage
    Friend WithEvents chkManufactureDocH As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkWarehouseComputationDocH As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkFactorZayeat As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkShiftDocH As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkSimpleDoc As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkChequeRec As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkChequePay As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkFactorBarForosh As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkFactorBarKharid As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkFactorForosh As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chkFactorKharid As DevComponents.DotNetBar.Controls.CheckBoxX
End Class
