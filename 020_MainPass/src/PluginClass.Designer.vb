Partial Public Class PluginClass
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.Container = Nothing 'Contient la déclaration des composants du formulaires

    ' Description : procédure permettant de nettoyer les composants utilisés
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class
