' Handles the data-entry fields of the transaction form F_TC. GetNumeroCheque suggests the next
' cheque number from the selected chequebook's bounds and the cheque numbers recorded for the
' account. When the kind or category field is left, the form recalls the category last used with
' the current payee and offers to apply it through EnterCategoryMgt. The payee address is edited
' through the address plugin forms, and each result is queued in aAddressChanges as an insert,
' modify or delete entry; this code writes none of them to the database. The shared flag
' bGlobalInProgress is set around programmatic changes so that handlers which test it return
' early.
Imports System.Text.RegularExpressions
Imports GesFineBdd.BddMod
Imports GesFineClass
Imports PluginUIInterface

Partial Public Class F_TC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Address of the payee being edited. CB_TIERS_SelectionChanged reloads it from the selected
    ''' payee, the address forms below replace it, and Click_DeleteAddress clears it.
    ''' </summary>
    Private oThirdPartyAddress As Address
    ''' <summary>
    ''' Pending payee address changes, held as AddressUpd entries tagged CollectInsert,
    ''' CollectModify or CollectDelete. Before each handler below adds an entry, it removes the
    ''' entries of the same kind that the new one replaces.
    ''' </summary>
    Private aAddressChanges As ArrayList
	#Region "ControlForm Numero Cheque"
    ''' <summary>
    ''' Suggests the next cheque number. A number already typed is returned as it stands, and
    ''' nothing is suggested while bGlobalInProgress is set. Example: a book from 1000 to 1024 whose
    ''' highest recorded number is 1007 gives 1008, passed through oAccountSelected.stChequeMask. If 1024 is
    ''' recorded, the book is reported used up and an empty string comes back.
    ''' </summary>
    Private Function GetNumeroCheque() As String
        Try
            If Not bGlobalInProgress AndAlso TB_NumeroCheque.Text.Trim = String.Empty Then
                Dim lMinimumCheque As Long = 0
                Dim lMaximumCheque As Long = 0
                Dim lLastNumberCheckAsLong As Long = 0
                ' The recorded cheque numbers are read from the system table, so without that
                ' table nothing can be suggested.
                If oDataSetMain.Tables(TABLE_SYSTEM) IsNot Nothing Then
                    If CInt(NBUD_CARNET_CHEQUE.SelectedValue) > 0 Then
                        ' The bounds are read only when a chequebook is selected. With none
                        ' selected both stay 0, and the loop below then takes every recorded
                        ' number for the account.
                        Dim strSQL = vbLf & "SELECT " & OBJ_DBFIELD_MINIMUM & ", " & OBJ_DBFIELD_MAXIMUM & vbLf &
                                     "FROM " & TABLE_CHEQUEBOOK & vbLf &
                                     "WHERE " & OBJ_DBFIELD_CHEQUEBOOK_IDACCOUNT & " = " & oAccountSelected.iIdAccount & vbLf &
                                     "AND " & OBJ_DBFIELD_ID & " = " & CInt(NBUD_CARNET_CHEQUE.SelectedValue) & vbLf
                        ' The chequebook row is loaded into a temporary table of oDataSetMain,
                        ' read, and then removed at the end of this block, so the dataset does not
                        ' keep it between calls.
                        LoadTableBddInTableDts(TABLE_CHEQUEBOOK, strSQL, oConnection, oDataSetMain)
                        ' If the query does not return exactly one row, both bounds stay 0. With a
                        ' book selected, the range test then admits only the number 0, so the
                        ' Select Case ends in Case 0 and the string "0" is returned.
                        If oDataSetMain.Tables(TABLE_CHEQUEBOOK).Rows.Count = 1 Then
                            lMinimumCheque = CInt(oDataSetMain.Tables(TABLE_CHEQUEBOOK).Rows(0)(OBJ_DBFIELD_MINIMUM))
                            lMaximumCheque = CInt(oDataSetMain.Tables(TABLE_CHEQUEBOOK).Rows(0)(OBJ_DBFIELD_MAXIMUM))
                        End If
                        oDataSetMain.Tables.Remove(TABLE_CHEQUEBOOK)
                    End If

                    ' These are the system rows of type TypeCheck whose integer value is this
                    ' account's id; each one's key holds a recorded cheque number.
                    Dim lstResult = oDataSetMain _
                                    .Tables(TABLE_SYSTEM) _
                                    .Select(OBJ_DBFIELD_SYSTEM_VALUE_INT & " = " & oAccountSelected.iIdAccount & " AND " & OBJ_DBFIELD_TYPE & " = " & ConstType.TypeCheck, OBJ_DBFIELD_KEY & " ASC")

                    For Each oRowResult In lstResult
                        ' Removes whatever matches RGX_DIGITS from the key, and the loop uses the
                        ' rest as the number. A key that does not then parse as a Long is skipped.
                        Dim strNumberCheck = Regex.Replace(oRowResult.Item(OBJ_DBFIELD_KEY).ToString, RGX_DIGITS, String.Empty)
                        If IsLongEx(strNumberCheck) Then
                            ' With no book selected, every numeric key counts. Otherwise only
                            ' numbers from lMinimumCheque to lMaximumCheque inclusive count, so
                            ' cheques from other books of the same account are ignored.
                            If CInt(NBUD_CARNET_CHEQUE.SelectedValue) <= 0 OrElse
                                (CInt(NBUD_CARNET_CHEQUE.SelectedValue) > 0 AndAlso CLng(strNumberCheck) >= lMinimumCheque AndAlso CLng(strNumberCheck) <= lMaximumCheque) Then
                                ' Keeps the largest number seen, so the result does not depend on
                                ' the ascending sort order.
                                If CLng(strNumberCheck) > lLastNumberCheckAsLong Then
                                    lLastNumberCheckAsLong = CLng(strNumberCheck)
                                End If
                            End If
                        End If
                    Next
                    ' Case 0 is tested before Case lMaximumCheque, so with no book selected
                    ' (maximum 0) and nothing recorded, the result is an empty string. Example
                    ' with no book selected: the highest recorded number is 57, so Case Else gives
                    ' 58, passed through the mask.
                    Select Case lLastNumberCheckAsLong
	Case 0
        If CInt(NBUD_CARNET_CHEQUE.SelectedValue) > 0 Then
        	' Nothing is recorded in the selected book yet, so its first number is returned; this
        	' value is not passed through stChequeMask.
        	Return lMinimumCheque.ToString
        Else
        	Return String.Empty
        End If
	Case lMaximumCheque
        If lMaximumCheque > 0 Then
            oMsg.ShowDialog(oRM.GetString(MSG_CHEQUEBOOK_ISEXHAUSTED), oRM.GetString(CST_CM_MSG_CONFIRMATION), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Return String.Empty
	Case Else
        lLastNumberCheckAsLong += 1
        Return FormatCheque_BddToMask(lLastNumberCheckAsLong.ToString, oAccountSelected.stChequeMask)
                    End Select
                Else
                    Return String.Empty
                End If
            Else
                'Si Numero Cheque renseigne, on le renvoie 
                Return TB_NumeroCheque.Text.Trim
            End If
        Catch ex As Exception
            ' Any failure, such as a non-numeric chequebook value, is shown to the user and no
            ' number is suggested.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CST_RM_MSG_ERROR_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.None)
            Return String.Empty
        End Try
    End Function
#End Region
	''' <summary>
	''' Enter moves focus to the next field, in the same way as the other number boxes.
	''' </summary>
	Private Sub KeyPress_NumeroVirement(sender As Object, e As KeyPressEventArgs)
        'Gestion Spe pour virement
        Call TB_KeyEnterToTab(e)		
    End Sub
    ''' <summary>
    ''' The slip-number label and box are shown only while a cheque number is wanted. Their checked
    ''' state follows the check box, so the slip number is enabled exactly when it is visible.
    ''' </summary>
    Private Sub CBX_NumeroCheque_CheckedChanged(sender As Object, e As EventArgs)
        Try
            If CBX_NumeroCheque.Checked = True Then
                LBL_NumeroBordereau.Visible = True
                NBUD_Bordereau.Visible = True
                NBUD_Bordereau.Checked = True
            Else
                LBL_NumeroBordereau.Visible = False
                NBUD_Bordereau.Visible = False
                'Si Pas de numero de cheque, bordereau ferme
                NBUD_Bordereau.Checked = False
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CST_RM_MSG_ERROR_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Enter in the cheque number box moves focus on, the same as in the transfer and slip boxes.
    ''' </summary>
    Private Sub TB_NumeroCheque_KeyPress(sender As Object, e As KeyPressEventArgs)
        Call TB_KeyEnterToTab(e)
    End Sub
    Private Sub KeyPress_NumeroBordereau(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Call TB_KeyEnterToTab(e)
    End Sub
    Private Sub ValueChanged_CARNET_CHEQUE(sender As Object, e As EventArgs)
        ' Reformats the amount with oAccountSelected's maximum and displayed decimal counts when the chequebook
        ' changes.
        Call NUD_Format_Transaction(NBUD_Montant, oAccountSelected.iNbDecimalMax, oAccountSelected.iNbDecimalDisplay, bGlobalInProgress)
    End Sub
    ''' <summary>
    ''' The amount box gets its decimal separator key handling from the shared
    ''' NUD_KeyDecimalSeparator.
    ''' </summary>
    Private Sub KeyPress_NBUD_Montant(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Call NUD_KeyDecimalSeparator(sender, e)
    End Sub
    Private Sub KeyDown_NBUD_Montant(ByVal sender As Object, ByVal e As KeyEventArgs)
        Call NUD_KeyEnterToTab(e)
    End Sub
    ''' <summary>
    ''' Uses the form's eFormType field, not the local of the same name declared in
    ''' Click_ModifyAddress.
    ''' </summary>
    Private Sub Enter_NBUD_Montant(ByVal sender As Object, ByVal e As System.EventArgs)
        Call NUD_Select(NBUD_Montant, eFormType)
    End Sub
    Private Sub Leave_Kind(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not bGlobalInProgress Then
                ' Reloads oThirdPartyAddress from the payee selected now, before looking up that payee's last
                ' category.
                Call CB_TIERS_SelectionChanged()
                Dim iIdLastThird As Integer = 0
				
				Dim iIdCat As Integer, iIdSubCat As Integer
                Dim iIdLastCat As Integer = 0
                iIdCat = 0 : iIdSubCat = 0
				
                Dim LastKind As TCType
                ' The ids and LastKind start at zero and are read after the call as the payee's
                ' last third party, category, kind and category/sub-category pair for this account
                ' and debit/credit direction.
                Call Get_LastCategoryForThirdParty(oAccountSelected.iIdAccount, CHCK_CREDIT.Checked, CB_TIERS.SelectedValue, iIdLastThird, iIdLastCat, LastKind, iIdCat, iIdSubCat)
                ' The last kind is applied only when no kind is chosen yet. The flag is set around
                ' the assignment so that handlers testing it ignore the change, and
                ' Changed_KindReturn is then called once, explicitly, with the recalled category
                ' ids.
                If CInt(CB_KIND.SelectedValue) = 0 Then
                    bGlobalInProgress = True
                    Me.CB_KIND.SelectedValue = LastKind
                    bGlobalInProgress = False
                    Call Changed_KindReturn(CHCK_CREDIT.Checked, True, False, False, iIdCat, iIdSubCat)
                End If

                ' A remembered category is offered only when both a previous third party and a
                ' previous category exist and payee text is present. Otherwise the first node of
                ' the main category tree is selected and focused.
                If iIdLastThird > 0 AndAlso iIdLastCat > 0 Then
                    If Me.CB_TIERS.Text <> String.Empty Then
                        Dim oTreeView As TreeView
                        ' The node is looked up in the category plugin's own tree, and
                        ' EnterCategoryMgt then maps it onto TVW_MainTVWClassification by its
                        ' Category tag.
                        oTreeView = Get_Plugin(STFORMCATEGORIE, True).ReturnControlOfItems

                        Dim tnLastCategory = Get_CatNodeFromID(oTreeView, True, iIdLastThird, iIdLastCat)
                        Call EnterCategoryMgt(tnLastCategory, iIdLastCat)
                    End If
                Else
                    TVW_MainTVWClassification.SelectedNode = TVW_MainTVWClassification.Nodes(0)
                    TVW_MainTVWClassification.Select()
                End If
            End If
        Catch ex As Exception
            ' Clears the flag in case the failure happened while it was set around the kind
            ' assignment.
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CST_RM_MSG_ERROR_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub KeyDown_Category(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            ' Only Enter and Tab are handled. Focus goes to the category tree unless the amount
            ' box already has it.
            If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Tab Then
                If Not TB_MONTANT.Focused Then
                    TVW_MainTVWClassification.Select()
                End If
                ' With no payee typed, the lookup runs with payee id 0, which gives the account's
                ' last category regardless of payee. With a payee typed, focus moves to the
                ' comment instead and the payee text is left unselected.
                If CB_TIERS.Text = String.Empty Then
                    Dim iIdLastThird As Integer = 0
                    Dim iIdCat As Integer, iIdSubCat As Integer
                    Dim iIdLastCat As Integer = 0
                    iIdCat = 0 : iIdSubCat = 0
                    Dim LastKind As TCType
                    Call Get_LastCategoryForThirdParty(oAccountSelected.iIdAccount, CHCK_CREDIT.Checked, 0, iIdLastThird, iIdLastCat, LastKind, iIdCat, iIdSubCat)
                    If CInt(CB_KIND.SelectedValue) = 0 Then
                        bGlobalInProgress = True
                        Me.CB_KIND.SelectedValue = LastKind
                        bGlobalInProgress = False
                        Call Changed_KindReturn(CHCK_CREDIT.Checked, True, False, False, iIdCat, iIdSubCat)
                    End If
                    If iIdLastThird > 0 AndAlso iIdLastCat > 0 Then
                        Dim oTreeView As TreeView
                        oTreeView = Get_Plugin(STFORMCATEGORIE, True).ReturnControlOfItems()
                        Dim tnLastCategory = Get_CatNodeFromID(oTreeView, True, iIdLastThird, iIdLastCat)
                        Call EnterCategoryMgt(tnLastCategory, iIdLastCat)
                    End If
                Else
					KeyEnter_Comment()
                    Me.CB_TIERS.SelectionStart = 0
                    Me.CB_TIERS.SelectionLength = 0
                End If
            End If
        Catch ex As Exception
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CST_RM_MSG_ERROR_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Any key typed in the category field closes the payee drop-down list, so it does not stay
    ''' open over the field.
    ''' </summary>
    Private Sub KeyPress_Category(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If Me.CB_TIERS.DroppedDown Then
            Me.CB_TIERS.DroppedDown = False
        End If
    End Sub
    ''' <summary>
    ''' Expects tnLastCategory to have a parent node and a Category object in its Tag, because both
    ''' are read below.
    ''' </summary>
    Private Sub EnterCategoryMgt(ByVal tnLastCategory As TreeNode, ByVal iIdCat As Integer)
        Try
            'Charge en Categorie
            '---------------------------
            Dim bLoadCat As Boolean = False

            ' The user is asked first when third-party category rows are loaded or when the
            ' transaction already has a different category. The default answer is No, so pressing
            ' Enter keeps the current category; otherwise the category is loaded without asking.
            If oDataSetMain.Tables(TABLE_THIRDPARTY_CATEGORY).Rows.Count > 0 OrElse (oTransaction.iIdCategory > 0 AndAlso oTransaction.iIdCategory <> iIdCat) Then
                If oMsg.ShowDialog(String.Format(oRM.GetString(MSG_LOADCAT_VALID), (Me.TB_TIERS.Text.ToUpper), (tnLastCategory.Parent.Text.ToUpper & SPACE_PARENT & tnLastCategory.Text.ToUpper)), oRM.GetString(CST_CM_MSG_CONFIRMATION), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    Application.DoEvents()
                    bLoadCat = True
                End If
            Else
                bLoadCat = True
            End If

            If bLoadCat Then
				Dim oCategory As Category
                oCategory = CType(tnLastCategory.Tag, Category)

                ' When the category's kind differs from the one held in RB_DEPENSE.Tag,
                ' ReturnToGetCategory is called before the node is selected.
                If oCategory.Kind <> CType(RB_DEPENSE.Tag, Boolean) Then
                    Call ReturnToGetCategory(Me, Nothing)
                End If

                ' The main tree is keyed by kind, then category, then sub-category, each as a
                ' string. A missing sub-category leaves SelectedNode Nothing and nothing is
                ' entered; a missing higher level makes the chained lookup throw, and the catch
                ' shows the error.
                TVW_MainTVWClassification.SelectedNode = TVW_MainTVWClassification.Nodes(oCategory.Kind.ToString).Nodes(oCategory.iCategory.ToString).Nodes(oCategory.iSubCategory.ToString)
                If TVW_MainTVWClassification.SelectedNode IsNot Nothing Then
					EnterCategory(tnLastCategory)
                    Call TVW_MainTVWClassification.SelectedNode.Parent.Expand()
                    Call TVW_MainTVWClassification.SelectedNode.EnsureVisible()
                End If
            End If

            ' Focus moves to the amount whether or not the category was loaded.
            Call TB_MONTANT.Select()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CST_RM_MSG_ERROR_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    #Region "Address"
    ''' <summary>
    ''' The address plugin form receives the button's tag and the pending change list. An id above 0
    ''' in the returned address is treated as a new address to insert.
    ''' </summary>
    Private Sub Click_CreateAddress(sender As Object, e As EventArgs)
        Try
            Dim oAddress As Address
            Dim iCount As Integer
            Dim oAddressUpdate As AddressUpd

            'Appel Form Address
            '-------------------
            oAddress = Get_Plugin(NM_FORM_ADDRESS, True).OpenForm2(Nothing, Me.Handle, New Object() {Me.BTN_CREATE_ADDRESS.Tag.ToString, aAddressChanges})
            Application.DoEvents()
            If oAddress.iIdAddress > 0 Then 'Insert 
                oThirdPartyAddress = oAddress
                'Suppression possible d'AddressUpdate
                For iCount = 0 To aAddressChanges.Count - 1
                    ' The For bound is fixed when the loop starts, so after RemoveAt the iCount <
                    ' aAddressChanges.Count test stops indexing past the shorter list, and iCount -= 1 rechecks
                    ' the item that moved into the freed slot. Only one pending CollectInsert is
                    ' left: the one added below.
                    If iCount < aAddressChanges.Count AndAlso CType(aAddressChanges.Item(iCount), AddressUpd).UpdateKind = UpdateType.CollectInsert Then
                        aAddressChanges.RemoveAt(iCount)
                        iCount -= 1
                    End If
                Next
                ' AddressUpd is a structure, since its fields are set after Nothing without New.
                ' Assigning Nothing resets every field, so only the address and kind set next are
                ' carried.
                oAddressUpdate = Nothing
                oAddressUpdate.strAddress = oThirdPartyAddress
                oAddressUpdate.UpdateKind = UpdateType.CollectInsert
                aAddressChanges.Add(oAddressUpdate)
            Else
                ' Otherwise oThirdPartyAddress takes the last pending CollectModify with its id, so the payee name
                ' below shows edits not yet saved.
                For iCount = 0 To aAddressChanges.Count - 1
                    If CType(aAddressChanges.Item(iCount), AddressUpd).UpdateKind = UpdateType.CollectModify AndAlso CType(aAddressChanges.Item(iCount), AddressUpd).strAddress.iIdAddress = oThirdPartyAddress.iIdAddress Then
                        oThirdPartyAddress = CType(aAddressChanges.Item(iCount), AddressUpd).strAddress
                    End If
                Next
            End If
            ' The payee text is updated only when a name is present. When oKind is a legal genre
            ' above 0, the genre label and one space come before the name.
            If oThirdPartyAddress.stNameDecrypted <> String.Empty Then
                If CType(oThirdPartyAddress.oKind, GenreLegal) > 0 Then
                    Me.CB_TIERS.Text = Get_Genre(CType(oThirdPartyAddress.oKind, GenreLegal)) & SpaceEx(1) & oThirdPartyAddress.stNameDecrypted
                Else
                    Me.CB_TIERS.Text = oThirdPartyAddress.stNameDecrypted
                End If
            End If
            ' Focus moves on to the category field after the address dialog closes.
            Call KeyEnter_Category()
        Catch ex As Exception
            ' Clears the shared flag in case a handler called from here failed while it was set.
            AccountBookVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CST_RM_MSG_ERROR_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub Click_ModifyAddress(sender As Object, e As EventArgs)
        Try
            Dim oAddressUpdate As AddressUpd
            Dim iCount As Integer
            ' This local shadows the form-level eFormType that Enter_NBUD_Montant reads; it
            ' chooses only between Insert and Modify for the address form below.
            Dim eFormType As FormType

            'Si pas de holder (Compte systeme) => Creation auto d'un holder
            If oThirdPartyAddress.iIdHolder = 0 Then
                oThirdPartyAddress.iIdHolder = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(System.IO.Path.Combine(My.Application.Info.DirectoryPath, FOLDER_PLUGINS_ADMIN), NM_DLL_ADMIN_ACCOUNT) _
                                                                        , CTRL_OPERATION_EXEC_FUNCTION_BY_REFLECTION_STATIC _
                                                                        , CST_FCT_HOLDER_CREATE_DEFAULT _
                                                                        , Nothing)
            End If

            ' The flag is set before the form opens, and the address the form returns decides it.
            ' When it comes back False, nothing is queued and the payee text is left as it was.
            oThirdPartyAddress.bNeedUpdateData = True
            ' An address with an id is already stored. Its edit replaces any pending CollectModify
            ' for the same id, so at most one modify per address is kept.
            If oThirdPartyAddress.iIdAddress > 0 Then 'Update
                oThirdPartyAddress = Get_Plugin(NM_FORM_ADDRESS, True).OpenForm1(FormType.Modify, Me.Handle, New Object() {oThirdPartyAddress, False})
                Application.DoEvents()
                If oThirdPartyAddress.bNeedUpdateData Then
                    For iCount = 0 To aAddressChanges.Count - 1
                        If iCount < aAddressChanges.Count AndAlso CType(aAddressChanges.Item(iCount), AddressUpd).UpdateKind = UpdateType.CollectModify AndAlso CType(aAddressChanges.Item(iCount), AddressUpd).strAddress.iIdAddress = oThirdPartyAddress.iIdAddress Then
                            aAddressChanges.RemoveAt(iCount)
                            iCount -= 1
                        End If
                    Next
                    oAddressUpdate = Nothing
                    oAddressUpdate.strAddress = oThirdPartyAddress
                    oAddressUpdate.UpdateKind = UpdateType.CollectModify
                    aAddressChanges.Add(oAddressUpdate)
                End If
            Else
                ' An address that is not stored yet opens in Modify mode if it already has a name,
                ' and in Insert mode otherwise. Either way it is queued as the single pending
                ' CollectInsert.
                If oThirdPartyAddress.stNameDecrypted <> String.Empty Then
                    eFormType = FormType.Modify
                Else
                    eFormType = FormType.Insert
                End If
                oThirdPartyAddress = Get_Plugin(NM_FORM_ADDRESS, True).OpenForm1(eFormType, Me.Handle, New Object() {oThirdPartyAddress, False})
                Application.DoEvents()
                If oThirdPartyAddress.bNeedUpdateData Then
                    For iCount = 0 To aAddressChanges.Count - 1
                        If iCount < aAddressChanges.Count AndAlso CType(aAddressChanges.Item(iCount), AddressUpd).UpdateKind = UpdateType.CollectInsert Then
                            aAddressChanges.RemoveAt(iCount)
                            iCount -= 1
                        End If
                    Next
                    oAddressUpdate = Nothing
                    oAddressUpdate.strAddress = oThirdPartyAddress
                    oAddressUpdate.UpdateKind = UpdateType.CollectInsert
                    aAddressChanges.Add(oAddressUpdate)
                End If
            End If
            If oThirdPartyAddress.bNeedUpdateData Then
                ' The flag is set around the text change so that handlers testing it ignore the
                ' programmatic update of the payee box.
                bGlobalInProgress = True
                If CType(oThirdPartyAddress.oKind, GenreLegal) > 0 Then
                    Me.CB_TIERS.Text = Get_Genre(CType(oThirdPartyAddress.oKind, GenreLegal)) & SpaceEx(1) & oThirdPartyAddress.stNameDecrypted
                Else
                    Me.CB_TIERS.Text = oThirdPartyAddress.stNameDecrypted
                End If
                bGlobalInProgress = False
                Call KeyEnter_Category()
                Call KeyEnter_Comment()
            End If
        Catch ex As Exception
            AccountBookVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CST_RM_MSG_ERROR_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub Click_DeleteAddress(sender As Object, e As EventArgs)
        Try
            Dim iCount As Integer
            ' No keeps the payee text and queues a delete entry; Yes clears the payee text and
            ' selection; Cancel changes nothing. Both No and Yes drop every pending entry except
            ' CollectModify entries, so earlier inserts and deletes are discarded.
            Select Case oMsg.ShowDialog(oRM.GetString(MSG_DELETE_ADDRESS), oRM.GetString(CST_CM_MSG_CONFIRMATION), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Case Is = DialogResult.No
                    For iCount = 0 To aAddressChanges.Count - 1
                        If iCount < aAddressChanges.Count AndAlso CType(aAddressChanges.Item(iCount), AddressUpd).UpdateKind <> UpdateType.CollectModify Then
                            aAddressChanges.RemoveAt(iCount)
                            iCount -= 1
                        End If
                    Next
                    oThirdPartyAddress = Nothing

					'Rupture du lien avec le numpiece (sauf si autre enreg avec une meme transaction)
                    Dim oEnc As New EncryptData(Get_StringId(0, Int32.MaxValue), Get_StringId(oAccountSelected.iIdAccount, Int32.MaxValue))

                    ' The CollectDelete entry carries the third-party id and the payee text,
                    ' encrypted by an EncryptData built from oAccountSelected.iIdAccount.
                    Dim oUpdAdd As AddressUpd = Nothing
                    oUpdAdd.iIDTP = oTransaction.iIdThirdParty 'Info pour MAJ du numpiece qd 3emeTP mis à nul
                    ' Uses the payee text as it still stands in CB_TIERS, because the No branch
                    ' does not clear it.
                    oUpdAdd.stTPCrypted = oEnc.EncryptData(Me.CB_TIERS.Text)
                    oUpdAdd.UpdateKind = UpdateType.CollectDelete 'Suppression
                    aAddressChanges.Add(oUpdAdd)
                    
					Call KeyEnter_Category()
                    Call KeyEnter_Comment()
                Case Is = DialogResult.Yes
                    For iCount = 0 To aAddressChanges.Count - 1
                        If iCount < aAddressChanges.Count AndAlso CType(aAddressChanges.Item(iCount), AddressUpd).UpdateKind <> UpdateType.CollectModify Then
                            aAddressChanges.RemoveAt(iCount)
                            iCount -= 1
                        End If
                    Next
                    oThirdPartyAddress = Nothing
                    ' The payee text is cleared first, then the selection is reset with the flag
                    ' set, so that handlers testing the flag ignore the index change.
                    Me.CB_TIERS.Text = String.Empty

                    AccountBookVariable.bGlobalInProgress = True
                    Me.CB_TIERS.SelectedIndex = -1
                    AccountBookVariable.bGlobalInProgress = False
                    Call KeyEnter_Category()
                    Call KeyEnter_Comment()
            End Select
        Catch ex As Exception
            AccountBookVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CST_RM_MSG_ERROR_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Called from Leave_Kind before the last-category lookup, so that oThirdPartyAddress matches
    ''' the payee shown. An empty selection converts to id 0.
    ''' </summary>
    Private Sub CB_TIERS_SelectionChanged()
        Try
            oThirdPartyAddress = Get_AddressFromTP(CInt(CB_TIERS.SelectedValue))
            Call KeyEnter_Category()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CST_RM_MSG_ERROR_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region
End Class
