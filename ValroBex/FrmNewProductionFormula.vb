' Dialog for adding, editing or viewing one production formula component: a product good held in
' Good_ID_, a consumed good chosen in ucfGood, a consume value and a description. Loading runs
' FormLoadEvents, which filters the picker, fills the fields through SHOW_INFO_ in edit and view
' modes, and locks the controls in view mode. Saving runs SaveData, then Validating_, then INSERT_
' or UPDATE_, each inside its own SQL transaction; the form then closes or clears, and a calling
' FrmSelectProductionFormula grid is refreshed. The caller sets FormMode_ and RowID_, and in new
' mode also Good_ID, before the form loads, because nothing here assigns the product in new mode
' and Validating_ rejects a negative Good_ID_.
Option Explicit On
Option Strict Off

Imports SR_Common
Imports SR_Common.ErrorLog
Imports SR_DatabaseLayer.Salesroom
Imports AmirLibrary.Msg
Imports AmirLibrary.AmirValidation
Imports MelriRia
Imports AmirLibrary.General
Imports AmirLibrary.DateOperation

Public Class FrmNewProductionFormula
    ''' <summary>
    ''' Prefix for the location text passed to WriteLog, so each log entry names this form and the
    ''' failing member.
    ''' </summary>
    Const ClassFullName_ As String = "ValroBex\Public Class FrmNewProductionFormula\"

    ''' <summary>
    ''' Read at load, to choose the title, the locked controls and the picker filter, and again in
    ''' SaveData, to choose insert or update.
    ''' </summary>
    Public FormMode_ As SR_Common.Enums.FrmNewEditModes = Enums.FrmNewEditModes.NewMode
    ''' <summary>
    ''' -1 means no stored row. SHOW_INFO_ and UPDATE_ use it to find the row, Validating_ passes it
    ''' to the uniqueness check, and SaveData uses it to select the row again in the parent grid.
    ''' </summary>
    Public RowID_ As Int64 = -1
    ''' <summary>
    ''' After a save the parent is refreshed only when it is a FrmSelectProductionFormula that is
    ''' still visible.
    ''' </summary>
    Public CalledForm_ As Form = Nothing
    ''' <summary>
    ''' Filled by the Good_ID setter. If the product lookup returns no row it keeps its earlier
    ''' value, and that value is used for the measure unit lookup.
    ''' </summary>
    Private Main_MeasureUnit_ID_ As Int64 = -1
    ''' <summary>
    ''' The product good this component belongs to; -1 fails validation.
    ''' </summary>
    Private Good_ID_ As Int64 = -1

    ''' <summary>
    ''' The setter does more than store the value. It clears the three product boxes and then fills
    ''' them from two lookups: the good gives its code, name and main measure unit id, and that id
    ''' gives the unit name.
    ''' </summary>
    Public Property Good_ID() As Int64
        Get
            Return Good_ID_
        End Get
        Set(ByVal value As Int64)
            Good_ID_ = value

            txtRowCode_Good.Text = ""
            txtRowName_Good.Text = ""
            txtMain_MeasureUnit_ID_N_Product.Text = ""

            Dim dt As DataTable
            Dim g As New Good
            dt = g.Select_By_RowID(Good_ID_)
            If dt.Rows.Count > 0 Then
                txtRowCode_Good.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt.Rows(0).Item("RowCode"))
                txtRowName_Good.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt.Rows(0).Item("RowName"))
                Main_MeasureUnit_ID_ = AmirLibrary.AmirValidation.Validating.GetStringValue(dt.Rows(0).Item("Main_MeasureUnit_ID"))
            End If
            dt.Dispose()
            g = Nothing

            Dim dt_M_N_U As DataTable
            Dim mnu As New MeasureUnit
            ' Uses Main_MeasureUnit_ID_ as the product lookup left it, so if that lookup found
            ' nothing the unit shown belongs to the previous value.
            dt_M_N_U = mnu.Select_By_RowID(Main_MeasureUnit_ID_)
            If dt_M_N_U.Rows.Count > 0 Then
                txtMain_MeasureUnit_ID_N_Product.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt_M_N_U.Rows(0).Item("RowName"))
            End If
            dt_M_N_U.Dispose()
            mnu = Nothing
        End Set
    End Property

