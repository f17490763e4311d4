' Runs a small dialog that adds, edits or displays one person category, made of a name, a
' description and an active flag. Callers set FormMode_, RowID_ and optionally CalledForm_, and
' then Load configures the layout for that mode and, when editing or viewing, fills the fields
' from the row. Saving goes through SaveData, which validates, runs INSERT_ or UPDATE_ inside its
' own transaction, and then either closes or clears the form. When the dialog was opened from a
' FrmSelectPersonCategory that is still visible, SaveData also refreshes that form's grid. Every
' handler logs failures through ErrorLog under ClassFullName_ instead of letting them propagate.
Imports SR_Common
Imports SR_DatabaseLayer
Imports AmirLibrary
Imports System.Data.SqlClient

Public Class FrmNewPersonCategory
    ''' <summary>
    ''' Prefix for every ErrorLog entry; each catch block appends the failing member's signature to
    ''' it.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewPersonCategory\"
    ''' <summary>
    ''' Read only in Load and SaveData, so it must be set before the form is shown.
    ''' </summary>
    Public FormMode_ As Enums.FrmNewEditModes = Enums.FrmNewEditModes.Insert
    ''' <summary>
    ''' Key of the row being edited or viewed; it is also passed to the uniqueness check and used to
    ''' reselect the row in the caller's grid. It stays -1 in Insert mode unless a caller changes
    ''' it.
    ''' </summary>
    Public RowID_ As Long = -1
    ''' <summary>
    ''' Optional opener; only a FrmSelectPersonCategory gets refreshed after a save, and any other
    ''' form type is ignored.
    ''' </summary>
    Public CalledForm_ As Form = Nothing

#Region "Events"

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try

    End Sub

    Private Sub btnSaveAndNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndNew.Click
        Me.SaveData(False)

    End Sub

    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        Me.SaveData(True)

    End Sub
    Private Sub ThisForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Me.SaveSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' F2 and F3 go through PerformClick, so a disabled or hidden button raises no Click: F2 does
    ''' nothing in Update mode, and neither key saves in View mode.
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
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub


    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.FormLoadEvents()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try

    End Sub
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                Handles txtRowName.KeyDown, txtRowDesc.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Suppressing the key press stops the Enter key from reaching the text box, and
                ' the sent TAB moves focus to the next control in tab order instead.
                e.Handled = True
                e.SuppressKeyPress = True
                System.Windows.Forms.SendKeys.Send("{TAB}")
        End Select
    End Sub
