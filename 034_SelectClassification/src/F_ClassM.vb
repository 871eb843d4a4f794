' User control that shows classification rows as a two-level check tree and lets the user check,
' add, modify, delete and merge entries, passing changes on to shared plug-in routines. The host
' calls Handler_F_ClassM before the control is created to wire events. It then calls
' Translate_F_ClassM and Presentation_F_ClassM for text, icons and colours, and
' LoadSelectClassification through its public delegate to fill TV_Class from TBL_CLASS_NAME and
' TBL_SUBCLASS_NAME. Check changes flow from the AfterCheck handler into
' SelectClassificationAllCheck, which recolours nodes, refreshes the L_Check label and calls
' Update_PluginTables. The shared flag ClassificationVariable.bGlobalInProgress silences
' AfterCheck during code-driven checks, and ClassificationSetting.eInCheck coordinates
' double-click toggles with the thread started by SelectStartTempoThread.
Option Strict Off
Option Explicit On

Imports GesFineBdd.BddMod
Imports GesFineBdd.GesFineColor
Imports GesFineClass
Imports SelectClassification.ClassificationModule

Imports System.IO.Path
Imports System.Threading.Thread
Imports System.Type

''' <summary>
''' Classe de la fenêtre de sélection de plan de classement 
''' </summary>
''' <remarks></remarks>
Public Class F_ClassM

