Partial Class PluginClass
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.Container = Nothing 'required by designer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
