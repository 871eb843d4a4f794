' Handles events for a form that edits sources shown in a tree view, where each source node sits
' under a root node keyed by its imported-data kind. The form is tied to a details panel and a
' data grid. The code treats an enabled Button1 as the sign that the selected node has unsaved
' changes. Leaving the node, or closing the form, therefore asks whether to save through
' SaveSourceNode; answering No discards the changes. Field and grid handlers set that state
' through SetActionButtonsEnabled(True), and the field handlers skip this while
' SharedContext.IsRunning is set. _labelBeforeEdit carries a node's text from OnBeforeLabelEdit to
' OnAfterLabelEdit, where it is used to reject a rename that would duplicate a sibling's name.
#Region "Imports"

Imports System.Data.SQLite
Imports GesFineBdd.BddMod
Imports GesFineClass

#End Region

Partial Public Class SourceEditorForm
    Inherits System.Windows.Forms.Form

#Region "Declaration"

    'Anciennement saisi

#End Region

#Region "Events"

#Region "TreeView Event"

    ''' <summary>
    ''' Runs before the selection moves to another node, and acts only when changes are pending. On
    ''' Yes it saves the current node and cancels the move if the save fails, so the user stays on
    ''' the node that has the problem. On No it discards the changes: a source that was never saved
    ''' is dropped from the tree, and a saved one gets back its stored name.
    ''' </summary>
    Private Sub OnBeforeNodeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs)
        Try
            If Button1.Enabled Then
                If oMsg.ShowDialog(oRM.GetString("msgCOURAN"), oRM.GetString("msgTitre"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    ' Lets the form process pending messages, so the closed dialog is cleared
                    ' before the save runs.
                    Application.DoEvents()
                    If Not Me.SaveSourceNode(BufferedTreeView1.SelectedNode) Then
                        e.Cancel = True
                    End If
                Else
                    Dim oSourceSelect As Source

                    oSourceSelect = BufferedTreeView1.SelectedNode.Tag
                    ' An iIdSource of 0 marks a source that has no database row yet, such as the
                    ' node AddSourceNode creates, so discarding it means removing the node.
                    If oSourceSelect.iIdSource = 0 Then
                        ' Clears the pending state before the node disappears, so nothing later
                        ' tries to save a source that no longer exists.
                        Me.SetActionButtonsEnabled(False)
                        BufferedTreeView1.SelectedNode.Remove()
                    Else
                        ' Undoes a rename that was not saved by restoring the text from the Source
                        ' kept in the node's Tag.
                        BufferedTreeView1.SelectedNode.Text = oSourceSelect.stName
                    End If
                End If
            End If
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Erreur TreeView.BeforeSelect", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' VB compares a Nothing string as equal to String.Empty, so this first branch covers a cleared
    ''' label and also an edit the user left unchanged or cancelled. A node whose Text is still
    ''' empty was never named, so it is removed; any other node keeps its old text.
    ''' </summary>
    Private Sub OnAfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs)
        Try
            If e.Label = String.Empty Then
                If e.Node.Text = String.Empty Then
                    Call Me.SetSourceEditState(False)
                    e.Node.Remove()
                Else
                    e.CancelEdit = True
                End If
            Else
                Dim stOK As Boolean

                stOK = True
                ' The scan includes the edited node itself, whose Text still holds the old name
                ' while this event runs. That is why a label equal, ignoring case, to
                ' _labelBeforeEdit is not counted as a duplicate.
                For Each t As TreeNode In e.Node.Parent.Nodes
                    ' The comparisons ignore case. For example, with siblings "Banque" and
                    ' "Caisse", renaming "Caisse" to "banque" is rejected, while renaming "Caisse"
                    ' to "CAISSE" passes because it matches the name before the edit.
                    If String.Compare(t.Text, e.Label, True) = 0 AndAlso String.Compare(e.Label, Me._labelBeforeEdit, True) <> 0 AndAlso e.Node.Name <> String.Empty Then
                        stOK = False
                        Exit For
                    End If
                Next
                If Not stOK Then
                    Call oMsg.ShowDialog(String.Format(oRM.GetString("msgRENAME"), "'" & e.Label & "'" & SpaceEx(1)), oRM.GetString("msgTitre"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' After a refused duplicate, a node that never had a name is removed, in the
                    ' same way as the empty-label case above.
                    If e.Node.Text = String.Empty Then
                        Call Me.SetSourceEditState(False)
                        e.Node.Remove()
                    Else
                        e.CancelEdit = True
                    End If
                Else
                    ' An accepted label is only marked as pending here; nothing is written until
                    ' SaveSourceNode runs.
                    Call Me.SetActionButtonsEnabled(True)
                End If
            End If
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Erreur TreeView.AfterLabelEdit", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OnBeforeLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs)
        ' Stores the text before the edit so that OnAfterLabelEdit can tell a change of case in
        ' the node's own name apart from a clash with a sibling.
        Me._labelBeforeEdit = e.Node.Text
    End Sub

    ''' <summary>
    ''' La procédure Focus_TV est nécessaire à cause du redimensionnement de la fenêtre pendant que TV a le focus
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FocusTree(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Skips taking the focus while a label is being edited, so the edit box stays active.
        Try
            If BufferedTreeView1.SelectedNode IsNot Nothing AndAlso Not BufferedTreeView1.SelectedNode.IsEditing Then
                BufferedTreeView1.Focus()
            End If
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Erreur TreeView.SizeChanged", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a new, unnamed source under the same root as the selected node and opens its label for
    ''' editing. The name typed there goes through OnAfterLabelEdit, which removes the node if it is
    ''' left empty.
    ''' </summary>
    Private Sub AddSourceNode(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim oSourceSelect As Source
            Dim oSource As Source

            ' Falls back to the first root when nothing is selected, so the following code has a
            ' node to read the data kind from.
            If BufferedTreeView1.SelectedNode Is Nothing AndAlso BufferedTreeView1.Nodes.Count > 0 Then
                'Il arrive que le focus soit sur le treeview mais qu'aucun noeud n'est sélectionné
                BufferedTreeView1.SelectedNode = BufferedTreeView1.Nodes(0)
            End If
            ' An edit is already in progress, so the handler adds no second node.
            If BufferedTreeView1.SelectedNode IsNot Nothing AndAlso BufferedTreeView1.SelectedNode.IsEditing Then
                'Lancé lors d'un renommage : c'est AfterLabelEdit::CancelEdit qui le lance et du coup
                Exit Sub
            End If
            'Rien ne sert d'écrire dans TreeView_MouseDown
            oSourceSelect = BufferedTreeView1.SelectedNode.Tag
            ' Only the imported-data kind is copied from the selected source; every other field of
            ' the new Source is left at its default.
            oSource = New Source
            oSource.oSourceImportedData = oSourceSelect.oSourceImportedData
            With oSource
                ' Root nodes are keyed by the integer value of the data kind as a string; for
                ' example, a kind with value 3 puts the new node under Nodes("3"). The new node is
                ' keyed "0", has empty text and uses the image key "stTOOLSADDSRC".
                Call BufferedTreeView1.Nodes(CInt(.oSourceImportedData).ToString).Nodes.Add(0.ToString, String.Empty, "stTOOLSADDSRC")
                ' Nodes.Add appends, so the new node is the last child at index Count - 1, and it
                ' receives the new Source as its Tag.
                BufferedTreeView1.Nodes(CInt(.oSourceImportedData).ToString).Nodes(BufferedTreeView1.Nodes(CInt(.oSourceImportedData).ToString).Nodes.Count - 1).Tag = oSource
                BufferedTreeView1.SelectedNode = BufferedTreeView1.Nodes(CInt(.oSourceImportedData).ToString).Nodes(BufferedTreeView1.Nodes(CInt(.oSourceImportedData).ToString).Nodes.Count - 1)
                BufferedTreeView1.SelectedNode.Parent.Expand()
                BufferedTreeView1.SelectedNode.EnsureVisible()
                ' Editing starts right away so the user types the name straight into the tree.
                BufferedTreeView1.SelectedNode.BeginEdit()
                ' Clears the detail fields so the new source starts with an empty form.
                Call Me.ClearSourceFields(False)
                ' Marks the form as modified, so that leaving the node or the form asks whether to
                ' save the new source.
                Call Me.SetActionButtonsEnabled(True)
            End With
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Erreur TreeView.Enter", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected source from T_Source and from the tree, after a confirmation whose
    ''' default button is No.
    ''' </summary>
    Private Sub DeleteSource(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If BufferedTreeView1.SelectedNode IsNot Nothing AndAlso Not BufferedTreeView1.SelectedNode.IsEditing Then 'Pas de Other Value pour O.K. : il y a une cancelBox
                ' Level 0 nodes are the data-kind roots and are refused with a message instead of
                ' being deleted.
                If BufferedTreeView1.SelectedNode.Level = 0 Then
                    Call oMsg.ShowDialog(oRM.GetString("msgNOTDELSRC"), oRM.GetString("msgTitre"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf oMsg.ShowDialog(String.Format(oRM.GetString("msgYESSUP"), BufferedTreeView1.SelectedNode.Text.ToUpper), oRM.GetString("msgTitre"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    Dim oSource As Source
                    Dim stQuery As String

                    ' Lets the confirmation dialog close before the status bar is updated and the
                    ' delete runs.
                    Application.DoEvents()
                    Call TSEnter(SharedContext.MainForm, SharedContext.MainForm.StatusBar, oRM.GetString("stMODORDER"), True)
                    oSource = BufferedTreeView1.SelectedNode.Tag
                    ' The id comes from the Source held in the node's Tag and is concatenated into
                    ' the DELETE statement.
                    stQuery = "DELETE FROM T_Source WHERE iIdSource=" & oSource.iIdSource & ";"
                    Call ExecuteSQLNonQuery(stQuery, oConnection, True, True, True, Nothing, String.Empty)
                    ' Clears the pending state before the removal, so leftover changes from the
                    ' deleted node cannot trigger a save prompt.
                    Call Me.SetActionButtonsEnabled(False)
                    BufferedTreeView1.SelectedNode.Remove()
                    ' After the removal the tree may have no selection; the code then selects the
                    ' first root, or disables editing when the tree is empty.
                    If BufferedTreeView1.SelectedNode Is Nothing Then
                        If BufferedTreeView1.Nodes.Count > 0 Then
                            BufferedTreeView1.SelectedNode = BufferedTreeView1.Nodes(0)
                        Else
                            Me.SetSourceEditState(False)
                        End If
                    Else
                        BufferedTreeView1.SelectedNode.EnsureVisible()
                    End If
                    ' Closes the status-bar step opened by TSEnter once the delete and the tree
                    ' update are done.
                    Call TSReset(SharedContext.MainForm, SharedContext.MainForm.StatusBar, True)
                End If
            End If
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Erreur TreeView.Leave", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region 'TreeView Event

#Region "Button Event"

    ''' <summary>
    ''' Pending changes raise the same save prompt as changing nodes. Yes saves and keeps the form
    ''' open if the save fails. No clears the pending state so the form closes without saving.
    ''' </summary>
    Private Sub OnExitClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Button1.Enabled Then
                If oMsg.ShowDialog(oRM.GetString("msgCOURAN"), oRM.GetString("msgTitre"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    Application.DoEvents()
                    If Not Me.SaveSourceNode(BufferedTreeView1.SelectedNode) Then
                        Exit Sub
                    End If
                Else
                    Me.SetActionButtonsEnabled(False)
                End If
                Me.Close()
            Else
                Me.Close()
            End If
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Erreur B_Quit.Click", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Remarquer qu'il n'y a pas de vérification du nom. Car, cela ne perturbe pas le HDD. Il faut juste éviter qu'un élément ai string.Empty comme nom et comme aucune source n'est encore saisie, cela passe crème.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ValidateSelectedNode(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Saves the selected node directly; the result of SaveSourceNode is not checked here.
        Call Me.SaveSourceNode(BufferedTreeView1.SelectedNode)
    End Sub

    Private Sub OnImportToolClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not SharedContext.IsRunning Then
            ' Each tool handler marks the source as modified only when its field is enabled.
            ' Changes made while SharedContext.IsRunning is set never mark it.
            If TextBox8.Enabled Then
                Call Me.SetActionButtonsEnabled(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Watches ComboBox4 and follows the rule stated in OnImportToolClick.
    ''' </summary>
    Private Sub OnExportToolClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not SharedContext.IsRunning Then
            If ComboBox4.Enabled Then
                Call Me.SetActionButtonsEnabled(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Besides marking the source as modified, it calls SetSourceEditState(True) when CheckBox1
    ''' changes.
    ''' </summary>
    Private Sub OnResetToolClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not SharedContext.IsRunning Then
            If CheckBox1.Enabled Then
                Call Me.SetSourceEditState(True)
                Call Me.SetActionButtonsEnabled(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Watches TextBox6 and follows the same rule as the other tool handlers.
    ''' </summary>
    Private Sub OnPrintToolClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not SharedContext.IsRunning Then
            If TextBox6.Enabled Then
                Call Me.SetActionButtonsEnabled(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Watches NumericUpDown1 and follows the same rule as the other tool handlers.
    ''' </summary>
    Private Sub OnSearchToolClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not SharedContext.IsRunning Then
            If NumericUpDown1.Enabled Then
                Call Me.SetActionButtonsEnabled(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Watches TextBox1 and follows the same rule as the other tool handlers.
    ''' </summary>
    Private Sub OnFilterToolClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not SharedContext.IsRunning Then
            If TextBox1.Enabled Then
                Call Me.SetActionButtonsEnabled(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Watches TextBox2 and follows the same rule as the other tool handlers.
    ''' </summary>
    Private Sub OnSortToolClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not SharedContext.IsRunning Then
            If TextBox2.Enabled Then
                Call Me.SetActionButtonsEnabled(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Watches ComboBox1 and follows the same rule as the other tool handlers.
    ''' </summary>
    Private Sub OnRefreshToolClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not SharedContext.IsRunning Then
            If ComboBox1.Enabled Then
                Call Me.SetActionButtonsEnabled(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' After a content-type change it calls SetSourceEditState(True) and reloads the format list
    ''' for the selected source's data kind, passing the current ComboBox3 value, then marks the
    ''' source as modified.
    ''' </summary>
    Private Sub OnApplyContentType(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not SharedContext.IsRunning Then
                If ComboBox2.Enabled Then
                    Call Me.SetSourceEditState(True)
                    Dim oSource As Source
                    Dim stcConType As SourceContentType
                    Dim stcImpData As SourceImportedData

                    ' Relies on a selected node whose Tag holds a Source.
                    oSource = BufferedTreeView1.SelectedNode.Tag
                    stcImpData = oSource.oSourceImportedData
                    stcConType = ComboBox2.SelectedValue
                    Call Me.LoadFormatCombo(stcImpData, ComboBox3.SelectedValue)
                    Call Me.SetActionButtonsEnabled(True)
                End If
            End If
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Erreur B_fpcr.SelectedIndexChanged", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the format detail form with a format data type chosen from the selected source's
    ''' imported-data kind.
    ''' </summary>
    Private Sub OnOpenDataFormat(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim oSourceImport As FormatDetailForm
            Dim oDataType As FormatDataType
            Dim oSource As Source
            Dim stcImpData As SourceImportedData

            oSource = BufferedTreeView1.SelectedNode.Tag
            With oSource
                stcImpData = .oSourceImportedData
                Select Case stcImpData
                    ' This Case uses a range, so it matches every kind whose enum value lies
                    ' between General and BalanceSheet, inclusive.
                    Case SourceImportedData.General To SourceImportedData.BalanceSheet
                        oDataType = FormatDataType.Data
                    ' The three file kinds share one format data type.
                    Case SourceImportedData.CSV, SourceImportedData.XLS, SourceImportedData.ODS
                        oDataType = FormatDataType.TEXT_NUM
                    Case SourceImportedData.Mail_Bassin
                        oDataType = FormatDataType.COD_MATR_NIV_DIP_EMP_TR
                    Case SourceImportedData.Mail_Ecole
                        oDataType = FormatDataType.COD_MATR_NIV_DIP_TR
                    Case SourceImportedData.Mail_Evaluations
                        oDataType = FormatDataType.Mail_Evaluations
                    Case SourceImportedData.Papier_ECM
                        oDataType = FormatDataType.Papier_ECM
                    Case SourceImportedData.Papier_Examen
                        oDataType = FormatDataType.Papier_Examen
                    Case SourceImportedData.Papier_TEP
                        oDataType = FormatDataType.CO_EMP_TR
                    Case SourceImportedData.Papier_Autre
                        oDataType = FormatDataType.Papier_Autre
                End Select
                ' The detail form receives this form's window handle as its parent, along with the
                ' format currently selected in ComboBox3.
                oSourceImport = New FormatDetailForm
                oSourceImport.oHandleParent = Me.Handle
                Call oSourceImport.Open(oDataType, ComboBox3.SelectedValue)
                ' The format list is reloaded after Open returns, keeping the same selected value,
                ' so it reflects the detail form's state at that point.
                Call Me.LoadFormatCombo(.oSourceImportedData, ComboBox3.SelectedValue) 'Susceptible de passer en StatusComplete 
            End With
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Erreur B_BROWSE.Click", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Watches ComboBox3 and follows the same rule as the other tool handlers.
    ''' </summary>
    Private Sub OnFormatToolClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not SharedContext.IsRunning Then
            If ComboBox3.Enabled Then
                Call Me.SetActionButtonsEnabled(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Watches NumericUpDown2 and follows the same rule as the other tool handlers.
    ''' </summary>
    Private Sub OnColumnToolClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not SharedContext.IsRunning Then
            If NumericUpDown2.Enabled Then
                Call Me.SetActionButtonsEnabled(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Like OnResetToolClick, it calls SetSourceEditState(True) before marking the source as
    ''' modified, here when ComboBox5 changes.
    ''' </summary>
    Private Sub OnInsertToolClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not SharedContext.IsRunning Then
            If ComboBox5.Enabled Then
                Call Me.SetSourceEditState(True)
                Call Me.SetActionButtonsEnabled(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Watches TextBox5 and follows the same rule as the other tool handlers.
    ''' </summary>
    Private Sub OnEditToolClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not SharedContext.IsRunning Then
            If TextBox5.Enabled Then
                Call Me.SetActionButtonsEnabled(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Watches TextBox4 and follows the same rule as the other tool handlers.
    ''' </summary>
    Private Sub OnMaskToolClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not SharedContext.IsRunning Then
            If TextBox4.Enabled Then
                Call Me.SetActionButtonsEnabled(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Masks TextBox4. While UseSystemPasswordChar is True the system's own character is shown; the
    ''' "*" set in PasswordChar applies once that property is turned off.
    ''' </summary>
    Private Sub ApplyPasswordMask(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            TextBox4.PasswordChar = "*"c
            TextBox4.UseSystemPasswordChar = True
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Erreur B_pass.UseSystemPasswordCharChanged", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Watches TextBox7 and follows the same rule as the other tool handlers.
    ''' </summary>
    Private Sub OnCopyToolClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not SharedContext.IsRunning Then
            If TextBox7.Enabled Then
                Call Me.SetActionButtonsEnabled(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Watches TextBox8 and follows the same rule as the other tool handlers.
    ''' </summary>
    Private Sub OnPasteToolClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not SharedContext.IsRunning Then
            If TextBox8.Enabled Then
                Call Me.SetActionButtonsEnabled(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Watches TextBox3 and follows the same rule as the other tool handlers.
    ''' </summary>
    Private Sub OnClearToolClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not SharedContext.IsRunning Then
            If TextBox3.Enabled Then
                Call Me.SetActionButtonsEnabled(True)
            End If
        End If
    End Sub

#End Region 'Button Event

#Region "DataGridView Event"

    ''' <summary>
    ''' Appends a grid row only while a node is selected and not being edited, and selects the new
    ''' row.
    ''' </summary>
    Private Sub OnAddRowClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If BufferedTreeView1.SelectedNode IsNot Nothing AndAlso Not BufferedTreeView1.SelectedNode.IsEditing Then
                Dim row As New DataGridViewRow
                row.CreateCells(DataGridView1)
                ' The sort column gets RowCount before the add, which is the index the appended
                ' row takes; with three rows present, the new row gets 3.
                row.Cells(DataGridViewTextBoxColumn1.Index).Value = DataGridView1.RowCount
                DataGridView1.Rows.Add(row)
                ' Moves the current cell to the new last row so it is visible and ready for input.
                DataGridView1.CurrentCell = DataGridView1.Rows(DataGridView1.RowCount - 1).Cells(0)
                DataGridView1.Rows(DataGridView1.RowCount - 1).Selected = True
                Call Me.SetActionButtonsEnabled(True)
            End If
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Erreur B_JEADD.Click", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Row deletion is shared with the other triggers named in the summary of
    ''' RemoveSelectedGridRows.
    ''' </summary>
    Private Sub OnDeleteRowsClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Call Me.RemoveSelectedGridRows()
    End Sub

    ''' <summary>
    ''' DGV_RowsMoveUp reports whether anything moved; only then is the sort column renumbered and
    ''' the source marked as modified.
    ''' </summary>
    Private Sub OnRowMoveUpClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If BufferedTreeView1.SelectedNode IsNot Nothing AndAlso Not BufferedTreeView1.SelectedNode.IsEditing Then
                If DGV_RowsMoveUp(DataGridView1, False, BufferedTreeView1) Then
                    ' Renumbering from each row's position keeps the sort column equal to the row
                    ' order; for example, after rows 1 and 2 swap, the moved row gets 1 and the
                    ' other gets 2.
                    For Each oRow As DataGridViewRow In DataGridView1.Rows
                        oRow.Cells(DataGridViewTextBoxColumn1.Index).Value = oRow.Index
                    Next
                    Call Me.SetActionButtonsEnabled(True)
                End If
            End If
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Erreur B_JEUP.Click", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' This is the downward mirror of OnRowMoveUpClick: renumbering and the modified mark happen
    ''' only when DGV_RowsMoveDown reports a move.
    ''' </summary>
    Private Sub OnRowMoveDownClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If BufferedTreeView1.SelectedNode IsNot Nothing AndAlso Not BufferedTreeView1.SelectedNode.IsEditing Then
                If DGV_RowsMoveDown(DataGridView1, False, BufferedTreeView1) Then
                    For Each oRow As DataGridViewRow In DataGridView1.Rows
                        oRow.Cells(DataGridViewTextBoxColumn1.Index).Value = oRow.Index
                    Next
                    Call Me.SetActionButtonsEnabled(True)
                End If
            End If
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Erreur B_JEDOWN.Click", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Supprimer les lignes sélectionnées : il faut que cette sub soit lancée par un double clic ou par la coche d'un cell dans la colonne n°0 : delete
    ''' </summary>
    ''' <remarks>La suppresssion a lieu par ligne grâce à lindex; il ne peut donc pas y avoir de suppression par plage avec Ctrl+click</remarks>
    Private Sub RemoveSelectedGridRows()
        ' Works only while a node is selected and not being edited, so rows always belong to a
        ' settled source.
        Try
            If BufferedTreeView1.SelectedNode IsNot Nothing AndAlso Not BufferedTreeView1.SelectedNode.IsEditing Then
                Dim bDeleted As Boolean = False

                'Il y deux étapes, sinon ça bug
                For Each DGR As DataGridViewRow In DataGridView1.SelectedRows
                    ' Each selected row is removed by its current index.
                    DataGridView1.Rows.RemoveAt(DGR.Index)
                    bDeleted = True
                Next
                ' Renumbers only after a removal. For example, deleting row 1 of rows 0 to 4
                ' leaves four rows that are renumbered 0 to 3 by position.
                If bDeleted Then
                    'Réindexation de la colonne de tri
                    For Each oRow As DataGridViewRow In DataGridView1.Rows
                        oRow.Cells(DataGridViewTextBoxColumn1.Index).Value = oRow.Index
                    Next
                    Call Me.SetActionButtonsEnabled(True) 'permet aussi de lancer un update du dataGridView
                End If
            End If
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Erreur DGV_MaJ.Exit", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region 'DataGridView Event

#End Region 'Events

End Class
