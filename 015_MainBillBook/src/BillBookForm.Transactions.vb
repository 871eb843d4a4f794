' Edits, deletes and adds periodic transactions picked from MainGrid, and toggles the search and
' account panels. The edit and delete paths start from the selected grid row and use its TC_No to
' find the matching row in oDataSetMain's "Transaction" table. After the dialog or database change
' they call Update_PluginData, then reselect a grid row by id or by position.
' bDeSelectOnLostFocusMain is lowered while the confirmation and edit dialogs are open and raised
' again afterwards, including in the catch blocks, and bGlobalInProgress is raised while
' ArchivedDisplayCheckBox is switched on. Both panel toggles save their state under the preference
' keys BBM_SPC_Enabled and BBM_CMI_AfficherCompte, then work out MainSplit's collapse from those
' keys with the same rule.
Imports System.IO
Imports GesFineBdd.BddMod
Imports GesFineClass
Imports PluginUIInterface

Partial Public Class BillBookForm
    Inherits Form


#Region "Sub & Function Permettant de gèrer les TC/TCP"

    '----------------------------------------------------------------------------
    'Fonction permettant de modifier une Transaction classique ou Periodique
    'selectionnée depuis le Balance Book, Budget ou Txp
    'Ouvre via F_TCP la saisie de modif de la TC.
    'Version 5.0.0
    'le 29/01/2018
    '----------------------------------------------------------------------------
    Private Sub OpenTransactionForm(eFormType As FormType)
        ' Any exception is shown with its stack trace, and the catch raises
        ' bDeSelectOnLostFocusMain again so it is not left lowered when a dialog step throws.
        Try
            ' When no row is selected the sub does nothing, since every step below sits inside
            ' this Nothing check.
            Dim drBBM As DataRow = DGV_Get_DataRowSelected(Me.MainGrid, "ID", 0)
            If drBBM Is Nothing = False Then
                'Exception pour retrouvée les TC via son Txp
                drBBM = oDataSetMain.Tables("Transaction").Rows.Find(CInt(drBBM.Item("TC_No")))

                Dim oPeriodicTC As TransactionPeriodic
                ' The account comes from the row's A_No. A Transit account stops the edit with
                ' msg_Error_IsAccountHolder, and no dialog opens.
                Dim Ato As AccountHolder = Get_AccountData(CInt(drBBM.Item("A_No")))
                If Ato.Kind <> AType.Transit Then
                    Dim bAOk As Boolean = True
                    ' Only the PeriodicM form type asks for confirmation on linked transactions.
                    ' Answering No, which is the default button, sets bAOk to False and cancels
                    ' the edit. Rows with no link, or with another link type, go straight through.
                    If (eFormType = FormType.PeriodicM) Then
                        If drBBM.Item("lk_type") Is DBNull.Value = False Then
                            Select Case CType(drBBM.Item("lk_type"), TCLinkType)
                                Case TCLinkType.EpargneVers 'A vers B
                                    ' The flag is lowered while the message box holds focus and
                                    ' raised once it closes, as it is around the other dialogs
                                    ' here.
                                    bDeSelectOnLostFocusMain = False
                                    If oMsg.ShowDialog(oRM.GetString("msg_Plannified_1") & Environment.NewLine & Environment.NewLine & oRM.GetString("msg_Plannified_2"), oRM.GetString("msg_Warning"), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then bAOk = False
                                    bDeSelectOnLostFocusMain = True
                                Case TCLinkType.PrelevCartePret 'A vers B
                                    bDeSelectOnLostFocusMain = False
                                    ' For PrelevCartePret the prompt is skipped when the account
                                    ' is Outside, so bAOk stays True and the edit opens without
                                    ' asking.
                                    If Ato.Kind <> AType.Outside _
                                        AndAlso oMsg.ShowDialog(oRM.GetString("msg_CtoCB_Plannified_2") & Environment.NewLine & Environment.NewLine & oRM.GetString("msg_Plannified_2"), oRM.GetString("msg_Warning"), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then bAOk = False
                                    bDeSelectOnLostFocusMain = True
                            End Select
                        End If
                    End If
                    If bAOk Then
                        'Quand ça vient du Txp, vu que ça ouvre une fenêtre US
                        'Le focus était perdu et ne revenait jamais, là on lui force
                        Application.DoEvents()

                        ' A new TransactionPeriodic is filled from the Transaction row. Only the
                        ' Maturity form type copies date_last, the link kind, the link target and
                        ' archived; other form types leave those fields as the object sets them.
                        oPeriodicTC = New TransactionPeriodic

                        If eFormType = FormType.Maturity Then
                            If drBBM.Item("date_last") Is DBNull.Value = False Then
                                oPeriodicTC.dDateLast = CDate(drBBM.Item("date_last"))
                            Else
                                ' A null date_last becomes Nothing instead of going through CDate,
                                ' which would throw on DBNull.
                                oPeriodicTC.dDateLast = Nothing
                            End If
                            If drBBM.Item("lk_type") Is DBNull.Value = False Then oPeriodicTC.IdKind = CType(drBBM("lk_type"), TCLinkType)
                            If drBBM.Item("lk_target") Is DBNull.Value = False Then oPeriodicTC.iIdLinkTransaction = CInt(drBBM("lk_target"))
                            oPeriodicTC.bArchived = drBBM.Item("archived")
                        End If
                        ' TC_No, A_No, TC_type, tcp_type, date_begin, working_day, amount and
                        ' CAT_No are converted without null checks, so a null in any of them ends
                        ' in the catch. CB_No, TP_No and date_end are optional.
                        oPeriodicTC.iIdTransaction = CInt(drBBM.Item("TC_No"))
                        oPeriodicTC.iIdAccount = CInt(drBBM.Item("A_No"))
                        oPeriodicTC.KindTC = CType(drBBM.Item("TC_type"), TCType)
                        If drBBM.Item("CB_No") Is DBNull.Value = False Then oPeriodicTC.iIdCB = CInt(drBBM.Item("CB_No"))
                        oPeriodicTC.Kind = CType(drBBM.Item("tcp_type"), TCPType)
                        oPeriodicTC.dDateBegin = CDate(drBBM.Item("date_begin"))
                        If drBBM.Item("date_end") Is DBNull.Value = False Then
                            oPeriodicTC.dDateEnd = CDate(drBBM.Item("date_end"))
                        Else
                            oPeriodicTC.dDateEnd = Nothing
                        End If
                        oPeriodicTC.bWorkingDay = drBBM.Item("working_day")
                        oPeriodicTC.dcAmount = CDec(drBBM.Item("amount"))
                        If drBBM.Item("TP_No") Is DBNull.Value = False Then
                            oPeriodicTC.iIdThirdParty = CInt(drBBM.Item("TP_No"))
                        End If
                        oPeriodicTC.iIdCategory = CInt(drBBM.Item("CAT_No"))

                        ' The decryptor is built from two Get_StringId results. The second depends
                        ' on iIdAccount, so the description and note are read with values tied to
                        ' this row's account.
                        Dim oEncrypt As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(oPeriodicTC.iIdAccount, Integer.MaxValue))

                        'DECRYPTION
                        Dim stData As String = drBBM.Item("Description").ToString
                        ' An empty description leaves stLinkDecrypted unset. When decryption
                        ' fails, the msg_Decrypt_Not_DB text is stored instead and the edit still
                        ' opens.
                        If stData <> String.Empty Then
                            Try
                                oPeriodicTC.stLinkDecrypted = oEncrypt.DecryptData(stData)
                            Catch ex As Exception
                                oPeriodicTC.stLinkDecrypted = oRM.GetString("msg_Decrypt_Not_DB")
                            End Try
                        End If

                        stData = drBBM.Item("note").ToString
                        If stData <> String.Empty Then
                            Try
                                oPeriodicTC.stNoteDecrypted = oEncrypt.DecryptData(stData)
                            Catch ex As Exception
                                oPeriodicTC.stNoteDecrypted = oRM.GetString("msg_Decrypt_Not_DB")
                            End Try
                        End If

                        ' F_TCP gets the form type and parent handle before ModifyCopy. Here the
                        ' fourth argument is False, while ModifyPeriodicTransaction passes True
                        ' for the same position.
                        Dim oTC As New F_TCP
                        oTC.eFormType = eFormType
                        oTC.oHandleParent = Me.Handle
                        bDeSelectOnLostFocusMain = False
                        oTC.ModifyCopy(oPeriodicTC, False, False, False, Decimal.Zero, True)
                        bDeSelectOnLostFocusMain = True
                        ' Pending window messages are processed after the dialog closes and before
                        ' the archived check and the grid refresh.
                        Application.DoEvents()
                        ' When the edited transaction is archived and archived rows are hidden,
                        ' ArchivedDisplayCheckBox is turned on so the row can be reselected. The change is made
                        ' with bGlobalInProgress set to True.
                        If oPeriodicTC.bArchived = True _
                            AndAlso ArchivedDisplayCheckBox.Checked = False Then
                            bGlobalInProgress = True
                            ArchivedDisplayCheckBox.Checked = True
                            bGlobalInProgress = False
                        End If
                        ' The scroll position is saved after the archived display may have changed
                        ' and before the refresh, then handed to DGV_SelectLineFromId along with
                        ' the edited TC_No. The row is found by its IdColumn value, not by its old
                        ' index.
                        Dim iScrollIndex As Integer = MainGrid.FirstDisplayedScrollingRowIndex

                        Update_PluginData(RefreshType.PlugIn, String.Empty)

                        DGV_SelectLineFromId(oPeriodicTC.iIdTransaction.ToString, IdColumn.Index, MainGrid, iScrollIndex)
                    End If
                Else : oMsg.ShowDialog(oRM.GetString("msg_Error_IsAccountHolder"), oRM.GetString("msg_Warning"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        Catch ex As Exception
            ' Raising the flag here covers an exception thrown while it was lowered for ModifyCopy
            ' or a confirmation prompt.
            bDeSelectOnLostFocusMain = True
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Preferences", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    '----------------------------------------------------------------------------
    'Fonction permettant de supprimer une Transaction classique ou Periodique
    'selectionnée depuis le Balance Book, Budget ou Txp
    'Version 5.0.0
    'le 29/01/2018
    '----------------------------------------------------------------------------
    Private Sub DeleteSelectedTransaction()
        ' iIndex starts at 0 and is passed to DGV_Get_DataRowSelected. After the deletion,
        ' whatever value it holds is used to select the row that now sits at that position.
        Dim iIndex As Integer
        Dim oLK As TCLinkType
        Try
            Dim drBBM As DataRow = DGV_Get_DataRowSelected(Me.MainGrid, "ID", iIndex)
            If drBBM Is Nothing = False Then
                ' The flag stays lowered through both confirmation prompts and the refresh, and is
                ' raised again at the end of the selected-row branch or in the catch.
                bDeSelectOnLostFocusMain = False
                Dim sMessage As String = String.Empty
                ' stClauseSupp stays empty unless the row is an EpargneVers or PrelevCartePret
                ' link with a target. In that case it holds "-" plus the target id, so the linked
                ' transaction is removed in the same step.
                Dim stClauseSupp As String = String.Empty
                If drBBM.Item("lk_type") Is DBNull.Value = False Then
                    oLK = CType(drBBM.Item("lk_type"), TCLinkType)
                    If oLK = TCLinkType.EpargneVers OrElse oLK = TCLinkType.PrelevCartePret Then

                        If drBBM("lk_target") Is DBNull.Value = False Then
                            ' Example: with TC_No 42 and lk_target 57, stClauseSupp is "-57", so
                            ' DeleteTransactionMaturity later receives "42-57".
                            stClauseSupp = "-" & CStr(CInt(drBBM.Item("lk_target")))

                            ' The account owning the target is looked up only for its name. A
                            ' non-positive account id blanks the name, so msg_DeleteCTC_PlannedTo
                            ' is formatted with an empty string.
                            Dim oA As AccountHolder = Get_AccountFromIdTransaction(CInt(drBBM("lk_target")), TCorTCPorTSO.TCP, False)

                            If oA.iIdAccount <= 0 Then
                                oA.stNameDecrypted = String.Empty
                            End If

                            ' Only the PrelevCartePret message fills in the uppercased account
                            ' name. EpargneVers uses msg_DeleteCTC_Paramed, which takes no
                            ' argument.
                            Select Case oLK
                                Case TCLinkType.EpargneVers
                                    sMessage = oRM.GetString("msg_DeleteCTC_Paramed")
                                    Exit Select
                                Case TCLinkType.PrelevCartePret
                                    sMessage = String.Format(oRM.GetString("msg_DeleteCTC_PlannifiedTo"), New Object() {oA.stNameDecrypted.ToUpper})
                                    Exit Select
                            End Select

                        Else : sMessage = oRM.GetString("msg_DeleteCTC_Plannified")
                        End If
                    Else : sMessage = oRM.GetString("msg_DeleteCTC_Plannified")
                    End If
                Else
                    ' Rows with no link, another link type, or no target all get the generic
                    ' msg_DeleteCTC_Plannified warning.
                    sMessage = oRM.GetString("msg_DeleteCTC_Plannified")
                End If

                ' The warning defaults to No, so pressing Enter keeps the transaction.
                If oMsg.ShowDialog(sMessage, oRM.GetString("msg_Warning"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    Application.DoEvents()

                    Dim Id_Types As String = drBBM("TC_No").ToString

                    Dim dDateLast As Date = Nothing
                    ' dDateLast stays Nothing when date_last is null, and the second prompt is
                    ' then skipped.
                    If drBBM.Item("date_last") Is DBNull.Value = False Then dDateLast = CDate(drBBM.Item("date_last"))
                    ' Only a date_last later than today triggers this prompt, which defaults to
                    ' Yes. On Yes, DeleteTransactionMaturity gets the dash-joined id string and
                    ' today's date. On No, or when there is no future date, the deletion goes on
                    ' without that call.
                    If dDateLast <> Nothing _
                        AndAlso dDateLast > Date.Today _
                        AndAlso oMsg.ShowDialog(oRM.GetString("msg_Deleted_Maturity"), oRM.GetString("msg_Warning"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        Application.DoEvents()
                        DeleteTransactionMaturity(Me.Handle, Id_Types & stClauseSupp, Date.Today)
                    End If

                    ' Dashes become commas for the IN list. With the example above the query reads
                    ' "WHERE Id_Transaction IN (42,57)", and an unlinked row gives "IN (42)".
                    Dim sqlQueryAll As String = "DELETE FROM Ta" _
                        & " WHERE Id_Transaction IN (" & Id_Types & stClauseSupp.Replace("-", ",") & ");"

                    ExecuteSQLNonQuery(sqlQueryAll, oConnection, True, True, True, Nothing, String.Empty)

                    'SUPPRESSION DES DONNEES ASSOCIEES
                    Dim drTSUC = oDataSetMain.Tables("Transaction").Rows.Find(CInt(Id_Types))
                    drTSUC.Delete()
                    drTSUC.AcceptChanges()

                    ' The Maturity row sharing the same id may not exist, so it is removed only
                    ' when Find returns one.
                    drTSUC = oDataSetMain.Tables("Maturity").Rows.Find(CInt(Id_Types))
                    If drTSUC Is Nothing = False Then
                        drTSUC.Delete()
                        drTSUC.AcceptChanges()
                    End If

                    ' For EpargneVers and PrelevCartePret links, the target's Maturity row is also
                    ' dropped from the local table when it exists, to match the rows deleted in
                    ' the database.
                    If drBBM.Item("lk_type") Is DBNull.Value = False Then
                        If oLK = TCLinkType.EpargneVers _
                        OrElse oLK = TCLinkType.PrelevCartePret _
                        Then
                            If drBBM("lk_target") Is DBNull.Value = False Then
                                Id_Types = Id_Types & "-" & drBBM("lk_target").ToString
                                drTSUC = oDataSetMain.Tables("Maturity").Rows.Find(CInt(drBBM("lk_target")))
                                If drTSUC Is Nothing = False Then
                                    drTSUC.Delete()
                                    drTSUC.AcceptChanges()
                                End If
                            End If
                        End If
                    End If

                    ' The scroll position is put back only when it is valid and the grid still has
                    ' rows. The row at the old index is selected only when that index is still in
                    ' range. Example: deleting index 5 of 10 rows selects the row that moved into
                    ' index 5, and deleting the last row selects nothing.
                    Dim iScrollIndex As Integer = Me.MainGrid.FirstDisplayedScrollingRowIndex
                    'DONNEES OBSOLETES Réupdate des pluggins
                    Update_PluginData(RefreshType.PlugIn, String.Empty)
                    'SELECTION NVLE TRANSACTION
                    If iScrollIndex >= 0 AndAlso Me.MainGrid.Rows.Count > 0 Then Me.MainGrid.FirstDisplayedScrollingRowIndex = iScrollIndex
                    If iIndex < Me.MainGrid.Rows.Count Then Me.MainGrid.Rows.Item(iIndex).Selected = True

                End If

                bDeSelectOnLostFocusMain = True
            End If

        Catch ex As Exception
            bDeSelectOnLostFocusMain = True
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Preferences", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    '----------------------------------------------------------------------------
    'Ouvre la saisie des transactions périodiques pour ajouter une TCP
    'Version 5.0.0
    '----------------------------------------------------------------------------
    Private Sub OpenTransactionFromPlugin()
        Try
            Dim ato As AccountHolder
            Dim oAddTP As PeriodicTransactionForm
            Dim bOk As Boolean

            ' IsOperationOpen is called as a static function from Operations.dll in the Plugin_No
            ' folder under the application directory. A result of 0 or less blocks the add with
            ' msg_NoPossible_1.
            Dim iRV As Integer = CInt(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, "Plugin_No"), "Operations.dll"), "Operations.CFusionUI", "IsOperationOpen", Nothing))
            If iRV > 0 Then
                ' ato starts as a new AccountHolder and is replaced only when the account plugin
                ' returns exactly one checked account. With zero or several checked, the default
                ' object's Kind is tested below.
                ato = New AccountHolder
                'Récupération du Compte Sélectionné
                Dim oPlugin As IPlugin = Get_Plugin("PluginAccount", True)
                Dim aChecked() As AccountHolder = oPlugin.ReturnCheckedItem(Nothing)
                If aChecked Is Nothing = False AndAlso aChecked.Length = 1 Then ato = aChecked(0)

                ' Transit and Outside accounts are refused with msg_NoPossible_OnTransitNone
                ' before any form opens.
                If ato.Kind <> AType.Transit _
                AndAlso ato.Kind <> AType.Outside Then
                    oAddTP = New PeriodicTransactionForm
                    oAddTP.oHandleParent = Me.Handle
                    ' bOk is passed to Open, and the plugins are refreshed only when it comes back
                    ' True.
                    oAddTP.Open(ato, bOk)
                    Application.DoEvents()
                    If bOk = True Then
                        Update_PluginData(RefreshType.PlugIn, String.Empty)
                    End If
                Else : oMsg.ShowDialog(oRM.GetString("msg_NoPossible_OnTransitNone"), oRM.GetString("msg_Warning"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else : oMsg.ShowDialog(oRM.GetString("msg_NoPossible_1"), oRM.GetString("msg_Warning"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Preferences", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    '----------------------------------------------------------------------------
    'Ouvre via F_TCP la saisie de modif de la TCP
    'Version 5.0.0
    'le 29/01/2018
    '----------------------------------------------------------------------------
    Private Sub ModifyPeriodicTransaction()
        Try
            ' The same lookup as in OpenTransactionForm: the grid row's TC_No leads to the
            ' Transaction table row, and nothing happens when no row is selected.
            Dim drBBM As DataRow = DGV_Get_DataRowSelected(Me.MainGrid, "ID", 0)
            If drBBM Is Nothing = False Then
                'Exception pour retrouvée les TC via son Txp
                drBBM = oDataSetMain.Tables("Transaction").Rows.Find(CInt(drBBM.Item("TC_No")))
                ' Only rows with both a link type and a link target go on. Among those, only
                ' EpargneVers and PrelevCartePret open the linked transaction.
                If drBBM.Item("lk_type") Is DBNull.Value = False AndAlso drBBM.Item("lk_target") Is DBNull.Value = False Then
                    Dim Ti_Type As TCLinkType = CType(drBBM.Item("lk_type"), TCLinkType)

                    Select Case Ti_Type
                        Case TCLinkType.EpargneVers, TCLinkType.PrelevCartePret
                            ' The periodic data is loaded for the link target, not for the
                            ' selected row. An iIdTransaction of 0 or less skips the form without
                            ' a message.
                            Dim oPeriodicTC As TransactionPeriodic = Get_TCPData(CInt(drBBM.Item("lk_target")))

                            If oPeriodicTC.iIdTransaction > 0 Then
                                Dim oTC As New F_TCP
                                ' The form always opens as Maturity, and ModifyCopy's fourth
                                ' argument is True here.
                                oTC.eFormType = FormType.Maturity
                                oTC.oHandleParent = Me.Handle
                                bDeSelectOnLostFocusMain = False
                                oTC.ModifyCopy(oPeriodicTC, False, False, True, Decimal.Zero, True)
                                bDeSelectOnLostFocusMain = True
                                Application.DoEvents()
                                ' If the linked transaction is archived and archived rows are
                                ' hidden, archived display is turned on with bGlobalInProgress
                                ' raised, as in OpenTransactionForm.
                                If oPeriodicTC.bArchived = True _
                                    AndAlso ArchivedDisplayCheckBox.Checked = False Then
                                    bGlobalInProgress = True
                                    ArchivedDisplayCheckBox.Checked = True
                                    bGlobalInProgress = False
                                End If
                                Dim iScrollIndex As Integer = MainGrid.FirstDisplayedScrollingRowIndex

                                Update_PluginData(RefreshType.PlugIn, String.Empty)

                                ' The grid reselects the linked target's id, so the selection
                                ' moves away from the originally clicked row.
                                DGV_SelectLineFromId(oPeriodicTC.iIdTransaction.ToString, IdColumn.Index, MainGrid, iScrollIndex)

                            End If
                    End Select
                End If
            End If
        Catch ex As Exception
            bDeSelectOnLostFocusMain = True
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Preferences", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region


#Region "Sub & Function Permettant de rendre votre présentation dynamique (BBM>FEN>Show/Hide Accounts)"

    '----------------------------------------------------------------------------
    'Fonction permettant de basculer entre afficher tous les comptes ou le compte
    'selectionnée dans le plugin de sélection des Comptes (juste à côté) 
    'Version 3.41.1.7
    'le 20/01/2017
    '----------------------------------------------------------------------------
    Private Sub ToggleLeftPanel(limitForPluginCompleted As Boolean)
        Try
            ' When the search panel opens, SynthesisGrid is hidden first and shown again only if
            ' the BBM_CMI_AfficherCompte preference is True. The search button's check state
            ' follows the panel either way.
            If SearchSplit.Panel1Collapsed = True Then
                SynthesisGrid.Visible = False
                SearchSplit.Panel1Collapsed = False
                If GetXml_KeyBoolean(XmlDocReference, "BBM_CMI_AfficherCompte", "Preferences") = True Then SynthesisGrid.Visible = True
                SearchButton.CheckState = CheckState.Checked
            Else
                SearchSplit.Panel1Collapsed = True
                SearchButton.CheckState = CheckState.Unchecked
            End If

            'Stocke en Bdd la nouvelle valeure de la vue/des Panels

            SetXml_KeyValue("BBM_SPC_Enabled", SearchSplit.Panel1Collapsed, "Preferences")

            ' Only callers that pass True refresh the transaction grid. It refreshes for the
            ' single checked account, or for a default AccountHolder when zero or several are
            ' checked.
            If limitForPluginCompleted = True Then
                'Ce qui suit permet d'vaoir le focus du compte si le plugin d'extention est rajouté
                Dim ato As AccountHolder = New AccountHolder
                Dim oPlugin As IPlugin = Get_Plugin("PluginAccount", True)
                Dim aChecked() As AccountHolder = oPlugin.ReturnCheckedItem(Nothing)
                If aChecked Is Nothing = False AndAlso aChecked.Length = 1 Then ato = aChecked(0)

                RefreshTransactionGrid(ato)
            End If

            'Ce qui suit permet de figer les Panels de gauche dans la vue
            If GetXml_KeyBoolean(XmlDocReference, "BBM_SPC_Enabled", "Preferences") = True _
           AndAlso GetXml_KeyBoolean(XmlDocReference, "BBM_CMI_AfficherCompte", "Preferences") = False Then
                ' BBM_SPC_Enabled holds Panel1Collapsed, so True means the left panel is hidden.
                ' MainSplit's first panel collapses only when that is True and account
                ' display is off.
                MainSplit.Panel1Collapsed = True
            Else : MainSplit.Panel1Collapsed = False
            End If

        Catch ex As Exception
            ' Errors from the preference reads, the plugin or the refresh are shown with their
            ' stack trace, and the panel state already set is left as it is.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Preferences", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '----------------------------------------------------------------------------
    'Fonction permettant de basculer entre afficher/masquer l'affichage
    'du Compte si l'on est dans la vue Détaillé
    'Version 3.41.1.7
    'le 20/01/2017
    '----------------------------------------------------------------------------
    Private Sub ToggleSidePanel()
        Try
            ' Visibility flips and is saved at once under BBM_CMI_AfficherCompte, and
            ' SynthesisButton's check state follows it.
            If SynthesisGrid.Visible = True Then
                SynthesisGrid.Visible = False
                SetXml_KeyValue("BBM_CMI_AfficherCompte", False, "Preferences")
                SynthesisButton.CheckState = CheckState.Unchecked
            Else
                SynthesisGrid.Visible = True
                SetXml_KeyValue("BBM_CMI_AfficherCompte", True, "Preferences")
                SynthesisButton.CheckState = CheckState.Checked
            End If

            'Ce qui suit permet de figer les Panels de gauche dans la vue
            If GetXml_KeyBoolean(XmlDocReference, "BBM_SPC_Enabled", "Preferences") = True _
                AndAlso GetXml_KeyBoolean(XmlDocReference, "BBM_CMI_AfficherCompte", "Preferences") = False Then
                MainSplit.Panel1Collapsed = True
            Else : MainSplit.Panel1Collapsed = False
            End If

        Catch ex As Exception
            ' Errors are shown with their stack trace, and the visibility already changed is not
            ' rolled back.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Preferences", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region


End Class