#Region "New/Dispose"
	''' <summary>
	''' Only builds the designer controls; event wiring is done separately by Handler_F_ClassM.
	''' </summary>
	Public Sub New()

		'Cet appel est requis par le concepteur Windows Form.
		Me.InitializeComponent()
        'Ajoutez les initialisations après l'appel InitializeComponent()
    End Sub
#End Region

#Region "SetHandler"
    ''' <summary>
    ''' These delegate types and pre-bound fields let outside code call this control's setup and
    ''' refresh methods, including the private ones; the field initializers bind them to this
    ''' instance when it is constructed.
    ''' </summary>
    Public Delegate Sub Translate_F_ClassMDelegateHandler(ByVal oF_ClassM As F_ClassM)
    Public Delegate Sub Presentation_F_ClassMDelegateHandler(ByVal oF_ClassM As F_ClassM)
    ''' <summary>
    ''' Translate_F_ClassM and Presentation_F_ClassM are Boolean functions; relaxed delegate
    ''' conversion lets them bind to these Sub delegates, so their success result is discarded when
    ''' they are invoked through the fields.
    ''' </summary>
    Public Translate_F_ClassMDelegate As Translate_F_ClassMDelegateHandler = AddressOf Translate_F_ClassM
    Public Presentation_F_ClassMDelegate As Presentation_F_ClassMDelegateHandler = AddressOf Presentation_F_ClassM
	Public LoadSelectClassificationDelegate As LoadSelectClassificationDelegateHandler = AddressOf LoadSelectClassification
    ''' <summary>
    ''' Binds to the parameterless SelectClassificationAllCheck overload, the one that checks every
    ''' node, because the delegate type takes no arguments; the overload taking TreeViewEventArgs
    ''' cannot match it.
    ''' </summary>
    Public SelectClassificationAllCheckDelegate As SelectClassificationAllCheckDelegateHandler = AddressOf SelectClassificationAllCheck
    Public SelectClassificationUpdateLabelDelegate As SelectClassificationUpdateLabelDelegateHandler = AddressOf SelectClassificationUpdateLabel

    Public Delegate Sub LoadSelectClassificationDelegateHandler()
    Public Delegate Sub SelectClassificationAllCheckDelegateHandler()
    Public Delegate Sub SelectClassificationUpdateLabelDelegateHandler()
	''' <summary>
	''' Déclaration des méthodes appelante par les delegate
	''' </summary>
	''' <remarks></remarks>
	Public Sub Handler_F_ClassM()
        Try
            ' Wiring happens only while the control has no window handle yet, so this must run
            ' once before the control is shown; called after creation it attaches nothing, and
            ' called twice before creation it would attach every handler twice.
            If Me.Created = False Then

                'Événement
                AddHandler L_Class.Click, AddressOf TVPluginClassification_Click
                AddHandler L_Check.Click, AddressOf L_Check_Click
                AddHandler Split_SelectClassification.Panel1.Click, AddressOf Panel_Click
                ' AfterCheck is the single entry point for check changes, whether they come from
                ' the mouse, from the double-click toggle or from code; code-driven changes are
                ' filtered inside the handler.
                AddHandler TV_Class.AfterCheck, AddressOf TVPluginClassification_AfterCheck
                AddHandler TV_Class.AfterSelect, AddressOf TVPluginClassification_AfterSelect
                AddHandler TV_Class.NodeMouseDoubleClick, AddressOf TVPluginClassification_NodeMouseDoubleClick
                AddHandler TV_Class.NodeMouseClick, AddressOf TVPluginClassification_NodeMouseClick
                AddHandler Btn_Class_Expand.Click, AddressOf Btn_Class_Expand_Click
                AddHandler Btn_Class_Collapse.Click, AddressOf Btn_Class_Collapse_Click
                AddHandler Btn_Class_AllCheck.Click, AddressOf Btn_Class_AllCheck_Click
                AddHandler Btn_Class_NoCheck.Click, AddressOf Btn_Class_NoCheck_Click
                AddHandler Btn_Class_Add.Click, AddressOf Btn_Class_Add_Click
                AddHandler Btn_Class_SubAdd.Click, AddressOf Btn_Class_SubAdd_Click
                AddHandler Btn_Class_Modify.Click, AddressOf Btn_Class_Modify_Click
                AddHandler Tool_Class.MouseHover, AddressOf Tool_Class_MouseHover
                AddHandler TSMI_Class_Modify.Click, AddressOf TSMI_Class_Modify_Click
                AddHandler TSMI_Class_NoCheck.Click, AddressOf TSMI_Class_NoCheck_Click
                AddHandler TSMI_Class_AllCheck.Click, AddressOf TSMI_Class_AllCheck_Click
                AddHandler TSMI_Class_Collapse.Click, AddressOf TSMI_Class_Collapse_Click
                AddHandler TSMI_Class_Expand.Click, AddressOf TSMI_Class_Expand_Click
                AddHandler TSMI_Class_Add.Click, AddressOf TSMI_Class_Add_Click
                AddHandler TSMI_Class_SubAdd.Click, AddressOf TSMI_Class_SubAdd_Click
                AddHandler TSMI_Class_Delete.Click, AddressOf TSMI_Class_Delete_Click
                AddHandler TSMI_Class_Merge.Click, AddressOf TSMI_Class_Merge_Click
                AddHandler ContextMenu_Class.Closed, AddressOf Menu_Closed

            End If 'End If Me.Created = False Then
		Catch ex As Exception
			' Errors are shown in a dialog titled with the SelClassificationCode string rather
			' than rethrown; the same reporting pattern recurs in the handlers below.
			oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetString(enumSpecialCodeBlock.SelClassificationCode), MessageBoxButtons.OK, MessageBoxIcon.None)
		End Try

	End Sub

	''' <summary>
	''' Traduction de la fenetre Classification
	''' </summary>
	''' <returns>Vrai si la fenetre est traduite</returns>
	''' <remarks></remarks>
    Public Function Translate_F_ClassM(ByVal oF_ClassM As F_ClassM) As Boolean
        ' Any exception makes the function return False, leaving the controls set before the
        ' failure translated and the rest unchanged.
        Try
            With oF_ClassM
                'Traduction
                .L_Class.Text = GetString(enumSpecialCodeBlock.L_Class_Text)
                .Btn_Class_Expand.Text = GetString(enumSpecialCodeBlock.Btn_Class_Expand_Text)
                .Btn_Class_Collapse.Text = GetString(enumSpecialCodeBlock.Btn_Class_Collapse_Text)
                .Btn_Class_AllCheck.Text = GetString(enumSpecialCodeBlock.Btn_Class_AllCheck_Text)
                .Btn_Class_NoCheck.Text = GetString(enumSpecialCodeBlock.Btn_Class_NoCheck_Text)
                .Btn_Class_Add.Text = GetString(enumSpecialCodeBlock.Btn_Class_Add_Text)
                .Btn_Class_SubAdd.Text = GetString(enumSpecialCodeBlock.Btn_Class_SubAdd_Text)
                .Btn_Class_Modify.Text = GetString(enumSpecialCodeBlock.Btn_Class_Modify_Text)
                ' Context menu items reuse the toolbar buttons' strings, so a toolbar entry and
                ' its menu twin show the same text; Merge and Delete exist only in the menu.
                .TSMI_Class_Modify.Text = GetString(enumSpecialCodeBlock.Btn_Class_Modify_Text)
                .TSMI_Class_Collapse.Text = GetString(enumSpecialCodeBlock.Btn_Class_Collapse_Text)
                .TSMI_Class_Expand.Text = GetString(enumSpecialCodeBlock.Btn_Class_Expand_Text)
                .TSMI_Class_AllCheck.Text = GetString(enumSpecialCodeBlock.Btn_Class_AllCheck_Text)
                .TSMI_Class_NoCheck.Text = GetString(enumSpecialCodeBlock.Btn_Class_NoCheck_Text)
                .TSMI_Class_Add.Text = GetString(enumSpecialCodeBlock.Btn_Class_Add_Text)
                .TSMI_Class_SubAdd.Text = GetString(enumSpecialCodeBlock.Btn_Class_SubAdd_Text)
                .TSMI_Class_Merge.Text = GetString(enumSpecialCodeBlock.Btn_Class_Merge_Text)
                .TSMI_Class_Delete.Text = GetString(enumSpecialCodeBlock.Btn_Class_Delete_Text)
            End With
            Return True
        Catch ex As Exception

            Return False
        End Try

    End Function

	''' <summary>
	''' Présentation des menus et des tables plan de classement
	''' </summary>
	''' <returns>Vrai si la Présentation est faite</returns>
	''' <remarks></remarks>
    Public Function Presentation_F_ClassM(ByVal oF_ClassM As F_ClassM) As Boolean
        ' Any exception here returns False and leaves the remaining fonts, icons and colours
        ' unapplied.
        Try
            With oF_ClassM

                '
                'Font
                '
                .Font = oFontMain

                ' CType requires the parent form's parent to be a TableLayoutPanel; if it is
                ' another type, or there is no parent form, the exception lands in the Catch and
                ' the function returns False before any icon or colour below is set.
                Set_ScalePanel(oF_ClassM, oF_ClassM.Controls, CType(oF_ClassM.ParentForm.Parent, TableLayoutPanel))

                'Label Title Select
                .L_Check.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

                'TreeView
                .TV_Class.ImageList = oIcon.ImageList_class
                .TV_Class.StateImageList = oIcon.ImageList_status

                'ToolStrip button
                .Btn_Class_Expand.Image = oIcon.ImageList_generic.Images.Item(GetString(enumSpecialCodeBlock.Icon_52_Name))
                .Btn_Class_Collapse.Image = oIcon.ImageList_generic.Images.Item(GetString(enumSpecialCodeBlock.Icon_46_Name))

                .Btn_Class_AllCheck.Image = oIcon.ImageList_generic.Images.Item(GetString(enumSpecialCodeBlock.Icon_14_Name))
                .Btn_Class_NoCheck.Image = oIcon.ImageList_generic.Images.Item(GetString(enumSpecialCodeBlock.Icon_36_Name))

                .Btn_Class_Add.Image = oIcon.ImageList_generic.Images.Item(GetString(enumSpecialCodeBlock.Icon_62_Name))
                .Btn_Class_SubAdd.Image = oIcon.ImageList_generic.Images.Item(GetString(enumSpecialCodeBlock.Icon_72_Name))
                .Btn_Class_Modify.Image = oIcon.ImageList_generic.Images.Item(GetString(enumSpecialCodeBlock.Icon_56_Name))

                'Menu contextuel
                .TSMI_Class_Expand.Image = oIcon.ImageList_generic.Images.Item(GetString(enumSpecialCodeBlock.Icon_52_Name))
                .TSMI_Class_Collapse.Image = oIcon.ImageList_generic.Images.Item(GetString(enumSpecialCodeBlock.Icon_46_Name))

                .TSMI_Class_AllCheck.Image = oIcon.ImageList_generic.Images.Item(GetString(enumSpecialCodeBlock.Icon_14_Name))
                .TSMI_Class_NoCheck.Image = oIcon.ImageList_generic.Images.Item(GetString(enumSpecialCodeBlock.Icon_36_Name))


                .TSMI_Class_Modify.Image = oIcon.ImageList_generic.Images.Item(GetString(enumSpecialCodeBlock.Icon_56_Name))
                .TSMI_Class_Add.Image = oIcon.ImageList_generic.Images.Item(GetString(enumSpecialCodeBlock.Icon_62_Name))
                .TSMI_Class_SubAdd.Image = oIcon.ImageList_generic.Images.Item(GetString(enumSpecialCodeBlock.Icon_72_Name))
                .TSMI_Class_Delete.Image = oIcon.ImageList_generic.Images.Item(GetString(enumSpecialCodeBlock.Icon_56_Name))
                .TSMI_Class_Merge.Image = oIcon.ImageList_generic.Images.Item(GetString(enumSpecialCodeBlock.Icon_75_Name))

                'Color
                Color_PluginSelect(.Split_SelectClassification, ColorBackClassification)
                ' The split panel and the tree get separate background colours, and the two labels
                ' use distinct title colours for the name and the check summary.
                .TV_Class.BackColor = ColorBack

                .L_Class.ForeColor = ColorTextTitle
                .L_Check.ForeColor = ColorTextTitleSelect

            End With 'With oF_ClassM


            Return True

        Catch ex As Exception

            Return False
        End Try
    End Function

