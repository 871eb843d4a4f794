Imports System.Windows.Forms
Imports GesFineClass.ComboItem
Imports GesFineBdd
Imports GesFineBdd.BddMod
Partial Public Class F_BR
    Inherits Form

    ''' <summary>
    ''' Création du treegridview et mise a jour des données
    ''' </summary>
    ''' <param name="BR_TreeView">Arborescence déclarée dans le formulaire budget réel.</param>
    ''' <param name="BR_dtBegin">Date à partir de laquelle on veut les données dans la grille.</param>
    ''' <param name="BR_dtBegin_End">Date à laquelle on veut arrêter de prendre des données.</param>
    Private Sub f_BR_BuildGridMain(ByVal BR_TreeView As TreeView, ByVal BR_bDisplayAllCategory As Boolean,
                                          ByVal BR_ListYear As Integer,
                                          ByVal BR_dtBegin As Date, ByVal BR_dtBegin_End As Date)
        Try
            ' Getion du type de Budget Initial / Réelle
            Dim BR_IdTypeBudget As Integer = CInt(cb_revision.SelectedItem)

            ' Création d'un boolean pour savoir si l'année est la dernière.
            Dim bDisplayLastYear As Boolean = True
            ' This stays empty unless a saved expand state is read, and empty selects the default
            ' expansion below.
            Dim stParametersExpanded As String = String.Empty
            Dim BR_TreeGridView As AdvancedDataGridView.TreeGridView

            ' Gestion des dates de filtre sur l'historique
            If Cbx_Generaliser.SelectedIndex > 0 Then
                ' Picking a period in the year list sets the budget type to 0, and that value is
                ' also the comparison-column count, so no comparison columns are computed. Amounts
                ' then come from each node's own year instead of counting back from BR_ListYear.
                BR_IdTypeBudget = 0
                bDisplayLastYear = False
            Else
                If BR_ListYear > 0 Then
                    ' A year above 0 covers 1 January to 31 December of that year.
                    BR_dtBegin = New Date(BR_ListYear, 1, 1)
                    BR_dtBegin_End = New Date(BR_ListYear, 12, 31)
                Else
                    ' With no year, the begin date is set later than the end date.
                    BR_dtBegin = Date.MaxValue.Date
                    BR_dtBegin_End = New Date(9999, 1, 1)
                End If

            End If

            '-------------------
            ' PANEL 
            '-------------------
            ' Si le pannel ne contient rien ou que les paramètres Grille sont modifiés, reconstruction du tgv
            If SplitContName.Panel2.Controls.Count = 0 OrElse BddMod.bRunUnderMono OrElse BRSetting.bNeedRebuildGrid Then
                ' Sauvegarde des états des nodes du TGV
                If SplitContName.Panel2.Controls.Count = 1 Then
                    ' The expand state is read only when stParametersSaved1 is set. It must be
                    ' read before the old grid is cleared below, because it comes from
                    ' Controls(0).
                    If BRSetting.stParametersSaved1 <> String.Empty Then
                        stParametersExpanded = BddMod.TreeGridView_GetNodeExpand(CType(SplitContName.Panel2.Controls(0), AdvancedDataGridView.TreeGridView))
                    End If
                End If
                ' Gestion du TGV BR
                BR_TreeGridView = BddMod.TGV_BuildTGVBR(BR_IdTypeBudget)
                BR_TreeGridView.ContextMenuStrip = CmS_Menu

                ''''' EVENEMENTS '''''
                ' Gestion des évèvements du TGV
                AddHandler BR_TreeGridView.ColumnWidthChanged, AddressOf Me.TGV_BR_ColumnResize
                AddHandler BR_TreeGridView.LostFocus, AddressOf BR_TreeGridView_LostFocus

                ' Gestion des clic dans la grille
                AddHandler BR_TreeGridView.CellContentClick, AddressOf Me.F_BR_DGV_CellMouseClick
                ' Evènement CellMouse Over
                AddHandler BR_TreeGridView.CellMouseEnter, AddressOf F_BR_DGV_CellMouseEnter
                AddHandler BR_TreeGridView.CellMouseLeave, AddressOf F_BR_DGV_CellMouseLeave

                ' Apply DisplayIndex
                f_BR_BuildCalendarBR(Me, BR_TreeGridView)
                BddMod.DGV_Apply_DisplayColumn(BR_TreeGridView.Columns, BddMod.GetXml_KeyString(BddMod.XmlDocReference, msgStr_NodeMainDisplayIndex, msgStr_GridSetting), BPVariable.bGlobalInProgress)

                ' Ajout de la grille dans le panel
                If SplitContName.Panel2.Controls.Count > 0 Then
                    ' Panel2 holds at most one grid, and the reuse branch reads it as Controls(0).
                    SplitContName.Panel2.Controls.Clear()
                End If
                ' Setting Parent adds the grid to Panel2.Controls.
                BR_TreeGridView.Parent = SplitContName.Panel2
            Else

                ' Récupération de la TGV et suppression des Nodes
                BR_TreeGridView = CType(SplitContName.Panel2.Controls(0), AdvancedDataGridView.TreeGridView)
                ' Sauvegarde des états des nodes du TGV
                If BRSetting.stParametersSaved1 <> String.Empty Then
                    stParametersExpanded = BddMod.TreeGridView_GetNodeExpand(BR_TreeGridView)
                End If

                ' The reused grid keeps its columns. Its old rows are dropped, and the first
                ' header follows the current grouping.
                BR_TreeGridView.Nodes.Clear()
                ' récupération de la première colonne qui permet de grouper les données
                BR_TreeGridView.Columns(0).HeaderText = Cbx_Axe1.SelectedItem.ToString
                f_BR_BuildCalendarBR(Me, BR_TreeGridView)
            End If

            ' Grouper les données dans le TGV par Catégorie et Sous Catégories
            If BR_bDisplayAllCategory Then

                ' Amounts go under the nodes at level ColumnIndex - 1, which is level 3.
                Dim ColumnIndex As Integer = 4
                Dim iLevel As Integer

                ' Création des catégories
                BddMod.TGV_BuildTreeCat(BR_TreeView, BR_TreeGridView.Nodes, CType(Cbx_Axe1.SelectedIndex, BudgetGroupingBy), True, BudgetType.Realise, BR_dtBegin, BR_dtBegin_End)

                ' Construction des montants
                f_BR_Build_Amount(BR_TreeGridView.Nodes, ColumnIndex, CType(Cbx_Axe1.SelectedIndex, BudgetGroupingBy), bDisplayLastYear, BR_ListYear, BR_IdTypeBudget,
                                        BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, msgStr_ParaNodeBR_MainListYearNumber, String.Empty))

                ' Boucle sur les colonnes
                For R_col As Integer = ColumnIndex To 1 Step -1
                    ' Levels are summed from 4 down to 1, and each pass reads the subtotals the
                    ' deeper pass has just written. Running them in another order would add up
                    ' cells that are still empty.
                    f_BR_Build_SubTotal_Tree(BR_TreeGridView, BR_TreeGridView.Nodes, CType(Cbx_Axe1.SelectedIndex, BudgetGroupingBy), R_col, BR_ListYear, BR_IdTypeBudget)
                Next

                '----------------------------------------------------------
                ' Configuration de l'état initial du TreeView
                '----------------------------------------------------------
                Select Case Cbx_Axe1.SelectedIndex
                    ' A SelectedIndex outside 0 to 2 leaves iLevel at 0.
                    Case 0 : iLevel = 2
                    Case 1 : iLevel = 3
                    Case 2 : iLevel = 3
                End Select

                ' Without a saved state, groupings 0 and 1 open to level 4, and grouping 2 keeps
                ' the state the builders left.
                If BRSetting.stParametersSaved1 = String.Empty OrElse stParametersExpanded = String.Empty Then
                    If Cbx_Axe1.SelectedIndex = 0 OrElse Cbx_Axe1.SelectedIndex = 1 Then
                        BddMod.TreeGridView_Expand1Level(BR_TreeGridView, 4)
                    End If
                Else
                    BddMod.TreeGridView_SetNodeExpand(BR_TreeGridView, stParametersExpanded)
                End If

                ' Construction des sous catégories sans montants
                If Not BRSetting.DisplayCatWithoutValue Then
                    ' This runs only when empty categories are hidden, and then passes False.
                    BddMod.TGV_BuildCatWithoutValue(BR_TreeGridView.Nodes, CType(Cbx_Axe1.SelectedIndex, BudgetGroupingBy), iLevel, 1, BRSetting.DisplayCatWithoutValue)
                End If

            End If 'If BR_bDisplayAllCategory Then

            ' This is cleared after every build, so a saved expand state is restored at most once.
            BRSetting.stParametersSaved1 = String.Empty

            ' Supprime les cellules selected ( cas ou une donnée est sélectionnée et que le tgv est détruit et reconstruit )
            If BR_TreeGridView.FirstDisplayedCell IsNot Nothing Then BR_TreeGridView.FirstDisplayedCell.Selected = False

        Catch ex As Exception
            ' Any error stops the build where it happened and is shown with its stack trace, so
            ' the grid may stay partly filled.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, msgStr_GridSetting, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Construction des montants dans le Treegrid.
    ''' </summary>
    ''' <param name="ColumnIndex">Niveau + 1 des nodes dont les sous nodes reçoivent les montants</param>
    ''' <param name="BudgetGroupByBY">Permet de savoir par types de catégorie doit être afficher dans la grille. 0 : Catégorie et sous catégories, 1 : Catégorie seulement, 2 : Sous catégorie seulement</param>
    ''' <param name="bDisplayLastYear">True calcule les années à partir de l'année affichée, False prend l'année du node</param>
    ''' <param name="BR_ListYear">Année affichée</param>
    ''' <param name="BR_IdTypeBudget">Nombre de colonnes de comparaison</param>
    ''' <param name="MainListYearNumber">Hauteur des lignes ajoutées</param>
    Private Sub f_BR_Build_Amount(ByVal node_parent As AdvancedDataGridView.TreeGridNodeCollection, _
                                   ByVal ColumnIndex As Integer, _
                         ByVal BudgetGroupByBY As BudgetGroupingBy, _
                         ByVal bDisplayLastYear As Boolean, _
                         ByVal BR_ListYear As Integer, _
                         ByVal BR_IdTypeBudget As Integer, _
                         ByVal MainListYearNumber As Integer)

        Try
            For Each node_child As AdvancedDataGridView.TreeGridNode In node_parent
                ' Récupération des infos de montants par node
                If node_child.Level = ColumnIndex - 1 Then
                    ' BR_IdTypeBudget is passed as the sub-category's column count, and
                    ' MainListYearNumber as the height of its third-party rows. With a budget type
                    ' of 0, only the current-period amount, share and count are filled.
                    f_BR_Build_Amount_SubCategory(node_child.Nodes, BudgetGroupByBY, bDisplayLastYear, BR_ListYear, BR_IdTypeBudget, MainListYearNumber)
                End If
                ' The recursion goes into every child. The third-party rows added above sit deeper
                ' than ColumnIndex - 1, so they are never filled again. An error in a child call
                ' is shown there, and the loop here carries on.
                f_BR_Build_Amount(node_child.Nodes, ColumnIndex, BudgetGroupByBY, bDisplayLastYear, BR_ListYear, BR_IdTypeBudget, MainListYearNumber)

            Next

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, msgStr_GridSetting, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Récupére les nodes où sont stocker les Tags de chaque node, calcule les montants et ajoute les lignes par tiers.
    ''' </summary>
    ''' <param name="BudgetGroupByBY">Défini si seulement la Catégorie est généré, la Catégorie et les sous catégories ou encore les sous catégories seules</param>
    ''' <param name="bDisplayLastYear">True calcule les années à partir de l'année affichée, False prend l'année du node</param>
    ''' <param name="BR_ListYear">Défini l'année qui sera affiché</param>
    ''' <param name="ColumnIndex">Défini combien de colonne doit être généré</param>
    ''' <param name="iTGV_TreeGridRowHeight">Hauteur des lignes de tiers ajoutées</param>
    Private Sub f_BR_Build_Amount_SubCategory(ByVal node_parent As AdvancedDataGridView.TreeGridNodeCollection, _
                                    ByVal BudgetGroupByBY As BudgetGroupingBy, _
                                    ByVal bDisplayLastYear As Boolean, _
                                    ByVal BR_ListYear As Integer, _
                                    ByVal ColumnIndex As Integer, _
                                    ByVal iTGV_TreeGridRowHeight As Integer)
        Try
            ' Indices run from 0 to ColumnIndex: 0 is the current period, and higher indices are
            ' the comparison columns.
            Dim BR_AR_ValueN_month(ColumnIndex) As Decimal
            ' Date du jour
            Dim dateToday As New Date(Date.Today.Year, Date.Today.Month, 1)
            For Each node_child As AdvancedDataGridView.TreeGridNode In node_parent

                Dim node_BudgetTag As BudgetTag = CType(node_child.Tag, BudgetTag)

                ' Variable Sub Cette année
                Dim BR_Count_TransactionNumber As Integer = 0

                Dim BR_Count_Leaf As Integer = 0

                ' Initialisation des montants à 0.
                ReDim BR_AR_ValueN_month(ColumnIndex)

                Dim iYear As Integer
                ' Each pass builds the same filter for Select and for Compute from
                ' FormatDate_DateToBdd and the sub-category id, and the two must stay identical.
                ' Compute only runs once Select has found rows, because a Sum over no rows is
                ' DBNull, which CDec cannot convert.
                For R_col As Integer = 0 To ColumnIndex

                    If bDisplayLastYear Then
                        ' Column r holds the year r years before the displayed one; for a
                        ' displayed year Y, column 2 reads Y - 2.
                        iYear = BR_ListYear - R_col
                    Else
                        ' Here every column reads the node's own year and month, so all of them
                        ' hold the same sum.
                        iYear = node_BudgetTag.dDateMin.Year
                    End If

                    ' Montant nmois
                    Dim BR_Ar_DR_ValueN_month() As DataRow = oDataSetMain.Tables(TableNameBRVal).Select("DateV_" & FormatDate_DateToBdd(New Date(iYear, node_BudgetTag.iMonth, 1)) & " AND Id_SUB_CATEGORY = " & node_BudgetTag.iIdSubCategory)

                    ' Ajout du montant du mois
                    If Not BR_Ar_DR_ValueN_month Is Nothing AndAlso BR_Ar_DR_ValueN_month.Length > 0 Then
                        'Pos N
                        BR_AR_ValueN_month(R_col) = CDec(oDataSetMain.Tables(TableNameBRVal).Compute("Sum(Value_le_deb_ca_lpr_r_pos)", "DateV_" & FormatDate_DateToBdd(New Date(iYear, node_BudgetTag.iMonth, 1)) & " AND Id_SUB_CATEGORY = " & node_BudgetTag.iIdSubCategory))

                        ' Boucle sur tous les enregistrements.
                        If R_col = 0 Then
                            ' Third-party rows and the transaction count come only from the
                            ' current-period rows.
                            For Each BR_DR_iYear As DataRow In BR_Ar_DR_ValueN_month
                                ' Incrémente les N° de transaction.
                                BR_Count_TransactionNumber += CInt(BR_DR_iYear.Item(msgstr_NumberTransaction))

                                ' Création de node 
                                Dim BudgetTag_Third_Party As String
                                ' Rows.Find needs a primary key on the third-party table, and
                                ' every id must exist in it. A missing id raises an error and ends
                                ' this call at the Catch.
                                If Not BR_DR_iYear.Item(msgstr_IdThird_Party) Is DBNull.Value Then
                                    BudgetTag_Third_Party = oDataSetMain.Tables(msgStr_NameTableThirdParty).Rows.Find(BR_DR_iYear.Item(msgstr_IdThird_Party)).Item(msgstr_Name).ToString
                                    node_BudgetTag.stListIdThirdParty = BR_DR_iYear.Item(msgstr_IdThird_Party).ToString
                                Else
                                    BudgetTag_Third_Party = oRM.GetString(msgStr_No3rd_Part)
                                    ' Rows without a third party get a placeholder name, and the
                                    ' id stored depends on whether the sub-category is an expense.
                                    If node_BudgetTag.oNature = Nature.SubExpense Then
                                        node_BudgetTag.stListIdThirdParty = BddMod.Jalsazo_App14
                                    Else
                                        node_BudgetTag.stListIdThirdParty = BddMod.Jalsazo_App13

                                    End If
                                End If

                                ' Création du Node
                                node_child.Nodes.Add(BddMod.TGV_AddNodeText(BudgetTag_Third_Party, 5))
                                ' Ajout du TAG Sub Category
                                DirectCast(node_child.Nodes(BR_Count_Leaf), DataGridViewBand).Tag = node_BudgetTag
                                ' BR_Count_Leaf is used as the index of the node just added. That
                                ' holds only while node_child had no children before this loop, so
                                ' a rebuild depends on the grid being new or its Nodes cleared.
                                node_child.Nodes(BR_Count_Leaf).DefaultCellStyle.BackColor = GesFineColor.ColorBackAlterRow
                                node_child.Nodes(BR_Count_Leaf).Height = iTGV_TreeGridRowHeight
                                node_child.Nodes(BR_Count_Leaf).Resizable = DataGridViewTriState.False

                                ' Affichage du Montant N
                                If CDec(BR_DR_iYear.Item(msgstr_value)) <> 0 AndAlso BR_AR_ValueN_month(0) <> 0 Then

                                    ' Montant N
                                    node_child.Nodes(BR_Count_Leaf).Cells(1).Value = FormatNumber_Transaction(CDec(BR_DR_iYear.Item(msgstr_value)), BRSetting.A_NbDecimalMax, BRSetting.A_NbDecimalDisplay, True, False)
                                    ' %
                                    node_child.Nodes(BR_Count_Leaf).Cells(2).Value = (CDec(BR_DR_iYear.Item(msgstr_value)) / BR_AR_ValueN_month(0)).ToString("P")
                                    ' Affichage du N° de transaction
                                    node_child.Nodes(BR_Count_Leaf).Cells(3).Value = CInt(BR_DR_iYear.Item(msgstr_NumberTransaction))
                                End If

                                ' Incrémente le compteur de node 
                                BR_Count_Leaf += 1
                            Next

                        End If

                    Else  ' Si Aucun enregistrement ne correspond à la date sélectionnée
                        BR_AR_ValueN_month(R_col) = 0

                    End If

                Next

                ' Affichage du montant 
                If BR_AR_ValueN_month(0) <> 0 Then

                    ' Affichage du Montant N
                    node_child.Cells(1).Value = FormatNumber_Transaction(BR_AR_ValueN_month(0), BRSetting.A_NbDecimalMax, BRSetting.A_NbDecimalDisplay, True, False)

                    ' Affichage du N° de transaction
                    node_child.Cells(3).Value = BR_Count_TransactionNumber

                End If

                ' Without comparison columns, only cells 1 to 3 are filled.
                If ColumnIndex > 0 Then

                    ' Ici il faut tester si nmois est >= date du jour
                    If BR_ListYear >= Date.Today.Year AndAlso BudgetGroupByBY = BudgetGroupingBy.Category Then
                        ' For Category grouping in the current or a later year, months after the
                        ' current month get no comparison, difference or change. Continue For
                        ' moves on to the next sub-category.
                        If New Date(BR_ListYear, node_BudgetTag.iMonth, 1) > New Date(BR_ListYear, dateToday.Month, 1) Then
                            Continue For
                        End If
                    End If

                    ' Affichage du coût réel de ressource
                    If BR_AR_ValueN_month(1) <> 0 Then
                        ' Comparison value N goes in cell 4 + 2N and its change in cell 3 + 2N: N
                        ' = 1 gives cells 6 and 5, N = 2 gives 8 and 7, N = 3 gives 10 and 9.
                        ' f_BR_Build_SubTotal reads the same cells, so both places must change
                        ' together.
                        node_child.Cells(6).Value = FormatNumber_Transaction(BR_AR_ValueN_month(1), BRSetting.A_NbDecimalMax, BRSetting.A_NbDecimalDisplay, True, False)
                    End If

                    Dim BR_MonthDate As New Date(BR_ListYear, node_BudgetTag.iMonth, 1)

                    ' The difference and its percentage are shown only up to the current month.
                    ' dateToday is the first of the month, so the whole current month counts.
                    If BR_MonthDate <= dateToday Then
                        ' Réel
                        If BR_AR_ValueN_month(0) <> 0 OrElse BR_AR_ValueN_month(1) <> 0 Then
                            ' The difference is actual minus comparison: 120 - 100 = 20 is
                            ' coloured as credit, and zero and negative values get their own
                            ' colours.
                            node_child.Cells(4).Value = FormatNumber_Transaction(BR_AR_ValueN_month(0) - BR_AR_ValueN_month(1), BRSetting.A_NbDecimalMax, BRSetting.A_NbDecimalDisplay, True, False)
                            Select Case BR_AR_ValueN_month(0) - BR_AR_ValueN_month(1)
                                Case Is > 0 : node_child.Cells(4).Style.ForeColor = GesFineColor.ColorTextCredit
                                Case 0 : node_child.Cells(4).Style.ForeColor = GesFineColor.ColorTextZero
                                Case Is < 0 : node_child.Cells(4).Style.ForeColor = GesFineColor.ColorTextDebit
                            End Select
                        End If

                        ' Ressource
                        If BR_AR_ValueN_month(1) <> 0 Then
                            ' Dividing by the absolute comparison keeps the sign of the
                            ' difference: 20 / 100 = 20 %, and -120 against -100 gives -20 / 100 =
                            ' -20 %.
                            node_child.Cells(5).Value = ((BR_AR_ValueN_month(0) - BR_AR_ValueN_month(1)) / Math.Abs(BR_AR_ValueN_month(1))).ToString("P")
                            ' The percentage takes the colour set on cell 4 just above.
                            node_child.Cells(5).Style.ForeColor = node_child.Cells(4).Style.ForeColor
                        End If
                    End If

                    ' Compare Tables
                    ' Remplissage des cellules de données
                    For N As Integer = 2 To ColumnIndex
                        ' Zero comparison values stay empty and get no change, which also avoids
                        ' dividing by zero.
                        If BR_AR_ValueN_month(N) <> 0 Then
                            node_child.Cells(5 + ((N - 1) * 2 + 1)).Value = FormatNumber_Transaction(BR_AR_ValueN_month(N), BRSetting.A_NbDecimalMax, BRSetting.A_NbDecimalDisplay, True, False)
                        End If
                        If BR_AR_ValueN_month(N) <> 0 Then
                            ' This is the change from the older column N to the next newer column
                            ' N - 1: 110 against 100 gives 10 / 100 = 10 %.
                            node_child.Cells(4 + ((N - 1) * 2 + 1)).Value = ((BR_AR_ValueN_month(N - 1) - BR_AR_ValueN_month(N)) / Math.Abs(BR_AR_ValueN_month(N))).ToString("P")

                            ' Remplissage des cellules de couleurs
                            Select Case BR_AR_ValueN_month(N - 1) - BR_AR_ValueN_month(N)
                                Case Is > 0 : node_child.Cells(4 + ((N - 1) * 2 + 1)).Style.ForeColor = GesFineColor.ColorTextCredit
                                Case 0 : node_child.Cells(4 + ((N - 1) * 2 + 1)).Style.ForeColor = GesFineColor.ColorTextZero
                                Case Is < 0 : node_child.Cells(4 + ((N - 1) * 2 + 1)).Style.ForeColor = GesFineColor.ColorTextDebit
                            End Select
                        End If

                    Next

                End If

            Next

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, msgStr_GridSetting, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Affecte une valeur aux sous totaux dans les catégories. Et Affecte la valeur du total de la sous catégorie à la catégorie du dessus 
    ''' </summary>
    ''' <param name="BudgetGroupByBY">0 = Categorie et Sous Categ, 1 = Categorie Seulement, 2 = Sous Categorie</param>
    ''' <param name="NodeLevel">Niveau du noeud à traiter</param>
    ''' <param name="MainListYearNumber">Année affichée</param>
    ''' <param name="ColumnIndex">Nombre de colonnes à traiter</param>
    Private Sub f_BR_Build_SubTotal(ByVal NodesCollection As AdvancedDataGridView.TreeGridNodeCollection, _
                                        ByVal BudgetGroupByBY As BudgetGroupingBy, _
                                        ByVal NodeLevel As Integer, _
                                        ByVal MainListYearNumber As Integer, _
                                        ByVal ColumnIndex As Integer)

        ' Total des coûts de ressource
        Dim BR_Total_Year_N As Decimal = 0

        Try
            ' Initialisation des Variables
            Dim BR_AR_Total_ValueN_month(ColumnIndex) As Decimal
            Dim BR_Count_TransactionNumber As Integer = 0
            ' Date du jour
            Dim dateToday As New Date(Date.Today.Year, Date.Today.Month, 1)

            ' Boucle sur tous les noeuds de la collection en paramètre de la méthode
            For Each node As AdvancedDataGridView.TreeGridNode In NodesCollection

                ' Teste si c'est la ligne de regroupement
                If node.Index > 1 OrElse NodeLevel <> 1 Then

                    ' At NodeLevel 1, the nodes at index 0 and 1 never reach here. Index 0
                    ' receives the totals, so its earlier value never feeds back into the sum.
                    With node

                        ' Additione le montant dans le premier total de la première colonne de la grille.
                        If .Cells(1).Value IsNot Nothing Then

                            ' CDec reads back the value FormatNumber_Transaction wrote, so that
                            ' format must convert back to a Decimal.
                            BR_AR_Total_ValueN_month(0) += CDec(.Cells(1).Value)
                            ' An empty count cell converts to 0.
                            BR_Count_TransactionNumber += CInt(.Cells(3).Value)

                        End If

                        ' Mettre dans le tableau les valeurs pour le réel des mois         
                        For col As Integer = 1 To ColumnIndex
                            If .Cells(5 + ((col - 1) * 2 + 1)).Value IsNot Nothing Then

                                BR_AR_Total_ValueN_month(col) += CDec(.Cells(5 + ((col - 1) * 2 + 1)).Value)

                            End If
                        Next

                        ' Additione coût ressource
                        If ColumnIndex > 0 AndAlso
                            MainListYearNumber >= Date.Today.Year Then

                            ' Under Category grouping at NodeLevel 4, the comparison amounts in
                            ' cell 6 are summed, for months up to the current one only. In every
                            ' other case the differences in cell 4 are summed, and the total row
                            ' turns them back into a comparison amount.
                            If BudgetGroupByBY = BudgetGroupingBy.Category AndAlso NodeLevel = 4 Then
                                ' Affichage du coût réel de ressource
                                Dim node_BudgetTag As BudgetTag = CType(node.Tag, BudgetTag)
                                Dim BR_MonthDate As New Date(MainListYearNumber, node_BudgetTag.iMonth, 1)

                                If BR_MonthDate <= dateToday Then
                                    ' CDec of an empty cell is 0, so months without a comparison
                                    ' amount add nothing.
                                    BR_Total_Year_N += CDec(.Cells(6).Value)
                                End If
                            Else
                                BR_Total_Year_N += CDec(.Cells(4).Value)
                            End If
                        End If

                    End With

                End If

            Next

            '--------------------------------
            ' Remplissage du montant de base et des Pourcentages
            '--------------------------------
            For Each node As AdvancedDataGridView.TreeGridNode In NodesCollection

                Dim BR_BudgetTag_Node As BudgetTag
                Dim BR_Node_Total As AdvancedDataGridView.TreeGridNode

                ' Teste si c'est la ligne de regroupement plusieurs Sous Catégories
                If node.Index = 0 Then

                    ' Défini le node du total
                    If NodeLevel = 1 Then
                        ' At NodeLevel 1 the totals go into the first node of the collection
                        ' itself; deeper down they go into the parent. Only index 0 gets here, so
                        ' this happens once per collection.
                        BR_Node_Total = node
                    Else
                        BR_Node_Total = node.Parent
                    End If
                    BR_BudgetTag_Node = CType(BR_Node_Total.Tag, BudgetTag)

                    ' Remplissage des cellules
                    For col As Integer = 1 To ColumnIndex

                        ' Masquage du montant si valeur à 0
                        If BR_AR_Total_ValueN_month(col) <> 0 Then
                            BR_Node_Total.Cells(5 + ((col - 1) * 2 + 1)).Value = FormatNumber_Transaction(BR_AR_Total_ValueN_month(col), BRSetting.A_NbDecimalMax, BRSetting.A_NbDecimalDisplay, True, False)
                        End If
                        ' The change needs a newer column to compare with, so it starts at col 2.
                        If BR_AR_Total_ValueN_month(col) <> 0 AndAlso col > 1 Then
                            BR_Node_Total.Cells(4 + ((col - 1) * 2 + 1)).Value = ((BR_AR_Total_ValueN_month(col - 1) - BR_AR_Total_ValueN_month(col)) / Math.Abs(BR_AR_Total_ValueN_month(col))).ToString("P")
                            Select Case BR_AR_Total_ValueN_month(col - 1) - BR_AR_Total_ValueN_month(col)
                                Case Is > 0 : BR_Node_Total.Cells(4 + ((col - 1) * 2 + 1)).Style.ForeColor = GesFineColor.ColorTextCredit
                                Case 0 : BR_Node_Total.Cells(4 + ((col - 1) * 2 + 1)).Style.ForeColor = GesFineColor.ColorTextZero
                                Case Is < 0 : BR_Node_Total.Cells(4 + ((col - 1) * 2 + 1)).Style.ForeColor = GesFineColor.ColorTextDebit
                            End Select
                        End If
                    Next

                    ' Additione coût ressource
                    If ColumnIndex > 0 AndAlso
                        MainListYearNumber >= Date.Today.Year Then

                        If BudgetGroupByBY = BudgetGroupingBy.Category Then
                            If NodeLevel = 4 Then
                                ' Here BR_Total_Year_N already holds summed comparison amounts.
                                f_BR_Display_SubTotal(BR_Node_Total, BR_AR_Total_ValueN_month(0), BR_Total_Year_N, BR_Count_TransactionNumber, ColumnIndex)
                            Else
                                ' Summed actuals minus summed differences gives back the summed
                                ' comparison amount. Actuals of 300 with differences totalling 50
                                ' give 250, and the displayed difference is 50 again.
                                f_BR_Display_SubTotal(BR_Node_Total, BR_AR_Total_ValueN_month(0), BR_AR_Total_ValueN_month(0) - BR_Total_Year_N, BR_Count_TransactionNumber, ColumnIndex)
                            End If
                        ElseIf BR_BudgetTag_Node.iMonth > 0 Then
                            ' For other groupings with a month, totals are shown only up to the
                            ' current month and compared with column 1.
                            Dim BR_MonthDate As New Date(MainListYearNumber, BR_BudgetTag_Node.iMonth, 1)

                            If BR_MonthDate <= dateToday Then
                                f_BR_Display_SubTotal(BR_Node_Total, BR_AR_Total_ValueN_month(0), BR_AR_Total_ValueN_month(1), BR_Count_TransactionNumber, ColumnIndex)
                            End If
                        Else
                            f_BR_Display_SubTotal(BR_Node_Total, BR_AR_Total_ValueN_month(0), BR_AR_Total_ValueN_month(0) - BR_Total_Year_N, BR_Count_TransactionNumber, ColumnIndex)
                        End If
                    Else
                        ' Bilan N
                        If ColumnIndex > 0 Then
                            ' Past years compare the total with the column-1 total.
                            f_BR_Display_SubTotal(BR_Node_Total, BR_AR_Total_ValueN_month(0), BR_AR_Total_ValueN_month(1), BR_Count_TransactionNumber, ColumnIndex)
                        Else
                            ' Without comparison columns the comparison is 0, so only the amount
                            ' and count are set.
                            f_BR_Display_SubTotal(BR_Node_Total, BR_AR_Total_ValueN_month(0), CDec(0), BR_Count_TransactionNumber, ColumnIndex)
                        End If

                    End If

                End If

                ' Remplissage des Pourcentages
                If node.Index > 1 OrElse NodeLevel <> 1 Then
                    ' Shares skip level-1 nodes except under SubCategory grouping, and skip
                    ' level-2 nodes under SubCategory grouping.
                    If node.Level <> 1 OrElse BudgetGroupByBY = BudgetGroupingBy.SubCategory Then
                        If node.Level <> 2 OrElse BudgetGroupByBY <> BudgetGroupingBy.SubCategory Then
                            If Not node.Cells(1).Value Is Nothing Then
                                If BR_AR_Total_ValueN_month(0) <> 0 Then
                                    BR_BudgetTag_Node = CType(node.Tag, BudgetTag)
                                    ' Month nodes after the current month get no share.
                                    If BR_BudgetTag_Node.iMonth > 0 Then
                                        Dim BR_MonthDate As New Date(MainListYearNumber, BR_BudgetTag_Node.iMonth, 1)
                                        If BR_MonthDate <= dateToday Then
                                            node.Cells(2).Value = (CDec(node.Cells(1).Value) / BR_AR_Total_ValueN_month(0)).ToString("P")
                                        End If
                                    Else
                                        node.Cells(2).Value = (CDec(node.Cells(1).Value) / BR_AR_Total_ValueN_month(0)).ToString("P")
                                    End If
                                Else
                                    ' A zero total gives the node 0 % instead of a division by
                                    ' zero.
                                    node.Cells(2).Value = (0).ToString("P")
                                End If
                            End If
                        End If
                    End If
                End If

            Next

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, msgStr_GridSetting, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Affecte des valeurs aux sous totaux dans les sous catégories. Et Affecte la valeur du total de la sous catégorie à la catégorie du dessus 
    ''' </summary>
    ''' <param name="BudgetGroupByBY">0 = Categorie et Sous Categ, 1 = Categorie Seulement, 2 = Sous Categorie</param>
    ''' <param name="NodeLevel">Niveau du noeud à traiter</param>
    ''' <param name="ListYearNumber">Année affichée</param>
    ''' <param name="ColumnIndex">Nombre de colonnes à traiter</param>
    Private Sub f_BR_Build_SubTotal_Tree(ByVal TGV_BR As AdvancedDataGridView.TreeGridView, ByVal NodesCollection As AdvancedDataGridView.TreeGridNodeCollection, _
                                      ByVal BudgetGroupByBY As BudgetGroupingBy, _
                                      ByVal NodeLevel As Integer, _
                                      ByVal ListYearNumber As Integer, _
                                      ByVal ColumnIndex As Integer)
        Try

            ' The recursion walks the whole tree on every call, and f_BR_BuildGridMain calls it
            ' once per level.
            For Each node As AdvancedDataGridView.TreeGridNode In NodesCollection

                ' MONTANTS DES SOUS-CATEGORIES
                ' Teste si la ligne est un total de sous Categorie
                If node.Level = NodeLevel - 1 Then

                    ' Attribution du montant à la ligne suivante
                    f_BR_Build_SubTotal(node.Nodes, BudgetGroupByBY, NodeLevel, ListYearNumber, ColumnIndex)

                End If

                ' Attribution du montant à la ligne suivante parente si affichage Catégorie seulement
                If node.Level = 1 AndAlso NodeLevel = 1 AndAlso node.Index = 0 Then
                    ' Each level-1 node at index 0 triggers a summing of the grid's top
                    ' collection.
                    f_BR_Build_SubTotal(TGV_BR.Nodes, BudgetGroupByBY, NodeLevel, ListYearNumber, ColumnIndex)
                End If

                ' Si sous node alors attribuer les calculs supérieurs.
                f_BR_Build_SubTotal_Tree(TGV_BR, node.Nodes, BudgetGroupByBY, NodeLevel, ListYearNumber, ColumnIndex)

            Next

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, msgStr_GridSetting, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


    ''' <summary>
    ''' Calcules des sous totaux montant + % 
    ''' </summary>
    ''' <param name="BR_Total_YearN">Montant réel total</param>
    ''' <param name="BR_Total_Year_B">Montant de comparaison</param>
    ''' <param name="ColumnIndex">Nombre de colonnes de comparaison</param>
    Private Sub f_BR_Display_SubTotal(ByVal node_parent As AdvancedDataGridView.TreeGridNode, _
                                    ByVal BR_Total_YearN As Decimal, _
                                    ByVal BR_Total_Year_B As Decimal, _
                                    ByVal BR_Count_TransactionNumber As Integer, _
                                    ByVal ColumnIndex As Integer)

        Try
            ' Cell 1 and the count are always written here, so a zero total shows as a formatted
            ' zero, unlike leaf rows, which stay empty.
            With node_parent

                ' Montant Réel Total 
                .Cells(1).Value = FormatNumber_Transaction(BR_Total_YearN, BRSetting.A_NbDecimalMax, BRSetting.A_NbDecimalDisplay, True, False)

                ' Affichage du N° de transaction
                .Cells(3).Value = BR_Count_TransactionNumber

                ' Remplissage des cellules de données
                ' Remplissage des cellules de couleurs
                If ColumnIndex > 0 Then

                    ' Affichage du solde
                    If BR_Total_YearN <> 0 OrElse BR_Total_Year_B <> 0 Then
                        ' No difference is shown when both totals are zero.
                        .Cells(4).Value = FormatNumber_Transaction((BR_Total_YearN - BR_Total_Year_B), BRSetting.A_NbDecimalMax, BRSetting.A_NbDecimalDisplay, True, False)

                        Select Case BR_Total_YearN - BR_Total_Year_B
                            Case Is > 0 : .Cells(4).Style.ForeColor = GesFineColor.ColorTextCredit
                            Case 0 : .Cells(4).Style.ForeColor = GesFineColor.ColorTextZero
                            Case Is < 0 : .Cells(4).Style.ForeColor = GesFineColor.ColorTextDebit
                        End Select
                    End If

                    ' Affichage du %
                    If BR_Total_Year_B <> 0 Then
                        ' Abs keeps the sign of the difference, as for the rows.
                        .Cells(5).Value = ((BR_Total_YearN - BR_Total_Year_B) / Math.Abs(BR_Total_Year_B)).ToString("P")
                        .Cells(5).Style.ForeColor = .Cells(4).Style.ForeColor
                    End If

                End If

            End With
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, msgStr_GridSetting, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

End Class
