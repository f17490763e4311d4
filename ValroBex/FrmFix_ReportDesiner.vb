' Lets a user edit, preview and store the layout of one fixed report, the row RowID_ picks in the
' Fix_Reports table. On load the stored layout bytes are loaded into a FastReport report, or a new
' report is made when the column is null; in both cases the report's data is registered before the
' designer control gets it. Saving writes the designer's current report into memory and then to
' the row inside a transaction, and Exit always saves before closing. Errors are either logged
' with ClassFullName_ as a prefix or shown in a message box.
Imports AmirLibrary
Imports DevComponents.DotNetBar
Imports SR_Common

Public Class FrmFix_ReportDesiner

#Region "Form Control Events"

    ''' <summary>
    ''' Prefix added to each error-log entry so the log shows which form and handler failed.
    ''' </summary>
    Const ClassFullName_ As String = "ValroBex\Public Class FrmFix_ReportDesiner\"

    ''' <summary>
    ''' Key of the Fix_Reports row. It must be set before the form is shown, because Load reads it,
    ''' and it is also cast to the fixed-report enum when data is registered.
    ''' </summary>
    Public RowID_ As Long = -1

    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Me.Dispose()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description

            Call ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description

            Call ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

#End Region

#Region "Sub Forms"

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description

            Call ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

#End Region

#Region "Bottons"

    Private Sub btnSaveReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveReport.Click
        ' The success message appears only on a True result, because failures already show their
        ' own message inside Save_Report_In_DB.
        If Save_Report_In_DB() = True Then
            Msg.Info("اطلاعات با موفقیت ذخیره شد", "توجه")
        End If
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            ' Clicking Save through the button runs the same save and message before closing, so
            ' leaving the designer always writes the layout.
            btnSaveReport.PerformClick()

            Me.Close()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description

            Call ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
        End Try
    End Sub

    Private Sub btnPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintPreview.Click
        Try
            ' Previews the report as it stands in the designer without saving it first.
            DesignerControl1.Report.Show()
        Catch ex As Exception
            Msg.Err(ex.Message, "خطا")
        End Try
    End Sub

#End Region

#Region "Functions"

    Private Sub FormLoadEvents()
        Try
            Load_Report_From_DB()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description

            Call ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    Private Function Save_Report_In_DB() As Boolean
        ' Created outside Try so the Finally block can close it whichever step fails.
        Dim DBCn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim TRN As SqlClient.SqlTransaction

        Try
            Dim MS As New System.IO.MemoryStream
            ' The layout is serialized before the connection opens, so an error here never starts
            ' a transaction.
            Me.DesignerControl1.Report.Save(MS)

            DBCn.Open()

            TRN = DBCn.BeginTransaction

            Dim DB As New SR_DatabaseLayer.General.Fix_Reports(TRN, DBCn)
            ' Commit only when the update reports success. On False the transaction is rolled back
            ' and the last recorded error is shown.
            If DB.Update_(RowID_, MS) = True Then
                TRN.Commit()
                Return True
            Else
                TRN.Rollback()
                ClsGeneral.MsgLastError()
                Return False
            End If

        Catch ex As Exception
            ' After an exception the function reaches its end without a Return, so it yields the
            ' default False.
            Msg.Err(ex.Message, "خطا")
        Finally
            DBCn.Close()
            TRN = Nothing
            DBCn = Nothing
        End Try
    End Function

    Private Sub Load_Report_From_DB()
        Dim DBCn As New SqlClient.SqlConnection(PublicVariables.CnString)
        DBCn.Open()

        Try
            ' NOLOCK reads the row without waiting for locks held by other sessions.
            Dim DBCM = New SqlClient.SqlCommand("select [ReportFile] from [Fix_Reports] (nolock) where RowId = @RowID ", DBCn)
            DBCM.Parameters.AddWithValue("@RowID", RowID_)

            Dim DBDR As SqlClient.SqlDataReader = DBCM.ExecuteReader

            ' Only the first matching row is used.
            DBDR.Read()

            If IsDBNull(DBDR("ReportFile")) = True Then
                Dim Report1 As New FastReport.Report

                With Report1
                    ' The row id is cast straight to the fixed-report enum, so row 3 selects the
                    ' enum member whose value is 3 and that report's data registration.
                    Report1 = ValroBex.General.Fix_Reports.Report_RegisterData(Report1, CType(RowID_, ValroBex.General.Fix_Reports.FixedReports))
                End With

                Me.DesignerControl1.Report = Report1
            Else
                ' A non-null column holds the bytes written by Save_Report_In_DB, wrapped in a
                ' stream so the report can load them.
                Dim MS As New System.IO.MemoryStream(CType(DBDR("ReportFile"), Byte()))
                Dim Report1 As New FastReport.Report

                Report1.Load(MS)

                With Report1
                    ' Data is registered after the stored layout is loaded, because loading a layout
                    ' replaces the report's contents.
                    Report1 = ValroBex.General.Fix_Reports.Report_RegisterData(Report1, CType(RowID_, ValroBex.General.Fix_Reports.FixedReports))
                End With

                Me.DesignerControl1.Report = Report1
            End If
        Catch ex As Exception
            Msg.Err(ex.Message, "خطا")
        Finally
            ' The connection was opened before Try, so this closes it on both the success and the
            ' error paths.
            If DBCn.State = ConnectionState.Open Then DBCn.Close()
        End Try
    End Sub

#End Region
End Class
