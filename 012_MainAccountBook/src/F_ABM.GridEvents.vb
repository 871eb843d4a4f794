Partial Public Class F_ABM
    Inherits System.Windows.Forms.Form

    Public Sub AccountBookSearchErase(ByVal bReLoadData As Boolean, ByVal bEraseBeforeNavigation As Boolean)
        Try
            ' Efface certains filtres de recherches sauf si on vient de faire une recherche par regroupement (ce qui ce produit lors d'une navigation vers un autre onglet)
            If Not GesFineBdd.BddMod.GetXml_KeyBoolean(GesFineBdd.BddMod.XmlDocReference, PubCsttKey, GesFineBdd.BddMod.StNameNode) OrElse bEraseBeforeNavigation Then
                ' suppression du cookie de dernière sélection
                GesFineBdd.BddMod.SetXml_KeyValue(Cst_IdTransaction, 0, GesFineBdd.BddMod.StNameNode)
                GesFineBdd.BddMod.SetXml_KeyValue(Cst_IdTiers, 0, GesFineBdd.BddMod.StNameNode)

                bGlobalInProgress = True

                ComboBox_Filter_DateTypeOperator1.SelectedIndex = 0
                ComboBox_Filter_DateTypeOperator2.SelectedIndex = 0
                ComboBox_Filter_DateTypeOperator1.Invalidate()
                ComboBox_Filter_DateTypeOperator2.Invalidate()

                Filter_DateDay.Checked = False
                Filter_DateDay_End.Checked = False

                ComboBox_Filter_AmountTypeOperator.SelectedIndex = 0
                ComboBox_NumberOperators2.SelectedIndex = 0
                NumericUpDown_Filter_Amount_End.Value = 0
                ComboBox_NumberOperators1.SelectedIndex = 0
                NumericUpDown_Filter_Amount.Value = 0
                ' This is called after both operator combos and the amount have been reset, so it
                ' works on the reset state.
                GesFineBdd.BddMod.Set_OperatorNUDDisplay(ComboBox_NumberOperators2, ComboBox_NumberOperators1, NumericUpDown_Filter_Amount)

                ComboBox_Filter_IdCB.SelectedIndex = -1
                AccountBookSetting.dBankStatement = DateTime.MinValue
                ComboBox_Filter_IdCheckBook.SelectedIndex = -1
                ComboBox_Filter_IdMD.SelectedIndex = -1
                ComboBox_Filter_IdTagRow.SelectedIndex = -1

                AccountBookSetting.iIdCB = 0
                AccountBookSetting.iIdCheckBook = 0

                ComboBox_Filter_Info.SelectedIndex = -1
                TextBox_Filter_Remarks.Text = String.Empty

                bGlobalInProgress = False
            End If
            ' The plugins are reset only by a real erase, not by the erase that comes before a
            ' navigation. Get_Plugin is called with False and can return Nothing, hence the
            ' checks.
            If Not bEraseBeforeNavigation Then
                Dim oPlugin As Object
                oPlugin = GesFineBdd.BddMod.Get_Plugin(Cst_PluginName_BalanceClose, False)
                If oPlugin IsNot Nothing Then
                    CType(oPlugin, PluginUIInterface.IPlugin).ResetData()
                End If
                oPlugin = GesFineBdd.BddMod.Get_Plugin(Cst_PluginName_DuplicateTransaction, False)
                If oPlugin IsNot Nothing Then
                    CType(oPlugin, PluginUIInterface.IPlugin).ResetData()
                End If
                oPlugin = GesFineBdd.BddMod.Get_Plugin(Cst_PluginName_AlertCreate, False)
                If oPlugin IsNot Nothing Then
                    CType(oPlugin, PluginUIInterface.IPlugin).ResetData()
                End If
            End If
            ' initialisation de l'affichage de la sélection
            If bReLoadData AndAlso Not bEraseBeforeNavigation Then
                ' appel au chargement des données de navigation
                Dim oAccountHolder As New GesFineBdd.BddMod.AccountHolder
                Dim aoReturnedAccount() As GesFineBdd.BddMod.AccountHolder = Nothing
                With GesFineBdd.BddMod.Get_Plugin(Cst_PluginName_TreeView_Left, True)
                    aoReturnedAccount = .ReturnCheckedItem(Nothing)
                End With
                ' Only a single checked account is passed on. Zero or several checked accounts
                ' leave the default, empty AccountHolder.
                If aoReturnedAccount IsNot Nothing AndAlso aoReturnedAccount.Length = 1 Then
                    oAccountHolder = aoReturnedAccount(0)
                End If
                ' mise à jour du signet dans la grille
                AccountBookLoadOldFutur(oAccountHolder)
                GesFineBdd.BddMod.Update_PluginDone(GesFineBdd.BddMod.StNameNode)
            End If
        Catch ex As Exception
            ' The flag is cleared on error too. Otherwise a failure halfway through would leave
            ' every guarded handler muted.
            bGlobalInProgress = False
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, GesFineBdd.BddMod.StNameNode, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    '******************************************************************************
    'NOM: AccountBook_Checkbalance_CellToolTipTextNeeded
    'MODIFICATION FONCTIONNELLE: 
    'Cette fonction permet d'initialiser l'affichage de la conclusion du contrôle de solde
    'ENTREES: compte et objet de comparaison
    'SORTIES: affichage de la conclusion initialisé
    Private Sub AccountBook_Checkbalance_CellToolTipTextNeeded(ByVal e As GesFineBdd.BddMod.AccountHolder, ByRef oTCCompare As GesFineBdd.BddMod.TCCompare)
        ' When the account's balance check is not enabled, neither oTCCompare nor the conclusion
        ' boxes are changed.
        Try
            ' si controle activé
            If e.bValidatedCheckBalance Then
                ' initialisation des propriétés de l'objet duquel on récupère les informations pour la mise en forme (tooltips, texte, couleur, police, background...)
                oTCCompare.bCompareOK = False
                oTCCompare.bInputOK = False
                oTCCompare.dcAmountCompare = Nothing
                oTCCompare.dcGap = Nothing
                ' affectation des propriétés des objets de l'assistant de contrôle de solde
                TextBox_Conclusion_SynthesisFile.Tag = oTCCompare
                ' affectation de la valeur d'affichage
                TextBox_Conclusion_SynthesisFile.Image = GesFineBdd.BddMod.oIcon.ImageList_generic.Images(Cst_iIcon_Compare_NotCalculated_NotOK_NotInput)
                TextBox_Conclusion_SynthesisFile.Text = GesFineBdd.BddMod.oRM.GetString(Cst_PleaseImputInline)
                TextBox_Conclusion_SynthesisWeb.Image = GesFineBdd.BddMod.oIcon.ImageList_generic.Images(Cst_iIcon_Compare_NotCalculated_NotOK_NotInput)
                TextBox_Conclusion_SynthesisWeb.Text = GesFineBdd.BddMod.oRM.GetString(Cst_PleaseImputInline)
                TextBox_Conclusion_MovementInDate.Text = String.Empty
            End If
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, GesFineBdd.BddMod.StNameNode, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Checks whether the rows loaded in the visible and hidden transaction tables may be created,
    ''' changed or deleted, given each account's control date. It returns True when the change may
    ''' go on. A blocked account, the user answering No, a Blocking type or any exception returns
    ''' False.
    ''' </summary>
    Private Function AccountBook_CheckBalance_CtrlButtonOK_ssSub(ByRef colAccountHolder As SortedList, ByRef stCrypt As String, ByRef stIdT As String _
                                                                , ByRef iNbTrCheckBalance As Integer, ByRef iNbTrInAccountCheckBalance As Integer _
                                                                , ByVal bReScan As Boolean, ByVal dDate As DateTime, ByRef bDateBalanceDone As Boolean) As Boolean
        Try
            Dim oValidatedCheckDate As GesFineBdd.BddMod.ACtrlDateType
            Dim colDateMaxLoadBal As New SortedList
            Dim colDateMax As New SortedList
            Dim sAccount As String
            Dim oAccountHolder As GesFineBdd.BddMod.AccountHolder
            Dim oAccountHolderParent As New GesFineBdd.BddMod.AccountHolder
            ' Variables de la class Transaction
            Dim oTC As New GesFineBdd.BddMod.Transaction
            ' Variables pour récupérer la selection de l'utilisateur
            Dim ostCrypt As New System.Text.StringBuilder
            Dim ostIdT As New System.Text.StringBuilder

            Dim oRow As DataRow
            Dim i As Integer
            ' Both counters are ByRef outputs and are restarted at 0 on each call. stCrypt and
            ' stIdT are overwritten at the end, and each value in them is preceded by the
            ' separator, including the first.
            iNbTrCheckBalance = 0
            iNbTrInAccountCheckBalance = 0
            ' The loop runs twice: j = 0 reads the visible transaction table and j = 1 the hidden
            ' one. Both go through the same counting and date rules.
            For j As Integer = 0 To 1

                Dim sTableName As String
                If j = 0 Then
                    sTableName = Cst_TableName_Transaction
                Else
                    sTableName = Cst_TableName_TransactionHide
                End If
                For Each oRow In GesFineBdd.BddMod.odataSetMain.Tables(sTableName).Rows
                    ' récupération des crypter
                    ostCrypt.Append(Cst_StringSeparator_Main & oRow.Item(Cst_DB_TableTransaction_Field_iCrypt).ToString)
                    ' comptage des transactions
                    iNbTrCheckBalance += 1
                    ' date bornée au min
                    Dim dDateBalance As DateTime
                    ' A DateTime compared with Nothing means DateTime.MinValue, so a date is given
                    ' only when dDate is not MinValue. The balance date is then the earlier of
                    ' dDate and the row's value date. For example, dDate 1 March with value date
                    ' 15 March gives 1 March, and value date 20 February gives 20 February.
                    If dDate <> Nothing AndAlso dDate < CDate(oRow.Item(Cst_DB_TableTransaction_Field_dValueDate)) Then
                        dDateBalance = dDate
                    Else
                        dDateBalance = oRow.Item(Cst_DB_TableTransaction_Field_dValueDate)
                    End If
                    ' si date max trouvée
                    If CDate(oRow.Item(Cst_DB_TableTransaction_Field_dDateMax)) > dDateBalance Then
                        ' This flag is only ever set to True here, never cleared, so the caller
                        ' must set it to False before the call.
                        bDateBalanceDone = True
                    End If
                    ' ajout de la date maxi (info du fil et transaction dans le cas Account ou transaction du compte sélectionné)
                    If colDateMaxLoadBal.ContainsKey(CInt(oRow.Item(Cst_DB_TableTransaction_Field_iIdAccount))) Then
                        ' For each account only the oldest balance date across all rows of both
                        ' tables is kept.
                        If dDateBalance < CDate(colDateMaxLoadBal.Item(CInt(oRow.Item(Cst_DB_TableTransaction_Field_iIdAccount)))) Then
                            colDateMaxLoadBal.Item(CInt(oRow.Item(Cst_DB_TableTransaction_Field_iIdAccount))) = dDateBalance
                        End If
                    Else
                        oAccountHolder = GesFineBdd.BddMod.Get_AccountData(oRow.Item(Cst_DB_TableTransaction_Field_iIdAccount))
                        ' colAccountHolder is ByRef and only grows. SortedList.Add throws on a
                        ' duplicate key, which ends in the catch and returns False. So the caller
                        ' must not pass in ids that these rows will add.
                        colAccountHolder.Add(oAccountHolder.iIdAccount, oAccountHolder)
                        colDateMaxLoadBal.Add(oAccountHolder.iIdAccount, dDateBalance)
                    End If
                    ' Rows with a null type or null transaction id still count toward
                    ' iNbTrCheckBalance and the dates, but never toward stIdT or
                    ' iNbTrInAccountCheckBalance.
                    If Not oRow.Item(Cst_DB_TableTransaction_Field_iType) Is System.DBNull.Value AndAlso Not oRow.Item(Cst_DB_TableTransaction_Field_iIdTransaction) Is System.DBNull.Value Then
                        Select Case CType(oRow.Item(Cst_DB_TableTransaction_Field_iType), GesFineBdd.BddMod.EtatItemType)
                            ' Only MD and TD rows are listed in stIdT and counted. In a rescan,
                            ' only they pull in the account that holds the transaction.
                            Case GesFineBdd.BddMod.EtatItemType.MD, GesFineBdd.BddMod.EtatItemType.TD
                                ostIdT.Append(Cst_StringSeparator_Main & oRow.Item(Cst_DB_TableTransaction_Field_iIdTransaction).ToString)
                                iNbTrInAccountCheckBalance += 1
                                ' si première étape pour charger les transaction en dehors de la sélection par compte
                                If bReScan Then
                                    ' select a l'envers et le fils pour remonter a la date max d'équilibrage
                                    oAccountHolderParent = GesFineBdd.BddMod.Get_AccountFromIdTransaction(oRow.Item(Cst_DB_TableTransaction_Field_iIdTransaction),
                                                            GesFineBdd.BddMod.TCorTCPorTSO.Transaction, False)
                                    oTC = GesFineBdd.BddMod.Get_TCData(oRow.Item(Cst_DB_TableTransaction_Field_iIdTransaction))
                                    ' ajoute de la date maxi d'équilibrage pour le parent (si plusieurs prendre le plus ancien)
                                    If colDateMaxLoadBal.ContainsKey(oAccountHolderParent.iIdAccount) Then
                                        ' The parent account gets the transaction's own dDateValue
                                        ' here, not the dDate-bounded date. The same oldest-date
                                        ' rule applies, and a parent already seen from a row keeps
                                        ' the earlier of the two dates.
                                        If oTC.dDateValue < CDate(colDateMaxLoadBal.Item(oAccountHolderParent.iIdAccount)) Then
                                            colDateMaxLoadBal.Item(oAccountHolderParent.iIdAccount) = oTC.dDateValue
                                        End If
                                    Else
                                        colAccountHolder.Add(oAccountHolderParent.iIdAccount, oAccountHolderParent)
                                        colDateMaxLoadBal.Add(oAccountHolderParent.iIdAccount, oTC.dDateValue)
                                    End If
                                End If
                        End Select
                    End If
                Next
            Next
            stCrypt = ostCrypt.ToString
            stIdT = ostIdT.ToString
            Dim oAccountHolderSave As New GesFineBdd.BddMod.AccountHolder
            sAccount = String.Empty
            ' An account is blocked when Ctrl_DateTCInfDateCompare returns False for its oldest
            ' date. Each blocked account is put in colDateMax and its upper-cased name is added to
            ' sAccount for the message. For example, blocked accounts "a" and "b" give "A", then
            ' "A" & separator & one space & "B".
            For i = 0 To colAccountHolder.Count - 1
                oAccountHolderSave = CType(colAccountHolder.GetByIndex(i), GesFineBdd.BddMod.AccountHolder)
                ' Both SortedLists are keyed by the same account ids and every key was added to
                ' both together, so index i pairs each account holder with its own oldest date.
                ' Adding a key to only one of them would break this pairing. Ids of 0 or less are
                ' skipped.
                If oAccountHolderSave.iIdAccount > 0 AndAlso Not GesFineBdd.BddMod.Ctrl_DateTCInfDateCompare(oAccountHolderSave, colDateMaxLoadBal.GetByIndex(i)) Then
                    ' pour blocage création/modification/suppression de transaction
                    colDateMax.Add(oAccountHolderSave.iIdAccount, False)
                    ' pour l'affichage de la synthèse
                    If sAccount = String.Empty Then
                        sAccount = oAccountHolderSave.stNameDecrypted.ToUpper
                    Else
                        sAccount &= Cst_StringSeparator_Main & GesFineBdd.BddMod.SpaceEx(1) & oAccountHolderSave.stNameDecrypted.ToUpper
                    End If
                    ' This keeps the highest ACtrlDateType value among the blocked accounts. The
                    ' starting value is the enum's zero value, because the variable is never
                    ' assigned before this point.
                    If oAccountHolderSave.oValidatedCheckDate > oValidatedCheckDate Then
                        oValidatedCheckDate = oAccountHolderSave.oValidatedCheckDate
                    End If
                End If
            Next
            Dim bReturn As Boolean = True
            ' si au moins un compte est bloqué par sa date de contrôle
            If colDateMax.Count > 0 Then
                ' This condition reduces to bReScan OrElse iNbTrInAccountCheckBalance = 0. In any
                ' other case a blocked account makes the function return False without showing a
                ' dialog.
                If bReScan OrElse (Not bReScan AndAlso iNbTrInAccountCheckBalance = 0) Then
                    ' Only Warning and Blocking are handled. Any other ACtrlDateType value leaves
                    ' bReturn True even when an account is blocked.
                    Select Case oValidatedCheckDate
                        Case GesFineBdd.BddMod.ACtrlDateType.Warning
                            ' The default button is No, so pressing Enter refuses the change. The
                            ' user can go on only by answering Yes to the warning.
                            If GesFineBdd.BddMod.oMsg.ShowDialog(String.Format(GesFineBdd.BddMod.oRM.GetString(Cst_CheckBalance_DateWarning), sAccount) & System.Environment.NewLine & System.Environment.NewLine & GesFineBdd.BddMod.oRM.GetString(Cst_CheckBalance_Continue) _
                                                                , GesFineBdd.BddMod.oRM.GetString(Cst_CheckBalance_Title), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                                bReturn = False
                            End If
                        Case GesFineBdd.BddMod.ACtrlDateType.Blocking
                            GesFineBdd.BddMod.oMsg.ShowDialog(String.Format(GesFineBdd.BddMod.oRM.GetString(Cst_CheckBalance_DateBlocked), sAccount) _
                                                            , GesFineBdd.BddMod.oRM.GetString(Cst_CheckBalance_Title), MessageBoxButtons.OK, MessageBoxIcon.Hand)
                            bReturn = False
                    End Select
                Else
                    bReturn = False
                End If
            End If
            Return bReturn
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, GesFineBdd.BddMod.StNameNode, MessageBoxButtons.OK, MessageBoxIcon.None)
            ' An error here returns False, so a failed check blocks the change instead of letting
            ' it through.
            Return False
        End Try
    End Function
    '******************************************************************************
    ' procedure :   DGV_ParentAffichage_CellValueNeeded
    '
    ' description :
    '           Cette fonction permet de gérer l'affichage de la cellule (format et mise en forme)
    Private Sub DGV_ParentAffichage_CellValueNeeded( _
                ByVal sender As Object, _
                ByVal e As DataGridViewCellValueEventArgs)
        DGV_CellValueNeeded(Me.DataGridView_AccountBookParent, e _
                            , Cst_TableName_Transaction _
                            , Cst_Columns_Name_CoAff)
    End Sub
    Private Sub DGV_ParentAffichage_CellValuePushed(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        'si l'utilisateur modifie une ligne existante
        DGV_CellValuePushed(Me.DataGridView_AccountBookParent, e _
                            , Cst_TableName_Transaction _
                            , Cst_Columns_Name_CoAff)
    End Sub
    '******************************************************************************
    'NOM: DGV_ParentAffichage_CellFormatting
    'MODIFICATION FONCTIONNELLE: 
    'Cette fonction permet de gérer l'affichage de la cellule (format et mise en forme)
    'ENTREES: expéditeur et evènement
    'SORTIES: formatage de la cellule
    Private Sub DGV_ParentAffichage_CellFormatting( _
                ByVal sender As System.Object, _
                ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)
        DGV_CellFormatting(Me.DataGridView_AccountBookParent, e _
                            , Cst_Columns_Name_CoAff)
    End Sub
    '******************************************************************************
    'NOM: DGV_ParentAffichage_CellToolTipTextNeeded
    'MODIFICATION FONCTIONNELLE: 
    'Cette fonction permet de gérer l'affichage de la bulle d'aide
    'ENTREES: expéditeur et evènement
    'SORTIES: affichage de la bulle d'aide
    Private Sub DGV_ParentAffichage_CellToolTipTextNeeded( _
                ByVal sender As System.Object, _
                ByVal e As System.Windows.Forms.DataGridViewCellToolTipTextNeededEventArgs)
        DGV_CellToolTipTextNeeded(Me.DataGridView_AccountBookParent, e _
                           , Cst_TableName_Transaction _
                            , Cst_Columns_Name_CoAff)
    End Sub
    '******************************************************************************
    ' procedure :   DGV_ParentAffichage_CellClick
    '
    ' description :
    '           Cette fonction permet d'ouvrir le lien du compte sur clic dans la cellule
    Private Sub DGV_ParentAffichage_CellClick( _
                ByVal sender As System.Object, _
                ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' A RowIndex of -1 is the header row. Only a click on the account column opens a link.
        If e.RowIndex <> -1 _
                AndAlso e.ColumnIndex = Me.DataGridViewCheckBoxColumn_Co.Index Then
            Dim oAccountHolder As GesFineBdd.BddMod.AccountHolder
            Dim oRow As DataRow
            ' The grid row index is used directly as the DataTable row index, so grid row n must
            ' show table row n.
            oRow = GesFineBdd.BddMod.odataSetMain.Tables(Cst_TableName_Transaction).Rows(e.RowIndex)
            oAccountHolder = GesFineBdd.BddMod.Get_AccountData(oRow.Item(Cst_DB_TableTransaction_Field_iIdAccount))
            GesFineBdd.BddMod.DGV_CellOpenLink(oAccountHolder, Me.DataGridView_AccountBookParent, e.RowIndex, e.ColumnIndex)
        End If
        Exit Sub
    End Sub
    '******************************************************************************
    ' procedure : forcer le rafraichissement de la grille
    Private Sub DGV_ParentAffichage_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' Any cell value change in the parent grid triggers a full refresh of the main form grids.
        AccountBookRefresh_DGV(GesFineBdd.BddMod.FormType.MainForm)
    End Sub
    '******************************************************************************
    ' procedure :   DGV_CellMouseEnterCursorHand
    '
    ' description :
    '           Cette fonction permet d'afficher la main sur une icône appelable en cliquant (onglet compte)
    '
    ' entrée : 
    '           sender
    '           e
    Private Sub DGV_ParentAffichage_CellMouseEnter( _
                ByVal sender As Object, _
                ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        GesFineBdd.BddMod.DGV_CellMouseEnterCursorHand(DataGridView_AccountBookParent, e.RowIndex, e.ColumnIndex _
                                    , DataGridViewCheckBoxColumn_Co.Index)
    End Sub
    '******************************************************************************
    ' procedure :   DGV_CellMouseLeaveCursorDefault
    '
    ' description :
    '           Cette fonction permet d'afficher le curseur par défaut
    '
    ' entrée : 
    '           sender
    '           e
    Private Sub DGV_ParentAffichage_CellMouseLeave( _
                ByVal sender As Object, _
                ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        GesFineBdd.BddMod.DGV_CellMouseEnterCursorDefault(DataGridView_AccountBookParent, e.RowIndex, e.ColumnIndex, DataGridViewCheckBoxColumn_Co.Index)
    End Sub
    '******************************************************************************
    ' procedure :   DGV_ParentAffichage_CellMouseUp
    '
    ' description :
    '           Cette fonction permet de faire apparaitre directement la case à cocher 
    '
    ' entrée : 
    '           sender
    '           e
    Private Sub DGV_ParentAffichage_CellMouseUp( _
                ByVal sender As Object, _
                ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        ' produit un évènement CellValueChanged
        If e.RowIndex >= 0 Then
            ' Clicking one of the selection check boxes commits the edit at once, so
            ' CellValueChanged fires without leaving the cell. The Work column of that row is then
            ' asked for its value again.
            If e.ColumnIndex = DataGridViewCheckBoxColumn_SelTransactionMemo.Index _
                    OrElse e.ColumnIndex = DataGridViewCheckBoxColumn_SelTransaction.Index Then
                DataGridView_AccountBookParent.EndEdit()
                DataGridView_AccountBookParent.UpdateCellValue(DataGridViewCheckBoxColumn_SelTransactionWork.Index _
                                                           , e.RowIndex)
            End If
        End If
    End Sub
    '******************************************************************************
    'NOM: DataGridView_AccountBook_DeSelectOnLostFocus
    'MODIFICATION FONCTIONNELLE: 
    'Cette fonction est permet de désélectionner sur perte de focus (se basant sur la constante de configuration)
    'ENTREES: expéditeur et evènement
    'SORTIES: désélection du contenu de la grille
    Private Sub DataGridView_AccountBook_DeSelectOnLostFocus(ByVal sender As Object, ByVal e As EventArgs)
        ' on vérifie si l'on doit désélectionner sur perte de focus
        If AccountBookVariable.bDeSelectOnLostFocusMain Then
            ' Toggling MultiSelect is the deselect step used here. Either way the grid ends in
            ' multi-select mode.
            DataGridView_AccountBookParent.MultiSelect = False
            DataGridView_AccountBookParent.MultiSelect = True
        End If
        Exit Sub
    End Sub
    '******************************************************************************
    ' procedure : DGV_ParentAffichage_Scroll
    ' description : défilement synchro horizontal de la grille enfant avec la grille parent
    Private Sub DGV_ParentAffichage_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs)
        Try
            ' The flag stops the child grid's Scroll handler from sending the offset back to the
            ' parent while it is being copied.
            If Not bGlobalInProgress AndAlso e.ScrollOrientation = ScrollOrientation.HorizontalScroll Then
                bGlobalInProgress = True
                Me.DataGridView_AccountBookChildren.HorizontalScrollingOffset = e.NewValue
                bGlobalInProgress = False
            End If
        Catch ex As Exception
            bGlobalInProgress = False
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, GesFineBdd.BddMod.StNameNode, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '******************************************************************************
    ' procedure : DGV_ParentAffichage_ColumnWidthChanged
    ' description : synchro avec la grille du bas la grille parent ET sauvegarde des largeur de colonne dans le XML
    Private Sub DGV_ParentAffichage_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        Try
            ' affectation de la largeur de la colonne
            If Not bGlobalInProgress Then
                bGlobalInProgress = True

                ' affectation de la nouvelle largeur sur la grille enfant
                Me.DataGridView_AccountBookChildren.Columns(e.Column.Index).Width = e.Column.Width

                ' The flag is cleared before the XML save, so it only guards copying the width to
                ' the other grid. Parent and child widths are stored under the same
                ' Cst_Columns_Name key.
                bGlobalInProgress = False
                'enregistrement des données en base XML
                'récupération de la chaine XML
                Dim stNewXMLValue As String = GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, Cst_Columns_Name, GesFineBdd.BddMod.StNameNode)
                'màj de la chaine XML
                GesFineBdd.BddMod.DGV_Set_DisplayColumnWidth(stNewXMLValue, e.Column.Index, e.Column.Width)
                'enregistrement
                GesFineBdd.BddMod.SetXml_KeyValue(Cst_Columns_Name, stNewXMLValue, GesFineBdd.BddMod.StNameNode)
                'sauvegarde base
                DataGridView_AccountBook_SaveData()
            End If
        Catch ex As Exception
            bGlobalInProgress = False
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, GesFineBdd.BddMod.StNameNode, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '******************************************************************************
    ' procedure : DGV_ParentAffichage_ColumnDisplayIndexChanged
    ' description : synchro de l'ordre d'affichage  avec la grille du bas + sauvegarde de l'ordre d'affichage dans le XML
    Private Sub DGV_ParentAffichage_ColumnDisplayIndexChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        Try
            ' affectation de l'ordre d'affichage de la colonne
            If Not bGlobalInProgress Then
                bGlobalInProgress = True

                ' affectation de la nouvelle display index sur la grille enfant
                Me.DataGridView_AccountBookChildren.Columns(e.Column.Index).DisplayIndex = e.Column.DisplayIndex

                bGlobalInProgress = False

                'enregistrement des données en base XML
                'récupération de la chaine XML
                Dim stNewXMLValue As String = GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, Cst_Columns_Name, GesFineBdd.BddMod.StNameNode)
                'màj de la chaine XML
                GesFineBdd.BddMod.DGV_Set_DisplayColumnIndex(Me.DataGridView_AccountBookParent.Columns, stNewXMLValue)
                'enregistrement
                GesFineBdd.BddMod.SetXml_KeyValue(Cst_Columns_Name, stNewXMLValue, GesFineBdd.BddMod.StNameNode)
            End If
        Catch ex As Exception
            bGlobalInProgress = False
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, GesFineBdd.BddMod.StNameNode, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '******************************************************************************
    ' procedure : DGV_ParentAffichage_MouseClick
    ' description : click gauche ou droit dans le grille pour afficher le menu contextuel
    Private Sub DGV_ParentAffichage_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        GesFineBdd.BddMod.DGV_SelectMouseRight(DataGridView_AccountBookParent, e)
    End Sub
    '******************************************************************************
    '******************************************************************************
    ' procedure : DGV_FilsAffichage_CellValueNeeded
    ' description : 
    '               Cette fonction permet de gérer l'affichage de la cellule (format et mise en forme)
    Private Sub DGV_FilsAffichage_CellValueNeeded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        DGV_CellValueNeeded(Me.DataGridView_AccountBookChildren, e _
                    , Cst_TableName_Transaction_Child _
                    , Cst_Columns_Name_MdAff)
    End Sub
    '******************************************************************************
    Private Sub DGV_FilsAffichage_CellValuePushed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        'si l'utilisateur modifie une ligne existante
        DGV_CellValuePushed(Me.DataGridView_AccountBookChildren, e _
                    , Cst_TableName_Transaction_Child _
                    , Cst_Columns_Name_MdAff)
    End Sub
    '******************************************************************************
    'NOM: DGV_FilsAffichage_CellFormatting
    'MODIFICATION FONCTIONNELLE: 
    'Cette fonction permet de gérer l'affichage de la cellule (format et mise en forme)
    'ENTREES: expéditeur et evènement
    'SORTIES: formatage de la cellule
    Private Sub DGV_FilsAffichage_CellFormatting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)
        DGV_CellFormatting(Me.DataGridView_AccountBookChildren, e _
                            , Cst_Columns_Name_MdAff)
    End Sub
    '******************************************************************************
    'NOM: DGV_FilsAffichage_CellToolTipTextNeeded
    'MODIFICATION FONCTIONNELLE: 
    'Cette fonction permet de gérer l'affichage de la bulle d'aide
    'ENTREES: expéditeur et evènement
    'SORTIES: affichage de la bulle d'aide
    Private Sub DGV_FilsAffichage_CellToolTipTextNeeded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellToolTipTextNeededEventArgs)
        DGV_CellToolTipTextNeeded(Me.DataGridView_AccountBookChildren, e _
                            , Cst_TableName_Transaction_Child _
                            , Cst_Columns_Name_MdAff)
    End Sub
    '******************************************************************************
    ' procedure :   DGV_FilsAffichage_CellClick
    '
    ' description :
    '           Cette fonction permet d'ouvrir le lien du compte sur clic dans la cellule
    Private Sub DGV_FilsAffichage_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        If e.RowIndex <> -1 _
                AndAlso e.ColumnIndex = DataGridViewCheckBoxColumn_No.Index Then
            Dim oAccountHolder As GesFineBdd.BddMod.AccountHolder
            Dim oRow As DataRow
            oRow = GesFineBdd.BddMod.odataSetMain.Tables(Cst_TableName_Transaction_Child).Rows(e.RowIndex)
            oAccountHolder = GesFineBdd.BddMod.Get_AccountData(oRow.Item(Cst_DB_TableTransaction_Field_iIdAccount))
            GesFineBdd.BddMod.DGV_CellOpenLink(oAccountHolder, Me.DataGridView_AccountBookChildren, e.RowIndex, e.ColumnIndex)
        End If
        Exit Sub
    End Sub
    '******************************************************************************
    '******************************************************************************
    ' procedure : forcer le rafraichissement de la grille
    Private Sub DGV_FilsAffichage_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        AccountBookRefresh_DGV(GesFineBdd.BddMod.FormType.MainForm)
    End Sub
    '******************************************************************************
    ' procedure :   DGV_FilsAffichage_CellMouseEnterCursorHand
    '
    ' description :
    '           Cette fonction permet d'afficher la main sur une icône appelable en cliquant (onglet compte)
    '
    ' entrée : 
    '           sender
    '           e
    Private Sub DGV_FilsAffichage_CellMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        GesFineBdd.BddMod.DGV_CellMouseEnterCursorHand(DataGridView_AccountBookChildren, e.RowIndex, e.ColumnIndex, DataGridViewCheckBoxColumn_No.Index)
    End Sub
    '******************************************************************************
    ' procedure :   DGV_FilsAffichage_CellMouseLeaveCursorDefault
    '
    ' description :
    '           Cette fonction permet d'afficher le curseur par défaut
    '
    ' entrée : 
    '           sender
    '           e
    Private Sub DGV_FilsAffichage_CellMouseLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        GesFineBdd.BddMod.DGV_CellMouseEnterCursorDefault(DataGridView_AccountBookChildren, e.RowIndex, e.ColumnIndex, DataGridViewCheckBoxColumn_No.Index)
    End Sub
    '******************************************************************************
    ' procedure :   DGV_FilsAffichage_CellMouseUp
    '
    ' description :
    '           Cette fonction permet de faire apparaitre directement la case à cocher 
    '
    ' entrée : 
    '           sender
    '           e
    Private Sub DGV_FilsAffichage_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        ' produit un évènement CellValueChanged
        If e.RowIndex >= 0 Then
            ' This is the same immediate commit as in the parent grid, for the action check boxes,
            ' followed by re-reading the Work column.
            If e.ColumnIndex = DataGridViewCheckBoxColumn_SelActionMemo.Index _
                     OrElse e.ColumnIndex = DataGridViewCheckBoxColumn_SelAction.Index Then
                DataGridView_AccountBookChildren.EndEdit()
                DataGridView_AccountBookChildren.UpdateCellValue(DataGridViewCheckBoxColumn_SelActionWork.Index _
                                                           , e.RowIndex)
            End If
        End If
    End Sub
    '******************************************************************************
    'NOM: DataGridView_AccountBookChildren_DeSelectOnLostFocus
    'MODIFICATION FONCTIONNELLE: 
    'Cette fonction est permet de désélectionner sur perte de focus (se basant sur la constante de configuration)
    'ENTREES: expéditeur et evènement
    'SORTIES: désélection du contenu de la grille
    Private Sub DataGridView_AccountBookChildren_DeSelectOnLostFocus(ByVal sender As Object, ByVal e As EventArgs)
        ' on vérifie si l'on doit désélectionner sur perte de focus
        If AccountBookVariable.bDeSelectOnLostFocusMain Then
            Me.DataGridView_AccountBookChildren.MultiSelect = False
            Me.DataGridView_AccountBookChildren.MultiSelect = True
        End If
    End Sub
    '******************************************************************************
    Private Sub DGV_FilsAffichage_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs)
        Try
            If Not bGlobalInProgress AndAlso e.ScrollOrientation = ScrollOrientation.HorizontalScroll Then
                bGlobalInProgress = True
                Me.DataGridView_AccountBookParent.HorizontalScrollingOffset = e.NewValue
                bGlobalInProgress = False
            End If
        Catch ex As Exception
            bGlobalInProgress = False
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, GesFineBdd.BddMod.StNameNode, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '******************************************************************************
    Private Sub DGV_FilsAffichage_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        Try
            'synchro avec les colonnes de la grille du haut ET sauvegarde dans le XML
            If Not bGlobalInProgress Then
                'synchro avec la grille du haut
                bGlobalInProgress = True
                'affectation de la nouvelle largeur sur la grille parent
                Me.DataGridView_AccountBookParent.Columns(e.Column.Index).Width = e.Column.Width
                'affectation de la scrollbar à 0 pour se caler sur la gauche
                Me.DataGridView_AccountBookChildren.HorizontalScrollingOffset = 0
                bGlobalInProgress = False
                'enregistrement des données en base XML
                'récupération de la chaine XML
                Dim stNewXMLValue As String = GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, Cst_Columns_Name, GesFineBdd.BddMod.StNameNode)
                'màj de la chaine XML
                GesFineBdd.BddMod.DGV_Set_DisplayColumnWidth(stNewXMLValue, e.Column.Index, e.Column.Width)
                'enregistrement
                GesFineBdd.BddMod.SetXml_KeyValue(Cst_Columns_Name, stNewXMLValue, GesFineBdd.BddMod.StNameNode)
                'sauvegarde base
                DataGridView_AccountBook_SaveData()
            End If
        Catch ex As Exception
            bGlobalInProgress = False
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, GesFineBdd.BddMod.StNameNode, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '******************************************************************************
    Private Sub DGV_FilsAffichage_ColumnDisplayIndexChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        Try
            ' affectation de l'ordre d'affichage de la colonne
            If Not bGlobalInProgress Then
                bGlobalInProgress = True

                ' affectation de la nouvelle display index sur la grille parent
                Me.DataGridView_AccountBookParent.Columns(e.Column.Index).DisplayIndex = e.Column.DisplayIndex
                'affectation de la scrollbar à 0 pour se caler sur la gauche
                Me.DataGridView_AccountBookChildren.HorizontalScrollingOffset = 0

                bGlobalInProgress = False

                'enregistrement des données en base XML
                'récupération de la chaine XML
                Dim stNewXMLValue As String = GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, Cst_Columns_Name, GesFineBdd.BddMod.StNameNode)
                'màj de la chaine XML
                GesFineBdd.BddMod.DGV_Set_DisplayColumnIndex(Me.DataGridView_AccountBookChildren.Columns, stNewXMLValue)
                'enregistrement
                GesFineBdd.BddMod.SetXml_KeyValue(Cst_Columns_Name, stNewXMLValue, GesFineBdd.BddMod.StNameNode)
            End If
        Catch ex As Exception
            bGlobalInProgress = False
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, GesFineBdd.BddMod.StNameNode, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '******************************************************************************
    Private Sub DGV_FilsAffichage_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        GesFineBdd.BddMod.DGV_SelectMouseRight(DataGridView_AccountBookChildren, e)
    End Sub
    '******************************************************************************
    Private Sub DataGridView_AccountBookBottom_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' This is the same MultiSelect toggle, applied each time the mouse enters the bottom grid,
        ' with no setting check.
        DataGridView_AccountBookBottom.MultiSelect = False
        DataGridView_AccountBookBottom.MultiSelect = True
    End Sub
    '******************************************************************************
    ' procedure : DGV_Bottom_ColumnWidthChanged
    ' description : sauvegarde des largeurs de colonne dans le XML
    Private Sub DGV_Bottom_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
        ' The bottom grid is not synced with the other grids. Its widths go to their own
        ' Cst_ColumnValue_Name key, and nothing is written while a global operation holds the
        ' flag.
        If Not bGlobalInProgress Then
            'enregistrement des données en base XML
            'récupération de la chaine XML
            Dim stNewXMLValue As String = GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, Cst_ColumnValue_Name, GesFineBdd.BddMod.StNameNode)
            'màj de la chaine XML
            GesFineBdd.BddMod.DGV_Set_DisplayColumnWidth(stNewXMLValue, e.Column.Index, e.Column.Width)
            'enregistrement
            GesFineBdd.BddMod.SetXml_KeyValue(Cst_ColumnValue_Name, stNewXMLValue, GesFineBdd.BddMod.StNameNode)
        End If
    End Sub

    Private Sub mContextMenu_Account_PopUP(ByVal sender As Object, ByVal e As System.EventArgs)
        AccountBookContextMenuInit()
    End Sub

    Private Sub Menu_Account_Refresh_Click(ByVal sender As Object, ByVal e As EventArgs)
        AccountBookRefresh_DGV(GesFineBdd.BddMod.FormType.MainForm)
    End Sub

    Private Sub Menu_Account_Tools_Click(ByVal sender As Object, ByVal e As EventArgs)
        AccountBookTools()
    End Sub

    Private Sub Menu_Account_Options_Click(ByVal sender As Object, ByVal e As EventArgs)
        AccountBookOptions()
    End Sub

    Private Sub Menu_Account_Heading_Click(ByVal sender As Object, ByVal e As EventArgs)
        AccountBookSearch(True)
    End Sub
    Private Sub Menu_Account_Heading_Synthesis_Click(ByVal sender As Object, ByVal e As EventArgs)
        AccountBookSynthesis()
    End Sub
    Private Sub Menu_Account_Heading_Calc_Click(ByVal sender As Object, ByVal e As EventArgs)
        GesFineBdd.BddMod.Run_Calc()
    End Sub
    Private Sub Menu_Account_Heading_Erase_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The erase button reloads the data and resets the plugins, because bEraseBeforeNavigation
        ' is False.
        AccountBookSearchErase(True, False)
    End Sub
    ''' <summary>
    ''' The refresh runs only for changes made by the user. The reset in AccountBookSearchErase sets
    ''' bGlobalInProgress, so clearing this combo there triggers no refresh.
    ''' </summary>
    Private Sub ComboBox_Filter_Info_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        'se déclenche si le user change la sélection
        If Not bGlobalInProgress Then
            ' quand l'utilisateur change la sélection
            AccountBookRefresh_DGV(GesFineBdd.BddMod.RefreshType.UserFilterSelection)
        End If
    End Sub
End Class
