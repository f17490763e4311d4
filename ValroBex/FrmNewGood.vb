' Provides the form for adding, editing or viewing one goods record of type Kala: barcode, names,
' prices, measure units, discount and tax groups, order point, a picture, and a grid of barcodes
' per coding system. Callers set FormMode_ and RowID_ before showing it. Loading runs
' FormLoadEvents, which sets the lookup filters, fills the grid and, in Edit or Show mode, reads
' the stored record through SHOW_INFO_. Both save buttons and F2/F3 go through SaveData, which
' runs Validating_ and then INSERT_ or UPDATE_; each writes the good, its image and its
' coding-system rows in one SQL transaction. After a save the form closes or clears for the next
' entry, and a visible calling FrmSelectGood is refreshed.
Imports DevComponents.DotNetBar
Imports Janus.Windows.GridEX
Imports Msg = AmirLibrary.Msg
Imports AmirLibrary.Common.Common
Imports AmirLibrary.AmirValidation
Imports AmirLibrary.AmirValidation.Validating
Imports SR_Common
Imports SR_Common.PublicVariables
Imports SR_Common.ErrorLog

''' <summary>
''' The form opens in New mode with no record by default. Edit and Show need both FormMode_ and
''' RowID_ assigned before Load runs, because FormLoadEvents reads them once to configure
''' everything.
''' </summary>
Public Class FrmNewGood

#Region "Constants"

    '- This constant shows this class full name containing namespace
    Private Const ClassFullName_ As String = "ValroBex\" & _
                                          "Public Class FrmNewGood\"

#End Region

#Region "Variables"

    ''' <summary>
    ''' Read by nearly every handler: load configuration, grid syncing, measure unit changes and
    ''' SaveData. Changing it after the form has loaded does not reconfigure the controls.
    ''' </summary>
    Public FormMode_ As Enums.FrmNewEditModes = Enums.FrmNewEditModes.New_
    ''' <summary>
    ''' Primary key of the good being edited or shown. It stays -1 in New mode, and INSERT_ never
    ''' assigns it, so after Save and New it is still -1. Validating_, Fill_Grid and
    ''' Set_ucfDefault_MeasureUnit_ID_Properties pass it as is.
    ''' </summary>
    Public RowID_ As Long = -1

    '- Only for setting FrmSelectGood properties after save
    Public CalledForm_ As Form = Nothing

#End Region

#Region "Constructor"

    Public Sub New()
        InitializeComponent()
        ' Must follow InitializeComponent, which sets the designer images that this call replaces
        ' for the Melvetia product.
        LoadProductSettings()
    End Sub

#End Region

#Region "Form Events"

    '- Handles pressing Esc for closing form and F2, F5 for saving records
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                 Handles Me.KeyDown
        ' Focus moves to a save button before PerformClick so the control being edited loses focus
        ' before saving starts. PerformClick does nothing on a button that is disabled or hidden,
        ' so in Show mode F2, F3 and F5 have no effect.
        Try
            Select Case e.KeyCode
            Case Keys.Escape 'Close Form
                btnExit.PerformClick()
            Case Keys.F2 ' Save Data & New
                btnSaveAndNew.Focus()
                btnSaveAndNew.PerformClick()
            Case Keys.F3 ' Save Data & Close
                btnSaveAndClose.Focus()
                btnSaveAndClose.PerformClick()
            Case Keys.F5 ' Go to Grid
                btnGotoGrid.PerformClick()
            End Select
        Catch ex As Exception
            ' In a Catch block, Err.Number and Err.Description describe the caught exception. The
            ' description is kept in LastErrorDesc_ and logged with the class path and method
            ' signature; the error is not shown to the user.
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, _
                     ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", _
                     Err.Description)
        End Try
    End Sub

    '- Calls FormLoadEvents when form is loaded
    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
                              Handles Me.Load
        Try
            ' All load work runs inside this Try, so an exception partway through leaves the
            ' remaining load steps unrun. The error is only logged.
            FormLoadEvents()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, _
                     ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", _
                     Err.Description)
        End Try
    End Sub

    '- Saves settings before form is closed
    Private Sub ThisForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                                     Handles Me.FormClosing
        Try
            ' Closing is never cancelled here; any error from SaveSettings is only logged.
            SaveSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, _
                     ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", _
                     Err.Description)
        End Try
    End Sub

    '- Handles EnterKeyDown for textboxes
    Private Sub TextBoxes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                                  Handles txtRowCode.KeyDown, txtRowName.KeyDown, _
                                          txtRowNameEN.KeyDown, txtRowNameAlias.KeyDown, _
                                          txtRowDesc.KeyDown, txtOrderPoint.KeyDown
        ' Enter acts like Tab in these text boxes. SuppressKeyPress stops the Enter character from
        ' reaching the box, and SendKeys moves focus to the next control in tab order.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            e.SuppressKeyPress = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

#End Region

