<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmImageViaWebCam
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmImageViaWebCam))
        Me.WebCam_SnapShot21 = New WebCam_SnapShot.WebCam_SnapShot2
        Me.SuspendLayout()
        '
        'WebCam_SnapShot21
        '
        Me.WebCam_SnapShot21.BackColor = System.Drawing.Color.Transparent
        Me.WebCam_SnapShot21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.WebCam_SnapShot21.ImageFromWebCam = Nothing
        Me.WebCam_SnapShot21.IsSaveImageInFile = False
        Me.WebCam_SnapShot21.Location = New System.Drawing.Point(2, 3)
        Me.WebCam_SnapShot21.Name = "WebCam_SnapShot21"
        Me.WebCam_SnapShot21.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.WebCam_SnapShot21.Size = New System.Drawing.Size(412, 236)
        Me.WebCam_SnapShot21.TabIndex = 0
        '
        'FrmImageViaWebCam
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.ClientSize = New System.Drawing.Size(413, 239)
        Me.Controls.Add(Me.WebCam_SnapShot21)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmImageViaWebCam"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "انتقال تصویر از وب کم"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WebCam_SnapShot21 As WebCam_SnapShot.WebCam_SnapShot2
End Class
