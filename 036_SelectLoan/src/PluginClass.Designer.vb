Partial Class PluginClass
    Inherits System.Windows.Forms.Form

#Region " Windows "

    Private components As System.ComponentModel.Container = Nothing

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
