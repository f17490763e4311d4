' Implements a toolbar that drives a GridEX grid on behalf of a host form. The host assigns
' Grid_EX, OwenerForm, ConnectionString, UniqName and the report and chart tables. After that,
' each button either acts on the grid itself (view mode, grouping, font, sizing, Excel export,
' print preview, reports, chart) or raises an argument-less event for the host to handle. Edit,
' Delete and View are raised only when the grid has a current row. The grid layout is stored per
' UniqName: the save and restore items write or delete it, and UserControl_Load reads it back.
' CurrentLanguage and the active skin decide the captions, text direction and icons.
Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports Janus.Windows.GridEX
Imports AmirLibrary.JanusGridEX
Imports AmirLibrary.Commands
Imports AmirLibrary.Enums

Imports AmirLibrary
Imports System.Drawing.Printing

''' <summary>
''' Gives the control its designer toolbox icon, taken from the embedded resource ucGridToolBar.bmp
''' next to this type.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(ucGridToolBar), "ucGridToolBar.bmp")> _
Public Class ucGridToolBar

#Region " Properties "

    ''' <summary>
    ''' The grid that every grid-acting handler uses, read through the backing field Grid_EX_. Only
    ''' Edit, Delete and View test it for Nothing, so it must be assigned before the view, settings,
    ''' print, export, report and load members are used.
    ''' </summary>
    Public Property Grid_EX() As Janus.Windows.GridEX.GridEX
        Get

            Return Grid_EX_
        End Get
        Set(ByVal Value As Janus.Windows.GridEX.GridEX)
            Grid_EX_ = Value
        End Set
    End Property
    Private Grid_EX_ As Janus.Windows.GridEX.GridEX

    ''' <summary>
    ''' Key for the saved grid layout. The save and restore handlers and UserControl_Load all pass
    ''' this same key, so a layout saved under one name is only read back by a toolbar with the same
    ''' name.
    ''' </summary>
    Public Property UniqName() As String
        Get
            Return UniqName_
        End Get
        Set(ByVal value As String)
            UniqName_ = value
        End Set
    End Property

    Private UniqName_ As String

    ''' <summary>
    ''' A separate key handed to the reports form as its UniqName; it plays no part in saving or
    ''' loading the grid layout.
    ''' </summary>
    Public Property UniqNameReport() As String
        Get
            Return UniqNameReport_
        End Get
        Set(ByVal value As String)
            UniqNameReport_ = value
        End Set
    End Property
    Private UniqNameReport_ As String

    ''' <summary>
    ''' Host form. Exit closes it, print preview copies its position and size, and the field chooser
    ''' is shown with it as owner, so those actions need it assigned.
    ''' </summary>
    Public Property OwenerForm() As Form
        Get
            Return OwenerFormValue
        End Get
        Set(ByVal value As Form)
            OwenerFormValue = value
        End Set
    End Property
    Private OwenerFormValue As Form

    ''' <summary>
    ''' Passed unchanged to the layout save, delete and load helpers and to the reports form; this
    ''' class never opens a connection itself.
    ''' </summary>
    Public Property ConnectionString() As String
        Get
            Return ConnectionStringValue
        End Get
        Set(ByVal value As String)
            ConnectionStringValue = value
        End Set
    End Property
    Private ConnectionStringValue As String

    ''' <summary>
    ''' Data for the reports button. Before each report its DefaultView.Sort is overwritten with the
    ''' grid's current sort keys. Since DefaultView is the single default view of the table,
    ''' anything else bound to that view is re-sorted as well.
    ''' </summary>
    Public Property DataTableFastReport() As DataTable
        Get
            Return DataTableFastReport_
        End Get
        Set(ByVal value As DataTable)
            DataTableFastReport_ = value
        End Set
    End Property
    Private DataTableFastReport_ As DataTable

    ''' <summary>
    ''' Optional. When it stays Nothing, the reports form is opened without ReportParameters_ being
    ''' set.
    ''' </summary>
    Public Property DataTableFastReportParams() As DataTable
        Get
            Return DataTableFastReportParams_
        End Get
        Set(ByVal value As DataTable)
            DataTableFastReportParams_ = value
        End Set
    End Property
    Private DataTableFastReportParams_ As DataTable = Nothing

    ''' <summary>
    ''' Data for the chart button, which does nothing while this is Nothing. The summary form gets
    ''' DefaultView.ToTable, a new table built from the view's current rows. Later edits to this
    ''' table therefore do not reach an open chart form.
    ''' </summary>
    Public Property DataTableChart() As DataTable
        Get
            Return DataTableChart_
        End Get
        Set(ByVal value As DataTable)
            DataTableChart_ = value
        End Set
    End Property
    Private DataTableChart_ As DataTable

    ''' <summary>
    ''' Every *_Visible property follows one pattern: store the flag, push it to the button, then
    ''' repaint the button and the toolbar. The getter returns the stored flag, not the button's own
    ''' Visible, so changes made directly on the button are not reflected here.
    ''' </summary>
    Public Property btnNew_Visible() As Boolean
        Get
            Return btnNew_Visible_
        End Get
        Set(ByVal value As Boolean)
            btnNew_Visible_ = value
            btnNew.Visible = btnNew_Visible_
            btnNew.Refresh()
            ToolBar.Refresh()
        End Set
    End Property
    ''' <summary>
    ''' The True default describes a fully shown toolbar. A field initializer does not run the
    ''' setter, so the button keeps its designer visibility until the property is assigned.
    ''' </summary>
    Private btnNew_Visible_ As Boolean = True

    Public Property btnEdit_Visible() As Boolean
        Get
            Return btnEdit_Visible_
        End Get
        Set(ByVal value As Boolean)
            btnEdit_Visible_ = value
            btnEdit.Visible = btnEdit_Visible_
            btnEdit.Refresh()
            ToolBar.Refresh()
        End Set
    End Property
    Private btnEdit_Visible_ As Boolean = True

    Public Property btnView_Visible() As Boolean
        Get
            Return btnView_Visible_
        End Get
        Set(ByVal value As Boolean)
            btnView_Visible_ = value
            btnView.Visible = btnView_Visible_
            btnView.Refresh()
            ToolBar.Refresh()
        End Set
    End Property
    Private btnView_Visible_ As Boolean = True

    Public Property btnDelete_Visible() As Boolean
        Get
            Return btnDelete_Visible_
        End Get
        Set(ByVal value As Boolean)
            btnDelete_Visible_ = value
            btnDelete.Visible = btnDelete_Visible_
            btnDelete.Refresh()
            ToolBar.Refresh()
        End Set
    End Property
    Private btnDelete_Visible_ As Boolean = True

    Public Property btnSearch_Visible() As Boolean
        Get
            Return btnSearch_Visible_
        End Get
        Set(ByVal value As Boolean)
            btnSearch_Visible_ = value
            btnSearch.Visible = btnSearch_Visible_
            btnSearch.Refresh()
            ToolBar.Refresh()
        End Set
    End Property
    Private btnSearch_Visible_ As Boolean = True

    Public Property btnGridSettings_Visible() As Boolean
        Get
            Return btnGridSettings_Visible_
        End Get
        Set(ByVal value As Boolean)
            btnGridSettings_Visible_ = value
            btnGridSettings.Visible = btnGridSettings_Visible_
            btnGridSettings.Refresh()
            ToolBar.Refresh()
        End Set
    End Property
    Private btnGridSettings_Visible_ As Boolean = True

    Public Property btnSaveXls_Visible() As Boolean
        Get
            Return btnSaveXls_Visible_
        End Get
        Set(ByVal value As Boolean)
            btnSaveXls_Visible_ = value
            btnSaveXLS.Visible = btnSaveXls_Visible_
            btnSaveXLS.Refresh()
            ToolBar.Refresh()
        End Set
    End Property
    Private btnSaveXls_Visible_ As Boolean = True

    Public Property btnPrintGrid_Visible() As Boolean
        Get
            Return btnPrintGrid_Visible_
        End Get
        Set(ByVal value As Boolean)
            btnPrintGrid_Visible_ = value
            btnPrintGrid.Visible = btnPrintGrid_Visible_
            btnPrintGrid.Refresh()
            ToolBar.Refresh()
        End Set
    End Property
    Private btnPrintGrid_Visible_ As Boolean = True

    Public Property btnFastReports_Visible() As Boolean
        Get
            Return btnFastReports_Visible_
        End Get
        Set(ByVal value As Boolean)
            btnFastReports_Visible_ = value
            btnFastReports.Visible = btnFastReports_Visible_
            btnFastReports.Refresh()
            ToolBar.Refresh()
        End Set
    End Property
    Private btnFastReports_Visible_ As Boolean = True

    Public Property btnChart_Visible() As Boolean
        Get
            Return btnChart_Visible_
        End Get
        Set(ByVal value As Boolean)
            btnChart_Visible_ = value
            btnChart.Visible = btnChart_Visible_
            btnChart.Refresh()
            ToolBar.Refresh()
        End Set
    End Property
    Private btnChart_Visible_ As Boolean = True

    Public Property btnExit_Visible() As Boolean
        Get
            Return btnExit_Visible_
        End Get
        Set(ByVal value As Boolean)
            btnExit_Visible_ = value
            btnExit.Visible = btnExit_Visible_
            btnExit.Refresh()
            ToolBar.Refresh()
        End Set
    End Property
    Private btnExit_Visible_ As Boolean = True

    ''' <summary>
    ''' The image properties work the other way round from the *_Visible ones. The getter first
    ''' copies the button's current image into the backing field, so it always reports what the
    ''' button really shows. The setter assigns the image and repaints only the toolbar.
    ''' Set_ActiveSkin uses these setters for the main buttons.
    ''' </summary>
    Public Property btnNewImage() As Image
        Get
            btnNewImage_ = btnNew.Image
            Return btnNewImage_
        End Get
        Set(ByVal value As Image)
            btnNewImage_ = value
            btnNew.Image = btnNewImage_
            ToolBar.Refresh()
        End Set
    End Property
    ''' <summary>
    ''' Only a cache of the last image read or written; the button's Image is the real state.
    ''' </summary>
    Private btnNewImage_ As Image

    Public Property btnEditImage() As Image
        Get
            btnEditImage_ = btnEdit.Image
            Return btnEditImage_
        End Get
        Set(ByVal value As Image)
            btnEditImage_ = value
            btnEdit.Image = btnEditImage_
            ToolBar.Refresh()
        End Set
    End Property
    Private btnEditImage_ As Image

    Public Property btnDeleteImage() As Image
        Get
            btnDeleteImage_ = btnDelete.Image
            Return btnDeleteImage_
        End Get
        Set(ByVal value As Image)
            btnDeleteImage_ = value
            btnDelete.Image = btnDeleteImage_
            ToolBar.Refresh()
        End Set
    End Property
    Private btnDeleteImage_ As Image

    Public Property btnViewImage() As Image
        Get
            btnViewImage_ = btnView.Image
            Return btnViewImage_
        End Get
        Set(ByVal value As Image)
            btnViewImage_ = value
            btnView.Image = btnViewImage_
            ToolBar.Refresh()
        End Set
    End Property
    Private btnViewImage_ As Image

    Public Property btnSearchImage() As Image
        Get
            btnSearchImage_ = btnSearch.Image
            Return btnSearchImage_
        End Get
        Set(ByVal value As Image)
            btnSearchImage_ = value
            btnSearch.Image = btnSearchImage_
            ToolBar.Refresh()
        End Set
    End Property
    Private btnSearchImage_ As Image

    Public Property btnGridSettingsImage() As Image
        Get
            btnGridSettingsImage_ = btnGridSettings.Image
            Return btnGridSettingsImage_
        End Get
        Set(ByVal value As Image)
            btnGridSettingsImage_ = value
            btnGridSettings.Image = btnGridSettingsImage_
            ToolBar.Refresh()
        End Set
    End Property
    Private btnGridSettingsImage_ As Image

    Public Property btnSaveXLSImage() As Image
        Get
            btnSaveXLSImage_ = btnSaveXLS.Image
            Return btnSaveXLSImage_
        End Get
        Set(ByVal value As Image)
            btnSaveXLSImage_ = value
            btnSaveXLS.Image = btnSaveXLSImage_
            ToolBar.Refresh()
        End Set
    End Property
    Private btnSaveXLSImage_ As Image

    Public Property btnChartImage() As Image
        Get
            btnChartImage_ = btnChart.Image
            Return btnChartImage_
        End Get
        Set(ByVal value As Image)
            btnChartImage_ = value
            btnChart.Image = btnChartImage_
            ToolBar.Refresh()
        End Set
    End Property
    Private btnChartImage_ As Image

    Public Property btnPrintGridImage() As Image
        Get
            btnPrintGridImage_ = btnPrintGrid.Image
            Return btnPrintGridImage_
        End Get
        Set(ByVal value As Image)
            btnPrintGridImage_ = value
            btnPrintGrid.Image = btnPrintGridImage_
            ToolBar.Refresh()
        End Set
    End Property
    Private btnPrintGridImage_ As Image

    Public Property btnFastReportsImage() As Image
        Get
            btnFastReportsImage_ = btnFastReports.Image
            Return btnFastReportsImage_
        End Get
        Set(ByVal value As Image)
            btnFastReportsImage_ = value
            btnFastReports.Image = btnFastReportsImage_
            ToolBar.Refresh()
        End Set
    End Property
    Private btnFastReportsImage_ As Image

    Public Property btnExitImage() As Image
        Get
            btnExitImage_ = btnExit.Image
            Return btnExitImage_
        End Get
        Set(ByVal value As Image)
            btnExitImage_ = value
            btnExit.Image = btnExitImage_
            ToolBar.Refresh()
        End Set
    End Property
    Private btnExitImage_ As Image

    ''' <summary>
    ''' The setter does the localisation. Persian and Arabic switch the control to right-to-left,
    ''' and English switches it back to left-to-right. Each of the three cases rewrites the same
    ''' set: the tooltips of the main buttons, plus the text and tooltip of each settings item.
    ''' Switching language therefore fully replaces the previous captions. Any other Language value
    ''' only stores the value and leaves direction and captions as they were. The handlers that
    ''' prompt the user read CurrentLanguage_ to pick their own strings.
    ''' </summary>
    Public Property CurrentLanguage() As Language
        Get
            Return CurrentLanguage_
        End Get
        Set(ByVal value As Language)
            CurrentLanguage_ = value
            Select Case CurrentLanguage_
                Case Is = Language.Persian
                    Me.RightToLeft = Windows.Forms.RightToLeft.Yes

                    Me.btnNew.Tooltip = "افزودن Insert"
                    Me.btnEdit.Tooltip = "ویرایش F2"
                    Me.btnView.Tooltip = "مشاهده F3"

                    Me.btnDelete.Tooltip = "حذف"
                    Me.btnSearch.Tooltip = "جستجو"
                    Me.btnGridSettings.Tooltip = "تنظیمات شبکه نمایش داده"
                    Me.btnSaveXLS.Tooltip = "ذخیره بصورت فایل اکسل"
                    Me.btnChart.Tooltip = "مشاهده اطلاعات بصورت دسته بندی شده"

                    Me.btnPrintGrid.Tooltip = "چاپ شبکه نمایش داده"
                    Me.btnFastReports.Tooltip = "سایر گزارشات"
                    Me.btnExit.Tooltip = "خروج"

                    Me.btnSingleCard.Text = "نمایش تک کاردکس"
                    Me.btnCardView.Text = "نمایش کاردکسی"
                    Me.btnGridView.Text = "نمایش شبکه"

                    Me.btnGridEXGroupByBoxVisible.Text = "امکان گروه بندی اطلاعات"
                    Me.btnShowFieldChooser.Text = "نمایش ستونهای مخفی"
                    Me.btnGridEXFont.Text = "انتخاب فونت شبکه داده"

                    Me.btnGridExAutoResize.Text = "تغییر سایز خانه های شبکه"
                    ' In Persian both auto-size items get the same caption string, while English
                    ' and Arabic give them separate horizontal and vertical captions.
                    Me.btnGridExAutoResize_2.Text = "تغییر سایز خانه های شبکه"
                    Me.btnGridExColumnsStyle.Text = "تنظیمات ستونها"

                    Me.btnSaveGridStructure.Text = "ذخیره فرمت نمایش شبکه داده"
                    Me.btnDeleteGridStructure.Text = "بازگرداندن فرمت نمایش شبکه داده به پیش فرض"

                    'Tooltip

                    Me.btnSingleCard.Tooltip = "نمایش تک کاردکس"
                    Me.btnCardView.Tooltip = "نمایش کاردکسی"
                    Me.btnGridView.Tooltip = "نمایش شبکه"

                    Me.btnGridEXGroupByBoxVisible.Tooltip = "امکان گروه بندی اطلاعات"
                    Me.btnShowFieldChooser.Tooltip = "نمایش ستونهای مخفی"
                    Me.btnGridEXFont.Tooltip = "انتخاب فونت شبکه داده"

                    Me.btnGridExAutoResize.Tooltip = "تغییر سایز خانه های شبکه"
                    Me.btnGridExAutoResize_2.Tooltip = "تغییر سایز خانه های شبکه"
                    Me.btnGridExColumnsStyle.Tooltip = "تنظیمات ستونها"

                    Me.btnSaveGridStructure.Tooltip = "ذخیره فرمت نمایش شبکه داده"
                    Me.btnDeleteGridStructure.Tooltip = "بازگرداندن فرمت نمایش شبکه داده به پیش فرض"


                Case Is = Language.English
                    Me.RightToLeft = Windows.Forms.RightToLeft.No

                    Me.btnNew.Tooltip = "Add Insert"
                    Me.btnEdit.Tooltip = "Edit F2"
                    Me.btnView.Tooltip = "View F3"

                    Me.btnDelete.Tooltip = "Delete"
                    Me.btnSearch.Tooltip = "Search"
                    Me.btnGridSettings.Tooltip = "Grid Settings"
                    Me.btnSaveXLS.Tooltip = "Save as Excel file"
                    Me.btnChart.Tooltip = "Categorized Information"
                    Me.btnPrintGrid.Tooltip = "Print Grid"
                    Me.btnFastReports.Tooltip = "Other reports"
                    Me.btnExit.Tooltip = "Exit"

                    Me.btnSingleCard.Text = "Single card view"
                    Me.btnCardView.Text = "Card view"
                    Me.btnGridView.Text = "Grid view"

                    Me.btnGridEXGroupByBoxVisible.Text = "Allow Grouping Data"
                    Me.btnShowFieldChooser.Text = "Showing hidden columns"
                    Me.btnGridEXFont.Text = "Grid Font"

                    Me.btnGridExAutoResize.Text = "Horizontal auto size"
                    Me.btnGridExAutoResize_2.Text = "Vertical auto size"
                    Me.btnGridExColumnsStyle.Text = "Columns Settings"

                    Me.btnSaveGridStructure.Text = "Save grid settings"
                    Me.btnDeleteGridStructure.Text = "Restore settings to default"

                    'Tooltip

                    Me.btnSingleCard.Tooltip = "Single card view"
                    Me.btnCardView.Tooltip = "Card view"
                    Me.btnGridView.Tooltip = "Grid view"

                    Me.btnGridEXGroupByBoxVisible.Tooltip = "Allow Grouping Data"
                    Me.btnShowFieldChooser.Tooltip = "Showing hidden columns"
                    Me.btnGridEXFont.Tooltip = "Grid Font"

                    Me.btnGridExAutoResize.Tooltip = "Horizontal auto size"
                    Me.btnGridExAutoResize_2.Tooltip = "Vertical auto size"
                    Me.btnGridExColumnsStyle.Tooltip = "Columns Settings"

                    Me.btnSaveGridStructure.Tooltip = "Save grid settings"
                    Me.btnDeleteGridStructure.Tooltip = "Restore settings to default"

                Case Is = Language.Arabic
                    Me.RightToLeft = Windows.Forms.RightToLeft.Yes

                    Me.btnNew.Tooltip = "إضافة Insert"
                    Me.btnEdit.Tooltip = "تحرير F2"
                    Me.btnView.Tooltip = "رأي F3"

                    Me.btnDelete.Tooltip = "حذف"
                    Me.btnSearch.Tooltip = "بحث"
                    Me.btnGridSettings.Tooltip = "إعدادات الشبكة"
                    Me.btnSaveXLS.Tooltip = "حفظ في ملف إكسل"
                    Me.btnChart.Tooltip = "معلومات مصنفة"
                    Me.btnPrintGrid.Tooltip = "الطباعة الشبكة"
                    Me.btnFastReports.Tooltip = "تقارير أخرى"
                    Me.btnExit.Tooltip = "خروج"

                    Me.btnSingleCard.Text = "عرض بطاقة واحدة"
                    Me.btnCardView.Text = "عرض بطاقة"
                    Me.btnGridView.Text = "عرض الشبكة"

                    Me.btnGridEXGroupByBoxVisible.Text = "يسمح تجميع البيانات"
                    Me.btnShowFieldChooser.Text = "تظهر الأعمدة المخفية"
                    Me.btnGridEXFont.Text = "شبكة الخط"

                    Me.btnGridExAutoResize.Text = "حجم السيارات الأفقي"
                    Me.btnGridExAutoResize_2.Text = "حجم السيارات العمودي"
                    Me.btnGridExColumnsStyle.Text = "إعدادات الأعمدة"

                    Me.btnSaveGridStructure.Text = "حفظ الإعدادات الشبكة"
                    Me.btnDeleteGridStructure.Text = "ستعادة الإعدادات الافتراضية إلى"

                    'Tooltip

                    Me.btnSingleCard.Tooltip = "عرض بطاقة واحدة"
                    Me.btnCardView.Tooltip = "عرض بطاقة"
                    Me.btnGridView.Tooltip = "عرض الشبكة"

                    Me.btnGridEXGroupByBoxVisible.Tooltip = "يسمح تجميع البيانات"
                    Me.btnShowFieldChooser.Tooltip = "تظهر الأعمدة المخفية"
                    Me.btnGridEXFont.Tooltip = "شبكة الخط"

                    Me.btnGridExAutoResize.Tooltip = "حجم السيارات الأفقي"
                    Me.btnGridExAutoResize_2.Tooltip = "حجم السيارات العمودي"
                    Me.btnGridExColumnsStyle.Tooltip = "إعدادات الأعمدة"

                    Me.btnSaveGridStructure.Tooltip = "حفظ الإعدادات الشبكة"
                    Me.btnDeleteGridStructure.Tooltip = "ستعادة الإعدادات الافتراضية إلى"

            End Select

        End Set
    End Property
    ''' <summary>
    ''' Persian is the starting language for the prompts in the field chooser, save and restore
    ''' handlers. The initializer bypasses the setter, so direction and captions keep their designer
    ''' values until CurrentLanguage is assigned.
    ''' </summary>
    Private CurrentLanguage_ As Language = Language.Persian


