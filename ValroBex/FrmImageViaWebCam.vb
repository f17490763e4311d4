' Lets the user take a picture with a webcam and hands it back through the Image property. Loading
' the form starts the camera control; its save event copies the captured picture into Image_ and
' closes the form. Closing releases the camera and then disposes the form. Errors are shown in a
' message box and logged.
Imports SR_Common
Imports AmirLibrary

Public Class FrmImageViaWebCam

#Region " Constants "

    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmImageViaWebCam\"

#End Region

#Region " Members "

    ''' <summary>
    ''' Holds the captured picture for the caller; it only changes when the save event fires or a
    ''' caller sets Image.
    ''' </summary>
    Private Image_ As Image

#End Region

#Region " Properties "

    Public Property Image() As Image
        Get
            Return Image_
        End Get
        Set(ByVal value As Image)
            Image_ = value
        End Set
    End Property

#End Region

#Region " Window Events "

    Private Sub ThisForm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' Releases the camera when the window closes, whether it was closed by saving or
            ' otherwise.
            WebCam_SnapShot21.Dispose_Camera()

        Catch ex As Exception

            Msg.Err(ex.Message, "خطا")
            PublicVariables.LastErrorDesc_ = Err.Description
            '----------------------------------------------------------------------------------------------- Write Log
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)

        Finally

            ' In Finally so the form is disposed even if releasing the camera throws.
            Me.Dispose()

        End Try

    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            WebCam_SnapShot21.Show_Camera()

        Catch ex As System.Exception

            Msg.Err(ex.Message, "خطا")
            PublicVariables.LastErrorDesc_ = Err.Description
            '----------------------------------------------------------------------------------------------- Write Log
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)

        End Try

    End Sub


#End Region

#Region " Controls Events "

    Private Sub WebCam_SnapShot21_OnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebCam_SnapShot21.OnSave_Click

        ' The picture is taken before Close, because closing releases the camera and disposes the
        ' form.
        Image_ = WebCam_SnapShot21.ImageFromWebCam
        Me.Close()

    End Sub


#End Region

End Class
