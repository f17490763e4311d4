' A Windows form attaches a database's data and log files, kept in a folder under the
' application's startup path, to the SQL Server instance named in a connection-string file. On
' load it tries to start that instance. The Attach button checks that the files exist, then opens
' a connection to the master database on the UI thread. It then hands that connection to a worker
' thread that runs sp_attach_db. The worker signals completion through a shared flag, which the
' progress control's tick handler polls to stop the animation and reset the buttons.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports System.Threading

Public Class FrmAttach

#Region " Attribute "

    ''' <summary>
    ''' Shared across threads: opened by the button handler on the UI thread, then used and closed
    ''' by the worker in Attach_Database.
    ''' </summary>
    Private Cn_Master_ As New SqlConnection
    ''' <summary>
    ''' Set to True by the worker's Finally block whether the attach succeeded or failed, then
    ''' cleared by the next progress tick, so each run stops the progress display once.
    ''' </summary>
    Private IsAttachComplete_ As Boolean = False
#End Region

#Region " Event Functions "

    Private Sub UcPrograss1_ProgressTick() Handles UcProgress1.ProgressTick
        ' Check whether the attach thread has finished
        If IsAttachComplete_ = True Then
            ' Reset first so later ticks don't repeat this block.
            IsAttachComplete_ = False

            lblWait1.Visible = False
            cmdCancel.Enabled = True
            ' Attach stays disabled after a run; only Cancel, which closes the form, is left
            ' available.
            btnAttach.Enabled = False

            UcProgress1.StopProgress()
        End If
    End Sub

    ''' <summary>
    ''' End stops the whole application, including an attach thread that may still be running.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        End
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Start SQL Server if it is stopped
        StartSqlServer()
    End Sub
#End Region

#Region " Command Button Functions "

    ''' <summary>
    ''' Any exception thrown in here is caught and ignored, so the user sees nothing beyond the
    ''' messages the helper methods show.
    ''' </summary>
    Private Sub btnAttach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAttach.Click
        Try
            ' Validating existance of all files in startup path
            If (Not Validating_Existence()) Then Exit Sub

            ' Open connection to Master DB
            If (Not Open_Connection_MasterDB()) Then Exit Sub

            btnAttach.Enabled = False
            cmdCancel.Enabled = False
            lblWait1.Visible = True

            ' DoEvents lets the label and progress control repaint before and after the worker
            ' starts.
            Me.UcProgress1.StartProgress()
            My.Application.DoEvents()

            ' Attaching database file to Sql Server
            Dim MyThread As New Thread(AddressOf Attach_Database)
            ' Attach_Database's Boolean result is dropped by the thread delegate; the outcome
            ' reaches the user only through message boxes and the completion flag.
            MyThread.Start()

            My.Application.DoEvents()

        Catch ex As Exception

        Finally

        End Try
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

#End Region