#End Region

    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        ' Validation runs first and may rewrite the text boxes with cleaned values, so the insert
        ' or update stores the trimmed, de-spaced text.
        If Not Me.Validating_() Then Exit Sub

        Select Case FormMode_
            Case Enums.FrmNewEditModes.Insert
                If Not INSERT_() Then Exit Sub
            Case Enums.FrmNewEditModes.Update
                If Not UPDATE_() Then Exit Sub
        End Select

        ' Close does not stop this method, so the caller refresh below still runs after a
        ' Save-and-Close.
        If IsCloseAfterSave_ = True Then
            Me.Close()
        Else
            ' Clearing happens only on Save-and-New, which is enabled only in Insert mode, so
            ' RowID_ is still the Insert-mode value at that point.
            Me.CLEAR_DATA_()
        End If


        'Fill_Caller_Form
        If Not IsNothing(CalledForm_) Then
            If TypeOf CalledForm_ Is FrmSelectPersonCategory Then
                Dim FrmSelectPersonCategory_ As FrmSelectPersonCategory = CType(CalledForm_, FrmSelectPersonCategory)

                If FrmSelectPersonCategory_.Visible = True Then
                    FrmSelectPersonCategory_.Fill_Grid()
                    ' After an update, the edited row is located again by its RowID in the freshly
                    ' refilled grid so the user stays on it. New rows are not searched for,
                    ' because RowID_ holds no new key.
                    If FormMode_ = Enums.FrmNewEditModes.Update Then
                        FrmSelectPersonCategory_.GridEX1.Find(FrmSelectPersonCategory_.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, RowID_, -1, 1)
                    End If

                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Returns False on the first failed rule after focusing the offending box and showing an
    ''' error. The description may be empty; only the name is required and must be unique.
    ''' </summary>
    Private Function Validating_() As Boolean
        Dim PersonCategory_ As New SR_DatabaseLayer.Salesroom.PersonCategory

        'Text Strings
        txtRowName.Text = AmirValidation.Validating.GetRemoveExtraBlank(txtRowName.Text.Trim)
        txtRowDesc.Text = AmirValidation.Validating.GetRemoveExtraBlank(txtRowDesc.Text.Trim)
        'Row Name
        If txtRowName.Text.Trim = "" Then
            Msg.Err("نام طبقه بندی را وارد کنید", "خطا")
            txtRowName.Focus()
            Return False
        End If
        ' The name is checked together with Me.RowID_, which is -1 in Insert mode unless set by
        ' the caller.
        If PersonCategory_.IsUnique_RowName(txtRowName.Text.Trim, Me.RowID_) = False Then
            Msg.Err("نام طبقه بندی تکراری می باشد", "خطا")
            txtRowName.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns True only when Insert_ reports success and the commit runs. A False from Insert_
    ''' rolls back and shows the last error. An exception leaves Result_ False and is logged and
    ''' shown.
    ''' </summary>
    Private Function INSERT_() As Boolean
        Dim Result_ As Boolean = False

        Dim Cn_ As New SqlConnection(PublicVariables.CnString)
        Dim Tr_ As SqlTransaction
        Try
            Cn_.Open()
            ' The data-layer object receives this transaction and connection, so its insert joins
            ' the commit or rollback decided here.
            Tr_ = Cn_.BeginTransaction

            Dim PersonCategory_ As New SR_DatabaseLayer.Salesroom.PersonCategory(Tr_, Cn_)
            If PersonCategory_.Insert_(txtRowName.Text.Trim, txtRowDesc.Text.Trim) = True Then
                Tr_.Commit()
                Result_ = True

            Else
                Tr_.Rollback()
                ClsGeneral.MsgLastError()
                Result_ = False
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Function INSERT_() As Boolean", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            ' Runs on success and failure alike. If Open threw, Tr_ was never assigned and setting
            ' it to Nothing is harmless.
            Cn_.Close()
            Tr_ = Nothing
            Cn_.Dispose()
        End Try

        Return Result_
    End Function

    ''' <summary>
    ''' Same flow as INSERT_, but the row is chosen by RowID_ and the active flag is sent as well;
    ''' Insert_ takes no such flag because the checkbox is hidden in Insert mode.
    ''' </summary>
    Private Function UPDATE_() As Boolean
        Dim Result_ As Boolean = False

        Dim Cn_ As New SqlConnection(PublicVariables.CnString)
        Dim Tr_ As SqlTransaction
        Try
            Cn_.Open()
            Tr_ = Cn_.BeginTransaction

            Dim PersonCategory_ As New SR_DatabaseLayer.Salesroom.PersonCategory(Tr_, Cn_)
            If PersonCategory_.Update_(RowID_, txtRowName.Text.Trim, txtRowDesc.Text.Trim, chkIsActive.Checked) = True Then
                Tr_.Commit()
                Result_ = True

            Else
                Tr_.Rollback()
                ClsGeneral.MsgLastError()
                Result_ = False
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Function UPDATE_() As Boolean", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            Cn_.Close()
            Tr_ = Nothing
            Cn_.Dispose()
        End Try

        Return Result_
    End Function

    ''' <summary>
    ''' Called as Show_Info_ from FormLoadEvents, which reaches this method because Visual Basic
    ''' names are case-insensitive. If no row matches RowID_, the fields keep their empty designer
    ''' values; a null column falls back to "" or False.
    ''' </summary>
    Private Sub SHOW_INFO_()
        Try
            Dim PersonCategory_ As New SR_DatabaseLayer.Salesroom.PersonCategory
            Dim Dt_ As New DataTable
            Dt_ = PersonCategory_.Select_By_RowID(Me.RowID_)

            If Dt_.Rows.Count > 0 Then
                txtRowName.Text = AmirValidation.Validating.GetStringValue(Dt_.Rows(0)("RowName"), "")
                txtRowDesc.Text = AmirValidation.Validating.GetStringValue(Dt_.Rows(0)("RowDesc"), "")
                chkIsActive.Checked = AmirValidation.Validating.GetBooleanValue(Dt_.Rows(0)("IsActive"), False)
            End If

            Dt_.Dispose()
            PersonCategory_ = Nothing
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub


    Private Sub FormLoadEvents()
        Try
            ' These limits apply in every mode, and they also cap what a user can type before
            ' validation.
            txtRowName.MaxLength = 100
            txtRowDesc.MaxLength = 500

            Select Case FormMode_
                Case Enums.FrmNewEditModes.Insert
                    Me.Text = "افزودن طبقه بندی اشخاص"
                    chkIsActive.Visible = False
                    Set_AutoComplete_Sourse()

                Case Enums.FrmNewEditModes.Update
                    Me.Text = "ویرایش طبقه بندی اشخاص"
                    btnSaveAndNew.Enabled = False
                    chkIsActive.Visible = True

                    ' In Update mode the fields are filled before autocomplete is attached, and
                    ' View mode gets no autocomplete since its boxes become read-only.
                    Show_Info_()
                    Set_AutoComplete_Sourse()

                Case Enums.FrmNewEditModes.View
                    Me.Text = "مشاهده طبقه بندی اشخاص"
                    btnSaveAndClose.Enabled = False
                    btnSaveAndNew.Enabled = False
                    chkIsActive.Visible = True

                    Show_Info_()

            End Select

            ' Runs after the mode switch above, so View mode's read-only styling and button moves
            ' overwrite nothing set there.
            SetFormModeProperties()
            ' Captured after mode-specific layout, so the current size becomes the smallest size
            ' allowed.
            Me.MinimumSize = Me.Size
            SetUserAccess()
            LoadSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub FormLoadEvents()", Err.Description)
        End Try

    End Sub

    Private Sub SetFormModeProperties()
        Try
            Select Case FormMode_
                Case Enums.FrmNewEditModes.View
                    txtRowDesc.ReadOnly = True
                    txtRowName.ReadOnly = True

                    txtRowDesc.BackColor = System.Drawing.SystemColors.Info
                    txtRowName.BackColor = System.Drawing.SystemColors.Info

                    txtRowDesc.TabStop = False
                    txtRowName.TabStop = False
                    chkIsActive.Enabled = False


                    btnSaveAndNew.Visible = False
                    btnSaveAndClose.Visible = False
                    ' With both save buttons hidden, Exit takes the first button slot so no gap is
                    ' left.
                    btnExit.Location = btnSaveAndNew.Location

            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub SetFormModeProperties()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The active checkbox is not reset here; it is hidden in Insert mode, the only mode that
    ''' clears.
    ''' </summary>
    Private Sub CLEAR_DATA_()
        txtRowName.Text = ""
        txtRowDesc.Text = ""

        txtRowName.Focus()

    End Sub

