' Lets the user add and remove invoice increases (extra charges) for a warehouse document held
' open in a parent FrmNewWhDoc form, each entered as a fixed amount or as a percent of that form's
' total price. The temporary rows, their connection and their insert and delete routines all
' belong to the parent form, so CalledForm_FrmNewWhDoc_ must be assigned before the form loads. On
' load the parent's total is copied in and the grid is filled. Saving validates, inserts and
' refreshes, and each refresh writes the new increase total back to the parent.
#Region "imports"
Option Explicit On
Imports SR_DatabaseLayer
Imports SR_Common
Imports SR_Common.Security
Imports AmirLibrary
#End Region

Public Class FrmNewWhDocHInvoiceIncrease

#Region "Constants"
    ''' <summary>
    ''' Prefix for the location text written to the error log by every handler in the form.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewWhDocHInvoiceIncrease\"

#End Region

#Region "Variables"
    Public RowID_ As Long = -1
    Public CalledForm_ As System.Windows.Forms.Form = Nothing
    ''' <summary>
    ''' Parent document form that supplies the total price, the temp connection and the temp-table
    ''' methods; every data operation here goes through it.
    ''' </summary>
    Public CalledForm_FrmNewWhDoc_ As FrmNewWhDoc

#End Region

#Region "ClassForm Events"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()
    End Sub

#End Region

#Region "Form Events"
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description) '61204251554
        End Try
    End Sub

    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            SaveSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description) '61206081109
        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    ' Escape closes the form and F2 saves the entry, both by clicking the matching
                    ' button so its own handling runs.
                    btnExit.PerformClick()

                Case Keys.F2
                    btnSaveAndNew.PerformClick()

                Case Keys.F3
                    Exit Sub

            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description) '61204251633
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FormLoadEvents()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description) '61108071008
        End Try
    End Sub

    ''' <summary>
    ''' Enter in any entry field is swallowed and turned into a Tab, moving focus to the next
    ''' control instead of beeping or submitting.
    ''' </summary>
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIncreasePercent.KeyDown, _
                                                                txtRowDesc.KeyDown, cboInvoiceIncrease.KeyDown, txtIncreasePrice.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                e.SuppressKeyPress = True
                SendKeys.Send("{TAB}")
        End Select
    End Sub

    ''' <summary>
    ''' The Focused checks in this handler and the price handler mean only user typing reacts;
    ''' programmatic assignments such as Calc_Percent filling the price box or CLEAR_DATA_ do not
    ''' start further changes.
    ''' </summary>
    Private Sub txtIncreasePercent_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIncreasePercent.TextChanged
        If txtIncreasePercent.Focused Then
            Calc_Percent()
        End If
    End Sub

    ''' <summary>
    ''' Typing an amount directly drops any percent, so a saved row has either a percent or a plain
    ''' amount, not a stale pair.
    ''' </summary>
    Private Sub txtIncreasePrice_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIncreasePrice.TextChanged
        If txtIncreasePrice.Focused Then
            txtIncreasePercent.Text = ""
            If IsNumeric(sender.text) Then
                ' Reformats with thousands separators as the user types (for example 12500 becomes
                ' 12,500) and sends End so the caret stays after the last digit.
                sender.text = CDec(sender.text).ToString("#,##0")
                SendKeys.Send("{END}")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes every selected grid row inside one transaction on the parent's temp connection, so
    ''' the batch either all goes or all stays.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim MustSelectItemCount As Integer = GridEX1.SelectedItems.Count
        If MustSelectItemCount = 0 Then Exit Sub

        Dim DeletedCount As Integer = 0
        Dim CancelAll As Boolean = False
        Dim tr As SqlClient.SqlTransaction = CalledForm_FrmNewWhDoc_.cn_Temp.BeginTransaction
        With ProgressBarItem1
            .Visible = True
            .Maximum = MustSelectItemCount
            .Minimum = 0
            .Value = 0
        End With
        Try
            Dim str As String

            str = "آیا از حذف رکوردهای انتخاب شده مطمئن هستید" & vbCrLf & vbCrLf
            ' Declining returns at once; the Finally block still runs with CancelAll False and
            ' commits the unused transaction, deleting nothing.
            If Msg.Delete(str, "تائید حذف") = MsgBoxResult.No Then
                Exit Sub
            End If

            For Each item As Janus.Windows.GridEX.GridEXSelectedItem In GridEX1.SelectedItems
                ' A missing or non-numeric RowID cell is read as -1. This local hides the form's
                ' RowID_ field.
                Dim RowID_ As Long = Convert.ToInt64(AmirValidation.Validating.GetNumericValue(item.GetRow.Cells("RowID").Value, -1))
                If CalledForm_FrmNewWhDoc_.Delete_TempWhDocHInvoiceIncrease(RowID_, tr) = True Then
                    DeletedCount = DeletedCount + 1
                Else
                    ' The first failed delete stops the loop, puts the grid cursor on the failing
                    ' row and makes Finally roll back every delete already done in this batch.
                    CancelAll = True
                    Me.GridEX1.MoveTo(item.GetRow)
                    Exit For
                End If
                ProgressBarItem1.Value += 1
                ' Lets the progress bar repaint between rows.
                My.Application.DoEvents()
            Next
        Catch ex As Exception
            CancelAll = True
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub btnDelete_Click(...) Handles btnDelete.Click", Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            ' The grid is refilled only when something was deleted, which also refreshes the
            ' parent's increase total.
            If CancelAll = False Then
                tr.Commit()
                If DeletedCount > 0 Then
                    Msg.Info("تعداد " & DeletedCount.ToString & " رکورد حذف گردید ", "توجه")
                    Fill_Grid()
                End If
            Else
                tr.Rollback()
            End If
            tr.Dispose()
            ProgressBarItem1.Visible = False
        End Try
    End Sub

    Private Sub btnSaveAndNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAndNew.Click
        SaveData(False)
    End Sub

