<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GN_FrmMenu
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tvMenu = New System.Windows.Forms.TreeView
        Me.lvDesktop = New System.Windows.Forms.ListView
        Me.SuspendLayout()
        '
        'tvMenu
        '
        Me.tvMenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvMenu.Name = "tvMenu"
        Me.tvMenu.RightToLeftLayout = True
        Me.tvMenu.TabIndex = 0
        '
        'lvDesktop
        '
        Me.lvDesktop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvDesktop.MultiSelect = False
        Me.lvDesktop.Name = "lvDesktop"
        Me.lvDesktop.RightToLeftLayout = True
        Me.lvDesktop.TabIndex = 1
        Me.lvDesktop.View = System.Windows.Forms.View.Tile
        Me.lvDesktop.Visible = False
        '
        'GN_FrmMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(300, 450)
        Me.Controls.Add(Me.tvMenu)
        Me.Controls.Add(Me.lvDesktop)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.KeyPreview = True
        Me.Name = "GN_FrmMenu"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.Text = "منوها"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tvMenu As System.Windows.Forms.TreeView
    Friend WithEvents lvDesktop As System.Windows.Forms.ListView
End Class
