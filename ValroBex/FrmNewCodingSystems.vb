' Runs a dialog that adds, edits or shows one coding-system row, with a name, a description and an
' active flag. The caller sets FormMode_, RowID_ and CalledForm_ before the form loads. On Load,
' FormLoadEvents sets up the controls for the mode and, for Edit or View, fills them through
' SHOW_INFO_. The save buttons or F2/F3 run SaveData, which validates the input, writes it through
' CodingSystems inside a SQL transaction, then closes or clears the form and refreshes the calling
' list. Caught exceptions are stored in LastErrorDesc_ and passed to WriteLog with this class's
' path prefix.
Imports SR_Common
Imports SR_Common.ErrorLog
Imports SR_Common.PublicVariables
Imports SR_Common.Enums
Imports SR_DatabaseLayer.Salesroom
Imports AmirLibrary
Public Class FrmNewCodingSystems
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewCodingSystems\"
    ''' <summary>
    ''' Read by FormLoadEvents, SetFormModeProperties and SaveData to choose the setup and the save
    ''' path, so it must be set before the form is shown.
    ''' </summary>
    Public FormMode_ As FrmNewEditModes = FrmNewEditModes.Insert
    ''' <summary>
    ''' Key of the row to load and update. It stays -1 in Insert mode, and that value is also what
    ''' the uniqueness check receives.
    ''' </summary>
    Public RowID_ As Long = -1
    ''' <summary>
    ''' Optional list form to refresh after a save. It is used only when it is a
    ''' FrmSelectCodingSystems.
    ''' </summary>
    Public CalledForm_ As Form = Nothing

#Region " Constructor "
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Runs after InitializeComponent so that the buttons whose images it replaces already
        ' exist.
        LoadProductSettings()
        ' Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

#Region " LoadProductSettings "
    Public Sub LoadProductSettings()
        Try
            ' Only the Melvetia product swaps the icon and button images. The other products keep
            ' the images set in the designer.
            Select Case ProductName_
                Case Enums.ProductName.SRSystem
                Case Enums.ProductName.ShortKeySystem
                Case Enums.ProductName.MelvetiaSystem
                    Me.Icon = My.Resources.MelvetiaSkin_CodingSystem
                    Me.btnSaveAndNew.Image = My.Resources.MelvetiaSkin_Save1
                    Me.btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    Me.btnExit.Image = My.Resources.MelvetiaSkin_Exit3
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
#End Region

#Region " Events "
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)

        End Try
    End Sub

    Private Sub btnSaveAndNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndNew.Click
        SaveData(False)
    End Sub

    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        SaveData(True)
    End Sub

    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            SaveSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)

        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown


        Try
            ' Keys go through PerformClick, so a button that the current mode disables or hides
            ' does not act. For example, F2 does nothing in Edit mode and neither F2 nor F3 saves
            ' in View mode.
            Select Case e.KeyCode
                Case Keys.Escape
                    btnExit.PerformClick()
                Case Keys.F2
                    btnSaveAndNew.PerformClick()
                Case Keys.F3
                    btnSaveAndClose.PerformClick()

            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)

        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call FormLoadEvents()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)

        End Try
    End Sub

    ''' <summary>
    ''' Enter moves to the next control the same way Tab does. Handled and SuppressKeyPress stop the
    ''' Enter key itself from reaching the text box.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRowName.KeyDown, txtRowDesc.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                System.Windows.Forms.SendKeys.Send("{TAB}")
        End Select

    End Sub
#End Region

#Region " SaveData "
    ''' <summary>
    ''' Order is validate, save, then close or clear, and only then refresh the caller. Any failed
    ''' step exits before the form changes. Close does not end this method, so the caller's grid is
    ''' refreshed on both paths.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        If Validating_() = False Then Exit Sub

        Select Case FormMode_
            Case FrmNewEditModes.Insert
                If INSERT_() = False Then Exit Sub
            Case FrmNewEditModes.Edit
                If UPDATE_() = False Then Exit Sub

        End Select
        ' The clear path is reached only in Insert mode, because Save and New is disabled in Edit
        ' mode.
        If IsCloseAfterSave_ Then
            Me.Close()
        Else
            CLEAR_DATA_()
        End If

        If IsNothing(CalledForm_) = False Then
            If TypeOf CalledForm_ Is FrmSelectCodingSystems Then
                With CType(CalledForm_, FrmSelectCodingSystems)
                    ' A hidden list is not reloaded.
                    If .Visible Then
                        .Fill_Grid()
                        ' After Fill_Grid reloads the rows, the edited row is found again by its
                        ' RowID so the selection goes back to it. A new row is not searched for
                        ' because RowID_ is still -1.
                        If FormMode_ = Enums.FrmNewEditModes.Edit Then
                            .GridEX1.Find(.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, RowID_, -1, 1)
                        End If

                    End If

                End With
            End If
        End If
    End Sub

#End Region

#Region " Validating "
    ''' <summary>
    ''' Returns False after showing an error and focusing the name box. The first failing rule wins.
    ''' </summary>
    Private Function Validating_() As Boolean
        'check constraints
        Dim obj As New CodingSystems


        ' The cleaned values are written back into the boxes, so the text that INSERT_ or UPDATE_
        ' saves is the same text checked here.
        txtRowName.Text = AmirValidation.Validating.GetRemoveExtraBlank(txtRowName.Text.Trim)
        txtRowDesc.Text = AmirValidation.Validating.GetRemoveExtraBlank(txtRowDesc.Text.Trim)

        ' An empty name is rejected before the database uniqueness query runs.
        If txtRowName.Text.Trim = "" Then
            Msg.Err("نام سیستم کدینگ کالا را وارد کنید", "خطا")
            txtRowName.Focus()
            Return False
        End If

        ' RowID_ is passed with the name, and it is -1 for a new row.
        If obj.IsUnique_RowName(txtRowName.Text.Trim, RowID_) = False Then
            Msg.Err("نام سیستم کدینگ تکراری می باشد", "خطا")
            txtRowName.Focus()
            Return False
        End If

        Return True
    End Function
