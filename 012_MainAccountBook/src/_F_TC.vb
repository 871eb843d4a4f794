' Partial form F_TC opens a modal editor for one Transaction, either blank from an account (Add)
' or filled from an existing record (ModifyCopy, which edits or copies it depending on eFormType).
' Both paths run the same sequence: show the loading progress through the plugin, store the
' transaction in the shared oTC, build controls and journal, set the income/expense radio while
' bGlobalInProgress is True, fill the account, payee and look combos and markers, size the form,
' then ShowDialog. After the dialog closes, oTC is written back through the ByRef argument, so the
' caller receives whatever the dialog left in oTC. Copy mode also gives the tr_Repart and
' tr_RepartStock rows and the linked events new identities so they are inserted rather than
' updated.
Imports PluginUIInterface
Imports GesFineBdd.BddMod

Partial Public Class F_TC
    Inherits Form

    Dim iFormWidth As Integer         'Form adjustment (initial)
    Dim iFormHeight As Integer        ''
    ''' <summary>
    ''' Full path of the attached document that the open button uses; it is reset to empty whenever
    ''' the link is blank or no file is found.
    ''' </summary>
    Dim stFileOrFolderToOpen As String

    ''' <summary>
    ''' Events returned by Get_EventFromTC for the edited transaction; it stays Nothing in Add and
    ''' Copy, which decides the single or batch layout later.
    ''' </summary>
    Dim EventToLink() As EventNotification
    ''' <summary>
    ''' First element of the event array, kept as the event linked to this transaction.
    ''' </summary>
    Dim EventLink As EventNotification

    ''' <summary>
    ''' In Copy mode, receives one CategoryRepart per tr_Repart row, each flagged UpdateType.Add.
    ''' </summary>
    Dim lEventInSelection As ArrayList
    ''' <summary>
    ''' Category ids of the markers already checked on the stored transaction; filled only when not
    ''' copying.
    ''' </summary>
    Dim lEventInSelectionSaved As ArrayList
    ''' <summary>
    ''' Pending EventNotificationUpd entries; in Copy mode each copied event is queued as an Add.
    ''' </summary>
    Dim lEventInSelectionUpd As ArrayList

    Dim AccountHolder As AccountHolder
    ''' <summary>
    ''' When True, the category, budget-payee and marker controls are disabled.
    ''' </summary>
    Dim bIsCurrentHolder As Boolean
    ''' <summary>
    ''' Set from the ModifyCopy argument of the same name, so Me is needed there to reach the field.
    ''' </summary>
    Dim bUpdateOtherTCSelected As Boolean


    ''' <summary>
    ''' Opens a blank editor for the account of the given transaction; the kind starts as TSO and
    ''' the dates start at today.
    ''' </summary>
    Sub Add(ByRef strTransactionSelected As Transaction)

        Try

            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, MainAccountBookDLLName), MainAccountBookClassName, MainAccountBookLoadingProgress, New Object() {oRM.GetString("Str_Loading"), True})

            oTC = strTransactionSelected

            Add_LoadForm()

            Add_LoadFormControls(Me, False)
            Add_GetJournal(Me)

            AccountHolder = Get_AccountData(oTC.iIdAccount)

            bGlobalInProgress = True

            ' A journal account starts on income; every other account kind starts on expense.
            If Not AccountHolder.Kind = AType.JournalAccount Then
                rb_expense.Checked = True
            Else
                rb_income.Checked = True
            End If

            bGlobalInProgress = False

            ' The radio state is passed for both boolean arguments because no category exists yet
            ' to supply a kind.
            Add_CheckKind(rb_income.Checked, rb_income.Checked, TCType.TSO)

            Treeview_Expand1Level(tv_category, 1)

            ' bGlobalInProgress was reset just above, so False is passed here.
            Get_AccountCombo(cmb_account, System.IO.Path.Combine(My.Application.Info.DirectoryPath, MainAccountBookDLLName), False, oTC.iIdAccount, False, False, True, bGlobalInProgress, False)

            Add_LoadCombo(rb_income.Checked, 0)

            Add_LoadComboLook(rb_income.Checked, False, True, True, 0, 0)

            TVMarkerLoad(tv_tc)

            Add_GetValues(oTC.iIdTransaction, rb_income.Checked)

            Add_LoadFormOptionComplete()

            'Blank date 
            cal_transaction_to.Value = [Date].Today
            dtp_date_budget.Value = [Date].Today

            If AccountHolder.Kind = AType.JournalAccount Then
                lbl_id_basic.Visible = False
            End If

            chk_date_budget.Visible = False

            dtp_date_budget.Visible = False
            btn_income_add.Visible = False
            lbl_id_informations.Visible = False

            btn_note_add.Image = oIcon.ImageList_generic.Images("FILE")       'No attached file
            mvToolTip.SetToolTip(Me.btn_note_add, oRM.GetString("Tooltip_NoFileAttached"))

            'File to open based on oTC.strLink if set
            stFileOrFolderToOpen = String.Empty

            Add_LoadFormSingle()

            Dim dcWidthSplitterDistance As Integer = Me.SplitContainer1.SplitterDistance

            ' Height grows by LastDataSplitScale to make room for the help label. The splitter
            ' distance is saved before the resize and restored after it, so the resize does not
            ' move the splitter.
            Me.Size = New System.Drawing.Size(iFormWidth, iFormHeight + LastDataSplitScale)

            SplitContainer1.SplitterDistance = dcWidthSplitterDistance

            lbl_help.Height = LastDataHeightScale
            lbl_help.Location = New Point(lbl_help.Location.X, LastDataLocationScale)
            lbl_help.Text = oRM.GetString("Unstock_Transaction_ListStockingToValidating")

            Add_LoadFormClear(Nothing, Nothing)

            cmb_account.Select()

            TopMost = True
            Me.ShowDialog()

            ' Reached after the modal dialog closes; it returns the edited oTC to the caller. If
            ' an exception occurs, the argument is left unchanged.
            strTransactionSelected = oTC

        Catch myException As Exception
            oMsg.ShowDialog(myException.Message + Environment.NewLine + myException.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Loads an existing transaction for editing, or for copying when eFormType is Copy. A nonzero
    ''' dcNewAmount replaces the stored amount. bForceValidation locks the close paths, and
    ''' bLoadAssociated limits what can be edited when the account is not associated with the
    ''' current holder.
    ''' </summary>
    Sub ModifyCopy(ByRef strTransactionSelected As Transaction, ByVal bForceValidation As Boolean, ByVal bLoadAssociated As Boolean, ByVal dcNewAmount As Decimal, ByVal bUpdateOtherTCSelected As Boolean)
        'dcNewAmount used to modify amount in case of transaction genration using the automatic process

        Try

            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, MainAccountBookDLLName), MainAccountBookClassName, MainAccountBookLoadingProgress, New Object() {oRM.GetString("Str_Loading"), True})

            oTC = strTransactionSelected

            Me.bUpdateOtherTCSelected = bUpdateOtherTCSelected

            ' The flag becomes True only when bLoadAssociated is set and the account is not
            ' associated with the current holder.
            If bLoadAssociated Then

                'Only associated to current holder account can be updated
                If Ctrl_IfAccountAssociedToCurrentHolder(oTC.iIdAccount) Then
                    bIsCurrentHolder = False
                Else
                    bIsCurrentHolder = True
                End If
            Else
                bIsCurrentHolder = False
            End If

            Add_LoadForm()

            Add_LoadFormControls(Me, bLoadAssociated)
            Add_GetJournal(Me)

            AccountHolder = Get_AccountData(oTC.iIdAccount)

            Dim CatData As Category
            Dim bCategoryKind As Boolean

            ' The category kind comes from the category tree when one is assigned. Otherwise it is
            ' inferred: kinds below Budget or negative amounts count as False. For example, Budget
            ' with amount 50 gives True, and Budget with amount -50 gives False.
            If oTC.iIdCategory > 0 Then
                Dim TV As TreeView = CType(Get_Plugin(ApplicationCategoryDLLName, True).ReturnControlOfItems(), TreeView)

                CatData = Get_SubCategoryData(TV, oTC.iIdCategory)
                bCategoryKind = CatData.Kind
            Else
                If oTC.Kind < TCType.Budget OrElse oTC.dcAmount < 0 Then
                    bCategoryKind = False
                Else
                    bCategoryKind = True
                End If
            End If

            bGlobalInProgress = True

            ' The amount sign picks the radio and disables the opposite one. A zero amount falls
            ' back to the transaction kind, and Budget uses the category kind. For example, a
            ' DebitCheck at 0 becomes an expense. Kinds not listed leave both radios untouched.
            Select Case oTC.dcAmount
                Case Is < 0
                    rb_expense.Checked = True
                    rb_income.Enabled = False
                Case Is > 0
                    rb_income.Checked = True
                    rb_expense.Enabled = False
                Case Else
                    Select Case oTC.Kind
                        Case TCType.DebitTenvi, TCType.DebitCheck, TCType.DebitCard, TCType.DebitTransfer, TCType.DebitRecurrent
                            rb_expense.Checked = True
                            rb_income.Enabled = False
                        Case TCType.CreditTenvi, TCType.CreditCheck, TCType.CreditTransfer, TCType.CreditRecurrent
                            rb_income.Checked = True
                            rb_expense.Enabled = False
                        Case TCType.Budget
                            If bCategoryKind Then
                                rb_income.Checked = True
                                rb_expense.Enabled = False
                            Else
                                rb_expense.Checked = True
                                rb_income.Enabled = False
                            End If
                    End Select
            End Select

            bGlobalInProgress = False

            Add_CheckKind(rb_income.Checked, bCategoryKind, oTC.Kind)

            Get_AccountCombo(cmb_account, System.IO.Path.Combine(My.Application.Info.DirectoryPath, MainAccountBookDLLName), False, oTC.iIdAccount, Get_AccountData(oTC.iIdAccount).bArchived, False, True, bGlobalInProgress, bIsCurrentHolder) 'Load accounts - if already selected limit accounts proposed

            Add_LoadCombo(rb_income.Checked, oTC.iIdThirdParty)   'Load from payee combo list

            Add_LoadComboLook(rb_income.Checked, False, False, False, oTC.iIdCB, oTC.iIdCH)

            Dim ChequeMask As String

            ChequeMask = String.Empty

            ' Only cheque kinds use the account's cheque mask. Every other kind formats the cheque
            ' text with an empty mask.
            If oTC.Kind = TCType.DebitCheck OrElse oTC.Kind = TCType.CreditCheck Then
                ChequeMask = AccountHolder.stChequeMask
            End If
            txt_amount_to.Text = FormatCheque_BddToMask(oTC.stChequeDecrypted, ChequeMask)

            If AccountHolder.Kind = AType.JournalAccount Then
                chk_date_budget.Visible = False
                dtp_date_budget.Visible = False
            End If

            lbl_id_basic.Visible = False

            cal_transaction_to.Value = oTC.dDateReal
            dtp_date_budget.Value = oTC.dDateValue
            ' Zero means keep the stored amount, so an override to exactly zero cannot be
            ' requested through dcNewAmount.
            If dcNewAmount <> 0 Then
                nud_frequency.Value = dcNewAmount
            Else
                nud_frequency.Value = oTC.dcAmount
            End If

            ' Applies the decimal count of the account to the amount field.
            NUD_Format_Transaction(nud_frequency, AccountHolder.iNbDecimalMax, AccountHolder.iNbDecimalDisplay, bGlobalInProgress)    'Affichage du nombre de décimales en fonction du compte

            'Not best solution, but we load category after time change
            TVMarkerLoad(tv_tc)

            ' Each row of tr_Transaction for this transaction carries an ID_Category, which is
            ' used as the key of a marker node.
            Dim TCSelectedRow() As DataRow = oDataSetMain.Tables("tr_Transaction").Select("ID_Transaction = " & oTC.iIdTransaction)

            bGlobalInProgress = True
            ' Nodes are found by key, so ids without a matching node are skipped. Tvm_AfterCheck
            ' is called directly on each checked node while the flag is held True.
            For Each Row As DataRow In TCSelectedRow
                If tv_tc.Nodes.Item(Row("ID_Category").ToString) IsNot Nothing Then
                    tv_tc.Nodes.Item(Row("ID_Category").ToString).Checked = True

                    If Not eFormType = FormType.Copy Then
                        lEventInSelectionSaved.Add(CInt(Row("ID_Category")))
                    End If

                    Tvm_AfterCheck(tv_tc.Nodes.Item(Row("ID_Category").ToString))
                End If
            Next
            bGlobalInProgress = False

            Add_GetValues(oTC.iIdTransaction, rb_income.Checked)

            ' Copied repartition rows get temporary negative ids: three rows become -1, -2 and -3.
            ' This keeps them apart from stored positive ids so they are inserted.
            If eFormType = FormType.Copy Then
                Dim iIdRepart As Integer = 0
                Dim LinkToInsertRepart As CategoryRepart

                For Each RowR As DataRow In oDataSetMain.Tables("tr_Repart").Rows
                    RowR("ID_Repart") = iIdRepart - 1

                    With LinkToInsertRepart
                        ' The id is taken before the decrement at the end of the loop, so it
                        ' matches the id just written to the row.
                        .iIdRepart = iIdRepart - 1
                        ' Zero transaction id, because the copy has no id until it is saved.
                        .iIdTC = 0
                        .iIdSubCat = CInt(RowR("ID_SubCategory"))
                        .dcAmount = CDec(RowR("Amount"))

                        If RowR("Reconciliation_Note") IsNot DBNull.Value Then
                            .stNote = RowR("Reconciliation_Note").ToString
                        Else
                            .stNote = String.Empty
                        End If
                        .UpdateKind = UpdateType.Add
                    End With

                    lEventInSelection.Add(LinkToInsertRepart)

                    iIdRepart = iIdRepart - 1
                Next

                ' tr_RepartStock is renumbered from -1 independently of tr_Repart.
                iIdRepart = 0

                For Each RowR As DataRow In oDataSetMain.Tables("tr_RepartStock").Rows
                    RowR("ID_Repart") = iIdRepart - 1

                    iIdRepart = iIdRepart - 1
                Next
            End If

            Add_LoadFormOptionComplete()

            ' An empty link hides the open button and its label. Otherwise the link is tried as a
            ' path first, then combined with the account document directory; if neither exists,
            ' the path is cleared and the unknown-file icon is shown.
            If oTC.stLinkDecrypted = String.Empty Then
                btn_income_add.Visible = False
                lbl_id_informations.Visible = False
                btn_note_add.Image = oIcon.ImageList_generic.Images("FILE") 'No file
                mvToolTip.SetToolTip(Me.btn_note_add, oRM.GetString("Tooltip_NoFileAttached")) 'No file
                stFileOrFolderToOpen = String.Empty
            Else
                btn_income_add.Visible = True
                lbl_id_informations.Visible = True
                btn_note_add.Image = oIcon.ImageList_generic.Images("FILE_TIED")
                mvToolTip.SetToolTip(Me.btn_note_add, oRM.GetString("Str_ReconciliationTooltipFileExist"))

                'Cas où on a un lien
                If oFileFolder.FileExists(oTC.stLinkDecrypted) Then
                    stFileOrFolderToOpen = oTC.stLinkDecrypted
                    btn_income_add.Image = oIcon.ImageList_generic.Images("FILE_TIED")      'Attached file
                Else

                    If Not AccountHolder.stDocDirectoryDecrypted = String.Empty Then
                        stFileOrFolderToOpen = System.IO.Path.Combine(AccountHolder.stDocDirectoryDecrypted, oTC.stLinkDecrypted)
                    End If

                    If oFileFolder.FileExists(stFileOrFolderToOpen) Then
                        btn_income_add.Image = oIcon.ImageList_generic.Images("FILE_TIED")      'Attached file
                    Else
                        stFileOrFolderToOpen = String.Empty
                        btn_income_add.Image = oIcon.ImageList_generic.Images("FILE_UNKNOWN")      'Attached file not found
                    End If
                End If
            End If

            ' The open button tooltip follows whether a usable path was resolved.
            If Not stFileOrFolderToOpen = String.Empty Then
                mvToolTip.SetToolTip(Me.btn_income_add, oRM.GetString("Str_Tooltip_OpenFile"))
            Else
                mvToolTip.SetToolTip(Me.btn_income_add, oRM.GetString("Tooltip_NoFileAttached"))
            End If

            If eFormType = FormType.Copy Then
                Dim LinkEventSelected() As EventNotification

                LinkEventSelected = Get_EventFromTC(oTC.iIdTransaction)

                If Not LinkEventSelected Is Nothing Then
                    For iCpt = 0 To LinkEventSelected.Length - 1
                        ' Both ids are zeroed so that the copied events are inserted as new
                        ' records rather than matched to those of the source transaction.
                        LinkEventSelected(iCpt).iIdEvent = 0              '0 to be unique if we make an insert twice transactions have same ID
                        LinkEventSelected(iCpt).iIdReference = 0

                        Dim LinkCopy As New EventNotificationUpd

                        LinkCopy.strEvent = LinkEventSelected(iCpt)
                        LinkCopy.UpdateKind = UpdateType.Add
                        lEventInSelectionUpd.Add(LinkCopy)
                    Next

                    If Not LinkEventSelected Is Nothing Then
                        EventLink = LinkEventSelected(0)
                    End If
                End If

                'Force reset to insert a new transaction
                oTC.iIdTransaction = 0
            Else
                EventToLink = Get_EventFromTC(oTC.iIdTransaction)

                If Not EventToLink Is Nothing Then
                    EventLink = EventToLink(0)
                End If
            End If

            ' Linked events, or queued event copies, switch to the batch layout. Otherwise the
            ' single layout is used.
            If Not EventToLink Is Nothing Or lEventInSelectionUpd.Count > 0 Then
                'Multiple open + update link Event to TC
                Add_LoadFormBatch()
            Else
                'Case with just open
                Add_LoadFormSingle()
            End If

            txt_reference.Text = oTC.stNoteDecrypted
            chk_db_active.Checked = oTC.bValidated

            ' These links tie the transaction to other records, so the account, date, budget-payee
            ' and category-swap controls are frozen depending on the link kind.
            If oTC.IdKind = TCLinkType.Tenvi Then
                cmb_account.Enabled = False
                cal_transaction_to.Enabled = False
            End If

            If oTC.IdKind = TCLinkType.Budget_Copy_BudgetPayee OrElse oTC.IdKind = TCLinkType.Budget_Move_BudgetPayee OrElse oTC.IdKind = TCLinkType.Currency OrElse oTC.IdKind = TCLinkType.StockChangeOrImportAddition Then
                cmb_account.Enabled = False
                cmb_code_income.Enabled = False
                CMB_CB.Enabled = False
                Btn_NewBudgetPayee.Enabled = False
                Btn_CatSwap.Enabled = False
            End If

            If oTC.IdKind = TCLinkType.Budget_Copy_Account_ReconcTenvi_Budget Then       'For change origin and dest
                cmb_code_income.Enabled = False
                CMB_CB.Enabled = False
                Btn_NewBudgetPayee.Enabled = False
                Btn_CatSwap.Enabled = False
            End If

            ' TSO transactions keep only note and validation editable; amount, dates, account,
            ' categories and repartition are all locked.
            If oTC.Kind = TCType.TSO Then
                'TC Separator/open/closed balance to lock
                Btn_NewTHP.Enabled = False
                cmb_account.Enabled = False
                TBar_Symbol1.Enabled = False
                CMB_Currency.Enabled = False
                txt_amount_to.Enabled = False
                cal_transaction_to.Enabled = False
                lbl_id_basic.Enabled = False

                chk_date_budget.Visible = False
                dtp_date_budget.Visible = False
                lbl_sign_income.Visible = False
                nud_frequency.Visible = False
                cmb_code_income.Visible = False

                CMB_CB.Enabled = False
                Btn_NewBudgetPayee.Enabled = False
                Btn_CatSwap.Enabled = False
                TB_LinkTo.Enabled = False

                tv_category.Enabled = False
                GB_Repart.Enabled = False
                DTP_Child.Enabled = False
            End If

            If bIsCurrentHolder Then
                'Disabled control if not current account (note, validation and repartition will be updated in current transaction)
                cmb_code_income.Enabled = False
                CMB_CB.Enabled = False
                Btn_NewBudgetPayee.Enabled = False
                Btn_CatSwap.Enabled = False
                tv_tc.Enabled = False
                Btn_NewMarker.Enabled = False
            End If

            ' Only Copy mode shows the help label and the extra height; the other modes use the
            ' base size.
            If eFormType = FormType.Copy Then
                Dim iWidthSplitterDistance As Integer = Me.SplitContainer1.SplitterDistance

                Me.Size = New System.Drawing.Size(iFormWidth, iFormHeight + LastDataSplitScale)

                SplitContainer1.SplitterDistance = iWidthSplitterDistance

                lbl_help.Height = LastDataHeightScale
                lbl_help.Location = New Point(lbl_help.Location.X, LastDataLocationScale)
                lbl_help.Text = oRM.GetString("Unstock_Transaction_ListStockingToValidating")
            Else
                lbl_help.Visible = False
                Me.Size = New System.Drawing.Size(iFormWidth, iFormHeight)     'Load form with presenter to hide event to link
            End If

            Add_LoadFormClear(Nothing, Nothing)
            ' With forced validation, the control box is removed and OK is disabled, so closing
            ' depends on other controls.
            If bForceValidation = False Then
                btn_ok.Select()
            Else
                ControlBox = False
                btn_ok.Enabled = False

                btn_ok.Select()
            End If

            TopMost = True
            Me.ShowDialog()

            strTransactionSelected = oTC

        Catch myException As Exception
            ' Reset here in case the exception was raised inside one of the sections that set the
            ' flag to True.
            bGlobalInProgress = False
            oMsg.ShowDialog(myException.Message + Environment.NewLine + myException.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


End Class
