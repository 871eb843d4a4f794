Imports System.ComponentModel

Partial Class PluginClass
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The container for all components on this form
    ''' </summary>
    Private components As Container = Nothing

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If

        MyBase.Dispose(disposing)
    End Sub

End Class