#End Region
#Region "Select"
	''' <summary>
	''' Chargement et ajoute les items au TreeView
	''' </summary>
	''' <remarks></remarks>
	Private Sub LoadSelectClassification()

        Try
            ' Layout and painting are suspended for the whole rebuild; both the success path and
            ' the Catch resume them, so a failure does not leave the tree frozen.
            TV_Class.SuspendLayout()
            TV_Class.BeginUpdate()
            ' Clearing first means each load rebuilds the tree from the database, and check states
            ' are set by the loops below rather than kept.
            TV_Class.Nodes.Clear()

            '-----------------------------------
            'Load Classification 
            Dim oEDClass As New EncryptData(Get_StringId(0, Int32.MaxValue), Get_StringId(0, Int32.MaxValue))
            Dim stSQL As String = String.Empty
            Dim oRowList() As DataRow
            stSQL = "SELECT * FROM TBL_CLASS_NAME"
            ' Fills the shared oDataSetMain with a table named after the enum value; that same
            ' name is used for the lookup and the removal below.
            LoadTableBddInTableDts(enumSQLTable.TBL_CLASS_NAME.ToString, stSQL, oConnection, oDataSetMain, Nothing)

            'Decrypt data
            For Each oRow As DataRow In oDataSetMain.Tables(enumSQLTable.TBL_CLASS_NAME.ToString).Rows
                Try
                    ' NAME is overwritten in the in-memory row with the decrypted NAME_CRYPTED; a
                    ' row that fails to decrypt gets the SelClassificationCode string as its
                    ' display name instead of stopping the load.
                    oRow.Item("NAME") = oEDClass.DecryptData(oRow.Item("NAME_CRYPTED").ToString)
                Catch ex As Exception
                    oRow.Item("NAME") = GetString(enumSpecialCodeBlock.SelClassificationCode)
                End Try
            Next

            ' Only rows with ID_SUBCLASS = 0 become root nodes, ordered by CLASS_ID; each root is
            ' keyed by its CLASS_ID as text, which is how every later lookup finds it.
            oRowList = oDataSetMain.Tables(enumSQLTable.TBL_CLASS_NAME.ToString).Select("ID_SUBCLASS = 0", "CLASS_ID ASC")

            ' A single Classification variable is reused, and every field is overwritten before
            ' each Tag assignment.
            Dim oClass As Classification
            For Each oRow As DataRow In oRowList
                oClass.stNameCrypted = oRow.Item("NAME_CRYPTED").ToString
                oClass.stNameDecrypted = oRow.Item("NAME").ToString
                oClass.iClassification = CInt(oRow.Item("CLASS_ID"))
                oClass.iSubClassification = 0

                ' Example: CLASS_ID 5 gives a bold root node with key "5", text taken from NAME
                ' and the icon keyed by Icon_40_Name.
                TV_Class.Nodes.Add(oClass.iClassification.ToString, oClass.stNameDecrypted, GetString(enumSpecialCodeBlock.Icon_40_Name))
                TV_Class.Nodes.Item(oClass.iClassification.ToString).NodeFont = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
                TV_Class.Nodes.Item(oClass.iClassification.ToString).Tag = oClass

                ' Each root gets a first child keyed by the negated class id, e.g. "-5" under root
                ' "5", with the Class_CoreNode text and no crypted name; its nonzero
                ' iSubClassification makes SelectClassificationAllCheck treat it as a child node.
                oClass.stNameCrypted = String.Empty
                oClass.stNameDecrypted = GetString(enumSpecialCodeBlock.Class_CoreNode)
                oClass.iClassification = oClass.iClassification
                oClass.iSubClassification = -oClass.iClassification
                TV_Class.Nodes.Item(oClass.iClassification.ToString).Nodes.Add(oClass.iSubClassification.ToString, oClass.stNameDecrypted, GetString(enumSpecialCodeBlock.Icon_49_Name))
                TV_Class.Nodes.Item(oClass.iClassification.ToString).Nodes.Item(oClass.iSubClassification.ToString).Tag = oClass
                ' bGlobalInProgress is raised around the code-driven check so
                ' TVPluginClassification_AfterCheck returns at once instead of running the full
                ' update for every node.
                ClassificationVariable.bGlobalInProgress = True
                TV_Class.Nodes.Item(oClass.iClassification.ToString).Nodes.Item(oClass.iSubClassification.ToString).Checked = True
                ClassificationVariable.bGlobalInProgress = False
            Next

            ' The table is removed once its nodes exist, so the shared dataset does not hold it
            ' between loads.
            oDataSetMain.Tables.Remove(enumSQLTable.TBL_CLASS_NAME.ToString)

            'Load SubClassification 
            stSQL = "SELECT * FROM TBL_SUBCLASS_NAME"
            LoadTableBddInTableDts(enumSQLTable.TBL_SUBCLASS_NAME.ToString, stSQL, oConnection, oDataSetMain, Nothing)

            'Decrypt data
            For Each oRow As DataRow In oDataSetMain.Tables(enumSQLTable.TBL_SUBCLASS_NAME.ToString).Rows
                Try
                    oRow.Item("NAME") = oEDClass.DecryptData(oRow.Item("NAME_CRYPTED").ToString)
                Catch ex As Exception
                    oRow.Item("NAME") = GetString(enumSpecialCodeBlock.SelClassificationCode)
                End Try
            Next

            ' The subclass table is filtered with the same ID_SUBCLASS = 0 condition and ordered
            ' by SUBCLASS_ID; matching rows become children keyed by SUBCLASS_ID under the root
            ' keyed by their CLASS_ID.
            oRowList = oDataSetMain.Tables(enumSQLTable.TBL_SUBCLASS_NAME.ToString).Select("ID_SUBCLASS = 0", "SUBCLASS_ID ASC")

            For Each oRow As DataRow In oRowList
                oClass.stNameCrypted = oRow.Item("NAME_CRYPTED").ToString
                oClass.stNameDecrypted = oRow.Item("NAME").ToString
                oClass.iClassification = CInt(oRow.Item("CLASS_ID"))
                oClass.iSubClassification = CInt(oRow.Item("SUBCLASS_ID"))

                ' A subclass row whose CLASS_ID has no root node is skipped, so orphan rows never
                ' appear in the tree.
                If TV_Class.Nodes(oClass.iClassification.ToString) IsNot Nothing Then
                    TV_Class.Nodes.Item(oClass.iClassification.ToString).Nodes.Add(oClass.iSubClassification.ToString, oClass.stNameDecrypted, GetString(enumSpecialCodeBlock.Icon_49_Name))
                    TV_Class.Nodes.Item(oClass.iClassification.ToString).Nodes.Item(oClass.iSubClassification.ToString).Tag = oClass
                    ClassificationVariable.bGlobalInProgress = True
                    TV_Class.Nodes.Item(oClass.iClassification.ToString).Nodes.Item(oClass.iSubClassification.ToString).Checked = True
                    ClassificationVariable.bGlobalInProgress = False
                End If 'End If TV_Class.Nodes(oClass.iClassification.ToString) IsNot Nothing Then

            Next

            oDataSetMain.Tables.Remove(enumSQLTable.TBL_SUBCLASS_NAME.ToString)

            '-----------------------------------
            TV_Class.EndUpdate()


            ' Colouring runs only when a root exists, because it starts from Nodes.Item(0), which
            ' would throw on an empty tree.
            If TV_Class.Nodes.Count > 0 Then Treeview_ColorCheckAllNodeslevel01(TV_Class, TV_Class.Nodes.Item(0), ColorTextSelect, ColorText, ClassificationVariable.bGlobalInProgress)

            SelectClassificationUpdateLabel()

            Treeview_Expand1Level(TV_Class, 0)

            ' With nothing selected, the first root becomes the selection, which raises
            ' AfterSelect; an existing selection is only scrolled into view.
            If TV_Class.SelectedNode Is Nothing Then
                If TV_Class.Nodes.Count > 0 Then TV_Class.SelectedNode = TV_Class.Nodes.Item(0)
            Else
                TV_Class.SelectedNode.EnsureVisible()
            End If

            TV_Class.ResumeLayout()


        Catch ex As Exception
            ' The flag is cleared first, because an exception raised between setting and clearing
            ' it would otherwise leave AfterCheck silenced.
            ClassificationVariable.bGlobalInProgress = False
            TV_Class.EndUpdate()
            TV_Class.ResumeLayout()

            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetString(enumSpecialCodeBlock.SelClassificationCode), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub


	''' <summary>
	''' Gestion clique pour checker ou décheker une node
	''' </summary>
	''' <remarks></remarks>
	Private Sub TVPluginClassification_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)

		Try

			' Checks made by code while bGlobalInProgress is set, such as those made by the
			' loader, skip all processing here.
			If ClassificationVariable.bGlobalInProgress = True Then Exit Sub

            SelectClassificationAllCheck(e)
            ' InCheck is set by the double-click handler, which calls Update_PluginData itself, so
            ' the thread start is skipped for that toggle.
            If ClassificationSetting.eInCheck = CheckStatus.InCheck Then Exit Sub

            ' In every other case the state becomes InAfterCheck and is handed to
            ' SelectStartTempoThread.
            ClassificationSetting.eInCheck = CheckStatus.InAfterCheck
            SelectStartTempoThread(ClassificationSetting.eInCheck)

		Catch ex As Exception
			oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetString(enumSpecialCodeBlock.SelClassificationCode), MessageBoxButtons.OK, MessageBoxIcon.None)
		End Try
	End Sub

	''' <summary>
	''' Selection node
	''' </summary>
	''' <remarks></remarks>
    Private Sub TVPluginClassification_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        ' Selection handling is passed entirely to TVClassificationAfterSelect along with the
        ' event arguments.
        TVClassificationAfterSelect(e)
    End Sub

	''' <summary>
	''' Gestion clique pour checker ou décheker une node si IsCheckBoxClick
	''' </summary>
	''' <remarks></remarks>
	Private Sub TVPluginClassification_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)

        Try
            ' Acts only when the tree's selected node is at level 1, the child of a class; the
            ' level is read from SelectedNode, not from the node that was double-clicked.
            If e.Node.TreeView.SelectedNode.Level = 1 Then
                If ClassificationSetting.eInCheck = CheckStatus.NotInCheck Then
                    ' InCheck makes the AfterCheck raised by the toggle below skip
                    ' SelectStartTempoThread, since the data update is done here right after.
                    ClassificationSetting.eInCheck = CheckStatus.InCheck
                    If e.Node.Checked = True Then
                        e.Node.Checked = False
                    Else
                        e.Node.Checked = True
                    End If
                    Update_PluginData(RefreshType.NoRefresh, String.Empty)
                End If 'End If eInCheck = CheckStatus.NotInCheck Then
                ' The state is reset to NotInCheck whether or not a toggle happened, so a
                ' double-click while in InAfterCheck also clears that state.
                ClassificationSetting.eInCheck = CheckStatus.NotInCheck
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetString(enumSpecialCodeBlock.SelClassificationCode), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub TVPluginClassification_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)

        Try
            ' A right click makes the clicked node the SelectedNode; left clicks leave selection
            ' to the TreeView's own handling.
            If (e.Button = Windows.Forms.MouseButtons.Right) Then
                TV_Class.SelectedNode = e.Node
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetString(enumSpecialCodeBlock.SelClassificationCode), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
    Private Sub TVPluginClassification_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Expand_PluginSelect(GetString(enumSpecialCodeBlock.SelClassificationCode), True)
    End Sub

    Private Sub L_Check_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Expand_PluginSelect(GetString(enumSpecialCodeBlock.SelClassificationCode), True)
    End Sub

    Private Sub Panel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Expand_PluginSelect(GetString(enumSpecialCodeBlock.SelClassificationCode), True)
    End Sub

	''' <summary>
	''' Mise à jour des couleurs, du libellé et des données après le cochage d'une node
	''' </summary>
	''' <remarks></remarks>
    Private Sub SelectClassificationAllCheck(ByVal e As System.Windows.Forms.TreeViewEventArgs)
        Try
            ' TreeViewAction.Unknown marks a check set by code; the plug-in call here and
            ' Update_PluginData below run only for checks made by mouse or keyboard.
            If e.Action <> TreeViewAction.Unknown Then
                Call Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, enumPluginCode.nameClass), enumSubName.Subtree_expand, GetString(enumSpecialCodeBlock.SubTree_expand_text), New Object() {GetString(enumSpecialCodeBlock.Find_text), True})
            End If

            Dim oNode As TreeNode = e.Node
            ' The Tag carries the class and subclass ids that are used below for colouring and for
            ' finding the node again.
            Dim oClass As Classification = CType(oNode.Tag, Classification)

            Treeview_ColorCurrentNodeCheckDown(TV_Class, oNode, True, ColorText, ColorText, ClassificationVariable.bGlobalInProgress)
            ' A nonzero iSubClassification, including the negative core-node id, marks a child
            ' node, so its parent's colour is recomputed as well.
            If oClass.iSubClassification <> 0 Then
                Treeview_NodeCheckColorCurrent(TV_Class, oNode.Parent, ColorTextSelect, ColorText, ClassificationVariable.bGlobalInProgress)
            End If

            SelectClassificationUpdateLabel()

            ' A root node refreshes the class table and a child node refreshes the subclass table,
            ' both in single mode.
            If oNode.Level = 0 Then
                Update_PluginTables(GetString(enumSQLTable.TBL_CLASS_NAME), True, MultiOrSingleMode.SingleMode)
            Else
                Update_PluginTables(GetString(enumSQLTable.TBL_SUBCLASS_NAME), True, MultiOrSingleMode.SingleMode)
            End If

            If e.Action <> TreeViewAction.Unknown Then
                Update_PluginData(RefreshType.NoRefresh, String.Empty)
            End If

            ' If the calls above have detached the node from its tree, it is found again in
            ' TV_Class through the keys in its Tag; for example, class 5 with subclass 12 gives
            ' Nodes("5").Nodes("12").
            If oNode.TreeView Is Nothing Then
                If oClass.iSubClassification <> 0 Then
                    oNode = TV_Class.Nodes.Item(oClass.iClassification.ToString).Nodes.Item(oClass.iSubClassification.ToString)
                Else
                    oNode = TV_Class.Nodes.Item(oClass.iClassification.ToString)
                End If
            End If

            ' Reselecting keeps the changed node as the current one after the updates.
            If oNode IsNot Nothing Then oNode.TreeView.SelectedNode = oNode

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetString(enumSpecialCodeBlock.SelClassificationCode), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region 'Select
#Region "Button"
	''' <summary>
	''' Affichage de tous les node
	''' </summary>
	''' <remarks></remarks>
    Private Sub Class_Expand()
        ' Expand and collapse both act from level 0 through the shared tree helpers.
        Treeview_Expand1Level(TV_Class, 0)

    End Sub

	''' <summary>
	''' Fermeture de tous les node
	''' </summary>
	''' <remarks></remarks>
    Private Sub Class_Collapse()
        Treeview_Collapse1Level(TV_Class, 0)
    End Sub

    ''' <summary>
    ''' Checks every node, then recolours the tree and refreshes the label and the class table; the
    ''' toolbar and context menu callers run Update_PluginData afterwards.
    ''' </summary>
    Private Sub SelectClassificationAllCheck()
        Try

            Call Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, enumPluginCode.nameClass), enumSubName.Subtree_expand, GetString(enumSpecialCodeBlock.SubTree_expand_text), New Object() {GetString(enumSpecialCodeBlock.Find_text), True})

            Dim oColor As System.Drawing.Color
            ' The shared flag is passed to the bulk routine, and oColor is passed without being
            ' set.
            Treeview_CheckUnCheck(True, TV_Class, False, oColor, ClassificationVariable.bGlobalInProgress, 2)

            If TV_Class.Nodes.Count > 0 Then Treeview_ColorCheckAllNodeslevel01(TV_Class, TV_Class.Nodes.Item(0), ColorTextSelect, ColorText, ClassificationVariable.bGlobalInProgress)

            SelectClassificationUpdateLabel()


            ' Only the class table is refreshed here, whereas the per-node overload picks the
            ' table by the node's level.
            Update_PluginTables(GetString(enumSQLTable.TBL_CLASS_NAME), True, MultiOrSingleMode.SingleMode)

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetString(enumSpecialCodeBlock.SelClassificationCode), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as the parameterless SelectClassificationAllCheck, except that False is passed
    ''' to Treeview_CheckUnCheck.
    ''' </summary>
    Private Sub SelectClassificationNoCheck()
        Try
            Call Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, enumPluginCode.nameClass), enumSubName.Subtree_expand, GetString(enumSpecialCodeBlock.SubTree_expand_text), New Object() {GetString(enumSpecialCodeBlock.Find_text), True})

            Dim oColor As System.Drawing.Color
            Treeview_CheckUnCheck(False, TV_Class, False, oColor, ClassificationVariable.bGlobalInProgress, 2)


            If TV_Class.Nodes.Count > 0 Then Treeview_ColorCheckAllNodeslevel01(TV_Class, TV_Class.Nodes.Item(0), ColorTextSelect, ColorText, ClassificationVariable.bGlobalInProgress)
            SelectClassificationUpdateLabel()

            Update_PluginTables(GetString(enumSQLTable.TBL_CLASS_NAME), True, MultiOrSingleMode.SingleMode)


        Catch ex As Exception

            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetString(enumSpecialCodeBlock.SelClassificationCode), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try


    End Sub

	''' <summary>
	''' Affichage du nombre d'item coché
	''' </summary>
	''' <remarks></remarks>
	Private Sub SelectClassificationUpdateLabel()

		Try
			' Counts checked root nodes only; child nodes are not visited.
			Dim iNodeNoCheck As Int32 = 0
			Dim bIsOneItemInColorTextSelect As Boolean = False
			Dim stText As String = String.Empty
			For Each oNode As TreeNode In TV_Class.Nodes
				If oNode.ForeColor = ColorTextSelect Then
					bIsOneItemInColorTextSelect = True
					' The loop stops at the first root drawn in ColorTextSelect, so the count is
					' then partial, but that branch does not use it.
					Exit For
				End If 'If oNode.ForeColor = ColorTextSelect Then
				If oNode.Checked = True Then iNodeNoCheck += 1
			Next

			If bIsOneItemInColorTextSelect = True Then
				stText = GetString(enumSpecialCodeBlock.SelClassificationColorText)
			Else
				Dim iNodeChecked As Int32
                ' Example: 3 roots with 1 checked gives 2, which is neither 0 nor the root count
                ' 3, so the ColorText string is used.
                iNodeChecked = TV_Class.Nodes.Count - iNodeNoCheck
				If iNodeChecked = 0 Then
					stText = GetString(enumSpecialCodeBlock.SelClassificationNoCheckText)
                ElseIf iNodeChecked = TV_Class.Nodes.Count Then
					stText = GetString(enumSpecialCodeBlock.SelClassificationAllCheckText)
				Else
					stText = GetString(enumSpecialCodeBlock.SelClassificationColorText)
				End If 'If iNodeChecked = 0 Then
			End If 'If bIsOneItemInColorTextSelect = True Then
            ' The label may use the panel width left after the title label; for example, a panel
            ' 300 wide with L_Class 80 wide at X 10 leaves 210.
            Set_SizeControlFromText(L_Check, stText, True, False, Split_SelectClassification.Panel1.Width - L_Class.Width - L_Class.Location.X)
		Catch ex As Exception
			oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetString(enumSpecialCodeBlock.SelClassificationCode), MessageBoxButtons.OK, MessageBoxIcon.None)
		End Try
	End Sub

    ''' <summary>
    ''' Adding, deleting or merging can change the number of roots the label counts, so these
    ''' handlers refresh it afterwards; Modify does not.
    ''' </summary>
    Private Sub Btn_Class_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        TVClassificationAdd(TV_Class)
        SelectClassificationUpdateLabel()
    End Sub

    Private Sub Btn_Class_SubAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        TVClassificationSubAdd(TV_Class)
        SelectClassificationUpdateLabel()
    End Sub

    Private Sub Btn_Class_Modify_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        TVClassificationModify(TV_Class)
    End Sub

    ''' <summary>
    ''' Bulk uncheck is followed by Update_PluginData, which the bulk routine itself does not call;
    ''' the matching context menu entry repeats this pair.
    ''' </summary>
    Private Sub Btn_Class_NoCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SelectClassificationNoCheck()
        Update_PluginData(RefreshType.NoRefresh, String.Empty)
    End Sub

    Private Sub Btn_Class_AllCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SelectClassificationAllCheck()
        Update_PluginData(RefreshType.NoRefresh, String.Empty)
    End Sub

    Private Sub Btn_Class_Expand_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Class_Expand()
    End Sub

    Private Sub Btn_Class_Collapse_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Class_Collapse()
    End Sub
