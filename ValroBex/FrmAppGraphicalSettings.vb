' Lets the user edit the application's appearance settings, and saves and applies them to the main
' window and every open form. On load, stored values from My.Settings fill the combos, the path
' box, the color pickers and the checkboxes. Setting the path box text fires its TextChanged
' handler, so the preview picture follows the path. Saving writes every setting, persists them,
' updates FrmMain's ribbon color table and background, restyles grids on open forms, and then
' closes this form. Every handler catches its own exceptions, stores the description in
' LastErrorDesc_ and logs it under ClassFullName_, so no error leaves the form.
Imports DevComponents.DotNetBar.Controls
Imports System.Windows.Forms
Imports SR_Common

Public Class FrmAppGraphicalSettings
    ''' <summary>
    ''' Prefix joined to each method signature in log entries, so a log line names both the class
    ''' and the method that failed.
    ''' </summary>
    Const ClassFullName_ As String = "ValroBex\Public Class FrmAppGraphicalSettings\"
    Private Sub This_Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Load order matters: the controls are filled first, and then FormLoadEvents fixes the
            ' minimum size.
            Call FormLoadEvents()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    Private Sub This_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            btnExit.Focus()
            ' Closing by Escape, by btnExit or at the end of Save_Data all reaches this point, so
            ' the form is disposed on every close.
            Me.Dispose()

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    btnExit.Focus()
                    Me.Close()
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub txtBackGrndPicpath_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBackGrndPicpath.DoubleClick
        Try
            ' Clearing the text fires TextChanged, where Image.FromFile("") throws, so the preview
            ' keeps its previous image and an error is logged.
            txtBackGrndPicpath.Text = ""
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub txtBackGrndPicpath_DoubleClick(...) Handles txtBackGrndPicpath.DoubleClick", Err.Description)
        End Try
    End Sub
    Private Sub txtBackGrndPicpath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBackGrndPicpath.TextChanged
        Try
            ' The new image is loaded before the old one is disposed, so a bad path throws before
            ' anything changes and the current preview stays valid.
            Dim oldPreviewImage As Image = picBackGrndPreview.BackgroundImage
            ' Image.FromFile keeps the file open for as long as the image lives.
            picBackGrndPreview.BackgroundImage = Image.FromFile(txtBackGrndPicpath.Text)
            If oldPreviewImage IsNot Nothing Then oldPreviewImage.Dispose()
            picBackGrndPreview.BackgroundImageLayout = ImageLayout.Stretch
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub txtBackGrndPicpath_TextChanged(...) Handles txtBackGrndPicpath.TextChanged", Err.Description)
        End Try
    End Sub
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            Call Save_Data()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub btnSave_Click(...) Handles btnSave.Click", Err.Description)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub

    Private Sub btnSelectBackGrndPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectBackGrndPic.Click
        Try
            Dim Dlg As New OpenFileDialog
            With Dlg
                ' The name is reset and the ShowDialog result is ignored, so a cancelled dialog
                ' leaves FileName empty and the path box unchanged.
                .FileName = ""
                ' Only .jpg files are offered for selection.
                .Filter = "*.jpg|*.jpg"
                .ShowDialog()
                If .FileName.Trim <> "" Then
                    txtBackGrndPicpath.Text = .FileName
                End If
            End With
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub btnSelectBackGrndPic_Click(...) Handles btnSelectBackGrndPic.Click", Err.Description)
        End Try
    End Sub

    Private Sub FormLoadEvents()
        Try
            Call Search_And_Load_Data()
            ' This runs after the controls are filled, so the form cannot be shrunk below the size
            ' it has at load.
            Me.MinimumSize = Me.Size
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    Public Sub Search_And_Load_Data()
        Try

            ' Items are added without clearing, so a second call to this public method adds the
            ' three entries again.
            With cboOffice2007colorTable
                .Items.Add("آبی")
                .Items.Add("مشکی")
                .Items.Add("نقره ای")
                ' The stored integer is used as a list position. A value outside 0 to 2 throws and
                ' jumps to the catch, which skips the path, grid colors, checkbox and the other
                ' two combos.
                .SelectedIndex = My.Settings.Office2007Colortable
            End With
            ' Assigning the stored path triggers txtBackGrndPicpath_TextChanged, which loads the
            ' preview.
            txtBackGrndPicpath.Text = My.Settings.BackGrnImgPath

            chkGridEX_AlternatingColorsEnabled.Checked = My.Settings.GridEX_AlternatingColorsEnabled
            ColorPicker_GridEX_AlternatingBackColor.SelectedColor = My.Settings.GridEX_AlternatingBackColor
            ColorPicker_GridEX_SelectionBackColor.SelectedColor = My.Settings.GridEX_SelectionBackColor

            chkIsFormOwnerActive.Checked = My.Settings.IsFormOwnerActive

            Call FillComboBoxBackgrndPicLayout()
            Call Fill_ComboBox_AppFormsViewMode()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Public Sub Search_And_Load_Data()", Err.Description)
        End Try
    End Sub

    Private Sub Save_Data()
        Try
            If chkIsFormOwnerActive.Checked Then
                ' When the owner option is checked, the view mode is forced to the first entry
                ' before it is read into the settings below.
                cboAppFormsViewMode.SelectedIndex = 0
            End If
            My.Settings.Office2007Colortable = cboOffice2007colorTable.SelectedIndex
            My.Settings.BackGrnImgPath = txtBackGrndPicpath.Text
            My.Settings.BackGrnImgLayout = cboBackgrndPicLayout.SelectedIndex
            My.Settings.AppFormsViewMode = cboAppFormsViewMode.SelectedIndex

            My.Settings.GridEX_AlternatingColorsEnabled = chkGridEX_AlternatingColorsEnabled.Checked
            My.Settings.GridEX_AlternatingBackColor = ColorPicker_GridEX_AlternatingBackColor.SelectedColor
            My.Settings.GridEX_SelectionBackColor = ColorPicker_GridEX_SelectionBackColor.SelectedColor

            My.Settings.IsFormOwnerActive = chkIsFormOwnerActive.Checked
            ' Settings are persisted before anything is applied, so a failure when updating
            ' FrmMain cannot stop the values from being saved.
            My.Settings.Save()
            ' The inner Try keeps a bad image path from aborting the save. On failure the main
            ' background is cleared, and the grid restyling and Close still run.
            Try
                ' The combo position is assigned directly, so the order of the three combo items
                ' decides which color table is applied.
                FrmMain.RibbonControl1.Office2007ColorTable = cboOffice2007colorTable.SelectedIndex
                Dim oldMainBackImage As Image = FrmMain.BackgroundImage
                FrmMain.BackgroundImage = Image.FromFile(My.Settings.BackGrnImgPath)
                If oldMainBackImage IsNot Nothing Then oldMainBackImage.Dispose()
                ' The stored integer is converted to ImageLayout, so combo position 0 to 4 maps to
                ' None, Tile, Center, Stretch and Zoom. Item order in
                ' FillComboBoxBackgrndPicLayout must therefore follow that enum.
                FrmMain.BackgroundImageLayout = My.Settings.BackGrnImgLayout
            Catch ex As Exception
                ' This also runs when the ribbon line throws before the image is loaded, so the
                ' existing background is removed then too.
                Dim failedMainBackImage As Image = FrmMain.BackgroundImage
                FrmMain.BackgroundImage = Nothing
                If failedMainBackImage IsNot Nothing Then failedMainBackImage.Dispose()
                LastErrorDesc_ = Err.Description
                ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub Save_Data()", Err.Description)
            End Try
            ' Grid restyling runs after the settings are written.
            Call ChangeOpenFormsGridEx_Office2007Color()
            Me.Close()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub Save_Data()", Err.Description)
        End Try
    End Sub
    Private Function Validating_InputData() As Boolean
        Try

            Return True

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function Validating_InputData() As Boolean", Err.Description)
            Return False
        End Try
    End Function

    Private Sub FillComboBoxBackgrndPicLayout()
        Try
            With cboBackgrndPicLayout
                ' This list is cleared before filling, unlike the two other combos, so refilling
                ' never duplicates its entries.
                .Items.Clear()
                .Items.Add("پیش فرض")
                .Items.Add("کاشی")
                .Items.Add("وسط صفحه")
                .Items.Add("تمام صفحه")
                .Items.Add("اندازه واقعی تصویر")
                ' A stored value outside 0 to 4 throws here and is only logged, which leaves no
                ' item selected.
                .SelectedIndex = My.Settings.BackGrnImgLayout
            End With
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FillComboBoxBackgrndPicLayout()", Err.Description)
        End Try
    End Sub

    Private Sub Fill_ComboBox_AppFormsViewMode()
        Try
            With cboAppFormsViewMode
                .Items.Add("پیش فرض")
                .Items.Add("نمایش همه فرمها در فرم اصلی")
                ' Only positions 0 and 1 exist. Save_Data forces 0 whenever chkIsFormOwnerActive
                ' is checked.
                .SelectedIndex = My.Settings.AppFormsViewMode
            End With
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Public Sub Fill_ComboBox_AppFormsViewMode()", Err.Description)
        End Try
    End Sub
    Private Sub ChangeOpenFormsGridEx_Office2007Color()
        Try
            Dim frm As Form
            Dim cntrl As Object
            ' Visits each open form, including this one, and looks only at each form's direct
            ' child controls. Grids inside containers other than PanelEx are not reached.
            For Each frm In My.Application.OpenForms
                frm.Refresh()
                For Each cntrl In frm.Controls
                    If TypeOf cntrl Is DevComponents.DotNetBar.PanelEx Then
                        ' Nested panels are handled by the overload below, which recurses through
                        ' any depth of PanelEx.
                        Call ChangeOpenFormsGridEx_Office2007Color(DirectCast(cntrl, DevComponents.DotNetBar.PanelEx))
                    End If
                    If TypeOf cntrl Is Janus.Windows.GridEX.GridEX Then
                        ClsGeneral.SetDatagridviewStyle(DirectCast(cntrl, Janus.Windows.GridEX.GridEX))
                    End If
                Next
            Next
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ChangeOpenFormsGridEx_Office2007Color()", Err.Description)
        End Try
    End Sub

    Private Sub ChangeOpenFormsGridEx_Office2007Color(ByVal panelEX_ As DevComponents.DotNetBar.PanelEx)
        Try
            Dim ctrl As Object
            ' The panel is refreshed once for each child it holds, so an empty panel is never
            ' refreshed.
            For Each ctrl In panelEX_.Controls
                panelEX_.Refresh()
                If TypeOf ctrl Is DevComponents.DotNetBar.PanelEx Then
                    ' Each nesting level adds one recursive call. An exception at any depth is
                    ' caught and logged at that level, which stops the rest of that panel's
                    ' children from being visited.
                    Call ChangeOpenFormsGridEx_Office2007Color(DirectCast(ctrl, DevComponents.DotNetBar.PanelEx))
                End If
                If TypeOf ctrl Is Janus.Windows.GridEX.GridEX Then
                    ClsGeneral.SetDatagridviewStyle(DirectCast(ctrl, Janus.Windows.GridEX.GridEX))
                End If
            Next
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ChangeOpenFormsGridEx_Office2007Color(...)", Err.Description)
        End Try
    End Sub
End Class