#End Region

#Region " Sub New "

    ''' <summary>
    ''' InitializeComponent must run first, because Set_ActiveSkin writes images onto the buttons it
    ''' creates. The skin is applied once here. A later change of the active skin name only reaches
    ''' this toolbar if Set_ActiveSkin is called again, which is why it is public.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Set_ActiveSkin()
    End Sub

#End Region

#Region " Set_ActiveSkin "
    ''' <summary>
    ''' Chooses the icon set from the library's active skin name. The default skin and any unlisted
    ''' name keep the designer images. The Melvetia skin replaces the eleven main-button images
    ''' through the image properties. The Gray skin replaces those eleven plus ten settings-item
    ''' images, set directly. Any exception is caught and ignored, so a failing resource leaves the
    ''' images assigned before it in place.
    ''' </summary>
    Public Sub Set_ActiveSkin()
        Try
            Select Case Skin.DefaultSkin.ActiveSkinName
                Case Is = Skin.DefaultSkin.SkinName.DefaultSkin

                Case Is = Skin.DefaultSkin.SkinName.MelvetiaSkin

                    btnNewImage = My.Resources.MelvetiaSkin_btnNewImage
                    btnEditImage = My.Resources.MelvetiaSkin_btnEditImage
                    btnDeleteImage = My.Resources.MelvetiaSkin_btnDeleteImage
                    btnViewImage = My.Resources.MelvetiaSkin_btnViewImage
                    btnSearchImage = My.Resources.MelvetiaSkin_btnSearchImage
                    btnGridSettingsImage = My.Resources.MelvetiaSkin_btnGridSettingImage
                    btnSaveXLSImage = My.Resources.MelvetiaSkin_btnSaveXLSImage
                    btnChartImage = My.Resources.MelvetiaSkin_btnChartImage
                    btnPrintGridImage = My.Resources.MelvetiaSkin_btnPrintGridImage
                    btnFastReportsImage = My.Resources.MelvetiaSkin_btnFastReportImage
                    btnExitImage = My.Resources.MelvetiaSkin_btnExitImage


                Case Is = Skin.DefaultSkin.SkinName.GraySkin

                    btnNewImage = My.Resources.GrayAdd
                    btnEditImage = My.Resources.GrayEdit2
                    btnDeleteImage = My.Resources.GrayDelete2
                    btnViewImage = My.Resources.GrayView
                    btnSearchImage = My.Resources.GraySearch
                    btnGridSettingsImage = My.Resources.GrayConfig
                    btnSaveXLSImage = My.Resources.GrayExcel2
                    btnChartImage = My.Resources.GrayChart
                    btnPrintGridImage = My.Resources.GrayPrint
                    btnFastReportsImage = My.Resources.GrayPrint2
                    btnExitImage = My.Resources.GrayExit3

                    Me.btnSingleCard.Image = My.Resources.GraySquare
                    Me.btnCardView.Image = My.Resources.GrayGrid
                    Me.btnGridView.Image = My.Resources.GrayGrid2
                    Me.btnGridEXGroupByBoxVisible.Image = My.Resources.GrayCategory
                    Me.btnShowFieldChooser.Image = My.Resources.GrayGlass
                    Me.btnGridEXFont.Image = My.Resources.GrayFont
                    Me.btnGridExAutoResize.Image = My.Resources.GrayResizeWidth
                    Me.btnGridExAutoResize_2.Image = My.Resources.GrayResizeHeight
                    Me.btnSaveGridStructure.Image = My.Resources.GraySave
                    Me.btnDeleteGridStructure.Image = My.Resources.GrayRestore2

                Case Else

            End Select

        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region " Defined Event "

    ''' <summary>
    ''' The events carry no arguments; the host reads the grid's current row itself. Add_Click and
    ''' Search_Click are raised on every click. Edit_Click, Delete_Click and View_Click are raised
    ''' only after the guards in their handlers pass.
    ''' </summary>
    Public Event Add_Click()
    Public Event Edit_Click()
    Public Event Delete_Click()
    Public Event Search_Click()
    Public Event View_Click()

