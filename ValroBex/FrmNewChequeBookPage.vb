' Shows one cheque book page loaded by RowID_, with its serial and void flag, and in Edit mode
' saves only the void flag inside a database transaction. The caller sets FormMode_, RowID_ and
' CalledForm_ before showing the form; Load then runs FormLoadEvents, which fills the fields
' through SHOW_INFO_ and locks controls according to the mode. Saving runs SaveData, then
' Validating_, then UPDATE_, and afterwards either closes or clears the form and refreshes a
' calling FrmSelectChequeBookPage grid. The check for use in ChequePayH runs twice: on load it
' disables saving and shows an alarm, and on save it blocks the update.
Imports SR_Common
Imports SR_DatabaseLayer
Imports SR_Common.ErrorLog
Imports SR_Common.Enums
Imports SR_Common.PublicVariables
Imports AmirLibrary
Imports AmirLibrary.AmirValidation.Validating

Public Class FrmNewChequeBookPage


#Region " Class ScopeName And Definitions "

    ''' <summary>
    ''' Prefix for log locations; each handler appends its own signature text to it when calling
    ''' WriteLog.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\" & _
                                             "Public Class FrmNewChequeBookPage\"

#End Region

#Region " Exit - Keys - Form Events "

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            ' The error handling pattern used throughout keeps the description in LastErrorDesc_,
            ' logs the error number and location, and swallows the exception.
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub

    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        ' Always passes True, so a successful save closes the form instead of clearing it for
        ' another entry.
        SaveData(True)
    End Sub

    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Runs on every close path, including the close that follows a save.
            SaveSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    ' Shortcuts reuse the buttons through PerformClick, so a disabled or hidden
                    ' Save button also makes F3 do nothing.
                    btnExit.PerformClick()
                Case Keys.F2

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
            FormLoadEvents()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPageSerial.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Handled and SuppressKeyPress stop the Enter key's default handling, so it only
                ' moves focus as a Tab would.
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub

#End Region

#Region " Public Variables "

    ''' <summary>
    ''' FormLoadEvents and SaveData branch on this, so it must be set before the form loads; with
    ''' the default None, nothing is loaded or written.
    ''' </summary>
    Public FormMode_ As Enums.FrmNewEditModes = Enums.FrmNewEditModes.None
    ''' <summary>
    ''' Identifies the page for loading, the usage check, the update and the grid lookup in the
    ''' calling form.
    ''' </summary>
    Public RowID_ As Int64 = -1
    ''' <summary>
    ''' Optional caller; only a FrmSelectChequeBookPage is refreshed after a save.
    ''' </summary>
    Public CalledForm_ As Form = Nothing

#End Region

#Region " Save Categorized "

#Region " Save - Validation - Update - Insert "

    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        ' A failed validation returns early, so the form neither closes nor clears.
        If Not Validating_() Then Exit Sub
        Select Case FormMode_
            Case Enums.FrmNewEditModes.None

            ' Only Edit mode writes to the database; None mode goes straight to close or clear.
            Case Enums.FrmNewEditModes.Edit
                If Not UPDATE_() Then Exit Sub
        End Select

        If IsCloseAfterSave_ Then Me.Close() Else CLEAR_DATA_()
        If Not IsNothing(CalledForm_) Then
            If TypeOf (CalledForm_) Is FrmSelectChequeBookPage Then
                Dim frm As FrmSelectChequeBookPage = CalledForm_
                ' The caller's grid is refilled only while that form is visible.
                If frm.Visible Then
                    frm.Fill_Grid()
                    ' Refilling the grid loses the current row, so Find on the RowID column moves
                    ' the selection back to the edited page.
                    If FormMode_ = Enums.FrmNewEditModes.Edit Then frm.GridEX1.Find(frm.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, RowID_)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Allows saving only when the page is not referenced in ChequePayH; otherwise it shows a
    ''' message that the page has been used and cannot be edited. No field values are checked.
    ''' </summary>
    Private Function Validating_() As Boolean
        Dim _PAGE As New SR_DatabaseLayer.Salesroom.ChequeBookPage()
        If _PAGE.IsExist_In_ChequePayH(RowID_) Then
            AmirLibrary.Msg.Err("این برگه چک استفاده شده،امکان ویرایش آن وجود ندارد", "خطا")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Opens its own connection and transaction, binds ChequeBookPage to them and passes only
    ''' RowID_ and the void flag, so serial text is not written. It commits when Update_ returns
    ''' True; otherwise it rolls back and shows the last error. An exception is logged and shown and
    ''' OK stays False. The connection is closed and disposed in every case.
    ''' </summary>
    Private Function UPDATE_() As Boolean
        Dim OK As Boolean = False
        Dim cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim trn As SqlClient.SqlTransaction
        Try
            cn.Open()
            trn = cn.BeginTransaction()
            Dim _Page As New SR_DatabaseLayer.Salesroom.ChequeBookPage(trn, cn)
            If _Page.Update_(RowID_, chkIsVoid.Checked) Then
                trn.Commit()
                OK = True
            Else
                trn.Rollback()
                ClsGeneral.MsgLastError()
                OK = False
            End If
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function UPDATE_()", Err.Description)
            AmirLibrary.Msg.Err(ex.Message, "خطا")
        Finally
            cn.Close()
            trn = Nothing
            cn.Dispose()
        End Try
        Return OK
    End Function

