Option Explicit On
Option Strict On
Imports System.IO
Imports GesFineBdd
Imports GesFineBdd.BddMod

Partial Public Class BillBookForm
    Inherits Form

#Region " général "
#Region " SearchErase "

    ''' <summary>
    ''' Effacer les critère de recherche
    ''' </summary>
    Public Sub BillBookSearchErase(ByVal bReLoadData As Boolean, ByVal bEraseBeforeNavigation As Boolean)
        ' Resets the search criteria, the filter plugins and optionally the grid. With
        ' bEraseBeforeNavigation True, only the criteria controls are reset: no plugin is
        ' reset and nothing is reloaded. With it False, the criteria are kept whenever the
        ' stored boolean read with BillBookFormKey.bbm as both key and section is True.
        Try

            'si on doit effacer et qu'une nav ne sera pas faites a la suite
            If BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, BillBookFormKey.bbm, BillBookFormKey.bbm) = False OrElse bEraseBeforeNavigation = True Then

                ' Zero is used both as the first list index and as the numeric reset value for
                ' every control below.
                Dim fp As Integer = 0

                'réinitilaliser les valeurs
                BddMod.SetXml_KeyValue("Account", 0, BillBookFormKey.bbm)
                BddMod.SetXml_KeyValue("Book", fp, BillBookFormKey.bbm)

                'ne pas relancer de recherche
                BillBookVariable.bGlobalInProgress = True

                'réinitialisations des contrôles de critères de recherche
                MinDateComboBox.SelectedIndex = fp
                MaxDateComboBox.SelectedIndex = fp

                'rafraichissement de l'affichage des données
                MinDateComboBox.Invalidate()
                MaxDateComboBox.Invalidate()

                ' Unchecked pickers carry no date, so the date criteria are emptied rather
                ' than set to some date.
                MinDatePicker.Checked = False
                MaxDatePicker.Checked = False
                AmountComboBox.SelectedIndex = fp
                AmountUpDown.Value = fp
                AmountTwoComboBox.SelectedIndex = fp
                AmountTwoUpDown.Value = fp
                ' Called only after both operator combos and both numeric values are reset, so
                ' the displayed operators match the values.
                BddMod.Set_OperatorNUDDisplay(AmountComboBox, AmountTwoComboBox, AmountTwoUpDown)

                ' These two get -1 (no item selected), unlike the combos above, which go back
                ' to index 0.
                KindComboBox.SelectedIndex = -1
                KindTcComboBox.SelectedIndex = -1

                TextBox1.Text = String.Empty

                ' Cleared only after every control is reset. Until then, the handlers guarded
                ' by this flag (OnDateRangeChanged and the column layout savers) ignore the
                ' intermediate changes instead of reloading or saving on each one.
                BillBookVariable.bGlobalInProgress = False

            End If

            'effacer tous les groupements
            If bEraseBeforeNavigation = False Then

                'Group = plugin1
                Dim iOrganizer As Object = BddMod.Get_Plugin(BillBookFormKey.iOrganizer, False)
                ' Each filter plugin is optional here. When Get_Plugin returns Nothing, that
                ' plugin is simply not reset.
                If iOrganizer Is Nothing = False Then
                    DirectCast(iOrganizer, PluginUIInterface.IPlugin).ResetData()
                End If

                'Filtre = plugin2
                Dim iFilter As Object = BddMod.Get_Plugin(BillBookFormKey.iFilter, False)
                If iFilter Is Nothing = False Then
                    DirectCast(iFilter, PluginUIInterface.IPlugin).ResetData()
                End If

                'Filtre_2 = plugin3
                Dim iFilter_2 As Object = BddMod.Get_Plugin(BillBookFormKey.iFilter_2, False)
                If iFilter_2 Is Nothing = False Then
                    DirectCast(iFilter_2, PluginUIInterface.IPlugin).ResetData()
                End If
            End If

            ' A navigation erase never reloads here, even when bReLoadData is True.
            If bReLoadData = True AndAlso bEraseBeforeNavigation = False Then
                Dim asAccountHolder() As BddMod.AccountHolder = Nothing
                Dim oCurrentAccount As BddMod.AccountHolder = Nothing
                'récupération de la selection fait dans le contrôle de Affiliate
                Dim iAffiliate As PluginUIInterface.IPlugin = BddMod.Get_Plugin(Affiliate.form.sFin, True)
                Dim sInfo As String = Nothing
                asAccountHolder = CType(iAffiliate.ReturnCheckedItem(sInfo), BddMod.AccountHolder())
                'si on a bien 1 compte
                If asAccountHolder Is Nothing = False Then
                    ' Only exactly one checked account is used. Nothing checked, or several,
                    ' leaves oCurrentAccount as Nothing, and the grid is refreshed with
                    ' Nothing. The same rule is repeated in the other handlers that pick the
                    ' current account.
                    If asAccountHolder.Length = 1 Then
                        oCurrentAccount = asAccountHolder(0)
                    End If
                End If
                RefreshTransactionGrid(oCurrentAccount)
                ' Called only after the grid has been refreshed with the reset criteria.
                BddMod.Update_PluginDone(BillBookFormKey.bbm)
            End If
        Catch ex As Exception
            ' Cleared here too, so an exception part way through the reset doesn't leave those
            ' handlers disabled.
            BillBookVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, BillBookFormKey.bbm, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnGridCellOpenLinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' RowIndex -1 is the header row. Column 2 is the link column, and the same index 2 is
        ' passed to the cursor helpers below; keep the three in step.
        If e.RowIndex <> -1 AndAlso e.ColumnIndex = 2 Then
            Dim asAccountHolder() As BddMod.AccountHolder = Nothing
            Dim oCurrentAccount As BddMod.AccountHolder = Nothing
            'récupération de la selection fait dans le contrôle de Affiliate
            Dim iAffiliate As PluginUIInterface.IPlugin = BddMod.Get_Plugin(Affiliate.form.sFin, True)
            Dim sInfo As String = Nothing
            asAccountHolder = CType(iAffiliate.ReturnCheckedItem(sInfo), BddMod.AccountHolder())
            'si on a bien 1 compte
            If asAccountHolder Is Nothing = False Then
                If asAccountHolder.Length = 1 Then
                    oCurrentAccount = asAccountHolder(0)
                End If
            End If
            BddMod.DGV_CellOpenLink(oCurrentAccount, MainGrid, e.RowIndex, e.ColumnIndex)
        End If
    End Sub

    Private Sub OnGridCellMouseEnterHandCursor(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        BddMod.DGV_CellMouseEnterCursorHand(MainGrid, e.RowIndex, e.ColumnIndex, 2)
    End Sub

    Private Sub OnGridCellMouseLeaveDefaultCursor(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        BddMod.DGV_CellMouseEnterCursorDefault(MainGrid, e.RowIndex, e.ColumnIndex, 2)
    End Sub

    Private Sub OnGridCellMouseDownEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        ' Ends the edit at once so the checkbox value is committed on the click, instead of
        ' staying in edit mode until the cell is left.
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = Me.CheckColumn.Index Then
            'corriger le problème de la checkbox
            Me.MainGrid.EndEdit()
        End If
    End Sub

    Private Sub OnGridLostFocusResetSelection(ByVal sender As Object, ByVal e As System.EventArgs)
        ' OnGridRowCheckToggled turns this flag off around its checkbox write, so the
        ' selection isn't cleared during that step.
        If BillBookVariable.bDeSelectOnLostFocusMain = True Then
            'remove all selected object
            MainGrid.MultiSelect = False
            MainGrid.MultiSelect = True
        End If
    End Sub

    Private Sub OnMainGridColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        If BillBookVariable.bGlobalInProgress = False Then
            ' The "TCP" setting holds the main grid's column layout as one string. It is read,
            ' changed for this column and written back. The guard skips the layout changes
            ' made by code while bGlobalInProgress is set.
            Dim sList As String = BddMod.GetXml_KeyString(BddMod.XmlDocReference, "TCP", BillBookFormKey.bbm)
            BddMod.DGV_Set_DisplayColumnWidth(sList, e.Column.Index, e.Column.Width)
            BddMod.SetXml_KeyValue("TCP", sList, BillBookFormKey.bbm)
        End If
    End Sub

    Private Sub OnMainGridColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        If BillBookVariable.bGlobalInProgress = False Then
            Dim sList As String = BddMod.GetXml_KeyString(BddMod.XmlDocReference, "TCP", BillBookFormKey.bbm)
            ' Passes the whole column collection rather than e.Column, so the stored order is
            ' rebuilt from every column's display index.
            BddMod.DGV_Set_DisplayColumnIndex(Me.MainGrid.Columns, sList)
            BddMod.SetXml_KeyValue("TCP", sList, BillBookFormKey.bbm)
        End If
    End Sub
#End Region

#Region " MouseRightClicked "

    Private Sub OnGridMouseRightSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        BddMod.DGV_SelectMouseRight(MainGrid, e)
    End Sub

    Private Sub OnSecondGridResetSelection(ByVal sender As Object, ByVal e As System.EventArgs)
        SynthesisGrid.MultiSelect = False
        SynthesisGrid.MultiSelect = True
    End Sub

    Private Sub OnSecondGridColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        If BillBookVariable.bGlobalInProgress = False Then
            ' The second grid's widths are kept under BillBookFormKey.bbm_synthesis, apart from the "TCP"
            ' layout of the main grid.
            Dim sList As String = BddMod.GetXml_KeyString(BddMod.XmlDocReference, BillBookFormKey.bbm_synthesis, BillBookFormKey.bbm)
            BddMod.DGV_Set_DisplayColumnWidth(sList, e.Column.Index, e.Column.Width)
            BddMod.SetXml_KeyValue(BillBookFormKey.bbm_synthesis, sList, BillBookFormKey.bbm)
        End If
    End Sub


#End Region

#Region " SectionInstruction "

    Private Sub OnAddButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        AddPeriodicTransaction()
    End Sub

#End Region

#Region " Fin (form) "
    Private Sub OnModifyButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        'creation dune fenetre
        OpenTransactionForm(BddMod.FormType.bbs_e)
    End Sub
#End Region


#Region " Print "

    Private Sub OnTransfersButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenTransactionFromPlugin()
    End Sub

    Private Sub OnSearchButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        ToggleLeftPanel(True)
    End Sub

    Private Sub OnSynthesisButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        ToggleSidePanel()
    End Sub

    Private Sub OnCalcClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        BddMod.Run_Calc()
    End Sub

    Private Sub OnEraseClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        BillBookSearchErase(True, False)
    End Sub

#End Region

#Region " Setting "

    Private Sub OnArchivedDisplayChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If BillBookVariable.bGlobalInProgress = False Then
            RefreshTransactions(BddMod.RefreshType.All)
        End If
    End Sub

#End Region

#End Region


#Region " Search DockPane "
    Private Sub OnModifyMenuClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenTransactionForm(BddMod.FormType.bbs_e)
    End Sub
#Region " Load Data "
    Private Sub OnShowArchivedClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If ArchivedDisplayCheckBox.Checked = True Then
                ArchivedDisplayCheckBox.Checked = False
            Else
                ArchivedDisplayCheckBox.Checked = True
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, BillBookFormKey.bbm, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' The button state is read back from SynthesisGrid.Visible after ToggleSidePanel runs, so
    ''' it shows the real panel state rather than an assumed toggle.
    ''' </summary>
    Private Sub OnSecondGridVisibleCheckChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ToggleSidePanel()
            If SynthesisGrid.Visible = True Then
                SynthesisButton.CheckState = CheckState.Checked
            Else
                SynthesisButton.CheckState = CheckState.Unchecked
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, BillBookFormKey.bbm, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnSplitPanelCheckToggled(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ToggleLeftPanel(True)
            ' Same reasoning: the button follows the panel's actual collapsed state after the
            ' toggle.
            If SearchSplit.Panel1Collapsed Then
                SearchButton.CheckState = CheckState.Unchecked
            Else
                SearchButton.CheckState = CheckState.Checked
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, BillBookFormKey.bbm, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnAddMenuClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        AddPeriodicTransaction()
    End Sub

    Private Sub OnCopyMenuClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenTransactionForm(BddMod.FormType.frmSearch)
    End Sub

    Private Sub OnTransfersMenuClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenTransactionFromPlugin()
    End Sub

    Private Sub OnModifyAssociatedClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        ModifyPeriodicTransaction()
    End Sub

#End Region

#End Region


#Region " Context menu Grid "
    Private Sub OnGridRowCheckToggled(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Toggles the check cell of the selected row. When checking a row while ArchivedDisplayCheckBox is
        ' off, it also turns ArchivedDisplayCheckBox on and brings the same row back into view.
        Try
            'Value = RowIndex sens plugin
            Dim sRecordingReal As Integer = -1

            'recp la ligne de donnée sélectionnée
            BddMod.DGV_Get_DataRowSelected(MainGrid, String.Empty, sRecordingReal)

            'si on a une ligne selectionnée
            If sRecordingReal >= 0 Then
                ' The id is read before ArchivedDisplayCheckBox changes, so the row can be found again by id
                ' rather than by its old index.
                Dim nIdRecording As Integer = CInt(MainGrid.Rows(sRecordingReal).Cells(IdColumn.Name).Value)
                Dim nCheck As DataGridViewCell = MainGrid.Rows(sRecordingReal).Cells(Me.CheckColumn.Name)
                If CBool(nCheck.Value) = True Then
                    'la suselectionner
                    nCheck.Value = False
                Else
                    'la sélectionner
                    BillBookVariable.bDeSelectOnLostFocusMain = False
                    nCheck.Value = True
                    BillBookVariable.bDeSelectOnLostFocusMain = True
                    If ArchivedDisplayCheckBox.Checked = False Then
                        'recup scrollbar
                        Dim scroll As Integer = MainGrid.FirstDisplayedScrollingRowIndex

                        ArchivedDisplayCheckBox.Checked = True

                        'affichange de cette ligne
                        BddMod.DGV_SelectLineFromId(nIdRecording.ToString, Me.IdColumn.Index, MainGrid, scroll)

                    End If
                End If
            End If
        Catch ex As Exception
            BillBookVariable.bDeSelectOnLostFocusMain = True
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, BillBookFormKey.bbm, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnDeleteClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        DeleteSelectedTransaction()
    End Sub

    ''' <summary>
    ''' Sends the layouts of both grids to the grouping board: key 0 is the main grid under
    ''' "TCP", key 1 is the synthesis grid under BillBookFormKey.bbm_synthesis.
    ''' </summary>
    Private Sub OnColumnLayoutPluginRequested(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            'collections of information
            Dim sl As New SortedList
            Dim lc As BddMod.ListColumns = Nothing

            'populate informations from this list
            lc.stPluginName = BillBookFormKey.bbm
            lc.stBoardName = oRM.GetString("mnuDGVB_Grouping")
            lc.oColumns = New DataGridViewColumnCollection() {Me.MainGrid.Columns}
            lc.stKeyRegistry = "TCP"

            'list column to grouping
            lc.stColumnSetting = BddMod.GetXml_KeyString(BddMod.XmlDocReference, "TCP", BillBookFormKey.bbm)
            ' The main grid passes the index of its id column, and the synthesis grid passes
            ' -1.
            lc.iColumnBeginIndexAlwaysInvisible = IdColumn.Index

            'load information
            sl.Add(0, lc)

            'populate informations from this list
            lc.stBoardName = oRM.GetString("mnuSEP_Synthesis")
            ' Entry 1 reuses lc, so the stPluginName set for entry 0 also applies to entry 1.
            lc.oColumns = New DataGridViewColumnCollection() {Me.SynthesisGrid.Columns}
            lc.stKeyRegistry = BillBookFormKey.bbm_synthesis

            'list column to grouping
            lc.stColumnSetting = BddMod.GetXml_KeyString(BddMod.XmlDocReference, BillBookFormKey.bbm_synthesis, BillBookFormKey.bbm)
            lc.iColumnBeginIndexAlwaysInvisible = -1

            'load information
            sl.Add(1, lc)

            BddMod.Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, BillBookFormKey.incident), BillBookFormKey.ices, BillBookFormKey.ices_DGV_Grouping_NoPlugin.ToString, New Object() {Me.Handle, sl, 0})

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, BillBookFormKey.bbm, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region " Searching Data "
    ''' <summary>
    ''' Restores the default column layout of both grids, saves it, applies it to the grids, and
    ''' then reloads the grid for the single checked account.
    ''' </summary>
    Private Sub OnApplyDefaultColumnsClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            'insert in setting default column
            BddMod.SetXml_KeyValue("TCP", ColumnDefault.TCP, BillBookFormKey.bbm)
            'show it in interface
            BddMod.DGV_Apply_DisplayColumn(Me.MainGrid.Columns, ColumnDefault.TCP, BillBookVariable.bGlobalInProgress)

            'insert in setting default column
            BddMod.SetXml_KeyValue(BillBookFormKey.bbm_synthesis, ColumnDefault.TCPSynthesis, BillBookFormKey.bbm)
            'show it in interface
            BddMod.DGV_Apply_DisplayColumn(Me.SynthesisGrid.Columns, CType(ColumnDefault.TCPSynthesis, String), BillBookVariable.bGlobalInProgress)

            BillBookSetting.bOnlySortData = True

            Dim asAccountHolder() As BddMod.AccountHolder = Nothing
            Dim oCurrentAccount As BddMod.AccountHolder = Nothing
            'récupération de la selection fait dans le contrôle de Affiliate
            Dim iAffiliate As PluginUIInterface.IPlugin = BddMod.Get_Plugin(Affiliate.form.sFin, True)
            Dim sInfo As String = Nothing
            asAccountHolder = CType(iAffiliate.ReturnCheckedItem(sInfo), BddMod.AccountHolder())
            'si on a bien 1 compte
            If asAccountHolder Is Nothing = False Then
                If asAccountHolder.Length = 1 Then
                    oCurrentAccount = asAccountHolder(0)
                End If
            End If
            RefreshTransactionGrid(oCurrentAccount)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, BillBookFormKey.bbm, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region " Preview print "

    Private Sub OnLoadPrintProfileClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The bookmark name replaces the text only when the text doesn't already start
            ' with it. This keeps anything the user typed after the bookmark name.
            If BddMod.stNameOfSelectedBookmark <> String.Empty AndAlso Me.PrintNameTextBox.Text.StartsWith(BddMod.stNameOfSelectedBookmark) = False Then
                Me.PrintNameTextBox.Text = BddMod.stNameOfSelectedBookmark
            End If

            Dim stAccount As String = (BddMod.Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, BillBookFormKey.incident), BillBookFormKey.ices, BillBookFormKey.ices_getCurrentAccountTransaction, Nothing)).ToString
            BddMod.PrintingProfiles_LoadItem(Me.PrintDropDown, stAccount)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, BillBookFormKey.bbm, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub OnPrintSettingsClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim stAccount As String = (BddMod.Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, BillBookFormKey.incident), BillBookFormKey.ices, BillBookFormKey.ices_getCurrentAccountTransaction, Nothing)).ToString
            Dim sName As String = BddMod.Get_PluginNameDisplay(stAccount)
            BddMod.Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, BillBookFormKey.incident), BillBookFormKey.ices, BillBookFormKey.ices_ViewInAPrintGrid, New Object() {Me.Handle, stAccount, sName, Me.MainGrid.Columns, BddMod.PrintingProfiles_GetItemChecked(Me.PrintDropDown)})

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, BillBookFormKey.bbm, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub OnPageSetupClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            BddMod.oPrintGrid.PageSetup()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, BillBookFormKey.bbm, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnPrintPreviewClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            'get account name
            Dim stAccount As String = (BddMod.Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, BillBookFormKey.incident), BillBookFormKey.ices, BillBookFormKey.ices_getCurrentAccountTransaction, Nothing)).ToString

            'get plugin name and get name to call up printing
            Dim sName As String = BddMod.Get_PluginNameDisplay(stAccount)

            'check if there is a message from the ToolStrip
            If PrintNameTextBox.Text <> String.Empty Then
                'get name from textbox
                sName = PrintNameTextBox.Text.Trim

                Dim sInfo As String = Nothing
                Dim lAccount() As BddMod.AccountHolder = CType(BddMod.Get_Plugin(Affiliate.form.sFin, True).ReturnCheckedItem(sInfo), BddMod.AccountHolder())
                If lAccount Is Nothing = False AndAlso lAccount.Length = 1 Then
                    ' The account name is added in front only when the untrimmed text doesn't
                    ' already start with it, so repeated prints don't double the prefix. For
                    ' example, with account "Main" and text "May", sName becomes "Main" +
                    ' SpaceEx(2) + BillBookFormKey.plDocumentSource + SpaceEx(2) + "May".
                    If Me.PrintNameTextBox.Text.StartsWith(lAccount(0).stNameDecrypted) = False Then
                        sName = lAccount(0).stNameDecrypted + BddMod.SpaceEx(2) + BillBookFormKey.plDocumentSource + BddMod.SpaceEx(2) + sName
                    End If
                End If
            End If

            ' The CheckColumn column index is mapped to False and passed as the last
            ' argument. OnPrintClicked builds the same list, so preview and print match.
            Dim oFromBodySynthesis As New SortedList
            oFromBodySynthesis.Add(Me.CheckColumn.Index, False)
            BddMod.oPrintGrid.PrintPreview(sName, New DataGridView() {Me.MainGrid}, BddMod.DGVType.bb, BddMod.PrintingProfiles_GetItemChecked(Me.PrintDropDown), Nothing, oFromBodySynthesis)
            oFromBodySynthesis = Nothing
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, BillBookFormKey.bbm, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnPrintClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            'récup le nom du compte pour l'impression
            Dim stAccount As String = (BddMod.Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, BillBookFormKey.incident), BillBookFormKey.ices, BillBookFormKey.ices_getCurrentAccountTransaction, Nothing)).ToString

            'get plugin name and get name to call up printing
            Dim sName As String = BddMod.Get_PluginNameDisplay(stAccount)

            'check if there is a message from the ToolStrip
            If PrintNameTextBox.Text <> String.Empty Then
                'get name from textbox
                sName = PrintNameTextBox.Text.Trim
                Dim sInfo As String = Nothing
                Dim lAccount() As BddMod.AccountHolder = CType(BddMod.Get_Plugin(Affiliate.form.sFin, True).ReturnCheckedItem(sInfo), BddMod.AccountHolder())
                If lAccount Is Nothing = False AndAlso lAccount.Length = 1 Then
                    ' Keep this in step with OnPrintPreviewClicked: the two differ only in
                    ' calling PrintRun instead of PrintPreview.
                    If Me.PrintNameTextBox.Text.StartsWith(lAccount(0).stNameDecrypted) = False Then
                        sName = lAccount(0).stNameDecrypted + BddMod.SpaceEx(2) + BillBookFormKey.plDocumentSource + BddMod.SpaceEx(2) + sName
                    End If
                End If
            End If

            Dim oFromBodySynthesis As New SortedList
            oFromBodySynthesis.Add(Me.CheckColumn.Index, False)
            BddMod.oPrintGrid.PrintRun(sName, New DataGridView() {Me.MainGrid}, BddMod.DGVType.bb, BddMod.PrintingProfiles_GetItemChecked(Me.PrintDropDown), Nothing, oFromBodySynthesis)
            oFromBodySynthesis = Nothing
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, BillBookFormKey.bbm, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region " Loading of account holder change "

    ''' <summary>
    ''' si changement de caisse ou de compte
    ''' </summary>
    Private Sub OnDateRangeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Skipped while BillBookSearchErase resets MinDateComboBox, so the reset doesn't save
            ' the account or reload the grid once per control change.
            If BillBookVariable.bGlobalInProgress = False Then
                ' The account selection is saved before the date limits and the grid are
                ' refreshed.
                BddMod.SetXml_KeyValue("Account", CInt(MinDateComboBox.SelectedValue), BillBookFormKey.bbm)

                'set min of date time picker if it's book of bank
                BddMod.Get_DateMinDTP(MinDatePicker, CType(MinDateComboBox.SelectedValue, BddMod.CalendarDateMinFromDateMax), MaxDatePicker, BillBookVariable.bGlobalInProgress, False)

                'update data
                Dim asAccountHolder() As BddMod.AccountHolder = Nothing
                Dim oCurrentAccount As BddMod.AccountHolder = Nothing
                'récupération de la selection fait dans le contrôle de Affiliate
                Dim iAffiliate As PluginUIInterface.IPlugin = BddMod.Get_Plugin(Affiliate.form.sFin, True)
                Dim sInfo As String = Nothing
                asAccountHolder = CType(iAffiliate.ReturnCheckedItem(sInfo), BddMod.AccountHolder())
                'si on a bien 1 compte
                If asAccountHolder Is Nothing = False Then
                    If asAccountHolder.Length = 1 Then
                        oCurrentAccount = asAccountHolder(0)
                    End If
                End If
                RefreshTransactionGrid(oCurrentAccount)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, BillBookFormKey.bbm, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

End Class
