Imports BddMod = GesFineBdd.BddMod

Partial Public Class F_TC
    Inherits Form

#Region " Declaration des variables "
    '-------------------------------------
    ' DECLARATION DES VARIABLES GENERALES
    '-------------------------------------
    '  variables generales de MAJ
    ''' <summary>
    ''' Passed to F_TCV.Open, and cleared together with the expense and transaction tables whenever
    ''' a single sub-category is chosen.
    ''' </summary>
    Private aSQLCategoryRepart As ArrayList
    ''' <summary>
    ''' Pending marker changes as MarkerUpd entries; Z_MarkerSetFromNode keeps at most one entry per
    ''' marker id.
    ''' </summary>
    Private aMarkerChanges As ArrayList
    ''' <summary>
    ''' Read here only through Contains on marker ids, to tell whether a marker is already attached
    ''' to the transaction. ArrayList.Contains compares boxed values with Equals, so the stored ids
    ''' must have the same type as iIdMarker.
    ''' </summary>
    Private aMarkerIdsLinked As ArrayList

    '  variables generales liées à la fiche

    '  variables generales du module
    Private oCategoryToolTip As ToolTip

    '  interface avec les modules

    '  etat de la coche des markers
    Private Shared _eInCheck As BddMod.CheckStatus
#End Region

#Region " Tab Cat "
    '-----------
    ' TAB CAT
    '-----------

    '  periméres 
    Private Sub Z_CategorySetFromNode(ByVal e As TreeNode)
        ' The node must have a parent, since the path text is built from e.Parent.Text; the caller
        ' only passes level-2 nodes.
        Try
            ' Recuperation du parent ou on ajoute
            Dim oCategtoadd As BddMod.Category = CType(e.Tag, BddMod.Category)
            ' Stores the node's iSubCategory, which makes the transaction single-category; the
            ' rest of this form treats 0 as split.
            oTransaction.iIdCategory = oCategtoadd.iSubCategory

            ' Raz de la grid et de la listbox
            BddMod.oDataSetMain.Tables(AccountBookLabel.TableExpense).Rows.Clear()
            BddMod.oDataSetMain.Tables(AccountBookLabel.TableTransaction).Rows.Clear()
            aSQLCategoryRepart.Clear()

            ' Chargement de la nouvelle categorie
            tb_CatFullPath.Text = e.Parent.Text & BddMod.SpaceEx(1) & ">" & BddMod.SpaceEx(1) & e.Text

            ' Suppression du tooltip
            oCategoryToolTip.SetToolTip(tb_CatFullPath, String.Empty)

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, LabelKey.Func_LoadValue_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    '  modifications du treeview
    Private Sub Z_CategoryReverse()
        ' tb_ByPass.Tag holds the credit flag, which other handlers read back. An unset Tag
        ' converts to False, so it counts as debit.
        Try
            ' mise a jour du flag 
            Dim bCredit As Boolean = BddMod.Get_BooleanReverse(CType(tb_ByPass.Tag, Boolean))

            ' Chargement du treeview 
            If bCredit = False Then
                tb_CatFullPath.ForeColor = GesFineBdd.GesFineColor.ColorTextDebit
            Else
                tb_CatFullPath.ForeColor = GesFineBdd.GesFineColor.ColorTextCredit
            End If
            tb_ByPass.Tag = bCredit
            BddMod.TVCategoryLoad(tv_Category, bCredit)

            ' Expand du premier niveau
            BddMod.Treeview_Expand1Level(tv_Category, 1)

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, LabelKey.Func_LoadValue_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    '  appel de la gestion a l'entree
    Private Sub CategoryManage_Click(ByVal e As Object, ByVal a As EventArgs)
        ' After F_TCV.Open, qw() runs and the tree is rebuilt from the flag in tb_ByPass.Tag
        ' rather than from rb_Credit.
        Try
            ' affichage du formulaire de selection
            Dim oForm As New F_TCV
            oForm.oHandleParent = Me.Handle

            oForm.Open(tv_Category, oTransaction.iIdTransaction, oAccountSelected.iIdAccount, oTransaction.iIdCategory, rb_Credit.Checked, oTransaction.dcAmount, aSQLCategoryRepart)

            ' positionnement des variables sur l'etat en cours
            qw()

            ' Chargement du treeview 
            BddMod.TVCategoryLoad(tv_Category, CType(tb_ByPass.Tag, Boolean))

            ' Expand du premier niveau
            BddMod.Treeview_Expand1Level(tv_Category, 1)

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, LabelKey.Func_LoadValue_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' A split transaction (iIdCategory 0 with expense rows) needs confirmation before switching
    ''' between debit and credit, with No as the default button; anything else switches at once.
    ''' qx() runs before the tree is reloaded.
    ''' </summary>
    Private Sub CategoryReverse_Click(ByVal e As Object, ByVal a As EventArgs)
        Try
            Dim would_delete As Boolean = False

            ' Validation  
            If oTransaction.iIdCategory = 0 AndAlso BddMod.oDataSetMain.Tables(AccountBookLabel.TableExpense).Rows.Count > 0 Then

                ' Envoi d'un message d'avertissement
                If BddMod.oMsg.ShowDialog(BddMod.oRM.GetString(AccountBookString.ModifyCategoryFromTransactionQuestion1), BddMod.oRM.GetString(AccountBookString.ModifyCategoryFromTransactionQuestion2), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    would_delete = True
                End If

            Else
                would_delete = True

            End If

            ' Supprime avec la gestion des familles 
            If would_delete = True Then

                ' Maj de l'ecran 
                qx()

                ' Chargement du treeview 
                Z_CategoryReverse()

            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, LabelKey.Func_LoadValue_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub tv_Category_AfterSelect(ByVal e As Object, ByVal a As TreeViewEventArgs)
        BddMod.TVCategoryAfterSelect(a)
    End Sub

    ''' <summary>
    ''' Only level-2 nodes are accepted; a first-level category or no selection does nothing. A
    ''' split transaction needs confirmation first, with No as the default.
    ''' </summary>
    Private Sub SubCategorySelect_Click(ByVal e As Object, ByVal a As EventArgs)
        Try
            Dim oCat As BddMod.Category
            If tv_Category.SelectedNode IsNot Nothing Then
                oCat = CType(tv_Category.SelectedNode.Tag, BddMod.Category)
                If oCat.iLevel = 2 Then
                    Dim would_delete As Boolean = False
                    If oTransaction.iIdCategory = 0 AndAlso BddMod.oDataSetMain.Tables(AccountBookLabel.TableExpense).Rows.Count > 0 Then

                        ' envoi d'un message d'avertissement 
                        If BddMod.oMsg.ShowDialog(BddMod.oRM.GetString(AccountBookString.ModifySubCategoryFromTransactionQuestion1) & Environment.NewLine & Environment.NewLine & BddMod.oRM.GetString(AccountBookString.ModifyCategoryFromTransactionQuestion3), BddMod.oRM.GetString(AccountBookString.ModifyCategoryFromTransactionQuestion2), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            would_delete = True
                        End If

                    Else
                        would_delete = True

                    End If

                    ' selection de la sous-categorie 
                    If would_delete = True Then
                        Z_CategorySetFromNode(tv_Category.SelectedNode)
                    End If

                End If 'SubCategory

            End If 'Nothing

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, LabelKey.Func_LoadValue_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub Mark_SelectOnKeyPress(ByVal e As Object, ByVal a As KeyPressEventArgs)
        Try
            tv_Mark.Select()
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, LabelKey.Func_LoadValue_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' WinForms does not move the selection on a right click, so the clicked node is selected here
    ''' for the context-menu commands that act on SelectedNode.
    ''' </summary>
    Private Sub tv_Category_NodeMouseClick(ByVal e As Object, ByVal a As TreeNodeMouseClickEventArgs)
        Try
            If a.Button = System.Windows.Forms.MouseButtons.Right Then
                tv_Category.SelectedNode = a.Node
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, LabelKey.Func_LoadValue_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Category_MouseFocus(ByVal e As Object, ByVal a As MouseEventArgs)
        Try
            If tab_Category.Focused Then
                tv_Category.Select()
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, LabelKey.Func_LoadValue_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Selects the first root node when nothing is selected, so commands have a node to act on; an
    ''' empty tree stays unselected.
    ''' </summary>
    Private Sub tv_Category_Enter(ByVal e As Object, ByVal a As EventArgs)
        Try
            tv_Category.Focus()
            If tv_Category.SelectedNode Is Nothing AndAlso tv_Category.Nodes.Count > 0 Then
                tv_Category.SelectedNode = tv_Category.Nodes.Item(0)
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, LabelKey.Func_LoadValue_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    '  gestion treeview 
    Private Sub Z_CategoryExpand()
        BddMod.Treeview_Expand1Level(tv_Category, 1)

    End Sub

    Private Sub Z_CategoryCollapse()
        BddMod.Treeview_Collapse1Level(tv_Category, 1)

    End Sub

    Private Sub CategoryAdd_Click(ByVal e As Object, ByVal a As EventArgs)
        BddMod.TVCategoryAdd(tv_Category)
    End Sub

    Private Sub CategorySubAdd_Click(ByVal e As Object, ByVal a As EventArgs)
        BddMod.TVCategorySubAdd(tv_Category)
    End Sub

    Private Sub CategoryModify_Click(ByVal e As Object, ByVal a As EventArgs)
        BddMod.TVCategoryModifyEnter(tv_Category, tb_CatFullPath, oTransaction.iIdCategory)
    End Sub

    Private Sub CategoryUp_Click(ByVal e As Object, ByVal a As EventArgs)
        BddMod.TVCategoryUp(tv_Category)
    End Sub

    Private Sub CategoryDown_Click(ByVal e As Object, ByVal a As EventArgs)
        BddMod.TVCategoryDown(tv_Category)
    End Sub

    Private Sub CategoryCollapse_Click(ByVal e As Object, ByVal a As EventArgs)
        Z_CategoryCollapse()
    End Sub

    Private Sub CategoryExpand_Click(ByVal e As Object, ByVal a As EventArgs)
        Z_CategoryExpand()
    End Sub

    Private Sub CategoryModifyMenu_Click(ByVal e As Object, ByVal a As EventArgs)
        BddMod.TVCategoryModifyEnter(tv_Category, tb_CatFullPath, oTransaction.iIdCategory)
    End Sub

    Private Sub CategoryCollapseMenu_Click(ByVal e As Object, ByVal a As EventArgs)
        Z_CategoryCollapse()
    End Sub

    Private Sub CategoryExpandMenu_Click(ByVal e As Object, ByVal a As EventArgs)
        Z_CategoryExpand()
    End Sub

    Private Sub CategoryFirstMenu_Click(ByVal e As Object, ByVal a As EventArgs)
        BddMod.TVCategoryFirst(tv_Category)
    End Sub

    Private Sub CategoryUpMenu_Click(ByVal e As Object, ByVal a As EventArgs)
        BddMod.TVCategoryUp(tv_Category)
    End Sub

    Private Sub CategoryDownMenu_Click(ByVal e As Object, ByVal a As EventArgs)
        BddMod.TVCategoryDown(tv_Category)
    End Sub

    Private Sub CategoryLastMenu_Click(ByVal e As Object, ByVal a As EventArgs)
        BddMod.TVCategoryLast(tv_Category)
    End Sub

    Private Sub CategoryManageMenu_Click(ByVal e As Object, ByVal a As EventArgs)
        Dim tv_Handle As IntPtr
        Dim oPlugin As PluginUIInterface.IPlugin = BddMod.Get_Plugin(AccountBookConst.CookieVersion, False)
        oPlugin.OpenForm3(Nothing, tv_Handle, Nothing)

        ' chargement du nouveau Category 
        BddMod.TVCategoryLoad(tv_Category, CType(tb_ByPass.Tag, Boolean))
        ' Expand du premier niveau
        BddMod.Treeview_Expand1Level(tv_Category, 1)
    End Sub

    '  gestion des sous-categories 
    Private Sub CategoryAddMenu_Click(ByVal e As Object, ByVal a As EventArgs)
        BddMod.TVCategoryAdd(tv_Category)
    End Sub

    Private Sub CategorySubAddMenu_Click(ByVal e As Object, ByVal a As EventArgs)
        BddMod.TVCategorySubAdd(tv_Category)
    End Sub

    Private Sub CategoryDeleteMenu_Click(ByVal e As Object, ByVal a As EventArgs)
        ' Z_CategoryCheckUpdate must follow, since the category in use or a split line may now
        ' read back with sub-category 0.
        BddMod.TVCategoryDelete(tv_Category, AccountBookVariable.bGlobalInProgress)

        ' supprimer des categories, des sous categories :
        'les transactions deviennent des operations ventilees
        'les annotations deviennent des annotations (rien a faire)
        Z_CategoryCheckUpdate()
    End Sub

    Private Sub CategoryMergeMenu_Click(ByVal e As Object, ByVal a As EventArgs)
        ' Same follow-up as for deletion.
        BddMod.TVCategoryMerge(tv_Category, AccountBookVariable.bGlobalInProgress)

        ' supprimer des categories, des sous categories :
        ' les transactions deviennent des operations ventilees
        ' les annotations deviennent des annotations (rien a faire)
        Z_CategoryCheckUpdate()
    End Sub

    Private Sub Z_CategoryCheckUpdate()
        ' qx() runs only when a category in use now reads back with iSubCategory 0. For a
        ' single-category transaction that is its own category; for a split one (iIdCategory 0) it
        ' is any expense row, and one such row is enough. A negative iIdCategory matches neither
        ' check.
        Try
            Dim would_update As Boolean = False

            ' Validation  
            If (oTransaction.iIdCategory > 0) Then
                If BddMod.Get_SubCategoryData(tv_Category, oTransaction.iIdCategory).iSubCategory = 0 Then
                    would_update = True
                End If
            End If

            If oTransaction.iIdCategory = 0 AndAlso BddMod.oDataSetMain.Tables(AccountBookLabel.TableExpense).Rows.Count > 0 Then
                Dim oRow As DataRow
                For Each oRow In BddMod.oDataSetMain.Tables(AccountBookLabel.TableExpense).Rows
                    If BddMod.Get_SubCategoryData(tv_Category, CType(oRow.Item(AccountBookLabel.ColumnIdCategory), Integer)).iSubCategory = 0 Then
                        would_update = True
                        Exit For
                    End If
                Next
            End If

            ' Maj de l'ecran
            If would_update Then
                qx()
            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, LabelKey.Func_LoadValue_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

        End Sub
#End Region

#Region " Tab Mark "
    '-----------
    ' TAB Marker
    '-----------

    '  periemeres 
    Private Sub Z_MarkerSetFromNode(ByVal e As TreeNode)
        ' Records the change for one marker node. Any pending entry for that marker is removed
        ' first. A Create is then queued only if the node is ticked and the id is not in aMarkerIdsLinked, and a
        ' Delete only if it is unticked and the id is in aMarkerIdsLinked. Ticking and unticking back to the
        ' original state therefore leaves nothing queued.
        Try
            BddMod.TVMarkerSortOnCheck(e)

            ' Recuperation du Markerement concerne
            Dim oMarkertoadd As BddMod.Marker = CType(e.Tag, BddMod.Marker)

            ' d'abord on supprime l'eventuel mouvement cree 
            Dim iMarkerUpd As Integer
            ' The end value aMarkerChanges.Count - 1 is evaluated once, so after a removal the guard below
            ' skips indexes past the new end, and stepping the index back rechecks the item that
            ' shifted into the freed slot. Example: with 3 entries and entry 0 removed, index 0 is
            ' checked again and index 2 is skipped.
            For iMarkerUpd = 0 To aMarkerChanges.Count - 1
                If iMarkerUpd < aMarkerChanges.Count Then
                    ' on supprime tout (transactions et operations ventilees)
                    Dim oMarkerUpd As BddMod.MarkerUpd = CType(aMarkerChanges.Item(iMarkerUpd), BddMod.MarkerUpd)
                    If oMarkerUpd.strMarker.iIdMarker = oMarkertoadd.iIdMarker Then
                        aMarkerChanges.RemoveAt(iMarkerUpd)
                        iMarkerUpd -= 1
                    End If
                End If
            Next iMarkerUpd

            Dim oData As New BddMod.MarkerUpd
            oData.strMarker = oMarkertoadd

            If e.Checked Then
                ' on ajoute le Markerement seulement s'il n'est pas deja rattache a la transaction 
                If Not aMarkerIdsLinked.Contains(oMarkertoadd.iIdMarker) Then
                    oData.iIdTransaction = oTransaction.iIdTransaction
                    oData.UpdateKind = BddMod.UpdateType.Create
                    aMarkerChanges.Add(oData)
                End If
            Else
                ' on supprime le Markerement seulement s'il est deja rattache a la transaction 
                If aMarkerIdsLinked.Contains(oMarkertoadd.iIdMarker) Then
                    oData.iIdTransaction = oTransaction.iIdTransaction
                    oData.UpdateKind = BddMod.UpdateType.Delete
                    aMarkerChanges.Add(oData)
                End If
            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, LabelKey.Func_LoadValue_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Nothing is recorded while bGlobalInProgress is set. A check caused by
    ''' MarkToggle_NodeMouseClick arrives with NodeEvent and does not call SelectStartTempoThread;
    ''' any other check sets CheckEvent and calls it.
    ''' </summary>
    Private Sub tv_Mark_AfterCheck(ByVal e As Object, ByVal a As TreeViewEventArgs)
        Try
            If Not AccountBookVariable.bGlobalInProgress Then

                Z_MarkerSetFromNode(a.Node)
                If eInCheck <> BddMod.CheckStatus.NodeEvent Then
                    eInCheck = BddMod.CheckStatus.CheckEvent
                    BddMod.SelectStartTempoThread(eInCheck)
                End If

            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, LabelKey.Func_LoadValue_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' The selected image is looked up by the marker colour's ARGB value as text; opaque red, for
    ''' example, gives "-65536". The selected node shows the marker's colour only if the image list
    ''' has that key.
    ''' </summary>
    Private Sub tv_Mark_AfterSelect(ByVal e As Object, ByVal a As TreeViewEventArgs)
        Try
            ' Recuperation du Markerement concerne
            Dim oMark As BddMod.Marker = CType(a.Node.Tag, BddMod.Marker)

            ' couleur de la selection = couleur de la case a cocher
            a.Node.SelectedImageKey = oMark.oColor.ToArgb().ToString

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, LabelKey.Func_LoadValue_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub


    ''' <summary>
    ''' Toggles only from the Normal state. NodeEvent is set before Checked changes so that the
    ''' AfterCheck raised by that change knows where it came from. The state goes back to Normal
    ''' afterwards whether or not a toggle happened.
    ''' </summary>
    Private Sub MarkToggle_NodeMouseClick(ByVal e As Object, ByVal a As TreeNodeMouseClickEventArgs)
        Try
            If eInCheck = BddMod.CheckStatus.Normal Then

                ' indicateur par defaut (evite les recursions)
                eInCheck = BddMod.CheckStatus.NodeEvent
                If a.Node.Checked Then
                    a.Node.Checked = False
                Else
                    a.Node.Checked = True
                End If

            End If

            eInCheck = BddMod.CheckStatus.Normal

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, LabelKey.Func_LoadValue_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Same as the category tree: a right click selects the node for the context menu.
    ''' </summary>
    Private Sub tv_Mark_NodeMouseClick(ByVal e As Object, ByVal a As TreeNodeMouseClickEventArgs)
        Try
            If a.Button = MouseButtons.Right Then
                tv_Mark.SelectedNode = a.Node
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, LabelKey.Func_LoadValue_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Mark_KeyPress(ByVal e As Object, ByVal a As KeyPressEventArgs)
        ' passer au suivant si touche enter 
        BddMod.TB_KeyEnterToTab(a)
    End Sub

    '  UPD
    Private Sub tv_Mark_Enter(ByVal e As Object, ByVal a As EventArgs)
        Try
            tv_Mark.Focus()
            If tv_Mark.SelectedNode Is Nothing AndAlso tv_Mark.Nodes.Count > 0 Then
                tv_Mark.SelectedNode = tv_Mark.Nodes.Item(0)
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, LabelKey.Func_LoadValue_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Backed by the Shared field _eInCheck, so this state is common to every F_TC instance rather than
    ''' kept per form.
    ''' </summary>
    Public Shared Property eInCheck() As BddMod.CheckStatus
        Get
            Return _eInCheck
        End Get
        Set(ByVal value As BddMod.CheckStatus)
            _eInCheck = value
        End Set
    End Property

    Private Sub MarkAdd_Click(ByVal e As Object, ByVal a As EventArgs)
        BddMod.TVMarkerAdd(tv_Mark)
    End Sub

    Private Sub MarkModify_Click(ByVal e As Object, ByVal a As EventArgs)
        BddMod.TVMarkerModify(tv_Mark)
    End Sub

    Private Sub MarkModifyMenu_Click(ByVal e As Object, ByVal a As EventArgs)
        BddMod.TVMarkerModify(tv_Mark)
    End Sub

    Private Sub MarkAddMenu_Click(ByVal e As Object, ByVal a As EventArgs)
        BddMod.TVMarkerAdd(tv_Mark)
    End Sub

    ''' <summary>
    ''' The confirmation defaults to No. Z_DeleteMarkerUpd reads tv_Mark.SelectedNode, so it must
    ''' run before TVMarkerDelete, while the node being deleted is still selected.
    ''' </summary>
    Private Sub MarkDelete_Click(ByVal e As Object, ByVal a As EventArgs)
        Try
            ' Validation 
            If tv_Mark.SelectedNode IsNot Nothing AndAlso BddMod.oMsg.ShowDialog(String.Format(BddMod.oRM.GetString(AccountBookString.MarkDeleteQuestion1), tv_Mark.SelectedNode.Text.ToUpper), BddMod.oRM.GetString(AccountBookString.MainTitle), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                ' d'abord on supprime l'eventuel mouvement cree 
                Z_DeleteMarkerUpd()

                ' Suppression avec la gestion des familles 
                BddMod.TVMarkerDelete(tv_Mark, False)

                ' supprimer des markers, des sous markers :
                'les transactions deviennent des operations ventilees
                'les annotations deviennent des annotations (rien a faire)
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, LabelKey.Func_LoadValue_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub MarkMerge_Click(ByVal e As Object, ByVal a As EventArgs)
        Try
            ' Validation 
            If tv_Mark.SelectedNode IsNot Nothing AndAlso BddMod.oMsg.ShowDialog(String.Format(BddMod.oRM.GetString(AccountBookString.MarkDeleteQuestion2), tv_Mark.SelectedNode.Text.ToUpper) & Environment.NewLine & Environment.NewLine & BddMod.oRM.GetString(AccountBookString.MarkDeleteQuestion3), BddMod.oRM.GetString(AccountBookString.MainTitle), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                ' d'abord on supprime l'eventuel mouvement cree 
                Z_DeleteMarkerUpd()

                ' Same order as for deletion: pending entries for the selected marker are dropped
                ' before TVMarkerMerge.
                BddMod.TVMarkerMerge(tv_Mark, False)

                ' supprimer des markers, des sous markers :
                'les transactions deviennent des operations ventilees
                'les annotations deviennent des annotations (rien a faire)
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, LabelKey.Func_LoadValue_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Drops every pending entry for the selected marker; with no selection nothing changes. The
    ''' loop uses the same once-evaluated bound and index step-back as Z_MarkerSetFromNode.
    ''' </summary>
    Private Sub Z_DeleteMarkerUpd()
        Try
            If tv_Mark.SelectedNode IsNot Nothing Then

                Dim oMark As BddMod.Marker = CType(tv_Mark.SelectedNode.Tag, BddMod.Marker)
                Dim iMarkerUpd As Integer
                For iMarkerUpd = 0 To aMarkerChanges.Count - 1
                    If iMarkerUpd < aMarkerChanges.Count Then
                        ' on supprime tout (transactions et operations ventilees)
                        Dim oMarkerUpd As BddMod.MarkerUpd = CType(aMarkerChanges.Item(iMarkerUpd), BddMod.MarkerUpd)
                        If oMarkerUpd.strMarker.iIdMarker = oMark.iIdMarker Then
                            aMarkerChanges.RemoveAt(iMarkerUpd)
                            iMarkerUpd -= 1
                        End If
                    End If
                Next iMarkerUpd

            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, LabelKey.Func_LoadValue_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

End Class
