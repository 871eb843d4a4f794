''' <summary>The dashboard plug-in of this tile: a DashboardTilePlugin that holds F_CatM.</summary>
Public Class PluginClass
    Inherits GesFineBdd.DashboardTilePlugin

    Sub New()
        ' Each plug-in instance builds its own F_CatM for the base.
        MyBase.New(New F_CatM)
    End Sub

    Private ReadOnly Property oF_CatM As F_CatM
        Get
            Return CType(oTile, F_CatM)
        End Get
    End Property

    Protected Overrides Sub PrepareTile()
        ' The same three steps as the other tiles run here: handlers, then translation, then
        ' presentation.
        oF_CatM.Handler_F_CatM()
        oF_CatM.Translate_F_CatM(oF_CatM)
        oF_CatM.Presentation_F_CatM(oF_CatM)
    End Sub

    Protected Overrides Function LoadDelegate() As [Delegate]
        Return oF_CatM.Get_CategoryGraphDelegate
    End Function

    Protected Overrides Function UserInterfaceDelegates() As [Delegate]()
        ' Translation comes before presentation, the same order PrepareTile uses.
        Return {oF_CatM.Translate_F_CatMDelegate, oF_CatM.Presentation_F_CatMDelegate}
    End Function

    Protected Overrides Function HeadPanel() As Control
        ' Panel1 is returned, not the split container itself.
        Return oF_CatM.Split_Cat.Panel1
    End Function

End Class
