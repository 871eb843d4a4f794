Option Strict On
Option Explicit On


Namespace My.Resources

<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
Friend Module Resources

    Private resourceMan As Global.System.Resources.ResourceManager

    Private resourceCulture As Global.System.Globalization.CultureInfo

    Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                resourceMan = New Global.System.Resources.ResourceManager("SelectCategory.Resources", GetType(Resources).Assembly)
            End If
            Return resourceMan
        End Get
    End Property

    Friend Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set(ByVal value As Global.System.Globalization.CultureInfo)
            resourceCulture = value
        End Set
    End Property

    Friend ReadOnly Property R_PluginShortBadge() As String
        Get
            Return ResourceManager.GetString("R_PluginShortBadge", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property R_TypePlugin() As String
        Get
            Return ResourceManager.GetString("R_TypePlugin", resourceCulture)
        End Get
    End Property

    Friend ReadOnly Property R_Action_Update() As String
        Get
            Return ResourceManager.GetString("R_Action_Update", resourceCulture)
        End Get
    End Property

End Module

End Namespace
