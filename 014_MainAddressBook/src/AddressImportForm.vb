' Shows a preview of the addresses about to be imported and writes the rows the user keeps to the
' database. Open receives the import list and a list of existing duplicates. It sizes a
' virtual-mode grid to the shared import table in BddMod.oDataSetMain and shows the form. The grid
' handlers read and write that table directly, so its IsSelect column alone records what will be
' imported. Entering a row fills a second comparison grid with that row and its existing matches.
' The OK button prunes, resolves and batches the SQL for the chosen rows, and every close
' re-enables the parent's import menu item, drops the working tables and clears the import status.
Imports GesFineBdd

Public Class AddressImportForm
    'Def
    'Init
    Private iLastBigX As Integer
    Private iLastBigY As Integer
    ''' <summary>
    ''' Stays True until Form_Load finishes. RowEnter and both ColumnWidthChanged handlers do
    ''' nothing while it is True, so the row count set and the column scaling done in Open neither
    ''' build the comparison grid nor mirror widths between grids.
    ''' </summary>
    Private bFirstLoading As Boolean = True
    'I/O
    Private oListADDoublon As SortedList
    ''' <summary>
    ''' Keyed by the import table's IdAddress, with each value cast to BddMod.AddressImport. Btn_Ok
    ''' removes unselected keys and rewrites the selected ones, then removes every entry while
    ''' building SQL. Because the caller passes this SortedList object by reference, the caller's
    ''' list is emptied too once that loop completes.
    ''' </summary>
    Private oListADImport As SortedList
    ''' <summary>
    ''' Owning address book form: its TSMI_Address_Import item is disabled in Open and re-enabled in
    ''' Form_Closed, and Btn_Ok reports the result through its ImportAddressMsg.
    ''' </summary>
    Private oParentHelper As AddressBookForm2
    ''' <summary>
    ''' Holds the iIdHolderSelected value given to Open and is passed on to
    ''' CtrlAdd_AddressClassification when Btn_Ok resolves classifications.
    ''' </summary>
    Private iMode As Integer
    'Out
    Public oHandleParent As IntPtr

#Region "Methods.Public"

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Entry point to call instead of Show, because it wires handlers, applies texts and scaling,
    ''' stores the lists and sizes the grid before the form becomes visible. iNbEngIgnored only
    ''' drives the ignored-count label. Any exception resets the import status and shows the
    ''' message. If the exception comes before Me.Show, the form stays hidden.
    ''' </summary>
    Public Sub Open( _
        ByVal oF_AdBMSource As AddressBookForm2, _
        ByVal iIdHolderSelected As Integer, _
        ByVal oListADImport As SortedList, _
        ByVal oListADDoublon As SortedList, _
        ByVal iNbEngIgnored As Integer)
        Try
            ' Asks the host executable in the plugin directory to run GetSubInterProcess with the
            ' Info009 resource text and True before any setup starts. The same reflection helper
            ' carries every progress bar call in Btn_Ok.
            BddMod.Run_SubStaticFromPlugin(System.IO.Path.Combine(AppHost.PluginVar.Info.DirectoryPath, BddMod.GFExeName), _
                AppHost.PluginVar.CurrentNamespace, _
                FuncGF.GetSubInterProcess, _
                New Object() {BddMod.oRM.GetString("Info009"), True})

            ' Handlers are wired first, then texts, then presentation. Init_Variables and
            ' Init_Presentation return False on failure, but the result is ignored here, so a
            ' failed step leaves default captions or scaling and Open carries on.
            Init_HandlerUser()
            Init_Variables(Me)
            Init_Presentation(Me)

            'Init param
            Me.oParentHelper = oF_AdBMSource
            Me.iMode = iIdHolderSelected
            Me.oListADDoublon = oListADDoublon
            Me.oListADImport = oListADImport

            'Init Grid
            Me.AddressGrid.RowCount = 0
            ' Setting RowCount to zero first discards any rows kept from an earlier call. The grid
            ' gets its values from DGV_AdBI_CellValueNeeded, so setting the count to the import
            ' table's row count is enough to show every row without copying data into the grid.
            Me.AddressGrid.RowCount = BddMod.oDataSetMain.Tables(ComInfo.sComConst.sV_DbT_MainAddress_ImportMain).Rows.Count()
            ' When at least one row exists, this clears the automatic selection of the first cell
            ' so no row appears chosen when the form opens.
            If Not Me.AddressGrid.FirstDisplayedCell Is Nothing Then
                Me.AddressGrid.FirstDisplayedCell.Selected = False
            End If
            ' Fills the status label with the total row count and the count of rows whose IsSelect
            ' is True.
            Call Update_NbSelectedDGVADI()

            'Ajust Title NB AdIgnored
            If iNbEngIgnored > 0 Then
                ' With 3 ignored entries, for example, the label reads the StatusAdIgnored_Info
                ' text, one space, then 3. A count of zero or less hides the label instead.
                Me.IgnoredCountLabel.Text = BddMod.oRM.GetString("StatusAdIgnored_Info") & BddMod.SpaceEx(1) & CStr(iNbEngIgnored)
            Else
                'Hide if not used
                Me.IgnoredCountLabel.Visible = False
            End If

            'Divers Init Form
            oParentHelper.TSMI_Address_Import.Enabled = False
            ' Uses the size prepared in Init_Presentation. The parent's TSMI_Address_Import item
            ' disabled just above stays off until Form_Closed re-enables it.
            Me.Size = New System.Drawing.Size(iLastBigX, iLastBigY)

            'DefaultButton
            Me.CancelButton.Select()

            'View Import
            Me.Show()
        Catch ex As Exception
            ' Passes False to Set_StatusImport, the same call Form_Closed makes, so a failed Open
            ' clears the status just as a normal close would.
            BddMod.Set_StatusImport(False, BddMod.ImportType.EngineInstance, BddMod.oConnection)
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, "ERROR_Msg008", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Methods.Private.Not.Event.Init"

    ''' <summary>
    ''' Runs only while the window has not yet been created. Calling Open again on the same instance
    ''' after it is shown therefore does not attach every handler a second time, which would make
    ''' each event fire twice.
    ''' </summary>
    Private Sub Init_HandlerUser()
        Try
            If Me.Created = False Then
                'Handlers
                AddHandler Me.Load, AddressOf Form_Load
                AddHandler Me.FormClosing, AddressOf Form_Closing
                AddHandler Me.FormClosed, AddressOf Form_Closed
                AddHandler Me.OkButton.Click, AddressOf Btn_Ok
                AddHandler Me.CancelButton.Click, AddressOf Btn_Cancel
                ' Cell values are never stored in the grid. CellValueNeeded reads them from the
                ' import table, and CellValuePushed writes edited checkbox values back to it.
                AddHandler Me.AddressGrid.CellValueNeeded, AddressOf DGV_AdBI_CellValueNeeded
                AddHandler Me.AddressGrid.CellToolTipTextNeeded, AddressOf DGV_AdBI_UserAddedRow_CellToolTipTextNeeded
                AddHandler Me.AddressGrid.CellValuePushed, AddressOf DGV_AdBI_CellValuePushed
                AddHandler Me.AddressGrid.CellMouseUp, AddressOf DGV_AdBI_CellMouseUp
                AddHandler Me.NoCheckButton.Click, AddressOf Btn_AdBI_NoCheck_Click
                AddHandler Me.AllCheckButton.Click, AddressOf Btn_AdBI_AllCheck_Click
                AddHandler Me.CheckOnlyNewButton.Click, AddressOf Btn_AdBI_CheckOnlyNew_Click
                ' RowEnter rebuilds the comparison grid, and the two ColumnWidthChanged handlers
                ' mirror column widths in both directions between the grids.
                AddHandler Me.AddressGrid.RowEnter, AddressOf DGV_AdBI_RowEnter
                AddHandler Me.AddressGrid.ColumnWidthChanged, AddressOf DGV_AdBI_ColumnWidthChanged
                AddHandler Me.ComparisonGrid.ColumnWidthChanged, AddressOf DGV_AdBC_ColumnWidthChanged
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, "ERROR_Msg008", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Loads every caption, column header and tooltip from the BddMod.oRM resource manager, using
    ''' the same resource keys for the matching columns of the import and comparison grids. Returns
    ''' True on success and False as soon as any assignment throws, leaving the captions after it
    ''' unchanged.
    ''' </summary>
    Private Function Init_Variables(ByVal oF_AdBI As AddressImportForm) As Boolean
        Try
            'Text
            oF_AdBI.Text = BddMod.oRM.GetString("TITLE_Dialog024")
            'Local Help
            oF_AdBI.OkButton.Text = " " + BddMod.oRM.GetString("BTN_OK")
            oF_AdBI.CancelButton.Text = " " + BddMod.oRM.GetString("BTN_Cancel")
            'Tooltip Lib
            oF_AdBI.ListLabel.Text = BddMod.oRM.GetString("MENU_TSL_AdBI_List")
            oF_AdBI.AllCheckButton.Text = BddMod.oRM.GetString("TOOLTIP_Btn_AdBI_AllCheck")
            oF_AdBI.NoCheckButton.Text = BddMod.oRM.GetString("TOOLTIP_Btn_AdBI_NoCheck")
            oF_AdBI.CheckOnlyNewButton.Text = BddMod.oRM.GetString("TOOLTIP_Btn_AdBI_CheckOnlyNew")
            'DGV Col
            oF_AdBI.StatusColumn.HeaderText = String.Empty
            oF_AdBI.StatusColumn.ToolTipText = BddMod.oRM.GetString("MENU_PopUp_ADStatus")
            oF_AdBI.FlagColumn.HeaderText = String.Empty
            oF_AdBI.FlagColumn.ToolTipText = BddMod.oRM.GetString("MENU_PopUp_ADIHistFirstNote")
            oF_AdBI.NameColumn.HeaderText = BddMod.oRM.GetString("DGVCOL_CustomerName")
            oF_AdBI.ClassificationColumn.HeaderText = BddMod.oRM.GetString("DGVCOL_Category")
            oF_AdBI.AddressColumn.HeaderText = BddMod.oRM.GetString("DGVCOL_Address")
            oF_AdBI.CodeColumn.HeaderText = BddMod.oRM.GetString("DGVCOL_PostalCode")
            oF_AdBI.CityColumn.HeaderText = BddMod.oRM.GetString("DGVCOL_City")
            oF_AdBI.CountryColumn.HeaderText = BddMod.oRM.GetString("DGVCOL_Country")
            oF_AdBI.Phone1Column.HeaderText = BddMod.oRM.GetString("DGVCOL_Phone1")
            oF_AdBI.DGV_ADI_f_phone2.HeaderText = BddMod.oRM.GetString("DGVCOL_Phone2")
            oF_AdBI.Phone3Column.HeaderText = BddMod.oRM.GetString("DGVCOL_Phone3")
            oF_AdBI.MailColumn.HeaderText = BddMod.oRM.GetString("DGVCOL_Mail")
            oF_AdBI.MailingListColumn.HeaderText = BddMod.oRM.GetString("DGVCOL_MailingList")
            oF_AdBI.BirthDateColumn.HeaderText = BddMod.oRM.GetString("DGVCOL_DateOfBirth")
            oF_AdBI.ImportCheckColumn.HeaderText = BddMod.oRM.GetString("DGVCOL_Import")
            oF_AdBI.ComparisonLabel.Text = BddMod.oRM.GetString("L_ADC_Comparison")
            oF_AdBI.NoteLabel.Text = BddMod.oRM.GetString("DGVCOL_Note")
            oF_AdBI.CompStatusColumn.HeaderText = String.Empty
            oF_AdBI.CompStatusColumn.ToolTipText = BddMod.oRM.GetString("MENU_PopUp_ADStatus")
            oF_AdBI.CompFlagColumn.HeaderText = String.Empty
            oF_AdBI.CompFlagColumn.ToolTipText = BddMod.oRM.GetString("MENU_PopUp_ADIHistFirstNote")
            oF_AdBI.CompNameColumn.HeaderText = BddMod.oRM.GetString("DGVCOL_CustomerName")
            oF_AdBI.CompClassificationColumn.HeaderText = BddMod.oRM.GetString("DGVCOL_Category")
            oF_AdBI.CompAddressColumn.HeaderText = BddMod.oRM.GetString("DGVCOL_Address")
            oF_AdBI.CompCodeColumn.HeaderText = BddMod.oRM.GetString("DGVCOL_PostalCode")
            oF_AdBI.CompCityColumn.HeaderText = BddMod.oRM.GetString("DGVCOL_City")
            oF_AdBI.CompCountryColumn.HeaderText = BddMod.oRM.GetString("DGVCOL_Country")
            oF_AdBI.DGV_ADC_f_phone1.HeaderText = BddMod.oRM.GetString("DGVCOL_Phone1")
            oF_AdBI.CompPhone2Column.HeaderText = BddMod.oRM.GetString("DGVCOL_Phone2")
            oF_AdBI.CompPhone3Column.HeaderText = BddMod.oRM.GetString("DGVCOL_Phone3")
            oF_AdBI.CompMailColumn.HeaderText = BddMod.oRM.GetString("DGVCOL_Mail")
            oF_AdBI.CompMailingListColumn.HeaderText = BddMod.oRM.GetString("DGVCOL_MailingList")
            oF_AdBI.CompBirthDateColumn.HeaderText = BddMod.oRM.GetString("DGVCOL_DateOfBirth")
            Init_Variables = True
        Catch ex As Exception
            Init_Variables = False
        End Try
    End Function
    ''' <summary>
    ''' Applies the icon, font, control and column scaling, colours and alignment, using the same
    ''' pattern for both grids. Returns False if any step throws, and the steps after the failing
    ''' one are skipped.
    ''' </summary>
    Private Function Init_Presentation(ByVal oF_AdBI As AddressImportForm) As Boolean
        Try
            oF_AdBI.Icon = BddMod.oIconLogoGesFine
            oF_AdBI.Font = BddMod.oFontMain
            'Presentation
            BddMod.Set_ScalePanel(oF_AdBI, oF_AdBI.Controls, Nothing)
            BddMod.Set_ScaleDGVColumns(oF_AdBI, oF_AdBI.AddressGrid)
            BddMod.Set_ScaleDGVColumns(oF_AdBI, oF_AdBI.ComparisonGrid)
            ' Passes the 960 by 700 base size together with iLastBigX and iLastBigY. Open then
            ' uses those two fields as the form size, and Form_Load uses them as its minimum size.
            BddMod.Set_ScaleVariableForm(oF_AdBI, _
                960, _
                700, _
                iLastBigX, _
                iLastBigY)
            oF_AdBI.AllCheckButton.Image = BddMod.oIcon.ImageList_generic.Images(ComInfo.sComConst.sNameIm_Btn_CheckYes)
            oF_AdBI.NoCheckButton.Image = BddMod.oIcon.ImageList_generic.Images(ComInfo.sComConst.sNameIm_Btn_CheckNo)
            oF_AdBI.CheckOnlyNewButton.Image = BddMod.oIcon.ImageList_generic.Images(ComInfo.sComConst.sNameIm_Btn_CheckNew)
            oF_AdBI.ListLabel.ForeColor = GesFineColor.ColorTextControl
            oF_AdBI.IgnoredCountLabel.ForeColor = GesFineColor.ColorTextAlert
            oF_AdBI.ComparisonLabel.ForeColor = GesFineColor.ColorTextControl
            'DGV Presentation
            BddMod.Presentation_DGVReadOnly(oF_AdBI.AddressGrid)
            oF_AdBI.NameColumn.DefaultCellStyle.ForeColor = GesFineColor.ColorTextControl
            'Align Col Header
            oF_AdBI.CodeColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBI.CountryColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBI.Phone1Column.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBI.DGV_ADI_f_phone2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBI.Phone3Column.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBI.BirthDateColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBI.MailingListColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            'Align Col Content
            oF_AdBI.CodeColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBI.CountryColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBI.Phone1Column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBI.DGV_ADI_f_phone2.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBI.Phone3Column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBI.BirthDateColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBI.MailingListColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            'DGV Presentation
            BddMod.Presentation_DGVReadOnly(oF_AdBI.ComparisonGrid)
            oF_AdBI.CompNameColumn.DefaultCellStyle.ForeColor = GesFineColor.ColorTextControl
            'Align Col Header
            oF_AdBI.CompCodeColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBI.CompCountryColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBI.DGV_ADC_f_phone1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBI.CompPhone2Column.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBI.CompPhone3Column.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBI.CompBirthDateColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBI.CompMailingListColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            'Align Col Content
            oF_AdBI.CompCodeColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBI.CompCountryColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBI.DGV_ADC_f_phone1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBI.CompPhone2Column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBI.CompPhone3Column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBI.CompBirthDateColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_AdBI.CompMailingListColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Init_Presentation = True
        Catch ex As Exception
            Init_Presentation = False
        End Try
    End Function

#End Region

#Region "Methods.Private.Event"
    ''' <summary>
    ''' Runs once after Open calls Show. It fixes the minimum size and points the help provider at
    ''' the HELP_Dialog024 entry of the XML reference document. It then notifies the host through
    ''' Set_IsNotJustLoad and only last clears bFirstLoading, so row and width events start being
    ''' handled after everything else is in place.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.MinimumSize = New System.Drawing.Size(iLastBigX, iLastBigY)
            'Manage Help
            HelpProvider.HelpNamespace = BddMod.GetXml_KeyString(BddMod.XmlDocReference, "HELP_Dialog024", String.Empty)
            ' Set_IsNotJustLoad is sent with True here and again in Btn_Ok's error path.
            BddMod.Run_SubStaticFromPlugin(System.IO.Path.Combine(AppHost.PluginVar.Info.DirectoryPath, BddMod.GFExeName), _
                AppHost.PluginVar.CurrentNamespace, _
                FuncGF.Set_IsNotJustLoad, _
                New Object() {True})
            'Init Vars
            bFirstLoading = False
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, "ERROR_Msg008", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub Form_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Called with True while the form is closing; Form_Closed calls it again with False and
        ' the same parent handle after the close.
        Call BddMod.CloseFormTopMost(sender, oHandleParent, True)
    End Sub
    ''' <summary>
    ''' Cleanup for every close path: OK, Cancel or the window's own close box. The two working
    ''' tables are removed from the shared data set. The DataTableCollection name indexer returns
    ''' Nothing for a missing table, which is why each removal is checked first and a second close
    ''' does not fail here.
    ''' </summary>
    Private Sub Form_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Try
            Call BddMod.CloseFormTopMost(sender, oHandleParent, False)
            oParentHelper.TSMI_Address_Import.Enabled = True
            ' Skipped entirely when the shared data set no longer exists.
            If Not BddMod.oDataSetMain Is Nothing Then
                If Not BddMod.oDataSetMain.Tables(ComInfo.sComConst.sV_DbT_MainAddress_ImportMain) Is Nothing Then
                    BddMod.oDataSetMain.Tables.Remove(ComInfo.sComConst.sV_DbT_MainAddress_ImportMain)
                End If
                If Not BddMod.oDataSetMain.Tables(ComInfo.sComConst.sV_DbT_MainAddress_Address) Is Nothing Then
                    BddMod.oDataSetMain.Tables.Remove(ComInfo.sComConst.sV_DbT_MainAddress_Address)
                End If
            End If
            ' Clears the import status last, after the working tables are gone.
            BddMod.Set_StatusImport(False, BddMod.ImportType.EngineInstance, BddMod.oConnection)
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, "ERROR_Msg008", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the import in two passes. First, the import table's rows decide which list entries
    ''' survive and how each one is written. Then the surviving entries are turned into SQL and sent
    ''' in batches. Afterwards the parent reports the result, plugin tables are refreshed from the
    ''' last imported id, and the form closes.
    ''' </summary>
    Private Sub Btn_Ok(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Hides the form and pumps pending messages so the window disappears before the long
            ' work starts on the UI thread.
            Me.Visible = False
            Application.DoEvents()

            ' The total for the first progress pass is the import table's row count, selected or
            ' not, since every row is visited once.
            Dim iNbAdi As Integer = BddMod.oDataSetMain.Tables(ComInfo.sComConst.sV_DbT_MainAddress_ImportMain).Rows.Count()
            BddMod.Run_SubStaticFromPlugin(System.IO.Path.Combine(AppHost.PluginVar.Info.DirectoryPath, BddMod.GFExeName), _
                 AppHost.PluginVar.CurrentNamespace, _
                 FuncGF.Set_ProgressBarInManager, _
                 New Object() {1, 0, iNbAdi, BddMod.oRM.GetString("Info009"), False, String.Empty, True})
            Dim iIncreProgressBar As Integer
            Dim oDR_DGVADI As DataRow
            ' Each table row is matched to its list entry by IdAddress. For an unselected row
            ' whose id is not in the list, IndexOfKey returns -1 and RemoveAt(-1) throws, which
            ' ends the import through the Catch block.
            For Each oDR_DGVADI In BddMod.oDataSetMain.Tables(ComInfo.sComConst.sV_DbT_MainAddress_ImportMain).Rows
                If CBool(oDR_DGVADI(ComInfo.sComConst.sC_IsSelect)) = False Then
                    oListADImport.RemoveAt(oListADImport.IndexOfKey(CInt(oDR_DGVADI(ComInfo.sComConst.sC_IdAddress))))
                Else
                    Dim oAddressImport As BddMod.AddressImport
                    ' For a selected row, the list entry is fetched by key, its classification,
                    ' country and write mode are filled in, and it is then stored back under the
                    ' same key.
                    oAddressImport = CType(oListADImport(CInt(oDR_DGVADI(ComInfo.sComConst.sC_IdAddress))), BddMod.AddressImport)

                    'Search classification
                    If Not oDR_DGVADI(ComInfo.sComConst.sC_Name_Classification) Is System.DBNull.Value Then
                        ' Starts at 0 and is passed to CtrlAdd_AddressClassification together with
                        ' the classification name and iMode. Whatever the variable holds
                        ' afterwards becomes the address's classification id. A DBNull name gives
                        ' id 0.
                        Dim iIdClassification As Integer = 0
                        BddMod.CtrlAdd_AddressClassification(True, iMode, oDR_DGVADI(ComInfo.sComConst.sC_Name_Classification).ToString, iIdClassification)
                        oAddressImport.strAddress.iIdClassification = iIdClassification
                    Else
                        oAddressImport.strAddress.iIdClassification = 0
                    End If

                    'Search Country
                    If Not oDR_DGVADI(ComInfo.sComConst.sC_Addr_Country) Is System.DBNull.Value Then
                        ' Same pattern for the country. The country text is looked up in the
                        ' class-country table, and the resulting code is stored even if it is
                        ' still empty. A DBNull country gives an empty code.
                        Dim stCodeCountry As String = String.Empty
                        BddMod.CtrlExist_Country(ComInfo.sComConst.sTableNameClassCountry, oDR_DGVADI(ComInfo.sComConst.sC_Addr_Country).ToString, stCodeCountry)
                        oAddressImport.strAddress.stCodeCountry = stCodeCountry
                    Else
                        oAddressImport.strAddress.stCodeCountry = String.Empty
                    End If

                    'Manage Import or Update
                    If CInt(oDR_DGVADI(ComInfo.sComConst.sC_Status_Import)) = ComInfo.ImportStatus.Doublon Then
                        ' Duplicate rows become updates of an existing address; all other statuses
                        ' become inserts.
                        oAddressImport.oUpdateType = BddMod.UpdateType.Update
                        ' Finds the existing address by its decrypted name. Every delimiter
                        ' character inside the name is doubled, the usual escape for a quoted
                        ' literal in a DataTable.Select filter, so a name containing it still
                        ' forms a valid expression. With several matches the first row's id is
                        ' used. With none, oDR_Found(0) throws and the Catch block ends the
                        ' import.
                        Dim oDR_Found() As DataRow = BddMod.oDataSetMain.Tables(ComInfo.sComConst.sV_DbT_MainAddress_Address).Select( _
                            ComInfo.sComConst.sC_Name & ComInfo.sComConst.CaracSQLOperator.Equal & ComInfo.sComConst.sC_ValueDelimiter & _
                            Replace(oAddressImport.strAddress.stNameDecrypted, ComInfo.sComConst.sC_ValueDelimiter, ComInfo.sComConst.sC_ValueDelimiter & ComInfo.sComConst.sC_ValueDelimiter) & _
                            ComInfo.sComConst.sC_ValueDelimiter)
                        oAddressImport.strAddress.iIdAddress = CInt(oDR_Found(0)(ComInfo.sComConst.sC_IdAddress))
                    Else
                        oAddressImport.oUpdateType = BddMod.UpdateType.Import
                    End If

                    'ReadjustList
                    oListADImport(CInt(oDR_DGVADI(ComInfo.sComConst.sC_IdAddress))) = oAddressImport
                End If
                ' Advances the first progress pass for every row, selected or not, so it ends
                ' exactly at iNbAdi.
                iIncreProgressBar += 1
                BddMod.Run_SubStaticFromPlugin(System.IO.Path.Combine(AppHost.PluginVar.Info.DirectoryPath, BddMod.GFExeName), _
                    AppHost.PluginVar.CurrentNamespace, _
                    FuncGF.Set_ProgressBarInManager, _
                    New Object() {1, iIncreProgressBar, iNbAdi, BddMod.oRM.GetString("Info009"), False, String.Empty, True})
            Next

            'Compute oListADImport and add or update in DB
            Dim oStringBuilder As System.Text.StringBuilder
            Dim stResult As String
            Dim iNbSO As Integer
            Dim bIsSuccess As Boolean
            ' The second pass counts only the entries that survived the first. With zero entries
            ' all SQL is skipped and ImportAddressMsg receives 0.
            iNbAdi = oListADImport.Count
            If iNbAdi > 0 Then
                BddMod.Run_SubStaticFromPlugin(System.IO.Path.Combine(AppHost.PluginVar.Info.DirectoryPath, BddMod.GFExeName), _
                    AppHost.PluginVar.CurrentNamespace, _
                    FuncGF.Set_ProgressBarInManager, _
                    New Object() {1, 0, iNbAdi, BddMod.oRM.GetString("Info011"), True, BddMod.oRM.GetString("Info009"), True})
                ' Batch state: oStringBuilder collects one statement per line and iNbSO counts
                ' them. bIsSuccess turns False if any batch fails, while later batches still run.
                oStringBuilder = New System.Text.StringBuilder
                stResult = String.Empty
                iNbSO = 0
                iIncreProgressBar = 0
                bIsSuccess = True
                ' The upper bound is fixed when the loop starts, while each iteration removes the
                ' item it handled and steps iUso back by one. Every iteration therefore works on
                ' index 0 of the shrinking list. With 3 entries, iUso 0 handles the first entry
                ' and removes it, then drops to -1 and comes back as 0; after three iterations the
                ' list is empty.
                For iUso As Integer = 0 To oListADImport.Count - 1
                    If iUso < oListADImport.Count Then
                        Dim oAddressImport As BddMod.AddressImport
                        oAddressImport = CType(oListADImport.GetByIndex(iUso), BddMod.AddressImport)

                        ' Add_Address and Update_Address are called with False and return
                        ' statement text, which is appended here instead of being executed at
                        ' once.
                        If oAddressImport.oUpdateType = BddMod.UpdateType.Import Then
                            oStringBuilder.Append(BddMod.Add_Address(oAddressImport.strAddress, False))
                        Else 'Update
                            oStringBuilder.Append(BddMod.Update_Address(oAddressImport.strAddress, False))
                        End If
                        oStringBuilder.AppendLine()
                        iNbSO += 1
                        'Launch Compute oStringBuilder
                        If iNbSO > 200 Then
                            ' A batch runs once it holds 201 statements. For 450 entries, batches
                            ' run after entries 201 and 402, and the remaining 48 are sent after
                            ' the loop.
                            stResult = oStringBuilder.ToString
                            If BddMod.ExecuteSQLNonQuery(stResult, BddMod.oConnection, True, True) = False Then
                                bIsSuccess = False
                            End If
                            iNbSO = 0
                            stResult = String.Empty
                            ' A fresh builder replaces the sent one so the next batch starts
                            ' empty.
                            oStringBuilder = New System.Text.StringBuilder
                        End If

                        'Destroy item in oListADImport, reason : Passage de 200Mo à 125Mo sur un ADImport de 30 000 ligne
                        oListADImport.RemoveAt(iUso)
                        ' Paired with the RemoveAt above: stepping back keeps the next iteration
                        ' on index 0 of the list.
                        iUso -= 1

                        ' The second progress pass counts handled entries against iNbAdi, the
                        ' surviving count taken before the list started shrinking.
                        iIncreProgressBar += 1
                        BddMod.Run_SubStaticFromPlugin(System.IO.Path.Combine(AppHost.PluginVar.Info.DirectoryPath, BddMod.GFExeName), _
                            AppHost.PluginVar.CurrentNamespace, _
                            FuncGF.Set_ProgressBarInManager, _
                            New Object() {1, iIncreProgressBar, iNbAdi, BddMod.oRM.GetString("Info011"), False, String.Empty, True})
                    End If
                Next
                ' Sends the last partial batch. When the total is a multiple of 201, this is
                ' skipped because iNbSO is already 0.
                If iNbSO > 0 Then
                    stResult = oStringBuilder.ToString
                    If BddMod.ExecuteSQLNonQuery(stResult, BddMod.oConnection, True, True) = False Then
                        bIsSuccess = False
                    End If
                End If
                ' A failure in any batch replaces the count with -2, which is what
                ' ImportAddressMsg then receives; batches that already succeeded are not undone
                ' here.
                If bIsSuccess = False Then
                    iNbAdi = -2
                End If
            End If

            'Management Notifications User 
            oParentHelper.ImportAddressMsg(iNbAdi)
            Application.DoEvents()

            Dim iLastIdAddressImport As Integer
            Dim bIsAdIdonChanged As Boolean
            ' Reads the last imported address id from the address admin DLL in its plugin
            ' subfolder, and a Boolean from the Idon DLL in the same folder, both through
            ' Run_FunctionStaticFromPlugin.
            iLastIdAddressImport = CInt(BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(AppHost.PluginVar.Info.DirectoryPath, _
                ComInfo.sComConst.sFolderSubAdminAddress), ComInfo.sComConst.sSubAdminAddressDll), _
                ComInfo.sComConst.sNamespaceInAdminAddressDll, _
                ComInfo.sComConst.sCO_V_LastIdAddressImport, _
                Nothing))
            bIsAdIdonChanged = CBool(BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(AppHost.PluginVar.Info.DirectoryPath, _
                ComInfo.sComConst.sFolderSubAdminAddress), ComInfo.sComConst.sSubAdminIdonDll), _
                ComInfo.sComConst.sNamespaceInAdminAddressDll, _
                ComInfo.sComConst.sCO_IsAdIdonChanged, _
                Nothing))

            'Insert or Update Address in PluginTables
            BddMod.Get_AddressList(iLastIdAddressImport)
            ' Reloads the address list from the last imported id, pushes that table to the plugin
            ' tables and updates plugin data before the form closes.
            BddMod.Update_PluginTables(ComInfo.sComConst.sV_DbT_MainAddress_AddressList)
            BddMod.Update_PluginData()

            ' Closing runs Form_Closed, which removes the working tables and clears the import
            ' status.
            Me.Close()
        Catch ex As Exception
            ' On failure the form closes first so its cleanup runs. The progress display is then
            ' forced to 100 of 100, and Set_IsNotJustLoad is sent with True as in Form_Load,
            ' before the error message is shown.
            Me.Close()
            BddMod.Run_SubStaticFromPlugin(System.IO.Path.Combine(AppHost.PluginVar.Info.DirectoryPath, BddMod.GFExeName), _
                AppHost.PluginVar.CurrentNamespace, _
                FuncGF.Set_ProgressBarInManager, _
                New Object() {1, 100, 100, String.Empty, True, String.Empty, True})
            BddMod.Run_SubStaticFromPlugin(System.IO.Path.Combine(AppHost.PluginVar.Info.DirectoryPath, BddMod.GFExeName), _
                AppHost.PluginVar.CurrentNamespace, _
                FuncGF.Set_IsNotJustLoad, _
                New Object() {True})
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, "ERROR_Msg008", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Only closes the form, so nothing from the lists reaches the database; Form_Closed does the
    ''' cleanup.
    ''' </summary>
    Private Sub Btn_Cancel(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.Close()
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, "ERROR_Msg008", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Supplies each cell of the virtual import grid from the import table row at the same index,
    ''' so the grid's row order is the table's row order. Indexes beyond the table are ignored.
    ''' Empty text fields leave e.Value unset, which shows a blank cell.
    ''' </summary>
    Private Sub DGV_AdBI_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        Dim oDR_DGVADI As DataRow
        Try
            If Not BddMod.oDataSetMain.Tables(ComInfo.sComConst.sV_DbT_MainAddress_ImportMain) Is Nothing Then
                If e.RowIndex < BddMod.oDataSetMain.Tables(ComInfo.sComConst.sV_DbT_MainAddress_ImportMain).Rows.Count Then
                    oDR_DGVADI = BddMod.oDataSetMain.Tables(ComInfo.sComConst.sV_DbT_MainAddress_ImportMain).Rows(e.RowIndex)
                    Select Case e.ColumnIndex
                        Case StatusColumn.Index
                            ' Each of the three import statuses maps to one flag icon; any other
                            ' status value leaves the cell blank.
                            Select Case CInt(oDR_DGVADI(ComInfo.sComConst.sC_Status_Import))
                                Case ComInfo.ImportStatus.Import
                                    e.Value = BddMod.oIcon.ImageList_flag.Images(ComInfo.sComConst.sNameIm_flagVERT)
                                Case ComInfo.ImportStatus.Empty
                                    e.Value = BddMod.oIcon.ImageList_flag.Images(ComInfo.sComConst.sNameIm_Flag_Critical)
                                Case ComInfo.ImportStatus.Doublon
                                    e.Value = BddMod.oIcon.ImageList_flag.Images(ComInfo.sComConst.sNameIm_FlagBlue)
                            End Select
                        Case ClassificationColumn.Index
                            If oDR_DGVADI(ComInfo.sComConst.sC_Name_Classification).ToString <> String.Empty Then
                                e.Value = oDR_DGVADI(ComInfo.sComConst.sC_Name_Classification).ToString
                            End If
                        Case NameColumn.Index
                            ' A classification type above 0 is turned into a legal-genre text and
                            ' placed before the name with one space. A type of 0 or less shows the
                            ' name alone.
                            If CInt(oDR_DGVADI(ComInfo.sComConst.sC_Type_Classification)) > 0 Then
                                e.Value = _
                                    BddMod.Get_Genre(CType(oDR_DGVADI(ComInfo.sComConst.sC_Type_Classification), BddMod.GenreLegal)) & _
                                    BddMod.SpaceEx(1) & oDR_DGVADI(ComInfo.sComConst.sC_Addr_Classification).ToString
                            Else
                                e.Value = oDR_DGVADI(ComInfo.sComConst.sC_Addr_Classification).ToString
                            End If
                        Case AddressColumn.Index
                            If oDR_DGVADI(ComInfo.sComConst.sC_Addr_Address).ToString <> String.Empty Then
                                e.Value = oDR_DGVADI(ComInfo.sComConst.sC_Addr_Address).ToString
                            End If
                        Case CodeColumn.Index
                            If oDR_DGVADI(ComInfo.sComConst.sC_Addr_PostalCode).ToString <> String.Empty Then
                                e.Value = oDR_DGVADI(ComInfo.sComConst.sC_Addr_PostalCode).ToString
                            End If
                        Case CityColumn.Index
                            If oDR_DGVADI(ComInfo.sComConst.sC_Addr_City).ToString <> String.Empty Then
                                e.Value = oDR_DGVADI(ComInfo.sComConst.sC_Addr_City).ToString
                            End If
                        Case CountryColumn.Index
                            If oDR_DGVADI(ComInfo.sComConst.sC_Addr_Country).ToString <> String.Empty Then
                                e.Value = oDR_DGVADI(ComInfo.sComConst.sC_Addr_Country).ToString
                            End If
                        Case Phone1Column.Index
                            If oDR_DGVADI(ComInfo.sComConst.sC_Addr_Phone1).ToString <> String.Empty Then
                                e.Value = oDR_DGVADI(ComInfo.sComConst.sC_Addr_Phone1).ToString
                            End If
                        Case DGV_ADI_f_phone2.Index
                            If oDR_DGVADI(ComInfo.sComConst.sC_Addr_Phone2).ToString <> String.Empty Then
                                e.Value = oDR_DGVADI(ComInfo.sComConst.sC_Addr_Phone2).ToString
                            End If
                        Case Phone3Column.Index
                            If oDR_DGVADI(ComInfo.sComConst.sC_Addr_Phone3).ToString <> String.Empty Then
                                e.Value = oDR_DGVADI(ComInfo.sComConst.sC_Addr_Phone3).ToString
                            End If
                        Case MailColumn.Index
                            If oDR_DGVADI(ComInfo.sComConst.sC_Addr_Mail).ToString <> String.Empty Then
                                e.Value = oDR_DGVADI(ComInfo.sComConst.sC_Addr_Mail).ToString
                            End If
                        Case MailingListColumn.Index
                            ' Shows the mailing-list flag as the yes or no text returned by
                            ' Get_YesOrNo.
                            e.Value = BddMod.Get_YesOrNo(CBool(oDR_DGVADI(ComInfo.sComConst.sC_Addr_Mailinglist)))
                        Case BirthDateColumn.Index
                            ' DateTime.MinValue marks a missing birth date and shows as blank;
                            ' other dates use the current culture's short date format.
                            If CDate(oDR_DGVADI(ComInfo.sComConst.sC_Addr_DateOfBirth)) <> System.DateTime.MinValue Then
                                e.Value = CDate(oDR_DGVADI(ComInfo.sComConst.sC_Addr_DateOfBirth)).ToShortDateString
                            End If
                        Case FlagColumn.Index
                            ' The flag column only signals whether a note exists; the note text
                            ' itself is not shown in the cell.
                            If oDR_DGVADI(ComInfo.sComConst.sC_Note).ToString <> String.Empty Then
                                e.Value = BddMod.oIcon.ImageList_item.Images(ComInfo.sComConst.sNameIm_Edit_Note)
                            Else
                                e.Value = BddMod.oIcon.ImageList_item.Images(ComInfo.sComConst.sNameIm_Edit_NoNote)
                            End If
                        Case ImportCheckColumn.Index
                            ' The checkbox and id columns read IsSelect and IdAddress.
                            ' CellValuePushed later reads the id back from this cell to find the
                            ' table row.
                            e.Value = CBool(oDR_DGVADI(ComInfo.sComConst.sC_IsSelect))
                        Case IdColumn.Index
                            e.Value = CInt(oDR_DGVADI(ComInfo.sComConst.sC_IdAddress))
                    End Select
                End If
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, "ERROR_Msg008", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Writes a toggled import checkbox back to the table and then recounts the status label. The
    ''' row is found through Rows.Find using the id of the same grid row, not its index, so the
    ''' table needs a primary key on that id. AcceptChanges right after EndEdit leaves the row
    ''' marked unchanged. Pushes to other columns, or for an id that is not found, do nothing.
    ''' </summary>
    Private Sub DGV_AdBI_CellValuePushed(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        Try
            'case not header
            If e.RowIndex >= 0 Then
                If Me.AddressGrid.Columns(e.ColumnIndex).Name = Me.ImportCheckColumn.Name Then
                    Dim boolValue As Boolean
                    boolValue = CBool(e.Value)
                    Dim iIdAddressBook As Integer
                    iIdAddressBook = CInt(Me.AddressGrid.Rows(e.RowIndex).Cells(Me.IdColumn.Name).Value)
                    Dim oDR_DGVADI As DataRow
                    oDR_DGVADI = BddMod.oDataSetMain.Tables(ComInfo.sComConst.sV_DbT_MainAddress_ImportMain).Rows.Find(iIdAddressBook)
                    If Not oDR_DGVADI Is Nothing Then
                        oDR_DGVADI.BeginEdit()
                        oDR_DGVADI(ComInfo.sComConst.sC_IsSelect) = boolValue
                        oDR_DGVADI.EndEdit()
                        oDR_DGVADI.AcceptChanges()

                        'Add Or remove Info
                        Update_NbSelectedDGVADI()
                    End If
                End If
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, "ERROR_Msg008", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Supplies tooltips on demand for the import grid. Nothing is set while
    ''' AddressVariable.bGlobalInProgress is True, or for header cells and rows beyond the table.
    ''' The status tooltip follows the row's import status. The note and address cases use the
    ''' comparison grid's column indexes, so they apply to the import grid columns at those same
    ''' positions.
    ''' </summary>
    Private Sub DGV_AdBI_UserAddedRow_CellToolTipTextNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellToolTipTextNeededEventArgs)
        Dim iStatusImport As Integer
        Dim oRow_Adi As DataRow
        Dim stContentUserNote As String
        Dim oRow_ADC As DataRow 'Row AddressComparison
        Try
            If Not AddressVariable.bGlobalInProgress AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                If Not BddMod.oDataSetMain.Tables(ComInfo.sComConst.sV_DbT_MainAddress_ImportMain) Is Nothing Then
                    If e.RowIndex < BddMod.oDataSetMain.Tables(ComInfo.sComConst.sV_DbT_MainAddress_ImportMain).Rows.Count Then
                        Select Case e.ColumnIndex
                            Case Me.StatusColumn.Index
                                oRow_Adi = BddMod.oDataSetMain.Tables(ComInfo.sComConst.sV_DbT_MainAddress_ImportMain).Rows(e.RowIndex)
                                iStatusImport = CInt(oRow_Adi(ComInfo.sComConst.sC_Status_Import))
                                Select Case iStatusImport
                                    Case ComInfo.ImportStatus.Import
                                        e.ToolTipText = BddMod.oRM.GetString("STATE_IMPORT_1")
                                    Case ComInfo.ImportStatus.Empty
                                        e.ToolTipText = BddMod.oRM.GetString("STATE_IMPORT_2")
                                    Case ComInfo.ImportStatus.Doublon
                                        e.ToolTipText = BddMod.oRM.GetString("STATE_IMPORT_3")
                                End Select
                            Case Me.CompFlagColumn.Index
                                oRow_Adi = BddMod.oDataSetMain.Tables(ComInfo.sComConst.sV_DbT_MainAddress_ImportMain).Rows(e.RowIndex)
                                stContentUserNote = oRow_Adi(ComInfo.sComConst.sC_Note).ToString
                                If stContentUserNote <> String.Empty Then
                                    e.ToolTipText = stContentUserNote
                                Else
                                    e.ToolTipText = String.Empty
                                End If
                            ' The address tooltip joins address and complement with a line break,
                            ' shows whichever one is not DBNull, or is empty when both are DBNull.
                            Case Me.CompAddressColumn.Index
                                oRow_ADC = BddMod.oDataSetMain.Tables(ComInfo.sComConst.sV_DbT_MainAddress_ImportMain).Rows(e.RowIndex)
                                If oRow_ADC(ComInfo.sComConst.sC_Addr_Address) IsNot System.DBNull.Value Then
                                    If oRow_ADC(ComInfo.sComConst.sC_Addr_Complement) IsNot System.DBNull.Value Then
                                        e.ToolTipText = _
                                            oRow_ADC(ComInfo.sComConst.sC_Addr_Address).ToString & System.Environment.NewLine & oRow_ADC(ComInfo.sComConst.sC_Addr_Complement).ToString
                                    Else
                                        e.ToolTipText = oRow_ADC(ComInfo.sComConst.sC_Addr_Address).ToString
                                    End If
                                Else
                                    If oRow_ADC(ComInfo.sComConst.sC_Addr_Complement) IsNot System.DBNull.Value Then
                                        e.ToolTipText = oRow_ADC(ComInfo.sComConst.sC_Addr_Complement).ToString
                                    Else
                                        e.ToolTipText = String.Empty
                                    End If
                                End If
                        End Select
                    End If
                End If
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, "ERROR_Msg008", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Commits the checkbox edit as soon as the mouse button is released. CellValuePushed then
    ''' updates the table and the counts at once, instead of waiting until the cell loses focus.
    ''' </summary>
    Private Sub DGV_AdBI_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        If e.RowIndex >= 0 Then
            If e.ColumnIndex = Me.ImportCheckColumn.Index Then
                'Force update value bool in cell
                Me.AddressGrid.EndEdit()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Counts the rows whose IsSelect is True and formats MENU_TSL_AdBI_NbSP with the grid row
    ''' count as argument 0 and the selected count as argument 1. For 120 rows with 45 checked,
    ''' those arguments are 120 and 45.
    ''' </summary>
    Private Sub Update_NbSelectedDGVADI()
        Dim iNbSelect As Integer
        Dim oDR_DGVADI As DataRow
        Try
            iNbSelect = 0
            For Each oDR_DGVADI In BddMod.oDataSetMain.Tables(ComInfo.sComConst.sV_DbT_MainAddress_ImportMain).Rows
                If CBool(oDR_DGVADI(ComInfo.sComConst.sC_IsSelect)) Then
                    iNbSelect += 1
                End If
            Next
            Me.TSL_AdBI_NbSP.Text = String.Format(BddMod.oRM.GetString("MENU_TSL_AdBI_NbSP"), Me.AddressGrid.RowCount, iNbSelect)
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, "ERROR_Msg008", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Sets IsSelect on every table row directly, then invalidates the grid so the virtual cells
    ''' are requested again, and refreshes the count. These parameterless versions hold the work;
    ''' the overloads with sender and e below only forward button clicks to them.
    ''' </summary>
    Private Sub Btn_AdBI_AllCheck_Click()
        Dim oDR_DGVADI As DataRow
        Try
            For Each oDR_DGVADI In BddMod.oDataSetMain.Tables(ComInfo.sComConst.sV_DbT_MainAddress_ImportMain).Rows
                If CBool(oDR_DGVADI(ComInfo.sComConst.sC_IsSelect)) = False Then
                    oDR_DGVADI(ComInfo.sComConst.sC_IsSelect) = True
                End If
            Next
            Me.AddressGrid.Invalidate()
            Update_NbSelectedDGVADI()
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, "ERROR_Msg008", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Clears IsSelect on every row, with the same redraw and recount as the select-all version.
    ''' </summary>
    Private Sub Btn_AdBI_NoCheck_Click()
        Dim oDR_DGVADI As DataRow
        Try
            For Each oDR_DGVADI In BddMod.oDataSetMain.Tables(ComInfo.sComConst.sV_DbT_MainAddress_ImportMain).Rows
                If CBool(oDR_DGVADI(ComInfo.sComConst.sC_IsSelect)) Then
                    oDR_DGVADI(ComInfo.sComConst.sC_IsSelect) = False
                End If
            Next
            Me.AddressGrid.Invalidate()
            Update_NbSelectedDGVADI()
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, "ERROR_Msg008", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Selects exactly the rows whose status is Import and clears every other row, so rows with a
    ''' duplicate or empty status are left out of the import.
    ''' </summary>
    Private Sub Btn_AdBI_CheckOnlyNew_Click()
        Dim oDR_DGVADI As DataRow
        Try
            For Each oDR_DGVADI In BddMod.oDataSetMain.Tables(ComInfo.sComConst.sV_DbT_MainAddress_ImportMain).Rows
                If CInt(oDR_DGVADI(ComInfo.sComConst.sC_Status_Import)) = ComInfo.ImportStatus.Import Then
                    oDR_DGVADI(ComInfo.sComConst.sC_IsSelect) = True
                Else
                    'Decoch flag
                    oDR_DGVADI(ComInfo.sComConst.sC_IsSelect) = False
                End If
            Next
            Me.AddressGrid.Invalidate()
            Update_NbSelectedDGVADI()
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, "ERROR_Msg008", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub Btn_AdBI_AllCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Btn_AdBI_AllCheck_Click()
    End Sub
    Private Sub Btn_AdBI_NoCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Btn_AdBI_NoCheck_Click()
    End Sub
    Private Sub Btn_AdBI_CheckOnlyNew_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Btn_AdBI_CheckOnlyNew_Click()
    End Sub
    ''' <summary>
    ''' Rebuilds the comparison grid each time a row of the import grid is entered, but only after
    ''' loading has finished. Only rows whose id is a key in oListADDoublon fill it; otherwise the
    ''' grid stays cleared. Row 0 copies the entered row, row 1 is a separator, and rows from 2
    ''' onward show one existing match each. Cells are copied and filled by column index, so both
    ''' grids must keep the same column order.
    ''' </summary>
    Private Sub DGV_AdBI_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Dim arrayDR_DGVADC() As DataRow
        Dim arrayV_InsertRowADC() As Object
        Dim oDR_ADC As DataRow
        Dim stStatusContent As String
        Dim stUserNoteContent As String
        Dim oRow_AddressFull As DataRow
        Try
            If bFirstLoading = False Then
                'Give init value, because AddressCompare is charging dynamicly, because complexe data
                '- AddressCompare can't fill if empty
                '- AddressCompare update if change value ADIH on line selected
                Me.ComparisonGrid.Rows.Clear()
                If Me.AddressGrid.Rows(e.RowIndex).Cells(Me.StatusColumn.Index).ToolTipText <> BddMod.oRM.GetString("STATE_IMPORT_1") Then
                    If oListADDoublon.ContainsKey(Me.AddressGrid.Rows(e.RowIndex).Cells(Me.IdColumn.Index).Value) Then
                        '-----------------------------------------------------------------------------
                        'Manage Insert header
                        '-----------------------------------------------------------------------------
                        'Init
                        ReDim arrayV_InsertRowADC(Me.ComparisonGrid.ColumnCount - 1)
                        'Take from AD
                        For iInRADC As Integer = 0 To Me.ComparisonGrid.ColumnCount - 1
                            ' Copies the entered row's current cell values for as many columns as
                            ' the comparison grid has; index 0 is then overwritten with the enrich
                            ' icon.
                            arrayV_InsertRowADC(iInRADC) = Me.AddressGrid.Rows(e.RowIndex).Cells(iInRADC).Value
                        Next
                        'Override ToolTipText 
                        'Case StatusImport
                        arrayV_InsertRowADC(0) = BddMod.oIcon.ImageList_growth.Images(ComInfo.sComConst.sNameIm_Growth_Enrich)
                        Me.ComparisonGrid.Rows.Add(arrayV_InsertRowADC)
                        ' Tooltips are set on row 0 after it is added, because Rows.Add takes cell
                        ' values only.
                        Me.ComparisonGrid.Rows(0).Cells(Me.CompStatusColumn.Index).ToolTipText = BddMod.oRM.GetString("STATE_IMPORT_TITLE_7") 'Enrich
                        Me.ComparisonGrid.Rows(0).Cells(Me.CompFlagColumn.Index).ToolTipText = Me.AddressGrid.Rows(e.RowIndex).Cells(Me.FlagColumn.Index).ToolTipText
                        Me.ComparisonGrid.Rows(0).Cells(Me.CompAddressColumn.Index).ToolTipText = Me.AddressGrid.Rows(e.RowIndex).Cells(Me.AddressColumn.Index).ToolTipText
                        'Put header
                        For iInRADI As Integer = 0 To Me.ComparisonGrid.ColumnCount - 1
                            ' Separator row: cells 0 and 1 get the no-note image and the rest stay
                            ' empty. The row is then darkened, shrunk to 4 pixels and frozen.
                            If iInRADI < 2 Then
                                arrayV_InsertRowADC(iInRADI) = BddMod.oIcon.ImageList_item.Images(ComInfo.sComConst.sNameIm_Edit_NoNote)
                            Else
                                arrayV_InsertRowADC(iInRADI) = Nothing
                            End If
                        Next
                        Me.ComparisonGrid.Rows.Add(arrayV_InsertRowADC)
                        Me.ComparisonGrid.Rows(1).DefaultCellStyle.BackColor = GesFineColor.ColorBackDark
                        Me.ComparisonGrid.Rows(1).Height = 4
                        Me.ComparisonGrid.Rows(1).Frozen = True 'Seperate enrich with header 
                        '-----------------------------------------------------------------------------
                        'Loop line reponse oListADDoublon
                        '-----------------------------------------------------------------------------
                        arrayDR_DGVADC = CType(oListADDoublon(Me.AddressGrid.Rows(e.RowIndex).Cells(Me.IdColumn.Index).Value), DataRow())
                        ' Matches start at row index 2, after the copied row and the separator.
                        ' iLine follows each added row so that row's tooltips can be set.
                        Dim iLine As Integer = 2
                        For Each oDR_ADC In arrayDR_DGVADC
                            stUserNoteContent = String.Empty
                            stStatusContent = String.Empty
                            ' Each match gets a fresh value array. stStatusContent collects the
                            ' text for the address tooltip and stUserNoteContent the note text,
                            ' and both are reset for every match.
                            ReDim arrayV_InsertRowADC(Me.ComparisonGrid.ColumnCount - 1)
                            For iInRADC As Integer = 0 To Me.ComparisonGrid.ColumnCount - 1
                                Select Case iInRADC
                                    Case Me.CompStatusColumn.Index
                                        arrayV_InsertRowADC(iInRADC) = BddMod.oIcon.ImageList_item.Images(ComInfo.sComConst.sNameIm_Status_Existing)
                                    Case Me.ClassificationColumn.Index
                                        If oDR_ADC(ComInfo.sComConst.sC_Addr_LastName) IsNot System.DBNull.Value Then
                                            arrayV_InsertRowADC(iInRADC) = oDR_ADC(ComInfo.sComConst.sC_Addr_LastName).ToString
                                        End If
                                    Case Me.NameColumn.Index
                                        If oDR_ADC(ComInfo.sComConst.sC_Type_Classification) IsNot System.DBNull.Value Then
                                            ' Same genre prefix as the import grid, except that
                                            ' here any type that is not DBNull gets the prefix,
                                            ' including 0.
                                            arrayV_InsertRowADC(iInRADC) = _
                                                BddMod.Get_Genre(CType(oDR_ADC(ComInfo.sComConst.sC_Type_Classification), BddMod.GenreLegal)) & _
                                                BddMod.SpaceEx(1) & oDR_ADC(ComInfo.sComConst.sC_Addr_Classification).ToString
                                        Else
                                            arrayV_InsertRowADC(iInRADC) = oDR_ADC(ComInfo.sComConst.sC_Addr_Classification).ToString
                                        End If
                                    Case Me.AddressColumn.Index
                                        If oDR_ADC(ComInfo.sComConst.sC_Addr_Address) IsNot System.DBNull.Value Then
                                            If oDR_ADC(ComInfo.sComConst.sC_Addr_Complement) IsNot System.DBNull.Value Then
                                                stStatusContent = oDR_ADC(ComInfo.sComConst.sC_Addr_Address).ToString & System.Environment.NewLine & oDR_ADC(ComInfo.sComConst.sC_Addr_Complement).ToString
                                            End If
                                            arrayV_InsertRowADC(iInRADC) = oDR_ADC(ComInfo.sComConst.sC_Addr_Address).ToString
                                        Else
                                            If oDR_ADC(ComInfo.sComConst.sC_Addr_Complement) IsNot System.DBNull.Value Then
                                                stStatusContent = oDR_ADC(ComInfo.sComConst.sC_Addr_Complement).ToString
                                            End If
                                        End If
                                    Case Me.CodeColumn.Index
                                        If oDR_ADC(ComInfo.sComConst.sC_Addr_PostalCode) IsNot System.DBNull.Value Then
                                            arrayV_InsertRowADC(iInRADC) = oDR_ADC(ComInfo.sComConst.sC_Addr_PostalCode).ToString
                                        End If
                                    Case Me.CityColumn.Index
                                        If oDR_ADC(ComInfo.sComConst.sC_Addr_City) IsNot System.DBNull.Value Then
                                            arrayV_InsertRowADC(iInRADC) = oDR_ADC(ComInfo.sComConst.sC_Addr_City).ToString
                                        End If
                                    Case Me.CountryColumn.Index
                                        If oDR_ADC(ComInfo.sComConst.sC_Addr_CodeCountry) IsNot System.DBNull.Value Then
                                            ' A country code missing from the country table
                                            ' leaves the cell empty.
                                            oRow_AddressFull = BddMod.oDataSetMain.Tables(ComInfo.sComConst.sTableNameClassCountry).Rows.Find(oDR_ADC(ComInfo.sComConst.sC_Addr_CodeCountry).ToString)
                                            If oRow_AddressFull IsNot Nothing Then arrayV_InsertRowADC(iInRADC) = oRow_AddressFull(ComInfo.sComConst.sC_Addr_Country).ToString
                                        End If
                                    Case Me.Phone1Column.Index
                                        If oDR_ADC(ComInfo.sComConst.sC_Addr_Phone1) IsNot System.DBNull.Value Then
                                            arrayV_InsertRowADC(iInRADC) = oDR_ADC(ComInfo.sComConst.sC_Addr_Phone1).ToString
                                        End If
                                    Case Me.DGV_ADI_f_phone2.Index
                                        If oDR_ADC(ComInfo.sComConst.sC_Addr_Phone2) IsNot System.DBNull.Value Then
                                            arrayV_InsertRowADC(iInRADC) = oDR_ADC(ComInfo.sComConst.sC_Addr_Phone2).ToString
                                        End If
                                    Case Me.Phone3Column.Index
                                        If oDR_ADC(ComInfo.sComConst.sC_Addr_Phone3) IsNot System.DBNull.Value Then
                                            arrayV_InsertRowADC(iInRADC) = oDR_ADC(ComInfo.sComConst.sC_Addr_Phone3).ToString
                                        End If
                                    Case Me.MailColumn.Index
                                        If oDR_ADC(ComInfo.sComConst.sC_Addr_Mail) IsNot System.DBNull.Value Then
                                            arrayV_InsertRowADC(iInRADC) = oDR_ADC(ComInfo.sComConst.sC_Addr_Mail).ToString
                                        End If
                                    Case Me.MailingListColumn.Index
                                        arrayV_InsertRowADC(iInRADC) = BddMod.Get_YesOrNo(CBool(oDR_ADC(ComInfo.sComConst.sC_Addr_Mailinglist)))
                                    Case Me.BirthDateColumn.Index
                                        If oDR_ADC(ComInfo.sComConst.sC_Addr_DateOfBirth) IsNot System.DBNull.Value Then
                                            arrayV_InsertRowADC(iInRADC) = CDate(oDR_ADC(ComInfo.sComConst.sC_Addr_DateOfBirth)).ToShortDateString
                                        End If
                                    Case Me.FlagColumn.Index
                                        ' A note that is not DBNull, even an empty one, shows the
                                        ' note icon; it becomes the tooltip only when it is not
                                        ' empty.
                                        If oDR_ADC(ComInfo.sComConst.sC_Note) IsNot System.DBNull.Value Then
                                            stUserNoteContent = oDR_ADC(ComInfo.sComConst.sC_Note).ToString
                                            arrayV_InsertRowADC(iInRADC) = BddMod.oIcon.ImageList_item.Images(ComInfo.sComConst.sNameIm_Edit_Note)
                                        Else
                                            arrayV_InsertRowADC(iInRADC) = BddMod.oIcon.ImageList_item.Images(ComInfo.sComConst.sNameIm_Edit_NoNote)
                                        End If
                                    Case Else
                                        ' Any other column index, the id column included, is left
                                        ' empty.
                                        arrayV_InsertRowADC(iInRADC) = Nothing
                                End Select
                            Next
                            Me.ComparisonGrid.Rows.Add(arrayV_InsertRowADC)
                            ' Every existing match gets the same status tooltip; note and address
                            ' tooltips are set only when text was collected for them.
                            Me.ComparisonGrid.Rows(iLine).Cells(Me.CompStatusColumn.Index).ToolTipText = BddMod.oRM.GetString("LibADIH_N_F")
                            If stUserNoteContent <> String.Empty Then
                                Me.ComparisonGrid.Rows(iLine).Cells(Me.CompFlagColumn.Index).ToolTipText = stUserNoteContent
                            End If
                            If stStatusContent <> String.Empty Then
                                Me.ComparisonGrid.Rows(iLine).Cells(Me.CompAddressColumn.Index).ToolTipText = stStatusContent
                            End If
                            iLine += 1
                        Next
                        ' Clears the default cell selection of the rebuilt comparison grid.
                        BddMod.DGV_CellDefaultDeselect(Me.ComparisonGrid)
                    End If
                End If
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, "ERROR_Msg008", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' After loading, copies a resized import grid column's width onto the comparison grid column
    ''' at the same index, except the comparison grid's final column. The handler below does the
    ''' reverse, so a resize in either grid keeps both aligned.
    ''' </summary>
    Private Sub DGV_AdBI_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        'Sync Column with DGV BC (AddressComparison)
        Try
            If Not bFirstLoading Then
                'Never sync last column
                If e.Column.Index < Me.ComparisonGrid.Columns.Count - 1 Then
                    Me.ComparisonGrid.Columns(e.Column.Index).Width = e.Column.Width
                End If
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, "ERROR_Msg008", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Reverse of DGV_AdBI_ColumnWidthChanged, bounded by the import grid's column count instead.
    ''' </summary>
    Private Sub DGV_AdBC_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        'Sync Column with DGV BI (AddressIntern)
        Try
            If Not bFirstLoading Then
                'Never sync last column
                If e.Column.Index < Me.AddressGrid.Columns.Count - 1 Then
                    Me.AddressGrid.Columns(e.Column.Index).Width = e.Column.Width
                End If
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, "ERROR_Msg008", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

End Class