#End Region

#Region " btnGridSettings_Click "
    ''' <summary>
    ''' Opens the settings dropdown when the button body itself is clicked, so its items are
    ''' reachable with a single click.
    ''' </summary>
    Private Sub btnGridSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGridSettings.Click
        btnGridSettings.Expanded = True
    End Sub

#End Region

#Region " btnSingleCard_Click "
    Private Sub btnSingleCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSingleCard.Click
        ' The three view items change only the grid's View mode; the data source is not touched.
        Grid_EX_.View = Janus.Windows.GridEX.View.SingleCard
    End Sub

#End Region

#Region " btnCardView_Click "

    Private Sub btnCardView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCardView.Click
        Grid_EX_.View = Janus.Windows.GridEX.View.CardView
    End Sub

#End Region

#Region " btnGridView_Click "

    Private Sub btnGridView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGridView.Click
        Grid_EX_.View = Janus.Windows.GridEX.View.TableView
    End Sub

#End Region

#Region " btnGridEXGroupByBoxVisible_Click "

    Private Sub btnGridEXGroupByBoxVisible_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGridEXGroupByBoxVisible.Click
        ' Flips the item's check mark first and then copies it to the grid, so the two agree after
        ' each click. The first click sets the grid to the opposite of the item's designer state,
        ' not to the opposite of the grid's current state.
        btnGridEXGroupByBoxVisible.Checked = Not btnGridEXGroupByBoxVisible.Checked
        Grid_EX_.GroupByBoxVisible = btnGridEXGroupByBoxVisible.Checked
    End Sub

