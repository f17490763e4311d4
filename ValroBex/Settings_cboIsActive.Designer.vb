Option Strict On
Option Explicit On



<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0")>  _
Friend NotInheritable Class Settings_cboIsActive
    Inherits Global.System.Configuration.ApplicationSettingsBase
    
    Private Shared defaultInstance As Settings_cboIsActive = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New Settings_cboIsActive),Settings_cboIsActive)
    
    Public Shared ReadOnly Property [Default]() As Settings_cboIsActive
        Get
            Return defaultInstance
        End Get
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property cboIsActive_PersonCategory() As Integer
        Get
            Return CType(Me("cboIsActive_PersonCategory"),Integer)
        End Get
        Set
            Me("cboIsActive_PersonCategory") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property cboIsActive_Person() As Integer
        Get
            Return CType(Me("cboIsActive_Person"),Integer)
        End Get
        Set
            Me("cboIsActive_Person") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property cboIsActive_GoodCategory() As Integer
        Get
            Return CType(Me("cboIsActive_GoodCategory"),Integer)
        End Get
        Set
            Me("cboIsActive_GoodCategory") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property cboIsActive_MeasureUnit() As Integer
        Get
            Return CType(Me("cboIsActive_MeasureUnit"),Integer)
        End Get
        Set
            Me("cboIsActive_MeasureUnit") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property cboIsActive_Good() As Integer
        Get
            Return CType(Me("cboIsActive_Good"),Integer)
        End Get
        Set
            Me("cboIsActive_Good") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property cboIsActive_GoodMeasureUnit() As Integer
        Get
            Return CType(Me("cboIsActive_GoodMeasureUnit"),Integer)
        End Get
        Set
            Me("cboIsActive_GoodMeasureUnit") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property cboIsActive_Warehouse() As Integer
        Get
            Return CType(Me("cboIsActive_Warehouse"),Integer)
        End Get
        Set
            Me("cboIsActive_Warehouse") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property cboIsActive_Service() As Integer
        Get
            Return CType(Me("cboIsActive_Service"),Integer)
        End Get
        Set
            Me("cboIsActive_Service") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property cboIsActive_BankAccount() As Integer
        Get
            Return CType(Me("cboIsActive_BankAccount"),Integer)
        End Get
        Set
            Me("cboIsActive_BankAccount") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property cboIsActive_ChequeBook() As Integer
        Get
            Return CType(Me("cboIsActive_ChequeBook"),Integer)
        End Get
        Set
            Me("cboIsActive_ChequeBook") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property cboIsActive_Coffer() As Integer
        Get
            Return CType(Me("cboIsActive_Coffer"),Integer)
        End Get
        Set
            Me("cboIsActive_Coffer") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property cboIsActive_CodingSystems() As Integer
        Get
            Return CType(Me("cboIsActive_CodingSystems"),Integer)
        End Get
        Set
            Me("cboIsActive_CodingSystems") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property cboIsActive_ExpenseType() As Integer
        Get
            Return CType(Me("cboIsActive_ExpenseType"),Integer)
        End Get
        Set
            Me("cboIsActive_ExpenseType") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property cboIsActive_UserInfo() As Integer
        Get
            Return CType(Me("cboIsActive_UserInfo"),Integer)
        End Get
        Set
            Me("cboIsActive_UserInfo") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property cboIsActive_Roles() As Integer
        Get
            Return CType(Me("cboIsActive_Roles"),Integer)
        End Get
        Set
            Me("cboIsActive_Roles") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property cboIsActive_DiscountGroupPerson() As Integer
        Get
            Return CType(Me("cboIsActive_DiscountGroupPerson"),Integer)
        End Get
        Set
            Me("cboIsActive_DiscountGroupPerson") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property cboIsActive_DiscountGroupGood() As Integer
        Get
            Return CType(Me("cboIsActive_DiscountGroupGood"),Integer)
        End Get
        Set
            Me("cboIsActive_DiscountGroupGood") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property cboIsActive_TaxGroupGood() As Integer
        Get
            Return CType(Me("cboIsActive_TaxGroupGood"),Integer)
        End Get
        Set
            Me("cboIsActive_TaxGroupGood") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property cboIsActive_GoodNumPadCategory() As Integer
        Get
            Return CType(Me("cboIsActive_GoodNumPadCategory"),Integer)
        End Get
        Set
            Me("cboIsActive_GoodNumPadCategory") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property cboIsActive_InvoiceIncrease() As Integer
        Get
            Return CType(Me("cboIsActive_InvoiceIncrease"),Integer)
        End Get
        Set
            Me("cboIsActive_InvoiceIncrease") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
    Public Property cboIsActive_InvoiceDecrease() As Integer
        Get
            Return CType(Me("cboIsActive_InvoiceDecrease"),Integer)
        End Get
        Set
            Me("cboIsActive_InvoiceDecrease") = value
        End Set
    End Property
End Class
