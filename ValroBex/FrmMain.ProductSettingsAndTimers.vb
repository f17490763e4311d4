' Part of the main form that tailors its skin and toolbars to the active edition and keeps the
' toolbar and status-bar menu toggles in step with saved settings. It restores a minimized active
' MDI child when bar items are clicked. It also runs three timers: a one-time version check that
' fills and shows the default FrmNewerVersion instance, and a start timer that hands over to a
' repeating site request. Failures are written to ErrorLog and PublicVariables.LastErrorDesc_, or
' silently swallowed in the timer handlers.
Imports SR_Common
Imports SR_Common.Common.Common
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Applies the skin and toolbar layout for the current edition. Only Fendebex and Melvetia are
    ''' handled; any other edition keeps the designer layout. Errors are logged and recorded in
    ''' LastErrorDesc_, never rethrown, so startup continues.
    ''' </summary>
    Sub LoadProductSettings()
        ' An edition value with no matching Case falls through the Select without changing
        ' anything.
        Try
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.Fendebex
                    MelriRia.Skin.DefaultSkin.ActiveSkinName = MelriRia.Skin.DefaultSkin.SkinName.Office2007Blue
                Case Enums.ProductName.Melvetia
                    MelriRia.Skin.DefaultSkin.ActiveSkinName = MelriRia.Skin.DefaultSkin.SkinName.Office2010Silver
                    Me.Icon = My.Resources.cashier
                    Me.Text = "چرتکه"
                    btnSoftwareName.Visible = False
                    btnSoftwareVersion.Visible = False
                    DockBar.Hide()
                    tolShowDockBar.Visible = False
                    Bar2.Visible = False
                    ' A fresh window-list item is built and appended to Bar3, so each open MDI
                    ' child is listed there with its icon once Bar2 and the dock bar are hidden.
                    MdiWindowListItem2 = New DevComponents.DotNetBar.MdiWindowListItem
                    MdiWindowListItem2.Name = "MdiWindowListItem2"
                    MdiWindowListItem2.ShowWindowIcons = True
                    Bar3.Items.Add(MdiWindowListItem2)

                    ' The Melvetia toolbar uses a 24x24 image size for each of these buttons,
                    ' including tolShowDockBar even though it is hidden above.
                    LabelItem1.Text = "|"
                    tolWindows.ImageFixedSize = New System.Drawing.Size(24, 24)
                    tolAppGraphicalSetting.ImageFixedSize = New System.Drawing.Size(24, 24)
                    tolCalculator.ImageFixedSize = New System.Drawing.Size(24, 24)
                    tolOnScreenKeyboard.ImageFixedSize = New System.Drawing.Size(24, 24)
                    tolMagnifier.ImageFixedSize = New System.Drawing.Size(24, 24)
                    tolLock.ImageFixedSize = New System.Drawing.Size(24, 24)
                    tolShowDockBar.ImageFixedSize = New System.Drawing.Size(24, 24)

                    tolAppGraphicalSetting.Image = My.Resources.brush4
                    tolCalculator.Image = My.Resources.calc
                    tolOnScreenKeyboard.Image = My.Resources.keyboard1
                    tolMagnifier.Image = My.Resources.zoom_in1
                    tolLock.Image = My.Resources.file_locked
                    mnuView.Visible = False
            End Select
        Catch ex As Exception
            ' Inside a Catch the VB Err object reflects the caught exception, so its number and
            ' description describe ex; the second argument is a fixed string naming this method in
            ' the log.
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmMain\Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
    Private Sub mnuViewBar3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuViewBar3.Click
        ' The check mark is flipped first, so the saved setting and the bar's visibility both take
        ' the new state, and Save persists it for the next run.
        mnuViewBar3.Checked = Not mnuViewBar3.Checked
        My.Settings.ToolBarVisible = mnuViewBar3.Checked
        My.Settings.Save()
        Bar3.Visible = mnuViewBar3.Checked
    End Sub

    Private Sub mnuViewBar4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuViewBar4.Click
        mnuViewBar4.Checked = Not mnuViewBar4.Checked
        My.Settings.StatusBarVisible = mnuViewBar4.Checked
        My.Settings.Save()
        Bar4.Visible = mnuViewBar4.Checked
    End Sub
    Private Sub Bar2_ItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bar2.ItemClick
        Try
            ' With no MDI child open, ActiveMdiChild is Nothing; the resulting exception is caught
            ' and logged rather than shown.
            If ActiveMdiChild.WindowState = FormWindowState.Minimized Then
                ActiveMdiChild.WindowState = FormWindowState.Normal
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmMain\Private Sub Bar2_ItemClick()", Err.Description)
        End Try
    End Sub
    Private Sub Bar3_ItemClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bar3.ItemClick
        Try
            ' Sender is resolved by name through late binding; the toolbar's own buttons match
            ' empty cases and do nothing here, so only other items reach Case Else, for example
            ' any item not listed.
            Select Case sender.Name.ToString
                Case "tolWindows"
                Case "tolAppGraphicalSetting"
                Case "tolCalculator"
                Case "tolOnScreenKeyboard"
                Case "tolMagnifier"
                Case "tolLock"
                Case "tolShowDockBar"
                Case "LabelItem1"
                Case "btnSoftwareName"
                Case "btnSoftwareVersion"
                Case "tolArrangeIcons"
                Case "tolTileVertical"
                Case "tolTileHorizontal"
                Case "tolCascade"
                Case "tolCloseAll"
                Case "tolMinimizeAll"
                Case Else
                    If ActiveMdiChild.WindowState = FormWindowState.Minimized Then
                        ActiveMdiChild.WindowState = FormWindowState.Normal
                    End If
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, "ValroBex\Public Class FrmMain\Private Sub Bar3_ItemClick()", Err.Description)
        End Try
    End Sub
    Private Sub mnuTransferFromMelvetiaVer_1039_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTransferFromMelvetiaVer_1039.Click
        ' A new instance is made on every click, so several transfer windows can be open at once.
        Dim Ofrm As New FrmTransferFromMelvetiaVer_1_0_3_9
        Ofrm.Show()
        Ofrm.Focus()
    End Sub

    Private Sub Timer_NewVersion_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer_NewVersion.Tick
        Try
            Try
                Dim CurrentVersion As String = My.Application.Info.Version.ToString()

                Dim NewVersion As String = GetDataFromInternet(My.Settings.NewVersionUrl)
                ' Exit Try leaves only the inner block, so an empty reply still reaches the timer
                ' shutdown below.
                If NewVersion.Trim = "" Then Exit Try

                If CompareVersion_IsGreaterThan(CurrentVersion.Trim, NewVersion.Trim) Then
                    ' Places the notice 10 pixels inside the main form's bottom-right corner; with
                    ' Right 1000 and a notice width of 300, X is 1000 - 310 = 690.
                    FrmNewerVersion.DesktopLocation = New System.Drawing.Point(Me.Right - (FrmNewerVersion.Width + 10), Me.Bottom - (FrmNewerVersion.Height + 10))
                    ' NewVersion_ must be set before Show, because the form's Load handler copies
                    ' it into its label.
                    FrmNewerVersion.NewVersion_ = NewVersion
                    FrmNewerVersion.Show()
                End If
            Catch ex As Exception

            End Try
        Finally
        End Try
        ' The timer is switched off after its first tick whatever the outcome, so the check runs
        ' once per start of this timer.
        Timer_NewVersion.Stop()
        Timer_NewVersion.Enabled = False
    End Sub

    ''' <summary>
    ''' Five minutes after start the program begins its contact with the site: this one-shot timer
    ''' hands over to Timer_SiteView.
    ''' </summary>
    Private Sub Timer_StartInternetCommunication_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer_StartInternetCommunication.Tick
        ' Stopping itself first makes this timer fire once before the repeating site timer takes
        ' over.
        Timer_StartInternetCommunication.Stop()
        Timer_SiteView.Start()
    End Sub

    ''' <summary>Visits the site (My.Settings.SiteUrl) every five minutes; a failure is ignored.</summary>
    Private Sub Timer_SiteView_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer_SiteView.Tick
        ' The returned text is discarded; only the request itself matters here.
        GetDataFromInternet(My.Settings.SiteUrl)
    End Sub

    Private Sub btnTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTest.Click
        ' Shows the default instance, so repeated clicks reuse the same form rather than opening
        ' new ones.
        FrmTestSelectPerson.Show()
    End Sub

End Class