#End Region 'Button
#Region "Event menu clique droit"
    Private Sub Menu_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs)
        ' Lets pending window messages run once the context menu has closed.
        Call System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub TSMI_Class_Modify_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        TVClassificationModify(TV_Class)
    End Sub

    Private Sub TSMI_Class_NoCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SelectClassificationNoCheck()
        Update_PluginData(RefreshType.NoRefresh, String.Empty)
    End Sub

    Private Sub TSMI_Class_AllCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SelectClassificationAllCheck()
        Update_PluginData(RefreshType.NoRefresh, String.Empty)
    End Sub

    Private Sub TSMI_Class_Collapse_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Class_Collapse()
    End Sub

    Private Sub TSMI_Class_Expand_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Class_Expand()
    End Sub

    Private Sub TSMI_Class_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        TVClassificationAdd(TV_Class)
        SelectClassificationUpdateLabel()
    End Sub

    Private Sub TSMI_Class_SubAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        TVClassificationSubAdd(TV_Class)
        SelectClassificationUpdateLabel()
    End Sub

    Private Sub TSMI_Class_Delete_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Delete and merge receive the shared bGlobalInProgress flag, and the label is refreshed
        ' afterwards because the node count may change.
        TVClassificationDelete(TV_Class, ClassificationVariable.bGlobalInProgress)
        SelectClassificationUpdateLabel()
    End Sub

    Private Sub TSMI_Class_Merge_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        TVClassificationMerge(TV_Class, ClassificationVariable.bGlobalInProgress)
        SelectClassificationUpdateLabel()
    End Sub
