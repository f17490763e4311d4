<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNewChequePayH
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmNewChequePayH))
        Me.PanelBackground = New DevComponents.DotNetBar.PanelEx
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX
        Me.LabelX19 = New DevComponents.DotNetBar.LabelX
        Me.ucFDate2 = New MelriRia.ucFarsiDate
        Me.LabelX18 = New DevComponents.DotNetBar.LabelX
        Me.ucfBankAccount = New MelriRia.ucFKSelector
        Me.LabelX17 = New DevComponents.DotNetBar.LabelX
        Me.ucfPerson = New MelriRia.ucFKSelector
        Me.ucmChequePrice = New MelriRia.ucMoney
        Me.LabelX16 = New DevComponents.DotNetBar.LabelX
        Me.cboChequeBookPage_ID = New DevComponents.DotNetBar.Controls.ComboBoxEx
        Me.LabelX15 = New DevComponents.DotNetBar.LabelX
        Me.ucfChequeBook = New MelriRia.ucFKSelector2
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX
        Me.ucFDate1 = New MelriRia.ucFarsiDate
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX
        Me.txtRegard = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.btnSaveAndClose = New DevComponents.DotNetBar.ButtonX
        Me.btnExit = New DevComponents.DotNetBar.ButtonX
        Me.btnSaveAndNew = New DevComponents.DotNetBar.ButtonX
        Me.txtRowDesc = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX
        Me.PanelBackground.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelBackground
        '
        Me.PanelBackground.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelBackground.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelBackground.Controls.Add(Me.LabelX8)
        Me.PanelBackground.Controls.Add(Me.LabelX7)
        Me.PanelBackground.Controls.Add(Me.LabelX6)
        Me.PanelBackground.Controls.Add(Me.LabelX5)
        Me.PanelBackground.Controls.Add(Me.LabelX4)
        Me.PanelBackground.Controls.Add(Me.LabelX1)
        Me.PanelBackground.Controls.Add(Me.LabelX3)
        Me.PanelBackground.Controls.Add(Me.LabelX19)
        Me.PanelBackground.Controls.Add(Me.ucFDate2)
        Me.PanelBackground.Controls.Add(Me.LabelX18)
        Me.PanelBackground.Controls.Add(Me.ucfBankAccount)
        Me.PanelBackground.Controls.Add(Me.LabelX17)
        Me.PanelBackground.Controls.Add(Me.ucfPerson)
        Me.PanelBackground.Controls.Add(Me.ucmChequePrice)
        Me.PanelBackground.Controls.Add(Me.LabelX16)
        Me.PanelBackground.Controls.Add(Me.cboChequeBookPage_ID)
        Me.PanelBackground.Controls.Add(Me.LabelX15)
        Me.PanelBackground.Controls.Add(Me.ucfChequeBook)
        Me.PanelBackground.Controls.Add(Me.LabelX14)
        Me.PanelBackground.Controls.Add(Me.ucFDate1)
        Me.PanelBackground.Controls.Add(Me.LabelX13)
        Me.PanelBackground.Controls.Add(Me.LabelX12)
        Me.PanelBackground.Controls.Add(Me.txtRegard)
        Me.PanelBackground.Controls.Add(Me.btnSaveAndClose)
        Me.PanelBackground.Controls.Add(Me.btnExit)
        Me.PanelBackground.Controls.Add(Me.btnSaveAndNew)
        Me.PanelBackground.Controls.Add(Me.txtRowDesc)
        Me.PanelBackground.Controls.Add(Me.LabelX2)
        Me.PanelBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBackground.Location = New System.Drawing.Point(0, 0)
        Me.PanelBackground.Name = "PanelBackground"
        Me.PanelBackground.Size = New System.Drawing.Size(607, 208)
        Me.PanelBackground.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelBackground.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelBackground.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelBackground.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelBackground.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelBackground.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelBackground.Style.GradientAngle = 90
        Me.PanelBackground.TabIndex = 0
        '
        'LabelX8
        '
        Me.LabelX8.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX8.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX8.Location = New System.Drawing.Point(106, 30)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(12, 23)
        Me.LabelX8.TabIndex = 27
        Me.LabelX8.Text = "*"
        Me.LabelX8.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX7
        '
        Me.LabelX7.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX7.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX7.Location = New System.Drawing.Point(106, 7)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(12, 23)
        Me.LabelX7.TabIndex = 26
        Me.LabelX7.Text = "*"
        Me.LabelX7.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX6
        '
        Me.LabelX6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX6.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX6.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX6.Location = New System.Drawing.Point(492, 99)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(12, 23)
        Me.LabelX6.TabIndex = 25
        Me.LabelX6.Text = "*"
        Me.LabelX6.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX5
        '
        Me.LabelX5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX5.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX5.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX5.Location = New System.Drawing.Point(492, 76)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(12, 23)
        Me.LabelX5.TabIndex = 24
        Me.LabelX5.Text = "*"
        Me.LabelX5.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX4
        '
        Me.LabelX4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX4.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX4.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX4.Location = New System.Drawing.Point(492, 53)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(12, 23)
        Me.LabelX4.TabIndex = 23
        Me.LabelX4.Text = "*"
        Me.LabelX4.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX1.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX1.Location = New System.Drawing.Point(492, 30)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(12, 23)
        Me.LabelX1.TabIndex = 22
        Me.LabelX1.Text = "*"
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX3
        '
        Me.LabelX3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX3.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX3.Location = New System.Drawing.Point(492, 7)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(12, 23)
        Me.LabelX3.TabIndex = 21
        Me.LabelX3.Text = "*"
        Me.LabelX3.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX19
        '
        Me.LabelX19.Location = New System.Drawing.Point(106, 30)
        Me.LabelX19.Name = "LabelX19"
        Me.LabelX19.Size = New System.Drawing.Size(80, 21)
        Me.LabelX19.TabIndex = 6
        Me.LabelX19.Text = "سررسید"
        '
        'ucFDate2
        '
        Me.ucFDate2.BackColor = System.Drawing.Color.Transparent
        Me.ucFDate2.ButtonEnabled = True
        Me.ucFDate2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucFDate2.Location = New System.Drawing.Point(8, 30)
        Me.ucFDate2.LostFocusAfterSelect = False
        Me.ucFDate2.Name = "ucFDate2"
        Me.ucFDate2.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucFDate2.Size = New System.Drawing.Size(92, 21)
        Me.ucFDate2.TabIndex = 7
        Me.ucFDate2.Value = "    /  /"
        '
        'LabelX18
        '
        Me.LabelX18.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX18.Location = New System.Drawing.Point(510, 53)
        Me.LabelX18.Name = "LabelX18"
        Me.LabelX18.Size = New System.Drawing.Size(87, 21)
        Me.LabelX18.TabIndex = 8
        Me.LabelX18.Text = "دسته چک"
        '
        'ucfBankAccount
        '
        Me.ucfBankAccount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucfBankAccount.BackColor = System.Drawing.Color.Transparent
        Me.ucfBankAccount.ButtonEnabled = True
        Me.ucfBankAccount.ConnectionString = ""
        Me.ucfBankAccount.CurrentLanguage = CType(0, MelriRia.Enums.Language)
        Me.ucfBankAccount.FieldCode = "RowCode"
        Me.ucfBankAccount.FieldCodeCaption = "شماره حساب"
        Me.ucfBankAccount.FieldDesc = "RowName"
        Me.ucfBankAccount.FieldDescCaption = "نام حساب"
        Me.ucfBankAccount.FieldId = "RowID"
        Me.ucfBankAccount.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucfBankAccount.ID = -1
        Me.ucfBankAccount.Location = New System.Drawing.Point(192, 30)
        Me.ucfBankAccount.LostFocusAfterSelect = True
        Me.ucfBankAccount.Name = "ucfBankAccount"
        Me.ucfBankAccount.OrderByField = "RowID"
        Me.ucfBankAccount.OrderByMode = CType(0, MelriRia.ucFKSelector.OrderByClause)
        Me.ucfBankAccount.ReturnCode = ""
        Me.ucfBankAccount.ReturnDesc = ""
        Me.ucfBankAccount.ReturnId = CType(-1, Long)
        Me.ucfBankAccount.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucfBankAccount.Size = New System.Drawing.Size(294, 21)
        Me.ucfBankAccount.TabIndex = 1
        Me.ucfBankAccount.TableName = "BankAccount"
        Me.ucfBankAccount.TextCode = Nothing
        Me.ucfBankAccount.txtCodeEnabled = True
        Me.ucfBankAccount.WhereClause = ""
        '
        'LabelX17
        '
        Me.LabelX17.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX17.Location = New System.Drawing.Point(510, 30)
        Me.LabelX17.Name = "LabelX17"
        Me.LabelX17.Size = New System.Drawing.Size(87, 21)
        Me.LabelX17.TabIndex = 4
        Me.LabelX17.Text = "حساب بانکی"
        '
        'ucfPerson
        '
        Me.ucfPerson.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucfPerson.BackColor = System.Drawing.Color.Transparent
        Me.ucfPerson.ButtonEnabled = True
        Me.ucfPerson.ConnectionString = ""
        Me.ucfPerson.CurrentLanguage = CType(0, MelriRia.Enums.Language)
        Me.ucfPerson.FieldCode = "RowCode"
        Me.ucfPerson.FieldCodeCaption = "کد"
        Me.ucfPerson.FieldDesc = "RowName"
        Me.ucfPerson.FieldDescCaption = "نام"
        Me.ucfPerson.FieldId = "RowID"
        Me.ucfPerson.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucfPerson.ID = -1
        Me.ucfPerson.Location = New System.Drawing.Point(192, 7)
        Me.ucfPerson.LostFocusAfterSelect = True
        Me.ucfPerson.Name = "ucfPerson"
        Me.ucfPerson.OrderByField = "RowID"
        Me.ucfPerson.OrderByMode = CType(0, MelriRia.ucFKSelector.OrderByClause)
        Me.ucfPerson.ReturnCode = ""
        Me.ucfPerson.ReturnDesc = ""
        Me.ucfPerson.ReturnId = CType(-1, Long)
        Me.ucfPerson.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucfPerson.Size = New System.Drawing.Size(294, 21)
        Me.ucfPerson.TabIndex = 0
        Me.ucfPerson.TableName = "Person"
        Me.ucfPerson.TextCode = Nothing
        Me.ucfPerson.txtCodeEnabled = True
        Me.ucfPerson.WhereClause = ""
        '
        'ucmChequePrice
        '
        Me.ucmChequePrice.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucmChequePrice.BackColor = System.Drawing.Color.Transparent
        Me.ucmChequePrice.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucmChequePrice.Location = New System.Drawing.Point(326, 101)
        Me.ucmChequePrice.LostFocusAfterSelect = True
        Me.ucmChequePrice.Name = "ucmChequePrice"
        Me.ucmChequePrice.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucmChequePrice.Size = New System.Drawing.Size(160, 21)
        Me.ucmChequePrice.TabIndex = 4
        Me.ucmChequePrice.txtMoneyBackColor = System.Drawing.SystemColors.Window
        Me.ucmChequePrice.txtMoneyReadOnly = False
        Me.ucmChequePrice.txtMoneyTabStop = True
        Me.ucmChequePrice.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'LabelX16
        '
        Me.LabelX16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX16.Location = New System.Drawing.Point(510, 101)
        Me.LabelX16.Name = "LabelX16"
        Me.LabelX16.Size = New System.Drawing.Size(87, 21)
        Me.LabelX16.TabIndex = 12
        Me.LabelX16.Text = "مبلغ چک"
        '
        'cboChequeBookPage_ID
        '
        Me.cboChequeBookPage_ID.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboChequeBookPage_ID.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboChequeBookPage_ID.DisplayMember = "Text"
        Me.cboChequeBookPage_ID.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cboChequeBookPage_ID.ItemHeight = 17
        Me.cboChequeBookPage_ID.Location = New System.Drawing.Point(326, 76)
        Me.cboChequeBookPage_ID.Name = "cboChequeBookPage_ID"
        Me.cboChequeBookPage_ID.Size = New System.Drawing.Size(160, 23)
        Me.cboChequeBookPage_ID.TabIndex = 3
        '
        'LabelX15
        '
        Me.LabelX15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX15.Location = New System.Drawing.Point(510, 76)
        Me.LabelX15.Name = "LabelX15"
        Me.LabelX15.Size = New System.Drawing.Size(87, 23)
        Me.LabelX15.TabIndex = 10
        Me.LabelX15.Text = "شماره چک"
        '
        'ucfChequeBook
        '
        Me.ucfChequeBook.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucfChequeBook.BackColor = System.Drawing.Color.Transparent
        Me.ucfChequeBook.ButtonEnabled = True
        Me.ucfChequeBook.ConnectionString = ""
        Me.ucfChequeBook.CurrentLanguage = CType(0, MelriRia.Enums.Language)
        Me.ucfChequeBook.FieldDesc = "RowName"
        Me.ucfChequeBook.FieldDescCaption = "شرح دسته چک"
        Me.ucfChequeBook.FieldId = "RowID"
        Me.ucfChequeBook.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucfChequeBook.ID = -1
        Me.ucfChequeBook.Location = New System.Drawing.Point(192, 53)
        Me.ucfChequeBook.LostFocusAfterSelect = True
        Me.ucfChequeBook.Name = "ucfChequeBook"
        Me.ucfChequeBook.OrderByField = "RowName"
        Me.ucfChequeBook.OrderByMode = CType(0, MelriRia.ucFKSelector2.OrderByClause)
        Me.ucfChequeBook.ReturnDesc = ""
        Me.ucfChequeBook.ReturnId = CType(-1, Long)
        Me.ucfChequeBook.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucfChequeBook.Size = New System.Drawing.Size(294, 21)
        Me.ucfChequeBook.TabIndex = 2
        Me.ucfChequeBook.TableName = "ChequeBook"
        Me.ucfChequeBook.WhereClause = ""
        '
        'LabelX14
        '
        Me.LabelX14.Location = New System.Drawing.Point(106, 7)
        Me.LabelX14.Name = "LabelX14"
        Me.LabelX14.Size = New System.Drawing.Size(80, 21)
        Me.LabelX14.TabIndex = 2
        Me.LabelX14.Text = "تاریخ پرداخت"
        '
        'ucFDate1
        '
        Me.ucFDate1.BackColor = System.Drawing.Color.Transparent
        Me.ucFDate1.ButtonEnabled = True
        Me.ucFDate1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucFDate1.Location = New System.Drawing.Point(8, 7)
        Me.ucFDate1.LostFocusAfterSelect = False
        Me.ucFDate1.Name = "ucFDate1"
        Me.ucFDate1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucFDate1.Size = New System.Drawing.Size(92, 21)
        Me.ucFDate1.TabIndex = 3
        Me.ucFDate1.TabStop = False
        Me.ucFDate1.Value = "    /  /"
        '
        'LabelX13
        '
        Me.LabelX13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX13.Location = New System.Drawing.Point(510, 7)
        Me.LabelX13.Name = "LabelX13"
        Me.LabelX13.Size = New System.Drawing.Size(87, 21)
        Me.LabelX13.TabIndex = 0
        Me.LabelX13.Text = "گیرنده"
        '
        'LabelX12
        '
        Me.LabelX12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX12.Location = New System.Drawing.Point(510, 124)
        Me.LabelX12.Name = "LabelX12"
        Me.LabelX12.Size = New System.Drawing.Size(87, 23)
        Me.LabelX12.TabIndex = 14
        Me.LabelX12.Text = "بابت"
        '
        'txtRegard
        '
        Me.txtRegard.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtRegard.Border.Class = "TextBoxBorder"
        Me.txtRegard.FocusHighlightEnabled = True
        Me.txtRegard.Location = New System.Drawing.Point(8, 124)
        Me.txtRegard.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRegard.Name = "txtRegard"
        Me.txtRegard.Size = New System.Drawing.Size(478, 23)
        Me.txtRegard.TabIndex = 5
        '
        'btnSaveAndClose
        '
        Me.btnSaveAndClose.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSaveAndClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndClose.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnSaveAndClose.Image = My.Resources.Resources.GraySave
        Me.btnSaveAndClose.Location = New System.Drawing.Point(282, 179)
        Me.btnSaveAndClose.Name = "btnSaveAndClose"
        Me.btnSaveAndClose.Size = New System.Drawing.Size(101, 23)
        Me.btnSaveAndClose.TabIndex = 9
        Me.btnSaveAndClose.Text = "ثبت و خروج"
        Me.btnSaveAndClose.Tooltip = "F3"
        '
        'btnExit
        '
        Me.btnExit.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnExit.Image = My.Resources.Resources.GrayArrowLeft16
        Me.btnExit.Location = New System.Drawing.Point(179, 179)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(101, 23)
        Me.btnExit.TabIndex = 10
        Me.btnExit.Text = "خروج"
        Me.btnExit.Tooltip = "Esc"
        '
        'btnSaveAndNew
        '
        Me.btnSaveAndNew.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSaveAndNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndNew.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.btnSaveAndNew.Image = My.Resources.Resources.GraySave
        Me.btnSaveAndNew.Location = New System.Drawing.Point(385, 179)
        Me.btnSaveAndNew.Name = "btnSaveAndNew"
        Me.btnSaveAndNew.Size = New System.Drawing.Size(101, 23)
        Me.btnSaveAndNew.TabIndex = 8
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
        Me.txtRowDesc.Location = New System.Drawing.Point(8, 149)
        Me.txtRowDesc.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRowDesc.Name = "txtRowDesc"
        Me.txtRowDesc.Size = New System.Drawing.Size(478, 23)
        Me.txtRowDesc.TabIndex = 6
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX2.Location = New System.Drawing.Point(510, 149)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(87, 23)
        Me.LabelX2.TabIndex = 16
        Me.LabelX2.Text = "توضیحات"
        '
        'FrmNewChequePayH
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(607, 208)
        Me.Controls.Add(Me.PanelBackground)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FrmNewChequePayH"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Text = "چک پرداختی"
        Me.PanelBackground.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelBackground As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtRowDesc As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents btnSaveAndClose As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnExit As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnSaveAndNew As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtRegard As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ucFDate1 As MelriRia.ucFarsiDate
    Friend WithEvents cboChequeBookPage_ID As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX15 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ucfChequeBook As MelriRia.ucFKSelector2
    Friend WithEvents ucmChequePrice As MelriRia.ucMoney
    Friend WithEvents LabelX16 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ucfPerson As MelriRia.ucFKSelector
    Friend WithEvents LabelX18 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ucfBankAccount As MelriRia.ucFKSelector
    Friend WithEvents LabelX17 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX19 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ucFDate2 As MelriRia.ucFarsiDate
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
End Class