#Region "Control Events"

    '- Closes form
    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                              Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, _
                     ClassFullName_ & "Private Sub btnExit_Click(...) Handles btnExit.Click", _
                     Err.Description)
        End Try
    End Sub

    '- Calls SaveData for saving data
    Private Sub btnSaveAndNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                                    Handles btnSaveAndNew.Click
        SaveData(False)
    End Sub

    '- Calls SaveData for saving data
    Private Sub btnSaveAndClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                                      Handles btnSaveAndClose.Click
        SaveData(True)
    End Sub

    '- Fills RowCode of Default grid row with txtRowCode.Text
    Private Sub txtRowCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
                                       Handles txtRowCode.TextChanged
        ' Keeps the default coding-system row's barcode equal to the main barcode while typing.
        ' Typing "123" sets RowCode of every row flagged IsDefaultCodingSystems to "123". Show
        ' mode is skipped. Exceptions are swallowed, for example while the grid has no matching
        ' columns yet.
        If FormMode_ = Enums.FrmNewEditModes.New_ Or FormMode_ = Enums.FrmNewEditModes.Edit_ Then
            Try
                For _Row As Integer = 0 To GridEX1.RowCount - 1
                    If GetBooleanValue(GridEX1.GetRow(_Row).Cells("IsDefaultCodingSystems").Value, False) = True Then
                        GridEX1.GetRow(_Row).BeginEdit()
                        GridEX1.GetRow(_Row).Cells("RowCode").Value = txtRowCode.Text
                        GridEX1.GetRow(_Row).EndEdit()
                    End If
                Next
            Catch ex As Exception
            End Try
        End If
    End Sub

    '- Changes Application Current Language To English if txtRowNameEN is Focused
    Private Sub txtRowNameEN_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                                      Handles txtRowNameEN.GotFocus
        Try
            ' txtRowNameEN takes English input, so the input language switches on entry and
            ' switches back when the box loses focus.
            Set_Application_CurrentLanguageToEnglish()
        Catch ex As Exception

        End Try
    End Sub

    '- Changes Application Current Language To Farsi if txtRowNameEN is LostFocus
    Private Sub txtRowNameEN_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                                       Handles txtRowNameEN.LostFocus
        Try
            Set_Application_CurrentLanguageToFarsi()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnSelectPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                       Handles btnSelectPicture.Click
        ' The dialog result is not checked. A new dialog starts with an empty FileName, so an
        ' empty name after ShowDialog means the user cancelled.
        Using _OpenFileDialog As New System.Windows.Forms.OpenFileDialog()
            With _OpenFileDialog
                .Filter = "*.jpg|*.jpg"
                .ShowDialog()
                If (.FileName.Trim.Length > 0) Then
                    Dim _OldImage As System.Drawing.Image = PictureBox1.Image
                    ' Image.FromFile keeps the file locked while the image lives, so the picture
                    ' is copied into a new Bitmap and the file image is disposed at End Using. The
                    ' previous image is disposed only after the PictureBox holds the new one.
                    Using _FileImage As System.Drawing.Image = System.Drawing.Bitmap.FromFile(.FileName)
                        PictureBox1.Image = New System.Drawing.Bitmap(_FileImage)
                    End Using
                    If _OldImage IsNot Nothing Then _OldImage.Dispose()
                End If
            End With
        End Using
    End Sub

    Private Sub btnImageViaWebCam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                        Handles btnImageViaWebCam.Click
        Try
            ' The webcam dialog exposes the captured picture through its Image property. Nothing
            ' there means no capture, and the current picture is kept.
            Dim _FrmImageViaWebCam As New FrmImageViaWebCam
            _FrmImageViaWebCam.ShowDialog()
            If Not IsNothing(_FrmImageViaWebCam.Image) Then
                PictureBox1.Image = _FrmImageViaWebCam.Image
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnRemovePicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                       Handles btnRemovePicture.Click
        ' A cleared picture matters on save: UPDATE_ then calls UPDATE_Image_To_Null, so the
        ' stored image is removed.
        PictureBox1.Image = Nothing
    End Sub

    '- Open picture with appropriate program if it is assosiated
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                  Handles PictureBox1.Click

        ' Clicking an empty picture acts like the select button, but only while that button is
        ' enabled and visible, which excludes Show mode. Clicking a filled picture opens a
        ' temporary copy with the system's associated program.
        If PictureBox1.Image Is Nothing Then
            If btnSelectPicture.Enabled And btnSelectPicture.Visible Then
                btnSelectPicture.PerformClick()
            End If
        Else
            OpenFileByOperatingSystem()
        End If
    End Sub

    '- Calls Set_ucfDefault_MeasureUnit_ID_Properties for reseting ucfDefault_MeasureUnit_ID properties
    Private Sub ucfMain_MeasureUnit_ID_selectedID_Changed() Handles ucfMain_MeasureUnit_ID.selectedID_Changed
        ' Rebuilds the default-unit filter so the newly chosen main unit is a valid default. In
        ' New mode the default follows the main unit; its own button is disabled there. In Edit
        ' mode the default is reset to -1, so Validating_ makes the user choose it again. Show
        ' mode changes nothing.
        Set_ucfDefault_MeasureUnit_ID_Properties()

        Select Case FormMode_
        Case Enums.FrmNewEditModes.New_
            ucfDefault_MeasureUnit_ID.ID = ucfMain_MeasureUnit_ID.ReturnId
        Case Enums.FrmNewEditModes.Edit_
            ucfDefault_MeasureUnit_ID.ID = -1
        Case Enums.FrmNewEditModes.Show_
        End Select
    End Sub

    Private Sub btnGotoGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                                  Handles btnGotoGrid.Click
        ' F5 toggles focus between the grid and txtRowCode. The grid gets focus only when it has a
        ' current row with a valid index, and the RowCode column is made current so typing edits
        ' the barcode directly.
        If Not GridEX1.Focused Then
            If GridEX1.RowCount > 0 Then
                If Not IsNothing(GridEX1.CurrentRow) Then
                    If GridEX1.CurrentRow.RowIndex >= 0 Then
                        GridEX1.CurrentColumn = GridEX1.CurrentTable.Columns("RowCode")
                        GridEX1.Focus()
                    End If
                End If
            End If
        Else
            txtRowCode.Focus()
        End If
    End Sub

    Private Sub GridEX1_CellUpdated(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) _
                                    Handles GridEX1.CellUpdated

        ' Case Is compares the updated column's index with the RowCode column index, so only
        ' barcode edits are handled.
        Select Case e.Column.Index

            '- Changing DefaultCodingSystem.RowCode changes txtRowCode.Text
            '- When User is editing record, But when user is adding new record,
            '- entering Enter key on last record moves focuse to txtRowCode
        Case Is = GridEX1.CurrentTable.Columns("RowCode").Index
            Try
                ' Setting txtRowCode.Text fires its TextChanged handler, which writes the same
                ' value back into the default row, so both stay equal.
                If GetBooleanValue(GridEX1.CurrentRow.Cells("IsDefaultCodingSystems").Value, False) = True Then
                    txtRowCode.Text = GetStringValue(GridEX1.CurrentRow.Cells("RowCode").Value, "")

                End If

                ' Editing the last grid row returns focus to txtRowCode, so Enter on the last
                ' barcode leaves the grid. Exceptions, such as a missing CurrentRow, are
                ' swallowed.
                If GridEX1.CurrentRow.RowIndex = GridEX1.RowCount - 1 Then
                    txtRowCode.Focus()
                End If
            Catch ex As Exception
            End Try
        End Select
    End Sub

#End Region

