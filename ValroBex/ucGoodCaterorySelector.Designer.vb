<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucGoodCaterorySelector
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
        Me.txtKalaGroupName = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.txtRowCode = New DevComponents.DotNetBar.Controls.TextBoxX
        Me.btnSelect = New DevComponents.DotNetBar.ButtonX
        Me.btnClearSelection = New DevComponents.DotNetBar.ButtonX
        Me.btnSelect2 = New DevComponents.DotNetBar.ButtonX
        Me.SuspendLayout()
        '
        'txtKalaGroupName
        '
        Me.txtKalaGroupName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKalaGroupName.BackColor = System.Drawing.SystemColors.Info
        '
        '
        '
        Me.txtKalaGroupName.Border.Class = "TextBoxBorder"
        Me.txtKalaGroupName.Location = New System.Drawing.Point(0, 0)
        Me.txtKalaGroupName.Name = "txtKalaGroupName"
        Me.txtKalaGroupName.ReadOnly = True
        Me.txtKalaGroupName.Size = New System.Drawing.Size(190, 21)
        Me.txtKalaGroupName.TabIndex = 1
        Me.txtKalaGroupName.TabStop = False
        '
        'txtRowCode
        '
        Me.txtRowCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRowCode.BackColor = System.Drawing.SystemColors.Info
        '
        '
        '
        Me.txtRowCode.Border.Class = "TextBoxBorder"
        Me.txtRowCode.Location = New System.Drawing.Point(192, 0)
        Me.txtRowCode.Name = "txtRowCode"
        Me.txtRowCode.ReadOnly = True
        Me.txtRowCode.Size = New System.Drawing.Size(77, 21)
        Me.txtRowCode.TabIndex = 2
        Me.txtRowCode.TabStop = False
        '
        'btnSelect
        '
        Me.btnSelect.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelect.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnSelect.Location = New System.Drawing.Point(330, 0)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(29, 21)
        Me.btnSelect.TabIndex = 4
        Me.btnSelect.Text = "..."
        '
        'btnClearSelection
        '
        Me.btnClearSelection.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnClearSelection.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClearSelection.BackColor = System.Drawing.Color.Transparent
        Me.btnClearSelection.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnClearSelection.Image = Global.ValroBex.My.Resources.Resources.GrayInActive1
        Me.btnClearSelection.ImageFixedSize = New System.Drawing.Size(16, 16)
        Me.btnClearSelection.Location = New System.Drawing.Point(270, 0)
        Me.btnClearSelection.Name = "btnClearSelection"
        Me.btnClearSelection.Size = New System.Drawing.Size(29, 21)
        Me.btnClearSelection.TabIndex = 3
        '
        'btnSelect2
        '
        Me.btnSelect2.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnSelect2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelect2.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnSelect2.Location = New System.Drawing.Point(300, 0)
        Me.btnSelect2.Name = "btnSelect2"
        Me.btnSelect2.Size = New System.Drawing.Size(29, 21)
        Me.btnSelect2.TabIndex = 5
        Me.btnSelect2.Text = "---"
        '
        'ucGoodCaterorySelector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.btnSelect2)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.btnClearSelection)
        Me.Controls.Add(Me.txtRowCode)
        Me.Controls.Add(Me.txtKalaGroupName)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Name = "ucGoodCaterorySelector"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Size = New System.Drawing.Size(359, 21)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtKalaGroupName As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents txtRowCode As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents btnClearSelection As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnSelect As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnSelect2 As DevComponents.DotNetBar.ButtonX

End Class
