' Manages the editor's tree of import sources: it rebuilds the tree from the database, saves one
' edited source back, and clears working tables when the form closes. ReloadSourceTree adds one
' root node per data category, then temporarily loads the source, parameter and element tables
' into the shared BddMod.oDataSetMain. It turns each source row into a Source stored in the Tag of
' a child node under its category, and removes those tables again. SaveSourceNode reads the editor
' controls and grids back into the Source held by a node's Tag, checks the required fields, and
' persists it through AddModify_Source. CleanupOnClosed drops any remaining working tables from
' the shared dataset.
Imports GesFineBdd
Imports GesFineIcon
Imports GesFineClass

Partial Public Class SourceEditorForm
    Inherits Form

    ''' <summary>
    ''' Handles the form's FormClosed event by removing every working table the editor may have
    ''' added to the shared dataset; any error is shown to the user rather than propagated to the
    ''' closing form.
    ''' </summary>
    Private Sub CleanupOnClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)

        Try
            'Déréférence les formulaires
            BddMod.CloseFormTopMost(sender, oHandleParent, False)
            ' Each removal is guarded by a presence check because DataTableCollection.Remove(name)
            ' throws when no table has that name, and any of these tables may be absent at close
            ' time.
            If BddMod.oDataSetMain IsNot Nothing Then
                If BddMod.oDataSetMain.Tables("source") IsNot Nothing Then
                    BddMod.oDataSetMain.Tables.Remove("source")
                End If
                If BddMod.oDataSetMain.Tables("s_property") IsNot Nothing Then
                    BddMod.oDataSetMain.Tables.Remove("s_property")
                End If
                If BddMod.oDataSetMain.Tables("s_reference") IsNot Nothing Then
                    BddMod.oDataSetMain.Tables.Remove("s_reference")
                End If
                If BddMod.oDataSetMain.Tables("s_dm_element") IsNot Nothing Then
                    BddMod.oDataSetMain.Tables.Remove("s_dm_element")
                End If
                If BddMod.oDataSetMain.Tables("s_parameter") IsNot Nothing Then
                    BddMod.oDataSetMain.Tables.Remove("s_parameter")
                End If
                If BddMod.oDataSetMain.Tables("s_link") IsNot Nothing Then
                    BddMod.oDataSetMain.Tables.Remove("s_link")
                End If
                If BddMod.oDataSetMain.Tables("d_format") IsNot Nothing Then
                    BddMod.oDataSetMain.Tables.Remove("d_format")
                End If
                If BddMod.oDataSetMain.Tables("s_filemane") IsNot Nothing Then
                    BddMod.oDataSetMain.Tables.Remove("s_filemane")
                End If
                If BddMod.oDataSetMain.Tables("s_qoption") IsNot Nothing Then
                    BddMod.oDataSetMain.Tables.Remove("s_qoption")
                End If
                If BddMod.oDataSetMain.Tables("s_sso") IsNot Nothing Then
                    BddMod.oDataSetMain.Tables.Remove("s_sso")
                End If
                If BddMod.oDataSetMain.Tables("sso") IsNot Nothing Then
                    BddMod.oDataSetMain.Tables.Remove("sso")
                End If
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the whole tree and, when iIdSource is positive and found, reselects that source's
    ''' node; zero or a negative id means no reselection.
    ''' </summary>
    Private Sub ReloadSourceTree(ByVal iIdSource As Integer)
        ' Left at its default of zero unless the loop meets the requested source, which is what
        ' the reselection test below relies on.
        Dim oImportedData As BddMod.SourceImportedData
        Try
            ' Layout and redraw are suspended during the bulk node insertion; both the success
            ' path and the catch block resume them so the tree is never left frozen.
            BufferedTreeView1.SuspendLayout()
            BufferedTreeView1.BeginUpdate()
            BufferedTreeView1.Nodes.Clear()

            ' Root keys are the category's integer value as a string, so a source can later find
            ' its parent with Nodes(CInt(category).ToString()); the order of these calls fixes the
            ' display order of the categories.
            BufferedTreeView1.Nodes.Add(CInt(BddMod.SourceImportedData.General).ToString(), BddMod.oRM.GetString("sourceimported_data_general"), CST_TVI_SOCIETY)
            BufferedTreeView1.Nodes.Add(CInt(BddMod.SourceImportedData.Edition).ToString(), BddMod.oRM.GetString("sourceimported_data_edition"), CST_TVI_SOCIETY)
            BufferedTreeView1.Nodes.Add(CInt(BddMod.SourceImportedData.Result).ToString(), BddMod.oRM.GetString("sourceimported_data_result"), CST_TVI_SOCIETY)
            BufferedTreeView1.Nodes.Add(CInt(BddMod.SourceImportedData.GuaranteeResult).ToString(), BddMod.oRM.GetString("sourceimported_data_guaranteeresult"), CST_TVI_SOCIETY_DESAC)
            BufferedTreeView1.Nodes.Add(CInt(BddMod.SourceImportedData.Quotation).ToString(), BddMod.oRM.GetString("sourceimported_data_quotation"), CST_TVI_ACTION)
            BufferedTreeView1.Nodes.Add(CInt(BddMod.SourceImportedData.Forecasting).ToString(), BddMod.oRM.GetString("sourceimported_data_forecasting"), CST_TVI_UNIVERS)
            BufferedTreeView1.Nodes.Add(CInt(BddMod.SourceImportedData.Dividend).ToString(), BddMod.oRM.GetString("sourceimported_data_dividend"), CST_TVI_ACTION_PRIVILEGE)
            BufferedTreeView1.Nodes.Add(CInt(BddMod.SourceImportedData.BalanceSheet).ToString(), BddMod.oRM.GetString("sourceimported_data_balancesheet"), CST_TVI_ACTION_DESAC)
            ' The same local is reused, its category changed just before each root node's Tag is
            ' set, so root Tags carry a Source with only the category filled in.
            Dim oSourceTmp As BddMod.Source
            With oSourceTmp
                .oSourceImportedData = BddMod.SourceImportedData.General
                BufferedTreeView1.Nodes(CInt(BddMod.SourceImportedData.General).ToString()).Tag = oSourceTmp
                .oSourceImportedData = BddMod.SourceImportedData.Edition
                BufferedTreeView1.Nodes(CInt(BddMod.SourceImportedData.Edition).ToString()).Tag = oSourceTmp
                .oSourceImportedData = BddMod.SourceImportedData.Result
                BufferedTreeView1.Nodes(CInt(BddMod.SourceImportedData.Result).ToString()).Tag = oSourceTmp
                .oSourceImportedData = BddMod.SourceImportedData.Quotation
                BufferedTreeView1.Nodes(CInt(BddMod.SourceImportedData.Quotation).ToString()).Tag = oSourceTmp
                .oSourceImportedData = BddMod.SourceImportedData.Forecasting
                BufferedTreeView1.Nodes(CInt(BddMod.SourceImportedData.Forecasting).ToString()).Tag = oSourceTmp
                .oSourceImportedData = BddMod.SourceImportedData.GuaranteeResult
                BufferedTreeView1.Nodes(CInt(BddMod.SourceImportedData.GuaranteeResult).ToString()).Tag = oSourceTmp
                .oSourceImportedData = BddMod.SourceImportedData.Dividend
                BufferedTreeView1.Nodes(CInt(BddMod.SourceImportedData.Dividend).ToString()).Tag = oSourceTmp
                .oSourceImportedData = BddMod.SourceImportedData.BalanceSheet
                BufferedTreeView1.Nodes(CInt(BddMod.SourceImportedData.BalanceSheet).ToString()).Tag = oSourceTmp
            End With

            'Charge les tables dans la data table si besoin
            Dim strFilter As String = String.Empty
            ' The three tables are placed in the shared dataset only for this rebuild and are
            ' removed once every Source has been built from them.
            BddMod.LoadTableBddInTableDts(BddMod.CST_DT_SOURCE, strFilter, BddMod.oConnection, BddMod.oDataSetMain, Nothing)
            BddMod.LoadTableBddInTableDts(BddMod.CST_DT_S_PARAMETER, strFilter, BddMod.oConnection, BddMod.oDataSetMain, Nothing)
            BddMod.LoadTableBddInTableDts(BddMod.CST_DT_S_DM_ELEMENT, strFilter, BddMod.oConnection, BddMod.oDataSetMain, Nothing)

            Dim strSource As DataRow
            Dim oEncryptData As New EncryptData(BddMod.Get_StringId(0, Integer.MaxValue), BddMod.Get_StringId(0, Integer.MaxValue))
            ' For each source row, the matching parameter and element rows are picked with
            ' DataTable.Select, using the filter prefix followed by the source id; for id 12 the
            ' filter is that prefix followed by "12".
            For Each strSource In BddMod.oDataSetMain.Tables(BddMod.CST_DT_SOURCE).Rows
                Dim oDaRoParameter() As DataRow = BddMod.oDataSetMain.Tables(BddMod.CST_DT_S_PARAMETER).Select(BddMod.CST_DT_FILTER_ID_SOURCE & CInt(strSource(BddMod.CST_DT_FIELD_ISOURCE)))
                Dim oDaRoElement() As DataRow = BddMod.oDataSetMain.Tables(BddMod.CST_DT_S_DM_ELEMENT).Select(BddMod.CST_DT_FILTER_ID_SOURCE & CInt(strSource(BddMod.CST_DT_FIELD_ISOURCE)))
                Dim oSource As BddMod.Source = BddMod.Get_SourceFromDataRow(strSource, oDaRoParameter, oDaRoElement)

                ' The child is keyed by the source id string under the root whose key is its
                ' category; if no root has that key, the lookup returns Nothing and the resulting
                ' NullReferenceException is caught and reported below.
                BufferedTreeView1.Nodes(CInt(oSource.oSourceImportedData).ToString()).Nodes.Add(oSource.iIdSource.ToString, oSource.stName, CST_TVI_CITY)
                BufferedTreeView1.Nodes(CInt(oSource.oSourceImportedData).ToString()).Nodes(oSource.iIdSource.ToString).Tag = oSource
                ' Remembers the category of the requested source so its parent root can be found
                ' for reselection.
                If oSource.iIdSource = iIdSource Then
                    oImportedData = oSource.oSourceImportedData
                End If
            Next

            ' The working tables are dropped once the tree holds the built Source values, leaving
            ' the shared dataset without them between reloads.
            BddMod.oDataSetMain.Tables.Remove(BddMod.CST_DT_S_PARAMETER)
            BddMod.oDataSetMain.Tables.Remove(BddMod.CST_DT_S_DM_ELEMENT)
            BddMod.oDataSetMain.Tables.Remove(BddMod.CST_DT_SOURCE)
            BufferedTreeView1.EndUpdate()

            ' Reselects only when a positive id was asked for and found; for example, iIdSource 7
            ' found under a category selects child "7" of that root, expands the root, scrolls to
            ' the node and focuses the tree. An id that is not found leaves oImportedData at zero
            ' and falls through to the else branch.
            If iIdSource > 0 AndAlso oImportedData > 0 Then
                BufferedTreeView1.SelectedNode = BufferedTreeView1.Nodes(CInt(oImportedData).ToString).Nodes(iIdSource.ToString)
                BufferedTreeView1.SelectedNode.Parent.Expand()
                BufferedTreeView1.SelectedNode.EnsureVisible()
                BufferedTreeView1.Select()
            Else
                ' Without a reselection, the first root node is chosen if nothing is selected, and
                ' ToolStripButton12 is disabled only in this branch.
                If BufferedTreeView1.SelectedNode Is Nothing Then
                    If BufferedTreeView1.Nodes.Count > 0 Then
                        BufferedTreeView1.SelectedNode = BufferedTreeView1.Nodes(0)
                    End If
                Else
                    BufferedTreeView1.SelectedNode.EnsureVisible()
                End If
                ToolStripButton12.Enabled = False
            End If
            BufferedTreeView1.ResumeLayout()
        Catch ex As Exception
            BufferedTreeView1.EndUpdate()
            BufferedTreeView1.ResumeLayout()
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the editor's controls and both grids into the Source held by the node's Tag,
    ''' validates it and saves it. It returns True when saved or when the node is Nothing, and False
    ''' on a validation failure or an exception.
    ''' </summary>
    Private Function SaveSourceNode(ByRef oNode As System.Windows.Forms.TreeNode) As Boolean
        Dim bVerify As Boolean
        Try
            If oNode IsNot Nothing Then

                ' The progress indicator started here is reset on every later exit, whether
                ' success, validation failure or exception.
                BddMod.TSEnter(SharedContext.MainForm, SharedContext.MainForm.StatusBar, BddMod.oRM.GetString("progress_update_source"), True)

                Dim oSource As BddMod.Source = CType(oNode.Tag, BddMod.Source)
                oSource.stName = oNode.Text
                oSource.oSourceReference = CInt(ComboBox4.SelectedValue)
                oSource.bCodeMultiple = CheckBox1.Checked
                oSource.stCodeSeparator = TextBox6.Text.Trim()
                oSource.iCodeNbMax = System.Convert.ToInt32(NumericUpDown1.Value)
                oSource.iEncoding = CInt(ComboBox7.SelectedValue)
                ' When no time zone is selected, -1 is stored; validation rejects a negative value
                ' only for Edition and Result sources that have a URL.
                If ComboBox6.SelectedValue Is Nothing Then
                    oSource.iTimeZoneInfo = -1
                Else
                    oSource.iTimeZoneInfo = CInt(ComboBox6.SelectedValue)
                End If
                oSource.stURL = TextBox1.Text.Trim()
                oSource.stParametersString = TextBox2.Text.Trim()
                oSource.oSourceMethod = CInt(ComboBox1.SelectedValue)
                oSource.oSourceContentType = CInt(ComboBox2.SelectedValue)
                oSource.iIdFormat = CInt(ComboBox3.SelectedValue)
                oSource.iDataNbMax = System.Convert.ToInt32(NumericUpDown2.Value)
                oSource.oSourceIdentification = CInt(ComboBox5.SelectedValue)
                oSource.stLogin = TextBox5.Text.Trim()
                oSource.stPassword = TextBox4.Text.Trim()
                oSource.stIdentificationURL = TextBox7.Text.Trim()
                oSource.stIdentificationParameters = TextBox8.Text.Trim()
                oSource.stCookiesString = TextBox3.Text.Trim()
                ' The parameter grid becomes an array with one entry per row; with no rows, the
                ' list is set to Nothing rather than to an empty array.
                If DataGridView1.RowCount > 0 Then
                    Dim iInc As Integer
                    Dim mySourceParameter(0 To DataGridView1.RowCount - 1) As BddMod.SourceParameter
                    iInc = 0
                    For Each oGridViewLigne As DataGridViewRow In DataGridView1.Rows
                        Dim oParam As BddMod.SourceParameter
                        ' A row whose id cell is empty gets id 0.
                        If oGridViewLigne.Cells(DataGridViewTextBoxColumn2.Index).Value IsNot Nothing Then
                            oParam.iIdParameter = CInt(oGridViewLigne.Cells(DataGridViewTextBoxColumn2.Index).Value)
                        Else
                            oParam.iIdParameter = 0
                        End If
                        oParam.iIdSource = oSource.iIdSource
                        ' Parameter indexes are zero-based, following row order, so the first row
                        ' gets index 0.
                        oParam.iIndex = iInc
                        If Not oGridViewLigne.Cells(DataGridViewComboBoxColumn1.Index).Value Is Nothing Then
                            oParam.oParameter = CInt(oGridViewLigne.Cells(DataGridViewComboBoxColumn1.Index).Value)
                        Else
                            ' An empty parameter-type cell falls back to the None value instead of
                            ' failing the conversion.
                            oParam.oParameter = BddMod.SourceParameterType.None
                        End If
                        mySourceParameter(iInc) = oParam
                        iInc += 1
                    Next
                    oSource.strListOfParameters = mySourceParameter
                Else
                    oSource.strListOfParameters = Nothing
                End If

                ' The element grid is converted the same way as the parameter grid, with Nothing
                ' stored when it has no rows.
                If DataGridView2.RowCount > 0 Then
                    Dim iInc As Integer
                    Dim mySource(0 To DataGridView2.RowCount - 1) As BddMod.SourceElement
                    iInc = 0
                    For Each oGridViewLigne As DataGridViewRow In DataGridView2.Rows
                        Dim oElement As BddMod.SourceElement
                        If oGridViewLigne.Cells(DataGridViewTextBoxColumn6.Index).Value IsNot Nothing Then
                            oElement.iIdElement = CInt(oGridViewLigne.Cells(DataGridViewTextBoxColumn6.Index).Value)
                        Else
                            oElement.iIdElement = 0
                        End If
                        oElement.iIdSource = oSource.iIdSource
                        ' Element indexes are one-based, unlike parameter indexes: the first row
                        ' gets 1 and the third gets 3.
                        oElement.iIndex = iInc + 1
                        ' Each empty combo or text cell falls back to None or String.Empty, so a
                        ' partly filled row still converts.
                        If Not oGridViewLigne.Cells(DataGridViewComboBoxColumn2.Index).Value Is Nothing Then
                            oElement.oElementNavigation = CInt(oGridViewLigne.Cells(DataGridViewComboBoxColumn2.Index).Value)
                        Else
                            oElement.oElementNavigation = BddMod.SourceElementNavigation.None
                        End If
                        If Not oGridViewLigne.Cells(DataGridViewComboBoxColumn3.Index).Value Is Nothing Then
                            oElement.oElementMethode = CInt(oGridViewLigne.Cells(DataGridViewComboBoxColumn3.Index).Value)
                        Else
                            oElement.oElementMethode = BddMod.SourceElementMethode.None
                        End If
                        If Not oGridViewLigne.Cells(DataGridViewTextBoxColumn5.Index).Value Is Nothing Then
                            oElement.stValue = oGridViewLigne.Cells(DataGridViewTextBoxColumn5.Index).Value.ToString.Trim
                        Else
                            oElement.stValue = String.Empty
                        End If
                        If Not oGridViewLigne.Cells(DataGridViewComboBoxColumn4.Index).Value Is Nothing Then
                            oElement.oElementStructure = CInt(oGridViewLigne.Cells(DataGridViewComboBoxColumn4.Index).Value)
                        Else
                            oElement.oElementStructure = BddMod.FormatColumn.None
                        End If
                        mySource(iInc) = oElement
                        iInc += 1
                    Next
                    oSource.strListOfElements = mySource
                Else
                    oSource.strListOfElements = Nothing
                End If

                'Verifie que la source est correctement renseignée
                bVerify = True
                ' A source must always have a non-blank name and a positive category, reference
                ' and encoding. Only when the URL is non-blank must method, format, content type
                ' and identification also be positive, plus a non-negative time zone for Edition
                ' and Result. For example, a named source with no URL passes even with method 0.
                If oSource.stName.Trim() = String.Empty OrElse oSource.oSourceImportedData <= 0 _
                    OrElse oSource.oSourceReference <= 0 OrElse oSource.iEncoding <= 0 _
                    OrElse (oSource.stURL.Trim() <> String.Empty AndAlso (oSource.oSourceMethod <= 0 OrElse oSource.iIdFormat <= 0 OrElse oSource.oSourceContentType <= 0 OrElse oSource.oSourceIdentification <= 0 OrElse ((oSource.oSourceImportedData = BddMod.SourceImportedData.Edition OrElse oSource.oSourceImportedData = BddMod.SourceImportedData.Result) AndAlso oSource.iTimeZoneInfo < 0))) Then
                    bVerify = False
                    BddMod.oMsg.ShowDialog(BddMod.oRM.GetString("error_field_empty"), BddMod.oRM.GetString("msg_importation_title"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
                If bVerify Then
                    ' The Tag is reassigned after saving so the node keeps the Source just built
                    ' from the controls, and the action buttons are disabled.
                    BddMod.AddModify_Source(oSource)
                    oNode.Tag = oSource
                    SetActionButtonsEnabled(False)
                    BddMod.TSReset(SharedContext.MainForm, SharedContext.MainForm.StatusBar, True)
                    Return True
                Else
                    BddMod.TSReset(SharedContext.MainForm, SharedContext.MainForm.StatusBar, True)
                    Return False
                End If
            Else
                ' A Nothing node has nothing to save and counts as success; no progress indicator
                ' was started on this path.
                SetActionButtonsEnabled(False)
                Return True
            End If
        Catch ex As Exception
            ' An exception reports failure, so callers treat the source as not saved. The progress
            ' indicator is reset on this path as well.
            BddMod.TSReset(SharedContext.MainForm, SharedContext.MainForm.StatusBar, True)
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace)
            Return False
        End Try
    End Function

End Class
