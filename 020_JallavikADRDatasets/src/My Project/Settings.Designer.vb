Option Strict On
Option Explicit On

' The project's settings: the connection string that the adrdataDataSet TableAdapters open
' (an application-scoped connection-string setting, as Visual Studio's settings designer writes it).
' It is Public so that the program (or a test) can point the TableAdapters at its adrdata
' database with My.MySettings.Default("adrdataConnectionString") = "...", or through the
' <connectionStrings> entry "Jallavik.ADR.Datasets.My.MySettings.adrdataConnectionString" of its .config.

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Public NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("data source=Resources\adrdata.sqlite")>  _
        Public ReadOnly Property adrdataConnectionString() As String
            Get
                Return CType(Me("adrdataConnectionString"),String)
            End Get
        End Property
    End Class
End Namespace
