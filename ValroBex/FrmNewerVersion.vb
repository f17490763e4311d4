''' <summary>
''' Shows a newer-version notice: the caller sets NewVersion_ before Show, Load puts it beside the
''' running version, one button opens a fixed web page in the default browser, the other closes;
''' errors are silently swallowed.
''' </summary>
Public Class FrmNewerVersion

    Public NewVersion_ As String = ""
    Private Sub ButtonX2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX2.Click
        Me.Close()
    End Sub

    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        Try
            System.Diagnostics.Process.Start("http://www.vendor.example/index.php/post161")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FrmNewerVersion_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            lblNewVersion.Text = NewVersion_
            lblCurrentVersion.Text = My.Application.Info.Version.ToString()
        Catch ex As Exception

        End Try
    End Sub
End Class
