' Styles the BillBookForm and fills its transaction grid. Presentation_F_BBM sets fonts, icons,
' colours and column alignments on the form it is given, and reports success as a Boolean.
' LoadDecimalSettings and RefreshTransactions act only on a form that is created and not disposed,
' and each shows any exception in an error dialog. RefreshTransactions reloads the current
' account's transactions from the database and works out a display date for each row. It then
' builds the row filter kept in _currentFilter and passes the account's decimal settings to the
' amount control and to RefreshTransactionGrid.
Imports GesFineBdd
Imports GesFineIcon
Imports PluginUIInterface
Partial Public Class BillBookForm
    Inherits Form

#Region "Load"
    ''' <summary>
    ''' Styles the form passed in from the shared BddMod font, the icon image lists and the
    ''' GesFineColor palette. Returns True only if every step finishes. If any step throws it
    ''' returns False at once, and the steps already run stay applied.
    ''' </summary>
    Public Function Presentation_F_BBM(ByVal oF_BBM As BillBookForm) As Boolean
        Try
            oF_BBM.Font = BddMod.oFontMain
            BddMod.Set_ScalePanel(oF_BBM, oF_BBM.Controls, Nothing)
            oF_BBM.AddButton.Image = BddMod.oIcon.ImageList_generic.Images(EnumIcon16.plus)
            oF_BBM.GetModifyButton.Image = BddMod.oIcon.ImageList_generic.Images(EnumIcon16.paste)
            oF_BBM.GetTransfersButton.Image = BddMod.oIcon.ImageList_generic.Images(EnumIcon16.cross)
            oF_BBM.GetSynthesisButton.Image = BddMod.oIcon.ImageList_generic.Images(EnumIcon16.search)
            oF_BBM.GetSearchButton.Image = BddMod.oIcon.ImageList_generic.Images(EnumIcon16.delete)
            oF_BBM.GetCalcButton.Image = BddMod.oIcon.ImageList_generic.Images(EnumIcon16.edit)
            oF_BBM.CheckMenu.Image = BddMod.oIcon.ImageList_generic.Images(EnumIcon16.check)
            ' Builds a new Font from the main font's name and size. Its style comes from
            ' Set_FontStyleAddOnly, given the main style and Underline.
            oF_BBM.GetDateMinLabel.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Underline))
            oF_BBM.GetSynthesisSplit.Panel1.BackColor = GesFineColor.ColorBackDark
            oF_BBM.GetMainSplit.Panel1.ForeColor = GesFineColor.ColorTextControl
            oF_BBM.GetDateMaxLabel.ForeColor = GesFineColor.ColorTextTitle
            oF_BBM.GetFilterLabel.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
            oF_BBM.GetFilterLabel.ForeColor = GesFineColor.ColorTextTitle
            oF_BBM.GetFilterLabel.BackColor = GesFineColor.ColorBackFlash
            ' Later assignments replace earlier ones for the same property, so the colour and
            ' alignment lines below win over any value Presentation_DGVReadOnly sets on the main
            ' grid.
            BddMod.Presentation_DGVReadOnly(oF_BBM.GetMainGrid)
            oF_BBM.GetMainGrid.ForeColor = GesFineColor.ColorText
            oF_BBM.GetCheckColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_BBM.GetDateColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_BBM.GetDateConfirmedColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_BBM.GetDateDispoColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_BBM.GetOmitTransactionColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' The balance column is right-aligned in both header and cells, while the date and
            ' omit columns are centred.
            oF_BBM.colBalance.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            oF_BBM.GetDateColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_BBM.GetDateConfirmedColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_BBM.GetDateDispoColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_BBM.GetOmitTransactionColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_BBM.colBalance.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' The synthesis grid gets its shared presentation first, and only then its own column
            ' alignments and per-cell styles.
            BddMod.Presentation_DGVSynthesis(oF_BBM.GetSynthesisGrid)
            oF_BBM.GetNameColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            oF_BBM.GetCreditColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            oF_BBM.colResultTotal.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            oF_BBM.GetBalanceColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Rows(0) throws if the synthesis grid has no rows, and the Catch below turns that
            ' into a False result.
            For Each oCell As DataGridViewCell In oF_BBM.GetSynthesisGrid.Rows(0).Cells
                oCell.Style.BackColor = SystemColors.Control
            Next
            For Each oRow As DataGridViewRow In oF_BBM.GetSynthesisGrid.Rows
                ' Each summary row takes its height from the DefaultRowHeightSummary key of the
                ' reference XML document. Its first cell is set to the Control background, so the
                ' first row and the first column share that colour.
                oRow.Height = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, EnumXMLKey.DefaultRowHeightSummary, String.Empty)
                oRow.Cells(0).Style.BackColor = SystemColors.Control
            Next
            ' Only the top-left synthesis cell is underlined, the same way as the date-min label.
            oF_BBM.GetSynthesisGrid.Rows(0).Cells(0).Style.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Underline))
            oF_BBM.GetSynthesisGrid.ScrollBars = ScrollBars.None
            oF_BBM.GetModifyMenu.Image = BddMod.oIcon.ImageList_generic.Images(EnumIcon16.paste)
            oF_BBM.GetSynthesisMenu.Image = BddMod.oIcon.ImageList_generic.Images(EnumIcon16.search)
            oF_BBM.GetSearchMenu.Image = BddMod.oIcon.ImageList_generic.Images(EnumIcon16.delete)
            oF_BBM.GetAddMenu.Image = BddMod.oIcon.ImageList_generic.Images(EnumIcon16.plus)
            oF_BBM.GetTransfersMenu.Image = BddMod.oIcon.ImageList_generic.Images(EnumIcon16.cross)
            oF_BBM.GetDeleteMenu.Image = BddMod.oIcon.ImageList_generic.Images(EnumIcon16.flag)
            oF_BBM.GetColumnDropDown.Image = BddMod.oIcon.ImageList_generic.Images(EnumIcon16.article)
            ' Both the column and print drop-downs open below and to the left of their buttons.
            oF_BBM.GetColumnDropDown.DropDownDirection = ToolStripDropDownDirection.BelowLeft
            oF_BBM.GetPrintDropDown.Image = BddMod.oIcon.ImageList_graphmenu.Images(EnumIcon16_graphmenu.TransactionConvert)
            oF_BBM.GetPrintProfileMenu.Image = BddMod.oIcon.ImageList_generic.Images(EnumIcon16.copy)
            oF_BBM.GetPageSetupMenu.Image = BddMod.oIcon.ImageList_graphmenu.Images(EnumIcon16_graphmenu.TransactionRealizeConvert)
            oF_BBM.PrintPreviewMenuItem.Image = BddMod.oIcon.ImageList_graphmenu.Images(EnumIcon16_graphmenu.TransactionConvertToProvisionalForPeriodicTransaction)
            oF_BBM.PrintRunMenuItem.Image = BddMod.oIcon.ImageList_graphmenu.Images(EnumIcon16_graphmenu.TransactionConvert)
            oF_BBM.PrintNameTextBox.ForeColor = GesFineColor.ColorTextSelect
            oF_BBM.GetPrintDropDown.DropDownDirection = ToolStripDropDownDirection.BelowLeft
            Return True

        Catch ex As Exception
            ' The exception itself is dropped, so callers can tell only that styling stopped
            ' early.
            Return False

        End Try

    End Function

#End Region

#Region "Launch"

    ''' <summary>
    ''' Reads two decimal counts by running a static function in a settings plugin file under the
    ''' plugin directory. Both calls use the same file and method name and differ only in the
    ''' class-name resource. CInt converts each result to an integer.
    ''' </summary>
    Private Sub LoadDecimalSettings()
        Try
            ' Skips all work while the form is disposing, is disposed or not yet created, so no
            ' plugin call runs against a dead form.
            If Not (Me.Disposing Or Me.IsDisposed) Then
                If Me.Created Then
                    BillBookSetting.A_NbDecimalMax = CInt(BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(AppHost.oPluginCollection.Info.DirectoryPath, My.Resources.oPluginSettingDirectory), My.Resources.oPSFileName), My.Resources.oPCMethod, My.Resources.oPCClassName, Nothing))
                    BillBookSetting.A_NbDecimalDisplay = CInt(BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(AppHost.oPluginCollection.Info.DirectoryPath, My.Resources.oPluginSettingDirectory), My.Resources.oPSFileName), My.Resources.oPCMethod, My.Resources.oPCClassNameOptionsTransaction, Nothing))
                End If
            End If
        Catch ex As Exception
            ' If the second call fails after the first succeeded, A_NbDecimalMax keeps its new
            ' value and A_NbDecimalDisplay keeps its old one. The dialog shows the message and
            ' stack trace.
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, My.Resources.oMsgTitleError, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the transaction data for the current account. It loads the rows, sets a key, builds
    ''' _currentFilter, computes a display date per row, loads the TCP views with that filter, and
    ''' then refreshes the grid with the account's decimal settings.
    ''' </summary>
    Private Sub RefreshTransactions(ByVal oRefresh As BddMod.RefreshType)
        Try
            'Load des données dans la dgv Transaction : 
            If Not (Me.Disposing Or Me.IsDisposed) Then
                If Me.Created Then
                    ' Settings are retrieved through the plugin first, passing a resource string
                    ' and True, before the current account is read.
                    BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(AppHost.oPluginCollection.Info.DirectoryPath, My.Resources.oPluginSettingRelativeDirectory), My.Resources.PSRetrieveSetting, My.Resources.oPSSub, New Object() {BddMod.oRM.GetString(My.Resources.oPSXMLStrKey), True})
                    ' The account id returned by the plugin becomes both _selectedIndex and the
                    ' account condition of the query.
                    Dim iIdAccount As Integer = CInt(BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(AppHost.oPluginCollection.Info.DirectoryPath, My.Resources.oPluginSettingDirectory), My.Resources.oPCIAssemblyName), My.Resources.oPCMethod, My.Resources.oPCMethodGetCurrentUser, Nothing))
                    _selectedIndex = iIdAccount
                    Dim iDepthTCP As Integer = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, EnumXMLKey.DepthDaysTransactionCumulativePeriodic, String.Empty)

                    Dim sSelect As String = My.Resources.oSQLSelect & My.Resources.oSQLStarWhere
                    ' The WHERE text joins the integer values directly. It keeps rows with the
                    ' configured periodic depth, the current account code and validated set to
                    ' true.
                    Dim sSQL As String = My.Resources.oSQLTransactionDepthCumulativePeriodic & My.Resources.oSQLEqual & iDepthTCP & My.Resources.oSQLAnd & My.Resources.oSQLTransactionAccountCode & My.Resources.oSQLEqual & iIdAccount & My.Resources.oSQLAnd &
                                         My.Resources.oSQLTransactionValidated & My.Resources.oSQLEqual & BddMod.Get_BoolToSQL(True)
                    Dim sLimit As String = My.Resources.oSQLOrderByTransactionDate

                    'Vérifie que l'on affiche que les transactions réalisées ou toutes les transactions : 
                    If GetArchivedDisplayCheckBox.Checked = False Then
                        ' Archived rows are excluded only while the archived checkbox is cleared.
                        ' When it is checked, no archived condition is added.
                        sSQL = sSQL & My.Resources.oSQLAnd & "archived" & My.Resources.oSQLEqual & BddMod.Get_BoolToSQL(False)

                    End If
                    Dim sSQLRequestTransaction As String = sSelect & sSQL & sLimit
                    'Chargement des données dans la dataset suivant cette requete : 
                    BddMod.LoadTableBddInTableDts(My.Resources.oDtsTransactionTableName, sSQLRequestTransaction, BddMod.oConnection, BddMod.oDataSetMain, Nothing)
                    ' The primary key is set again after each load, on the transaction ID column.
                    BddMod.oDataSetMain.Tables(My.Resources.oDtsTransactionTableName).PrimaryKey = {BddMod.oDataSetMain.Tables(My.Resources.oDtsTransactionTableName).Columns(My.Resources.oDtsTransactionID)}
                    ' The filter starts as a WHERE clause over the IDs of the rows just loaded.
                    _currentFilter = BddMod.Get_SQLWhereFromDataTable(My.Resources.oDtsTransactionID, My.Resources.oDtsTransactionTableName, BddMod.oDataSetMain, False)


                    Dim oRowsTransaction() As DataRow
                    ' The Select expression keeps loaded rows whose key column equals either
                    ' ActiveKey or Reporting.
                    oRowsTransaction = BddMod.oDataSetMain.Tables(My.Resources.oDtsTransactionTableName).Select(My.Resources.oDtsTransactionActiveKeySelect & CStr(EnumButtonBoxSearchKey.ActiveKey) & My.Resources.oSQLOr &
                        CStr(EnumButtonCurve.Reporting) & My.Resources.oDtsSelectClose)
                    Dim sSQLWhereActiveSelection As String = BddMod.Get_SQLWhereFromDataRow(My.Resources.oDtsTransactionIDRow, oRowsTransaction, False)
                    ' The active selection is joined with OR. If the ID filter is empty, the
                    ' selection becomes the whole filter. If the selection is empty, the filter
                    ' stays unchanged.
                    If sSQLWhereActiveSelection <> String.Empty Then
                        If _currentFilter <> String.Empty Then
                            _currentFilter = _currentFilter & My.Resources.oSQLOr & sSQLWhereActiveSelection

                        Else
                            _currentFilter = sSQLWhereActiveSelection

                        End If
                    End If

                    ' Adds a DateTime column that will hold the date computed for each row in the
                    ' loop below.
                    BddMod.oDataSetMain.Tables(My.Resources.oDtsTransactionTableName).Columns.Add(My.Resources.oDtsPresentationCurrentDate, GetType(DateTime))
                    For Each oRow As DataRow In BddMod.oDataSetMain.Tables(My.Resources.oDtsTransactionTableName).Rows
                        ' CDate throws on a DBNull start date, and the outer Catch then stops the
                        ' whole refresh.
                        Dim date_firstdeb As Date = CDate(oRow(My.Resources.otblTransactionDateDeb))

                        ' A series that has not started yet shows its first start date.
                        If Date.Today < date_firstdeb Then
                            oRow(My.Resources.oDtsPresentationCurrentDate) = date_firstdeb
                        Else
                            Dim datedeb_olddeb As Date

                            ' With no stored previous date, today is used. This makes the
                            ' comparisons below take their "today or later" branches.
                            If oRow(My.Resources.oDtsTransactionDateOldDeb) IsNot DBNull.Value Then
                                datedeb_olddeb = CDate(oRow(My.Resources.oDtsTransactionDateOldDeb))
                            Else
                                datedeb_olddeb = Date.Today
                            End If

                            If oRow(My.Resources.otblTransactionDateFin) IsNot DBNull.Value Then
                                Dim ddatefin As Date = CDate(oRow(My.Resources.otblTransactionDateFin))
                                Dim date_res As Date

                                ' A series whose end date is today or earlier shows
                                ' Date.MaxValue.Date, which is later than any real date.
                                If Date.Today >= ddatefin Then
                                    oRow(My.Resources.oDtsPresentationCurrentDate) = Date.MaxValue.Date

                                ElseIf Date.Today >= datedeb_olddeb Then
                                    ' Computes the next date from the stored previous date. It is
                                    ' kept only if it does not pass the end date, otherwise the
                                    ' maximum date is used.
                                    Call BddMod.UpdateTransactionPeriodicCalculDate(CType(CInt(oRow(My.Resources.otblTransactionTCP)), BddMod.TCPType), date_firstdeb, datedeb_olddeb, date_res)

                                    If date_res <= ddatefin Then
                                        oRow(My.Resources.oDtsPresentationCurrentDate) = date_res

                                    Else
                                        oRow(My.Resources.oDtsPresentationCurrentDate) = Date.MaxValue.Date

                                    End If

                                Else
                                    ' The previous date lies after today, so the loop keeps
                                    ' stepping it back with the inverse calculation until the
                                    ' result is on or before today. It keeps the value from before
                                    ' the last step. For example, if the previous date is 10 days
                                    ' ahead and one inverse step gives 20 days earlier, the loop
                                    ' ends after one pass and the row shows the previous date.
                                    date_res = datedeb_olddeb
                                    Dim date_last As Date

                                    Do
                                        date_last = date_res
                                        Call BddMod.UpdateTransactionPeriodicCalculDateInverse(CType(CInt(oRow(My.Resources.otblTransactionTCP)), BddMod.TCPType), date_firstdeb, date_res, date_res)

                                    Loop Until date_res <= Date.Today

                                    oRow(My.Resources.oDtsPresentationCurrentDate) = date_last

                                End If

                            Else
                                ' Without an end date, no maximum-date case exists. The row always
                                ' gets either the forward-computed date or the result of the
                                ' backward walk.
                                Dim date_temp As Date

                                If Date.Today >= datedeb_olddeb Then
                                    Call BddMod.UpdateTransactionPeriodicCalculDate(CType(CInt(oRow(My.Resources.otblTransactionTCP)), BddMod.TCPType), date_firstdeb, datedeb_olddeb, date_temp)
                                    oRow(My.Resources.oDtsPresentationCurrentDate) = date_temp

                                Else
                                    ' This loop runs the same backward walk as the end-date branch
                                    ' above. It starts from the previous date and keeps the last
                                    ' value that is still after today.
                                    date_temp = datedeb_olddeb
                                    Dim date_prev As Date

                                    Do
                                        date_prev = date_temp
                                        Call BddMod.UpdateTransactionPeriodicCalculDateInverse(CType(CInt(oRow(My.Resources.otblTransactionTCP)), BddMod.TCPType), date_firstdeb, date_temp, date_temp)

                                    Loop Until date_temp <= Date.Today

                                    oRow(My.Resources.oDtsPresentationCurrentDate) = date_prev

                                End If

                            End If

                        End If

                    Next

                    'Chargement des vues de transaction pour la dgv. 
                    Call BddMod.Load_DataTableForTCP(_currentFilter)

                    ' A new holder is created here. It is replaced only when the account plugin
                    ' returns exactly one checked item, so a null result, an empty result or
                    ' several items all leave this new holder in place.
                    Dim oAccountHolder As New BddMod.AccountHolder
                    Dim oPlugin As IPlugin = BddMod.Get_Plugin(My.Resources.oPSAccountCode, True)
                    Dim sDescription As String = Nothing

                    Dim oArrayAccount() As BddMod.AccountHolder = CType(oPlugin.ReturnCheckedItem(sDescription), BddMod.AccountHolder())
                    If Not oArrayAccount Is Nothing Then
                        If oArrayAccount.Length = 1 Then
                            oAccountHolder = oArrayAccount(0)

                        End If
                    End If

                    ' The amount control is formatted with the chosen holder's maximum and
                    ' displayed decimal counts and the global in-progress flag.
                    Call BddMod.NUD_Format_Transaction(GetAmountUpDown, oAccountHolder.iNbDecimalMax, oAccountHolder.iNbDecimalDisplay, BillBookVariable.bGlobalInProgress)
                    'Mise à jour de la synthèse par rapport aux données affichées. 
                    If Me.GetSynthesisGrid.FirstDisplayedCell IsNot Nothing Then Me.GetSynthesisGrid.FirstDisplayedCell.Selected = False

                    ' The grid refresh runs last, after the filter, the display dates and the
                    ' amount format are all in place.
                    Call RefreshTransactionGrid(oAccountHolder)

                End If

            End If

        Catch ex As Exception
            ' Any failure in the steps above ends the refresh, and whatever already ran stays
            ' applied.
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, My.Resources.oMsgTitleError, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

#End Region

End Class
