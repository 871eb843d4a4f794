' Saves the security edited in this form: it checks the required fields, then either writes a
' direct UPDATE on T_Security (Modification) or fills CurrentObjectSecurity and hands it to
' Add_Security (Add, AddCopy), then reads the id back. Once a positive id is known, the four
' pending change lists (splits, alerts, lists, classes) get that id written into each item, and
' their SQL is joined into one batch run in a single call. It then keeps the master-fund link
' (T_Security_List and Security_IndiceList) in step with the checkbox, kind and composition
' source. Finally it patches the cached row in oDataSetLive, may start plugin live and split
' updates, rebuilds the time series when currency, decimals or splits changed, reloads the
' selection tree and closes. The flags bNeedUpdateDataSecurityOfLive and
' bNeedUpdateDataPriceOfLive are form state set here and read again before closing.
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports System.Globalization

Partial Public Class F_S
    Inherits System.Windows.Forms.Form

#Region "Enregistrer"

    ''' <summary>
    ''' Runs the whole save in one pass; the method returns early, without saving, while it is
    ''' stepping through the add pages or when validation fails, and the form stays open in both
    ''' cases.
    ''' </summary>
    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Working variables for the loops that write the security id into each pending change;
        ' each item is read from its list, changed, then stored back at the same index so the list
        ' holds the updated item.
        Dim oSecuritySplitUpd As SecuritySplitUpd
        Dim oSecurityAlertUpd As SecurityAlertUpd
        Dim oSecurityListUpd As SecurityListUpd
        Dim oSecurityClassUpd As SecurityClassUpd

        ' Any exception thrown anywhere in the save is caught at the end and shown with its stack
        ' trace; Me.Close is then skipped, so the form stays open.
        Try

            '-----------------------------------------------------------------------------------------------------
            If (Me.eFormType = BddMod.FormType.Add OrElse Me.eFormType = BddMod.FormType.AddCopy) AndAlso Me.tvSecurity.SelectedNode.Index < Me.tvSecurity.Nodes.Count - 1 AndAlso Me.bSaveNode = False Then
                'On va à l'élément de l'arbre suivant
                tvSecurity.SelectedNode = Me.tvSecurity.Nodes.Item(tvSecurity.SelectedNode.Index + 1)
                ' In Add or AddCopy mode, while the selected tree node is not the last one and
                ' bSaveNode is False, the button acts as "Next": it selects the following node and
                ' stops. Example: with 4 nodes and index 1 selected, 1 < 3, so node 2 is selected
                ' and nothing is saved yet.
                Exit Sub
            End If

            '-----------------------------------------------------------------------------------------------------
            'Tous les champs obligatoires sont-ils à leur place?
            Dim bAllNeedValueOK As Boolean

            ' Starts False and becomes True only once all required fields pass and the
            ' missing-price-source case has been accepted; while it stays False the method does
            ' nothing more.
            bAllNeedValueOK = False

            ' Required: a currency, a kind and a nature chosen (SelectedIndex is -1 when nothing
            ' is selected) and a short name that is not blank once trimmed.
            If Me.ComboCurrency.SelectedIndex >= 0 AndAlso Me.TextShortName.Text.Trim <> String.Empty AndAlso Me.ComboKind.SelectedIndex >= 0 AndAlso Me.ComboNature.SelectedIndex >= 0 Then
                'Tout est déjà renseigné
                If CInt(Me.ComboSourcePriceClosing.SelectedValue) = 0 AndAlso CInt(Me.ComboSourcePriceLive.SelectedValue) = 0 Then
                    'Aucune source de cours n'est définie
                    If eFormType = BddMod.FormType.Add Then
                        ' Both closing and live sources are 0, meaning none chosen. Only a plain
                        ' Add asks for confirmation: Yes saves anyway, No jumps to the source
                        ' page. AddCopy and Modification save without asking.
                        If oMsg.ShowDialog(oRM.GetString("msgbox_divnocalccorrect"), oRM.GetString("msgbox_title_information"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            bAllNeedValueOK = True
                        Else
                            ' Nodes.Item with a string looks a node up by key, so the node whose
                            ' key equals the tab page name is selected.
                            tvSecurity.SelectedNode = Me.tvSecurity.Nodes.Item(TabPageSource.Name)
                        End If
                    Else
                        bAllNeedValueOK = True
                    End If
                Else
                    ' At least one of the closing or live price sources is set, so no question is
                    ' needed.
                    bAllNeedValueOK = True
                End If
            Else
                ' A missing required field sends the user back to the general page before the
                ' message is shown.
                tvSecurity.SelectedNode = Me.tvSecurity.Nodes.Item(TabPageGeneral.Name)
                oMsg.ShowDialog(oRM.GetString("msgbox_enter_all_field_security"), oRM.GetString("msgbox_title_information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            '-----------------------------------------------------------------------------------------------------
            If bAllNeedValueOK Then

                ' Lets pending window messages be processed, so the form repaints after the
                ' dialog, before the plugin call runs.
                Application.DoEvents()
                ' Calls the static GetStrRM by name in the language plugin file under the plugin
                ' directory, passing a localized string and True.
                Call Run_SubStaticFromPlugin(IO.Path.Combine(PluginInfo.Info.DirectoryPath, K_Constante.DirectoryLangage), K_Constante.FileLangage, "GetStrRM", New Object() {oRM.GetString("upd_log_source_currency_thridparty"), True})

                '-----------------------------------------------------------------------------------------------------
                Dim bDid As Boolean = False
                ' Reused for every statement below; later it collects the batch for the pending
                ' change lists.
                Dim stSQLQuery As String = String.Empty
                ' Receives the error text from ExecuteSQLNonQuery so it can be added to the
                ' failure message.
                Dim stErrorInfo As String = String.Empty

                ' Any other FormType value leaves bDid False, so only the tree reload, plugin
                ' refresh, optional live update and close run.
                Select Case eFormType
                    '*****************************************************************************************************
                    Case FormType.Modification

                        'Code ISIN
                        Dim tdISIN As String
                        ' Each optional column is turned into a ready SQL literal: text is passed
                        ' through SQLQuoteSecure and wrapped in CharQuote, and an empty value
                        ' becomes K_Constante.CharNull, so the UPDATE can be concatenated
                        ' directly. For the ISIN, occurrences of SpaceEx(1) are removed and the
                        ' result is trimmed before the emptiness test.
                        If Me.TextBoxShort.Text.Replace(SpaceEx(1), String.Empty).Trim <> String.Empty Then
                            tdISIN = K_Constante.CharQuote & SQLQuoteSecure(Me.TextBoxShort.Text.Replace(SpaceEx(1), String.Empty).Trim) & K_Constante.CharQuote
                        Else
                            tdISIN = K_Constante.CharNull
                        End If

                        'Source du cours de clôture
                        Dim idtSourceClosing As String
                        ' The closing source is written whenever it is nonzero, whereas the live,
                        ' indice, split and ISIN sources below are written only when greater than
                        ' 0; any other value gives NULL.
                        If CInt(Me.ComboSourcePriceClosing.SelectedValue) <> 0 Then
                            idtSourceClosing = CInt(Me.ComboSourcePriceClosing.SelectedValue).ToString
                        Else
                            idtSourceClosing = K_Constante.CharNull
                        End If

                        'Source du cours de bourse
                        Dim idtSourceLive As String
                        If CInt(Me.ComboSourcePriceLive.SelectedValue) > 0 Then
                            idtSourceLive = CInt(Me.ComboSourcePriceLive.SelectedValue).ToString
                        Else
                            idtSourceLive = K_Constante.CharNull
                        End If

                        'Source de l'indice boursier
                        Dim idtSourceIndice As String
                        If CInt(Me.ComboSourceIndiceLive.SelectedValue) > 0 Then
                            idtSourceIndice = CInt(Me.ComboSourceIndiceLive.SelectedValue).ToString
                        Else
                            idtSourceIndice = K_Constante.CharNull
                        End If

                        'Source de la composition indicielle
                        Dim idtSourceSplit As String
                        If CInt(Me.ComboSourceIndiceComposition.SelectedValue) > 0 Then
                            idtSourceSplit = CInt(Me.ComboSourceIndiceComposition.SelectedValue).ToString
                        Else
                            idtSourceSplit = K_Constante.CharNull
                        End If

                        'Source de l'ISIN
                        Dim idtSourceISIN As String
                        If CInt(Me.ComboSourceISIN.SelectedValue) > 0 Then
                            idtSourceISIN = CInt(Me.ComboSourceISIN.SelectedValue).ToString
                        Else
                            idtSourceISIN = K_Constante.CharNull
                        End If

                        'Valeur du code du fonds sur le site du fournisseur pour récupérer le cours de clôture
                        Dim tdCodeSourceClosing As String
                        ' A source code is written only when its box is non-empty and enabled, so
                        ' a disabled box gives NULL even if it still holds text. The emptiness
                        ' test uses the untrimmed text, so a box holding only spaces becomes a
                        ' quoted empty string.
                        If Me.TextSourceCodePriceClosing.Text <> String.Empty AndAlso Me.TextSourceCodePriceClosing.Enabled Then
                            tdCodeSourceClosing = K_Constante.CharQuote & SQLQuoteSecure(Me.TextSourceCodePriceClosing.Text.Trim) & K_Constante.CharQuote
                        Else
                            tdCodeSourceClosing = K_Constante.CharNull
                        End If

                        'Valeur du code du fonds sur le site du fournisseur pour récupérer le cours de bourse
                        Dim tdCodeSourceLive As String
                        If Me.TextSourceCodePriceLive.Text <> String.Empty AndAlso Me.TextSourceCodePriceLive.Enabled Then
                            tdCodeSourceLive = K_Constante.CharQuote & SQLQuoteSecure(Me.TextSourceCodePriceLive.Text.Trim) & K_Constante.CharQuote
                        Else
                            tdCodeSourceLive = K_Constante.CharNull
                        End If

                        'Valeur du code du fonds sur le site du fournisseur pour récupérer l'indice boursier
                        Dim tdCodeSourceIndice As String
                        If Me.TextSourceCodeIndiceLive.Text <> String.Empty AndAlso Me.TextSourceCodeIndiceLive.Enabled Then
                            tdCodeSourceIndice = K_Constante.CharQuote & SQLQuoteSecure(Me.TextSourceCodeIndiceLive.Text.Trim) & K_Constante.CharQuote
                        Else
                            tdCodeSourceIndice = K_Constante.CharNull
                        End If

                        'Taux de téléchargement
                        Dim tdPercentage As String
                        ' A rate of 0 or less gives NULL. A positive rate is formatted with the
                        ' invariant culture so the decimal separator is always a dot: 12.5 becomes
                        ' "12.5" even under a culture that writes "12,5".
                        If Me.updPercentage.Value > 0 Then
                            tdPercentage = Me.updPercentage.Value.ToString(CultureInfo.InvariantCulture)
                        Else
                            tdPercentage = K_Constante.CharNull
                        End If

                        'Emetteur
                        Dim tdIssuer As String
                        If Me.TextBoxIssuer.Text.Trim <> String.Empty Then
                            tdIssuer = K_Constante.CharQuote & SQLQuoteSecure(Me.TextBoxIssuer.Text.Trim) & K_Constante.CharQuote
                        Else
                            tdIssuer = K_Constante.CharNull
                        End If

                        'Notes
                        Dim tdNotes As String
                        If Me.TextBoxNotes.Text.Trim <> String.Empty Then
                            tdNotes = K_Constante.CharQuote & SQLQuoteSecure(Me.TextBoxNotes.Text.Trim) & K_Constante.CharQuote
                        Else
                            tdNotes = K_Constante.CharNull
                        End If

                        ' A single UPDATE keyed on CurrentObjectSecurity.iIdSecurity. The currency
                        ' comes from the selected item text, the decimal and year counts are
                        ' converted to Int32, and the division flag goes through Get_BoolToSQL.
                        stSQLQuery = "UPDATE T_Security SET Security_ISIN=" & tdISIN & ", Security_Currency='" & Me.ComboCurrency.SelectedItem.ToString & "', Security_Name='" & SQLQuoteSecure(TextShortName.Text.Trim) & "', Security_Decimal_Max=" & Convert.ToInt32(Me.updDecimalMaxSecurity.Value) & ", Security_Decimal_Max_Price=" & Convert.ToInt32(Me.updDecimalMaxPrice.Value) & ", Security_Decimal_Display=" & Convert.ToInt32(Me.updDecimalDisplayPrice.Value) & ", Security_YearPrice=" & Convert.ToInt32(Me.updNbYearPrice.Value) & ", Nature_Id=" & CInt(Me.ComboNature.SelectedValue) & ", Kind_Id=" & CInt(Me.ComboKind.SelectedValue) & ", ID_Source_Closing=" & idtSourceClosing & ", ID_Source_Live=" & idtSourceLive & ", ID_Source_Indice=" & idtSourceIndice & ", ID_Source_Split=" & idtSourceSplit & ", ID_Source_ISIN=" & idtSourceISIN & ", SourceCodeClosing=" & tdCodeSourceClosing & ", SourceCodeLive=" & tdCodeSourceLive & ", SourceCodeIndice=" & tdCodeSourceIndice & ", DivCalcCorrect=" & Get_BoolToSQL(CBool(Me.ComboBoxDivCalcDivision.SelectedValue)) & ", DivCalcValue=" & tdPercentage & ", Security_Issuer=" & tdIssuer & ", Security_Notes=" & tdNotes & " WHERE Security_Id=" & CurrentObjectSecurity.iIdSecurity & ";"

                        ' On failure bDid stays False, so the split, alert, list and class changes
                        ' and the master-fund steps are all skipped. The
                        ' bNeedUpdateDataSecurityOfLive flag is still set afterwards.
                        If ExecuteSQLNonQuery(stSQLQuery, oConnection, True, False, True, Nothing, stErrorInfo) = False Then
                            oMsg.ShowDialog(oRM.GetString("msgbox_upd_failed") & System.Environment.NewLine & System.Environment.NewLine & stErrorInfo, "msgbox_title_failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            bDid = True

                            'Création d'un split si le nombre d'années de cours a augmenté
                            If Me.updNbYearPrice.Value > CurrentObjectSecurity.iNbYearPrice Then
                                ' The year count is higher than the value loaded for this
                                ' security, so a split of type 2 is inserted. Its dates are today
                                ' minus the new year count: for example, moving from 3 to 5 years
                                ' uses today minus 5 years.
                                stSQLQuery = String.Concat("INSERT INTO T_SecuritySplit (ID_Security, SecuritySplit_CreateDate, SecuritySplit_CreateUser, SecuritySplit_Type, SecuritySplit_Rate) VALUES (", CurrentObjectSecurity.iIdSecurity, ",", FormatDate_DateToBdd(Date.Today.AddYears(-Convert.ToInt32(Me.updNbYearPrice.Value))), ",", CurrentObjectSecurity.iIdSecurity, ",", CStr(2), ",", FormatDate_DateToBdd(Date.Today.AddYears(-Convert.ToInt32(Me.updNbYearPrice.Value))), ")")
                                ' The result is not checked. Get_Split then reloads the form's
                                ' splits so the new row appears.
                                ExecuteSQLNonQuery(stSQLQuery, oConnection, True, True, True, Nothing, String.Empty)
                                Get_Split()
                            End If
                        End If

                        ' MAJ si besoin la data de temps réel
                        bNeedUpdateDataSecurityOfLive = True

                        '*****************************************************************************************************
                    Case FormType.Add, FormType.AddCopy

                        ' In add mode every form value is copied into CurrentObjectSecurity, which
                        ' is what Add_Security receives. The ISIN keeps its inner spaces removed
                        ' but is not trimmed.
                        CurrentObjectSecurity.stName = Me.TextShortName.Text.Trim
                        CurrentObjectSecurity.stISIN = Me.TextBoxShort.Text.Replace(SpaceEx(1), String.Empty)
                        CurrentObjectSecurity.stCurrency = Me.ComboCurrency.SelectedItem.ToString
                        CurrentObjectSecurity.oNature = CType(Me.ComboNature.SelectedValue, SNature)
                        CurrentObjectSecurity.oKind = CType(Me.ComboKind.SelectedValue, SKind)
                        ' A new or copied security starts with no master-list link. This keeps the
                        ' master-fund rename below from running, and lets the new-master branch
                        ' create a list if the conditions hold.
                        CurrentObjectSecurity.iIndiceListe = 0
                        CurrentObjectSecurity.stIssuer = Me.TextBoxIssuer.Text.Trim
                        CurrentObjectSecurity.stNotes = Me.TextBoxNotes.Text.Trim
                        CurrentObjectSecurity.iSourcePriceClosing = CType(Me.ComboSourcePriceClosing.SelectedValue, Integer)
                        CurrentObjectSecurity.iSourcePriceLive = CType(Me.ComboSourcePriceLive.SelectedValue, Integer)
                        CurrentObjectSecurity.iSourceIndiceLive = CType(Me.ComboSourceIndiceLive.SelectedValue, Integer)
                        CurrentObjectSecurity.iSourceIndiceComposition = CType(Me.ComboSourceIndiceComposition.SelectedValue, Integer)
                        CurrentObjectSecurity.iSourceISIN = CType(Me.ComboSourceISIN.SelectedValue, Integer)
                        CurrentObjectSecurity.stCodeSourcePriceClosing = Me.TextSourceCodePriceClosing.Text
                        CurrentObjectSecurity.stCodeSourcePriceLive = Me.TextSourceCodePriceLive.Text
                        CurrentObjectSecurity.stCodeSourceIndiceLive = Me.TextSourceCodeIndiceLive.Text
                        CurrentObjectSecurity.bRatioDownloadDivision = CBool(Me.ComboBoxDivCalcDivision.SelectedValue)
                        CurrentObjectSecurity.dcRatioDownload = Me.updPercentage.Value
                        CurrentObjectSecurity.iNbYearPrice = Convert.ToInt32(Me.updNbYearPrice.Value)
                        CurrentObjectSecurity.iDecimalMaxSecurity = Convert.ToInt32(Me.updDecimalMaxSecurity.Value)
                        CurrentObjectSecurity.iDecimalMaxPrice = Convert.ToInt32(Me.updDecimalMaxPrice.Value)
                        CurrentObjectSecurity.iDecimalDisplayPrice = Convert.ToInt32(Me.updDecimalDisplayPrice.Value)

                        ' Success is judged only by a non-empty string returned by Add_Security.
                        If Add_Security(CurrentObjectSecurity, True) <> String.Empty Then
                            bDid = True
                        End If

                        If bDid Then
                            ' The new id is looked up by the trimmed name. If the lookup gives 0
                            ' or less, the pending lists and master-fund steps below are skipped.
                            CurrentObjectSecurity.iIdSecurity = Get_SecurityIdFromBdd(CurrentObjectSecurity.stName)
                        End If

                End Select

                '-----------------------------------------------------------------------------------------------------
                If bDid = True AndAlso CurrentObjectSecurity.iIdSecurity > 0 Then

                    ' The pending changes are gathered here into one multi-statement batch, each
                    ' part preceded by a newline, and run in a single ExecuteSQLNonQuery call.
                    stSQLQuery = String.Empty
                    Dim bSplitsUpdate As Boolean = False
                    Dim iIndice As Integer

                    ' Pending split items get the current security id. For a new security they
                    ' could not carry it before Add_Security ran.
                    If ArrayListSecuritySplitChange.Count > 0 Then
                        For iIndice = 0 To ArrayListSecuritySplitChange.Count - 1
                            oSecuritySplitUpd = CType(ArrayListSecuritySplitChange(iIndice), SecuritySplitUpd)
                            oSecuritySplitUpd.strSplit.iIdSecurity = CurrentObjectSecurity.iIdSecurity
                            ArrayListSecuritySplitChange(iIndice) = oSecuritySplitUpd
                        Next
                        ' bSplitsUpdate later triggers the split reload and, in Modification, the
                        ' time-series rebuild.
                        stSQLQuery &= Environment.NewLine & Get_SQLUpdateSecuritySplit(ArrayListSecuritySplitChange)
                        bSplitsUpdate = True

                        'Pour mettre à jour les cours de la vue boursière
                        bNeedUpdateDataPriceOfLive = True
                    End If

                    If ArrayListSecurityAlertChange.Count > 0 Then
                        For iIndice = 0 To ArrayListSecurityAlertChange.Count - 1
                            oSecurityAlertUpd = CType(ArrayListSecurityAlertChange(iIndice), SecurityAlertUpd)
                            oSecurityAlertUpd.strAlert.iIdSecurity = CurrentObjectSecurity.iIdSecurity
                            ArrayListSecurityAlertChange(iIndice) = oSecurityAlertUpd
                            ' For each alert change of kind Insert, an extra UPDATE on
                            ' T_SecurityAlert is appended. It sets TypeAllocation_Id and the last
                            ' date (the last working day up to today) for every alert row of this
                            ' security. These UPDATEs come in the batch before the statements from
                            ' Get_SQLUpdateSecurityAlert.
                            If oSecurityAlertUpd.UpdateKind = UpdateType.Insert Then
                                stSQLQuery &= Environment.NewLine & "UPDATE T_SecurityAlert SET TypeAllocation_Id = " & oSecurityAlertUpd.strAlert.iIdAlert & ", SecurityAlert_LastDate = " & FormatDate_DateToBdd(Get_DateLastWorkingDay(Date.Today, CultureInfo.CurrentCulture, WorkingDayType.Auto)) & " WHERE ID_Security = " & CStr(CurrentObjectSecurity.iIdSecurity) & ";"
                            End If
                        Next
                        stSQLQuery &= Environment.NewLine & Get_SQLUpdateSecurityAlert(ArrayListSecurityAlertChange)

                        'Pour mettre à jour les cours de la vue boursière
                        bNeedUpdateDataPriceOfLive = True
                    End If

                    If ArrayListSecurityListChange.Count > 0 Then
                        For iIndice = 0 To ArrayListSecurityListChange.Count - 1
                            oSecurityListUpd = CType(ArrayListSecurityListChange(iIndice), SecurityListUpd)
                            ' List changes hold the security id as a string, unlike the other
                            ' change types.
                            oSecurityListUpd.stIdSecurity = CurrentObjectSecurity.iIdSecurity.ToString
                            ArrayListSecurityListChange(iIndice) = oSecurityListUpd
                        Next
                        stSQLQuery &= Environment.NewLine & Get_SQLUpdateSecurityList(ArrayListSecurityListChange)
                    End If

                    If ArrayListSecurityClassChange.Count > 0 Then
                        For iIndice = 0 To ArrayListSecurityClassChange.Count - 1
                            oSecurityClassUpd = CType(ArrayListSecurityClassChange(iIndice), SecurityClassUpd)
                            oSecurityClassUpd.iIdSecurity = CurrentObjectSecurity.iIdSecurity
                            ArrayListSecurityClassChange(iIndice) = oSecurityClassUpd
                        Next
                        stSQLQuery &= Environment.NewLine & Get_SQLUpdateSecurityClass(ArrayListSecurityClassChange)
                    End If

                    'Mise à jour de la base de données
                    stErrorInfo = String.Empty
                    ' A failure only shows a message. The rest of the save (split reload, renames,
                    ' master-fund steps, close) still goes ahead.
                    If ExecuteSQLNonQuery(stSQLQuery, oConnection, True, False, True, Nothing, stErrorInfo) = False Then
                        oMsg.ShowDialog(oRM.GetString("msgbox_upd_failed") & System.Environment.NewLine & System.Environment.NewLine & stErrorInfo, "msgbox_title_failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                    ' Reloads the splits so the form reflects what the batch wrote.
                    If bSplitsUpdate Then
                        Call Get_Split()
                    End If

                    'Si le nom du fonds a changé
                    If CurrentFundNamePriceChange <> TextShortName.Text OrElse TextShortName.Text.Trim <> TextShortName.Text Then
                        ' Third-party data is renamed only in Modification. This happens when the
                        ' name differs from CurrentFundNamePriceChange or has leading or trailing
                        ' spaces, and it passes the old name and the trimmed new one.
                        If eFormType = FormType.Modification Then
                            Call Set_ThirdPartyRename(CurrentFundNamePriceChange, TextShortName.Text.Trim)
                        End If
                    End If

                    'Renommage du fonds maître
                    If CurrentObjectSecurity.iIndiceListe > 0 AndAlso Me.chkMaster.Checked AndAlso CInt(Me.ComboKind.SelectedValue) = 2 AndAlso CInt(Me.ComboSourceIndiceComposition.SelectedValue) > 0 AndAlso TextShortName.Text.Trim <> CurrentObjectSecurity.stName Then
                        ' The security is already a master (iIndiceListe > 0) and still meets the
                        ' master conditions: box checked, kind 2, composition source > 0. Its
                        ' renamed name is copied into Currency_Name of its list row, keyed by the
                        ' list id.
                        stSQLQuery = String.Concat("UPDATE T_Security_List SET Currency_Name='", SQLQuoteSecure(TextShortName.Text.Trim), "' WHERE Security_Id=", CurrentObjectSecurity.iIndiceListe, ";")
                        ExecuteSQLNonQuery(stSQLQuery, oConnection, True, True, True, Nothing, String.Empty)
                    End If

                    '*****************************************************************************************************
                    'Gestion du fonds maître
                    Dim iListIdSecurity As Integer = CurrentObjectSecurity.iIndiceListe
                    ' iListIdSecurity starts as the current list link and ends as the link this
                    ' save should leave: 0 for none, or a positive list id.
                    If iListIdSecurity > 0 Then
                        ' A current master no longer meets a condition. Every security pointing at
                        ' that list id is reset to 0, and the local id becomes 0 so the next
                        ' branch treats it as having no list.
                        If Not Me.chkMaster.Checked OrElse Not CInt(Me.ComboKind.SelectedValue) = 2 OrElse Not CInt(Me.ComboSourceIndiceComposition.SelectedValue) > 0 Then
                            '(Box décochée ou on ne remplit plus les conditions requises pour être un fonds maître) et c'est un fonds maître
                            'Nettoyage du fonds maître déchu
                            stSQLQuery = String.Concat("UPDATE T_Security SET Security_IndiceList = 0 WHERE Security_IndiceList=", CurrentObjectSecurity.iIndiceListe, ";")
                            iListIdSecurity = 0
                            ExecuteSQLNonQuery(stSQLQuery, oConnection, True, True, True, Nothing, String.Empty)
                        End If
                    End If

                    '===========================================================================
                    Dim bNeedSyncHistoSecurity As Boolean = False
                    ' The security has no list yet and meets every master condition, so a new
                    ' active T_Security_List row is inserted under the trimmed name. Its id is
                    ' read back by that name, and a history sync is requested.
                    If iListIdSecurity = 0 AndAlso Me.chkMaster.Checked AndAlso CInt(Me.ComboKind.SelectedValue) = 2 AndAlso CInt(Me.ComboSourceIndiceComposition.SelectedValue) > 0 Then
                        'C'est un nouveau fonds maître
                        bNeedSyncHistoSecurity = True
                        stSQLQuery = String.Concat("INSERT INTO T_Security_List (Currency_Name, Security_List_Active) VALUES ('", SQLQuoteSecure(Me.TextShortName.Text.Trim), "',", Get_BoolToSQL(True), ")")
                        ExecuteSQLNonQuery(stSQLQuery, oConnection, True, True, True, Nothing, String.Empty)
                        iListIdSecurity = Get_SecurityIdListFromBdd(Me.TextShortName.Text.Trim)
                    End If

                    '===========================================================================
                    'Si mise à jour du fonds maître
                    If (iListIdSecurity > 0 AndAlso iListIdSecurity <> CurrentObjectSecurity.iIndiceListe) OrElse (iListIdSecurity = 0 AndAlso (CurrentObjectSecurity.iIndiceListe > 0 OrElse CInt(Me.ComboSourceIndiceLive.SelectedValue) > 0 OrElse CInt(Me.ComboSourceISIN.SelectedValue) > 0 OrElse Me.TextSourceCodeIndiceLive.Text <> String.Empty)) Then

                        ' Security_IndiceList is rewritten when the list id has become a different
                        ' positive value, or when it is 0 and the security had a list or uses an
                        ' indice source, an ISIN source or an indice code. Example: a master
                        ' cleared above has a local id of 0 and iIndiceListe > 0, so it is written
                        ' as NULL.
                        Dim stFundSupSql As String = String.Empty
                        Dim stIdList As String

                        ' With no list, both the link and IndiceList_Date_Last are set to NULL.
                        ' With a list, the link gets the id and a history sync is requested.
                        If iListIdSecurity = 0 Then
                            stIdList = K_Constante.CharNull
                            stFundSupSql = ", IndiceList_Date_Last=NULL"
                        Else
                            bNeedSyncHistoSecurity = True
                            stIdList = iListIdSecurity.ToString
                        End If

                        stSQLQuery = String.Concat("UPDATE T_Security SET Security_IndiceList=", stIdList, stFundSupSql, " WHERE Security_Id=", CurrentObjectSecurity.iIdSecurity, ";")
                        ExecuteSQLNonQuery(stSQLQuery, oConnection, True, True, True, Nothing, String.Empty)
                    End If

                    '*****************************************************************************************************
                    'Mise à jour de la ligne du fonds modifié dans les données de la vue boursière
                    If Me.eFormType = FormType.Modification Then
                        ' Modification only: the cached row of this security in oDataSetLive is
                        ' patched so the live view shows the edits without a reload. Rows.Find
                        ' looks the row up by the table's primary key. Any exception here is
                        ' swallowed, so a failed cache update never stops the save.
                        If oDataSetLive.Tables(K_Constante.TableSecurity) IsNot Nothing Then
                            Try
                                Dim oDr As Data.DataRow = oDataSetLive.Tables(K_Constante.TableSecurity).Rows.Find(CurrentObjectSecurity.iIdSecurity)
                                If oDr IsNot Nothing Then

                                    ' BeginEdit and EndEdit group the column changes, and empty or
                                    ' non-positive values become DBNull. Unlike the SQL UPDATE,
                                    ' the third-party codes here test the trimmed text and ignore
                                    ' whether the box is enabled.
                                    oDr.BeginEdit()
                                    If Me.TextBoxShort.Text.Replace(SpaceEx(1), String.Empty) <> String.Empty Then
                                        oDr("SecurityISIN") = Me.TextBoxShort.Text.Replace(SpaceEx(1), String.Empty)
                                    Else
                                        oDr("SecurityISIN") = System.DBNull.Value
                                    End If
                                    oDr("SecurityName") = Me.TextShortName.Text.Trim
                                    oDr("SecurityCurrency") = Me.ComboCurrency.SelectedItem.ToString
                                    oDr("KindId") = CInt(Me.ComboKind.SelectedValue)
                                    ' The cached SecurityDMS column receives the maximum price
                                    ' decimals (updDecimalMaxPrice).
                                    oDr("SecurityDMS") = Convert.ToInt32(Me.updDecimalMaxPrice.Value)
                                    oDr("SecurityDDP") = Convert.ToInt32(Me.updDecimalDisplayPrice.Value)
                                    If CInt(Me.ComboSourcePriceClosing.SelectedValue) > 0 Then
                                        oDr("IdSourceClosing") = CInt(Me.ComboSourcePriceClosing.SelectedValue)
                                    Else
                                        oDr("IdSourceClosing") = System.DBNull.Value
                                    End If
                                    If CInt(Me.ComboSourcePriceLive.SelectedValue) > 0 Then
                                        oDr("IdSourceLive") = CInt(Me.ComboSourcePriceLive.SelectedValue)
                                    Else
                                        oDr("IdSourceLive") = System.DBNull.Value
                                    End If
                                    If CInt(Me.ComboSourceIndiceLive.SelectedValue) > 0 Then
                                        oDr("IdSourceIndice") = CInt(Me.ComboSourceIndiceLive.SelectedValue)
                                    Else
                                        oDr("IdSourceIndice") = System.DBNull.Value
                                    End If
                                    If CInt(Me.ComboSourceIndiceComposition.SelectedValue) > 0 Then
                                        oDr("IdSourceSplit") = CInt(Me.ComboSourceIndiceComposition.SelectedValue)
                                    Else
                                        oDr("IdSourceSplit") = System.DBNull.Value
                                    End If
                                    If CInt(Me.ComboSourceISIN.SelectedValue) > 0 Then
                                        oDr("IdSourceISIN") = CInt(Me.ComboSourceISIN.SelectedValue)
                                    Else
                                        oDr("IdSourceISIN") = System.DBNull.Value
                                    End If
                                    If Me.TextSourceCodePriceClosing.Text.Trim <> String.Empty Then
                                        oDr("ThirdPartyClosing") = Me.TextSourceCodePriceClosing.Text.Trim
                                    Else
                                        oDr("ThirdPartyClosing") = System.DBNull.Value
                                    End If
                                    If Me.TextSourceCodePriceLive.Text.Trim <> String.Empty Then
                                        oDr("ThirdPartyLive") = Me.TextSourceCodePriceLive.Text.Trim
                                    Else
                                        oDr("ThirdPartyLive") = System.DBNull.Value
                                    End If
                                    If Me.TextSourceCodeIndiceLive.Text.Trim <> String.Empty Then
                                        oDr("ThirdPartyIndice") = Me.TextSourceCodeIndiceLive.Text.Trim
                                    Else
                                        oDr("ThirdPartyIndice") = System.DBNull.Value
                                    End If
                                    oDr("DivCalcCorrect") = CBool(Me.ComboBoxDivCalcDivision.SelectedValue)
                                    ' The rate is stored as an invariant-culture string even when
                                    ' it is 0, whereas the database received NULL for 0.
                                    oDr("DivCalcValue") = Me.updPercentage.Value.ToString(CultureInfo.InvariantCulture)
                                    oDr.EndEdit()
                                End If

                            Catch ex As Exception

                            End Try
                        End If
                    End If

                    ' Modification only, and only when the closing source changed from a previous
                    ' nonzero source. The question is asked last (AndAlso stops early), with No as
                    ' the default. Yes inserts the same type-2 split as the year-count case, dated
                    ' today minus the year count, and reloads the splits.
                    If Me.eFormType = FormType.Modification AndAlso CInt(Me.ComboSourcePriceClosing.SelectedValue) <> CurrentObjectSecurity.iSourcePriceClosing AndAlso CurrentObjectSecurity.iSourcePriceClosing <> 0 AndAlso oMsg.ShowDialog(oRM.GetString("msgbox_divnocal_created"), oRM.GetString("msgbox_title_information"), MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        stSQLQuery = String.Concat("INSERT INTO T_SecuritySplit (ID_Security, SecuritySplit_CreateDate, SecuritySplit_CreateUser, SecuritySplit_Type, SecuritySplit_Rate) VALUES (", CurrentObjectSecurity.iIdSecurity, ",", FormatDate_DateToBdd(Date.Today.AddYears(-Convert.ToInt32(Me.updNbYearPrice.Value))), ",", CurrentObjectSecurity.iIdSecurity, ",", CStr(2), ",", FormatDate_DateToBdd(Date.Today.AddYears(-Convert.ToInt32(Me.updNbYearPrice.Value))), ")")
                        ExecuteSQLNonQuery(stSQLQuery, oConnection, True, True, True, Nothing, String.Empty)
                        Call Get_Split()
                    End If

                    '*****************************************************************************************************
                    'Mise à jour à la volée du cours de bourse
                    Application.DoEvents()

                    ' Connectivity is checked once; the result decides whether the live-price
                    ' question is asked and is passed to the split update plugin call.
                    Dim bInternetOK As Boolean = CheckInternetConnection(False, stErrorInfo, "thirdparty_connection_tp_cd_spd_gw")
                    ' For a security with a list and no sync requested yet, the user can choose a
                    ' live-price update, but only when the connection check succeeded.
                    If iListIdSecurity > 0 AndAlso bNeedSyncHistoSecurity = False Then
                        If bInternetOK Then
                            If oMsg.ShowDialog(oRM.GetString("msgbox_upd_live_price"), oRM.GetString("msgbox_title_information"), MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                bNeedSyncHistoSecurity = True
                            End If
                        End If
                        Application.DoEvents()

                        Call Me.tvSecurity.Refresh()
                    End If

                    If iListIdSecurity > 0 Then
                        If bNeedSyncHistoSecurity Then
                            ' Loads this security's SplitProgress rows into oDataSetMain. The
                            ' plugin UpdateLiveSplit runs only when exactly one row exists,
                            ' receiving the import status, 2000, the connectivity result, the
                            ' database path and that row's closing source code.
                            stSQLQuery = String.Concat("SELECT * FROM SplitProgress WHERE ID_Security = ", CurrentObjectSecurity.iIdSecurity, ";")
                            LoadTableBddInTableDts("SplitProgress", stSQLQuery, oConnection, oDataSetMain, Nothing)
                            If oDataSetMain.Tables("SplitProgress").Rows.Count = 1 Then
                                Dim eStatImport As StatutImport = Get_StatusImport(oConnection, oDataSetMain)
                                Call Run_SubStaticFromPlugin(IO.Path.Combine(PluginInfo.Info.DirectoryPath, K_Constante.DirectoryLangage), K_Constante.FileLangage, "UpdateLiveSplit", New Object() {eStatImport, 2000, False, bInternetOK, BddMod.stPathFileDB, oDataSetMain.Tables("SplitProgress").Rows(0).Item("SplitProgress_SourceCodeClosing").ToString})
                            End If
                        End If
                    End If

                    '*****************************************************************************************************

                    If Me.eFormType = FormType.Modification Then
                        ' In Modification, the time series are rebuilt when splits changed, the
                        ' currency changed, or either maximum decimal count differs from the
                        ' loaded values.
                        If bSplitsUpdate OrElse Me.ComboCurrency.SelectedItem.ToString <> CurrentObjectSecurity.stCurrency OrElse (Convert.ToInt32(Me.updDecimalMaxSecurity.Value) <> CurrentObjectSecurity.iDecimalMaxSecurity OrElse Convert.ToInt32(Me.updDecimalMaxPrice.Value) <> CurrentObjectSecurity.iDecimalMaxPrice) Then
                            ' The old DMS is read from XmlDocReference; the new one comes from the
                            ' static GetNewDMS in the import plugin executable.
                            Dim iOldDMS As Integer = GetXml_KeyInteger(XmlDocReference, K_Constante.XMLKeyActionDMS, String.Empty)
                            Dim iNewDMS As Integer = CInt(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(PluginInfo.Info.DirectoryPath, K_Constante.DllGc), K_Constante.GcImportExecutable), K_Constante.FileStaticGc, "GetNewDMS", Nothing))
                            ' The end point is today at 23:59: today at midnight, plus one day,
                            ' minus one minute.
                            Call SecurityTSBuild(iOldDMS, iNewDMS, "ModifAction", "ModifyAction", Date.Today.AddDays(1).AddMinutes(-1), True, False, True, Nothing, True, Nothing, True)
                        End If
                    End If
                End If

                '-----------------------------------------------------------------------------------------------------
                'Recharge (rafraîchit) les éléments du TreeView
                Call oFormSelect.LoadSelectSecurity(False, False, oFormSelect.tvSelectSecurity.SelectedNode, False)

                ' After the selection tree reload, plugin data is refreshed for securities; this
                ' runs whether or not anything was written.
                Call Update_PluginData(BddMod.RefreshType.Security, String.Empty)

                '-----------------------------------------------------------------------------------------------------
                If bNeedUpdateDataPriceOfLive Then
                    ' Set when split or alert changes were saved; the plugin UpdateLive is then
                    ' called with the current import status and the database path.
                    Dim eStatImport As StatutImport = Get_StatusImport(oConnection, oDataSetMain)
                    Call Run_SubStaticFromPlugin(IO.Path.Combine(PluginInfo.Info.DirectoryPath, K_Constante.DirectoryLangage), K_Constante.FileLangage, "UpdateLive", New Object() {eStatImport, 0, False, False, BddMod.stPathFileDB})
                End If

                '-----------------------------------------------------------------------------------------------------
                Me.CurrentFundNamePriceChange = Me.TextShortName.Text
                ' The saved name and ISIN (with SpaceEx(1) occurrences removed) are kept on the
                ' form before it closes.
                Me.strSourceISINMemory = Me.TextBoxShort.Text.Replace(SpaceEx(1), String.Empty)

                ' Reached whenever validation passed, even if a database statement above failed
                ' and its message was shown.
                Me.Close()
            End If

        Catch ex As Exception
            ' Shows the exception message followed by its stack trace.
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "form_main_title", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

End Class
