' Runs the thematic tab of the form. It switches the column layout between a tree grid and a
' synthesis grid, starts the calculation, and loads a bookmark's printing profile through a
' plugin. It also exports, sets up the page, previews and prints. The export, preview and print
' handlers share one path: act only when SplitContName.Panel2 holds a control, treat its first
' control as a TreeGridView, and ask the plugin for the item name. They then turn that into a
' display name and hand the grid over with the checked printing profile. Every handler except the
' calculation one catches exceptions and shows the message and stack trace in oMsg.
Imports System.IO
Imports GesFineBdd.BddMod

Partial Public Class F_BR
    Inherits System.Windows.Forms.Form

    Public Delegate Sub EnableMultiAccountDelegateHandler()

    Public Delegate Sub LoadParameterDelegateHandler()

    Public Delegate Sub LoadMainDelegateHandler(ByVal oRefreshType As GesFineBdd.BddMod.RefreshType)

    Public Delegate Sub Btn_BR_Erase_ClickDelegateHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Delegate Sub Translate_F_BRDelegateHandler(ByVal oF_BR As F_BR)

    Public Delegate Sub Presentation_F_BRDelegateHandler(ByVal oF_BR As F_BR)


    ''' <summary>
    ''' The check state picks which default column set is stored through SetXml_KeyValue and then
    ''' applied: BRGrid goes to the tree grid in Panel2, and BRSynthesis goes to Grid_BR_Thematic.
    ''' </summary>
    Private Sub Chk_Display_BR_Thematic_Grid_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Chk_Display_BR_Thematic_Grid.CheckedChanged
        Try
            If Chk_Display_BR_Thematic_Grid.CheckState = CheckState.Checked Then

                ' save number of the default tab, set it to zero the grid
                SetXml_KeyValue(XML_ELEMENTLABEL(500), ColumnDefault.BRGrid, XML_ELEMENTLABEL(16))

                ' Indexing an empty control collection would throw and end in the error dialog, so
                ' the tree grid layout is applied only when Panel2 has a control; the setting is
                ' still saved either way.
                If SplitContName.Panel2.Controls.Count > 0 Then

                    DGV_Apply_DisplayColumn(CType(CType(SplitContName.Panel2.Controls(0), Global.AdvancedDataGridView.TreeGridView).Columns, System.Windows.Forms.DataGridViewColumnCollection), ColumnDefault.BRGrid, bGlobalInProgress)

                End If

            Else

                ' save number of the default tab, set it to zero the grid
                SetXml_KeyValue(XML_ELEMENTLABEL(500), ColumnDefault.BRSynthesis, XML_ELEMENTLABEL(16))

                ' display synthesis information
                DGV_Apply_DisplayColumn(Grid_BR_Thematic.Columns, ColumnDefault.BRSynthesis, bGlobalInProgress)
                ' hide account number column
                If Chk_Display_BR_UnderAccount.CheckState = CheckState.Checked Then
                    ' In synthesis mode the single-account column is hidden only while the
                    ' under-account box is checked; unchecking it here does not make the column
                    ' visible again.
                    Grid_BR_Thematic.Columns(BR_AccountSingleColumn.Name).Visible = False
                End If

            End If

        Catch ex As Exception
            ' Any failure, including a bad cast of the Panel2 control, is reported here instead of
            ' reaching the caller.
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, XML_ELEMENTLABEL(16), System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub F_BR_Thematic_Run_Calc_Click(ByVal e As Object, ByVal [as] As System.EventArgs) Handles Btn_BR_Thematic_Run_Calc.Click

        ' Unlike the other handlers there is no Try here, so an exception from Run_Calc is not
        ' caught by this method.
        Run_Calc()

    End Sub

    Private Sub F_BR_Thematic_Run_Bookmark_Click(ByVal e As Object, ByVal [as] As System.EventArgs) Handles Btn_BR_Thematic_Run_Bookmark.Click

        Try

            ' A selected bookmark name overrides the text box unless the box already starts with
            ' it: with "Q1" selected, "Q1 copy" is kept and "Other" becomes "Q1". An empty
            ' selection leaves the box untouched.
            If stNameOfSelectedBookmark <> String.Empty Then
                If txtBR_BkName.Text.StartsWith(stNameOfSelectedBookmark) = False Then
                    txtBR_BkName.Text = stNameOfSelectedBookmark
                End If
            End If

            ' If the plugin function returns Nothing, ToString throws and the catch below shows
            ' the error.
            Dim sPrintedItemName As String = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(oPlugin.Info.DirectoryPath, XML_ELEMENTLABEL(400)), XML_ELEMENTLABEL(401), XML_ELEMENTLABEL(361), Nothing).ToString()

            PrintingProfiles_LoadItem(oPrintingProfiles_LoadGrid_BR_Profiles, sPrintedItemName)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, XML_ELEMENTLABEL(16), System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub F_BR_Thematic_Bkm_Click(ByVal e As Object, ByVal [as] As System.EventArgs) Handles Btn_Export_ExcelBKM.Click

        Try

            ' verify if on grid or synthesis tab
            If SplitContName.Panel2.Controls.Count > 0 Then

                ' The export path repeats the same plugin call as the bookmark, preview and print
                ' handlers to get the printed item name.
                Dim sPrintedItemName As String = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(oPlugin.Info.DirectoryPath, XML_ELEMENTLABEL(400)), XML_ELEMENTLABEL(401), XML_ELEMENTLABEL(361), Nothing).ToString()

                Dim sPluginName As String = Get_PluginNameDisplay(sPrintedItemName)

                ' The argument array is positional: handle, item name, display name, grid columns,
                ' checked profile. Its order must stay as it is.
                Run_SubStaticFromPlugin(System.IO.Path.Combine(oPlugin.Info.DirectoryPath, XML_ELEMENTLABEL(400)), XML_ELEMENTLABEL(402), XML_ELEMENTLABEL(363), New Object() {Handle, sPrintedItemName, sPluginName, CType(SplitContName.Panel2.Controls(0), AdvancedDataGridView.TreeGridView).Columns, PrintingProfiles_GetItemChecked(oPrintingProfiles_LoadGrid_BR_Profiles)})

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, XML_ELEMENTLABEL(16), System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub F_BR_Running_Sheet_Show_Modal_Preview(ByVal e As System.Object, ByVal [as] As System.EventArgs) Handles Btn_BR_Thematic_Modal_Print_A4_Ready.Click
        Try

            ' Page setup needs no grid, so it has no Panel2 check.
            oPrintGrid.PageSetup()

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, XML_ELEMENTLABEL(16), System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub F_BR_Thematic_Print_Preview_Click(ByVal e As Object, ByVal as1 As System.EventArgs) Handles Btn_BR_Thematic_Print_Preview.Click
        Try

            If SplitContName.Panel2.Controls.Count > 0 Then

                Dim sPrintedItemName As String = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(oPlugin.Info.DirectoryPath, XML_ELEMENTLABEL(400)), XML_ELEMENTLABEL(401), XML_ELEMENTLABEL(361), Nothing).ToString()

                Dim sPluginName As String = Get_PluginNameDisplay(sPrintedItemName)

                ' The test is on the untrimmed text, so a box holding only spaces passes it and
                ' the title becomes an empty string.
                If txtBR_BkName.Text <> String.Empty Then sPluginName = txtBR_BkName.Text.Trim()

                ' The tree grid is wrapped in a one-element DataGridView array and tagged as
                ' DGVType.BookmarkBR; the last two arguments are left as Nothing.
                oPrintGrid.PrintPreview(sPluginName, New System.Windows.Forms.DataGridView() {CType(SplitContName.Panel2.Controls(0), AdvancedDataGridView.TreeGridView)}, DGVType.BookmarkBR, PrintingProfiles_GetItemChecked(oPrintingProfiles_LoadGrid_BR_Profiles), Nothing, Nothing)

            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, XML_ELEMENTLABEL(16), System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub F_BR_Thematic_Run_Print_Click(ByVal e As Object, ByVal as1 As System.EventArgs) Handles Btn_BR_Thematic_Run_Print.Click
        Try

            If SplitContName.Panel2.Controls.Count > 0 Then

                Dim sPrintedItemName As String = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(oPlugin.Info.DirectoryPath, XML_ELEMENTLABEL(400)), XML_ELEMENTLABEL(401), XML_ELEMENTLABEL(361), Nothing).ToString()

                Dim sPluginName As String = Get_PluginNameDisplay(sPrintedItemName)

                If txtBR_BkName.Text <> String.Empty Then sPluginName = txtBR_BkName.Text.Trim()

                ' Mirrors the preview handler argument for argument, with PrintRun in place of
                ' PrintPreview, so changes to one should be made to both.
                oPrintGrid.PrintRun(sPluginName, New System.Windows.Forms.DataGridView() {CType(SplitContName.Panel2.Controls(0), AdvancedDataGridView.TreeGridView)}, DGVType.BookmarkBR, PrintingProfiles_GetItemChecked(oPrintingProfiles_LoadGrid_BR_Profiles), Nothing, Nothing)

            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, XML_ELEMENTLABEL(16), System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

End Class
