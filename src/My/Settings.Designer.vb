Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "15.3.0.0"),  _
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
        Public Property InstallDate() As String
            Get
                Return CType(Me("InstallDate"),String)
            End Get
            Set
                Me("InstallDate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property LicenceKey() As String
            Get
                Return CType(Me("LicenceKey"),String)
            End Get
            Set
                Me("LicenceKey") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property autoScheduleOnnOff() As Boolean
            Get
                Return CType(Me("autoScheduleOnnOff"),Boolean)
            End Get
            Set
                Me("autoScheduleOnnOff") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property LastUpdateCheck() As Date
            Get
                Return CType(Me("LastUpdateCheck"),Date)
            End Get
            Set
                Me("LastUpdateCheck") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property settT4MFirstInstall() As Date
            Get
                Return CType(Me("settT4MFirstInstall"),Date)
            End Get
            Set
                Me("settT4MFirstInstall") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property settT4MLastUpdateDate() As Date
            Get
                Return CType(Me("settT4MLastUpdateDate"),Date)
            End Get
            Set
                Me("settT4MLastUpdateDate") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property settT4MVersion() As String
            Get
                Return CType(Me("settT4MVersion"),String)
            End Get
            Set
                Me("settT4MVersion") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property settUpdateAvailable() As Boolean
            Get
                Return CType(Me("settUpdateAvailable"),Boolean)
            End Get
            Set
                Me("settUpdateAvailable") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property settBACPriority() As Integer
            Get
                Return CType(Me("settBACPriority"),Integer)
            End Get
            Set
                Me("settBACPriority") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property settBACProgress() As Integer
            Get
                Return CType(Me("settBACProgress"),Integer)
            End Get
            Set
                Me("settBACProgress") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10")>  _
        Public Property settBACDDateAdd() As Integer
            Get
                Return CType(Me("settBACDDateAdd"),Integer)
            End Get
            Set
                Me("settBACDDateAdd") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property settBACDDateUnit() As Integer
            Get
                Return CType(Me("settBACDDateUnit"),Integer)
            End Get
            Set
                Me("settBACDDateUnit") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property settBACDuration() As Decimal
            Get
                Return CType(Me("settBACDuration"),Decimal)
            End Get
            Set
                Me("settBACDuration") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property settBACDurationUnit() As Integer
            Get
                Return CType(Me("settBACDurationUnit"),Integer)
            End Get
            Set
                Me("settBACDurationUnit") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property settBACResources() As String
            Get
                Return CType(Me("settBACResources"),String)
            End Get
            Set
                Me("settBACResources") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property settBACMilestone() As Boolean
            Get
                Return CType(Me("settBACMilestone"),Boolean)
            End Get
            Set
                Me("settBACMilestone") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property settSOOPriority() As Integer
            Get
                Return CType(Me("settSOOPriority"),Integer)
            End Get
            Set
                Me("settSOOPriority") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property settSOOProgress() As Integer
            Get
                Return CType(Me("settSOOProgress"),Integer)
            End Get
            Set
                Me("settSOOProgress") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("7")>  _
        Public Property settSOODDateAdd() As Integer
            Get
                Return CType(Me("settSOODDateAdd"),Integer)
            End Get
            Set
                Me("settSOODDateAdd") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property settSOODDateUnit() As Integer
            Get
                Return CType(Me("settSOODDateUnit"),Integer)
            End Get
            Set
                Me("settSOODDateUnit") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property settSOODuration() As Decimal
            Get
                Return CType(Me("settSOODuration"),Decimal)
            End Get
            Set
                Me("settSOODuration") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property settSOODurationUnit() As Integer
            Get
                Return CType(Me("settSOODurationUnit"),Integer)
            End Get
            Set
                Me("settSOODurationUnit") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property settSOOResources() As String
            Get
                Return CType(Me("settSOOResources"),String)
            End Get
            Set
                Me("settSOOResources") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property settSOOMilestone() As Boolean
            Get
                Return CType(Me("settSOOMilestone"),Boolean)
            End Get
            Set
                Me("settSOOMilestone") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property settTODPriority() As Integer
            Get
                Return CType(Me("settTODPriority"),Integer)
            End Get
            Set
                Me("settTODPriority") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property settTODProgress() As Integer
            Get
                Return CType(Me("settTODProgress"),Integer)
            End Get
            Set
                Me("settTODProgress") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property settTODDDateAdd() As Integer
            Get
                Return CType(Me("settTODDDateAdd"),Integer)
            End Get
            Set
                Me("settTODDDateAdd") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property settTODDDateUnit() As Integer
            Get
                Return CType(Me("settTODDDateUnit"),Integer)
            End Get
            Set
                Me("settTODDDateUnit") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property settTODDuration() As Decimal
            Get
                Return CType(Me("settTODDuration"),Decimal)
            End Get
            Set
                Me("settTODDuration") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property settTODDurationUnit() As Integer
            Get
                Return CType(Me("settTODDurationUnit"),Integer)
            End Get
            Set
                Me("settTODDurationUnit") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property settTODResources() As String
            Get
                Return CType(Me("settTODResources"),String)
            End Get
            Set
                Me("settTODResources") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property settTODMilestone() As Boolean
            Get
                Return CType(Me("settTODMilestone"),Boolean)
            End Get
            Set
                Me("settTODMilestone") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property settTOMPriority() As Integer
            Get
                Return CType(Me("settTOMPriority"),Integer)
            End Get
            Set
                Me("settTOMPriority") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property settTOMProgress() As Integer
            Get
                Return CType(Me("settTOMProgress"),Integer)
            End Get
            Set
                Me("settTOMProgress") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property settTOMDDateAdd() As Integer
            Get
                Return CType(Me("settTOMDDateAdd"),Integer)
            End Get
            Set
                Me("settTOMDDateAdd") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property settTOMDDateUnit() As Integer
            Get
                Return CType(Me("settTOMDDateUnit"),Integer)
            End Get
            Set
                Me("settTOMDDateUnit") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property settTOMDuration() As Decimal
            Get
                Return CType(Me("settTOMDuration"),Decimal)
            End Get
            Set
                Me("settTOMDuration") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property settTOMDurationUnit() As Integer
            Get
                Return CType(Me("settTOMDurationUnit"),Integer)
            End Get
            Set
                Me("settTOMDurationUnit") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property settTOMResources() As String
            Get
                Return CType(Me("settTOMResources"),String)
            End Get
            Set
                Me("settTOMResources") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property settTOMMilestone() As Boolean
            Get
                Return CType(Me("settTOMMilestone"),Boolean)
            End Get
            Set
                Me("settTOMMilestone") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("New T4M Task")>  _
        Public Property settBACText() As String
            Get
                Return CType(Me("settBACText"),String)
            End Get
            Set
                Me("settBACText") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("New T4M Task")>  _
        Public Property settSOOText() As String
            Get
                Return CType(Me("settSOOText"),String)
            End Get
            Set
                Me("settSOOText") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("New T4M Task")>  _
        Public Property settTOMText() As String
            Get
                Return CType(Me("settTOMText"),String)
            End Get
            Set
                Me("settTOMText") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("New T4M Task")>  _
        Public Property settTODText() As String
            Get
                Return CType(Me("settTODText"),String)
            End Get
            Set
                Me("settTODText") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property settBACNotes() As Boolean
            Get
                Return CType(Me("settBACNotes"),Boolean)
            End Get
            Set
                Me("settBACNotes") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property settSOONotes() As Boolean
            Get
                Return CType(Me("settSOONotes"),Boolean)
            End Get
            Set
                Me("settSOONotes") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property settTOMNotes() As Boolean
            Get
                Return CType(Me("settTOMNotes"),Boolean)
            End Get
            Set
                Me("settTOMNotes") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property settTODNotes() As Boolean
            Get
                Return CType(Me("settTODNotes"),Boolean)
            End Get
            Set
                Me("settTODNotes") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("7")>  _
        Public Property settSOODueDatePrximity() As Integer
            Get
                Return CType(Me("settSOODueDatePrximity"),Integer)
            End Get
            Set
                Me("settSOODueDatePrximity") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ShowSplash() As Boolean
            Get
                Return CType(Me("ShowSplash"),Boolean)
            End Get
            Set
                Me("ShowSplash") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.Task4Maps.My.MySettings
            Get
                Return Global.Task4Maps.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
