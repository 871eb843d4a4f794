' Builds the security selection tree of the F_SM form from the database and then redraws it on
' screen. LoadSelectSecurity reads the security lists, the securities and the links between them
' into a new tree kept off screen. It carries over or resets each list's checked state, stores
' that tree in TreeViewSecurity.Tag and then calls LoadSelectSecurity_Security. That method
' rebuilds the visible TreeViewSecurity from the stored tree and applies the search box filter
' through GetSecurity, which copies the matching child nodes of each list. Each table is removed
' from oDataSetMain right after use, so the shared dataset does not keep it between calls.
Imports System.IO
Imports System.Windows.Forms.TabControl
Imports System.Data
Imports System.Data.SQLite
Imports GesFineBdd.BddMod
Imports GesFineClass.GesFineDialog
Imports GesFineClass.GesFineData
Imports GesFineClass.GesFineColor
Imports GesFineClass.GesFineControl
Imports GesFineClass.GesFineString
Imports GesFineClass.GesFineUserControl
Imports GesFineClass.BufferedTreeView
Imports GesFineClass.GesFineTheme
Imports GesFineMsg.GesFineMsgGlobal
Imports GesFineMsg.GesFineMsgStatic
Imports GesFineMsg.GesFineMsgUser
Imports PluginUIInterface.HostUI
Imports SelectSecurity.F_GlobalCode
Imports SelectSecurity.F_Global

