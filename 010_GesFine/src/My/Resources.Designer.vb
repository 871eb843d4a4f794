Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>The texts of My\Resources.resx (the program's own texts that are not in GesFineBdd's Texts).</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then resourceMan = New Global.System.Resources.ResourceManager("GesFine.Resources", GetType(Resources).Assembly)
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property txtLogNewDir2() As String
            Get
                Return ResourceManager.GetString("txtLogNewDir2", Culture)
            End Get
        End Property

        Friend ReadOnly Property Msg_Title_Error() As String
            Get
                Return ResourceManager.GetString("Msg_Title_Error", Culture)
            End Get
        End Property

        Friend ReadOnly Property Msg_Title_Info() As String
            Get
                Return ResourceManager.GetString("Msg_Title_Info", Culture)
            End Get
        End Property

    End Module

End Namespace
