' The two web service URLs the SOAP clients read from My.Settings (missing in MySettings.Designer.vb);
' a user setting, so the program's .config can point them elsewhere.
Namespace My

    Partial Friend NotInheritable Class MySettings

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
