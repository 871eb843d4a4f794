Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>The notifier's resources (My/Resources.resx): its tray icons and its alert sound.</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("GesFineNotify.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property IconNotify() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("IconNotify"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property IconNotifyAlert() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("IconNotifyAlert"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property IconNotifyDisconnected() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("IconNotifyDisconnected"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property IconSearching() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("IconSearching"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property SoundNotify() As System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("SoundNotify")
            End Get
        End Property

    End Module

End Namespace
