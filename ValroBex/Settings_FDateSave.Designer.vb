Option Explicit On
Option Infer Off

<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0")> _
Friend NotInheritable Class Settings_FDateSave
    Inherits Global.System.Configuration.ApplicationSettingsBase

    Private Shared defaultInstance As Settings_FDateSave = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New Settings_FDateSave), Settings_FDateSave)

    Public Shared ReadOnly Property [Default]() As Settings_FDateSave
        Get
            Return defaultInstance
        End Get
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportAccountBook_1() As String
        Get
            Return CType(Me("FrmReportAccountBook_1"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportAccountBook_1") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportAccountBook_2() As String
        Get
            Return CType(Me("FrmReportAccountBook_2"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportAccountBook_2") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportBalanceSheet_1_1() As String
        Get
            Return CType(Me("FrmReportBalanceSheet_1_1"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportBalanceSheet_1_1") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportBalanceSheet_1_2() As String
        Get
            Return CType(Me("FrmReportBalanceSheet_1_2"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportBalanceSheet_1_2") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportBalanceSheet_1_Acc2_1() As String
        Get
            Return CType(Me("FrmReportBalanceSheet_1_Acc2_1"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportBalanceSheet_1_Acc2_1") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportBalanceSheet_1_Acc2_2() As String
        Get
            Return CType(Me("FrmReportBalanceSheet_1_Acc2_2"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportBalanceSheet_1_Acc2_2") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportCashBalance_1() As String
        Get
            Return CType(Me("FrmReportCashBalance_1"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportCashBalance_1") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportCashBalance_2() As String
        Get
            Return CType(Me("FrmReportCashBalance_2"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportCashBalance_2") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportCashBalance_3() As String
        Get
            Return CType(Me("FrmReportCashBalance_3"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportCashBalance_3") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportCheckPay_1() As String
        Get
            Return CType(Me("FrmReportCheckPay_1"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportCheckPay_1") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportCheckPay_2() As String
        Get
            Return CType(Me("FrmReportCheckPay_2"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportCheckPay_2") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportCheckRec_1() As String
        Get
            Return CType(Me("FrmReportCheckRec_1"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportCheckRec_1") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportCheckRec_2() As String
        Get
            Return CType(Me("FrmReportCheckRec_2"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportCheckRec_2") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportDoc_1() As String
        Get
            Return CType(Me("FrmReportDoc_1"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportDoc_1") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportDoc_2() As String
        Get
            Return CType(Me("FrmReportDoc_2"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportDoc_2") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportGoodCardex_1() As String
        Get
            Return CType(Me("FrmReportGoodCardex_1"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportGoodCardex_1") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportGoodCardex_2() As String
        Get
            Return CType(Me("FrmReportGoodCardex_2"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportGoodCardex_2") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportGoodInvoicesDetails_1() As String
        Get
            Return CType(Me("FrmReportGoodInvoicesDetails_1"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportGoodInvoicesDetails_1") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportGoodInvoicesDetails_2() As String
        Get
            Return CType(Me("FrmReportGoodInvoicesDetails_2"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportGoodInvoicesDetails_2") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportGoodInvoicesDetailsGroupPerson_1() As String
        Get
            Return CType(Me("FrmReportGoodInvoicesDetailsGroupPerson_1"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportGoodInvoicesDetailsGroupPerson_1") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportGoodInvoicesDetailsGroupPerson_2() As String
        Get
            Return CType(Me("FrmReportGoodInvoicesDetailsGroupPerson_2"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportGoodInvoicesDetailsGroupPerson_2") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportInvoicesSummurize_1() As String
        Get
            Return CType(Me("FrmReportInvoicesSummurize_1"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportInvoicesSummurize_1") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportInvoicesSummurize_2() As String
        Get
            Return CType(Me("FrmReportInvoicesSummurize_2"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportInvoicesSummurize_2") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportPersonCheckPays_1() As String
        Get
            Return CType(Me("FrmReportPersonCheckPays_1"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportPersonCheckPays_1") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportPersonCheckPays_2() As String
        Get
            Return CType(Me("FrmReportPersonCheckPays_2"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportPersonCheckPays_2") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportPersonCheckRecs_1() As String
        Get
            Return CType(Me("FrmReportPersonCheckRecs_1"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportPersonCheckRecs_1") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportPersonCheckRecs_2() As String
        Get
            Return CType(Me("FrmReportPersonCheckRecs_2"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportPersonCheckRecs_2") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportPersonInvoices_1() As String
        Get
            Return CType(Me("FrmReportPersonInvoices_1"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportPersonInvoices_1") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportPersonInvoices_2() As String
        Get
            Return CType(Me("FrmReportPersonInvoices_2"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportPersonInvoices_2") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportPersonInvoicesDetails_1() As String
        Get
            Return CType(Me("FrmReportPersonInvoicesDetails_1"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportPersonInvoicesDetails_1") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportPersonInvoicesDetails_2() As String
        Get
            Return CType(Me("FrmReportPersonInvoicesDetails_2"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportPersonInvoicesDetails_2") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportProfit_1() As String
        Get
            Return CType(Me("FrmReportProfit_1"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportProfit_1") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportProfit_2() As String
        Get
            Return CType(Me("FrmReportProfit_2"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportProfit_2") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportSaleInvoiceProfit_1() As String
        Get
            Return CType(Me("FrmReportSaleInvoiceProfit_1"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportSaleInvoiceProfit_1") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportSaleInvoiceProfit_2() As String
        Get
            Return CType(Me("FrmReportSaleInvoiceProfit_2"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportSaleInvoiceProfit_2") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportServiceInvoicesDetails_1() As String
        Get
            Return CType(Me("FrmReportServiceInvoicesDetails_1"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportServiceInvoicesDetails_1") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportServiceInvoicesDetails_2() As String
        Get
            Return CType(Me("FrmReportServiceInvoicesDetails_2"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportServiceInvoicesDetails_2") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportServiceInvoicesDetailsGroupPerson_1() As String
        Get
            Return CType(Me("FrmReportServiceInvoicesDetailsGroupPerson_1"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportServiceInvoicesDetailsGroupPerson_1") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportServiceInvoicesDetailsGroupPerson_2() As String
        Get
            Return CType(Me("FrmReportServiceInvoicesDetailsGroupPerson_2"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportServiceInvoicesDetailsGroupPerson_2") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportSimpleDocSummurize_1() As String
        Get
            Return CType(Me("FrmReportSimpleDocSummurize_1"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportSimpleDocSummurize_1") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportSimpleDocSummurize_2() As String
        Get
            Return CType(Me("FrmReportSimpleDocSummurize_2"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportSimpleDocSummurize_2") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportWhDocDItems_1() As String
        Get
            Return CType(Me("FrmReportWhDocDItems_1"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportWhDocDItems_1") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportWhDocDItems_2() As String
        Get
            Return CType(Me("FrmReportWhDocDItems_2"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportWhDocDItems_2") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportWhDocDItemsCountCompare_1() As String
        Get
            Return CType(Me("FrmReportWhDocDItemsCountCompare_1"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportWhDocDItemsCountCompare_1") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportWhDocDItemsCountCompare_2() As String
        Get
            Return CType(Me("FrmReportWhDocDItemsCountCompare_2"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportWhDocDItemsCountCompare_2") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportWhDocHSummurize_1() As String
        Get
            Return CType(Me("FrmReportWhDocHSummurize_1"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportWhDocHSummurize_1") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property FrmReportWhDocHSummurize_2() As String
        Get
            Return CType(Me("FrmReportWhDocHSummurize_2"), String)
        End Get
        Set(ByVal value As String)
            Me("FrmReportWhDocHSummurize_2") = value
        End Set
    End Property
End Class
