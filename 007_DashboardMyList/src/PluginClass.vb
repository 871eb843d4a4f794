''' <summary>The dashboard plug-in of this tile: a DashboardTilePlugin that holds F_MLM.</summary>
Public Class PluginClass
    Inherits GesFineBdd.DashboardTilePlugin

    Sub New()
        MyBase.New(New F_MLM)
    End Sub

    Private ReadOnly Property oF_MLM As F_MLM
        Get
            ' CType throws InvalidCastException if oTile is not an F_MLM.
            Return CType(oTile, F_MLM)
        End Get
    End Property

    Protected Overrides Sub PrepareTile()
        ' Handlers are attached before translation and presentation run on the form.
        oF_MLM.Handler_F_MLM()
        oF_MLM.Translate_F_MLM(oF_MLM)
        oF_MLM.Presentation_F_MLM(oF_MLM)
    End Sub

    Protected Overrides Function LoadDelegate() As [Delegate]
        Return oF_MLM.Get_SecurityMyListDelegate
    End Function

    Protected Overrides Function UserInterfaceDelegates() As [Delegate]()
        ' Translation is listed before presentation, as in PrepareTile.
        Return {oF_MLM.Translate_F_MLMDelegate, oF_MLM.Presentation_F_MLMDelegate}
    End Function

    Protected Overrides Function HeadPanel() As Control
        ' Panel1 of Split_MyList is returned, not the split container.
        Return oF_MLM.Split_MyList.Panel1
    End Function

End Class
