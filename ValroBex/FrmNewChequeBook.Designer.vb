<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNewChequeBook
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmNewChequeBook))
        Me.PanelBackground = New DevComponents.DotNetBar.PanelEx
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX
        Me.btnPreferRowName = New DevComponents.DotNetBar.ButtonX
        Me.lblAlarm = New DevComponents.DotNetBar.LabelX
        Me.txtFrirsPageSerial = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX
        Me.txtPagesCount = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.ucfBankAccount = New MelriRia.ucFKSelector
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX
        Me.txtRowName = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.chkIsActive = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.btnSaveAndClose = New DevComponents.DotNetBar.ButtonX
        Me.btnExit = New DevComponents.DotNetBar.ButtonX
        Me.btnSaveAndNew = New DevComponents.DotNetBar.ButtonX
        Me.txtRowDesc = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX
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
        Me.PanelBackground.Controls.Add(Me.LabelX3)
        Me.PanelBackground.Controls.Add(Me.btnPreferRowName)
        Me.PanelBackground.Controls.Add(Me.lblAlarm)
        Me.PanelBackground.Controls.Add(Me.txtFrirsPageSerial)
        Me.PanelBackground.Controls.Add(Me.LabelX4)
        Me.PanelBackground.Controls.Add(Me.txtPagesCount)
        Me.PanelBackground.Controls.Add(Me.ucfBankAccount)
        Me.PanelBackground.Controls.Add(Me.LabelX5)
        Me.PanelBackground.Controls.Add(Me.txtRowName)
        Me.PanelBackground.Controls.Add(Me.chkIsActive)
        Me.PanelBackground.Controls.Add(Me.btnSaveAndClose)
        Me.PanelBackground.Controls.Add(Me.btnExit)
        Me.PanelBackground.Controls.Add(Me.btnSaveAndNew)
        Me.PanelBackground.Controls.Add(Me.txtRowDesc)
        Me.PanelBackground.Controls.Add(Me.LabelX2)
        Me.PanelBackground.Controls.Add(Me.LabelX1)
        Me.PanelBackground.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBackground.Location = New System.Drawing.Point(0, 0)
        Me.PanelBackground.Name = "PanelBackground"
        Me.PanelBackground.Size = New System.Drawing.Size(542, 164)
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
        Me.LabelX8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX8.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX8.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX8.Location = New System.Drawing.Point(81, 71)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(12, 23)
        Me.LabelX8.TabIndex = 19
        Me.LabelX8.Text = "*"
        Me.LabelX8.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX7
        '
        Me.LabelX7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX7.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX7.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX7.Location = New System.Drawing.Point(398, 71)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(12, 23)
        Me.LabelX7.TabIndex = 18
        Me.LabelX7.Text = "*"
        Me.LabelX7.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX6
        '
        Me.LabelX6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX6.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX6.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX6.Location = New System.Drawing.Point(398, 40)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(12, 23)
        Me.LabelX6.TabIndex = 17
        Me.LabelX6.Text = "*"
        Me.LabelX6.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'LabelX3
        '
        Me.LabelX3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.LabelX3.ForeColor = System.Drawing.Color.Maroon
        Me.LabelX3.Location = New System.Drawing.Point(398, 12)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(12, 23)
        Me.LabelX3.TabIndex = 16
        Me.LabelX3.Text = "*"
        Me.LabelX3.TextAlignment = System.Drawing.StringAlignment.Center
        '
        'btnPreferRowName
        '
        Me.btnPreferRowName.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnPreferRowName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPreferRowName.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnPreferRowName.Location = New System.Drawing.Point(416, 40)
        Me.btnPreferRowName.Name = "btnPreferRowName"
        Me.btnPreferRowName.Size = New System.Drawing.Size(118, 23)
        Me.btnPreferRowName.TabIndex = 15
        Me.btnPreferRowName.TabStop = False
        Me.btnPreferRowName.Text = "شرح دسته چک"
        Me.btnPreferRowName.Tooltip = "Esc"
        '
        'lblAlarm
        '
        Me.lblAlarm.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAlarm.ForeColor = System.Drawing.Color.DarkRed
        Me.lblAlarm.Location = New System.Drawing.Point(35, 161)
        Me.lblAlarm.Name = "lblAlarm"
        Me.lblAlarm.Size = New System.Drawing.Size(499, 23)
        Me.lblAlarm.TabIndex = 14
        Me.lblAlarm.Text = "پیغامهای سیستمی"
        Me.lblAlarm.Visible = False
        '
        'txtFrirsPageSerial
        '
        Me.txtFrirsPageSerial.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtFrirsPageSerial.Border.Class = "TextBoxBorder"
        Me.txtFrirsPageSerial.FocusHighlightEnabled = True
        Me.txtFrirsPageSerial.Location = New System.Drawing.Point(250, 71)
        Me.txtFrirsPageSerial.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtFrirsPageSerial.Name = "txtFrirsPageSerial"
        Me.txtFrirsPageSerial.Size = New System.Drawing.Size(142, 23)
        Me.txtFrirsPageSerial.TabIndex = 6
        '
        'LabelX4
        '
        Me.LabelX4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX4.Location = New System.Drawing.Point(99, 71)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(145, 23)
        Me.LabelX4.TabIndex = 7
        Me.LabelX4.Text = "تعداد برگه های دسته چک"
        '
        'txtPagesCount
        '
        Me.txtPagesCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtPagesCount.Border.Class = "TextBoxBorder"
        Me.txtPagesCount.FocusHighlightEnabled = True
        Me.txtPagesCount.Location = New System.Drawing.Point(13, 71)
        Me.txtPagesCount.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPagesCount.Name = "txtPagesCount"
        Me.txtPagesCount.Size = New System.Drawing.Size(65, 23)
        Me.txtPagesCount.TabIndex = 8
        '
        'ucfBankAccount
        '
        Me.ucfBankAccount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ucfBankAccount.BackColor = System.Drawing.Color.Transparent
        Me.ucfBankAccount.ButtonEnabled = True
        Me.ucfBankAccount.ConnectionString = ""
        Me.ucfBankAccount.CurrentLanguage = MelriRia.Enums.Language.Persian
        Me.ucfBankAccount.FieldCode = "RowCode"
        Me.ucfBankAccount.FieldCodeCaption = "شماره حساب"
        Me.ucfBankAccount.FieldDesc = "RowName"
        Me.ucfBankAccount.FieldDescCaption = "نام حساب"
        Me.ucfBankAccount.FieldId = "RowID"
        Me.ucfBankAccount.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ucfBankAccount.ID = -1
        Me.ucfBankAccount.Location = New System.Drawing.Point(71, 12)
        Me.ucfBankAccount.LostFocusAfterSelect = True
        Me.ucfBankAccount.Name = "ucfBankAccount"
        Me.ucfBankAccount.OrderByField = "RowID"
        Me.ucfBankAccount.OrderByMode = MelriRia.ucFKSelector.OrderByClause.NON
        Me.ucfBankAccount.ReturnCode = ""
        Me.ucfBankAccount.ReturnDesc = ""
        Me.ucfBankAccount.ReturnId = -1
        Me.ucfBankAccount.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ucfBankAccount.Size = New System.Drawing.Size(321, 21)
        Me.ucfBankAccount.TabIndex = 1
        Me.ucfBankAccount.TableName = "BankAccount"
        Me.ucfBankAccount.TextCode = Nothing
        Me.ucfBankAccount.txtCodeEnabled = True
        Me.ucfBankAccount.WhereClause = ""
        '
        'LabelX5
        '
        Me.LabelX5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX5.Location = New System.Drawing.Point(435, 71)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(99, 23)
        Me.LabelX5.TabIndex = 5
        Me.LabelX5.Text = "سریال اولین برگه"
        '
        'txtRowName
        '
        Me.txtRowName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.txtRowName.Border.Class = "TextBoxBorder"
        Me.txtRowName.FocusHighlightEnabled = True
        Me.txtRowName.Location = New System.Drawing.Point(13, 40)
        Me.txtRowName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRowName.Name = "txtRowName"
        Me.txtRowName.Size = New System.Drawing.Size(379, 23)
        Me.txtRowName.TabIndex = 3
        '
        'chkIsActive
        '
        Me.chkIsActive.Location = New System.Drawing.Point(13, 12)
        Me.chkIsActive.Name = "chkIsActive"
        Me.chkIsActive.Size = New System.Drawing.Size(52, 21)
        Me.chkIsActive.TabIndex = 4
        Me.chkIsActive.TabStop = False
        Me.chkIsActive.Text = "فعال"
        '
        'btnSaveAndClose
        '
        Me.btnSaveAndClose.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSaveAndClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndClose.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnSaveAndClose.Image = My.Resources.Resources.GraySave
        Me.btnSaveAndClose.Location = New System.Drawing.Point(188, 132)
        Me.btnSaveAndClose.Name = "btnSaveAndClose"
        Me.btnSaveAndClose.Size = New System.Drawing.Size(101, 23)
        Me.btnSaveAndClose.TabIndex = 12
        Me.btnSaveAndClose.Text = "ثبت و خروج"
        Me.btnSaveAndClose.Tooltip = "F3"
        '
        'btnExit
        '
        Me.btnExit.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnExit.Image = My.Resources.Resources.GrayArrowLeft16
        Me.btnExit.Location = New System.Drawing.Point(85, 132)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(101, 23)
        Me.btnExit.TabIndex = 13
        Me.btnExit.Text = "خروج"
        Me.btnExit.Tooltip = "Esc"
        '
        'btnSaveAndNew
        '
        Me.btnSaveAndNew.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSaveAndNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAndNew.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnSaveAndNew.Image = My.Resources.Resources.GraySave
        Me.btnSaveAndNew.Location = New System.Drawing.Point(291, 132)
        Me.btnSaveAndNew.Name = "btnSaveAndNew"
        Me.btnSaveAndNew.Size = New System.Drawing.Size(101, 23)
        Me.btnSaveAndNew.TabIndex = 11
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
        Me.txtRowDesc.Location = New System.Drawing.Point(13, 102)
        Me.txtRowDesc.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRowDesc.Name = "txtRowDesc"
        Me.txtRowDesc.Size = New System.Drawing.Size(379, 23)
        Me.txtRowDesc.TabIndex = 10
        '
        'LabelX2
        '
        Me.LabelX2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX2.Location = New System.Drawing.Point(435, 102)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(99, 23)
        Me.LabelX2.TabIndex = 9
        Me.LabelX2.Text = "توضیحات"
        '
        'LabelX1
        '
        Me.LabelX1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelX1.Location = New System.Drawing.Point(435, 12)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(99, 21)
        Me.LabelX1.TabIndex = 0
        Me.LabelX1.Text = "حساب بانکی"
        '
        'FrmNewChequeBook
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(542, 164)
        Me.Controls.Add(Me.PanelBackground)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "FrmNewChequeBook"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Text = "دسته چک"
        Me.PanelBackground.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelBackground As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtRowDesc As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents btnSaveAndClose As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnExit As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnSaveAndNew As DevComponents.DotNetBar.ButtonX
    Friend WithEvents chkIsActive As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtRowName As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents ucfBankAccount As MelriRia.ucFKSelector
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtPagesCount As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txtFrirsPageSerial As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents lblAlarm As DevComponents.DotNetBar.LabelX
    Friend WithEvents btnPreferRowName As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
End Class
