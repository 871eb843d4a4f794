' Runs a modal dialog that adds or renames categories and subcategories held in a two-level tree,
' with its layout chosen by eCategoryType and the level of the selected node. A caller sets
' eCategoryType and oHandleParent, then calls Add or Modify. Each stores the calling
' SelectCategoryForm and tree, reads the selected node's Category tag, attaches the event handlers
' once, fills the combo and then blocks in ShowDialog. While the dialog is open, the validation
' and combo handlers call Find_SameName and reject a duplicate name by restoring the values
' captured at Load. Ok_Click writes the change through the database helpers and updates the nodes
' of TV_Cat, and also of the calling tree when that is a different object. It then refreshes the
' plugins and closes. CategoryVariable.bGlobalInProgress is raised around programmatic text, combo
' and check changes so that handlers testing it ignore them.
Imports System.Data.SQLite
Imports GesFineBdd.BddMod
Imports GesFineBdd
Imports GesFineBdd.GesFineColor
Imports GesFineClass
Imports PluginUIInterface
Imports GesFineMsg

Public Class CategorySelectForm
    'Form to add and update
    Private iWidth As Integer               'initial Width size of Form
    ''' <summary>
    ''' iWidth and iHeight are passed to Set_ScaleVariableForm along with 300 and 200. They are then
    ''' used as the dialog size just before ShowDialog and as MinimumSize in the Load handler, so
    ''' Modify_ScaleForm must run before either of those.
    ''' </summary>
    Private iHeight As Integer              'initial Height size of Form
    ''' <summary>
    ''' Captured in the Load handler from TB_Category, after Add or Modify has filled it. It is the
    ''' baseline the validation and combo handlers compare against and restore on a duplicate.
    ''' Ok_Click resets it to the saved name before closing.
    ''' </summary>
    Private sTBCatText As String            'keeep old value of field
    ''' <summary>
    ''' Combo SelectedIndex captured at Load. A different current index makes the handlers re-run
    ''' the duplicate check, and a duplicate puts the combo back to this index.
    ''' </summary>
    Private iCBId As Integer                'keep id of combo box
    ''' <summary>
    ''' The tree the caller passed in, which may or may not be oF_CatMMain.TV_Cat. Ok_Click always
    ''' updates TV_Cat and repeats each node change here only when the two are different objects.
    ''' </summary>
    Private oTreeviewMain As TreeView       'Treeview orgin

    ''' <summary>
    ''' Its TV_Cat is handed to Add_Category and Add_SubCategory, and is always the first tree
    ''' Ok_Click updates.
    ''' </summary>
    Private oF_CatMMain As SelectCategoryForm 'Form from the calling the module
    ''' <summary>
    ''' Tag of the node selected when Add or Modify was called. Its iLevel, Kind, iCategory,
    ''' iSubCategory and iGesFine decide how the combo is filled and whether Modify opens the dialog
    ''' at all.
    ''' </summary>
    Private oCategory As Category

    ''' <summary>
    ''' Must be set before Add or Modify. Every branch in Add, Modify, Update_FormMessage, the two
    ''' validation handlers, Find_SameName and Ok_Click selects on it.
    ''' </summary>
    Public eCategoryType As GesFineBdd.BddMod.CategoryType 'Kind of form
    ''' <summary>
    ''' Handed to CloseFormTopMost in both the FormClosing and FormClosed handlers.
    ''' </summary>
    Public oHandleParent As IntPtr          'Handle of the main form

    ''' <summary>
    ''' Builds only the designer controls; the event handlers are attached later by
    ''' Modify_ShowComponents on the first Add or Modify call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Add for adding a node
    Public Sub Add(ByVal oF_CatMSelected As SelectCategoryForm, _
                   ByVal oTreeviewSelected As TreeView)
        ' Add prepares the dialog for creating a new category (cPlanCategory) or subcategory
        ' (cSubCategoryRawMaterial). In both cases the selected node only supplies the default
        ' kind or parent.
        Dim sWhere As String
        Try
            ' With no selected node the method does nothing and no dialog appears.
            If oTreeviewSelected.SelectedNode IsNot Nothing Then
                ' Before the dialog opens, the static ShowMessage routine of the plugin class in
                ' the executable beside the application is called with a localized message and
                ' True.
                Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, GFExeName), GFForPluginClass, "ShowMessage", oRM.GetString("msg_No_plugin_can_launch_when_using_dialogbox"), True)

                'keep data in a module variable
                oF_CatMMain = oF_CatMSelected
                ' Kept in fields because the event handlers, above all Ok_Click, need the caller's
                ' form and tree while ShowDialog is blocking.
                oTreeviewMain = oTreeviewSelected

                ' A Tag of another type makes CType throw; the Catch below then shows the
                ' exception and the dialog never opens.
                oCategory = CType(oTreeviewMain.SelectedNode.Tag, Category)

                'add handlers and apply form resource
                Me.Modify_ShowComponents()
                Update_FormMessage(Me)
                ' Must run before the Size assignment further down, since it supplies iWidth and
                ' iHeight.
                Modify_ScaleForm(Me)

                'select the kind of form
                Select Case Me.eCategoryType
                    ' In plan-category mode the combo holds exactly two kind labels:
                    ' msgGesFine00005 stands for Kind False and msgGesFine00006 for Kind True.
                    ' This is the same mapping Ok_Click and Find_SameName read back.
                    Case GesFineBdd.BddMod.CategoryType.cPlanCategory 'add category
                        CB_Combo.Items.Add(BddMod.oRM.GetString("msgGesFine00005"))
                        CB_Combo.Items.Add(BddMod.oRM.GetString("msgGesFine00006"))
                        Select Case oCategory.iLevel
                            ' For a root or category node the kind comes straight from the Tag.
                            ' The flag is raised only around the programmatic selection; the combo
                            ' handler acts only in the two subcategory modes in any case.
                            Case 0, 1
                                'no need of show event
                                CategoryVariable.bGlobalInProgress = True
                                If Not oCategory.Kind Then
                                    CB_Combo.SelectedItem = BddMod.oRM.GetString("msgGesFine00005")
                                Else
                                    CB_Combo.SelectedItem = BddMod.oRM.GetString("msgGesFine00006")
                                End If
                                CategoryVariable.bGlobalInProgress = False
                            Case 2
                                ' For a subcategory node the kind is read from the SCKind column
                                ' of its database row. The query is the XML "subcategory"
                                ' fragment, then the id, then "';", so the fragment has to end
                                ' just before a quoted value.
                                sWhere = GetXml_KeyString(xmlDocReference, "subcategory", String.Empty) & oCategory.iSubCategory & "';"
                                LoadTableBddInTableDts("subcategory", sWhere, oConnection, oDataSetMain, Nothing)

                                ' When no row comes back, no kind is preselected and the combo
                                ' stays without a selection.
                                If BddMod.oDataSetMain.Tables.Item("subcategory").Rows.Count > 0 Then
                                    If Not CBool(BddMod.oDataSetMain.Tables.Item("subcategory").Rows(0).Item("SCKind")) Then
                                        CB_Combo.SelectedItem = BddMod.oRM.GetString("msgGesFine00005")
                                    Else
                                        CB_Combo.SelectedItem = BddMod.oRM.GetString("msgGesFine00006")
                                    End If
                                End If
                                ' The temporary "subcategory" table is removed right away so that
                                ' it does not linger in the shared oDataSetMain.
                                BddMod.oDataSetMain.Tables.Remove("subcategory")
                        End Select
                    ' In raw-material subcategory mode the combo lists the parent categories of
                    ' the node's kind, loaded by Get_CategoryCombo with the "mncategorygetcredit"
                    ' query. FormClosed removes that table under the same key.
                    Case GesFineBdd.BddMod.CategoryType.cSubCategoryRawMaterial 'add subcategory
                        Select Case oCategory.iLevel
                            Case 0
                                ' A root node passes 0 where category and subcategory nodes pass
                                ' their own iCategory.
                                BddMod.Get_CategoryCombo(Me.CB_Combo, GetXml_KeyString(xmlDocReference, "mncategorygetcredit", String.Empty), oCategory.Kind, 0, CategoryVariable.bGlobalInProgress)

                            Case 1, 2
                                BddMod.Get_CategoryCombo(Me.CB_Combo, GetXml_KeyString(xmlDocReference, "mncategorygetcredit", String.Empty), oCategory.Kind, oCategory.iCategory, CategoryVariable.bGlobalInProgress)
                        End Select
                End Select

                ' Focus goes to the empty name box for typing; Modify focuses Cancel instead.
                TB_Category.Select()
                Me.Size = New Size(iWidth, iHeight)
                ' TopMost stays on only until the Shown handler clears it. ShowDialog then blocks
                ' until Ok_Click or Cancel_Click calls Close.
                Me.TopMost = True 'be sure that form shown in on other windows
                Me.ShowDialog()
            End If
        Catch oException As System.Exception
            ' Lowered here so that an exception thrown between a raise and its matching lower does
            ' not leave the handlers muted.
            CategoryVariable.bGlobalInProgress = False
            oMsg.ShowDialog(oException.Message _
                     & System.Environment.NewLine _
                     & oException.StackTrace _
                     , "msgGesFine00007" _
                     , MessageBoxButtons.OK _
                     , MessageBoxIcon.None)
        End Try
    End Sub

    'Modify the node selected
    Public Sub Modify(ByVal oF_CatMSelected As SelectCategoryForm, _
                       ByVal oTreeviewSelected As TreeView)
        ' Modify opens the dialog only for user-made entries, those with iGesFine 0 or at least
        ' 100. It covers exactly two cases: renaming a category node in cSubCategory mode, and
        ' renaming or moving a subcategory node in cProjectSubCategory mode. Other type and level
        ' pairs do nothing.
        Dim sWhere As String
        Try
            If oTreeviewSelected.SelectedNode IsNot Nothing Then
                Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, GFExeName), GFForPluginClass, "ShowMessage", oRM.GetString("msg_No_plugin_can_launch_when_using_dialogbox"), True)

                'save data in a module  variable
                oF_CatMMain = oF_CatMSelected
                oTreeviewMain = oTreeviewSelected

                oCategory = CType(oTreeviewMain.SelectedNode.Tag, Category)

                'add handlers
                Me.Modify_ShowComponents()

                ' Example: iGesFine 0 or 150 is editable, while iGesFine 5 falls to the stop
                ' message below that names the built-in entry.
                If oCategory.iGesFine >= 100 OrElse oCategory.iGesFine = 0 Then
                    Select Case Me.eCategoryType
                        Case GesFineBdd.BddMod.CategoryType.cSubCategory
                            ' The name box is prefilled with the node text. The combo gets a
                            ' single item, the node's own kind, so only the name can change.
                            If oCategory.iLevel = 1 Then
                                TB_Category.Text = oTreeviewMain.SelectedNode.Text
                                'no need of show event
                                CategoryVariable.bGlobalInProgress = True
                                If Not oCategory.Kind Then
                                    CB_Combo.Items.Add(BddMod.oRM.GetString("msgGesFine00005"))
                                    CB_Combo.SelectedItem = BddMod.oRM.GetString("msgGesFine00005")
                                Else
                                    CB_Combo.Items.Add(BddMod.oRM.GetString("msgGesFine00006"))
                                    CB_Combo.SelectedItem = BddMod.oRM.GetString("msgGesFine00006")
                                End If
                                CategoryVariable.bGlobalInProgress = False

                                ' Captions and scaling are applied only once the dialog is sure to
                                ' be shown; the rejected paths skip them.
                                Update_FormMessage(Me)
                                Modify_ScaleForm(Me)
                                Cancel.Select()
                                Me.Size = New Size(iWidth, iHeight)
                                Me.TopMost = True 'be sure that form shown in on other windows
                                Me.ShowDialog()
                            End If
                        Case GesFineBdd.BddMod.CategoryType.cProjectSubCategory
                            ' The SCKind of the subcategory's row picks which parent categories
                            ' Get_CategoryCombo lists, with the current parent iCategory passed
                            ' along. This lets the user move the subcategory to another parent of
                            ' the same kind.
                            If oCategory.iLevel = 2 Then
                                TB_Category.Text = oTreeviewMain.SelectedNode.Text
                                sWhere = GetXml_KeyString(xmlDocReference, "subcategory", String.Empty) & oCategory.iSubCategory & "';"
                                LoadTableBddInTableDts("subcategory", sWhere, oConnection, oDataSetMain, Nothing)

                                If BddMod.oDataSetMain.Tables.Item("subcategory").Rows.Count > 0 Then
                                    BddMod.Get_CategoryCombo(Me.CB_Combo, GetXml_KeyString(xmlDocReference, "mncategorygetcredit", String.Empty), CBool(BddMod.oDataSetMain.Tables.Item("subcategory").Rows(0).Item("SCKind")), oCategory.iCategory, CategoryVariable.bGlobalInProgress)

                                    Update_FormMessage(Me)
                                    Modify_ScaleForm(Me)
                                    Cancel.Select()
                                    Me.Size = New Size(iWidth, iHeight)
                                    Me.TopMost = True 'be sure that form shown in on other windows
                                    Me.ShowDialog()
                                Else
                                    ' If the subcategory row is missing, a stop message with the
                                    ' upper-cased node name is shown instead of the dialog.
                                    oMsg.ShowDialog(String.Format(BddMod.oRM.GetString("msgGesFine00008"), oTreeviewMain.SelectedNode.Text.ToUpper) _
                                                        , BddMod.oRM.GetString("hdGesFine00043") _
                                                        , MessageBoxButtons.OK _
                                                        , MessageBoxIcon.Stop)
                                End If
                                ' Removed on both the found and the missing path.
                                BddMod.oDataSetMain.Tables.Remove("subcategory")
                            End If
                    End Select
                Else
                    ' The built-in name comes from Translate_Category with False in cSubCategory
                    ' mode and True otherwise. This matches the flag Find_SameName uses for the
                    ' same modes.
                    If eCategoryType = GesFineBdd.BddMod.CategoryType.cSubCategory Then
                        'can not be deleted by user
                        oMsg.ShowDialog(String.Format(BddMod.oRM.GetString("msgGesFine00009"), Translate_Category(oCategory.iGesFine, False).ToUpper) _
                                & System.Environment.NewLine & System.Environment.NewLine & BddMod.oRM.GetString("msgGesFine00010") _
                                , BddMod.oRM.GetString("hdGesFine00043") _
                                , MessageBoxButtons.OK _
                                , MessageBoxIcon.Stop)
                    Else
                        'can not be deleted by user
                        oMsg.ShowDialog(String.Format(BddMod.oRM.GetString("msgGesFine00011"), Translate_Category(oCategory.iGesFine, True).ToUpper) _
                                & System.Environment.NewLine & System.Environment.NewLine & BddMod.oRM.GetString("msgGesFine00010") _
                                , BddMod.oRM.GetString("hdGesFine00043") _
                                , MessageBoxButtons.OK _
                                , MessageBoxIcon.Stop)
                    End If
                End If
            End If
        Catch oException As System.Exception
            CategoryVariable.bGlobalInProgress = False
            oMsg.ShowDialog(oException.Message _
                     & System.Environment.NewLine _
                     & oException.StackTrace _
                     , "msgGesFine00007" _
                     , MessageBoxButtons.OK _
                     , MessageBoxIcon.None)
        End Try
    End Sub

    'add handler 
    Private Sub Modify_ShowComponents()
        ' Guarded by Created so that a later Add or Modify on an already created form does not
        ' attach each handler a second time and run it twice per event.
        Try
            If Not Me.Created Then

                AddHandler Me.Load, AddressOf CategorySelectForm_Load
                AddHandler Me.Shown, AddressOf CategorySelectForm_Shown
                AddHandler Me.FormClosing, AddressOf CategorySelectForm_FormClosing
                AddHandler Me.FormClosed, AddressOf CategorySelectForm_FormClosed

                'check same name
                AddHandler TB_Category.Validated, AddressOf TB_Category_Validated
                'validate button
                AddHandler OK.Click, AddressOf Ok_Click
                'cancel button
                AddHandler Cancel.Click, AddressOf Cancel_Click
                'key press
                AddHandler TB_Category.KeyPress, AddressOf TB_Category_KeyPress
                'change kind
                AddHandler CB_Combo.SelectedIndexChanged, AddressOf Cb_Combo_SelectedIndexChanged
                'key enter to tab
                AddHandler CB_Combo.KeyDown, AddressOf CB_Combo_KeyDown
            End If
        Catch oException As Exception
            oMsg.ShowDialog(oException.Message _
                     & System.Environment.NewLine _
                     & oException.StackTrace _
                     , "msgGesFine00007" _
                     , MessageBoxButtons.OK _
                     , MessageBoxIcon.None)

        End Try
    End Sub

    'apply translation of message
    Private Function Update_FormMessage(ByVal oF_Cat As CategorySelectForm) As Boolean
        ' Always called with Me. It returns True once every caption is set and False if a resource
        ' lookup or assignment throws; the callers do not read the result.
        Dim bResult As Boolean
        Try
            ' A mode not listed keeps the designer caption.
            Select Case oF_Cat.eCategoryType
                Case GesFineBdd.BddMod.CategoryType.cPlanCategory
                    oF_Cat.Text = oRM.GetString("hdGesFine00020")

                Case GesFineBdd.BddMod.CategoryType.cSubCategory
                    oF_Cat.Text = oRM.GetString("hdGesFine00018")

                Case GesFineBdd.BddMod.CategoryType.cSubCategoryRawMaterial
                    oF_Cat.Text = oRM.GetString("hdGesFine00039")

                Case GesFineBdd.BddMod.CategoryType.cProjectSubCategory
                    oF_Cat.Text = oRM.GetString("hdGesFine00044")

            End Select

            oF_Cat.L_Category.Text = oRM.GetString("msgGesFine00012")
            ' The two category-level modes label the combo as a kind, while the two subcategory
            ' modes use the "ByDefault_manaproject_kind" resource.
            If oF_Cat.eCategoryType = GesFineBdd.BddMod.CategoryType.cPlanCategory OrElse _
                oF_Cat.eCategoryType = GesFineBdd.BddMod.CategoryType.cSubCategory Then
                oF_Cat.L_Combo.Text = oRM.GetString("msgGesFine00013")
            Else
                oF_Cat.L_Combo.Text = oRM.GetString("ByDefault_manaproject_kind")
            End If
            oF_Cat.OK.Text = "   " & oRM.GetString("hdGesFine00032")
            oF_Cat.Cancel.Text = "   " & oRM.GetString("hdGesFine00033")
            bResult = True
        Catch oException As Exception
            bResult = False
        End Try
        Return bResult
    End Function

    'message and size translation
    Private Function Modify_ScaleForm(ByVal oF_Cat As CategorySelectForm) As Boolean
        ' Applies the shared icon and font, scales every control through Set_ScalePanel, and
        ' derives iWidth and iHeight, which the callers then use as the dialog size. It returns
        ' False on any exception.
        Dim bResult As Boolean
        Try
            oF_Cat.Icon = oIconLogoGesFine
            oF_Cat.Font = oFontMain
            Set_ScalePanel(oF_Cat, oF_Cat.Controls, Nothing)
            Set_ScaleVariableForm(oF_Cat, 300, 200, iWidth, iHeight)

            '(force select size at least 20 for textbox control )
            oF_Cat.TB_Category.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            ' Set_FontStyleAddOnly adds Bold to whatever style the main font already has, so an
            ' italic main font gives bold italic in both input controls.
            oF_Cat.CB_Combo.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            bResult = True

        Catch oException As Exception
            bResult = False
        End Try
        Return bResult

    End Function

    'show event
    Private Sub CategorySelectForm_Load(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs)
        ' The snapshot is taken at Load, after Add or Modify has filled the controls and before
        ' any user input. It is therefore the original name and kind or parent that duplicates are
        ' checked against and restored to.
        Try
            'sav minimum size of form
            MinimumSize = New Size(iWidth, iHeight)
            sTBCatText = TB_Category.Text
            iCBId = CB_Combo.SelectedIndex

            ' The help file for F1 help comes from the "helpcategory" entry of the XML reference.
            HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, "helpcategory", String.Empty)
            ' Ok_Click makes the same SetDefaultRowFilter plugin call when the caller's tree is
            ' not TV_Cat.
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, GFExeName), GFForPluginClass, "SetDefaultRowFilter", True)
        Catch oException As Exception
            oMsg.ShowDialog(oException.Message _
                     & System.Environment.NewLine _
                     & oException.StackTrace _
                     , "msgGesFine00007" _
                     , MessageBoxButtons.OK _
                     , MessageBoxIcon.None)

        End Try
    End Sub

    'no more on top once shown
    Private Sub CategorySelectForm_Shown(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs)
        ' TopMost was set only to bring the dialog in front when it opens. Clearing it here stops
        ' the dialog from staying above other windows afterwards.
        Me.TopMost = False
    End Sub


    Private Sub CategorySelectForm_FormClosing(ByVal sender As System.Object, _
                                               ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' CloseFormTopMost is called with True while closing and again with False once closed,
        ' each time with the parent handle.
        CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    Private Sub CategorySelectForm_FormClosed(ByVal sender As System.Object, _
                                              ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Try
            CloseFormTopMost(sender, oHandleParent, False)

            'remove category datatable
            If BddMod.oDataSetMain IsNot Nothing AndAlso BddMod.oDataSetMain.Tables.Item(GetXml_KeyString(BddMod.XmlDocReference, "mncategorygetcredit", String.Empty)) IsNot Nothing Then
                BddMod.oDataSetMain.Tables.Remove(GetXml_KeyString(BddMod.XmlDocReference, "mncategorygetcredit", String.Empty))
            End If

        Catch oException As Exception
            oMsg.ShowDialog(oException.Message _
                    & System.Environment.NewLine _
                    & oException.StackTrace _
                    , "msgGesFine00007" _
                    , MessageBoxButtons.OK _
                    , MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub TB_Category_Validated(ByVal sender As Object, _
                                     ByVal e As System.EventArgs)
        Try
            ' Skipped while the flag is raised, which includes the restore this handler performs
            ' itself.
            If Not CategoryVariable.bGlobalInProgress Then
                ' The text test is trimmed and case-insensitive. Example: with a snapshot of
                ' "Food", typing " food " compares equal, so unless the combo index also moved, no
                ' duplicate check runs.
                If String.Compare(TB_Category.Text.Trim, sTBCatText, True) <> 0 OrElse _
                    CB_Combo.SelectedIndex <> iCBId Then
                    'test if same name exist
                    If Find_SameName(True) Then
                        ' The flag keeps the restore from re-entering this handler or the combo
                        ' handler. Rename modes get their original name back; add modes get an
                        ' empty box.
                        CategoryVariable.bGlobalInProgress = True
                        Select Case Me.eCategoryType
                            Case GesFineBdd.BddMod.CategoryType.cSubCategory, GesFineBdd.BddMod.CategoryType.cProjectSubCategory
                                TB_Category.Text = sTBCatText
                            Case GesFineBdd.BddMod.CategoryType.cPlanCategory, GesFineBdd.BddMod.CategoryType.cSubCategoryRawMaterial
                                TB_Category.Text = String.Empty
                        End Select
                        CB_Combo.SelectedIndex = iCBId
                        CategoryVariable.bGlobalInProgress = False
                        'prepare to enter in field
                        TB_Category.Select()
                        ' The message key follows the mode: msg_Same_Activity for the two
                        ' category-level modes, msg_Same_Category for the two subcategory modes.
                        Select Case Me.eCategoryType
                            Case GesFineBdd.BddMod.CategoryType.cPlanCategory, GesFineBdd.BddMod.CategoryType.cSubCategory
                                oMsg.ShowDialog(BddMod.oRM.GetString("msg_Same_Activity"), BddMod.oRM.GetString("hdGesFine00043"), MessageBoxButtons.OK, MessageBoxIcon.Stop)
                            Case GesFineBdd.BddMod.CategoryType.cSubCategoryRawMaterial, GesFineBdd.BddMod.CategoryType.cProjectSubCategory
                                oMsg.ShowDialog(BddMod.oRM.GetString("msg_Same_Category"), BddMod.oRM.GetString("hdGesFine00043"), MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Select

                    End If
                End If
            End If
        Catch oException As Exception
            CategoryVariable.bGlobalInProgress = False
            oMsg.ShowDialog(oException.Message _
                     & System.Environment.NewLine _
                     & oException.StackTrace _
                     , "msgGesFine00007" _
                     , MessageBoxButtons.OK _
                     , MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Cb_Combo_SelectedIndexChanged(ByVal sender As Object, _
                                          ByVal e As System.EventArgs)
        Try

            ' Only the subcategory modes act here, because only there does a combo change pick a
            ' different parent whose subcategories might already use the name.
            If Not CategoryVariable.bGlobalInProgress Then
                If Me.eCategoryType = GesFineBdd.BddMod.CategoryType.cSubCategoryRawMaterial OrElse _
                    Me.eCategoryType = GesFineBdd.BddMod.CategoryType.cProjectSubCategory Then
                    ' Unlike the validation handler, this test compares the raw text exactly.
                    ' Example: " Food" against a snapshot of "Food" counts as changed and triggers
                    ' the check.
                    If TB_Category.Text <> sTBCatText OrElse CB_Combo.SelectedIndex <> iCBId Then
                        'test if same name exist
                        If Find_SameName(False) Then
                            CategoryVariable.bGlobalInProgress = True
                            TB_Category.Text = sTBCatText
                            CB_Combo.SelectedIndex = iCBId
                            CategoryVariable.bGlobalInProgress = False
                            'prepare to enter in field
                            TB_Category.Select()

                            oMsg.ShowDialog(BddMod.oRM.GetString("msg_Same_Category"), BddMod.oRM.GetString("hdGesFine00043"), MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End If
                    End If
                End If
            End If
        Catch oException As System.Exception
            CategoryVariable.bGlobalInProgress = False
            oMsg.ShowDialog(oException.Message _
                     & System.Environment.NewLine _
                     & oException.StackTrace _
                     , "msgGesFine00007" _
                     , MessageBoxButtons.OK _
                     , MessageBoxIcon.None)
        End Try
    End Sub

    'test if same name exist
    Private Function Find_SameName(ByVal bFromCategory As Boolean) As Boolean
        ' Loads the candidate rows into a temporary "samename" table and stops at the first row
        ' whose name equals the trimmed text, ignoring case. On an exception it shows the error
        ' and returns whatever was found up to that point.
        Dim bSameName As Boolean = False
        Try
            Dim iValue As Integer
            Dim bkind As Boolean
            Dim stSql As String
            Dim OcategotyDescription As System.Data.DataRow
            Dim bKindCombo As Boolean

            ' Category-level modes search the categories of the kind shown in the combo. Example:
            ' with the msgGesFine00006 label selected, bkind is True and the query is
            ' "getcategory" followed by Get_BoolToSQL(True) and "';".
            Select Case Me.eCategoryType
                Case GesFineBdd.BddMod.CategoryType.cPlanCategory, _
                     GesFineBdd.BddMod.CategoryType.cSubCategory
                    If CB_Combo.SelectedItem.ToString = BddMod.oRM.GetString("msgGesFine00006") Then
                        bkind = True
                    Else
                        bkind = False
                    End If
                    stSql = GetXml_KeyString(BddMod.XmlDocReference, "getcategory", String.Empty) _
                        & Get_BoolToSQL(bkind) _
                        & "';"
                    LoadTableBddInTableDts("samename", stSql, oConnection, oDataSetMain, Nothing)

                    ' Passed to Translate_Category for built-in rows: False here, True in the
                    ' subcategory modes.
                    bKindCombo = False

                ' Subcategory modes search the subcategories of the parent whose id is the combo's
                ' SelectedValue.
                Case GesFineBdd.BddMod.CategoryType.cSubCategoryRawMaterial, _
                     GesFineBdd.BddMod.CategoryType.cProjectSubCategory

                    stSql = GetXml_KeyString(BddMod.XmlDocReference, "getsubcategory", String.Empty) _
                        & CInt(CB_Combo.SelectedValue) & "';"
                    LoadTableBddInTableDts("samename", stSql, oConnection, oDataSetMain, Nothing)

                    bKindCombo = True

            End Select

            ' A field_id of 0 marks a user-named row whose name is stored encrypted. Any other id
            ' is a built-in entry whose display name comes from Translate_Category.
            For Each OcategotyDescription In BddMod.oDataSetMain.Tables.Item("samename").Rows
                iValue = CInt(OcategotyDescription.Item(GetXml_KeyString(XmlDocReference, "field_id", String.Empty)))
                'name given by the user
                If iValue = 0 Then
                    Try
                        ' Built the same way as the EncryptData objects in Ok_Click, so a
                        ' decrypted stored name can be compared with the typed text. A row that
                        ' fails to decrypt is skipped by the empty Catch.
                        Dim oP As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(0, Integer.MaxValue))
                        If String.Compare(oP.DecryptData(OcategotyDescription.Item(GetXml_KeyString(XmlDocReference, "field_namecrypted", String.Empty)).ToString), TB_Category.Text.Trim, True) = 0 Then
                            bSameName = True
                            Exit For
                        End If
                    Catch oException As Exception

                    End Try
                Else
                    ' Built-in rows match when their translated name equals the typed name, so a
                    ' user cannot reuse a built-in entry's name either.
                    If String.Compare(Translate_Category(CInt(OcategotyDescription.Item(GetXml_KeyString(XmlDocReference, "field_id", String.Empty))), bKindCombo), TB_Category.Text.Trim, True) = 0 Then
                        bSameName = True
                        Exit For
                    End If
                End If

            Next
            ' Dropped before returning on the normal path, so each check starts with a freshly
            ' loaded table.
            BddMod.oDataSetMain.Tables.Remove("samename")
            Return bSameName
        Catch oException As Exception
            oMsg.ShowDialog(oException.Message _
                         & System.Environment.NewLine _
                         & oException.StackTrace _
                         , "msgGesFine00007" _
                         , MessageBoxButtons.OK _
                         , MessageBoxIcon.None)
            Return bSameName
        End Try
    End Function

    Private Sub Ok_Click(ByVal sender As Object, _
                        ByVal e As System.EventArgs)
        Try
            Dim oCategoryTemp As Category
            ' Both a non-blank trimmed name and a non-empty combo text are needed; otherwise the
            ' Else branch shows an informational message chosen by mode.
            If TB_Category.Text.Trim <> String.Empty AndAlso CB_Combo.Text <> String.Empty Then

                Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, GFExeName), GFForPluginClass, "ShowMessage", oRM.GetString("msg_No_plugin_can_launch_when_using_dialogbox"), True)

                Select Case eCategoryType
                    ' Renaming a category: the trimmed name is encrypted and written to the
                    ' crypted-name field of table_category for iCategory. The kind is not touched.
                    Case GesFineBdd.BddMod.CategoryType.cSubCategory
                        oCategoryTemp = CType(oTreeviewMain.SelectedNode.Tag, Category)

                        Dim oEncrypt As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(0, Integer.MaxValue))
                        Dim stEncrypted As String = oEncrypt.EncryptData(TB_Category.Text.Trim)
                        Dim sql As String = "UPDATE " _
                                  & GetXml_KeyString(XmlDocReference, "table_category", String.Empty) _
                                  & " SET " & GetXml_KeyString(XmlDocReference, "field_namecrypted", String.Empty) _
                                  & " = '" & stEncrypted _
                                  & "' WHERE " & GetXml_KeyString(XmlDocReference, "field_category_id", String.Empty) _
                                  & " = '" & oCategoryTemp.iCategory _
                                  & "';"
                        ExecuteSQLNonQuery(sql, oConnection, True, True, True, Nothing, String.Empty)

                        Dim kindString As String
                        ' Tree nodes are keyed by kind string, then category id, then subcategory
                        ' id. Example: category 7 of Kind False is found at
                        ' Nodes("False").Nodes("7").
                        If Not oCategoryTemp.Kind Then
                            kindString = Boolean.FalseString
                        Else
                            kindString = Boolean.TrueString
                        End If

                        'modify the node
                        oCategoryTemp.stNameCrypted = stEncrypted

                        ' TV_Cat is always updated, and the caller's tree is updated only when it
                        ' is a separate object, so a shared tree is not updated twice.
                        oF_CatMMain.TV_Cat.Nodes(kindString).Nodes(oCategoryTemp.iCategory.ToString).Text = TB_Category.Text.Trim
                        oF_CatMMain.TV_Cat.Nodes(kindString).Nodes(oCategoryTemp.iCategory.ToString).Tag = oCategoryTemp
                        If oTreeviewMain IsNot oF_CatMMain.TV_Cat Then
                            oTreeviewMain.Nodes(kindString).Nodes(oCategoryTemp.iCategory.ToString).Text = TB_Category.Text.Trim
                            oTreeviewMain.Nodes(kindString).Nodes(oCategoryTemp.iCategory.ToString).Tag = oCategoryTemp
                        End If

                    ' Editing a project subcategory: the combo's SelectedValue is the chosen
                    ' parent id, compared with the current parent to decide between a move and a
                    ' plain rename.
                    Case GesFineBdd.BddMod.CategoryType.cProjectSubCategory
                        oCategoryTemp = CType(oTreeviewMain.SelectedNode.Tag, Category)

                        Dim oEncrypt As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(0, Integer.MaxValue))
                        Dim iIdCombo As Integer = CInt(CB_Combo.SelectedValue)
                        Dim sKindString As String
                        Dim sKindStringColor As Color
                        ' Kind False takes ColorTextDebit and Kind True takes ColorTextCredit,
                        ' used when the node is rebuilt.
                        If Not oCategoryTemp.Kind Then
                            sKindString = Boolean.FalseString
                            sKindStringColor = GesFineColor.ColorTextDebit
                        Else
                            sKindString = Boolean.TrueString
                            sKindStringColor = GesFineColor.ColorTextCredit
                        End If
                        ' The same encrypted name is written on both paths below: with a new
                        ' parent the row is moved, otherwise only renamed.
                        Dim stEncrypted As String = oEncrypt.EncryptData(TB_Category.Text.Trim)

                        'is same value, just modify name
                        If oCategoryTemp.iCategory <> iIdCombo Then
                            'next order in the new category
                            Dim iOrder As Integer = Get_NbRecordTableNoInDataset(New String() {iIdCombo.ToString}, _
                                                                                 New String() {GetXml_KeyString(XmlDocReference, "field_category_id", String.Empty)}, _
                                                                                 GetXml_KeyString(XmlDocReference, "table_subcategory", String.Empty), _
                                                                                 oConnection) + 1

                            ' The new field_order is the value Get_NbRecordTableNoInDataset
                            ' returns for the new parent id plus one; for example 4 becomes order
                            ' 5. The UPDATE then sets name, parent and order together on the row
                            ' for iSubCategory.
                            Dim sqlnew As String = "UPDATE " _
                                 & GetXml_KeyString(XmlDocReference, "table_subcategory", String.Empty) _
                                 & " SET " _
                                 & GetXml_KeyString(XmlDocReference, "field_namecrypted", String.Empty) _
                                 & " = '" & stEncrypted _
                                 & "', " & GetXml_KeyString(XmlDocReference, "field_category_id", String.Empty) _
                                 & " = '" & iIdCombo _
                                 & "', " & GetXml_KeyString(XmlDocReference, "field_order", String.Empty) _
                                 & " = '" & iOrder _
                                 & "' WHERE " & GetXml_KeyString(XmlDocReference, "field_subcategory_id", String.Empty) _
                                 & " = '" & oCategoryTemp.iSubCategory _
                                 & "';"
                            Dim stMessage As String = String.Empty
                            ' A False result leaves the trees alone, and the text returned in
                            ' stMessage is appended to the stop message in the Else branch.
                            If ExecuteSQLNonQuery(sqlnew, oConnection, True, False, True, Nothing, stMessage) Then

                                'recall tables
                                sqlnew = GetXml_KeyString(XmlDocReference, "getsubcategory", String.Empty) _
                                    & oCategoryTemp.iCategory & "';"
                                ' iCategory still holds the old parent here, so the old parent's
                                ' remaining subcategories are reloaded and passed to
                                ' Set_SortDelete. This must happen before iCategory is switched to
                                ' the new parent.
                                LoadTableBddInTableDts("getsubcategory", sqlnew, oConnection, oDataSetMain, Nothing)

                                'sort datatable 
                                Set_SortDelete(GetXml_KeyString(XmlDocReference, "field_order", String.Empty), _
                                               oCategoryTemp.iCategory, _
                                               GetXml_KeyString(XmlDocReference, "field_category_id", String.Empty), _
                                               GetXml_KeyString(XmlDocReference, "table_subcategory", String.Empty), _
                                               "getsubcategory", _
                                               True, _
                                               True)

                                ' The checked state is read before the node is removed, because
                                ' the node is rebuilt under the new parent and would otherwise
                                ' lose it.
                                Dim bCheckedStored As Boolean = oF_CatMMain.TV_Cat.Nodes(sKindString).Nodes(oCategoryTemp.iCategory.ToString).Nodes(oCategoryTemp.iSubCategory.ToString).Checked
                                ' The node is removed from the old parent in TV_Cat and, when
                                ' different, in the caller's tree.
                                oF_CatMMain.TV_Cat.Nodes(sKindString).Nodes(oCategoryTemp.iCategory.ToString).Nodes(oCategoryTemp.iSubCategory.ToString).Remove()
                                If oTreeviewMain IsNot oF_CatMMain.TV_Cat Then
                                    oTreeviewMain.Nodes(sKindString).Nodes(oCategoryTemp.iCategory.ToString).Nodes(oCategoryTemp.iSubCategory.ToString).Remove()
                                End If

                                'modify the node
                                oCategoryTemp.stNameCrypted = stEncrypted
                                ' From here on every node path resolves under the new parent,
                                ' since iCategory now holds the combo id.
                                oCategoryTemp.iCategory = iIdCombo

                                ' Re-added under the new parent with the same subcategory-id key,
                                ' so later lookups by id keep working.
                                oF_CatMMain.TV_Cat.Nodes(sKindString).Nodes(oCategoryTemp.iCategory.ToString).Nodes.Add(oCategoryTemp.iSubCategory.ToString, TB_Category.Text.Trim, Category_insert_Treenode)
                                oF_CatMMain.TV_Cat.Nodes(sKindString).Nodes(oCategoryTemp.iCategory.ToString).Nodes(oCategoryTemp.iSubCategory.ToString).Tag = oCategoryTemp
                                oF_CatMMain.TV_Cat.Nodes(sKindString).Nodes(oCategoryTemp.iCategory.ToString).Nodes(oCategoryTemp.iSubCategory.ToString).ForeColor = sKindStringColor

                                ' Raised so that handlers testing the flag ignore this
                                ' programmatic check change.
                                CategoryVariable.bGlobalInProgress = True
                                oF_CatMMain.TV_Cat.Nodes(sKindString).Nodes(oCategoryTemp.iCategory.ToString).Nodes(oCategoryTemp.iSubCategory.ToString).Checked = bCheckedStored
                                CategoryVariable.bGlobalInProgress = False

                                'must done now, because change of check status in previos command
                                'keep same status
                                If oTreeviewMain Is oF_CatMMain.TV_Cat Then
                                    oF_CatMMain.TV_Cat.Nodes(sKindString).Nodes(oCategoryTemp.iCategory.ToString).Expand()
                                    oF_CatMMain.TV_Cat.SelectedNode = oF_CatMMain.TV_Cat.Nodes(sKindString).Nodes(oCategoryTemp.iCategory.ToString).Nodes(oCategoryTemp.iSubCategory.ToString)
                                    oF_CatMMain.TV_Cat.SelectedNode.EnsureVisible()
                                End If
                                ' Called on the first node under the kind root of TV_Cat with
                                ' ColorTextSelect, the kind color and the flag.
                                Treeview_ColorCheckAllNodeslevel01(oF_CatMMain.TV_Cat, oF_CatMMain.TV_Cat.Nodes(sKindString).FirstNode, ColorTextSelect, sKindStringColor, CategoryVariable.bGlobalInProgress)

                                ' The caller's tree gets its own node, built with the same key,
                                ' text, Tag and color and then selected.
                                If oTreeviewMain IsNot oF_CatMMain.TV_Cat Then
                                    oTreeviewMain.Nodes(sKindString).Nodes(oCategoryTemp.iCategory.ToString).Nodes.Add(oCategoryTemp.iSubCategory.ToString, TB_Category.Text.Trim, Category_insert_Treenode)
                                    oTreeviewMain.Nodes(sKindString).Nodes(oCategoryTemp.iCategory.ToString).Nodes(oCategoryTemp.iSubCategory.ToString).Tag = oCategoryTemp
                                    oTreeviewMain.Nodes(sKindString).Nodes(oCategoryTemp.iCategory.ToString).Nodes(oCategoryTemp.iSubCategory.ToString).ForeColor = sKindStringColor
                                    oTreeviewMain.Nodes(sKindString).Nodes(oCategoryTemp.iCategory.ToString).Expand()
                                    oTreeviewMain.SelectedNode = oTreeviewMain.Nodes(sKindString).Nodes(oCategoryTemp.iCategory.ToString).Nodes(oCategoryTemp.iSubCategory.ToString)
                                    oTreeviewMain.SelectedNode.EnsureVisible()
                                End If
                            Else
                                oMsg.ShowDialog(BddMod.oRM.GetString("msgGesFine00014") _
                                          & System.Environment.NewLine _
                                          & System.Environment.NewLine _
                                          & stMessage, "msgGesFine00013" _
                                                    , MessageBoxButtons.OK _
                                                    , MessageBoxIcon.Stop)
                            End If
                        Else
                            ' Same parent: the UPDATE rewrites the name and the unchanged parent
                            ' id and leaves field_order alone.
                            Dim sqlnew As String = "UPDATE " _
                                 & GetXml_KeyString(XmlDocReference, "table_subcategory", String.Empty) _
                                & " SET " _
                                 & GetXml_KeyString(XmlDocReference, "field_namecrypted", String.Empty) _
                                & " = '" & stEncrypted _
                                & "', " & GetXml_KeyString(XmlDocReference, "field_category_id", String.Empty) _
                                & " = '" & iIdCombo _
                                & "' WHERE " & GetXml_KeyString(XmlDocReference, "field_subcategory_id", String.Empty) _
                                & " = '" & oCategoryTemp.iSubCategory _
                                & "';"
                            Dim stMessage As String = String.Empty
                            ' On success the node is updated in place, keeping its position and
                            ' checked state.
                            If ExecuteSQLNonQuery(sqlnew, oConnection, True, False, True, Nothing, stMessage) Then

                                'modify the node
                                oCategoryTemp.stNameCrypted = stEncrypted

                                oF_CatMMain.TV_Cat.Nodes(sKindString).Nodes(oCategoryTemp.iCategory.ToString).Nodes(oCategoryTemp.iSubCategory.ToString).Text = TB_Category.Text.Trim
                                oF_CatMMain.TV_Cat.Nodes(sKindString).Nodes(oCategoryTemp.iCategory.ToString).Nodes(oCategoryTemp.iSubCategory.ToString).Tag = oCategoryTemp
                                If oTreeviewMain IsNot oF_CatMMain.TV_Cat Then
                                    oTreeviewMain.Nodes(sKindString).Nodes(oCategoryTemp.iCategory.ToString).Nodes(oCategoryTemp.iSubCategory.ToString).Text = TB_Category.Text.Trim
                                    oTreeviewMain.Nodes(sKindString).Nodes(oCategoryTemp.iCategory.ToString).Nodes(oCategoryTemp.iSubCategory.ToString).Tag = oCategoryTemp
                                End If
                            Else
                                oMsg.ShowDialog(BddMod.oRM.GetString("msgGesFine00014") _
                                          & System.Environment.NewLine _
                                          & System.Environment.NewLine _
                                          & stMessage, "msgGesFine00013" _
                                                    , MessageBoxButtons.OK _
                                                    , MessageBoxIcon.Stop)
                            End If
                        End If

                    ' Adding a category: the combo's first kind label means Kind False with the
                    ' debit color, and any other text means True with the credit color.
                    Case GesFineBdd.BddMod.CategoryType.cPlanCategory
                        Dim bkind As Boolean
                        Dim sKindString As String
                        Dim sKindStringColor As Color
                        If CB_Combo.Text = BddMod.oRM.GetString("msgGesFine00005") Then
                            bkind = False
                            sKindString = Boolean.FalseString
                            sKindStringColor = GesFineColor.ColorTextDebit
                        Else
                            bkind = True
                            sKindString = Boolean.TrueString
                            sKindStringColor = GesFineColor.ColorTextCredit
                        End If

                        Dim stNameCrypted As String = String.Empty
                        ' A positive return is the new category id. Otherwise neither tree is
                        ' touched.
                        Dim iId As Integer = BddMod.Add_Category(Me.oF_CatMMain.TV_Cat, TB_Category.Text.Trim, bkind, stNameCrypted)
                        If iId > 0 Then

                            ' The new node is looked up in TV_Cat by kind and id, so this relies
                            ' on Add_Category having already inserted it there.
                            If oTreeviewMain Is oF_CatMMain.TV_Cat Then
                                oF_CatMMain.TV_Cat.Nodes(sKindString).Expand()
                                oF_CatMMain.TV_Cat.SelectedNode = oF_CatMMain.TV_Cat.Nodes(sKindString).Nodes(iId.ToString)
                                oF_CatMMain.TV_Cat.SelectedNode.EnsureVisible()
                            End If
                            Treeview_ColorCheckAllNodeslevel01(oF_CatMMain.TV_Cat, oF_CatMMain.TV_Cat.Nodes(sKindString).FirstNode, ColorTextSelect, sKindStringColor, CategoryVariable.bGlobalInProgress)

                            ' The caller's tree gets a new level-1 Category with iSubCategory 0
                            ' and iGesFine 0, marking it user-named the same way Modify and
                            ' Find_SameName test it.
                            If oTreeviewMain IsNot oF_CatMMain.TV_Cat Then
                                oCategoryTemp.iLevel = 1
                                oCategoryTemp.Kind = bkind
                                oCategoryTemp.stNameCrypted = stNameCrypted
                                oCategoryTemp.iCategory = iId
                                oCategoryTemp.iSubCategory = 0
                                oCategoryTemp.iGesFine = 0
                                oTreeviewMain.Nodes(sKindString).Nodes.Add(oCategoryTemp.iCategory.ToString, TB_Category.Text.Trim, Category_insert_Treenode_Main)
                                oTreeviewMain.Nodes(sKindString).Nodes(oCategoryTemp.iCategory.ToString).Tag = oCategoryTemp
                                oTreeviewMain.Nodes(sKindString).Nodes(oCategoryTemp.iCategory.ToString).ForeColor = sKindStringColor
                                oTreeviewMain.Nodes(sKindString).Expand()
                                oTreeviewMain.SelectedNode = oTreeviewMain.Nodes(sKindString).Nodes(oCategoryTemp.iCategory.ToString)
                                oTreeviewMain.SelectedNode.EnsureVisible()
                            End If
                        End If

                    ' Adding a subcategory: the parent id is the combo's SelectedValue. The kind
                    ' is read from SCKind in the first row of the XML "category" query for that
                    ' parent, so that query must return at least one row.
                    Case GesFineBdd.BddMod.CategoryType.cSubCategoryRawMaterial
                        Dim oEncrypt As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(0, Integer.MaxValue))
                        Dim stEncrypted As String = oEncrypt.EncryptData(CB_Combo.Text)
                        Dim iIdCombo As Integer = CInt(CB_Combo.SelectedValue)
                        Dim sWhere As String = GetXml_KeyString(xmlDocReference, "category", String.Empty) & iIdCombo & "';"
                        LoadTableBddInTableDts("subcategory", sWhere, oConnection, oDataSetMain, Nothing)
                        Dim bkind As Boolean = CBool(BddMod.oDataSetMain.Tables.Item("subcategory").Rows(0).Item("SCKind"))
                        'remove 
                        BddMod.oDataSetMain.Tables.Remove("subcategory")
                        Dim kindString As String
                        Dim kindStringColor As Color
                        If Not bkind Then
                            kindString = Boolean.FalseString
                            kindStringColor = GesFineColor.ColorTextDebit
                        Else
                            kindString = Boolean.TrueString
                            kindStringColor = GesFineColor.ColorTextCredit
                        End If
                        Dim stNameCrypted As String = String.Empty
                        ' A positive return is the new subcategory id, used as the node key under
                        ' kind and parent.
                        Dim OID_SUBCATEGORY As Integer = Add_SubCategory(Me.oF_CatMMain.TV_Cat, _
                                                                         TB_Category.Text.Trim, _
                                                                         iIdCombo, _
                                                                         bkind, _
                                                                         CategoryVariable.bGlobalInProgress, _
                                                                         stNameCrypted)
                        If OID_SUBCATEGORY > 0 Then

                            ' As with a new category, the node is selected in TV_Cat only when
                            ' TV_Cat is the caller's tree, and it is looked up there after
                            ' Add_SubCategory returns.
                            If oTreeviewMain Is oF_CatMMain.TV_Cat Then
                                oF_CatMMain.TV_Cat.Nodes(kindString).Nodes(iIdCombo.ToString).Expand()
                                oF_CatMMain.TV_Cat.SelectedNode = oF_CatMMain.TV_Cat.Nodes(kindString).Nodes(iIdCombo.ToString).Nodes(OID_SUBCATEGORY.ToString)
                                oF_CatMMain.TV_Cat.SelectedNode.EnsureVisible()
                            End If
                            Treeview_ColorCheckAllNodeslevel01(oF_CatMMain.TV_Cat, oF_CatMMain.TV_Cat.Nodes(kindString).FirstNode, ColorTextSelect, kindStringColor, CategoryVariable.bGlobalInProgress)
                            ' The caller's tree gets a level-2 Category with the parent id, the
                            ' new id and iGesFine 0.
                            If oTreeviewMain IsNot oF_CatMMain.TV_Cat Then
                                oCategoryTemp.iLevel = 2
                                oCategoryTemp.Kind = bkind
                                oCategoryTemp.stNameCrypted = stNameCrypted
                                oCategoryTemp.iCategory = iIdCombo
                                oCategoryTemp.iSubCategory = OID_SUBCATEGORY
                                oCategoryTemp.iGesFine = 0
                                oTreeviewMain.Nodes(kindString).Nodes(oCategoryTemp.iCategory.ToString).Nodes.Add(oCategoryTemp.iSubCategory.ToString, TB_Category.Text.Trim, Category_insert_Treenode)
                                oTreeviewMain.Nodes(kindString).Nodes(oCategoryTemp.iCategory.ToString).Nodes(oCategoryTemp.iSubCategory.ToString).Tag = oCategoryTemp
                                oTreeviewMain.Nodes(kindString).Nodes(oCategoryTemp.iCategory.ToString).Nodes(oCategoryTemp.iSubCategory.ToString).ForeColor = kindStringColor
                                oTreeviewMain.Nodes(kindString).Nodes(oCategoryTemp.iCategory.ToString).Expand()
                                oTreeviewMain.SelectedNode = oTreeviewMain.Nodes(kindString).Nodes(oCategoryTemp.iCategory.ToString).Nodes(oCategoryTemp.iSubCategory.ToString)
                                oTreeviewMain.SelectedNode.EnsureVisible()
                            End If
                        End If
                End Select

                'synchronize all 
                If oTreeviewMain IsNot oF_CatMMain.TV_Cat Then
                    ' When the caller's tree is separate, the plugin's SetDefaultRowFilter is
                    ' called with True; when it is TV_Cat, every plugin is refreshed through
                    ' Update_PluginData with refresh_all.
                    Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, GFExeName), GFForPluginClass, "SetDefaultRowFilter", True)
                Else
                    Update_PluginData(RefreshType.refresh_all, String.Empty)
                End If

                ' Setting the snapshot to the saved name means later comparisons against it in the
                ' validation and combo handlers see the name as unchanged.
                sTBCatText = TB_Category.Text.Trim
                Me.Close()

            Else
                'empty field 
                If Me.eCategoryType = GesFineBdd.BddMod.CategoryType.cPlanCategory OrElse _
                    Me.eCategoryType = GesFineBdd.BddMod.CategoryType.cSubCategory Then
                    ' Message key by mode: msgGesFine00015 for the two category-level modes,
                    ' msgGesFine00016 for the subcategory modes. The dialog stays open for
                    ' correction.
                    oMsg.ShowDialog(BddMod.oRM.GetString("msgGesFine00015") _
                                     , oRM.GetString("hdGesFine00043") _
                                     , MessageBoxButtons.OK _
                                     , MessageBoxIcon.Information)
                Else
                    oMsg.ShowDialog(BddMod.oRM.GetString("msgGesFine00016") _
                             , oRM.GetString("hdGesFine00043") _
                             , MessageBoxButtons.OK _
                             , MessageBoxIcon.Information)
                End If

            End If

        Catch oException As System.Exception
            ' Lowered in case the exception came while the flag was raised.
            CategoryVariable.bGlobalInProgress = False
            oMsg.ShowDialog(oException.Message _
                     & System.Environment.NewLine _
                     & oException.StackTrace _
                     , "msgGesFine00007" _
                     , MessageBoxButtons.OK _
                     , MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, _
                              ByVal e As System.EventArgs)
        Try
            ' Closes without writing anything; FormClosing and FormClosed still run, so the
            ' topmost handling and the removal of the parent-list table still happen.
            Me.Close()

        Catch oException As Exception
            oMsg.ShowDialog(oException.Message _
                     & System.Environment.NewLine _
                     & oException.StackTrace _
                     , "msgGesFine00007" _
                     , MessageBoxButtons.OK _
                     , MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Attached to the name box by Modify_ShowComponents; marking the Enter character handled keeps
    ''' it from being typed into the box.
    ''' </summary>
    Private Sub TB_Category_KeyPress(ByVal sender As System.Object, _
                                     ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            ' Enter (13) is marked handled before the Enter-to-Tab helper runs; other characters
            ' reach the text box.
            If e.KeyChar = Convert.ToChar(Keys.Enter) Then
                e.Handled = True
            End If
            ' The Enter-to-Tab helper runs for every key, after Enter has been marked handled.
            GesFineBdd.BddMod.TB_KeyEnterToTab(e)

        Catch oException As Exception
            oMsg.ShowDialog(oException.Message _
                     & System.Environment.NewLine _
                     & oException.StackTrace _
                     , "msgGesFine00007" _
                     , MessageBoxButtons.OK _
                     , MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub CB_Combo_KeyDown(ByVal sender As System.Object, _
                                 ByVal e As System.Windows.Forms.KeyEventArgs)
        ' The combo's Enter-to-Tab handling goes through BddMod.CB_KeyEnterToTab on KeyDown, while
        ' the name box uses the KeyPress counterpart.
        BddMod.CB_KeyEnterToTab(e)
    End Sub

End Class