Partial Public Class F_SM
    Inherits Form

    ''' <summary>
    ''' Reloads everything from the database. When bResetCheckedDefaut is False, each list's checked
    ''' state comes from the node with the same id in the tree now on screen, so this must run while
    ''' TreeViewSecurity still holds the previous load. The other arguments go unchanged to
    ''' LoadSelectSecurity_Security.
    ''' </summary>
    Public Sub LoadSelectSecurity(ByVal bResetCheckedDefaut As Boolean, ByVal bResetCheckedPortfolioDefaut As _
                                  Boolean, ByVal oSelectedNode As TreeNode, ByVal bTSReset As Boolean)
        Try

            Dim odrw_ As DataRow
            Dim oNodeListOfSecurity As TreeNode
            Dim oSecurityListSrc As SecurityList

            ' The full tree is built off screen in a new tree, so the visible TreeViewSecurity is
            ' untouched until LoadSelectSecurity_Security rebuilds it from this tree.
            Dim oTVNew As New BufferedTreeView
            ' The same variable is filled again for each list node. Every field is set before each
            ' Tag assignment, so values from the previous list are not left behind.
            Dim oSecurityList As New SecurityList
            oSecurityList.stList = String.Empty
            oSecurityList.stNote = String.Empty
            ' The checked state starts empty here. The loop at the end of this method fills it for
            ' every list node.
            oSecurityList.iIdSecurityCheckedSingleMode = -1
            oSecurityList.htIdSecurityCheckedMultiMode = Nothing


            ' The two fixed lists come first. They are keyed by the numeric value of SList.All and
            ' SList.Unsorted, so later lookups by those keys find them.
            oSecurityList.eSList = SList.All
            oSecurityList.iIdList = SList.All
            ' Insertion node list of security
            oTVNew.Nodes.Add(oSecurityList.iIdList.ToString, Get_ListName(oSecurityList), f.ao(-1176767006))
            oTVNew.Nodes(oSecurityList.iIdList.ToString).Tag = oSecurityList
            oTVNew.Nodes(oSecurityList.iIdList.ToString).NodeFont = New Font(oFontMain.Name, oFontMain.Size, _
                                                                              Set_FontStyleAddOnly(oFontMain.Style, _
                                                                                                   FontStyle.Bold))

            oSecurityList.eSList = SList.Unsorted
            oSecurityList.iIdList = SList.Unsorted
            ' Insertion node de la list of security
            oTVNew.Nodes.Add(oSecurityList.iIdList.ToString, Get_ListName(oSecurityList), f.ao(-1176767102))
            oTVNew.Nodes(oSecurityList.iIdList.ToString).Tag = oSecurityList
            oTVNew.Nodes(oSecurityList.iIdList.ToString).NodeFont = New Font(oFontMain.Name, oFontMain.Size, _
                                                                             Set_FontStyleAddOnly(oFontMain.Style, _
                                                                                                  FontStyle.Bold))

            Dim stCommand, stImageKey As String
            ' ############################### lecture de la base de données ###############################
            ' ########## lecture de la table security list ##########
            ' Initialisation de la commande
            stCommand = f.ao(-1176767071)
            ' Chargement de la table security list dans le data set principal
            LoadTableBddInTableDts(f.ao(-1176789083), stCommand, oConnection, oDataSetMain, Nothing)
            stImageKey = String.Empty
            ' Parcours de toutes les security list
            For Each odrw_ In oDataSetMain.Tables(f.ao(-1176789083)).Rows
                ' Each list node is keyed by its database id as text. The security loop and the
                ' link loop later find lists through this key.
                oSecurityList.iIdList = CInt(odrw_(f.ao(-1176793003)))
                ' The flag column sets the list's kind and icon: a set flag makes a LoadInTv list
                ' with one image key, and any other value makes a Child list with another.
                If (CBool(odrw_(f.ao(-1176792999)))) Then
                    oSecurityList.eSList = SList.LoadInTv
                    stImageKey = f.ao(-1176793012)
                Else
                    oSecurityList.eSList = SList.Child
                    stImageKey = f.ao(-1176788196)
                End If
                oSecurityList.stList = odrw_(f.ao(-1176784685)).ToString
                oSecurityList.stNote = odrw_(f.ao(-1176792981)).ToString
                oSecurityList.iIdSecurityCheckedSingleMode = -1
                oSecurityList.htIdSecurityCheckedMultiMode = Nothing
                ' Add node de Security list
                oTVNew.Nodes.Add(oSecurityList.iIdList.ToString, oSecurityList.stList, stImageKey)
                oTVNew.Nodes.Item(oSecurityList.iIdList.ToString).Tag = oSecurityList
                oTVNew.Nodes.Item(oSecurityList.iIdList.ToString).NodeFont = New Font(oFontMain.Name, oFontMain.Size, _
                                                                                       Set_FontStyleAddOnly(oFontMain.Style, _
                                                                                                            FontStyle.Bold))
            Next
            ' Suppression de la table dans le dataset général pour permettre son chargement dans d'autres objets
            oDataSetMain.Tables.Remove(f.ao(-1176789083))
            ' ########## lecture des securities ##########
            ' Initialisation des commandes
            stCommand = f.ao(-1176766851)
            ' Chargement de la table securities dans le data set principal
            LoadTableBddInTableDts(f.ao(-1176766971), stCommand, oConnection, oDataSetMain, Nothing)
            ' DataTable.Select applies a filter expression and a sort order. Only the returned
            ' rows, in that order, become securities under the All list.
            Dim oarrdrw_() As DataRow = oDataSetMain.Tables(f.ao(-1176766971)).Select(f.ao(-1176766283), _
                                                                                      f.ao(-1176765852))

            ' SecurityStock is filled field by field without New, which the language allows only
            ' for a structure. Each Tag assignment below therefore stores its own boxed copy, so
            ' reusing oSecurity across rows does not change nodes already added.
            Dim oSecurity As SecurityStock

            ' Recherche de toutes les securities du mode sécurity
            For Each odrw_ In oarrdrw_
                oSecurity.iIdSecurity = CInt(odrw_(f.ao(-1176791638)))
                oSecurity.stISIN = odrw_(f.ao(-1176791869)).ToString
                oSecurity.stCurrency = odrw_(f.ao(-1176791817)).ToString
                oSecurity.stName = odrw_(f.ao(-1176784685)).ToString
                oSecurity.iDecimalMaxSecurity = CInt(odrw_(f.ao(-1176766400)))
                oSecurity.iDecimalMaxPrice = CInt(odrw_(f.ao(-1176791826)))
                oSecurity.iDecimalDisplayPrice = CInt(odrw_(f.ao(-1176791920)))
                oSecurity.iNbYearPrice = CInt(odrw_(f.ao(-1176766350)))
                oSecurity.oNature = CType(CInt(odrw_(f.ao(-1176789719))), SNature)
                oSecurity.oKind = CType(CInt(odrw_(f.ao(-1176791813))), SKind)
                ' Nullable columns fall back to defaults: 0 for the integer sources and the list
                ' index, and an empty string for the codes. Every field is assigned on every row,
                ' so nothing carries over from the previous security.
                If (odrw_(f.ao(-1176792999)) IsNot DBNull.Value) Then
                    oSecurity.iIndiceListe = CInt(odrw_(f.ao(-1176792999)))
                Else
                    oSecurity.iIndiceListe = 0
                End If
                If (odrw_(f.ao(-1176791934)) IsNot DBNull.Value) Then
                    oSecurity.iSourcePriceClosing = CInt(odrw_(f.ao(-1176791934)))
                Else
                    oSecurity.iSourcePriceClosing = 0
                End If
                If (odrw_(f.ao(-1176791881)) IsNot DBNull.Value) Then
                    oSecurity.iSourcePriceLive = CInt(odrw_(f.ao(-1176791881)))
                Else
                    oSecurity.iSourcePriceLive = 0
                End If
                If (odrw_(f.ao(-1176791880)) IsNot DBNull.Value) Then
                    oSecurity.iSourceIndiceLive = CInt(odrw_(f.ao(-1176791880)))
                Else
                    oSecurity.iSourceIndiceLive = 0
                End If
                If (odrw_(f.ao(-1176791894)) IsNot DBNull.Value) Then
                    oSecurity.iSourceIndiceComposition = CInt(odrw_(f.ao(-1176791894)))
                Else
                    oSecurity.iSourceIndiceComposition = 0
                End If
                If (odrw_(f.ao(-1176791716)) IsNot DBNull.Value) Then
                    oSecurity.iSourceISIN = CInt(odrw_(f.ao(-1176791716)))
                Else
                    oSecurity.iSourceISIN = 0
                End If
                If (odrw_(f.ao(-1176791730)) IsNot DBNull.Value) Then
                    oSecurity.stCodeSourcePriceClosing = odrw_(f.ao(-1176791730)).ToString()
                Else
                    oSecurity.stCodeSourcePriceClosing = String.Empty
                End If
                If (odrw_(f.ao(-1176791693)) IsNot DBNull.Value) Then
                    oSecurity.stCodeSourcePriceLive = odrw_(f.ao(-1176791693)).ToString
                Else
                    oSecurity.stCodeSourcePriceLive = String.Empty
                End If
                If (odrw_(f.ao(-1176791708)) IsNot DBNull.Value) Then
                    oSecurity.stCodeSourceIndiceLive = odrw_(f.ao(-1176791708)).ToString
                Else
                    oSecurity.stCodeSourceIndiceLive = String.Empty
                End If
                oSecurity.bRatioDownloadDivision = CBool(odrw_(f.ao(-1176791703)))
                ' A missing download ratio becomes 1, not 0.
                If (odrw_(f.ao(-1176791779)) IsNot DBNull.Value) Then
                    oSecurity.dcRatioDownload = CDec(odrw_(f.ao(-1176791779)))
                Else
                    oSecurity.dcRatioDownload = 1
                End If
                oSecurity.stIssuer = odrw_(f.ao(-1176766343)).ToString
                oSecurity.stNotes = odrw_(f.ao(-1176792981)).ToString

                ' The node's image key is whatever stImageKey holds after Get_SecurityIcon, which
                ' receives the icon list and the security.
                Get_SecurityIcon(oIcon.ImageList_s, oSecurity, stImageKey)
                ' Every security goes under the All list, keyed by its id. The link loop below
                ' clones these nodes, so this list must be complete before the links are read.
                oTVNew.Nodes.Item(CInt(SList.All).ToString).Nodes.Add(oSecurity.iIdSecurity.ToString, _
                                                                oSecurity.stName, stImageKey)
                oTVNew.Nodes.Item(CInt(SList.All).ToString).Nodes.Item(oSecurity.iIdSecurity.ToString).Tag = oSecurity
                oTVNew.Nodes.Item(CInt(SList.All).ToString).Nodes.Item(oSecurity.iIdSecurity.ToString).NodeFont = _
                                                        New Font(oFontMain.Name, oFontMain.Size, _
                                                                 Set_FontStyleAddOnly(oFontMain.Style, _
                                                                                      FontStyle.Regular))

            Next
            ' Suppression de la table dans le dataset général pour permettre son chargement dans d'autres objets
            oDataSetMain.Tables.Remove(f.ao(-1176766971))

            ' ########## lecture des security_list_security ##########
            ' Initialisation des commandes
            stCommand = f.ao(-1176766924)

            ' Chargement de la table security_list_security dans le data set principal
            LoadTableBddInTableDts(f.ao(-1176766787), stCommand, oConnection, oDataSetMain, Nothing)
            ' Parcours de toutes les securities
            Dim oNodeSecurity As New TreeNode


            ' Recherche de toutes les securities du mode security
            For Each odrw_ In oDataSetMain.Tables(f.ao(-1176766787)).Rows
                ' Recherche de toutes les listes de sécurités de toutes les securities
                oNodeSecurity = CType(oTVNew.Nodes(CInt(SList.All).ToString).Nodes(CType(odrw_(f.ao(-1176791638)), Integer).ToString).Clone, TreeNode)

                ' The link loop puts a clone of the security's All-list node under its list, so a
                ' security linked to several lists gets one separate node per list. When
                ' bRunUnderMono is set, the name, colors, font, tooltip, Tag, image key and
                ' checked state are also copied explicitly from the All-list node onto the clone.
                If (bRunUnderMono) Then
                    oNodeListOfSecurity = oTVNew.Nodes(CInt(SList.All).ToString).Nodes(CInt(odrw_(f.ao(-1176791638))).ToString)
                    oNodeSecurity.Name = oNodeListOfSecurity.Name
                    oNodeSecurity.BackColor = oNodeListOfSecurity.BackColor
                    oNodeSecurity.ForeColor = oNodeListOfSecurity.ForeColor
                    oNodeSecurity.NodeFont = oNodeListOfSecurity.NodeFont
                    oNodeSecurity.ToolTipText = oNodeListOfSecurity.ToolTipText
                    oNodeSecurity.Tag = oNodeListOfSecurity.Tag
                    oNodeSecurity.ImageKey = oNodeListOfSecurity.ImageKey
                    oNodeSecurity.Checked = oNodeListOfSecurity.Checked
                End If

                ' A link with no list id places the security under Unsorted. Otherwise the list id
                ' must match a list node key, because a missing key makes the lookup return
                ' Nothing and the exception handler ends the load.
                If (odrw_(f.ao(-1176793003)) IsNot DBNull.Value) Then
                    ' Insertion de la security dans toutes les listes
                    oTVNew.Nodes(CType(odrw_(f.ao(-1176793003)), Integer).ToString).Nodes.Add(oNodeSecurity)
                Else
                    ' Insertion de la security dans la liste : Non triées
                    oTVNew.Nodes(CInt(SList.Unsorted).ToString).Nodes.Add(oNodeSecurity)
                End If
            Next
            ' Suppression de la table dans le dataset général pour permettre son chargement dans d'autres objets
            oDataSetMain.Tables.Remove(f.ao(-1176766787))

            ' Alimentation du dictionnaire contenant l'indice de la security checked en mode : 1 Security seule par list
            For Each oNodeListOfSecurity In oTVNew.Nodes
                ' The loop runs over all top-level nodes, including All and Unsorted, so every
                ' list gets a checked state.
                oSecurityList = CType(oNodeListOfSecurity.Tag, SecurityList)
                If bResetCheckedDefaut Then
                    TVSecuritySetCheckedDefault(oTVNew, oSecurityList, True, True, True, 0)
                Else
                    ' Looks up the same list id in the visible tree, which still holds the
                    ' previous load. Example: an old multi-mode table {5: False, 7: True} with the
                    ' list now holding 5, 7 and 9 gives {5: False, 7: True, 9: True}. Ids no
                    ' longer in the list are dropped.
                    If TreeViewSecurity.Nodes(oSecurityList.iIdList.ToString) IsNot Nothing Then
                        oSecurityListSrc = CType(TreeViewSecurity.Nodes(oSecurityList.iIdList.ToString).Tag, SecurityList)
                        Dim iIdSecurityCheckedSingleMode As Integer = oSecurityListSrc.iIdSecurityCheckedSingleMode
                        ' Parcours de toutes les securities de la liste
                        Dim htIdSecurityCheckedMultiMode As New Hashtable
                        For Each oNodeSecurity In oNodeListOfSecurity.Nodes
                            ' Security checked ?
                            If (oSecurityListSrc.htIdSecurityCheckedMultiMode.ContainsKey(CInt(oNodeSecurity.Name))) Then
                                ' OUI
                                htIdSecurityCheckedMultiMode.Add(CInt(oNodeSecurity.Name), CBool(oSecurityListSrc.htIdSecurityCheckedMultiMode(CInt(oNodeSecurity.Name))))
                            Else
                                ' Par défaut, cette securities est checked
                                htIdSecurityCheckedMultiMode.Add(CInt(oNodeSecurity.Name), True)
                            End If
                        Next
                        ' The single-mode id is copied unchanged from the previous list data.
                        oSecurityList.iIdSecurityCheckedSingleMode = iIdSecurityCheckedSingleMode
                        oSecurityList.htIdSecurityCheckedMultiMode = htIdSecurityCheckedMultiMode
                        ' Writes the updated data back to the node's Tag, found by node name, so
                        ' the rebuild reads the new checked state.
                        oTVNew.Nodes(oNodeListOfSecurity.Name).Tag = oSecurityList
                    Else
                        ' A list id absent from the previous tree gets the default state.
                        TVSecuritySetCheckedDefault(oTVNew, oSecurityList, True, True, True, 0)
                    End If
                End If
            Next
            ' From here the Tag holds the source tree that LoadSelectSecurity_Security copies
            ' from.
            TreeViewSecurity.Tag = oTVNew
            ' Clearing the search box means the rebuild below runs without a filter.
            TextBoxSearch.Text = String.Empty
            ' Remplissage de la treeview
            LoadSelectSecurity_Security(bResetCheckedDefaut, bResetCheckedPortfolioDefaut, oSelectedNode, bTSReset)

        Catch ex As Exception
            ' Any failure before TreeViewSecurity.Tag is assigned leaves the previous source tree
            ' in place, and the visible tree is not rebuilt. The error is shown with its stack
            ' trace and the method returns normally.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, f.ao(-1176782480), MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Redraws the visible tree from the tree stored in TreeViewSecurity.Tag. It applies the text
    ''' filter, keeps the portfolio All and Unsorted nodes, and restores expansion, the checked list
    ''' and the selection.
    ''' </summary>
    Private Sub LoadSelectSecurity_Security(ByVal bResetCheckedDefaut As Boolean, ByVal bResetCheckedPortfolioDefaut As Boolean, ByVal oSelectedNode As TreeNode, ByVal bTSReset As Boolean)
        Try
            ' Holds the ids of the securities that match the search text, and GetSecurity keeps
            ' only children whose id is in it. Ids are added as Integer, so ArrayList.Contains
            ' with a CInt value matches them.
            Dim arlSecurityPortfolioAutomatic As New ArrayList
            Dim bFilter As Boolean
            Dim stFilter, stCommand As String
            bFilter = True
            ' Any non-empty text counts as a filter, even if no security matches it. In that case
            ' the list nodes are shown with no children.
            If TextBoxSearch.Text <> String.Empty Then
                ' There is a filter

                ' Initialisation de la commande
                stFilter = SQLQuoteSecure(TextBoxSearch.Text)
                ' The same quoted text is inserted seven times into the query.
                stCommand = f.ao(-1176766802) & stFilter & f.ao(-1176766593) & stFilter & f.ao(-1176765967) & _
                            stFilter & f.ao(-1176766060) & stFilter & f.ao(-1176766069) & stFilter & _
                            f.ao(-1176766697) & stFilter & f.ao(-1176766705) & stFilter & f.ao(-1176766681)
                ' Chargement de la table filtrée dans le data set principal
                LoadTableBddInTableDts(f.ao(-1176766498), stCommand, oConnection, oDataSetMain, Nothing)
                For Each odrw_ As DataRow In oDataSetMain.Tables(f.ao(-1176766498)).Rows
                    arlSecurityPortfolioAutomatic.Add(CInt(odrw_(f.ao(-1176791638))))
                Next
            Else
                ' There isn't filter
                bFilter = False
                ' With no filter, the previous filtered table is removed from the dataset. The
                ' indexer returns Nothing when the table is absent, so on a first call nothing is
                ' removed.
                If oDataSetMain.Tables(f.ao(-1176766498)) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(f.ao(-1176766498))
                End If

            End If

            ' Recherche de liste expanded
            Dim arliExpandedNode As New ArrayList
            Dim oNodeSrc As TreeNode
            Dim oNodeAll As TreeNode = Nothing
            Dim oNodeUnsorted As TreeNode = Nothing
            ' Reads the visible tree before it is cleared. Ids of expanded nodes are saved so they
            ' can be expanded again, and the portfolio All and Unsorted nodes are kept as they
            ' are. Every top-level node name must convert to an integer.
            For Each oNodeSrc In TreeViewSecurity.Nodes
                If oNodeSrc.IsExpanded Then
                    arliExpandedNode.Add(CInt(oNodeSrc.Name))
                End If
                If CInt(oNodeSrc.Name) = SList.AllPortfolio Then
                    oNodeAll = oNodeSrc
                End If
                If CInt(oNodeSrc.Name) = SList.UnsortedPortfolio Then
                    oNodeUnsorted = oNodeSrc
                End If
            Next

            ' Layout and drawing pause while nodes are removed and added. Both resume at the end
            ' and in the exception handler.
            TreeViewSecurity.SuspendLayout()
            TreeViewSecurity.BeginUpdate()
            TreeViewSecurity.Nodes.Clear()
            ' The kept portfolio nodes go back at the top: All at index 0 and Unsorted after it,
            ' or Unsorted at index 0 when there is no All node.
            If oNodeAll IsNot Nothing Then
                TreeViewSecurity.Nodes.Insert(0, oNodeAll)
            End If
            If oNodeUnsorted IsNot Nothing Then
                If oNodeAll IsNot Nothing Then
                    TreeViewSecurity.Nodes.Insert(1, oNodeUnsorted)
                Else
                    TreeViewSecurity.Nodes.Insert(0, oNodeUnsorted)
                End If
            End If
            Dim oTvMainControl As TreeView
            ' This is the source tree built by LoadSelectSecurity. Its nodes are copied, not
            ' moved, because a TreeNode can belong to only one TreeView, and moving them would
            ' empty the source for the next rebuild.
            oTvMainControl = CType(TreeViewSecurity.Tag, TreeView)

            Dim oNodeCollection As TreeNodeCollection
            oNodeCollection = oTvMainControl.Nodes

            Dim iIdSecurityChecked As Integer
            ' The checked list id comes from the XML reference under one of two keys, depending on
            ' multi or single security mode.
            If (SecuritySetting.oMultiOrSingleMode = MultiOrSingleMode.MultiSecurity) Then
                iIdSecurityChecked = GetXml_KeyInteger(XmlDocReference, f.ao(-1176766515), _
                                                       f.ao(-1176782480))
            Else
                iIdSecurityChecked = GetXml_KeyInteger(XmlDocReference, f.ao(-1176766484), _
                                                       f.ao(-1176782480))
            End If
            Dim oNodeNew As TreeNode
            For Each oNodeSrc In oNodeCollection

                ' Each list node is rebuilt from the source. ForeColor is not copied, so only the
                ' list whose id matches the checked id gets a color, ColorTextSelect.
                oNodeNew = New TreeNode(oNodeSrc.Text)
                oNodeNew.Name = oNodeSrc.Name
                oNodeNew.BackColor = oNodeSrc.BackColor
                oNodeNew.NodeFont = oNodeSrc.NodeFont
                oNodeNew.ToolTipText = oNodeSrc.ToolTipText
                oNodeNew.Tag = oNodeSrc.Tag

                If CInt(oNodeSrc.Name) = iIdSecurityChecked Then
                    oNodeNew.Checked = True
                    oNodeNew.ForeColor = GesFineBdd.GesFineColor.ColorTextSelect
                End If
                ' Expansion is restored by id. Lists that were not expanded before, or were not
                ' shown, stay collapsed.
                If arliExpandedNode.Contains(CInt(oNodeSrc.Name)) Then
                    oNodeNew.Expand()
                End If
                ' Images
                oNodeNew.ImageKey = oNodeSrc.ImageKey
                ' Parcours des securities de chaque list
                GetSecurity(oNodeSrc, oNodeNew, bFilter, arlSecurityPortfolioAutomatic)
                ' Add Node de security list
                TreeViewSecurity.Nodes.Add(oNodeNew)
            Next

            ' Le mode d'affichage change ?
            TVSecurity_Update(SecuritySetting.oMultiOrSingleMode, False, False)
            ' Drawing resumes here, after TVSecurity_Update. The locked lists, locked securities
            ' and active portfolio are then looked up on the filled tree.
            TreeViewSecurity.EndUpdate()
            ' Recherche de tous les Lists désverrouillés par le selectSecurity
            SearchAllLockedList(bResetCheckedPortfolioDefaut)
            ' Search locked security
            SearchLockedSecurity(bResetCheckedDefaut)
            ' Récupérer et afficher le portfolio actif
            DisplayActivePortfolio()
            ' The previous selection is found again by name: a level 0 node directly, and a level
            ' 1 node through its parent, which is expanded first. Deeper nodes are not restored.
            ' Example: a node named 12 under list 3 selects Nodes("3").Nodes("12") when both
            ' exist.
            If Not oSelectedNode Is Nothing Then
                Select Case oSelectedNode.Level
                    Case 0
                        If TreeViewSecurity.Nodes(oSelectedNode.Name) IsNot Nothing Then
                            TreeViewSecurity.SelectedNode = TreeViewSecurity.Nodes(oSelectedNode.Name)
                        End If
                    Case 1
                        If TreeViewSecurity.Nodes(oSelectedNode.Parent.Name) IsNot Nothing Then
                            TreeViewSecurity.Nodes(oSelectedNode.Parent.Name).Expand()
                            If TreeViewSecurity.Nodes(oSelectedNode.Parent.Name).Nodes(oSelectedNode.Name) IsNot Nothing Then
                                TreeViewSecurity.SelectedNode = TreeViewSecurity.Nodes(oSelectedNode.Parent.Name).Nodes(oSelectedNode.Name)
                            End If
                        End If
                End Select

            End If

            ' If the node was not found or none was given, the first top-level node is selected
            ' when the tree has any.
            If Not (TreeViewSecurity.SelectedNode Is Nothing) Then
                TreeViewSecurity.SelectedNode.EnsureVisible()
            Else
                ' Recherche du premier noeud fonctionnel en cas de problème
                If TreeViewSecurity.Nodes.Count > 0 Then
                    TreeViewSecurity.SelectedNode = TreeViewSecurity.Nodes(0)
                End If
            End If
            TreeViewSecurity.ResumeLayout()
            ' Only when bTSReset is set is a static method of a plugin assembly in the application
            ' folder run, with True as its single argument.
            If (bTSReset) Then
                ' Mise à  jour des données de simulation pour les plugins
                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, f.ao(-1176782692)), _
                                 f.ao(-1176782710), f.ao(-1176782463), _
                                 New Object() {True})
            End If
        Catch ex As Exception
            ' Drawing and layout also resume here, so the control is not left frozen after an
            ' error.
            TreeViewSecurity.EndUpdate()
            TreeViewSecurity.ResumeLayout()
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, f.ao(-1176782480), MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try
    End Sub


    ''' <summary>
    ''' Copies the security nodes under oNodeSrc into oNodeDest as new nodes, leaving the source
    ''' tree unchanged. Without a filter every child is copied; with one, only children whose id is
    ''' in the list. Example: ids {3, 8} and children 3, 5 and 8 copy 3 and 8.
    ''' </summary>
    Private Sub GetSecurity(ByVal oNodeSrc As TreeNode, ByVal oNodeDest As TreeNode, ByVal bFilter As Boolean, ByVal arlSecurityPortfolioAutomatic As ArrayList)
        Try
            Dim oNodeNew As TreeNode
            For Each oNodeSec As TreeNode In oNodeSrc.Nodes
                If Not bFilter OrElse (bFilter AndAlso arlSecurityPortfolioAutomatic.Contains(CInt(oNodeSec.Name))) Then
                    Dim oSecurity As SecurityStock = CType(oNodeSec.Tag, SecurityStock)
                    oNodeNew = New TreeNode(oNodeSec.Text)
                    oNodeNew.Name = oNodeSec.Name
                    oNodeNew.BackColor = oNodeSec.BackColor
                    oNodeNew.ForeColor = oNodeSec.ForeColor
                    oNodeNew.NodeFont = oNodeSec.NodeFont
                    oNodeNew.ToolTipText = oNodeSec.ToolTipText
                    ' Both nodes refer to the same Tag object, so the visible node carries the
                    ' same security data as the source node.
                    oNodeNew.Tag = oNodeSec.Tag
                    ' Images
                    oNodeNew.ImageKey = oNodeSec.ImageKey
                    oNodeDest.Nodes.Add(oNodeNew)
                End If
            Next
        Catch ex As Exception
            ' Errors are shown in a dialog. Nodes copied before the error stay under oNodeDest,
            ' and the caller still adds the list node.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, f.ao(-1176782480), MessageBoxButtons.OK, _
                            MessageBoxIcon.None)
        End Try
    End Sub
End Class