#Region " Events "

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try

            ' Closing raises FormClosing, which runs SaveSettings.
            Me.Close()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Saves and then clears the entry fields for another component of the same product.
    ''' </summary>
    Private Sub btnSaveAndNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndNew.Click
        SaveData(False)
    End Sub

    ''' <summary>
    ''' Saves and then closes the form.
    ''' </summary>
    Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        SaveData(True)
    End Sub

    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            SaveSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            ' The shortcuts call PerformClick on the buttons, so the same handlers run as for a
            ' mouse click: Esc exits, F2 saves and starts a new entry, F3 saves and closes.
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
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            FormLoadEvents()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Enter acts like Tab in these boxes. Handled and SuppressKeyPress keep the Enter key from
    ''' reaching the textbox itself before SendKeys moves the focus on.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtConsumeValue.KeyDown, txtRowDesc.KeyDown, txtRowName_Good.KeyDown, txtRowCode_Good.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub

    ''' <summary>
    ''' Shows the main measure unit of the chosen consumed good. The box is cleared before the Try,
    ''' so an exception, which the empty Catch ignores, leaves it blank rather than showing the
    ''' previous good's unit.
    ''' </summary>
    Private Sub ucfGood_selectedID_Changed() Handles ucfGood.selectedID_Changed
        txtMainMasureUnit_ID_N_Primary.Text = ""
        Try
            Dim dt As DataTable
            Dim Good As New Good
            dt = Good.Select_By_RowID(ucfGood.ReturnId)

            Dim Main_MeasureUnit_ID As Int64 = -1

            If dt.Rows.Count > 0 Then
                ' A missing or non-numeric unit id becomes -1 through the default argument.
                Main_MeasureUnit_ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(dt.Rows(0).Item("Main_MeasureUnit_ID"), -1)
            End If
            dt.Dispose()
            Good = Nothing
            Dim dt_M_N_U As DataTable
            Dim mnu As New MeasureUnit
            dt_M_N_U = mnu.Select_By_RowID(Main_MeasureUnit_ID)
            If dt_M_N_U.Rows.Count > 0 Then
                txtMainMasureUnit_ID_N_Primary.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt_M_N_U.Rows(0).Item("RowName"))
            End If
            dt_M_N_U.Dispose()
            mnu = Nothing
        Catch
        Finally

        End Try

    End Sub

#End Region

