' A dialog adds, edits or views a cheque book: its bank account, name, first page serial, page
' count, description and active flag. The caller sets FormMode_, RowID_ and CalledForm_ before
' showing the form, because Load reads them to decide which controls are locked and whether to
' fill the fields from the database. Saving runs through SaveData, which calls Validating_ and
' then INSERT_ or UPDATE_. Each of those writes the header and one page row per cheque inside a
' single SQL transaction. After a successful save, the form closes or clears, and the grid of a
' visible FrmSelectChequeBook caller is refreshed.
#Region " Imports "

Imports DevComponents.DotNetBar
Imports System.Data.SqlClient
Imports AmirLibrary
Imports SR_Common
Imports SR_Common.PublicVariables
Imports SR_DatabaseLayer
#End Region

Public Class FrmNewChequeBook

    ''' <summary>
    ''' Prefix for the location text passed to ErrorLog.WriteLog, so each logged error names this
    ''' form and the member it came from.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewChequeBook\"


    ''' <summary>
    ''' Read at load and at save time, so it must be set before Show; the default is insert mode.
    ''' </summary>
    Public FormMode_ As SR_Common.Enums.FrmNewEditModes = Enums.FrmNewEditModes.INSERT
    ''' <summary>
    ''' Key of the edited or viewed cheque book; it stays -1 in insert mode and is also passed to
    ''' the name uniqueness check.
    ''' </summary>
    Public RowID_ As Long = -1
    ''' <summary>
    ''' Only used when it is a FrmSelectChequeBook. Its grid is then refreshed after each successful
    ''' save.
    ''' </summary>
    Public CalledForm_ As Form = Nothing


    ''' <summary>
    ''' Product images are applied after InitializeComponent so they replace the designer's images.
    ''' </summary>
    Public Sub New()

        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()

    End Sub

    ''' <summary>
    ''' Only MelvetiaSkin swaps the icon and button images. SalesroomPro keeps the ones set in the
    ''' designer.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.SalesroomPro
                Case Enums.ProductName.MelvetiaSkin
                    Me.Icon = My.Resources.Resources.MelvetiaSkin_BankAccount
                    btnSaveAndNew.Image = My.Resources.MelvetiaSkin_Save1
                    btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    btnExit.Image = My.Resources.MelvetiaSkin_Exit3

            End Select

        Catch ex As Exception
            ' Like the other handlers here, a failure is stored in LastErrorDesc_ and logged
            ' rather than shown, and the form carries on.
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Saves and then clears the fields for another entry. Load disables this button in update and
    ''' view modes.
    ''' </summary>
    Private Sub btnSaveAndNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndNew.Click
        SaveData(False)

    End Sub

    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        SaveData(True)
    End Sub

    ''' <summary>
    ''' Runs on every close, including the Me.Close issued by Save and Close.
    ''' </summary>
    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try


            '~~> c. Save Form Settings
            SaveSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Esc, F2 and F3 act through the buttons' PerformClick, so the shortcuts reach the same code
    ''' as a mouse click.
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
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try


            FormLoadEvents()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Enter moves to the next field by sending a Tab. Handled and SuppressKeyPress stop the Enter
    ''' key itself from reaching the text box.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRowName.KeyDown, txtRowDesc.KeyDown, txtPagesCount.KeyDown, txtFrirsPageSerial.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True : e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub

    Private Sub btnPreferRowName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreferRowName.Click
        PreferRowNameBySystem()
    End Sub

    ''' <summary>
    ''' Stops at the first failed step: validation, then the database write. The form is therefore
    ''' cleared or closed only after the data is committed.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        If Not Validating_() Then
            Exit Sub
        End If

        Select Case FormMode_
            Case Enums.FrmNewEditModes.INSERT
                If Not INSERT_() Then
                    Exit Sub
                End If
            Case Enums.FrmNewEditModes.UPDATE
                If Not UPDATE_() Then
                    Exit Sub
                End If
        End Select

        If IsCloseAfterSave_ Then
            Me.Close()
        Else
            CLEAR_DATA_()
        End If

        ' Runs even after Me.Close above, because Close does not end this method.
        If Not IsNothing(CalledForm_) AndAlso TypeOf CalledForm_ Is FrmSelectChequeBook Then
            Dim Frm As FrmSelectChequeBook = CalledForm_
            If Frm.Visible Then
                Frm.Fill_Grid()
                ' In update mode, the refreshed grid is searched for RowID_ so the edited row is
                ' found again. A newly inserted row is not searched for.
                If Me.FormMode_ = Enums.FrmNewEditModes.UPDATE Then Frm.GridEX1.Find(Frm.GridEX1.CurrentTable.Columns.Item("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, Me.RowID_, -1, 1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks run in this order: bank account chosen, name present, serial a non-negative Int64,
    ''' page count a non-negative Integer, and name unique. The first failure shows a message,
    ''' focuses its field and returns False. Name and description are trimmed and their extra blanks
    ''' collapsed back into the text boxes, so the stored text is normalised. A page count of "0"
    ''' passes, while "12a" fails TryParse.
    ''' </summary>
    Private Function Validating_() As Boolean
        Dim ObjRow As New Salesroom.ChequeBook()

        txtRowName.Text = AmirValidation.Validating.GetRemoveExtraBlank(txtRowName.Text.Trim)
        txtRowDesc.Text = AmirValidation.Validating.GetRemoveExtraBlank(txtRowDesc.Text.Trim)

        ' ReturnId -1 means no bank account has been picked in the lookup control.
        If ucfBankAccount.ReturnId = -1 Then
            Msg.Err("حساب بانکی را انتخاب کنید", "خطا")
            ucfBankAccount.Focus()
            Return False
        End If

        If txtRowName.Text.Trim = "" Then
            Msg.Err("شرح دسته چک را وارد کنید", "خطا")
            txtRowName.Focus()
            Return False
        End If

        Dim FrirsPageSerial_ As Int64
        If Not Int64.TryParse(txtFrirsPageSerial.Text, FrirsPageSerial_) Then
            Msg.Err("سریال صحیح نمی باشد", "خطا")
            txtFrirsPageSerial.Focus()
            Return False
        End If

        If CDbl(txtFrirsPageSerial.Text) < 0 Then
            Msg.Err("سریال صحیح نمی باشد", "خطا")
            txtFrirsPageSerial.Focus()
            Return False
        End If

        Dim PagesCount_ As Integer
        If Not Integer.TryParse(txtPagesCount.Text, PagesCount_) Then
            Msg.Err("تعداد برگه ها صحیح نمی باشد", "خطا")
            txtPagesCount.Focus()
            Return False
        End If

        If CDbl(txtPagesCount.Text) < 0 Then
            Msg.Err("تعداد برگه ها صحیح نمی باشد", "خطا")
            txtPagesCount.Focus()
            Return False
        End If

        ' Uniqueness is judged per bank account, with RowID_ passed alongside the name.
        If Not ObjRow.IsUnique_RowName(txtRowName.Text.Trim, CLng(ucfBankAccount.ReturnId), Me.RowID_) Then
            Msg.Err("شرح دسته چک تکراری می باشد", "خطا")
            txtRowName.Focus()
            Return False
        End If


        Return True

    End Function

    ''' <summary>
    ''' Inserts the header, then one page per cheque with consecutive serials, all on one
    ''' transaction. A False result from any insert rolls back and shows the last error. On an
    ''' exception, Cmd_Is_Success stays False, and closing the connection in Finally discards the
    ''' uncommitted transaction.
    ''' </summary>
    Private Function INSERT_() As Boolean
        Dim ALL_OK As Boolean = True
        Dim Cmd_Is_Success As Boolean = False
        Dim Cn As New SqlConnection(CnString)
        Dim Trn As SqlTransaction

        Try
            Cn.Open()
            Trn = Cn.BeginTransaction
            Dim ObjRow As New Salesroom.ChequeBook(Trn, Cn)

            If Not ObjRow.Insert_(CLng(ucfBankAccount.ReturnId), _
                                txtRowName.Text, _
                                CLng(txtFrirsPageSerial.Text), _
                                CInt(txtPagesCount.Text), _
                                txtRowDesc.Text) Then
                ALL_OK = False
            End If

            If ALL_OK Then
                ' The new key is looked up by bank account and name, which Validating_ has just
                ' checked for uniqueness. IsActive.ALL finds the row whatever its active flag.
                Dim Newid As Long = ObjRow.Get_RowID(Enums.IsActive.ALL, CLng(ucfBankAccount.ReturnId), txtRowName.Text)

                Dim ObjSub As New SR_DatabaseLayer.Salesroom.ChequeBookPage(Trn, Cn)

                Dim FrirsPageSerial As Long = CLng(txtFrirsPageSerial.Text)
                ' With serial 1000 and 3 pages, pages 1000, 1001 and 1002 are inserted. A count of
                ' 0 inserts no pages.
                For i As Integer = 1 To CInt(txtPagesCount.Text)
                    If Not ObjSub.Insert_(Newid, FrirsPageSerial) Then
                        ALL_OK = False
                        Exit For
                    End If
                    FrirsPageSerial += 1
                Next i
            End If

            If ALL_OK Then
                Trn.Commit()
                Cmd_Is_Success = True
            Else
                Trn.Rollback()
                ClsGeneral.MsgLastError()
                Cmd_Is_Success = False
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function INSERT_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            Cn.Close()
            Trn = Nothing
            Cn = Nothing
        End Try

        Return (Cmd_Is_Success)

    End Function

    ''' <summary>
    ''' Always updates the header, including the active flag. The page rows are rebuilt only when
    ''' the serial field is editable, and the whole write commits or rolls back as one unit, as in
    ''' INSERT_.
    ''' </summary>
    Private Function UPDATE_() As Boolean
        Dim ALL_OK As Boolean = True
        Dim Cmd_Is_Success As Boolean = False
        Dim Cn As New SqlConnection(CnString)
        Dim Trn As SqlTransaction

        Try
            Cn.Open()
            Trn = Cn.BeginTransaction

            'Header
            Dim ObjRow As New Salesroom.ChequeBook(Trn, Cn)

            If Not ObjRow.Update_(RowID_, _
                                txtRowName.Text, _
                                CLng(txtFrirsPageSerial.Text), _
                                CInt(txtPagesCount.Text), _
                                txtRowDesc.Text, _
                                chkIsActive.Checked) Then
                ALL_OK = False
            End If

            ' SHOW_INFO_ makes the serial read-only once the book appears in ChequePayH, and view
            ' mode also makes it read-only. Existing page rows are then left untouched.
            If Not txtFrirsPageSerial.ReadOnly Then
                If ALL_OK Then
                    Dim ObjSub As New SR_DatabaseLayer.Salesroom.ChequeBookPage(Trn, Cn)
                    ' All pages of the book are deleted first, so a changed serial or count is
                    ' rebuilt from scratch, with no leftover pages from the old range.
                    If Not ObjSub.Delete_(RowID_) Then
                        ALL_OK = False
                    End If

                    If ALL_OK Then
                        Dim FrirsPageSerial As Long = CLng(txtFrirsPageSerial.Text)
                        For i As Integer = 1 To CInt(txtPagesCount.Text)
                            If Not ObjSub.Insert_(RowID_, FrirsPageSerial) Then
                                ALL_OK = False
                                Exit For
                            End If
                            FrirsPageSerial += 1
                        Next i
                    End If
                End If
            End If

            If ALL_OK Then
                Trn.Commit()
                Cmd_Is_Success = True
            Else
                Trn.Rollback()
                ClsGeneral.MsgLastError()
                Cmd_Is_Success = False
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function UPDATE_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            Cn.Close()
            Trn = Nothing
            Cn = Nothing
        End Try

        Return (Cmd_Is_Success)

    End Function

    ''' <summary>
    ''' Fills the fields for RowID_. Null columns fall back to an empty string, False or -1. If no
    ''' row is found, the fields keep their current values.
    ''' </summary>
    Private Sub SHOW_INFO_()
        Try
            Dim ObjRow As New Salesroom.ChequeBook()
            Dim DtRow As New DataTable()

            DtRow = ObjRow.Select_By_RowID(RowID_)
            If DtRow.Rows.Count > 0 Then

                txtRowName.Text = AmirValidation.Validating.GetStringValue(DtRow.Rows(0).Item("RowName"), "")
                txtRowDesc.Text = AmirValidation.Validating.GetStringValue(DtRow.Rows(0).Item("RowDesc"), "")
                chkIsActive.Checked = AmirValidation.Validating.GetBooleanValue(DtRow.Rows(0).Item("IsActive"), False)

                txtFrirsPageSerial.Text = AmirValidation.Validating.GetStringValue(DtRow.Rows(0).Item("FrirsPageSerial"), "")
                txtPagesCount.Text = AmirValidation.Validating.GetStringValue(DtRow.Rows(0).Item("PagesCount"), "")
                ' Setting ID lets the lookup control show the stored account. Set_ucf_Properties
                ' has already given the control its connection string and filter.
                ucfBankAccount.ID = Convert.ToDouble(AmirValidation.Validating.GetNumericValue(DtRow.Rows(0).Item("BankAccount_ID"), -1D))

            End If

            DtRow = Nothing

            ' Once the book is referenced in ChequePayH, the serial and page count are locked.
            ' That lock also makes UPDATE_ leave the pages alone.
            If ObjRow.IsExist_In_ChequePayH(RowID_) Then
                lblAlarm.Text = "این دسته چک در چکهای پرداختی سابقه دارد . امکان ویرایش برخی مقادیر آن وجود ندارد"
                lblAlarm.Visible = True
                ' The form grows by the label's height plus 5 pixels so the warning fits without
                ' hiding other controls.
                Me.Height = Me.Height + (lblAlarm.Height + 5)

                txtFrirsPageSerial.ReadOnly = True
                txtFrirsPageSerial.BackColor = System.Drawing.SystemColors.Info
                txtFrirsPageSerial.TabStop = False

                txtPagesCount.ReadOnly = True
                txtPagesCount.BackColor = System.Drawing.SystemColors.Info
                txtPagesCount.TabStop = False
            End If

            ObjRow = Nothing

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. The lookup control is configured before SHOW_INFO_ assigns its ID.
    ''' MinimumSize is taken after SHOW_INFO_ may have enlarged the form, so the form cannot be
    ''' shrunk below what it needs.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try

            'FormProperties
            '--------------

            txtRowName.MaxLength = 100
            txtFrirsPageSerial.MaxLength = 15
            ' Three digits cap the page count at 999. Fifteen serial digits stay within the Int64
            ' range parsed in Validating_.
            txtPagesCount.MaxLength = 3
            txtRowDesc.MaxLength = 500

            Set_ucf_Properties()

            Select Case Me.FormMode_
                Case Enums.FrmNewEditModes.INSERT
                    Me.Text = "افزودن دسته چک"
                    chkIsActive.Visible = False
                    ' Description suggestions are loaded in insert and update modes only.
                    Set_AutoComplete_Sourse()

                Case Enums.FrmNewEditModes.UPDATE
                    Me.Text = "ویرایش دسته چک"
                    btnSaveAndNew.Enabled = False
                    chkIsActive.Visible = True

                    'readonly
                    ucfBankAccount.ButtonEnabled = False

                    SHOW_INFO_()
                    Set_AutoComplete_Sourse()

                Case Enums.FrmNewEditModes.VIEW
                    Me.Text = "مشاهده دسته چک"
                    btnSaveAndClose.Enabled = False
                    btnSaveAndNew.Enabled = False
                    chkIsActive.Visible = True

                    'readonly
                    ucfBankAccount.ButtonEnabled = False
                    btnPreferRowName.Enabled = False

                    SHOW_INFO_()

            End Select

            SetFormModeProperties()

            'Set Minimum Size
            Me.MinimumSize = Me.Size

            SetUserAccess()
            LoadSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Only view mode needs changes here. All text fields are locked and tinted, both save buttons
    ''' are hidden, and Exit moves into the Save and New slot.
    ''' </summary>
    Private Sub SetFormModeProperties()
        Try

            Select Case FormMode_
                Case Enums.FrmNewEditModes.VIEW
                    txtFrirsPageSerial.ReadOnly = True
                    txtPagesCount.ReadOnly = True
                    txtRowDesc.ReadOnly = True
                    txtRowName.ReadOnly = True


                    txtFrirsPageSerial.BackColor = System.Drawing.SystemColors.Info
                    txtPagesCount.BackColor = System.Drawing.SystemColors.Info
                    txtRowDesc.BackColor = System.Drawing.SystemColors.Info
                    txtRowName.BackColor = System.Drawing.SystemColors.Info

                    txtFrirsPageSerial.TabStop = False
                    txtPagesCount.TabStop = False
                    txtRowDesc.TabStop = False
                    txtRowName.TabStop = False

                    chkIsActive.Enabled = False

                    btnSaveAndNew.Visible = False
                    btnSaveAndClose.Visible = False

                    btnExit.Location = btnSaveAndNew.Location
            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetFormModeProperties()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Insert mode gives the filter "(1=1)AND (IsActive = 1)", so only active accounts are offered.
    ''' Other modes keep "(1=1)", so an existing book's now-inactive account still resolves.
    ''' </summary>
    Private Sub Set_ucf_Properties()
        Try
            With Me.ucfBankAccount
                .ConnectionString = CnString
                Dim Wh_ As String = "(1=1)"

                Select Case Me.FormMode_
                    Case Enums.FrmNewEditModes.INSERT
                        Wh_ &= "AND (IsActive = 1)" & vbCrLf
                    Case Enums.FrmNewEditModes.UPDATE
                End Select
                .WhereClause = Wh_

            End With
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The bank account selection and active flag are kept, so several books for one account can be
    ''' entered in a row.
    ''' </summary>
    Private Sub CLEAR_DATA_()
        txtRowName.Text = ""
        txtFrirsPageSerial.Text = ""
        txtPagesCount.Text = ""
        txtRowDesc.Text = ""

        txtRowName.Focus()
    End Sub

    ''' <summary>
    ''' Builds a suggested name from the account description and the serial range; empty or
    ''' non-numeric fields count as 0. For example, a first serial of 1000 with 25 pages gives an
    ''' end serial of 1024. The trailing space is removed later by Validating_.
    ''' </summary>
    Private Sub PreferRowNameBySystem()
        Dim FrirsPageSerial As Double = Convert.ToDouble(AmirValidation.Validating.GetNumericValue(txtFrirsPageSerial.Text, 0D))
        Dim PagesCount As Integer = Convert.ToInt32(AmirValidation.Validating.GetNumericValue(txtPagesCount.Text, 0D))
        Dim EndPageSerial As Double = FrirsPageSerial + (PagesCount - 1)
        Dim Str_ As String = ""

        Str_ &= ucfBankAccount.ReturnDesc & " "
        Str_ &= "از شماره " & FrirsPageSerial.ToString & " تا شماره " & EndPageSerial & " "

        txtRowName.Text = Str_
    End Sub

    ''' <summary>
    ''' Suggestions are the existing RowDesc values of ChequeBook, taken from the first column of
    ''' each returned row. They load only when the application's auto-complete setting is on.
    ''' </summary>
    Private Sub Set_AutoComplete_Sourse()
        Try
            If PublicVariables.AppSettings_.IsAutoCompleteActive Then
                Dim Dt_ As New DataTable
                Dt_ = Salesroom.Functions.Get_AutoComplete("RowDesc", "ChequeBook", "")

                Dim alsCustomSource As New System.Windows.Forms.AutoCompleteStringCollection
                For i As Integer = 0 To Dt_.Rows.Count - 1
                    alsCustomSource.Add(Dt_.Rows(i).Item(0).ToString)
                Next

                With txtRowDesc
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = alsCustomSource
                End With
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_AutoComplete_Sourse()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Called at the end of FormLoadEvents. Any exception is logged, not shown.
    ''' </summary>
    Private Sub LoadSettings()
        Try


        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Called from FormClosing. Any exception is logged, not shown.
    ''' </summary>
    Private Sub SaveSettings()
        Try


        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Called from FormLoadEvents just before LoadSettings, after the mode-specific setup.
    ''' </summary>
    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try

    End Sub

End Class
