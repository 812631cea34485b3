' The application settings, in the plain form that Visual Basic's settings designer gives.
' CadastroConnectionString is read from the connectionStrings section of the .exe.config (App.config);
' the default below serves when that entry is absent.

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString), _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=.;Initial Catalog=Cadastro;Integrated Security=True")> _
        Public ReadOnly Property CadastroConnectionString() As String
            Get
                Return CType(Me("CadastroConnectionString"), String)
            End Get
        End Property
    End Class
End Namespace
