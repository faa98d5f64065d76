Namespace My

    Partial Friend NotInheritable Class MySettings

        ' The last server addresses the user logged in to (LoginPage).
        <Global.System.Configuration.UserScopedSettingAttribute()> _
        Public Property RecenlyUsedServerIP() As Global.System.Collections.Specialized.StringCollection
            Get
                Return CType(Me("RecenlyUsedServerIP"), Global.System.Collections.Specialized.StringCollection)
            End Get
            Set
                Me("RecenlyUsedServerIP") = value
            End Set
        End Property

        ' The licence web service's address (WSRenvelin.Service).
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl), _
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:11080/WSProxy/Service.asmx")> _
        Public ReadOnly Property miviro_WSRenvelin_Service() As String
            Get
                Return CType(Me("miviro_WSRenvelin_Service"), String)
            End Get
        End Property
    End Class
End Namespace
