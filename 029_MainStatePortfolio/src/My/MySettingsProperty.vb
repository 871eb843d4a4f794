' The My.Settings property of the project's settings class (the part of the generated settings file that
' MySettings.Designer.vb's auto-save reads).
Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.MainStatePortfolio.My.MySettings
            Get
                Return Global.MainStatePortfolio.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
