' Builds a printable view of the single tree grid hosted in Panel2 and passes it to the shared
' oPrintGrid object, either as a preview or as a direct run. Both handlers take the same path: get
' a plugin name through a static plugin call, turn it into a display title, let non-empty menu
' text replace that title, then pass the grid and the checked printing profile. Any failure,
' including a wrong control type in Panel2, is shown in a dialog rather than thrown further.
Imports System.IO
Imports System.Runtime.InteropServices.Marshal
Imports GesFineBdd.BddMod
Imports GesFineMsg.GesFineMsg
Imports GesFineIcon.GesFineIcon
Imports ExpandableGridView
Imports AdvancedDataGridView
Imports PluginUIInterface.EnumHelper

Partial Public Class F_SG
    Inherits System.Windows.Forms.Form

    Public Delegate Sub Btn_SG_Erase_ClickDelegateHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub LoadMainDelegateHandler(ByVal oRefreshType As GesFineBdd.BddMod.RefreshType)
    Public Delegate Sub LoadParameterDelegateHandler()
    Public Delegate Sub Presentation_F_SGDelegateHandler(ByVal oF_SG As F_SG)
    Public Delegate Sub Translate_F_SGDelegateHandler(ByVal oF_SG As F_SG)


    Private Sub Btn_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Runs only when Panel2 holds exactly one control, because that control is treated as
            ' the grid to print. With zero or several controls, the click does nothing.
            If Panel2.Controls.Count = 1 Then
                ' The plugin path is the application folder combined with a resource string. The
                ' call's result is converted to the name that Get_PluginNameDisplay maps to a
                ' title.
                Dim PluginName As String = Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, GetResources(1502)), GetResources(1501), GetResources(1039)).ToString
                Dim sTitle As String = Get_PluginNameDisplay(PluginName)
                If TSmenu_extend_Txt.Text <> String.Empty Then
                    'si TitleLabel.Text a été changé, alors il faut l'utiliser ici
                    sTitle = TSmenu_extend_Txt.Text.Trim
                End If
                ' The grid is passed as a one-element array typed as a tree grid view. The cast
                ' throws if Panel2 holds another kind of control, and the Catch below reports it.
                oPrintGrid.PrintPreview(sTitle, New System.Windows.Forms.DataGridView() {CType(Panel2.Controls(0), AdvancedDataGridView.TreeGridView)}, DGVType.TreeGridView, PrintingProfiles_GetItemChecked(TSS_btExtend), Nothing, Nothing)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetResources(1039), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub Btn_Excel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Panel2.Controls.Count = 1 Then
                Dim PluginName As String = Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, GetResources(1502)), GetResources(1501), GetResources(1039)).ToString
                Dim sTitle As String = Get_PluginNameDisplay(PluginName)
                If TSmenu_extend_Txt.Text <> String.Empty Then
                    'si TitleLabel.Text a été changé, alors il faut l'utiliser ici
                    sTitle = TSmenu_extend_Txt.Text.Trim
                End If
                ' Uses the same inputs as the print handler, but calls PrintRun instead of
                ' PrintPreview.
                oPrintGrid.PrintRun(sTitle, New System.Windows.Forms.DataGridView() {CType(Panel2.Controls(0), AdvancedDataGridView.TreeGridView)}, DGVType.TreeGridView, PrintingProfiles_GetItemChecked(TSS_btExtend), Nothing, Nothing)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetResources(1039), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

End Class
