Namespace My

    ' The start of the program: the plug-in table is filled from the plug-ins of the run folder, then the login
    ' (F_Login) opens as the splash of the start; it finds or creates the database, loads the settings and shows
    ' the main window (SharedContext.MainForm), which stays as the program's main form with its plug-in menu
    ' (SharedContext.SelectorForm).
    Partial Friend Class MyApplication

        Private Sub OnApplicationStartup(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            GesFineBdd.BddMod.bLoadingGesFine = True
            GesFineBdd.BddMod.Load_PluginTable()
            SharedContext.MainForm = Global.GesFine.F_Main
            Using oLogin As New F_Login
                Try
                    oLogin.ShowDialog()
                Catch ex As ObjectDisposedException
                    ' Under Mono a login that ends the program while it loads (Application.Exit in its Load)
                    ' is disposed inside ShowDialog: the program ends as the login asked.
                End Try
            End Using
            ' Quitting the login (or a start that failed) ends the program before the main window.
            If SharedContext.MainForm.IsDisposed OrElse Not SharedContext.MainForm.Visible Then
                e.Cancel = True
                Return
            End If
            SharedContext.SelectorForm = New F_Selector()
            SharedContext.SelectorForm.Open()
        End Sub

    End Class

End Namespace
