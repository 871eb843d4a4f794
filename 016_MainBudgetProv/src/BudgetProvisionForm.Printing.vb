' Handles the print-related buttons of the budget provision form: loading a printing profile,
' printing through a plugin, page setup, print preview and direct print. Every handler except page
' setup first asks the plugin assembly PluginBF, in the application directory, for a plugin name.
' The three grid handlers act only when MainPanel holds a control, which they cast to
' TreeGridView. Each handler catches any exception and shows its message and stack trace in a
' dialog, so a failure never leaves the click handler.
Imports System.Data.SQLite
Imports ZedGraph
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports GesFineBdd
Imports AdvancedDataGridView

Partial Public Class BudgetProvisionForm
    Inherits Form

#Region "Eventi controlli"
    Private Sub LoadProfileClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' If a bookmark is selected, the title is replaced by its name unless it already
            ' begins with it. For example, with bookmark "Q1", a title of "Q1 final" is kept,
            ' while "Budget" becomes "Q1".
            If stNameOfSelectedBookmark <> String.Empty AndAlso Not TB_BP_PrintTitle.Text.StartsWith(stNameOfSelectedBookmark) Then
                TB_BP_PrintTitle.Text = stNameOfSelectedBookmark
            End If
            Dim sPluginName As String = Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, PluginBF), FsiPluginGrid_NAME, FsiPluginGrid_TYPE, Nothing).ToString
            ' Loads the profile list for this plugin name onto Btn_BP_Print; the three grid
            ' handlers later read the checked entry from that same button.
            PrintingProfiles_LoadItem(Btn_BP_Print, sPluginName)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Errore", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub PrintProfileClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If MainPanel.Controls.Count > 0 Then
                Dim sPluginName As String = Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, PluginBF), FsiPluginGrid_NAME, FsiPluginGrid_TYPE, Nothing).ToString
                Dim stPluginDisplay As String = Get_PluginNameDisplay(sPluginName)
                ' Unlike preview and print, this ignores the title textbox. It passes the form
                ' handle, the plugin's display name, the grid columns and the checked profile to
                ' the plugin's printing routine. If the first panel control is not a TreeGridView,
                ' the cast throws and the Catch block reports it.
                Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, PluginBF), FsiPluginGrid_METHOD_Exec, FsiPluginGrid_TYPE_EXEC_Printing, _
                                        Handle, sPluginName, stPluginDisplay, CType(MainPanel.Controls(0), TreeGridView).Columns, _
                                        PrintingProfiles_GetItemChecked(Btn_BP_Print))
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Errore", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub PageSetupClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Needs no grid or plugin name, so it also works when MainPanel is empty.
            oPrintGrid.PageSetup()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Errore", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub PrintPreviewClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If MainPanel.Controls.Count > 0 Then
                Dim sPluginName As String = Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, PluginBF), FsiPluginGrid_NAME, FsiPluginGrid_TYPE, Nothing).ToString
                Dim stPluginDisplay As String = Get_PluginNameDisplay(sPluginName)
                ' A non-empty title overrides the plugin display name and is trimmed first. A
                ' title of only spaces is not empty, so it yields an empty display name.
                If TB_BP_PrintTitle.Text <> String.Empty Then stPluginDisplay = TB_BP_PrintTitle.Text.Trim
                oPrintGrid.PrintPreview(stPluginDisplay, New DataGridView() {CType(MainPanel.Controls(0), TreeGridView)}, DGVType.ListaDatiPluginGrid, _
                                        PrintingProfiles_GetItemChecked(Btn_BP_Print), Nothing, Nothing)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Errore", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub PrintClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If MainPanel.Controls.Count > 0 Then
                Dim sPluginName As String = Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, PluginBF), FsiPluginGrid_NAME, FsiPluginGrid_TYPE, Nothing).ToString
                Dim stPluginDisplay As String = Get_PluginNameDisplay(sPluginName)
                If TB_BP_PrintTitle.Text <> String.Empty Then stPluginDisplay = TB_BP_PrintTitle.Text.Trim
                ' Passes the same arguments as the preview handler but calls PrintRun instead of
                ' PrintPreview.
                oPrintGrid.PrintRun(stPluginDisplay, New DataGridView() {CType(MainPanel.Controls(0), TreeGridView)}, DGVType.ListaDatiPluginGrid, _
                                    PrintingProfiles_GetItemChecked(Btn_BP_Print), Nothing, Nothing)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Errore", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region


End Class
