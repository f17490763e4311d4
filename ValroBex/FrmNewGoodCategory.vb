' Provides a dialog that adds, edits or shows one goods category: a code, a name, a description,
' an active flag and a parent category chosen in the ucfGoodCategory control. Callers set
' FormMode_, RowID_, GoodCategory_ID_ and CalledForm_ before the form loads, and FormLoadEvents
' reads them to pick the caption, buttons and starting data. Saving runs Validating_, then INSERT_
' or UPDATE_ inside its own SQL transaction. After a save the form closes or clears for the next
' entry, and a visible FrmSelectGoodCategory caller has its grid refilled. Handled errors store
' Err.Description in LastErrorDesc_ and write a log entry tagged with ClassFullName_.
Imports SR_Common
Imports SR_Common.Enums
Imports SR_Common.ErrorLog
Imports AmirLibrary
Imports SR_DatabaseLayer.Salesroom
Imports System.Data
Imports System.Data.SqlClient
Imports SR_Common.PublicVariables

Public Class FrmNewGoodCategory
    ''' <summary>
    ''' Prefix for every log entry this form writes, so each entry names the class and then the
    ''' member that failed.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewGoodCategory\"

    ''' <summary>
    ''' Set by the caller before Show. It is read at load to build the form and again at save to
    ''' choose between insert and update.
    ''' </summary>
    Public FormMode_ As Enums.FrmNewEditModes = Enums.FrmNewEditModes.AddNewMode
    ''' <summary>
    ''' Key of the row being edited or viewed. SHOW_INFO_ and UPDATE_ use it. In add mode it stays
    ''' -1 and is still passed to the uniqueness checks.
    ''' </summary>
    Public RowID_ As Int64 = -1
    ''' <summary>
    ''' Parent category to preset, and the scope for the next suggested code. The value -1 means
    ''' nothing is preset.
    ''' </summary>
    Public GoodCategory_ID_ As Int64 = -1
    ''' <summary>
    ''' Form that opened this one. It is refreshed after a save only when it is a
    ''' FrmSelectGoodCategory.
    ''' </summary>
    Public CalledForm_ As Form = Nothing

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try

            Me.Close()

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub
    Private Sub btnSaveAndNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveAndNew.Click
        SaveData(False)
    End Sub

    Private Sub btnSaveAndClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        SaveData(True)
    End Sub


    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            SaveSettings()

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' PerformClick raises Click only when the button can be selected. Because of that, F2 and F3
    ''' do nothing once a save button has been disabled or hidden for the current mode.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    btnExit.PerformClick()
                Case Keys.F2
                    btnSaveAndNew.PerformClick()
                Case Keys.F3
                    btnSaveAndClose.PerformClick()
            End Select

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            FormLoadEvents()

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Enter moves focus to the next control, the same as Tab. SuppressKeyPress keeps the Enter key
    ''' from reaching the text box.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRowDesc.KeyDown, txtRowCode.KeyDown, txtRowName.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select

    End Sub

    ''' <summary>
    ''' If validation or the database step fails, the method leaves early. The form then stays open
    ''' with its input intact and the caller is not refreshed. View mode matches no case, so nothing
    ''' is written.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        If Validating_() = False Then Exit Sub

        Select Case FormMode_
            Case Enums.FrmNewEditModes.AddNewMode
                If INSERT_() = False Then Exit Sub

            Case Enums.FrmNewEditModes.EditMode
                If UPDATE_() = False Then Exit Sub

        End Select

        ' Me.Close does not stop this method, so the caller's refresh below still runs after a
        ' save-and-close.
        If IsCloseAfterSave_ = True Then
            Me.Close()
        Else
            CLEAR_DATA_()
        End If

        'Refresh CalledForm_
        If IsNothing(CalledForm_) = False AndAlso TypeOf (CalledForm_) Is FrmSelectGoodCategory Then

            ' The cast is safe because of the TypeOf test just above.
            Dim CalledForm_Temp As FrmSelectGoodCategory = CType(CalledForm_, FrmSelectGoodCategory)

            If CalledForm_Temp.Visible Then
                CalledForm_Temp.Fill_Grid()

                ' In edit mode the grid's Find moves the selection back to the row that was just
                ' changed, matched on the RowID column. In add mode the new row has no key known
                ' here, so no row is sought.
                If FormMode_ = Enums.FrmNewEditModes.EditMode Then
                    CalledForm_Temp.GridEX1.Find(CalledForm_Temp.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, RowID_, -1, 1) 'Find Last Record
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Cleans the inputs first, then checks them in a fixed order, and stops at the first failure
    ''' with a message and focus on the bad box. The uniqueness checks come last so they only query
    ''' the database for well-formed input.
    ''' </summary>
    Private Function Validating_() As Boolean
        Dim GC_ As New GoodCategory

        'Text_Fix:
        txtRowCode.Text = AmirValidation.Validating.GetRemoveExtraBlank(txtRowCode.Text.Trim)
        txtRowName.Text = AmirValidation.Validating.GetRemoveExtraBlank(txtRowName.Text.Trim)
        txtRowDesc.Text = AmirValidation.Validating.GetRemoveExtraBlank(txtRowDesc.Text.Trim)

        If txtRowCode.Text.Trim = "" Then
            Msg.Err("کد را وارد کنید", "خطا")
            txtRowCode.Focus()
            Return False
        End If

        ' The code must be numeric. For example "12" passes and "12a" fails.
        If IsNumeric(txtRowCode.Text) = False Then
            Msg.Err("کد صحیح نمی باشد", "خطا")
            txtRowCode.Focus()
            Return False
        End If

        If txtRowName.Text.Trim = "" Then
            Msg.Err("نام را وارد کنید", "خطا")
            txtRowName.Focus()
            Return False
        End If


        ' Uniqueness is checked for the parent category picked in ucfGoodCategory. RowID_ is
        ' passed as well, so the row being edited can keep its own code.
        If GC_.IsUnique_RowCode(txtRowCode.Text.Trim, CLng(ucfGoodCategory.ReturnId), RowID_) = False Then
            Msg.Err("کد تکراری می باشد", "خطا")
            txtRowCode.Focus()
            Return False
        End If

        If GC_.IsUnique_RowName(txtRowName.Text.Trim, CLng(ucfGoodCategory.ReturnId), RowID_) = False Then
            Msg.Err("نام تکراری می باشد", "خطا")
            txtRowName.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' The GoodCategory object gets the open connection and transaction, so the insert runs inside
    ''' them. It commits on True. On False it rolls back and shows the last error. Res_ starts as
    ''' False, so an exception also returns False and keeps the form open.
    ''' </summary>
    Private Function INSERT_() As Boolean
        Dim Res_ As Boolean = False
        Dim Cn As New SqlConnection(PublicVariables.CnString)
        Dim Trn As SqlTransaction

        Try
            Cn.Open()
            Trn = Cn.BeginTransaction
            Dim GC_ As New GoodCategory(Trn, Cn)

            ' The active flag is not sent on insert; chkIsActive is hidden in add mode.
            If GC_.Insert_(ucfGoodCategory.ReturnId, txtRowCode.Text.Trim, txtRowName.Text.Trim, txtRowDesc.Text.Trim) = True Then
                Trn.Commit()
                Res_ = True
            Else
                Trn.Rollback()
                ClsGeneral.MsgLastError()
                Res_ = False
            End If

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function INSERT_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            Cn.Close()
            Trn = Nothing
            Cn = Nothing
        End Try

        Return Res_

    End Function
    ''' <summary>
    ''' Works like INSERT_, but it targets RowID_ and also saves the active checkbox.
    ''' </summary>
    Private Function UPDATE_() As Boolean
        Dim Res_ As Boolean = False
        Dim Cn As New SqlConnection(CnString)
        Dim Trn As SqlTransaction
        Try
            Cn.Open()
            Trn = Cn.BeginTransaction()
            Dim GC_ As New GoodCategory(Trn, Cn)

            If GC_.Update_(RowID_, ucfGoodCategory.ReturnId, txtRowCode.Text.Trim, txtRowName.Text.Trim, txtRowDesc.Text.Trim, chkIsActive.Checked) = True Then
                Trn.Commit()
                Res_ = True
            Else
                Trn.Rollback()
                ClsGeneral.MsgLastError()
                Res_ = False
            End If

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function UPDATE_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            Cn.Close()
            Trn = Nothing
            Cn = Nothing
        End Try

        Return Res_

    End Function
    ''' <summary>
    ''' Fills the controls from the row with key RowID_. If no row is found, the controls keep their
    ''' current values.
    ''' </summary>
    Private Sub SHOW_INFO_()
        Try
            Dim GC_ As New GoodCategory
            Dim DT_ As New DataTable

            DT_ = GC_.Select_By_RowID(RowID_)

            If DT_.Rows.Count > 0 Then
                txtRowCode.Text = AmirValidation.Validating.GetStringValue(DT_.Rows(0)("RowCode"), "")
                txtRowName.Text = AmirValidation.Validating.GetStringValue(DT_.Rows(0)("RowName"), "")
                txtRowDesc.Text = AmirValidation.Validating.GetStringValue(DT_.Rows(0)("RowDesc"), "")
                ' A null parent key becomes -1.
                ucfGoodCategory.ID = CDbl(AmirValidation.Validating.GetNumericValue(DT_.Rows(0)("GoodCategory_ID"), -1D))
                chkIsActive.Checked = AmirValidation.Validating.GetBooleanValue(DT_.Rows(0)("IsActive"), False)
            End If
            DT_ = Nothing
            GC_ = Nothing

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' The order matters here. Set_ucf_Properties presets the parent from GoodCategory_ID_ first,
    ''' so in edit and view modes SHOW_INFO_ can then replace it with the stored parent.
    ''' SetFormModeProperties runs after the mode setup, and the minimum size is taken from the size
    ''' at that point.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            'set MaxLength
            txtRowCode.MaxLength = 20
            txtRowName.MaxLength = 100
            txtRowDesc.MaxLength = 500


            Set_ucf_Properties()


            Select Case FormMode_
                Case Enums.FrmNewEditModes.AddNewMode
                    Me.Text = "افزودن طبقه بندی کالا"

                    chkIsActive.Visible = False

                    ucfGoodCategory.ButtonEnabled = False
                    ucfGoodCategory.txtCodeEnabled = False
                    ' Suggests the next code before the user types anything.
                    Show_NewRowCode()
                    Set_AutoComplete_Sourse()

                Case Enums.FrmNewEditModes.EditMode
                    Me.Text = "ویرایش طبقه بندی کالا"
                    ' Saving and staying open is only offered when adding.
                    btnSaveAndNew.Enabled = False
                    chkIsActive.Visible = True

                    SHOW_INFO_()

                    ucfGoodCategory.ButtonEnabled = False
                    ucfGoodCategory.txtCodeEnabled = False
                    Set_AutoComplete_Sourse()

                Case Enums.FrmNewEditModes.View
                    Me.Text = "مشاهده طبقه بندی کالا"
                    btnSaveAndClose.Enabled = False
                    btnSaveAndNew.Enabled = False

                    chkIsActive.Visible = True

                    ucfGoodCategory.ButtonEnabled = False
                    ucfGoodCategory.txtCodeEnabled = False

                    SHOW_INFO_()

            End Select

            SetFormModeProperties()

            Me.MinimumSize = Me.Size

            SetUserAccess()
            LoadSettings()

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Only view mode changes anything here. It locks the boxes, tints them, takes them out of the
    ''' tab order, hides both save buttons, and moves Exit into the first button's slot.
    ''' </summary>
    Private Sub SetFormModeProperties()
        Try
            Select Case FormMode_
                Case Enums.FrmNewEditModes.View
                    txtRowCode.ReadOnly = True
                    txtRowDesc.ReadOnly = True
                    txtRowName.ReadOnly = True

                    txtRowCode.BackColor = System.Drawing.SystemColors.Info
                    txtRowDesc.BackColor = System.Drawing.SystemColors.Info
                    txtRowName.BackColor = System.Drawing.SystemColors.Info


                    txtRowCode.TabStop = False
                    txtRowDesc.TabStop = False
                    txtRowName.TabStop = False

                    chkIsActive.Enabled = False
                    ucfGoodCategory.ButtonEnabled = False


                    btnSaveAndNew.Visible = False
                    btnSaveAndClose.Visible = False
                    btnExit.Location = btnSaveAndNew.Location
            End Select

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetFormModeProperties()", Err.Description)
        End Try

    End Sub
    ''' <summary>
    ''' The control is given the connection string and a where clause. The ID is set only when the
    ''' caller supplied a parent.
    ''' </summary>
    Private Sub Set_ucf_Properties()
        Try

            With ucfGoodCategory
                .ConnectionString = CnString
                'Write Properties...
                Dim Where_str As String = ""

                Where_str += vbNewLine
                .WhereClause = Where_str

                If GoodCategory_ID_ <> -1 Then
                    .ID = GoodCategory_ID_
                End If
            End With

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the chosen parent category so several entries can be added under it. The boxes are
    ''' emptied and a fresh code is suggested.
    ''' </summary>
    Private Sub CLEAR_DATA_()
        txtRowCode.Text = ""
        txtRowName.Text = ""
        txtRowDesc.Text = ""

        Show_NewRowCode()
        txtRowCode.Focus()
    End Sub
    Private Sub Show_NewRowCode()
        ' Suggested codes are used only when adding. Edit and view modes keep the stored code.
        If FormMode_ <> Enums.FrmNewEditModes.AddNewMode Then Exit Sub

        Dim GC_ As New GoodCategory
        ' The next code is asked for under GoodCategory_ID_, the parent the caller passed in.
        txtRowCode.Text = GC_.Get_New_RowCode(GoodCategory_ID_).ToString
        GC_ = Nothing
    End Sub
    ''' <summary>
    ''' Runs only when the auto-complete setting is on. It loads existing descriptions from the
    ''' GoodCategory table as suggestions for the description box, using the first column of each
    ''' returned row.
    ''' </summary>
    Private Sub Set_AutoComplete_Sourse()
        Try
            If AppSettings_.IsAutoCompleteActive = True Then
                Dim DT_ As New DataTable
                Dim MyCollection_ As AutoCompleteStringCollection
                Dim I_ As Int32
                DT_ = SR_DatabaseLayer.Salesroom.Functions.Get_AutoComplete("RowDesc", "GoodCategory", "")

                MyCollection_ = New AutoCompleteStringCollection()

                For I_ = 0 To DT_.Rows.Count - 1
                    MyCollection_.Add(DT_.Rows(I_)(0).ToString())
                Next

                With txtRowDesc
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = MyCollection_
                End With

            End If

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_AutoComplete_Sourse()", Err.Description)
        End Try
    End Sub
    Private Sub LoadSettings()
        Try

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' LoadProductSettings runs after InitializeComponent, so the buttons whose images it replaces
    ''' already exist.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()
    End Sub

    Public Sub LoadProductSettings()
        Try
            ' The Salesroom case keeps the designer images. The other product case swaps in its
            ' own icon and button images.
            Select Case ProductName_
                Case Enums.ProductName.Salesroom
                Case Enums.ProductName.Melvetia
                    Me.Icon = My.Resources.MelvetiaSkin_Good1
                    btnSaveAndNew.Image = My.Resources.MelvetiaSkin_Save1
                    btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    btnExit.Image = My.Resources.MelvetiaSkin_Exit3
            End Select

        Catch ex As Exception
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

End Class
