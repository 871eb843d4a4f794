Partial Class PluginClass

    Private components As System.ComponentModel.Container = Nothing

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
