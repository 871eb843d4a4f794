' Edits the two grids of the source editor form and moves a Source between the database and an XML
' file. Clicks on combo-box cells open the editor and drop the list at once. The row add, delete
' and move handlers change DataGridView2, then rewrite the position column so each row holds its
' index plus one, and enable the action buttons through SetActionButtonsEnabled. ImportSource
' reads a Source from a chosen file, saves its import format and the source after asking about
' name clashes, and reloads the tree; ExportSource writes the Source held in the selected tree
' node's Tag. Most handlers catch exceptions and show the message with its stack trace in a
' dialog.
Option Explicit On
Option Strict On
Option Compare Binary

Imports GesFineBdd.BddMod
Imports GesFineClass
Imports GesFineIcon

Partial Public Class SourceEditorForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A header click has RowIndex -1 and is ignored. BeginEdit puts the cell into edit mode so
    ''' EditingControl exists, and setting DroppedDown opens the list without a second click. If the
    ''' editing control is not a ComboBox, DirectCast throws and the catch shows the error.
    ''' </summary>
    Private Sub OnNavigationCellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            If e.RowIndex >= 0 AndAlso e.ColumnIndex = DataGridViewComboBoxColumn1.Index Then
                DataGridView1.BeginEdit(False)
                Dim oComboBox As ComboBox = DirectCast(DataGridView1.EditingControl, ComboBox)
                If oComboBox IsNot Nothing Then
                    oComboBox.DroppedDown = True
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' The action buttons are enabled only for the first combo column of DataGridView1, and only
    ''' while SharedContext.IsRunning is false.
    ''' </summary>
    Private Sub OnCellEditRequested(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            If Not SharedContext.IsRunning AndAlso e.ColumnIndex = DataGridViewComboBoxColumn1.Index Then
                Call SetActionButtonsEnabled(True)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Cancelling the grid's own delete stops DataGridView from removing the row itself, and
    ''' RemoveSelectedGridRows does the removal instead.
    ''' </summary>
    Private Sub OnUserDeletingRowRefresh(sender As System.Object, e As System.Windows.Forms.DataGridViewRowCancelEventArgs)
        e.Cancel = True
        Call RemoveSelectedGridRows()
    End Sub

    ''' <summary>
    ''' Runs only when a tree node is selected and is not being renamed. The new row's position is
    ''' the row count before the add plus one, so with 3 rows it gets 4, which equals its index 3
    ''' plus one.
    ''' </summary>
    Private Sub AddRow(sender As System.Object, e As System.EventArgs)
        Try
            If BufferedTreeView1.SelectedNode IsNot Nothing AndAlso Not BufferedTreeView1.SelectedNode.IsEditing Then
                Dim oRow As New DataGridViewRow
                ' CreateCells gives the row a cell for each column of DataGridView2, so the
                ' position cell can be set by column index before the row is added.
                oRow.CreateCells(DataGridView2)
                oRow.Cells(DataGridViewTextBoxColumn4.Index).Value = DataGridView2.RowCount + 1
                DataGridView2.Rows.Add(oRow)
                ' Making the new row's first cell current and selecting the row puts the focus on
                ' the new row so the user can fill it in.
                DataGridView2.CurrentCell = DataGridView2.Rows(DataGridView2.RowCount - 1).Cells(0)
                DataGridView2.Rows(DataGridView2.RowCount - 1).Selected = True
                Call SetActionButtonsEnabled(True)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Event wrapper for the menu or button. It passes the work to the overload without parameters.
    ''' </summary>
    Private Sub DeleteSelectedRows(sender As System.Object, e As System.EventArgs)
        Call DeleteSelectedRows()
    End Sub

    Private Sub MoveRowUp(sender As System.Object, e As System.EventArgs)
        Dim oRow As DataGridViewRow

        Try
            ' DGV_RowsMoveUp does the move, and its result decides whether to renumber. After two
            ' rows swap places, every row's position is rewritten from its new index, so the rows
            ' still read 1, 2, 3 from top to bottom.
            If BufferedTreeView1.SelectedNode IsNot Nothing AndAlso Not BufferedTreeView1.SelectedNode.IsEditing AndAlso DGV_RowsMoveUp(DataGridView2, False, BufferedTreeView1) Then
                For Each oRow In DataGridView2.Rows
                    oRow.Cells(DataGridViewTextBoxColumn4.Index).Value = oRow.Index + 1
                Next
                Call SetActionButtonsEnabled(True)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub MoveRowDown(sender As System.Object, e As System.EventArgs)
        Dim oRow As DataGridViewRow

        Try
            ' Mirrors MoveRowUp with DGV_RowsMoveDown. Nothing is renumbered and the buttons stay
            ' unchanged when the move reports False.
            If BufferedTreeView1.SelectedNode IsNot Nothing AndAlso Not BufferedTreeView1.SelectedNode.IsEditing AndAlso DGV_RowsMoveDown(DataGridView2, False, BufferedTreeView1) Then
                For Each oRow In DataGridView2.Rows
                    oRow.Cells(DataGridViewTextBoxColumn4.Index).Value = oRow.Index + 1
                Next
                Call SetActionButtonsEnabled(True)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected rows of DataGridView2, using each row's current Index at the moment it
    ''' is removed. bRemoved stays False when nothing is selected, so no renumbering takes place and
    ''' the action buttons are not enabled.
    ''' </summary>
    Private Sub DeleteSelectedRows()
        Dim bRemoved As Boolean
        Dim oEnumerator As IEnumerator
        Dim oRow As DataGridViewRow
        Dim oRowNumber As DataGridViewRow

        Try
            If BufferedTreeView1.SelectedNode IsNot Nothing AndAlso Not BufferedTreeView1.SelectedNode.IsEditing Then
                oEnumerator = DataGridView2.SelectedRows.GetEnumerator()
                bRemoved = False
                While oEnumerator.MoveNext()
                    oRow = DirectCast(oEnumerator.Current, DataGridViewRow)
                    DataGridView2.Rows.RemoveAt(oRow.Index)
                    bRemoved = True
                End While
                If bRemoved Then
                    ' After row 2 of 4 is deleted, the remaining rows are renumbered 1, 2, 3, so
                    ' there are no gaps in the position column.
                    For Each oRowNumber In DataGridView2.Rows
                        oRowNumber.Cells(DataGridViewTextBoxColumn4.Index).Value = oRowNumber.Index + 1
                    Next
                    Call SetActionButtonsEnabled(True)
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Gives the three combo columns of DataGridView2 the same single-click drop-down as
    ''' OnNavigationCellClick.
    ''' </summary>
    Private Sub OnComboCellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            If e.RowIndex >= 0 Then
                If e.ColumnIndex = DataGridViewComboBoxColumn2.Index OrElse e.ColumnIndex = DataGridViewComboBoxColumn3.Index OrElse e.ColumnIndex = DataGridViewComboBoxColumn4.Index Then
                    DataGridView2.BeginEdit(False)
                    Dim oComboBox As ComboBox = DirectCast(DataGridView2.EditingControl, ComboBox)
                    If oComboBox IsNot Nothing Then
                        oComboBox.DroppedDown = True
                    End If
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only while SharedContext.IsRunning is false. A click in any of the four listed columns
    ''' enables the action buttons. Only the two combo columns for navigation and method reconfigure
    ''' the row. BufferedTreeView1.SelectedNode must be set and its Tag must be a Source, or the
    ''' exception goes to the catch.
    ''' </summary>
    Private Sub OnSourceCellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            If Not SharedContext.IsRunning AndAlso e.RowIndex >= 0 Then
                If e.ColumnIndex = DataGridViewComboBoxColumn2.Index OrElse e.ColumnIndex = DataGridViewComboBoxColumn3.Index OrElse e.ColumnIndex = DataGridViewTextBoxColumn5.Index OrElse e.ColumnIndex = DataGridViewComboBoxColumn4.Index Then
                    If e.ColumnIndex = DataGridViewComboBoxColumn2.Index Then
                        Call ConfigureElementRow(CType(BufferedTreeView1.SelectedNode.Tag, Source).oSourceImportedData, CType(DataGridView2.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, SourceElementNavigation), CType(DataGridView2.Rows(e.RowIndex).Cells(DataGridViewComboBoxColumn3.Index).Value, SourceElementMethode), e.RowIndex)
                    ElseIf e.ColumnIndex = DataGridViewComboBoxColumn3.Index Then
                        Call ConfigureElementRow(CType(BufferedTreeView1.SelectedNode.Tag, Source).oSourceImportedData, CType(DataGridView2.Rows(e.RowIndex).Cells(DataGridViewComboBoxColumn2.Index).Value, SourceElementNavigation), CType(DataGridView2.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, SourceElementMethode), e.RowIndex)
                    End If
                    Call SetActionButtonsEnabled(True)
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike OnUserDeletingRowRefresh, this handler routes the removal through DeleteSelectedRows.
    ''' That method deletes only when a tree node is selected and not being renamed, and it
    ''' renumbers the positions afterwards.
    ''' </summary>
    Private Sub OnUserDeletingRowRemove(sender As System.Object, e As System.Windows.Forms.DataGridViewRowCancelEventArgs)
        e.Cancel = True
        Call DeleteSelectedRows()
    End Sub

    Private Sub ImportSource(sender As System.Object, e As System.EventArgs)
        Dim oSourceRead As Source = Nothing
        Dim oSourceXmlSerializer As System.Xml.Serialization.XmlSerializer
        Dim oSourceStreamReader As System.IO.StreamReader
        Dim oXmlReaderSettings As System.Xml.XmlReaderSettings
        Dim bModify As Boolean
        Dim oSource As Source
        Dim bCreate As Boolean
        Dim iIdFormatImport As Integer
        Dim oEncryptdata As EncryptData

        Try
            With oOpenFileDialog
                .Title = oRM.GetString("k_Sd_SourceImportTitle")

                ' The dialog starts in the folder of the last import path that AppState reports.
                ' When that path is empty, the dialog keeps whatever InitialDirectory it already
                ' had.
                If AppState.GetLastDirOpenForImportXml() <> String.Empty Then
                    .InitialDirectory = System.IO.Path.GetDirectoryName(AppState.GetLastDirOpenForImportXml())
                End If

                .Filter = oRM.GetString("k_FileFilterXml")
                .FileName = String.Empty
                .Multiselect = False
                .CheckFileExists = True
                .CheckPathExists = True
                .ValidateNames = True
                .AddExtension = True
            End With
            If oOpenFileDialog.ShowDialog() = DialogResult.OK Then
                ' Processes pending window messages, such as repainting the area the dialog
                ' covered, before the import work starts.
                Application.DoEvents()
                ' Stored on the dialog for its next opening. A non-empty AppState path set above
                ' takes precedence over it.
                oOpenFileDialog.InitialDirectory = System.IO.Path.GetDirectoryName(oOpenFileDialog.FileName)
                oSourceStreamReader = Nothing
                oSourceXmlSerializer = Nothing
                Try
                    'XML Stream read
                    oSourceXmlSerializer = New System.Xml.Serialization.XmlSerializer(GetType(Source))
                    oSourceStreamReader = New System.IO.StreamReader(oOpenFileDialog.FileName)
                    oXmlReaderSettings = New System.Xml.XmlReaderSettings()
                    ' With DTDs prohibited, a file that contains a DOCTYPE makes reading throw,
                    ' and the inner catch shows the error. The null resolver stops any external
                    ' resource from being fetched.
                    oXmlReaderSettings.DtdProcessing = System.Xml.DtdProcessing.Prohibit
                    oXmlReaderSettings.XmlResolver = Nothing
                    oSourceRead = CType(oSourceXmlSerializer.Deserialize(System.Xml.XmlReader.Create(oSourceStreamReader, oXmlReaderSettings)), Source)

                    'ImportFormat ?
                    If oSourceRead.strFormatImport.stName <> String.Empty Then
                        ' A format with the same kind and name returns an id greater than 0. The
                        ' source then links to that id whatever the user answers. Answering Yes
                        ' saves the file's format over it, and answering No leaves the stored
                        ' format as it is. With no match, bModify is True and the format is added
                        ' as new.
                        iIdFormatImport = Get_FormatIdFromName(oSourceRead.strFormatImport.oKind, oSourceRead.strFormatImport.stName)
                        bModify = False
                        If iIdFormatImport > 0 Then
                            oSourceRead.iIdFormat = iIdFormatImport
                            If oMsg.ShowDialog(oRM.GetString("k_Sd_SourceImportImportFormatAlreadyExist") & Environment.NewLine & Environment.NewLine & oRM.GetString("k_msgBoxContinue"), oRM.GetString(StringDecoder.DecodeString(-1934155751)), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                Application.DoEvents()
                                bModify = True
                                ' Giving strFormatImport the existing id before
                                ' AddModify_FormatImport points the save at the existing format
                                ' record.
                                oSourceRead.strFormatImport.iIdFormat = iIdFormatImport
                            End If
                        Else
                            bModify = True
                        End If
                        If bModify Then
                            Call AddModify_FormatImport(oSourceRead.strFormatImport, True)
                            ' After the save, the format id is read back from strFormatImport, so
                            ' a newly added format's id reaches the source.
                            oSourceRead.iIdFormat = oSourceRead.strFormatImport.iIdFormat
                        End If
                    End If

                    'Source ?
                    oSource = Get_SourceIdFromName(oSourceRead.oSourceImportedData, oSourceRead.stName)
                    bCreate = False
                    If oSource.iIdSource > 0 Then
                        If oMsg.ShowDialog(oRM.GetString("k_Sd_SourceImportAlreadyExist") & Environment.NewLine & Environment.NewLine & oRM.GetString("k_msgBoxContinue"), oRM.GetString(StringDecoder.DecodeString(-1934155751)), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            Application.DoEvents()
                            bCreate = True
                            'Get the Source Login and Password
                            oSourceRead.iIdSource = oSource.iIdSource
                            oSourceRead.stLogin = oSource.stLogin
                            If oSource.stPassword <> String.Empty Then
                                oEncryptdata = New EncryptData(Get_StringId(0, Int32.MaxValue), Get_StringId(0, Int32.MaxValue))
                                oSourceRead.stPassword = oEncryptdata.DecryptData(oSource.stPassword)
                            End If
                            oSourceRead.stCookiesString = oSource.stCookiesString
                        End If
                    Else
                        bCreate = True
                    End If

                    If bCreate Then
                        ' strFormatImport is cleared before the source is saved, so the source
                        ' keeps only its iIdFormat link. If the user answers No to the source
                        ' clash, nothing is saved for the source, although the format may already
                        ' have been saved above.
                        oSourceRead.strFormatImport = Nothing
                        Call AddModify_Source(oSourceRead)
                        ' The tree is rebuilt with the id of the saved source, so that source can
                        ' be selected again after the reload.
                        Call ReloadSourceTree(oSourceRead.iIdSource)
                    End If

                Catch ex As Exception
                    oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, oRM.GetString(StringDecoder.DecodeString(-1934155751)), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Finally
                    ' The Finally block closes the reader whether deserialization succeeded or
                    ' failed.
                    If oSourceStreamReader IsNot Nothing Then
                        oSourceStreamReader.Close()
                    End If
                End Try
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub ExportSource(sender As System.Object, e As System.EventArgs)
        Dim oSourceExport As Source
        Dim bSave As Boolean
        Dim oSourceXmlSerializer As System.Xml.Serialization.XmlSerializer
        Dim oSourceStreamWriter As System.IO.StreamWriter

        Try
            ' Exports the Source stored in the selected node's Tag, and only when that node is not
            ' being renamed.
            If BufferedTreeView1.SelectedNode IsNot Nothing AndAlso Not BufferedTreeView1.SelectedNode.IsEditing Then
                oSourceExport = CType(BufferedTreeView1.SelectedNode.Tag, Source)

                With oSaveFileDialog
                    .Title = oRM.GetString("k_Sd_SourceExportTitle")
                    ' The folder is taken from the SdSourceXml key only while InitialDirectory is
                    ' empty. Later exports start in the folder of the previous save, which is set
                    ' after a successful dialog.
                    If .InitialDirectory = String.Empty Then
                        .InitialDirectory = GetXml_KeyString(XmlDocReference, "SdSourceXml", String.Empty)
                    End If
                    .Filter = oRM.GetString("k_FileFilterXml")
                    .FileName = "GesFine_Source_" & oSourceExport.stName & ".xml"
                    ' The dialog's own overwrite prompt is turned off because the code below asks
                    ' instead, with OK/Cancel and Cancel as the default.
                    .OverwritePrompt = False
                    .CheckFileExists = False
                    .CheckPathExists = True
                    .ValidateNames = True
                    .AddExtension = True
                End With
                If oSaveFileDialog.ShowDialog() = DialogResult.OK Then
                    Application.DoEvents()
                    oSaveFileDialog.InitialDirectory = System.IO.Directory.GetParent(oSaveFileDialog.FileName).ToString
                    bSave = False
                    ' An existing file is replaced only after the user confirms. A new file is
                    ' written without asking.
                    If oFileFolder.FileExists(oSaveFileDialog.FileName) Then
                        If oMsg.ShowDialog(oRM.GetString("k_Sd_SourceExportFileAlreadyExist"), oRM.GetString(StringDecoder.DecodeString(-1934155751)), MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.OK Then
                            Cursor.Current = Cursors.WaitCursor
                            Application.DoEvents()
                            bSave = True
                        End If
                    Else
                        bSave = True
                    End If
                    If bSave Then
                        oSourceXmlSerializer = Nothing
                        oSourceStreamWriter = Nothing
                        Try
                            ' The full import format is loaded only when the source has an
                            ' iIdFormat greater than 0. The file then carries the format that
                            ' ImportSource matches by kind and name.
                            If oSourceExport.iIdFormat > 0 Then
                                oSourceExport.strFormatImport = Get_FormatImportFromId(oConnection, oDataSetMain, oSourceExport.iIdFormat, True, True, StringDecoder.DecodeString(-1934111954), True)
                            End If

                            'XML
                            oSourceXmlSerializer = New System.Xml.Serialization.XmlSerializer(GetType(Source))
                            ' StreamWriter created from a path replaces an existing file rather
                            ' than appending to it.
                            oSourceStreamWriter = New System.IO.StreamWriter(oSaveFileDialog.FileName)
                            oSourceXmlSerializer.Serialize(oSourceStreamWriter, oSourceExport)

                        Catch ex As Exception
                            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, oRM.GetString(StringDecoder.DecodeString(-1934155751)), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Finally
                            ' Closing the writer in Finally flushes the buffered data and releases
                            ' the file, even when serialization throws.
                            If oSourceStreamWriter IsNot Nothing Then
                                oSourceStreamWriter.Close()
                            End If
                        End Try
                    End If
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringDecoder.DecodeString(-1934141124), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

End Class
