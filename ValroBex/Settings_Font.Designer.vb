Option Explicit On
Option Infer Off

<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0")> _
Friend NotInheritable Class Settings_Font
    Inherits Global.System.Configuration.ApplicationSettingsBase

    Private Shared defaultInstance As Settings_Font = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New Settings_Font), Settings_Font)

    Public Shared ReadOnly Property [Default]() As Settings_Font
        Get
            Return defaultInstance
        End Get
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("Tahoma, 8.25pt")> _
    Public Property FrmTreeGoodCategory__TreeView() As Global.System.Drawing.Font
        Get
            Return CType(Me("FrmTreeGoodCategory__TreeView"), Global.System.Drawing.Font)
        End Get
        Set(ByVal value As Global.System.Drawing.Font)
            Me("FrmTreeGoodCategory__TreeView") = value
        End Set
    End Property
End Class
