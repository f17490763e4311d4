' A dialog that creates, edits or shows one GoodNumPad row, which links a good to a shortcut key
' within the category in GoodNumPadCategory_ID_ and carries a free-text description. The caller
' sets FormMode_, RowID_, GoodNumPadCategory_ID_ and optionally CalledForm_ before the form loads,
' because loading reads all of them. On load, both picker filters are set, the window is adapted
' to the mode and, in Update and View, the existing row is read. Saving runs validation, then an
' insert or update inside its own transaction, then closes or clears the form and refreshes the
' calling selection grid. Most handlers catch errors, store Err.Description in
' PublicVariables.LastErrorDesc_ and write a log entry.
Imports SR_Common

Public Class FrmNewGoodNumPad

#Region " Constructors "

    ''' <summary>
    ''' LoadProductSettings runs after InitializeComponent because it replaces images on the
    ''' designer-created buttons.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()
    End Sub

#End Region

#Region " Public Parameters "

    ''' <summary>
    ''' Prefix placed before each member signature in error-log entries, so a log line shows which
    ''' handler failed.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewGoodNumPad\"

    ''' <summary>
    ''' Chooses the window title, which controls are locked, and whether SaveData inserts or
    ''' updates. It is read in the Load event, so the caller must set it before showing the form.
    ''' </summary>
    Public FormMode_ As SR_Common.Enums.FrmNewEditModes = SR_Common.Enums.FrmNewEditModes.Insert

    ''' <summary>
    ''' Key of the row being edited or viewed. The default of -1 means no existing row, which also
    ''' makes the "RowID &lt;&gt; -1" exclusions in the picker filters and uniqueness checks match
    ''' every row.
    ''' </summary>
    Public RowID_ As Long = -1

    ''' <summary>
    ''' Used only when it is a visible FrmSelectGoodNumPad; its grid is refreshed after each
    ''' successful save.
    ''' </summary>
    Public CalledForm_ As System.Windows.Forms.Form = Nothing

    ''' <summary>
    ''' Scopes the key-uniqueness check, the key picker filter and the inserted row. It defaults to
    ''' 0 if the caller never sets it.
    ''' </summary>
    Public GoodNumPadCategory_ID_ As Long

#End Region

#Region " Form Events "

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try

            Me.Close()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub

    Private Sub btnSaveAndNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndNew.Click
        SaveData(False)
    End Sub

    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        SaveData(True)
    End Sub

    Private Sub ThisForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Call SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Escape, F2 and F3 go through PerformClick rather than calling SaveData directly. This makes
    ''' them respect the disabled or hidden state of the buttons that FormLoadEvents and
    ''' SetFormModeProperties set per mode.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            Select Case e.KeyCode
                Case Windows.Forms.Keys.Escape
                    btnExit.PerformClick()
                    Return

                Case Windows.Forms.Keys.F2
                    btnSaveAndNew.PerformClick()
                    Return

                Case Windows.Forms.Keys.F3
                    btnSaveAndClose.PerformClick()
                    Return

            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

#End Region

#Region " Private "


    ''' <summary>
    ''' Enter in the description box acts like Tab. Suppressing the key press stops the Enter from
    ''' reaching the textbox before focus moves to the next control.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRowDesc.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub

    ''' <summary>
    ''' Order matters: nothing is written unless validation passes, and a failed insert or update
    ''' returns early, so the form stays open with its input intact. In View mode neither case
    ''' matches, so nothing is written.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        If Not Validating_() Then
            Return
        End If

        Select Case FormMode_
            Case SR_Common.Enums.FrmNewEditModes.Insert
                If Not INSERT_() Then Return

            Case SR_Common.Enums.FrmNewEditModes.Update
                If Not UPDATE_() Then Return
        End Select

        If IsCloseAfterSave_ Then
            Me.Close()
        Else
            CLEAR_DATA_()
        End If

        ' The caller's grid is refreshed even after Me.Close, because this code keeps running
        ' after the form closes.
        If Not IsNothing(CalledForm_) Then
            If TypeOf CalledForm_ Is FrmSelectGoodNumPad Then
                Dim frm As FrmSelectGoodNumPad = CType(CalledForm_, FrmSelectGoodNumPad)
                If frm.Visible = True Then
                    frm.Fill_Grid()
                    If FormMode_ = SR_Common.Enums.FrmNewEditModes.Update Then
                        ' Reselects the edited row by RowID. Only Update mode does this, because
                        ' INSERT_ never learns the new row's key and RowID_ stays -1.
                        frm.GridEX1.Find(frm.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, RowID_, -1, 1)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each check stops at the first failure, shows an error, focuses the offending picker and
    ''' returns False. A ReturnId of -1 means nothing was picked.
    ''' </summary>
    Private Function Validating_() As Boolean

        Dim DBO As New SR_DatabaseLayer.Salesroom.GoodNumPad
        ' The trimmed text is passed through GetRemoveExtraBlank and written back into the box, so
        ' the saved value is exactly what the user sees.
        txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetRemoveExtraBlank(txtRowDesc.Text.Trim)

        If ucfGood.ReturnId = -1 Then
            Call AmirLibrary.Msg.Err("کالا را انتخاب کنید", "خطا")
            ucfGood.Focus()
            Return False
        End If
        If ucfFix_NumPad.ReturnId = -1 Then
            Call AmirLibrary.Msg.Err("کلید میانبر را انتخاب کنید", "خطا")
            ucfFix_NumPad.Focus()
            Return False
        End If

        ' Passing RowID_ excludes the row being edited. For example, editing row 7, which already
        ' holds good 12, still passes for good 12.
        If DBO.IsUnique_Good_ID(CLng(ucfGood.ReturnId), RowID_) = False Then
            Call AmirLibrary.Msg.Err("این کالا هم اکنون دارای کلید میانبر می باشد", "خطا")
            ucfGood.Focus()
            Return False
        End If

        ' Key uniqueness within the category is checked only on insert, because in Update mode the
        ' key picker is locked and UPDATE_ does not change the key.
        If FormMode_ = SR_Common.Enums.FrmNewEditModes.Insert Then
            If DBO.IsUnique_Fix_NumPad_ID(CInt(ucfFix_NumPad.ReturnId), GoodNumPadCategory_ID_, RowID_) = False Then
                Call AmirLibrary.Msg.Err("اطلاعات تکراری می باشد", "خطا")
                ucfFix_NumPad.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns True only when Insert_ reports success and the transaction commits. A False from
    ''' Insert_ rolls back and shows the last error, and an exception is logged and shown, leaving
    ''' Result_ False.
    ''' </summary>
    Private Function INSERT_() As Boolean
        Dim Result_ As Boolean = False
        Dim Res = True
        Dim cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim MyTrans_ As SqlClient.SqlTransaction
        Try
            cn.Open()
            ' The data-layer object is built on this connection and transaction, so its insert
            ' commits or rolls back as one unit here.
            MyTrans_ = cn.BeginTransaction

            Dim DBO As New SR_DatabaseLayer.Salesroom.GoodNumPad(MyTrans_, cn)

            If DBO.Insert_(CLng(ucfGood.ReturnId), GoodNumPadCategory_ID_, CInt(ucfFix_NumPad.ReturnId), txtRowDesc.Text) = False Then
                Res = False
            End If

            If Res = True Then
                MyTrans_.Commit()
                Result_ = True
            Else
                MyTrans_.Rollback()
                Call ClsGeneral.MsgLastError()
                Result_ = False
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function INSERT_() As Boolean", Err.Description)
            Call ClsGeneral.MsgLastError()
        Finally
            cn.Close()
            MyTrans_ = Nothing
            cn = Nothing
        End Try
        Return Result_
    End Function

    ''' <summary>
    ''' Same transaction pattern as INSERT_, but only the description is sent, because the good and
    ''' key pickers are locked in Update mode.
    ''' </summary>
    Private Function UPDATE_() As Boolean
        Dim Result_ As Boolean = False
        Dim Res = True
        Dim cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim MyTrans_ As SqlClient.SqlTransaction
        Try
            cn.Open()
            MyTrans_ = cn.BeginTransaction

            Dim DBO As New SR_DatabaseLayer.Salesroom.GoodNumPad(MyTrans_, cn)

            If DBO.Update_(RowID_, txtRowDesc.Text) = False Then
                Res = False
            End If

            If Res = True Then
                MyTrans_.Commit()
                Result_ = True
            Else
                MyTrans_.Rollback()
                Call ClsGeneral.MsgLastError()
                Result_ = False
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function UPDATE_() As Boolean", Err.Description)
            Call ClsGeneral.MsgLastError()
        Finally
            cn.Close()
            MyTrans_ = Nothing
            cn = Nothing
        End Try
        Return Result_
    End Function

#End Region

#Region " Privaite Methods "

    ''' <summary>
    ''' Fills the controls from the row with key RowID_. If no row is found, the controls keep their
    ''' current values. Null columns fall back to "" for the text and -1 for the IDs, the same
    ''' "nothing picked" value Validating_ rejects.
    ''' </summary>
    Private Sub SHOW_INFO_()
        Try
            Dim DBO As New SR_DatabaseLayer.Salesroom.GoodNumPad
            Dim DT As New Data.DataTable
            DT = DBO.Select_By_RowID(RowID_)
            If DT.Rows.Count > 0 Then
                txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(DT.Rows(0)("RowDesc"), "")
                ucfGood.ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(DT.Rows(0)("Good_ID"), -1)
                ucfFix_NumPad.ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(DT.Rows(0)("Fix_NumPad_ID"), -1)
            End If
            DT = Nothing
            DBO = Nothing
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Picker filters are set first, then the mode-specific title, locks and data load, then
    ''' View-only read-only styling. The minimum size is fixed after these layout changes.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try
            txtRowDesc.MaxLength = 500

            Call Set_ucf_Properties()

            Select Case FormMode_
                Case SR_Common.Enums.FrmNewEditModes.Insert
                    Me.Text = "ارتباط کالا با کلیدهای صفحه کلید - افزودن کلید میانبر برای کالا"
                    Call Set_AutoComplete_Sourse()

                Case SR_Common.Enums.FrmNewEditModes.Update
                    Me.Text = "ارتباط کالا با کلیدهای صفحه کلید - ویرایش کلید میانبر کالا"
                    ' Update locks both pickers so the existing good and key pairing cannot
                    ' change. It also disables Save-and-New, so F2 does nothing.
                    btnSaveAndNew.Enabled = False
                    ucfFix_NumPad.ButtonEnabled = False
                    ucfGood.ButtonEnabled = False
                    SHOW_INFO_()
                    Call Set_AutoComplete_Sourse()

                Case SR_Common.Enums.FrmNewEditModes.View
                    Me.Text = "ارتباط کالا با کلیدهای صفحه کلید - مشاهده کلید میانبر کالا"
                    btnSaveAndClose.Enabled = False
                    btnSaveAndNew.Enabled = False
                    ucfGood.ButtonEnabled = False
                    ucfFix_NumPad.Enabled = False
                    SHOW_INFO_()

            End Select

            Call SetFormModeProperties()

            ' Fixes the size reached at load as the smallest the window may be resized to.
            Me.MinimumSize = Me.Size

            Call SetUserAccess()
            Call LoadSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Only View mode has extra styling: the description becomes read-only and skips tab stops, and
    ''' both save buttons are hidden.
    ''' </summary>
    Private Sub SetFormModeProperties()
        Try
            Select Case FormMode_
                Case SR_Common.Enums.FrmNewEditModes.View
                    txtRowDesc.ReadOnly = True
                    txtRowDesc.BackColor = System.Drawing.SystemColors.Info
                    txtRowDesc.TabStop = False

                    ucfGood.ButtonEnabled = False
                    ucfFix_NumPad.ButtonEnabled = False

                    btnSaveAndNew.Visible = False
                    btnSaveAndClose.Visible = False

                    ' Moves Exit into the slot of the hidden Save-and-New button so no gap is
                    ' left.
                    btnExit.Location = btnSaveAndNew.Location
            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetFormModeProperties()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Each filter starts with "(1=1)" so every later condition can begin with AND. The filters
    ''' decide which goods and keys each picker offers.
    ''' </summary>
    Private Sub Set_ucf_Properties()
        Try
            With ucfGood
                .ConnectionString = PublicVariables.CnString
                Dim strWhere_ As String = "(1=1)"
                strWhere_ &= "AND (Fix_GoodType_ID = 1)" & vbCrLf
                ' Hides goods already linked by any other row. Excluding RowID_ keeps the current
                ' row's own good listable when editing.
                strWhere_ &= "AND (RowID NOT IN(SELECT Good_ID FROM GoodNumPad WHERE (RowID <> " & RowID_ & ")))" & vbCrLf
                Select Case FormMode_
                    Case SR_Common.Enums.FrmNewEditModes.Insert
                        ' Only inserts are limited to active goods, so an existing row whose good
                        ' has since been deactivated still shows it.
                        strWhere_ &= "AND (IsActive = 1)" & vbCrLf
                    Case SR_Common.Enums.FrmNewEditModes.Update
                    Case SR_Common.Enums.FrmNewEditModes.View
                End Select
                .WhereClause = strWhere_
            End With

            With ucfFix_NumPad
                .ConnectionString = PublicVariables.CnString
                Dim strWhere_ As String = "(1=1)"
                ' Hides keys already used by other rows in the same category. The same key stays
                ' available in other categories.
                strWhere_ &= "AND (RowID NOT IN(SELECT Fix_NumPad_ID FROM GoodNumPad WHERE (GoodNumPadCategory_ID = " & GoodNumPadCategory_ID_ & ") AND (RowID <> " & RowID_ & ") ))" & vbCrLf

                Select Case FormMode_
                    Case SR_Common.Enums.FrmNewEditModes.Insert

                    Case SR_Common.Enums.FrmNewEditModes.Update

                    Case SR_Common.Enums.FrmNewEditModes.View

                End Select
                .WhereClause = strWhere_
            End With

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Resets for the next entry after Save-and-New. The -1 IDs match the "nothing picked" check in
    ''' Validating_, and RowID_ is left unchanged.
    ''' </summary>
    Private Sub CLEAR_DATA_()
        ucfGood.ID = -1
        ucfFix_NumPad.ID = -1
        txtRowDesc.Text = ""
        ucfGood.Focus()
    End Sub

    ''' <summary>
    ''' Runs only when the application setting is on. It offers the first column of each row
    ''' returned by Get_AutoComplete for RowDesc of GoodNumPad as suggest-and-append choices. View
    ''' mode does not call it.
    ''' </summary>
    Private Sub Set_AutoComplete_Sourse()
        Try
            If PublicVariables.AppSettings_.IsAutoCompleteActive = True Then
                Dim DT As New Data.DataTable
                DT = SR_DatabaseLayer.Salesroom.Functions.Get_AutoComplete("RowDesc", "GoodNumPad", "")

                Dim AutoVendorNameCollection As New AutoCompleteStringCollection()
                Dim i As Integer
                ' With an empty result the loop does not run, and the textbox gets an empty custom
                ' source.
                For i = 0 To DT.Rows.Count - 1
                    AutoVendorNameCollection.Add(DT.Rows(i).Item(0).ToString())
                Next i

                With txtRowDesc
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = AutoVendorNameCollection
                End With
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_AutoComplete_Sourse()", Err.Description)
        End Try
    End Sub

#End Region

#Region " Settings "

    Private Sub LoadSettings()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Only MelvetiaSkin changes anything here, swapping in its save and exit images. Every other
    ''' product keeps the designer images.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.ajina

                Case SR_Common.Enums.ProductName.Melvetia

                Case SR_Common.Enums.ProductName.Samane

                Case SR_Common.Enums.ProductName.Tola

                Case SR_Common.Enums.ProductName.CafeGame

                Case SR_Common.Enums.ProductName.None
                Case SR_Common.Enums.ProductName.MelvetiaSkin
                    btnSaveAndNew.Image = My.Resources.MelvetiaSkin_Save1
                    btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    btnExit.Image = My.Resources.MelvetiaSkin_Exit3
            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

#End Region


End Class