#End Region

#Region " INSERT / UPDATE / DELETE "
    ''' <summary>
    ''' Returns True only after a commit. INSERT_ is set to False first, so an exception caught by
    ''' the Catch is logged and shown, returns False, and the transaction is never committed.
    ''' </summary>
    Private Function INSERT_() As Boolean
        INSERT_ = False
        Dim Cn As New SqlClient.SqlConnection(CnString)
        Dim tr As SqlClient.SqlTransaction
        Try
            Cn.Open()
            tr = Cn.BeginTransaction

            Dim obj As New CodingSystems(tr, Cn)

            ' IsActive is not passed on insert, and chkIsActive is hidden in Insert mode.
            If obj.Insert_(txtRowName.Text.Trim, txtRowDesc.Text.Trim) Then
                tr.Commit()
                Return True
            Else
                tr.Rollback()
                ClsGeneral.MsgLastError()
                Return False
            End If

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function INSERT_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            ' The Finally block closes and disposes the connection on every path, including the
            ' Return statements inside Try.
            Cn.Close()
            tr = Nothing
            Cn.Dispose()

        End Try
    End Function

    ''' <summary>
    ''' Follows the same commit-or-rollback pattern as INSERT_. It also sends RowID_ and the state
    ''' of the active checkbox.
    ''' </summary>
    Private Function UPDATE_() As Boolean
        UPDATE_ = False
        Dim Cn As New SqlClient.SqlConnection(CnString)
        Dim tr As SqlClient.SqlTransaction
        Try
            Cn.Open()
            tr = Cn.BeginTransaction

            Dim obj As New CodingSystems(tr, Cn)

            If obj.Update_(RowID_, txtRowName.Text.Trim, txtRowDesc.Text.Trim, chkIsActive.Checked) Then
                tr.Commit()
                Return True
            Else
                tr.Rollback()
                ClsGeneral.MsgLastError()
                Return False
            End If

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function UPDATE_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            Cn.Close()
            tr = Nothing
            Cn.Dispose()

        End Try
    End Function

#End Region

#Region " SHOW_INFO_ "
    ''' <summary>
    ''' If no row matches RowID_, the controls keep their current contents and DefinedBySystem stays
    ''' False.
    ''' </summary>
    Private Sub SHOW_INFO_()
        Try
            Dim DefinedBySystem As Boolean = False

            Dim obj As New CodingSystems
            Dim DT As New DataTable
            DT = obj.Select_By_RowID(RowID_)
            If DT.Rows.Count > 0 Then
                txtRowName.Text = AmirValidation.Validating.GetStringValue(DT.Rows(0)("RowName"), "")
                txtRowDesc.Text = AmirValidation.Validating.GetStringValue(DT.Rows(0)("RowDesc"), "")
                chkIsActive.Checked = AmirValidation.Validating.GetBooleanValue(DT.Rows(0)("IsActive"), False)
                DefinedBySystem = AmirValidation.Validating.GetBooleanValue(DT.Rows(0)("DefinedBySystem"), False)

            End If
            DT.Dispose()
            obj = Nothing

            ' For a row defined by the system, the name is locked, but the description and active
            ' flag stay editable in Edit mode.
            If DefinedBySystem Then
                txtRowName.ReadOnly = True
                txtRowName.TabStop = False
                txtRowName.BackColor = SystemColors.Info

                lblAlarm.Text = "این سیستم کدینگ توسط سیستم معرفی شده است . امکان ویرایش نام آن وجود ندارد"
                lblAlarm.Visible = True
                ' The form grows by the label's height plus 5 pixels to make room for the shown
                ' notice. For example, a 23-pixel label adds 28 pixels.
                Me.Height = Me.Height + lblAlarm.Height + 5
            End If

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub
#End Region

