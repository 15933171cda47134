Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property AskInfo() As Boolean
            Get
                Return CType(Me("AskInfo"), Boolean)
            End Get
            Set(value As Boolean)
                Me("AskInfo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property Database() As String
            Get
                Return CType(Me("Database"), String)
            End Get
            Set(value As String)
                Me("Database") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("TblCounters")>
        Public Property Table() As String
            Get
                Return CType(Me("Table"), String)
            End Get
            Set(value As String)
                Me("Table") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("CounterValue")>
        Public Property Column() As String
            Get
                Return CType(Me("Column"), String)
            End Get
            Set(value As String)
                Me("Column") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("1")>
        Public Property MinimumValue() As Double
            Get
                Return CType(Me("MinimumValue"), Double)
            End Get
            Set(value As Double)
                Me("MinimumValue") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("99")>
        Public Property MaximumValue() As Double
            Get
                Return CType(Me("MaximumValue"), Double)
            End Get
            Set(value As Double)
                Me("MaximumValue") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property CounterName() As String
            Get
                Return CType(Me("CounterName"), String)
            End Get
            Set(value As String)
                Me("CounterName") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("1000")>
        Public Property Refresh() As Integer
            Get
                Return CType(Me("Refresh"), Integer)
            End Get
            Set(value As Integer)
                Me("Refresh") = value
            End Set
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.QueueIncrement.My.MySettings
            Get
                Return Global.QueueIncrement.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