#Region "Functions"

    '- Saves data
    Private Sub SaveData(ByVal IsCloseAfterSave_ As Boolean)
        ' Order matters: validation, then the insert or update, then close or clear, then
        ' refreshing the caller. A failed validation or write leaves the form unchanged and open.
        If Validating_() = False Then Exit Sub

        Select Case FormMode_
        Case Enums.FrmNewEditModes.New_
            If INSERT_() = False Then Exit Sub
        Case Enums.FrmNewEditModes.Edit_
            If UPDATE_() = False Then Exit Sub
        End Select

        ' Close does not stop this method; the refresh of the calling form below still runs after
        ' closing.
        If IsCloseAfterSave_ Then
            Me.Close()
        Else
            CLEAR_DATA_()
        End If

        ' Refreshes the caller only when it is a FrmSelectGood that is still visible. In Edit mode
        ' the refreshed grid is moved to the row whose RowID equals RowID_. In New mode RowID_ is
        ' -1, so no row is sought.
        If Not IsNothing(CalledForm_) Then
            If TypeOf CalledForm_ Is FrmSelectGood Then
                Dim _Form As FrmSelectGood = CType(CalledForm_, FrmSelectGood)
                If _Form.Visible Then
                    _Form.Fill_Grid()
                    If FormMode_ = Enums.FrmNewEditModes.Edit_ Then
                        _Form.GridEX1.Find(_Form.GridEX1.CurrentTable.Columns("RowID"), _
                                           ConditionOperator.Equal, _
                                           RowID_, -1, 1)
                    End If
                End If
            End If
        End If
    End Sub

    '- Checks if data is valid for insert
    Private Function Validating_() As Boolean
        ' Runs its checks in a fixed order. The first failure shows a message, focuses the
        ' offending control and returns False. The two price warnings abort only when the user
        ' answers No. Returns True only after every check passes.
        Dim _Good As New SR_DatabaseLayer.Salesroom.Good
        Dim _Table As DataTable
        Dim _IsUniqueRowCode As Boolean = True

        ' Text fields are trimmed and inner extra blanks collapsed first, so the uniqueness checks
        ' and the saved values both use the normalized text shown back in the boxes.
        txtRowCode.Text = GetRemoveExtraBlank(txtRowCode.Text.Trim)
        txtRowName.Text = GetRemoveExtraBlank(txtRowName.Text.Trim)
        txtRowNameEN.Text = GetRemoveExtraBlank(txtRowNameEN.Text.Trim)
        txtRowNameAlias.Text = GetRemoveExtraBlank(txtRowNameAlias.Text.Trim)
        txtRowDesc.Text = GetRemoveExtraBlank(txtRowDesc.Text.Trim)

        Dim _Main_MeasureUnit_ID As Long = -1L
        '-------------------------------------------------------------------------
        _Table = _Good.Select_By_RowID(RowID_)
        If _Table.Rows.Count > 0 Then
            _Main_MeasureUnit_ID = CLng(GetNumericValue(_Table.Rows(0)("Main_MeasureUnit_ID"), _
                                                        -1))
        End If
        '-------------------------------------------------------------------------
        If txtRowCode.Text.Trim = "" Then
            Msg.Err("بارکد را وارد کنید", "خطا")
            txtRowCode.Focus()
            Return False
        End If
        '-------------------------------------------------------------------------
        If txtRowName.Text.Trim = "" Then
            Msg.Err("نام را وارد کنید", "خطا")
            txtRowName.Focus()
            Return False
        End If
        '-------------------------------------------------------------------------
        If Not _Good.IsUnique_RowCode(txtRowCode.Text.Trim, _
                                      Enums.Fix_GoodType.Kala, _
                                      RowID_) Then
            Msg.Err("بارکد تکراری می باشد", "خطا")
            txtRowCode.Focus()
            Return False
        End If
        '-------------------------------------------------------------------------
        If Not _Good.IsUnique_RowName(txtRowName.Text.Trim, _
                                      Enums.Fix_GoodType.Kala, _
                                      RowID_) Then
            Msg.Err("نام تکراری می باشد", "خطا")
            txtRowName.Focus()
            Return False
        End If
        '-------------------------------------------------------------------------
        If ucmPurchasePrice.Value < 0 Then
            Msg.Err("مبالغ منفی قابل قبول نیستند", "خطا")
            ucmPurchasePrice.Focus()
            Return False
        End If
        '-------------------------------------------------------------------------
        If ucmSalePrice.Value < 0 Then
            Msg.Err("مبالغ منفی قابل قبول نیستند", "خطا")
            ucmSalePrice.Focus()
            Return False
        End If
        '-------------------------------------------------------------------------
        If ucfMain_MeasureUnit_ID.ReturnId = -1 Then
            Msg.Err("واحد اندازه گیری را مشخص نمایید", "خطا")
            ucfMain_MeasureUnit_ID.Focus()
            Return False
        End If
        '-------------------------------------------------------------------------
        If ucfDefault_MeasureUnit_ID.ReturnId = -1 Then
            Msg.Err("واحد اندازه گیری را مشخص نمایید", "خطا")
            ucfDefault_MeasureUnit_ID.Focus()
            Return False
        End If
        '-------------------------------------------------------------------------
        If ucmSalePrice.Value < ucmPurchasePrice.Value Then
            If Msg.Question("بهای فروش کمتر از بهای خرید می باشد" & vbCrLf & _
                            "آیا با این وجود از ادامه عملیات مطمئن هستید", "خطا در ورود اطلاعات") = MsgBoxResult.No Then
                ucmSalePrice.Focus()
                Return False
            End If
        End If
        '-------------------------------------------------------------------------
        If ucmSalePrice.Value = ucmPurchasePrice.Value And _
           ucmSalePrice.Value > 0 Then
            If Msg.Question("بهای فروش و بهای خرید برابر می باشد" & vbCrLf & _
                            "آیا با این وجود از ادامه عملیات مطمئن هستید", "خطا در ورود اطلاعات") = MsgBoxResult.No Then
                ucmSalePrice.Focus()
                Return False
            End If
        End If
        '-------------------------------------------------------------------------
        If FormMode_ = Enums.FrmNewEditModes.Edit_ Then
            If Not ucfMain_MeasureUnit_ID.ReturnId = _Main_MeasureUnit_ID Then
                If _Good.IsExist_In_GoodMeasureUnit(RowID_) Then
                    Msg.Err("امکان ویرایش کوچکترین واحد اندازه گیری وجود ندارد" & vbCrLf & _
                            "کالای انتخاب شده در واحدهای فرعی کالا دارای سابقه می باشد", "خطا")
                    ucfMain_MeasureUnit_ID.Focus()
                    Return False
                End If
            End If
        End If
        '-------------------------------------------------------------------------
        If FormMode_ = Enums.FrmNewEditModes.Edit_ Then
            If Not ucfMain_MeasureUnit_ID.ReturnId = _Main_MeasureUnit_ID Then
                If _Good.IsExist_In_WhDocD(RowID_) Then
                    Msg.Err("امکان ویرایش کوچکترین واحد اندازه گیری وجود ندارد" & vbCrLf & _
                            "کالای انتخاب شده در انبار دارای سابقه می باشد", "خطا")
                    ucfMain_MeasureUnit_ID.Focus()
                    Return False
                End If
            End If
        End If
        '-------------------------------------------------------------------------
        Dim i As Integer
        Dim j As Integer
        Dim RowCode1 As String
        Dim RowCode2 As String
        ' Checks the grid's barcodes against each other, ignoring case and skipping blanks. "ab1"
        ' and "AB1" count as duplicates. On the first match, the outer row is selected and both
        ' loops exit through the flag.
        For i = 0 To GridEX1.RowCount - 1
            RowCode1 = GetStringValue(GridEX1.GetRow(i).Cells("RowCode").Value, "")
            If RowCode1.Trim.Length > 0 Then

                For j = 0 To GridEX1.RowCount - 1
                    If i <> j Then
                        RowCode2 = GetStringValue(GridEX1.GetRow(j).Cells("RowCode").Value, "")
                        If RowCode1.ToUpper = RowCode2.ToUpper Then
                            _IsUniqueRowCode = False
                            GridEX1.Focus()
                            GridEX1.MoveTo(i)
                            Exit For
                        End If
                    End If
                Next j
            End If
            If _IsUniqueRowCode = False Then
                Exit For
            End If
        Next i
        If _IsUniqueRowCode = False Then
            Msg.Err("در بارکدهای وارد شده مواردی تکراری یافت شد", "خطا")
            Return False
        End If
        '-------------------------------------------------------------------------
        Dim _GoodCodingSystems As New SR_DatabaseLayer.Salesroom.GoodCodingSystems
        Dim _RowCode As String
        Dim _goodCodingSystems_ID_N As String
        For i = 0 To GridEX1.RowCount - 1
            _RowCode = GetStringValue(GridEX1.GetRow(i).Cells("RowCode").Value, "")
            _goodCodingSystems_ID_N = GetStringValue(GridEX1.GetRow(i).Cells("CodingSystems_ID_N").Value, "")
            If _RowCode.Trim.Length > 0 Then
                If Not _GoodCodingSystems.IsUnique_RowCode(_RowCode, RowID_) Then
                    Msg.Err("بارکد وارد شده برای سیستم کدینگ" & vbCrLf & _
                            _goodCodingSystems_ID_N & vbCrLf & _
                            "قبلآ برای کالای دیگری استفاده شده است", "خطا")
                    GridEX1.Focus()
                    GridEX1.MoveTo(i)
                    Return False
                End If
            End If
        Next
        '-------------------------------------------------------------------------
        If _Good.IsExist_RowCode_In_GoodMeasureUnitCodingSystems(txtRowCode.Text) Then
            Msg.Err("بارکد وارده شده بدلیل تکراری بودن قابل استفاده نمی باشد" & vbCrLf & _
                    "این بارکد بعنوان بارکد بسته بندی استفاده شده است", "خطا")
            txtRowCode.Focus()
            Return False
        End If
        '-------------------------------------------------------------------------
        For i = 0 To GridEX1.RowCount - 1
            _RowCode = GetStringValue(GridEX1.GetRow(i).Cells("RowCode").Value, "")
            _goodCodingSystems_ID_N = GetStringValue(GridEX1.GetRow(i).Cells("CodingSystems_ID_N").Value, "")
            If _RowCode.Trim.Length > 0 Then
                If _Good.IsExist_RowCode_In_GoodMeasureUnitCodingSystems(_RowCode) Then
                    Msg.Err("بارکد وارد شده برای سیستم کدینگ" & vbCrLf & _
                            _goodCodingSystems_ID_N & vbCrLf & _
                            "بدلیل تکراری بودن قابل استفاده نمی باشد" & vbCrLf & _
                            "این بارکد بعنوان بارکد بسته بندی استفاده شده است", "خطا")
                    GridEX1.Focus()
                    GridEX1.MoveTo(i)
                    Return False
                End If
            End If
        Next
        '-------------------------------------------------------------------------
        Return True
    End Function

    ''' <summary>
    ''' Every write shares one connection and transaction. _Valid chains the steps, so after the
    ''' first failed step the later guarded steps are skipped and the transaction is rolled back.
    ''' Returns True only after Commit.
    ''' </summary>
    Private Function INSERT_() As Boolean
        Dim _ServerTransaction As Data.SqlClient.SqlTransaction
        Dim _SqlConnection As New Data.SqlClient.SqlConnection(CnString)
        Dim _Result As Boolean = False
        Dim _Valid As Boolean = True

        Try
            _SqlConnection.Open()
            _ServerTransaction = _SqlConnection.BeginTransaction

            Dim _Good As New SR_DatabaseLayer.Salesroom.Good(_ServerTransaction, _SqlConnection)
            ' A fresh GUID is stored with the new row so its generated RowID can be found by that
            ' GUID after the insert.
            Dim _UniqueIdentifier As Guid = SR_DatabaseLayer.Salesroom.Functions.Get_UniqueIdentifier
            If _Valid Then
                ' An order point that is not numeric is saved as 0.
                Dim OrderPoint As Decimal = GetNumericValue(txtOrderPoint.Text, 0)
                If Not _Good.Insert_( _
                              UcGoodCaterorySelector1.KalaGroupID, _
                              ucfMain_MeasureUnit_ID.ReturnId, _
                              ucfDefault_MeasureUnit_ID.ReturnId, _
                              Enums.Fix_GoodType.Kala, _
                              txtRowCode.Text, _
                              txtRowName.Text, _
                              txtRowNameEN.Text, _
                              txtRowNameAlias.Text, _
                              ucmPurchasePrice.Value, _
                              ucmSalePrice.Value, _
                              txtRowDesc.Text, _
                              _UniqueIdentifier, _
                              ucfDiscountGroupGood.ReturnId, _
                              ucfTaxGroupGood.ReturnId, _
                              OrderPoint, _
                              ucmDiscountPrice.Value, _
                              "") Then _Valid = False
            End If

            Dim _GoodRowID As Long = SR_DatabaseLayer.Salesroom.Functions.Get_RowID_By_UniqueIdentifierValue("Good", _
                                                                                                             _UniqueIdentifier.ToString)
            If _Valid AndAlso Not IsNothing(PictureBox1.Image) Then
                ' The picture is stored as JPEG bytes. The target row is looked up by goods type
                ' Kala and the barcode just inserted.
                Dim _MemoryStream As New System.IO.MemoryStream
                PictureBox1.Image.Save(_MemoryStream, Drawing.Imaging.ImageFormat.Jpeg)
                Dim _RowID As Long = _Good.Get_RowID(Enums.IsActive.All, _
                                                     Enums.Fix_GoodType.Kala, _
                                                     txtRowCode.Text)
                If Not _Good.UPDATE_Image_(_RowID, _MemoryStream) Then _Valid = False
            End If


            Dim _GoodCodingSystems As New SR_DatabaseLayer.Salesroom.GoodCodingSystems(_ServerTransaction, _SqlConnection)
            If _Valid Then
                ' Existing coding-system rows for the good are deleted first, so after the inserts
                ' the stored set matches the grid exactly.
                If Not _GoodCodingSystems.Delete_By_Good_ID(_GoodRowID) Then _Valid = False
            End If

            If _Valid Then
                Dim i As Integer
                For i = 0 To GridEX1.RowCount - 1

                    ' The grid's RowID cell is passed as the second argument to Insert_, with -1
                    ' when it is empty. Every grid row is written, including rows whose barcode is
                    ' blank.
                    Dim _GoodMeasureUnitCodingSystems_ID As Long = _
                        CLng(GetNumericValue(GridEX1.GetRow(i).Cells("RowID").Value, -1))


                    If Not _GoodCodingSystems.Insert_(_GoodRowID, _
                                                      _GoodMeasureUnitCodingSystems_ID, _
                                                      GetStringValue(GridEX1.GetRow(i).Cells("RowCode").Value, "")) Then
                        _Valid = False
                        Exit For
                    End If
                Next
            End If

            ' MsgLastError shows the stored error text to the user only on the rollback path here
            ' and in the Catch block.
            If _Valid Then
                _ServerTransaction.Commit()
                _Result = True
            Else
                _ServerTransaction.Rollback()
                ClsGeneral.MsgLastError()
                _Result = False
            End If
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, _
                     ClassFullName_ & "Private Function INSERT_()", _
                     Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            ' Runs on every path, including the exception path. An exception leaves _Result
            ' False. Closing the connection rolls back a transaction that was never committed.
            _SqlConnection.Close()
            _ServerTransaction = Nothing
            _SqlConnection.Dispose()
        End Try

        Return _Result
    End Function

    ''' <summary>
    ''' Mirrors INSERT_ in one transaction but targets the existing RowID_ and also saves
    ''' chkIsActive. The same delete-then-insert rebuild is used for coding-system rows.
    ''' </summary>
    Private Function UPDATE_() As Boolean
        Dim _ServerTransaction As Data.SqlClient.SqlTransaction
        Dim _SqlConnection As New Data.SqlClient.SqlConnection(CnString)
        Dim _Result As Boolean = False
        Dim _Valid As Boolean = True

        Try
            _SqlConnection.Open()
            _ServerTransaction = _SqlConnection.BeginTransaction

            Dim _Good As New SR_DatabaseLayer.Salesroom.Good(_ServerTransaction, _SqlConnection)
            Dim OrderPoint As Decimal = GetNumericValue(txtOrderPoint.Text, 0)
            If Not _Good.Update_(RowID_, _
                          UcGoodCaterorySelector1.KalaGroupID, _
                          ucfMain_MeasureUnit_ID.ReturnId, _
                          ucfDefault_MeasureUnit_ID.ReturnId, _
                          Enums.Fix_GoodType.Kala, _
                          txtRowCode.Text, _
                          txtRowName.Text, _
                          txtRowNameEN.Text, _
                          txtRowNameAlias.Text, _
                          ucmPurchasePrice.Value, _
                          ucmSalePrice.Value, _
                          txtRowDesc.Text, _
                          chkIsActive.Checked, _
                          ucfDiscountGroupGood.ReturnId, _
                          ucfTaxGroupGood.ReturnId, _
                          OrderPoint, _
                          ucmDiscountPrice.Value) Then _Valid = False


            ' The image is always rewritten: the current picture is saved as JPEG, or the stored
            ' image is set to null when the picture was removed.
            If Not IsNothing(PictureBox1.Image) Then
                Dim _MemoryStream As New System.IO.MemoryStream
                PictureBox1.Image.Save(_MemoryStream, Drawing.Imaging.ImageFormat.Jpeg)
                If Not _Good.UPDATE_Image_(RowID_, _MemoryStream) Then _Valid = False
            Else
                If Not _Good.UPDATE_Image_To_Null(RowID_) Then _Valid = False
            End If


            Dim _GoodCodingSystems As New SR_DatabaseLayer.Salesroom.GoodCodingSystems(_ServerTransaction, _SqlConnection)
            If _Valid Then
                ' Deleting this good's coding-system rows before inserting the grid rows keeps the
                ' stored set equal to the grid; any failure rolls back both.
                If Not _GoodCodingSystems.Delete_By_Good_ID(RowID_) Then _Valid = False
            End If

            If _Valid Then
                Dim i As Integer
                For i = 0 To GridEX1.RowCount - 1

                    Dim _GoodMeasureUnitCodingSystems_ID As Long = _
                        CLng(GetNumericValue(GridEX1.GetRow(i).Cells("RowID").Value, -1))


                    If Not _GoodCodingSystems.Insert_(RowID_, _
                                                      _GoodMeasureUnitCodingSystems_ID, _
                                                      GetStringValue(GridEX1.GetRow(i).Cells("RowCode").Value, "")) Then
                        _Valid = False
                        Exit For
                    End If
                Next
            End If

            If _Valid Then
                _ServerTransaction.Commit()
                _Result = True
            Else
                _ServerTransaction.Rollback()
                ClsGeneral.MsgLastError()
                _Result = False
            End If
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, _
                     ClassFullName_ & "Private Function UPDATE_()", _
                     Err.Description)
            ClsGeneral.MsgLastError()
        Finally
            _SqlConnection.Close()
            _ServerTransaction = Nothing
            _SqlConnection.Dispose()
        End Try

        Return _Result
    End Function

    '- Fills Controls With Record Specified By RowID
    Private Sub SHOW_INFO_()
        ' Copies the stored record into the controls. Missing or null values fall back to "", 0 or
        ' -1, and -1 leaves a lookup with no selection. Nothing is changed when no row is found.
        Try
            Dim _Good As New SR_DatabaseLayer.Salesroom.Good

            Dim _Table As New DataTable
            _Table = _Good.Select_By_RowID(RowID_)

            If _Table.Rows.Count > 0 Then
                txtRowCode.Text = GetStringValue(_Table.Rows(0)("RowCode"), "")
                txtRowName.Text = GetStringValue(_Table.Rows(0)("RowName"), "")
                txtRowNameEN.Text = GetStringValue(_Table.Rows(0)("RowNameEN"), "")
                txtRowNameAlias.Text = GetStringValue(_Table.Rows(0)("RowNameAlias"), "")
                txtRowDesc.Text = GetStringValue(_Table.Rows(0)("RowDesc"), "")
                chkIsActive.Checked = GetBooleanValue(_Table.Rows(0)("IsActive"), False)

                ' The main unit is assigned before the default unit. If assigning the main ID
                ' raises selectedID_Changed, the handler's Edit-mode reset of the default to -1
                ' happens before the stored default is set, so the stored default survives.
                ucfMain_MeasureUnit_ID.ID = CDbl(GetNumericValue(_Table.Rows(0)("Main_MeasureUnit_ID"), -1))
                ucfDefault_MeasureUnit_ID.ID = CDbl(GetNumericValue(_Table.Rows(0)("Default_MeasureUnit_ID"), -1))

                ucmPurchasePrice.Value = GetNumericValue(_Table.Rows(0)("PurchasePrice"), 0)
                ucmSalePrice.Value = GetNumericValue(_Table.Rows(0)("SalePrice"), 0)
                UcGoodCaterorySelector1.ID = GetNumericValue(_Table.Rows(0)("GoodCategory_ID"), -1)
                ucfDiscountGroupGood.ID = CDbl(GetNumericValue(_Table.Rows(0)("DiscountGroupGood_ID"), -1))
                ucfTaxGroupGood.ID = CDbl(GetNumericValue(_Table.Rows(0)("TaxGroupGood_ID"), -1))
                txtOrderPoint.Text = GetStringValue(_Table.Rows(0)("OrderPoint"), "")
                ucmDiscountPrice.Value = GetNumericValue(_Table.Rows(0)("DiscountPrice"), 0)

            End If
            _Table.Dispose()

            ' The image is loaded in its own Try so a missing or unreadable image is only logged
            ' and the fields already filled stay filled.
            Try
                Dim MemoryStream As System.IO.MemoryStream = _Good.GetImage_(RowID_)
                PictureBox1.Image = Bitmap.FromStream(MemoryStream)
            Catch ex As Exception
                LastErrorDesc_ = Err.Description
                WriteLog(Err.Number.ToString, _
                         ClassFullName_ & "Sub SHOW_INFO_()", _
                         Err.Description)
            End Try

            _Good = Nothing

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, _
                     ClassFullName_ & "Sub SHOW_INFO_()", _
                     Err.Description)
        End Try
    End Sub

    '- Calls different functions when Form is Loaded
    Private Sub FormLoadEvents()

        ' The length limits cap what the user can type into each field.
        txtRowCode.MaxLength = 50
        txtRowName.MaxLength = 100
        txtRowNameEN.MaxLength = 100
        txtRowNameAlias.MaxLength = 100
        txtRowDesc.MaxLength = 500

        ' In Edit mode this locks the main-unit selector when the good is already in use, before
        ' the lookups are configured.
        FormLoad_Validation()

        ' This first call configures the lookups before SHOW_INFO_ assigns their IDs. The second
        ' call below rebuilds the default-unit filter using the main unit that was loaded by then.
        Set_ucf_Properties()

        Fill_Combo()

        Fill_Grid()

        Select Case FormMode_
        Case Enums.FrmNewEditModes.New_
            Me.Text = "افزودن کالا"

            chkIsActive.Visible = False

            ' In New mode the default unit is not picked directly; the main unit change handler
            ' copies the main unit into it.
            ucfDefault_MeasureUnit_ID.ButtonEnabled = False
            ucfDefault_MeasureUnit_ID.TabStop = False

            ' Description suggestions are loaded only in New and Edit modes, where the description
            ' can be typed.
            Set_AutoComplete_Sourse()

        Case Enums.FrmNewEditModes.Edit_
            Me.Text = "ویرایش کالا"

            ' Save and New is disabled in Edit mode, so an edited record can only be saved and
            ' closed.
            btnSaveAndNew.Enabled = False

            chkIsActive.Visible = True

            SHOW_INFO_()

            Set_AutoComplete_Sourse()

        Case Enums.FrmNewEditModes.Show_
            Me.Text = "مشاهده کالا"

            btnSaveAndClose.Enabled = False
            btnSaveAndNew.Enabled = False

            chkIsActive.Visible = True

            ucfDefault_MeasureUnit_ID.ButtonEnabled = False
            ucfMain_MeasureUnit_ID.ButtonEnabled = False

            SHOW_INFO_()

        End Select

        ' Runs after SHOW_INFO_ so Show mode locks controls that already hold the loaded values.
        SetFormModeProperties()

        Set_ucf_Properties()

        ' The form cannot be resized smaller than its size when loading ends.
        Me.MinimumSize = Me.Size

        SetUserAccess()

        LoadSettings()

    End Sub

    '- Sets properties according to FormMode_
    Private Sub SetFormModeProperties()
        ' Only Show mode changes anything here; New and Edit keep the designer state. Show mode
        ' makes the fields read-only with the Info background, removes them from the tab order,
        ' disables lookups and grid editing, and hides the picture and save buttons.
        Try
            Select Case FormMode_
            Case Enums.FrmNewEditModes.Show_
                '---------------------------------------------
                txtRowCode.ReadOnly = True
                txtRowDesc.ReadOnly = True
                txtRowName.ReadOnly = True
                txtOrderPoint.ReadOnly = True
                txtRowNameAlias.ReadOnly = True
                txtRowNameEN.ReadOnly = True
                ucmDiscountPrice.txtMoneyReadOnly = True
                ucmPurchasePrice.txtMoneyReadOnly = True
                ucmSalePrice.txtMoneyReadOnly = True
                '---------------------------------------------
                txtRowCode.BackColor = Drawing.SystemColors.Info
                txtRowDesc.BackColor = Drawing.SystemColors.Info
                txtRowName.BackColor = Drawing.SystemColors.Info
                txtOrderPoint.BackColor = Drawing.SystemColors.Info
                txtRowNameAlias.BackColor = Drawing.SystemColors.Info
                txtRowNameEN.BackColor = Drawing.SystemColors.Info
                ucmDiscountPrice.txtMoneyBackColor = Drawing.SystemColors.Info
                ucmPurchasePrice.txtMoneyBackColor = Drawing.SystemColors.Info
                ucmSalePrice.txtMoneyBackColor = Drawing.SystemColors.Info
                '---------------------------------------------
                txtRowCode.TabStop = False
                txtRowDesc.TabStop = False
                txtRowName.TabStop = False
                txtOrderPoint.TabStop = False
                txtRowNameAlias.TabStop = False
                txtRowNameEN.TabStop = False
                ucmDiscountPrice.txtMoneyTabStop = False
                ucmPurchasePrice.txtMoneyTabStop = False
                ucmSalePrice.txtMoneyTabStop = False
                '---------------------------------------------
                chkIsActive.Enabled = False
                '---------------------------------------------
                btnGotoGrid.Enabled = False
                '---------------------------------------------
                ucfDefault_MeasureUnit_ID.ButtonEnabled() = False
                ucfDiscountGroupGood.ButtonEnabled() = False
                ucfMain_MeasureUnit_ID.ButtonEnabled() = False
                ucfTaxGroupGood.ButtonEnabled() = False
                UcGoodCaterorySelector1.ButtonEnabled() = False
                '---------------------------------------------
                GridEX1.CurrentTable.Columns.Item("RowCode").EditType = Janus.Windows.GridEX.EditType.NoEdit
                '---------------------------------------------
                btnImageViaWebCam.Visible = False
                btnRemovePicture.Visible = False
                btnSelectPicture.Visible = False
                btnSaveAndNew.Visible = False
                btnSaveAndClose.Visible = False
                ' With both save buttons hidden, Exit takes the position of Save and New.
                btnExit.Location = btnSaveAndNew.Location
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, _
                     ClassFullName_ & "Private Sub SetFormModeProperties()", _
                     Err.Description)
        End Try
    End Sub

    '- Clears Data
    Private Sub CLEAR_DATA_()
        ' Clearing txtRowCode fires its TextChanged handler, which empties the default grid row
        ' before Fill_Grid rebinds the grid. Measure units, category and the active flag are not
        ' reset, so the next good starts with the same selections.
        txtRowCode.Text = ""
        txtRowName.Text = ""
        txtRowNameEN.Text = ""
        txtRowNameAlias.Text = ""
        ucmPurchasePrice.Value = 0
        ucmSalePrice.Value = 0
        PictureBox1.Image = Nothing
        txtRowDesc.Text = ""
        ucfDiscountGroupGood.ID = -1
        ucfTaxGroupGood.ID = -1
        txtOrderPoint.Text = ""
        ucmDiscountPrice.Value = 0
        Fill_Grid()

        txtRowCode.Focus()
    End Sub

    ''' <summary>
    ''' Binds the coding-system rows of RowID_ to the grid, with no filter on active state. Handlers
    ''' and Validating_ read the RowID, RowCode, IsDefaultCodingSystems and CodingSystems_ID_N
    ''' columns of the bound rows.
    ''' </summary>
    Public Sub Fill_Grid()
        Dim _Table As DataTable
        Dim _RowID As Long = RowID_
        Dim _SR_Good_Codes As New SR_DatabaseLayer.Salesroom.GoodCodingSystems
        _Table = _SR_Good_Codes.Select_All(_RowID, Enums.IsActive.All, "")
        GridEX1.DataSource = _Table
        _SR_Good_Codes = Nothing
    End Sub

    '- Fills Combo
    Private Sub Fill_Combo()

    End Sub

    '- Sets Properties of ucf Controls
    Private Sub Set_ucf_Properties()
        ' Builds the WHERE filter of each lookup. New mode lists only active rows. Edit mode also
        ' lists the value currently stored, so an inactive unit with RowID 7 gives " (1=1) AND
        ' ((IsActive = 1) OR (RowID = 7))". Show mode keeps " (1=1)" with no restriction.
        Try
            Dim _MainMeasureUnit_ID As Long = -1
            Dim _DiscountGroupGood_ID As Long = -1
            Dim _TaxGroupGood_ID As Long = -1
            ' The stored IDs are read only in Edit mode; they stay -1 in the other modes, where no
            ' filter uses them.
            If FormMode_ = Enums.FrmNewEditModes.Edit_ Then
                Dim _Good As New SR_DatabaseLayer.Salesroom.Good
                Dim _Table As DataTable = _Good.Select_By_RowID(RowID_)
                If _Table.Rows.Count > 0 Then
                    _MainMeasureUnit_ID = CLng(GetNumericValue(_Table.Rows(0)("Main_MeasureUnit_ID"), -1))
                    _DiscountGroupGood_ID = CLng(GetNumericValue(_Table.Rows(0)("DiscountGroupGood_ID"), -1))
                    _TaxGroupGood_ID = CLng(GetNumericValue(_Table.Rows(0)("TaxGroupGood_ID"), -1))
                End If
                _Table.Dispose()
                _Good = Nothing
            End If
            '------------------------------------------
            Dim _WhereClause As String = " (1=1) " & vbCrLf
            Select Case FormMode_
            Case Enums.FrmNewEditModes.New_
                _WhereClause &= " AND (IsActive = 1) " & vbCrLf
            Case Enums.FrmNewEditModes.Edit_
                _WhereClause &= " AND ((IsActive = 1) OR (RowID = " & _MainMeasureUnit_ID & ")) " & vbCrLf
            Case Enums.FrmNewEditModes.Show_

            End Select
            With ucfMain_MeasureUnit_ID
                .ConnectionString = CnString
                .WhereClause = _WhereClause
            End With
            '------------------------------------------
            Dim _WhereClause2 As String = " (1=1) "
            Select Case FormMode_
            Case Enums.FrmNewEditModes.New_
                _WhereClause2 &= " AND (IsActive = 1) " & vbCrLf
            Case Enums.FrmNewEditModes.Edit_
                _WhereClause2 &= " AND ((IsActive = 1) OR (RowID = " & _DiscountGroupGood_ID & ")) " & vbCrLf
            Case Enums.FrmNewEditModes.Show_

            End Select
            With ucfDiscountGroupGood
                .ConnectionString = CnString
                .WhereClause = _WhereClause2
            End With
            '------------------------------------------
            Dim _WhereClause3 As String = " (1=1) "
            Select Case FormMode_
            Case Enums.FrmNewEditModes.New_
                _WhereClause3 &= " AND (IsActive = 1) " & vbCrLf
            Case Enums.FrmNewEditModes.Edit_
                _WhereClause3 &= " AND ((IsActive = 1) OR (RowID = " & _TaxGroupGood_ID & ")) " & vbCrLf
            Case Enums.FrmNewEditModes.Show_

            End Select
            With ucfTaxGroupGood
                .ConnectionString = CnString
                .WhereClause = _WhereClause3
            End With
            '------------------------------------------
            Set_ucfDefault_MeasureUnit_ID_Properties()
            '------------------------------------------
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, _
                     ClassFullName_ & "Sub Set_ucf_Properties()", _
                     Err.Description)
        End Try
    End Sub

    '- Sets ucfDefault_MeasureUnit_ID Properties
    Private Sub Set_ucfDefault_MeasureUnit_ID_Properties()
        ' Restricts the default unit to the units linked to this good in GoodMeasureUnit plus the
        ' currently selected main unit. It is called again whenever the main unit changes.
        Dim _Default_MeasureUnit_ID As Long = -1
        If FormMode_ = Enums.FrmNewEditModes.Edit_ Then
            Dim _Good As New SR_DatabaseLayer.Salesroom.Good
            Dim _Table As DataTable = _Good.Select_By_RowID(RowID_)
            If _Table.Rows.Count > 0 Then
                _Default_MeasureUnit_ID = CLng(GetNumericValue(_Table.Rows(0)("Default_MeasureUnit_ID"), -1))
            End If
            _Table.Dispose()
            _Good = Nothing
        End If
        '------------------------------------------
        Dim _WhereClause As String = " (1=1) "
        ' The UNION adds the main unit's ID. With RowID_ -1 and main unit 3, the subquery lists
        ' unit 3 plus any units stored for Good_ID -1. If no main unit is selected, its -1 is
        ' added instead.
        _WhereClause &= "AND (RowID IN(SELECT MeasureUnit_ID FROM dbo.GoodMeasureUnit WHERE Good_ID = " & RowID_.ToString & " UNION SELECT " & ucfMain_MeasureUnit_ID.ReturnId.ToString & "))" & vbCrLf
        Select Case FormMode_
        Case Enums.FrmNewEditModes.New_
            _WhereClause &= " AND (IsActive = 1) " & vbCrLf
        Case Enums.FrmNewEditModes.Edit_
            ' In Edit mode the stored default unit stays selectable even when it is inactive,
            ' matching the rule for the other lookups.
            _WhereClause &= " AND ((IsActive = 1) OR (RowID = " & _Default_MeasureUnit_ID & ")) " & vbCrLf
        Case Enums.FrmNewEditModes.Show_

        End Select
        With ucfDefault_MeasureUnit_ID
            .ConnectionString = CnString
            .WhereClause = _WhereClause
        End With
    End Sub

    ''' <summary>
    ''' Writes the picture as JPEG to TmpFileName.jpg in the temp folder, overwriting the previous
    ''' copy, and starts that file so the system opens it with the program associated with .jpg. Any
    ''' failure, including a missing association, is shown in a message.
    ''' </summary>
    Private Sub OpenFileByOperatingSystem()
        If PictureBox1.Image Is Nothing Then Exit Sub

        Dim _MemoryStream As New System.IO.MemoryStream
        Try
            Dim jpeg As String = ".jpg"
            PictureBox1.Image.Save(_MemoryStream, Drawing.Imaging.ImageFormat.Jpeg)

            Dim FolderName As String = My.Computer.FileSystem.SpecialDirectories.Temp
            Dim FileName As String = "TmpFileName" & jpeg
            System.IO.File.WriteAllBytes(FolderName & "/" & FileName, _MemoryStream.ToArray())

            Dim p As New Process
            p.StartInfo.WorkingDirectory = FolderName
            p.StartInfo.FileName = FileName
            p.Start()

        Catch ex As Exception
            Msg.Err(ex.Message, "خطا")
        Finally
            _MemoryStream = Nothing
        End Try

    End Sub

    '- Validates form access while it's loading
    Private Sub FormLoad_Validation()
        ' Runs only in Edit mode. Use of the good in either GoodMeasureUnit or WhDocD disables
        ' changing the main unit, and Validating_ enforces the same rule at save time.
        Try
            If FormMode_ = Enums.FrmNewEditModes.Edit_ Then
                Dim _Good As New SR_DatabaseLayer.Salesroom.Good
                If _Good.IsExist_In_GoodMeasureUnit(RowID_) Then
                    ucfMain_MeasureUnit_ID.ButtonEnabled() = False
                End If
                If _Good.IsExist_In_WhDocD(RowID_) Then
                    ucfMain_MeasureUnit_ID.ButtonEnabled() = False
                End If
                _Good = Nothing
            End If
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, _
                     ClassFullName_ & "Private Sub FormLoadEvents()", _
                     Err.Description)
        End Try
    End Sub

    '- Sets AutoCompleteCustomSource
    Private Sub Set_AutoComplete_Sourse()
        Try
            ' When auto-complete is on, txtRowDesc is offered every RowDesc value returned for the
            ' Good table. Only the first column of each returned row is used, and SuggestAppend
            ' completes inline as the user types.
            If AppSettings_.IsAutoCompleteActive Then
                Dim _Table As New DataTable
                _Table = SR_DatabaseLayer.Salesroom.Functions.Get_AutoComplete("RowDesc", "Good", "")
                Dim _Collection As New System.Windows.Forms.AutoCompleteStringCollection
                For i As Integer = 0 To _Table.Rows.Count - 1
                    _Collection.Add(_Table.Rows(i).Item(0).ToString)
                Next
                With txtRowDesc
                    .AutoCompleteSource = Windows.Forms.AutoCompleteSource.CustomSource
                    .AutoCompleteMode = Windows.Forms.AutoCompleteMode.SuggestAppend
                    .AutoCompleteCustomSource = _Collection
                End With
            End If
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, _
                     ClassFullName_ & "Sub Set_AutoComplete_Sourse()", _
                     Err.Description)
        End Try
    End Sub

    '- Loads settings
    Private Sub LoadSettings()
        Try


            ' Grid row colors come from the user settings before the shared grid style is applied.
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor

            ClsGeneral.SetDatagridviewStyle(GridEX1)

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, _
                     ClassFullName_ & "Private Sub LoadSettings()", _
                     Err.Description)
        End Try
    End Sub

    '- Saves settings
    Private Sub SaveSettings()
        Try

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, _
                     ClassFullName_ & "Sub SaveSettings()", _
                     Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, _
                     ClassFullName_ & "Private Sub SetUserAccess()", _
                     Err.Description)
        End Try
    End Sub

    '- Sets icons and images according to the current product
    Public Sub LoadProductSettings()
        ' Salesroom keeps the designer images. The other product value swaps the form icon and
        ' button images for its own resources. Errors are only logged, so the designer images
        ' remain.
        Try
            Select Case ProductName_
            Case Enums.ProductName.Salesroom
            Case Enums.ProductName.Melvetia
                Me.Icon = My.Resources.Resources.MelvetiaSkin_Good1
                btnSaveAndNew.Image = My.Resources.Resources.MelvetiaSkin_Save1
                btnSaveAndClose.Image = My.Resources.Resources.MelvetiaSkin_Save1
                btnExit.Image = My.Resources.Resources.MelvetiaSkin_Exit3
                btnSelectPicture.Image = My.Resources.Resources.MelvetiaSkin_SelectImage
                btnImageViaWebCam.Image = My.Resources.Resources.MelvetiaSkin_Webcam
                btnRemovePicture.Image = My.Resources.Resources.MelvetiaSkin_FK_Clear_32
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            WriteLog(Err.Number.ToString, _
                     ClassFullName_ & "Sub LoadProductSettings()", _
                     Err.Description)
        End Try
    End Sub
#End Region

End Class
