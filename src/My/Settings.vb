Namespace My

    ''' <summary>
    ''' Gives the project the My.Settings shortcut to MySettings.Default.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Module MySettingsProperty

        ''' <summary>
        ''' HideModuleName on the module lets callers write My.Settings rather than naming
        ''' MySettingsProperty. The property keeps no field of its own and reads MySettings.Default
        ''' again on every access.
        ''' </summary>
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.DAMPS.My.MySettings
            Get
                Return Global.DAMPS.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
