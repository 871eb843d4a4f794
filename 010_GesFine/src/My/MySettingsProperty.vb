Option Strict On
Option Explicit On

Namespace My

    ''' <summary>My.Settings: the program's settings class (MySettings.Designer.vb).</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty

        ''' <summary>
        ''' Because this is a Module marked HideModuleName, callers reach the property as
        ''' My.Settings rather than through the module's name.
        ''' </summary>
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.GesFine.My.MySettings
            Get
                ' The property keeps no state of its own; each read of My.Settings returns
                ' whatever MySettings.Default gives.
                Return Global.GesFine.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
