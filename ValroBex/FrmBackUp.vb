' Lets the user pick a folder and back up the connected SQL Server database into a timestamped
' .bak file there, keeping the folder and auto-backup choice in application settings. Clicking OK
' builds the file path on the UI thread, then starts a background thread that runs the BACKUP
' command. The worker reports completion only through the shared IsBackUpComplete_ flag. The
' progress control's tick handler polls that flag to hide the wait labels, re-enable the buttons
' and stop the progress.
Imports SR_Common
Imports AmirLibrary

Public Class FrmBackUp

#Region " Private Const and Variable "
    Private Const ClassFullName_ As String = "ValroBex\" & _
                                                   "Public Class FrmBackUp\"
    ''' <summary>
    ''' Full .bak path, built in btnOK_Click before the worker thread starts; BackUpDataBase reads
    ''' it, so it must be set first.
    ''' </summary>
    Private strBackUpPath As String
    ''' <summary>
    ''' Set by the worker in its Finally on success or failure, then read and reset by the tick
    ''' handler, making it a one-shot signal per backup.
    ''' </summary>
    Private IsBackUpComplete_ As Boolean = False
#End Region

#Region " Private Sub "
    ''' <summary>
    ''' Does nothing until the worker has finished; resetting the flag makes the UI restore happen
    ''' once.
    ''' </summary>
    Private Sub UcPrograss1_ProgressTick() Handles UcProgress1.ProgressTick
        If IsBackUpComplete_ = True Then
            IsBackUpComplete_ = False
            Me.lblWait1.Visible = False
            Me.lblWait2.Visible = False
            Me.btnOK.Enabled = True
            Me.btnExit.Enabled = True
            Me.UcProgress1.StopProgress()
        End If
    End Sub
    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
                        "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub
    Private Sub btnSelectPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectPath.Click
        Dim fd As New FolderBrowserDialog
        With fd
            .ShowDialog()
            If .SelectedPath <> "" Then
                txtPath.Text = .SelectedPath
            End If
        End With
        fd = Nothing
    End Sub
    ''' <summary>
    ''' Buttons are disabled before validation so a second click cannot start another backup;
    ''' DoEvents lets the UI repaint first.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        btnOK.Enabled = False
        btnExit.Enabled = False
        UcProgress1.StartProgress()
        My.Application.DoEvents()
        Try
            ' An empty or whitespace path undoes the UI lock and returns without starting the
            ' thread.
            If Trim(txtPath.Text) = "" Then
                Msg.Err("مسیر تهیه نسخه پشتیبان را مشخص سازید", "خطا")
                btnOK.Enabled = True
                btnExit.Enabled = True
                UcProgress1.StopProgress()
                btnSelectPath.Focus()
                Exit Sub
            End If

            lblWait1.Visible = True
            lblWait2.Visible = True
            My.Application.DoEvents()
            strBackUpPath = txtPath.Text

            ' For any other product no prefix is added, so the date follows the folder name
            ' directly.
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.CH
                    strBackUpPath += "\BackUp_Melvetia_"
                Case Enums.ProductName.RP
                    strBackUpPath += "\BackUp_TordeTixDB_"
            End Select

            ' Takes characters 1–4, 6–7 and 9–10 of the Farsi date string, expecting separators at
            ' positions 5 and 8, and joins them with hyphens.
            Me.strBackUpPath &= Mid(FarsiDate.strFarsiDate, 1, 4) & "-" & _
                                Mid(FarsiDate.strFarsiDate, 6, 2) & "-" & _
                                Mid(FarsiDate.strFarsiDate, 9, 2)
            ' Hour and minute are not zero-padded: at 9:05 this appends -Time-9-5.bak, so two
            ' backups in the same minute get the same name.
            Me.strBackUpPath &= "-Time-" & Date.Now.Hour.ToString & "-" & _
                                Date.Now.Minute.ToString & ".bak"
            Dim MyThread As System.Threading.Thread
            ' The Boolean result of the thread method is discarded; completion is seen only
            ' through IsBackUpComplete_.
            MyThread = New System.Threading.Thread(AddressOf BackUpDataBase)
            MyThread.Start()

        Catch ex As Exception

        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Saves the chosen folder and checkbox state so Load can restore them next time.
    ''' </summary>
    Private Sub ThisForm_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            My.Settings.BackUpPath = txtPath.Text
            My.Settings.AutomaticBackUp = chkAutoBackUp.Checked
            My.Settings.Save()
            Me.Dispose()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
                        "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)

        End Try
    End Sub
    Private Sub ThisForm_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Try

            txtPath.Text = My.Settings.BackUpPath
            chkAutoBackUp.Checked = My.Settings.AutomaticBackUp
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & _
                        "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Backs up whichever database the connection string opens; BACKUP TO DISK resolves the path on
    ''' the SQL Server machine, not the client.
    ''' </summary>
    Private Function BackUpDataBase() As Boolean
        Dim Cnn As New SqlClient.SqlConnection
        Dim flag As Boolean = False
        Try
            Cnn.ConnectionString = PublicVariables.CnString

            Cnn.Open()

            Dim Cmd As New SqlClient.SqlCommand
            Cmd.Connection = Cnn
            ' The timeout is in seconds, giving large databases time to finish.
            Cmd.CommandTimeout = 2000
            Cmd.CommandType = CommandType.Text
            Cmd.CommandText = "BACKUP DATABASE @DbName TO disk = @BackUpPath"
            ' BACKUP accepts variables for both the database name and the disk path, so both are
            ' passed as parameters.
            Cmd.Parameters.AddWithValue("@DbName", Cnn.Database)
            Cmd.Parameters.AddWithValue("@BackUpPath", Me.strBackUpPath)
            Cmd.ExecuteNonQuery()
            Cmd = Nothing
            Cnn.Close()
            Cnn = Nothing
            ' The flag lets Finally tell success from failure.
            flag = True
            Return True
        Catch ex As Exception
            If Cnn.State = ConnectionState.Open Then Cnn.Close()
            MsgBox(Err.Number & vbCrLf & Err.Description, MsgBoxStyle.Critical, "خطا")
            Return False

        Finally
            ' Set on both paths so the tick handler restores the UI after either outcome; the
            ' success message shows only when flag was set.
            IsBackUpComplete_ = True
            If flag = True Then
                Msg.Info("عملیات پشتیبان گیری از اطلاعات با موفقیت انجام شد", "توجه")
            End If

        End Try
    End Function
#End Region

End Class
