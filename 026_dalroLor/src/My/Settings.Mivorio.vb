' Adds to the generated settings class a read-only, application-scoped setting MIVORIO, marked as
' a connection string.
Option Strict On
Option Explicit On

Namespace My

    Partial Friend NotInheritable Class MySettings

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public ReadOnly Property MIVORIO() As String
            Get
                ' Reads the value through the settings indexer; the CType keeps Option Strict
                ' satisfied.
                Return CType(Me("MIVORIO"), String)
            End Get
        End Property
    End Class
End Namespace
