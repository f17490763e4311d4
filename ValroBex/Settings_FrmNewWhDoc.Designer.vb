Option Explicit On
Option Infer Off

<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0")> _
Friend NotInheritable Class Settings_FrmNewWhDoc
    Inherits Global.System.Configuration.ApplicationSettingsBase

    Private Shared defaultInstance As Settings_FrmNewWhDoc = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New Settings_FrmNewWhDoc), Settings_FrmNewWhDoc)

    Public Shared ReadOnly Property [Default]() As Settings_FrmNewWhDoc
        Get
            Return defaultInstance
        End Get
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("-1")> _
    Public Property Person_ID_FactorForosh() As Long
        Get
            Return CType(Me("Person_ID_FactorForosh"), Long)
        End Get
        Set(ByVal value As Long)
            Me("Person_ID_FactorForosh") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("800, 600")> _
    Public Property FormSize() As Global.System.Drawing.Size
        Get
            Return CType(Me("FormSize"), Global.System.Drawing.Size)
        End Get
        Set(ByVal value As Global.System.Drawing.Size)
            Me("FormSize") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("Tahoma, 12pt, style=Bold")> _
    Public Property txtPayablePriceFont() As Global.System.Drawing.Font
        Get
            Return CType(Me("txtPayablePriceFont"), Global.System.Drawing.Font)
        End Get
        Set(ByVal value As Global.System.Drawing.Font)
            Me("txtPayablePriceFont") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property SavePayablePriceUntilNewInvoice() As Boolean
        Get
            Return CType(Me("SavePayablePriceUntilNewInvoice"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("SavePayablePriceUntilNewInvoice") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property chkDefaultColorInPurchaseInvoice() As Boolean
        Get
            Return CType(Me("chkDefaultColorInPurchaseInvoice"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("chkDefaultColorInPurchaseInvoice") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property GridEX_AlternatingColorsEnabled() As Boolean
        Get
            Return CType(Me("GridEX_AlternatingColorsEnabled"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("GridEX_AlternatingColorsEnabled") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Property GridEX_AlternatingBackColor() As Global.System.Drawing.Color
        Get
            Return CType(Me("GridEX_AlternatingBackColor"), Global.System.Drawing.Color)
        End Get
        Set(ByVal value As Global.System.Drawing.Color)
            Me("GridEX_AlternatingBackColor") = value
        End Set
    End Property
End Class