#Region " Methods Privates "

    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)

        ' Nothing is written unless every check passes.
        If Not Validating_() Then Exit Sub

        ' Only new and edit modes write to the database; any other mode goes straight on to
        ' closing or clearing.
        Select Case FormMode_
            Case Enums.FrmNewEditModes.NewMode
                If Not INSERT_() Then Exit Sub
            Case Enums.FrmNewEditModes.EditMode
                If Not UPDATE_() Then Exit Sub
        End Select

        If IsCloseAfterSave_ Then
            Me.Close()
        Else
            CLEAR_DATA_()
        End If


        'Refresh the parent form
        If Not IsNothing(CalledForm_) Then
            ' This runs after Close or CLEAR_DATA_, and the form's fields are still readable.
            ' Fill_Grid reloads the list before the edited row is searched for.
            If TypeOf CalledForm_ Is FrmSelectProductionFormula Then
                Dim frm As FrmSelectProductionFormula = CType(CalledForm_, FrmSelectProductionFormula)
                If frm.Visible Then
                    frm.Fill_Grid()
                    If FormMode_ = Enums.FrmNewEditModes.EditMode Then
                        ' Moves the grid's current row to the RowID column value equal to RowID_.
                        ' This happens only in edit mode, because an inserted row's id is not
                        ' known here.
                        frm.GridEX1.Find(frm.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, RowID_, -1, 1)
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Checks run in order, and the first failure shows a message, focuses the related control and
    ''' returns False. The pf instance is used only for the uniqueness check at the end.
    ''' </summary>
    Private Function Validating_() As Boolean
        Dim pf As New ProductionFormula

        ' The trimmed text is written back to the box, so the numeric checks and the later insert
        ' or update all use the same trimmed value.
        txtConsumeValue.Text = txtConsumeValue.Text.Trim

        If Good_ID_ < 0 Then
            Err("محصولی انتخاب نشده است", "خطا")
            txtRowCode_Good.Focus()
            Return False
        End If

        ' -1 from the picker means no consumed good is chosen.
        If ucfGood.ReturnId = -1 Then
            Err("کالای مصرفی را مشخص نمائید", "خطا")
            ucfGood.Focus()
            Return False
        End If

        ' IsNumeric runs first so that CDec below cannot throw on text such as "abc".
        If Not IsNumeric(txtConsumeValue.Text) Then
            Err("مقدار مصرف صحیح نمی باشد", "خطا")
            txtConsumeValue.Focus()
            Return False
        End If

        ' Zero and negatives are rejected. For example "0" and "-2" fail, while "1.5" passes.
        If CDec(txtConsumeValue.Text) <= 0 Then
            Err("مقدار مصرف صحیح نمی باشد", "خطا")
            txtConsumeValue.Focus()
            Return False
        End If

        ' Checks the product and consumed good pair. It is passed RowID_, which is -1 in new mode
        ' and the edited row's id in edit mode. False shows the duplicate-component message.
        If Not pf.IsUnique_Primary_Good_ID(Good_ID_, ucfGood.ReturnId, RowID_) Then
            Err("این کالای مصرفی در اجزاء فرمول موجود است", "خطای اطلاعات تکراری")
            ucfGood.Focus()
            Return False
        End If


        Return True
    End Function

    ''' <summary>
    ''' Opens its own connection and transaction and binds a ProductionFormula to both, so the
    ''' insert runs inside the transaction. It returns True only after a commit. On failure or
    ''' exception it reports the error and returns False, and SaveData then stops without closing or
    ''' clearing.
    ''' </summary>
    Private Function INSERT_() As Boolean
        Dim _RetVal As Boolean = False

        Dim IsOk As Boolean = True
        Dim Cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim Tr As SqlClient.SqlTransaction

        Try
            Cn.Open()
            Tr = Cn.BeginTransaction

            Dim pf As New ProductionFormula(Tr, Cn)

            ' Assigning Nothing to a Boolean sets it to False, so a failed Insert_ leads to the
            ' rollback branch.
            If Not pf.Insert_( _
                            Good_ID_ _
                            , ucfGood.ReturnId _
                            , txtConsumeValue.Text _
                            , txtRowDesc.Text _
                            ) Then IsOk = Nothing

            If IsOk Then
                Tr.Commit()
                _RetVal = True
            Else
                Tr.Rollback()
                ClsGeneral.MsgLastError()
                _RetVal = False
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function INSERT_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            ' Runs on success and on exception. Closing a SqlConnection rolls back any transaction
            ' that has not been committed.
            Cn.Close()
            Tr = Nothing
            Cn.Dispose()
        End Try

        Return _RetVal

    End Function

    ''' <summary>
    ''' Same transaction pattern as INSERT_, but only the consume value and description are changed
    ''' for row RowID_. The product and consumed good stay fixed, which matches the picker button
    ''' being disabled in edit mode.
    ''' </summary>
    Private Function UPDATE_() As Boolean
        Dim _RetVal As Boolean = False

        Dim IsOk As Boolean = True
        Dim Cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim Tr As SqlClient.SqlTransaction

        Try
            Cn.Open()
            Tr = Cn.BeginTransaction

            Dim pf As New ProductionFormula(Tr, Cn)

            ' A False result sets IsOk to False through the Nothing assignment.
            If Not pf.Update_( _
                            RowID_ _
                            , txtConsumeValue.Text _
                            , txtRowDesc.Text _
                            ) Then IsOk = Nothing

            If IsOk Then
                Tr.Commit()
                _RetVal = True
            Else
                Tr.Rollback()
                ClsGeneral.MsgLastError()
                _RetVal = False
            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function UPDATE_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            Cn.Close()
            Tr = Nothing
            Cn.Dispose()
        End Try

        Return _RetVal

    End Function

    ''' <summary>
    ''' Loads row RowID_ into the controls. The product id is kept in a local variable and assigned
    ''' through the Good_ID property at the end, so the setter fills the product code, name and unit
    ''' boxes. If no row is found, Good_ID becomes -1.
    ''' </summary>
    Private Sub SHOW_INFO_()
        Try
            Dim last_productionFormula_Good_ID As Int64 = -1

            Dim ProductionFormula_ As New ProductionFormula, dt As New DataTable
            dt = ProductionFormula_.Select_By_RowID(RowID_)
            If dt.Rows.Count > 0 Then
                last_productionFormula_Good_ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(dt.Rows(0).Item("Product_Good_ID"))
                txtRowDesc.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt.Rows(0).Item("RowDesc"))
                ucfGood.ID = AmirLibrary.AmirValidation.Validating.GetNumericValue(dt.Rows(0).Item("Primary_Good_ID"))
                txtConsumeValue.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt.Rows(0).Item("ConsumeValue"))
            End If
            dt.Dispose()
            ProductionFormula_ = Nothing

            ' Assigns through the property, not the field, so the setter's lookups run.
            Good_ID = last_productionFormula_Good_ID


        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
        End Try
    End Sub