#Region " Other Functions "

    ''' <summary>
    ''' The checks run in order, and the first one that fails shows a critical message and returns
    ''' False, so the later checks are skipped. Each message gives the Persian text first, then the
    ''' English text, right-aligned.
    ''' </summary>
    Private Function Validating_Existence() As Boolean
        ' Check existance of database directory
        If Not Common.IsDatabaseFolder_Exists Then
            Dim ErrMsg As String
            ErrMsg = ""
            ErrMsg = ErrMsg & "پوشه مربوط به فایلهای پایگاه داده در مسیر برنامه یافت نشد" & ControlChars.NewLine
            ErrMsg = ErrMsg & ControlChars.NewLine
            ErrMsg = ErrMsg & "Can not find Database directory in application startup path." & ControlChars.NewLine
            MsgBox(ErrMsg, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight, "خطا")
            Return False
        End If

        ' Check existance of database files
        If Not Common.IsDatabase_MDF_File_Exists Then
            Dim ErrMsg As String
            ErrMsg = ""
            ErrMsg = ErrMsg & "فایل اصلی پایگاه داده در مسیر برنامه یافت نشد" & ControlChars.NewLine
            ErrMsg = ErrMsg & ControlChars.NewLine
            ErrMsg = ErrMsg & "Can not find Database MDF file in application startup path." & ControlChars.NewLine
            MsgBox(ErrMsg, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight, "خطا")
            Return False
        End If

        If Not Common.IsDatabase_LDF_File_Exists Then
            Dim ErrMsg As String
            ErrMsg = ""
            ErrMsg = ErrMsg & "فایل تراکنش پایگاه داده در مسیر برنامه یافت نشد" & ControlChars.NewLine
            ErrMsg = ErrMsg & ControlChars.NewLine
            ErrMsg = ErrMsg & "Can not find Database LDF file in application startup path." & ControlChars.NewLine
            MsgBox(ErrMsg, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight, "خطا")
            Return False
        End If

        If Not Common.IsConnectionStringMaster_File_Exists Then
            Dim ErrMsg As String
            ErrMsg = ""
            ErrMsg = ErrMsg & "فایل مربوط به رشته اتصال به پایگاه داده در مسیر برنامه یافت نشد" & ControlChars.NewLine
            ErrMsg = ErrMsg & ControlChars.NewLine
            ErrMsg = ErrMsg & "Can not find Connection string to Master database file, in application startup path." & ControlChars.NewLine
            MsgBox(ErrMsg, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight, "خطا")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Reads the connection string from CnStringMasterDB.txt in the startup path. Returns True only
    ''' if the connection ends up Open. A missing file, a bad string or an unreachable server all
    ''' land in the Catch, which shows the exception text.
    ''' </summary>
    Private Function Open_Connection_MasterDB() As Boolean
        Dim result As Boolean = False
        Try
            Dim SqlStr As String = File.ReadAllText(Path.Combine(Application.StartupPath, "CnStringMasterDB.txt"))
            Cn_Master_.ConnectionString = SqlStr
            If Cn_Master_.State = ConnectionState.Closed Then
                Cn_Master_.Open()
            End If
            If Cn_Master_.State = ConnectionState.Open Then result = True
        Catch ex As Exception
            result = False
            Dim ErrMsg As String
            ErrMsg = ""
            ErrMsg = ErrMsg & "سیستم قادر به ایجاد اتصال به سرور پایگاه داده نمی باشد" & ControlChars.NewLine
            ErrMsg = ErrMsg & ControlChars.NewLine
            ErrMsg = ErrMsg & "Can not open a connection to Master database." & ControlChars.NewLine
            ErrMsg = ErrMsg & ex.Message & ControlChars.NewLine
            MsgBox(ErrMsg, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight, "خطا")
        Finally

        End Try
        Return result
    End Function

    Private Sub StartSqlServer()
        Try
            ' Reads the same connection-string file that Open_Connection_MasterDB uses, so the
            ' instance started here is the one the attach later targets.
            Dim DbConnectionString As String = IO.File.ReadAllText(IO.Path.Combine(Application.StartupPath, "CnStringMasterDB.txt"))
            Dim ServerInstanceName As String = Common.Get_ServerInstanceName_From_ConnectionString(DbConnectionString)
            ' With no instance name in the connection string, nothing is started.
            If ServerInstanceName.Trim() = "" Then Exit Sub

            Dim MySqlServer As New SQLDMO.SQLServer()
            MySqlServer.Start(False, ServerInstanceName)

            ' Blocks the UI thread for 5 seconds during form load, giving the service time to come
            ' up before any connection attempt. Any exception in this method is ignored, so the
            ' form still loads.
            Thread.Sleep(5000)

        Catch ex As Exception

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and needs Cn_Master_ to be already open. The database name and
    ''' both file paths are fixed, with the files under the Database folder of the startup path.
    ''' </summary>
    Private Function Attach_Database() As Boolean
        Dim result As Boolean = False

        ' Run attach database file to sql server
        Dim Attach_Cmd As New SqlCommand
        Try
            With Attach_Cmd
                .Connection = Cn_Master_
                .CommandType = CommandType.StoredProcedure
                .CommandText = "sp_attach_db"
                .Parameters.AddWithValue("@dbname", "FendebexPOSDB")
                .Parameters.AddWithValue("@filename1", Application.StartupPath & "\Database\FendebexPOSDB.mdf")
                .Parameters.AddWithValue("@filename2", Application.StartupPath & "\Database\FendebexPOSDB_log.LDF")
            End With
            ' Success is counted only when the scalar result compares equal to 0; any other value
            ' leaves result False without an error message.
            If (Attach_Cmd.ExecuteScalar = 0) Then
                result = True
            End If
        Catch ex As Exception
            result = False
            Dim ErrMsg As String
            ErrMsg = ""
            ErrMsg = ErrMsg & "عملیات اتصال فایلهای پایگاه داده به سرور با شکست مواجه شد" & ControlChars.NewLine
            ErrMsg = ErrMsg & ControlChars.NewLine
            ErrMsg = ErrMsg & "Attaching database file to Sql Server is failed." & ControlChars.NewLine
            ErrMsg = ErrMsg & ex.Message & ControlChars.NewLine
            MsgBox(ErrMsg, MsgBoxStyle.Critical + MsgBoxStyle.MsgBoxRight, "خطا")
        Finally
            ' The flag is raised before the success message, so the progress display can stop
            ' while that box is still open. The box is modal on this worker thread, and the
            ' connection is closed only after the user dismisses it.
            IsAttachComplete_ = True

            If result = True Then
                MsgBox("عملیات متصل کردن فایل پایگاه داده به سرور با موفقیت انجام شد", MsgBoxStyle.Information + MsgBoxStyle.MsgBoxRight, "اتمام عملیات")
            End If

            Attach_Cmd.Dispose()
            If Cn_Master_.State = ConnectionState.Open Then
                Cn_Master_.Close()
            End If
        End Try

        Return result
    End Function

#End Region

End Class
