' Loads stored FastReport layouts for invoices, goods and reserved barcodes, fills them with data
' from the database layer, and prints or previews them. Each Print_ method fetches the layout
' whose ID is the enum value and loads it into a report. It then calls the matching private
' RegisterData method, which fetches tables, captions their columns and registers them under fixed
' data source names. Report_RegisterData uses the same private methods with placeholder arguments,
' so a layout can get its data sources without printing. Errors are shown to the user as messages
' rather than thrown to the caller.
Imports SR_DatabaseLayer
Imports SR_Common

Namespace General
Public Class Fix_Reports

    ''' <summary>
    ''' The numeric values double as the row IDs of stored layouts, which the Print_ methods pass to
    ''' Get_ReportLayout. Renumbering a member points it at a different layout.
    ''' </summary>
    Public Enum FixedReports As Integer
        چاپ_فاکتور_سايز_A4 = 1
        چاپ_فاکتور_سايز_A5 = 2
        چاپ_فاکتور_فيش_پرينت_8_سانتيمتري = 3
        چاپ_فاکتور_فيش_پرينت_6_سانتيمتري = 4
        تگ_کالا = 5
        بارکد_کالا = 6
        بارکدهای_رزرو_شده = 7
        چاپ_بارکد_برای_لیبل_پرینت = 8
    End Enum

    Private Const ClassFullName_ As String = "ValroBex\Namespace General\Public Class Fix_Reports\"

    ''' <summary>
    ''' Registers the invoice header table and its item table on the report. Both are queried with
    ''' the document ID and the extra where text, and the same report instance is returned.
    ''' </summary>
    Private Shared Function WhDoc_RegisterData(ByVal Report_ As FastReport.Report, ByVal WhDocH_ID_ As Long, ByVal Where_ As String) As FastReport.Report
        Dim Print_ As New SR_DatabaseLayer.Salesroom.Print

        Try
            Dim DataTable_ As DataTable = Print_.WhDocH(WhDocH_ID_, Where_)
            ' Captions are the display names shown for each field. Every named column must exist
            ' in the returned table, because a missing one makes Item return Nothing and the
            ' Caption assignment then throws.
            With DataTable_.Columns
                .Item("WhDocH_RowID").Caption = "کد سیستمی"
                .Item("DocNo").Caption = "شماره فاکتور"
                .Item("FDate").Caption = "تاریخ فاکتور"
                .Item("DiscountPercent").Caption = "درصد تخفیف"
                .Item("DiscountPrice").Caption = "مبلغ تخفیف"
                .Item("SettlePrice").Caption = "مبلغ تسویه نقدی"
                .Item("TaxPercent").Caption = "درصد مالیات"
                .Item("TaxPrice").Caption = "مبلغ مالیات"
                .Item("TotalPrice").Caption = "جمع مبلغ"
                .Item("QuantityInUnitPrice").Caption = "جمع مقدار ضربدر بهای واحد"
                .Item("TotalDiscountPriceItems").Caption = "جمع مبلغ تخفیف اقلام فاکتور"
                .Item("TotalTaxPriceItems").Caption = "جمع مبلغ مالیات اقلام فاکتور"
                .Item("PayablePrice").Caption = "مبلغ قابل پرداخت فاکتور"
                .Item("RowDesc").Caption = "شرح"
                .Item("FTimeInsert").Caption = "زمان ثبت رکورد"
                .Item("FDateInsert").Caption = "تاریخ ثبت رکورد"
                .Item("Fix_RecordStatusType_ID_N").Caption = "وضعیت سند"
                .Item("Fix_WhDocType1_ID_N").Caption = "نوع سند رسید/حواله"
                .Item("Fix_WhDocType2_ID_N").Caption = "نوع فاکتور"
                .Item("Warehouse_ID_N").Caption = "نام انبار"
                .Item("Fix_DiscountType_ID_N").Caption = "نوع تخفیف"
                .Item("Coffer_ID_N").Caption = "نام صندوق"
                .Item("Person_ID_C").Caption = "کد طرف حساب"
                .Item("Person_ID_N").Caption = "نام طرف حساب"
                .Item("Person_PhoneNumber").Caption = "تلفن"
                .Item("Person_MobileNumber").Caption = "موبایل"
                .Item("Person_FaxNumber").Caption = "فکس"
                .Item("Person_EconomicCode").Caption = "کد اقتصادی"
                .Item("Person_NationalCode").Caption = "کد ملی"
                .Item("Person_Postalcode").Caption = "کد پستی"
                .Item("Person_Adress").Caption = "آدرس"
                .Item("InsertedBy_N").Caption = "کاربر ثبت کننده"
                .Item("UpdatedBy_N").Caption = "کاربر ویرایش کننده"
                .Item("InvoiceHeader").Caption = "عنوان بالای گزارش"
                .Item("InvoiceFooter").Caption = "عنوان پایین گزارش"
            End With
            ' The data source name must match the one used in the stored layout. The header source
            ' is registered before the items are queried, so a failure in the items still leaves
            ' the header registered.
            Report_.RegisterData(DataTable_.DefaultView, "فاکتور")

            Dim DataTable2_ As DataTable = Print_.WhDocD(WhDocH_ID_, Where_)
            With DataTable2_.Columns
                .Item("WhDocD_RowID").Caption = "کد سیستمی"
                .Item("Quantity").Caption = "مقدار"
                .Item("UnitPrice").Caption = "بهای واحد"
                .Item("TotalPrice").Caption = "جمع مبلغ"
                .Item("QuantityInUnitPrice").Caption = "مقدار ضربدر بهای واحد"
                .Item("DiscountPercent").Caption = "درصد تخفیف"
                .Item("DiscountPrice").Caption = "مبلغ تخفیف"
                .Item("TaxPercent").Caption = "درصد مالیات"
                .Item("TaxPrice").Caption = "مبلغ مالیات"
                .Item("RowDesc").Caption = "توضیحات"
                .Item("Good_ID_C").Caption = "بارکد کالا/کد خدمات"
                .Item("IranCode").Caption = "ایران کد"
                .Item("GS1").Caption = "GS1"
                .Item("Good_ID_N").Caption = "نام کالا/خدمات"
                .Item("MeasureUnit_ID_N").Caption = "واحد اندازه گیری"
            End With
            Report_.RegisterData(DataTable2_.DefaultView, "اقلام فاکتور")
        Catch ex As Exception
            AmirLibrary.Msg.Err(ex.Message, "خطا")
        Finally
            Print_ = Nothing
        End Try

        Return Report_
    End Function

    ''' <summary>
    ''' Registers a single goods table under one source name, queried by row ID and the extra where
    ''' text, in the same way as the invoice method.
    ''' </summary>
    Private Shared Function Good_RegisterData(ByVal Report_ As FastReport.Report, ByVal RowID_ As Long, ByVal Where_ As String) As FastReport.Report
        Dim Print_ As New SR_DatabaseLayer.Salesroom.Print

        Try
            Dim DataTable_ As DataTable = Print_.Good(RowID_, Where_)
            With DataTable_.Columns
                .Item("RowCode").Caption = "بارکد کالا"
                .Item("RowName").Caption = "نام کالا"
                .Item("RowNameEN").Caption = "نام لاتین کالا"
                .Item("RowNameAlias").Caption = "نام اختصاری کالا"
                .Item("PurchasePrice").Caption = "فی خرید"
                .Item("SalePrice").Caption = "فی فروش"
                .Item("IMG_1").Caption = "تصویر کالا"
                .Item("RowDesc").Caption = "شرح"
                .Item("GoodCategory_ID_C").Caption = "کد طبقه بندی"
                .Item("IranCode").Caption = "ایران کد"
                .Item("GS1").Caption = "GS1"
                .Item("GoodCategory_ID_N").Caption = "نام طبقه بندی"
                .Item("Main_MeasureUnit_ID_N").Caption = "واحد اندازه گیری اصلی"
                .Item("Default_MeasureUnit_ID_N").Caption = "واحد اندازه گیری پیش فرض"
                .Item("DiscountGroupGood_ID_N").Caption = "نام گروه تخفیف کالا"
                .Item("TaxGroupGood_ID_N").Caption = "نام گروه مالیات کالا"
                .Item("InsertedBy_N").Caption = "کاربر ثبت کننده"
                .Item("UpdatedBy_N").Caption = "کاربر ویرایش کننده"
            End With
            Report_.RegisterData(DataTable_.DefaultView, "کالا")
        Catch ex As Exception
            AmirLibrary.Msg.Err(ex.Message, "خطا")
        Finally
            Print_ = Nothing
        End Try

        Return Report_
    End Function

    ''' <summary>
    ''' Registers the reserved barcode table under its own source name, captioning three of its
    ''' columns.
    ''' </summary>
    Private Shared Function ReservedBarcode_RegisterData(ByVal Report_ As FastReport.Report, ByVal RowID_ As Long, ByVal Where_ As String) As FastReport.Report
        Dim Print_ As New SR_DatabaseLayer.Salesroom.Print

        Try
            Dim DataTable_ As DataTable = Print_.ReservedBarcode(RowID_, Where_)
            With DataTable_.Columns
                .Item("Save_Print").Caption = "ثبت و چاپ فاکتور"
                .Item("Save_New").Caption = "ثبت فاکتور"
                .Item("New_Invoice").Caption = "فاکتور جدید"
            End With
            Report_.RegisterData(DataTable_.DefaultView, "بارکدهای رزرو شده")
        Catch ex As Exception
            AmirLibrary.Msg.Err(ex.Message, "خطا")
        Finally
            Print_ = Nothing
        End Try

        Return Report_
    End Function

    ''' <summary>
    ''' Registers data sources for a fixed report without choosing a specific record. Invoice
    ''' layouts get ID -1 and an empty filter. Tag, barcode and label print layouts share the goods
    ''' source, using the row ID from Get_MaxRowID_UsedInFixReportDesiner. Reserved barcodes get -1.
    ''' A value outside these cases returns the report untouched.
    ''' </summary>
    Public Shared Function Report_RegisterData(ByVal Report_ As FastReport.Report, ByVal ReportName_ As Fix_Reports.FixedReports) As FastReport.Report
        Select Case ReportName_
            Case FixedReports.چاپ_فاکتور_سايز_A4, _
                 FixedReports.چاپ_فاکتور_سايز_A5, _
                 FixedReports.چاپ_فاکتور_فيش_پرينت_8_سانتيمتري, _
                 FixedReports.چاپ_فاکتور_فيش_پرينت_6_سانتيمتري

                Report_ = Fix_Reports.WhDoc_RegisterData(Report_, -1, "")

            Case FixedReports.تگ_کالا, _
                 FixedReports.بارکد_کالا, _
                 FixedReports.چاپ_بارکد_برای_لیبل_پرینت

                Dim RowID_ As Long = (New SR_DatabaseLayer.Salesroom.Good).Get_MaxRowID_UsedInFixReportDesiner
                Report_ = Fix_Reports.Good_RegisterData(Report_, RowID_, "")

            Case FixedReports.بارکدهای_رزرو_شده

                Report_ = Fix_Reports.ReservedBarcode_RegisterData(Report_, -1, "")

        End Select

        Return Report_
    End Function

    ''' <summary>
    ''' Fetches the layout for the chosen invoice format, fills it with the given document, and
    ''' prints or previews it as many times as the user's PrintCount setting says.
    ''' </summary>
    Public Shared Sub Print_WhDoc(ByVal WhDocH_ID_ As Long, ByVal Report_RowID_ As Fix_Reports.FixedReports, ByVal Where_ As String)
        Dim Report_ As New FastReport.Report

        Try
            Dim MemoryStream_ As New System.IO.MemoryStream

            Dim Fix_Reports_ As New SR_DatabaseLayer.General.Fix_Reports
            MemoryStream_ = Fix_Reports_.Get_ReportLayout(CType(Report_RowID_, Long))
            Fix_Reports_ = Nothing

            ' The layout stream is disposed once Load has read it. The data is registered only
            ' afterwards, on the loaded report.
            Report_.Load(MemoryStream_)
            If MemoryStream_ IsNot Nothing Then MemoryStream_.Dispose()
            Report_ = Fix_Reports.WhDoc_RegisterData(Report_, WhDocH_ID_, Where_)
            ' With PrintCount 2 and preview on, the preview is shown twice; with preview off, the
            ' report is printed twice. A count of 0 or less runs the loop zero times, so nothing
            ' is printed or shown.
            For i As Integer = 1 To PublicVariables.AppUserSettings_.PrintCount
                If PublicVariables.AppUserSettings_.InvoicePrintPreview = True Then
                    Report_.Show()
                Else
                    Report_.Print()
                End If
            Next
        Catch ex As Exception
            AmirLibrary.Msg.Err(ex.Message, "خطا")
        Finally
            ' Disposed on every path, including after an error, since the report never leaves this
            ' method.
            Report_.Dispose()

        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the invoice print but for a single good. Output happens once regardless of
    ''' PrintCount, and the preview setting chooses between show and print.
    ''' </summary>
    Public Shared Sub Print_Good(ByVal RowID_ As Long, ByVal Report_RowID_ As Fix_Reports.FixedReports, ByVal Where_ As String)
        Dim Report_ As New FastReport.Report

        Try
            Dim MemoryStream_ As New System.IO.MemoryStream

            Dim Fix_Reports_ As New SR_DatabaseLayer.General.Fix_Reports
            MemoryStream_ = Fix_Reports_.Get_ReportLayout(CType(Report_RowID_, Long))
            Fix_Reports_ = Nothing

            Report_.Load(MemoryStream_)
            If MemoryStream_ IsNot Nothing Then MemoryStream_.Dispose()
            Report_ = Fix_Reports.Good_RegisterData(Report_, RowID_, Where_)

            If PublicVariables.AppUserSettings_.InvoicePrintPreview = True Then
                Report_.Show()
            Else
                Report_.Print()
            End If
        Catch ex As Exception
            AmirLibrary.Msg.Err(ex.Message, "خطا")
        Finally
            Report_.Dispose()

        End Try
    End Sub

    ''' <summary>
    ''' Loads the reserved barcode layout and always shows it as a preview, regardless of the
    ''' preview setting. The data is registered with ID -1 and the given filter.
    ''' </summary>
    Public Shared Sub Print_ReservedBarcode(ByVal RowID_ As Long, ByVal Report_RowID_ As Fix_Reports.FixedReports, ByVal Where_ As String)
        Dim Report_ As New FastReport.Report

        Try
            Dim MemoryStream_ As New System.IO.MemoryStream

            Dim Fix_Reports_ As New SR_DatabaseLayer.General.Fix_Reports
            MemoryStream_ = Fix_Reports_.Get_ReportLayout(CType(Report_RowID_, Long))
            Fix_Reports_ = Nothing

            Report_.Load(MemoryStream_)
            If MemoryStream_ IsNot Nothing Then MemoryStream_.Dispose()
            Report_ = Fix_Reports.ReservedBarcode_RegisterData(Report_, -1, Where_)

            Report_.Show()
        Catch ex As Exception
            AmirLibrary.Msg.Err(ex.Message, "خطا")
        Finally
            Report_.Dispose()

        End Try
    End Sub

End Class
End Namespace
