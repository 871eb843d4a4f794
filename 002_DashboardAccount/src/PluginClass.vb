''' <summary>The dashboard plug-in of this tile: a DashboardTilePlugin that holds F_AM.</summary>
Public Class PluginClass
    Inherits GesFineBdd.DashboardTilePlugin

    Sub New()
        ' A new F_AM is created for each plug-in instance and handed to the base.
        MyBase.New(New F_AM)
    End Sub

    Private ReadOnly Property oF_AM As F_AM
        Get
            ' CType throws InvalidCastException if oTile holds anything but an F_AM.
            Return CType(oTile, F_AM)
        End Get
    End Property

    Protected Overrides Sub PrepareTile()
        ' Handlers are attached before the translate and presentation steps run on the form.
        oF_AM.Handler_F_AM()
        oF_AM.Translate_F_AM(oF_AM)
        oF_AM.Presentation_F_AM(oF_AM)
    End Sub

    Protected Overrides Function LoadDelegate() As [Delegate]
        Return oF_AM.Get_AccountListviewDelegate
    End Function

    Protected Overrides Function UserInterfaceDelegates() As [Delegate]()
        Return {oF_AM.Translate_F_AMDelegate, oF_AM.Presentation_F_AMDelegate}
    End Function

    Protected Overrides Function HeadPanel() As Control
        Return oF_AM.Split_Account.Panel1
    End Function

End Class
