' Supplies and handles cell values for account grids whose rows mirror, by position, the rows of a
' table in BddMod.oDataSetMain. SetIcon_W814 fills e.Value for a requested cell, turning the row's
' fields into icons or display text according to the column name, which is the prefix pfx plus a
' column constant. SetIcon_B814 handles a value sent back from two columns. For the balance column
' it may ask for confirmation before unchecking, then reruns SetIcon_W814. For the select column
' it writes the flag into two tables and refreshes the pointed total.
' DataGridViewCellFormattingTSO colours the amount columns. AccountBookVariable.bGlobalInProgress
' set to True stops both rendering and colouring, and iSOKeyFirstPart must hold the right value
' before the row-icon column is drawn.
Imports GesFineBdd
Imports GesFineClass
Imports PluginUIInterface

Partial Public Class F_ABM
    Inherits Form

#Region "Calcul total main"

    ''' <summary>
    ''' First part of the two-part primary key used to find a row in the SO table for the row-icon
    ''' column. The second part is the row's TC id. Only that lookup reads it, and as an Integer
    ''' field it holds 0 until it is assigned.
    ''' </summary>
    Private iSOKeyFirstPart As Integer

#End Region

#Region "Toggle item"

    ''' <summary>
    ''' Set icon of grid814 : toogle Billed
    ''' </summary>
    ''' <param name="oDataGridView">Datagrid</param>
    ''' <param name="e">Event of cell</param>
    ''' <param name="stTableName">Name of table associated</param>
    ''' <param name="pfx">Prefix name column Datagridview</param>
    Private Sub SetIcon_W814(ByVal oDataGridView As DataGridView, ByVal e As DataGridViewCellValueEventArgs, _
                            ByVal stTableName As String, ByVal pfx As String)

        ' The guard skips every cell while a global operation runs, when the table is missing, or
        ' when the row index is at or past the table's row count. For example, index 5 in a 5-row
        ' table leaves e.Value unchanged.
        Try
            'formatage des cellules grid
            If AccountBookVariable.bGlobalInProgress = False _
            AndAlso BddMod.oDataSetMain.Tables(stTableName) IsNot Nothing _
            AndAlso e.RowIndex < BddMod.oDataSetMain.Tables(stTableName).Rows.Count Then

                Dim oMyRow As DataRow
                Dim imgCheck As Drawing.Image
                Dim imgNoCheck As Drawing.Image

                Dim oBank As BddMod.AccountHolder

                ' The data row is taken by position, so grid row n must correspond to table row n.
                ' If the table were reordered apart from the grid, each cell would show another
                ' transaction's data.
                oMyRow = BddMod.oDataSetMain.Tables(stTableName).Rows(e.RowIndex)
                ' A column name that matches none of the cases leaves e.Value as the grid supplied
                ' it.
                Select Case oDataGridView.Columns(e.ColumnIndex).Name
                    Case pfx & constDGCanSelect
                        e.Value = oMyRow(cFld_Get_item_USE_SELECT)
                    Case pfx & constDGTypeTransaction
                        ' The link type picks a pair of icons: checked and unchecked. A null link
                        ' type, or any type not listed, falls back to the plain transaction pair.
                        If oMyRow(cFld_Get_item_A_TYPE_LINK) IsNot DBNull.Value Then
                            Select Case CType(oMyRow(cFld_Get_item_A_TYPE_LINK), BddMod.TCLinkType)
                                Case BddMod.TCLinkType.SCHEDULED
                                    imgCheck = BddMod.oIcon.ImageList_item.Images(constIconRecurrent)
                                    imgNoCheck = BddMod.oIcon.ImageList_item.Images(constIconRecurrentNoCheck)
                                Case BddMod.TCLinkType.TRANSFER
                                    imgCheck = BddMod.oIcon.ImageList_item.Images(constIconTransfer)
                                    imgNoCheck = BddMod.oIcon.ImageList_item.Images(constIconTransferNoCheck)
                                Case BddMod.TCLinkType.RECEIPT, _
                                        BddMod.TCLinkType.DEPOSIT, _
                                        BddMod.TCLinkType.INVESTMENT, _
                                        BddMod.TCLinkType.LOAN
                                    imgCheck = BddMod.oIcon.ImageList_item.Images(constIconDoc)
                                    imgNoCheck = BddMod.oIcon.ImageList_item.Images(constIconDocNoCheck)
                                Case Else
                                    imgCheck = BddMod.oIcon.ImageList_item.Images(constIconTransaction)
                                    imgNoCheck = BddMod.oIcon.ImageList_item.Images(constIconTransactionNoCheck)
                            End Select
                        Else
                            imgCheck = BddMod.oIcon.ImageList_item.Images(constIconTransaction)
                            imgNoCheck = BddMod.oIcon.ImageList_item.Images(constIconTransactionNoCheck)
                        End If
                        ' The check flag decides which image of the chosen pair is shown. For
                        ' example, a transfer row with the flag True gets constIconTransfer.
                        If CType(oMyRow(cFld_Get_item_A_CHECK), Boolean) Then
                            e.Value = imgCheck
                        Else
                            e.Value = imgNoCheck
                        End If
                    Case pfx & constDGNote
                        ' The note icon appears only when the information field is neither DBNull
                        ' nor empty. Otherwise the cell gets constIconTransactionNoNote, which
                        ' several columns here use as their blank image.
                        If oMyRow(cMod_Ope1_data_information) IsNot DBNull.Value _
                        AndAlso oMyRow(cMod_Ope1_data_information).ToString <> String.Empty Then
                            e.Value = BddMod.oIcon.ImageList_item.Images(constIconNote)
                        Else
                            e.Value = BddMod.oIcon.ImageList_item.Images(constIconTransactionNoNote)
                        End If
                    Case pfx & constDGImgStatutAccount
                        ' When a location is stored, the row's account is loaded by its bank id,
                        ' and Get_IconLink builds the icon from that account and the location
                        ' text.
                        If oMyRow(cFld_Get_item_location) IsNot DBNull.Value _
                        AndAlso oMyRow(cFld_Get_item_location).ToString <> String.Empty Then
                            oBank = BddMod.Get_AccountData(oMyRow(cFld_Get_item_A_A_ID_BANK))
                            e.Value = BddMod.Get_IconLink(oBank, oMyRow(cFld_Get_item_location).ToString, True)
                        Else
                            e.Value = BddMod.oIcon.ImageList_item.Images(constIconTransactionNoNote)
                        End If
                    Case pfx & constDGImgPointed
                        Dim stCheckBalance As String = String.Empty
                        ' stCheckBalance starts empty and is passed to the marker lookup. If it is
                        ' non-empty afterwards, it names the image taken from the marker image
                        ' list. With a marker but no such name, the plain OK icon is shown. With
                        ' no marker at all, the blank icon is shown.
                        Dim stMarker As String = BddMod.Get_stMarkerFromTC(oMyRow(cFld_Get_item_A_TC_ID), BddMod.TCorTCPorTSO.TC, stCheckBalance)
                        If stMarker <> String.Empty Then
                            If stCheckBalance <> String.Empty Then
                                e.Value = BddMod.oIcon.ImageList_mrk.Images(stCheckBalance)
                            Else
                                e.Value = BddMod.oIcon.ImageList_item.Images(constIconOK)
                            End If
                        Else
                            e.Value = BddMod.oIcon.ImageList_item.Images(constIconTransactionNoNote)
                        End If
                    Case pfx & constDGRow ' modify icone
                        ' The SO table is searched with a two-part key: iSOKeyFirstPart first, then this row's
                        ' TC id. With no match the cell gets the blank icon.
                        Dim oTCorSO As DataRow = _
                                BddMod.oDataSetMain.Tables(constTable_SO).Rows.Find( _
                                    New Object() {iSOKeyFirstPart, CInt(oMyRow(cFld_Get_item_A_TC_ID))})
                        ' A SO row whose should-be-modified field equals 1 gives the yellow icon.
                        ' Any other value, for example 0, gives the green one.
                        If oTCorSO IsNot Nothing Then
                            If CInt(oTCorSO(cFld_Get_SO_A_SO_SHOULD_BE_MODIFIED)) = 1 Then
                                e.Value = BddMod.oIcon.ImageList_item.Images(constDGRowModify_Y) ' yellow icon
                            Else
                                e.Value = BddMod.oIcon.ImageList_item.Images(constDGrowModify_G) ' green icon
                            End If
                        Else
                            e.Value = BddMod.oIcon.ImageList_item.Images(constIconTransactionNoNote)
                        End If
                    Case pfx & constDGAccountName
                        ' Each cell loads its account from the row's bank id and shows the
                        ' decrypted name held by that account data.
                        e.Value = BddMod.Get_AccountData(oMyRow(cFld_Get_item_A_A_ID_BANK)).stNameDecrypted
                    Case pfx & constDGDate
                        ' A row whose TR_A_ID, split amount and child fields are all zero shows
                        ' one short date. If any of them is non-zero, the date, the separator and
                        ' the value date are joined. For example, a split amount of 12.50 produces
                        ' the two-date form.
                        If CInt(oMyRow(cFld_Get_item_TR_A_ID)) = 0 _
                        AndAlso CDec(oMyRow(cFld_Get_item_A_SPLIT_AMOUNT)) = 0 _
                        AndAlso CInt(oMyRow(cFld_Get_item_A_CHILD)) = 0 Then
                            e.Value = CType(oMyRow(cFld_Get_item_A_DATE), Date).ToShortDateString
                        Else
                            e.Value = CType(oMyRow(cFld_Get_item_A_DATE), Date).ToShortDateString & _
                                    constFmt_Char_DateSeparator & _
                                    CType(oMyRow(cFld_Get_item_TR_A_DATE_VALUE), Date).ToShortDateString
                        End If
                    Case pfx & constDGTransactionKind
                        ' The numeric TR_A_ID is cast to TCType, and Get_KindTransaction turns
                        ' that kind into the displayed text.
                        e.Value = BddMod.Get_KindTransaction(CType(CInt(oMyRow(cFld_Get_item_TR_A_ID)), BddMod.TCType))
                    Case pfx & constDGTransactionCheque
                        ' The cheque column builds its text in two stages: a cheque number taken
                        ' from the TC table, then decrypted commentary for card and online payment
                        ' kinds.
                        Dim oTCType As BddMod.TCType = CInt(oMyRow(cFld_Get_item_TR_A_ID))
                        Dim stCheque As String = String.Empty
                        If oMyRow(cFld_Get_item_A_INI) IsNot DBNull.Value AndAlso _
                            oMyRow(cFld_Get_item_A_INI).ToString <> String.Empty Then

                            ' The empty Then branch means rows whose three fields are all zero get
                            ' no cheque number. Only the other rows look up their TC row by TC id
                            ' and format its INI value.
                            If CDec(oMyRow(cFld_Get_item_TR_A_ID)) = 0 AndAlso _
                            CDec(oMyRow(cFld_Get_item_A_SPLIT_AMOUNT)) = 0 AndAlso _
                            CInt(oMyRow(cFld_Get_item_A_CHILD)) = 0 Then
                            Else
                                Dim oTC As DataRow = BddMod.oDataSetMain.Tables(constTable_TC).Rows.Find(CInt(oMyRow(cFld_Get_item_A_TC_ID)))
                                If oTC IsNot Nothing Then
                                    stCheque = oTC(cFld_Get_item_A_INI).ToString()
                                    Dim stMaskEntry As String = String.Empty
                                    ' A cheque mask is taken from the account only for cheque and
                                    ' automatic cheque kinds. Every other kind is formatted with
                                    ' an empty mask.
                                    If oTCType = BddMod.TCType.CHEQUE OrElse _
                                     oTCType = BddMod.TCType.AUTOMATIC_CHEQUE Then
                                        Dim oCptTmp As BddMod.AccountHolder = BddMod.Get_AccountData(oMyRow(cFld_Get_item_A_A_ID_BANK))
                                        stMaskEntry = oCptTmp.stChequeMask
                                    End If
                                    e.Value = BddMod.FormatCheque_BddToDisplay(stCheque, stMaskEntry)
                                End If
                            End If
                        End If

                        ' For credit card, debit card and online payment kinds, non-empty
                        ' commentary is decrypted. If a cheque number was found above, the
                        ' commentary follows it after one space; otherwise it stands alone.
                        If (oTCType = BddMod.TCType.CREDIT_CARD OrElse _
                            oTCType = BddMod.TCType.DEBIT_CARD OrElse _
                            oTCType = BddMod.TCType.ONLINE_PAYMENT) Then
                            If oMyRow(cFld_Get_item_A_COMMENTARY) IsNot DBNull.Value AndAlso _
                                oMyRow(cFld_Get_item_A_COMMENTARY).ToString <> String.Empty Then

                                ' The decryptor is built from two values from Get_StringId: one
                                ' for id 0 and one for the row's bank id. Commentary stored under
                                ' a different account would therefore not decrypt with this pair.
                                Dim oEncrypt As New EncryptData(BddMod.Get_StringId(0, Integer.MaxValue), _
                                                                BddMod.Get_StringId(CInt(oMyRow(cFld_Get_item_A_A_ID_BANK)), Integer.MaxValue))
                                Try
                                    If stCheque <> String.Empty Then
                                        e.Value = stCheque & _
                                                  BddMod.SpaceEx(1) & _
                                                  oEncrypt.DecryptData(oMyRow(cFld_Get_item_A_COMMENTARY).ToString)
                                    Else
                                        e.Value = oEncrypt.DecryptData(oMyRow(cFld_Get_item_A_COMMENTARY).ToString)
                                    End If
                                Catch Exception As Exception
                                    ' A decryption failure shows the localized encryption error
                                    ' text in the cell instead of reaching the outer handler and
                                    ' its dialog.
                                    e.Value = BddMod.oRM.GetString(constErrorEncrypt)
                                End Try

                            End If
                        End If
                    Case pfx & constDGTranactionCategory
                        ' With a category id, the cell shows that category's full path. If the
                        ' category row is not found, e.Value is left unchanged.
                        If oMyRow(cFld_Get_Category_ID) IsNot DBNull.Value Then
                            Dim oCat As DataRow = BddMod.oDataSetMain.Tables(constTable_Category).Rows.Find(CInt(oMyRow(cFld_Get_Category_ID)))
                            If oCat IsNot Nothing Then
                                e.Value = oCat(cFld_Get_Category_full_patch).ToString
                            End If
                        Else
                            ' Without a category id, only rows whose three fields are all zero
                            ' fall back to the TC row's INI text. This is the opposite set of rows
                            ' from the one the cheque column formats.
                            If CDec(oMyRow(cFld_Get_item_TR_A_ID)) = 0 AndAlso _
                            CDec(oMyRow(cFld_Get_item_A_SPLIT_AMOUNT)) = 0 AndAlso _
                            CInt(oMyRow(cFld_Get_item_A_CHILD)) = 0 Then

                                If oMyRow(cFld_Get_item_A_INI) IsNot DBNull.Value AndAlso _
                                    oMyRow(cFld_Get_item_A_INI).ToString <> String.Empty Then

                                    Dim oTC As DataRow = BddMod.oDataSetMain.Tables(constTable_TC).Rows.Find( _
                                                                                         CInt(oMyRow(cFld_Get_item_A_TC_ID)))

                                    If oTC IsNot Nothing Then
                                        e.Value = oTC(cFld_Get_item_A_INI).ToString
                                    End If
                                End If
                            End If
                        End If
                    Case pfx & constDGPlugIn
                        ' The plugin column is filled only when the finance plugin is loaded. Its
                        ' item control is cast to TreeView, and the node texts are looked up in
                        ' that tree.
                        Dim oPluginSTMFinance As Object = BddMod.Get_Plugin(constPlugIn_Finance, False)
                        If oPluginSTMFinance IsNot Nothing Then
                            Dim treeViewMore As TreeView
                            treeViewMore = CType(CType(oPluginSTMFinance, IPlugin).ReturnControlOfItems, TreeView)
                            ' A positive child value shows the category node and the child node
                            ' joined by the combination character, with one space on each side.
                            If CInt(oMyRow(cFld_Get_item_A_CHILD)) > 0 Then
                                e.Value = _
                                    BddMod.Get_CatNodeFromID(treeViewMore, False, oMyRow(cFld_Get_Category_ID_PlugIn), 0).Text & _
                                    BddMod.SpaceEx(1) & _
                                    constFmt_Char_Combinaison & _
                                    BddMod.SpaceEx(1) & _
                                    BddMod.Get_CatNodeFromID(treeViewMore, True, oMyRow(cFld_Get_Category_ID_PlugIn), oMyRow(cFld_Get_item_A_CHILD)).Text

                            Else
                                ' Rows whose TR_A_ID and split amount are both zero, and whose
                                ' child is not positive, get no plugin text.
                                If CInt(oMyRow(cFld_Get_item_TR_A_ID)) <> 0 OrElse _
                                 CDec(oMyRow(cFld_Get_item_A_SPLIT_AMOUNT)) <> 0 Then
                                    ' The filter string joins the field name, "=" and the TC id.
                                    ' For example, TC id 42 gives "<field>=42", so the split rows
                                    ' are matched on their item id against this row's TC id.
                                    Dim oSplit() As DataRow = _
                                           BddMod.oDataSetMain.Tables(constTable_Split_Category).Select(cFld_Get_item_A_ID & "=" & _
                                                                            CInt(oMyRow(cFld_Get_item_A_TC_ID)))
                                    ' More than one split row shows the multi-line text. Exactly
                                    ' one split row with non-null information shows the category
                                    ' path, the child path and that comment. Anything else,
                                    ' including one row with null information, shows the no-line
                                    ' text.
                                    If oSplit.Length > 1 Then
                                        e.Value = BddMod.oRM.GetString(constMulti_Line)
                                    ElseIf oSplit.Length = 1 AndAlso oSplit(0)(cMod_Ope1_data_information) IsNot DBNull.Value Then
                                        e.Value = _
                                            BddMod.Get_CatNodeFromID(treeViewMore, False, oSplit(0)(cFld_Get_Category_ID_SP), 0).Text & _
                                            BddMod.SpaceEx(1) & _
                                            constFmt_Char_Combinaison & _
                                            BddMod.SpaceEx(1) & _
                                            BddMod.Get_CatNodeFromID(treeViewMore, True, oSplit(0)(cFld_Get_Category_ID_SP), oSplit(0)(cFld_Get_item_A_CHILD)).Text & _
                                            BddMod.SpaceEx(2) & _
                                            constFmt_Char_Adn_Comment & _
                                            BddMod.SpaceEx(2) & _
                                            oSplit(0)(cMod_Ope1_data_information).ToString
                                    Else
                                        e.Value = BddMod.oRM.GetString(constNo_Line)

                                    End If
                                End If
                            End If
                        End If
                    Case pfx & constDGMarker
                        ' This uses the same marker lookup as the pointed-icon column, but without
                        ' the check-balance argument, and shows the marker text itself.
                        e.Value = _
                            BddMod.Get_stMarkerFromTC(oMyRow(cFld_Get_item_A_TC_ID), BddMod.TCorTCPorTSO.TC)

                    Case pfx & constDGAmount
                        ' The amount is formatted only when TR_A_ID, the split amount or the child
                        ' is non-zero. A row where all three are zero leaves the cell as it was.
                        Dim decAmount As Decimal = CDec(oMyRow(cFld_Get_item_A_SPLIT_AMOUNT))
                        If CInt(oMyRow(cFld_Get_item_TR_A_ID)) <> 0 OrElse _
                            decAmount <> 0 OrElse _
                            CInt(oMyRow(cFld_Get_item_A_CHILD)) <> 0 Then

                            e.Value = BddMod.FormatNumber_Transaction(decAmount, A_NbDecimalMax, A_NbDecimalDisplay, True, False)

                        End If
                    Case pfx & constDGBalance
                        ' The balance is passed through unformatted. In contrast, the balance at
                        ' pointed is formatted with the same decimal settings as the amount.
                        e.Value = oMyRow(cFld_Get_item_A_BALANCE)
                    Case pfx & constDGBalanceAtPointed
                        e.Value = BddMod.FormatNumber_Transaction(CDec(oMyRow(cFld_Get_item_A_BALANCE_ATPOINTED)), A_NbDecimalMax, A_NbDecimalDisplay, True, False)
                    Case pfx & constDGNum
                        ' This column carries the TC id. SetIcon_B814 reads it back from the grid
                        ' to find the row by primary key, so the column must be present for edits
                        ' to work.
                        e.Value = CInt(oMyRow(cFld_Get_item_A_TC_ID))
                End Select
            End If
        Catch ex As Exception
            ' The handler runs once per cell, so a failure in several cells brings up one dialog
            ' per cell, each with the message and the stack trace.
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, constError, _
                                      MessageBoxButtons.OK, _
                                    MessageBoxIcon.None)

        End Try
    End Sub

    ''' <summary>
    ''' Set toggle if you modify the item
    ''' </summary>
    ''' <param name="oDataGridView">Datagrid</param>
    ''' <param name="e">Event of cell</param>
    ''' <param name="stTableName">Name of table associated</param>
    ''' <param name="pfx">Prefix name column Datagridview</param>
    Private Sub SetIcon_B814(ByVal oDataGridView As DataGridView, ByVal e As DataGridViewCellValueEventArgs, _
                            ByVal stTableName As String, ByVal pfx As String)

        ' Only cells in real rows are handled. The pushed value is read as a Boolean for both of
        ' the handled columns.
        Try
            If e.RowIndex >= 0 Then
                If oDataGridView.Columns(e.ColumnIndex).Name = pfx & constDGBalance Then

                    Dim bCanSelect As Boolean = CType(e.Value, Boolean)
                    ' The row is found by the TC id from the Num cell in constTable_get_item_dg,
                    ' not by position, and its account settings are then loaded from the bank id.
                    Dim iKeyTSO As Integer = CInt(oDataGridView.Rows(e.RowIndex).Cells(pfx & constDGNum).Value)

                    Dim bCanbeSelect As Boolean = False
                    Dim oDataRowTSO_Main As DataRow = _
                            BddMod.oDataSetMain.Tables(constTable_get_item_dg).Rows.Find(iKeyTSO)
                    Dim oAccount As BddMod.AccountHolder = BddMod.Get_AccountData(oDataRowTSO_Main(cFld_Get_item_A_A_ID_BANK))

                    ' Unchecking is refused outright when the account has a validated check
                    ' balance, its validation date type is SelectDate, and the row is already
                    ' checked. Otherwise the user must confirm. The shared deselect flag stays
                    ' False for as long as these dialogs can be shown, and is set back to True on
                    ' both the normal and the exception path.
                    If bCanSelect = False Then ' suppression de la sélection
                        AccountBookVariable.bDeSelectOnLostFocusMain = False
                        ' demande si cela va être pointé??
                        If oAccount.bValidatedCheckBalance AndAlso _
                           oAccount.oValidatedCheckDate = BddMod.ACtrlDateType.SelectDate AndAlso _
                           CBool(oDataRowTSO_Main(cFld_Get_item_A_CHECK)) Then
                            ' réponse interdite

                            BddMod.oMsg.ShowDialog(BddMod.oRM.GetString(constControlDateForUnCheck), _
                                                       BddMod.oRM.GetString(constHelp_General), _
                                                       MessageBoxButtons.OK, _
                                                        MessageBoxIcon.Error)

                        Else

                            Dim stMsg As String
                            ' The confirmation text gets a second paragraph when the row has a
                            ' link of type 1 with a positive link id.
                            If oDataRowTSO_Main(cFld_Get_item_A_ID_LINK) IsNot DBNull.Value AndAlso _
                                CInt(oDataRowTSO_Main(cFld_Get_item_A_TYPE_LINK)) = 1 AndAlso _
                                CInt(oDataRowTSO_Main(cFld_Get_item_A_ID_LINK)) > 0 Then

                                stMsg = BddMod.oRM.GetString(constMsgConfirmPointUnCheck) & _
                                        Environment.NewLine & Environment.NewLine & _
                                        BddMod.oRM.GetString(constMsgConfirmPointUnCheckModif)

                            Else
                                stMsg = BddMod.oRM.GetString(constMsgConfirmPointUnCheck)
                            End If


                            ' The default button is No (Button2). Only an explicit Yes allows the
                            ' change.
                            If BddMod.oMsg.ShowDialog(stMsg, _
                                                            BddMod.oRM.GetString(constHelp_General), _
                                                            MessageBoxButtons.YesNo, _
                                                            MessageBoxIcon.Warning, _
                                                            MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                                bCanbeSelect = True

                            End If

                        End If
                        AccountBookVariable.bDeSelectOnLostFocusMain = True

                    Else
                        ' Setting the value to True needs no confirmation.
                        bCanbeSelect = True
                    End If

                    ' Once accepted, SetIcon_W814 runs again with the same arguments, so e.Value
                    ' is replaced by what that method gives for this column. The plugin-done
                    ' update follows. When the change is refused, e.Value keeps the pushed value.
                    If bCanbeSelect = True Then
                        SetIcon_W814(oDataGridView, e, stTableName, pfx)
                        'modify pour maj le rapproché
                        BddMod.Update_PluginDone(constError)
                    End If
                ElseIf oDataGridView.Columns(e.ColumnIndex).Name = pfx & constDGCanSelect Then

                    ' The select flag is written to the same key in both constTable_get_item_dg
                    ' and the caller's table, so both copies agree.
                    Dim bCanSelect As Boolean = CType(e.Value, Boolean)

                    Dim iKeyTSO As Integer = CInt(oDataGridView.Rows(e.RowIndex).Cells(pfx & constDGNum).Value)
                    'TSO
                    Dim oDataRowTSO As DataRow = _
                            BddMod.oDataSetMain.Tables(constTable_get_item_dg).Rows.Find(iKeyTSO)
                    If oDataRowTSO IsNot Nothing Then
                        oDataRowTSO.BeginEdit()
                        oDataRowTSO(cFld_Get_item_USE_SELECT) = bCanSelect
                        oDataRowTSO.EndEdit()
                        ' AcceptChanges marks each row as unchanged again, so this flag does not
                        ' show up as a pending modification in later change tracking.
                        oDataRowTSO.AcceptChanges()

                        oDataRowTSO = BddMod.oDataSetMain.Tables(stTableName).Rows.Find(iKeyTSO)
                        oDataRowTSO.BeginEdit()
                        oDataRowTSO(cFld_Get_item_USE_SELECT) = bCanSelect
                        oDataRowTSO.EndEdit()
                        oDataRowTSO.AcceptChanges()

                        ' Slot 4 of dcFormulaValues is recomputed only after both tables hold the
                        ' new flag. The header and footer totals are redrawn right after.
                        dcFormulaValues(4) = Calcul_PointedAmountDisplay()
                        ' mise à jour de l'affiche des totaux dans l'entete + pied
                        DisplayPointedTotal()
                    End If
                End If

            End If
        Catch Exception As Exception
            AccountBookVariable.bDeSelectOnLostFocusMain = True
            BddMod.oMsg.ShowDialog(Exception.Message & Environment.NewLine & Exception.StackTrace, constError, _
                                      MessageBoxButtons.OK, _
                                    MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Formatting cell"

    ''' <summary>
    ''' For acount
    ''' </summary>
    Private Sub DataGridViewCellFormattingTSO(ByVal oDataGridView As DataGridView, ByVal e As DataGridViewCellFormattingEventArgs, _
                                              ByVal stTableName As String)
        ' Colouring is skipped while a global operation runs. The amount column is matched with
        ' the grid's own name as its prefix, and the balance at pointed column with the table
        ' name, so each prefix must match how the columns were actually named.
        Try
            If AccountBookVariable.bGlobalInProgress = False Then
                If oDataGridView.Columns(e.ColumnIndex).Name = oDataGridView.Name & constDGAmount OrElse _
                        oDataGridView.Columns(e.ColumnIndex).Name = stTableName & constDGBalanceAtPointed Then
                    BddMod.DGVFormatting_CellForecolor(e)
                End If
            End If
        Catch ex As Exception

            ' Formatting errors are shown with the message and the stack trace, and that cell
            ' keeps its default colours.
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, constError, _
                                      MessageBoxButtons.OK, _
                                   MessageBoxIcon.None)

        End Try

    End Sub

#End Region

End Class
