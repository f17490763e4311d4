' Records that one payable cheque has been passed. The form shows the cheque's amount and page
' serial and takes a pass date and a description. On save it writes a detail row, marks the cheque
' header as passed and posts an accounting document, all inside one SQL transaction. The caller
' must set ChequePayH_ID_ before the form loads, because loading, validation and the insert all
' read the header by that id. Saving runs from the save button or F3 through SaveData, which
' validates, inserts, closes the form and then refreshes the list form stored in CalledForm_.
' Errors are written to LastErrorDesc_ and the error log instead of being rethrown.
Imports AmirLibrary.FarsiDate
Imports AmirLibrary.Msg
Imports AmirLibrary.AmirValidation.Validating
Imports SR_Common
Imports SR_Common.PublicVariables
Imports SR_Common.Controls
Imports SR_DatabaseLayer.Salesroom
Imports SR_DatabaseLayer

Public Class FrmNewChequePayD_1

#Region "Declarations"
	Private Const ClassFullName_ As String = "ValroBex\Public Class FrmNewChequePayD_1\"
	''' <summary>
	''' Id of the cheque header this form acts on. It is -1 until the caller sets it, and it must be
	''' set before the form is shown because ThisForm_Load reads it.
	''' </summary>
	Public ChequePayH_ID_ As Int64 = -1
	''' <summary>
	''' Form that opened this one. After a successful save, SaveData refreshes it only if it is a
	''' FrmSelectChequePayH or a FrmAlarmCheckPay.
	''' </summary>
	Public CalledForm_ As System.Windows.Forms.Form = Nothing
#End Region

