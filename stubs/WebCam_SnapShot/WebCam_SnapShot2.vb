' Stand-in for the web camera snapshot control (a device that cannot be had here): the preview shows
' a blank frame, and the save button hands that blank image on through ImageFromWebCam.
Namespace WebCam_SnapShot

    Public Class WebCam_SnapShot2
        Inherits UserControl

        Public Event OnSave_Click As EventHandler

        Private ReadOnly Picture_ As New PictureBox With {.Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.StretchImage}
        Private ReadOnly Save_ As New Button With {.Dock = DockStyle.Bottom, .Text = "ذخیره تصویر", .Height = 28, .BackColor = SystemColors.Control}
        Private Image_ As Image

        Public Sub New()
            Controls.Add(Picture_)
            Controls.Add(Save_)
            AddHandler Save_.Click, Sub(s, e) RaiseEvent OnSave_Click(Me, EventArgs.Empty)
        End Sub

        ''' <summary>The last frame: a blank image of the preview's size once the camera is shown.</summary>
        Public Property ImageFromWebCam() As Image
            Get
                Return Image_
            End Get
            Set(ByVal value As Image)
                Image_ = value
            End Set
        End Property

        ''' <summary>Accepted; there is no camera whose frames could be written to a file.</summary>
        Public Property IsSaveImageInFile As Boolean

        Public Sub Show_Camera()
            Dim Frame As New Bitmap(Math.Max(Picture_.Width, 1), Math.Max(Picture_.Height, 1))
            Using G As Graphics = Graphics.FromImage(Frame)
                G.Clear(Color.Black)
            End Using
            Image_ = Frame
            Picture_.Image = Frame
        End Sub

        Public Sub Dispose_Camera()
            Picture_.Image = Nothing
        End Sub

    End Class

End Namespace
