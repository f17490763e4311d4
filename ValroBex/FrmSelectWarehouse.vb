Imports SR_Common
Imports SR_Common.Enums

Imports AmirLibrary.AmirValidation

Imports System.Data.SqlClient
Imports System.Windows.Forms.ListViewItem
Imports SR_DatabaseLayer.Salesroom

Public Class FrmSelectWarehouse

    '*************************************************************************************
    'تشریح
    '*************************************************************************************
    ' متغیرهای ورودی به فرم
    ' IsShowMaximized_ = از این اشتراک در حالتی که میخواهیم فرم به حالت مکسیمایز باز شود استفاده میشه
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal Value As Boolean)
            IsShowMaximized_ = Value
        End Set
    End Property

    ' WhereCondition_ = از این اشتراک در حالتی که میخواهیم تعدادی از رکوردها نمایش داده شود استفاده میشه
    Public Property WhereCondition() As String
        Get
            Return WhereCondition_
        End Get
        Set(ByVal Value As String)
            WhereCondition_ = Value
        End Set
    End Property
#Region "Form Variables Section"
    '*************************************************************************************
    'متغیرهای مربوط به فرم
    '*************************************************************************************
    'Private variables
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmSelectWarehouse\"
    Private current_RowID As Int64 = -1
    Private dt_ As New DataTable
    Private IsShowMaximized_ As Boolean = True
    Private WhereCondition_ As String

#End Region
#Region "Form Events Section"
    Private Sub ThisForm_FormClosed(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.FormClosedEventArgs) _
        Handles Me.FormClosed
        Try
            '***************************************************************
            ' رخدادی که هنگام بستن فرم رخ میدهد
            '***************************************************************
            SaveSettings()    'ذخیره سازی تنظیمات
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            '***************************************************************
            ' رخدادی که هنگام بارگذاری و نمایش اولیه فرم رخ میدهد
            '***************************************************************
            FormLoadEvents()  'تنظیم و تکمیل رخدادها و پارامترهای فرم
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        '***************************************************************
        ' رخدادی که هنگام فشار کلیدهای روی کیبورد رخ میدهد
        '***************************************************************
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    If ucWhere2.Visible Then
                        ucWhere2.Visible = False
                    Else
                        Me.Close()
                    End If
                Case Keys.Insert
                    If UcGridToolBar1.btnNew_Visible Then
                        UcGridToolBar1_Add_Click()
                    End If
                Case Keys.F2
                    If UcGridToolBar1.btnEdit_Visible Then
                        UcGridToolBar1_Edit_Click()
                    End If
                Case Keys.F3
                    If UcGridToolBar1.btnView_Visible Then
                        UcGridToolBar1_View_Click()
                    End If
            End Select

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    Private Sub cboIsActive_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboIsActive_Warehouse.SelectedIndexChanged
        Fill_Grid()
    End Sub