#End Region

#Region " btnSaveXLS_Click "

    Private Sub btnSaveXLS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveXLS.Click
        ' Excel export is done entirely by the library helper, which receives the grid as it is
        ' currently displayed.
        AmirLibrary.JanusGridEX.Save_In_XLS(Grid_EX_)
    End Sub

#End Region

#Region " btnPrintGrid_Click "

    ''' <summary>
    ''' Does nothing for an empty grid. Otherwise it previews a GridEX print document with
    ''' FitColumns set to SizingColumns, so columns are resized to fit the page width. Any failure
    ''' is reported through Msg.Err with a fixed Persian title, whatever CurrentLanguage is.
    ''' </summary>
    Private Sub btnPrintGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintGrid.Click
        Try
            If Grid_EX_.RowCount = 0 Then Exit Sub
            Dim printDoc As New GridEXPrintDocument
            With printDoc
                .DocumentName = "GridEX Printed Document"
                .FitColumns = FitColumnsMode.SizingColumns
                .GridEX = Grid_EX_
            End With

            Dim printPrev As New PrintPreviewDialog
            printPrev.Document = printDoc
            ' The preview window opens over the owner form with the same position and size.
            printPrev.SetBounds(OwenerFormValue.Left, OwenerFormValue.Top, OwenerFormValue.Width, OwenerFormValue.Height)
            ' ShowDialog blocks until the preview is closed, so both objects can be disposed right
            ' after it returns.
            printPrev.ShowDialog()
            printPrev.Dispose()
            printDoc.Dispose()
        Catch ex As Exception
            AmirLibrary.Msg.Err(ex.Message, "خطا")
        End Try
    End Sub

#End Region

#Region " btnShowFieldChooser_Click "

    Private Sub btnShowFieldChooser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowFieldChooser.Click

        ' The initial value repeats the Persian caption, so a language outside the three cases
        ' still gets a caption.
        Dim CaptionStr As String = "نمایش ستونهای مخفی"

        Select Case CurrentLanguage_
            Case Is = Language.Persian
                CaptionStr = "نمایش ستونهای مخفی"

            Case Is = Language.English
                CaptionStr = "Show hidden columns"

            Case Is = Language.Arabic
                CaptionStr = "تظهر الأعمدة المخفية"

        End Select

        ' The field chooser lists the grid's hidden columns and is owned by OwenerForm, with the
        ' caption chosen above.
        Grid_EX_.ShowFieldChooser(OwenerForm, CaptionStr)


    End Sub

#End Region

#Region " btnGridEXFont_Click "

    Private Sub btnGridEXFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGridEXFont.Click
        ' Font selection and assignment are done by the library helper.
        AmirLibrary.JanusGridEX.Change_GridEX_Font(Grid_EX_)
    End Sub

#End Region

#Region " btnGridExAutoResize_Click "

    Private Sub btnGridExAutoResize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGridExAutoResize.Click

        ' Each click inverts the grid's ColumnAutoResize. While it is True, GridEX sizes the
        ' columns to fill the grid width.
        Grid_EX_.ColumnAutoResize = Not Grid_EX_.ColumnAutoResize

    End Sub

#End Region

#Region " btnGridExAutoResize_2_Click "

    Private Sub btnGridExAutoResize_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGridExAutoResize_2.Click
        ' The row-height change is delegated to the library helper Ghange_WordRap_MaxLine, with
        ' the grid as its only argument.
        AmirLibrary.JanusGridEX.Ghange_WordRap_MaxLine(Grid_EX_)
    End Sub

#End Region

#Region " btnExit_Click "

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click

        ' Closes the host form, which runs that form's own closing handlers.
        OwenerFormValue.Close()

    End Sub

#End Region

#Region " btnSaveGridStructure_Click "

    ''' <summary>
    ''' Asks for confirmation in the current language before saving the layout. Answering No returns
    ''' before anything is written. The Persian case and Case Else are identical, and the
    ''' initializers repeat them. Only the English dialog omits MsgBoxRight, because its text reads
    ''' left to right.
    ''' </summary>
    Private Sub btnSaveGridStructure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveGridStructure.Click
        Dim msg As String = "آیا وضعیت فعلی نمایش شبکه داده را ذخیره می نمایید"
        Dim title As String = "تایید عملیات"

        Dim msgInfo As String = "تغییرات با موفقیت انجام یافت"
        Dim titleInfo As String = "توجه"

        Select Case CurrentLanguage_
            Case Is = Language.Persian
                msg = "آیا وضعیت فعلی نمایش شبکه داده را ذخیره می نمایید"
                title = "تایید عملیات"
                If MsgBox(msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.MsgBoxRight, title) = MsgBoxResult.No Then Return
                msgInfo = "تغییرات با موفقیت انجام یافت"
                titleInfo = "توجه"

            Case Is = Language.English
                msg = "Are you save the current state of the grid?"
                title = "Confirm operation"
                If MsgBox(msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, title) = MsgBoxResult.No Then Return
                msgInfo = "Change was successful."
                titleInfo = "Attention"

            Case Is = Language.Arabic
                msg = "يتم حفظ الوضع الحالي للشبكة؟"
                title = "تأكيد العملية"
                If MsgBox(msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.MsgBoxRight, title) = MsgBoxResult.No Then Return
                msgInfo = "التغيير كانت ناجحة."
                titleInfo = "اهتمام"

            Case Else
                msg = "آیا وضعیت فعلی نمایش شبکه داده را ذخیره می نمایید"
                title = "تایید عملیات"
                If MsgBox(msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.MsgBoxRight, title) = MsgBoxResult.No Then Return
                msgInfo = "تغییرات با موفقیت انجام یافت"
                titleInfo = "توجه"

        End Select

        ' Structure and properties are saved under the same UniqName and connection string.
        ' UserControl_Load reads both back with that pair.
        AmirLibrary.JanusGridEX.Save_GridStructure(ConnectionStringValue, UniqName_, Grid_EX_)
        AmirLibrary.JanusGridEX.Save_Properties(ConnectionStringValue, UniqName_, Grid_EX_)
        ' The success message is shown on every path that reaches this line. No result from the
        ' two save calls is checked here.
        AmirLibrary.Msg.Info(msgInfo, titleInfo)
    End Sub

#End Region

#Region " btnDeleteGridStructure_Click "

    ''' <summary>
    ''' Asks for confirmation the same way as the save handler, then deletes the saved structure and
    ''' properties for UniqName. The grid on screen is not reset, which is why the message asks the
    ''' user to close the form. The default layout appears the next time UserControl_Load runs on a
    ''' freshly opened form.
    ''' </summary>
    Private Sub btnDeleteGridStructure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteGridStructure.Click

        Dim msg As String = "آیا وضعیت نمایش شبکه داده را به حالت پیش فرض برمی گردانید"
        Dim title As String = "تایید عملیات"

        Dim msgInfo As String = "تغییرات با موفقیت انجام یافت"
        ' The second sentence is separated from the first by a blank line. Each case rebuilds the
        ' message the same way.
        msgInfo &= vbNewLine & vbNewLine & "جهت اعمال تغییرات فرم را یکبار ببندید"
        Dim titleInfo As String = "توجه"

        Select Case CurrentLanguage_
            Case Is = Language.Persian
                msg = "آیا وضعیت نمایش شبکه داده را به حالت پیش فرض برمی گردانید"
                title = "تایید عملیات"
                If MsgBox(msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.MsgBoxRight, title) = MsgBoxResult.No Then Return
                msgInfo = "تغییرات با موفقیت انجام یافت"
                msgInfo &= vbNewLine & vbNewLine & "جهت اعمال تغییرات فرم را یکبار ببندید"
                titleInfo = "توجه"

            Case Is = Language.English
                msg = "Are you restore grid settings to default?"
                title = "Confirm operation"
                If MsgBox(msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, title) = MsgBoxResult.No Then Return
                msgInfo = "Change was successful."
                msgInfo &= vbNewLine & vbNewLine & "In order to make changes once you close the form."

                titleInfo = "Attention"

            Case Is = Language.Arabic
                msg = "یتم استعادة إعدادات الشبكة الافتراضي؟"
                title = "تأكيد العملية"
                If MsgBox(msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.MsgBoxRight, title) = MsgBoxResult.No Then Return
                msgInfo = "التغيير كانت ناجحة."
                msgInfo &= vbNewLine & vbNewLine & "من أجل إجراء تغييرات بمجرد إغلاق النموذج."
                titleInfo = "اهتمام"

            Case Else
                msg = "آیا وضعیت نمایش شبکه داده را به حالت پیش فرض برمی گردانید"
                title = "تایید عملیات"
                If MsgBox(msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.MsgBoxRight, title) = MsgBoxResult.No Then Return
                msgInfo = "تغییرات با موفقیت انجام یافت"
                msgInfo &= vbNewLine & vbNewLine & "جهت اعمال تغییرات فرم را یکبار ببندید"
                titleInfo = "توجه"

        End Select

        ' Schema and properties are deleted separately with the same key, mirroring the two save
        ' calls.
        AmirLibrary.JanusGridEX.Delete_OneSchema(ConnectionStringValue, UniqName_)
        AmirLibrary.JanusGridEX.Delete_OneSchemaProperties(ConnectionStringValue, UniqName_)

        AmirLibrary.Msg.Info(msgInfo, titleInfo)

    End Sub

#End Region

#Region " ToolBar Buttons "

    ''' <summary>
    ''' Raised with no checks, since adding a record needs no selected row.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        RaiseEvent Add_Click()

    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click

        ' The order of the guards matters. The Nothing test comes before RowCount is read, and the
        ' CurrentRow test comes before RowIndex is read. The last guard drops a current row whose
        ' RowIndex is negative, so the host only hears of a row at index 0 or above.
        If Grid_EX_ Is Nothing Then Exit Sub
        If Grid_EX_.RowCount = 0 Then Exit Sub
        If Grid_EX_.CurrentRow Is Nothing Then Exit Sub
        If Grid_EX_.CurrentRow.RowIndex < 0 Then Exit Sub

        RaiseEvent Edit_Click()


    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        ' Same guard chain as Edit, so Delete_Click is never raised without a current row.
        If Grid_EX_ Is Nothing Then Exit Sub
        If Grid_EX_.RowCount = 0 Then Exit Sub
        If Grid_EX_.CurrentRow Is Nothing Then Exit Sub
        If Grid_EX_.CurrentRow.RowIndex < 0 Then Exit Sub

        RaiseEvent Delete_Click()

    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        ' Raised with no checks, because a search does not depend on the grid's rows.
        RaiseEvent Search_Click()

    End Sub

    Private Sub btnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnView.Click
        ' Same guard chain as Edit and Delete before View_Click is raised.
        If Grid_EX_ Is Nothing Then Exit Sub
        If Grid_EX_.RowCount = 0 Then Exit Sub
        If Grid_EX_.CurrentRow Is Nothing Then Exit Sub
        If Grid_EX_.CurrentRow.RowIndex < 0 Then Exit Sub

        RaiseEvent View_Click()

    End Sub

    ''' <summary>
    ''' Opens the reports form with the report table sorted like the grid. Nothing happens when the
    ''' grid has no rows. A new form is created and shown modeless on each click, so several can be
    ''' open at once.
    ''' </summary>
    Private Sub btnFastReports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFastReports.Click
        If Grid_EX_.RowCount = 0 Then Exit Sub

        Dim FrmTblFastReports_ As New FrmTblFastReports
        With FrmTblFastReports_
            .UniqName = UniqNameReport_
            .ConnectionString = ConnectionStringValue

            ' Builds a DataView sort string from the grid's sort keys in order. For example, Name
            ' ascending then Date descending gives "Name ASC,Date DESC". A key that is neither
            ' ascending nor descending is appended without a direction, which DataView treats as
            ' ascending.
            Dim OrderByStr As String = ""
            ' No sort keys leaves the string empty, which clears any earlier sort on the view.
            For i As Integer = 0 To Me.Grid_EX_.CurrentTable.SortKeys.Count - 1

                If i > 0 Then OrderByStr &= ","

                ' The grid column keys are used as column names, so each must exist in
                ' DataTableFastReport. DataView.Sort parses the string against that table.
                OrderByStr &= Me.Grid_EX_.CurrentTable.SortKeys(i).Column.Key
                If Me.Grid_EX_.CurrentTable.SortKeys(i).Column.SortOrder = Janus.Windows.GridEX.SortOrder.Ascending Then
                    OrderByStr &= " ASC"
                ElseIf Me.Grid_EX_.CurrentTable.SortKeys(i).Column.SortOrder = Janus.Windows.GridEX.SortOrder.Descending Then
                    OrderByStr &= " DESC"
                End If
            Next

            DataTableFastReport_.DefaultView.Sort = OrderByStr

            ' The form gets the default view itself, not a copy, so it sees the sort just applied.
            .ReportData_ = DataTableFastReport_.DefaultView
            If Not IsNothing(DataTableFastReportParams_) Then
                .ReportParameters_ = DataTableFastReportParams_.DefaultView
            End If

            .isShowMaximized = False
            ' LoadSkin is called before Show so the form appears already skinned.
            .LoadSkin()
            .Show()
            .Focus()
        End With
    End Sub

    Private Sub btnChart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChart.Click
        ' Only this table is checked. The chart does not depend on the grid or on how many rows it
        ' shows.
        If Me.DataTableChart_ Is Nothing Then Exit Sub

        Dim wChart As New FrmSummorizeDataTable
        With wChart
            ' ToTable copies the rows visible through the default view, in its current sort and
            ' filter, into a new table owned by the chart form.
            .DataTable_ = DataTableChart_.DefaultView.ToTable
            .Show()
            .Focus()
        End With
    End Sub
#End Region

#Region " UserControl_Load "

    ''' <summary>
    ''' A public method, not a Load event handler: the host must call it after assigning
    ''' ConnectionString, UniqName and Grid_EX. The saved properties are applied before the saved
    ''' structure, the reverse of the order in which they are saved.
    ''' </summary>
    Public Sub UserControl_Load()
        GridProperties_From_DataBase(ConnectionStringValue, UniqName_, Grid_EX_)
        GridStructure_From_DataBase(ConnectionStringValue, UniqName_, Grid_EX_)
    End Sub

#End Region


End Class
