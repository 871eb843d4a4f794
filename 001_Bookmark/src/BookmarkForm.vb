' Shows the bookmarks of the selected holder as a two-level tree. Top-level nodes group bookmarks
' by plugin key, and a default-holder node is inserted first; each child node is one bookmark
' whose BddMod.Bookmark record sits in Tag. Handler_F_BM wires the events, Translate_F_BM and
' Presentation_F_BM set texts, icons and colors, and LoadBookmarks rebuilds the tree from a query.
' Add, modify, delete and default-holder actions write SQL through oConnection and then patch the
' tree in place rather than reloading it, so node keys (plugin key at level 0, bookmark id as text
' at level 1) must stay in step with the database rows. A picture box acts as a drag splitter that
' resizes the first row of the main table layout and saves that height to XML.
Imports System.Data.SQLite
Imports GesFineClass
Imports GesFineBdd
Imports GesFineIcon
Imports GesFineMsg

Public Class BookmarkForm
#Region "Variables"
    ''' <summary>
    ''' Height tracked during a splitter drag. Mouse down sets it to the first row height minus 7,
    ''' each accepted mouse move replaces it, and mouse up writes it back plus 7.
    ''' </summary>
    Private i_oldheight As Integer
    ''' <summary>
    ''' Y position inside the separator where the drag began. Mouse move measures its offset from
    ''' this value, so it only has meaning between mouse down and mouse up.
    ''' </summary>
    Private i_oldY As Integer
    ''' <summary>
    ''' Placeholder picture box that stays docked in Panel2 while the real separator floats during a
    ''' drag. Mouse down creates it and mouse up disposes it and sets it to Nothing.
    ''' </summary>
    Private PB_Splitter As PictureBox
    ''' <summary>
    ''' One tooltip shared by the whole tree; its text is swapped in place to the notes of whichever
    ''' bookmark is under the mouse.
    ''' </summary>
    Private ToolTip_F_BM As New ToolTip
    ''' <summary>
    ''' Index of the child node whose notes the tooltip currently shows, or -1 when none. Mouse move
    ''' compares against it so the tooltip is only reset when the hovered bookmark changes.
    ''' </summary>
    Private i_lastnodeindexhover As Integer = -1
#End Region


