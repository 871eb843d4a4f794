Partial Class PluginClass
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.Container = Nothing

    ' PLUGINS SHOULD DISPOSE OF THEIR COMPONENTS AND FORMS
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If (components IsNot Nothing) Then components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
