<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNewSimpleDoc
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmNewSimpleDoc))
        Me.PanelBackground = New DevComponents.DotNetBar.PanelEx
        Me.ucfAccID_Creditor = New MelriRia.ucFKSelector
        Me.ucfAccID_Debtor = New MelriRia.ucFKSelector
        Me.LabelX23 = New DevComponents.DotNetBar.LabelX
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.LabelX19 = New DevComponents.DotNetBar.LabelX
        Me.LabelX21 = New DevComponents.DotNetBar.LabelX
        Me.LabelX20 = New DevComponents.DotNetBar.LabelX
        Me.LabelX17 = New DevComponents.DotNetBar.LabelX
        Me.txtDocNo = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.ucmDocPrice = New MelriRia.ucMoney
        Me.lblAccID_Creditor = New DevComponents.DotNetBar.LabelX
        Me.lblAccID_Debtor = New DevComponents.DotNetBar.LabelX
        Me.LabelX16 = New DevComponents.DotNetBar.LabelX
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX
        Me.ucFDate = New MelriRia.ucFarsiDate
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX
        Me.txtRegard = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX
        Me.btnSaveAndClose = New DevComponents.DotNetBar.ButtonX
        Me.btnExit = New DevComponents.DotNetBar.ButtonX
        Me.btnSaveAndNew = New DevComponents.DotNetBar.ButtonX
        Me.txtRowDesc = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX
        Me.PanelBackground.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelBackground
        '
        Me.PanelBackground.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelBackground.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelBackground.Controls.Add(Me.ucfAccID_Creditor)
        Me.PanelBackground.Controls.Add(Me.ucfAccID_Debtor)
        Me.PanelBackground.Controls.Add(Me.LabelX23)
        Me.PanelBackground.Controls.Add(Me.PictureBox1)
        Me.PanelBackground.Controls.Add(Me.LabelX19)
        Me.PanelBackground.Controls.Add(Me.LabelX21)
        Me.PanelBackground.Controls.Add(Me.LabelX20)
        Me.PanelBackground.Controls.Add(Me.LabelX17)
        Me.PanelBackground.Controls.Add(Me.txtDocNo)
        Me.PanelBackground.Controls.Add(Me.ucmDocPrice)
        Me.PanelBackground.Controls.Add(Me.lblAccID_Creditor)
        Me.PanelBackground.Controls.Add(Me.lblAccID_Debtor)
        Me.PanelBackground.Controls.Add(Me.LabelX16)
        Me.PanelBackground.Controls.Add(Me.LabelX14)
        Me.PanelBackground.Controls.Add(Me.ucFDate)
        Me.PanelBackground.Controls.Add(Me.LabelX12)
        Me.PanelBackground.Controls.Add(Me.txtRegard)
        Me.PanelBackground.Controls.Add(Me.LabelX5)
        Me.PanelBackground.Controls.Add(Me.btnSaveAndClose)
        Me.PanelBackground.Controls.Add(Me.btnExit)
        Me.PanelBackground.Controls.Add(Me.btnSaveAndNew)
        Me.PanelBackground.Controls.Add(Me.txtRowDesc)
        Me.PanelBackground.Controls.Add(Me.LabelX2)
        Me.PanelBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBackground.Location = New System.Drawing.Point(0, 0)
        Me.PanelBackground.Name = "PanelBackground"
        Me.PanelBackground.Size = New System.Drawing.Size(580, 273)
        '
        '
        '
        Me.PanelBackground.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelBackground.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelBackground.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelBackground.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelBackground.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelBackground.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelBackground.Style.GradientAngle = 90
        Me.PanelBackground.TabIndex = 0
        '
        'ucfAccID_Creditor
        '
        Me.ucfAccID_Creditor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucfAccID_Creditor.BackColor = System.Drawing.Color.Transparent
        Me.ucfAccID_Creditor.ButtonEnabled = True
        Me.ucfAccID_Creditor.ConnectionString = ""
        Me.ucfAccID_Creditor.CurrentLanguage = MelriRia.Enums.Language.Persian
        Me.ucfAccID_Creditor.FieldCode = ""
        Me.ucfAccID_Creditor.FieldCodeCaption = ""
        Me.ucfAccID_Creditor.FieldDesc = ""
        Me.ucfAccID_Creditor.FieldDescCaption = ""
        Me.ucfAccID_Creditor.FieldId = ""
        Me.ucfAccID_Creditor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucfAccID_Creditor.ID = -1
        Me.ucfAccID_Creditor.Location = New System.Drawing.Point(7, 83)
        Me.ucfAccID_Creditor.LostFocusAfterSelect = True
        Me.ucfAccID_Creditor.Name = "ucfAccID_Creditor"
        Me.ucfAccID_Creditor.OrderByField = ""
        Me.ucfAccID_Creditor.OrderByMode = MelriRia.ucFKSelector.OrderByClause.ASC
        Me.ucfAccID_Creditor.ReturnCode = ""
        Me.ucfAccID_Creditor.ReturnDesc = ""
        Me.ucfAccID_Creditor.ReturnId = -1
        Me.ucfAccID_Creditor.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucfAccID_Creditor.Size = New System.Drawing.Size(397, 21)
        Me.ucfAccID_Creditor.TabIndex = 9
        Me.ucfAccID_Creditor.TableName = ""
        Me.ucfAccID_Creditor.TextCode = Nothing
        Me.ucfAccID_Creditor.txtCodeEnabled = True
        Me.ucfAccID_Creditor.WhereClause = ""
        '
        'ucfAccID_Debtor
        '
        Me.ucfAccID_Debtor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucfAccID_Debtor.BackColor = System.Drawing.Color.Transparent
        Me.ucfAccID_Debtor.ButtonEnabled = True
        Me.ucfAccID_Debtor.ConnectionString = ""
        Me.ucfAccID_Debtor.CurrentLanguage = MelriRia.Enums.Language.Persian
        Me.ucfAccID_Debtor.FieldCode = ""
        Me.ucfAccID_Debtor.FieldCodeCaption = ""
        Me.ucfAccID_Debtor.FieldDesc = ""
        Me.ucfAccID_Debtor.FieldDescCaption = ""
        Me.ucfAccID_Debtor.FieldId = ""
        Me.ucfAccID_Debtor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucfAccID_Debtor.ID = -1
        Me.ucfAccID_Debtor.Location = New System.Drawing.Point(7, 60)
        Me.ucfAccID_Debtor.LostFocusAfterSelect = True
        Me.ucfAccID_Debtor.Name = "ucfAccID_Debtor"
        Me.ucfAccID_Debtor.OrderByField = ""
        Me.ucfAccID_Debtor.OrderByMode = MelriRia.ucFKSelector.OrderByClause.ASC
        Me.ucfAccID_Debtor.ReturnCode = ""
        Me.ucfAccID_Debtor.ReturnDesc = ""
        Me.ucfAccID_Debtor.ReturnId = -1
        Me.ucfAccID_Debtor.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucfAccID_Debtor.Size = New System.Drawing.Size(397, 21)
        Me.ucfAccID_Debtor.TabIndex = 7
        Me.ucfAccID_Debtor.TableName = ""
        Me.ucfAccID_Debtor.TextCode = Nothing
        Me.ucfAccID_Debtor.txtCodeEnabled = True
        Me.ucfAccID_Debtor.WhereClause = ""
        '
        'LabelX23
        '
        Me.LabelX23.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX23.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX23.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX23.Location = New System.Drawing.Point(410, 83)
        Me.LabelX23.Name = "LabelX23"
        Me.LabelX23.Size = New System.Drawing.Size(12, 23)
        Me.LabelX23.TabIndex = 43
        Me.LabelX23.Text = "*"
        Me.LabelX23.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = My.Resources.Resources.Fix_SimpleDocType1
        Me.PictureBox1.Location = New System.Drawing.Point(7, 190)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(567, 79)
        Me.PictureBox1.TabIndex = 44
        Me.PictureBox1.TabStop = False
        '
        'LabelX19
        '
        Me.LabelX19.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX19.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX19.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX19.Location = New System.Drawing.Point(410, 60)
        Me.LabelX19.Name = "LabelX19"
        Me.LabelX19.Size = New System.Drawing.Size(12, 23)
        Me.LabelX19.TabIndex = 43
        Me.LabelX19.Text = "*"
        Me.LabelX19.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX21
        '
        Me.LabelX21.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX21.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX21.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX21.Location = New System.Drawing.Point(410, 37)
        Me.LabelX21.Name = "LabelX21"
        Me.LabelX21.Size = New System.Drawing.Size(12, 23)
        Me.LabelX21.TabIndex = 43
        Me.LabelX21.Text = "*"
        Me.LabelX21.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX20
        '
        Me.LabelX20.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX20.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX20.Location = New System.Drawing.Point(100, 12)
        Me.LabelX20.Name = "LabelX20"
        Me.LabelX20.Size = New System.Drawing.Size(12, 23)
        Me.LabelX20.TabIndex = 42
        Me.LabelX20.Text = "*"
        Me.LabelX20.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX17
        '
        Me.LabelX17.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX17.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX17.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX17.Location = New System.Drawing.Point(410, 12)
        Me.LabelX17.Name = "LabelX17"
        Me.LabelX17.Size = New System.Drawing.Size(12, 23)
        Me.LabelX17.TabIndex = 39
        Me.LabelX17.Text = "*"
        Me.LabelX17.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'txtDocNo
        '
        Me.txtDocNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDocNo.Border.Class = "TextBoxBorder"
        Me.txtDocNo.FocusHighlightEnabled = True
        Me.txtDocNo.Location = New System.Drawing.Point(322, 12)
        Me.txtDocNo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtDocNo.Name = "txtDocNo"
        Me.txtDocNo.Size = New System.Drawing.Size(82, 23)
        Me.txtDocNo.TabIndex = 1
        '
        'ucmDocPrice
        '
        Me.ucmDocPrice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucmDocPrice.BackColor = System.Drawing.Color.Transparent
        Me.ucmDocPrice.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucmDocPrice.Location = New System.Drawing.Point(248, 37)
        Me.ucmDocPrice.LostFocusAfterSelect = True
        Me.ucmDocPrice.Name = "ucmDocPrice"
        Me.ucmDocPrice.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucmDocPrice.Size = New System.Drawing.Size(156, 21)
        Me.ucmDocPrice.TabIndex = 5
        Me.ucmDocPrice.txtMoneyBackColor = System.Drawing.SystemColors.Window
        Me.ucmDocPrice.txtMoneyReadOnly = False
        Me.ucmDocPrice.txtMoneyTabStop = True
        Me.ucmDocPrice.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblAccID_Creditor
        '
        Me.lblAccID_Creditor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAccID_Creditor.Location = New System.Drawing.Point(428, 83)
        Me.lblAccID_Creditor.Name = "lblAccID_Creditor"
        Me.lblAccID_Creditor.Size = New System.Drawing.Size(146, 21)
        Me.lblAccID_Creditor.TabIndex = 8
        Me.lblAccID_Creditor.Text = "حساب بستانکار"
        '
        'lblAccID_Debtor
        '
        Me.lblAccID_Debtor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAccID_Debtor.Location = New System.Drawing.Point(428, 60)
        Me.lblAccID_Debtor.Name = "lblAccID_Debtor"
        Me.lblAccID_Debtor.Size = New System.Drawing.Size(146, 21)
        Me.lblAccID_Debtor.TabIndex = 6
        Me.lblAccID_Debtor.Text = "حساب بدهکار"
        '
        'LabelX16
        '
        Me.LabelX16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX16.Location = New System.Drawing.Point(428, 37)
        Me.LabelX16.Name = "LabelX16"
        Me.LabelX16.Size = New System.Drawing.Size(146, 21)
        Me.LabelX16.TabIndex = 4
        Me.LabelX16.Text = "مبلغ سند"
        '
        'LabelX14
        '
        Me.LabelX14.Location = New System.Drawing.Point(118, 12)
        Me.LabelX14.Name = "LabelX14"
        Me.LabelX14.Size = New System.Drawing.Size(67, 21)
        Me.LabelX14.TabIndex = 2
        Me.LabelX14.Text = "تاریخ سند"
        '
        'ucFDate
        '
        Me.ucFDate.BackColor = System.Drawing.Color.Transparent
        Me.ucFDate.ButtonEnabled = True
        Me.ucFDate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucFDate.Location = New System.Drawing.Point(7, 12)
        Me.ucFDate.LostFocusAfterSelect = False
        Me.ucFDate.Name = "ucFDate"
        Me.ucFDate.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucFDate.Size = New System.Drawing.Size(92, 21)
        Me.ucFDate.TabIndex = 3
        Me.ucFDate.TabStop = False
        Me.ucFDate.Value = "    /  /"
        '
        'LabelX12
        '
        Me.LabelX12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX12.Location = New System.Drawing.Point(428, 106)
        Me.LabelX12.Name = "LabelX12"
        Me.LabelX12.Size = New System.Drawing.Size(146, 23)
        Me.LabelX12.TabIndex = 10
        Me.LabelX12.Text = "بابت"
        '
        'txtRegard
        '
        Me.txtRegard.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRegard.Border.Class = "TextBoxBorder"
        Me.txtRegard.FocusHighlightEnabled = True
        Me.txtRegard.Location = New System.Drawing.Point(7, 106)
        Me.txtRegard.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRegard.Name = "txtRegard"
        Me.txtRegard.Size = New System.Drawing.Size(397, 23)
        Me.txtRegard.TabIndex = 11
        '
        'LabelX5
        '
        Me.LabelX5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX5.Location = New System.Drawing.Point(428, 12)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(146, 23)
        Me.LabelX5.TabIndex = 0
        Me.LabelX5.Text = "شماره سند"
        '
        'btnSaveAndClose
        '
        Me.btnSaveAndClose.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSaveAndClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndClose.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnSaveAndClose.Image = My.Resources.Resources.GraySave
        Me.btnSaveAndClose.Location = New System.Drawing.Point(200, 161)
        Me.btnSaveAndClose.Name = "btnSaveAndClose"
        Me.btnSaveAndClose.Size = New System.Drawing.Size(101, 23)
        Me.btnSaveAndClose.TabIndex = 15
        Me.btnSaveAndClose.Text = "ثبت و خروج"
        Me.btnSaveAndClose.Tooltip = "F3"
        '
        'btnExit
        '
        Me.btnExit.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnExit.Image = My.Resources.Resources.GrayArrowLeft16
        Me.btnExit.Location = New System.Drawing.Point(97, 161)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(101, 23)
        Me.btnExit.TabIndex = 16
        Me.btnExit.Text = "خروج"
        Me.btnExit.Tooltip = "Esc"
        '
        'btnSaveAndNew
        '
        Me.btnSaveAndNew.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSaveAndNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndNew.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnSaveAndNew.Image = My.Resources.Resources.GraySave
        Me.btnSaveAndNew.Location = New System.Drawing.Point(303, 161)
        Me.btnSaveAndNew.Name = "btnSaveAndNew"
        Me.btnSaveAndNew.Size = New System.Drawing.Size(101, 23)
        Me.btnSaveAndNew.TabIndex = 14
        Me.btnSaveAndNew.Text = "ثبت و جدید"
        Me.btnSaveAndNew.Tooltip = "F2"
        '
        'txtRowDesc
        '
        Me.txtRowDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRowDesc.Border.Class = "TextBoxBorder"
        Me.txtRowDesc.FocusHighlightEnabled = True
        Me.txtRowDesc.Location = New System.Drawing.Point(7, 131)
        Me.txtRowDesc.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRowDesc.Name = "txtRowDesc"
        Me.txtRowDesc.Size = New System.Drawing.Size(397, 23)
        Me.txtRowDesc.TabIndex = 13
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX2.Location = New System.Drawing.Point(428, 131)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(146, 23)
        Me.LabelX2.TabIndex = 12
        Me.LabelX2.Text = "توضیحات"
        '
        'FrmNewSimpleDoc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(580, 273)
        Me.Controls.Add(Me.PanelBackground)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FrmNewSimpleDoc"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Text = "امور مالی"
        Me.PanelBackground.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelBackground As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtRowDesc As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents btnSaveAndClose As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnExit As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnSaveAndNew As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtRegard As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ucFDate As MelriRia.ucFarsiDate
    Friend WithEvents ucmDocPrice As MelriRia.ucMoney
    Friend WithEvents LabelX16 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtDocNo As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX21 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX20 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX17 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ucfAccID_Creditor As MelriRia.ucFKSelector
    Friend WithEvents ucfAccID_Debtor As MelriRia.ucFKSelector
    Friend WithEvents LabelX23 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX19 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblAccID_Creditor As DevComponents.DotNetBar.LabelX
    Friend WithEvents lblAccID_Debtor As DevComponents.DotNetBar.LabelX
End Class
