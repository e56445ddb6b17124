' Exposes the program's stored settings as typed properties: each getter or setter reads or writes
' the base class's string-keyed indexer under the setting's name and casts to the property's type.
' Any value not yet saved comes from that property's default attribute. One synchronized instance
' is created once and handed out through Default, and the module below lets code reach it as
' My.Settings. The application-scoped connection strings are read-only, while the user-scoped
' flags and the backup path can be changed at run time.
Namespace My
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "9.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        ''' <summary>
        ''' Wrapped by Synchronized so this single shared instance can be read and written from more
        ''' than one thread; it is built when the class is first used.
        ''' </summary>
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property
        
        ''' <summary>
        ''' The Data Source resolves through |DataDirectory|, the same AppDomain value M_Main uses
        ''' as the current directory, so the database is looked for under Data in that folder.
        ''' </summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=|DataDirectory|\Data\DB_Timer.sdf;Password=YOUR_DB_PASSWORD;Persist Sec"& _ 
            "urity Info=True")>  _
        Public ReadOnly Property DB_TimerConnectionString() As String
            Get
                ' The key must match the setting's name exactly, because the indexer throws for an
                ' unknown name instead of returning a default.
                Return CType(Me("DB_TimerConnectionString"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property IsShowReadme() As Boolean
            Get
                ' The default is True, so OpenSplash shows the readme at startup until this flag
                ' is set to False.
                Return CType(Me("IsShowReadme"),Boolean)
            End Get
            Set
                ' Assigning only changes the value in memory; keeping it across runs needs a
                ' separate save.
                Me("IsShowReadme") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("c:\temp")>  _
        Public Property BackupPathString() As String
            Get
                Return CType(Me("BackupPathString"),String)
            End Get
            Set
                Me("BackupPathString") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property IsAutoBackUp() As Boolean
            Get
                Return CType(Me("IsAutoBackUp"),Boolean)
            End Get
            Set
                Me("IsAutoBackUp") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=|DataDirectory|\Data\DB_Timer.sdf;Password=YOUR_DB_PASSWORD;Persist Sec"& _ 
            "urity Info=True")>  _
        Public ReadOnly Property DB_TimerConnectionString1() As String
            Get
                ' Same default as DB_TimerConnectionString but kept under its own key, so the two
                ' can differ in the configuration file.
                Return CType(Me("DB_TimerConnectionString1"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property IsSyncWindow() As Boolean
            Get
                Return CType(Me("IsSyncWindow"),Boolean)
            End Get
            Set
                Me("IsSyncWindow") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property IsUseStartUp() As Boolean
            Get
                Return CType(Me("IsUseStartUp"),Boolean)
            End Get
            Set
                Me("IsUseStartUp") = value
            End Set
        End Property
    End Class

    ' The My.Settings property that the forms call.
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module MySettingsProperty
        ''' <summary>
        ''' Returns the one shared instance, so every My.Settings call reads and writes the same
        ''' values.
        ''' </summary>
        Friend ReadOnly Property Settings() As Global.TimerManager.My.MySettings
            Get
                Return Global.TimerManager.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
