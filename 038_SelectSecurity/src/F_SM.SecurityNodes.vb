' Rebuilds two top-level groups in the form's security tree and picks icons for securities. One
' group, keyed by GF.iUndefined, lists securities from the security-check table, optionally
' widened by a text search. The other, keyed by GF.iLivePortfolio, lists securities from the live
' portfolio rows. Both methods clone child nodes from the group keyed "-3" and carry over the
' previous check state from the old group's Tag when blnSelectNode is False. They then store a
' fresh SecurityList in the new group's Tag and apply checks for single or multi mode.
' Get_SecurityIcon chooses an icon key from which price sources are positive.
Imports GF = GesFineBdd.BddMod
Imports GesFineBdd

Partial Public Class F_SM
    Inherits System.Windows.Forms.Form

#Region "Thread Closing"

    ''' <summary>
    ''' Rebuilds the group keyed GF.iUndefined. When blnSelectNode is False, the ids checked in the
    ''' old group survive the reload. When it is True, every listed security starts checked in the
    ''' multi-mode table. The group is always reinserted at index 0.
    ''' </summary>
    Private Sub AddSecurityClosing(ByVal blnSelectNode As Boolean)

        Dim blnExpandSelect As Boolean
        Dim iId_SecurityVariable As Integer
        Dim nodFolder As TreeNode
        Dim drv() As DataRow
        Dim stFilterV As String
        Dim oSecurityList As GF.SecurityList
        Dim stFilter As String
        Dim stFilterSelect As String
        Dim stIdSecurityAllFilter As String
        Dim stSQLAllFilter As String
        Dim stSearchText As String
        Dim stSQL As String
        Dim arrstSecurity As String()
        Dim iLoop As Integer
        Dim nodPath As TreeNode
        Dim ex As Exception

        Try

            ' Does nothing while the form is being disposed or before its handle exists, so no
            ' tree work runs against a dead control.
            If Not Disposing AndAlso Not IsDisposed AndAlso Created Then

                stIdSecurityAllFilter = String.Empty
                ' The string goes in empty and is tested afterwards. A non-empty value is wrapped
                ' between swr and srd to narrow the row selection; otherwise swrEmpty is appended
                ' to the select expression.
                GF.Get_AccountListSecurityCheck(stIdSecurityAllFilter)
                If Not stIdSecurityAllFilter = String.Empty Then
                    'Filter Tracker only
                    stFilterV = swr & stIdSecurityAllFilter & srd
                Else
                    'No Filter Tracker
                    stFilterV = swrEmpty
                End If

                stFilterSelect = String.Empty
                stFilter = String.Empty
                ' The search text is quoted by GF.SQLQuoteSecure once and then placed between all
                ' seven sblTextSearch fragments, so every searched column uses the same escaped
                ' value.
                If Not Get_SearchTextBox().Text = String.Empty Then
                    stSearchText = GF.SQLQuoteSecure(Get_SearchTextBox().Text)
                    stSQL = sblTextSearch1 & _
                        stSearchText & _
                        sblTextSearch2 & _
                        stSearchText & _
                        sblTextSearch3 & _
                        stSearchText & _
                        sblTextSearch4 & _
                        stSearchText & _
                        sblTextSearch5 & _
                        stSearchText & _
                        sblTextSearch6 & _
                        stSearchText & _
                        sblTextSearch7 & _
                        stSearchText & _
                        swrEnd
                    ' The query result replaces the data in stTableSecuritiesCurrenciesFee of
                    ' GF.oDataSetMain; the id column of that table is then read back as a filter
                    ' list.
                    GF.LoadTableBddInTableDts(stTableSecuritiesCurrenciesFee, stSQL, GF.oConnection, GF.oDataSetMain, Nothing)
                    stFilter = GF.Get_SQLWhereFromDataTable(stColumn_IdSecurity, stTableSecuritiesCurrenciesFee, _
                        GF.oDataSetMain, True)

                End If

                'Select Security
                drv = GF.oDataSetMain.Tables(stTableSecurityCheck).Select( _
                    swrAffSecurity & _
                    100 & _
                    stFilterV & _
                    stFilterSelect, _
                    stColumn_SecurityName)

                'Get list of Security 
                stSQLAllFilter = GF.Get_SQLWhereFromDataRow(stColumn_IdSecurity, drv, False)

                ' The ids matched by the search are combined with the ids from the selected rows
                ' using OR_FILTER. The combined string is later split on commas, so it must stay a
                ' comma-separated id list.
                If Not stFilter = String.Empty Then
                    stSQLAllFilter = GF.Get_ListFilter(stSQLAllFilter, stFilter, GF.FilterType.OR_FILTER)
                End If

                'Current SecurityList structure
                oSecurityList.iIdList = GF.iUndefined
                ' oSecurityList is filled field by field and only attached to the tree node after
                ' all children are added, so the Tag never holds a half-built value.
                oSecurityList.eSList = GF.SList.Undefined
                oSecurityList.stList = String.Empty
                oSecurityList.stNote = String.Empty

                'Structure to rebuild SecurityList
                oSecurityList.iIdSecurityCheckedSingleMode = GF.iUndefined
                ' Maps a security id (Integer) to its checked flag for multi mode; it is replaced
                ' below by the old table when the previous selection is kept.
                oSecurityList.htIdSecurityCheckedMultiMode = New Hashtable

                'Expand TreeView after reload ?
                blnExpandSelect = False

                'Redraw
                CType(Get_TreeView(), TreeView).BeginUpdate()


                ' When the group already exists, its expanded state and its stored selection must
                ' be read before Remove. Removing it first would lose both the Tag and the
                ' expansion.
                If CType(Get_TreeView(), TreeView).Nodes(GF.iUndefined.ToString) IsNot Nothing Then

                    'Store status expand or collapse
                    blnExpandSelect = CType(Get_TreeView(), TreeView).Nodes(GF.iUndefined.ToString).IsExpanded

                    'Do we keep old selection ?
                    'for example when user update SecurityList and Reload
                    If blnSelectNode = False Then

                        'Get old SecurityIdCheck
                        oSecurityList.iIdSecurityCheckedSingleMode = CType(CType(Get_TreeView(), TreeView).Nodes(GF.iUndefined.ToString).Tag, _
                            GF.SecurityList).iIdSecurityCheckedSingleMode

                        ' Hashtable is a reference type, so the same table that the old Tag held
                        ' is reused, and new ids are added into it.
                        oSecurityList.htIdSecurityCheckedMultiMode = CType(CType(Get_TreeView(), TreeView).Nodes(GF.iUndefined.ToString).Tag, _
                            GF.SecurityList).htIdSecurityCheckedMultiMode

                    End If

                    'We remove After store information
                    'This will collapse the TreeView
                    CType(Get_TreeView(), TreeView).Nodes(GF.iUndefined.ToString).Remove()

                End If

                'Insert new list with new filter
                CType(Get_TreeView(), TreeView).Nodes.Insert(0, GF.iUndefined.ToString, _
                    GF.Get_ListName(oSecurityList), stStockIcon)
                'Set Strong Font
                CType(Get_TreeView(), TreeView).Nodes(GF.iUndefined.ToString).NodeFont = _
                    New Font(GF.oFontMain.Name, GF.oFontMain.Size, _
                    GF.Set_FontStyleAddOnly(GF.oFontMain.Style, FontStyle.Bold))


                ' An empty filter leaves the group with no children, but it is still inserted and
                ' tagged.
                If Not stSQLAllFilter = String.Empty Then

                    'Get all securities like Variable
                    arrstSecurity = stSQLAllFilter.Split(","c)

                    ' Each id is looked up as a key among the children of group "-3". Ids with no
                    ' node there are skipped, so they never enter the multi-mode table.
                    For iLoop = 0 To arrstSecurity.Length - 1
                        'Get Original Security Node
                        If CType(Get_TreeView(), TreeView).Nodes((-3).ToString).Nodes(arrstSecurity(iLoop)) IsNot Nothing Then

                            'Clone node 
                            nodPath = CType(CType(Get_TreeView(), TreeView).Nodes((-3).ToString).Nodes(arrstSecurity(iLoop)).Clone, TreeNode)

                            'Clone Node property if we run under Mono
                            If GF.bRunUnderMono Then
                                ' Under Mono each visible property and the Tag are copied by hand
                                ' from the source node onto the clone, so the copy matches the
                                ' original.
                                With CType(Get_TreeView(), TreeView).Nodes((-3).ToString).Nodes(arrstSecurity(iLoop))
                                    nodPath.Name = .Name
                                    nodPath.BackColor = .BackColor
                                    nodPath.ForeColor = .ForeColor
                                    nodPath.NodeFont = .NodeFont
                                    nodPath.ToolTipText = .ToolTipText
                                    nodPath.Tag = .Tag
                                    nodPath.ImageKey = .ImageKey
                                    nodPath.Checked = .Checked
                                End With
                            End If

                            'Insert Node in List
                            CType(Get_TreeView(), TreeView).Nodes(GF.iUndefined.ToString).Nodes.Add(nodPath)

                            ' With blnSelectNode False, only ids missing from the kept table are
                            ' added as True; kept entries, including False ones, are left as they
                            ' were. Example: ids "12,15,20" with an old table {15: False} give
                            ' {15: False, 12: True, 20: True}, so multi mode later checks 12 and
                            ' 20 but not 15. The ContainsKey test also stops Hashtable.Add from
                            ' failing on a kept key.
                            If blnSelectNode = False Then

                                'We must rebuild template
                                If Not oSecurityList.htIdSecurityCheckedMultiMode.ContainsKey( _
                                    CInt(arrstSecurity(iLoop))) Then

                                    'We add security different than keep list
                                    oSecurityList.htIdSecurityCheckedMultiMode.Add(CInt(arrstSecurity(iLoop)), True)

                                End If

                            Else

                                'We rebuild template
                                oSecurityList.htIdSecurityCheckedMultiMode.Add(CInt(arrstSecurity(iLoop)), True)

                            End If

                        End If
                    Next

                End If

                'Add oSecurityList to Tree
                CType(Get_TreeView(), TreeView).Nodes(GF.iUndefined.ToString).Tag = oSecurityList

                ' Remove collapsed the group, so it is expanded again only if it was open before
                ' the reload.
                If blnExpandSelect = True Then
                    CType(Get_TreeView(), TreeView).Nodes(GF.iUndefined.ToString).Expand()
                End If

                'We start childScreen change
                bGlobalInProgress = True

                ' Single mode checks only the child whose name equals the kept single id. When
                ' blnSelectNode is True that id is still GF.iUndefined, so only a child named with
                ' that value would end up checked.
                If SecuritySetting.oMultiOrSingleMode = GF.MultiOrSingleMode.Single Then

                    'Get  From XML 
                    iId_SecurityVariable = GF.GetXml_KeyInteger(GF.XmlDocReference, stIdSecurityTracker, cG_MsgBox_Caption)

                    'Search The node and check it
                    For Each nodFolder In CType(Get_TreeView(), TreeView).Nodes(GF.iUndefined.ToString).Nodes
                        ' Node names are security ids. A name that is not numeric makes CType
                        ' throw, and the Catch block handles it.
                        If CType(nodFolder.Name, Integer) = oSecurityList.iIdSecurityCheckedSingleMode Then
                            nodFolder.Checked = True
                        Else
                            nodFolder.Checked = False
                        End If
                    Next

                Else

                    'Get  From XML 
                    iId_SecurityVariable = GF.GetXml_KeyInteger(GF.XmlDocReference, stIdMultiSelectSecurity, cG_MsgBox_Caption)

                    'Search The node and check it
                    For Each nodFolder In CType(Get_TreeView(), TreeView).Nodes(GF.iUndefined.ToString).Nodes
                        'Check node Security selected
                        If oSecurityList.htIdSecurityCheckedMultiMode.ContainsKey( _
                            CType(nodFolder.Name, Integer)) Then
                            ' Multi mode copies each child's stored flag from the table, so
                            ' unchecked choices from before the reload are restored.
                            nodFolder.Checked = CType(oSecurityList.htIdSecurityCheckedMultiMode.Item(CType(nodFolder.Name, _
                                Integer)), Boolean)
                        Else
                            ' A child with no entry in the table defaults to checked.
                            nodFolder.Checked = True
                        End If
                    Next

                End If

                ' Runs only when the XML key read above returns GF.iUndefined. The top-level node
                ' named with that value, which is the group just inserted, is checked and
                ' highlighted. Every other top-level node is unchecked, recolored and collapsed.
                If iId_SecurityVariable = GF.iUndefined Then

                    'Check best Idsecurity check
                    For Each nodFolder In CType(Get_TreeView(), TreeView).Nodes
                        ' Every top-level node name is converted to Integer here, so all group
                        ' keys in the tree must be numeric strings.
                        If CType(nodFolder.Name, Integer) = iId_SecurityVariable Then
                            nodFolder.Checked = True
                            nodFolder.ForeColor = GesFineColor.ColorTextSelect
                            'node Expand
                            If SecuritySetting.oMultiOrSingleMode = GF.MultiOrSingleMode.Single Then
                                ' The matching group is expanded only in single mode; in multi
                                ' mode its expansion is left as set above.
                                nodFolder.Expand()
                            End If
                        Else
                            nodFolder.Checked = False
                            nodFolder.ForeColor = GesFineColor.ColorText
                            'Collapse all others nodes
                            nodFolder.Collapse()
                        End If
                    Next

                End If

                'We end childScreen change
                bGlobalInProgress = False

                'Redraw
                CType(Get_TreeView(), TreeView).EndUpdate()

            End If

        Catch ex
            ' The progress flag is cleared and EndUpdate is called here too, so an error does not
            ' leave the tree frozen or the flag stuck. The full stack trace is then shown through
            ' GF.oMsg.
            bGlobalInProgress = False
            CType(Get_TreeView(), TreeView).EndUpdate()
            GF.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cG_MsgBox_Caption, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region "Thread Live"

    ''' <summary>
    ''' Rebuilds the group keyed GF.iLivePortfolio from rows of the live portfolio table. It uses
    ''' the same selection-keeping and check rules as the closing group, but its position depends on
    ''' whether group "-1" exists.
    ''' </summary>
    Private Sub AddSecurityThreadLive(ByVal blnSelectNode As Boolean)
        Dim iId_SecurityVariable As Integer
        Dim rowPortfolio As DataRow
        Dim nodFolder As TreeNode
        Dim stSecurityAll As String
        Dim oSecurityList As GF.SecurityList
        Dim stFilter As String
        Dim stSQLAllFilter As String
        Dim stSQL As String
        Dim arrstSecurity As String()
        Dim iLoop As Integer
        Dim nodPath As TreeNode
        Dim intTreeIndex As Integer
        Dim blnExpandSelect As Boolean
        Dim ex As Exception

        Try
            ' Also needs the live portfolio table to be present in GF.oDataSetLive; without it the
            ' method does nothing.
            If Not Disposing AndAlso Not IsDisposed AndAlso Created AndAlso Not GF.oDataSetLive.Tables( _
                stTableLivePortfolio) Is Nothing Then

                'Get all Id Security
                stSecurityAll = String.Empty

                'Select Security
                For Each rowPortfolio In GF.oDataSetLive.Tables(stTableLivePortfolio).Rows
                    ' Deleted rows are skipped because reading their columns throws. Rows whose
                    ' stColumn_SQLReload value is DBNull are skipped too, so only those rows give
                    ' ids.
                    If Not rowPortfolio.RowState = DataRowState.Deleted AndAlso Not rowPortfolio(stColumn_SQLReload) Is DBNull.Value Then

                        'Get Security
                        If stSecurityAll = String.Empty Then
                            stSecurityAll = rowPortfolio(stColumn_IdSecurity).ToString
                        Else
                            ' Ids are joined with srComma and later split on ','. Example: rows 7
                            ' and 9 give "7" and then "7,9".
                            stSecurityAll = stSecurityAll & srComma & rowPortfolio(stColumn_IdSecurity).ToString
                        End If

                    End If
                Next

                If Not Get_SearchTextBox().Text = String.Empty Then
                    ' Here stSQLAllFilter holds the quoted search text, not an id list; it is
                    ' reused as the value inserted between the sblTextSearch fragments.
                    stSQLAllFilter = GF.SQLQuoteSecure(Get_SearchTextBox().Text)

                    stSQL = sblTextSearch1 & _
                        stSQLAllFilter & _
                        sblTextSearch2 & _
                        stSQLAllFilter & _
                        sblTextSearch3 & _
                        stSQLAllFilter & _
                        sblTextSearch4 & _
                        stSQLAllFilter & _
                        sblTextSearch5 & _
                        stSQLAllFilter & _
                        sblTextSearch6 & _
                        stSQLAllFilter & _
                        sblTextSearch7 & _
                        stSQLAllFilter & _
                        swrEnd
                    GF.LoadTableBddInTableDts(stTableSecuritiesCurrenciesFee, stSQL, GF.oConnection, GF.oDataSetMain, Nothing)
                    ' The ids found by the search are merged into the portfolio id list with
                    ' OR_FILTER, and the result replaces stSecurityAll.
                    stFilter = GF.Get_SQLWhereFromDataTable(stColumn_IdSecurity, stTableSecuritiesCurrenciesFee, _
                        GF.oDataSetMain, True)

                    'Filter Portfolio with Search Text
                    stSecurityAll = GF.Get_ListFilter(stSecurityAll, stFilter, GF.FilterType.OR_FILTER)

                End If


                'Current SecurityList structure
                oSecurityList.iIdList = GF.iLivePortfolio
                ' This list is tagged as the live list with id GF.iLivePortfolio; GF.Get_ListName
                ' builds the group caption from these fields.
                oSecurityList.eSList = GF.SList.Live
                oSecurityList.stList = String.Empty
                oSecurityList.stNote = String.Empty

                'Structure to rebuild SecurityList
                oSecurityList.iIdSecurityCheckedSingleMode = GF.iUndefined
                oSecurityList.htIdSecurityCheckedMultiMode = New Hashtable()

                'Expand TreeView after reload ?
                blnExpandSelect = False

                'Redraw
                CType(Get_TreeView(), TreeView).BeginUpdate()

                ' As in the closing group, the expanded state and the kept selection are read from
                ' the old node before it is removed.
                If CType(Get_TreeView(), TreeView).Nodes(GF.iLivePortfolio.ToString) IsNot Nothing Then

                    'Store status expand or collapse
                    blnExpandSelect = CType(Get_TreeView(), TreeView).Nodes(GF.iLivePortfolio.ToString).IsExpanded

                    'Do we keep old selection ?
                    'for example when user update SecurityList and Reload
                    If blnSelectNode = False Then

                        'Get old SecurityIdCheck
                        oSecurityList.iIdSecurityCheckedSingleMode = _
                            CType(CType(Get_TreeView(), TreeView).Nodes(GF.iLivePortfolio.ToString).Tag, _
                            GF.SecurityList).iIdSecurityCheckedSingleMode
                        'Get Old list to compare with new node
                        oSecurityList.htIdSecurityCheckedMultiMode = _
                            CType(CType(Get_TreeView(), TreeView).Nodes(GF.iLivePortfolio.ToString).Tag, _
                            GF.SecurityList).htIdSecurityCheckedMultiMode

                    End If

                    'We remove After store information
                    'This will collapse the TreeView
                    CType(Get_TreeView(), TreeView).Nodes(GF.iLivePortfolio.ToString).Remove()

                End If

                'Reload order in TreeView
                If Not CType(Get_TreeView(), TreeView).Nodes((-1).ToString) Is Nothing Then
                    ' The live group goes right after group "-1" when that group exists, at index
                    ' 1. Otherwise it goes first, at index 0.
                    intTreeIndex = 1
                Else
                    intTreeIndex = 0
                End If

                'Insert new list with new filter
                CType(Get_TreeView(), TreeView).Nodes.Insert(intTreeIndex, GF.iLivePortfolio.ToString, _
                    GF.Get_ListName(oSecurityList), stLiveIcon)
                'Set Strong Font
                CType(Get_TreeView(), TreeView).Nodes(GF.iLivePortfolio.ToString).NodeFont = _
                    New Font(GF.oFontMain.Name, GF.oFontMain.Size, _
                    GF.Set_FontStyleAddOnly(GF.oFontMain.Style, FontStyle.Bold))

                ' An empty portfolio and no search result leave the live group with no children.
                If Not stSecurityAll = String.Empty Then

                    'Get all securities like Variable
                    arrstSecurity = stSecurityAll.Split(","c)

                    ' Ids that have no matching child in group "-3" are skipped, so they never get
                    ' a node or a table entry.
                    For iLoop = 0 To arrstSecurity.Length - 1
                        'Get Original Security Node
                        If CType(Get_TreeView(), TreeView).Nodes((-3).ToString).Nodes(arrstSecurity(iLoop)) IsNot Nothing Then

                            'Clone node 
                            nodPath = CType(CType(Get_TreeView(), TreeView).Nodes((-3).ToString).Nodes(arrstSecurity(iLoop)).Clone, TreeNode)

                            'Clone Node property if we run under Mono
                            If GF.bRunUnderMono Then
                                ' Under Mono the source node's properties and Tag are copied onto
                                ' the clone explicitly.
                                With CType(Get_TreeView(), TreeView).Nodes((-3).ToString).Nodes(arrstSecurity(iLoop))
                                    nodPath.Name = .Name
                                    nodPath.BackColor = .BackColor
                                    nodPath.ForeColor = .ForeColor
                                    nodPath.NodeFont = .NodeFont
                                    nodPath.ToolTipText = .ToolTipText
                                    nodPath.Tag = .Tag
                                    nodPath.ImageKey = .ImageKey
                                    nodPath.Checked = .Checked
                                End With
                            End If

                            'Insert Node in List
                            CType(Get_TreeView(), TreeView).Nodes(GF.iLivePortfolio.ToString).Nodes.Add(nodPath)

                            ' With blnSelectNode False, ids not yet in the kept table are added as
                            ' checked and existing entries are left as they were. With True, every
                            ' id is added fresh as checked.
                            If blnSelectNode = False Then

                                'We must rebuild template 
                                If Not oSecurityList.htIdSecurityCheckedMultiMode.ContainsKey( _
                                    CInt(arrstSecurity(iLoop))) Then

                                    'We add Security different than keep list
                                    oSecurityList.htIdSecurityCheckedMultiMode.Add(CInt(arrstSecurity(iLoop)), True)

                                End If
                            Else

                                'We rebuild template
                                oSecurityList.htIdSecurityCheckedMultiMode.Add(CInt(arrstSecurity(iLoop)), True)

                            End If

                        End If
                    Next

                End If

                'Add oSecurityList to Tree
                CType(Get_TreeView(), TreeView).Nodes(GF.iLivePortfolio.ToString).Tag = oSecurityList

                ' Reopens the live group only if it was expanded before the rebuild.
                If blnExpandSelect = True Then
                    CType(Get_TreeView(), TreeView).Nodes(GF.iLivePortfolio.ToString).Expand()
                End If

                'We start childScreen change
                bThreadLiveInProgress = True

                ' This section is wrapped in bThreadLiveInProgress rather than bGlobalInProgress,
                ' so the two rebuilds raise separate flags while checks change.
                If SecuritySetting.oMultiOrSingleMode = GF.MultiOrSingleMode.Single Then

                    'Get  From XML 
                    iId_SecurityVariable = GF.GetXml_KeyInteger(GF.XmlDocReference, stIdSecurityTracker, cG_MsgBox_Caption)

                    'Search The node and check it
                    For Each nodFolder In CType(Get_TreeView(), TreeView).Nodes(GF.iLivePortfolio.ToString).Nodes
                        ' Only the child matching the kept single id is checked; all other
                        ' children are unchecked.
                        If CType(nodFolder.Name, Integer) = oSecurityList.iIdSecurityCheckedSingleMode Then
                            nodFolder.Checked = True
                        Else
                            nodFolder.Checked = False
                        End If
                    Next

                Else

                    'Get  From Xml
                    iId_SecurityVariable = GF.GetXml_KeyInteger(GF.XmlDocReference, stIdMultiSelectSecurity, cG_MsgBox_Caption)

                    'Search The node and check it
                    For Each nodFolder In CType(Get_TreeView(), TreeView).Nodes(GF.iLivePortfolio.ToString).Nodes
                        'Check node Security selected
                        If oSecurityList.htIdSecurityCheckedMultiMode.ContainsKey( _
                            CType(nodFolder.Name, Integer)) Then
                            ' Restores each stored multi-mode flag; a child with no entry defaults
                            ' to checked.
                            nodFolder.Checked = CType(oSecurityList.htIdSecurityCheckedMultiMode.Item(CType(nodFolder.Name, _
                                Integer)), Boolean)
                        Else
                            nodFolder.Checked = True
                        End If
                    Next

                End If

                ' Runs only when the XML key equals GF.iLivePortfolio. The live group is then
                ' checked and highlighted, and every other top-level node is unchecked, recolored
                ' and collapsed.
                If iId_SecurityVariable = GF.iLivePortfolio Then

                    'Check best Idsecurity check
                    For Each nodFolder In CType(Get_TreeView(), TreeView).Nodes
                        If CType(nodFolder.Name, Integer) = iId_SecurityVariable Then
                            nodFolder.Checked = True
                            nodFolder.ForeColor = GesFineColor.ColorTextSelect
                            'node Expand
                            If SecuritySetting.oMultiOrSingleMode = GF.MultiOrSingleMode.Single Then
                                ' The matching group is expanded only in single mode.
                                nodFolder.Expand()
                            End If
                        Else
                            nodFolder.Checked = False
                            nodFolder.ForeColor = GesFineColor.ColorText
                            'Collapse all others nodes
                            nodFolder.Collapse()
                        End If
                    Next

                End If

                'We end childScreen change
                bThreadLiveInProgress = False

                'Redraw
                CType(Get_TreeView(), TreeView).EndUpdate()

            End If

        Catch ex
            ' Clears the live progress flag and ends the tree update before showing the error and
            ' stack trace.
            bThreadLiveInProgress = False
            CType(Get_TreeView(), TreeView).EndUpdate()
            GF.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cG_MsgBox_Caption, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region "Icon"

    ''' <summary>
    ''' Picks an icon from the signs of the two price sources. Closing and live both positive give
    ''' stCoolIcon. Only closing positive gives stClockIcon. Only live positive gives
    ''' stLiveClockIcon. Neither positive gives stLiveEyeIcon. Example: closing 3 and live 0 give
    ''' the clock icon. The chosen key is also returned through stIcon.
    ''' </summary>
    Public Function Get_SecurityIcon(ByVal oImageList As ImageList, _
        ByVal strSecurity As GF.SecurityStock, _
        Optional ByRef stIcon As String = Nothing) As Image

        Try

            Dim oImage As Image = Nothing

            ' A source counts as present only when it is greater than zero; zero and negative
            ' values are treated alike.
            If strSecurity.iSourcePriceClosing > 0 AndAlso _
                strSecurity.iSourcePriceLive > 0 Then
                ' stIcon is assigned before the image lookup, so the key is already set even if
                ' reading oImageList fails.
                stIcon = stCoolIcon
                Return oImageList.Images(stCoolIcon)
            End If

            If strSecurity.iSourcePriceClosing > 0 AndAlso _
                strSecurity.iSourcePriceLive <= 0 Then
                stIcon = stClockIcon
                Return oImageList.Images(stClockIcon)
            End If

            If strSecurity.iSourcePriceClosing <= 0 AndAlso _
                strSecurity.iSourcePriceLive > 0 Then
                stIcon = stLiveClockIcon
                Return oImageList.Images(stLiveClockIcon)
            End If

            ' Reached only when neither source is positive.
            stIcon = stLiveEyeIcon
            Return oImageList.Images(stLiveEyeIcon)

        Catch ex As Exception
            ' Any failure, such as a missing image list, yields Nothing instead of an exception.
            Return Nothing
        End Try

    End Function

#End Region

End Class