#End Region

#Region "Functions And Subroutines"
    ''' <summary>
    ''' Each step must pass before the next; on a failed check or insert the inputs are left as
    ''' typed so the user can correct them.
    ''' </summary>
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)

        If Validating_() = False Then
            Exit Sub
        End If

        If INSERT_() = False Then
            Exit Sub
        End If

        Fill_Grid()
        CLEAR_DATA_()
    End Sub

    Private Sub SHOW_INFO_()
        Try
            ' The total is copied once, on load; Calc_Percent reads this local copy.
            Me.txtTotalPrice.Text = CalledForm_FrmNewWhDoc_.txtTotalPrice.Text
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SHOW_INFO_()", Err.Description) '61108071018
        End Try
    End Sub

    Private Sub FormLoadEvents()
        Try
            txtRowDesc.MaxLength = 500
            txtIncreasePercent.MaxLength = 5

            FormLoad_Validation()
            Set_ucf_Properties()
            Fill_Combo()
            ' SHOW_INFO_ must run before any percent is calculated, and the grid fill pushes the
            ' current increase total back to the parent.
            SHOW_INFO_()
            Fill_Grid()
            ' Set after layout so the form cannot be shrunk below its opening size.
            Me.MinimumSize = Me.Size

            SetUserAccess()
            LoadSettings()
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description) '61204061749
        End Try
    End Sub

    Private Sub CLEAR_DATA_()
        txtIncreasePrice.Text = ""
        txtIncreasePercent.Text = ""
        txtRowDesc.Text = ""
        ' Focus returns to the type combo, ready for the next row.
        cboInvoiceIncrease.SelectedItem = Nothing
        cboInvoiceIncrease.Text = ""
        cboInvoiceIncrease.Focus()
    End Sub

    Private Sub Fill_Combo()
        Dim DT As DataTable
        Dim objEntity As New Salesroom.InvoiceIncrease
        Dim where As String = ""
        where &= vbNewLine
        ' Loads every increase type, active or not, with RowID as the stored value and RowName
        ' shown.
        DT = objEntity.Select_All(Enums.IsActive.All, where)
        With cboInvoiceIncrease
            .DataSource = DT
            .ValueMember = "RowID"
            .DisplayMember = "RowName"
        End With
        objEntity = Nothing
    End Sub

    Private Sub Set_ucf_Properties()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description) '61204030934
        End Try
    End Sub

    Private Sub FormLoad_Validation()

    End Sub


    Public Sub Fill_Grid()
        Try
            ' Rows come from the parent's temp table with an empty filter string.
            Dim DataTable_ As DataTable = CalledForm_FrmNewWhDoc_.Select_All_TempWhDocHInvoiceIncrease("")
            GridEX1.DataSource = DataTable_


            ' The amount is taken from the grid's total row, so it is the sum of IncreasePrice
            ' over all rows; an empty grid gives 0.
            Dim IncreasePrice As Decimal = AmirValidation.Validating.GetNumericValue(GridEX1.GetTotalRow.Cells("IncreasePrice").Value, 0)
            CalledForm_FrmNewWhDoc_.txtTotalIncrease.Text = IncreasePrice.ToString("#,##0")

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description) '61012031014
        End Try
    End Sub

    ''' <summary>
    ''' When a percent is present the amount is first recalculated from it, so what is checked and
    ''' saved always matches the percent.
    ''' </summary>
    Private Function Validating_() As Boolean
        Dim _percent As Decimal = AmirValidation.Validating.GetNumericValue(txtIncreasePercent.Text, 0)
        Dim _OutputType As Enums.Fix_PercentOrPrice = Enums.Fix_PercentOrPrice.Price
        If _percent > 0 Then
            Calc_Percent()
            _OutputType = Enums.Fix_PercentOrPrice.Percent
        End If

        If cboInvoiceIncrease.SelectedValue <= 0 Then
            Msg.Err("نوع اضافات را انتخاب کنید", "خطا")
            cboInvoiceIncrease.Focus()
            Return False
        End If

        ' A percent is accepted only up to 99; amounts must be numeric and not negative.
        If _OutputType = Enums.Fix_PercentOrPrice.Percent AndAlso _percent > 99 Then
            Msg.Err("درصد اضافات صحیح نمی باشد", "خطا")
            txtIncreasePercent.Focus()
            Return False
        End If

        If IsNumeric(txtIncreasePrice.Text) = False Then
            Msg.Err("مبلغ صحیح نمی باشد", "خطا")
            txtIncreasePrice.Focus()
            Return False
        End If

        If CDec(txtIncreasePrice.Text) < 0 Then
            Msg.Err("مبالغ منفی قابل قبول نیستند", "خطا")
            txtIncreasePrice.Focus()
            Return False
        End If

        Return True
    End Function

    Private Function INSERT_() As Boolean
        INSERT_ = False
        Try
            ' When the amount was typed directly the percent box is blank and 0 is saved as the
            ' percent.
            Dim _percent As Decimal = AmirValidation.Validating.GetNumericValue(txtIncreasePercent.Text, 0)
            If Me.CalledForm_FrmNewWhDoc_.Insert_TempWhDocHInvoiceIncrease(CLng(cboInvoiceIncrease.SelectedValue), _
                                            _percent, CDec(txtIncreasePrice.Text), txtRowDesc.Text) = True Then
                INSERT_ = True
            End If

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function INSERT_()", Err.Description)
            ' On an exception the error is shown and the function keeps its False result, so
            ' SaveData stops before refreshing.
            ClsGeneral.MsgLastError()

        Finally
        End Try
    End Function

    ''' <summary>
    ''' Amount = percent × total / 100, rounded for display; with a total of 2,000,000 and 5 percent
    ''' the box gets 100,000. A zero or missing total or percent gives 0.
    ''' </summary>
    Private Sub Calc_Percent()
        Dim _totalPrice As Decimal = AmirValidation.Validating.GetNumericValue(txtTotalPrice.Text, 0)
        Dim _percent As Decimal = AmirValidation.Validating.GetNumericValue(txtIncreasePercent.Text, 0)
        Dim Price_ As Decimal = 0
        If _percent > 0 And _totalPrice > 0 Then
            Price_ = (_percent * _totalPrice) / 100
        End If
        txtIncreasePrice.Text = Price_.ToString("#,##0")
    End Sub

    Private Sub LoadSettings()
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            ' Grid colours come from user settings, then the shared style helper is applied.
            ClsGeneral.SetDatagridviewStyle(GridEX1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description) '61104191003
        End Try
    End Sub

    Private Sub SaveSettings()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description) '61104191018
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description) '61207071010
        End Try
    End Sub

    ''' <summary>
    ''' Only the MelvetiaSkin product changes anything, giving the exit button its skin image; other
    ''' products keep the designer defaults.
    ''' </summary>
    Public Sub LoadProductSettings()
        Try
            Select Case PublicVariables.ProductName_
                Case Enums.ProductName.SalesroomAddinFor7
                    Exit Sub

                Case Enums.ProductName.MelvetiaSkin
                    btnExit.Image = My.Resources.MelvetiaSkin_Exit3

            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description) '61303040926
        End Try
    End Sub

#End Region

End Class
