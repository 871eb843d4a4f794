' Rebuilds the transaction list and its summary totals from the in-memory TSO_Data table. It first
' reads the multi-security tree and the form's filter controls to decide whether Label10 shows. It
' then builds a DataTable filter expression and a sort order taken from the grid column showing a
' sort glyph. Next it walks every TSO_Data row, skipping rows outside the filter, to keep running
' cumulative values per TSOS/TSID/PGID key in TSO_DataToDisplay and status-based totals. Finally
' it copies the filtered, sorted rows into TSO_DataToDisplay_Tempo, sizes DataGrid_TypeDuree to
' that count, fills summary rows 1 to 3 of DataGrid_Filter and resets
' SecurityTSSetting.bOnlySortData. The work sits between ThreadCheck plugin start and stop calls.
Imports System.Xml.XPath

Imports GesFineBdd.BddMod
Imports GesFineClass.ClassMod
Imports GesFineClass.DataSetMod
Imports GesFineMsg.MsgMod
Imports GesFineIcon.IconMod

Partial Public Class F_TSOM
    Inherits System.Windows.Forms.Form

    'Refresh de la liste des transactions 
    Private Sub Refresh_spAO(ByVal e As TreeView)

        ' Any exception below jumps to the Catch, so the StopThreadTraceAuto call at the end is
        ' then not reached; the Catch clears the in-progress flag and shows the message with its
        ' stack trace.
        Try

            'Start ThreadCheck of each TS Data Provider
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, "GesFine_Demarrage_ThreadCheck.dll"), "ThreadCheck", "StartThreadTraceAuto", GesFineBdd.BddMod.oRM.GetString("TS_Main_Console_Start_Status"), True)

            ' Stays True unless the multi-security tree reports otherwise; it only decides whether
            ' Label10 is shown.
            Dim bDisplayAllData As Boolean = True

            ' Specific MultiSecurityTS
            If SecurityTSSetting.EnableMultiSecurity = True Then

                ' With no tree passed in, the tree is taken from plugin "13890" through
                ' IPlugin.ReturnControlOfItems; DirectCast throws if the returned control is not a
                ' TreeView, which lands in the Catch.
                If e Is Nothing Then
                    Dim oPlugin As Object = Get_Plugin("13890", True)
                    If oPlugin IsNot Nothing Then
                        e = DirectCast(DirectCast(oPlugin, PluginUIInterface.IPlugin).ReturnControlOfItems(), TreeView)
                    End If
                End If

                If e IsNot Nothing Then
                    Dim psErrmsg As String = String.Empty


                    ' The returned list's iIdList, turned into a string, is the key of the
                    ' top-level node whose child nodes are examined.
                    Dim oSecurityTSList As SecurityList = Get_SecurityListCheck(e, psErrmsg)

                    Dim SubNodeId As Integer = oSecurityTSList.iIdList

                    If e.Nodes(SubNodeId.ToString) IsNot Nothing Then
                        ' The Boolean from Treeview_CtrlAllCheckUnCheck replaces bDisplayAllData;
                        ' if no node has that key, bDisplayAllData stays True.
                        bDisplayAllData = Treeview_CtrlAllCheckUnCheck(True, e.Nodes(SubNodeId.ToString).Nodes, 1)
                    End If

                End If

            End If
            ' Specific MultiSecurityTS


            Dim bEnableDateFunc As Boolean

            ' The date/filter handling is the inverse of this XML menu flag: with the flag True,
            ' psWhere stays empty and no row is filtered out.
            If GesFineBdd.BddMod.GetXml_KeyBoolean(GesFineBdd.BddMod.XmlDocReference, "TS_XMLKey_Menu", "TS_Console_Tlsbtn_ShowTransactionsOnDateOnly_Text") = True Then
                bEnableDateFunc = False
            Else
                bEnableDateFunc = True
            End If

            If bEnableDateFunc = True Then
                ' Label10 is hidden only when no filter control is set and the tree reports all
                ' data. A checked date picker, a non-empty sub-family, ISIN text, or a positive
                ' selection in the other combos shows it. For example, with DTp_DateMin checked
                ' the label shows whatever bDisplayAllData holds. A combo with no selected item
                ' makes SelectedItem.ToString throw here.
                If Me.DTp_DateMin.Checked = False AndAlso _
                   Me.DTp_DateMax.Checked = False AndAlso _
                   Me.Combo_SousFamille.SelectedItem.ToString = String.Empty AndAlso _
                   Me.Txt_Isin.Text = String.Empty AndAlso _
                   Me.Combo_NatureOP_filter.SelectedIndex <= 0 AndAlso _
                   CInt(Me.Combo_Amortissement.SelectedValue) <= 0 AndAlso _
                   CInt(Me.Combo_Type_Filter.SelectedValue) <= 0 Then

                    If bDisplayAllData Then

                        Me.Label10.Visible = False
                    Else

                        Me.Label10.Visible = True

                    End If
                Else
                    Me.Label10.Visible = True

                End If
            Else
                ' With the filter function off, only the tree result decides the label.
                If bDisplayAllData Then

                    Me.Label10.Visible = False
                Else

                    Me.Label10.Visible = True

                End If
            End If

            '=============================
            'Extraire le filtre final du Datagridview 
            '=============================
            Dim psWhere As String = String.Empty

            ' Every clause starts with " AND " so that it can be appended to the "1=1 " prefix
            ' used when the table is selected.
            If bEnableDateFunc = True Then

                ' Index 0 adds no clause; index 1 keeps rows whose ENABLEDTS is true and index 2
                ' keeps rows where it is false. CStr gives "True" or "False", which DataTable
                ' expressions read as Boolean literals.
                If Me.Combo_NatureOP_filter.SelectedIndex = 1 Then
                    psWhere = psWhere & " AND ENABLEDTS= " & CStr(True)
                ElseIf Me.Combo_NatureOP_filter.SelectedIndex = 2 Then
                    psWhere = psWhere & " AND ENABLEDTS= " & CStr(False)
                End If

                '-----------------------

                If Me.DTp_DateMin.Checked = True Then
                    psWhere = psWhere & " AND CREATEDTIMETS>=  " & GesFineBdd.BddMod.FormatDate_DateToBdd(Me.DTp_DateMin.Value) & " "
                End If


                If Me.DTp_DateMax.Checked = True Then
                    ' The upper bound is the picked day moved to 23:59 by taking Date, adding one
                    ' day and removing one minute. For example, 15 March at 10:00 becomes 15 March
                    ' 23:59, so rows created later that day are kept.
                    psWhere = psWhere & " AND CREATEDTIMETS<= " & GesFineBdd.BddMod.FormatDate_TimeToBdd(Me.DTp_DateMax.Value.Date.AddDays(1).AddMinutes(-1)) & " "
                End If

                '-----------------------
                If Me.Combo_SousFamille.SelectedItem.ToString <> String.Empty Then

                    ' Defaults passed to Get_OperatorCondition are the string "VALUEQUANTITYTS"
                    ' and True. Combo_Famille indexes 1, 2 and 3 replace the string and set the
                    ' flag to False. Index 0 or any other index keeps the defaults.
                    Dim pstmessageerr As String = "VALUEQUANTITYTS"
                    Dim pconditionsuccess As Boolean = True

                    Select Case Me.Combo_Famille.SelectedIndex
                        Case 1
                            pstmessageerr = "CRPRICING_NEGOCIED"
                            pconditionsuccess = False
                        Case 2
                            pstmessageerr = "DEBUG"
                            pconditionsuccess = False
                        Case 3
                            pstmessageerr = "INFO"
                            pconditionsuccess = False
                    End Select


                    ' The sub-family, the operator from Combo_Inter_Filter and the two Dc_Taux
                    ' values are combined by Get_OperatorCondition into a single clause.
                    psWhere = psWhere & " AND " & Get_OperatorCondition(Me.Combo_SousFamille.SelectedItem.ToString, Me.Dc_Taux_Min.Value, Me.Combo_Inter_Filter.SelectedItem.ToString, Me.Dc_Taux_Max.Value, pstmessageerr, pconditionsuccess)


                End If
                '-----------------------

                If Me.Combo_Amortissement.SelectedIndex > 0 Then
                    ' Each of these three combos filters only when an item past the first is
                    ' chosen, on UID, TSID and PGID respectively. The first entry means no filter.
                    ' The Label10 test above uses SelectedValue <= 0 for two of them instead.
                    psWhere = psWhere & " AND UID= " & CStr(CInt(Me.Combo_Amortissement.SelectedValue))
                End If

                If Me.Combo_Type_Filter.SelectedIndex > 0 Then
                    psWhere = psWhere & " AND TSID= " & CStr(CInt(Me.Combo_Type_Filter.SelectedValue))
                End If

                If Me.Combo_Nature_Op.SelectedIndex > 0 Then
                    psWhere = psWhere & " AND PGID= " & CStr(CInt(Me.Combo_Nature_Op.SelectedValue))
                End If

                ' ISIN search uses LIKE on LINEMESSAGETS, with the text escaped by SQLLikeSecure
                ' before being quoted. The matching rows' IDTSOS values become an IN list.
                Dim psFilter As String = Me.Txt_Isin.Text
                If psFilter <> String.Empty Then
                    Dim oDrFilterArray() As DataRow = oDataSetMain.Tables("TSO_Data").Select("LINEMESSAGETS Like " & GesFineBdd.BddMod.SQLQuoteSecure(GesFineBdd.BddMod.SQLLikeSecure(Me.Txt_Isin.Text)) & " ")
                    Dim Requete As String = GesFineBdd.BddMod.Get_SQLWhereFromDataRow("IDTSOS", oDrFilterArray, False)

                    If Requete <> String.Empty Then
                        psWhere = psWhere & " AND IDTSOS IN (" & Requete & ") "
                    Else
                        ' With no match, psWhere is replaced by a clause that is always false, so
                        ' the later Select returns no rows at all.
                        psWhere = " AND 1=0"
                    End If

                End If

            End If

            '=============================
            'Ajout de la colonne de sort si GlyphDirectionSort pour le sort des données 
            '=============================
            Dim psSortColumn As String
            Dim pobject As DataGridViewColumn

            ' Returns the column currently showing a sort glyph, or Nothing when none does;
            ' Nothing and unlisted columns sort by DATETIMETS ascending.
            pobject = DGV_Get_ColumnWithGlyph(Me.DataGrid_TypeDuree)

            If pobject IsNot Nothing Then
                ' Ascending glyphs on cl_isin, cl_fam_prog and cl_etat sort by DISPLAYCODETS,
                ' DISPLAYWORDINGTS and STATUSTS. Descending sorts the first two in reverse. Any
                ' other glyph state on cl_etat falls back to DATETIMETS ASC.
                Select Case pobject.Name
                    Case Me.cl_isin.Name
                        If Me.cl_isin.HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
                            psSortColumn = "DISPLAYCODETS ASC"
                        Else
                            psSortColumn = "DISPLAYCODETS DESC"
                        End If
                    Case Me.cl_fam_prog.Name
                        If Me.cl_fam_prog.HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
                            psSortColumn = "DISPLAYWORDINGTS ASC"
                        Else
                            psSortColumn = "DISPLAYWORDINGTS DESC"
                        End If
                    Case Me.cl_etat.Name
                        If Me.cl_etat.HeaderCell.SortGlyphDirection = SortOrder.Ascending Then
                            psSortColumn = "STATUSTS ASC"
                        Else
                            psSortColumn = "DATETIMETS ASC"
                        End If
                    Case Else
                        psSortColumn = "DATETIMETS ASC"
                End Select

            Else
                psSortColumn = "DATETIMETS ASC"

            End If

            '=============================
            'Application du filtre et du tri sur les données 
            '=============================
            If oDataSetMain.Tables("TSO_Data").Columns.Contains("CUMULVALUE_SORT") Then
                ' Removing the column before adding it again gives a fresh, all-DBNull Decimal
                ' column on each run; adding it without the removal would raise a duplicate-name
                ' error.
                oDataSetMain.Tables("TSO_Data").Columns.Remove("CUMULVALUE_SORT")
            End If
            oDataSetMain.Tables("TSO_Data").Columns.Add("CUMULVALUE_SORT", GetType(System.Decimal))

            ' The "1=1 " prefix keeps the expression valid whether psWhere is empty or a chain of
            ' AND clauses; the returned array is in psSortColumn order. psIdListSorted holds the
            ' IDTSOS values of these rows and is used in the loop to test whether a row passed the
            ' filter.
            Dim oDrSortArray() As DataRow = oDataSetMain.Tables("TSO_Data").Select("1=1 " & psWhere, psSortColumn)
            Dim psIdListSorted As String = GesFineBdd.BddMod.Get_SQLWhereFromDataRow("IDTSOS", oDrSortArray, False)

            ' Created on the first call with a composite primary key of TSOS, TSID and PGID so
            ' that Rows.Find returns the single accumulator row of a key; later calls only clear
            ' it.
            If oDataSetMain.Tables("TSO_DataToDisplay") Is Nothing Then
                oDataSetMain.Tables.Add("TSO_DataToDisplay")
                oDataSetMain.Tables("TSO_DataToDisplay").Columns.Add("TSOS", GetType(System.Int64))
                oDataSetMain.Tables("TSO_DataToDisplay").Columns.Add("TSID", GetType(System.Int64))
                oDataSetMain.Tables("TSO_DataToDisplay").Columns.Add("PGID", GetType(System.Int64))
                oDataSetMain.Tables("TSO_DataToDisplay").Columns.Add("VALUECUMULTRANSACTIONTS", GetType(System.Decimal))
                oDataSetMain.Tables("TSO_DataToDisplay").Columns.Add("VALUECUMULTRANSACTIONTSCURRENCY", GetType(System.Decimal))
                oDataSetMain.Tables("TSO_DataToDisplay").Columns.Add("VALUETOTALTS", GetType(System.Decimal))
                oDataSetMain.Tables("TSO_DataToDisplay").Columns.Add("DATATABLETOTALCUMULTS", GetType(System.Object))
                With oDataSetMain.Tables("TSO_DataToDisplay")
                    .PrimaryKey = New DataColumn() {oDataSetMain.Tables("TSO_DataToDisplay").Columns("TSOS"), oDataSetMain.Tables("TSO_DataToDisplay").Columns("TSID"), oDataSetMain.Tables("TSO_DataToDisplay").Columns("PGID")}
                End With
            Else
                oDataSetMain.Tables("TSO_DataToDisplay").Clear()
            End If


            Dim odr As DataRow
            odr = Nothing

            '=============================
            'Ajout de la table temporaire des cumuls sur le même TSO 
            '=============================
            If oDataSetMain.Tables("TS_OC_CumulTemp") Is Nothing Then
                ' Scratch table handed to Get_TSOCalculValueCumul. It is cleared whenever the key
                ' changes, then reloaded from the copy saved on that key's accumulator row.
                oDataSetMain.Tables.Add("TS_OC_CumulTemp")
                oDataSetMain.Tables("TS_OC_CumulTemp").Columns.Add("CRPRICING_NEGOCIED", GetType(System.Decimal))
                oDataSetMain.Tables("TS_OC_CumulTemp").Columns.Add("VALUEQUANTITYTS", GetType(System.Decimal))
                oDataSetMain.Tables("TS_OC_CumulTemp").Columns.Add("DATETIMETS", GetType(System.DateTime))
                oDataSetMain.Tables("TS_OC_CumulTemp").Columns.Add("VALUECUMULTRANSACTIONTS", GetType(System.Decimal))
                oDataSetMain.Tables("TS_OC_CumulTemp").Columns.Add("VALUEQUANTITYCUMULTS", GetType(System.Decimal))
            Else
                oDataSetMain.Tables("TS_OC_CumulTemp").Clear()
            End If


            ' "Rx_DisplayCodeTS" is a starting marker meaning that no DISPLAYCODETS has been seen
            ' yet. The first row replaces it with its code. Any later row with another code
            ' empties it and sets pbSourceDiff, and it then stays empty. Example: codes A, A, B, A
            ' give totals for the two A rows, zero from B on, and the all-securities text in the
            ' summary.
            Dim psIDSecurity As String = "Rx_DisplayCodeTS"                         'Cette variable pemet de savoir si le TSO est sur la même source  
            Dim pbSourceDiff As Boolean = False                                     'Cette variable pemet de savoir si le TSO est sur la même source  
            ' Holds the "TSOS|TSID|PGID" key of the previous row; a change raises pbNewSubSecurity
            ' so that the key's saved cumuls are loaded.
            Dim psEnabledSubSecurity As String = String.Empty
            Dim pbNewSubSecurity As Boolean

            ' The three _Prec values are passed to Get_TSOCalculValueCumul for each row and then
            ' stored on that row's accumulator. The Total values sum amounts and fees by status
            ' over all processed rows.
            Dim gValueCumulTransaction_Prec As Decimal
            Dim gValueCumulTransactionCurrency_Prec As Decimal
            Dim gValueCUMULQuantity_Prec As Decimal
            Dim gValueCumulTotalConfirmFees As Decimal
            Dim gValueCumulTotalConfirm As Decimal
            Dim gValueCumulTotalSecurity As Decimal
            Dim gValueCumulTotalRejectedFees As Decimal
            Dim gValueCumulTotalUnSecurity As Decimal
            Dim gValueCumulTotalRejected As Decimal

            ' Rows are walked in TSO_Data's own order, not in the sorted order, so the running
            ' cumuls follow table order; rows that the filter excludes are skipped.
            For Each ODRDisplaylisttemp As DataRow In oDataSetMain.Tables("TSO_Data").Rows

                'Le Check dans le nodes: entraine le test sur la requetes 
                'Comme le tri interderdiction la comparaison des on estvue sur la table déjà tri donc pas de soucis 
                If bEnableDateFunc = True Then
                    ' An empty psWhere means no filter, so every row is processed without the
                    ' membership test.
                    If psWhere = String.Empty Then
                    ElseIf GesFineBdd.BddMod.Ctrl_IfListsJoined(ODRDisplaylisttemp("IDTSOS").ToString, psIdListSorted, "") = False Then
                        Continue For
                    End If
                End If

                ' Only a change from the previous row's key is detected. A key that comes back
                ' after other keys is reloaded from its stored accumulator row and saved scratch
                ' table, so its running sum continues.
                If psEnabledSubSecurity <> CStr(CInt(ODRDisplaylisttemp("TSOS"))) & "|" & CStr(CInt(ODRDisplaylisttemp("TSID"))) & "|" & CStr(CInt(ODRDisplaylisttemp("PGID"))) Then
                    psEnabledSubSecurity = CStr(CInt(ODRDisplaylisttemp("TSOS"))) & "|" & CStr(CInt(ODRDisplaylisttemp("TSID"))) & "|" & CStr(CInt(ODRDisplaylisttemp("PGID")))
                    pbNewSubSecurity = True
                End If

                'Filtre la note ou sort gère la création du row dans la dataview
                odr = oDataSetMain.Tables("TSO_DataToDisplay").Rows.Find(New Object() {CInt(ODRDisplaylisttemp("TSOS")), CInt(ODRDisplaylisttemp("TSID")), CInt(ODRDisplaylisttemp("PGID"))})
                ' A key seen for the first time gets an accumulator row with zero cumuls;
                ' DATATABLETOTALCUMULTS stays DBNull until the first calculation has stored a
                ' copy.
                If odr Is Nothing Then
                    Dim odrnew As DataRow

                    odrnew = oDataSetMain.Tables("TSO_DataToDisplay").NewRow()
                    odrnew("TSOS") = CInt(ODRDisplaylisttemp("TSOS"))
                    odrnew("TSID") = CInt(ODRDisplaylisttemp("TSID"))
                    odrnew("PGID") = CInt(ODRDisplaylisttemp("PGID"))
                    odrnew("VALUECUMULTRANSACTIONTS") = 0
                    odrnew("VALUECUMULTRANSACTIONTSCURRENCY") = 0
                    odrnew("VALUETOTALTS") = 0
                    oDataSetMain.Tables("TSO_DataToDisplay").Rows.Add(odrnew)

                    odr = odrnew
                End If

                ' A PGID 3 row resets its key's stored cumuls to zero before it is calculated.
                ' Such rows are also kept out of the confirmed and security totals further down.
                If CInt(ODRDisplaylisttemp("PGID")) = 3 Then
                    odr("VALUECUMULTRANSACTIONTS") = 0
                    odr("VALUECUMULTRANSACTIONTSCURRENCY") = 0
                    odr("VALUETOTALTS") = 0

                    oDataSetMain.Tables("TS_OC_CumulTemp").Clear()

                End If

                'Récupérer pour la propriété ci-contre le cumul du precedent 
                If pbNewSubSecurity = True Then
                    ' Starting values for a new key come from its accumulator row, and the scratch
                    ' table is rebuilt by merging that key's saved copy, if one exists.
                    gValueCumulTransaction_Prec = CDec(odr("VALUECUMULTRANSACTIONTS"))
                    gValueCumulTransactionCurrency_Prec = CDec(odr("VALUECUMULTRANSACTIONTSCURRENCY"))
                    gValueCUMULQuantity_Prec = CDec(odr("VALUETOTALTS"))
                    oDataSetMain.Tables("TS_OC_CumulTemp").Clear()

                    If odr("DATATABLETOTALCUMULTS") IsNot DBNull.Value Then
                        oDataSetMain.Tables("TS_OC_CumulTemp").Merge(CType(odr("DATATABLETOTALCUMULTS"), System.Data.DataTable))
                    End If

                    pbNewSubSecurity = False
                End If

                'Modifier pour la transaction en cours ses valeurs de cumul 
                If psIDSecurity <> ODRDisplaylisttemp("DISPLAYCODETS").ToString Then
                    If psIDSecurity = "Rx_DisplayCodeTS" Then
                        psIDSecurity = ODRDisplaylisttemp("DISPLAYCODETS").ToString
                    Else
                        psIDSecurity = String.Empty
                        pbSourceDiff = True
                    End If
                End If

                ' The running values and the scratch table are passed with the row's DATETIMETS
                ' and the row itself; the results are then written back to the key's accumulator
                ' row.
                GesFineBdd.BddMod.Get_TSOCalculValueCumul(CDate(ODRDisplaylisttemp("DATETIMETS")), True, ODRDisplaylisttemp, gValueCumulTransaction_Prec, 0D, gValueCumulTransactionCurrency_Prec, gValueCUMULQuantity_Prec, oDataSetMain.Tables("TS_OC_CumulTemp"), 1D, 1D)

                odr("VALUECUMULTRANSACTIONTS") = gValueCumulTransaction_Prec
                odr("VALUECUMULTRANSACTIONTSCURRENCY") = gValueCumulTransactionCurrency_Prec
                odr("VALUETOTALTS") = gValueCUMULQuantity_Prec
                ' A copy is stored, not the shared scratch table, so later Clear and Merge calls
                ' on the scratch leave the saved state of each key intact.
                odr("DATATABLETOTALCUMULTS") = oDataSetMain.Tables("TS_OC_CumulTemp").Copy()

                '------- Montant TOTAL créé ---------
                '------- Montant TOTAL annulé ----------
                '------- Montant TOTAL non confirmé ----------
                '------- Montant TOTAL déjà traité ----------

                If psIDSecurity <> String.Empty Then
                    ' Operated statuses add fees (VALUE3TS when not null) to the confirmed fees,
                    ' and quantity to Confirm and Security except for PGID 3. Rejected statuses
                    ' add fees to the rejected fees and quantity to both UnSecurity and Rejected.
                    ' Validated-not-treated statuses add only to UnSecurity.
                    ' Deleted_ValidatedequalOperated adds fees and Confirm but not Security. Other
                    ' statuses add nothing. A DBNull VALUEQUANTITYTS makes CDec throw.
                    Select Case CInt(ODRDisplaylisttemp("STATUSTS"))
                        Case TSStatus.Operated, TSStatus.OperatedFromUnconfirmedPositionAccount
                            If ODRDisplaylisttemp("VALUE3TS") IsNot DBNull.Value Then gValueCumulTotalConfirmFees += CDec(ODRDisplaylisttemp("VALUE3TS"))
                            If CInt(ODRDisplaylisttemp("PGID")) <> 3 Then
                                gValueCumulTotalConfirm += CDec(ODRDisplaylisttemp("VALUEQUANTITYTS"))
                                gValueCumulTotalSecurity += CDec(ODRDisplaylisttemp("VALUEQUANTITYTS"))
                            End If
                        Case TSStatus.OperationRejected, TSStatus.OperationRejectedFromUnconfirmedPositionAccount
                            If ODRDisplaylisttemp("VALUE3TS") IsNot DBNull.Value Then gValueCumulTotalRejectedFees += CDec(ODRDisplaylisttemp("VALUE3TS"))
                            gValueCumulTotalUnSecurity += CDec(ODRDisplaylisttemp("VALUEQUANTITYTS"))
                            gValueCumulTotalRejected += CDec(ODRDisplaylisttemp("VALUEQUANTITYTS"))

                        Case TSStatus.ValidatedAndNotTreated, TSStatus.ValidatedAndNotTreatedFromUnconfirmedPositionAccount
                            gValueCumulTotalUnSecurity += CDec(ODRDisplaylisttemp("VALUEQUANTITYTS"))
                        Case TSStatus.Deleted_ValidatedequalOperated
                            If ODRDisplaylisttemp("VALUE3TS") IsNot DBNull.Value Then gValueCumulTotalConfirmFees += CDec(ODRDisplaylisttemp("VALUE3TS"))
                            gValueCumulTotalConfirm += CDec(ODRDisplaylisttemp("VALUEQUANTITYTS"))
                    End Select


                Else
                    ' Once rows from a second display code appear, every total is held at zero for
                    ' all remaining rows.
                    gValueCumulTotalConfirmFees = 0
                    gValueCumulTotalConfirm = 0
                    gValueCumulTotalSecurity = 0
                    gValueCumulTotalRejectedFees = 0
                    gValueCumulTotalUnSecurity = 0
                    gValueCumulTotalRejected = 0
                End If

                '-------------------------------
            Next

            ' Schema clone of TSO_Data that receives the filtered rows in sorted order; ImportRow
            ' copies values and row state, and AcceptChanges then marks every row unchanged.
            If oDataSetMain.Tables("TSO_DataToDisplay_Tempo") Is Nothing Then
                Dim oDatatask As System.Data.DataTable
                oDatatask = oDataSetMain.Tables("TSO_Data").Clone()
                oDatatask.TableName = "TSO_DataToDisplay_Tempo"
                oDataSetMain.Tables.Add(oDatatask)
            Else
                oDataSetMain.Tables("TSO_DataToDisplay_Tempo").Clear()
            End If


            '=============================
            'Application du tri et récupération du tableau de tri
            '=============================

            For Each ODRDatalist As DataRow In oDrSortArray
                oDataSetMain.Tables("TSO_DataToDisplay_Tempo").ImportRow(ODRDatalist)
            Next

            oDataSetMain.Tables("TSO_DataToDisplay_Tempo").AcceptChanges()

            '=============================
            'Application du tri sur le DGV main 
            '=============================
            'Vider les données du DGV
            'Lecture et affectation des données du DGV

            If SecurityTSSetting.bOnlySortData = False Then

                ' Emptying the grid before setting the new row count forces it to start afresh; if
                ' setting the count throws, the error is swallowed and the grid stays at zero
                ' rows.
                Me.DataGrid_TypeDuree.RowCount = 0

                'Dimensionner le nombre de ligne au nombre de row retournés par la requete sql
                Try
                    Me.DataGrid_TypeDuree.RowCount = oDataSetMain.Tables("TSO_DataToDisplay_Tempo").Rows.Count
                Catch ex As Exception
                End Try

                'Récupérer la première Cellule visible
                If Me.DataGrid_TypeDuree.FirstDisplayedCell IsNot Nothing Then Me.DataGrid_TypeDuree.FirstDisplayedCell.Selected = False
                'Enlève le Selected de la cellule après sort car automatiquement positionné sur la premiere cellule

                If pbSourceDiff = False Then '= On n'affiche les cumul que si un filtre vient d'être appliqué et retirer +
                    ' Row 1 shows the confirmed fees and their share of (-Security - ConfirmFees).
                    ' The guard tests the negative of that denominator, so it is never zero at the
                    ' division. Example: Security -1000 and fees -10 give -10 / 1010 * 100 =
                    ' -0.99%.
                    If gValueCumulTotalSecurity + gValueCumulTotalConfirmFees <> 0 Then
                        Me.DataGrid_Filter.Rows(1).Cells(1).Value = GesFineBdd.BddMod.FormatNumber_Transaction(gValueCumulTotalConfirmFees, SecurityTSSetting.A_NbDecimalMax, SecurityTSSetting.A_NbDecimalDisplay, True, False) & GesFineBdd.BddMod.SpaceEx(1) & "(" & _
                                                                           GesFineBdd.BddMod.FormatNumber_Transaction(gValueCumulTotalConfirmFees / (-gValueCumulTotalSecurity - gValueCumulTotalConfirmFees) * 100, 2, 2, True, False) & "%)"

                    Else
                        Me.DataGrid_Filter.Rows(1).Cells(1).Value = "0" & " " & GesFineBdd.BddMod.SpaceEx(1) & "(" & "0" & "%)"
                    End If


                    ' The cell colour is chosen from the Confirm value before the formatted number
                    ' is written.
                    GesFineBdd.BddMod.DGV_CellForecolor(Me.DataGrid_Filter, 1, 2, gValueCumulTotalConfirm, SecurityTSSetting.A_NbDecimalMax)
                    Me.DataGrid_Filter.Rows(1).Cells(2).Value = GesFineBdd.BddMod.FormatNumber_Transaction(gValueCumulTotalConfirm, SecurityTSSetting.A_NbDecimalMax, SecurityTSSetting.A_NbDecimalDisplay, True, False)

                    ' Row 2 shows the rejected fees as a share of Rejected plus RejectedFees,
                    ' guarded by that same sum. Example: 500 and 5 give 5 / 505 * 100 = 0.99%.
                    If gValueCumulTotalRejected + gValueCumulTotalRejectedFees <> 0 Then
                        Me.DataGrid_Filter.Rows(2).Cells(1).Value = GesFineBdd.BddMod.FormatNumber_Transaction(gValueCumulTotalRejectedFees, SecurityTSSetting.A_NbDecimalMax, SecurityTSSetting.A_NbDecimalDisplay, True, False) & GesFineBdd.BddMod.SpaceEx(1) & "(" & _
                                                                           GesFineBdd.BddMod.FormatNumber_Transaction(gValueCumulTotalRejectedFees / (gValueCumulTotalRejected + gValueCumulTotalRejectedFees) * 100, 2, 2, True, False) & "%)"

                    Else
                        Me.DataGrid_Filter.Rows(2).Cells(1).Value = "0" & " " & GesFineBdd.BddMod.SpaceEx(1) & "(" & "0" & "%)"
                    End If

                    GesFineBdd.BddMod.DGV_CellForecolor(Me.DataGrid_Filter, 2, 2, gValueCumulTotalUnSecurity, SecurityTSSetting.A_NbDecimalMax)
                    Me.DataGrid_Filter.Rows(2).Cells(2).Value = GesFineBdd.BddMod.FormatNumber_Transaction(gValueCumulTotalUnSecurity, SecurityTSSetting.A_NbDecimalMax, SecurityTSSetting.A_NbDecimalDisplay, True, False)

                    ' Row 3 shows all fees over -Security + Rejected - ConfirmFees + RejectedFees,
                    ' guarded by that same expression; its second cell is Confirm plus UnSecurity.
                    If -gValueCumulTotalSecurity + gValueCumulTotalRejected - gValueCumulTotalConfirmFees + gValueCumulTotalRejectedFees <> 0 Then
                        Me.DataGrid_Filter.Rows(3).Cells(1).Value = GesFineBdd.BddMod.FormatNumber_Transaction(gValueCumulTotalConfirmFees + gValueCumulTotalRejectedFees, SecurityTSSetting.A_NbDecimalMax, SecurityTSSetting.A_NbDecimalDisplay, True, False) & GesFineBdd.BddMod.SpaceEx(1) & "(" & _
                                                                           GesFineBdd.BddMod.FormatNumber_Transaction((gValueCumulTotalConfirmFees + gValueCumulTotalRejectedFees) / (-gValueCumulTotalSecurity + gValueCumulTotalRejected - gValueCumulTotalConfirmFees + gValueCumulTotalRejectedFees) * 100, 2, 2, True, False) & "%)"

                    Else
                        Me.DataGrid_Filter.Rows(3).Cells(1).Value = "0" & " " & GesFineBdd.BddMod.SpaceEx(1) & "(" & "0" & "%)"
                    End If

                    GesFineBdd.BddMod.DGV_CellForecolor(Me.DataGrid_Filter, 3, 2, gValueCumulTotalConfirm + gValueCumulTotalUnSecurity, SecurityTSSetting.A_NbDecimalMax)
                    Me.DataGrid_Filter.Rows(3).Cells(2).Value = GesFineBdd.BddMod.FormatNumber_Transaction(gValueCumulTotalConfirm + gValueCumulTotalUnSecurity, SecurityTSSetting.A_NbDecimalMax, SecurityTSSetting.A_NbDecimalDisplay, True, False)
                    '-------------------------------
                Else
                    ' When rows came from more than one display code, every summary cell shows the
                    ' all-securities resource text and the colouring is given 0.
                    Me.DataGrid_Filter.Rows(1).Cells(1).Value = GesFineBdd.BddMod.oRM.GetString("TS_Console_Assettools_AllSecurity")
                    Me.DataGrid_Filter.Rows(1).Cells(2).Value = GesFineBdd.BddMod.oRM.GetString("TS_Console_Assettools_AllSecurity")
                    GesFineBdd.BddMod.DGV_CellForecolor(Me.DataGrid_Filter, 1, 2, 0, SecurityTSSetting.A_NbDecimalMax)
                    Me.DataGrid_Filter.Rows(2).Cells(1).Value = GesFineBdd.BddMod.oRM.GetString("TS_Console_Assettools_AllSecurity")
                    Me.DataGrid_Filter.Rows(2).Cells(2).Value = GesFineBdd.BddMod.oRM.GetString("TS_Console_Assettools_AllSecurity")
                    GesFineBdd.BddMod.DGV_CellForecolor(Me.DataGrid_Filter, 2, 2, 0, SecurityTSSetting.A_NbDecimalMax)
                    Me.DataGrid_Filter.Rows(3).Cells(1).Value = GesFineBdd.BddMod.oRM.GetString("TS_Console_Assettools_AllSecurity")
                    Me.DataGrid_Filter.Rows(3).Cells(2).Value = GesFineBdd.BddMod.oRM.GetString("TS_Console_Assettools_AllSecurity")
                    GesFineBdd.BddMod.DGV_CellForecolor(Me.DataGrid_Filter, 3, 2, 0, SecurityTSSetting.A_NbDecimalMax)
                End If

                'Récupérer la première Cellule visible
                If Me.DataGrid_Filter.FirstDisplayedCell IsNot Nothing Then Me.DataGrid_Filter.FirstDisplayedCell.Selected = False
                'Enlève le Selected de la cellule après sort car automatiquement positionné sur la premiere cellule

            Else
                'Juste sortir les colonnes 
                Me.DataGrid_TypeDuree.Invalidate()
            End If


            ' Reset after each run, so a sort-only refresh applies to a single call.
            SecurityTSSetting.bOnlySortData = False


            'Ajout du nombre de ligne affichés à coté des lignes affichés dans le tableau
            Dim pstotalrowcount As String = GesFineBdd.BddMod.SpaceEx(1) & String.Format(GesFineBdd.BddMod.oRM.GetString("TS_Console_NumberOfLineCount"), Me.DataGrid_TypeDuree.RowCount)

            'Ajout du nombre de line total au tableau
            Dim pstotalrowTotalcount As String = String.Empty
            ' The displayed-row count, formatted through the NumberOfLineCount resource, is passed
            ' to the plugin's Reinitialize_SearchBox with an empty total string.
            GesFineBdd.BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, "GesFine_Demarrage_ThreadCheck.dll"), "ThreadCheck", "Reinitialize_SearchBox", "TS_Console_Tlsbtn_ShowTransactionsOnDateOnly_Text", pstotalrowcount, pstotalrowTotalcount)

            'Stop ThreadCheck of each TS Data Provider
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, "GesFine_Demarrage_ThreadCheck.dll"), "ThreadCheck", "StopThreadTraceAuto", True)

        Catch ex As Exception
            ' Cleared on failure so that the global in-progress flag does not stay set after an
            ' aborted refresh.
            SecurityTSVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "TS_Console_Tlsbtn_ShowTransactionsOnDateOnly_Text", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

End Class
