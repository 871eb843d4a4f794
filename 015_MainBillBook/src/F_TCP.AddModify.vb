' Shows the F_TCP form as a modal dialog, either to create a new TransactionPeriodic (Add) or to
' edit or duplicate an existing one (ModifyCopy), and writes the result back through the ByRef
' argument once the dialog closes. Both methods follow the same path: load the help plugin, store
' the argument in _periodicTransaction, bind events, then fill the menus, combos, tree views,
' dates, amount, link buttons and event control before sizing the form and calling ShowDialog.
' Programmatic control changes are wrapped with BillBookVariable.bGlobalInProgress set to True,
' and the flag is also passed to the combo and format helpers. In Duplicate mode (eFormType), the
' loaded child rows are renumbered with negative IDs and queued as Add entries. Any exception is
' reported in a message box with its stack trace.
Imports GesFineBdd.BddMod
Imports System.IO
Imports GesFineIcon.Ico
Imports GesFineMsg.Msg

Partial Public Class F_TCP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the form with defaults for a new entry: output category checked, begin date today, no
    ''' end date, no maturity amounts, no linked file. After ShowDialog returns, the caller's
    ''' argument is overwritten with _periodicTransaction whichever way the dialog was closed,
    ''' because the shown code does not test a dialog result.
    ''' </summary>
    Public Sub Add(ByRef strTransactionSelected As TransactionPeriodic)
        Try
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, c_stPathForClassPlugin), c_stClassPlugin_BillBook, c_stSubPluginSubLoadHelpPlugin, New Object() {oRM.GetString("strMenuItem_Help_License_Header"), True})

            ' Stored before BindEvents and the loaders, because later calls read its iIdAccount
            ' and iIdTransaction.
            _periodicTransaction = strTransactionSelected

            ' Load all values
            BindEvents()
            RefreshCaptions(Me, False)
            ApplyFormStyling(Me)
            BillBookVariable.bGlobalInProgress = True
            ' The menu check happens while the flag is True, and the flag is cleared before
            ' RefreshForm reads the resulting TSMI_CategoryInput state.
            TSMI_CategoryOutput.Checked = True
            BillBookVariable.bGlobalInProgress = False
            RefreshForm(TSMI_CategoryInput.Checked, TSMI_CategoryInput.Checked, TCType.UnDefine)
            Treeview_Expand1Level(TV_Category, 1)
            Get_AccountCombo(CB_Account, "AccountTransaction", False, _periodicTransaction.iIdAccount, False, False, True, BillBookVariable.bGlobalInProgress, False)
            ' Passing 0 here and as the iIdCB argument below means nothing is preselected for a
            ' new entry.
            LoadAccountSelection(TSMI_CategoryInput.Checked, 0)
            ' A new entry starts with the kind TCPType.IsDefault.
            Get_TransactionPeriodicKindCombo(CB_Kind, "TransactionKind", False, TCPType.IsDefault, BillBookVariable.bGlobalInProgress)
            UpdateThirdPartyState(TSMI_CategoryInput.Checked, 0)
            RefreshFilteredRows(_periodicTransaction.iIdTransaction)
            UpdateStatusIcon()
            TVMarkerLoad(TV_Marker)
            LoadCategoryRows(_periodicTransaction.iIdTransaction, TSMI_CategoryInput.Checked)

            RefreshCategorySelection()

            ' Setting of the form
            _periodicTransaction.dDateBegin = Date.Today

            BillBookVariable.bGlobalInProgress = True
            DTP_DateBegin.Value = Date.Today
            DTP_DateEnd.Value = Date.Today
            ' With no end date, the occurrence count and the maturity amount button have nothing
            ' to work from, so they are disabled together with the end date picker.
            DTP_DateEnd.Checked = False
            L_DateEnd.Enabled = False
            DTP_DateEnd.Enabled = False
            NUD_Number.Enabled = False
            Btn_MaturityAmount.Enabled = False
            BillBookVariable.bGlobalInProgress = False

            Btn_LinkOpen.Visible = False
            Btn_LinkDelete.Visible = False

            Btn_LinkDef.Image = oIcon.ImageList_generic.Images(gnIcon_BrowseSimple)
            _toolTip.SetToolTip(Btn_LinkDef, oRM.GetString("BrowseFile"))
            ' An empty _documentPath marks that no linked file exists yet.
            _documentPath = String.Empty

            HideEventControl()

            ' Get the last size form
            Dim lnHeight As Integer = SplitContainer1.SplitterDistance
            Me.Size = New Size(_baseWidth, _baseHeight + LastDataSplitScale)
            SplitContainer1.SplitterDistance = lnHeight
            L_LastData.Height = LastDataHeightScale
            L_LastData.Location = New Point(L_LastData.Location.X, LastDataLocationScale)
            L_LastData.Text = oRM.GetString("Lbl_Data")

            ' Called directly with Nothing arguments to lay the controls out for the size set
            ' above.
            HandleResize(Nothing, Nothing)
            CB_Account.Select()

            Me.TopMost = True
            ' Blocks here until the user closes the dialog; the event handlers update
            ' _periodicTransaction meanwhile.
            Me.ShowDialog()

            strTransactionSelected = _periodicTransaction

        Catch ex As Exception
            ' On this path the write-back to strTransactionSelected is skipped.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "strMsgBox_Text_Warning_Title", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Loads an existing entry for editing, or for copying when eFormType is Duplicate. A non-zero
    ''' dcNewAmount replaces the stored amount, bUpdateOtherTCSelected becomes _isDirty,
    ''' bLoadAssociated enables the holder-association check, and bForceValidation takes away the
    ''' ways to cancel.
    ''' </summary>
    Public Sub ModifyCopy(ByRef strTransactionSelected As TransactionPeriodic,
                          ByVal bForceValidation As Boolean,
                          ByVal bCopyFromTC As Boolean,
                          ByVal bLoadAssociated As Boolean,
                          ByVal dcNewAmount As Decimal,
                          ByVal bUpdateOtherTCSelected As Boolean)
        Try
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, c_stPathForClassPlugin), c_stClassPlugin_BillBook, c_stSubPluginSubLoadHelpPlugin, New Object() {oRM.GetString("strMenuItem_Help_License_Header"), True})

            ' Initialization of variables
            _periodicTransaction = strTransactionSelected
            _isDirty = bUpdateOtherTCSelected
            ' _accountNotAssociated is True only when bLoadAssociated is True and the account is
            ' not linked to the current holder. Later this disables the third party, category and
            ' marker controls.
            If bLoadAssociated = True Then
                If Ctrl_IfAccountAssociedToCurrentHolder(_periodicTransaction.iIdAccount) = True Then
                    _accountNotAssociated = False
                Else
                    _accountNotAssociated = True
                End If
            Else
                _accountNotAssociated = False
            End If

            ' Load all values
            BindEvents()
            RefreshCaptions(Me, bLoadAssociated)
            ApplyFormStyling(Me)
            Dim bInput As Boolean
            ' The direction comes from the category's Kind when a category is set. Otherwise it is
            ' True only when KindTC is at least CR_CB_WithdrawalAccount and the amount is not
            ' negative, so amount 0 gives True and -5 gives False.
            If _periodicTransaction.iIdCategory > 0 Then
                Dim oTV As TreeView = CType(Get_Plugin(c_stClassPlugin_BudgetPrevPlugin, True).ReturnControlOfItems(), TreeView)
                Dim o_Category As Category = Get_SubCategoryData(oTV, _periodicTransaction.iIdCategory)
                bInput = o_Category.Kind
            Else
                If _periodicTransaction.KindTC >= TCType.CR_CB_WithdrawalAccount AndAlso _periodicTransaction.dcAmount >= 0 Then
                    bInput = True
                Else
                    bInput = False
                End If
            End If
            BillBookVariable.bGlobalInProgress = True
            ' The sign of the amount fixes the direction and locks the opposite menu item: -20
            ' checks Output and disables Input. At zero, the KindTC decides, and kinds not listed
            ' below leave both items unchanged.
            Select Case _periodicTransaction.dcAmount
                Case Is < 0
                    TSMI_CategoryOutput.Checked = True
                    TSMI_CategoryInput.Enabled = False
                Case Is > 0
                    TSMI_CategoryInput.Checked = True
                    TSMI_CategoryOutput.Enabled = False
                Case Else
                    Select Case _periodicTransaction.KindTC
                        Case TCType.Transfer_CB_ToCB, TCType.Transfer_CB_ToPEA, TCType.Transfer_PEA_ToCB, TCType.Transfer_PEA_ToActionAccount, TCType.Transfer_ActionAccount_ToPEA
                            TSMI_CategoryOutput.Checked = True
                            TSMI_CategoryInput.Enabled = False
                        Case TCType.ListOfAccounts_ActionAccount_Buy, TCType.ListOfAccounts_ActionAccount_Sell, TCType.ListOfAccounts_ActionAccount_Dividende, TCType.ListOfAccounts_ActionAccount_Interest
                            TSMI_CategoryInput.Checked = True
                            TSMI_CategoryOutput.Enabled = False
                        Case TCType.CR_CB_WithdrawalAccount
                            If bInput = True Then
                                TSMI_CategoryInput.Checked = True
                                TSMI_CategoryOutput.Enabled = False
                            Else
                                TSMI_CategoryOutput.Checked = True
                                TSMI_CategoryInput.Enabled = False
                            End If
                    End Select
            End Select
            BillBookVariable.bGlobalInProgress = False
            RefreshForm(TSMI_CategoryInput.Checked, bInput, _periodicTransaction.KindTC)
            ' Passes the account's archived state and the association result so the combo is built
            ' for this specific account.
            Get_AccountCombo(CB_Account, "AccountTransaction", False, _periodicTransaction.iIdAccount, Get_AccountData(_periodicTransaction.iIdAccount).bArchived, False, True, BillBookVariable.bGlobalInProgress, _accountNotAssociated)
            LoadAccountSelection(TSMI_CategoryInput.Checked, _periodicTransaction.iIdThirdParty)
            UpdateThirdPartyState(TSMI_CategoryInput.Checked, _periodicTransaction.iIdCB)
            Get_TransactionPeriodicKindCombo(CB_Kind, "TransactionKind", False, _periodicTransaction.Kind, BillBookVariable.bGlobalInProgress)
            BillBookVariable.bGlobalInProgress = True
            DTP_DateBegin.Value = _periodicTransaction.dDateBegin


            ' A Nothing date (the default Date value) means the entry has no end date.
            If _periodicTransaction.dDateEnd = Nothing Then
                DTP_DateEnd.Value = Date.Today
                DTP_DateEnd.Checked = False
                NUD_Number.Enabled = False
            Else
                DTP_DateEnd.Value = _periodicTransaction.dDateEnd
                DTP_DateEnd.Checked = True
                ' The count is computed from the begin date to the end date, with the day before
                ' the begin date given as the reference date.
                NUD_Number.Value = Get_TCPNbFromDateRefToDateEnd(_periodicTransaction.dDateBegin, _periodicTransaction.dDateEnd, _periodicTransaction.dDateBegin.AddDays(-1), _periodicTransaction.Kind)
                NUD_Number.Enabled = True
            End If
            BillBookVariable.bGlobalInProgress = False

            CB_WorkingDay.Checked = _periodicTransaction.bWorkingDay

            ' A zero dcNewAmount means keep the stored amount. For example, 0 shows the stored
            ' -20, while 35 shows 35 instead.
            If dcNewAmount <> 0 Then
                NUD_Amount.Value = dcNewAmount
            Else
                NUD_Amount.Value = _periodicTransaction.dcAmount
            End If
            ' Formatting runs after the value is set and uses the holder's maximum and displayed
            ' decimal counts.
            NUD_Format_Transaction(NUD_Amount, _accountHolder.iNbDecimalMax, _accountHolder.iNbDecimalDisplay, BillBookVariable.bGlobalInProgress)

            RefreshFilteredRows(_periodicTransaction.iIdTransaction)

            ' Each copied maturity row gets a decreasing negative ID (-1, -2, -3 for three rows)
            ' and an iIdTCP of 0. It is queued with UpdateKind Add so the copy gets its own rows.
            If eFormType = FormType.Duplicate Then
                Dim nR As Integer = 0
                Dim oMaturityAmount As MaturityAmount
                For Each rTmpMaturityAmount As DataRow In oDataSetMain.Tables("Periodic_MaturityAmount").Rows
                    rTmpMaturityAmount("ID") = nR - 1
                    oMaturityAmount.iIdTCPA = nR - 1
                    oMaturityAmount.iIdTCP = 0
                    oMaturityAmount.iIndex = CInt(rTmpMaturityAmount("IndexSort"))
                    oMaturityAmount.dcAmount = CDec(rTmpMaturityAmount("dcAmount"))
                    oMaturityAmount.UpdateKind = UpdateType.Add
                    _markers.Add(oMaturityAmount)
                    nR -= 1
                Next
                nR = 0
                For Each rTmpRow As DataRow In oDataSetMain.Tables("Periodic_MaturityAmount").Rows
                    rTmpRow("ID") = nR - 1
                    nR -= 1
                Next
            End If

            UpdateStatusIcon()
            TVMarkerLoad(TV_Marker)
            ' Uses the original iIdTransaction. It is reset to 0 only further down for a
            ' duplicate, so every lookup by ID must stay above that reset.
            Dim findedRows() As System.Data.DataRow = oDataSetMain.Tables("Marker").Select("IdTC=" & _periodicTransaction.iIdTransaction)

            BillBookVariable.bGlobalInProgress = True
            For Each rTmp As DataRow In findedRows
                ' Nodes are looked up by the IdMarker key, and markers without a node are skipped.
                ' In Duplicate mode, checked nodes are not recorded in _checkedNodeIds.
                If TV_Marker.Nodes(rTmp("IdMarker").ToString) IsNot Nothing Then
                    TV_Marker.Nodes(rTmp("IdMarker").ToString).Checked = True
                    If eFormType <> FormType.Duplicate Then
                        _checkedNodeIds.Add(CInt(rTmp("IdMarker")))
                    End If
                    UpdateMarkerChecks(TV_Marker.Nodes(rTmp("IdMarker").ToString))
                End If
            Next
            BillBookVariable.bGlobalInProgress = False
            LoadCategoryRows(_periodicTransaction.iIdTransaction, TSMI_CategoryInput.Checked)

            If eFormType = FormType.Duplicate Then
                Dim nR As Integer = 0
                Dim oCategoryRepart As CategoryRepart
                ' Category split rows are renumbered and queued as Add entries the same way as the
                ' maturity rows. A DBNull note becomes an empty string.
                For Each rTmpCategory As DataRow In oDataSetMain.Tables("Periodic_CategoryRepart").Rows
                    rTmpCategory("ID") = nR - 1
                    oCategoryRepart.iIdRepart = nR - 1
                    oCategoryRepart.iIdTC = 0
                    oCategoryRepart.iIdSubCat = CInt(rTmpCategory("IdSubCat"))
                    oCategoryRepart.dcAmount = CDec(rTmpCategory("dcAmount"))
                    If rTmpCategory("Note") IsNot DBNull.Value Then
                        oCategoryRepart.stNote = rTmpCategory("Note").ToString
                    Else
                        oCategoryRepart.stNote = String.Empty
                    End If
                    oCategoryRepart.UpdateKind = UpdateType.Add
                    _categories.Add(oCategoryRepart)
                    nR -= 1
                Next
                nR = 0
                ' Notification rows get the same -1, -2, ... renumbering.
                For Each rTmpRow As DataRow In oDataSetMain.Tables("Periodic_Notification").Rows
                    rTmpRow("ID") = nR - 1
                    nR -= 1
                Next
            End If

            RefreshCategorySelection()

            ' An empty link shows only the browse button. Otherwise the stored path is tried as
            ' given, then joined to the holder's document directory. A link bill.pdf with
            ' directory Docs is tried as Docs\bill.pdf, and if neither file exists, the path is
            ' cleared and the KO icon is shown.
            If _periodicTransaction.stLinkDecrypted = String.Empty Then
                Btn_LinkOpen.Visible = False
                Btn_LinkDelete.Visible = False
                Btn_LinkDef.Image = oIcon.ImageList_generic.Images(gnIcon_BrowseSimple)
                _toolTip.SetToolTip(Btn_LinkDef, oRM.GetString("BrowseFile"))
                _documentPath = String.Empty
            Else
                Btn_LinkOpen.Visible = True
                Btn_LinkDelete.Visible = True
                Btn_LinkDef.Image = oIcon.ImageList_generic.Images(gnIcon_OpenFile)
                _toolTip.SetToolTip(Btn_LinkDef, oRM.GetString("OpenFile"))
                If oFileFolder.FileExists(_periodicTransaction.stLinkDecrypted) = True Then
                    _documentPath = _periodicTransaction.stLinkDecrypted
                    Btn_LinkOpen.Image = oIcon.ImageList_generic.Images(gnIcon_Check_OK)
                Else
                    If _accountHolder.stDocDirectoryDecrypted <> String.Empty Then
                        _documentPath = Path.Combine(_accountHolder.stDocDirectoryDecrypted, _periodicTransaction.stLinkDecrypted)
                    End If
                    If oFileFolder.FileExists(_documentPath) = True Then
                        Btn_LinkOpen.Image = oIcon.ImageList_generic.Images(gnIcon_Check_OK)
                    Else
                        _documentPath = String.Empty
                        Btn_LinkOpen.Image = oIcon.ImageList_generic.Images(gnIcon_Check_KO)
                    End If
                End If
            End If
            ' The tooltip reflects whether a usable file path was resolved above.
            If _documentPath <> String.Empty Then
                _toolTip.SetToolTip(Btn_LinkOpen, oRM.GetString("LaunchFile"))
            Else
                _toolTip.SetToolTip(Btn_LinkOpen, oRM.GetString("LaunchFileKO"))
            End If

            ' When bCopyFromTC is True, this block is skipped and the event fields keep their
            ' earlier values.
            If bCopyFromTC = False Then

                If eFormType = FormType.Duplicate Then
                    ' A duplicate copies the source event with iIdEvent 0 and queues it as an Add
                    ' in _accountItems. The transaction ID is cleared only after every load by ID
                    ' above has run.
                    Dim oEvtGC As EventNotification = Get_EventFromTCP(_periodicTransaction.iIdTransaction, _periodicTransaction.iIdAccount)
                    If oEvtGC.iIdEvent > 0 Then
                        oEvtGC.iIdEvent = 0
                        Dim oEvt As New EventNotificationUpd
                        oEvt.strEvent = oEvtGC
                        oEvt.UpdateKind = UpdateType.Add
                        _accountItems.Add(oEvt)
                        _editedEvent = oEvtGC
                    End If
                    _periodicTransaction.iIdTransaction = 0
                Else
                    ' In edit mode, the stored event is loaded into both _currentEvent and
                    ' _editedEvent so the two can be compared after editing.
                    _currentEvent = Get_EventFromTCP(_periodicTransaction.iIdTransaction, _periodicTransaction.iIdAccount)
                    _editedEvent = _currentEvent
                End If
            End If

            ' The event control is shown for an existing event or for a queued copy.
            If _currentEvent.iIdEvent > 0 Or _accountItems.Count > 0 Then
                ShowEventControl()
            Else
                HideEventControl()
            End If

            TB_Notes.Text = _periodicTransaction.stNoteDecrypted
            ' NewTC_ModeA locks the third party and category buttons, and both NewTC_ModeA and
            ' ModifyTC_WithNewValue lock the maturity amount button.
            If _periodicTransaction.IdKind = TCLinkType.NewTC_ModeA Then
                CB_ThirdParty.Enabled = False
                Btn_ADExist.Enabled = False
                Btn_CategoryEdit.Enabled = False
                Btn_ADDelete.Enabled = False
            End If

            If _periodicTransaction.IdKind = TCLinkType.NewTC_ModeA OrElse _periodicTransaction.IdKind = TCLinkType.ModifyTC_WithNewValue Then
                Btn_MaturityAmount.Enabled = False
            End If

            ' An account not linked to the holder also locks the marker tree and its toolbar.
            If _accountNotAssociated = True Then
                CB_ThirdParty.Enabled = False
                Btn_ADExist.Enabled = False
                Btn_CategoryEdit.Enabled = False
                Btn_ADDelete.Enabled = False
                TV_Marker.Enabled = False
                Tool_Marker.Enabled = False
            End If
            ' Only copy mode restores the last saved height. Other modes hide L_LastData and use the
            ' base size.
            If eFormType = FormType.Duplicate Then
                Dim lnHeight As Integer = SplitContainer1.SplitterDistance
                Me.Size = New Size(_baseWidth, _baseHeight + LastDataSplitScale)
                SplitContainer1.SplitterDistance = lnHeight
                L_LastData.Height = LastDataHeightScale
                L_LastData.Location = New Point(L_LastData.Location.X, LastDataLocationScale)
                L_LastData.Text = oRM.GetString("Lbl_Data")
            Else
                L_LastData.Visible = False
                Me.Size = New Size(_baseWidth, _baseHeight)
            End If
            ' Lays the controls out again for whichever size was chosen above.
            HandleResize(Nothing, Nothing)

            ' Forced validation removes the control box and disables Cancel, so the dialog cannot
            ' be dismissed those ways.
            If bForceValidation = False Then
                Cancel.Select()
            Else
                Me.ControlBox = False
                Cancel.Enabled = False
                CB_Account.Select()
            End If
            ' Blocks until closed; the argument then receives _periodicTransaction, which has
            ' iIdTransaction 0 for a duplicate.
            Me.TopMost = True
            Me.ShowDialog()
            strTransactionSelected = _periodicTransaction
        Catch ex As Exception
            ' The flag is cleared here because an exception between the set and clear steps, such
            ' as while the dates are loaded, would otherwise leave it True.
            BillBookVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "strMsgBox_Text_Warning_Title", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

End Class
