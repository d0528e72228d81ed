' The two web service URLs the SOAP clients read from My.Settings (missing in MySettings.Designer.vb);
' a user setting, so the program's .config can point them elsewhere.
Imports System.Configuration

Namespace My

    Partial Friend NotInheritable Class MySettings

        ' Under Mono the settings provider hands back the default of each user setting the .config sets (its user
        ' level resets what it inherits from the .config), and once a SOAP client has loaded System.Web it reads
        ' web.config instead: the values are taken from the running program's .config here.
        Protected Overrides Sub OnSettingsLoaded(sender As Object, e As SettingsLoadedEventArgs)
            Dim soubor As New ExeConfigurationFileMap With {.ExeConfigFilename = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile}
            Dim sekce = TryCast(ConfigurationManager.OpenMappedExeConfiguration(soubor, ConfigurationUserLevel.None).GetSection("userSettings/" & Me.GetType().FullName), ClientSettingsSection)
            If sekce IsNot Nothing Then
                For Each prvek As SettingElement In sekce.Settings
                    Me.PropertyValues(prvek.Name).SerializedValue = prvek.Value.ValueXml.InnerText
                Next
            End If
            MyBase.OnSettingsLoaded(sender, e)
        End Sub

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("https://isir.justice.cz:8443/isir_cuzk_ws/IsirWsCuzkService")>
        Public Property Syvafen_Fenix_IRE_Business_WsIsir2_IsirWsCuzkService() As String
            Get
                Return CType(Me("Syvafen_Fenix_IRE_Business_WsIsir2_IsirWsCuzkService"), String)
            End Get
            Set
                Me("Syvafen_Fenix_IRE_Business_WsIsir2_IsirWsCuzkService") = Value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("https://isir.justice.cz:8443/isir_ws/services/IsirPub001")>
        Public Property Syvafen_Fenix_IRE_Business_WsIsir_IsirPub001() As String
            Get
                Return CType(Me("Syvafen_Fenix_IRE_Business_WsIsir_IsirPub001"), String)
            End Get
            Set
                Me("Syvafen_Fenix_IRE_Business_WsIsir_IsirPub001") = Value
            End Set
        End Property
    End Class
End Namespace
