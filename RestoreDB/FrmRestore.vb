Imports System.Data.SqlClient

''' <summary>
''' Puts back a backup of the program's database made by ValroBex's backup window. ValroBex starts
''' this program and closes, so nothing holds the database while it is replaced; after a restore
''' ValroBex is started again.
''' </summary>
Public Class FrmRestore

    Private Sub btnSelectPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectPath.Click
        Using fd As New OpenFileDialog With {.Filter = "BackUp (*.bak)|*.bak|All Files (*.*)|*.*"}
            If fd.ShowDialog() = DialogResult.OK Then txtPath.Text = fd.FileName
        End Using
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Trim(txtPath.Text) = "" Then
            Msg.Err("فایل نسخه پشتیبان را مشخص سازید", "خطا")
            btnSelectPath.Focus()
            Exit Sub
        End If
        If Msg.Question("اطلاعات فعلی با اطلاعات نسخه پشتیبان جایگزین خواهد شد" & vbCrLf & "آیا از ادامه عملیات مطمئن هستید", "تایید بازیابی نسخه پشتیبان") <> MsgBoxResult.Yes Then Exit Sub
        Cursor = Cursors.WaitCursor
        Dim Done As Boolean = RestoreDataBase()
        Cursor = Cursors.Default
        If Not Done Then Exit Sub
        Msg.Info("عملیات بازیابی نسخه پشتیبان با موفقیت انجام شد", "توجه")
        Try
            Process.Start(IO.Path.Combine(Application.StartupPath, "ValroBex.exe"))
        Catch ex As Exception
            Msg.Err(ex.Message, "خطا")
        End Try
        Me.Close()
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Replaces the database named by the program's connection string with the backup file named in
    ''' txtPath. It runs on the server's master database (the same connection string with its catalog
    ''' changed), since a database in use cannot be replaced. A failure is shown and gives False.
    ''' </summary>
    Private Function RestoreDataBase() As Boolean
        Try
            Dim Cn As New SqlConnectionStringBuilder(PublicVariables.CnString) With {.InitialCatalog = "master"}
            Using Cnn As New SqlConnection(Cn.ConnectionString), Cmd As New SqlCommand("RESTORE DATABASE @DbName FROM DISK = @BackUpPath WITH REPLACE", Cnn)
                Cmd.CommandTimeout = 2000
                Cmd.Parameters.AddWithValue("@DbName", New SqlConnectionStringBuilder(PublicVariables.CnString).InitialCatalog)
                Cmd.Parameters.AddWithValue("@BackUpPath", txtPath.Text)
                Cnn.Open()
                Cmd.ExecuteNonQuery()
            End Using
            Return True
        Catch ex As Exception
            Msg.Err("عملیات بازیابی نسخه پشتیبان با شکست مواجه شد" & vbCrLf & ex.Message, "خطا")
            Return False
        End Try
    End Function

End Class
