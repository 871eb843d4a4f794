' Builds the account book form's look and loads its transaction data. Presentation_F_ABM styles
' the form instance it is given and returns a success flag. AccountBookInitializeAccount reads
' decimal settings through a plugin and sets bAccountCommonCurrency. AccountBookInitializeData
' reads that flag, so it must run after AccountBookInitializeAccount for the flag to be current.
' It reloads the transaction table with a running balance, keeps the user's row selection across
' the reload, and fills the statement and checkbook or card combos. Both initializers return early
' on a form that is disposing or not yet created, and show any exception in a dialog.
Imports System.IO
Imports PluginUIInterface
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineBdd.GesFineColor

Partial Public Class F_ABM
    Inherits Form

    ''' <summary>
    ''' Set by AccountBookInitializeAccount and read by AccountBookInitializeData; while False,
    ''' including its default before the first account initialization, the transaction query gets
    ''' "AND 1 = 0" and loads no rows.
    ''' </summary>
    Private bAccountCommonCurrency As Boolean
    ''' <summary>
    ''' Holds the month used by the latest data load, taken from the plugin function
    ''' GetId_Transaction_Id_TypeTransaction_Reconcile; the same value filters Transaction_Month in
    ''' that load.
    ''' </summary>
    Private iAccountBookTCMonthLoaded As Integer
    ''' <summary>
    ''' OR-joined SQL condition on transaction ids, rebuilt at each data load and passed to
    ''' Load_DataTableForTC; it stays empty when no rows load and no rows match the account id test.
    ''' </summary>
    Private sIdTCUsed As String

#Region "FORM LOAD"

