' Stand-in for the camera capture program (a device that cannot be had here): one window showing
' the camera stand-in's blank frame; its save button writes that frame to a file the user picks.
Public Class FrmCapture
    Inherits Form

    Private WithEvents Camera_ As New WebCam_SnapShot.WebCam_SnapShot2 With {.Dock = DockStyle.Fill}

    Public Shared Sub Main()
        Application.EnableVisualStyles()
        Application.Run(New FrmCapture)
    End Sub

    Public Sub New()
        Text = "تصویر از دوربین"
        RightToLeft = RightToLeft.Yes
        ClientSize = New Size(400, 330)
        StartPosition = FormStartPosition.CenterScreen
        Controls.Add(Camera_)
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Camera_.Show_Camera()
    End Sub

    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Camera_.Dispose_Camera()
    End Sub

    Private Sub Camera_OnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Camera_.OnSave_Click
        Using fd As New SaveFileDialog With {.Filter = "JPEG (*.jpg)|*.jpg|Bitmap (*.bmp)|*.bmp", .FileName = "Image.jpg"}
            If fd.ShowDialog() <> DialogResult.OK Then Exit Sub
            Camera_.ImageFromWebCam.Save(fd.FileName, If(fd.FilterIndex = 2, Imaging.ImageFormat.Bmp, Imaging.ImageFormat.Jpeg))
        End Using
    End Sub

End Class