#End Region
#Region "Object (Grid) Events Section"
    Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
        '***************************************************************
        '                            Processing The Grid
        '***************************************************************
        Select Case e.KeyCode
            Case Keys.Home
                If GridEX1.RowCount > 0 Then
                    GridEX1.MoveFirst()
                End If

            Case Keys.End
                If GridEX1.RowCount > 0 Then
                    GridEX1.MoveLast()
                End If

        End Select
    End Sub ' Key Presses

    Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
        UcGridToolBar1_Edit_Click()
    End Sub

    Private Sub GridEX1_ColumnButtonClick(sender As Object, e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEX1.ColumnButtonClick
        '***************************************************************
        '             Processing The Column Button Click
        '***************************************************************
    End Sub

#End Region
#Region "Form ToolBars Events Section"

    Private Sub UcGridToolBar1_Add_Click() Handles UcGridToolBar1.Add_Click
        ShowNewForm()
    End Sub

    Private Sub UcGridToolBar1_Delete_Click() Handles UcGridToolBar1.Delete_Click
        DeleteRecord()
    End Sub

    Private Sub UcGridToolBar1_Edit_Click() Handles UcGridToolBar1.Edit_Click
        '***************************************************************
        '***************************************************************
        ShowEditForm()
    End Sub

    Private Sub UcGridToolBar1_View_Click() Handles UcGridToolBar1.View_Click
        '***************************************************************
        '***************************************************************
        ShowViewForm()
    End Sub

    Private Sub UcGridToolBar1_Search_Click() Handles UcGridToolBar1.Search_Click
        '***************************************************************
        '***************************************************************
        ucWhere2.Visible = Not ucWhere2.Visible

    End Sub

    Private Sub ucWhere1_Search_Click(ByVal WhereClasue As String) Handles ucWhere1.Search_Click
        '***************************************************************
        'رخداد جستجوی اطلاعات در گرید بر اساس اطلاعات وارده در ابزار جستجوی ساده
        '***************************************************************
        WhereCondition_ = WhereClasue
        Fill_Grid()
    End Sub

    Private Sub ucWhere2_Search_Click(ByVal WhereClasue As String) Handles ucWhere2.Search_Click
        '***************************************************************
        'رخداد جستجوی اطلاعات در گرید بر اساس اطلاعات وارده در ابزار جستجوی پیشرفته
        '***************************************************************
        WhereCondition_ = WhereClasue
        ucWhere2.Visible = False   'پس از کلیک کردن روی جستجو،نوار جستجوی پیشرفته بسته خواهد شد
        Fill_Grid()
    End Sub

    Private Sub ucWhere2_Close_Click() Handles ucWhere2.Close_Click
        '***************************************************************
        'بستن پنل جستجوی پیشرفته
        '***************************************************************
        ucWhere2.Visible = False
    End Sub

    Private Sub btnSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click

        Try
            btnSelectAll.Enabled = False
            For i As Integer = 0 To GridEX1.RowCount - 1
                GridEX1.SelectedItems.Add(i)
            Next
        Catch ex As Exception
        Finally
            btnSelectAll.Enabled = True
        End Try
    End Sub
#End Region
#Region "Form Main Methods Section"
    Private Sub FormLoadEvents()
        Try
            '***************************************************************************
            'تنظیم حالت نمایش فرم 
            '***************************************************************************
            Select Case My.Settings.AppFormsViewMode
                Case 0 'Normal MDI Forms
                    If IsShowMaximized_ Then Me.WindowState = FormWindowState.Maximized
                Case 1 'Normal Windows Forms With Toolbar And Menu
                    Me.WindowState = FormWindowState.Normal
            End Select
            '***************************************************************************
            'تنظیم پارامترهای آبجکت های داخل فرم
            '***************************************************************************
            With UcGridToolBar1
                .UniqName = Me.Name & SR_Common.PublicVariables.CurrentUserInfo_.RowID.ToString
                .UniqNameReport = Me.Name
                .ConnectionString = SR_Common.PublicVariables.CnString
                .OwenerForm = Me
            End With
            WhereCondition_ = "and (1=1)"
            Fill_Grid()
            ucWhere1.DefaultSearchField = Settings_ucWhere1DefaultSearchField.Default.FrmSelectWarehouse
            ucWhere1.UserControl_Load()
            ucWhere2.UserControl_Load()
            UcGridToolBar1.UserControl_Load()
            'نمایش اطلاعات قبلی در مورد دسترسی کاربران
            LoadSettings()
            SetUserAccess()  'تعیین دسترسی کاربرن فعلی برای انجام فعالیت های نرم افزار

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub FormLoadEvents()", Err.Description)
        End Try
    End Sub

    Sub Fill_Grid()
        '***************************************************************
        ' بازیابی اطلاعات از بانک و نمایش در لیستویو
        '***************************************************************
        SR_Common.TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Start)
        Try

            ucWhere1.btnSearch_Enabled = False
            lblProgressStatus.Text = "درحال بازیابی اطلاعات از پایگاه داده ..."
            My.Application.DoEvents()

            '*************************************************************************************
            ' Set RowID Of Current Selected Row If Any Row In Grid
            '*************************************************************************************
            Set_current_RowID()

            '*************************************************************************************
            ' Fill Datatable
            '*************************************************************************************
            Dim Warehouse As New SR_DatabaseLayer.Salesroom.Warehouse()
            dt_ = Warehouse.Select_All(CType(cboIsActive_Warehouse.SelectedIndex, IsActive), WhereCondition_)
            GridEX1.DataSource = dt_
            SetFastReportDataTable()

            GridEX1.Find(GridEX1.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, current_RowID, -1, 1)

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub Fill_Grid()", Err.Description)
        Finally
            lblProgressStatus.Text = ""
            ucWhere1.btnSearch_Enabled = True
        End Try

        SR_Common.TraceLog.WriteLog(ClassFullName_ & "Sub Fill_Grid", TraceLog.RutineLocation.Ends)

    End Sub
    Private Sub Set_current_RowID()
        'Get RowID Of The Current Selected Row In Grid
        current_RowID = -1
        If GridEX1.RowCount < 0 Then Exit Sub
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub
        current_RowID = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)
    End Sub
    ''' <summary>
    ''' Data View To Copy And Send To Fast Report
    ''' </summary>
    Private Sub SetFastReportDataTable()
        Dim dt As DataTable = dt_.Copy
        With dt.Columns
            .Remove("RowID")

            .Item("RowName").Caption = "نام انبار"
            .Item("IsActive").Caption = "فعال"
            .Item("RowDesc").Caption = "توضیحات"

            .Remove("UniqueIdentifierValue")
            .Remove("Branch_ID")
            .Remove("IsSend")
        End With
        UcGridToolBar1.DataTableFastReport = dt
        UcGridToolBar1.DataTableChart = dt
    End Sub

    Private Sub ShowNewForm()
        If Not Functions.IsAccess(5012, True) Then Exit Sub
        'نمایش فرم درج یک اطلاعات جدید
        '***************************************************************
        Dim Frm As New FrmNewWarehouse
        With Frm
            .CalledForm_ = Me
            Select Case My.Settings.AppFormsViewMode
                Case 0 'Normal MDI Forms
                    If My.Settings.IsFormOwnerActive Then .Owner = Me
                Case 1 'Normal Windows Forms With Toolbar And Menu
                    .MdiParent = My.Forms.FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub 'Ok

    Private Sub ShowEditForm()
        'نمایش فرم ویرایش اطلاعات انتخاب شده
        '***************************************************************
        If Not Functions.IsAccess(6012, True) Then Exit Sub
        'اگر تعداد رکورد های نمایش داده شده در گرید صفر بود
        If GridEX1.RowCount = 0 Then Exit Sub
        'اگر هیچ رکوردی روی گرید انتخاب نشده باشد
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        'اگر موقعیت عقربه در گرید منفی باشد
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        'باز کردن فرم برای ویرایش اطلاعات
        Dim Frm As New FrmNewWarehouse
        With Frm
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.Edit
            .RowID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)

            Select Case My.Settings.AppFormsViewMode
                Case 0 'Normal MDI Forms
                    If My.Settings.IsFormOwnerActive Then .Owner = Me
                Case 1 'Normal Windows Forms With Toolbar And Menu
                    .MdiParent = My.Forms.FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub 'Ok

    Private Sub ShowViewForm()
        '***************************************************************
        'نمایش فرم مشاهده اطلاعات انتخاب شده
        '***************************************************************
        'اگر تعداد رکورد های نمایش داده شده در گرید صفر بود
        If GridEX1.RowCount = 0 Then Exit Sub
        'اگر هیچ رکوردی روی گرید انتخاب نشده باشد
        If IsNothing(GridEX1.CurrentRow) Then Exit Sub
        'اگر موقعیت عقربه در گرید منفی باشد
        If GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

        'باز کردن فرم برای مشاهده اطلاعات
        Dim Frm As New FrmNewWarehouse
        With Frm
            .CalledForm_ = Me
            .FormMode_ = FrmNewEditModes.View
            .RowID_ = AmirLibrary.AmirValidation.Validating.GetNumericValue(GridEX1.CurrentRow.Cells("RowID").Value, -1)

            Select Case My.Settings.AppFormsViewMode
                Case 0 'Normal MDI Forms
                    If My.Settings.IsFormOwnerActive Then .Owner = Me
                Case 1 'Normal Windows Forms With Toolbar And Menu
                    .MdiParent = My.Forms.FrmMain
            End Select
            .Show()
            .Focus()
        End With
    End Sub 'Ok

    Private Sub DeleteRecord()
        '************************************************************************************
        'وقایع حذف رکوردهای انتخاب شده از اطلاعات انبارها
        '************************************************************************************
        If Not Functions.IsAccess(7012, True) Then Exit Sub
        'بررسی میکند که آیا رکوردی از گرید برای حذف انتخاب شده است یا خیر
        Dim SelectedRowsCount As Integer = GridEX1.SelectedItems.Count
        If SelectedRowsCount = 0 Then Exit Sub
        'ایجاد یک اتصال جدید به بانک اطلاعاتی نرم افزار
        Dim Cn As New SqlClient.SqlConnection(PublicVariables.CnString)

        Dim CountSuccesDeleted As Integer = 0
        Dim ErrorHappened As Boolean = False

        'باز کردن اتصال جدید به پایگاه داده
        Cn.Open()
        'ایجاد یک ترنس جدید در اتصال جدید شکل گرفته شده
        Dim Tran As SqlClient.SqlTransaction = Cn.BeginTransaction
        'ایجاد یک آبجکت انبار بر پایه ترنس و اتصال جدید
        Dim Warehouse As New SR_DatabaseLayer.Salesroom.Warehouse(Tran, Cn)


        With ProgressBarItem1
            .Visible = True
            .Maximum = SelectedRowsCount
            .Minimum = 0
            .Value = 0
        End With

        Try

            '************************************************************************************
            'تایید عملیات حذف رکوردها توسط کاربر
            '************************************************************************************
            If AmirLibrary.Msg.Delete("آیا از حذف رکوردهای انتخاب شده مطمئن هستید", "تائید حذف") = _
            MsgBoxResult.No Then Exit Sub

            '************************************************************************************
            'در این قسمت عملیات حذف رکوردها انجام میگیرد
            '************************************************************************************
            For Each selectedItem As Janus.Windows.GridEX.GridEXSelectedItem In GridEX1.SelectedItems

                '*************************************************************************************
                'Read RowID
                '*************************************************************************************
                Dim RowID As Int64 = AmirLibrary.AmirValidation.Validating.GetNumericValue(selectedItem.GetRow.Cells("RowID").Value, -1)

                '*************************************************************************************
                'Start Delete Operation
                '*************************************************************************************
                If Warehouse.Delete_(RowID) Then
                    CountSuccesDeleted += 1

                Else
                    '*************************************************************************************
                    'If Delete Failed Rollback All Operations
                    '*************************************************************************************
                    ErrorHappened = True
                    GridEX1.MoveTo(selectedItem.GetRow)
                    Exit For
                End If

                '*************************************************************************************
                'Progress Next Item!
                '*************************************************************************************
                ProgressBarItem1.Value += 1
                Bar1.Refresh()
                My.Application.DoEvents()

            Next

        Catch ex As Exception
            ErrorHappened = True
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub DeleteRecord()", Err.Description)

        Finally
            '*************************************************************************************
            'نمایش و گزارش اطلاعات مربوط به عملیات حذف
            '*************************************************************************************
            If ErrorHappened Then
                Tran.Rollback()
                ClsGeneral.MsgLastError()
            Else
                Tran.Commit()
                If CountSuccesDeleted > 0 Then
                    AmirLibrary.Msg.Info("تعداد " & CountSuccesDeleted.ToString() & " رکورد حذف گردید ", "توجه")
                    Fill_Grid()
                End If
            End If

            '**************************************************************************************
            Cn.Close()
            Cn.Dispose()
            Tran.Dispose()
            Warehouse = Nothing
            ProgressBarItem1.Visible = False
        End Try

    End Sub

    Private Sub LoadSettings()
        '************************************************************************
        'بارگذاری اطلاعات ذخیره شده قبلی و تنظیم فرم برای فراخونی اطلاعات قبلی
        '************************************************************************
        Try
            GridEX1.AlternatingColors = My.Settings.GridEX_AlternatingColorsEnabled
            GridEX1.AlternatingRowFormatStyle.BackColor = My.Settings.GridEX_AlternatingBackColor
            cboIsActive_Warehouse.SelectedIndex = Settings_cboIsActive.Default.cboIsActive_Warehouse
            ClsGeneral.SetDatagridviewStyle(GridEX1)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        '************************************************************************
        'ذخیره سازی تنظیماتی که کاربر در فرم به دلخواه خود تعیین کرده است
        '************************************************************************
        Try
            'ذخیره کردن گزینه انتخابی کاربر برای قسمت فعال یا غیر فعال
            Settings_cboIsActive.Default.cboIsActive_Warehouse = cboIsActive_Warehouse.SelectedIndex
            Settings_cboIsActive.Default.Save()
            'ذخیره کردن تنظیمات جستجوی پیشفرض
            Settings_ucWhere1DefaultSearchField.Default.FrmSelectWarehouse = ucWhere1.ComboBoxSearchFields.SelectedItem.ToString()
            Settings_ucWhere1DefaultSearchField.Default.Save()

        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub SaveSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SetUserAccess()
        '***************************************************************
        'تعیین دسترسی کاربران برای انجام فعالیت های نرم افزار
        '***************************************************************
        Try
            UcGridToolBar1.btnNew_Visible = Functions.IsAccess(5012, False)
            UcGridToolBar1.btnEdit_Visible = Functions.IsAccess(6012, False)
            UcGridToolBar1.btnDelete_Visible = Functions.IsAccess(7012, False)
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub SetUserAccess()", Err.Description)
        End Try
    End Sub
#End Region
#Region "New Form Initialization - Life Time Session"
    Public Sub New()
        '***************************************************************
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        LoadProductSettings()
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    Public Sub LoadProductSettings()

        Try
            Select Case PublicVariables.ProductName_
                Case SR_Common.Enums.ProductName.Professional
                    UcGridToolBar1.Set_ActiveSkin()
                Case SR_Common.Enums.ProductName.Ideal
                    Me.Icon = My.Resources.MelvetiaSkin_Warehouse
                    UcGridToolBar1.Set_ActiveSkin()
            End Select
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub

#End Region
End Class