#End Region 'Event menu clique droit
#Region "Bubble info"
    ''' <summary>
   ''' Focus sur l'arbre plan de classement lors d'un mouse hover
   ''' </summary>
   Private Sub Tool_Class_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
      Try
         ' Hovering over the tool strip moves keyboard focus to the tree.
         TV_Class.Focus()

      Catch ex As Exception
         oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GetString(enumSpecialCodeBlock.SelClassificationCode), MessageBoxButtons.OK, MessageBoxIcon.None)
      End Try

   End Sub

#End Region 'Bubble info
#Region "Controls handed to the plug-in host"
    ''' <summary>
    ''' These accessors return the control instances themselves, so any change the host makes
    ''' through them shows in this panel.
    ''' </summary>
    Public Function GetClassTree() As TreeView
        Return TV_Class
    End Function

    ''' <summary>
    ''' The panel has no update button of its own; its tool strip plays that part.
    ''' </summary>
    Public Function GetUpdateButton() As ToolStrip
        Return Tool_Class
    End Function

    Public Function GetCheckLabel() As Label
        Return L_Check
    End Function

    Public Function GetSplitContainer() As SplitContainer
        Return Split_SelectClassification
    End Function

    Public Function GetHelpProvider() As HelpProvider
        Return HelpProvider
    End Function
#End Region 'Controls handed to the plug-in host
End Class
