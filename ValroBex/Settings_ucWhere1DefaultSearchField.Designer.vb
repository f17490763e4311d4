Option Strict On
Option Explicit On


<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0")>  _
Partial Friend NotInheritable Class Settings_ucWhere1DefaultSearchField
    Inherits Global.System.Configuration.ApplicationSettingsBase
    
    Private Shared defaultInstance As Settings_ucWhere1DefaultSearchField = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New Settings_ucWhere1DefaultSearchField()),Settings_ucWhere1DefaultSearchField)
    
    Public Shared ReadOnly Property [Default]() As Settings_ucWhere1DefaultSearchField
        Get
            Return defaultInstance
        End Get
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectBankAccount() As String
        Get
            Return CType(Me("FrmSelectBankAccount"),String)
        End Get
        Set
            Me("FrmSelectBankAccount") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectChequeBook() As String
        Get
            Return CType(Me("FrmSelectChequeBook"),String)
        End Get
        Set
            Me("FrmSelectChequeBook") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectChequeBookPage() As String
        Get
            Return CType(Me("FrmSelectChequeBookPage"),String)
        End Get
        Set
            Me("FrmSelectChequeBookPage") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectChequePayH() As String
        Get
            Return CType(Me("FrmSelectChequePayH"),String)
        End Get
        Set
            Me("FrmSelectChequePayH") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectChequePayH_Archive() As String
        Get
            Return CType(Me("FrmSelectChequePayH_Archive"),String)
        End Get
        Set
            Me("FrmSelectChequePayH_Archive") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectChequeRecH() As String
        Get
            Return CType(Me("FrmSelectChequeRecH"),String)
        End Get
        Set
            Me("FrmSelectChequeRecH") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectChequeRecH_2() As String
        Get
            Return CType(Me("FrmSelectChequeRecH_2"),String)
        End Get
        Set
            Me("FrmSelectChequeRecH_2") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectChequeRecH_3() As String
        Get
            Return CType(Me("FrmSelectChequeRecH_3"),String)
        End Get
        Set
            Me("FrmSelectChequeRecH_3") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectChequeRecH_4() As String
        Get
            Return CType(Me("FrmSelectChequeRecH_4"),String)
        End Get
        Set
            Me("FrmSelectChequeRecH_4") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectChequeRecH_5() As String
        Get
            Return CType(Me("FrmSelectChequeRecH_5"),String)
        End Get
        Set
            Me("FrmSelectChequeRecH_5") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectCodingSystems() As String
        Get
            Return CType(Me("FrmSelectCodingSystems"),String)
        End Get
        Set
            Me("FrmSelectCodingSystems") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectCoffer() As String
        Get
            Return CType(Me("FrmSelectCoffer"),String)
        End Get
        Set
            Me("FrmSelectCoffer") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectDiscountGroupGood() As String
        Get
            Return CType(Me("FrmSelectDiscountGroupGood"),String)
        End Get
        Set
            Me("FrmSelectDiscountGroupGood") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectDiscountGroupPerson() As String
        Get
            Return CType(Me("FrmSelectDiscountGroupPerson"),String)
        End Get
        Set
            Me("FrmSelectDiscountGroupPerson") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectExpenseType() As String
        Get
            Return CType(Me("FrmSelectExpenseType"),String)
        End Get
        Set
            Me("FrmSelectExpenseType") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectGood() As String
        Get
            Return CType(Me("FrmSelectGood"),String)
        End Get
        Set
            Me("FrmSelectGood") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectGood_Products() As String
        Get
            Return CType(Me("FrmSelectGood_Products"),String)
        End Get
        Set
            Me("FrmSelectGood_Products") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectGoodCategory() As String
        Get
            Return CType(Me("FrmSelectGoodCategory"),String)
        End Get
        Set
            Me("FrmSelectGoodCategory") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectGoodMeasureUnit() As String
        Get
            Return CType(Me("FrmSelectGoodMeasureUnit"),String)
        End Get
        Set
            Me("FrmSelectGoodMeasureUnit") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectGoodNumPad() As String
        Get
            Return CType(Me("FrmSelectGoodNumPad"),String)
        End Get
        Set
            Me("FrmSelectGoodNumPad") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectGoodNumPadCategory() As String
        Get
            Return CType(Me("FrmSelectGoodNumPadCategory"),String)
        End Get
        Set
            Me("FrmSelectGoodNumPadCategory") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectManufactureDocH() As String
        Get
            Return CType(Me("FrmSelectManufactureDocH"),String)
        End Get
        Set
            Me("FrmSelectManufactureDocH") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectMeasureUnit() As String
        Get
            Return CType(Me("FrmSelectMeasureUnit"),String)
        End Get
        Set
            Me("FrmSelectMeasureUnit") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectPerson() As String
        Get
            Return CType(Me("FrmSelectPerson"),String)
        End Get
        Set
            Me("FrmSelectPerson") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectPersonCategory() As String
        Get
            Return CType(Me("FrmSelectPersonCategory"),String)
        End Get
        Set
            Me("FrmSelectPersonCategory") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectProductionFormula() As String
        Get
            Return CType(Me("FrmSelectProductionFormula"),String)
        End Get
        Set
            Me("FrmSelectProductionFormula") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectServices() As String
        Get
            Return CType(Me("FrmSelectServices"),String)
        End Get
        Set
            Me("FrmSelectServices") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectShiftDocH() As String
        Get
            Return CType(Me("FrmSelectShiftDocH"),String)
        End Get
        Set
            Me("FrmSelectShiftDocH") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectSimpleDoc() As String
        Get
            Return CType(Me("FrmSelectSimpleDoc"),String)
        End Get
        Set
            Me("FrmSelectSimpleDoc") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectTaxGroupGood() As String
        Get
            Return CType(Me("FrmSelectTaxGroupGood"),String)
        End Get
        Set
            Me("FrmSelectTaxGroupGood") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectWarehouse() As String
        Get
            Return CType(Me("FrmSelectWarehouse"),String)
        End Get
        Set
            Me("FrmSelectWarehouse") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectWarehouseComputationDocH() As String
        Get
            Return CType(Me("FrmSelectWarehouseComputationDocH"),String)
        End Get
        Set
            Me("FrmSelectWarehouseComputationDocH") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectWhDoc() As String
        Get
            Return CType(Me("FrmSelectWhDoc"),String)
        End Get
        Set
            Me("FrmSelectWhDoc") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectWhDoc_2() As String
        Get
            Return CType(Me("FrmSelectWhDoc_2"),String)
        End Get
        Set
            Me("FrmSelectWhDoc_2") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectWhDocHTemp() As String
        Get
            Return CType(Me("FrmSelectWhDocHTemp"),String)
        End Get
        Set
            Me("FrmSelectWhDocHTemp") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectInvoiceIncrease() As String
        Get
            Return CType(Me("FrmSelectInvoiceIncrease"),String)
        End Get
        Set
            Me("FrmSelectInvoiceIncrease") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property FrmSelectInvoiceDecrease() As String
        Get
            Return CType(Me("FrmSelectInvoiceDecrease"),String)
        End Get
        Set
            Me("FrmSelectInvoiceDecrease") = value
        End Set
    End Property
End Class