#End Region

#End Region

#Region " Form & Setting "

    ''' <summary>
    ''' Reads the first returned row; if there are no rows, the controls keep their designer values.
    ''' </summary>
    Private Sub SHOW_INFO_()
        Try
            Dim _DoEvents As Boolean = False
            Dim _ChequePage As New SR_DatabaseLayer.Salesroom.ChequeBookPage()
            Dim dt As New DataTable
            dt = _ChequePage.Select_By_RowID(RowID_)
            If dt.Rows.Count > 0 Then
                txtPageSerial.Text = AmirValidation.Validating.GetStringValue(dt.Rows(0)("PageSerial"))
                chkIsVoid.Checked = GetBooleanValue(dt.Rows(0)("IsVoid"))
            End If
            dt.Dispose()
            If _ChequePage.IsExist_In_ChequePayH(RowID_) Then
                lblAlarm.Text = "این برگه چک استفاده شده،امکان ویرایش آن وجود ندارد"
                lblAlarm.Visible = True
                ' The form grows by the label height plus 5 pixels to make room for the alarm; a
                ' 200 pixel form with a 20 pixel label becomes 225.
                Me.Height = Me.Height + lblAlarm.Height + 5
                btnSaveAndClose.Enabled = False
            End If
            _ChequePage = Nothing
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub

    Private Sub FormLoadEvents()
        Try

            '------------------------------------------------- Prepare The Visual Settings
            txtPageSerial.MaxLength = 100

            Select Case FormMode_
                Case Enums.FrmNewEditModes.None

                Case Enums.FrmNewEditModes.Edit
                    Me.Text = "ویرایش برگه چک"
                    chkIsVoid.Visible = True
                    SHOW_INFO_()

                Case Enums.FrmNewEditModes.View
                    Me.Text = "مشاهده برگه چک"
                    btnSaveAndClose.Enabled = False
                    chkIsVoid.Visible = True
                    SHOW_INFO_()
            End Select

            SetFormModeProperties()

            ' Set after SHOW_INFO_ may have grown the height, so the user cannot shrink the form
            ' below the size that includes the alarm.
            Me.MinimumSize = Me.Size

            SetUserAccess()

            LoadSettings()

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    Private Sub SetFormModeProperties()
        Try
            Select Case FormMode_
                Case Enums.FrmNewEditModes.None

                Case Enums.FrmNewEditModes.View

                    txtPageSerial.ReadOnly = True
                    txtPageSerial.BackColor = System.Drawing.SystemColors.Info
                    txtPageSerial.TabStop = False

                    chkIsVoid.Enabled = False

                    btnSaveAndClose.Visible = False
                    ' With Save hidden in View mode, Exit takes its place so no gap is left.
                    btnExit.Location = btnSaveAndClose.Location
            End Select

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetFormModeProperties()", Err.Description)
        End Try
    End Sub

    Private Sub CLEAR_DATA_()
        ' Only the serial is reset; the void checkbox keeps its state.
        txtPageSerial.Text = ""
        txtPageSerial.Focus()
    End Sub

    Private Sub LoadSettings()
        Try

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
#End Region

#Region " Constructors & Factories "

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent so the product images replace the designer defaults, not
        ' the other way round.
        LoadProductSettings()
    End Sub
    Public Sub LoadProductSettings()
        Try
            ' Only the Melvetia product changes the icon and button images; the other cases keep
            ' the designer images.
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.GozideGar

                Case Enums.ProductName.Gozideh

                Case Enums.ProductName.Melvetia
                    Me.Icon = My.Resources.MelvetiaSkin_BankAccount
                    Me.btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    Me.btnExit.Image = My.Resources.MelvetiaSkin_Exit3

            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
#End Region

End Class
