' Shows the markers linked to one element and channel as a checkable tree, and lets the user
' check, add, modify, delete and merge them. Handler_F_MrkM wires the events, Translate_F_MrkM and
' Presentation_F_MrkM set texts, images and colors, and LoadSelectMarker rebuilds the tree from
' the database. Check changes go through AfterCheck_TV_Marker and Check_Node_TV_Marker, which
' refresh the check label and the plugin tables. MarkerVariable.bGlobalInProgress is raised around
' programmatic check changes so the AfterCheck handler ignores them. MarkerSetting.eInCheck keeps
' a double-click toggle from also starting the tempo thread.
Imports System
Imports System.IO
Imports System.Windows.Forms

Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineClass
Imports System.Drawing
Imports System.Drawing.Drawing2D

Public Class SelectMarkerForm
    ''' <summary>
    ''' Handlers are attached only while Me.Created is False, so a call made after the form has been
    ''' created adds nothing. A call made twice before creation would attach every handler twice.
    ''' Errors are shown in a dialog and not rethrown.
    ''' </summary>
    Public Sub Handler_F_MrkM()
        Try
            If Not Me.Created Then
                ' #CONTROLES
                ' #GENERAL
                AddHandler LabelMarker.Click, AddressOf Click_L_Marker
                AddHandler LabelCheck.Click, AddressOf Click_L_Check
                AddHandler SplitMain.Panel1.Click, AddressOf Click_Panel_Marker

                ' #TREEVIEW MARKER
                AddHandler TreeViewMarker.AfterCheck, AddressOf AfterCheck_TV_Marker
                AddHandler TreeViewMarker.AfterSelect, AddressOf ColorNodeSelect_TV_Marker
                AddHandler TreeViewMarker.NodeMouseDoubleClick, AddressOf DoubleClick_TV_Marker
                AddHandler TreeViewMarker.NodeMouseClick, AddressOf MouseClick_TV_Marker

                ' #CONTEXTE MENU MARKER
                AddHandler ContextMenuMarker.Closed, AddressOf ContextMenu_Marker_Closed
                ' The toolbar buttons and the tree's context menu items run the same private
                ' routines, through separate handler methods.
                AddHandler ButtonAdd.Click, AddressOf Add_Marker_Menu
                AddHandler ButtonModify.Click, AddressOf Modify_Marker_Menu
                AddHandler ButtonAllCheck.Click, AddressOf AllCheck_Marker_Menu
                AddHandler ButtonNoCheck.Click, AddressOf NoCheck_Marker_Menu
                AddHandler ToolStripMarker.MouseHover, AddressOf ToolStripMenu_Marker_MouseHover

                AddHandler MenuAdd.Click, AddressOf Add_Marker_MenuTV
                AddHandler MenuDelete.Click, AddressOf Delete_Marker_Menu
                AddHandler MenuMerge.Click, AddressOf Merge_Marker
                AddHandler MenuModify.Click, AddressOf Modify_Marker_MenuTV
                AddHandler MenuAllCheck.Click, AddressOf AllCheck_Marker_MenuTV
                AddHandler MenuNoCheck.Click, AddressOf NoCheck_Marker_MenuTV
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Name_DllMarker, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Public Sub New()
        ' Cet appel est requis par le Concepteur Windows Forms.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
    End Sub

    ''' <summary>
    ''' Takes the form to translate as a parameter, not Me. It swallows any exception and reports it
    ''' only through its False result.
    ''' </summary>
    Public Function Translate_F_MrkM(ByVal oF_MrkM As SelectMarkerForm) As Boolean
        Try
            ' #CONTROLES
            oF_MrkM.LabelMarker.Text = oRM.GetString("L_Marker")
            oF_MrkM.ButtonAdd.Text = oRM.GetString("T_Add")
            oF_MrkM.ButtonModify.Text = oRM.GetString("T_Modify")
            oF_MrkM.ButtonAllCheck.Text = oRM.GetString("T_AllCheck")
            oF_MrkM.ButtonNoCheck.Text = oRM.GetString("T_NoCheck")

            oF_MrkM.MenuModify.Text = oRM.GetString("T_Modify")
            oF_MrkM.MenuAllCheck.Text = oRM.GetString("T_AllCheck")
            oF_MrkM.MenuNoCheck.Text = oRM.GetString("T_NoCheck")
            oF_MrkM.MenuAdd.Text = oRM.GetString("T_Add")
            oF_MrkM.MenuDelete.Text = oRM.GetString("T_Delete")
            oF_MrkM.MenuMerge.Text = oRM.GetString("T_Merge")

            ' The plugin tables are refreshed only once the window handle exists, so translating
            ' before the form is shown touches no data.
            If oF_MrkM.IsHandleCreated Then Update_PluginTables(Name_DllMarker, False, MultiOrSingleMode.Multi)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns False if any step throws. For example, the CType fails when ParentForm.Parent is not
    ''' a TableLayoutPanel, and the steps after it are then skipped.
    ''' </summary>
    Public Function Presentation_F_MrkM(ByVal oF_MrkM As SelectMarkerForm) As Boolean
        Try
            oF_MrkM.Font = oFontMain
            Set_ScalePanel(oF_MrkM, oF_MrkM.Controls, CType(oF_MrkM.ParentForm.Parent, TableLayoutPanel))
            '#####################################################################

            ' #CONTROLES
            oF_MrkM.LabelCheck.Font = New System.Drawing.Font(oFontMain.Name,
                                                              oFontMain.Size,
                                                              Set_FontStyleAddOnly(oFontMain.Style,
                                                                                   FontStyle.Bold))
            oF_MrkM.TreeViewMarker.ImageList = oIcon.ImageList_mrk
            oF_MrkM.TreeViewMarker.StateImageList = oIcon.ImageList_status

            oF_MrkM.ButtonAdd.Image = oIcon.ImageList_generic.Images.Item("icon_markeradd.ico")
            oF_MrkM.ButtonModify.Image = oIcon.ImageList_generic.Images.Item("icon_markermodify.ico")
            oF_MrkM.ButtonAllCheck.Image = oIcon.ImageList_generic.Images.Item("icon_casechecked.ico")
            oF_MrkM.ButtonNoCheck.Image = oIcon.ImageList_generic.Images.Item("icon_casenochecked.ico")
            oF_MrkM.MenuAdd.Image = oIcon.ImageList_generic.Images.Item("icon_markeradd.ico")
            oF_MrkM.MenuDelete.Image = oIcon.ImageList_generic.Images.Item(StringResolver.ao(-902361199))
            oF_MrkM.MenuModify.Image = oIcon.ImageList_generic.Images.Item("icon_markermodify.ico")
            oF_MrkM.MenuAllCheck.Image = oIcon.ImageList_generic.Images.Item("icon_casechecked.ico")
            oF_MrkM.MenuNoCheck.Image = oIcon.ImageList_generic.Images.Item("icon_casenochecked.ico")

            ' #COULEUR
            Color_PluginSelect(oF_MrkM.SplitMain, ColorBackMarker)
            oF_MrkM.TreeViewMarker.BackColor = ColorBack

            oF_MrkM.LabelMarker.ForeColor = ColorTextTitle
            oF_MrkM.TreeViewMarker.ForeColor = ColorText

            oF_MrkM.LabelCheck.ForeColor = ColorTextTitleSelect

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' These public delegate fields expose the translate and presentation routines, so code outside
    ''' the class can call them through a delegate.
    ''' </summary>
    Public Delegate Sub Translate_F_MrkMDelegateHandler(oF_MrkM As SelectMarkerForm)
    Public Translate_F_MrkMDelegate As Translate_F_MrkMDelegateHandler = AddressOf Translate_F_MrkM
    Public Delegate Sub Presentation_F_MrkMDelegateHandler(oF_MrkM As SelectMarkerForm)
    Public Presentation_F_MrkMDelegate As Presentation_F_MrkMDelegateHandler = AddressOf Presentation_F_MrkM

    '#####################################################################
    Public Delegate Sub LoadSelectMarkerDelegateHandler()
    Public LoadSelectMarkerDelegate As LoadSelectMarkerDelegateHandler = AddressOf LoadSelectMarker

    ''' <summary>
    ''' Rebuilds the tree from scratch. Node 0 is an "all markers" entry keyed "-1", followed by one
    ''' node per marker row sorted by decrypted name. Every node is created checked.
    ''' </summary>
    Private Sub LoadSelectMarker()
        Dim iNumInstance As Integer
        Dim stQuery As String
        Dim oEncryptDataCrypted As EncryptData

        Try
            ' The channel number comes from a static function in a separate plugin library,
            ' passing the selected plugin id. It is used both in the SQL filter and in the
            ' decryption key.
            iNumInstance = CInt(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, Dir_FunctionStatic), Name_DllFunctionStatic),
                                                             "S_Get_NumInstance",
                                                             IdPluginSelect,
                                                             Nothing))

            '#1##################################################################
            ' Construire le dataset pour un ajout de colonne.
            '############################################
            stQuery = "SELECT * " &
                       "FROM t_" & Name_DllMarker & " " &
                       "WHERE t_" & Name_DllMarker & ".idmrk IN (" &
                             "SELECT idmrk " &
                             "FROM r_" & Name_DllMarker & " " &
                             "WHERE r_" & Name_DllMarker & ".idele=" & GetXml_KeyInteger(XmlDocReference,
                                                                                        "/N_Plugins/N_Plugin[@Name='" & Name_DllMarker & "']/N_Element_Modif",
                                                                                        String.Empty) & " " &
                             "AND r_" & Name_DllMarker & ".idchannel=" & iNumInstance & ")"
            LoadTableBddInTableDts("t_" & Name_DllMarker, stQuery, oConnection, oDataSetMain, Nothing)
            ' The crypted column is not stored in the database. It is added to the in-memory table
            ' to hold each decrypted name, and the primary key on idmrk lets rows be found by
            ' marker id.
            If Not oDataSetMain.Tables.Item("t_" & Name_DllMarker).Columns.Contains("crypted") Then oDataSetMain.Tables.Item("t_" & Name_DllMarker).Columns.Add("crypted", GetType(System.String))
            oDataSetMain.Tables.Item("t_" & Name_DllMarker).PrimaryKey = New DataColumn() {oDataSetMain.Tables.Item("t_" & Name_DllMarker).Columns.Item("idmrk")}

            ' The decryption key pair is built from id 0 and the channel number. Names stored
            ' under another channel therefore decrypt differently, or fail and show as invalid.
            oEncryptDataCrypted = New EncryptData(Get_StringId(0, Int32.MaxValue),
                                                  Get_StringId(iNumInstance, Int32.MaxValue))

            ' ##Décrypte le nom des marqueurs
            For Each oDataRow As DataRow In oDataSetMain.Tables.Item("t_" & Name_DllMarker).Rows
                ' A row that fails to decrypt does not stop the loop; its name becomes the
                ' translated T_Invalid text instead.
                Try
                    oDataRow.Item("crypted") = oEncryptDataCrypted.DecryptData(oDataRow.Item("name_crypt").ToString)
                Catch ex As Exception
                    oDataRow.Item("crypted") = oRM.GetString("T_Invalid")
                End Try
            Next

            '#####################################################################
            ' Creation d'un DataRow Filter.
            '#####################################################################
            Dim arrayDataRow() As DataRow
            ' The filter keeps rows with a non-null decrypted name, and the sort orders the nodes
            ' alphabetically by that name.
            arrayDataRow = oDataSetMain.Tables.Item("t_" & Name_DllMarker).Select(
                                                                                 "crypted IS NOT Null",
                                                                                 "crypted ASC")

            ' SuspendLayout and BeginUpdate stop the control from redrawing while nodes are
            ' cleared and re-added. The catch block also calls EndUpdate and ResumeLayout, so the
            ' tree is not left frozen after an error.
            Me.TreeViewMarker.SuspendLayout()
            Me.TreeViewMarker.BeginUpdate()
            Me.TreeViewMarker.Nodes.Clear()

            ' One Marker variable is filled for the root and then refilled for each row before it
            ' is stored in the node's Tag.
            Dim oTVMarkerNode As New Marker
            oTVMarkerNode.bGesFine = True
            oTVMarkerNode.iIdMarker = -1
            oTVMarkerNode.stNameCrypted = String.Empty
            oTVMarkerNode.stNameDecrypted = String.Empty
            oTVMarkerNode.oColor = Nothing

            ' Node image keys are a color's ARGB value as text. For example, Color.Red gives
            ' -65536, so its key is "-65536"; ColorNodeSelect_TV_Marker builds SelectedImageKey
            ' the same way.
            Dim oColor As Color : Call TVMarkerColor(oIcon.ImageList_mrk, oColor)
            Me.TreeViewMarker.Nodes.Add(oTVMarkerNode.iIdMarker.ToString,
                                        oRM.GetString("T_AllMarkers"),
                                        oColor.ToArgb().ToString)

            Me.TreeViewMarker.Nodes.Item(oTVMarkerNode.iIdMarker.ToString).Tag = oTVMarkerNode

            ' The flag is raised only for the Checked assignment, so AfterCheck_TV_Marker skips
            ' this programmatic check and no refresh fires during loading.
            MarkerVariable.bGlobalInProgress = True : Me.TreeViewMarker.Nodes.Item(oTVMarkerNode.iIdMarker.ToString).Checked = True : MarkerVariable.bGlobalInProgress = False
            Call TVMarkerColor(oIcon.ImageList_mrk, ColorMarkerDefault)

            Dim stMarker_Name_Crypted As String = String.Empty
            Dim stMarker_Name_Decrypted As String = String.Empty

            Dim oEncryptData = New EncryptData(Get_StringId(0, Int32.MaxValue),
                                               Get_StringId(0, Int32.MaxValue))

            For Each oDataRowSelect As DataRow In arrayDataRow
                ' Every marker read from the database gets bGesFine False; only the root entry
                ' carries True.
                oTVMarkerNode.bGesFine = False
                oTVMarkerNode.iIdMarker = CInt(oDataRowSelect("idmrk"))

                ' ##Treeview Node Marker
                oTVMarkerNode.stNameCrypted = oDataRowSelect("name_crypt").ToString
                oTVMarkerNode.stNameDecrypted = oDataRowSelect("crypted").ToString

                ' ##Treeview Node Color Marker
                If Not oDataRowSelect("color") Is DBNull.Value Then
                    oTVMarkerNode.oColor = Color.FromArgb(CInt(oDataRowSelect("color")))
                Else
                    oTVMarkerNode.oColor = ColorMarkerDefault
                End If
                ' TVMarkerColor is given each marker's color before its node is added with that
                ' color's ARGB image key.
                Call TVMarkerColor(oIcon.ImageList_mrk, oTVMarkerNode.oColor)

                ' ##Le nom du marqueur est null différent de vide
                If Not oDataRowSelect("crypted") Is DBNull.Value Then
                    If Not oDataRowSelect("color") Is DBNull.Value Then
                        Me.TreeViewMarker.Nodes.Add(oTVMarkerNode.iIdMarker.ToString,
                                                    oDataRowSelect("crypted").ToString,
                                                    oDataRowSelect("color").ToString)
                    Else
                        Me.TreeViewMarker.Nodes.Add(oTVMarkerNode.iIdMarker.ToString,
                                                    oDataRowSelect("crypted").ToString,
                                                    ColorMarkerDefault.ToArgb().ToString)
                    End If

                Else
                    ' A row with a null decrypted name shows its encrypted name instead.
                    If Not oDataRowSelect("color") Is DBNull.Value Then
                        Me.TreeViewMarker.Nodes.Add(oTVMarkerNode.iIdMarker.ToString,
                                                    oTVMarkerNode.stNameCrypted,
                                                    oDataRowSelect("color").ToString)
                    Else
                        Me.TreeViewMarker.Nodes.Add(oTVMarkerNode.iIdMarker.ToString,
                                                    oTVMarkerNode.stNameCrypted,
                                                    ColorMarkerDefault.ToArgb().ToString)
                    End If

                End If

                ' The node is found again by its key, which is the marker id as text. If two rows
                ' share an id, the lookup returns the first node with that key.
                Me.TreeViewMarker.Nodes.Item(oTVMarkerNode.iIdMarker.ToString).Tag = oTVMarkerNode

                MarkerVariable.bGlobalInProgress = True : Me.TreeViewMarker.Nodes.Item(oTVMarkerNode.iIdMarker.ToString).Checked = True : MarkerVariable.bGlobalInProgress = False
            Next

            ' The check label is refreshed once after all nodes are added; the suppressed
            ' AfterCheck events did not update it.
            Call SelectMarkerUpdateLabel()
            ' After Nodes.Clear the selection is usually empty, so the first node, the "all
            ' markers" entry, becomes selected whenever the tree has any node.
            If Me.TreeViewMarker.SelectedNode Is Nothing Then
                If Me.TreeViewMarker.Nodes.Count > 0 Then
                    Me.TreeViewMarker.SelectedNode = Me.TreeViewMarker.Nodes(0)
                End If
            Else
                Me.TreeViewMarker.SelectedNode.EnsureVisible()
            End If

            Me.TreeViewMarker.EndUpdate()
            Me.TreeViewMarker.ResumeLayout()
            '############################################
        Catch ex As Exception
            Me.TreeViewMarker.EndUpdate()
            Me.TreeViewMarker.ResumeLayout()
            ' The flag is reset here too, so an exception thrown while it was raised does not
            ' leave later check events ignored.
            MarkerVariable.bGlobalInProgress = False : oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Name_DllMarker, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    '#####################################################################
    ' ##CONTROLES
    '#####################################################################
    ' ##TREEVIEW MARKER
    Private Sub AfterCheck_TV_Marker(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        ' Check changes made while bGlobalInProgress is True, during loading or bulk
        ' check/uncheck, are ignored here.
        Try
            If Not MarkerVariable.bGlobalInProgress Then
                Call Check_Node_TV_Marker(e)
                ' A double-click sets eInCheck to InCheck and refreshes the data itself, so the
                ' tempo thread is started only for other check changes.
                If MarkerSetting.eInCheck <> CheckStatus.InCheck Then
                    MarkerSetting.eInCheck = CheckStatus.InTempo
                    SelectStartTempoThread(MarkerSetting.eInCheck)
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Name_DllMarker, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub ColorNodeSelect_TV_Marker(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        Try
            ' The Tag must hold a Marker. Its color's ARGB text becomes the selected image key, so
            ' a node keeps its marker color while selected.
            Dim oMarker As Marker = CType(e.Node.Tag, Marker)
            e.Node.SelectedImageKey = oMarker.oColor.ToArgb().ToString
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Name_DllMarker, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub DoubleClick_TV_Marker(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        Try
            ' Runs only when no other check is in progress. eInCheck is set to InCheck before the
            ' toggle so the AfterCheck event it raises does not start the tempo thread, and the
            ' data is refreshed at once.
            If MarkerSetting.eInCheck = CheckStatus.None Then
                MarkerSetting.eInCheck = CheckStatus.InCheck
                If e.Node.Checked Then
                    e.Node.Checked = False
                Else
                    e.Node.Checked = True
                End If
                Call Update_PluginData(RefreshType.All, String.Empty)
            End If
            ' eInCheck is reset to None whether or not the toggle ran, which also clears an
            ' InTempo state set earlier.
            MarkerSetting.eInCheck = CheckStatus.None
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Name_DllMarker, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub MouseClick_TV_Marker(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        Try
            ' A right click selects the clicked node, so it is the SelectedNode when a context
            ' menu command runs.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Me.TreeViewMarker.SelectedNode = e.Node
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Name_DllMarker, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ' ##CONTEXTE MENU MARKER
    Private Sub ContextMenu_Marker_Closed(sender As Object, e As System.Windows.Forms.ToolStripDropDownClosedEventArgs)
        ' Processes pending window messages as soon as the context menu closes.
        Application.DoEvents()
    End Sub

    ' ##GENERAL
    Private Sub Click_L_Marker(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The title label, the check label and the panel background all call Expand_PluginSelect
        ' for this plugin.
        Expand_PluginSelect(Name_DllMarker, True)
    End Sub

    Private Sub Click_L_Check(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Expand_PluginSelect(Name_DllMarker, True)
    End Sub

    Private Sub Click_Panel_Marker(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Expand_PluginSelect(Name_DllMarker, True)
    End Sub

    Private Sub Check_Node_TV_Marker(ByVal e As System.Windows.Forms.TreeViewEventArgs)
        Dim oNode As TreeNode
        Try
            ' TreeViewAction.Unknown marks a check change made in code. Only user-driven changes
            ' by mouse or keyboard call the plugin routine and trigger the full data refresh.
            If e.Action <> TreeViewAction.Unknown Then
                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, StringResolver.ao(-902362384)),
                                        StringResolver.ao(-902362426),
                                        StringResolver.ao(-902362410),
                                        New Object() {oRM.GetString(StringResolver.ao(-902362327)), True})
            End If
            oNode = e.Node
            Call SelectMarkerUpdateLabel()
            ' The check label and the plugin tables are refreshed for every check change,
            ' including ones made in code.
            Call Update_PluginTables(StringResolver.ao(-902361688), True, MultiOrSingleMode.Multi)
            If e.Action <> TreeViewAction.Unknown Then
                Call Update_PluginData(RefreshType.All, String.Empty)
            End If
            ' After the refresh the node may no longer belong to a tree. It is then looked up
            ' again by its key; the indexer returns Nothing when no node has that key, and the
            ' check below skips the selection.
            If oNode.TreeView Is Nothing Then
                oNode = Me.TreeViewMarker.Nodes(oNode.Name)
            End If
            If oNode IsNot Nothing Then
                oNode.TreeView.SelectedNode = oNode
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Name_DllMarker, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Public Delegate Sub SelectMarkerUpdateLabelDelegateHandler()
    Public SelectMarkerUpdateLabelDelegate As SelectMarkerUpdateLabelDelegateHandler = AddressOf SelectMarkerUpdateLabel

    ''' <summary>
    ''' Counts the checked nodes, including the "all markers" root, and picks a label from the
    ''' number left unchecked.
    ''' </summary>
    Private Sub SelectMarkerUpdateLabel()
        Dim iNbChecked As Integer
        Dim stLabel As String
        Dim stLastChecked As String
        Try
            iNbChecked = 0
            stLastChecked = String.Empty
            For Each oNode As TreeNode In Me.TreeViewMarker.Nodes
                If oNode.Checked Then
                    iNbChecked += 1
                    stLastChecked = oNode.Text
                End If
            Next

            stLabel = String.Empty
            ' Cases are tested in order. With 5 nodes: 5 checked gives 0, the all-checked text; 0
            ' checked gives 5, the none-checked text; 1 checked gives 4, that node's text; 2
            ' checked gives 3, the generic text. With a single node, one checked matches Case 0
            ' and none matches Case Count. An empty tree matches Case 0.
            Select Case Me.TreeViewMarker.Nodes.Count - iNbChecked
                Case 0
                    stLabel = oRM.GetString(StringResolver.ao(-902361676))
                Case Me.TreeViewMarker.Nodes.Count
                    stLabel = oRM.GetString(StringResolver.ao(-902361720))
                Case Me.TreeViewMarker.Nodes.Count - 1
                    stLabel = stLastChecked
                Case Else
                    stLabel = oRM.GetString(StringResolver.ao(-902361629))
            End Select

            ' The label may use the width of Panel1 to the right of LabelMarker. For example, a
            ' 300-pixel panel with LabelMarker at X=10 and 80 wide leaves 210 pixels.
            Set_SizeControlFromText(Me.LabelCheck, stLabel, True, False, Me.SplitMain.Panel1.Width - Me.LabelMarker.Width - Me.LabelMarker.Location.X)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Name_DllMarker, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Add_Marker()
        ' Adding or deleting a node changes the node count, so the check label is recomputed
        ' afterward.
        Call TVMarkerAdd(Me.TreeViewMarker)
        Call SelectMarkerUpdateLabel()
    End Sub

    Private Sub Delete_Marker()
        Call TVMarkerDelete(Me.TreeViewMarker, True)
        Call SelectMarkerUpdateLabel()
    End Sub

    Private Sub Modify_Marker()
        Call TVMarkerModify(Me.TreeViewMarker)
    End Sub

    ''' <summary>
    ''' AllCheck_Marker only checks nodes and refreshes the label and tables. Callers through this
    ''' delegate do not get the Update_PluginData refresh that the menu handlers add.
    ''' </summary>
    Public Delegate Sub SelectMarkerAllCheckDelegateHandler()
    Public SelectMarkerAllCheckDelegate As SelectMarkerAllCheckDelegateHandler = AddressOf AllCheck_Marker

    Private Sub AllCheck_Marker()
        Try
            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, StringResolver.ao(-902362384)),
                                    StringResolver.ao(-902362426),
                                    StringResolver.ao(-902362410),
                                    New Object() {oRM.GetString(StringResolver.ao(-902362327)), True})
            Dim ColorTemp As Color = Nothing
            ' Treeview_CheckUnCheck receives bGlobalInProgress with the check state True, then
            ' refreshes the label and plugin tables once, after all nodes are set.
            Treeview_CheckUnCheck(True, Me.TreeViewMarker, False, ColorTemp, MarkerVariable.bGlobalInProgress, 0)

            Call SelectMarkerUpdateLabel()
            Call Update_PluginTables(StringResolver.ao(-902361688), True, MultiOrSingleMode.Multi)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Name_DllMarker, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub NoCheck_Marker()
        Try
            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, StringResolver.ao(-902362384)),
                                    StringResolver.ao(-902362426),
                                    StringResolver.ao(-902362410),
                                    New Object() {oRM.GetString(StringResolver.ao(-902362327)), True})
            Dim ColorTemp As Color = Nothing
            ' Same sequence as AllCheck_Marker, except that every node is set to unchecked.
            Treeview_CheckUnCheck(False, Me.TreeViewMarker, False, ColorTemp, MarkerVariable.bGlobalInProgress, 0)

            Call SelectMarkerUpdateLabel()
            Call Update_PluginTables(StringResolver.ao(-902361688), True, MultiOrSingleMode.Multi)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Name_DllMarker, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Add_Marker_Menu(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Add_Marker()
    End Sub

    Private Sub Modify_Marker_Menu(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Modify_Marker()
    End Sub

    Private Sub AllCheck_Marker_Menu(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AllCheck_Marker()
        ' The full data refresh runs once, after the bulk check, rather than once for each node.
        Call Update_PluginData(RefreshType.All, String.Empty)
    End Sub

    Private Sub NoCheck_Marker_Menu(ByVal sender As System.Object, ByVal e As System.EventArgs)
        NoCheck_Marker()
        Call Update_PluginData(RefreshType.All, String.Empty)
    End Sub

    Private Sub ToolStripMenu_Marker_MouseHover(sender As Object, e As System.EventArgs)
        Try
            ' Hovering the toolbar gives focus to the tree.
            Me.TreeViewMarker.Focus()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Name_DllMarker, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Add_Marker_MenuTV(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Add_Marker()
    End Sub

    Private Sub Delete_Marker_Menu(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Delete_Marker()
    End Sub

    Private Sub Merge_Marker(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Merge does not refresh the check label, unlike add and delete.
        Call TVMarkerMerge(Me.TreeViewMarker, True)
    End Sub

    Private Sub Modify_Marker_MenuTV(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Modify_Marker()
    End Sub

    Private Sub AllCheck_Marker_MenuTV(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AllCheck_Marker()
        ' The context menu versions of check-all and uncheck-all also refresh the data once after
        ' the bulk change, like the toolbar buttons.
        Call Update_PluginData(RefreshType.All, String.Empty)
    End Sub

    Private Sub NoCheck_Marker_MenuTV(ByVal sender As System.Object, ByVal e As System.EventArgs)
        NoCheck_Marker()
        Call Update_PluginData(RefreshType.All, String.Empty)
    End Sub
End Class