#Region "Form Events"
	''' <summary>
	''' Load Products Settings
	''' </summary>
	''' <remarks></remarks>
	Public Sub New()

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		LoadProductSettings()

	End Sub
	''' <summary>
	''' Called from the constructor, so the product-specific button images are in place before the
	''' form is first shown.
	''' </summary>
	Public Sub LoadProductSettings()

		Try

			' SalesroomFendebex keeps the designer images.
			Select Case ProductName_
				Case Enums.ProductName.SalesroomFendebex
				Case Enums.ProductName.SalesroomMelvetia
					btnSaveAndClose.Image = My.Resources.MelvetiaSkin_Save1
					btnExit.Image = My.Resources.MelvetiaSkin_Exit3
			End Select

		Catch ex As Exception
			LastErrorDesc_ = Err.Description
			ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
		End Try

	End Sub

	Private Sub btnExit_Click(ByVal sender As System.Object, _
	 ByVal e As System.EventArgs) Handles btnExit.Click

		Try

			Me.Close()

		Catch ex As Exception
			LastErrorDesc_ = Err.Description
			SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", Err.Description)
		End Try

	End Sub

	Private Sub btnSaveAndClose_Click(ByVal sender As System.Object, _
	 ByVal e As System.EventArgs) Handles btnSaveAndClose.Click

		SaveData(True)

	End Sub
	''' <summary>
	''' Runs on every close, including the Me.Close inside SaveData, so a failure in SaveSettings is
	''' only logged and never stops the close.
	''' </summary>
	Private Sub ThisForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

		Try
			SaveSettings()
		Catch ex As Exception
			LastErrorDesc_ = Err.Description
			SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
		End Try

	End Sub

	''' <summary>
	''' Escape and F3 go through PerformClick, so the keyboard shortcuts run exactly the same
	''' handlers as the buttons.
	''' </summary>
	Private Sub ThisForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

		Try

			Select Case e.KeyCode
				Case Keys.Escape
					btnExit.PerformClick()
				Case Keys.F2
				Case Keys.F3
					btnSaveAndClose.PerformClick()
			End Select

		Catch ex As Exception
			LastErrorDesc_ = Err.Description
			SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
		End Try

	End Sub

	Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		Try

			FormLoadEvents()

		Catch ex As Exception
			LastErrorDesc_ = Err.Description
			ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
		End Try

	End Sub

	Private Sub TextBoxes_KeyDown(ByVal sender As System.Object, _
	ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRowDesc.KeyDown, _
	txtChequePrice.KeyDown, _
	txtPageSerial.KeyDown

		'handle "Enter" key press event for all textboxes
		Select Case e.KeyCode
			' Handled and SuppressKeyPress stop the textbox from processing Enter itself, and the
			' sent TAB moves focus to the next control in tab order.
			Case Keys.Enter
				e.Handled = True
				e.SuppressKeyPress = True
				Windows.Forms.SendKeys.Send("{TAB}")
		End Select

	End Sub
#End Region

#Region "Main Sub"
	''' <summary>
	''' Steps run in order. A failed validation or insert exits early and leaves the form open with
	''' the entered data. The parent refresh runs only after a successful insert, and it checks only
	''' whether the parent is visible, not whether this form is closing.
	''' </summary>
	Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)

		If Validating_() = False Then Exit Sub
		If INSERT_() = False Then Exit Sub
		If IsCloseAfterSave_ = True Then
			Me.Close()
		Else
			CLEAR_DATA_()
		End If

		'*** Update or ReFilling father form (FrmSelectChequePayH) ***
		If IsNothing(CalledForm_) = False Then

			If TypeOf (CalledForm_) Is FrmSelectChequePayH Then

				Dim fmSelect As FrmSelectChequePayH = DirectCast(CalledForm_, FrmSelectChequePayH)
				If fmSelect.Visible = True Then
					fmSelect.Fill_Grid()
					' Refills the parent grid and moves its cursor to the row whose RowID equals
					' ChequePayH_ID_, so the cheque that was just passed stays selected.
					fmSelect.GridEX1.Find(fmSelect.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, ChequePayH_ID_, -1, 1)
				End If

			End If

			If TypeOf (CalledForm_) Is FrmAlarmCheckPay Then

				Dim fmSelect As FrmAlarmCheckPay = DirectCast(CalledForm_, FrmAlarmCheckPay)
				If fmSelect.Visible = True Then
					fmSelect.Fill_Grid()
					fmSelect.GridEX1.Find(fmSelect.GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, ChequePayH_ID_, -1, 1)
				End If

			End If

		End If

	End Sub

	''' <summary>
	''' Returns False after showing a message, so SaveData stops before any database write. This
	''' status read is separate from, and earlier than, the transaction that INSERT_ opens.
	''' </summary>
	Private Function Validating_() As Boolean

		Dim cChequePayD As New ChequePayD

		' The description is cleaned here, before the insert, so the stored text is the trimmed
		' version with extra blanks removed.
		txtRowDesc.Text = GetRemoveExtraBlank(txtRowDesc.Text.Trim)

		'*** Test Date ***
		If Test_Date(ucFDate.Value) <> "" Then
			' Test_Date returns an empty string for an acceptable date and a message otherwise.
			' That message is shown and focus goes back to the date control.
			Err(Test_Date(ucFDate.Value), "خطا")
			ucFDate.Focus()
			Return False
		End If

		'*** Fix_ChequePayStatus Check ***
		If cChequePayD.Get_Fix_ChequePayStatus_ID(ChequePayH_ID_) = Enums.Fix_ChequePayStatus.Pass Then
			' Rejects a cheque whose status is already Pass, so a second detail row and accounting
			' document are not posted for it.
			Err("این چک قبلآ پاس شده است", "خطا")
			Return False
		End If

		Return True

	End Function

	''' <summary>
	''' All four steps share one transaction. IsSuccess_ gates each step, so the first failure skips
	''' the remaining steps and everything is rolled back. The function returns True only after
	''' Commit.
	''' </summary>
	Private Function INSERT_() As Boolean

		Dim result_ As Boolean = False
		Dim IsSuccess_ As Boolean = True
		Dim cnSaleroom As New SqlClient.SqlConnection(CnString)
		Dim sqlTrans As SqlClient.SqlTransaction

		Try

			cnSaleroom.Open()
			sqlTrans = cnSaleroom.BeginTransaction

			' A fresh GUID is passed to Insert_ and then used to find the new detail row's RowID,
			' because Insert_ returns only a Boolean.
			Dim UniqueIdentifier As Guid = Functions.Get_UniqueIdentifier()
			Dim ChequePayD_ID_ As Int64 = -1

			Dim cChequePayD As New ChequePayD(sqlTrans, cnSaleroom)
			Dim cChequePayH As New ChequePayH(sqlTrans, cnSaleroom)
			Dim dt As DataTable = cChequePayH.Select_By_RowID(ChequePayH_ID_)
			Dim BankAccount_ID_ As Int64 = -1

			If dt.Rows.Count > 0 Then
				' The bank account is taken from the header row and stays -1 if no row is found.
				' It is used only by the balance check below.
				BankAccount_ID_ = Convert.ToInt64(GetNumericValue(dt.Rows(0)("BankAccount_ID"), -1))
			End If

			If IsSuccess_ = True Then
				If cChequePayD.Insert_(ChequePayH_ID_, _
				 Enums.Fix_ChequePayStatus.Pass, _
				 ucFDate.Value, _
				 txtRowDesc.Text, _
				 UniqueIdentifier) = False Then
					IsSuccess_ = False
				End If
			End If
			' AutoDoc.ChequePay_2 needs this detail-row id to build the accounting document.
			ChequePayD_ID_ = Functions.Get_RowID_By_UniqueIdentifierValue("ChequePayD", UniqueIdentifier.ToString)

			If IsSuccess_ = True Then
				If cChequePayH.Update_Fix_ChequePayStatus_ID(ChequePayH_ID_, _
				 Enums.Fix_ChequePayStatus.Pass) = False Then
					IsSuccess_ = False
				End If
			End If

			If IsSuccess_ = True Then
				Dim cAutoDoc As New Accounting.AutoDoc(sqlTrans, cnSaleroom)
				If cAutoDoc.ChequePay_2(ChequePayD_ID_) = False Then
					IsSuccess_ = False
				End If
			End If

			' When PreventNegateBankAccount is on, the remainder for the header's bank account is
			' checked after posting. A remainder of -500,000 fails the save with a balance
			' message; a remainder of 0 passes.
			If IsSuccess_ = True AndAlso _
			AppSettings_.PreventNegateBankAccount = True Then
				Dim RemainPrice_ As Decimal = Functions.Get_LastRemainderAcc2(Enums.Fix_Acc2Type.BankAccount, BankAccount_ID_, Enums.RemainderType.WithoutSanad)
				If RemainPrice_ < 0 Then
					IsSuccess_ = False
					LastErrorDesc_ = "موجودی حساب بانکی کافی نمی باشد"
				End If
			End If

			If IsSuccess_ = True Then
				sqlTrans.Commit()
				result_ = True
			Else
				' LastErrorDesc_ is set before MsgLastError is called, so the balance message
				' above is the one held in LastErrorDesc_ at that point.
				sqlTrans.Rollback()
				ClsGeneral.MsgLastError()
				result_ = False
			End If

		Catch ex As Exception
			LastErrorDesc_ = Err.Description
			ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function INSERT_()", Err.Description)
			ClsGeneral.MsgLastError()
			result_ = False

		Finally

			' Runs on every path. If an exception occurred before Commit, closing the
			' SqlConnection rolls back the pending transaction.
			cnSaleroom.Close()
			sqlTrans = Nothing
			cnSaleroom.Dispose()

		End Try

		Return result_

	End Function

	''' <summary>
	''' Shows the amount with thousands separators, so 1500000 becomes 1,500,000. If no header row
	''' is found, both boxes keep their current text.
	''' </summary>
	Private Sub SHOW_INFO_()

		Try

			Dim cChequePayH As New ChequePayH
			Dim dt As New DataTable
			dt = cChequePayH.Select_By_RowID(ChequePayH_ID_)

			If dt.Rows.Count > 0 Then
				txtChequePrice.Text = GetNumericValue(dt.Rows(0)("ChequePrice"), 0).ToString("#,##0")
				txtPageSerial.Text = GetStringValue(dt.Rows(0)("PageSerial"), "")
			End If

			dt.Dispose()
			cChequePayH = Nothing

		Catch ex As Exception

			LastErrorDesc_ = Err.Description
			ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SHOW_INFO_()", Err.Description)
		End Try
	End Sub
#End Region

#Region "Load Sub"
	''' <summary>
	''' The date control is initialised before today's date is assigned to it. MinimumSize is taken
	''' from the designer size, so the form can grow but cannot shrink below that size.
	''' </summary>
	Private Sub FormLoadEvents()

		Try

			'***set some custom properties***
			txtRowDesc.MaxLength = 500
			'***initialize ucFarsiDate***
			Set_ucf_Properties()
			'***Fill all ComboBoxes***
			Fill_Combo()
			'***Today Date***
			ucFDate.Value = strFarsiDate
			'***Show Cheque Info***
			SHOW_INFO_()
			'***Set AutoComplete Sourse***
			Set_AutoComplete_Sourse()
			'***Set Minimum Size of This Form***
			Me.MinimumSize = Me.Size
			'***User Access***
			SetUserAccess()
			'***Load Settings***
			LoadSettings()

		Catch ex As Exception
			LastErrorDesc_ = Err.Description
			ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
		End Try

	End Sub

	Private Sub Set_ucf_Properties()

		Try


		Catch ex As Exception
			LastErrorDesc_ = Err.Description
			ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_ucf_Properties()", Err.Description)
		End Try

	End Sub

	Private Sub CLEAR_DATA_()

	End Sub

	Private Sub Fill_Combo()

	End Sub
	Private Sub Set_AutoComplete_Sourse()

		Try

			If AppSettings_.IsAutoCompleteActive = True Then
				Dim dt As New DataTable
				' Fetches earlier RowDesc values from ChequePayD. The first column of each row
				' becomes a suggestion, and the description box suggests and appends matching text
				' as the user types.
				dt = SR_DatabaseLayer.Salesroom.Functions.Get_AutoComplete("RowDesc", "ChequePayD", "")
				Dim AC As New AutoCompleteStringCollection

				For i As Integer = 0 To dt.Rows.Count - 1
					AC.Add(dt.Rows(i).Item(0).ToString)
				Next

				With txtRowDesc
					.AutoCompleteSource = AutoCompleteSource.CustomSource
					.AutoCompleteMode = AutoCompleteMode.SuggestAppend
					.AutoCompleteCustomSource = AC
				End With
			End If

		Catch ex As Exception
			LastErrorDesc_ = Err.Description
			ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Set_AutoComplete_Sourse()", Err.Description)
		End Try
	End Sub

	Private Sub LoadSettings()

		Try


		Catch ex As Exception
			LastErrorDesc_ = Err.Description
			SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
		End Try

	End Sub
	Private Sub SaveSettings()

		Try


		Catch ex As Exception
			LastErrorDesc_ = Err.Description
			SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
		End Try

	End Sub
	Private Sub SetUserAccess()

		Try
		Catch ex As Exception
			LastErrorDesc_ = Err.Description
			SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
		End Try
	End Sub

#End Region

End Class
