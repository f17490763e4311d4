Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.DefaultSettingValueAttribute("Blue"),  _
         Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Office2007Colortable() As Global.DevComponents.DotNetBar.Rendering.eOffice2007ColorScheme
            Get
                Return CType(Me("Office2007Colortable"),Global.DevComponents.DotNetBar.Rendering.eOffice2007ColorScheme)
            End Get
            Set
                Me("Office2007Colortable") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BackGrnImgPath() As String
            Get
                Return CType(Me("BackGrnImgPath"),String)
            End Get
            Set
                Me("BackGrnImgPath") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property BackGrnImgLayout() As Integer
            Get
                Return CType(Me("BackGrnImgLayout"),Integer)
            End Get
            Set
                Me("BackGrnImgLayout") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property UserLoginName() As String
            Get
                Return CType(Me("UserLoginName"),String)
            End Get
            Set
                Me("UserLoginName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkRememberUserLoginName() As Boolean
            Get
                Return CType(Me("chkRememberUserLoginName"),Boolean)
            End Get
            Set
                Me("chkRememberUserLoginName") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property UserLoginPassword() As String
            Get
                Return CType(Me("UserLoginPassword"),String)
            End Get
            Set
                Me("UserLoginPassword") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property chkRememberUserLoginPassword() As Boolean
            Get
                Return CType(Me("chkRememberUserLoginPassword"),Boolean)
            End Get
            Set
                Me("chkRememberUserLoginPassword") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("FA")>  _
        Public Property ucGoodSelector_EN_FA() As String
            Get
                Return CType(Me("ucGoodSelector_EN_FA"),String)
            End Get
            Set
                Me("ucGoodSelector_EN_FA") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property BackUpPath() As String
            Get
                Return CType(Me("BackUpPath"),String)
            End Get
            Set
                Me("BackUpPath") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Tahoma, 9.75pt")>  _
        Public Property uc_KalaShortKeyFont() As Global.System.Drawing.Font
            Get
                Return CType(Me("uc_KalaShortKeyFont"),Global.System.Drawing.Font)
            End Get
            Set
                Me("uc_KalaShortKeyFont") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("-1")>  _
        Public Property LastMeasureUnit_ID_InFrmNewGoodViaInvoice() As Long
            Get
                Return CType(Me("LastMeasureUnit_ID_InFrmNewGoodViaInvoice"),Long)
            End Get
            Set
                Me("LastMeasureUnit_ID_InFrmNewGoodViaInvoice") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Tahoma, 9.75pt")>  _
        Public Property txtHelpFont() As Global.System.Drawing.Font
            Get
                Return CType(Me("txtHelpFont"),Global.System.Drawing.Font)
            End Get
            Set
                Me("txtHelpFont") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property AppFormsViewMode() As Integer
            Get
                Return CType(Me("AppFormsViewMode"),Integer)
            End Get
            Set
                Me("AppFormsViewMode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property GridEX_AlternatingColorsEnabled() As Boolean
            Get
                Return CType(Me("GridEX_AlternatingColorsEnabled"),Boolean)
            End Get
            Set
                Me("GridEX_AlternatingColorsEnabled") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property GridEX_AlternatingBackColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("GridEX_AlternatingBackColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("GridEX_AlternatingBackColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ToolBarVisible() As Boolean
            Get
                Return CType(Me("ToolBarVisible"),Boolean)
            End Get
            Set
                Me("ToolBarVisible") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property StatusBarVisible() As Boolean
            Get
                Return CType(Me("StatusBarVisible"),Boolean)
            End Get
            Set
                Me("StatusBarVisible") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property DockBarVisible() As Boolean
            Get
                Return CType(Me("DockBarVisible"),Boolean)
            End Get
            Set
                Me("DockBarVisible") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("174, 196, 232")>  _
        Public Property GridEX_SelectionBackColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("GridEX_SelectionBackColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("GridEX_SelectionBackColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property AutomaticBackUp() As Boolean
            Get
                Return CType(Me("AutomaticBackUp"),Boolean)
            End Get
            Set
                Me("AutomaticBackUp") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Tahoma, 8.25pt")>  _
        Public Property DesktopFont() As Global.System.Drawing.Font
            Get
                Return CType(Me("DesktopFont"),Global.System.Drawing.Font)
            End Get
            Set
                Me("DesktopFont") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Arial, 27.75pt, style=Bold")>  _
        Public Property DesktopTimeFont() As Global.System.Drawing.Font
            Get
                Return CType(Me("DesktopTimeFont"),Global.System.Drawing.Font)
            End Get
            Set
                Me("DesktopTimeFont") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property IsFormOwnerActive() As Boolean
            Get
                Return CType(Me("IsFormOwnerActive"),Boolean)
            End Get
            Set
                Me("IsFormOwnerActive") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1/files/latestversion.txt")>  _
        Public ReadOnly Property NewVersionUrl() As String
            Get
                Return CType(Me("NewVersionUrl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1/")>  _
        Public ReadOnly Property SiteUrl() As String
            Get
                Return CType(Me("SiteUrl"),String)
            End Get
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.ValroBex.My.MySettings
            Get
                Return Global.ValroBex.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