#Region "Presentation F_ABM"

    ''' <summary>
    ''' Styles the form passed as oF_ABM, not necessarily Me; returns True only if every step runs,
    ''' and on any exception the remaining steps are skipped and False is returned without a
    ''' message.
    ''' </summary>
    Public Function Presentation_F_ABM(ByVal oF_ABM As F_ABM) As Boolean

        Try
            oF_ABM.Font = oFontMain

            Set_ScalePanel(oF_ABM, oF_ABM.Controls, Nothing)

            oF_ABM.lbl_Font.Cursor = Cursors.Hand        'lbl font
            oF_ABM.lbl_GesFinistrateur.Cursor = Cursors.Hand        'lbl gesfinistrateur
            ' Toolbar icons are looked up by string key; the menu items further down reuse the
            ' same keys so toolbar buttons and menu entries show matching pictures.
            oF_ABM.tsb_Refresh.Image = oIcon.ImageList_generic.Images("3")
            oF_ABM.tsb_Add.Image = oIcon.ImageList_generic.Images("33")
            oF_ABM.tsb_Modify.Image = oIcon.ImageList_generic.Images("35")
            oF_ABM.tsb_Delete.Image = oIcon.ImageList_generic.Images("36")
            oF_ABM.tsb_Print.Image = oIcon.ImageList_generic.Images("42")
            oF_ABM.tsb_Filter.Image = oIcon.ImageList_generic.Images("65")
            oF_ABM.tsb_Setting.Image = oIcon.ImageList_generic.Images("69")

            'controls---------------------------------------------------------------------------------------------------------
            oF_ABM.sc_Main.Panel1MinSize = CType(oF_ABM.sc_Transaction, SplitContainer).Panel1.Height    'splitcontainer
            ' Together with the line above, the main splitter cannot shrink either side below the
            ' height of the first panel of the inner transaction or future split container.
            oF_ABM.sc_Main.Panel2MinSize = CType(oF_ABM.sc_Futur, SplitContainer).Panel1.Height    'splitcontainer
            CType(oF_ABM.sc_Transaction, SplitContainer).Panel1.BackColor = ColorBackDark    'splitcontainer color
            CType(oF_ABM.sc_Futur, SplitContainer).Panel1.BackColor = ColorBackDark    'splitcontainer color

            oF_ABM.lbl_Font.ForeColor = ColorTextTitle     'lbl font
            oF_ABM.lbl_GesFinistrateur.ForeColor = ColorTextTitle     'lbl gesfinistrateur

            ' Each styled control gets its own new Font built from oFontMain's name and size, with
            ' the style returned by Set_FontStyleAddOnly for the requested extra style.
            oF_ABM.lnk_Info.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Underline)) 'link

            oF_ABM.lbl_TotalCheckCB.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold)) 'Total Check or cb
            oF_ABM.lbl_TotalCheckCB.ForeColor = ColorTextTitle
            oF_ABM.lbl_TotalCheckCB.BackColor = ColorBackFlash

            oF_ABM.UcLabelInfo_IInfo_Account_Status.ForeColor = ColorTextSelect 'Info Account Status
            oF_ABM.lbl_AccountCurrency.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold)) 'currency
            oF_ABM.lbl_AccountCurrency.ForeColor = ColorTextAlert
            CType(oF_ABM.sc_Filter, SplitContainer).Panel1.ForeColor = ColorTextControl 'splitcontainer 
            oF_ABM.tc_cb.ForeColor = ColorTextControl

            'dgv
            Presentation_DGVReadOnly(oF_ABM.dgv_Transaction)
            ' For both date and type, headers are centred, while amount headers are right-aligned
            ' to match their cells; the type column's cells keep their default alignment because
            ' only its header is set.
            oF_ABM.col_Transaction_Date.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_ABM.col_Transaction_Type.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_ABM.col_Transaction_Debit.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            oF_ABM.col_Transaction_Credit.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            oF_ABM.col_Transaction_Date.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_ABM.col_Transaction_Debit.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            oF_ABM.col_Transaction_Credit.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' The future grid repeats the transaction grid layout column for column; a change to
            ' one block usually needs the same change in the other.
            Presentation_DGVReadOnly(oF_ABM.dgv_Futur)
            oF_ABM.col_Futur_Date.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_ABM.col_Futur_Type.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_ABM.col_Futur_Debit.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            oF_ABM.col_Futur_Credit.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            oF_ABM.col_Futur_Date.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            oF_ABM.col_Futur_Debit.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            oF_ABM.col_Futur_Credit.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            'row dgv total
            Presentation_DGVSynthesis(oF_ABM.dgv_Total)
            ' Only the amount columns of the totals grid are right-aligned; column 0 keeps its
            ' default alignment.
            oF_ABM.col_Total_Debit.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            oF_ABM.col_Total_Credit.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            oF_ABM.col_Total_Balance.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            oF_ABM.col_Total_Check.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            oF_ABM.col_Total_Futur.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            oF_ABM.col_Total_Final.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Every totals row gets the height stored under the XML key
            ' "AccountBook_dgv_Rows_Height", a control-coloured first cell and alternate-row
            ' colour in cells 4 and 5; cells are addressed by position, so reordering columns
            ' changes which ones are coloured.
            For Each dgvr As DataGridViewRow In oF_ABM.dgv_Total.Rows
                dgvr.Height = GetXml_KeyInteger(XmlDocReference, "AccountBook_dgv_Rows_Height", String.Empty)
                dgvr.Cells(0).Style.BackColor = SystemColors.Control
                dgvr.Cells(4).Style.BackColor = ColorBackAlterRow
                dgvr.Cells(5).Style.BackColor = ColorBackAlterRow
            Next

            ' Runs after the row loop and overrides all of row 0, including cells 4 and 5, so only
            ' later rows keep the alternate colour; with no rows, Rows(0) throws and the function
            ' returns False.
            For Each dgvc As DataGridViewCell In oF_ABM.dgv_Total.Rows(0).Cells
                dgvc.Style.BackColor = SystemColors.Control
            Next

            ' Row 0, cell 0 gets an underlined font, the same treatment given to lnk_Info.
            oF_ABM.dgv_Total.Rows(0).Cells(0).Style.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Underline)) 'link
            oF_ABM.dgv_Total.ScrollBars = ScrollBars.None

            oF_ABM.tsmi_Add.Image = oIcon.ImageList_generic.Images("33")
            oF_ABM.tsmi_Modify.Image = oIcon.ImageList_generic.Images("35")
            oF_ABM.tsmi_Delete.Image = oIcon.ImageList_generic.Images("36")
            oF_ABM.tsmi_Check.Image = oIcon.ImageList_generic.Images("75")
            oF_ABM.tsmi_Uncheck.Image = oIcon.ImageList_generic.Images("78")
            oF_ABM.tsmi_Refresh.Image = oIcon.ImageList_generic.Images("3")
            oF_ABM.tsmi_Reconcile.Image = oIcon.ImageList_generic.Images("81")
            oF_ABM.tsmi_Print.Image = oIcon.ImageList_generic.Images("42")
            oF_ABM.tsmi_CheckAll.Image = oIcon.ImageList_generic.Images("75")
            oF_ABM.tsmi_UncheckAll.Image = oIcon.ImageList_generic.Images("78")
            oF_ABM.tsmi_Account.Image = oIcon.ImageList_item.Images("1")
            oF_ABM.tsmi_Balance.Image = oIcon.ImageList_generic.Images("103")
            oF_ABM.tsmi_CheckBook.Image = oIcon.ImageList_generic.Images("110")
            oF_ABM.tsmi_Statement.Image = oIcon.ImageList_generic.Images("118")
            'ddm export -----------------------------------------------------------------
            oF_ABM.ddm_Export.Image = oIcon.ImageList_generic.Images("127")
            ' Opening to the lower left lets the export menu extend from a button near the right
            ' edge, as is also done for ddm_Copy at the end.
            oF_ABM.ddm_Export.DropDownDirection = ToolStripDropDownDirection.BelowLeft

            oF_ABM.ddm_Copy.Image = oIcon.ImageList_graphmenu.Images("8") 'copy row
            oF_ABM.ddm_Futur.Image = oIcon.ImageList_generic.Images("137") 'add row for futur
            oF_ABM.ddm_Move.Image = oIcon.ImageList_graphmenu.Images("13")     'tcmove 
            oF_ABM.tsmi_CancelMove.Image = oIcon.ImageList_graphmenu.Images("58")     'canceltcmove
            'cms
            oF_ABM.cms_Copy.Image = oIcon.ImageList_graphmenu.Images("8")
            oF_ABM.cms_Title.ForeColor = ColorTextSelect

            oF_ABM.ddm_Copy.DropDownDirection = ToolStripDropDownDirection.BelowLeft 'ddm copy
            ' Reached only when every styling step above completed without an exception.
            Return True

        Catch ex As Exception
            ' The exception is swallowed; the caller sees only False and the form may be partly
            ' styled.
            Return False
        End Try

    End Function

#End Region

#Region "Initialize Account"

    Private Sub AccountBookInitializeAccount()
        Try

            ' Skips all work while the form is being torn down or before its handle exists, so
            ' plugin calls and label writes never reach a dead form.
            If Disposing OrElse IsDisposed OrElse Not Created Then
                Exit Sub
            End If

            ' Both decimal settings come from static functions of class AccountBookSetting in
            ' AccountBookSetting.dll under the plugin directory, each converted with CInt; the
            ' amount filter control below is then formatted with them.
            A_NbDecimalMax = CInt(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(oPluginNumber.Info.DirectoryPath, "AccountBookSetting"), "AccountBookSetting.dll"), "AccountBookSetting", "GetDecimalMax", Nothing))
            A_NbDecimalDisplay = CInt(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(oPluginNumber.Info.DirectoryPath, "AccountBookSetting"), "AccountBookSetting.dll"), "AccountBookSetting", "GetDecimalDisplay", Nothing))
            NUD_Format_Transaction(NUDFiltreMontantMin, A_NbDecimalMax, A_NbDecimalDisplay, bGlobalInProgress)

            ' The tree view of items from the SubNameN2 plugin is handed to
            ' Get_AccountCommonCurrency together with the integer, which starts at 0.
            Dim oTreeView As TreeView = CType(Get_Plugin(SubNameN2, True).ReturnControlOfItems, TreeView)

            Dim iCol_Account_IdInternationalCurrency As Integer
            Dim sInternationalCurrency As String = Get_AccountCommonCurrency(oTreeView, iCol_Account_IdInternationalCurrency)

            'pas rempli si status selectionné a tous
            '----------------------- test si un compte comun est trouvé
            If sInternationalCurrency <> String.Empty OrElse iCol_Account_IdInternationalCurrency = 0 Then
                bAccountCommonCurrency = True
                lbl_AccountCurrency.Text = String.Empty
            Else
                bAccountCommonCurrency = False
                lbl_AccountCurrency.Text = SpaceEx(1) & oRM.GetString("msgcommoncurrencynotfound")
            End If

        Catch ex As Exception

            ' On failure bAccountCommonCurrency keeps whatever value it had before this call.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "msgbxerror", MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

#End Region

#Region "Initialize Data"

    Private Sub AccountBookInitializeData(ByVal iRefreshType As RefreshType)

        Try

            If Disposing OrElse IsDisposed OrElse Not Created Then
                Exit Sub
            End If

            Dim sAccountBookTCPath As String = Path.Combine(oPluginNumber.Info.DirectoryPath, "AccountBookTransaction")
            Dim sDll As String = "AccountBookTransaction.dll"
            Dim sClass As String = "AccountBookTransaction"
            ' Runs a static sub of the AccountBookTransaction plugin with a resource string and
            ' True before any data is reloaded.
            Run_SubStaticFromPlugin(sAccountBookTCPath, sDll, sClass, New Object() {oRM.GetString("post_header_address_1"), True})

            'clear select si pas de reload complet-----------------------------------
            Dim sWhereSelect As String = String.Empty
            ' Before the table is replaced, the ids of rows flagged in the select column are
            ' turned into a WHERE condition so the selection survives the reload; on the first
            ' load the table is absent and nothing is captured.
            If oDataSetMain.Tables(TableAccountBookTransaction) IsNot Nothing Then
                Dim aDataRowFind As DataRow() = oDataSetMain.Tables(TableAccountBookTransaction).Select(ColAccountBook_Select & " = " & CStr(True))
                If aDataRowFind.Length > 0 Then
                    sWhereSelect = "(" & Get_SQLWhereFromDataRow(ColAccountBookTransaction_Id, aDataRowFind, False) & ")"
                End If
            End If

            '-----------------------
            Dim iAccountBookTCMonth As Integer = CInt(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(oPluginNumber.Info.DirectoryPath, "AccountBookSetting"), "AccountBookTransactionType.dll"), "AccountBookSetting", "GetId_Transaction_Id_TypeTransaction_Reconcile", Nothing))
            ' Kept in the field so other parts of the form can use the month of the latest load.
            iAccountBookTCMonthLoaded = iAccountBookTCMonth

            '----------------------- 
            Dim iAccountBookTCYear As Integer = GetXml_KeyInteger(XmlDocReference, "AccountBookTransactionTypecredit", String.Empty)
            ' Adds two computed columns, a balance column starting at 0 and a copy of
            ' Transaction_DebitCredit under the signed column name; the running balance loop below
            ' fills the first from the second.
            Dim sSelect As String = "Select *, " &
                "0 AS " & ColAccountBookTransactionTemp_BalanceEvol & ", " &
                "Transaction_DebitCredit AS " & ColAccountBookTransactionDebitCreditSigned & " " &
                "From " & TableAccountBookTransaction & " "

            ' Year comes from the XML key "AccountBookTransactionTypecredit" and month from the
            ' plugin value above; both are concatenated as integers with only valid transactions
            ' kept.
            Dim sWhere As String = "WHERE Transaction_Year = " & iAccountBookTCYear & " AND Transaction_Month = " & iAccountBookTCMonth & " AND Transaction_Valid = " & Get_BoolToSQL(True)

            ' The running balance loop walks rows in table order, so this sort order decides each
            ' row's balance.
            Dim sOrder As String = " ORDER BY " & stSortData & " "
            '-----------------------

            If Not CBVestigesEntete.Checked Then
                ' Unless CBVestigesEntete is checked, already checked transactions are left out.
                sWhere = sWhere & " AND Transaction_Checked = " & Get_BoolToSQL(False)
            End If

            If Not bAccountCommonCurrency Then
                ' The always-false condition keeps the query and its columns intact but returns no
                ' rows when accounts do not share a currency.
                sWhere &= " AND 1 = 0"
            End If

            'sselect 
            Dim sSelectAll As String = sSelect & sWhere & sOrder

            ' The select column is added after the load with default False, so every freshly
            ' loaded row starts unselected until the saved selection is restored below.
            LoadTableBddInTableDts(TableAccountBookTransaction, sSelectAll, oConnection, oDataSetMain, Nothing)

            Dim oDataColumnTemp As New DataColumn
            With oDataColumnTemp
                .ColumnName = ColAccountBook_Select
                .ReadOnly = False
                .DataType = GetType(Boolean)
                .AllowDBNull = False
                .DefaultValue = False
            End With
            oDataSetMain.Tables(TableAccountBookTransaction).Columns.Add(oDataColumnTemp)

            ' A primary key requires unique Id values among the loaded rows; a duplicate raises an
            ' exception that ends the load in the catch block.
            oDataSetMain.Tables(TableAccountBookTransaction).PrimaryKey = {oDataSetMain.Tables(TableAccountBookTransaction).Columns(ColAccountBookTransaction_Id)}

            'pour TC Again : recupère id TC used 
            sIdTCUsed = Get_SQLWhereFromDataTable(ColAccountBookTransaction_Id, TableAccountBookTransaction, oDataSetMain, False)

            ' Rows whose account id is 2 or 5 contribute their Id_Transaction values, which are
            ' added to sIdTCUsed.
            Dim aDataRowTCNext() As DataRow = oDataSetMain.Tables(TableAccountBookTransaction).Select(ColAccountBookTransaction_Id_Account & " = " & 2 & " OR " & ColAccountBookTransaction_Id_Account & " = " & 5 & " ")
            Dim sDataRow_Where_AfterCurrentMonth As String = Get_SQLWhereFromDataRow(ColAccountBookTransaction_Id_Transaction, aDataRowTCNext, False)

            ' Merges the two conditions: with existing condition A and new condition B the result
            ' is "A OR B", and with no existing condition it is just B.
            If sDataRow_Where_AfterCurrentMonth <> String.Empty Then
                If sIdTCUsed <> String.Empty Then
                    sIdTCUsed = sIdTCUsed & " OR " & sDataRow_Where_AfterCurrentMonth
                Else
                    sIdTCUsed = sDataRow_Where_AfterCurrentMonth
                End If
            End If

            'table TC to set checkbook cb---------------------
            Load_DataTableForTC(sIdTCUsed)

            ' Starting balance is the balance Get_TCBalanceAtDate returns for the loaded month and
            ' year.
            Dim dCurrentBalanceChequeEvol As Decimal = Get_TCBalanceAtDate(iAccountBookTCMonth, iAccountBookTCYear, Nothing, Nothing, False)

            'ligne pour remplir nd_BalanceEvol
            For Each oDataRow As DataRow In oDataSetMain.Tables(TableAccountBookTransaction).Rows
                ' Each row shows the balance before its own amount is removed: starting at 100
                ' with signed amounts 30 then -20, the first row shows 100, the second 70, and the
                ' running value ends at 90.
                oDataRow.Item(ColAccountBookTransactionTemp_BalanceEvol) = dCurrentBalanceChequeEvol
                dCurrentBalanceChequeEvol = dCurrentBalanceChequeEvol - CType(oDataRow.Item(ColAccountBookTransactionDebitCreditSigned), Decimal)
            Next

            'selection---------------
            If sWhereSelect <> String.Empty Then
                ' Reapplies the saved selection; ids that no longer appear after the reload simply
                ' match nothing.
                Dim aDataRowFind As DataRow() = oDataSetMain.Tables(TableAccountBookTransaction).Select(sWhereSelect)
                For Each oDataRow As DataRow In aDataRowFind
                    oDataRow.Item(ColAccountBook_Select) = True
                Next

            End If

            'option multi account ds setting, PAS SELECTIONNEE
            Dim CurrentAccount As AccountHolder = Nothing

            ' In single-account mode CurrentAccount is set only when exactly one holder is
            ' checked; zero or several leave it Nothing.
            If Not EnableMultiAccount Then
                Dim aAccountHolder() As AccountHolder = CType(Get_Plugin(SubNameN2, True).ReturnCheckedItem(Nothing), AccountHolder())

                If aAccountHolder IsNot Nothing AndAlso
                    aAccountHolder.Length = 1 Then
                    CurrentAccount = aAccountHolder(0)
                End If

                'si compte non verifié checkbalance    
                If Not CurrentAccount.bValidatedCheckBalance Then
                    ' When the account's balance is not validated, both labels get the same
                    ' message and icon "38", and the status info text is cleared.
                    lbl_StatusBalance.Text = oRM.GetString("boolcheckbalancefalsecheckuntilmonth")
                    lbl_CheckBookCBNextBalance.Text = oRM.GetString("boolcheckbalancefalsecheckuntilmonth")
                    lbl_StatusBalance.Image = oIcon.ImageList_generic.Images("38")
                    lbl_CheckBookCBNextBalance.Image = oIcon.ImageList_generic.Images("38")
                    UcLabelInfo_IInfo_Account_Status.Text = String.Empty
                End If

                ' The statement choices follow CBVestigesEntete, the same flag that filters
                ' checked transactions.
                Get_BankStatementCombo(CboBox_status_rp, "f_parametreFacture", CBVestigesEntete.Checked, dBankStatement, bGlobalInProgress)
                '-----------------------------
                If CInt(tc_cb.SelectedValue) = 1 Then
                    ' A tc_cb value of 1 fills the combo with checkbooks, while any other value
                    ' fills it with cards; both are filtered by account id, month and year.
                    Get_CheckBookCombo(cbo_chequier, "CBChequier", CurrentAccount.iIdAccount, iIdCheckBook, True, iAccountBookTCMonth, iAccountBookTCYear, True, bGlobalInProgress)
                Else
                    Get_CBCombo(cbo_chequier, "CBCarte", CurrentAccount.iIdAccount, iIdCB, True, iAccountBookTCMonth, iAccountBookTCYear, True, bGlobalInProgress)
                End If

            Else
                If CInt(tc_cb.SelectedValue) = 1 Then
                    ' Multi-account mode passes 0 as the account id to the same combo loaders.
                    Get_CheckBookCombo(cbo_chequier, "CBChequier", 0, iIdCheckBook, True, iAccountBookTCMonth, iAccountBookTCYear, True, bGlobalInProgress)
                Else
                    Get_CBCombo(cbo_chequier, "CBCarte", 0, iIdCB, True, iAccountBookTCMonth, iAccountBookTCYear, True, bGlobalInProgress)
                End If
            End If

            'retrait special focus for dgv total, le focus apparait ligne selectionnée cause validatedanchor
            If dgv_Total.FirstDisplayedCell IsNot Nothing Then
                dgv_Total.FirstDisplayedCell.Selected = False
            End If

            'load old futur
            AccountBookLoadOldFutur(CurrentAccount)

        Catch ex As Exception

            ' An exception at any step stops the remaining ones, including the selection restore
            ' and the load of old future rows, and is shown with its stack trace.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "msgbxerror", MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try


    End Sub

#End Region

#End Region

End Class
