' Builds and manages a checkable three-level tree of expense and income categories whose check
' state drives what the plug-in host refreshes. LoadSelectCategory fills TV_Cat from the Category
' and SubCategory tables: two roots keyed "False" (expense) and "True" (income), category nodes
' keyed by iCategory and subcategory nodes keyed by iSubCategory. Each node is tagged with a
' Category value whose Kind and iLevel later code uses to find and recolor nodes. Check changes go
' through TV_Cat_AfterCheck into TV_CategoryAfterCheck, which recolors ancestors, refreshes the
' summary label L_Check and updates plug-in tables. The shared bGlobalInProgress flag silences
' that handler while code sets checks, and eInCheck keeps batch changes apart from single ones.
' Handler_F_CatM wires the events, Translate_F_CatM and Presentation_F_CatM apply text and look,
' and buttons and menu items forward to shared TVCategory helpers before refreshing the label or
' plug-in data.
Imports System.IO
Imports GesFineClass
Imports GesFineBdd.BddMod
Imports GesFineBdd.GesFineColor

Public Class SelectCategoryForm

    ''' <summary>
    ''' Attaches every control event to its handler. The Created test means handlers are attached
    ''' only while the form has not been created yet, so calling this after the form is shown adds
    ''' nothing.
    ''' </summary>
    Public Sub Handler_F_CatM()
        Try
            If Not Created Then
                AddHandler L_Cat.Click, AddressOf L_Cat_Click
                AddHandler L_Check.Click, AddressOf L_Check_Click
                ' Clicks on the bare header panel, the title label and the summary label all lead
                ' to the same Expand_PluginSelect call.
                AddHandler Split_SelectCategory.Panel1.Click, AddressOf Panel1_Click
                AddHandler TV_Cat.AfterCheck, AddressOf TV_Cat_AfterCheck
                AddHandler TV_Cat.AfterSelect, AddressOf TV_Cat_AfterSelect
                AddHandler TV_Cat.NodeMouseDoubleClick, AddressOf TV_Cat_NodeMouseDoubleClick
                AddHandler TV_Cat.NodeMouseClick, AddressOf TV_Cat_NodeMouseClick
                AddHandler Btn_Cat_Add.Click, AddressOf Btn_Cat_Add_Click
                AddHandler Btn_Cat_SubAdd.Click, AddressOf Btn_Cat_SubAdd_Click
                AddHandler Btn_Cat_Modify.Click, AddressOf Btn_Cat_Modify_Click
                AddHandler Btn_Cat_AllCheck.Click, AddressOf Btn_Cat_AllCheck_Click
                AddHandler Btn_Cat_NoCheck.Click, AddressOf Btn_Cat_NoCheck_Click
                AddHandler Btn_Cat_Collapse.Click, AddressOf Btn_Cat_Collapse_Click
                AddHandler Btn_Cat_Expand.Click, AddressOf Btn_Cat_Expand_Click
                AddHandler Tool_Cat.MouseHover, AddressOf Tool_Cat_MouseHover
                AddHandler TSMI_Cat_Modify.Click, AddressOf TSMI_Cat_Modify_Click
                AddHandler TSMI_Cat_AllCheck.Click, AddressOf TSMI_Cat_AllCheck_Click
                AddHandler TSMI_Cat_NoCheck.Click, AddressOf TSMI_Cat_NoCheck_Click
                AddHandler TSMI_Cat_Collapse.Click, AddressOf TSMI_Cat_Collapse_Click
                AddHandler TSMI_Cat_Expand.Click, AddressOf TSMI_Cat_Expand_Click
                AddHandler TSMI_Cat_First.Click, AddressOf TSMI_Cat_First_Click
                AddHandler TSMI_Cat_Up.Click, AddressOf TSMI_Cat_Up_Click
                AddHandler TSMI_Cat_Down.Click, AddressOf TSMI_Cat_Down_Click
                AddHandler TSMI_Cat_Last.Click, AddressOf TSMI_Cat_Last_Click
                AddHandler TSMI_Cat_SortAsc.Click, AddressOf TSMI_Cat_SortAsc_Click
                AddHandler TSMI_Cat_Add.Click, AddressOf TSMI_Cat_Add_Click
                AddHandler TSMI_Cat_SubAdd.Click, AddressOf TSMI_Cat_SubAdd_Click
                AddHandler TSMI_Cat_Delete.Click, AddressOf TSMI_Cat_Delete_Click
                AddHandler TSMI_Cat_Merge.Click, AddressOf TSMI_Cat_Merge_Click
                ' Opening sets which menu items are enabled from the node currently selected, so
                ' it depends on the right-click handler having selected the node under the
                ' pointer.
                AddHandler ContextMenu_Cat.Opening, AddressOf ContextMenu_Cat_Opening
                AddHandler ContextMenu_Cat.Closed, AddressOf ContextMenu_Cat_Closed
            End If
        Catch ex As Exception
            ' Any failure while wiring is shown in a dialog with its stack trace instead of being
            ' passed to the caller.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Delegate type used to reach Translate_F_CatM through a field; because the delegate is a Sub,
    ''' callers that go through it get no Boolean result.
    ''' </summary>
    Public Delegate Sub Translate_F_CatMDelegateHandler(ByVal oF_CatM As SelectCategoryForm)
    ''' <summary>
    ''' VB relaxed delegate conversion lets this Function be bound to a Sub delegate, dropping its
    ''' return value.
    ''' </summary>
    Public Translate_F_CatMDelegate As Translate_F_CatMDelegateHandler = New Translate_F_CatMDelegateHandler(AddressOf Translate_F_CatM)
    ''' <summary>
    ''' Sets the caption of each label, button and menu item from text fetched by key through oRM,
    ''' then refreshes the plug-in tables. Returns True on success and False on any exception, which
    ''' is swallowed without a message.
    ''' </summary>
    Public Function Translate_F_CatM(ByVal oF_CatM As SelectCategoryForm) As Boolean
        Try
            '----------------------------------------------------------------------------
            'Translation of the form
            '----------------------------------------------------------------------------
            oF_CatM.L_Cat.Text = oRM.GetString("L_Category")
            oF_CatM.Btn_Cat_Add.Text = oRM.GetString("Btn_Cat_Add")
            oF_CatM.Btn_Cat_SubAdd.Text = oRM.GetString("Btn_Cat_SubAdd")
            oF_CatM.Btn_Cat_Modify.Text = oRM.GetString("Btn_Cat_Modify")
            oF_CatM.Btn_Cat_AllCheck.Text = oRM.GetString("Btn_Cat_AllCheck")
            oF_CatM.Btn_Cat_NoCheck.Text = oRM.GetString("Btn_Cat_NoCheck")
            oF_CatM.Btn_Cat_Expand.Text = oRM.GetString("Btn_Cat_Expand")
            oF_CatM.Btn_Cat_Collapse.Text = oRM.GetString("Btn_Cat_Collapse")
            ' Menu items reuse the Btn_ keys of the matching buttons, so a button and its menu
            ' twin always show the same caption.
            oF_CatM.TSMI_Cat_Modify.Text = oRM.GetString("Btn_Cat_Modify")
            oF_CatM.TSMI_Cat_AllCheck.Text = oRM.GetString("Btn_Cat_AllCheck")
            oF_CatM.TSMI_Cat_NoCheck.Text = oRM.GetString("Btn_Cat_NoCheck")
            oF_CatM.TSMI_Cat_Expand.Text = oRM.GetString("Btn_Cat_Expand")
            oF_CatM.TSMI_Cat_Collapse.Text = oRM.GetString("Btn_Cat_Collapse")
            oF_CatM.TSMI_Cat_First.Text = oRM.GetString("TSMI_Cat_First")
            oF_CatM.TSMI_Cat_Up.Text = oRM.GetString("TSMI_Cat_Up")
            oF_CatM.TSMI_Cat_Down.Text = oRM.GetString("TSMI_Cat_Down")
            oF_CatM.TSMI_Cat_Last.Text = oRM.GetString("TSMI_Cat_Last")
            oF_CatM.TSMI_Cat_SortAsc.Text = oRM.GetString("TSMI_Cat_SortAsc")
            oF_CatM.TSMI_Cat_Add.Text = oRM.GetString("Btn_Cat_Add")
            oF_CatM.TSMI_Cat_SubAdd.Text = oRM.GetString("Btn_Cat_SubAdd")
            oF_CatM.TSMI_Cat_Delete.Text = oRM.GetString("TSMI_Cat_Delete")
            oF_CatM.TSMI_Cat_Merge.Text = oRM.GetString("TSMI_Cat_Merge")
            ' The plug-in tables are refreshed only once the window handle exists, so a
            ' translation applied before the form is created changes captions but skips this
            ' update.
            If oF_CatM.IsHandleCreated Then
                Update_PluginTables(My.Application.Info.Title, False, MultiOrSingleMode.Multi)
            End If
            Translate_F_CatM = True
        Catch ex As Exception
            Translate_F_CatM = False
        End Try
    End Function

    Public Delegate Sub Presentation_F_CatMDelegateHandler(ByVal oF_CatM As SelectCategoryForm)
    Public Presentation_F_CatMDelegate As Presentation_F_CatMDelegateHandler = New Presentation_F_CatMDelegateHandler(AddressOf Presentation_F_CatM)
    ''' <summary>
    ''' Applies the shared font, panel scaling, node and button images and theme colors to the form.
    ''' Returns False on any exception without a message; a failure part way leaves the rest of the
    ''' look unapplied.
    ''' </summary>
    Public Function Presentation_F_CatM(ByVal oF_CatM As SelectCategoryForm) As Boolean
        Try
            '----------------------------------------------------------------------------
            'Presentation of the form
            '----------------------------------------------------------------------------
            oF_CatM.Font = oFontMain
            '---------------------------------
            'Scale panel
            '---------------------------------
            Set_ScalePanel(oF_CatM, oF_CatM.Controls, oF_CatM.ParentForm.Parent)
            '---------------------------------
            oF_CatM.L_Check.Font = New Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, Drawing.FontStyle.Bold))
            ' The node images are picked later by key ("TreeNode_Error.png",
            ' "TreeNode_Expand.png", "TreeNode_Closed.png") when LoadSelectCategory adds nodes, so
            ' those keys must exist in this list; StateImageList supplies the state images drawn
            ' beside nodes.
            oF_CatM.TV_Cat.ImageList = oIcon.ImageList_cat
            oF_CatM.TV_Cat.StateImageList = oIcon.ImageList_status
            ' Images are looked up by key in the shared lists; a key missing from the list gives
            ' Nothing and the control shows no image.
            oF_CatM.Btn_Cat_Add.Image = oIcon.ImageList_generic.Images("Button_Plus.png")
            oF_CatM.Btn_Cat_SubAdd.Image = oIcon.ImageList_generic.Images("Button_Sub.png")
            oF_CatM.Btn_Cat_Modify.Image = oIcon.ImageList_generic.Images("Button_Circle.png")
            oF_CatM.Btn_Cat_Expand.Image = oIcon.ImageList_generic.Images("Button_MoveUp.png")
            oF_CatM.Btn_Cat_Collapse.Image = oIcon.ImageList_generic.Images("Button_MoveDown.png")
            oF_CatM.Btn_Cat_AllCheck.Image = oIcon.ImageList_generic.Images("Button_SelectAll.png")
            oF_CatM.Btn_Cat_NoCheck.Image = oIcon.ImageList_generic.Images("Button_NoCheck.png")
            oF_CatM.TSMI_Cat_Add.Image = oIcon.ImageList_generic.Images("Button_Plus.png")
            oF_CatM.TSMI_Cat_SubAdd.Image = oIcon.ImageList_generic.Images("Button_Sub.png")
            oF_CatM.TSMI_Cat_Delete.Image = oIcon.ImageList_generic.Images("Button_Cross.png")
            oF_CatM.TSMI_Cat_Modify.Image = oIcon.ImageList_generic.Images("Button_Circle.png")
            oF_CatM.TSMI_Cat_Expand.Image = oIcon.ImageList_generic.Images("Button_MoveUp.png")
            oF_CatM.TSMI_Cat_Collapse.Image = oIcon.ImageList_generic.Images("Button_MoveDown.png")
            ' Move commands in the context menu take their images from the navigation list rather
            ' than the generic one.
            oF_CatM.TSMI_Cat_First.Image = oIcon.ImageList_nav.Images("Nav_First.png")
            oF_CatM.TSMI_Cat_Up.Image = oIcon.ImageList_nav.Images("Nav_Previous.png")
            oF_CatM.TSMI_Cat_Down.Image = oIcon.ImageList_nav.Images("Nav_Next.png")
            oF_CatM.TSMI_Cat_Last.Image = oIcon.ImageList_nav.Images("Nav_Last.png")
            oF_CatM.TSMI_Cat_AllCheck.Image = oIcon.ImageList_generic.Images("Button_SelectAll.png")
            oF_CatM.TSMI_Cat_NoCheck.Image = oIcon.ImageList_generic.Images("Button_NoCheck.png")
            oF_CatM.TSMI_Cat_Merge.Image = oIcon.ImageList_generic.Images("Button_Merge.png")
            ' Colors the split container panels first, then the tree and both labels are set on
            ' top of it.
            Color_PluginSelect(oF_CatM.Split_SelectCategory, ColorBackCategory)
            oF_CatM.TV_Cat.BackColor = ColorBack
            oF_CatM.L_Cat.ForeColor = ColorTextTitle
            oF_CatM.L_Check.ForeColor = ColorTextTitleSelect
            Presentation_F_CatM = True
        Catch ex As Exception
            Presentation_F_CatM = False
        End Try
    End Function

    ''' <summary>
    ''' Delegate field that lets other code start a full reload of the tree through
    ''' LoadSelectCategory.
    ''' </summary>
    Public Delegate Sub LoadSelectCategoryDelegateHandler()
    Public LoadSelectCategoryDelegate As LoadSelectCategoryDelegateHandler = New LoadSelectCategoryDelegateHandler(AddressOf LoadSelectCategory)
    ''' <summary>
    ''' Rebuilds TV_Cat from scratch: clears it, adds the two kind roots, adds one node per Category
    ''' row under its root, then one node per SubCategory row under its category, checks every
    ''' subcategory, colors parents by check state, updates the summary label and expands the first
    ''' level.
    ''' </summary>
    Private Sub LoadSelectCategory()
        Dim sKindFolder As String
        Dim ColorNodeChild As Color
        Dim oEncryptData As EncryptData
        Dim RowCategoryItem, RowSubCategoryItem As DataRow
        Dim Item_Category As New Category
        Dim StNameDecrypted, StrSql As String
        Try
            '--------------------------------------------------------------------------------------
            ' Load Select Category Table with TreeStructure (1 - level 0)
            '--------------------------------------------------------------------------------------
            TV_Cat.SuspendLayout()
            ' BeginUpdate stops repainting while the whole tree is cleared and rebuilt; it is
            ' ended before the color pass below.
            TV_Cat.BeginUpdate()
            TV_Cat.Nodes.Clear()

            ' The same Item_Category variable is reused for every node tag; its fields are reset
            ' before each assignment so each tag carries the level, kind and ids of its own node.
            Item_Category.iLevel = 0
            Item_Category.Kind = False
            Item_Category.stNameCrypted = String.Empty
            Item_Category.iCategory = 0
            Item_Category.iSubCategory = 0
            Item_Category.iGesFine = 0
            '--------------------------------------------------------------------------------------
            'Order Treeview
            '--------------------------------------------------------------------------------------
            If GetXml_KeyBoolean(XmlDocReference, "FiscalYear_Order", My.Application.Info.Title) Then
                ' With FiscalYear_Order true, Expense (key "False") is added before Income (key
                ' "True"); otherwise Income comes first. The keys are Boolean.ToString of Kind, so
                ' any code holding a Kind finds its root with Nodes(Kind.ToString).
                TV_Cat.Nodes.Add(Boolean.FalseString, oRM.GetString("Txt_Expense"), "TreeNode_Error.png")
                TV_Cat.Nodes.Add(Boolean.TrueString, oRM.GetString("Txt_Income"), "TreeNode_Error.png")
            Else
                TV_Cat.Nodes.Add(Boolean.TrueString, oRM.GetString("Txt_Income"), "TreeNode_Error.png")
                TV_Cat.Nodes.Add(Boolean.FalseString, oRM.GetString("Txt_Expense"), "TreeNode_Error.png")
            End If
            ' Kind is False here and is set to True only after the expense tag is assigned, so the
            ' expense root carries Kind False and the income root Kind True, each with its key as
            ' name.
            Item_Category.stNameCrypted = Boolean.FalseString
            TV_Cat.Nodes(Boolean.FalseString).Tag = Item_Category
            Item_Category.Kind = True
            Item_Category.stNameCrypted = Boolean.TrueString
            TV_Cat.Nodes(Boolean.TrueString).Tag = Item_Category
            '--------------------------------------------------------------------------------------
            'Color/Font
            '--------------------------------------------------------------------------------------
            TV_Cat.Nodes(Boolean.FalseString).ForeColor = ColorTextDebit
            ' Root captions are bold: the main font with Bold added to its existing style.
            TV_Cat.Nodes(Boolean.FalseString).NodeFont = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            TV_Cat.Nodes(Boolean.TrueString).ForeColor = ColorTextCredit
            TV_Cat.Nodes(Boolean.TrueString).NodeFont = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            ' -----------------------------------------------------------------
            'Declare variables for EncryptData
            ' -----------------------------------------------------------------
            oEncryptData = New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(0, Integer.MaxValue))
            ' -----------------------------------------------------------------
            'LoadTable Category in Table Dts
            ' -----------------------------------------------------------------
            StrSql = "SELECT * FROM Category ORDER BY Kind ASC, iCategory ASC, Category ASC"
            ' Rows arrive ordered by Kind, then iCategory, then the stored name, and nodes are
            ' appended in that order, so this query fixes the order of categories under each root.
            LoadTableBddInTableDts("Category", StrSql, oConnection, oDataSetMain, Nothing)
            '
            StNameDecrypted = String.Empty
            ' Each Category row becomes a level-1 node under the root matching its
            ' Type_Credit_Debit value.
            For Each RowCategoryItem In oDataSetMain.Tables("Category").Rows
                Item_Category.iLevel = 1
                ' Type_Credit_Debit becomes the Boolean Kind; False sends the row to the expense
                ' root and True to the income root.
                Item_Category.Kind = RowCategoryItem.Item("Type_Credit_Debit")
                Item_Category.stNameCrypted = RowCategoryItem.Item("Category").ToString
                Item_Category.iCategory = RowCategoryItem.Item("iCategory")
                Item_Category.iSubCategory = 0
                Item_Category.iGesFine = RowCategoryItem.Item("iGesFine")
                ' --------------------------------------------------------------
                ' Test if GesFine Record
                ' --------------------------------------------------------------
                If Not Item_Category.iGesFine = 0 AndAlso Item_Category.iGesFine.ToString = Item_Category.stNameCrypted Then
                    ' A row whose stored name equals its nonzero iGesFine as text (iGesFine 12
                    ' with Category "12") is a built-in record and gets its display name from
                    ' Translate_Category; any other row holds an encrypted name.
                    StNameDecrypted = Translate_Category(Item_Category.iGesFine, False)
                Else
                    '-----------------------------------------
                    'Decrypt Category
                    '-----------------------------------------
                    Try
                        ' A name that fails to decrypt is shown as the Msg_Err_Decrypt text, so
                        ' one bad row does not stop the load.
                        StNameDecrypted = oEncryptData.DecryptData(Item_Category.stNameCrypted)
                    Catch ex As Exception
                        StNameDecrypted = oRM.GetString("Msg_Err_Decrypt")
                    End Try
                End If
                ' Kind selects both the root key and the text color: debit color under expense,
                ' credit color under income.
                If Item_Category.Kind = False Then
                    sKindFolder = Boolean.FalseString
                    ColorNodeChild = ColorTextDebit
                Else
                    sKindFolder = Boolean.TrueString
                    ColorNodeChild = ColorTextCredit
                End If
                ' The category node is keyed by its iCategory as text, so category 3 of expense is
                ' reached as Nodes("False").Nodes("3"); the next two lines use that key to tag and
                ' color it.
                TV_Cat.Nodes(sKindFolder).Nodes.Add(Item_Category.iCategory.ToString, StNameDecrypted, "TreeNode_Expand.png")
                TV_Cat.Nodes(sKindFolder).Nodes(Item_Category.iCategory.ToString).Tag = Item_Category
                TV_Cat.Nodes(sKindFolder).Nodes(Item_Category.iCategory.ToString).ForeColor = ColorNodeChild
            Next
            ' The in-memory Category table is dropped once the nodes exist, so oDataSetMain holds
            ' no leftover Category table between loads.
            oDataSetMain.Tables.Remove("Category")

            ' -----------------------------------------------------------------
            'LoadTable SubCategory in Table Dts
            ' -----------------------------------------------------------------
            StrSql = "SELECT * FROM SubCategory ORDER BY Kind ASC, iCategory ASC, SubCategory ASC"
            ' Subcategory rows are ordered by Kind, iCategory and the stored SubCategory text,
            ' which for encrypted names is not the order of the displayed names.
            LoadTableBddInTableDts("SubCategory", StrSql, oConnection, oDataSetMain, Nothing)
            '
            For Each RowSubCategoryItem In oDataSetMain.Tables("SubCategory").Rows
                ' Level-2 tags keep both iCategory and iSubCategory, which TV_CategoryAfterCheck
                ' needs to find the node again by key path.
                Item_Category.iLevel = 2
                Item_Category.Kind = RowSubCategoryItem.Item("Type_Credit_Debit")
                Item_Category.stNameCrypted = RowSubCategoryItem.Item("SubCategory").ToString
                Item_Category.iCategory = RowSubCategoryItem.Item("iCategory")
                Item_Category.iSubCategory = RowSubCategoryItem.Item("iSubCategory")
                Item_Category.iGesFine = RowSubCategoryItem.Item("iGesFine")

                ' --------------------------------------------------------------
                ' Test if GesFine Record
                ' --------------------------------------------------------------
                If CInt(RowSubCategoryItem.Item("iGesFine2")) <> 0 AndAlso RowSubCategoryItem.Item("iGesFine2").ToString = Item_Category.stNameCrypted Then
                    ' Built-in subcategories are recognized by iGesFine2 matching the stored name
                    ' and are translated with True as second argument, unlike categories, which
                    ' use iGesFine and False.
                    StNameDecrypted = Translate_Category(CInt(RowSubCategoryItem.Item("iGesFine2")), True)
                Else
                    '-----------------------------------------
                    'Decrypt Category
                    '-----------------------------------------
                    Try
                        StNameDecrypted = oEncryptData.DecryptData(Item_Category.stNameCrypted)
                    Catch ex As Exception
                        StNameDecrypted = oRM.GetString("Msg_Err_Decrypt")
                    End Try
                End If
                If Item_Category.Kind = False Then
                    sKindFolder = Boolean.FalseString
                    ColorNodeChild = ColorTextDebit
                Else
                    sKindFolder = Boolean.TrueString
                    ColorNodeChild = ColorTextCredit
                End If
                ' A subcategory is added only when its category node exists under the matching
                ' root; a row whose category is missing or of the other kind is skipped without
                ' notice.
                If TV_Cat.Nodes(sKindFolder).Nodes(Item_Category.iCategory.ToString) IsNot Nothing Then
                    TV_Cat.Nodes(sKindFolder).Nodes(Item_Category.iCategory.ToString).Nodes.Add(Item_Category.iSubCategory.ToString, StNameDecrypted, "TreeNode_Closed.png")
                    TV_Cat.Nodes(sKindFolder).Nodes(Item_Category.iCategory.ToString).Nodes(Item_Category.iSubCategory.ToString).Tag = Item_Category
                    TV_Cat.Nodes(sKindFolder).Nodes(Item_Category.iCategory.ToString).Nodes(Item_Category.iSubCategory.ToString).ForeColor = ColorNodeChild
                    ' The flag is raised around the Checked assignment so TV_Cat_AfterCheck
                    ' returns at once instead of recoloring and updating plug-ins for every node
                    ' being loaded; all subcategories start checked.
                    bGlobalInProgress = True
                    TV_Cat.Nodes(sKindFolder).Nodes(Item_Category.iCategory.ToString).Nodes(Item_Category.iSubCategory.ToString).Checked = True
                    bGlobalInProgress = False
                End If
            Next
            oDataSetMain.Tables.Remove("SubCategory")

            ' Repainting resumes before the color pass so the parents' colors are computed on the
            ' finished tree.
            TV_Cat.EndUpdate()
            '---------------------------------
            'Range Color Check All Level 
            '---------------------------------
            Treeview_ColorCheckAllNodeslevel01(TV_Cat, TV_Cat.Nodes(Boolean.FalseString).FirstNode, ColorTextSelect, ColorTextDebit, bGlobalInProgress)
            ' The color pass runs once per root, starting at its first category, after all checks
            ' are set, so each category and root color reflects its children.
            Treeview_ColorCheckAllNodeslevel01(TV_Cat, TV_Cat.Nodes(Boolean.TrueString).FirstNode, ColorTextSelect, ColorTextCredit, bGlobalInProgress)
            '-------------------------------------------------------------
            ' Total Check Unchek
            '-------------------------------------------------------------
            SelectCategoryUpdateLabel()
            '-------------------------------------------------------------
            ' Expand all Level 1
            '-------------------------------------------------------------
            Treeview_Expand1Level(TV_Cat, 1)
            ' When nothing is selected the first root is selected, which raises AfterSelect;
            ' otherwise the current selection is scrolled into view. The count test guards an
            ' empty tree.
            If TV_Cat.SelectedNode Is Nothing Then
                If TV_Cat.Nodes.Count > 0 Then TV_Cat.SelectedNode = TV_Cat.Nodes(0)
            Else
                TV_Cat.SelectedNode.EnsureVisible()
            End If
            TV_Cat.ResumeLayout()
        Catch ex As Exception
            ' On failure the flag is cleared and updating and layout are ended so the tree is not
            ' left frozen or deaf to later check events.
            bGlobalInProgress = False
            TV_Cat.EndUpdate()
            TV_Cat.ResumeLayout()
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ' -----------------------------------------------------------------
    ' Manage TreeView
    ' -----------------------------------------------------------------
    Private Sub TV_Cat_AfterCheck(sender As Object, e As TreeViewEventArgs)
        ' Runs for every check change; returns at once while bGlobalInProgress is set, so only
        ' checks not made under that flag reach the handling below.
        Try
            '---------------------------------------------------
            ' Test Is inprogress
            '---------------------------------------------------
            If bGlobalInProgress Then Exit Sub
            ' The full handling of a check runs first; afterward, unless a batch marked SelectAll
            ' is running, the change is recorded as SelectOne and handed to
            ' SelectStartTempoThread.
            TV_CategoryAfterCheck(e)
            ' The double-click handler sets SelectAll before toggling, so its toggle skips
            ' SelectStartTempoThread and that handler calls Update_PluginData itself once.
            If Not eInCheck = CheckStatus.SelectAll Then
                eInCheck = CheckStatus.SelectOne
                SelectStartTempoThread(eInCheck)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub TV_Cat_AfterSelect(sender As Object, e As TreeViewEventArgs)
        ' Selection changes are passed unchanged to the shared TVCategoryAfterSelect helper.
        TVCategoryAfterSelect(e)
    End Sub
    ''' <summary>
    ''' Double-click toggles the check of a subcategory and refreshes plug-in data once.
    ''' </summary>
    Private Sub TV_Cat_NodeMouseDoubleClick(sender As Object, e As TreeNodeMouseClickEventArgs)
        '-------------------------------------------------------------------------
        ' Control if Node is Mode Checkbox
        '-------------------------------------------------------------------------
        Try
            ' The level test reads the tree's selected node, which is level 2 only for
            ' subcategories; roots and categories are not toggled by double-click.
            If e.Node.TreeView.SelectedNode.Level = 2 Then
                '-------------------------------------------------------------------------
                ' Change Check
                '-------------------------------------------------------------------------
                If eInCheck = CheckStatus.Inactive Then
                    ' Toggling happens only when no other check handling is marked; eInCheck is
                    ' set to SelectAll for the toggle and goes back to Inactive afterward even
                    ' when the toggle was skipped.
                    eInCheck = CheckStatus.SelectAll
                    If e.Node.Checked Then
                        e.Node.Checked = False
                    Else
                        e.Node.Checked = True
                    End If
                    ' The toggle is made in code and TV_CategoryAfterCheck skips Update_PluginData
                    ' for such changes, so it is called here once.
                    Update_PluginData(RefreshType.All, String.Empty)
                End If
                eInCheck = CheckStatus.Inactive
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub TV_Cat_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs)
        Try
            ' A right click selects the node under the pointer, so the context-menu handlers that
            ' act on SelectedNode target that node.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                TV_Cat.SelectedNode = e.Node
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub L_Cat_Click(sender As Object, e As EventArgs)
        ' The title label, the summary label and the panel share this one action, with True as
        ' second argument.
        Expand_PluginSelect(My.Application.Info.Title, True)
    End Sub
    Private Sub L_Check_Click(sender As Object, e As EventArgs)
        Expand_PluginSelect(My.Application.Info.Title, True)
    End Sub
    Private Sub Panel1_Click(sender As Object, e As EventArgs)
        Expand_PluginSelect(My.Application.Info.Title, True)
    End Sub

    ''' <summary>
    ''' Handles one check change: colors the node and its subtree by kind, recolors its ancestors,
    ''' updates the summary label and plug-in tables, refreshes plug-in data for changes not made in
    ''' code, and restores the selection.
    ''' </summary>
    Private Sub TV_CategoryAfterCheck(e As TreeViewEventArgs)
        Dim ColorLabel As Color
        Dim ItemCategory As New Category
        Dim Node As TreeNode

        Try

            ' TreeViewAction is Unknown when Checked is set in code, so the plug-in run with the
            ' Msg_Expand text and True happens only for changes made by mouse or keyboard.
            If e.Action <> TreeViewAction.Unknown Then
                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, My.Resources.R_PluginShortBadge), My.Resources.R_TypePlugin, My.Resources.R_Action_Update, New Object(1) {oRM.GetString("Msg_Expand"), True})
            End If
            Node = e.Node
            ' The tag set by LoadSelectCategory gives the node's kind and level, which choose the
            ' color and which ancestors to recolor.
            ItemCategory = Node.Tag
            If ItemCategory.Kind = False Then
                ColorLabel = ColorTextDebit
            Else
                ColorLabel = ColorTextCredit
            End If
            ' The node's kind color is passed for both colors, together with the shared flag, so
            ' the helper works with the same in-progress state as this form.
            Treeview_ColorCurrentNodeCheckDown(TV_Cat, Node, True, ColorLabel, ColorLabel, bGlobalInProgress)
            ' --------------------------------------------------------------------------------
            ' Indicates check color in grey if an item is checked in the subcategory
            ' --------------------------------------------------------------------------------
            Select Case ItemCategory.iLevel
                ' Ancestors are recolored from the nearest upward: a category recolors its root; a
                ' subcategory recolors its category and then the root. A root needs no ancestor
                ' pass.
                Case 1
                    Treeview_NodeCheckColorCurrent(TV_Cat, Node.Parent, ColorTextSelect, ColorLabel, bGlobalInProgress)
                Case 2
                    Treeview_NodeCheckColorCurrent(TV_Cat, Node.Parent, ColorTextSelect, ColorLabel, bGlobalInProgress)
                    Treeview_NodeCheckColorCurrent(TV_Cat, Node.Parent.Parent, ColorTextSelect, ColorLabel, bGlobalInProgress)
            End Select

            '-------------------------------------------------------------
            ' Total Check Unchek
            '-------------------------------------------------------------
            SelectCategoryUpdateLabel()
            '-------------------------------------------------------------
            ' Fiscal Year Update
            '-------------------------------------------------------------
            Update_PluginTables("FiscalYear", True, MultiOrSingleMode.Multi)
            ' Plug-in data is refreshed only for changes not made in code; batch callers such as
            ' the buttons and the double-click handler refresh once themselves.
            If e.Action <> TreeViewAction.Unknown Then
                Update_PluginData(RefreshType.All, String.Empty)
            End If

            'Restore NodeSelected with mode checkbox control
            If Node.TreeView Is Nothing Then
                ' When the node has been detached from the tree by the updates above, its equal is
                ' found again by key path from the tag. For example income subcategory 7 of
                ' category 3 is Nodes("True").Nodes("3").Nodes("7").
                Select Case ItemCategory.iLevel
                    Case 0
                        Node = TV_Cat.Nodes(Node.Name)
                    Case 1
                        Node = TV_Cat.Nodes(ItemCategory.Kind.ToString).Nodes(Node.Name)
                    Case 2
                        Node = TV_Cat.Nodes(ItemCategory.Kind.ToString).Nodes(ItemCategory.iCategory.ToString).Nodes(Node.Name)
                End Select
            End If
            ' The node, old or found again, is reselected; when the lookup finds nothing the
            ' selection is left alone.
            If Not Node Is Nothing Then Node.TreeView.SelectedNode = Node
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ' -----------------------------------------------------------------
    ' Expand/Collapse All
    ' -----------------------------------------------------------------
    Private Sub SelectCategoryExpand()
        ' Expands and collapses with 1 as level argument, the same call LoadSelectCategory makes
        ' after loading.
        Treeview_Expand1Level(TV_Cat, 1)
    End Sub
    Private Sub SelectCategoryCollapse()
        Treeview_Collapse1Level(TV_Cat, 1)
    End Sub

    ' -----------------------------------------------------------------
    ' Manage Select All
    ' -----------------------------------------------------------------
    Public Delegate Sub SelectCategoryAllCheckDelegateHandler()
    ''' <summary>
    ''' Delegate field that lets other code check every node; this path does not call
    ''' Update_PluginData, unlike the button and menu item.
    ''' </summary>
    Public SelectCategoryAllCheckDelegate As SelectCategoryAllCheckDelegateHandler = New SelectCategoryAllCheckDelegateHandler(AddressOf SelectCategoryAllCheck)
    ''' <summary>
    ''' Checks all nodes through the shared helper, then redoes the color pass on both roots, the
    ''' summary label and the FiscalYear plug-in tables, in the same order LoadSelectCategory uses.
    ''' </summary>
    Private Sub SelectCategoryAllCheck()
        Try
            Dim ColorLabel As Color

            ' Runs the same plug-in action as a check made by the user, with the Msg_Expand text
            ' and True, before the batch change.
            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, My.Resources.R_PluginShortBadge), My.Resources.R_TypePlugin, My.Resources.R_Action_Update, New Object(1) {oRM.GetString("Msg_Expand"), True})
            ' The shared flag goes to the helper along with 2 as last argument; ColorLabel is
            ' passed without being assigned here.
            Treeview_CheckUnCheck(True, TV_Cat, False, ColorLabel, bGlobalInProgress, 2)

            '---------------------------------
            'Range Color Check All Level 
            '---------------------------------
            Treeview_ColorCheckAllNodeslevel01(TV_Cat, TV_Cat.Nodes(Boolean.FalseString).FirstNode, ColorTextSelect, ColorTextDebit, bGlobalInProgress)
            Treeview_ColorCheckAllNodeslevel01(TV_Cat, TV_Cat.Nodes(Boolean.TrueString).FirstNode, ColorTextSelect, ColorTextCredit, bGlobalInProgress)
            '-------------------------------------------------------------
            ' Total Check Unchek
            '-------------------------------------------------------------
            SelectCategoryUpdateLabel()
            '-------------------------------------------------------------
            ' Fiscal Year Update
            '-------------------------------------------------------------
            Update_PluginTables("FiscalYear", True, MultiOrSingleMode.Multi)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Unchecks all nodes; identical to SelectCategoryAllCheck apart from False as first argument
    ''' to Treeview_CheckUnCheck.
    ''' </summary>
    Private Sub SelectCategoryNoCheck()
        Try
            Dim ColorLabel As Color

            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, My.Resources.R_PluginShortBadge), My.Resources.R_TypePlugin, My.Resources.R_Action_Update, New Object(1) {oRM.GetString("Msg_Expand"), True})
            Treeview_CheckUnCheck(False, TV_Cat, False, ColorLabel, bGlobalInProgress, 2)

            '---------------------------------
            'Range Color Check All Level 
            '---------------------------------
            Treeview_ColorCheckAllNodeslevel01(TV_Cat, TV_Cat.Nodes(Boolean.FalseString).FirstNode, ColorTextSelect, ColorTextDebit, bGlobalInProgress)
            Treeview_ColorCheckAllNodeslevel01(TV_Cat, TV_Cat.Nodes(Boolean.TrueString).FirstNode, ColorTextSelect, ColorTextCredit, bGlobalInProgress)
            '-------------------------------------------------------------
            ' Total Check Unchek
            '-------------------------------------------------------------
            SelectCategoryUpdateLabel()
            '-------------------------------------------------------------
            ' Fiscal Year Update
            '-------------------------------------------------------------
            Update_PluginTables("FiscalYear", True, MultiOrSingleMode.Multi)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Delegate field that lets other code start the renumbering done by SelectCategorySortASC.
    ''' </summary>
    Public Delegate Sub SelectCategorySortASCDelegateHandler()
    Public SelectCategorySortASCDelegate As SelectCategorySortASCDelegateHandler = New SelectCategorySortASCDelegateHandler(AddressOf SelectCategorySortASC)
    ''' <summary>
    ''' Renumbers iCategory and iSubCategory in the database by walking subcategory rows, then
    ''' reloads the tree. Names are first turned into display text in the in-memory rows, with the
    ''' same translate-or-decrypt rule as LoadSelectCategory; this method writes those edits nowhere
    ''' else.
    ''' </summary>
    Private Sub SelectCategorySortASC()
        Dim StrSql As String
        Dim RowCategoryItem, RowSubCategoryItem As DataRow
        Dim oEncryptData As EncryptData
        Dim StNameDecrypted As String
        Dim oStr As System.Text.StringBuilder
        Dim bTranslated, bType_Credit_Debit As Boolean
        Dim iCategory, iSubCategory, iCategory_Pos, iSubCategory_Pos As Integer
        Dim sCategory As String
        Try
            'Translate Category
            StrSql = "SELECT * FROM SubCategory ORDER BY Kind ASC, iCategory ASC, SubCategory ASC"
            ' The SubCategory table carries its category's name and iGesFine as well, so both
            ' levels can be decoded from these rows.
            LoadTableBddInTableDts("SubCategory", StrSql, oConnection, oDataSetMain, Nothing)
            '

            ' -----------------------------------------------------------------
            'Declare variables for EncryptData
            ' -----------------------------------------------------------------
            oEncryptData = New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(0, Integer.MaxValue))

            ' For each row the Category and SubCategory columns are replaced in memory by their
            ' display text; decryption failures become the Msg_Err_Decrypt text.
            For Each RowSubCategoryItem In oDataSetMain.Tables("SubCategory").Rows
                bTranslated = False
                StNameDecrypted = String.Empty
                sCategory = String.Empty
                ' --------------------------------------------------------------
                ' Test if GesFine Record
                ' --------------------------------------------------------------
                If CInt(RowSubCategoryItem.Item("iGesFine")) <> 0 AndAlso RowSubCategoryItem.Item("iGesFine").ToString = RowSubCategoryItem.Item("Category").ToString Then
                    RowSubCategoryItem.Item("Category") = Translate_Category(CInt(RowSubCategoryItem.Item("iGesFine")), False)
                Else
                    '-----------------------------------------
                    'Decrypt Category
                    '-----------------------------------------
                    Try
                        RowSubCategoryItem.Item("Category") = oEncryptData.DecryptData(RowSubCategoryItem.Item("Category").ToString)
                    Catch ex As Exception
                        RowSubCategoryItem.Item("Category") = oRM.GetString("Msg_Err_Decrypt")
                    End Try
                End If
                If CInt(RowSubCategoryItem.Item("iGesFine2")) <> 0 AndAlso RowSubCategoryItem.Item("iGesFine2").ToString = RowSubCategoryItem.Item("SubCategory").ToString Then
                    RowSubCategoryItem.Item("SubCategory") = Translate_Category(CInt(RowSubCategoryItem.Item("iGesFine2")), True)
                Else
                    '-----------------------------------------
                    'Decrypt SubCategory
                    '-----------------------------------------
                    Try
                        RowSubCategoryItem.Item("SubCategory") = oEncryptData.DecryptData(RowSubCategoryItem.Item("SubCategory").ToString)
                    Catch ex As Exception
                        RowSubCategoryItem.Item("SubCategory") = oRM.GetString("Msg_Err_Decrypt")
                    End Try
                End If
            Next

            'Update ICategory and ISubCategory
            Dim DrArr() As DataRow
            DrArr = oDataSetMain.Tables("SubCategory").Select("Category asc, SubCategory asc", "Kind asc")
            bType_Credit_Debit = False
            iCategory = 0
            iSubCategory = 0
            iCategory_Pos = 1
            iSubCategory_Pos = 1
            oStr = New System.Text.StringBuilder
            ' Builds one UPDATE per change of id while walking the rows. A change of kind restarts
            ' category numbering at 1; a new iCategory emits an update to the next category
            ' position and restarts subcategory numbering at 1; a new iSubCategory emits an update
            ' to the next subcategory position.
            For Each RowSubCategoryItem In DrArr
                ' Example for rows (expense, cat 5, sub 9), (expense, 5, 4), (expense, 2, 8):
                ' category 5 becomes 1 and sub 9 becomes 1; sub 4 becomes 2; category 2 becomes 2
                ' and, numbering restarted, sub 8 becomes 1.
                If bType_Credit_Debit <> CBool(RowSubCategoryItem.Item("Type_Credit_Debit")) Then
                    iCategory_Pos = 1
                    bType_Credit_Debit = CBool(RowSubCategoryItem.Item("Type_Credit_Debit"))
                End If
                'Create StrSql for ICategory
                If iCategory <> CInt(RowSubCategoryItem.Item("iCategory")) Then
                    oStr.Append("UPDATE Category SET iCategory = " & iCategory_Pos & " WHERE iCategory = " & CInt(RowSubCategoryItem.Item("iCategory")) & ";")
                    oStr.AppendLine()
                    iCategory_Pos += 1
                    iSubCategory_Pos = 1
                    iCategory = CInt(RowSubCategoryItem.Item("iCategory"))
                End If
                'Create StrSql for ISubCategory
                If iSubCategory <> CInt(RowSubCategoryItem.Item("iSubCategory")) Then
                    oStr.Append("UPDATE SubCategory SET iSubCategory = " & iSubCategory_Pos & " WHERE iSubCategory = " & CInt(RowSubCategoryItem.Item("iSubCategory")) & ";")
                    oStr.AppendLine()
                    iSubCategory_Pos += 1
                    iSubCategory = CInt(RowSubCategoryItem.Item("iSubCategory"))
                End If
            Next
            StrSql = oStr.ToString
            ' The whole batch runs as one ExecuteSQLNonQuery call; with no subcategory rows the
            ' batch is empty. The tree is then rebuilt so its keys match the new ids.
            ExecuteSQLNonQuery(StrSql, oConnection, True, True, True, Nothing, String.Empty)
            LoadSelectCategory()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Public Delegate Sub SelectCategoryUpdateLabelDelegateHandler()
    Public SelectCategoryUpdateLabelDelegate As SelectCategoryUpdateLabelDelegateHandler = New SelectCategoryUpdateLabelDelegateHandler(AddressOf SelectCategoryUpdateLabel)
    ''' <summary>
    ''' Sets the summary text in L_Check from the state of the roots, then sizes the label to fit
    ''' beside the title.
    ''' </summary>
    Private Sub SelectCategoryUpdateLabel()
        Dim iAllCheck, iUnCheck As Integer
        Dim bSelectMode As Boolean
        Dim sLabelAllCheck As String
        Dim NodeTVRoot As TreeNode
        Try
            iAllCheck = 0
            bSelectMode = False
            ' Stops as soon as any root shows the ColorTextSelect color set by the color helpers,
            ' meaning part of it is checked; otherwise counts checked roots.
            For Each NodeTVRoot In TV_Cat.Nodes
                If NodeTVRoot.ForeColor = ColorTextSelect Then
                    bSelectMode = True
                    Exit For
                End If
                If NodeTVRoot.Checked Then iAllCheck += 1
            Next
            'Label AllCheck
            sLabelAllCheck = String.Empty
            If bSelectMode Then
                sLabelAllCheck = oRM.GetString("Msg_SomeCheck")
            Else
                ' Without partial color, the number of unchecked roots picks the text; with two
                ' roots and one checked, iUnCheck is 1 and the label reads Msg_SomeCheck.
                iUnCheck = TV_Cat.Nodes.Count - iAllCheck
                If iUnCheck = 0 Then
                    sLabelAllCheck = oRM.GetString("Msg_NoChecked")
                ElseIf iUnCheck = TV_Cat.Nodes.Count Then
                    sLabelAllCheck = oRM.GetString("Msg_AllChecked")
                Else
                    sLabelAllCheck = oRM.GetString("Msg_SomeCheck")
                End If
            End If
            ' Width is capped to what remains of the panel right of the title label: panel width
            ' minus L_Cat width and its X position.
            Set_SizeControlFromText(L_Check, sLabelAllCheck, True, False, Split_SelectCategory.Panel1.Width - L_Cat.Width - L_Cat.Location.X)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ' -----------------------------------------------------------------
    ' Manage Context Menu
    ' -----------------------------------------------------------------
    Private Sub ContextMenu_Cat_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Try
            ' Roots (level 0) disable modify, move, delete and merge; categories (level 1) enable
            ' all of these but merge; subcategories (level 2) enable merge as well. Add, sort,
            ' check and expand items are never changed here.
            If TV_Cat.SelectedNode IsNot Nothing AndAlso TV_Cat.SelectedNode.Level > 0 Then
                TSMI_Cat_Modify.Enabled = True
                TSMI_Cat_First.Enabled = True
                TSMI_Cat_Up.Enabled = True
                TSMI_Cat_Down.Enabled = True
                TSMI_Cat_Last.Enabled = True
                TSMI_Cat_Delete.Enabled = True
                If TV_Cat.SelectedNode.Level = 1 Then
                    TSMI_Cat_Merge.Enabled = False
                Else
                    TSMI_Cat_Merge.Enabled = True
                End If
            Else
                TSMI_Cat_Modify.Enabled = False
                TSMI_Cat_First.Enabled = False
                TSMI_Cat_Up.Enabled = False
                TSMI_Cat_Down.Enabled = False
                TSMI_Cat_Last.Enabled = False
                TSMI_Cat_Delete.Enabled = False
                TSMI_Cat_Merge.Enabled = False
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub ContextMenu_Cat_Closed(sender As Object, e As ToolStripDropDownClosedEventArgs)
        ' Lets pending window messages run once the menu closes, such as the repaint of the area
        ' it covered.
        Application.DoEvents()
    End Sub

    ' -----------------------------------------------------------------
    ' Manage Buttons
    ' -----------------------------------------------------------------
    Private Sub Btn_Cat_Add_Click(sender As Object, e As EventArgs)
        ' Adding changes the set of nodes, so only the summary label is refreshed; plug-in data is
        ' not.
        TVCategoryAdd(TV_Cat)
        '-------------------------------------------------------------
        ' Total Check Unchek
        '-------------------------------------------------------------
        SelectCategoryUpdateLabel()
    End Sub
    Private Sub Btn_Cat_SubAdd_Click(sender As Object, e As EventArgs)
        TVCategorySubAdd(TV_Cat)
        '-------------------------------------------------------------
        ' Total Check Unchek
        '-------------------------------------------------------------
        SelectCategoryUpdateLabel()
    End Sub
    Private Sub Btn_Cat_Modify_Click(sender As Object, e As EventArgs)
        TVCategoryModify(TV_Cat)
    End Sub
    Private Sub Btn_Cat_NoCheck_Click(sender As Object, e As EventArgs)
        ' Unchecking is done in code, which skips Update_PluginData in TV_CategoryAfterCheck, so
        ' the data is refreshed here once after the batch.
        SelectCategoryNoCheck()
        Update_PluginData(RefreshType.All, String.Empty)
    End Sub
    Private Sub Btn_Cat_AllCheck_Click(sender As Object, e As EventArgs)
        ' Same pattern as the no-check button: one Update_PluginData call after the batch.
        SelectCategoryAllCheck()
        Update_PluginData(RefreshType.All, String.Empty)
    End Sub
    Private Sub Btn_Cat_Expand_Click(sender As Object, e As EventArgs)
        SelectCategoryExpand()
    End Sub
    Private Sub Btn_Cat_Collapse_Click(sender As Object, e As EventArgs)
        SelectCategoryCollapse()
    End Sub
    Private Sub Tool_Cat_MouseHover(sender As Object, e As EventArgs)
        Try
            ' Hovering the toolbar gives the tree the keyboard focus.
            TV_Cat.Focus()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub TSMI_Cat_Modify_Click(sender As Object, e As EventArgs)
        TVCategoryModify(TV_Cat)
    End Sub
    Private Sub TSMI_Cat_AllCheck_Click(sender As Object, e As EventArgs)
        SelectCategoryAllCheck()
        Update_PluginData(RefreshType.All, String.Empty)
    End Sub
    Private Sub TSMI_Cat_NoCheck_Click(sender As Object, e As EventArgs)
        SelectCategoryNoCheck()
        Update_PluginData(RefreshType.All, String.Empty)
    End Sub
    Private Sub TSMI_Cat_Expand_Click(sender As Object, e As EventArgs)
        SelectCategoryExpand()
    End Sub
    Private Sub TSMI_Cat_Collapse_Click(sender As Object, e As EventArgs)
        SelectCategoryCollapse()
    End Sub
    ' -----------------------------------------------------------------
    ' Manage TSM Change level
    ' -----------------------------------------------------------------
    Private Sub TSMI_Cat_First_Click(sender As Object, e As EventArgs)
        ' Each move command reorders through a shared helper and then refreshes plug-in data once,
        ' since the new order affects what the host shows.
        TVCategoryFirst(TV_Cat)
        Update_PluginData(RefreshType.All, String.Empty)
    End Sub
    Private Sub TSMI_Cat_Up_Click(sender As Object, e As EventArgs)
        TVCategoryUp(TV_Cat)
        Update_PluginData(RefreshType.All, String.Empty)
    End Sub
    Private Sub TSMI_Cat_Down_Click(sender As Object, e As EventArgs)
        TVCategoryDown(TV_Cat)
        Update_PluginData(RefreshType.All, String.Empty)
    End Sub
    Private Sub TSMI_Cat_Last_Click(sender As Object, e As EventArgs)
        TVCategoryLast(TV_Cat)
        Update_PluginData(RefreshType.All, String.Empty)
    End Sub
    Private Sub TSMI_Cat_SortAsc_Click(sender As Object, e As EventArgs)
        ' Renumbering reloads the tree; plug-in data is refreshed afterward so the host sees the
        ' new ids.
        SelectCategorySortASC()
        Update_PluginData(RefreshType.All, String.Empty)
    End Sub
    ' -----------------------------------------------------------------
    ' Manage TSM Data Table
    ' -----------------------------------------------------------------
    Private Sub TSMI_Cat_Add_Click(sender As Object, e As EventArgs)
        TVCategoryAdd(TV_Cat)
        '-------------------------------------------------------------
        ' Total Check Unchek
        '-------------------------------------------------------------
        SelectCategoryUpdateLabel()
    End Sub
    Private Sub TSMI_Cat_SubAdd_Click(sender As Object, e As EventArgs)
        TVCategorySubAdd(TV_Cat)
        '-------------------------------------------------------------
        ' Total Check Unchek
        '-------------------------------------------------------------
        SelectCategoryUpdateLabel()
    End Sub
    Private Sub TSMI_Cat_Delete_Click(sender As Object, e As EventArgs)
        ' Delete and merge get the shared flag so check changes they make can be kept away from
        ' TV_Cat_AfterCheck; the label is refreshed after either.
        TVCategoryDelete(TV_Cat, bGlobalInProgress)
        '-------------------------------------------------------------
        ' Total Check Unchek
        '-------------------------------------------------------------
        SelectCategoryUpdateLabel()
    End Sub
    Private Sub TSMI_Cat_Merge_Click(sender As Object, e As EventArgs)
        TVCategoryMerge(TV_Cat, bGlobalInProgress)
        '-------------------------------------------------------------
        ' Total Check Unchek
        '-------------------------------------------------------------
        SelectCategoryUpdateLabel()
    End Sub
    ' -----------------------------------------------------------------
    ' Controls handed to the plug-in host
    ' -----------------------------------------------------------------
    Public Function GetCategoryTree() As TreeView
        ' Returns the tree control itself, not a copy, so the host changes the control this form
        ' uses.
        Return TV_Cat
    End Function
    Public Function GetCategoryToolStrip() As ToolStrip
        ' Returns the toolbar whose hover handler moves focus to the tree.
        Return Tool_Cat
    End Function
    Public Function GetCheckLabel() As Label
        ' Returns the summary label that SelectCategoryUpdateLabel rewrites and resizes.
        Return L_Check
    End Function
    Public Function GetSplitContainer() As SplitContainer
        ' Returns the split container whose first panel click is wired to Expand_PluginSelect.
        Return Split_SelectCategory
    End Function
    Public Function GetHelpProvider() As HelpProvider
        ' Returns the form's HelpProvider field to the host.
        Return HelpProvider
    End Function
End Class
