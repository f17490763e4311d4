<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNewPerson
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmNewPerson))
        Me.PanelBackground = New DevComponents.DotNetBar.PanelEx()
        Me.ucfDiscountGroupPerson = New MelriRia.ucFKSelector2()
        Me.LabelX22 = New DevComponents.DotNetBar.LabelX()
        Me.btnImageViaWebCam = New DevComponents.DotNetBar.ButtonX()
        Me.LabelX21 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX20 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX19 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX18 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX17 = New DevComponents.DotNetBar.LabelX()
        Me.txtRowCode = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.ucmRemainderTot = New MelriRia.ucMoney()
        Me.cboFix_PersonRemainderType_ID = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX16 = New DevComponents.DotNetBar.LabelX()
        Me.btnRemovePicture = New DevComponents.DotNetBar.ButtonX()
        Me.btnSelectPicture = New DevComponents.DotNetBar.ButtonX()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.cboFix_PersonType_ID = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX15 = New DevComponents.DotNetBar.LabelX()
        Me.ucfPersonCategory_ID = New MelriRia.ucFKSelector2()
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX()
        Me.ucFDate1 = New MelriRia.ucFarsiDate()
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.txtAdress = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.txtEmail = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.txtRegistrationCode = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.txtPostalcode = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.txtNationalCode = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.txtEconomicCode = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.txtFaxNumber = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.txtMobileNumber = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.txtPhoneNumber = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.txtRowName = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.chkIsActive = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.btnSaveAndClose = New DevComponents.DotNetBar.ButtonX()
        Me.btnExit = New DevComponents.DotNetBar.ButtonX()
        Me.btnSaveAndNew = New DevComponents.DotNetBar.ButtonX()
        Me.txtRowDesc = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.PanelBackground.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelBackground
        '
        Me.PanelBackground.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelBackground.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelBackground.Controls.Add(Me.ucfDiscountGroupPerson)
        Me.PanelBackground.Controls.Add(Me.LabelX22)
        Me.PanelBackground.Controls.Add(Me.btnImageViaWebCam)
        Me.PanelBackground.Controls.Add(Me.LabelX21)
        Me.PanelBackground.Controls.Add(Me.LabelX20)
        Me.PanelBackground.Controls.Add(Me.LabelX19)
        Me.PanelBackground.Controls.Add(Me.LabelX18)
        Me.PanelBackground.Controls.Add(Me.LabelX17)
        Me.PanelBackground.Controls.Add(Me.txtRowCode)
        Me.PanelBackground.Controls.Add(Me.ucmRemainderTot)
        Me.PanelBackground.Controls.Add(Me.cboFix_PersonRemainderType_ID)
        Me.PanelBackground.Controls.Add(Me.LabelX16)
        Me.PanelBackground.Controls.Add(Me.btnRemovePicture)
        Me.PanelBackground.Controls.Add(Me.btnSelectPicture)
        Me.PanelBackground.Controls.Add(Me.PictureBox1)
        Me.PanelBackground.Controls.Add(Me.cboFix_PersonType_ID)
        Me.PanelBackground.Controls.Add(Me.LabelX15)
        Me.PanelBackground.Controls.Add(Me.ucfPersonCategory_ID)
        Me.PanelBackground.Controls.Add(Me.LabelX14)
        Me.PanelBackground.Controls.Add(Me.ucFDate1)
        Me.PanelBackground.Controls.Add(Me.LabelX13)
        Me.PanelBackground.Controls.Add(Me.LabelX12)
        Me.PanelBackground.Controls.Add(Me.txtAdress)
        Me.PanelBackground.Controls.Add(Me.LabelX11)
        Me.PanelBackground.Controls.Add(Me.txtEmail)
        Me.PanelBackground.Controls.Add(Me.LabelX10)
        Me.PanelBackground.Controls.Add(Me.txtRegistrationCode)
        Me.PanelBackground.Controls.Add(Me.LabelX9)
        Me.PanelBackground.Controls.Add(Me.txtPostalcode)
        Me.PanelBackground.Controls.Add(Me.LabelX8)
        Me.PanelBackground.Controls.Add(Me.txtNationalCode)
        Me.PanelBackground.Controls.Add(Me.LabelX7)
        Me.PanelBackground.Controls.Add(Me.txtEconomicCode)
        Me.PanelBackground.Controls.Add(Me.LabelX6)
        Me.PanelBackground.Controls.Add(Me.txtFaxNumber)
        Me.PanelBackground.Controls.Add(Me.LabelX4)
        Me.PanelBackground.Controls.Add(Me.txtMobileNumber)
        Me.PanelBackground.Controls.Add(Me.LabelX3)
        Me.PanelBackground.Controls.Add(Me.txtPhoneNumber)
        Me.PanelBackground.Controls.Add(Me.LabelX1)
        Me.PanelBackground.Controls.Add(Me.txtRowName)
        Me.PanelBackground.Controls.Add(Me.LabelX5)
        Me.PanelBackground.Controls.Add(Me.chkIsActive)
        Me.PanelBackground.Controls.Add(Me.btnSaveAndClose)
        Me.PanelBackground.Controls.Add(Me.btnExit)
        Me.PanelBackground.Controls.Add(Me.btnSaveAndNew)
        Me.PanelBackground.Controls.Add(Me.txtRowDesc)
        Me.PanelBackground.Controls.Add(Me.LabelX2)
        Me.PanelBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBackground.Location = New System.Drawing.Point(0, 0)
        Me.PanelBackground.Name = "PanelBackground"
        Me.PanelBackground.Size = New System.Drawing.Size(607, 496)
        Me.PanelBackground.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelBackground.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelBackground.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelBackground.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelBackground.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelBackground.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelBackground.Style.GradientAngle = 90
        Me.PanelBackground.TabIndex = 0
        '
        'ucfDiscountGroupPerson
        '
        Me.ucfDiscountGroupPerson.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucfDiscountGroupPerson.BackColor = System.Drawing.Color.Transparent
        Me.ucfDiscountGroupPerson.ButtonEnabled = True
        Me.ucfDiscountGroupPerson.ConnectionString = ""
        Me.ucfDiscountGroupPerson.CurrentLanguage = MelriRia.Enums.Language.Persian
        Me.ucfDiscountGroupPerson.FieldDesc = "RowName"
        Me.ucfDiscountGroupPerson.FieldDescCaption = "نام گروه تخفیف"
        Me.ucfDiscountGroupPerson.FieldId = "RowID"
        Me.ucfDiscountGroupPerson.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucfDiscountGroupPerson.ID = -1
        Me.ucfDiscountGroupPerson.Location = New System.Drawing.Point(193, 128)
        Me.ucfDiscountGroupPerson.LostFocusAfterSelect = True
        Me.ucfDiscountGroupPerson.Name = "ucfDiscountGroupPerson"
        Me.ucfDiscountGroupPerson.OrderByField = "RowName"
        Me.ucfDiscountGroupPerson.OrderByMode = MelriRia.ucFKSelector2.OrderByClause.Field
        Me.ucfDiscountGroupPerson.ReturnDesc = ""
        Me.ucfDiscountGroupPerson.ReturnId = -1
        Me.ucfDiscountGroupPerson.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucfDiscountGroupPerson.Size = New System.Drawing.Size(294, 21)
        Me.ucfDiscountGroupPerson.TabIndex = 6
        Me.ucfDiscountGroupPerson.TableName = "DiscountGroupPerson"
        Me.ucfDiscountGroupPerson.TabStop = False
        Me.ucfDiscountGroupPerson.WhereClause = ""
        '
        'LabelX22
        '
        Me.LabelX22.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX22.Location = New System.Drawing.Point(493, 128)
        Me.LabelX22.Name = "LabelX22"
        Me.LabelX22.Size = New System.Drawing.Size(105, 21)
        Me.LabelX22.TabIndex = 45
        Me.LabelX22.Text = "گروه تخفیف"
        '
        'btnImageViaWebCam
        '
        Me.btnImageViaWebCam.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnImageViaWebCam.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnImageViaWebCam.Image = My.Resources.Resources.GrayWebcam
        Me.btnImageViaWebCam.Location = New System.Drawing.Point(126, 261)
        Me.btnImageViaWebCam.Name = "btnImageViaWebCam"
        Me.btnImageViaWebCam.Size = New System.Drawing.Size(30, 34)
        Me.btnImageViaWebCam.TabIndex = 20
        Me.btnImageViaWebCam.TabStop = False
        Me.btnImageViaWebCam.Tooltip = "انتقال تصویر از طریق وب کم"
        '
        'LabelX21
        '
        Me.LabelX21.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX21.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX21.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX21.Location = New System.Drawing.Point(493, 74)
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
        Me.LabelX20.Location = New System.Drawing.Point(102, 37)
        Me.LabelX20.Name = "LabelX20"
        Me.LabelX20.Size = New System.Drawing.Size(12, 23)
        Me.LabelX20.TabIndex = 42
        Me.LabelX20.Text = "*"
        Me.LabelX20.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX19
        '
        Me.LabelX19.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX19.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX19.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX19.Location = New System.Drawing.Point(292, 12)
        Me.LabelX19.Name = "LabelX19"
        Me.LabelX19.Size = New System.Drawing.Size(12, 23)
        Me.LabelX19.TabIndex = 41
        Me.LabelX19.Text = "*"
        Me.LabelX19.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX18
        '
        Me.LabelX18.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX18.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX18.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX18.Location = New System.Drawing.Point(493, 44)
        Me.LabelX18.Name = "LabelX18"
        Me.LabelX18.Size = New System.Drawing.Size(12, 23)
        Me.LabelX18.TabIndex = 40
        Me.LabelX18.Text = "*"
        Me.LabelX18.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX17
        '
        Me.LabelX17.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX17.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX17.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX17.Location = New System.Drawing.Point(493, 13)
        Me.LabelX17.Name = "LabelX17"
        Me.LabelX17.Size = New System.Drawing.Size(12, 23)
        Me.LabelX17.TabIndex = 39
        Me.LabelX17.Text = "*"
        Me.LabelX17.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'txtRowCode
        '
        Me.txtRowCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtRowCode.Border.Class = "TextBoxBorder"
        Me.txtRowCode.FocusHighlightEnabled = True
        Me.txtRowCode.Location = New System.Drawing.Point(386, 13)
        Me.txtRowCode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRowCode.Name = "txtRowCode"
        Me.txtRowCode.Size = New System.Drawing.Size(101, 23)
        Me.txtRowCode.TabIndex = 0
        '
        'ucmRemainderTot
        '
        Me.ucmRemainderTot.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucmRemainderTot.BackColor = System.Drawing.Color.Transparent
        Me.ucmRemainderTot.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucmRemainderTot.Location = New System.Drawing.Point(367, 74)
        Me.ucmRemainderTot.LostFocusAfterSelect = True
        Me.ucmRemainderTot.Name = "ucmRemainderTot"
        Me.ucmRemainderTot.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucmRemainderTot.Size = New System.Drawing.Size(120, 21)
        Me.ucmRemainderTot.TabIndex = 3
        Me.ucmRemainderTot.txtMoneyBackColor = System.Drawing.SystemColors.Window
        Me.ucmRemainderTot.txtMoneyReadOnly = False
        Me.ucmRemainderTot.txtMoneyTabStop = True
        Me.ucmRemainderTot.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'cboFix_PersonRemainderType_ID
        '
        Me.cboFix_PersonRemainderType_ID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFix_PersonRemainderType_ID.DisplayMember = "Text"
        Me.cboFix_PersonRemainderType_ID.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboFix_PersonRemainderType_ID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFix_PersonRemainderType_ID.ItemHeight = 17
        Me.cboFix_PersonRemainderType_ID.Location = New System.Drawing.Point(276, 72)
        Me.cboFix_PersonRemainderType_ID.Name = "cboFix_PersonRemainderType_ID"
        Me.cboFix_PersonRemainderType_ID.Size = New System.Drawing.Size(88, 23)
        Me.cboFix_PersonRemainderType_ID.TabIndex = 4
        Me.cboFix_PersonRemainderType_ID.TabStop = False
        '
        'LabelX16
        '
        Me.LabelX16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX16.Location = New System.Drawing.Point(493, 72)
        Me.LabelX16.Name = "LabelX16"
        Me.LabelX16.Size = New System.Drawing.Size(105, 23)
        Me.LabelX16.TabIndex = 27
        Me.LabelX16.Text = "مانده اول دوره"
        '
        'btnRemovePicture
        '
        Me.btnRemovePicture.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnRemovePicture.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnRemovePicture.Image = My.Resources.Resources.GrayDelete32
        Me.btnRemovePicture.Location = New System.Drawing.Point(95, 261)
        Me.btnRemovePicture.Name = "btnRemovePicture"
        Me.btnRemovePicture.Size = New System.Drawing.Size(30, 34)
        Me.btnRemovePicture.TabIndex = 21
        Me.btnRemovePicture.TabStop = False
        Me.btnRemovePicture.Tooltip = "حذف تصویر"
        '
        'btnSelectPicture
        '
        Me.btnSelectPicture.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSelectPicture.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnSelectPicture.Image = My.Resources.Resources.GrayImage
        Me.btnSelectPicture.Location = New System.Drawing.Point(157, 261)
        Me.btnSelectPicture.Name = "btnSelectPicture"
        Me.btnSelectPicture.Size = New System.Drawing.Size(30, 34)
        Me.btnSelectPicture.TabIndex = 19
        Me.btnSelectPicture.TabStop = False
        Me.btnSelectPicture.Tooltip = "انتخاب تصویر"
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Location = New System.Drawing.Point(9, 62)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(178, 197)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 35
        Me.PictureBox1.TabStop = False
        '
        'cboFix_PersonType_ID
        '
        Me.cboFix_PersonType_ID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFix_PersonType_ID.DisplayMember = "Text"
        Me.cboFix_PersonType_ID.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboFix_PersonType_ID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFix_PersonType_ID.ItemHeight = 17
        Me.cboFix_PersonType_ID.Location = New System.Drawing.Point(193, 12)
        Me.cboFix_PersonType_ID.Name = "cboFix_PersonType_ID"
        Me.cboFix_PersonType_ID.Size = New System.Drawing.Size(96, 23)
        Me.cboFix_PersonType_ID.TabIndex = 1
        Me.cboFix_PersonType_ID.TabStop = False
        '
        'LabelX15
        '
        Me.LabelX15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX15.Location = New System.Drawing.Point(295, 12)
        Me.LabelX15.Name = "LabelX15"
        Me.LabelX15.Size = New System.Drawing.Size(67, 23)
        Me.LabelX15.TabIndex = 2
        Me.LabelX15.Text = "نوع شخص"
        '
        'ucfPersonCategory_ID
        '
        Me.ucfPersonCategory_ID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucfPersonCategory_ID.BackColor = System.Drawing.Color.Transparent
        Me.ucfPersonCategory_ID.ButtonEnabled = True
        Me.ucfPersonCategory_ID.ConnectionString = ""
        Me.ucfPersonCategory_ID.CurrentLanguage = MelriRia.Enums.Language.Persian
        Me.ucfPersonCategory_ID.FieldDesc = "RowName"
        Me.ucfPersonCategory_ID.FieldDescCaption = "نام طبقه بندی"
        Me.ucfPersonCategory_ID.FieldId = "RowID"
        Me.ucfPersonCategory_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucfPersonCategory_ID.ID = -1
        Me.ucfPersonCategory_ID.Location = New System.Drawing.Point(193, 101)
        Me.ucfPersonCategory_ID.LostFocusAfterSelect = True
        Me.ucfPersonCategory_ID.Name = "ucfPersonCategory_ID"
        Me.ucfPersonCategory_ID.OrderByField = "RowName"
        Me.ucfPersonCategory_ID.OrderByMode = MelriRia.ucFKSelector2.OrderByClause.Field
        Me.ucfPersonCategory_ID.ReturnDesc = ""
        Me.ucfPersonCategory_ID.ReturnId = -1
        Me.ucfPersonCategory_ID.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucfPersonCategory_ID.Size = New System.Drawing.Size(294, 21)
        Me.ucfPersonCategory_ID.TabIndex = 5
        Me.ucfPersonCategory_ID.TableName = "PersonCategory"
        Me.ucfPersonCategory_ID.WhereClause = ""
        '
        'LabelX14
        '
        Me.LabelX14.Location = New System.Drawing.Point(120, 37)
        Me.LabelX14.Name = "LabelX14"
        Me.LabelX14.Size = New System.Drawing.Size(67, 21)
        Me.LabelX14.TabIndex = 7
        Me.LabelX14.Text = "تاریخ معرفی"
        '
        'ucFDate1
        '
        Me.ucFDate1.BackColor = System.Drawing.Color.Transparent
        Me.ucFDate1.ButtonEnabled = True
        Me.ucFDate1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucFDate1.Location = New System.Drawing.Point(9, 37)
        Me.ucFDate1.LostFocusAfterSelect = False
        Me.ucFDate1.Name = "ucFDate1"
        Me.ucFDate1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucFDate1.Size = New System.Drawing.Size(92, 21)
        Me.ucFDate1.TabIndex = 18
        Me.ucFDate1.TabStop = False
        Me.ucFDate1.Value = "    /  /"
        '
        'LabelX13
        '
        Me.LabelX13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX13.Location = New System.Drawing.Point(493, 101)
        Me.LabelX13.Name = "LabelX13"
        Me.LabelX13.Size = New System.Drawing.Size(105, 21)
        Me.LabelX13.TabIndex = 9
        Me.LabelX13.Text = "طبقه بندی"
        '
        'LabelX12
        '
        Me.LabelX12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX12.Location = New System.Drawing.Point(493, 404)
        Me.LabelX12.Name = "LabelX12"
        Me.LabelX12.Size = New System.Drawing.Size(105, 23)
        Me.LabelX12.TabIndex = 30
        Me.LabelX12.Text = "نشانی"
        '
        'txtAdress
        '
        Me.txtAdress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtAdress.Border.Class = "TextBoxBorder"
        Me.txtAdress.FocusHighlightEnabled = True
        Me.txtAdress.Location = New System.Drawing.Point(9, 404)
        Me.txtAdress.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtAdress.Name = "txtAdress"
        Me.txtAdress.Size = New System.Drawing.Size(478, 23)
        Me.txtAdress.TabIndex = 15
        '
        'LabelX11
        '
        Me.LabelX11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX11.Location = New System.Drawing.Point(493, 373)
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.Size = New System.Drawing.Size(105, 23)
        Me.LabelX11.TabIndex = 25
        Me.LabelX11.Text = "ایمیل"
        '
        'txtEmail
        '
        Me.txtEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtEmail.Border.Class = "TextBoxBorder"
        Me.txtEmail.FocusHighlightEnabled = True
        Me.txtEmail.Location = New System.Drawing.Point(193, 373)
        Me.txtEmail.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(294, 23)
        Me.txtEmail.TabIndex = 14
        '
        'LabelX10
        '
        Me.LabelX10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX10.Location = New System.Drawing.Point(493, 342)
        Me.LabelX10.Name = "LabelX10"
        Me.LabelX10.Size = New System.Drawing.Size(105, 23)
        Me.LabelX10.TabIndex = 23
        Me.LabelX10.Text = "شماره ثبت"
        '
        'txtRegistrationCode
        '
        Me.txtRegistrationCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtRegistrationCode.Border.Class = "TextBoxBorder"
        Me.txtRegistrationCode.FocusHighlightEnabled = True
        Me.txtRegistrationCode.Location = New System.Drawing.Point(367, 342)
        Me.txtRegistrationCode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRegistrationCode.Name = "txtRegistrationCode"
        Me.txtRegistrationCode.Size = New System.Drawing.Size(120, 23)
        Me.txtRegistrationCode.TabIndex = 13
        '
        'LabelX9
        '
        Me.LabelX9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX9.Location = New System.Drawing.Point(493, 311)
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.Size = New System.Drawing.Size(105, 23)
        Me.LabelX9.TabIndex = 21
        Me.LabelX9.Text = "کد پستی"
        '
        'txtPostalcode
        '
        Me.txtPostalcode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtPostalcode.Border.Class = "TextBoxBorder"
        Me.txtPostalcode.FocusHighlightEnabled = True
        Me.txtPostalcode.Location = New System.Drawing.Point(403, 311)
        Me.txtPostalcode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPostalcode.Name = "txtPostalcode"
        Me.txtPostalcode.Size = New System.Drawing.Size(84, 23)
        Me.txtPostalcode.TabIndex = 12
        '
        'LabelX8
        '
        Me.LabelX8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX8.Location = New System.Drawing.Point(493, 280)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(105, 23)
        Me.LabelX8.TabIndex = 19
        Me.LabelX8.Text = "کد ملی"
        '
        'txtNationalCode
        '
        Me.txtNationalCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtNationalCode.Border.Class = "TextBoxBorder"
        Me.txtNationalCode.FocusHighlightEnabled = True
        Me.txtNationalCode.Location = New System.Drawing.Point(403, 280)
        Me.txtNationalCode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtNationalCode.Name = "txtNationalCode"
        Me.txtNationalCode.Size = New System.Drawing.Size(84, 23)
        Me.txtNationalCode.TabIndex = 11
        '
        'LabelX7
        '
        Me.LabelX7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX7.Location = New System.Drawing.Point(493, 249)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(105, 23)
        Me.LabelX7.TabIndex = 17
        Me.LabelX7.Text = "کد اقتصادی"
        '
        'txtEconomicCode
        '
        Me.txtEconomicCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtEconomicCode.Border.Class = "TextBoxBorder"
        Me.txtEconomicCode.FocusHighlightEnabled = True
        Me.txtEconomicCode.Location = New System.Drawing.Point(367, 249)
        Me.txtEconomicCode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtEconomicCode.Name = "txtEconomicCode"
        Me.txtEconomicCode.Size = New System.Drawing.Size(120, 23)
        Me.txtEconomicCode.TabIndex = 10
        '
        'LabelX6
        '
        Me.LabelX6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX6.Location = New System.Drawing.Point(493, 218)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(105, 23)
        Me.LabelX6.TabIndex = 15
        Me.LabelX6.Text = "نمابر"
        '
        'txtFaxNumber
        '
        Me.txtFaxNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtFaxNumber.Border.Class = "TextBoxBorder"
        Me.txtFaxNumber.FocusHighlightEnabled = True
        Me.txtFaxNumber.Location = New System.Drawing.Point(295, 218)
        Me.txtFaxNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtFaxNumber.Name = "txtFaxNumber"
        Me.txtFaxNumber.Size = New System.Drawing.Size(192, 23)
        Me.txtFaxNumber.TabIndex = 9
        '
        'LabelX4
        '
        Me.LabelX4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX4.Location = New System.Drawing.Point(493, 187)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(105, 23)
        Me.LabelX4.TabIndex = 13
        Me.LabelX4.Text = "موبایل"
        '
        'txtMobileNumber
        '
        Me.txtMobileNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtMobileNumber.Border.Class = "TextBoxBorder"
        Me.txtMobileNumber.FocusHighlightEnabled = True
        Me.txtMobileNumber.Location = New System.Drawing.Point(295, 187)
        Me.txtMobileNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtMobileNumber.Name = "txtMobileNumber"
        Me.txtMobileNumber.Size = New System.Drawing.Size(192, 23)
        Me.txtMobileNumber.TabIndex = 8
        '
        'LabelX3
        '
        Me.LabelX3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX3.Location = New System.Drawing.Point(493, 156)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(105, 23)
        Me.LabelX3.TabIndex = 11
        Me.LabelX3.Text = "تلفن"
        '
        'txtPhoneNumber
        '
        Me.txtPhoneNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtPhoneNumber.Border.Class = "TextBoxBorder"
        Me.txtPhoneNumber.FocusHighlightEnabled = True
        Me.txtPhoneNumber.Location = New System.Drawing.Point(295, 156)
        Me.txtPhoneNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPhoneNumber.Name = "txtPhoneNumber"
        Me.txtPhoneNumber.Size = New System.Drawing.Size(192, 23)
        Me.txtPhoneNumber.TabIndex = 7
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX1.Location = New System.Drawing.Point(493, 44)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(105, 23)
        Me.LabelX1.TabIndex = 5
        Me.LabelX1.Text = "نام"
        '
        'txtRowName
        '
        Me.txtRowName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtRowName.Border.Class = "TextBoxBorder"
        Me.txtRowName.FocusHighlightEnabled = True
        Me.txtRowName.Location = New System.Drawing.Point(276, 44)
        Me.txtRowName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRowName.Name = "txtRowName"
        Me.txtRowName.Size = New System.Drawing.Size(211, 23)
        Me.txtRowName.TabIndex = 2
        '
        'LabelX5
        '
        Me.LabelX5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX5.Location = New System.Drawing.Point(493, 12)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(105, 23)
        Me.LabelX5.TabIndex = 0
        Me.LabelX5.Text = "کد"
        '
        'chkIsActive
        '
        Me.chkIsActive.Location = New System.Drawing.Point(9, 12)
        Me.chkIsActive.Name = "chkIsActive"
        Me.chkIsActive.Size = New System.Drawing.Size(52, 23)
        Me.chkIsActive.TabIndex = 17
        Me.chkIsActive.TabStop = False
        Me.chkIsActive.Text = "فعال"
        '
        'btnSaveAndClose
        '
        Me.btnSaveAndClose.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSaveAndClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndClose.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnSaveAndClose.Image = My.Resources.Resources.GraySave
        Me.btnSaveAndClose.Location = New System.Drawing.Point(283, 465)
        Me.btnSaveAndClose.Name = "btnSaveAndClose"
        Me.btnSaveAndClose.Size = New System.Drawing.Size(101, 23)
        Me.btnSaveAndClose.TabIndex = 23
        Me.btnSaveAndClose.Text = "ثبت و خروج"
        Me.btnSaveAndClose.Tooltip = "F3"
        '
        'btnExit
        '
        Me.btnExit.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnExit.Image = My.Resources.Resources.GrayArrowLeft16
        Me.btnExit.Location = New System.Drawing.Point(180, 465)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(101, 23)
        Me.btnExit.TabIndex = 24
        Me.btnExit.Text = "خروج"
        Me.btnExit.Tooltip = "Esc"
        '
        'btnSaveAndNew
        '
        Me.btnSaveAndNew.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSaveAndNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndNew.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnSaveAndNew.Image = My.Resources.Resources.GraySave
        Me.btnSaveAndNew.Location = New System.Drawing.Point(386, 465)
        Me.btnSaveAndNew.Name = "btnSaveAndNew"
        Me.btnSaveAndNew.Size = New System.Drawing.Size(101, 23)
        Me.btnSaveAndNew.TabIndex = 22
        Me.btnSaveAndNew.Text = "ثبت و جدید"
        Me.btnSaveAndNew.Tooltip = "F2"
        '
        'txtRowDesc
        '
        Me.txtRowDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtRowDesc.Border.Class = "TextBoxBorder"
        Me.txtRowDesc.FocusHighlightEnabled = True
        Me.txtRowDesc.Location = New System.Drawing.Point(9, 435)
        Me.txtRowDesc.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRowDesc.Name = "txtRowDesc"
        Me.txtRowDesc.Size = New System.Drawing.Size(478, 23)
        Me.txtRowDesc.TabIndex = 16
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX2.Location = New System.Drawing.Point(493, 435)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(105, 23)
        Me.LabelX2.TabIndex = 32
        Me.LabelX2.Text = "توضیحات"
        '
        'FrmNewPerson
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(607, 496)
        Me.Controls.Add(Me.PanelBackground)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FrmNewPerson"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Text = "اشخاص"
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
    Friend WithEvents chkIsActive As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtRowName As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtEconomicCode As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtFaxNumber As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtMobileNumber As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtPhoneNumber As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtAdress As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtEmail As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtRegistrationCode As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtPostalcode As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtNationalCode As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ucFDate1 As MelriRia.ucFarsiDate
    Friend WithEvents cboFix_PersonType_ID As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX15 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ucfPersonCategory_ID As MelriRia.ucFKSelector2
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnSelectPicture As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnRemovePicture As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ucmRemainderTot As MelriRia.ucMoney
    Friend WithEvents cboFix_PersonRemainderType_ID As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX16 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtRowCode As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX21 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX20 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX19 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX18 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX17 As DevComponents.DotNetBar.LabelX
    Friend WithEvents btnImageViaWebCam As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ucfDiscountGroupPerson As MelriRia.ucFKSelector2
    Friend WithEvents LabelX22 As DevComponents.DotNetBar.LabelX
End Class
