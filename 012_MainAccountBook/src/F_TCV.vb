' Lets the user split one transaction's amount across several sub-categories and checks that the
' parts add up to that amount. Open turns the amount into a signed target, loads the category tree
' and seeds the split table DB_TableTransactionCategory in oDataSetMain. It also seeds a private
' list of pending CategoryRepart changes, then shows the form modally. The grid runs in virtual
' mode: CellValueNeeded reads table rows by index and CellValuePushed writes edits back and queues
' a matching change record. Each add, edit or delete recomputes the delta between the split sum
' and the target, and F_TCV_GetDelta enables OK only when it is zero. OK snapshots the table into
' DB_TableRepartCopy and hands the change list back through Open's ByRef argument; Cancel restores
' the table from that snapshot.
Imports GesFineBdd
Imports GesFineBdd.BddMod

Public Class F_TCV

    ''' <summary>
    ''' Minimum form size. These fields are set nowhere else in this class and are passed to
    ''' Set_ScaleVariableForm in F_TCV_Load. They are applied as the initial size in Open and as
    ''' MinimumSize in F_TCV_FormLoad.
    ''' </summary>
    Private iWidthMin, iHeightMin As Integer
    ''' <summary>
    ''' Identifier received by Open and stamped into iIdTC of every CategoryRepart record this form
    ''' builds, except Delete records, which carry 0.
    ''' </summary>
    Private iIdTC As Integer
    ''' <summary>
    ''' True when the caller opened the form for a credit. It fixes the sign of oAmountSelected and
    ''' which kind of category tree is loaded first.
    ''' </summary>
    Private bSelectedItemIsCredit As Boolean
    ''' <summary>
    ''' Signed target of the split: positive for a credit and negative otherwise, whatever sign the
    ''' caller passed. The sum of all split amounts must equal it exactly before OK is enabled.
    ''' </summary>
    Private oAmountSelected As Decimal
    ''' <summary>
    ''' Pending changes as CategoryRepart records, each tagged AddNew, Modify or Delete and keyed by
    ''' iIdRepart. A negative id marks a split row that has not been stored yet. It reaches the
    ''' caller only when the dialog ends with OK.
    ''' </summary>
    Private aSQLCategoryRepartOrigin As ArrayList
    ''' <summary>
    ''' Account settings read in Open. iNbDecimalMax sets the rounding of typed amounts and, with
    ''' iNbDecimalDisplay, the formatting of every amount and of the delta.
    ''' </summary>
    Private SettingCurrentAccount As AccountHolder
    ''' <summary>
    ''' Set to OK only in OK_Click. Open checks this field after ShowDialog instead of the form's
    ''' own DialogResult.
    ''' </summary>
    Private DialogResultEx As DialogResult = DialogResult.None
    Private TreeViewSource As TreeView
    ''' <summary>
    ''' Parent window handle, set by the caller. It is passed to CloseFormTopMost on both closing
    ''' events.
    ''' </summary>
    Public oHandleParent As IntPtr

    ''' <summary>
    ''' The change list is created here, before anything else runs, so Open can add seed records to
    ''' it straight away.
    ''' </summary>
    Public Sub New()

        aSQLCategoryRepartOrigin = New ArrayList

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs the whole dialog session: it prepares state, shows the form modally and, after it
    ''' closes, returns the edited change list only on OK. aSQLCategoryRepartSource is read as the
    ''' starting list and is replaced, not merged, when the user confirms. Any exception is shown in
    ''' a message box and leaves the caller's list untouched.
    ''' </summary>
    Public Overloads Sub Open(ByVal oTVSource As TreeView, ByVal iIdTC As Integer, ByVal iIdAccount As Integer, ByVal iIdSubCategory As Integer, ByVal bCreditSelected As Boolean, ByVal dcAmountSelected As Decimal, ByRef aSQLCategoryRepartSource As ArrayList)

        Try
            ' The plugin is initialised with the current culture string before F_TCV_Translate
            ' reads any resource text.
            Dim sPluginDirectory As String = IO.Path.Combine(My.Application.Info.DirectoryPath, GesFineDirectoryPlugin)
            Run_SubStaticFromPlugin(sPluginDirectory, GesFineDLLPlugin, Fpt_Plugin_Initialise, oRM.GetString(GesFineCulture), True)

            Me.iIdTC = iIdTC
            TreeViewSource = oTVSource
            bSelectedItemIsCredit = bCreditSelected

            ' The caller's sign is ignored and the credit flag decides it. For example, -12.50
            ' with bCreditSelected True becomes 12.50, and 12.50 with it False becomes -12.50.
            If bSelectedItemIsCredit Then
                oAmountSelected = Math.Abs(dcAmountSelected)
            Else
                oAmountSelected = Decimal.Negate(Math.Abs(dcAmountSelected))
            End If

            ' Handlers are wired first, then texts are set, then F_TCV_Load fixes the layout and
            ' computes iWidthMin and iHeightMin, which are used further down.
            F_TCV_Events()
            F_TCV_Translate(Me)
            F_TCV_Load(Me)

            'SettingsInitializeForAccount
            SettingCurrentAccount = Get_AccountData(iIdAccount)

            'Charge Category
            TVCategoryLoad(TV_Category, bSelectedItemIsCredit)
            ' The tree is loaded for the transaction's own kind and opened one level, so
            ' sub-categories are visible at once.
            Treeview_Expand1Level(TV_Category, 1)
            ' The swap button's Tag holds the current credit/debit mode of the tree. RowEnter
            ' compares each row's Kind with it, and CellValuePushed uses it to decide the sign of
            ' typed amounts.
            Btn_CategoryRepartSwap.Tag = bSelectedItemIsCredit

            Dim idx As Integer

            'Put origin repartition in buffer
            If iIdSubCategory > 0 AndAlso oDataSetMain.Tables(DB_TableTransactionCategory).Rows.Count = 0 Then
                ' This branch runs when a single sub-category was given and no split rows exist
                ' yet. It seeds one row that holds the whole target, so the initial delta is zero.
                ' The category viewer plugin's tree resolves the parent category and Kind of the
                ' sub-category.
                Dim tvSourceRepart As TreeView = CType(Get_Plugin(GFP_CategoryViewer, True).ReturnControlOfItems, TreeView)
                Dim oCategory As Category = Get_SubCategoryData(tvSourceRepart, iIdSubCategory)

                Dim drRepartSource As DataRow = oDataSetMain.Tables(DB_TableTransactionCategory).NewRow
                ' Id -1 marks a row that is not stored yet. F_TCV_CategoryRepartAdd later picks
                ' the next id below the lowest one present, so the next added row gets -2.
                drRepartSource(DB_TC_id) = -1
                drRepartSource(DB_TC_id_c) = oCategory.iCategory
                drRepartSource(DB_TC_id_cs) = iIdSubCategory
                drRepartSource(DB_TC_Kind) = oCategory.Kind
                drRepartSource(DB_TC_Amount) = oAmountSelected
                ' The row is inserted first so it shows at the top of the grid. AcceptChanges sets
                ' its state to Unchanged, like any other row already in the table.
                oDataSetMain.Tables(DB_TableTransactionCategory).Rows.InsertAt(drRepartSource, 0)
                oDataSetMain.Tables(DB_TableTransactionCategory).AcceptChanges()

                Dim SQLRepart As New CategoryRepart
                SQLRepart.iIdRepart = -1
                SQLRepart.iIdTC = iIdTC
                SQLRepart.iIdSubCat = iIdSubCategory
                SQLRepart.dcAmount = oAmountSelected
                SQLRepart.stNote = String.Empty
                SQLRepart.UpdateKind = UpdateType.AddNew
                ' A matching AddNew record is queued so the caller can store the seeded row if the
                ' dialog ends with OK.
                aSQLCategoryRepartOrigin.Add(SQLRepart)
            Else
                ' Otherwise the caller's records are copied one by one into the private list.
                ' Adding or removing entries here therefore does not touch the caller's list until
                ' OK replaces it.
                If Not aSQLCategoryRepartSource Is Nothing Then
                    For idx = 0 To aSQLCategoryRepartSource.Count - 1
                        aSQLCategoryRepartOrigin.Add(aSQLCategoryRepartSource(idx))
                    Next
                End If
            End If

            ' bGlobalInProgress makes CellToolTipTextNeeded, CellFormatting and RowEnter return
            ' early while the grid is rebuilt. Setting RowCount to 0 first makes the virtual grid
            ' drop its rows and request every value again for the new count.
            bGlobalInProgress = True
            DGV_CategoryRepart.RowCount = 0
            DGV_CategoryRepart.RowCount = oDataSetMain.Tables(DB_TableTransactionCategory).Rows.Count
            ' Clears the selection the grid puts on its first cell, so no split row looks chosen
            ' when the form opens.
            If Not DGV_CategoryRepart.FirstDisplayedCell Is Nothing Then
                DGV_CategoryRepart.FirstDisplayedCell.Selected = False
            End If
            bGlobalInProgress = False

            ' The first delta call also sets OK.Enabled for the starting state.
            ' SettingCurrentAccount must already be loaded for the formatting.
            TSTB_CategoryRepartDelta.Text = FormatNumber_Transaction(F_TCV_GetDelta(), SettingCurrentAccount.iNbDecimalMax, SettingCurrentAccount.iNbDecimalDisplay, True, False)
            ' Starts at the minimum size that F_TCV_Load computed.
            Me.Size = New Size(iWidthMin, iHeightMin)

            Cancel.Select()

            ' The dialog is forced on top while it opens. F_TCV_Shown clears TopMost once the form
            ' is visible.
            Me.TopMost = True
            Me.ShowDialog()

            ' ShowDialog returns only after the form closes. Only OK_Click sets DialogResultEx to
            ' OK, so closing the window any other way keeps the caller's list as it was.
            If DialogResultEx = DialogResult.OK Then
                aSQLCategoryRepartSource = aSQLCategoryRepartOrigin
            End If

        Catch ex As Exception
            ' The flag is reset here so that a failure during the grid rebuild does not leave the
            ' grid handlers muted.
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Attaches every event handler of the form. The check on Created means handlers are added only
    ''' while the window has not been created yet, which keeps them from being attached a second
    ''' time on the same instance.
    ''' </summary>
    Private Sub F_TCV_Events()

        Try

            If Not Me.Created Then

                AddHandler Me.Load, AddressOf F_TCV_FormLoad
                AddHandler Me.Shown, AddressOf F_TCV_Shown
                AddHandler Me.FormClosing, AddressOf F_TCV_Closing
                AddHandler Me.FormClosed, AddressOf F_TCV_Closed

                AddHandler OK.Click, AddressOf OK_Click
                AddHandler Cancel.Click, AddressOf Cancel_Click

                AddHandler DGV_CategoryRepart.CellValueNeeded, AddressOf DGV_CategoryRepart_CellValueNeeded
                AddHandler DGV_CategoryRepart.CellValuePushed, AddressOf DGV_CategoryRepart_CellValuePushed
                AddHandler DGV_CategoryRepart.CellToolTipTextNeeded, AddressOf DGV_CategoryRepart_CellToolTipTextNeeded
                AddHandler DGV_CategoryRepart.CellFormatting, AddressOf DGV_CategoryRepart_CellFormatting
                AddHandler DGV_CategoryRepart.RowEnter, AddressOf DGV_CategoryRepart_RowEnter
                AddHandler DGV_CategoryRepart.MouseDown, AddressOf DGV_CategoryRepart_MouseDown
                AddHandler DGV_CategoryRepart.EditingControlShowing, AddressOf DGV_CategoryRepart_EditingControlShowing
                AddHandler DGV_CategoryRepart.UserDeletingRow, AddressOf DGV_CategoryRepart_UserDeletingRow

                AddHandler Btn_CategoryRepartAdd.Click, AddressOf Btn_CategoryRepartAdd_Click
                AddHandler Btn_CategoryRepartDel.Click, AddressOf Btn_CategoryRepartDel_Click
                AddHandler Btn_CategoryRepartSwap.Click, AddressOf Btn_CategoryRepartSwap_Click
                AddHandler TSTB_CategoryRepartDelta.Click, AddressOf TSTB_CategoryRepartDelta_Click
                AddHandler TV_Category.KeyPress, AddressOf TV_Category_KeyPress
                AddHandler TV_Category.AfterSelect, AddressOf TV_Category_AfterSelect
                AddHandler TV_Category.DoubleClick, AddressOf TV_Category_DoubleClick
                AddHandler TV_Category.NodeMouseClick, AddressOf TV_Category_NodeMouseClick

                AddHandler Tool_Category.MouseHover, AddressOf Tool_Category_MouseHover
                AddHandler Btn_CategoryAdd.Click, AddressOf Btn_CategoryAdd_Click
                AddHandler Btn_CategorySubAdd.Click, AddressOf Btn_CategorySubAdd_Click
                AddHandler Btn_CategoryModify.Click, AddressOf Btn_CategoryModify_Click
                AddHandler Btn_CategoryUp.Click, AddressOf Btn_CategoryUp_Click
                AddHandler Btn_CategoryDown.Click, AddressOf Btn_CategoryDown_Click
                AddHandler Btn_CategoryCollapse.Click, AddressOf Btn_CategoryCollapse_Click
                AddHandler Btn_CategoryExpand.Click, AddressOf Btn_CategoryExpand_Click

                AddHandler TSMI_CategoryModify.Click, AddressOf TSMI_CategoryModify_Click
                AddHandler TSMI_CategoryCollapse.Click, AddressOf TSMI_CategoryCollapse_Click
                AddHandler TSMI_CategoryExpand.Click, AddressOf TSMI_CategoryExpand_Click
                AddHandler TSMI_CategoryFirst.Click, AddressOf TSMI_CategoryFirst_Click
                AddHandler TSMI_CategoryUp.Click, AddressOf TSMI_CategoryUp_Click
                AddHandler TSMI_CategoryDown.Click, AddressOf TSMI_CategoryDown_Click
                AddHandler TSMI_CategoryLast.Click, AddressOf TSMI_CategoryLast_Click
                AddHandler TSMI_CategorySortAsc.Click, AddressOf TSMI_CategorySortAsc_Click
                AddHandler TSMI_CategoryAdd.Click, AddressOf TSMI_CategoryAdd_Click
                AddHandler TSMI_CategorySubAdd.Click, AddressOf TSMI_CategorySubAdd_Click
                AddHandler TSMI_CategoryDelete.Click, AddressOf TSMI_CategoryDelete_Click
                AddHandler TSMI_CategoryMerge.Click, AddressOf TSMI_CategoryMerge_Click

            End If

        Catch ex As Exception
            ' Errors while wiring are reported with their stack trace, and Open continues
            ' afterwards.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Fills every caption, header and menu text from the resource manager. The frm argument is the
    ''' form itself. It returns False on any exception without reporting it, and Open ignores the
    ''' result.
    ''' </summary>
    Private Function F_TCV_Translate(ByVal frm As F_TCV) As Boolean

        Try
            With frm
                .Text = oRM.GetString(StringLength)
                .OK.Text = " " + oRM.GetString(GFC_Ok)
                .Cancel.Text = " " + oRM.GetString(GFC_Cancel)

                .L_CategoryRepart.Text = oRM.GetString(CC_Repartition)

                .Btn_CategoryRepartAdd.Text = oRM.GetString(CC_RepartitionAjouter)
                .Btn_CategoryRepartDel.Text = oRM.GetString(CC_RepartitionDeplacer)
                .Btn_CategoryRepartSwap.Text = oRM.GetString(CC_RepartitionPermuter)
                ' The delta label and its box's tooltip are set here. The box's text is filled
                ' later from F_TCV_GetDelta.
                .TSL_CategoryRepartDelta.Text = oRM.GetString(GFC_Delta)
                .TSTB_CategoryRepartDelta.ToolTipText = oRM.GetString(CC_DeltaBenef)

                ' Only the visible columns get headers. The id columns read in the grid handlers
                ' get none.
                .DGV_CategoryRepart_f_d.HeaderText = oRM.GetString(CC_Categorie)
                .DGV_CategoryRepart_f_n.HeaderText = oRM.GetString(TF_Note)
                .DGV_CategoryRepart_f_v.HeaderText = oRM.GetString(TF_Amount)

                .L_Category.Text = oRM.GetString(TM_TM)
                .Btn_CategoryAdd.Text = oRM.GetString(CC_CategorieAjouter)
                .Btn_CategorySubAdd.Text = oRM.GetString(CC_SousCategorieAjouter)
                .Btn_CategoryModify.Text = oRM.GetString(GFC_Modifier)
                .Btn_CategoryUp.Text = oRM.GetString(CCF_MontePosition)
                .Btn_CategoryDown.Text = oRM.GetString(CCF_DescendPosition)
                .Btn_CategoryExpand.Text = oRM.GetString(CCF_Deplier)
                .Btn_CategoryCollapse.Text = oRM.GetString(CCF_Replier)

                .TSMI_CategoryModify.Text = oRM.GetString(GFC_Modifier)
                .TSMI_CategoryExpand.Text = oRM.GetString(CCF_Deplier)
                .TSMI_CategoryCollapse.Text = oRM.GetString(CCF_Replier)

                .TSMI_CategoryFirst.Text = oRM.GetString(CCF_1ere)
                .TSMI_CategoryUp.Text = oRM.GetString(CCF_MontePosition)
                .TSMI_CategoryDown.Text = oRM.GetString(CCF_DescendPosition)
                .TSMI_CategoryLast.Text = oRM.GetString(CCF_Derniere)
                .TSMI_CategorySortAsc.Text = oRM.GetString(CCF_TrierCategorie)

                .TSMI_CategoryAdd.Text = oRM.GetString(CC_CategorieAjouter)
                .TSMI_CategorySubAdd.Text = oRM.GetString(CC_SousCategorieAjouter)
                .TSMI_CategoryDelete.Text = oRM.GetString(CC_Deplacer)
                .TSMI_CategoryMerge.Text = oRM.GetString(CCF_Fusion)
            End With

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Applies icons, fonts and images and scales the controls. It also derives the minimum size
    ''' into iWidthMin and iHeightMin. Like F_TCV_Translate, it swallows exceptions and returns
    ''' False.
    ''' </summary>
    Private Function F_TCV_Load(ByVal frm As F_TCV) As Boolean
        Try

            With frm
                .Icon = oIconLogoGesFine
                .TV_Category.ImageList = oIcon.ImageList_cat
                .Font = oFontMain
                ' Places the splitter at 60% of the container width: a width of 1000 gives
                ' CInt(1000 / 10 * 6) = 600 pixels for the first panel.
                .SplitContainer2.SplitterDistance = CInt(.SplitContainer2.Width / 10 * 6)
                Set_ScalePanel(frm, .Controls, Nothing)
                Set_ScaleDGVColumns(frm, .DGV_CategoryRepart)
                ' 750 by 460 is the base size handed to the scaling helper. The minimum-size
                ' fields receive their values from this call.
                Set_ScaleVariableForm(frm, 750, 460, iWidthMin, iHeightMin)

                .Btn_CategoryRepartAdd.Image = oIcon.ImageList_generic.Images(FIG_Plus)
                .Btn_CategoryRepartDel.Image = oIcon.ImageList_generic.Images(FIG_Fleche_D)
                .Btn_CategoryRepartSwap.Image = oIcon.ImageList_generic.Images(FIG_Swap)
                ' Builds a bold copy of the main font for the delta box, adding Bold to whatever
                ' styles the main font already has.
                .TSTB_CategoryRepartDelta.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

                .Btn_CategoryAdd.Image = oIcon.ImageList_generic.Images(FIG_Categorie_Ajouter)
                .Btn_CategorySubAdd.Image = oIcon.ImageList_generic.Images(FIG_SousCategorie_Ajouter)
                .Btn_CategoryModify.Image = oIcon.ImageList_generic.Images(FIG_Categorie_Modifier)
                .Btn_CategoryUp.Image = oIcon.ImageList_nav.Images(FIG_Haut)
                .Btn_CategoryDown.Image = oIcon.ImageList_nav.Images(FIG_Bas)
                .Btn_CategoryExpand.Image = oIcon.ImageList_generic.Images(FIG_Deplier)
                .Btn_CategoryCollapse.Image = oIcon.ImageList_generic.Images(FIG_Replier)

                .TSMI_CategoryAdd.Image = oIcon.ImageList_generic.Images(FIG_Categorie_Ajouter)
                .TSMI_CategorySubAdd.Image = oIcon.ImageList_generic.Images(FIG_SousCategorie_Ajouter)
                .TSMI_CategoryDelete.Image = oIcon.ImageList_generic.Images(FIG_Supprimer)
                .TSMI_CategoryModify.Image = oIcon.ImageList_generic.Images(FIG_Categorie_Modifier)
                .TSMI_CategoryExpand.Image = oIcon.ImageList_generic.Images(FIG_Deplier)
                .TSMI_CategoryCollapse.Image = oIcon.ImageList_generic.Images(FIG_Replier)
                .TSMI_CategoryFirst.Image = oIcon.ImageList_nav.Images(FIG_Premier)
                .TSMI_CategoryUp.Image = oIcon.ImageList_nav.Images(FIG_Haut)
                .TSMI_CategoryDown.Image = oIcon.ImageList_nav.Images(FIG_Bas)
                .TSMI_CategoryLast.Image = oIcon.ImageList_nav.Images(FIG_Dernier)

                Presentation_DGVWrite(.DGV_CategoryRepart)
                ' With EditOnEnter, entering a cell starts editing at once. That raises
                ' EditingControlShowing, which attaches the key filter used for amount entry.
                .DGV_CategoryRepart.EditMode = DataGridViewEditMode.EditOnEnter
                ' Amounts are right-aligned in both the header and the cells so the decimals line
                ' up.
                .DGV_CategoryRepart_f_v.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .DGV_CategoryRepart_f_v.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .TV_Category.BackColor = ColorBack

            End With
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Runs on the form's Load event. It enforces the minimum size, points the help provider at the
    ''' help file named in the XML settings and runs the plugin's version helper.
    ''' </summary>
    Private Sub F_TCV_FormLoad(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            With Me
                .MinimumSize = New Size(iWidthMin, iHeightMin)
                .HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, StringHelpFileN, String.Empty)
                'class version
                Dim sPluginDirectory As String = IO.Path.Combine(My.Application.Info.DirectoryPath, GesFineDirectoryPlugin)
                Run_SubStaticFromPlugin(sPluginDirectory, GesFineDLLPlugin, Fpt_Class_Helper_GetVersion, True)
            End With
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Once the form is visible it no longer needs to stay above other windows.
    ''' </summary>
    Private Sub F_TCV_Shown(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.TopMost = False
        ' LabelEdit is switched on and then straight off, so node labels end up not editable in
        ' place.
        TV_Category.LabelEdit = True
        TV_Category.LabelEdit = False

    End Sub

    ''' <summary>
    ''' The helper receives True during closing and False once the form has closed, each time with
    ''' the parent handle set by the caller.
    ''' </summary>
    Private Sub F_TCV_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)

        CloseFormTopMost(sender, oHandleParent, True)

    End Sub

    Private Sub F_TCV_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)

        CloseFormTopMost(sender, oHandleParent, False)

    End Sub

    ''' <summary>
    ''' The table is copied into DB_TableRepartCopy after a Clear, so the snapshot equals the
    ''' confirmed split with no leftover rows. Cancel restores the table from this snapshot.
    ''' </summary>
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As EventArgs)

        Try
            oDataSetMain.Tables(DB_TableRepartCopy).Clear()
            oDataSetMain.Tables(DB_TableRepartCopy).Merge(oDataSetMain.Tables(DB_TableTransactionCategory))
            ' DialogResultEx must be set before Close, because Open reads it as soon as ShowDialog
            ' returns.
            DialogResultEx = DialogResult.OK
            Close()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Throws away grid edits by refilling the split table from the last snapshot. DialogResultEx
    ''' stays None, so Open keeps the caller's change list.
    ''' </summary>
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            oDataSetMain.Tables(DB_TableTransactionCategory).Clear()
            oDataSetMain.Tables(DB_TableTransactionCategory).Merge(oDataSetMain.Tables(DB_TableRepartCopy))
            Close()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#Region "TabCategory"

    ''' <summary>
    ''' Supplies each cell of the virtual grid. Grid row N is read from table row N, so grid and
    ''' table order must stay the same; this is why every change resets RowCount. Rows past the end
    ''' of the table, which appear while RowCount is being reset, get no value.
    ''' </summary>
    Private Sub DGV_CategoryRepart_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)

        Try

            If oDataSetMain.Tables(DB_TableTransactionCategory) Is Nothing OrElse e.RowIndex >= oDataSetMain.Tables(DB_TableTransactionCategory).Rows.Count Then
                Exit Sub
            End If

            Dim DR As DataRow = oDataSetMain.Tables(DB_TableTransactionCategory).Rows(e.RowIndex)

            Dim iCol As Integer = e.ColumnIndex
            ' The two id columns carry the row key and the sub-category id. CellValuePushed,
            ' F_TCV_CategoryRepartDel and F_TCV_CategoryDeleteAfterActions read them back from the
            ' grid.
            If iCol = DGV_CategoryRepart_id_tcv.Index Then
                e.Value = DR.Item(DB_TC_id).ToString
            ElseIf iCol = DGV_CategoryRepart_id_cts.Index Then
                e.Value = DR.Item(DB_TC_id_cs).ToString
            ElseIf iCol = DGV_CategoryRepart_f_d.Index Then
                ' The label is built as "Category > SubCategory" from the category viewer plugin's
                ' tree. Both lookups use the row's category id, and the second also uses its
                ' sub-category id.
                Dim tv As TreeView = CType(Get_Plugin(GFP_CategoryViewer, True).ReturnControlOfItems, TreeView)
                e.Value = Get_CatNodeFromID(tv, False, CInt(DR.Item(DB_TC_id_c)), 0).Text + SpaceEx(1) + ">" + SpaceEx(1) + Get_CatNodeFromID(tv, True, CInt(DR.Item(DB_TC_id_c)), CInt(DR.Item(DB_TC_id_cs))).Text
            ElseIf iCol = DGV_CategoryRepart_f_n.Index Then
                ' A null note is shown as an empty string, so the grid never holds DBNull.
                If Not DR.Item(DB_TC_Note) Is DBNull.Value Then
                    e.Value = DR.Item(DB_TC_Note).ToString
                Else
                    e.Value = String.Empty
                End If
            ElseIf iCol = DGV_CategoryRepart_f_v.Index Then
                Dim oAmount As Decimal = CDec(DR.Item(DB_TC_Amount))
                ' The amount is formatted per account precision. That formatted text is what
                ' CellFormatting and CellValuePushed later convert back to Decimal.
                e.Value = FormatNumber_Transaction(oAmount, SettingCurrentAccount.iNbDecimalMax, SettingCurrentAccount.iNbDecimalDisplay, True, False)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Handles a committed edit in the note or amount column. The other column's current grid value
    ''' is read too, so each commit writes both fields to the row. The row is then updated, the
    ''' pending list keeps one record for that row id, and the delta is recomputed.
    ''' </summary>
    Private Sub DGV_CategoryRepart_CellValuePushed(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)

        Try

            If e.RowIndex < 0 Then
                Exit Sub
            End If

            Dim bUpdate As Boolean = False
            Dim oValueNote As String = String.Empty
            Dim oValueAmount As Decimal

            If e.ColumnIndex = DGV_CategoryRepart_f_n.Index Then

                If Not e.Value Is Nothing Then
                    oValueNote = e.Value.ToString.Trim
                Else
                    oValueNote = String.Empty
                End If
                ' The amount is taken from the grid cell, which holds the formatted text from
                ' CellValueNeeded, and is rounded to iNbDecimalMax decimals.
                oValueAmount = Math.Round(CType(DGV_CategoryRepart.Rows(e.RowIndex).Cells(DGV_CategoryRepart_f_v.Index).Value, Decimal), SettingCurrentAccount.iNbDecimalMax)
                bUpdate = True
            End If

            ' bUpdate keeps the note branch and the amount branch exclusive within one call.
            If Not bUpdate AndAlso e.ColumnIndex = DGV_CategoryRepart_f_v.Index Then
                If Not e.Value Is Nothing AndAlso IsNumericEx(e.Value.ToString()) Then
                    ' Sign rules: in credit mode (Tag True) the number is kept as typed. In debit
                    ' mode a leading "+" keeps it positive, and anything else is forced negative.
                    ' Examples: in debit mode "25" becomes -25 and "+25" stays 25; in credit mode
                    ' "-5" stays -5.
                    If CType(Btn_CategoryRepartSwap.Tag, Boolean) Then
                        oValueAmount = Math.Round(CType(e.Value, Decimal), SettingCurrentAccount.iNbDecimalMax)
                    ElseIf e.Value.ToString.StartsWith("+") Then
                        oValueAmount = Math.Round(CType(e.Value, Decimal), SettingCurrentAccount.iNbDecimalMax)
                    Else
                        oValueAmount = Decimal.Negate(Math.Abs(Math.Round(CType(e.Value, Decimal), SettingCurrentAccount.iNbDecimalMax)))
                    End If
                Else
                    ' Empty or non-numeric input counts as an amount of 0 rather than being
                    ' rejected.
                    oValueAmount = 0
                End If
                oValueNote = DGV_CategoryRepart.Rows(e.RowIndex).Cells(DGV_CategoryRepart_f_n.Index).Value.ToString.Trim
                bUpdate = True
            End If

            If bUpdate Then

                Dim idx As Integer
                ' The row key comes from the hidden id column. Rows.Find searches the table's
                ' primary key, so the edit reaches the right row even if grid and table order
                ' differ.
                Dim iId As Integer = CType(DGV_CategoryRepart.Rows(e.RowIndex).Cells(DGV_CategoryRepart_id_tcv.Index).Value, Integer)

                Dim DRR As DataRow = oDataSetMain.Tables(DB_TableTransactionCategory).Rows.Find(iId)
                If Not DRR Is Nothing Then

                    DRR.BeginEdit()
                    DRR.Item(DB_TC_Note) = oValueNote
                    DRR.Item(DB_TC_Amount) = oValueAmount
                    DRR.EndEdit()
                    ' AcceptChanges commits the edit so the row stays Unchanged like the others.
                    ' Snapshots and the Delete handling then see every row in the same state.
                    DRR.AcceptChanges()

                    ' Earlier records for this id are removed before one fresh record is added, so
                    ' the list holds a single up-to-date entry per row. The For bound is computed
                    ' once, so the idx guard skips positions that no longer exist after removals,
                    ' and stepping idx back rechecks the item that moved into the freed slot.
                    For idx = 0 To aSQLCategoryRepartOrigin.Count - 1
                        If idx < aSQLCategoryRepartOrigin.Count Then
                            Dim SQLRepart As CategoryRepart = CType(aSQLCategoryRepartOrigin(idx), CategoryRepart)
                            If SQLRepart.iIdRepart = iId Then
                                aSQLCategoryRepartOrigin.RemoveAt(idx)
                                idx = idx - 1
                            End If
                        End If
                    Next

                    Dim SQLRepart2 As New CategoryRepart
                    SQLRepart2.iIdRepart = iId
                    SQLRepart2.iIdTC = iIdTC
                    SQLRepart2.iIdSubCat = CType(DGV_CategoryRepart.Rows(e.RowIndex).Cells(DGV_CategoryRepart_id_cts.Index).Value, Integer)
                    SQLRepart2.dcAmount = oValueAmount
                    SQLRepart2.stNote = oValueNote

                    ' A negative id means the row has never been stored, so it stays an insert
                    ' even after edits. Ids of 0 and above become updates.
                    If iId < 0 Then
                        SQLRepart2.UpdateKind = UpdateType.AddNew
                    Else
                        SQLRepart2.UpdateKind = UpdateType.Modify
                    End If

                    aSQLCategoryRepartOrigin.Add(SQLRepart2)

                    ' Recomputing the delta also switches OK on or off for the new total.
                    TSTB_CategoryRepartDelta.Text = FormatNumber_Transaction(F_TCV_GetDelta(), SettingCurrentAccount.iNbDecimalMax, SettingCurrentAccount.iNbDecimalDisplay, True, False)
                End If

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the parent category name as the tooltip of the category column. Other columns, header
    ''' rows and calls made while the grid is rebuilding get none.
    ''' </summary>
    Private Sub DGV_CategoryRepart_CellToolTipTextNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellToolTipTextNeededEventArgs)

        Try

            If bGlobalInProgress OrElse e.RowIndex < 0 OrElse e.ColumnIndex <> DGV_CategoryRepart_f_d.Index Then
                Exit Sub
            End If

            If oDataSetMain.Tables(DB_TableTransactionCategory) Is Nothing OrElse e.RowIndex >= oDataSetMain.Tables(DB_TableTransactionCategory).Rows.Count Then
                Exit Sub
            End If

            Dim DR As DataRow = oDataSetMain.Tables(DB_TableTransactionCategory).Rows(e.RowIndex)
            Dim tv As TreeView = CType(Get_Plugin(GFP_CategoryViewer, True).ReturnControlOfItems, TreeView)
            e.ToolTipText = Get_CatNodeFromID(tv, False, CType(DR.Item(DB_TC_id_c), Integer), 0).Text

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Colours the category column by the row's Kind (True for credit) and the amount column by the
    ''' sign of its value. It does nothing while bGlobalInProgress is set.
    ''' </summary>
    Private Sub DGV_CategoryRepart_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)

        Try

            If bGlobalInProgress Then
                Exit Sub
            End If

            If e.ColumnIndex = DGV_CategoryRepart_f_d.Index AndAlso Not oDataSetMain.Tables(DB_TableTransactionCategory) Is Nothing AndAlso e.RowIndex < oDataSetMain.Tables(DB_TableTransactionCategory).Rows.Count Then
                Dim drr As DataRow = oDataSetMain.Tables(DB_TableTransactionCategory).Rows(e.RowIndex)
                If CType(drr.Item(DB_TC_Kind), Boolean) Then
                    e.CellStyle.ForeColor = ColorTextCredit
                Else
                    e.CellStyle.ForeColor = ColorTextDebit
                End If
            End If

            If e.ColumnIndex = DGV_CategoryRepart_f_v.Index Then
                ' e.Value is the formatted amount text, converted back to Decimal for the sign
                ' test. For example, -3 gets the debit colour and 0 gets the zero colour.
                Dim oAmount As Decimal = CType(e.Value, Decimal)
                If oAmount < 0 Then
                    e.CellStyle.ForeColor = ColorTextDebit
                ElseIf oAmount > 0 Then
                    e.CellStyle.ForeColor = ColorTextCredit
                ElseIf oAmount = 0 Then
                    e.CellStyle.ForeColor = ColorTextZero
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' When a row becomes current, the tree follows it. If the row's Kind differs from the tree's
    ''' mode, the swap handler reloads the other tree. The row's sub-category node is then selected,
    ''' its parent expanded and the node scrolled into view.
    ''' </summary>
    Private Sub DGV_CategoryRepart_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

        Try

            If e.RowIndex < 0 OrElse bGlobalInProgress Then
                Exit Sub
            End If

            Dim DR As DataRow = oDataSetMain.Tables(DB_TableTransactionCategory).Rows(e.RowIndex)

            If CType(DR.Item(DB_TC_Kind), Boolean) <> CType(Btn_CategoryRepartSwap.Tag, Boolean) Then
                Me.Btn_CategoryRepartSwap_Click(Nothing, Nothing)
            End If

            ' Nodes are looked up by key under the single root node, category id first and then
            ' sub-category id, both as strings. A missing category leaves the tree selection
            ' unchanged.
            If Not TV_Category.Nodes(0).Nodes(DR(DB_TC_id_c).ToString()) Is Nothing Then
                TV_Category.SelectedNode = TV_Category.Nodes(0).Nodes(DR(DB_TC_id_c).ToString()).Nodes(DR(DB_TC_id_cs).ToString())
                TV_Category.SelectedNode.Parent.Expand()
                TV_Category.SelectedNode.EnsureVisible()
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' The grid reuses its editing control across edits. Removing the handler before adding it
    ''' keeps exactly one KeyPress subscription, so a key is never handled twice.
    ''' </summary>
    Private Sub DGV_CategoryRepart_EditingControlShowing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs)

        'empeche les duplications.
        RemoveHandler e.Control.KeyPress, AddressOf DGV_CategoryRepart_KeyPress
        AddHandler e.Control.KeyPress, AddressOf DGV_CategoryRepart_KeyPress

    End Sub

    ''' <summary>
    ''' Filters keys typed into a grid editor. The "|" character is swallowed in every column. A "c"
    ''' typed in the amount column opens the calculator and puts its result into the cell. In the
    ''' amount column the key is then passed on to TB_Num_KeyEnterToTab together with the text being
    ''' edited.
    ''' </summary>
    Private Sub DGV_CategoryRepart_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Try

            If e.KeyChar = "|"c Then
                e.Handled = True
            ElseIf e.KeyChar = "c"c AndAlso DGV_CategoryRepart.CurrentCell.ColumnIndex = DGV_CategoryRepart_f_v.Index Then
                Dim oF_CalcEx As New F_CalcEx
                oF_CalcEx.oHandleParent = Me.Handle
                ' The calculator is placed just above the current amount cell, with its right edge
                ' on the column's right edge. The screen origin comes from converting an empty
                ' rectangle at the grid's corner.
                Dim cellOm As Rectangle = DGV_CategoryRepart.GetCellDisplayRectangle(DGV_CategoryRepart_f_v.Index, DGV_CategoryRepart.CurrentCell.RowIndex, True)
                Dim scr As Rectangle = DGV_CategoryRepart.RectangleToScreen(New Rectangle(0, 0, 0, 0))
                ' Example: grid origin on screen (100, 200), cell at left 300 and top 40, column
                ' width 120 and a calculator of 250 by 180 give x = 100 + 300 + 120 - 250 = 270
                ' and y = 200 + 40 - 180 = 60.
                oF_CalcEx.Location = New Point(scr.Left + cellOm.Left + DGV_CategoryRepart_f_v.Width - oF_CalcEx.Width, scr.Top + cellOm.Top - oF_CalcEx.Height)

                Dim resultat As Decimal = 0
                ' The calculator starts from 0, and its result is written back through the same
                ' variable.
                oF_CalcEx.Open(resultat, Nothing, resultat)
                ' The result goes into the cell as text, and RefreshEdit makes the open editor
                ' show it.
                DGV_CategoryRepart.CurrentCell.Value = resultat.ToString
                DGV_CategoryRepart.RefreshEdit()
            End If

            If DGV_CategoryRepart.CurrentCell.ColumnIndex = DGV_CategoryRepart_f_v.Index Then
                TB_Num_KeyEnterToTab(e, DGV_CategoryRepart.CurrentCell.GetEditedFormattedValue(DGV_CategoryRepart.CurrentCell.RowIndex, DataGridViewDataErrorContexts.CurrentCellChange).ToString)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Lets a right-click select the row under the mouse before any menu acts on the selection.
    ''' </summary>
    Private Sub DGV_CategoryRepart_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        DGV_SelectMouseRight(DGV_CategoryRepart, e)

    End Sub

    ''' <summary>
    ''' The grid's own row removal is cancelled so deletion goes through F_TCV_CategoryRepartDel.
    ''' That method asks for confirmation and keeps the table, the pending list and the delta in
    ''' step.
    ''' </summary>
    Private Sub DGV_CategoryRepart_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs)
        e.Cancel = True
        F_TCV_CategoryRepartDel()
    End Sub

    ''' <summary>
    ''' Adds a split row for the sub-category selected in the tree. Selecting a category node does
    ''' nothing, and having no selection shows a message. The new row goes to the top with the next
    ''' free negative id, and the caret moves to its amount cell.
    ''' </summary>
    Private Sub F_TCV_CategoryRepartAdd()

        Try

            If Not TV_Category.SelectedNode Is Nothing Then

                Dim oCategoryReference As Category = CType(TV_Category.SelectedNode.Tag, Category)
                If oCategoryReference.iSubCategory > 0 Then

                    ' The new id is one below the lowest id in the table, or -1 when none is below
                    ' 0. Ids 15 and 22 give -1; ids -1 and 7 give -2. New rows therefore never
                    ' collide with stored rows, which have positive ids.
                    Dim liIdRepart As Integer = 0
                    Dim r As DataRow
                    For Each r In oDataSetMain.Tables(DB_TableTransactionCategory).Rows
                        If CInt(r.Item(DB_TC_id)) < liIdRepart Then
                            liIdRepart = CInt(r.Item(DB_TC_id))
                        End If
                    Next
                    If liIdRepart > 0 Then
                        liIdRepart = -1
                    Else
                        liIdRepart = liIdRepart - 1
                    End If

                    Dim drr As DataRow = oDataSetMain.Tables(DB_TableTransactionCategory).NewRow
                    drr(DB_TC_id) = liIdRepart
                    drr(DB_TC_id_c) = oCategoryReference.iCategory
                    drr(DB_TC_id_cs) = oCategoryReference.iSubCategory
                    drr(DB_TC_Kind) = oCategoryReference.Kind

                    ' The first row of an empty split receives the whole target. Later rows start
                    ' at 0, so they leave the sum, and so the delta, unchanged until the user
                    ' types an amount.
                    If oDataSetMain.Tables(DB_TableTransactionCategory).Rows.Count = 0 Then
                        drr.Item(DB_TC_Amount) = oAmountSelected
                    Else
                        drr.Item(DB_TC_Amount) = 0
                    End If

                    oDataSetMain.Tables(DB_TableTransactionCategory).Rows.InsertAt(drr, 0)
                    oDataSetMain.Tables(DB_TableTransactionCategory).AcceptChanges()

                    ' The queued AddNew record copies the row's starting amount. Editing the row
                    ' later replaces this record in CellValuePushed.
                    Dim SQLRepart As New CategoryRepart
                    SQLRepart.iIdRepart = liIdRepart
                    SQLRepart.iIdTC = iIdTC
                    SQLRepart.iIdSubCat = oCategoryReference.iSubCategory
                    SQLRepart.dcAmount = CDec(drr.Item(DB_TC_Amount))
                    SQLRepart.stNote = String.Empty
                    SQLRepart.UpdateKind = UpdateType.AddNew
                    aSQLCategoryRepartOrigin.Add(SQLRepart)

                    DGV_CategoryRepart.RowCount = 0
                    DGV_CategoryRepart.RowCount = oDataSetMain.Tables(DB_TableTransactionCategory).Rows.Count

                    ' Switching MultiSelect clears the grid's current selection before the new
                    ' row's amount cell is made current. With EditOnEnter the user can type the
                    ' amount at once.
                    DGV_CategoryRepart.MultiSelect = True
                    DGV_CategoryRepart.MultiSelect = False
                    DGV_CategoryRepart.Focus()

                    DGV_CategoryRepart.Rows(0).Cells(DGV_CategoryRepart_f_v.Index).Selected = True
                    DGV_CategoryRepart.CurrentCell = DGV_CategoryRepart.Rows(0).Cells(DGV_CategoryRepart_f_v.Index)
                End If

            Else
                oMsg.ShowDialog(oRM.GetString(StringMessageBoxCategory), oRM.GetString(StringLength), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the selected split row after a Yes/No prompt that names its sub-category in upper
    ''' case, with No as the default. Rows with an id of 0 or below were never stored, so only their
    ''' pending records are dropped. Stored rows get a Delete record instead.
    ''' </summary>
    Private Sub F_TCV_CategoryRepartDel()

        Try

            Dim DR As DataRow
            Dim iRowSelected As Integer = 0
            DR = DGV_Get_DataRowSelected(DGV_CategoryRepart, DB_TableTransactionCategory, iRowSelected)

            If Not DR Is Nothing Then
                If oMsg.ShowDialog(String.Format(oRM.GetString(StringMessageBoxCategoryMove), Get_CatNodeFromID(TV_Category, True, CType(DR.Item(DB_TC_id_c), Integer), CType(DR.Item(DB_TC_id_cs), Integer)).Text.ToUpper), oRM.GetString(StringLength), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    Dim liIdRepart As Integer = CType(DR.Item(DB_TC_id), Integer)
                    If liIdRepart <= 0 Then
                        Dim idx As Integer
                        ' Same removal pattern as in CellValuePushed: the bound is fixed at the
                        ' start, so the guard and the step back handle the shrinking list.
                        For idx = 0 To aSQLCategoryRepartOrigin.Count - 1
                            If idx < aSQLCategoryRepartOrigin.Count Then
                                Dim SQLRepart As CategoryRepart = CType(aSQLCategoryRepartOrigin(idx), CategoryRepart)
                                If SQLRepart.iIdRepart = liIdRepart Then
                                    aSQLCategoryRepartOrigin.RemoveAt(idx)
                                    idx = idx - 1
                                End If
                            End If
                        Next
                    Else
                        ' Only the id matters for a Delete record. The other fields are left at
                        ' zero or empty.
                        Dim SQLRepart As New CategoryRepart
                        SQLRepart.iIdRepart = liIdRepart
                        SQLRepart.iIdTC = 0
                        SQLRepart.iIdSubCat = 0
                        SQLRepart.dcAmount = 0
                        SQLRepart.stNote = String.Empty
                        SQLRepart.UpdateKind = UpdateType.Delete
                        aSQLCategoryRepartOrigin.Add(SQLRepart)
                    End If

                    ' The row is found again by primary key. Delete followed by AcceptChanges
                    ' removes it from the table entirely, so CellValueNeeded indexes stay
                    ' contiguous.
                    Dim drr As DataRow = oDataSetMain.Tables(DB_TableTransactionCategory).Rows.Find(CType(DR(DB_TC_id), Integer))

                    drr.Delete()

                    drr.AcceptChanges()

                    ' The grid is rebuilt with its handlers muted, as in Open, then the delta is
                    ' recomputed for the smaller sum.
                    bGlobalInProgress = True
                    DGV_CategoryRepart.RowCount = 0
                    DGV_CategoryRepart.RowCount = oDataSetMain.Tables(DB_TableTransactionCategory).Rows.Count
                    If Not DGV_CategoryRepart.FirstDisplayedCell Is Nothing Then
                        DGV_CategoryRepart.FirstDisplayedCell.Selected = False
                    End If
                    bGlobalInProgress = False

                    TSTB_CategoryRepartDelta.Text = FormatNumber_Transaction(F_TCV_GetDelta(), SettingCurrentAccount.iNbDecimalMax, SettingCurrentAccount.iNbDecimalDisplay, True, False)
                End If
            End If

        Catch ex As Exception
            ' Resets the flag so a failure during the rebuild does not leave the grid handlers
            ' muted.
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub Btn_CategoryRepartAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        F_TCV_CategoryRepartAdd()
    End Sub

    Private Sub Btn_CategoryRepartDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        F_TCV_CategoryRepartDel()
    End Sub

    ''' <summary>
    ''' Flips the tree between the credit and debit category lists. The new mode is stored in the
    ''' Tag before the reload, because RowEnter and CellValuePushed read it from there.
    ''' </summary>
    Private Sub Btn_CategoryRepartSwap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            Dim bNewConfig As Boolean = Get_BooleanReverse(CType(Btn_CategoryRepartSwap.Tag, Boolean))
            Btn_CategoryRepartSwap.Tag = bNewConfig
            TVCategoryLoad(TV_Category, bNewConfig)
            Treeview_Expand1Level(TV_Category, 1)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the sum of every split amount minus the signed target, and enables OK exactly when
    ''' the result is zero. For example, a target of -100 with rows -60 and -30 sums to -90 and
    ''' gives a delta of 10, so OK is disabled; adding -10 brings it to 0 and OK is enabled. On
    ''' error it returns 0 without changing OK.
    ''' </summary>
    Private Function F_TCV_GetDelta() As Decimal

        Try

            Dim iDelta, oBalance As Decimal
            Dim DR As DataRow

            For Each DR In oDataSetMain.Tables(DB_TableTransactionCategory).Rows
                oBalance = oBalance + CDec(DR.Item(DB_TC_Amount))
            Next
            iDelta = oBalance - oAmountSelected
            If iDelta <> 0 Then
                OK.Enabled = False
            Else
                OK.Enabled = True
            End If

            F_TCV_GetDelta = iDelta

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)
            F_TCV_GetDelta = 0
        End Try

    End Function

    ''' <summary>
    ''' Clicking the delta box clears the grid selection and selects the tree's root node.
    ''' </summary>
    Private Sub TSTB_CategoryRepartDelta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            DGV_CategoryRepart.MultiSelect = True
            DGV_CategoryRepart.MultiSelect = False
            TV_Category.SelectedNode = TV_Category.Nodes(0)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Enter in the tree is turned into a Tab by the shared helper.
    ''' </summary>
    Private Sub TV_Category_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Selection logic for the tree lives in the shared TVCategoryAfterSelect routine.
    ''' </summary>
    Private Sub TV_Category_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        TVCategoryAfterSelect(e)
    End Sub

    ''' <summary>
    ''' A double-click adds the selected sub-category as a new split row, just like the add button.
    ''' </summary>
    Private Sub TV_Category_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        F_TCV_CategoryRepartAdd()
    End Sub

    ''' <summary>
    ''' A right-click selects the clicked node first, so context menu items act on that node rather
    ''' than the previous selection.
    ''' </summary>
    Private Sub TV_Category_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)

        Try
            If e.Button = MouseButtons.Right Then
                TV_Category.SelectedNode = e.Node
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#Region "Toolbar"

    ''' <summary>
    ''' Hovering over the toolbar focuses the tree and selects its root if nothing is selected, so
    ''' toolbar actions always have a node to work on.
    ''' </summary>
    Private Sub Tool_Category_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            TV_Category.Focus()
            If TV_Category.SelectedNode Is Nothing AndAlso TV_Category.Nodes.Count > 0 Then
                TV_Category.SelectedNode = TV_Category.Nodes(0)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Both helpers act on level 1 only, the same depth used when the tree is loaded.
    ''' </summary>
    Private Sub TVCategoryExpand()
        Treeview_Expand1Level(TV_Category, 1)
    End Sub

    Private Sub TVCategoryCollapse()
        Treeview_Collapse1Level(TV_Category, 1)
    End Sub

    Private Sub Btn_CategoryAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TVCategoryAdd(TV_Category)
    End Sub

    Private Sub Btn_CategorySubAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TVCategorySubAdd(TV_Category)
    End Sub

    ''' <summary>
    ''' After a rename, the grid is invalidated so the category column rebuilds its labels through
    ''' CellValueNeeded.
    ''' </summary>
    Private Sub Btn_CategoryModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            TVCategoryModify(TV_Category)
            DGV_CategoryRepart.Invalidate()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub Btn_CategoryUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TVCategoryUp(TV_Category)
    End Sub

    Private Sub Btn_CategoryDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TVCategoryDown(TV_Category)
    End Sub

    Private Sub Btn_CategoryCollapse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TVCategoryCollapse()
    End Sub

    Private Sub Btn_CategoryExpand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TVCategoryExpand()
    End Sub

#End Region

#Region "Contextmenu"

    ''' <summary>
    ''' Same as the toolbar modify button: rename, then repaint the grid labels.
    ''' </summary>
    Private Sub TSMI_CategoryModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            TVCategoryModify(TV_Category)
            DGV_CategoryRepart.Invalidate()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub TSMI_CategoryCollapse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TVCategoryCollapse()
    End Sub

    Private Sub TSMI_CategoryExpand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TVCategoryExpand()
    End Sub

    Private Sub TSMI_CategoryFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TVCategoryFirst(TV_Category)
    End Sub

    Private Sub TSMI_CategoryUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TVCategoryUp(TV_Category)
    End Sub

    Private Sub TSMI_CategoryDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TVCategoryDown(TV_Category)
    End Sub

    Private Sub TSMI_CategoryLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TVCategoryLast(TV_Category)
    End Sub

    ''' <summary>
    ''' Runs the plugin's sorting form, then reloads the tree in the current credit/debit mode and
    ''' expands it one level, so the new order shows.
    ''' </summary>
    Private Sub TSMI_CategorySortAsc_Click(ByVal sender As Object, ByVal e As EventArgs)
        Get_Plugin(GFP_CategoryViewer, False).OpenForm3(Nothing, Nothing, Nothing)
        TVCategoryLoad(TV_Category, CType(Btn_CategoryRepartSwap.Tag, Boolean))
        Treeview_Expand1Level(TV_Category, 1)
    End Sub

    Private Sub TSMI_CategoryAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TVCategoryAdd(TV_Category)
    End Sub

    Private Sub TSMI_CategorySubAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TVCategorySubAdd(TV_Category)
    End Sub

    ''' <summary>
    ''' Deleting or merging a category can remove sub-categories that split rows still refer to. The
    ''' after-action pass drops those rows.
    ''' </summary>
    Private Sub TSMI_CategoryDelete_Click(ByVal sender As Object, ByVal e As EventArgs)
        TVCategoryDelete(TV_Category, bGlobalInProgress)
        F_TCV_CategoryDeleteAfterActions()
    End Sub

    Private Sub TSMI_CategoryMerge_Click(ByVal sender As Object, ByVal e As EventArgs)
        TVCategoryMerge(TV_Category, bGlobalInProgress)
        F_TCV_CategoryDeleteAfterActions()
    End Sub

    ''' <summary>
    ''' For each grid row, checks whether its sub-category still exists in the tree (a result with
    ''' iSubCategory 0 means it does not). If it is gone, the method removes every table row and
    ''' every pending record that uses that sub-category id. It then rebuilds the grid and
    ''' recomputes the delta.
    ''' </summary>
    Private Sub F_TCV_CategoryDeleteAfterActions()

        Try

            Dim iIdSubCategory As Integer
            Dim SQLRepart As CategoryRepart
            Dim drr As DataRow
            For Each DataGridViewRowSelected As DataGridViewRow In DGV_CategoryRepart.Rows

                iIdSubCategory = CType(DataGridViewRowSelected.Cells(DGV_CategoryRepart_id_cts.Index).Value, Integer)
                Dim oCategoryReference As Category = Get_SubCategoryData(TV_Category, iIdSubCategory)
                If oCategoryReference.iSubCategory = 0 Then

                    ' All rows are Unchanged at this point, so Delete only marks them and the For
                    ' Each over Rows keeps working. The AcceptChanges after the loop removes them
                    ' for good.
                    For Each drr In oDataSetMain.Tables(DB_TableTransactionCategory).Rows
                        If CInt(drr(DB_TC_id_cs)) = iIdSubCategory Then
                            drr.Delete()
                        End If
                    Next

                    oDataSetMain.Tables(DB_TableTransactionCategory).AcceptChanges()

                    Dim idx As Integer
                    ' Pending records are matched on sub-category id rather than row id, so every
                    ' record for the missing sub-category goes, whatever its UpdateKind.
                    For idx = 0 To aSQLCategoryRepartOrigin.Count - 1
                        If idx < aSQLCategoryRepartOrigin.Count Then
                            SQLRepart = CType(aSQLCategoryRepartOrigin(idx), CategoryRepart)
                            If SQLRepart.iIdSubCat = iIdSubCategory Then
                                aSQLCategoryRepartOrigin.RemoveAt(idx)
                                idx = idx - 1
                            End If
                        End If
                    Next

                    ' The rebuild runs with the handlers muted and the first cell deselected, as
                    ' in Open and F_TCV_CategoryRepartDel, followed by a fresh delta.
                    bGlobalInProgress = True
                    DGV_CategoryRepart.RowCount = 0
                    DGV_CategoryRepart.RowCount = oDataSetMain.Tables(DB_TableTransactionCategory).Rows.Count
                    If Not DGV_CategoryRepart.FirstDisplayedCell Is Nothing Then
                        DGV_CategoryRepart.FirstDisplayedCell.Selected = False
                    End If
                    bGlobalInProgress = False

                    TSTB_CategoryRepartDelta.Text = FormatNumber_Transaction(F_TCV_GetDelta(), SettingCurrentAccount.iNbDecimalMax, SettingCurrentAccount.iNbDecimalDisplay, True, False)

                End If
            Next

        Catch ex As Exception
            ' Resets the flag so an error during a rebuild does not leave the grid handlers muted.
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineApplicationName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#End Region

End Class
