' Lets the user pick cheque header records with status Dar_Anbar from a grid and, for the
' warehouse document in WhDocH_ID_, move each picked cheque to status BeParRakht in one database
' transaction. The grid is filled on load by Fill_Grid. Saving, by button or F3, runs Validating_,
' then INSERT_, then closes or clears the form and refreshes the calling FrmEditWhDocH_2 grid. For
' each selected row INSERT_ writes a ChequeRecD record, updates the ChequeRecH status, calls
' Accounting.AutoDoc.ChequeRec_4 and links the header to the warehouse document, committing only
' if every step for every row succeeded. Errors are stored in PublicVariables.LastErrorDesc_ and
' logged through ErrorLog with ClassFullName_ as the location prefix.
Option Explicit On
Option Strict On

Imports SR_Common
Imports SR_DatabaseLayer
Imports AmirLibrary

Public Class FrmNewChequeRecD_3_In_WhDocH

#Region " ===> CONST. "
    ''' <summary>
    ''' Prefix for the location text that every handler in this form passes to ErrorLog.WriteLog.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\" + "Public Class FrmNewChequeRecD_3_In_WhDocH\"
#End Region

#Region " ===> PUBLIC VARIABLES. "
    ''' <summary>
    ''' Form that opened this one. When it is a FrmEditWhDocH_2 that is still visible, SaveData
    ''' refreshes its grid after a successful save. If left Nothing, no refresh happens.
    ''' </summary>
    Public CalledForm_ As System.Windows.Forms.Form = Nothing
    ''' <summary>
    ''' Warehouse document the cheques are attached to, which the caller sets before saving. INSERT_
    ''' reads the document's Person_ID through it and stores it in each WhDocHChequeRecH link.
    ''' </summary>
    Public WhDocH_ID_ As Long = -1
#End Region

    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent because it assigns images to btnSaveAndClose and btnExit,
        ' so those buttons must already exist.
        LoadProductSettings()
    End Sub

#Region " ====> EVENTS. "

