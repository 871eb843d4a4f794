Partial Class PluginClass
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.Container = Nothing

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If (disposing AndAlso components IsNot Nothing) Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class
