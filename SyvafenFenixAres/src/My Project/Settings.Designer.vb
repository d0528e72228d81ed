'------------------------------------------------------------------------------
' The application settings of Syvafen.Fenix.Ares: the endpoints of the two business-register
' services. They point at the stand-in services on this machine (stubs/AresServices); a host
' overrides them in its configuration file.
'------------------------------------------------------------------------------

Option Strict On
Option Explicit On

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.0.0.0"),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8089/ares/basic")>
        Public ReadOnly Property Syvafen_Fenix_Ares_AresGetXmlBasic_BasicService() As String
            Get
                Return CType(Me("Syvafen_Fenix_Ares_AresGetXmlBasic_BasicService"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8089/ares/standard")>
        Public ReadOnly Property Syvafen_Fenix_Ares_AresGetXmlStandard_StandardService() As String
            Get
                Return CType(Me("Syvafen_Fenix_Ares_AresGetXmlStandard_StandardService"), String)
            End Get
        End Property
    End Class
End Namespace