#Region " ===> BUTTON EVENTS. "
    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()

        Catch Ex_Msg As Exception
            PublicVariables.LastErrorDesc_ = Err.Description                                '' SET THE LAST ERROR.
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Always passes True, so a successful save from here closes the form rather than clearing it.
    ''' </summary>
    Private Sub btnSaveAndClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        SaveData(True)
    End Sub
#End Region

#Region " ====> FORM EVENTS. "

    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            SaveSettings()

        Catch Ex_Msg As Exception
            PublicVariables.LastErrorDesc_ = Err.Description                                '' SET THE LAST ERROR.
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Escape and F3 go through PerformClick, so keyboard use follows the same path as
            ' clicking the buttons.
            Select Case e.KeyCode
                Case Windows.Forms.Keys.Escape : btnExit.PerformClick()
                Case Windows.Forms.Keys.F2 '' NOT IMPLEMENTED.

                Case Windows.Forms.Keys.F3 : btnSaveAndClose.PerformClick()
            End Select

        Catch Ex_Msg As Exception
            PublicVariables.LastErrorDesc_ = Err.Description                                '' SET THE LAST ERROR.
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FormLoadEvents()

        Catch Ex_Msg As Exception
            PublicVariables.LastErrorDesc_ = Err.Description                                '' SET THE LAST ERROR.
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

#End Region

#Region " ===> OTHER FORM EVENTS. "

#End Region

#End Region

#Region " ====> LOCAL SUB/FUNCTIONS. "

#Region " ===> SAVE. "

    ''' <summary>
    ''' Validation and the transactional insert must both succeed before the form closes or clears.
    ''' On failure the form stays open, with the grid moved to the failing row where one is known.
    ''' The caller's grid is refreshed after Close, which still works because CalledForm_ remains a
    ''' field of this object.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        If Validating_() = False Then Exit Sub
        If INSERT_() = False Then Exit Sub

        If IsCloseAfterSave_ = True Then
            Me.Close()
        Else
            CLEAR_DATA_()
        End If

        If IsNothing(CalledForm_) = False Then
            ' The type check guards the cast, and any other kind of calling form is left
            ' untouched.
            If TypeOf CalledForm_ Is FrmEditWhDocH_2 Then
                Dim F As FrmEditWhDocH_2 = CType(CalledForm_, FrmEditWhDocH_2)
                If F.Visible = True Then
                    F.Fill_Grid()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows a message and returns False at the first problem. That is either an invalid date or a
    ''' selected row whose database status is no longer Dar_Anbar, meaning the grid is stale because
    ''' it only listed Dar_Anbar cheques.
    ''' </summary>
    Private Function Validating_() As Boolean
        Dim ChequeRecD As New Salesroom.ChequeRecD
        ' Test_Date returns an empty string for a valid date and an error text otherwise, and that
        ' text becomes the message.
        If FarsiDate.Test_Date(ucFDate.Value) <> "" Then
            Msg.Err(FarsiDate.Test_Date(ucFDate.Value), "خطا")
            ucFDate.Focus() : Return False
        End If

        Dim ChequeStatusIsNotBirgashti_ As Boolean = False
        ' Only rows whose Selector cell is true are checked. A null Selector counts as false and a
        ' null RowID as -1. The loop stops at the first mismatch and moves the grid there: with
        ' rows 0 and 2 selected and only row 2 changed, the cursor lands on row 2.
        For i As Integer = 0 To GridEX1.RowCount - 1
            If AmirValidation.Validating.GetBooleanValue(GridEX1.GetRow(i).Cells("Selector").Value, False) = True Then
                Dim ChequeRecD_ID_ As Long = Convert.ToInt64(AmirValidation.Validating.GetNumericValue(GridEX1.GetRow(i).Cells("RowID").Value, -1))
                If ChequeRecD.Get_Fix_ChequeRecStatus_ID(ChequeRecD_ID_) <> Enums.Fix_ChequeRecStatus.Dar_Anbar Then
                    ChequeStatusIsNotBirgashti_ = True
                    GridEX1.MoveTo(i) : Exit For
                End If
            End If
        Next

        If ChequeStatusIsNotBirgashti_ = True Then
            Msg.Err("وضعیت چک انتخاب شده توسط کاربر دیگری تغییر یافته است", "خطا") : Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' All writes share one connection and transaction, so either every selected cheque gets its
    ''' detail, status change, accounting document and link, or none do. INSERT_Success_ tracks
    ''' failure inside the loop. INSERT_IS_SUCCESS is what the caller receives, and it stays False
    ''' if an exception is thrown.
    ''' </summary>
    Private Function INSERT_() As Boolean
        Dim INSERT_IS_SUCCESS As Boolean = False

        Dim INSERT_Success_ As Boolean = True
        Dim cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim tr As SqlClient.SqlTransaction

        Try
            cn.Open()
            tr = cn.BeginTransaction
            Dim ChequeRecD As New Salesroom.ChequeRecD(tr, cn)
            Dim ChequeRecH As New Salesroom.ChequeRecH(tr, cn)
            Dim Temp_Dt_ As DataTable

            ' Person_ID of the warehouse document, read once and reused for every inserted detail.
            ' It stays -1 if the document row is not found.
            Dim Person_ID_ As Long = -1
            Dim WhDocH As New Salesroom.WhDocH
            Temp_Dt_ = WhDocH.Select_By_RowID(Me.WhDocH_ID_)
            If Temp_Dt_.Rows.Count > 0 Then
                Person_ID_ = Convert.ToInt64(AmirValidation.Validating.GetNumericValue(Temp_Dt_.Rows(0).Item("Person_ID"), -1))
            End If

            For i As Integer = 0 To GridEX1.RowCount - 1
                ' Each row gets a fresh GUID, stored with the new ChequeRecD so that its RowID can
                ' be looked up straight after the insert.
                Dim UniqueIdentifier As System.Guid = Salesroom.Functions.Get_UniqueIdentifier
                Dim ChequeRecD_ID_ As Long = -1

                If AmirValidation.Validating.GetBooleanValue(GridEX1.GetRow(i).Cells("Selector").Value, False) = True Then
                    ' Here RowID is used as the ChequeRecH key, matching the rows from
                    ' ChequeRecH.Select_All_2 that Fill_Grid binds.
                    Dim ChequeRecH_ID_ As Long = Convert.ToInt64(AmirValidation.Validating.GetNumericValue(GridEX1.GetRow(i).Cells("RowID").Value, -1))

                    If INSERT_Success_ = True Then
                        ' Each step below runs only while INSERT_Success_ is still True, so the
                        ' first failure skips the rest. Most failures also move the grid to row i
                        ' and leave the loop.
                        If ChequeRecD.Insert_(ChequeRecH_ID_, Enums.Fix_ChequeRecStatus.BeParRakht, Person_ID_, -1, -1, ucFDate.Value, "", UniqueIdentifier) = False Then
                            INSERT_Success_ = False : GridEX1.MoveTo(i) : Exit For
                        End If
                        ChequeRecD_ID_ = Salesroom.Functions.Get_RowID_By_UniqueIdentifierValue("ChequeRecD", UniqueIdentifier.ToString)
                    End If

                    If INSERT_Success_ = True Then
                        If ChequeRecH.Update_Fix_ChequeRecStatus_ID(ChequeRecH_ID_, Enums.Fix_ChequeRecStatus.BeParRakht) = False Then
                            INSERT_Success_ = False : GridEX1.MoveTo(i) : Exit For
                        End If
                    End If

                    If INSERT_Success_ = True Then
                        Dim ChequeD_AutoDoc As New Accounting.AutoDoc(tr, cn)
                        ' A failure here clears the flag but neither moves the grid nor leaves the
                        ' loop. The later guards still skip every remaining step, so the outcome
                        ' is a rollback.
                        If ChequeD_AutoDoc.ChequeRec_4(ChequeRecD_ID_) = False Then INSERT_Success_ = False
                    End If

                    If INSERT_Success_ = True Then
                        Dim WhDocHChequeRecH As New Salesroom.WhDocHChequeRecH(tr, cn)
                        If WhDocHChequeRecH.Insert_(WhDocH_ID_, ChequeRecH_ID_, ChequeRecD_ID_) = False Then
                            INSERT_Success_ = False : GridEX1.MoveTo(i) : Exit For
                        End If
                    End If
                End If
            Next

            If INSERT_Success_ = True Then
                tr.Commit() : INSERT_IS_SUCCESS = True
            Else
                ' Rollback undoes rows already written for earlier selections, and then the last
                ' stored error is shown.
                tr.Rollback() : ClsGeneral.MsgLastError() : INSERT_IS_SUCCESS = False
            End If
        Catch Ex_Msg As Exception
            PublicVariables.LastErrorDesc_ = Err.Description                                '' SET THE LAST ERROR.
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Function " + "INSERT_()", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            ' Runs after success, failure and exceptions alike, so the connection is always
            ' released.
            cn.Close() : tr = Nothing : cn.Dispose()
        End Try

        Return INSERT_IS_SUCCESS
    End Function
#End Region

    Private Sub SHOW_INFO_()
        Try

        Catch Ex_Msg As Exception
            PublicVariables.LastErrorDesc_ = Err.Description                                '' SET THE LAST ERROR.
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Sub " + "SHOW_INFO_()", Err.Description)
        End Try
    End Sub

    Private Sub FormLoadEvents()
        Try
            Set_ucf_Properties()
            Fill_Combo()
            ' Defaults the date to the current Farsi date string before the grid is filled.
            ucFDate.Value = FarsiDate.strFarsiDate

            SHOW_INFO_()
            Fill_Grid()
            ' Fixes the minimum size at the designer size, so the form can grow but not shrink.
            Me.MinimumSize = Me.Size
            SetUserAccess()
            ' Runs after Fill_Grid so that the grid style applies to the bound data.
            LoadSettings()

        Catch Ex_Msg As Exception
            PublicVariables.LastErrorDesc_ = Err.Description                                '' SET THE LAST ERROR.
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub " + "FormLoadEvents()", Err.Description)
        End Try
    End Sub

    Private Sub Set_ucf_Properties()
        Try

        Catch Ex_Msg As Exception
            PublicVariables.LastErrorDesc_ = Err.Description                                '' SET THE LAST ERROR.
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Sub " + "Set_ucf_Properties()", Err.Description)
        End Try
    End Sub

    Private Sub CLEAR_DATA_()

    End Sub

    Private Sub Fill_Combo()

    End Sub

    ''' <summary>
    ''' Binds every cheque header with status Dar_Anbar. Only these can be selected, and Validating_
    ''' rechecks each selection against the database before saving.
    ''' </summary>
    Private Sub Fill_Grid()
        Dim ChequeRecH As New Salesroom.ChequeRecH
        Dim Temp_Dt_ As DataTable = ChequeRecH.Select_All_2(Enums.Fix_ChequeRecStatus.Dar_Anbar, "")

        GridEX1.DataSource = Temp_Dt_
    End Sub

#Region " ===> LOAD AND SAVE SETTINGS. "
    Private Sub LoadSettings()
        Try
            ClsGeneral.SetDatagridviewStyle(GridEX1)

        Catch Ex_Msg As Exception
            PublicVariables.LastErrorDesc_ = Err.Description                                '' SET THE LAST ERROR.
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub " + "LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try

        Catch Ex_Msg As Exception
            PublicVariables.LastErrorDesc_ = Err.Description                                '' SET THE LAST ERROR.
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Sub " + "SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try

        Catch Ex_Msg As Exception
            PublicVariables.LastErrorDesc_ = Err.Description                                '' SET THE LAST ERROR.
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Private Sub " + "SetUserAccess()", Err.Description)
        End Try
    End Sub
#End Region

#End Region

#Region " OPEN HELP. "
    ''' <summary>
    ''' Only ChortKar changes anything, swapping the two button images. SR and every other product
    ''' keep the designer images.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.SR
                Case Enums.ProductName.ChortKar
                    btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    btnExit.Image = My.Resources.MelvetiaSkin_Exit3

                Case Else

            End Select

        Catch Ex_Msg As Exception
            PublicVariables.LastErrorDesc_ = Err.Description                                '' SET THE LAST ERROR.
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Sub " + "LoadProductSettings()", Err.Description)
        End Try
    End Sub
#End Region

End Class
