' Handles FrmMain's toolbar commands and its startup and settings work. The toolbar handlers
' launch the Windows on-screen keyboard or magnifier, toggle the dock bar, show the lock dialog,
' and open or reuse the two menu windows. FormLoadEvents runs startup in a fixed order: access
' rights, background, saved settings, status labels, language, a default financial period and then
' alarms. The dock bar's visibility is shared between tolShowDockBar.Checked, LoadSettings and
' SaveSettings. Failures are logged with a method path in LastErrorDesc_ and WriteLog, but only
' the tool launchers also show a message.
Imports DevComponents.DotNetBar
Imports System
Imports System.ComponentModel
Imports DevComponents.DotNetBar.Rendering

Imports System.Data.SqlClient

Imports Microsoft.Win32
Imports SR_Common
Imports SR_Common.Enums
Imports SR_Common.ErrorLog
Imports System.Windows.Forms

Imports SR_Common.PublicVariables
Imports AmirLibrary
Imports AmirLibrary.FarsiDate

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    Private Sub tolOnScreenKeyboard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tolOnScreenKeyboard.Click
        ' A launch failure is logged and shown to the user.
        Try
            System.Diagnostics.Process.Start("osk.exe")
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmMain\Private Sub tolOnScreenKeyboard_Click()", Err.Description)
            ClsGeneral.MsgLastError()
        End Try
    End Sub

    ''' <summary>
    ''' Works like the keyboard launcher; Process.Start looks up magnify.exe on the system path, and
    ''' any failure is logged and reported.
    ''' </summary>
    Private Sub tolMagnifier_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tolMagnifier.Click
        Try
            System.Diagnostics.Process.Start("magnify.exe")
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmMain\Private Sub tolMagnifier_Click()", Err.Description)
            ClsGeneral.MsgLastError()
        End Try
    End Sub


    Private Sub tolShowDockBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tolShowDockBar.Click
        ' Checked is kept in step with visibility on both branches, because SaveSettings stores
        ' Checked rather than DockBar.Visible.
        If DockBar.Visible Then
            DockBar.Hide()
            tolShowDockBar.Checked = False
        Else
            ' The container item is made visible before the bar is shown, in case it was hidden on
            ' its own.
            DockContainerItem1.Visible = True
            DockBar.Show()
            tolShowDockBar.Checked = True
        End If
    End Sub

    Private Sub tolLock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolLock.Click
        ' LoadProductSettings runs before the modal ShowDialog, and Using disposes the form once
        ' the dialog closes.
        Using frm As New FrmLock
            frm.LoadProductSettings()
            frm.ShowDialog()
        End Using
    End Sub

    Private Sub tolMenues_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolMenues.Click
        Dim frmName As String = "GN_FrmMenu_ERP"
        ' Forms are matched by name ignoring case, so a second click brings back the open ERP menu
        ' window instead of creating a duplicate.
        For Each f As Form In My.Application.OpenForms
            If f.Name.ToUpper = frmName.ToUpper Then
                f.Show()
                f.Focus()
                Exit Sub
            End If
        Next
        ' The new window gets the name searched for above, so later clicks find it; Is_Desktop
        ' False separates it from the desktop variant.
        Dim frmMenues As GN_FrmMenu = New GN_FrmMenu
        With frmMenues
            .Is_Desktop = False
            .Name = frmName
            .GN_Menue_ID_ROOT = 1
            .Show()
            .Focus()
        End With
    End Sub
    ''' <summary>
    ''' Same pattern as tolMenues_Click but with its own name and Is_Desktop True, so both menu
    ''' windows can be open at once.
    ''' </summary>
    Private Sub tolDesktop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tolDesktop.Click
        Dim frmName As String = "GN_FrmMenu_Desktop"
        For Each f As Form In My.Application.OpenForms
            If f.Name.ToUpper = frmName.ToUpper Then
                f.Show()
                f.Focus()
                Exit Sub
            End If
        Next
        Dim frmMenues As GN_FrmMenu = New GN_FrmMenu
        With frmMenues
            .Is_Desktop = True
            .Name = frmName
            .GN_Menue_ID_ROOT = 1
            .Show()
            .Focus()
        End With
    End Sub


    Private Sub FormLoadEvents()


        Try

            ' The super-user warning is shown before any other setup runs.
            If PublicVariables.IsSuperUser_Logged Then
                mnuSuperAdmin.Visible = True
                Msg.Info("کارشناس فنی گرامی" & vbCrLf & "لطفآ به هیچ عنوان با این نام کاربری اقدام به ثبت یا ویرایش داده ها نفرمایید", "توجه")
            End If

            SetUserAccess()
            ClsGeneral.SetBackgroundImage()
            LoadSettings()
            btnCurrentUserInfo.Text = "  نام کاربر : " & CurrentUserInfo_.RowName & "  "
            btnToday.Text = "  امروز : " & Fa_Day(Date.Now) & "  " & strFarsiDate & "  "
            btnSoftwareVersion.Text = "  نسخه نرم افزار : " & My.Application.Info.Version.ToString

            AmirLibrary.Common.Common.Set_Application_CurrentLanguageToFarsi()

            ' The current financial period is filled with fixed values here rather than loaded.
            CurrentFinancialYear_.RowID = 1
            CurrentFinancialYear_.RowName = "دوره مالی پیش فرض"
            CurrentFinancialYear_.IsActive = True
            CurrentFinancialYear_.IsClosed = False
            CurrentFinancialYear_.FDateStart = "1390/01/01"
            CurrentFinancialYear_.FDateEnd = "1400/12/29"
            CurrentFinancialYear_.RowDesc = "..."

            ' Alarms run last, after access rights, settings and language are in place.
            General.Alarms.ShowAlarm_CheckPay()
            General.Alarms.ShowAlarm_CheckRec()
            General.Alarms.ShowAlarm_OrderPoint()

        Catch ex As Exception
            ' An error is only logged, not shown, and every step after the failing one is skipped.
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmMain\Private Sub FormLoadEvents()", Err.Description)
        End Try

    End Sub

    Private Sub LoadSettings()
        Try
            ' Saved bar settings apply only to this product; other products keep the designer
            ' defaults.
            If PublicVariables.ProductName_ = Enums.ProductName.Fendebex_ERP Then
                mnuViewBar3.Checked = My.Settings.ToolBarVisible
                Bar3.Visible = My.Settings.ToolBarVisible
                mnuViewBar4.Checked = My.Settings.StatusBarVisible
                Bar4.Visible = My.Settings.StatusBarVisible
                ' Only the hidden case is handled; when the setting is True, the bar and its check
                ' item keep their current state.
                If My.Settings.DockBarVisible = False Then
                    DockBar.Hide()
                    tolShowDockBar.Checked = False
                End If

            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmMain\Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try
            ' tolShowDockBar_Click and LoadSettings keep Checked matching the bar, so Checked is
            ' the value stored for the next LoadSettings.
            My.Settings.DockBarVisible = tolShowDockBar.Checked
            My.Settings.Save()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmMain\Sub SaveSettings()", Err.Description)
        End Try
    End Sub
End Class
