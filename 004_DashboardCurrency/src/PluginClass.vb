''' <summary>The dashboard plug-in of this tile: a DashboardTilePlugin that holds F_CurM.</summary>
Public Class PluginClass
    Inherits GesFineBdd.DashboardTilePlugin

    Sub New()
        MyBase.New(New F_CurM)
    End Sub

    Private ReadOnly Property oF_CurM As F_CurM
        Get
            ' Casting fails with InvalidCastException if oTile is not an F_CurM.
            Return CType(oTile, F_CurM)
        End Get
    End Property

    Protected Overrides Sub PrepareTile()
        ' Handlers go on before translation and presentation touch the controls.
        oF_CurM.Handler_F_CurM()
        oF_CurM.Translate_F_CurM(oF_CurM)
        oF_CurM.Presentation_F_CurM(oF_CurM)
    End Sub

    Protected Overrides Function LoadDelegate() As [Delegate]
        Return oF_CurM.Get_CurrencyListviewDelegate
    End Function

    Protected Overrides Function UserInterfaceDelegates() As [Delegate]()
        ' The array lists translation first, then presentation, matching PrepareTile.
        Return {oF_CurM.Translate_F_CurMDelegate, oF_CurM.Presentation_F_CurMDelegate}
    End Function

    Protected Overrides Function HeadPanel() As Control
        ' The head is Panel1 of Split_Currency, not the whole split.
        Return oF_CurM.Split_Currency.Panel1
    End Function

End Class