#Region "-- AutoComplete --"

    Private Sub Set_AutoComplete_Sourse()
        Try
            ' When the application setting turns autocomplete off, the text box keeps its designer
            ' defaults.
            If SR_Common.PublicVariables.AppSettings_.IsAutoCompleteActive = False Then Exit Sub
            Dim AutoComplete_ As New DataTable
            AutoComplete_ = Salesroom.Functions.Get_AutoComplete("RowDesc", "PersonCategory", "")

            Dim coll As New AutoCompleteStringCollection()
            Dim i As Integer
            ' Only the first column of each returned row is used; an empty table yields an empty
            ' suggestion list.
            For i = 0 To AutoComplete_.Rows.Count - 1
                coll.Add(AutoComplete_.Rows(i).Item(0).ToString)
            Next

            With txtRowDesc
                .AutoCompleteSource = AutoCompleteSource.CustomSource
                .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                ' Suggestions apply to the description box only, and the name box gets none.
                .AutoCompleteCustomSource = coll
            End With

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Sub Set_AutoComplete_Sourse()", Err.Description)
        End Try
    End Sub

#End Region

#Region "Form Settings"

    Private Sub LoadSettings()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' No mode-dependent work happens here; FormMode_, RowID_ and CalledForm_ are assigned by
    ''' callers after construction and read from Load onward.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()
    End Sub


    ''' <summary>
    ''' This runs in the constructor after InitializeComponent, so it replaces the designer icon and
    ''' images. Only MelvetiaSkin changes anything.
    ''' </summary>
    Sub LoadProductSettings()
        Try
            ' Any product value other than MelvetiaSkin leaves the designer images in place.
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.SalesRoom
                Case Enums.ProductName.HotelObnenix
                Case Enums.ProductName.MelvetiaSkin
                    Me.Icon = My.Resources.MelvetiaSkin_Person

                    btnSaveAndNew.Image = My.Resources.MelvetiaSkin_Save1
                    btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1

                    btnExit.Image = My.Resources.MelvetiaSkin_Exit3

            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + "Sub LoadProductSettings()", Err.Description)
        End Try

    End Sub
End Class
