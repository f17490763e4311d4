' Prints one record a chosen number of times with a chosen report layout. On load, the copy count
' comes from the user's settings, and the layout combo is filled and preselected. Pressing Enter
' in the count box, or clicking the print button, validates the count and calls
' Fix_Reports.Print_WhDoc once per copy with RowID_ and the selected layout. The form then closes.
#Region " Imports "

Imports SR_Common
Imports SR_Common.PublicVariables
Imports AmirLibrary
Imports AmirLibrary.Convert_
Imports ValroBex.General

#End Region


Public Class FrmPrintInvoice

#Region "Local Variables"

    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmPrintInvoice\"

#End Region

#Region "Globall Variables"

    ''' <summary>
    ''' Record identifier passed to every print call; it stays -1 unless it is set from outside the
    ''' form.
    ''' </summary>
    Public RowID_ As Long = -1
    Public CalledForm_ As Form = Nothing

#End Region

#Region "Form Events"

    Private Sub ThisForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

        Catch ex As Exception

        End Try
    End Sub


    Private Sub ThisForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.F2

                Case Keys.F3

                ' Escape closes the form through the exit button's click handler.
                Case Keys.Escape
                    btnExit.PerformClick()
            End Select
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            FormLoadEvents()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPrintCount.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Marking the key handled and suppressed stops Enter from being processed further
                ' before printing starts.
                e.Handled = True : e.SuppressKeyPress = True
                btnPrint.PerformClick()
        End Select
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Try
            If Not Validating_() Then Exit Sub

            Dim i As Integer
            ' The text becomes the loop bound by implicit conversion, so "3" prints three times
            ' and "0" prints nothing before the form closes.
            For i = 1 To txtPrintCount.Text
                Fix_Reports.Print_WhDoc(RowID_, cboDefaultFix_Reports_ID.SelectedValue, "")
            Next
            Me.Close()

        Catch ex As Exception
            Msg.Err(ex.Message, "خطا")
        End Try
    End Sub

#End Region

#Region "Methods"

    Private Function Validating_() As Boolean
        ' Only the numeric form is checked; with MaxLength 1 this leaves a single digit from 0 to
        ' 9.
        If Not IsNumeric(txtPrintCount.Text) Then
            Msg.Err("تعداد چاپ صحیح نمی باشد", "خطا")
            txtPrintCount.Focus() : Return False
        End If

        Return True
    End Function

    Private Sub FormLoadEvents()
        Try
            txtPrintCount.MaxLength = 1
            txtPrintCount.Text = AppUserSettings_.PrintCount

            Fill_Combo()
        Catch ex As Exception
            Msg.Err(ex.Message, "خطا")
        End Try
    End Sub

    Private Sub Fill_Combo()
        Dim DT_Fix_Reports As DataTable

        Dim objFix_Reports As New SR_DatabaseLayer.General.Fix_Reports

        ' Only report rows with RowID 1 to 4 are offered as layouts.
        DT_Fix_Reports = objFix_Reports.Select_All("AND RowID IN(1,2,3,4)")

        With cboDefaultFix_Reports_ID
            .DataSource = DT_Fix_Reports
            .DisplayMember = "RowName"
            .ValueMember = "RowID"
            ' Preselects the user's default layout; its value is what btnPrint_Click passes to the
            ' print call.
            .SelectedValue = AppUserSettings_.DefaultFix_Reports_ID
        End With
    End Sub

#End Region

End Class
