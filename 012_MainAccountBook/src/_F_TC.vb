Imports PluginUIInterface
Imports GesFineBdd.BddMod

Partial Public Class F_TC
    Inherits Form

    Dim iFormWidth As Integer         'Form adjustment (initial)
    Dim iFormHeight As Integer        ''
    Dim TC_Data As Transaction        'Storage for transaction
    Dim stFileOrFolderToOpen As String

    Dim EventToLink() As EventNotification
    Dim EventLink As EventNotification

    Dim lEventInSelection As ArrayList
    Dim lEventInSelectionSaved As ArrayList
    Dim lEventInSelectionUpd As ArrayList

    Dim AccountHolder As AccountHolder
    Dim bIsCurrentHolder As Boolean
    Dim bUpdateOtherTCSelected As Boolean

    Private ToolTip1 As System.Windows.Forms.ToolTip

    Sub Add(ByRef strTransactionSelected As Transaction)

        Try

            ' Shows the loading progress through the plugin before the form is built, so it covers
            ' every step up to ShowDialog.
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, MainAccountBookDLLName), MainAccountBookClassName, MainAccountBookLoadingProgress, New Object() {oRM.GetString("Str_Loading"), True})

            TC_Data = strTransactionSelected

            Add_LoadForm()

            Add_LoadFormControls(Me, False)
            Add_GetJournal(Me)

            AccountHolder = Get_AccountData(TC_Data.iIdAccount)

            ' Raised only while the direction radio buttons are set from code, and dropped before
            ' Add_CheckKind runs.
            bGlobalInProgress = True

            ' A new entry on a journal account starts as Debit; on any other account it starts as
            ' Credit.
            If Not AccountHolder.Kind = AType.JournalAccount Then
                RB_Credit.Checked = True
            Else
                RB_Debit.Checked = True
            End If

            bGlobalInProgress = False

            ' Passes the Debit state for both the direction and the category kind, with TSO as the
            ' transaction kind.
            Add_CheckKind(RB_Debit.Checked, RB_Debit.Checked, TCType.TSO)

            Treeview_Expand1Level(TV_Category, 1)

            Get_AccountCombo(CMB_Account, System.IO.Path.Combine(My.Application.Info.DirectoryPath, MainAccountBookDLLName), False, TC_Data.iIdAccount, False, False, True, bGlobalInProgress, False)

            Add_LoadCombo(RB_Debit.Checked, 0)

            Add_LoadComboLook(RB_Debit.Checked, False, True, True, 0, 0)

            TVMarkerLoad(TVM_Marker)

            Add_GetValues(TC_Data.iIdTransaction, RB_Debit.Checked)

            Add_LoadFormOptionComplete()

            'Blank date 
            DTP_Date.Value = [Date].Today
            DTP_DateValue.Value = [Date].Today

            If AccountHolder.Kind = AType.JournalAccount Then
                LBL_ClosedCheck.Visible = False
            End If

            LBL_DateValue.Visible = False

            DTP_DateValue.Visible = False
            B_Open.Visible = False
            LBL_LinkTo.Visible = False

            PB_File.Image = oIcon.ImageList_generic.Images("FILE")       'No attached file
            ToolTip1.SetToolTip(Me.PB_File, oRM.GetString("Tooltip_NoFileAttached"))

            'File to open based on TC_Data.strLink if set
            stFileOrFolderToOpen = String.Empty

            Add_LoadFormSingle()

            ' Resizing the form can move the splitter, so its distance is read first and put back
            ' after the resize.
            Dim dcWidthSplitterDistance As Integer = Me.CTV1.SplitterDistance

            Me.Size = New System.Drawing.Size(iFormWidth, iFormHeight + LastDataSplitScale)

            CTV1.SplitterDistance = dcWidthSplitterDistance

            LBL_ScriptChild.Height = LastDataHeightScale
            LBL_ScriptChild.Location = New Point(LBL_ScriptChild.Location.X, LastDataLocationScale)
            LBL_ScriptChild.Text = oRM.GetString("Unstock_Transaction_ListStockingToValidating")

            Add_LoadFormClear(Nothing, Nothing)

            CMB_Account.Select()

            TopMost = True
            Me.ShowDialog()

            ' The caller's transaction is replaced only after the dialog closes normally; on an
            ' exception it is left as passed in.
            strTransactionSelected = TC_Data

        Catch myException As Exception
            oMsg.ShowDialog(myException.Message + Environment.NewLine + myException.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Sub ModifyCopy(ByRef strTransactionSelected As Transaction, ByVal bForceValidation As Boolean, ByVal bLoadAssociated As Boolean, ByVal dcNewAmount As Decimal, ByVal bUpdateOtherTCSelected As Boolean)
        'dcNewAmount used to modify amount in case of transaction genration using the automatic process

        Try

            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, MainAccountBookDLLName), MainAccountBookClassName, MainAccountBookLoadingProgress, New Object() {oRM.GetString("Str_Loading"), True})

            TC_Data = strTransactionSelected

            Me.bUpdateOtherTCSelected = bUpdateOtherTCSelected

            ' bIsCurrentHolder ends up True only when bLoadAssociated is set and the account check
            ' returns False. When True, it later locks the payee, category and marker controls.
            If bLoadAssociated Then

                'Only associated to current holder account can be updated
                If Ctrl_IfAccountAssociedToCurrentHolder(TC_Data.iIdAccount) Then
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

            Dim CatData As Category
            Dim bCategoryKind As Boolean

            ' Without a category, kinds ordered before Budget and negative amounts count as False.
            ' Example: a Budget transaction of 50 with no category gives True.
            If TC_Data.iIdCategory > 0 Then
                Dim TV As TreeView = CType(CType(Get_Plugin(ApplicationCategoryDLLName, True), IPlugin).ReturnControlOfItems(), TreeView)

                CatData = Get_SubCategoryData(TV, TC_Data.iIdCategory)
                bCategoryKind = CatData.Kind
            Else
                If TC_Data.Kind < TCType.Budget OrElse TC_Data.dcAmount < 0 Then
                    bCategoryKind = False
                Else
                    bCategoryKind = True
                End If
            End If

            bGlobalInProgress = True

            ' The amount's sign fixes the direction and disables the other radio button. At zero
            ' the kind decides, and Budget uses the category kind. Any other kind at zero leaves
            ' both buttons enabled.
            Select Case TC_Data.dcAmount
                Case Is < 0
                    RB_Credit.Checked = True
                    RB_Debit.Enabled = False
                Case Is > 0
                    RB_Debit.Checked = True
                    RB_Credit.Enabled = False
                Case Else
                    Select Case TC_Data.Kind
                        Case TCType.DebitTenvi, TCType.DebitCheck, TCType.DebitCard, TCType.DebitTransfer, TCType.DebitRecurrent
                            RB_Credit.Checked = True
                            RB_Debit.Enabled = False
                        Case TCType.CreditTenvi, TCType.CreditCheck, TCType.CreditTransfer, TCType.CreditRecurrent
                            RB_Debit.Checked = True
                            RB_Credit.Enabled = False
                        Case TCType.Budget
                            If bCategoryKind Then
                                RB_Debit.Checked = True
                                RB_Credit.Enabled = False
                            Else
                                RB_Credit.Checked = True
                                RB_Debit.Enabled = False
                            End If
                    End Select
            End Select

            bGlobalInProgress = False

            Add_CheckKind(RB_Debit.Checked, bCategoryKind, TC_Data.Kind)

            Get_AccountCombo(CMB_Account, System.IO.Path.Combine(My.Application.Info.DirectoryPath, MainAccountBookDLLName), False, TC_Data.iIdAccount, Get_AccountData(TC_Data.iIdAccount).bArchived, False, True, bGlobalInProgress, bIsCurrentHolder) 'Load accounts - if already selected limit accounts proposed

            Add_LoadCombo(RB_Debit.Checked, TC_Data.iIdThirdParty)   'Load from payee combo list

            Add_LoadComboLook(RB_Debit.Checked, False, False, False, TC_Data.iIdCB, TC_Data.iIdCH)

            Dim ChequeMask As String

            ChequeMask = String.Empty

            ' Only cheque kinds use the holder's cheque mask; every other kind is formatted with
            ' an empty mask.
            If TC_Data.Kind = TCType.DebitCheck OrElse TC_Data.Kind = TCType.CreditCheck Then
                ChequeMask = AccountHolder.stChequeMask
            End If
            MTB_Reference.Text = FormatCheque_BddToMask(TC_Data.stChequeDecrypted, ChequeMask)

            If AccountHolder.Kind = AType.JournalAccount Then
                LBL_DateValue.Visible = False
                DTP_DateValue.Visible = False
            End If

            LBL_ClosedCheck.Visible = False

            DTP_Date.Value = TC_Data.dDateReal
            DTP_DateValue.Value = TC_Data.dDateValue
            ' Zero means "keep the stored amount", so an override to exactly 0 is never applied.
            If dcNewAmount <> 0 Then
                NUD_Amount.Value = dcNewAmount
            Else
                NUD_Amount.Value = TC_Data.dcAmount
            End If

            ' Applied after the value is set so the decimals follow the account's limits.
            NUD_Format_Transaction(NUD_Amount, AccountHolder.iNbDecimalMax, AccountHolder.iNbDecimalDisplay, bGlobalInProgress)    'Affichage du nombre de décimales en fonction du compte

            'Not best solution, but we load category after time change
            TVMarkerLoad(TVM_Marker)

            ' Needs the original transaction ID; in Copy mode the ID is reset only further down.
            Dim TCSelectedRow() As DataRow = oDataSetMain.Tables("tr_Transaction").Select("ID_Transaction = " & TC_Data.iIdTransaction)

            bGlobalInProgress = True
            For Each Row As DataRow In TCSelectedRow
                ' Looked up by node key; marker rows with no matching node are skipped.
                If TVM_Marker.Nodes.Item(Row("ID_Category").ToString) IsNot Nothing Then
                    TVM_Marker.Nodes.Item(Row("ID_Category").ToString).Checked = True

                    ' In Copy mode markers are not recorded as saved, so they are treated as new
                    ' links on the copy.
                    If Not eFormType = FormType.Copy Then
                        lEventInSelectionSaved.Add(CInt(Row("ID_Category")))
                    End If

                    ' Called directly for each marker restored here.
                    Tvm_AfterCheck(TVM_Marker.Nodes.Item(Row("ID_Category").ToString))
                End If
            Next
            bGlobalInProgress = False

            Add_GetValues(TC_Data.iIdTransaction, RB_Debit.Checked)

            If eFormType = FormType.Copy Then
                Dim iIdRepart As Integer = 0
                Dim LinkToInsertRepart As CategoryRepart

                ' Copied allocations get temporary IDs -1, -2, -3, … so they cannot clash with
                ' stored IDs. Each is queued as an Add with no owning transaction (iIdTC 0).
                For Each RowR As DataRow In oDataSetMain.Tables("tr_Repart").Rows
                    RowR("ID_Repart") = iIdRepart - 1

                    With LinkToInsertRepart
                        .iIdRepart = iIdRepart - 1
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

                ' Stock allocations are numbered from -1 again, separately from tr_Repart.
                iIdRepart = 0

                For Each RowR As DataRow In oDataSetMain.Tables("tr_RepartStock").Rows
                    RowR("ID_Repart") = iIdRepart - 1

                    iIdRepart = iIdRepart - 1
                Next
            End If

            Add_LoadFormOptionComplete()

            ' An empty link means no attachment. Otherwise the link is tried first as a full path,
            ' then relative to the holder's document folder if one is set.
            If TC_Data.stLinkDecrypted = String.Empty Then
                B_Open.Visible = False
                LBL_LinkTo.Visible = False
                PB_File.Image = oIcon.ImageList_generic.Images("FILE") 'No file
                ToolTip1.SetToolTip(Me.PB_File, oRM.GetString("Tooltip_NoFileAttached")) 'No file
                stFileOrFolderToOpen = String.Empty
            Else
                B_Open.Visible = True
                LBL_LinkTo.Visible = True
                PB_File.Image = oIcon.ImageList_generic.Images("FILE_TIED")
                ToolTip1.SetToolTip(Me.PB_File, oRM.GetString("Str_ReconciliationTooltipFileExist"))

                'Cas où on a un lien
                If oFileFolder.FileExists(TC_Data.stLinkDecrypted) Then
                    stFileOrFolderToOpen = TC_Data.stLinkDecrypted
                    B_Open.Image = oIcon.ImageList_generic.Images("FILE_TIED")      'Attached file
                Else

                    If Not AccountHolder.stDocDirectoryDecrypted = String.Empty Then
                        stFileOrFolderToOpen = System.IO.Path.Combine(AccountHolder.stDocDirectoryDecrypted, TC_Data.stLinkDecrypted)
                    End If

                    If oFileFolder.FileExists(stFileOrFolderToOpen) Then
                        B_Open.Image = oIcon.ImageList_generic.Images("FILE_TIED")      'Attached file
                    Else
                        ' An unresolved link keeps the "attached" icon on the picture box, but the
                        ' open button shows "not found" and has no target.
                        stFileOrFolderToOpen = String.Empty
                        B_Open.Image = oIcon.ImageList_generic.Images("FILE_UNKNOWN")      'Attached file not found
                    End If
                End If
            End If

            ' The open button's tooltip follows whether a file path was resolved, not whether a
            ' link is stored.
            If Not stFileOrFolderToOpen = String.Empty Then
                ToolTip1.SetToolTip(Me.B_Open, oRM.GetString("Str_Tooltip_OpenFile"))
            Else
                ToolTip1.SetToolTip(Me.B_Open, oRM.GetString("Tooltip_NoFileAttached"))
            End If

            If eFormType = FormType.Copy Then
                Dim LinkEventSelected() As EventNotification

                LinkEventSelected = Get_EventFromTC(TC_Data.iIdTransaction)

                If Not LinkEventSelected Is Nothing Then
                    For iCpt = 0 To LinkEventSelected.Length - 1
                        ' Linked events are re-queued as new Adds with IDs cleared, so inserting
                        ' the copy creates its own links.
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
                TC_Data.iIdTransaction = 0
            Else
                ' In Copy mode EventToLink stays Nothing, so the batch layout depends only on
                ' queued event copies.
                EventToLink = Get_EventFromTC(TC_Data.iIdTransaction)

                If Not EventToLink Is Nothing Then
                    EventLink = EventToLink(0)
                End If
            End If

            If Not EventToLink Is Nothing Or lEventInSelectionUpd.Count > 0 Then
                'Multiple open + update link Event to TC
                Add_LoadFormBatch()
            Else
                'Case with just open
                Add_LoadFormSingle()
            End If

            TB_Note.Text = TC_Data.stNoteDecrypted
            Chk_Validated.Checked = TC_Data.bValidated

            ' Transfer-linked transactions keep their account and date.
            If TC_Data.IdKind = TCLinkType.Tenvi Then
                CMB_Account.Enabled = False
                DTP_Date.Enabled = False
            End If

            ' These origins lock the account and payee side, including the budget-payee and
            ' category-swap buttons.
            If TC_Data.IdKind = TCLinkType.Budget_Copy_BudgetPayee OrElse TC_Data.IdKind = TCLinkType.Budget_Move_BudgetPayee OrElse TC_Data.IdKind = TCLinkType.Currency OrElse TC_Data.IdKind = TCLinkType.StockChangeOrImportAddition Then
                CMB_Account.Enabled = False
                CMB_ThirdParty.Enabled = False
                CMB_CB.Enabled = False
                Btn_NewBudgetPayee.Enabled = False
                Btn_CatSwap.Enabled = False
            End If

            ' This origin keeps the account editable but locks the payee side.
            If TC_Data.IdKind = TCLinkType.Budget_Copy_Account_ReconcTenvi_Budget Then       'For change origin and dest
                CMB_ThirdParty.Enabled = False
                CMB_CB.Enabled = False
                Btn_NewBudgetPayee.Enabled = False
                Btn_CatSwap.Enabled = False
            End If

            ' Separator and balance lines keep only the note, validation and markers editable.
            ' Amount, payee and value date are hidden.
            If TC_Data.Kind = TCType.TSO Then
                'TC Separator/open/closed balance to lock
                Btn_NewTHP.Enabled = False
                CMB_Account.Enabled = False
                TBar_Symbol1.Enabled = False
                CMB_Currency.Enabled = False
                MTB_Reference.Enabled = False
                DTP_Date.Enabled = False
                LBL_ClosedCheck.Enabled = False

                LBL_DateValue.Visible = False
                DTP_DateValue.Visible = False
                LBL_Amount.Visible = False
                NUD_Amount.Visible = False
                CMB_ThirdParty.Visible = False

                CMB_CB.Enabled = False
                Btn_NewBudgetPayee.Enabled = False
                Btn_CatSwap.Enabled = False
                TB_LinkTo.Enabled = False

                TV_Category.Enabled = False
                GB_Repart.Enabled = False
                DTP_Child.Enabled = False
            End If

            ' Note, validation and allocation stay editable; payee, category and markers are
            ' locked.
            If bIsCurrentHolder Then
                'Disabled control if not current account (note, validation and repartition will be updated in current transaction)
                CMB_ThirdParty.Enabled = False
                CMB_CB.Enabled = False
                Btn_NewBudgetPayee.Enabled = False
                Btn_CatSwap.Enabled = False
                TVM_Marker.Enabled = False
                Btn_NewMarker.Enabled = False
            End If

            ' Copy mode enlarges the form by LastDataSplitScale to show the stocking label. Other
            ' modes hide it and use the base size.
            If eFormType = FormType.Copy Then
                Dim iWidthSplitterDistance As Integer = Me.CTV1.SplitterDistance

                Me.Size = New System.Drawing.Size(iFormWidth, iFormHeight + LastDataSplitScale)

                CTV1.SplitterDistance = iWidthSplitterDistance

                LBL_ScriptChild.Height = LastDataHeightScale
                LBL_ScriptChild.Location = New Point(LBL_ScriptChild.Location.X, LastDataLocationScale)
                LBL_ScriptChild.Text = oRM.GetString("Unstock_Transaction_ListStockingToValidating")
            Else
                LBL_ScriptChild.Visible = False
                Me.Size = New System.Drawing.Size(iFormWidth, iFormHeight)     'Load form with presenter to hide event to link
            End If

            Add_LoadFormClear(Nothing, Nothing)
            ' When validation is forced, the window's close box is removed and Apply disabled, and
            ' focus starts on OK.
            If bForceValidation = False Then
                B_Apply.Select()
            Else
                ControlBox = False
                B_Apply.Enabled = False

                B_OK.Select()
            End If

            TopMost = True
            Me.ShowDialog()

            strTransactionSelected = TC_Data

        Catch myException As Exception
            ' Cleared here so an exception while the flag was raised does not leave it set.
            bGlobalInProgress = False
            oMsg.ShowDialog(myException.Message + Environment.NewLine + myException.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


End Class