#Region "Opérations sur les bookmarks"
    ''' <summary>
    ''' Attaches every event handler. The Created test means handlers are only added while the
    ''' control has not yet been created, so a call made after that attaches nothing a second time.
    ''' </summary>
    Public Sub Handler_F_BM()
        Try
            If Not Me.Created Then
                AddHandler L_B.Click, AddressOf Event_Click_L_B_F_BM
                AddHandler Split_Bookmark.Panel1.Click, AddressOf Event_Panel1_Click_F_BM
                AddHandler ContextMenu_B.Opening, AddressOf Event_Opening_F_BM
                AddHandler TV_B.DrawNode, AddressOf Event_DrawNode_F_BM
                AddHandler TV_B.NodeMouseClick, AddressOf Event_NodeMouseClick_F_BM
                AddHandler TV_B.MouseMove, AddressOf Event_TreeViewMouseMove_F_BM
                AddHandler TV_B.AfterSelect, AddressOf Event_AfterSelect_F_BM
                AddHandler Btn_B_Add.Click, AddressOf Event_Click_BtnAdd_F_BM
                AddHandler Btn_B_Modify.Click, AddressOf Event_Click_BtnModify_F_BM
                AddHandler Btn_B_Delete.Click, AddressOf Event_Click_BtnDelete_F_BM
                AddHandler Btn_B_Collapse.Click, AddressOf Event_Click_BtnCollapse_F_BM
                AddHandler Btn_B_Expand.Click, AddressOf Event_Click_BtnExpand_F_BM
                AddHandler Tool_B.MouseHover, AddressOf Event_TabMouseHover_F_BM
                AddHandler TSMI_B_Modify.Click, AddressOf Event_Click_TSMI_B_Modify_F_BM
                AddHandler TSMI_B_Collapse.Click, AddressOf Event_Click_TSMI_B_Collapse_F_BM
                AddHandler TSMI_B_Expand.Click, AddressOf Event_Click_TSMI_B_Expand_F_BM
                AddHandler TSMI_B_Add.Click, AddressOf Event_Click_TSMI_B_Add_F_BM
                AddHandler TSMI_B_Delete.Click, AddressOf Event_Click_TSMI_B_Delete_F_BM
                AddHandler TSMI_B_HolderDefault.Click, AddressOf Event_Click_TSMI_B_HolderDefault_F_BM
                AddHandler PB_BSeparator.MouseDown, AddressOf Event_MouseDown_PBS_F_BM
                AddHandler PB_BSeparator.MouseMove, AddressOf Event_MouseMove_PBS_F_BM
                AddHandler PB_BSeparator.MouseUp, AddressOf Event_MouseUp_PBS_F_BM
            End If

        Catch ex As Exception
            ' Failures are shown as a dialog with message and stack trace instead of propagating;
            ' the same catch pattern closes nearly every handler below.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PRGM, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region "General"
    Public Delegate Sub Translate_F_BMDelegateHandler(ByVal oF_BM As BookmarkForm)
    ''' <summary>
    ''' Delegate instance bound to Translate_F_BM so the method can be passed around or invoked as a
    ''' Sub. VB's relaxed delegate conversion accepts the Function target, and its Boolean result is
    ''' discarded when called this way.
    ''' </summary>
    Public Translate_F_BMDelegate As New Translate_F_BMDelegateHandler(AddressOf Translate_F_BM)
    ''' <summary>
    ''' Sets every caption from oRM resource strings on the instance passed in, which need not be
    ''' Me. Any failed lookup makes it return False, and the captions after the failing one keep
    ''' their old text.
    ''' </summary>
    Public Function Translate_F_BM(ByVal oF_BM As BookmarkForm) As Boolean
        Try
            oF_BM.L_B.Text = oRM.GetString(PRGM)
            oF_BM.Btn_B_Add.Text = oRM.GetString(LBL_ADD)
            oF_BM.Btn_B_Modify.Text = oRM.GetString(LBL_MODIFY)
            oF_BM.Btn_B_Delete.Text = oRM.GetString(LBL_DELETE)
            oF_BM.Btn_B_Collapse.Text = oRM.GetString(LBL_COLLAPSE)
            oF_BM.Btn_B_Expand.Text = oRM.GetString(LBL_EXPAND)
            oF_BM.TSMI_B_Modify.Text = oRM.GetString(LBL_MODIFY)
            oF_BM.TSMI_B_Collapse.Text = oRM.GetString(LBL_COLLAPSE)
            oF_BM.TSMI_B_Expand.Text = oRM.GetString(LBL_EXPAND)
            oF_BM.TSMI_B_Add.Text = oRM.GetString(LBL_ADD)
            oF_BM.TSMI_B_Delete.Text = oRM.GetString(LBL_DELETE)
            oF_BM.TSMI_B_HolderDefault.Text = oRM.GetString(LBL_DEFAULT_HOLDER)
            ' Plugin tables are refreshed only once the window handle exists, so translating
            ' before the control is shown skips that step.
            If oF_BM.IsHandleCreated Then Update_PluginTables(PRGM)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    Public Delegate Sub Presentation_F_BMDelegateHandler(ByVal oF_BM As BookmarkForm)
    Public Presentation_F_BMDelegate As New Presentation_F_BMDelegateHandler(AddressOf Presentation_F_BM)
    ''' <summary>
    ''' Applies font, scaling, tooltip timing, icons and colors to the given instance, returning
    ''' False on the first error; steps after the failing one are then skipped.
    ''' </summary>
    Public Function Presentation_F_BM(ByVal oF_BM As BookmarkForm) As Boolean
        Try
            oF_BM.Font = oFontMain
            ' Scaling reads the parent of the hosting form as a TableLayoutPanel, so the control
            ' must already sit inside its form; with no ParentForm this line raises and the method
            ' returns False.
            Set_ScalePanel(oF_BM, oF_BM.Controls, CType(oF_BM.ParentForm.Parent, TableLayoutPanel))

            'Initialisation of tool tip
            ToolTip_F_BM.InitialDelay = 1200
            ToolTip_F_BM.AutoPopDelay = 10000

            ' Nodes pick their icons by key (IMG_PLGN, IMG_BOOKMARK) from this list, so those keys
            ' must exist in ImageList_b.
            oF_BM.TV_B.ImageList = oIcon.ImageList_b

            'boutons du panel 1
            oF_BM.Btn_B_Add.Image = oIcon.ImageList_generic.Images(IMAGEINDEXADDUP)
            oF_BM.Btn_B_Modify.Image = oIcon.ImageList_generic.Images(IMAGEINDEXMODIFY)
            oF_BM.Btn_B_Delete.Image = oIcon.ImageList_generic.Images(IMAGEINDEXDELETEUP)
            oF_BM.Btn_B_Collapse.Image = oIcon.ImageList_generic.Images(IMAGEINDEXCOLLAPSEUP)
            oF_BM.Btn_B_Expand.Image = oIcon.ImageList_generic.Images(IMAGEINDEXEXPANDUP)

            oF_BM.TSMI_B_Add.Image = oIcon.ImageList_generic.Images(IMAGEINDEXADDUP)
            oF_BM.TSMI_B_Modify.Image = oIcon.ImageList_generic.Images(IMAGEINDEXMODIFY)
            oF_BM.TSMI_B_Delete.Image = oIcon.ImageList_generic.Images(IMAGEINDEXDELETEUP)
            oF_BM.TSMI_B_Collapse.Image = oIcon.ImageList_generic.Images(IMAGEINDEXCOLLAPSEUP)
            oF_BM.TSMI_B_Expand.Image = oIcon.ImageList_generic.Images(IMAGEINDEXEXPANDUP)

            'Background Split of Bookmark and Note
            Color_PluginSelect(oF_BM.Split_Bookmark, GesFineColor.ColorBackBookmark)
            oF_BM.TV_B.BackColor = GesFineColor.ColorBack
            oF_BM.L_B.ForeColor = GesFineColor.ColorTextTitle
            oF_BM.TV_B.ForeColor = GesFineColor.ColorText
            oF_BM.Tool_B.Cursor = Cursors.Default

            'Color Splitter
            Dim oBitmap As New Bitmap(oF_BM.PB_BSeparator.Width, oF_BM.PB_BSeparator.Height, Imaging.PixelFormat.Format32bppArgb)
            Dim oGraphic As Graphics = Graphics.FromImage(oBitmap)
            With oGraphic
                .FillRectangle(New Drawing2D.LinearGradientBrush(New Rectangle(0, 0, oF_BM.PB_BSeparator.Width, oF_BM.PB_BSeparator.Height), SystemColors.Control, SystemColors.ControlDark, Drawing2D.LinearGradientMode.Vertical), New Rectangle(0, 0, oF_BM.PB_BSeparator.Width, oF_BM.PB_BSeparator.Height))
            End With
            oGraphic.Dispose()
            oF_BM.PB_BSeparator.BackgroundImage = oBitmap

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "Bookmarks"
    Public Delegate Sub LoadBookmarkDelegateHandler()
    ''' <summary>
    ''' Delegate instance bound to LoadBookmarks, letting other code trigger a full rebuild of the
    ''' tree through it.
    ''' </summary>
    Public LoadBookmarkDelegate As New LoadBookmarkDelegateHandler(AddressOf LoadBookmarks)

    ''' <summary>
    ''' Rebuilds the whole tree for the selected holder. Rows are grouped into level-0 nodes by
    ''' comparing each row's plugin key with the previous one, so the ORDER BY on plugin key is what
    ''' keeps every plugin in a single group. Each row becomes a child node, and the default-holder
    ''' node is added on top at the end.
    ''' </summary>
    Private Sub LoadBookmarks()
        Try
            Dim i_holder As Integer
            Dim s_keyplugin As String
            Dim st_bookmark As BddMod.Bookmark

            'Load of data
            i_holder = CInt(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(oPlugin.Info.DirectoryPath, DIR_PLUGIN_BOOKMARK), CLASS_HOLDER), NMSPC_PLUG_BOOKMARK, CLASS_HOLDER_GETSELECTED))

            Dim stSQLCmd As String = ""
            ' Bookmarks are left-joined to the plugin-main table on plugin key. The join is
            ' completed with SQL_JOIN_LASTSELECTED plus the last-selected id from the XML
            ' reference, so rows can carry BK_LASTSELECTED. Rows are filtered to the holder and
            ' sorted by plugin key, then text; for holder 3 the filter reads holder = 3.
            stSQLCmd = "SELECT * FROM " & TB_BOOKMARKS & " LEFT JOIN " & TB_PLUGINMAIN & " ON " & TB_BOOKMARKS & "." & PLGNM_KEY & " = " & TB_PLUGINMAIN & "." & PLGNM_KEY & SQL_JOIN_LASTSELECTED & GetXml_KeyInteger(XmlDocReference, XML_LASTSELECTED_ID, String.Empty) & _
                " WHERE " & TB_BOOKMARKS & "." & PLGNM_HOLDER & " = " & i_holder & " ORDER BY " & _
                TB_BOOKMARKS & "." & PLGNM_KEY & ", " & TB_BOOKMARKS & "." & BK_TEXT

            ' Results are placed in oDataSetMain as table TB_BOOKMARKS only for the length of this
            ' build; the table is removed again once the tree is filled.
            LoadTableBddInTableDts(TB_BOOKMARKS, stSQLCmd, oConnection, oDataSetMain)

            'Add in treeview
            TV_B.SuspendLayout()
            TV_B.BeginUpdate()
            TV_B.Nodes.Clear()

            Dim o_lastbookmarkexpanded As TreeNode = Nothing
            s_keyplugin = Get_PluginMainSelected()
            Dim s_lastkeyplugin As String = ""
            Dim s_valueSeal As EncryptData
            ' One EncryptData is built from Get_StringId of 0 and of the holder id. Every note in
            ' this holder is decrypted with it, so notes depend on the holder they were saved
            ' under.
            s_valueSeal = New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(i_holder, Integer.MaxValue))
            For Each ro_row As DataRow In oDataSetMain.Tables(TB_BOOKMARKS).Rows
                ' A new group node is created only when the key differs from the previous row. For
                ' example, rows keyed A, A, B give parent A with two children, then parent B.
                If ro_row.Item(PLGNM_KEY).ToString <> s_lastkeyplugin Then
                    s_lastkeyplugin = ro_row.Item(PLGNM_KEY).ToString
                    ' The group's Tag record has id 0 and empty notes and parameters. Other
                    ' handlers use iIdBookmark > 0 to tell a real bookmark from a group node.
                    st_bookmark.iIdBookmark = 0
                    st_bookmark.iIdHolder = i_holder
                    st_bookmark.stKeyPlugin = s_lastkeyplugin
                    st_bookmark.stText = GetText_PluginWithSubPlugin(s_lastkeyplugin)
                    st_bookmark.stNotesDecrypted = String.Empty
                    st_bookmark.stNotesCrypted = String.Empty
                    st_bookmark.stParameters = String.Empty
                    Add_PluginInTreeView(st_bookmark)
                    Me.TV_B.Nodes(s_lastkeyplugin).ForeColor = GesFineColor.ColorLink
                End If
                st_bookmark.iIdBookmark = CInt(ro_row.Item(BK_ID))
                st_bookmark.iIdHolder = i_holder
                st_bookmark.stKeyPlugin = s_lastkeyplugin
                st_bookmark.stText = ro_row.Item(BK_TEXT).ToString
                st_bookmark.stNotesCrypted = ro_row.Item(BK_NOTESCRYPTED).ToString
                ' Only non-null encrypted notes are decrypted; a null column gives empty decrypted
                ' notes, and ToString on DBNull already left stNotesCrypted empty.
                If ro_row.Item(BK_NOTESCRYPTED) IsNot DBNull.Value Then
                    st_bookmark.stNotesDecrypted = s_valueSeal.DecryptData(ro_row.Item(BK_NOTESCRYPTED).ToString)
                Else
                    st_bookmark.stNotesDecrypted = String.Empty
                End If
                st_bookmark.stParameters = ro_row.Item(BK_PARAMETERS).ToString
                ' The child key is the bookmark id as text. Add, modify and delete find the node
                ' again through Nodes(plugin key).Nodes(id), so this key must match BK_ID.
                Me.TV_B.Nodes(s_lastkeyplugin).Nodes.Add(st_bookmark.iIdBookmark.ToString, st_bookmark.stText, IMG_BOOKMARK)
                ' Bookmark behaves as a structure here, since its fields are set without New and
                ' the variable is reused. Tag therefore receives a boxed copy, and later changes
                ' to st_bookmark in this loop do not reach nodes already added.
                Me.TV_B.Nodes(s_lastkeyplugin).Nodes(st_bookmark.iIdBookmark.ToString).Tag = st_bookmark
                ' The bookmark whose id equals its row's BK_LASTSELECTED has its group expanded
                ' and gets the visited color. It is also remembered so it can be scrolled into
                ' view once updating ends.
                If ro_row.Item(BK_LASTSELECTED) IsNot DBNull.Value AndAlso st_bookmark.iIdBookmark = CInt(ro_row.Item(BK_LASTSELECTED)) Then
                    Me.TV_B.Nodes(s_lastkeyplugin).Expand()
                    Me.TV_B.Nodes(s_lastkeyplugin).Nodes(st_bookmark.iIdBookmark.ToString).ForeColor = GesFineColor.ColorLinkVisited
                    o_lastbookmarkexpanded = Me.TV_B.Nodes(s_lastkeyplugin).Nodes(st_bookmark.iIdBookmark.ToString)
                Else
                    Me.TV_B.Nodes(s_lastkeyplugin).Nodes(st_bookmark.iIdBookmark.ToString).ForeColor = GesFineColor.ColorLink
                End If
            Next

            'Default holder
            st_bookmark.iIdBookmark = 0
            st_bookmark.iIdHolder = i_holder
            st_bookmark.stKeyPlugin = PLGNMDFRNM
            st_bookmark.stText = oRM.GetString(PLGNMDFRNM)
            st_bookmark.stNotesDecrypted = String.Empty
            st_bookmark.stNotesCrypted = String.Empty
            st_bookmark.stParameters = String.Empty
            Me.TV_B.Nodes.Insert(0, st_bookmark.stKeyPlugin, st_bookmark.stText, IMG_BOOKMARK)
            Me.TV_B.Nodes(st_bookmark.stKeyPlugin).Tag = st_bookmark
            ' The default-holder node shows the visited color only when it is the currently
            ' selected main plugin.
            If PLGNMDFRNM = s_keyplugin Then
                Me.TV_B.Nodes(st_bookmark.stKeyPlugin).ForeColor = GesFineColor.ColorLinkVisited
            Else
                Me.TV_B.Nodes(st_bookmark.stKeyPlugin).ForeColor = GesFineColor.ColorLink
            End If

            ' The temporary table is dropped so the next load can create TB_BOOKMARKS again in the
            ' shared dataset.
            oDataSetMain.Tables.Remove(TB_BOOKMARKS)

            TV_B.EndUpdate()
            TV_B.ResumeLayout()
            ' Scrolling to the last selected bookmark happens after EndUpdate and ResumeLayout, on
            ' the finished tree.
            If o_lastbookmarkexpanded IsNot Nothing Then o_lastbookmarkexpanded.EnsureVisible()

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PRGM, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Enables the default-holder menu item only for a real bookmark (id above 0) or the
    ''' default-holder node, the same test Event_MenuHolderDefault_Click_F_BM applies. With no
    ''' selected node the item keeps its previous state.
    ''' </summary>
    Private Sub Event_Opening_F_BM(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            If TV_B.SelectedNode IsNot Nothing Then
                Dim st_bookmark As BddMod.Bookmark = CType(TV_B.SelectedNode.Tag, BddMod.Bookmark)
                If st_bookmark.iIdBookmark > 0 OrElse st_bookmark.stKeyPlugin = PLGNMDFRNM Then
                    TSMI_B_HolderDefault.Enabled = True
                Else
                    TSMI_B_HolderDefault.Enabled = False
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PRGM, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Owner-draws hovered nodes with an underlined copy of their font and lets default drawing
    ''' handle the rest. The state test is an equality, so a node that is hot and also selected or
    ''' focused takes the Else branch and gets the plain tree font.
    ''' </summary>
    Private Sub Event_DrawNode_F_BM(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs)
        Try
            Dim myTreeView As System.Windows.Forms.TreeView = CType(sender, System.Windows.Forms.TreeView)

            If e.State = TreeNodeStates.Hot Then
                'Draw the background and node text with the desired 
                Dim nodeFont As Font = e.Node.NodeFont
                If nodeFont Is Nothing Then nodeFont = myTreeView.Font
                ' The font is set only when it changes: under Mono every assignment repaints the node (and calls DrawNode again).
                Dim oFontHot As New Font(nodeFont.Name, nodeFont.Size, BddMod.Set_FontStyleAddOnly(nodeFont.Style, FontStyle.Underline))
                If Not oFontHot.Equals(e.Node.NodeFont) Then e.Node.NodeFont = oFontHot
                ' The text is first drawn in the tree's back color at the node's position; default
                ' drawing then paints the node over it with the underlined font.
                e.Graphics.DrawString(e.Node.Text, nodeFont, New SolidBrush(myTreeView.BackColor), e.Bounds.Left, e.Bounds.Top)
                e.DrawDefault = True
            Else
                ' Non-hot nodes are set back to the tree's font, which removes the underline. As
                ' in the hot branch, the assignment only happens when the font differs.
                If Not CType(sender, System.Windows.Forms.TreeView).Font.Equals(e.Node.NodeFont) Then e.Node.NodeFont = CType(sender, System.Windows.Forms.TreeView).Font
                e.DrawDefault = True
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PRGM, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' A left click right of one indent width activates the node: it is marked visited, its plugin
    ''' is selected with the stored parameters, Enter is sent, and its text is kept in
    ''' stNameOfSelectedBookmark. With Indent 19, a click at X 10 is ignored and one at X 40
    ''' activates. Group nodes activate too, with empty parameters. Any other button only selects
    ''' the node, so the context menu acts on it.
    ''' </summary>
    Private Sub Event_NodeMouseClick_F_BM(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If e.Location.X > TV_B.Indent Then
                    e.Node.ForeColor = GesFineColor.ColorLinkVisited
                    Dim st_bookmark As BddMod.Bookmark = CType(e.Node.Tag, BddMod.Bookmark)
                    Select_PluginMain(st_bookmark.stKeyPlugin, True, st_bookmark.stParameters)
                    SendKeys.Send("{ENTER}")
                    stNameOfSelectedBookmark = st_bookmark.stText
                End If
            Else
                TV_B.SelectedNode = e.Node
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PRGM, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the hand cursor over any node. Over a level-1 node, the tooltip takes that bookmark's
    ''' decrypted notes whenever the hovered index changes: it is deactivated, given the new text,
    ''' then reactivated. Elsewhere the tooltip is turned off and the index is reset to -1, so
    ''' entering the same node again shows its notes anew.
    ''' </summary>
    Private Sub Event_TreeViewMouseMove_F_BM(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            'Trouve le noeud qui a la position de la souris
            Dim myNode As TreeNode = TV_B.GetNodeAt(e.X, e.Y)
            'Si le noeud existe
            If myNode IsNot Nothing Then
                TV_B.Cursor = Cursors.Hand
                'Vérifie qu'il s'agit d'un bookmark
                If myNode.Level = 1 Then
                    Dim i_index As Integer = myNode.Index
                    If i_index <> i_lastnodeindexhover Then
                        i_lastnodeindexhover = i_index
                        If ToolTip_F_BM.Active Then ToolTip_F_BM.Active = False
                        ToolTip_F_BM.SetToolTip(TV_B, CType(myNode.Tag, BddMod.Bookmark).stNotesDecrypted)
                        ToolTip_F_BM.Active = True
                    End If
                Else
                    'Sinon disable ToolTip 
                    i_lastnodeindexhover = -1
                    ToolTip_F_BM.Active = False
                End If
            Else
                TV_B.Cursor = Cursors.Default
                i_lastnodeindexhover = -1
                ToolTip_F_BM.Active = False
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PRGM, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the selected-state icon to match the icon each node was created with. The
    ''' default-holder group and every child use IMG_BOOKMARK, while plugin groups use IMG_PLGN.
    ''' </summary>
    Private Sub Event_AfterSelect_F_BM(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        Try
            Select Case e.Node.Level
                Case 0
                    Dim st_bookmark As BddMod.Bookmark = CType(e.Node.Tag, BddMod.Bookmark)
                    'Test if holder of plugin or default holder
                    If st_bookmark.stKeyPlugin = PLGNMDFRNM Then
                        e.Node.SelectedImageKey = IMG_BOOKMARK
                    Else
                        e.Node.SelectedImageKey = IMG_PLGN
                    End If
                Case 1
                    e.Node.SelectedImageKey = IMG_BOOKMARK
            End Select
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PRGM, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Hovering Tool_B moves focus to the tree, so keyboard and wheel input go to it without a
    ''' click.
    ''' </summary>
    Private Sub Event_TabMouseHover_F_BM(ByVal sender As Object, ByVal e As EventArgs)
        Try
            TV_B.Focus()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PRGM, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Toolbar buttons and their matching context-menu items call the same shared actions, so
    ''' behaviour changes belong in the Event_Menu* methods rather than in these wrappers.
    ''' </summary>
    Private Sub Event_Click_BtnAdd_F_BM(ByVal sender As Object, ByVal e As EventArgs)
        Event_MenuAdd_Click_F_BM()
    End Sub

    Private Sub Event_Click_BtnModify_F_BM(ByVal sender As Object, ByVal e As EventArgs)
        Event_MenuModify_Click_F_BM()
    End Sub

    Private Sub Event_Click_BtnDelete_F_BM(ByVal sender As Object, ByVal e As EventArgs)
        Event_MenuDelete_Click_F_BM()
    End Sub

    Private Sub Event_Click_BtnExpand_F_BM(ByVal sender As Object, ByVal e As EventArgs)
        Treeview_Expand1Level(TV_B, 0)
    End Sub

    Private Sub Event_Click_BtnCollapse_F_BM(ByVal sender As Object, ByVal e As EventArgs)
        Treeview_Collapse1Level(TV_B, 0)
    End Sub

    Private Sub Event_Click_TSMI_B_Modify_F_BM(ByVal sender As Object, ByVal e As EventArgs)
        Event_MenuModify_Click_F_BM()
    End Sub

    Private Sub Event_Click_TSMI_B_Expand_F_BM(ByVal sender As Object, ByVal e As EventArgs)
        Treeview_Expand1Level(TV_B, 0)
    End Sub

    Private Sub Event_Click_TSMI_B_Collapse_F_BM(ByVal sender As Object, ByVal e As EventArgs)
        Treeview_Collapse1Level(TV_B, 0)
    End Sub

    Private Sub Event_Click_TSMI_B_Add_F_BM(ByVal sender As Object, ByVal e As EventArgs)
        Event_MenuAdd_Click_F_BM()
    End Sub

    Private Sub Event_Click_TSMI_B_Delete_F_BM(ByVal sender As Object, ByVal e As EventArgs)
        Event_MenuDelete_Click_F_BM()
    End Sub

    Private Sub Event_Click_TSMI_B_HolderDefault_F_BM(ByVal sender As Object, ByVal e As EventArgs)
        Event_MenuHolderDefault_Click_F_BM()
    End Sub
#End Region

#Region "Choix"
    ''' <summary>
    ''' Clicking the title label or Panel1 hides the bookmark area.
    ''' </summary>
    Private Sub Event_Click_L_B_F_BM(ByVal sender As Object, ByVal e As EventArgs)
        Hide_Bookmark_F_BM()
    End Sub

    Private Sub Event_Panel1_Click_F_BM(ByVal sender As Object, ByVal e As EventArgs)
        Hide_Bookmark_F_BM()
    End Sub

    ''' <summary>
    ''' Hiding sets the XML flag to False, clears the image of the bookmark menu item supplied by
    ''' the general-variables plugin, and collapses the main layout's first row to height 0. The row
    ''' height saved by the splitter is left unchanged in XML.
    ''' </summary>
    Private Sub Hide_Bookmark_F_BM()
        Try
            'Hide Bookmark
            SetXml_KeyValue(XML_BMP_VALUE, False, PRGM)
            Dim o_ToolStripMenu As ToolStripMenuItem = CType(Run_FunctionStaticFromPlugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, DIR_PLUGIN_GENERALVARIABLES), NMSPC_PLUG_GENERALVARIABLES, FC_GENERALVARIABLES_BTN_BOOKMARK), ToolStripMenuItem)
            o_ToolStripMenu.Image = Nothing
            Dim o_mainTableLayout As TableLayoutPanel = CType(Run_FunctionStaticFromPlugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, DIR_PLUGIN_GENERALVARIABLES), NMSPC_PLUG_GENERALVARIABLES, FC_GENERALVARIABLES_MAIN), TableLayoutPanel)
            o_mainTableLayout.RowStyles(0).Height = 0
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PRGM, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region "Event Menu Contextuel"
    ''' <summary>
    ''' Adds a bookmark for the currently selected main plugin in the selected holder. A holder id
    ''' of 0 or less gets an explanation dialog, and the default-holder plugin is ignored silently.
    ''' F_Enter.Add fills st_bookmark; empty text afterwards means nothing is saved. When the dialog
    ''' hands back an existing id, that row is updated instead of a new one being inserted.
    ''' </summary>
    Private Sub Event_MenuAdd_Click_F_BM()
        Try
            Dim i_holder As Integer
            Dim s_keyplugin As String
            Dim st_bookmark As BddMod.Bookmark
            Dim s_TSQLCmd As String = "", s_notescrypted As String, s_parameters As String
            Dim i_which_bookmark As Integer
            Dim b_found As Boolean

            'Check default holder or selected holder
            i_holder = CInt(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(oPlugin.Info.DirectoryPath, DIR_PLUGIN_BOOKMARK), CLASS_HOLDER), NMSPC_PLUG_BOOKMARK, CLASS_HOLDER_GETSELECTED))
            If i_holder > 0 Then
                'Get key text of the selected plugin
                s_keyplugin = Get_PluginMainSelected()

                If s_keyplugin <> PLGNMDFRNM Then
                    ' Resetting to Nothing clears every field, so stText stays Nothing unless the
                    ' dialog sets it, which the text test below relies on.
                    st_bookmark = Nothing
                    st_bookmark.iIdHolder = i_holder
                    st_bookmark.stKeyPlugin = s_keyplugin
                    Dim O_F_Enter As New F_Enter
                    O_F_Enter.eFormType = BddMod.FormType.Add
                    O_F_Enter.oHandleParent = Me.Handle
                    O_F_Enter.Add(TV_B, st_bookmark)
                    ' Pending window messages are processed after the dialog closes, before any
                    ' SQL runs.
                    Application.DoEvents()

                    If st_bookmark.stText IsNot Nothing AndAlso st_bookmark.stText <> String.Empty Then
                        ' Parameters come from the plugin's state at save time, not from the
                        ' dialog. Empty parameters or notes are written as SQL NULL; other values
                        ' are passed through SQLQuoteSecure and wrapped in apostrophes, so notes
                        ' abc become 'abc' and empty notes become NULL.
                        st_bookmark.stParameters = Get_PluginMainParameters(s_keyplugin)
                        If st_bookmark.stParameters <> String.Empty Then
                            s_parameters = CHAR_APOSTROPHE & SQLQuoteSecure(st_bookmark.stParameters) & CHAR_APOSTROPHE
                        Else
                            s_parameters = SQL_NULL
                        End If
                        If st_bookmark.stNotesCrypted <> String.Empty Then
                            s_notescrypted = CHAR_APOSTROPHE & SQLQuoteSecure(st_bookmark.stNotesCrypted) & CHAR_APOSTROPHE
                        Else
                            s_notescrypted = SQL_NULL
                        End If

                        Dim i_MaxId As Integer
                        ' An id above 0 means the bookmark already exists. Only its parameters and
                        ' notes are updated, the text in the database is kept, and the node found
                        ' by plugin key and id gets the new record and is selected.
                        If st_bookmark.iIdBookmark > 0 Then
                            s_TSQLCmd = SQL_UPDATE & TB_BOOKMARKS & SQL_SET & BK_PARAMETERS & SQL_EQUAL & s_parameters & SQL_COMMA & BK_NOTESCRYPTED & SQL_EQUAL & s_notescrypted & SQL_WHERE & BK_ID & SQL_EQUAL & st_bookmark.iIdBookmark & SQL_SEMICOLON
                            ExecuteSQLNonQuery(s_TSQLCmd, oConnection)
                            TV_B.Nodes(st_bookmark.stKeyPlugin).Nodes(st_bookmark.iIdBookmark.ToString).Tag = st_bookmark
                            TV_B.Nodes(st_bookmark.stKeyPlugin).Nodes(st_bookmark.iIdBookmark.ToString).ForeColor = GesFineColor.ColorLinkVisited
                            TV_B.SelectedNode = TV_B.Nodes(st_bookmark.stKeyPlugin).Nodes(st_bookmark.iIdBookmark.ToString)
                            TV_B.SelectedNode.EnsureVisible()
                        Else
                            st_bookmark.iIdHolder = i_holder
                            s_TSQLCmd = SQL_INSERT_IN & TB_BOOKMARKS & SQL_PARENTHESIS_START & PLGNM_HOLDER & SQL_COMMA & PLGNM_KEY & SQL_COMMA & BK_TEXT & SQL_COMMA & BK_PARAMETERS & SQL_COMMA & BK_NOTESCRYPTED & SQL_PARENTHESIS_END & SQL_VALUES & _
                                            SQL_PARENTHESIS_START & i_holder & SQL_COMMA & SQL_APOSTROPHE & SQLQuoteSecure(st_bookmark.stKeyPlugin) & SQL_APOSTROPHE & SQL_COMMA & SQL_APOSTROPHE & SQLQuoteSecure(st_bookmark.stText) & SQL_APOSTROPHE & SQL_COMMA & s_parameters & SQL_COMMA & s_notescrypted & SQL_PARENTHESIS_END & SQL_SEMICOLON
                            ExecuteSQLNonQuery(s_TSQLCmd, oConnection)
                            ' The new id is read back as the highest BK_ID for this holder. A
                            ' result of 0 or less leaves the tree untouched even though the row
                            ' was inserted.
                            i_MaxId = Get_IdMaxTableNoInDataset(BK_ID, {i_holder}, {PLGNM_HOLDER}, TB_BOOKMARKS_IDMAX, oConnection, oDataSetMain)
                            If i_MaxId > 0 Then
                                ' When this plugin had no bookmarks yet, its group node is created
                                ' first and placed in order by Add_PluginInTreeView.
                                If TV_B.Nodes(st_bookmark.stKeyPlugin) Is Nothing Then
                                    Dim st_default As New BddMod.Bookmark
                                    st_default.iIdBookmark = 0
                                    st_default.iIdHolder = i_holder
                                    st_default.stKeyPlugin = st_bookmark.stKeyPlugin
                                    st_default.stText = GetText_PluginWithSubPlugin(st_bookmark.stKeyPlugin)
                                    st_default.stNotesDecrypted = String.Empty
                                    st_default.stNotesCrypted = String.Empty
                                    st_default.stParameters = String.Empty
                                    Add_PluginInTreeView(st_default)
                                    TV_B.Nodes(st_default.stKeyPlugin).ForeColor = GesFineColor.ColorLinkVisited
                                End If

                                'search which bookmark, to put in good order
                                st_bookmark.iIdBookmark = i_MaxId
                                i_which_bookmark = 0
                                b_found = False

                                For Each o_node As TreeNode In TV_B.Nodes(st_bookmark.stKeyPlugin).Nodes
                                    If st_bookmark.stText.ToLower < o_node.Text.ToLower Then
                                        TV_B.Nodes(st_bookmark.stKeyPlugin).Nodes.Insert(i_which_bookmark, st_bookmark.iIdBookmark.ToString, st_bookmark.stText, IMG_BOOKMARK)
                                        TV_B.Nodes(st_bookmark.stKeyPlugin).Nodes(st_bookmark.iIdBookmark.ToString).Tag = st_bookmark
                                        b_found = True
                                        Exit For
                                    End If
                                    i_which_bookmark += 1

                                Next

                                'Not found, add at the end
                                If b_found = False Then
                                    TV_B.Nodes(st_bookmark.stKeyPlugin).Nodes.Insert(i_which_bookmark, st_bookmark.iIdBookmark.ToString, st_bookmark.stText, IMG_BOOKMARK)
                                    TV_B.Nodes(st_bookmark.stKeyPlugin).Nodes(st_bookmark.iIdBookmark.ToString).Tag = st_bookmark
                                End If

                                ' Whether updated or inserted, the bookmark ends up visited,
                                ' selected and scrolled into view.
                                TV_B.Nodes(st_bookmark.stKeyPlugin).Nodes(st_bookmark.iIdBookmark.ToString).ForeColor = GesFineColor.ColorLinkVisited
                                TV_B.SelectedNode = TV_B.Nodes(st_bookmark.stKeyPlugin).Nodes(st_bookmark.iIdBookmark.ToString)
                                TV_B.SelectedNode.EnsureVisible()
                            End If
                        End If

                    End If

                End If

            Else
                oMsg.ShowDialog(oRM.GetString(MSG_EXPLAIN_SELECT_HOLDER), oRM.GetString(PRGM), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PRGM, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub

    ''' <summary>
    ''' Works only on a level-1 node, whose Tag record is passed to F_Enter.Modify. If the id is
    ''' still above 0 afterwards, text and notes are written to the database and the node's text and
    ''' Tag are replaced; parameters are left as stored. A group node gets an explanation dialog
    ''' showing its text in upper case.
    ''' </summary>
    Private Sub Event_MenuModify_Click_F_BM()
        Try
            ' The selection stays visible while the dialog is open. Every exit path, including the
            ' catch block, sets HideSelection back to True.
            TV_B.HideSelection = False
            If TV_B.SelectedNode IsNot Nothing Then
                If TV_B.SelectedNode.Level = 1 Then
                    ' Unboxing Tag gives a local copy, so the node keeps its old record until Tag
                    ' is assigned again below.
                    Dim st_bookmark As BddMod.Bookmark = CType(TV_B.SelectedNode.Tag, BddMod.Bookmark)
                    Dim O_F_Enter As New F_Enter
                    O_F_Enter.eFormType = BddMod.FormType.Modify
                    O_F_Enter.oHandleParent = Me.Handle
                    O_F_Enter.Modify(st_bookmark)
                    Application.DoEvents()
                    If st_bookmark.iIdBookmark > 0 Then
                        Dim s_notesencrypted As String
                        If st_bookmark.stNotesCrypted <> String.Empty Then
                            s_notesencrypted = CHAR_APOSTROPHE & SQLQuoteSecure(st_bookmark.stNotesCrypted) & CHAR_APOSTROPHE
                        Else
                            s_notesencrypted = SQL_NULL
                        End If
                        ' Empty notes become NULL, and other notes are quoted, just as when
                        ' adding; the text is always quoted through SQLQuoteSecure.
                        Dim s_TSQLCmd As String = SQL_UPDATE & TB_BOOKMARKS & SQL_SET & BK_TEXT & SQL_EQUAL & CHAR_APOSTROPHE & SQLQuoteSecure(st_bookmark.stText) & CHAR_APOSTROPHE & SQL_COMMA & BK_NOTESCRYPTED & SQL_EQUAL & s_notesencrypted & SQL_WHERE & BK_ID & SQL_EQUAL & st_bookmark.iIdBookmark & SQL_SEMICOLON
                        ExecuteSQLNonQuery(s_TSQLCmd, oConnection)
                        TV_B.Nodes(st_bookmark.stKeyPlugin).Nodes(st_bookmark.iIdBookmark.ToString).Text = st_bookmark.stText
                        TV_B.Nodes(st_bookmark.stKeyPlugin).Nodes(st_bookmark.iIdBookmark.ToString).Tag = st_bookmark
                    End If
                Else
                    oMsg.ShowDialog(String.Format(oRM.GetString(MSG_EXPLAIN_SELECT_BOOKMARK), TV_B.SelectedNode.Text.ToUpper), oRM.GetString(PRGM), MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
            TV_B.HideSelection = True
            'Je ne sais pas pourquoi ça n'active pas
            Me.ParentForm.Select()
            Me.ParentForm.Focus()
        Catch ex As Exception
            TV_B.HideSelection = True
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PRGM, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected level-1 bookmark after a Yes; the dialog's default button is No. The
    ''' default-holder node and group nodes are level 0, so only the explanation dialog appears for
    ''' them.
    ''' </summary>
    Private Sub Event_MenuDelete_Click_F_BM()
        Try
            TV_B.HideSelection = False
            If TV_B.SelectedNode IsNot Nothing Then
                If TV_B.SelectedNode.Level = 1 Then
                    If oMsg.ShowDialog(String.Format(oRM.GetString(MSG_CONFIRM_DELETE_OF), TV_B.SelectedNode.Text.ToUpper), oRM.GetString(PRGM), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        ' Before deleting, a general-variables plugin routine runs with a loading
                        ' message; after deleting, a second one is called with True.
                        Run_SubStaticFromPlugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, DIR_PLUGIN_GENERALVARIABLES), NMSPC_PLUG_GENERALVARIABLES, FC_GENERALVARIABLES_MODIFYVALUENOTES, oRM.GetString(MESSAGE_LOADING_2), True)

                        ' The Tag is read before the node is removed, because its plugin key is
                        ' needed to reach the parent group.
                        Dim st_bookmark As BddMod.Bookmark = CType(TV_B.SelectedNode.Tag, BddMod.Bookmark)

                        Dim s_TSQLCmd As String = SQL_DELETE_IN & TB_BOOKMARKS & SQL_WHERE & BK_ID & SQL_EQUAL & st_bookmark.iIdBookmark & SQL_SEMICOLON
                        ExecuteSQLNonQuery(s_TSQLCmd, oConnection)

                        TV_B.Nodes(st_bookmark.stKeyPlugin).Nodes.Remove(TV_B.SelectedNode)

                        ' A group left with no children is removed, so the tree only shows plugins
                        ' that still have bookmarks.
                        If TV_B.Nodes(st_bookmark.stKeyPlugin).Nodes.Count = 0 Then
                            TV_B.Nodes.Remove(TV_B.Nodes(st_bookmark.stKeyPlugin))
                        End If

                        Run_SubStaticFromPlugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, DIR_PLUGIN_GENERALVARIABLES), NMSPC_PLUG_GENERALVARIABLES, FC_GENERALVARIABLES_SHOWHIDE_NOTES, True)
                    End If
                Else
                    oMsg.ShowDialog(String.Format(oRM.GetString(MSG_EXPLAIN_SELECT_BOOKMARK), TV_B.SelectedNode.Text.ToUpper), oRM.GetString(PRGM), MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
            TV_B.HideSelection = True
        Catch ex As Exception
            TV_B.HideSelection = True
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PRGM, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Stores the selected bookmark's id, or SQL NULL for the default-holder node, as PARAM_VALUE
    ''' of the TB_PARAMETERS row whose PARAM_ID equals the holder id, then confirms with the text in
    ''' upper case. For holder 3 and bookmark 12 the update sets the value to 12 where the id is 3.
    ''' Group nodes and a holder id of 0 or less do nothing, without a message.
    ''' </summary>
    Private Sub Event_MenuHolderDefault_Click_F_BM()
        Try
            TV_B.HideSelection = False
            If TV_B.SelectedNode IsNot Nothing Then
                Dim i_holder As Integer = CInt(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(oPlugin.Info.DirectoryPath, DIR_PLUGIN_BOOKMARK), CLASS_HOLDER), NMSPC_PLUG_BOOKMARK, CLASS_HOLDER_GETSELECTED))
                Dim st_bookmark As BddMod.Bookmark = CType(TV_B.SelectedNode.Tag, BddMod.Bookmark)
                If i_holder > 0 Then
                    If st_bookmark.iIdBookmark > 0 OrElse st_bookmark.stKeyPlugin = PLGNMDFRNM Then
                        Run_SubStaticFromPlugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, DIR_PLUGIN_GENERALVARIABLES), NMSPC_PLUG_GENERALVARIABLES, FC_GENERALVARIABLES_MODIFYVALUENOTES, oRM.GetString(MESSAGE_LOADING_2), True)
                        Dim s_idbookmark As String, s_text As String
                        If st_bookmark.iIdBookmark > 0 Then
                            s_idbookmark = st_bookmark.iIdBookmark.ToString
                            s_text = st_bookmark.stText
                        Else
                            s_idbookmark = SQL_NULL
                            s_text = oRM.GetString(PLGNMDFRNM)
                        End If
                        Dim s_TSQLCmd As String = SQL_UPDATE & TB_PARAMETERS & SQL_SET & PARAM_VALUE & SQL_EQUAL & s_idbookmark & SQL_WHERE & PARAM_ID & SQL_EQUAL & i_holder & SQL_SEMICOLON
                        ExecuteSQLNonQuery(s_TSQLCmd, oConnection)
                        oMsg.ShowDialog(String.Format(oRM.GetString(MSG_PARAMETER_DEFAULT_BOOKMARK_ASSOCIATED), s_text.ToUpper), oRM.GetString(PRGM), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Run_SubStaticFromPlugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, DIR_PLUGIN_GENERALVARIABLES), NMSPC_PLUG_GENERALVARIABLES, FC_GENERALVARIABLES_SHOWHIDE_NOTES, True)
                    End If
                End If
            End If
            TV_B.HideSelection = True
            'Je ne sais pas pourquoi ça n'active pas
            Me.ParentForm.Select()
            Me.ParentForm.Focus()
        Catch ex As Exception
            TV_B.HideSelection = True
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PRGM, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region "Secondary functions"
    ''' <summary>
    ''' Builds the display text for a plugin key. A key containing '|' is read as main key and
    ''' index: the main plugin's sub-plugin names, split on '|', are indexed by the number after the
    ''' bar, so key X|2 with list a|b|c gives oRM.GetString of c. The list needs at least three
    ''' parts; an index past its end raises and is caught. Any unresolved case returns the key
    ''' itself.
    ''' </summary>
    Private Function GetText_PluginWithSubPlugin(ByVal s_keyplugin As String) As String
        Try
            Dim s_keyparts() As String = s_keyplugin.Split("|"c)
            If s_keyparts.Length > 1 Then
                Dim o_plugin As Object = Get_Plugin(s_keyparts(0), True)
                If o_plugin IsNot Nothing Then
                    Dim s_registresfortext As String = CType(o_plugin, PluginUIInterface.IPlugin).ReturnIndexAndDisplayNamesOfSubPlugin
                    Dim s_value() As String = s_registresfortext.Split("|"c)
                    If s_value.Length > 2 Then
                        If IsIntegerEx(s_keyparts(1).ToString) Then
                            Return oRM.GetString(s_value(CInt(s_keyparts(1))))
                        Else
                            Return s_keyplugin
                        End If
                    Else
                        Return s_keyplugin
                    End If
                Else
                    Return s_keyplugin
                End If
            Else
                Dim r_plugin As DataRow
                ' The plugins table is shared, so the lookup runs under oLock_T_Plugin. Rows.Find
                ' works by primary key and needs one defined on that table.
                SyncLock oLock_T_Plugin
                    r_plugin = oDataSetMain.Tables(TB_PLUGINS).Rows.Find(s_keyplugin)
                End SyncLock
                If r_plugin IsNot Nothing Then
                    ' Only the last '|'-separated part of the plugin's name column is translated;
                    ' a name without a bar is translated whole.
                    Dim s_nameparts() As String = r_plugin.Item(PLGN_FTNM).ToString.Split("|"c)
                    Return oRM.GetString(s_nameparts(s_nameparts.Length - 1))
                Else
                    'si la recherche de texte tombe dans celle-ci, aucun plugin ne corrèspond au contexte, soit parce que le texte n'existe plus soit parce qu'il a été mal compilé. Donc retour direct du texte
                    Return s_keyplugin
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PRGM, MessageBoxButtons.OK, MessageBoxIcon.None)
            Return s_keyplugin
        End Try
    End Function

    ''' <summary>
    ''' Inserts a level-0 group node before the first node whose text is greater, skipping the
    ''' default-holder node. Texts are compared as they are, without the lowercasing used for
    ''' children. With nodes Default, Mail and Web, a new Notes is not below Mail but is below Web,
    ''' so it goes in at index 2. If nothing is greater, it is appended at the end.
    ''' </summary>
    Private Sub Add_PluginInTreeView(ByVal st_bookmark As BddMod.Bookmark)
        Try
            Dim i_which_plugin As Integer = 0
            Dim b_found As Boolean = False

            'Exclude holder default
            For Each o_treenode As TreeNode In TV_B.Nodes
                If st_bookmark.stText < o_treenode.Text AndAlso o_treenode.Name <> PLGNMDFRNM Then
                    TV_B.Nodes.Insert(i_which_plugin, st_bookmark.stKeyPlugin, st_bookmark.stText, IMG_PLGN)
                    TV_B.Nodes(st_bookmark.stKeyPlugin).Tag = st_bookmark
                    b_found = True
                    Exit For
                End If
                i_which_plugin += 1
            Next

            If b_found = False Then
                TV_B.Nodes.Add(st_bookmark.stKeyPlugin, st_bookmark.stText, IMG_PLGN)
                TV_B.Nodes(st_bookmark.stKeyPlugin).Tag = st_bookmark
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PRGM, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region


#Region "Event of Splitter"
    ''' <summary>
    ''' Starts a drag. It records the start Y and the first row height minus 7, so a row of 200
    ''' gives 193, and leaves PB_Splitter docked in Panel2. The separator then moves into the main
    ''' split's Panel1 at (3, 193), is hatched and brought to front above the other controls.
    ''' </summary>
    Private Sub Event_MouseDown_PBS_F_BM(ByVal sender As Object, ByVal e As MouseEventArgs)
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                'Modify the size of the panel and add ghost splitter
                Dim o_mainTableLayout As TableLayoutPanel = CType(Run_FunctionStaticFromPlugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, DIR_PLUGIN_GENERALVARIABLES), NMSPC_PLUG_GENERALVARIABLES, FC_GENERALVARIABLES_MAIN), TableLayoutPanel)
                Dim o_MainSplit As SplitContainer = CType(Run_FunctionStaticFromPlugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, DIR_PLUGIN_GENERALVARIABLES), NMSPC_PLUG_GENERALVARIABLES, FC_GENERALVARIABLES_SPLIT), SplitContainer)
                i_oldY = e.Location.Y
                i_oldheight = CInt(o_mainTableLayout.RowStyles(0).Height) - 7
                PB_Splitter = New PictureBox
                PB_Splitter.Dock = DockStyle.Bottom
                PB_Splitter.BackgroundImage = PB_BSeparator.BackgroundImage
                PB_Splitter.Size = PB_BSeparator.Size
                PB_Splitter.Location = PB_BSeparator.Location
                Split_Bookmark.Panel2.Controls.Add(PB_Splitter)
                PB_BSeparator.Dock = DockStyle.None
                ' The width is copied from the placeholder before the separator leaves its docked
                ' layout, because undocked it no longer stretches.
                PB_BSeparator.Width = PB_Splitter.Size.Width
                ' Adding the separator to another container removes it from Panel2; the
                ' placeholder keeps Panel2's bottom strip filled meanwhile.
                o_MainSplit.Panel1.Controls.Add(PB_BSeparator)
                PB_BSeparator.Location = New Point(3, i_oldheight)
                Dim O_Bitmap As New Bitmap(PB_BSeparator.Width, PB_BSeparator.Height, Imaging.PixelFormat.Format32bppArgb)
                Dim o_Graphic As Graphics = Graphics.FromImage(O_Bitmap)
                With o_Graphic
                    .FillRectangle(New System.Drawing.Drawing2D.HatchBrush(Drawing2D.HatchStyle.Percent50, SystemColors.Control), New Rectangle(0, 0, PB_BSeparator.Width, PB_BSeparator.Height))
                End With
                o_Graphic.Dispose()
                PB_BSeparator.BackgroundImage = O_Bitmap
                PB_BSeparator.BringToFront()
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PRGM, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' While the left button is held, the separator follows the mouse. Because the separator itself
    ''' moves and e.Y is relative to it, the offset is incremental and i_oldheight accumulates it. A
    ''' position is accepted only between three scale units and the layout height minus (row count +
    ''' 1) units: with scale 20, height 600 and 4 rows, y runs from 61 to 499.
    ''' </summary>
    Private Sub Event_MouseMove_PBS_F_BM(ByVal sender As Object, ByVal e As MouseEventArgs)
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Dim i_y As Integer = CInt(i_oldheight + e.Y - i_oldY)
                Dim o_mainTableLayout As TableLayoutPanel = CType(Run_FunctionStaticFromPlugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, DIR_PLUGIN_GENERALVARIABLES), NMSPC_PLUG_GENERALVARIABLES, FC_GENERALVARIABLES_MAIN), TableLayoutPanel)
                If i_y > PluginSelectHeightScale * 3 AndAlso i_y < o_mainTableLayout.Height - (PluginSelectHeightScale * (o_mainTableLayout.RowCount + 1)) Then
                    PB_BSeparator.Location = New Point(3, i_y)
                    i_oldheight = i_y
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PRGM, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Ends the drag. The first row becomes i_oldheight + 7, undoing the minus 7 from mouse down
    ''' (193 gives 200 again when the separator did not move). The separator returns docked to
    ''' Panel2 with its gradient, the placeholder is disposed, and the height is saved to XML.
    ''' </summary>
    Private Sub Event_MouseUp_PBS_F_BM(ByVal sender As Object, ByVal e As MouseEventArgs)
        Try
            If e.Button = Windows.Forms.MouseButtons.Left Then
                'Modify the size of the panel to 7 more
                Dim o_mainTableLayout As TableLayoutPanel = CType(Run_FunctionStaticFromPlugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, DIR_PLUGIN_GENERALVARIABLES), NMSPC_PLUG_GENERALVARIABLES, FC_GENERALVARIABLES_MAIN), TableLayoutPanel)
                o_mainTableLayout.RowStyles(0).Height = CInt(i_oldheight + 7)
                ' Moving the separator back into Panel2 takes it out of the main split's Panel1,
                ' where mouse down had placed it.
                Split_Bookmark.Panel2.Controls.Add(PB_BSeparator)
                PB_BSeparator.Dock = DockStyle.Bottom
                Dim O_Bitmap As New Bitmap(PB_BSeparator.Width, PB_BSeparator.Height, Imaging.PixelFormat.Format32bppArgb)
                Dim o_Graphic As Graphics = Graphics.FromImage(O_Bitmap)
                With o_Graphic
                    .FillRectangle(New Drawing2D.LinearGradientBrush(New Rectangle(0, 0, PB_BSeparator.Width, PB_BSeparator.Height), SystemColors.Control, SystemColors.ControlDark, Drawing2D.LinearGradientMode.Vertical), New Rectangle(0, 0, PB_BSeparator.Width, PB_BSeparator.Height))
                End With
                o_Graphic.Dispose()
                PB_BSeparator.BackgroundImage = O_Bitmap
                'Close Ghost alone
                PB_Splitter.Dispose()
                PB_Splitter = Nothing
                SetXml_KeyValue(XML_PLUGINSELECT_SIZE, CInt(o_mainTableLayout.RowStyles(0).Height), PRGM)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, PRGM, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region


End Class
