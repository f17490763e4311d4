Option Explicit On
Option Infer Off

<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0")> _
Friend NotInheritable Class Settings_FrmNewWarehouseComputationDoc
    Inherits Global.System.Configuration.ApplicationSettingsBase

    Private Shared defaultInstance As Settings_FrmNewWarehouseComputationDoc = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New Settings_FrmNewWarehouseComputationDoc), Settings_FrmNewWarehouseComputationDoc)

    Public Shared ReadOnly Property [Default]() As Settings_FrmNewWarehouseComputationDoc
        Get
            Return defaultInstance
        End Get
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
End Class
