Namespace My

    ' The settings of Settings.settings, user-scoped so that Save writes them to the user's
    ' configuration file. My.Settings returns the one synchronized instance.
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "11.0.0.0"), _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("50")> _
        Public Property Top() As Integer
            Get
                Return CType(Me("Top"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("Top") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("50")> _
        Public Property Left() As Integer
            Get
                Return CType(Me("Left"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("Left") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("642")> _
        Public Property Height() As Integer
            Get
                Return CType(Me("Height"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("Height") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("933")> _
        Public Property Width() As Integer
            Get
                Return CType(Me("Width"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("Width") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property Maximized() As Boolean
            Get
                Return CType(Me("Maximized"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("Maximized") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property ExtractDir() As String
            Get
                Return CType(Me("ExtractDir"), String)
            End Get
            Set(ByVal value As String)
                Me("ExtractDir") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property AdjustEventTimestamps() As Boolean
            Get
                Return CType(Me("AdjustEventTimestamps"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("AdjustEventTimestamps") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("C:\Program Files\Event Log Explorer\elex.exe")> _
        Public Property EventLogExplorerPath() As String
            Get
                Return CType(Me("EventLogExplorerPath"), String)
            End Get
            Set(ByVal value As String)
                Me("EventLogExplorerPath") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property UseEventLogExplorer() As Boolean
            Get
                Return CType(Me("UseEventLogExplorer"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("UseEventLogExplorer") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property UseBuiltInEventViewer() As Boolean
            Get
                Return CType(Me("UseBuiltInEventViewer"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("UseBuiltInEventViewer") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("3")> _
        Public Property MonthsOfEventsToCollect() As String
            Get
                Return CType(Me("MonthsOfEventsToCollect"), String)
            End Get
            Set(ByVal value As String)
                Me("MonthsOfEventsToCollect") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property DriveMapWarning() As Boolean
            Get
                Return CType(Me("DriveMapWarning"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("DriveMapWarning") = value
            End Set
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.WindowsApplication1.My.MySettings
            Get
                Return Global.WindowsApplication1.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
