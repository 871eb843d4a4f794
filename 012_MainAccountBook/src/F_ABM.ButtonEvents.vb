' Handles the account book form's button clicks: it deletes all rows of one holder, copies
' third-party names to the clipboard, configures which columns are visible, prints and previews
' the grids, and marks deferred operations as executed. Most handlers work through plugins. The
' multi-account plugin is reached with Get_Plugin, and the others are called by file mask and
' namespace with Run_SubStaticFromPlugin or Run_FunctionStaticFromPlugin. Handlers that write to
' the database keep the same order: execute the SQL on oConnection, reload with
' RefreshData(RefreshType.All), then call Update_PluginDone for the account book plugin. Each
' handler wrapped in Try shows any exception's message and stack trace in oMsg, titled with the
' plugin file mask, instead of letting it propagate.
Imports System.IO
Imports GesFineBdd.BddMod
Imports GesFineClass
Imports PluginUIInterface


Partial Public Class F_ABM
    Inherits System.Windows.Forms.Form

#Region "Events"

    ''' <summary>
    ''' Flags every row of one account holder as deleted after a Yes/No confirmation. A holder
    ''' counts as selected only when the multi-account plugin reports exactly one checked item; zero
    ''' or several checked items leave oAccountHolderSelected as Nothing. The whole handler runs
    ''' only while EnableMultiAccount is False.
    ''' </summary>
    Private Sub Button_DelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If AccountBookSetting.EnableMultiAccount = False Then
                Dim oAccountHolderSelected As AccountHolder = Nothing
                Dim oPluginMultiAccount As PluginUIInterface.IPlugin = Get_Plugin(sFileMask_PluginMultiAccount, True)

                Dim stMessage As String = Nothing
                ' ReturnCheckedItem returns an object that is cast to an AccountHolder array, so
                ' the plugin must return that array type or Nothing for the cast to succeed.
                Dim oAccountHolderChecked() As AccountHolder = CType(oPluginMultiAccount.ReturnCheckedItem(stMessage), AccountHolder())
                If oAccountHolderChecked IsNot Nothing Then
                    If oAccountHolderChecked.Length = 1 Then
                        oAccountHolderSelected = oAccountHolderChecked(0)
                    End If
                End If

                ' Only ids above zero pass this test, so a holder with id 0 or below skips both
                ' the confirmation and the update.
                If oAccountHolderSelected.iIdAccount > 0 Then
                    ' The holder's decrypted name, upper-cased, fills the placeholder of the
                    ' localized question. Button2 makes No the default, so pressing Enter does not
                    ' delete anything.
                    If oMsg.ShowDialog(String.Format(oRM.GetString("IDS__132"), oAccountHolderSelected.stNameDecrypted.ToUpper), oRM.GetString("AC_Application"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        ' Processes pending window messages, such as the repaint after the dialog
                        ' closes, before the blocking database call.
                        Application.DoEvents()

                        ' Every row of the selected holder gets the SQL form of True written into
                        ' the delete-row field; other holders' rows are not touched.
                        Dim stQuery As String = "UPDATE '" + stTable_AccountBook + "' SET " + stField_DeleteRow + "=" + Get_BoolToSQL(True) + " WHERE " + stField_Account + "=" + CStr(oAccountHolderSelected.iIdAccount) + ";"
                        stMessage = String.Empty
                        ' No parameter collection is passed because the holder id is inserted into
                        ' the query text as an integer. stMessage is reset first so it holds only
                        ' this call's output.
                        ExecuteSQLNonQuery(stQuery, oConnection, True, True, True, Nothing, stMessage)

                        ' The data is reloaded before Update_PluginDone is called. The
                        ' deferred-operation handler below uses the same order after its update.
                        RefreshData(RefreshType.All)

                        Update_PluginDone(sFileMask_PluginAB)
                    End If
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, sFileMask_PluginAB, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Button_Clean_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Application.DoEvents()
        ' DoEvents lets the click finish repainting before Clean_Display runs.
        Clean_Display()
    End Sub


    Private Sub Button_Refresh_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Application.DoEvents()
        ' Passes the form's window handle to the RefreshData overload that takes a handle, not the
        ' RefreshType overload used after database updates.
        Me.RefreshData(Me.Handle)
    End Sub


    ''' <summary>
    ''' Builds a comma-separated list of the distinct names of accounts referenced by recipient rows
    ''' and then by owner rows. It copies the list to the clipboard and reports how many names were
    ''' copied.
    ''' </summary>
    Private Sub Button_CopyTiers_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim alValues As New ArrayList
            Dim stResult As String = String.Empty
            Dim iCount As Integer = 0

            ' A recipient row is skipped when its account field is null, when no account has that
            ' key, or when the account's name is null. Rows.Find requires the account table to
            ' have a primary key.
            For Each oRowParent As DataRow In oDataSetMain.Tables.Item(stTable_Recipient).Rows
                If oRowParent(stField_Account) IsNot DBNull.Value Then
                    Dim oRowChild As DataRow = oDataSetMain.Tables.Item(stTable_Account).Rows.Find(CInt(oRowParent(stField_Account)))
                    If oRowChild IsNot Nothing Then
                        If oRowChild(stField_Name) IsNot DBNull.Value Then
                            ' The EncryptData instance is built from strings derived from id 0 and
                            ' from the account's own id, so each name is decrypted with values
                            ' tied to that account.
                            Dim oEncryptData As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(CInt(oRowChild(stField_Id)), Integer.MaxValue))
                            Dim stValue As String = oEncryptData.DecryptData(oRowChild(stField_Name).ToString).ToLower

                            ' Names are lower-cased before this check, so "Bank" and "bank" are
                            ' kept only once. ArrayList.Contains compares strings by value.
                            If alValues.Contains(stValue) = False Then
                                alValues.Add(stValue)
                            End If
                        End If
                    End If
                End If
            Next

            ' Same loop over the owner table. A name already collected from recipients is not
            ' added a second time.
            For Each oRowParent As DataRow In oDataSetMain.Tables.Item(stTable_Owner).Rows
                If oRowParent(stField_Account) IsNot DBNull.Value Then
                    Dim oRowChild As DataRow = oDataSetMain.Tables.Item(stTable_Account).Rows.Find(CInt(oRowParent(stField_Account)))
                    If oRowChild IsNot Nothing Then
                        If oRowChild(stField_Name) IsNot DBNull.Value Then
                            Dim oEncryptData As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(CInt(oRowChild(stField_Id)), Integer.MaxValue))
                            Dim stValue As String = oEncryptData.DecryptData(oRowChild(stField_Name).ToString).ToLower

                            If alValues.Contains(stValue) = False Then
                                alValues.Add(stValue)
                            End If
                        End If
                    End If
                End If
            Next

            ' The first item gets no separator. For example, ["a","b","c"] gives "a, b, c" and
            ' iCount 3, so iCount always ends equal to alValues.Count.
            For it As Integer = 0 To alValues.Count - 1
                If stResult = String.Empty Then
                    stResult = alValues(it).ToString
                Else
                    stResult += ", " + alValues(it).ToString
                End If

                iCount += 1
            Next

            Clipboard.SetDataObject(stResult)
            oMsg.ShowDialog(String.Format(oRM.GetString("IDS__133"), iCount), oRM.GetString("AC_Application"), MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, sFileMask_PluginAB, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


    ''' <summary>
    ''' Opens the plugin's column display dialog with two boards, keyed 0 and 1 in slSeverity. The
    ''' first board covers the synthesis and detail grids under one setting key; the second covers
    ''' the result synthesis grid.
    ''' </summary>
    Private Sub Button_ColumnDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim slSeverity As New SortedList
            Dim lcParameters As New ListColumns

            lcParameters.stPluginName = sFileMask_PluginAB
            lcParameters.stBoardName = oRM.GetString("IDS__134")
            lcParameters.oColumns = New DataGridViewColumnCollection() {DataGridView_synthesis.Columns, DataGridView_detail.Columns}
            lcParameters.stKeyRegistry = ColumnDefault.ColumnSetting_AccountBook
            ' The saved setting for this board is read from the XML reference document before the
            ' dialog opens.
            lcParameters.stColumnSetting = GetXml_KeyString(XmlDocReference, ColumnDefault.ColumnSetting_AccountBook, sFileMask_PluginAB)
            ' Columns from Column_Spent's index onward are passed as always invisible. The second
            ' board passes -1 instead.
            lcParameters.iColumnBeginIndexAlwaysInvisible = Column_Spent.Index
            slSeverity.Add(0, lcParameters)

            lcParameters.stBoardName = oRM.GetString("IDS__204")
            lcParameters.oColumns = New DataGridViewColumnCollection() {DataGridView_ResultSynthesis.Columns}
            lcParameters.stKeyRegistry = ColumnDefault.ColumnSetting_AccountBookSynthesis
            lcParameters.stColumnSetting = GetXml_KeyString(XmlDocReference, ColumnDefault.ColumnSetting_AccountBookSynthesis, sFileMask_PluginAB)
            lcParameters.iColumnBeginIndexAlwaysInvisible = -1
            slSeverity.Add(1, lcParameters)

            ' Calls SetColumnDisplay in the DGBV plugin file in the application folder, inside the
            ' stNameSpace_PluginCD namespace, passing the form handle, both boards and 0.
            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, sFileMask_PluginDGBV), stNameSpace_PluginCD, "SetColumnDisplay", New Object() {Handle, slSeverity, 0})

            'Parametrage pour ne les Mettre dans le plugin multi-compte
            If AccountBookSetting.EnableMultiAccount = False Then
                ' Runs after the dialog closes, so these two columns end up hidden whenever
                ' multi-account is disabled, whatever was chosen in the dialog.
                Column_TypeSpent.Visible = False
                Column_Recipient.Visible = False
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, sFileMask_PluginAB, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the ColumnDefault.TC and TCSynthesis values as the current settings, then applies them
    ''' to the three grids. It ends with the same forced hiding as the column dialog handler.
    ''' </summary>
    Private Sub Column_SelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            SetXml_KeyValue(ColumnDefault.ColumnSetting_AccountBook, ColumnDefault.TC, sFileMask_PluginAB)
            DGV_Apply_DisplayColumn(DataGridView_synthesis.Columns, ColumnDefault.TC, AccountBookVariable.bGlobalInProgress)
            DGV_Apply_DisplayColumn(DataGridView_detail.Columns, ColumnDefault.TC, AccountBookVariable.bGlobalInProgress)

            SetXml_KeyValue(ColumnDefault.ColumnSetting_AccountBookSynthesis, ColumnDefault.TCSynthesis, sFileMask_PluginAB)
            DGV_Apply_DisplayColumn(DataGridView_ResultSynthesis.Columns, ColumnDefault.TCSynthesis, AccountBookVariable.bGlobalInProgress)

            'Parametrage pour ne les Mettre dans le plugin multi-compte
            If AccountBookSetting.EnableMultiAccount = False Then
                Column_TypeSpent.Visible = False
                Column_Recipient.Visible = False
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, sFileMask_PluginAB, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' When a bookmark is selected, makes the report name start with the bookmark's name. For
    ''' example, with bookmark "Home", the text "Home 2" is kept but "Other" becomes "Home". The
    ''' printing profile list is then reloaded for whichever plugin the DGBV plugin reports as
    ''' active.
    ''' </summary>
    Private Sub ComboBox_NameReport_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If stNameOfSelectedBookmark <> String.Empty Then
                If ComboBox_NameReport.Text.StartsWith(stNameOfSelectedBookmark) = False Then
                    ComboBox_NameReport.Text = stNameOfSelectedBookmark
                End If
            End If

            Dim stNamePlugin As String = Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, sFileMask_PluginDGBV), stNameSpace_PluginDGBV, "GetActivePlugin", Nothing).ToString
            PrintingProfiles_LoadItem(ItemCheckBox_Profiles, stNamePlugin)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, sFileMask_PluginAB, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Button_Printing_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The active plugin name comes from the DGBV plugin's GetActivePlugin, and the display
            ' name is derived from it.
            Dim stActivePlugin As String = Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, sFileMask_PluginDGBV), stNameSpace_PluginDGBV, "GetActivePlugin", Nothing).ToString
            Dim stPluginName As String = Get_PluginNameDisplay(stActivePlugin)

            ' Printing is handed to the plugin's Print routine with the detail grid's columns and
            ' the profiles currently checked.
            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, sFileMask_PluginDGBV), stNameSpace_PluginCD, "Print", New Object() {Handle, stActivePlugin, stPluginName, DataGridView_detail.Columns, PrintingProfiles_GetItemChecked(ItemCheckBox_Profiles)})
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, sFileMask_PluginAB, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Button_PageSetup_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Page setup goes to the shared oPrintGrid instance that the preview and direct-print
            ' handlers also use.
            oPrintGrid.PageSetup()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, sFileMask_PluginAB, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a print preview of the detail and synthesis grids. The title starts as the active
    ''' plugin's display name and is replaced by the trimmed report name when one is set. When
    ''' exactly one holder is checked and the report name does not start with that holder's name,
    ''' the holder's name is put in front: holder "Main" with report "Budget" gives "Main" +
    ''' SpaceEx(2) + "-" + SpaceEx(2) + "Budget".
    ''' </summary>
    Private Sub Button_WorkSheet_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim stActivePlugin As String = Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, sFileMask_PluginDGBV), stNameSpace_PluginDGBV, "GetActivePlugin", Nothing).ToString
            Dim stPluginName As String = Get_PluginNameDisplay(stActivePlugin)

            If ComboBox_NameReport.Text <> String.Empty Then
                stPluginName = ComboBox_NameReport.Text.Trim
                Dim stMessage As String = Nothing
                Dim oAccountHolderChecked() As AccountHolder = CType(Get_Plugin(sFileMask_PluginMultiAccount, True).ReturnCheckedItem(stMessage), AccountHolder())
                If oAccountHolderChecked IsNot Nothing Then
                    If oAccountHolderChecked.Length = 1 Then
                        ' The prefix test uses the untrimmed combo text, while the title itself
                        ' uses the trimmed text.
                        If ComboBox_NameReport.Text.StartsWith(oAccountHolderChecked(0).stNameDecrypted) = False Then
                            stPluginName = oAccountHolderChecked(0).stNameDecrypted + SpaceEx(2) + "-" + SpaceEx(2) + stPluginName
                        End If
                    End If
                End If
            End If

            Dim slColumnAlignCenter As New SortedList()
            ' Both column indexes are added with False and passed as the last argument of
            ' PrintPreview. SortedList.Add throws on a duplicate key.
            slColumnAlignCenter.Add(Column_Thirds_Account.Index, False)
            slColumnAlignCenter.Add(Column_Date.Index, False)

            oPrintGrid.PrintPreview(stPluginName, New DataGridView() {DataGridView_detail, DataGridView_synthesis}, DGVType.All, PrintingProfiles_GetItemChecked(ItemCheckBox_Profiles), Nothing, slColumnAlignCenter)
            slColumnAlignCenter = Nothing
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, sFileMask_PluginAB, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the same two grids straight to the printer with PrintRun. The title is built exactly
    ''' as in the preview handler, so any change should be made in both.
    ''' </summary>
    Private Sub Button_Printer_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim stActivePlugin As String = Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, sFileMask_PluginDGBV), stNameSpace_PluginDGBV, "GetActivePlugin", Nothing).ToString
            Dim stPluginName As String = Get_PluginNameDisplay(stActivePlugin)

            If ComboBox_NameReport.Text <> String.Empty Then
                stPluginName = ComboBox_NameReport.Text.Trim
                Dim stMessage As String = Nothing
                Dim oAccountHolderChecked() As AccountHolder = CType(Get_Plugin(sFileMask_PluginMultiAccount, True).ReturnCheckedItem(stMessage), AccountHolder())
                If oAccountHolderChecked IsNot Nothing Then
                    If oAccountHolderChecked.Length = 1 Then
                        If ComboBox_NameReport.Text.StartsWith(oAccountHolderChecked(0).stNameDecrypted) = False Then
                            stPluginName = oAccountHolderChecked(0).stNameDecrypted + SpaceEx(2) + "-" + SpaceEx(2) + stPluginName
                        End If
                    End If
                End If
            End If

            Dim slColumnAlignCenter As New SortedList()
            slColumnAlignCenter.Add(Column_Thirds_Account.Index, False)
            slColumnAlignCenter.Add(Column_Date.Index, False)

            oPrintGrid.PrintRun(stPluginName, New DataGridView() {DataGridView_detail, DataGridView_synthesis}, DGVType.All, PrintingProfiles_GetItemChecked(ItemCheckBox_Profiles), Nothing, slColumnAlignCenter)
            slColumnAlignCenter = Nothing
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, sFileMask_PluginAB, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for a date with F_Input in date mode. Open fills oReturnDateValue, and Nothing leaves
    ''' the handler without doing anything. The date is then passed to Search_Deferred, which
    ''' returns the matching row keys and a category name used in the update below.
    ''' </summary>
    Private Sub Button_DeferredDoneDisplay_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim oReturnDateValue As Object = Nothing
            Dim oFInput As F_Input = New F_Input()
            oFInput.eInputType = AccountBookVariable.InputType.DateValue
            oFInput.oHandleParent = Me.Handle
            oFInput.Open(Me, Nothing, oReturnDateValue)

            If oReturnDateValue IsNot Nothing Then
                Dim oExecuteDate As Date = CType(oReturnDateValue, Date)
                Application.DoEvents()

                Dim stNameCategoryFound As String = String.Empty
                Dim stNameAccountFound As String = String.Empty
                Dim slIndexFounds As New SortedList()
                Dim iNbAllOperation As Integer
                Dim iNbAllDeferred As Integer
                Dim bCategoryFound As Boolean = False
                ' Search_Deferred fills slIndexFounds, whose keys are used as row ids, along with
                ' the category and account names, both counts and the category flag. False is
                ' passed as its sixth argument.
                Dim bResult As Boolean = Search_Deferred(slIndexFounds, stNameCategoryFound, stNameAccountFound, iNbAllOperation, iNbAllDeferred, False, oExecuteDate, bCategoryFound)
                ' The checks run in order. Any deferred count above zero shows one message and
                ' stops, and a found category shows another with the date. Only otherwise, with
                ' bResult True and a non-empty category name, is the user asked to confirm; the
                ' question shows the recipient and owner row counts.
                If iNbAllDeferred > 0 Then
                    oMsg.ShowDialog(oRM.GetString("IDS__164"), oRM.GetString("AC_Application"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    If bCategoryFound = True Then
                        oMsg.ShowDialog(String.Format(oRM.GetString("IDS__165"), oExecuteDate.ToShortDateString), oRM.GetString("AC_Application"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        Dim iNbRecipient As Integer = oDataSetMain.Tables.Item(stTable_Recipient).Rows.Count
                        Dim iNbOwner As Integer = oDataSetMain.Tables.Item(stTable_Owner).Rows.Count
                        If bResult = True Then
                            If stNameCategoryFound <> String.Empty Then
                                If oMsg.ShowDialog(oRM.GetString("IDS__166") + Environment.NewLine + oRM.GetString("IDS__167") + Environment.NewLine + "   -  " + oRM.GetString("IDS__160") + " :" + vbTabEx(1) + CStr(iNbRecipient) + Environment.NewLine + "   -  " + oRM.GetString("IDS__161") + " :" + vbTabEx(1) + CStr(iNbOwner), oRM.GetString("AC_Application"), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                                    Application.DoEvents()
                                    ' SetOperationInDeferred is called in the plugin before the
                                    ' database update.
                                    Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, sFileMask_PluginDGBV), stNameSpace_PluginCD, "SetOperationInDeferred", New Object() {oRM.GetString("IDS__24003"), True})

                                    ' The non-empty check above guarantees at least one character,
                                    ' so Substring(1) does not throw; the update applies to the
                                    ' found rows whose delete-row field is 0.
                                    Dim oParameters As New GesFineBdd.ParametersSQL
                                    oParameters.Add("@DateExecute", FormatDate_DateToBdd(oExecuteDate))
                                    oParameters.Add("@OperationInDeferred", stNameCategoryFound.Substring(1))
                                    Dim astIndexFounds As New List(Of String)
                                    ' Adds one numbered Int32 parameter per found key, so the IN
                                    ' list holds only parameter names. For example, keys 5 and 9
                                    ' give "IN (@IndexFound0, @IndexFound1)".
                                    For Each oIndexFound As Object In slIndexFounds.Keys
                                        ' The name uses the list's count before the add, so
                                        ' numbering starts at 0 and matches each name's position
                                        ' in the list.
                                        astIndexFounds.Add("@IndexFound" + CStr(astIndexFounds.Count))
                                        oParameters.Add(astIndexFounds(astIndexFounds.Count - 1), oIndexFound, DbType.Int32)
                                    Next
                                    Dim stQuery As String = "UPDATE " + stTable_AccountBook + " SET '" + stField_DateExecute + "'=@DateExecute, " + stField_OperationInDeferred + "=@OperationInDeferred WHERE " + stField_DeleteRow + "=0 AND " + stField_Id + " IN (" + String.Join(", ", astIndexFounds) + ");"
                                    Dim stexecuteQuery As String = String.Empty
                                    ' A False return shows the text returned in stexecuteQuery in
                                    ' an error dialog. The reload and Update_PluginDone still run
                                    ' afterwards.
                                    If ExecuteSQLNonQuery(stQuery, oConnection, True, False, True, oParameters, stexecuteQuery) = False Then
                                        oMsg.ShowDialog(oRM.GetString("IDS__52001") + Environment.NewLine + Environment.NewLine + stexecuteQuery, oRM.GetString("IDS__52002"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End If

                                    RefreshData(RefreshType.All)

                                    Update_PluginDone(sFileMask_PluginAB)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, sFileMask_PluginAB, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

End Class
