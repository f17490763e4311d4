' Provides a dialog that, for a chosen cut-off date, changes the record-status field on several
' document tables inside one database transaction. The user ticks a box per document kind and
' enters a date. Save and Close (or F3) runs SaveData, which validates the date; UPDATE_ then
' issues one update per ticked box and commits only if every one succeeds. Escape closes the form
' through the exit button. Each handler records failures in PublicVariables.LastErrorDesc_ and the
' error log rather than rethrowing, so an error never escapes to the caller.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports SR_DatabaseLayer
Imports SR_Common
Imports AmirLibrary

Public Class FrmUpdateRecordStatusType

    ''' <summary>
    ''' Prefix joined with each method's signature text in ErrorLog.WriteLog calls, so a logged
    ''' entry names both this form and the method that failed.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\" & _
                                                    "Public Class FrmUpdateRecordStatusType\"

#Region "Events"
    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()

        Catch ex As Exception
            ' Err.Description here reflects the exception just caught; it is stored globally
            ' before logging so later error-display calls can read it.
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + _
                "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Passes True so a successful save closes the form; the False branch in SaveData would instead
    ''' call CLEAR_DATA_ and keep the form open.
    ''' </summary>
    Private Sub btnSaveAndClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveAndClose.Click
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ''''''''''''''''''''''' Save AndClose '''''''''''''''
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''
        SaveData(True)
    End Sub

    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Runs on every close path, including Me.Close from SaveData and the Escape shortcut,
            ' because they all raise FormClosing.
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + _
                "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Shortcuts go through PerformClick so they run the same handlers, and error handling,
            ' as the buttons; F2 is consumed with no action and other keys fall through untouched.
            Select Case e.KeyCode
                Case Keys.Escape : btnExit.PerformClick() : Exit Sub
                Case Keys.F2 : Exit Sub
                Case Keys.F3 : btnSaveAndClose.PerformClick() : Exit Sub

            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + _
                "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + _
                "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

#End Region

#Region "Helper Methods"

    ''' <summary>
    ''' Order matters: the date is checked before any database work, and the success message appears
    ''' only after UPDATE_ reports a commit. On either failure the method exits early and the form
    ''' stays open with the user's choices intact.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)

        If Not Validating_() Then Exit Sub

        If Not UPDATE_() Then Exit Sub

        Msg.Info("عملیات قطعی کردن اسناد تا تاریخ انتخاب شده با موفقیت انجام شد", "توجه")

        If IsCloseAfterSave_ Then
            Me.Close()
        Else
            CLEAR_DATA_()
        End If

    End Sub

    Private Function Validating_() As Boolean
        ' Test_Date returns error text for an invalid date and an empty string for a valid one; it
        ' is called a second time to obtain the text for the message, then focus returns to the
        ' date box so the user can correct it.
        If FarsiDate.Test_Date(ucFDate.Value) <> "" Then
            Msg.Err(FarsiDate.Test_Date(ucFDate.Value), "خطا")
            ucFDate.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns True only when Commit ran. A failed update clears Transaction_IsOK_, which skips
    ''' every later block and leads to Rollback; an exception jumps to Catch, which logs and reports
    ''' it and leaves ReturnValue at False.
    ''' </summary>
    Private Function UPDATE_() As Boolean

        Dim ReturnValue As Boolean = False
        Dim Transaction_IsOK_ As Boolean = True

        ' Doubling single quotes keeps any apostrophe in the entered date inside the quoted SQL
        ' literal that each WHERE fragment below builds.
        Dim ToDate_ As String = Replace(ucFDate.Value, "'", "''")

        Dim Connection As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim Transaction As SqlClient.SqlTransaction

        Try

            Connection.Open()

            Transaction = Connection.BeginTransaction

            ' Passing the open transaction and connection makes every
            ' Update_Fix_RecordStatusType_ID_ call below part of the same transaction, so a later
            ' Rollback undoes updates that already succeeded.
            Dim GeneralDatabaseOperations_ As New SR_DatabaseLayer.General.GeneralOperations(Transaction, Connection)

            If Transaction_IsOK_ Then
                ' Example: with the first two boxes ticked, WhDocH is updated for
                ' Fix_WhDocType2_ID = 1, then again for 21; if the first call returns False the
                ' second block is skipped and both are rolled back.
                If chkFactorKharid.Checked Then
                    ' Each fragment begins with a line break and AND, then limits rows to FDate on
                    ' or before the cut-off and, for WhDocH, to one document subtype value.
                    Dim SQLWhereClause As String = vbCrLf
                    SQLWhereClause += "AND (FDate <= '" & ToDate_ & "' ) " & vbCrLf
                    SQLWhereClause += "AND (Fix_WhDocType2_ID = 1) " & vbCrLf

                    If Not GeneralDatabaseOperations_.Update_Fix_RecordStatusType_ID_("WhDocH", _
                             SQLWhereClause) Then
                        Transaction_IsOK_ = False
                    End If
                End If
            End If

            If Transaction_IsOK_ Then
                ' The five WhDocH blocks differ only in the Fix_WhDocType2_ID value, so every
                ' ticked warehouse kind is updated in the same table.
                If chkFactorForosh.Checked Then
                    Dim SQLWhereClause As String = vbCrLf
                    SQLWhereClause += "AND (FDate <= '" & ToDate_ & "' ) " & vbCrLf
                    SQLWhereClause += "AND (Fix_WhDocType2_ID = 21) " & vbCrLf

                    If Not GeneralDatabaseOperations_.Update_Fix_RecordStatusType_ID_("WhDocH", _
                             SQLWhereClause) Then
                        Transaction_IsOK_ = False
                    End If
                End If
            End If

            If Transaction_IsOK_ Then
                If chkFactorBarKharid.Checked Then
                    Dim SQLWhereClause As String = vbCrLf
                    SQLWhereClause += "AND (FDate <= '" & ToDate_ & "' ) " & vbCrLf
                    SQLWhereClause += "AND (Fix_WhDocType2_ID = 22) " & vbCrLf

                    If Not GeneralDatabaseOperations_.Update_Fix_RecordStatusType_ID_("WhDocH", _
                             SQLWhereClause) Then
                        Transaction_IsOK_ = False
                    End If
                End If
            End If

            If Transaction_IsOK_ Then
                If chkFactorBarForosh.Checked Then
                    Dim SQLWhereClause As String = vbCrLf
                    SQLWhereClause += "AND (FDate <= '" & ToDate_ & "' ) " & vbCrLf
                    SQLWhereClause += "AND (Fix_WhDocType2_ID = 2) " & vbCrLf

                    If Not GeneralDatabaseOperations_.Update_Fix_RecordStatusType_ID_("WhDocH", _
                             SQLWhereClause) Then
                        Transaction_IsOK_ = False
                    End If
                End If
            End If

            If Transaction_IsOK_ Then
                If chkFactorZayeat.Checked Then
                    Dim SQLWhereClause As String = vbCrLf
                    SQLWhereClause += "AND (FDate <= '" & ToDate_ & "' ) " & vbCrLf
                    SQLWhereClause += "AND (Fix_WhDocType2_ID = 23) " & vbCrLf

                    If Not GeneralDatabaseOperations_.Update_Fix_RecordStatusType_ID_("WhDocH", _
                             SQLWhereClause) Then
                        Transaction_IsOK_ = False
                    End If
                End If
            End If

            If Transaction_IsOK_ Then
                If chkChequePay.Checked Then
                    Dim SQLWhereClause As String = vbCrLf
                    ' Cheque tables are filtered on FDate1 instead of FDate and carry no subtype
                    ' condition, so all rows up to the date are matched.
                    SQLWhereClause += "AND (FDate1 <= '" & ToDate_ & "' ) " & vbCrLf

                    If Not GeneralDatabaseOperations_.Update_Fix_RecordStatusType_ID_("ChequePayH", _
                             SQLWhereClause) Then
                        Transaction_IsOK_ = False
                    End If
                End If
            End If

            If Transaction_IsOK_ Then
                If chkChequeRec.Checked Then
                    Dim SQLWhereClause As String = vbCrLf
                    SQLWhereClause += "AND (FDate1 <= '" & ToDate_ & "' ) " & vbCrLf

                    If Not GeneralDatabaseOperations_.Update_Fix_RecordStatusType_ID_("ChequeRecH", _
                             SQLWhereClause) Then
                        Transaction_IsOK_ = False
                    End If
                End If
            End If

            If Transaction_IsOK_ Then
                ' The remaining tables are filtered by FDate alone, one update per ticked box, in
                ' the fixed order shown.
                If chkSimpleDoc.Checked Then
                    Dim SQLWhereClause As String = vbCrLf
                    SQLWhereClause += "AND (FDate <= '" & ToDate_ & "' ) " & vbCrLf

                    If Not GeneralDatabaseOperations_.Update_Fix_RecordStatusType_ID_("SimpleDoc", _
                             SQLWhereClause) Then
                        Transaction_IsOK_ = False
                    End If
                End If
            End If

            If Transaction_IsOK_ Then
                If chkShiftDocH.Checked Then
                    Dim SQLWhereClause As String = vbCrLf
                    SQLWhereClause += "AND (FDate <= '" & ToDate_ & "' ) " & vbCrLf

                    If Not GeneralDatabaseOperations_.Update_Fix_RecordStatusType_ID_("ShiftDocH", _
                             SQLWhereClause) Then
                        Transaction_IsOK_ = False
                    End If
                End If
            End If

            If Transaction_IsOK_ Then
                If chkWarehouseComputationDocH.Checked Then
                    Dim SQLWhereClause As String = vbCrLf
                    SQLWhereClause += "AND (FDate <= '" & ToDate_ & "' ) " & vbCrLf

                    If Not GeneralDatabaseOperations_.Update_Fix_RecordStatusType_ID_("WarehouseComputationDocH", _
                             SQLWhereClause) Then
                        Transaction_IsOK_ = False
                    End If
                End If
            End If

            If Transaction_IsOK_ Then
                If chkManufactureDocH.Checked Then
                    Dim SQLWhereClause As String = vbCrLf
                    SQLWhereClause += "AND (FDate <= '" & ToDate_ & "' ) " & vbCrLf

                    If Not GeneralDatabaseOperations_.Update_Fix_RecordStatusType_ID_("ManufactureDocH", _
                             SQLWhereClause) Then
                        Transaction_IsOK_ = False
                    End If
                End If
            End If



            ' Reached only after every ticked update returned True; unticked boxes do not affect
            ' the flag, so ticking nothing still commits an empty transaction and reports success.
            If Transaction_IsOK_ Then
                Transaction.Commit()

                ReturnValue = True
            Else
                Transaction.Rollback()

                ' Uses the same ClsGeneral.MsgLastError call as the Catch block to tell the user
                ' why the updates were rolled back.
                ClsGeneral.MsgLastError()

                ReturnValue = False
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + _
                "Private Function UPDATE_() As Boolean", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            ' Finally runs after commit, rollback or an exception, so the connection is always
            ' closed and disposed before the result is returned.
            Connection.Close()
            Transaction = Nothing
            Connection.Dispose()
        End Try

        Return ReturnValue
    End Function

    Private Sub FormLoadEvents()
        Try
            ' Fixing MinimumSize to the size at load stops the user from shrinking the form below
            ' its designed layout.
            Me.MinimumSize = Me.Size
            ' Settings are loaded before access rules are applied, so SetUserAccess sees the form
            ' in its restored state.
            LoadSettings()

            SetUserAccess()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + _
                "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    Private Sub CLEAR_DATA_()

    End Sub

    Private Sub LoadSettings()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + _
                "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + _
                "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + _
                "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub

#End Region

#Region "Constructor"

    ''' <summary>
    ''' LoadProductSettings must follow InitializeComponent because it assigns images to buttons
    ''' that InitializeComponent creates.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        LoadProductSettings()
    End Sub

    ''' <summary>
    ''' Public so callers can reapply it after construction; one product value exits without
    ''' changes, another swaps both button images from resources, and any other value keeps the
    ''' images set at design time.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.Laser : Exit Sub
                Case SR_Common.Enums.ProductName.Melvetia
                    btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
                    btnExit.Image = My.Resources.MelvetiaSkin_Exit3

            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ + _
                "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

#End Region

End Class
