Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The program's settings: the last login (user scope, bound two-way by Login's login control
    ''' and saved when Login closes) and the company database's connection string for the
    ''' parameterless CompanyDataDataContext.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>The ERP's system database, which lists the companies.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("DYNAMICS")>
        Public Property EzBankRecLastSystemDatabase() As String
            Get
                Return CType(Me("EzBankRecLastSystemDatabase"), String)
            End Get
            Set(value As String)
                Me("EzBankRecLastSystemDatabase") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property EzBankRecLastPassword() As String
            Get
                Return CType(Me("EzBankRecLastPassword"), String)
            End Get
            Set(value As String)
                Me("EzBankRecLastPassword") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property EzBankRecLastUser() As String
            Get
                Return CType(Me("EzBankRecLastUser"), String)
            End Get
            Set(value As String)
                Me("EzBankRecLastUser") = value
            End Set
        End Property

        ''' <summary>
        ''' The ODBC data source or server (host,port) the login control offers first: until the user's
        ''' own is saved, the SQL Server stand-in on this machine at scripts/start.sh's default port.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("127.0.0.1,14330")>
        Public Property EzBankRecLastDSN() As String
            Get
                Return CType(Me("EzBankRecLastDSN"), String)
            End Get
            Set(value As String)
                Me("EzBankRecLastDSN") = value
            End Set
        End Property

        ' Mono's settings provider writes a user setting that still holds its default as an empty
        ' value: each is set to itself before saving, so that it is written as it reads.
        Public Overrides Sub Save()
            For Each p As Global.System.Configuration.SettingsProperty In Me.Properties
                If p.Attributes.Contains(GetType(Global.System.Configuration.UserScopedSettingAttribute)) Then Me(p.Name) = Me(p.Name)
            Next
            MyBase.Save()
        End Sub

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=127.0.0.1;Initial Catalog=TWO05;Integrated Security=False")>
        Public ReadOnly Property TWO05ConnectionString() As String
            Get
                Return CType(Me("TWO05ConnectionString"), String)
            End Get
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.BankReconciliation.My.MySettings
            Get
                Return Global.BankReconciliation.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
