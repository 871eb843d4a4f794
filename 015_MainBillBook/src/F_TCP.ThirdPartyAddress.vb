' Keeps the third-party, category and address parts of the F_TCP form in step. Choosing or typing
' a third party loads its address and its last used category, which is then selected in
' TV_Category after an optional confirmation. Address edits made through the identity plugin are
' not written at once; they are queued in _addressUpdates as INSERT, UPDATE or DELETE entries.
' bGlobalInProgress is raised around programmatic combo changes so that handlers testing it skip
' their work. Rows of one third party are copied from the ALL memory table into the LIMITED and
' SELECTED buffers, and the maturity button icon shows whether LIMITED has rows.
Imports GesFineBdd.BddMod
Imports GesFineClass
Imports PluginUIInterface

Partial Public Class F_TCP
    Inherits Form

    ' -------------------------------------------------------------------------

    ' *************************************************************************
    '   RefreshFilteredRows
    ' *************************************************************************
    Private Sub RefreshFilteredRows(ByVal _iID As Integer)
        Dim _dTO As DateTime
        Dim iNb As Integer
        Dim drFound() As DataRow
        Dim curDt As DataTable
        Dim olddr As DataRow
        Dim sd As DataTable

        Try
            ' ---------------------------------------------------------------------
            ' On construit un tampon avec de taille limitée
            ' ---------------------------------------------------------------------
            If (oDataSetMain.Tables(c_strMemoryTableTransactionPeriodicLIMITED) Is Nothing) = False Then
                oDataSetMain.Tables(c_strMemoryTableTransactionPeriodicLIMITED).Clear()
            Else
                curDt = oDataSetMain.Tables(c_strMemoryTableALL) _
                        .Clone()
                curDt.TableName = c_strMemoryTableTransactionPeriodicLIMITED
                oDataSetMain.Tables.Add(curDt)
            End If
            ' Picks the rows of this third party, sorted by c_strMemoryTableBDOrder; for _iID = 7
            ' the filter is "idTP=7". An id with no rows gives an empty array and leaves LIMITED
            ' empty.
            drFound = oDataSetMain.Tables(c_strMemoryTableALL) _
                                        .Select(String.Concat("idTP=", CStr(_iID)), c_strMemoryTableBDOrder)
            _dTO = _periodicTransaction.dDateBegin
            iNb = 1

            For Each olddr In drFound

                ' ImportRow copies the values and row state of each source row into LIMITED, and
                ' leaves the ALL table unchanged.
                oDataSetMain.Tables(c_strMemoryTableTransactionPeriodicLIMITED).ImportRow(olddr)
            Next

            ' SELECTED mirrors LIMITED. On first use it is a full Copy with schema and rows; later
            ' it is cleared and refilled by Merge, so the table object already in the DataSet is
            ' kept rather than replaced.
            If (oDataSetMain.Tables(c_strMemoryTableTransactionPeriodicSELECTED) Is Nothing) = True Then
                sd = oDataSetMain.Tables(c_strMemoryTableTransactionPeriodicLIMITED) _
                            .Copy()
                sd.TableName = c_strMemoryTableTransactionPeriodicSELECTED
                oDataSetMain.Tables.Add(sd)
            Else
                oDataSetMain.Tables(c_strMemoryTableTransactionPeriodicSELECTED) _
                        .Clear()
                oDataSetMain.Tables(c_strMemoryTableTransactionPeriodicSELECTED) _
                        .Merge(oDataSetMain.Tables(c_strMemoryTableTransactionPeriodicLIMITED))
            End If
        Catch ex As Exception
            ' Any failure is shown with its message and stack trace, and the buffers stay as far
            ' as they got.
            oMsg.ShowDialog(String.Concat(ex.Message, Environment.NewLine, ex.StackTrace), "F_TCP",
                            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ' *************************************************************************
    '   ClearAllTables: on ne vide que les tampons mémoire et l'affichage
    ' *************************************************************************
    Private Sub ClearAllTables()
        Try
            ' --------------------------------------------------------------------
            ' MODIFICATION MEMOIRE
            ' --------------------------------------------------------------------
            If (oDataSetMain.Tables(c_strMemoryTableTransactionPeriodicLIMITED) Is Nothing) = False Then
                oDataSetMain.Tables(c_strMemoryTableTransactionPeriodicLIMITED).Rows.Clear()
            End If
            If (oDataSetMain.Tables(c_strMemoryTableTransactionPeriodicSELECTED) Is Nothing) = False Then
                oDataSetMain.Tables(c_strMemoryTableTransactionPeriodicSELECTED).Rows.Clear()
            End If
            ' _markers is the same collection that OpenTcpEditor hands to MaturityAmountForm, so
            ' clearing it also empties what that editor receives next time.
            _markers.Clear()
            ' LIMITED is now empty, so this switches the button to the not-validated image
            ' whenever that table exists.
            UpdateStatusIcon()
        Catch ex As Exception
            oMsg.ShowDialog(String.Concat(ex.Message, Environment.NewLine, ex.StackTrace), "F_TCP",
                            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ' *************************************************************************
    '   UpdateStatusIcon
    ' *************************************************************************
    Private Sub UpdateStatusIcon()
        Try
            ' If the LIMITED buffer has never been built, the icon is left as it is.
            If (oDataSetMain.Tables(c_strMemoryTableTransactionPeriodicLIMITED) Is Nothing) = False Then

                ' Any row at all counts as validated; the row contents are not checked.
                If oDataSetMain.Tables(c_strMemoryTableTransactionPeriodicLIMITED).Rows.Count > 0 Then
                    Btn_MaturityAmount.Image = oIcon.ImageList_generic.Images(c_int_Index_ImageValidate)
                Else
                    Btn_MaturityAmount.Image = oIcon.ImageList_generic.Images(c_int_Index_ImageNoValidate)
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(String.Concat(ex.Message, Environment.NewLine, ex.StackTrace), "F_TCP",
                            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ' *************************************************************************
    '   OpenTcpEditor
    ' *************************************************************************
    Private Sub OpenTcpEditor(ByVal sender As Object, ByVal e As EventArgs)
        Dim oTCPA As MaturityAmountForm

        Try
            ' A new editor form is built on every call, and it is given this form's window handle
            ' as its parent.
            oTCPA = New MaturityAmountForm
            oTCPA.oHandleParent = Me.Handle

            ' CB_Kind.SelectedValue must convert to TCPType; otherwise CType throws and the catch
            ' shows the error before the icon is refreshed.
            oTCPA.Open(_accountHolder, _periodicTransaction, RB_Credit.Checked,
                       CType(CB_Kind.SelectedValue, TCPType),
                       _markers)

            ' Refreshed as soon as Open returns, so the icon reflects whatever LIMITED holds at
            ' that moment.
            UpdateStatusIcon()

        Catch ex As Exception
            oMsg.ShowDialog(String.Concat(ex.Message, Environment.NewLine, ex.StackTrace), "F_TCP",
                            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ' *************************************************************************
    '   LoadLastCategory
    ' *************************************************************************
    Private Sub LoadLastCategory(ByVal sender As Object, ByVal e As EventArgs)
        Dim iIdCat As Integer
        Dim iIdSub As Integer
        Dim iKind As Integer
        Dim oTypeCat As TCType
        Dim oTV As TreeView

        Try
            ' While bGlobalInProgress is set by code elsewhere in this file, the whole lookup is
            ' skipped, so programmatic combo changes do not re-enter it.
            If bGlobalInProgress = False Then
                ' The address is loaded first, so the link state is current even when no category
                ' is found.
                LoadAddressForSelectedThirdParty()

                ' Starts from zero. If the ids are still zero after the lookup, the fallback
                ' branch below selects the first root node.
                iIdCat = 0
                iIdSub = 0
                iKind = 0
                oTypeCat = 0
                ' ------------------------------------------------------------------------
                ' il faut trouver la bonne catégorie, et sous catégorie
                ' ------------------------------------------------------------------------
                Get_LastCategoryForThirdParty(_accountHolder.iIdAccount,
                                              RB_Credit.Checked,
                                              CInt(CB_ThirdParty.SelectedValue),
                                              iIdCat, iIdSub, oTypeCat, iKind, 0)

                ' The kind combo is filled in only while it still shows 0, so a kind chosen by the
                ' user is not overwritten. The flag is raised just around the assignment, and
                ' UpdateThirdPartyState is then called directly.
                If CInt(CB_KindTC.SelectedValue) = 0 Then
                    bGlobalInProgress = True
                    CB_KindTC.SelectedValue = oTypeCat
                    bGlobalInProgress = False
                    UpdateThirdPartyState(RB_Credit.Checked, iKind)
                End If

                ' Both ids must be positive, so a category without a subcategory takes the
                ' fallback. When both are set but the combo text is empty, nothing is selected at
                ' all.
                If iIdCat > 0 AndAlso iIdSub > 0 Then

                    If CB_ThirdParty.Text <> String.Empty Then
                        ' The node is searched in the tree supplied by the book plugin, not in
                        ' TV_Category. SelectCategoryNode then finds the matching TV_Category node
                        ' through the node's Category tag.
                        oTV = CType(Get_Plugin(c_ModName_PluginBookOf, True).ReturnControlOfItems(), TreeView)

                        SelectCategoryNode(Get_CatNodeFromID(oTV, True, iIdCat, iIdSub), iIdSub)
                    End If
                Else
                    ' Fallback: the first root node of TV_Category is selected and the tree takes
                    ' focus.
                    TV_Category.SelectedNode = TV_Category.Nodes.Item(0)
                    TV_Category.Select()
                End If
            End If
        Catch ex As Exception
            ' Clears the flag because an exception between setting and clearing it would otherwise
            ' leave every handler that tests it disabled.
            bGlobalInProgress = False
            oMsg.ShowDialog(String.Concat(ex.Message, Environment.NewLine, ex.StackTrace), "F_TCP",
                            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ' *************************************************************************
    '   HandleEnterOrTabKey
    ' *************************************************************************
    Private Sub HandleEnterOrTabKey(sender As Object, e As KeyEventArgs)
        Dim iIdCat As Integer
        Dim iIdSub As Integer
        Dim iKind As Integer
        Dim oTypeCat As TCType
        Dim oTV As TreeView

        Try
            ' Only Enter and Tab are handled; other keys pass through untouched.
            If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Tab Then

                ' ------------------------------------------------------------------------
                ' tab pas de focus puisque l'on change d'onglet
                ' ------------------------------------------------------------------------
                If TV_Marker.Focused = False Then
                    ' Focus moves to the category tree unless the marker tree already holds it.
                    TV_Category.Select()
                End If
                ' With no third party typed, the last category is looked up with 0 passed as the
                ' third-party id instead of the combo value.
                If CB_ThirdParty.Text = String.Empty Then
                    iIdCat = 0
                    iIdSub = 0
                    iKind = 0
                    oTypeCat = 0
                    ' ------------------------------------------------------------------------
                    ' il faut trouver la bonne catégorie, et sous catégorie
                    ' ------------------------------------------------------------------------
                    Get_LastCategoryForThirdParty(_accountHolder.iIdAccount,
                                                  RB_Credit.Checked,
                                                  0, iIdCat, iIdSub, oTypeCat, iKind, 0)
                    ' ------------------------------------------------------------------------
                    If CInt(CB_KindTC.SelectedValue) = 0 Then
                        bGlobalInProgress = True
                        CB_KindTC.SelectedValue = oTypeCat
                        bGlobalInProgress = False
                        UpdateThirdPartyState(RB_Credit.Checked, iKind)
                    End If
                    ' ------------------------------------------------------------------------
                    If iIdCat > 0 AndAlso iIdSub > 0 Then
                        oTV = CType(Get_Plugin(c_ModName_PluginBookOf, True).ReturnControlOfItems(), TreeView)

                        SelectCategoryNode(Get_CatNodeFromID(oTV, True, iIdCat, iIdSub), iIdSub)
                    End If
                Else
                    ' With text present, the typed name is matched against the known addresses
                    ' before the caret is moved.
                    UpdateAddressMatch()
                    '**********************************************
                    ' on recommence depuis l'attribut premier
                    '**********************************************
                    CB_ThirdParty.SelectionStart = 0
                    ' A start and length of 0 put the caret at the beginning of the text with
                    ' nothing highlighted.
                    CB_ThirdParty.SelectionLength = 0
                End If
            End If

        Catch ex As Exception
            bGlobalInProgress = False
            oMsg.ShowDialog(String.Concat(ex.Message, Environment.NewLine, ex.StackTrace), "F_TCP",
                            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ' *************************************************************************
    '   CloseDropDownOnKeyPress
    ' *************************************************************************
    Private Sub CloseDropDownOnKeyPress(sender As Object, e As KeyPressEventArgs)
        ' Any character key closes the third-party drop-down list if it is open. The key is not
        ' marked handled, so it still reaches the combo.
        If CB_ThirdParty.DroppedDown = True Then
            CB_ThirdParty.DroppedDown = False
        End If
    End Sub

    ' *************************************************************************
    '   SelectCategoryNode
    ' *************************************************************************
    Private Sub SelectCategoryNode(ByVal _oNewTNS As TreeNode, ByVal _iIdSubCat As Integer)
        Dim bSelect As Boolean
        Dim oCat As Category

        Try
            ' ------------------------------------------------------------------------
            bSelect = False
            ' ------------------------------------------------------------------------
            If oDataSetMain.Tables(c_strMemoryTableTransactionPeriodic).Rows.Count > 0 _
                    OrElse (_periodicTransaction.iIdCategory > 0 _
                            AndAlso _periodicTransaction.iIdCategory <> _iIdSubCat) Then
                ' --------------------------------------------------------------------------------------------
                ' Ne serait ce qu'une seule, on demande
                ' --------------------------------------------------------------------------------------------
                If oMsg.ShowDialog(String.Format(oRM.GetString("TP_IsCatChange"), L_SelectedCategory.Text.ToUpper,
                                                 String.Concat(_oNewTNS.Parent.Text.ToUpper, c_sep_ArrowSlash,
                                                               _oNewTNS.Text.ToUpper)),
                                                 oRM.GetString("FM_C_Message_TITLE"),
                                                 MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                                 MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    ' Lets the form process pending messages after the dialog closes and before
                    ' the tree is changed.
                    Application.DoEvents()
                    bSelect = True
                End If
            Else
                bSelect = True
            End If

            If bSelect = True Then

                ' The node's Tag must hold a Category; its Kind, category id and subcategory id
                ' drive the lookup below.
                oCat = CType(_oNewTNS.Tag, Category)

                ' Changement de ID_Type
                If oCat.Kind <> CBool(RB_Debit.Tag) Then
                    ' When the category's Kind differs from the debit flag kept in RB_Debit.Tag,
                    ' ConfirmReloadCategories runs before the node is searched, so the search uses
                    ' the tree it leaves behind.
                    ConfirmReloadCategories(Nothing, Nothing)
                End If
                ' --------------------------------------------------------------------------------------------
                TV_Category.SelectedNode = TV_Category.Nodes.Item(oCat.Kind.ToString).Nodes _
                                                            .Item(oCat.iCategory.ToString).Nodes _
                                                            .Item(oCat.iSubCategory.ToString)

                ' When the subcategory key is absent, the selection is Nothing and no transactions
                ' are shown.
                If TV_Category.SelectedNode IsNot Nothing Then
                    ' Receives the plugin node, not the TV_Category node just selected.
                    ShowCategoryTransactions(_oNewTNS)
                    TV_Category.SelectedNode.Parent.Expand()
                    TV_Category.SelectedNode.EnsureVisible()
                End If
            End If

            ' Focus goes to the marker tree whether or not the change was accepted.
            TV_Marker.Select()
        Catch ex As Exception
            oMsg.ShowDialog(String.Concat(ex.Message, Environment.NewLine, ex.StackTrace), "F_TCP",
                            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ' *************************************************************************
    '   SelectAddressFromPlugin
    ' *************************************************************************
    Private Sub SelectAddressFromPlugin(ByVal sender As Object, ByVal e As EventArgs)
        Dim oAddress As Address
        Dim iAdd As Integer
        Dim oAddr As AddressUpd

        Try
            ' The identity plugin opens with the button's tag text and the pending update list. A
            ' positive iIdAddress in the returned Address means an existing address was picked.
            oAddress = CType(Get_Plugin(c_ModName_PluginIdentity, True) _
                                            .OpenForm2(Nothing, Me.Handle,
                                                      {Btn_ADExist.Tag.ToString, _addressUpdates}), Address)
            Application.DoEvents()
            If oAddress.iIdAddress > 0 Then
                _address = oAddress

                ' The loop bound is computed once, so after RemoveAt the index steps back and the
                ' guard skips positions past the shrunk list. Example with 3 entries and an INSERT
                ' at 0: it is removed, iAdd goes to -1 and then 0, 1 are visited, and 2 is skipped
                ' because Count is now 2.
                For iAdd = 0 To _addressUpdates.Count - 1
                    If iAdd < _addressUpdates.Count Then
                        oAddr = CType(_addressUpdates.Item(iAdd), AddressUpd)

                        If oAddr.UpdateKind = UpdateType.INSERT Then
                            _addressUpdates.RemoveAt(iAdd)
                            iAdd -= 1
                        End If
                    End If
                Next

                ' Earlier pending INSERT entries were dropped above, so the picked address becomes
                ' the only INSERT entry this path leaves queued.
                Dim _o As AddressUpd

                _o = Nothing
                _o.strAddress = _address
                _o.UpdateKind = UpdateType.INSERT
                _addressUpdates.Add(_o)
            Else
                ' When nothing was picked, a pending UPDATE for the current address, if one
                ' exists, replaces _address, so the name shown below is the edited one.
                For iAdd = 0 To _addressUpdates.Count - 1
                    oAddr = CType(_addressUpdates.Item(iAdd), AddressUpd)

                    If oAddr.UpdateKind = UpdateType.UPDATE Then
                        If CType(_addressUpdates.Item(iAdd), AddressUpd).strAddress.iIdAddress = _address.iIdAddress Then
                            _address = CType(_addressUpdates.Item(iAdd), AddressUpd).strAddress
                        End If
                    End If
                Next
            End If

            ' An empty name leaves the combo text unchanged. A positive oKind puts the genre text
            ' and one space before the name.
            If _address.stNameDecrypted <> String.Empty Then
                If CInt(_address.oKind) > 0 Then
                    CB_ThirdParty.Text = String.Concat(Get_Genre(_address.oKind), SpaceEx(1),
                                                   _address.stNameDecrypted)
                Else
                    CB_ThirdParty.Text = _address.stNameDecrypted
                End If
            End If

            ' *********************************************************************************************
            UpdateLinkState()
            ' --------------------------------------------------------------------------------------------

        Catch ex As Exception
            bGlobalInProgress = False
            oMsg.ShowDialog(String.Concat(ex.Message, Environment.NewLine, ex.StackTrace), "F_TCP",
                            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ' *************************************************************************
    '   EditAddressDetails
    ' *************************************************************************
    Private Sub EditAddressDetails(ByVal sender As Object, ByVal e As EventArgs)
        Dim oAdrUpdate As AddressUpd
        Dim iAdd As Integer
        Dim [oN] As AddressUpd

        Try
            ' A holder id of 0 is first replaced by the result of a static plugin function run
            ' against the user data file in the data directory.
            If _address.iIdHolder = 0 Then
                _address.iIdHolder = CInt(Run_FunctionStaticFromPlugin(
                                                    IO.Path.Combine(
                                                        IO.Path.Combine(My.Application.Info.DirectoryPath,
                                                                        c_Directory_Data),
                                                        c_File_DataUser),
                                                    CST_PLUGIN_MainBillBook, c_Fct_GetIdentityHolderList, Nothing))
            End If

            ' The flag goes into the editor set to True. The value in the returned Address then
            ' decides whether the change is queued and shown.
            _address.bNeedUpdateData = True

            ' ------------------------------------------------------------------------
            If _address.iIdAddress > 0 Then

                ' An address that has an id already exists, so it is always opened for
                ' modification.
                _address = CType(Get_Plugin(c_ModName_PluginIdentity, True) _
                                              .OpenForm1(FormType.MAIN_FORM_MODIFY, Me.Handle,
                                                        {_address, False}), Address)
                Application.DoEvents()
                ' ------------------------------------------------------------------------------------------------------------------------
                ' CODE POUR LISTE DES ADRESSES MODIFIEES
                ' ------------------------------------------------------------------------------------------------------------------------
                If _address.bNeedUpdateData = True Then
                    '------------------------------------------
                    ' La modification de l'adresse
                    '------------------------------------------
                    For iAdd = 0 To _addressUpdates.Count - 1
                        If iAdd < _addressUpdates.Count Then
                            oAdrUpdate = CType(_addressUpdates.Item(iAdd), AddressUpd)
                            If oAdrUpdate.UpdateKind = UpdateType.UPDATE Then
                                If CType(_addressUpdates.Item(iAdd), AddressUpd).strAddress.iIdAddress =
                                            _address.iIdAddress Then
                                    _addressUpdates.RemoveAt(iAdd)
                                    iAdd -= 1
                                End If
                            End If
                        End If
                    Next
                    [oN] = Nothing
                    [oN].strAddress = _address
                    [oN].UpdateKind = UpdateType.UPDATE
                    _addressUpdates.Add([oN])
                End If

            Else
                ' ------------------------------------------------------------------------
                Dim oFT As FormType

                ' A new address that already has a name is opened for modification; one with an
                ' empty name is opened for creation.
                If _address.stNameDecrypted <> String.Empty Then
                    oFT = FormType.MAIN_FORM_MODIFY
                Else
                    oFT = FormType.MAIN_FORM_CREATE
                End If

                ' ------------------------------------------------------------------------
                _address = CType(Get_Plugin(c_ModName_PluginIdentity, True) _
                                      .OpenForm1(oFT, Me.Handle, {_address, False}), Address)
                Application.DoEvents()
                ' ------------------------------------------------------------------------------------------------------------------------
                ' CODE POUR LISTE DES ADRESSES MODIFIEES
                ' ------------------------------------------------------------------------------------------------------------------------
                If _address.bNeedUpdateData = True Then
                    '------------------------------------------
                    ' L'ajout de l'adresse
                    '------------------------------------------
                    For iAdd = 0 To _addressUpdates.Count - 1
                        ' Every pending INSERT is replaced by one entry for this address, the same
                        ' single-INSERT rule the picker keeps.
                        If iAdd < _addressUpdates.Count Then
                            oAdrUpdate = CType(_addressUpdates.Item(iAdd), AddressUpd)

                            If oAdrUpdate.UpdateKind = UpdateType.INSERT Then
                                _addressUpdates.RemoveAt(iAdd)
                                iAdd -= 1
                            End If
                        End If
                    Next
                    [oN] = Nothing
                    [oN].strAddress = _address
                    [oN].UpdateKind = UpdateType.INSERT
                    _addressUpdates.Add([oN])
                End If
            End If

            ' ------------------------------------------------------------------------
            If _address.bNeedUpdateData = True Then
                ' ------------------------------------------------------------------------
                bGlobalInProgress = True
                ' The combo text is written while bGlobalInProgress is set, so handlers testing
                ' the flag do not react. The link state and address match are refreshed
                ' afterwards.
                If CInt(_address.oKind) > 0 Then
                    CB_ThirdParty.Text = String.Concat(Get_Genre(_address.oKind), SpaceEx(1),
                                                   _address.stNameDecrypted)
                Else
                    CB_ThirdParty.Text = _address.stNameDecrypted
                End If
                bGlobalInProgress = False
                ' ------------------------------------------------------------------------
                UpdateLinkState()
                UpdateAddressMatch()
                ' ------------------------------------------------------------------------
            End If
            ' ------------------------------------------------------------------------
        Catch ex As Exception
            bGlobalInProgress = False
            oMsg.ShowDialog(String.Concat(ex.Message, Environment.NewLine, ex.StackTrace), "F_TCP",
                            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ' *************************************************************************
    '   ResetThirdPartyAddress
    ' *************************************************************************
    Private Sub ResetThirdPartyAddress(ByVal sender As Object, ByVal e As EventArgs)
        Dim oED As EncryptData
        Dim oAdrUpdate As AddressUpd
        Dim iAdd As Integer
        Dim [oN] As AddressUpd

        Try
            ' Yes, No and Cancel lead to three outcomes; Cancel matches no Case and changes
            ' nothing.
            Select Case oMsg.ShowDialog(oRM.GetString("TP_WantResetAddress"), oRM.GetString("FM_C_Message_TITLE"),
                                        MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.
                                            Button1)
                ' No: every pending entry except UPDATE entries is dropped and the address is
                ' cleared. A DELETE entry is then queued with the periodic transaction's
                ' third-party id and the combo text encrypted, and that text stays in the combo.
                Case Windows.Forms.DialogResult.No
                    For iAdd = 0 To _addressUpdates.Count - 1
                        If iAdd < _addressUpdates.Count Then
                            oAdrUpdate = CType(_addressUpdates.Item(iAdd), AddressUpd)
                            If oAdrUpdate.UpdateKind <> UpdateType.UPDATE Then
                                _addressUpdates.RemoveAt(iAdd)
                                iAdd -= 1
                            End If
                        End If
                    Next
                    _address = Nothing
                    ' ----------------------------------------------------------------------------
                    oED = New EncryptData(Get_StringId(0, Integer.MaxValue),
                                          Get_StringId(_accountHolder.iIdAccount, Integer.MaxValue))

                    [oN] = Nothing
                    [oN].iIDTP = _periodicTransaction.iIdThirdParty
                    [oN].stTPCrypted = oED.EncryptData(CB_ThirdParty.Text)
                    [oN].UpdateKind = UpdateType.DELETE
                    _addressUpdates.Add([oN])
                    UpdateLinkState()
                    UpdateAddressMatch()
                ' Yes: the same entries are dropped and the address is cleared, but no DELETE
                ' entry is queued; instead the third party is removed from the combo.
                Case Windows.Forms.DialogResult.Yes
                    For iAdd = 0 To _addressUpdates.Count - 1
                        If iAdd < _addressUpdates.Count Then
                            oAdrUpdate = CType(_addressUpdates.Item(iAdd), AddressUpd)
                            If oAdrUpdate.UpdateKind <> UpdateType.UPDATE Then
                                _addressUpdates.RemoveAt(iAdd)
                                iAdd -= 1
                            End If
                        End If
                    Next
                    _address = Nothing

                    ' The text is emptied first. SelectedIndex -1 is then set while
                    ' bGlobalInProgress is raised, so handlers testing the flag skip the
                    ' deselection.
                    CB_ThirdParty.Text = String.Empty
                    bGlobalInProgress = True
                    CB_ThirdParty.SelectedIndex = -1
                    bGlobalInProgress = False
                    UpdateAddressMatch()

                    UpdateLinkState()
            End Select

        Catch ex As Exception
            bGlobalInProgress = False
            oMsg.ShowDialog(String.Concat(ex.Message, Environment.NewLine, ex.StackTrace), "F_TCP",
                            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


    ' *************************************************************************
    '   LoadAddressForSelectedThirdParty
    ' *************************************************************************
    Private Sub LoadAddressForSelectedThirdParty()
        Try
            ' SelectedValue must convert to Integer. The address of that third party replaces
            ' _address, and the link state follows it.
            _address = Get_AddressFromTP(CInt(CB_ThirdParty.SelectedValue))
            UpdateLinkState()
        Catch ex As Exception
            oMsg.ShowDialog(String.Concat(ex.Message, Environment.NewLine, ex.StackTrace), "F_TCP",
                            MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


End Class
