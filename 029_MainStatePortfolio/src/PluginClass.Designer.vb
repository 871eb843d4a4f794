Partial Public Class PluginClass
    Inherits System.Windows.Forms.Form

#Region "Variable"
    Private components As System.ComponentModel.Container = Nothing
#End Region

#Region "Class"

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso (Not components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
#End Region

End Class
