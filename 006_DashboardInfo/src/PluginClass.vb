''' <summary>The dashboard plug-in of this tile: a DashboardTilePlugin that holds F_IM.</summary>
Public Class PluginClass
    Inherits GesFineBdd.DashboardTilePlugin

    Sub New()
        ' Each plug-in instance creates its own F_IM for the base.
        MyBase.New(New F_IM)
    End Sub

    Private ReadOnly Property oF_IM As F_IM
        Get
            Return CType(oTile, F_IM)
        End Get
    End Property

    Protected Overrides Sub PrepareTile()
        ' Handlers come first, then translation, then presentation, all on the same form instance.
        oF_IM.Handler_F_IM()
        oF_IM.Translate_F_IM(oF_IM)
        oF_IM.Presentation_F_IM(oF_IM)
    End Sub

    Protected Overrides Function LoadDelegate() As [Delegate]
        Return oF_IM.Get_WelcomeDelegate
    End Function

    Protected Overrides Function UserInterfaceDelegates() As [Delegate]()
        Return {oF_IM.Translate_F_IMDelegate, oF_IM.Presentation_F_IMDelegate}
    End Function

    Protected Overrides Function HeadPanel() As Control
        Return oF_IM.Split_Info.Panel1
    End Function

    Public Overrides Sub ReloadDateToday()
        ' Unlike the other tiles shown, this one overrides ReloadDateToday. It passes F_IM's
        ' date-today delegate to InvokeTile instead of the welcome delegate that LoadDelegate
        ' returns.
        InvokeTile(oF_IM.Get_DateTodayDelegate)
    End Sub

End Class
