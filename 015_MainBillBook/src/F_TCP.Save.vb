Imports System.Data.SQLite
Imports System.Globalization
Imports GesFineBdd.BddMod
Imports GesFineClass

Partial Public Class F_TCP
    Inherits Form

    ''' <summary>
    ''' Handler with the usual sender and event-args shape. Validation is a chain of If/ElseIf
    ''' tests. Each failing test shows one information dialog and then drops to the hook release at
    ''' the end of the Try, so nothing is written unless every test passes. Add, Duplicate and
    ''' Modification share all checks and pre-steps and only part ways at the Select Case on
    ''' eFormType.
    ''' </summary>
    Private Sub SaveTransaction(sender As Object, e As EventArgs)

        ' Every exception lands in the Catch below. The Catch repeats the hook release because the
        ' release call at the end of this block is skipped once an exception is thrown. The hook
        ' is taken with a message and True, and released with True alone.
        Try
            'Activer le hook pour le plugin pour les fonctions KO Excel en Win7/Win81
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "WinOffice.dll"), "GESF_Office", "FormClosing_KO", New Object() {oRM.GetString("msgOffice02"), True})

            ' Kind, period and type must be chosen, a begin date set and the amount non-zero. The
            ' amount's sign is applied later from RB_Credit.
            If CB_Account.SelectedIndex < 0 _
            OrElse CB_Kind.SelectedIndex < 0 _
            OrElse CB_KindTC.SelectedIndex < 0 _
            OrElse DTP_DateBegin.Value = Date.MinValue _
            OrElse NUD_Amount.Value = 0 Then
                ' Shown when any of the five required inputs is missing. No database work has
                ' happened yet, so the user can complete the form and save again.
                oMsg.ShowDialog(oRM.GetString("msgNoCompleteData"), oRM.GetString("msgNewCategoryInfTitle"), MessageBoxButtons.OK, MessageBoxIcon.Information)

            ElseIf (CInt(CB_KindTC.SelectedValue) = TCType.Releve_Fiscal _
                OrElse CInt(CB_KindTC.SelectedValue) = TCType.Versement_Interessement) _
                AndAlso CB_CB.SelectedIndex < 0 _
                AndAlso _accountHolder.Kind <> AType.Titre Then
                ' For Releve_Fiscal and Versement_Interessement on a non-Titre account a CB_CB
                ' selection is required. The deferred-date step further down reads
                ' CB_CB.SelectedValue for those kinds. Titre holders skip that step, so they are
                ' exempt from this requirement.
                oMsg.ShowDialog(oRM.GetString("msgDeferredDateHelp") _
                                & System.Environment.NewLine & System.Environment.NewLine _
                                & oRM.GetString("msgDeferredCBInfo"), oRM.GetString("msgNewCategoryInfTitle"), _
                                MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else
                'Avant de lancer la requete, on verifie que la categorie a bien une ligne fille
                'Si sous-categorie uniquement
                Dim iCptSplit As Integer = oDataSetMain.Tables(strSQLTableTCPSplitH).Rows.Count
                ' A category id of 0 means the amount is spread over several categories; the
                ' summary label later shows the multi-category text in that case. With id 0 at
                ' least one row must exist in the split table, otherwise there would be nothing to
                ' spread the amount over.
                If _periodicTransaction.iIdCategory = 0 AndAlso iCptSplit < 1 Then
                    oMsg.ShowDialog(oRM.GetString("msgNoCategoryChild"), oRM.GetString("msgNewCategoryInfTitle"), _
                                        MessageBoxButtons.OK, MessageBoxIcon.Information)

                ElseIf oDataSetMain.Tables(strSQLTableTCPSplitH).Rows.Count > 0 _
                AndAlso oDataSetMain.Tables(strSQLTableTransactionsCategorieRepart).Rows.Count > 0 Then
                    ' Split rows and repart rows are refused together: an entry is saved with only
                    ' one kind of category breakdown.
                    oMsg.ShowDialog(oRM.GetString("msgCatAndCatChild"), oRM.GetString("msgNewCategoryInfTitle"), _
                        MessageBoxButtons.OK, MessageBoxIcon.Information)

                Else
                    ' Sum of every split row's amount, starting from zero. With no rows it stays
                    ' 0, and the coherence test below is skipped anyway because that test also
                    ' requires iCptSplit > 0.
                    Dim decSplitMontant As Decimal
                    For Each oRowSplitH As DataRow In oDataSetMain.Tables(strSQLTableTCPSplitH).Rows
                        decSplitMontant += CDec(oRowSplitH(strSQLSplitColumnAmount))
                    Next

                    ' Signs are ignored on both sides. Example: an amount of 100.00 with splits of
                    ' -60.00 and -40.00 compares |100| with |-100| and passes. Splits of 60.00 and
                    ' 30.00 add up to 90, so the mismatch dialog appears and nothing is saved.
                    If _periodicTransaction.iIdCategory = 0 AndAlso iCptSplit > 0 _
                    AndAlso Math.Abs(NUD_Amount.Value) <> Math.Abs(decSplitMontant) Then
                        oMsg.ShowDialog(oRM.GetString("msgNoCoherent"), oRM.GetString("msgNewCategoryInfTitle"), _
                                        MessageBoxButtons.OK, MessageBoxIcon.Information)

                    ElseIf DTP_DateEnd.Checked _
                    AndAlso DTP_DateEnd.Value < DTP_DateBegin.Value Then
                        ' The end date counts only when its checkbox is ticked; an unticked end
                        ' date means the entry has no end and is never compared. Equal begin and
                        ' end dates pass this test.
                        oMsg.ShowDialog(oRM.GetString("msgEndDateInferiorBegin"), oRM.GetString("msgNewCategoryInfTitle"), _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)

                    Else
                        ' Next due date of the entry. It drives the date checks, the exchange-rate
                        ' lookup and the deferred-date step below.
                        Dim dDateWithPeriodToControl As Date
                        ' Date.MinValue in dDateLast means the entry has never produced an
                        ' occurrence, so its first due date is the begin date itself.
                        If _periodicTransaction.dDateLast = Date.MinValue Then
                            dDateWithPeriodToControl = DTP_DateBegin.Value.Date
                        Else
                            ' Otherwise the next due date is computed from the period kind, the
                            ' begin date and the last occurrence, and is read back from
                            ' dDateWithPeriodToControl. It may still be Date.MinValue afterwards,
                            ' and the next test handles that case.
                            UpdateTransactionPeriodicCalculDate(CInt(CB_Kind.SelectedValue), _
                                                                 DTP_DateBegin.Value.Date, _periodicTransaction.dDateLast, dDateWithPeriodToControl)
                        End If

                        Dim dDateToControl As Date

                        ' Three outcomes. With no computed date, the begin date is used. A
                        ' computed date with the end date unticked, or one earlier than a ticked
                        ' end date, is used as it is. A computed date on or after a ticked end
                        ' date leaves no occurrence to check, so Date.MaxValue.Date is used
                        ' instead.
                        If dDateWithPeriodToControl <> Date.MinValue Then
                            If DTP_DateEnd.Checked Then
                                If DTP_DateEnd.Value.Date > dDateWithPeriodToControl Then
                                    dDateToControl = dDateWithPeriodToControl
                                Else
                                    ' Example: an end date on the same day as the next due date
                                    ' fails the strict greater-than test, so the control date
                                    ' becomes the last representable day.
                                    dDateToControl = Date.MaxValue.Date
                                End If
                            Else
                                dDateToControl = dDateWithPeriodToControl
                            End If
                        Else
                            dDateToControl = DTP_DateBegin.Value.Date
                        End If

                        ' The associated account starts from the same control date; only its own
                        ' deferred-date step below can move it.
                        Dim dDateAssociated As Date = dDateToControl
                        ' Set when a second account takes part in the save. It gates the
                        ' associated date check, the exchange-rate lookup and the currency test on
                        ' the converted amount.
                        Dim bAssociatedToVerif As Boolean = False

                        ' Describes the counterpart row. It is filled only by the branches below.
                        ' Later code reads its KindTC, iIdCB, iIdCategory and dcAmount.
                        Dim oTPAssociated As TransactionPeriodic

                        ' The associated account is checked in two cases: when updating a row
                        ' already linked by check crossing or transfer, or when a new Titre entry
                        ' is mirrored on its associated account through CB_AccountAssociated.
                        If (eFormType = FormType.Modification _
                                AndAlso ((_periodicTransaction.IdKind = TCLinkType.CheckCrossing _
                                    OrElse _periodicTransaction.IdKind = TCLinkType.VirementLink) _
                                    AndAlso _periodicTransaction.iIdLinkTransaction > 0)) _
                        OrElse (eFormType <> FormType.Modification _
                                AndAlso CB_AccountAssociated.Checked _
                                AndAlso _accountHolder.Kind = AType.Titre _
                                AndAlso _accountHolder.iIdCurrentAssociated > 0) Then
                            ' Covers both the edit of a linked entry and a new Titre mirror, so
                            ' the checks on the second account below apply in both situations.
                            bAssociatedToVerif = True

                            ' In Modification mode with a link, the counterpart row is loaded by
                            ' its id through Get_TCPData. For a new Titre mirror there is no row
                            ' yet, so only the kind and the CB_CB id that the mirrored row will
                            ' get are copied from the form, and only when CB_CB shows text.
                            If eFormType = FormType.Modification AndAlso _periodicTransaction.iIdLinkTransaction > 0 Then
                                oTPAssociated = Get_TCPData(_periodicTransaction.iIdLinkTransaction)
                            ElseIf Not CB_CB.Text = String.Empty Then
                                oTPAssociated.KindTC = CInt(CB_KindTC.SelectedValue)
                                oTPAssociated.iIdCB = CInt(CB_CB.SelectedValue)
                            End If

                        End If

                        ' Kind selected on the form, used for the holder's deferred-date test.
                        Dim iKindTP As TCType = CInt(CB_KindTC.SelectedValue)
                        ' Non-Titre holders move the control date through Get_CBDateDeferred for
                        ' the three kinds listed, keyed on the CB_CB selection. Titre holders keep
                        ' the date computed above.
                        If Not _accountHolder.Kind = AType.Titre Then
                            If iKindTP = TCType.Releve_Fiscal _
                                OrElse iKindTP = TCType.Versement_Interessement _
                                OrElse iKindTP = TCType.Renouvellement_Depot_Terme Then
                                dDateToControl = Get_CBDateDeferred(CInt(CB_CB.SelectedValue), dDateToControl, iKindTP, False)
                            End If
                        End If
                        ' Same rule for the counterpart. It is applied only when an associated
                        ' account takes part and is not Titre, and it uses the kind and CB_CB id
                        ' held in oTPAssociated rather than the form values.
                        If bAssociatedToVerif AndAlso Not _associatedAccount.Kind = AType.Titre Then
                            If oTPAssociated.KindTC = TCType.Releve_Fiscal _
                                    OrElse oTPAssociated.KindTC = TCType.Versement_Interessement _
                                    OrElse oTPAssociated.KindTC = TCType.Renouvellement_Depot_Terme Then
                                dDateAssociated = Get_CBDateDeferred(oTPAssociated.iIdCB, dDateAssociated, oTPAssociated.KindTC, False)
                            End If
                        End If

                        ' bContinue is the holder account's check of its control date.
                        ' bContinueAssociated stays True unless a second account takes part, so a
                        ' save that involves one account depends on the holder check alone.
                        Dim bContinue As Boolean = Ctrl_DateTCInfDateCompare(_accountHolder, dDateToControl)
                        Dim bContinueAssociated As Boolean = True
                        If bAssociatedToVerif Then
                            bContinueAssociated = Ctrl_DateTCInfDateCompare(_associatedAccount, dDateAssociated)
                        End If

                        ' Combines both results. When the combination is False a single report
                        ' dialog follows, and its answer decides whether the save goes on.
                        Dim bDatesValid As Boolean = Get_BooleanOrFalse(bContinue, bContinueAssociated)
                        Dim bContinueSave As Boolean = True
                        If Not bDatesValid Then
                            Dim stInfoDate As String
                            Dim stTitleInfoDate As String
                            Dim oCBChecked As AccountHolder
                            Dim dDateChecked As Date

                            ' Chooses which account to report on. When both checks fail, the
                            ' account whose oValidatedCheckDate is the later one is reported, and
                            ' ties go to the holder. When only one check fails, that account is
                            ' reported together with its own control date.
                            If Not bContinue AndAlso Not bContinueAssociated Then
                                If _accountHolder.oValidatedCheckDate >= _associatedAccount.oValidatedCheckDate Then
                                    oCBChecked = _accountHolder
                                    dDateChecked = dDateToControl
                                Else
                                    oCBChecked = _associatedAccount
                                    dDateChecked = dDateAssociated
                                End If
                            ElseIf Not bContinue Then
                                oCBChecked = _accountHolder
                                dDateChecked = dDateToControl
                            Else
                                oCBChecked = _associatedAccount
                                dDateChecked = dDateAssociated
                            End If

                            ' The holder or associated wording is chosen by comparing account ids,
                            ' so the dialog text and title name the account that is actually being
                            ' reported.
                            If oCBChecked.iIdAccount = _accountHolder.iIdAccount Then
                                stInfoDate = String.Format(oRM.GetString("msgNewCategoryInfItem02"), _accountHolder.stNameDecrypted.ToUpper) _
                                    & System.Environment.NewLine & System.Environment.NewLine & oRM.GetString("msgNewCategoryInfItemDateNotOK")
                                stTitleInfoDate = String.Format(oRM.GetString("msgNewPeriodicCBDateNotOk"), _accountHolder.stNameDecrypted.ToUpper)
                            Else
                                stInfoDate = String.Format(oRM.GetString("msgNewCategoryInfItemAssociated02"), _associatedAccount.stNameDecrypted.ToUpper) _
                                    & System.Environment.NewLine & System.Environment.NewLine & oRM.GetString("msgNewCategoryInfItemDateNotOK")
                                stTitleInfoDate = String.Format(oRM.GetString("msgNewPeriodicCBDateNotOkAssociated"), _associatedAccount.stNameDecrypted.ToUpper)
                            End If
                            ' Shows the report and returns whether to keep saving. When it returns
                            ' False, the handler ends without any database write.
                            bContinueSave = Ctrl_DateTCInfDateCompareReport(oCBChecked, dDateChecked, stInfoDate, stTitleInfoDate, oRM.GetString("msgNewCategoryInfTitle"))
                        End If

                        If bContinueSave Then
                            ' Processes pending window messages, such as the repaint after a
                            ' closed dialog, before the database work starts.
                            System.Windows.Forms.Application.DoEvents()

                            Dim decValueTCP As Decimal
                            ' The sign comes only from RB_Credit, never from the number box. For
                            ' example, 25.50 is stored as -25.50 for a debit and 25.50 for a
                            ' credit.
                            If Not RB_Credit.Checked Then
                                decValueTCP = -(Math.Abs(NUD_Amount.Value))
                            Else
                                decValueTCP = Math.Abs(NUD_Amount.Value)
                            End If

                            ' Stays True unless the user declines to save without exchange rates.
                            Dim bContinueTransfer As Boolean = True
                            Dim decCurrencyCB As Decimal
                            Dim decCurrencyCP As Decimal
                            ' Rates are read only when two accounts with different currencies take
                            ' part, and both are read at the holder's control date. A 0 is treated
                            ' as no rate known for that date. When the currencies match, both
                            ' rates stay 0 and no conversion takes place.
                            If bAssociatedToVerif _
                            AndAlso Not _accountHolder.stCurrency = _associatedAccount.stCurrency Then
                                decCurrencyCB = Get_CurrencyDateValueData(_accountHolder.stCurrency, dDateToControl)
                                decCurrencyCP = Get_CurrencyDateValueData(_associatedAccount.stCurrency, dDateToControl)

                                If decCurrencyCB = 0 _
                                OrElse decCurrencyCP = 0 Then
                                    ' Missing rate: the default button is No. No stops the save.
                                    ' Yes lets it go on, and since the conversion below requires
                                    ' both rates to be non-zero, the associated amount then equals
                                    ' the holder amount unchanged.
                                    If oMsg.ShowDialog(String.Format(oRM.GetString("msgAskCurrencyConvert"), _associatedAccount.stNameDecrypted.ToUpper), _
                                        oRM.GetString("msgNewCategoryInfTitle"), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, _
                                        MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                                        'Interruption si reponse KO car nouvelles valeurs a renseigner
                                        Windows.Forms.Application.DoEvents()

                                        bContinueTransfer = False
                                    End If
                                End If
                            End If

                            If bContinueTransfer Then
                                ' Amount for the counterpart row. It is converted into the
                                ' associated currency by multiplying by that currency's rate,
                                ' dividing by the holder's rate and rounding to the associated
                                ' account's iNbDecimalMax. Example: -100.00 with decCurrencyCP
                                ' 0.85, decCurrencyCB 1.00 and 2 decimals gives -85.00.
                                Dim decValueTCPAssociated As Decimal = decValueTCP
                                If Not _associatedAccount.stCurrency = _accountHolder.stCurrency _
                                AndAlso Not decCurrencyCB = 0 AndAlso Not decCurrencyCP = 0 Then
                                    decValueTCPAssociated = System.Math.Round((decValueTCPAssociated * decCurrencyCP) / decCurrencyCB, _
                                     _associatedAccount.iNbDecimalMax)
                                End If

                                ' Cancelled address entries are taken out of _addressUpdates here.
                                ' Each one is turned into its own SQL through a one-item list, and
                                ' all of them run in one batch before any other write, so the
                                ' later address passes only see Add and Update entries.
                                If _addressUpdates.Count > 0 Then
                                    'suppression des enregistrements adresse inchanges
                                    Dim strSQLSup As String = String.Empty
                                    ' The For bound is fixed when the loop starts. After RemoveAt,
                                    ' the guard below skips indices past the shortened list, and i
                                    ' -= 1 makes the next pass look again at the same index, which
                                    ' now holds the following entry. Example: with entries Cancel,
                                    ' Add, the first pass removes index 0 and i returns to 0, so
                                    ' Add is checked; index 1 is then past the end and skipped.
                                    For i As Integer = 0 To _addressUpdates.Count - 1
                                        If i < _addressUpdates.Count Then
                                            Dim oAdrUpd As AddressUpd = CType(_addressUpdates(i), AddressUpd)
                                            If oAdrUpd.UpdateKind = UpdateType.Cancel Then
                                                Dim lTempUpd As New ArrayList
                                                lTempUpd.Add(oAdrUpd)
                                                strSQLSup += System.Environment.NewLine & Get_SQLUpdateAddressTP(lTempUpd)
                                                _addressUpdates.RemoveAt(i)
                                                i -= 1
                                            End If
                                        End If
                                    Next
                                    ' Runs only when at least one Cancel entry produced SQL.
                                    ' Update_PluginTables is then called for the address table, as
                                    ' after the main address batch further down.
                                    If Not strSQLSup = String.Empty Then
                                        ExecuteSQLNonQuery(strSQLSup, oConnection, True, True, True, Nothing, String.Empty)
                                        Update_PluginTables(strSQLTableTCPAdressT, False, MultiOrSingleMode.Single)
                                    End If
                                End If

                                ' Empty combo text means no third party: none is created, and the
                                ' three ids below stay 0. The insert then stores 0, and a
                                ' modification writes the column as NULL.
                                Dim strThirdParty As String = CB_ThirdParty.Text
                                Dim iIdThirdPartyNew As Integer
                                Dim iIdThirdPartySaveAssociated As Integer
                                Dim iIdThirdPartySaveRecipro As Integer

                                If Not strThirdParty = String.Empty Then
                                    'Si tiers - Ajout si necessaire
                                    If CtrlAdd_ThirdParty(_accountHolder.iIdAccount, strThirdParty, RB_Credit.Checked, iIdThirdPartyNew) _
                                            AndAlso eFormType <> FormType.Modification Then
                                        'Remplissage de la combo via cette fonction qui gere egalement les filles
                                        Get_ThirdPartyCombo(CB_ThirdParty, strSQLTableTreeViewTiersID, _accountHolder.iIdAccount, RB_Credit.Checked, False, iIdThirdPartyNew, bGlobalInProgress)
                                        ' After a new entry's third party has been checked or
                                        ' created, the combo is reloaded with the new id selected
                                        ' and auto-completion is pointed at its list items.
                                        CB_ThirdParty.AutoCompleteSource = AutoCompleteSource.ListItems
                                    End If

                                    'Ajout Tiers dans le compte recipro
                                    If eFormType <> FormType.Modification _
                                    AndAlso CB_AccountAssociated.Checked _
                                    AndAlso _accountHolder.Kind = AType.Titre _
                                    AndAlso _accountHolder.iIdCurrentAssociated > 0 Then
                                        ' The mirrored Titre entry needs the same third party on
                                        ' the associated account, on the same credit or debit
                                        ' side. Its id goes to the mirrored row and to the
                                        ' mirrored address entries.
                                        CtrlAdd_ThirdParty(_accountHolder.iIdCurrentAssociated, strThirdParty, RB_Credit.Checked, iIdThirdPartySaveAssociated)
                                    End If

                                    'Ajout Tiers dans le compte recipro si saisie tiers modifiee
                                    If eFormType = FormType.Modification _
                                    AndAlso _periodicTransaction.IdKind = TCLinkType.CheckCrossing _
                                    AndAlso _periodicTransaction.iIdLinkTransaction > 0 Then
                                        ' For a check-crossing edit, the account holding the
                                        ' linked row gets a third party named after the holder
                                        ' account, on the opposite credit or debit side. Its id is
                                        ' written onto the linked row further down.
                                        Dim oCBToCreditAdd As AccountHolder = Get_AccountFromIdTransaction(_periodicTransaction.iIdLinkTransaction, TCorTCPorTSO.TCP, True)
                                        CtrlAdd_ThirdParty(oCBToCreditAdd.iIdAccount, _accountHolder.stNameDecrypted, Not RB_Credit.Checked,
                                                           iIdThirdPartySaveRecipro)
                                    End If
                                End If

                                ' Second address pass: the third-party ids resolved above are
                                ' stamped into the remaining entries before their SQL is built.
                                If _addressUpdates.Count > 0 Then
                                    Dim strSQL As String = String.Empty
                                    'Enregistrement des adresses
                                    'Mise a jour avec les informations necessaires pour lancer les requetes SQL
                                    Dim i As Integer
                                    ' Add rows get the holder-side third-party id. A Modification row
                                    ' keeps its third-party id only when _address has an empty
                                    ' name and the id already equals the new one; otherwise it is
                                    ' reset to 0.
                                    For i = 0 To _addressUpdates.Count - 1
                                        ' Each entry is taken out, changed and written back to its
                                        ' index, so the list holds the changed values when the SQL
                                        ' is built.
                                        Dim oAddressUpd As AddressUpd = CType(_addressUpdates(i), AddressUpd)
                                        With oAddressUpd
                                            If .UpdateKind = UpdateType.Add Then
                                                .iIDTP = iIdThirdPartyNew
                                                _addressUpdates(i) = oAddressUpd
                                            ElseIf .UpdateKind = UpdateType.Update Then
                                                If Not _address.stNameDecrypted = String.Empty OrElse _
                                                Not iIdThirdPartyNew = oAddressUpd.iIDTP Then
                                                    oAddressUpd.iIDTP = 0
                                                End If
                                                _addressUpdates(i) = oAddressUpd
                                            End If
                                        End With
                                    Next i

                                    ' SQL for the holder-side entries is built now, before the
                                    ' loop below prunes the list for the associated account.
                                    strSQL = Get_SQLUpdateAddressTP(_addressUpdates)

                                    'TCP auto a associer
                                    If eFormType <> FormType.Modification _
                                    AndAlso CB_AccountAssociated.Checked _
                                    AndAlso _accountHolder.Kind = AType.Titre _
                                    AndAlso _accountHolder.iIdCurrentAssociated > 0 Then
                                        'Modif du compte et tiers correspondant au titre
                                        For i = 0 To _addressUpdates.Count - 1
                                            ' For the Titre mirror only Add entries are kept. Each
                                            ' one gets its address id looked up by name when it is
                                            ' still 0, and gets the associated account's
                                            ' third-party id. Removal uses the same index pattern
                                            ' as the Cancel loop above.
                                            If i < _addressUpdates.Count Then
                                                Dim oAddressUpd As AddressUpd = CType(_addressUpdates(i), AddressUpd)
                                                With oAddressUpd
                                                    If .UpdateKind = UpdateType.Add Then
                                                        If .strAddress.iIdAddress = 0 Then _
                                                            .strAddress.iIdAddress = Get_AddressFromName(.strAddress.stNameDecrypted, .strAddress.iIdHolder).iIdAddress
                                                        .iIDTP = iIdThirdPartySaveAssociated
                                                        _addressUpdates(i) = oAddressUpd
                                                    Else
                                                        _addressUpdates.RemoveAt(i)
                                                        i -= 1
                                                    End If
                                                End With
                                            End If
                                        Next i
                                        ' The associated-side SQL is appended to the same text, so
                                        ' both sides run in one ExecuteSQLNonQuery call.
                                        strSQL += System.Environment.NewLine & Get_SQLUpdateAddressTP(_addressUpdates)
                                    End If

                                    ' Nothing runs when neither side produced SQL. After the
                                    ' batch, Update_PluginTables is called for the address table.
                                    If Not strSQL = String.Empty Then
                                        ExecuteSQLNonQuery(strSQL, oConnection, True, True, True, Nothing, String.Empty)
                                        Update_PluginTables(strSQLTableTCPAdressT, False, MultiOrSingleMode.Single)
                                    End If
                                End If

                                'Ajout de la TCP
                                Dim oCrypt As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(_accountHolder.iIdAccount, Integer.MaxValue))
                                ' Each account has its own EncryptData instance keyed from its
                                ' account id, so the same note or link text is encrypted
                                ' separately for the holder row and for the associated row.
                                Dim oCryptAssociated As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(_associatedAccount.iIdAccount, Integer.MaxValue))
                                Dim stNote As String = String.Empty
                                Dim stNoteAssociated As String = String.Empty
                                ' Stays DBNull.Value when the notes box is blank or only
                                ' whitespace. Otherwise it holds the trimmed plain text that goes
                                ' into the in-memory note table, while stNote holds the encrypted
                                ' text written to the database.
                                Dim oNote As Object = DBNull.Value
                                If Not TB_Notes.Text.Trim = String.Empty Then
                                    stNote = oCrypt.EncryptData(TB_Notes.Text.Trim)
                                    stNoteAssociated = oCryptAssociated.EncryptData(TB_Notes.Text.Trim)
                                    oNote = TB_Notes.Text.Trim
                                End If

                                ' Payment-mode id returned by a static call into the Pay_Automatic
                                ' plugin with no arguments. It is only passed on to the account
                                ' refresh and recalculation calls.
                                Dim iIdModePayment As Integer = CInt(Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "Pay_Automatic"), "Pay_Automatic.dll"), _
                                     "GESFP_Automatic", "GESF_GetIDType", Nothing))

                                ' Add and Duplicate keep the form open for the next entry after
                                ' saving; Modification closes it after a successful update.
                                Select Case eFormType
                                    ' Add and Duplicate both insert. Modification rewrites the existing
                                    ' row further down.
                                    Case FormType.Add, FormType.Duplicate

                                        ' _periodicTransaction is filled from the form and becomes
                                        ' the holder row. Its insert SQL is only collected here
                                        ' and is run later, in one batch with the mirrored row's
                                        ' SQL.
                                        _periodicTransaction.iIdAccount = _accountHolder.iIdAccount
                                        _periodicTransaction.Kind = CInt(CB_Kind.SelectedValue)
                                        _periodicTransaction.KindTC = CInt(CB_KindTC.SelectedValue)
                                        _periodicTransaction.dDateBegin = DTP_DateBegin.Value.Date
                                        If DTP_DateEnd.Checked Then
                                            _periodicTransaction.dDateEnd = DTP_DateEnd.Value.Date
                                        Else
                                            _periodicTransaction.dDateEnd = Nothing
                                        End If

                                        _periodicTransaction.bWorkingDay = CB_WorkingDay.Checked
                                        _periodicTransaction.dcAmount = decValueTCP
                                        _periodicTransaction.iIdThirdParty = iIdThirdPartyNew
                                        Dim iIdCBTP As Integer = CInt(CB_CB.SelectedValue)
                                        ' Titre holder rows are saved without a CB_CB id. The
                                        ' selected id is kept in iIdCBTP and given to the mirrored
                                        ' row on the associated account instead.
                                        If _accountHolder.Kind = AType.Titre Then
                                            _periodicTransaction.iIdCB = 0
                                        Else
                                            _periodicTransaction.iIdCB = iIdCBTP
                                        End If
                                        ' A mirrored Titre entry is marked VirementLink on both
                                        ' rows; every other new entry is saved unlinked.
                                        If CB_AccountAssociated.Checked _
                                        AndAlso _accountHolder.Kind = AType.Titre _
                                        AndAlso _accountHolder.iIdCurrentAssociated > 0 Then
                                            _periodicTransaction.IdKind = TCLinkType.VirementLink
                                        Else
                                            _periodicTransaction.IdKind = TCLinkType.None
                                        End If
                                        _periodicTransaction.stNoteDecrypted = TB_Notes.Text.Trim
                                        ' The returned SQL text is collected and run below in a
                                        ' single call together with the mirrored row's insert.
                                        Dim strSQLTP As String = Add_TransactionPeriodic(_periodicTransaction, False)

                                        If CB_AccountAssociated.Checked _
                                        AndAlso _accountHolder.Kind = AType.Titre _
                                        AndAlso _accountHolder.iIdCurrentAssociated > 0 Then
                                            ' The same object is reused for the mirrored row.
                                            ' Account, amount, third party, CB_CB id and link kind
                                            ' are swapped to the associated values, and the link
                                            ' path is cleared when the two accounts use different
                                            ' document directories. From here on
                                            ' _periodicTransaction holds the associated values,
                                            ' while its iIdCategory is unchanged for the summary
                                            ' label below.
                                            _periodicTransaction.iIdAccount = _associatedAccount.iIdAccount
                                            _periodicTransaction.dcAmount = decValueTCPAssociated
                                            _periodicTransaction.iIdThirdParty = iIdThirdPartySaveAssociated
                                            _periodicTransaction.iIdCB = iIdCBTP
                                            _periodicTransaction.IdKind = TCLinkType.VirementLink
                                            If Not _accountHolder.stDocDirectoryDecrypted = _associatedAccount.stDocDirectoryDecrypted Then
                                                _periodicTransaction.stLinkDecrypted = String.Empty
                                            End If
                                            strSQLTP += System.Environment.NewLine & Add_TransactionPeriodic(_periodicTransaction, False)
                                        End If

                                        Dim strNewErr As String = String.Empty
                                        ' Decimal.MaxValue in decValueTCP marks the insert as
                                        ' done. It is set right after a successful run, and this
                                        ' test does not run the batch when decValueTCP already
                                        ' holds that value.
                                        If Not strSQLTP = String.Empty _
                                        AndAlso Not decValueTCP = Decimal.MaxValue Then
                                            If ExecuteSQLNonQuery(strSQLTP, oConnection, True, False, True, Nothing, strNewErr) Then
                                                decValueTCP = Decimal.MaxValue
                                                ' Highest transaction id for the holder account,
                                                ' taken as the id of the row just inserted; every
                                                ' child write below uses it. The code uses
                                                ' iLastIdTransPeriodic + 1 as the mirrored row's id,
                                                ' because that insert came next in the same batch.
                                                Dim iLastIdTransPeriodic As Integer = Get_IdMaxTableNoInDataset(strSQLChampIdTransaction,
                                                                New Integer() {_accountHolder.iIdAccount}, _
                                                                New String() {strSQLChampIdAccount},
                                                                strSQLTableTCP, oConnection, oDataSetMain)

                                                'Mise a jour du lastID pour le virement auto
                                                If CB_AccountAssociated.Checked _
                                                AndAlso _accountHolder.Kind = AType.Titre _
                                                AndAlso _accountHolder.iIdCurrentAssociated > 0 Then
                                                    ' Cross-links the pair: each row's IDLINKTRANS is
                                                    ' set to the other row's id, filtered on the
                                                    ' VirementLink kind. Example: with 41 returned, row
                                                    ' 42 gets IDLINKTRANS 41 and row 41 gets 42.
                                                    strSQLTP = "UPDATE " & strSQLTableTCP & " SET IDLINKTRANS = " _
                                                    & CStr(iLastIdTransPeriodic) _
                                                    & strSQLWhereId _
                                                    & CStr(iLastIdTransPeriodic + 1) _
                                                    & strSQLAndIdKind _
                                                    & CStr(TCLinkType.VirementLink) _
                                                    & strSQLSeparator
                                                    strSQLTP = strSQLTP & System.Environment.NewLine & "UPDATE " & strSQLTableTCP & " SET IDLINKTRANS = " _
                                                    & CStr(iLastIdTransPeriodic + 1) _
                                                    & strSQLWhereId _
                                                    & CStr(iLastIdTransPeriodic) _
                                                    & strSQLAndIdKind _
                                                    & CStr(TCLinkType.VirementLink) _
                                                    & strSQLSeparator
                                                    ' Runs without an error dialog and without the error
                                                    ' text being collected.
                                                    ExecuteSQLNonQuery(strSQLTP, oConnection, True, True, False, Nothing, String.Empty)
                                                End If

                                                If Not TB_Notes.Text.Trim = String.Empty Then
                                                    ' One note row per inserted row is added to the
                                                    ' in-memory note table, keyed by transaction id and
                                                    ' account id and holding the plain text.
                                                    ' AcceptChanges then marks them unchanged.
                                                    oDataSetMain.Tables(strSQLTableTCPNote).Rows.Add( _
                                                                    New Object() {iLastIdTransPeriodic, _accountHolder.iIdAccount, oNote})
                                                    If CB_AccountAssociated.Checked _
                                                    AndAlso _accountHolder.Kind = AType.Titre _
                                                     AndAlso _accountHolder.iIdCurrentAssociated > 0 Then
                                                        oDataSetMain.Tables(strSQLTableTCPNote).Rows.Add( _
                                                                        New Object() {iLastIdTransPeriodic + 1, _associatedAccount.iIdAccount, oNote})
                                                    End If

                                                    oDataSetMain.Tables(strSQLTableTCPNote).AcceptChanges()
                                                End If

                                                'Vérification des evenements a transferer
                                                'Mise a jour des informations necessaires vers la base de données
                                                If _accountItems.Count > 0 Then
                                                    'Modification a ajouter par compte si auto-virement de TCP de titre
                                                    'sinon 1 fois
                                                    Dim cptLoop As Integer = 0
                                                    ' cptLoop set to 1 adds a second pass for the
                                                    ' mirrored row. Pass 0 targets the holder row and
                                                    ' account; pass 1 targets the row id plus one and
                                                    ' the associated account.
                                                    If CB_AccountAssociated.Checked _
                                                    AndAlso _accountHolder.Kind = AType.Titre _
                                                     AndAlso _accountHolder.iIdCurrentAssociated > 0 Then
                                                        cptLoop = 1
                                                    End If
                                                    For cptLoopTransfertInfo As Integer = 0 To cptLoop
                                                        For j As Integer = 0 To _accountItems.Count - 1
                                                            Dim oEventNotifUpd As EventNotificationUpd = CType(_accountItems(j), EventNotificationUpd)
                                                            With oEventNotifUpd
                                                                ' Items are rewritten in place, so the second pass
                                                                ' overwrites the ids set by the first pass once the
                                                                ' first pass's SQL has been built.
                                                                .strEvent.iIdEvent = iLastIdTransPeriodic + cptLoopTransfertInfo
                                                                _accountItems(j) = oEventNotifUpd
                                                            End With
                                                        Next
                                                        Dim iIdAccountEvent As Integer
                                                        If cptLoopTransfertInfo = 0 Then
                                                            iIdAccountEvent = _accountHolder.iIdAccount
                                                        Else
                                                            iIdAccountEvent = _accountHolder.iIdCurrentAssociated
                                                        End If
                                                        strSQLTP = Get_SQLUpdateEventTCP(_accountItems, iIdAccountEvent)
                                                        If Not ExecuteSQLNonQuery(strSQLTP, oConnection, True, False, True, Nothing, strNewErr) Then
                                                            ' A failed write is reported, but the save carries
                                                            ' on with the next pass and with the other child
                                                            ' data.
                                                            oMsg.ShowDialog(oRM.GetString("msgErrRequest") _
                                                                            & System.Environment.NewLine & System.Environment.NewLine & strNewErr, _
                                                                            "Maj Update", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                        End If
                                                    Next
                                                End If
                                                ' Maturity amounts are saved only while
                                                ' Btn_MaturityAmount is enabled, and only for
                                                ' the holder row, never for the associated copy.
                                                If _markers.Count > 0 _
                                                AndAlso Btn_MaturityAmount.Enabled Then
                                                    ' Each maturity item is pointed at the new holder
                                                    ' row, and one SQL batch is built from the whole
                                                    ' list.
                                                    For j As Integer = 0 To _markers.Count - 1
                                                        Dim oMaturityAmount As MaturityAmount = CType(_markers(j), MaturityAmount)
                                                        With oMaturityAmount
                                                            .iIdTCP = iLastIdTransPeriodic
                                                        End With
                                                        _markers(j) = oMaturityAmount
                                                    Next
                                                    strSQLTP = Get_SQLUpdateMaturityAmount(_markers)
                                                    If Not ExecuteSQLNonQuery(strSQLTP, oConnection, True, False, True, Nothing, strNewErr) Then
                                                        oMsg.ShowDialog(oRM.GetString("msgErrRequest") _
                                                                        & System.Environment.NewLine & System.Environment.NewLine & strNewErr, _
                                                                        "Maj Update", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                    End If
                                                End If
                                                'Repartition de categorie
                                                If _periodicTransaction.iIdCategory = 0 _
                                                AndAlso _categories.Count > 0 Then
                                                    'Modification a ajouter par compte si auto-virement de TCP de titre
                                                    'sinon 1 fois
                                                    Dim cptLoop As Integer = 0
                                                    ' Category repart rows follow the same two-pass
                                                    ' scheme. They are written only when the entry uses
                                                    ' several categories, that is when iIdCategory is 0.
                                                    If CB_AccountAssociated.Checked _
                                                    AndAlso _accountHolder.Kind = AType.Titre _
                                                     AndAlso _accountHolder.iIdCurrentAssociated > 0 Then
                                                        cptLoop = 1
                                                    End If
                                                    For cptLoopTransfert As Integer = 0 To cptLoop
                                                        For j As Integer = 0 To _categories.Count - 1
                                                            'Boucle supplementaire pour le compte associe, si TCP titre
                                                            Dim oCategoryRepart As CategoryRepart = CType(_categories(j), CategoryRepart)
                                                            With oCategoryRepart
                                                                .iIdTC = iLastIdTransPeriodic + cptLoopTransfert
                                                                ' On the mirror pass, when the currencies differ and
                                                                ' both rates are known, each item's amount is
                                                                ' converted like the transaction amount. The first
                                                                ' pass writes the amounts back unchanged, so the
                                                                ' conversion starts from the entered amounts.
                                                                ' Example: 60.00 at rates 0.85 and 1.00 gives 51.00.
                                                                If cptLoopTransfert = 1 _
                                                                AndAlso Not _associatedAccount.stCurrency = _accountHolder.stCurrency _
                                                                        AndAlso Not decCurrencyCB = 0 AndAlso Not decCurrencyCP = 0 Then
                                                                    .dcAmount = System.Math.Round((.dcAmount * decCurrencyCP) / decCurrencyCB, _
                                                                     _associatedAccount.iNbDecimalMax)
                                                                End If
                                                            End With
                                                            _categories(j) = oCategoryRepart

                                                        Next
                                                        strSQLTP = Get_SQLUpdateCategoryRepart(_categories, TCorTCPorTSO.TCP)

                                                        If Not ExecuteSQLNonQuery(strSQLTP, oConnection, True, False, True, Nothing, strNewErr) Then
                                                            oMsg.ShowDialog(oRM.GetString("msgErrRequest") _
                                                                            & System.Environment.NewLine & System.Environment.NewLine & strNewErr, _
                                                                            "Maj Update", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                        End If
                                                    Next

                                                    'Calcul des montants formates si virement de titre avec devises differentes
                                                    If cptLoop = 1 AndAlso Not _associatedAccount.stCurrency = _accountHolder.stCurrency _
                                                    AndAlso Not decCurrencyCB = 0 AndAlso Not decCurrencyCP = 0 Then
                                                        ' Loads the mirrored row's split rows, because
                                                        ' rounding each converted split on its own can leave
                                                        ' their sum off the converted total. Example: splits
                                                        ' of 33.33, 33.33 and 33.34 at a rate of 0.855 round
                                                        ' to 28.50, 28.50 and 28.51, which total 85.51,
                                                        ' while the converted transaction is 85.50.
                                                        strSQLTP = "SELECT * FROM " & strSQLTableTCPSplitH & " WHERE " & strSQLChampIdTransaction _
                                                            & strSQLEqual & CStr(iLastIdTransPeriodic + 1) & strSQLSeparator
                                                        LoadTableBddInTableDts(strSQLTableTCPSplitH, strSQLTP,
                                                                               oConnection, oDataSetMain, Nothing)
                                                        Dim iNbRow As Integer = oDataSetMain.Tables(strSQLTableTCPSplitH).Rows.Count

                                                        ' Array sized to the row count; with no rows it is
                                                        ' empty and the sum stays 0.
                                                        Dim oDecCateg(iNbRow - 1) As Decimal
                                                        Dim iCpt As Integer = 0
                                                        Dim decSumTCPMultiCateg As Decimal
                                                        For Each oRowCateg As DataRow In oDataSetMain.Tables(strSQLTableTCPSplitH).Rows
                                                            oDecCateg(iCpt) = CDec(oRowCateg(strSQLSplitColumnAmount))
                                                            decSumTCPMultiCateg += oDecCateg(iCpt)
                                                            iCpt += 1
                                                        Next
                                                        ' On a mismatch, Get_ApplyRatioRoundExact spreads
                                                        ' decValueTCPAssociated over the current amounts
                                                        ' using the associated account's decimals. Each row
                                                        ' is then updated by transaction id and line id,
                                                        ' with the amount written in invariant culture so
                                                        ' the decimal separator does not depend on the
                                                        ' user's locale.
                                                        If Not decSumTCPMultiCateg = decValueTCPAssociated Then
                                                            'pour recup les montants repartis avec %
                                                            Dim oSplitCateg() As Decimal = Get_ApplyRatioRoundExact(oDecCateg, 1, decValueTCPAssociated, _
                                                                                                                    _associatedAccount.iNbDecimalMax)
                                                            Dim strSQLSplit As String = String.Empty
                                                            iCpt = 0
                                                            For Each oRowCateg As DataRow In oDataSetMain.Tables(strSQLTableTCPSplitH).Rows
                                                                strSQLSplit = strSQLSplit & System.Environment.NewLine _
                                                                & "UPDATE " & strSQLTableTCPSplitH _
                                                                & strSQLUpdateSet _
                                                                & strSQLSplitColumnAmount _
                                                                & strSQLEqual _
                                                                & oSplitCateg(iCpt).ToString(CultureInfo.InvariantCulture) _
                                                                & strSQLWhereId _
                                                                & CStr(CInt(oRowCateg(strSQLChampIdTransaction))) _
                                                                & strSQLAndIdLine _
                                                                & CStr(CInt(oRowCateg(strSQLSplitColumnIdLine))) _
                                                                & strSQLSeparator
                                                                iCpt += 1
                                                            Next
                                                            ExecuteSQLNonQuery(strSQLSplit, oConnection, True, True, True, Nothing, String.Empty)
                                                        End If

                                                        ' The table loaded for this check is dropped from
                                                        ' oDataSetMain once the comparison is done.
                                                        oDataSetMain.Tables.Remove(strSQLTableTCPSplitH)

                                                    End If

                                                End If

                                                'Si marqueurs
                                                If _categoryItems.Count > 0 Then
                                                    'Modification a ajouter par compte si auto-virement de TCP de titre
                                                    'sinon 1 fois
                                                    Dim cptLoop As Integer = 0
                                                    ' Markers use the same two-pass scheme: the holder
                                                    ' row first, then the mirrored row when the Titre
                                                    ' mirror applies.
                                                    If CB_AccountAssociated.Checked _
                                                AndAlso _accountHolder.Kind = AType.Titre _
                                                AndAlso _accountHolder.iIdCurrentAssociated > 0 Then
                                                        cptLoop = 1
                                                    End If
                                                    For cptLoopTransfert As Integer = 0 To cptLoop
                                                        For j As Integer = 0 To _categoryItems.Count - 1
                                                            'Boucle supplementaire pour le compte associe, si TCP titre
                                                            Dim oMarkerUpdData As MarkerUpd = CType(_categoryItems(j), MarkerUpd)
                                                            With oMarkerUpdData
                                                                .iIdTransaction = iLastIdTransPeriodic + cptLoopTransfert
                                                            End With
                                                            _categoryItems(j) = oMarkerUpdData
                                                        Next
                                                        strSQLTP = Get_SQLUpdateMarker(_categoryItems, TCorTCPorTSO.TCP)
                                                        If Not ExecuteSQLNonQuery(strSQLTP, oConnection, True, False, True, Nothing, strNewErr) Then
                                                            oMsg.ShowDialog(oRM.GetString("msgErrRequest") _
                                                                            & System.Environment.NewLine & System.Environment.NewLine & strNewErr, _
                                                                            "Maj Update", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                        End If
                                                    Next
                                                End If

                                                'Recuperation de la liste des TCP
                                                Dim iIdAcc() As Integer = {_accountHolder.iIdAccount}
                                                ' Reloads the holder account's periodic transactions
                                                ' into the dataset once all writes are done.
                                                UpdateTransactionPeriodicAccount(iIdModePayment, iIdAcc, _
                                                                                    _accountHolder.iNbMonthToDisplayTCP, _
                                                                                  CultureInfo.CurrentCulture, bLoadingGesFine, Nothing, Date.MinValue)

                                                If CB_AccountAssociated.Checked _
                                                AndAlso _accountHolder.Kind = AType.Titre _
                                                AndAlso _accountHolder.iIdCurrentAssociated > 0 Then
                                                    Dim iIdAccAssociated() As Integer = {_associatedAccount.iIdAccount}
                                                    ' The associated account is reloaded the same way
                                                    ' when a mirrored row was inserted.
                                                    UpdateTransactionPeriodicAccount(iIdModePayment, iIdAccAssociated, _
                                                                                        _associatedAccount.iNbMonthToDisplayTCP, _
                                                                                      CultureInfo.CurrentCulture, bLoadingGesFine, Nothing, Date.MinValue)
                                                End If

                                                ' Assurance-vie and PEA holder accounts paid period
                                                ' by period have their paid amounts recalculated,
                                                ' with Date.Today passed as the reference date.
                                                If _accountHolder.Kind = AType.AssuranceVie _
                                                OrElse _accountHolder.Kind = AType.PEA Then
                                                    'recalcul des montants
                                                    If _accountHolder.KindPaid = APaidType.PeriodByPeriod Then
                                                        UpdatePaidAccountByPeriod(iIdModePayment, _accountHolder.iIdAccount, _accountHolder.iNbDecimalMax, _accountHolder.iNbMonthToDisplayTCP, _accountHolder.ValuePeriodByPeriod, _accountHolder.PaymentDateByPeriod,
                                                                                  Date.Today, CultureInfo.CurrentCulture, bLoadingGesFine, False)
                                                    End If
                                                End If

                                                ' Same recalculation for the associated account of a
                                                ' Titre mirror, when it is of one of those kinds and
                                                ' paid period by period.
                                                If CB_AccountAssociated.Checked _
                                                AndAlso _accountHolder.Kind = AType.Titre _
                                                AndAlso _accountHolder.iIdCurrentAssociated > 0 Then
                                                    If _associatedAccount.Kind = AType.AssuranceVie _
                                                    OrElse _associatedAccount.Kind = AType.PEA Then
                                                        'recalcul des montants
                                                        If _associatedAccount.KindPaid = APaidType.PeriodByPeriod Then
                                                            UpdatePaidAccountByPeriod(iIdModePayment, _associatedAccount.iIdAccount, _associatedAccount.iNbDecimalMax, _associatedAccount.iNbMonthToDisplayTCP, _associatedAccount.ValuePeriodByPeriod, _associatedAccount.PaymentDateByPeriod,
                                                                                  Date.Today, CultureInfo.CurrentCulture, bLoadingGesFine, False)
                                                        End If
                                                    End If
                                                End If

                                                'Pour la categorie parent
                                                Dim iCatParent As Integer = Get_SubCategoryData(TV_Category, _periodicTransaction.iIdCategory).iCategory
                                                Dim stTypeOp As String
                                                If Not RB_Credit.Checked Then
                                                    stTypeOp = oRM.GetString("msgNewCategoryInfItemDebit")
                                                Else
                                                    stTypeOp = oRM.GetString("msgNewCategoryInfItemCredit")
                                                End If

                                                'Pour la categorie libelle
                                                Dim stCatLibel As String
                                                ' Entries with several categories show the
                                                ' multi-category text, because no single node
                                                ' matches category id 0.
                                                If _periodicTransaction.iIdCategory = 0 Then
                                                    stCatLibel = oRM.GetString("msgNewCategoryInfItemMultiCateg")
                                                Else
                                                    stCatLibel = Get_CatNodeFromID(TV_Category, False, iCatParent, 0).Text & _
                                                     strSQLInfoSeparatorPoint & Get_CatNodeFromID(TV_Category, True, iCatParent, _periodicTransaction.iIdCategory).Text
                                                End If

                                                'Mise a jour des informations si transaction enregistrees
                                                L_LastData.Text = stTypeOp & SpaceEx(2) & CB_Account.Text _
                                                    & SpaceEx(2) & oRM.GetString("msgNewCategoryInfItemInfTotal") & SpaceEx(1) _
                                                    & FormatNumber_Transaction(If(Not RB_Credit.Checked, Math.Abs(NUD_Amount.Value), -Math.Abs(NUD_Amount.Value)), _accountHolder.iNbDecimalMax, _accountHolder.iNbDecimalDisplay, True, False) _
                                                    & SpaceEx(1) & _accountHolder.stCurrency _
                                                    & SpaceEx(2) & oRM.GetString("msgNewCategoryNb") & SpaceEx(2) & CB_Kind.Text _
                                                    & System.Environment.NewLine & oRM.GetString("msgNewCategoryInfSupp") & strSQLInfoSeparatorPoint & strThirdParty _
                                                    & System.Environment.NewLine & oRM.GetString("msgNewCategoryInfSupp2") & strSQLInfoSeparatorPoint & stCatLibel

                                                ' The summary set just above shows a debit as a
                                                ' positive number and a credit as a negative one: a
                                                ' 25.50 debit reads 25.50 and a 25.50 credit reads
                                                ' -25.50. Presentation_LastDataAdd is then applied
                                                ' to the label.
                                                Presentation_LastDataAdd(L_LastData)

                                                'reinit des champs
                                                _periodicTransaction.dcAmount = Nothing

                                                ' The form is reset for the next entry and stays
                                                ' open.
                                                CB_WorkingDay.Checked = False

                                                ' A Duplicate form becomes Add after its first save,
                                                ' so later saves go through as plain new entries,
                                                ' and the credit/debit choice is unlocked.
                                                If eFormType = FormType.Duplicate Then
                                                    eFormType = FormType.Add
                                                    RB_Credit.Enabled = True
                                                    RB_Debit.Enabled = True
                                                End If

                                                NUD_Amount.Value = 0
                                                ClearAllTables()
                                                CB_ThirdParty.Text = String.Empty
                                                ' bGlobalInProgress is True only while the
                                                ' third-party selection is cleared, and is set back
                                                ' to False right after.
                                                bGlobalInProgress = True
                                                CB_ThirdParty.SelectedIndex = -1
                                                bGlobalInProgress = False
                                                ' The address area and link are refreshed for the
                                                ' now empty third party before the pending lists are
                                                ' emptied.
                                                LoadAddressForSelectedThirdParty()
                                                UpdateAddressMatch()
                                                TB_Notes.Text = String.Empty
                                                ClearLink()

                                                'Reinit des donnees de variation et d'evts
                                                _addressUpdates.Clear()
                                                ' Pending change lists are emptied, so the next save
                                                ' starts without events or markers carried over from
                                                ' this one.
                                                _categoryItems.Clear()
                                                _accountItems.Clear()
                                                _editedEvent = Nothing
                                                HideEventControl()

                                                ' The marker tree is reloaded and the categories
                                                ' reset for the next entry.
                                                TVMarkerLoad(TV_Marker)

                                                ResetCategories()

                                                ' Categories are reloaded through
                                                ' ConfirmReloadCategories only when the credit
                                                ' choice differs from the Boolean held in
                                                ' CBautomaticThirdParty.Tag.
                                                If RB_Credit.Checked <> CBool(CBautomaticThirdParty.Tag) Then
                                                    ConfirmReloadCategories(Nothing, Nothing)
                                                End If

                                                'Selection du noeud qui va bien
                                                TV_Category.SelectedNode = TV_Category.Nodes(0)
                                                ' Focus returns to the begin date, the first field
                                                ' of a new entry.
                                                DTP_DateBegin.Select()

                                            Else
                                                ' Insert failure: the error text returned in
                                                ' strNewErr is shown, and the form keeps its input
                                                ' so the user can try again.
                                                oMsg.ShowDialog(oRM.GetString("msgErrRequest") _
                                                                & System.Environment.NewLine & System.Environment.NewLine & strNewErr, _
                                                                "Maj Update", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            End If

                                        End If

                                    ' Modification: the UPDATE for the row and every child write
                                    ' are built into one batch and run in a single call. The
                                    ' linked row and the maturity data are handled only if that
                                    ' call succeeds.
                                    Case FormType.Modification

                                        Dim strDateEnd As String
                                        If DTP_DateEnd.Checked Then
                                            ' A ticked end date is written as a quoted date in
                                            ' database format; an unticked one is written as SQL
                                            ' NULL.
                                            strDateEnd = strSQLQuote & FormatDate_DateToBdd(DTP_DateEnd.Value) & strSQLQuote
                                        Else
                                            strDateEnd = strSQLNull
                                        End If

                                        Dim strLink As String = String.Empty
                                        Dim strLinkAssociated As String = String.Empty
                                        ' The link path is encrypted once with the holder's key
                                        ' and once with the associated account's key.
                                        If Not _periodicTransaction.stLinkDecrypted = String.Empty Then
                                            strLink = oCrypt.EncryptData(_periodicTransaction.stLinkDecrypted)
                                            strLinkAssociated = oCryptAssociated.EncryptData(_periodicTransaction.stLinkDecrypted)
                                        End If

                                        ' Column assignments are concatenated here; the UPDATE
                                        ' prefix and the WHERE clause on iIdTransaction are added
                                        ' at the end. The amount is formatted with invariant
                                        ' culture, so its decimal separator is always a point.
                                        Dim strSQLTP As String = strSQLChampArchivedSet & Get_BoolToSQL(_periodicTransaction.bArchived) _
                                            & strSQLChampAccountNoSet & CStr(_accountHolder.iIdAccount) _
                                            & strSQLChampDateSet & FormatDate_DateToBdd(DTP_DateBegin.Value) _
                                            & strSQLChampDateEndSet & strDateEnd _
                                            & strSQLchampWorkingDay & Get_BoolToSQL(CB_WorkingDay.Checked) _
                                            & strSQLchampCategory & CStr(_periodicTransaction.iIdCategory) _
                                            & strSQLChampAmountSet & decValueTCP.ToString(CultureInfo.InvariantCulture) _
                                            & strSQLChampTypeTCP & CStr(CInt(CB_Kind.SelectedValue)) _
                                            & strSQLChampTypeTC & CStr(CInt(CB_KindTC.SelectedValue))

                                        ' A CB_CB id is stored only when one is shown and the
                                        ' holder is not Titre; otherwise the column is set to
                                        ' NULL, which matches the insert rule that Titre holder
                                        ' rows carry no CB_CB id.
                                        If Not CB_CB.Text = String.Empty _
                                        AndAlso Not _accountHolder.Kind = AType.Titre Then
                                            strSQLTP = strSQLTP & strSQLChampCheckBook & CStr(CInt(CB_CB.SelectedValue))
                                        Else
                                            strSQLTP &= strSQLChampIdCBNULL
                                        End If

                                        ' dDateLast is written back unchanged, or as NULL when the
                                        ' entry has never run.
                                        If Not _periodicTransaction.dDateLast = Date.MinValue Then
                                            strSQLTP = strSQLTP & strSQLChampDateLastSet & FormatDate_DateToBdd(_periodicTransaction.dDateLast) & strSQLQuote
                                        Else
                                            strSQLTP &= strSQLChampDateLastNULL
                                        End If

                                        ' When _accountNotAssociated is True, the third-party
                                        ' column is left out of the update and keeps its stored
                                        ' value; otherwise an id of 0 is written as NULL.
                                        If Not _accountNotAssociated Then
                                            If iIdThirdPartyNew > 0 Then
                                                strSQLTP = strSQLTP & strSQLChampThirdParty & CStr(iIdThirdPartyNew)
                                            Else
                                                strSQLTP &= strSQLChampThirdPartyNULL
                                            End If
                                        End If

                                        If Not strLink = String.Empty Then
                                            strSQLTP = strSQLTP & strSQLChampLinkT & strLink & strSQLQuote
                                        Else
                                            strSQLTP &= strSQLChampLinkNULL
                                        End If

                                        If Not stNote = String.Empty Then
                                            strSQLTP = strSQLTP & strSQLChampNoteT & stNote & strSQLQuote
                                        Else
                                            strSQLTP &= strSQLChampNoteNULL
                                        End If

                                        strSQLTP = strSQLUpdateTCPSet & strSQLTP & strSQLWhereId & CStr(_periodicTransaction.iIdTransaction) & strSQLSeparator

                                        'Ajout des lignes filles
                                        If _markers.Count > 0 Then
                                            ' Pending maturity amounts are appended to the same
                                            ' batch.
                                            strSQLTP += System.Environment.NewLine & Get_SQLUpdateMaturityAmount(_markers)
                                        End If

                                        'Ajout des lignes filles
                                        If _periodicTransaction.iIdCategory > 0 Then
                                            ' A single category replaces any split, so this
                                            ' transaction's repart rows are deleted. With
                                            ' iIdCategory 0 the pending repart list is written
                                            ' instead.
                                            strSQLTP = strSQLTP & System.Environment.NewLine & strSQLDeleteCategoryRepart & CStr(_periodicTransaction.iIdTransaction) & strSQLSeparator

                                        ElseIf _categories.Count > 0 Then
                                            strSQLTP += System.Environment.NewLine & Get_SQLUpdateCategoryRepart(_categories, TCorTCPorTSO.TCP)
                                        End If

                                        ' Pending events are pointed at the existing transaction
                                        ' id and written for the holder account only.
                                        If _accountItems.Count > 0 Then
                                            Dim j As Integer = 0
                                            For j = 0 To _accountItems.Count - 1
                                                Dim oEventNotifUpd As EventNotificationUpd = CType(_accountItems(j), EventNotificationUpd)
                                                With oEventNotifUpd
                                                    .strEvent.iIdEvent = _periodicTransaction.iIdTransaction
                                                End With
                                                _accountItems(j) = oEventNotifUpd
                                            Next
                                            'Mise a jour des informations necessaires vers la base de données
                                            strSQLTP += System.Environment.NewLine & Get_SQLUpdateEventTCP(_accountItems, _accountHolder.iIdAccount)
                                        End If

                                        'Ajout des marqueurs
                                        If _categoryItems.Count > 0 Then
                                            ' Pending markers are appended last, so one failure
                                            ' anywhere in the batch is reported through strUpdErr.
                                            strSQLTP += System.Environment.NewLine & Get_SQLUpdateMarker(_categoryItems, TCorTCPorTSO.TCP)

                                        End If

                                        Dim strUpdErr As String = String.Empty
                                        ' On success the note sync, the refreshes, the linked-row
                                        ' update and the maturity prompts run, and then the form
                                        ' closes. On failure strUpdErr is shown and the form stays
                                        ' open.
                                        If ExecuteSQLNonQuery(strSQLTP, oConnection, True, False, True, Nothing, strUpdErr) Then

                                            'Modification de la note
                                            If Not TB_Notes.Text.Trim = _periodicTransaction.stNoteDecrypted Then
                                                ' The in-memory note table is synced only when the
                                                ' trimmed text differs from the stored note. A
                                                ' previously empty note gets a new row; an existing
                                                ' note is found by transaction id and is either
                                                ' updated or deleted when the box is now empty.
                                                If _periodicTransaction.stNoteDecrypted = String.Empty Then
                                                    'Ajout info note
                                                    oDataSetMain.Tables(strSQLTableTCPNote).Rows.Add( _
                                                New Object() {_periodicTransaction.iIdTransaction, _accountHolder.iIdAccount, oNote})
                                                    oDataSetMain.Tables(strSQLTableTCPNote).AcceptChanges()
                                                Else
                                                    ' Rows.Find looks the row up by the table's primary
                                                    ' key; when no row matches, nothing is changed.
                                                    Dim rowResult As DataRow = oDataSetMain.Tables(strSQLTableTCPNote).Rows.Find( _
                                                                                _periodicTransaction.iIdTransaction)
                                                    If Not rowResult Is Nothing Then
                                                        If Not TB_Notes.Text = String.Empty Then
                                                            rowResult.BeginEdit()
                                                            rowResult(strSQLChampIdAccount) = _accountHolder.iIdAccount
                                                            rowResult(strSQLChampNote) = TB_Notes.Text.Trim
                                                            rowResult.EndEdit()
                                                            rowResult.AcceptChanges()
                                                        Else
                                                            rowResult.Delete()
                                                            oDataSetMain.Tables(strSQLTableTCPNote).AcceptChanges()
                                                        End If
                                                    End If
                                                End If
                                            End If

                                            'Mise a jour dataset dernière date
                                            Dim iIdAcc() As Integer = {_accountHolder.iIdAccount}
                                            ' Reloads the holder account so the dataset shows the
                                            ' updated row and its last date.
                                            UpdateTransactionPeriodicAccount(iIdModePayment, iIdAcc, _
                                                                                    _accountHolder.iNbMonthToDisplayTCP, _
                                                                                  CultureInfo.CurrentCulture, bLoadingGesFine, Nothing, Date.MinValue)

                                            ' Assurance-vie and PEA holders paid period by period
                                            ' are recalculated as on insert.
                                            If _accountHolder.Kind = AType.AssuranceVie _
                                            OrElse _accountHolder.Kind = AType.PEA Then
                                                'recalcul des montants
                                                If _accountHolder.KindPaid = APaidType.PeriodByPeriod Then
                                                    UpdatePaidAccountByPeriod(iIdModePayment, _accountHolder.iIdAccount, _accountHolder.iNbDecimalMax, _accountHolder.iNbMonthToDisplayTCP, _accountHolder.ValuePeriodByPeriod, _accountHolder.PaymentDateByPeriod,
                                                                                  Date.Today, CultureInfo.CurrentCulture, bLoadingGesFine, False)
                                                End If
                                            End If
                                            ' The linked row is updated only when this entry has a
                                            ' check-crossing or transfer link with a positive id.
                                            If _periodicTransaction.IdKind = TCLinkType.CheckCrossing _
                                            OrElse _periodicTransaction.IdKind = TCLinkType.VirementLink Then
                                                If _periodicTransaction.iIdLinkTransaction > 0 Then

                                                    'Parametrage des requetes pour maj du virement ou cash
                                                    If _periodicTransaction.IdKind = TCLinkType.CheckCrossing Then
                                                        ' A check-crossing counterpart carries the opposite
                                                        ' sign. Example: a holder amount changed from -50.00
                                                        ' to -60.00 gives 60.00 for the linked row when both
                                                        ' accounts share a currency.
                                                        decValueTCPAssociated = -decValueTCPAssociated
                                                    End If

                                                    Dim strFromCompte As String = String.Empty
                                                    ' Only for check crossing: the linked row's third
                                                    ' party is set to the id resolved earlier from the
                                                    ' holder account's name.
                                                    If eFormType = FormType.Modification _
                                                    AndAlso _periodicTransaction.IdKind = TCLinkType.CheckCrossing _
                                                    AndAlso _periodicTransaction.iIdLinkTransaction > 0 Then
                                                        strFromCompte = strSQLChampThirdParty & CStr(iIdThirdPartySaveRecipro)
                                                    End If

                                                    Dim strValue As String = String.Empty
                                                    ' The amount is written only when it changed from
                                                    ' the stored _periodicTransaction.dcAmount. The
                                                    ' archived flag, begin date, end date and period
                                                    ' kind are always copied to the linked row.
                                                    If Not _periodicTransaction.dcAmount = decValueTCP Then
                                                        strValue = strSQLChampAmountSet & decValueTCPAssociated.ToString(CultureInfo.InvariantCulture)
                                                    End If

                                                    strSQLTP = strSQLUpdateTCP & Get_BoolToSQL(_periodicTransaction.bArchived) _
                                                            & strSQLChampDateSet & FormatDate_DateToBdd(DTP_DateBegin.Value) _
                                                            & strSQLChampDateEndSet & strDateEnd _
                                                            & strSQLChampTypeTCP & CStr(CInt(CB_Kind.SelectedValue)) _
                                                            & strValue & strFromCompte _
                                                            & strSQLWhereId & CStr(_periodicTransaction.iIdLinkTransaction) _
                                                            & strSQLSeparator

                                                    ' Runs on its own, outside the main batch, with no
                                                    ' error dialog.
                                                    ExecuteSQLNonQuery(strSQLTP, oConnection, True, True, False, Nothing, String.Empty)

                                                    ' Decides whether the associated account is
                                                    ' refreshed. It is refreshed when the linked row has
                                                    ' a category or when the amount did not change. When
                                                    ' the amount changed, the stored amount is read back
                                                    ' and must equal decValueTCPAssociated.
                                                    Dim bUpdateOtherCB As Boolean = False
                                                    If oTPAssociated.iIdCategory > 0 Then
                                                        bUpdateOtherCB = True
                                                    ElseIf Not _periodicTransaction.dcAmount = decValueTCP Then

                                                        'Reaffichage de la somme de la contrepartie pour verif info
                                                        strSQLTP = _
                                                        "SELECT " _
                                                         & strSQLChampAmount _
                                                         & " FROM " & strSQLTableTCP _
                                                         & " WHERE " & strSQLChampIdTransaction _
                                                         & strSQLEqual & CStr(_periodicTransaction.iIdLinkTransaction) _
                                                         & strSQLSeparator

                                                        Dim oAmountLinkedTCP As Object = Nothing
                                                        ExecuteSQLScalar(strSQLTP, oConnection, oAmountLinkedTCP, True, Nothing, String.Empty)
                                                        ' The value read back is compared with the amount
                                                        ' that should have been written to the linked row.
                                                        Dim decAmountLinkedTCP As Decimal = CDec(oAmountLinkedTCP)
                                                        'Si montant enregistre ok
                                                        If decAmountLinkedTCP = decValueTCPAssociated Then
                                                            bUpdateOtherCB = True
                                                        Else
                                                            oMsg.ShowDialog(String.Format(oRM.GetString("msgUpdamountLinkedTCP"), _associatedAccount.stNameDecrypted.ToUpper) _
                                                                            & System.Environment.NewLine & System.Environment.NewLine _
                                                                            & oRM.GetString("msgUpdamountLinkedTCP2") _
                                                                            , oRM.GetString("msgNewCategoryInfTitle"), _
                                                                MessageBoxButtons.OK, MessageBoxIcon.Information)

                                                            Windows.Forms.Application.DoEvents()

                                                            ' On a mismatch, a second F_TCP is created in
                                                            ' Modification mode for the linked row, with its
                                                            ' amount set to the expected value, and ModifyCopy
                                                            ' is called on it.
                                                            Dim FTCPDuplicate As New F_TCP

                                                            With FTCPDuplicate
                                                                .eFormType = FormType.Modification
                                                                .oHandleParent = Me.Handle
                                                                oTPAssociated.dcAmount = decValueTCPAssociated
                                                                .ModifyCopy(oTPAssociated, True, False, True, 0, False)
                                                            End With

                                                        End If

                                                    Else
                                                        bUpdateOtherCB = True
                                                    End If
                                                    ' The refresh needs a known associated account id;
                                                    ' the same period-by-period recalculation as for the
                                                    ' holder follows.
                                                    If bUpdateOtherCB AndAlso _associatedAccount.iIdAccount > 0 Then
                                                        Dim iIdAccAssociated() As Integer = {_associatedAccount.iIdAccount}
                                                        UpdateTransactionPeriodicAccount(iIdModePayment, iIdAccAssociated, _
                                                                                            _associatedAccount.iNbMonthToDisplayTCP, _
                                                                                          CultureInfo.CurrentCulture, bLoadingGesFine, Nothing, Date.MinValue)

                                                        If _associatedAccount.Kind = AType.AssuranceVie _
                                                        OrElse _associatedAccount.Kind = AType.PEA Then
                                                            'recalcul des montants
                                                            If _associatedAccount.KindPaid = APaidType.PeriodByPeriod Then
                                                                UpdatePaidAccountByPeriod(iIdModePayment, _associatedAccount.iIdAccount, _associatedAccount.iNbDecimalMax, _associatedAccount.iNbMonthToDisplayTCP, _associatedAccount.ValuePeriodByPeriod, _associatedAccount.PaymentDateByPeriod,
                                                                                          Date.Today, CultureInfo.CurrentCulture, bLoadingGesFine, False)
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If

                                            'Mise a jour des donnees de perception
                                            If _isDirty Then
                                                'Controle si modification des donnees d'echeance
                                                Dim bEndContinue As Boolean = False
                                                ' Only when _isDirty: a ticked end date earlier than
                                                ' the last occurrence offers to delete maturity
                                                ' amounts through DeleteTransactionMaturity with
                                                ' that end date. This is done for this row and for a
                                                ' linked counterpart row with a positive id.
                                                If DTP_DateEnd.Checked _
                                                AndAlso DTP_DateEnd.Value < _periodicTransaction.dDateLast Then
                                                    If oMsg.ShowDialog(oRM.GetString("msgDeleteTCPWithLastAmount"), oRM.GetString("msgNewCategoryInfTitle"), _
                                                                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                                                        Windows.Forms.Application.DoEvents()
                                                        'Suppression des montants d'echeance
                                                        bEndContinue = True
                                                        DeleteTransactionMaturity(Me.Handle, _periodicTransaction.iIdTransaction.ToString, DTP_DateEnd.Value)

                                                        'Suppression des echeances sur la contrepartie
                                                        If _periodicTransaction.IdKind = TCLinkType.CheckCrossing _
                                                        OrElse _periodicTransaction.IdKind = TCLinkType.VirementLink Then
                                                            If _periodicTransaction.iIdLinkTransaction > 0 Then
                                                                DeleteTransactionMaturity(Me.Handle, _periodicTransaction.iIdLinkTransaction.ToString, DTP_DateEnd.Value)
                                                            End If
                                                        End If
                                                    End If
                                                End If

                                                ' A changed amount offers to update maturity amounts
                                                ' through UpdateTransactionMaturity for this row,
                                                ' with Date.Today and the new signed amount.
                                                If Not _periodicTransaction.dcAmount = decValueTCP Then
                                                    If oMsg.ShowDialog(oRM.GetString("msgUpdTCPWithLastAmount"), oRM.GetString("msgNewCategoryInfTitle"), _
                                                                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                                                        Windows.Forms.Application.DoEvents()
                                                        'Mise a jour des montants d'echeance
                                                        bEndContinue = True
                                                        UpdateTransactionMaturity(Me.Handle, _periodicTransaction.iIdTransaction, Date.Today, decValueTCP)
                                                    End If
                                                End If

                                                ' bEndContinue records a Yes to either prompt. When
                                                ' neither prompt got a Yes, a warning follows. For
                                                ' an end date before the last occurrence, the text
                                                ' differs between check crossing and the other
                                                ' kinds; otherwise the warning appears only when the
                                                ' last occurrence is today or later.
                                                If Not bEndContinue Then
                                                    If DTP_DateEnd.Checked _
                                                    AndAlso DTP_DateEnd.Value < _periodicTransaction.dDateLast Then
                                                        If _periodicTransaction.IdKind = TCLinkType.CheckCrossing Then
                                                            oMsg.ShowDialog(oRM.GetString("msgNewCategoryInfItemEndDateModif") _
                                                                            & System.Environment.NewLine & System.Environment.NewLine _
                                                                            & oRM.GetString("msgNewPeriodicInfModifDate"), oRM.GetString("msgNewCategoryInfTitle"), _
                                                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                                        Else
                                                            oMsg.ShowDialog(oRM.GetString("msgNewCategoryInfItemEndDateModifCash") _
                                                                            & System.Environment.NewLine & System.Environment.NewLine _
                                                                            & oRM.GetString("msgNewPeriodicInfModifDate"), oRM.GetString("msgNewCategoryInfTitle"), _
                                                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                                        End If

                                                    ElseIf _periodicTransaction.dDateLast >= Date.Today Then
                                                        oMsg.ShowDialog(oRM.GetString("msgNewCategoryInfItemAmountModif") _
                                                                        & System.Environment.NewLine & System.Environment.NewLine _
                                                                        & oRM.GetString("msgNewPeriodicInfModifAmount"), oRM.GetString("msgNewCategoryInfTitle"), _
                                                                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                                    End If
                                                End If
                                            End If

                                            ' Modification ends by closing the form after a
                                            ' successful update; the insert path keeps the form
                                            ' open instead.
                                            Me.Close()
                                        Else
                                            'Affichage du message d'erreur si enregistrement pas réussi
                                            oMsg.ShowDialog(oRM.GetString("msgErrRequest") _
                                                            & System.Environment.NewLine & System.Environment.NewLine & strUpdErr, _
                                                            "Maj Update", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        End If
                                End Select
                            End If
                        End If
                    End If
                End If
            End If

            'Desactiver la hook pour le plugin des fonctions KO Excel en Win7/Win81
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "WinOffice.dll"), "GESF_Office", "FormClosing_KO", New Object() {True})

        Catch ex As Exception

            ' The flag is cleared so that an exception thrown during the field reset cannot leave
            ' it set.
            bGlobalInProgress = False
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "WinOffice.dll"), "GESF_Office", "FormClosing_KO", New Object() {True})
            ' The message and the stack trace are shown together, with MsgCode(202) as the title.
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, MsgCode(202), _
                            MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

End Class
