Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.10.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property PathSettings() As String
            Get
                Return CType(Me("PathSettings"),String)
            End Get
            Set
                Me("PathSettings") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property prj_user_Basefolder() As String
            Get
                Return CType(Me("prj_user_Basefolder"),String)
            End Get
            Set
                Me("prj_user_Basefolder") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("581, 446")>  _
        Public Property frm_ProjectLS_Size() As Global.System.Drawing.Size
            Get
                Return CType(Me("frm_ProjectLS_Size"),Global.System.Drawing.Size)
            End Get
            Set
                Me("frm_ProjectLS_Size") = value
            End Set
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Basisverzeichnis:")>  _
        Public ReadOnly Property prj_BaseFolder() As String
            Get
                Return CType(Me("prj_BaseFolder"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Verzeichnisstruktur:")>  _
        Public ReadOnly Property prj_FolderStructure() As String
            Get
                Return CType(Me("prj_FolderStructure"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Suchmuster der Projektverzeichnisse:")>  _
        Public ReadOnly Property prj_Scheme() As String
            Get
                Return CType(Me("prj_Scheme"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Projektliste")>  _
        Public ReadOnly Property Prj_ProjectList() As String
            Get
                Return CType(Me("Prj_ProjectList"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Projektstruktur")>  _
        Public ReadOnly Property prj_Structure() As String
            Get
                Return CType(Me("prj_Structure"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Verzeichnis, unter dem die Projekte abgelegt werden")>  _
        Public ReadOnly Property prj_status_basefolder() As String
            Get
                Return CType(Me("prj_status_basefolder"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Suchmuster: {y} steht für das Jahr, {p} für den Projektnamen")>  _
        Public ReadOnly Property prj_status_scheme() As String
            Get
                Return CType(Me("prj_status_scheme"),String)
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
        Friend ReadOnly Property Settings() As Global.ObdeZo.My.MySettings
            Get
                Return Global.ObdeZo.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