#Region " FormLoadEvents "
    Private Sub FormLoadEvents()
        Try
            ' Lengths are capped at 100 and 500 characters, so over-long text cannot be typed into
            ' the boxes.
            txtRowName.MaxLength = 100
            txtRowDesc.MaxLength = 500

            ' Insert hides the active checkbox, Edit disables Save and New, and View disables both
            ' save buttons. Autocomplete is loaded only in the two modes that allow typing.
            Select Case FormMode_
                Case Enums.FrmNewEditModes.Insert
                    Me.Text = "افزودن سیستم کدینگ کالا"
                    chkIsActive.Visible = False
                    Call Set_AutoComplete_Sourse()
                Case Enums.FrmNewEditModes.Edit
                    '============================= Setting text
                    Me.Text = "ویرایش سیستم کدینگ کالا"
                    btnSaveAndNew.Enabled = False
                    chkIsActive.Visible = True

                    SHOW_INFO_()
                    Call Set_AutoComplete_Sourse()
                Case Enums.FrmNewEditModes.View
                    Me.Text = "مشاهده سیستم کدینگ کالا"
                    btnSaveAndClose.Enabled = False
                    btnSaveAndNew.Enabled = False
                    chkIsActive.Visible = True
                    SHOW_INFO_()

            End Select

            ' This runs after SHOW_INFO_, so the View-mode read-only settings override anything
            ' SHOW_INFO_ changed.
            Call SetFormModeProperties()

            ' This is captured after SHOW_INFO_ may have enlarged the form, so the user cannot
            ' shrink the form below that size.
            Me.MinimumSize = Me.Size

            Call SetUserAccess()

            Call LoadSettings()

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
#End Region

#Region " SetFormModeProperties "
    ''' <summary>
    ''' Only View mode changes anything. Insert and Edit keep the designer's settings.
    ''' </summary>
    Private Sub SetFormModeProperties()
        Try

            Select Case Me.FormMode_
                Case Enums.FrmNewEditModes.View
                    Me.txtRowDesc.ReadOnly = True
                    Me.txtRowName.ReadOnly = True

                    Me.txtRowDesc.BackColor = SystemColors.Info
                    Me.txtRowName.BackColor = SystemColors.Info

                    Me.txtRowDesc.TabStop = False
                    Me.txtRowName.TabStop = False


                    Me.chkIsActive.Enabled = False
                    Me.btnSaveAndNew.Visible = False
                    Me.btnSaveAndClose.Visible = False
                    Me.lblAlarm.Visible = False
                    ' With both save buttons hidden, Exit moves into the Save and New slot so it
                    ' does not sit beside an empty gap.
                    Me.btnExit.Location = Me.btnSaveAndNew.Location

            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetFormModeProperties()", Err.Description)
        End Try
    End Sub

#End Region

#Region " CLEAR_DATA_ "
    ''' <summary>
    ''' Only the two text boxes are reset. RowID_ and the checkbox keep their values, which fits
    ''' Insert mode, the only mode that reaches this method.
    ''' </summary>
    Private Sub CLEAR_DATA_()
        txtRowName.Text = ""
        txtRowDesc.Text = ""
        txtRowName.Focus()

    End Sub
#End Region

#Region " Set_AutoComplete_Sourse "
    Private Sub Set_AutoComplete_Sourse()
        Try
            ' When autocomplete is switched off in the app settings, the description box keeps its
            ' default behaviour.
            If PublicVariables.AppSettings_.IsAutoCompleteActive = False Then Exit Sub

            Dim DT As New DataTable
            DT = Functions.Get_AutoComplete("RowDesc", "CodingSystems", "")

            Dim MyAutoCompleteCustomSource As New AutoCompleteStringCollection

            ' Only the first column of each returned row is added as a suggestion. Only the
            ' description box gets the list, and the name box gets none.
            For i As Integer = 0 To DT.Rows.Count - 1
                MyAutoCompleteCustomSource.Add(DT.Rows(i).Item(0).ToString)
            Next

            With txtRowDesc
                .AutoCompleteSource = AutoCompleteSource.CustomSource
                .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                .AutoCompleteCustomSource = MyAutoCompleteCustomSource
            End With

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_AutoComplete_Sourse()", Err.Description)
        End Try

    End Sub
#End Region

#Region " LoadSettings "
    Private Sub LoadSettings()
        Try


        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)

        End Try
    End Sub
#End Region

#Region " SaveSettings "
    Private Sub SaveSettings()
        Try

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)

        End Try
    End Sub

#End Region

#Region " SetUserAccess "
    Private Sub SetUserAccess()
        Try


        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)

        End Try
    End Sub
#End Region

End Class