#End Region

#Region " Classic Methods "

    ''' <summary>
    ''' Order matters. The picker filter is built, the mode-specific setup and SHOW_INFO_ may change
    ''' Good_ID_, then the view-mode locks apply and Set_ucf_Properties runs a second time so the
    ''' filter reflects the current Good_ID_.
    ''' </summary>
    Private Sub FormLoadEvents()
        Try

            ' Caps the consume value at 18 characters and the description at 500.
            txtConsumeValue.MaxLength = 18
            txtRowDesc.MaxLength = 500
            FormLoad_Validation()
            Fill_Combo()
            Set_ucf_Properties()
            Select Case FormMode_
                Case Enums.FrmNewEditModes.NewMode
                    Me.Text = "افزودن اجزاء فرمول تولید"
                    Set_AutoComplete_Sourse()

                Case Enums.FrmNewEditModes.EditMode
                    Me.Text = "ویرایش اجزاء فرمول تولید"
                    ' In edit mode only Save and Close is allowed, and the consumed good cannot be
                    ' re-picked.
                    btnSaveAndNew.Enabled = False
                    ucfGood.ButtonEnabled = False
                    SHOW_INFO_()
                    Set_AutoComplete_Sourse()

                ' View mode loads the data but skips autocomplete, since the description is
                ' read-only.
                Case Enums.FrmNewEditModes.ViewMode
                    Me.Text = "مشاهده اجزاء فرمول تولید"
                    btnSaveAndClose.Enabled = False
                    btnSaveAndNew.Enabled = False
                    ucfGood.ButtonEnabled = False

                    SHOW_INFO_()

            End Select

            SetFormModeProperties()
            Set_ucf_Properties()

            ' The designed size becomes the minimum, so the form cannot shrink below it.
            Me.MinimumSize = Me.Size
            SetUserAccess()
            LoadSettings()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Only view mode changes anything here. The boxes become read-only with the Info color and
    ''' leave the tab order, the save buttons are hidden, and Exit moves to Save and New's position.
    ''' </summary>
    Private Sub SetFormModeProperties()
        Try
            Select Case FormMode_
                Case Enums.FrmNewEditModes.ViewMode
                    txtConsumeValue.ReadOnly = True
                    txtRowDesc.ReadOnly = True
                    txtConsumeValue.BackColor = SystemColors.Info
                    txtRowDesc.BackColor = SystemColors.Info

                    txtConsumeValue.TabStop = False
                    txtRowDesc.TabStop = False

                    ucfGood.ButtonEnabled = False

                    btnSaveAndNew.Visible = False
                    btnSaveAndClose.Visible = False
                    btnExit.Location = btnSaveAndNew.Location

            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetFormModeProperties()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the picker's SQL filter as text. Every mode keeps only goods with Fix_GoodType_ID =
    ''' 1. New mode also requires IsActive = 1, excludes the product itself and excludes goods
    ''' already used for this product. For example, Good_ID_ = 25 adds RowID &lt;&gt; 25 and a
    ''' subquery on Product_Good_ID = 25.
    ''' </summary>
    Private Sub Set_ucf_Properties()
        Try
            Dim WhereClause As String = " (1=1) " & vbCrLf
            WhereClause &= " AND (Fix_GoodType_ID = 1) " & vbCrLf

            Select Case FormMode_

                Case Enums.FrmNewEditModes.NewMode
                    WhereClause &= " AND (IsActive = 1) " & vbCrLf
                    WhereClause &= " AND (RowID <> " & Good_ID_ & ")" & vbCrLf
                    WhereClause &= " AND (RowID NOT IN(SELECT Primary_Good_ID FROM dbo.ProductionFormula WHERE (Product_Good_ID = " & Good_ID_ & ") ))" & vbCrLf
                Case Enums.FrmNewEditModes.EditMode

                Case Enums.FrmNewEditModes.ViewMode

            End Select

            With ucfGood
                .ConnectionString = PublicVariables.CnString
                .WhereClause = WhereClause
            End With
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps Good_ID_ and FormMode_, so the next entry adds another component to the same product.
    ''' The uniqueness check in Validating_ still stops a consumed good from being saved twice.
    ''' </summary>
    Private Sub CLEAR_DATA_()
        ucfGood.ID = -1
        txtConsumeValue.Text = ""
        txtRowDesc.Text = ""
        ucfGood.Focus()
    End Sub

    Private Sub Fill_Combo()
    End Sub

    Private Sub FormLoad_Validation()

    End Sub

    ''' <summary>
    ''' Runs only when autocomplete is enabled in the application settings. The first column of each
    ''' returned row becomes a suggestion for the description box.
    ''' </summary>
    Private Sub Set_AutoComplete_Sourse()
        Try

            If PublicVariables.AppSettings_.IsAutoCompleteActive Then

                Dim dt As New DataTable
                dt = Functions.Get_AutoComplete("RowDesc", "ProductionFormula", "")
                Dim Colection As New AutoCompleteStringCollection

                For i As Integer = 0 To dt.Rows.Count - 1
                    Colection.Add(dt.Rows(i).Item(0).ToString)
                Next

                With txtRowDesc
                    .AutoCompleteSource = AutoCompleteSource.CustomSource
                    .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = Colection
                End With

            End If

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_AutoComplete_Sourse()", Err.Description)
        End Try
    End Sub

    Private Sub LoadSettings()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' LoadProductSettings must run after InitializeComponent, because it replaces images on
    ''' controls that the designer code creates.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        LoadProductSettings()
    End Sub

    ''' <summary>
    ''' Only the product case that assigns resources changes the icon and button images; the other
    ''' listed products keep the designer images.
    ''' </summary>
    Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.TordeTix

                Case Enums.ProductName.Fendebex_RMS

                Case Enums.ProductName.Melvetia
                    Me.Icon = My.Resources.MelvetiaSkin_Good1
                    Me.btnSaveAndNew.Image = My.Resources.MelvetiaSkin_Save1
                    Me.btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    Me.btnExit.Image = My.Resources.MelvetiaSkin_Exit3
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

#End Region

End Class
