' Shows the loans in a tree view and lets the user check one of them as the active loan, add,
' modify or delete loans, and change their order. LoadSelectLoan reads the T_LoanMode rows joined
' with T_Loan, decrypts each name and builds one node per loan, keyed by its id, with a Loan value
' in the node's Tag. Checking a node runs Run_After_Check, which writes the fSelect flag,
' refreshes the plugin tables and updates the L_Check label. The order actions first update iSort
' in T_Loan and then move the node. The shared flag bGlobalInProgress mutes AfterCheck during
' checks made by code, and LoanSetting.eInCheck keeps single-click and double-click checking
' apart.
Imports System.IO

Imports GesFineBdd.BddMod
Imports GesFineBdd.GesFineColor
Imports GesFineClass
Imports GesFineIcon.GesFineIcon

''' <summary>
''' The tree view is the only in-memory list of loans here: every action reads the selected or
''' checked node's Tag, and node keys are the loan id as a string, so lookups such as
''' TV_Loan.Nodes(id.ToString) depend on that convention being kept when nodes are added.
''' </summary>
Public Class LoanSelectForm

    ''' <summary>
    ''' Translate_F_LnM is a Function returning Boolean, but Visual Basic's relaxed delegate
    ''' conversion lets it bind to this Sub delegate; the success flag is then discarded by anyone
    ''' calling through the delegate.
    ''' </summary>
    Public Delegate Sub Translate_F_LnMDelegateHandler(ByVal oF_LnM As LoanSelectForm)
    Public Translate_F_LnMDelegate As Translate_F_LnMDelegateHandler = AddressOf Translate_F_LnM

    Public Delegate Sub Presentation_F_LnMDelegateHandler(ByVal oF_LnM As LoanSelectForm)
    Public Presentation_F_LnMDelegate As Presentation_F_LnMDelegateHandler = AddressOf Presentation_F_LnM

    ''' <summary>
    ''' LoadSelectLoan takes no arguments and works on this instance's own controls, so the delegate
    ''' is bound to the instance that created it.
    ''' </summary>
    Public Delegate Sub LoadSelectLoanDelegateHandler()
    Public LoadSelectLoanDelegate As LoadSelectLoanDelegateHandler = AddressOf LoadSelectLoan

#Region "Handler"

    ''' <summary>
    ''' Handler des contrôles du formulaire
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Handler_F_LnM()

        ' Errors while wiring are shown to the user with the stack trace instead of being
        ' rethrown, so a failure leaves the form partly wired but still usable.
        Try
            ' Handlers are only attached while the control is not yet created, so this must run
            ' before the form is shown; a later call attaches nothing, which also prevents
            ' duplicate subscriptions that would fire each handler twice.
            If Me.Created = False Then

                AddHandler L_Ln.Click, AddressOf L_Ln_Click
                AddHandler L_Check.Click, AddressOf L_Check_Click

                ' The title label, the checked-loan label and the left panel of the split all
                ' route to Expand_PluginSelect with the same arguments, so a click anywhere in
                ' that header area behaves the same.
                AddHandler Split_SelectLoan.Panel1.Click, AddressOf Split_SelectLoan_Panel1_Click
                ' AfterCheck carries the persistence logic, while AfterSelect only fixes the icon;
                ' selecting a node never changes which loan is active.
                AddHandler TV_Loan.AfterCheck, AddressOf TV_Loan_AfterCheck
                AddHandler TV_Loan.AfterSelect, AddressOf TV_Loan_AfterSelect
                AddHandler TV_Loan.NodeMouseDoubleClick, AddressOf TV_Loan_NodeMouseDoubleClick
                AddHandler TV_Loan.NodeMouseClick, AddressOf TV_Loan_NodeMouseClick

                AddHandler Btn_Ln_Add.Click, AddressOf Btn_Ln_AddClick
                AddHandler Btn_Ln_Modify.Click, AddressOf Btn_Ln_ModifyClick
                AddHandler Btn_Ln_Up.Click, AddressOf Btn_Ln_UpClick
                AddHandler Btn_Ln_Down.Click, AddressOf Btn_Ln_DownClick

                AddHandler Tool_Ln.MouseHover, AddressOf Tool_Ln_MouseHover

                ' The First and Last menu items go to the UpMax and MaxDown handlers, which move
                ' the loan to the ends of the list rather than by one step.
                AddHandler TSMI_Ln_First.Click, AddressOf TSMI_Ln_UpMaxClick
                AddHandler TSMI_Ln_Up.Click, AddressOf TSMI_Ln_UpClick
                AddHandler TSMI_Ln_Down.Click, AddressOf TSMI_Ln_DownClick
                AddHandler TSMI_Ln_Last.Click, AddressOf TSMI_Ln_MaxDownClick
                AddHandler TSMI_Ln_Add.Click, AddressOf TSMI_Ln_AddClick
                AddHandler TSMI_Ln_Delete.Click, AddressOf TSMI_Ln_DeleteClick
                AddHandler TSMI_Ln_Modify.Click, AddressOf TSMI_Ln_ModifyClick
                AddHandler ContextMenu_Ln.Closed, AddressOf ContextMenu_Ln_Closed

            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, ModuleName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Translate"
    ''' <summary>
    ''' Traduit le formulaire
    ''' </summary>
    ''' <param name="oF_LnM"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Translate_F_LnM(ByVal oF_LnM As LoanSelectForm) As Boolean

        ' Any failure yields False without a dialog, so the caller decides whether a missing
        ' translation matters.
        Try
            ' Initialise les chaînes
            oF_LnM.L_Ln.Text = oRM.GetString("RM_SelectLoan_Loan")
            ' The same resource keys feed both the button and the matching context menu item,
            ' keeping their captions identical in every language.
            oF_LnM.Btn_Ln_Add.Text = oRM.GetString("RM_SelectLoan_Add")
            oF_LnM.Btn_Ln_Modify.Text = oRM.GetString("RM_SelectLoan_Modify")
            oF_LnM.Btn_Ln_Up.Text = oRM.GetString("RM_SelectLoan_Up")
            oF_LnM.Btn_Ln_Down.Text = oRM.GetString("RM_SelectLoan_Down")

            oF_LnM.TSMI_Ln_Modify.Text = oRM.GetString("RM_SelectLoan_Modify")
            oF_LnM.TSMI_Ln_Add.Text = oRM.GetString("RM_SelectLoan_Add")
            oF_LnM.TSMI_Ln_Delete.Text = oRM.GetString("RM_SelectLoan_Delete")
            oF_LnM.TSMI_Ln_First.Text = oRM.GetString("RM_SelectLoan_First")
            oF_LnM.TSMI_Ln_Up.Text = oRM.GetString("RM_SelectLoan_Up")
            oF_LnM.TSMI_Ln_Down.Text = oRM.GetString("RM_SelectLoan_Down")
            oF_LnM.TSMI_Ln_Last.Text = oRM.GetString("RM_SelectLoan_Last")

            Dim oLoan As Loan
            ' The tree only has nodes once the handle exists and LoadSelectLoan has run; before
            ' that there is nothing checked to inspect.
            If oF_LnM.IsHandleCreated Then
                oLoan = Get_TagCheckedFromTreeview(oF_LnM.TV_Loan)
                ' A result with iIdLoan 0 means no node is checked, so L_Check shows the
                ' translated "all" text; when a loan is checked the label keeps the loan's
                ' decrypted name, which needs no translation.
                If oLoan.iIdLoan = 0 Then
                    ' The width limit is the space to the right of the title label: for a panel
                    ' 300 wide with L_Ln 80 wide at X 10 the label may use 300 - 80 - 10 = 210.
                    Set_SizeControlFromText(L_Check, oRM.GetString("RM_SelectLoan_All"), True, False, _
                    Split_SelectLoan.Panel1.Width - L_Ln.Width - L_Ln.Location.X)
                End If
            End If

            Translate_F_LnM = True
        Catch ex As Exception
            Translate_F_LnM = False
        End Try
    End Function

#End Region

#Region "Affichage"
    ''' <summary>
    ''' Met en forme le formulaire
    ''' </summary>
    ''' <param name="oF_LnM"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Presentation_F_LnM(ByVal oF_LnM As LoanSelectForm) As Boolean
        ' Returns False on any error, for example when ParentForm is Nothing because the control
        ' is not hosted in a form yet, since the next call dereferences it.
        Try
            ' On application la fonte spéciale aux feuilles
            oF_LnM.Font = oFontMain

            ' On traite tous les TableLayoutPanel et les SplitContainer
            Set_ScalePanel(oF_LnM, oF_LnM.Controls, oF_LnM.ParentForm.Parent)

            ' ==============================================================
            '                   GESTION DE LA FONTE
            ' ==============================================================
            oF_LnM.L_Check.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            ' New Font objects are built from oFontMain with Bold added through
            ' Set_FontStyleAddOnly, so the checked-loan label and the tree stand out while keeping
            ' the main font's face and size.
            oF_LnM.TV_Loan.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            ' ==============================================================
            '                   GESTION DES ICONES
            ' ==============================================================
            oF_LnM.TV_Loan.ImageList = oIcon.ImageList_ln
            ' The state image list supplies the images drawn for node states such as the check
            ' box.
            oF_LnM.TV_Loan.StateImageList = oIcon.ImageList_status

            oF_LnM.Btn_Ln_Add.Image = oIcon.ImageList_generic.Images("icon_loanadd.ico")
            oF_LnM.Btn_Ln_Modify.Image = oIcon.ImageList_generic.Images("icon_loanmodify.ico")

            oF_LnM.Btn_Ln_Up.Image = oIcon.ImageList_nav.Images("icon_up.ico")
            oF_LnM.Btn_Ln_Down.Image = oIcon.ImageList_nav.Images("icon_down.ico")

            oF_LnM.TSMI_Ln_First.Image = oIcon.ImageList_nav.Images("icon_first.ico")
            oF_LnM.TSMI_Ln_Up.Image = oIcon.ImageList_nav.Images("icon_up.ico")
            oF_LnM.TSMI_Ln_Down.Image = oIcon.ImageList_nav.Images("icon_down.ico")
            oF_LnM.TSMI_Ln_Last.Image = oIcon.ImageList_nav.Images("icon_down.ico")

            oF_LnM.TSMI_Ln_Add.Image = oIcon.ImageList_generic.Images("icon_loanadd.ico")
            oF_LnM.TSMI_Ln_Delete.Image = oIcon.ImageList_generic.Images("icon_loandelete.ico")
            oF_LnM.TSMI_Ln_Modify.Image = oIcon.ImageList_generic.Images("icon_loanmodify.ico")

            ' ==============================================================
            '                       COULEURS
            ' ==============================================================
            Color_PluginSelect(oF_LnM.Split_SelectLoan, ColorBackLoan)
            oF_LnM.TV_Loan.BackColor = ColorBack

            oF_LnM.L_Ln.ForeColor = ColorTextTitle
            oF_LnM.TV_Loan.ForeColor = ColorText

            oF_LnM.L_Check.ForeColor = ColorTextTitleSelect
            Presentation_F_LnM = True
        Catch ex As Exception
            Presentation_F_LnM = False
        End Try
    End Function
#End Region

#Region "Gestion Threads"
    ''' <summary>
    ''' Chage les prêts
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadSelectLoan()

        ' On any error the catch block ends BeginUpdate/SuspendLayout and clears
        ' bGlobalInProgress, so the tree does not stay frozen and later checks are not silently
        ' ignored.
        Try

            ' Récupère le nombre max d'éléments
            Dim iCountLoan As Integer = Run_FunctionStaticFromPlugin( _
                                Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, "SelectLoan"), "M_Config.vb"), "M_Config", "GetCountLoan", Nothing)

            Dim stSQL As String = String.Empty

            ' Charge les informations pour avoir l'ordre d'affichage des prêts
            stSQL = "SELECT * FROM T_LoanMode LEFT JOIN T_Loan ON T_Loan.iIdLoan = T_LoanMode.iIdLoan WHERE T_LoanMode.iMode = " & GetXml_KeyInteger(XmlDocReference, M_Xml.ks_xmlSelectLoanNumberIntPath, String.Empty) & " AND ((T_LoanMode.ID_Module = " & _
                iCountLoan & ")) ORDER BY iSort"

            ' The rows land in the shared dataset under the name "TableID", which is removed again
            ' after the loop so the next load can reuse the name.
            LoadTableBddInTableDts("TableID", stSQL, oConnection, oDataSetMain, Nothing)

            ' ==============================================================
            '                       REMPLISSAGE DU CONTROL
            ' ==============================================================

            ' Suspend le layout
            TV_Loan.SuspendLayout()
            ' Suspend l'affichage
            TV_Loan.BeginUpdate()

            ' Enlève les éléments
            TV_Loan.Nodes.Clear()

            ' One EncryptData instance is built from two Get_StringId strings, the second
            ' depending on iCountLoan, and it decrypts every loan name in the loop.
            Dim oEncrypt As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(iCountLoan, Integer.MaxValue))

            Dim fSelected As Boolean = False

            ' Remplissage du treeview
            Dim foRow As DataRow
            For Each foRow In oDataSetMain.Tables("TableID").Rows

                ' fCanParse turns False only when decryption throws; such a loan is then left out
                ' of the tree instead of showing the error text as its name.
                Dim fCanParse As Boolean = True

                ' Chargement du prêt dans un objet prêt
                Dim oLoan As Loan
                oLoan.iIdLoan = foRow("iIdLoan")
                oLoan.iIdHolder = foRow("iIdHolder")

                oLoan.stNameCrypted = foRow("stName").ToString

                Try
                    oLoan.stNameDecrypted = oEncrypt.DecryptData(oLoan.stNameCrypted)
                Catch ex As Exception
                    fCanParse = False
                    oLoan.stNameDecrypted = oRM.GetString("RM_Error_Crypt")
                End Try

                oLoan.stNotesCrypted = foRow("stNotes").ToString
                oLoan.iNPer = foRow("iNPer")
                oLoan.dcPV = foRow("dcPV")
                oLoan.dcAnnualRate = foRow("dcAnnualRate")
                oLoan.dcInitialCharges = foRow("dcInitialCharges")
                oLoan.dcMonthCharges = foRow("dcMonthCharges")
                oLoan.iKindInstalment = foRow("iKindInstalment")
                ' A null date cannot be assigned to a Date, so the DBNull case falls back to the
                ' default Date value.
                If foRow("dFirstMonth") IsNot System.DBNull.Value Then 'if no date then System.DBNull.Value
                    oLoan.dFirstMonth = foRow("dFirstMonth")
                Else
                    Dim odate As New Date
                    oLoan.dFirstMonth = odate
                End If

                ' A null iRedemptionFrom is stored as 0.
                If foRow("iRedemptionFrom") IsNot System.DBNull.Value Then
                    oLoan.iRedemptionFrom = foRow("iRedemptionFrom")
                Else
                    oLoan.iRedemptionFrom = 0
                End If

                ' Only rows with a positive id and a readable name get a node, keyed by the id
                ' string so later code can find it with Nodes(id.ToString), with the Loan kept in
                ' Tag for every action.
                If oLoan.iIdLoan > 0 Then
                    If fCanParse Then
                        TV_Loan.Nodes.Add(oLoan.iIdLoan.ToString, oLoan.stNameDecrypted, "icon_loan.ico")
                        TV_Loan.Nodes(oLoan.iIdLoan.ToString).Tag = oLoan

                        ' fSelect marks the loan stored as active; bGlobalInProgress is raised
                        ' around setting Checked so TV_Loan_AfterCheck ignores this change and no
                        ' SQL update or refresh is triggered during loading.
                        If foRow("fSelect") Then
                            bGlobalInProgress = True
                            TV_Loan.Nodes(oLoan.iIdLoan.ToString).Checked = True

                            bGlobalInProgress = False

                            TV_Loan.Nodes(oLoan.iIdLoan.ToString).ForeColor = ColorTextSelect

                            fSelected = True

                            ' The label shows the active loan's name, limited to the free width
                            ' beside the title label.
                            Set_SizeControlFromText(L_Check, oLoan.stNameDecrypted, True, False, Split_SelectLoan.Panel1.Width - L_Ln.Width - L_Ln.Location.X)
                        End If

                    End If

                End If

            Next

            ' Enlève la table
            oDataSetMain.Tables.Remove("TableID")

            ' When no row was flagged, the label falls back to the "all" text.
            If fSelected = False Then
                Set_SizeControlFromText(L_Check, oRM.GetString("RM_SelectLoan_All"), True, False, Split_SelectLoan.Panel1.Width - L_Ln.Width - L_Ln.Location.X)
            End If

            ' When nothing is selected, the first node is selected if the list is not empty, and
            ' an empty list leaves no selection; otherwise the existing selection is scrolled into
            ' view.
            If TV_Loan.SelectedNode Is Nothing Then
                If TV_Loan.Nodes.Count > 0 Then
                    TV_Loan.SelectedNode = TV_Loan.Nodes(0)
                End If
            Else
                TV_Loan.SelectedNode.EnsureVisible()
            End If

            TV_Loan.EndUpdate()   ' Reprend l'affichage
            TV_Loan.ResumeLayout() ' Reprend la disposition

        Catch ex As Exception
            ' The flag is cleared here as well because an exception thrown between raising and
            ' lowering it would otherwise leave every later AfterCheck ignored.
            bGlobalInProgress = False
            TV_Loan.EndUpdate()
            TV_Loan.ResumeLayout()
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, ModuleName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Evenements Controles"
    ''' <summary>
    ''' Gestion du click sur option
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TV_Loan_AfterCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        ' Changes made by code while bGlobalInProgress is True are skipped. For a user click,
        ' Run_After_Check saves the new state, and unless a double click is being handled
        ' (eInCheck = Dbl) the state becomes Check and a delayed refresh starts through
        ' SelectStartTempoThread.
        Try
            If Not bGlobalInProgress Then

                ' Actualise le nouveau compte
                Run_After_Check(e)

                ' Relance un thread temporisation
                If LoanSetting.eInCheck <> CheckStatus.Dbl Then
                    LoanSetting.eInCheck = CheckStatus.Check
                    SelectStartTempoThread(LoanSetting.eInCheck)
                End If

            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, ModuleName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    '''  Gestion du changement de prêt sélectionné
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TV_Loan_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        Try
            ' The selected image is set to the normal loan icon so a node keeps the same picture
            ' when it becomes selected.
            e.Node.SelectedImageKey = "icon_loan.ico"
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, ModuleName, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub

    ''' <summary>
    ''' Bascule la sélection si double clic
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TV_Loan_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        Try
            ' A toggle only happens when no other check handling is under way. The handler sets
            ' Dbl, so the AfterCheck it raises saves the change but starts no delayed refresh, and
            ' Update_PluginData is called here directly instead.
            If LoanSetting.eInCheck = CheckStatus.None Then
                LoanSetting.eInCheck = CheckStatus.Dbl
                If e.Node.Checked Then
                    e.Node.Checked = False
                Else
                    e.Node.Checked = True
                End If

                Update_PluginData(RefreshType.All, String.Empty)
            End If
            ' The state is reset to None on every double click, whatever it was before, so the
            ' next check starts from a clean state.
            LoanSetting.eInCheck = CheckStatus.None

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, ModuleName, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub

    ''' <summary>
    ''' Selectionne l'élement si clic droit
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TV_Loan_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        Try
            ' A right click first selects the node because every context menu action works on
            ' TV_Loan.SelectedNode; without this the menu would act on the previously selected
            ' loan.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                TV_Loan.SelectedNode = e.Node

            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, ModuleName, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub

    Private Sub ContextMenu_Ln_Closed(ByVal sender As Object, ByVal e As ToolStripDropDownClosedEventArgs)
        ' Force la fermeture du menu
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Clicking the title label expands the plugin selector, the same as the other two header
    ''' handlers.
    ''' </summary>
    Private Sub L_Ln_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Expand_PluginSelect(ModuleName, True)
    End Sub

    Private Sub L_Check_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Expand_PluginSelect(ModuleName, True)
    End Sub

    Private Sub Split_SelectLoan_Panel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Expand_PluginSelect(ModuleName, True)
    End Sub

    ''' <summary>
    ''' Actualise le prêt coché
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Run_After_Check(ByVal e As System.Windows.Forms.TreeViewEventArgs)
        ' Only user-made changes (Action other than Unknown) open a transaction through
        ' M_Order.EnableTransaction and end with a full Update_PluginData; changes made by code
        ' only update the database, the plugin tables and the label.
        Try
            If e.Action <> TreeViewAction.Unknown Then
                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "SelectLoan"), "M_Order", "EnableTransaction", New Object() {oRM.GetString("RM_SelectLoan_Order_Transaction_Update"), True})
            End If

            Dim oNode As TreeNode = e.Node
            Dim oLoan As Loan = oNode.Tag
            Dim stSQL As String

            ' Checking makes this the single active loan: the tree's other nodes are unchecked and
            ' the two UPDATEs run as one batch. For example, with loan 3 flagged and loan 7
            ' checked, the first statement clears the flag on 3 for this module and the second
            ' sets it on 7.
            If oNode.Checked Then
                Dim iCountLoan As Integer = Run_FunctionStaticFromPlugin( _
                                Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, "SelectLoan"), "M_Config.vb"), "M_Config", "GetCountLoan", Nothing)

                ' Décoche les autres prêts
                Treeview_NoCheckAllExceptOne(TV_Loan, oNode, True, ColorTextSelect, bGlobalInProgress, 0)

                stSQL = "UPDATE T_LoanMode SET fSelect = " & Get_BoolToSQL(False) & " WHERE fSelect = " & Get_BoolToSQL(True) & _
                    " AND ID_Module = " & iCountLoan & ";"
                stSQL = stSQL & Environment.NewLine & "UPDATE T_LoanMode SET fSelect = " & Get_BoolToSQL(True) & " WHERE iIdLoan = " & oLoan.iIdLoan & ";"

                ExecuteSQLNonQuery(stSQL, oConnection, True, True, False, Nothing, String.Empty)
                ' The plugin tables are refreshed right after each write so other modules see the
                ' new fSelect value.
                Update_PluginTables(ModuleName, True, MultiOrSingleMode.Multi)

                Set_SizeControlFromText(L_Check, oLoan.stNameDecrypted, True, False, Split_SelectLoan.Panel1.Width - L_Ln.Width - L_Ln.Location.X)
            Else
                ' Unchecking restores the normal text colour, clears only this loan's flag and
                ' returns the label to the "all" text, which leaves no active loan.
                oNode.ForeColor = ColorText

                stSQL = "UPDATE T_LoanMode SET fSelect = " & Get_BoolToSQL(False) & " WHERE iIdLoan = " & oLoan.iIdLoan & ";"

                ExecuteSQLNonQuery(stSQL, oConnection, True, True, False, Nothing, String.Empty)
                Update_PluginTables(ModuleName, True, MultiOrSingleMode.Multi)

                Set_SizeControlFromText(L_Check, oRM.GetString("RM_SelectLoan_All"), True, False, Split_SelectLoan.Panel1.Width - L_Ln.Width - L_Ln.Location.X)
            End If

            If e.Action <> TreeViewAction.Unknown Then
                Update_PluginData(RefreshType.All, String.Empty)
            End If

            ' After the refresh the node may no longer belong to a tree view, so the node with the
            ' same key (the loan id) is looked up in the current list; if none is found, nothing
            ' is selected.
            If oNode.TreeView Is Nothing Then
                oNode = TV_Loan.Nodes(oNode.Name)
            End If

            If oNode IsNot Nothing Then
                oNode.TreeView.SelectedNode = oNode
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, ModuleName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Buttons and context menu items call the same action methods, so an action behaves
    ''' identically from either.
    ''' </summary>
    Private Sub Btn_Ln_AddClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Ln_Add()
    End Sub

    Private Sub Btn_Ln_ModifyClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Ln_Modify()
    End Sub

    Private Sub Btn_Ln_DownClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Ln_Down()
    End Sub

    Private Sub Btn_Ln_UpClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Ln_Up()
    End Sub

    ''' <summary>
    ''' Focus sur le treeview prêt
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Tool_Ln_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Hovering over the toolbar moves the focus to the tree so keyboard input goes to the loan
        ' list.
        Try
            TV_Loan.Focus()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, ModuleName, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub

    Private Sub TSMI_Ln_AddClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Ln_Add()
    End Sub

    Private Sub TSMI_Ln_DeleteClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Ln_Delete()
    End Sub

    Private Sub TSMI_Ln_UpMaxClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TSMI_Ln_UpMax()
    End Sub

    Private Sub TSMI_Ln_UpClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Ln_Up()
    End Sub

    Private Sub TSMI_Ln_DownClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Ln_Down()
    End Sub

    Private Sub TSMI_Ln_MaxDownClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TSMI_Ln_MaxDown()
    End Sub

    Private Sub TSMI_Ln_ModifyClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Ln_Modify()
    End Sub
#End Region

#Region "Action"

    ''' <summary>
    ''' Ajoute un prêt
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Ln_Add()

        ' The value from GetCountLoan must be positive before a LoanForm opens in Add mode with
        ' this control as parent; zero or a negative value shows the "no more" message instead.
        Try
            Dim iCountLoan As Integer = Run_FunctionStaticFromPlugin( _
                                                Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, "SelectLoan"), "M_Config.vb"), "M_Config", "GetCountLoan", Nothing)

            If iCountLoan > 0 Then
                Dim oF_Ln As New LoanForm
                oF_Ln.eFormType = FormType.Add
                oF_Ln.oHandleParent = Me.Handle
                oF_Ln.Add(Me)
            Else
                oMsg.ShowDialog(oRM.GetString("RM_SelectLoan_NoMore"), oRM.GetString("RM_SelectLoan_Information"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, ModuleName, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub

    ''' <summary>
    ''' Supprime un prêt
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Ln_Delete()

        ' Nothing happens without a selected node. HideSelection is set to False so the selected
        ' loan stays highlighted while the confirmation dialog has focus, and it is set back to
        ' True on both the normal and the error path.
        Try
            ' ==============================================================
            '                       SUPPRESSION
            ' ==============================================================
            If TV_Loan.SelectedNode IsNot Nothing Then

                ' remet la sélection de la barre de navigation
                TV_Loan.HideSelection = False

                ' The dialog defaults to its second button, so pressing Enter does not delete.
                If oMsg.ShowDialog(String.Format(oRM.GetString("RM_SelectLoan_Delete_Loan"), TV_Loan.SelectedNode.Text.ToUpper), oRM.GetString("RM_SelectLoan_Information"), _
                   MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                    ' A transaction is opened through M_Order.EnableTransaction before the rows
                    ' are changed.
                    Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "SelectLoan"), "M_Order", "EnableTransaction", New Object() {oRM.GetString("RM_SelectLoan_Order_Transaction_Update"), True})

                    ' ==============================================================
                    '                   SUPPRESSION DU PRET
                    ' ==============================================================
                    Dim oLoan As Loan = TV_Loan.SelectedNode.Tag
                    ' The checked state is read before the node is removed, because it decides
                    ' later whether a full refresh or only an order update is needed.
                    Dim fIsChecked As Boolean = TV_Loan.SelectedNode.Checked

                    ' Suppression de la partie T_Loan
                    Dim stSQL As String = "DELETE FROM T_Loan WHERE iIdLoan = " & oLoan.iIdLoan & ";"
                    ExecuteSQLNonQuery(stSQL, oConnection, True, True, False, Nothing, String.Empty)

                    ' Charge les prêts en rapport avec la personne
                    stSQL = "SELECT * FROM T_Loan WHERE iIdHolder = " & oLoan.iIdHolder & _
                                            " ORDER BY iSort"

                    ' The remaining loans of the same holder are loaded in iSort order and handed
                    ' to Set_SortDelete with the iSort column and holder key to rework the sort
                    ' values of that holder.
                    LoadTableBddInTableDts("TableLoan", stSQL, oConnection, oDataSetMain, Nothing)
                    Set_SortDelete("iSort", oLoan.iIdHolder, "iIdHolder", "T_Loan", "TableLoan", True, True)

                    ' Supression du node
                    TV_Loan.Nodes(oLoan.iIdLoan.ToString).Remove()

                    ' Update des données si le prêt supprimé était selectionné
                    Dim oLoanSelect As Loan = Get_TagCheckedFromTreeview(TV_Loan)
                    If oLoanSelect.iIdLoan = 0 Then
                        Set_SizeControlFromText(L_Check, oRM.GetString("RM_SelectLoan_All"), True, False, Split_SelectLoan.Panel1.Width - L_Ln.Width - L_Ln.Location.X)
                    End If

                    ' Removing the active loan changes the data every module shows, so everything
                    ' is refreshed; otherwise only the order is refreshed through
                    ' M_Order.UpdateSortSelectLoan.
                    If fIsChecked Then
                        ' Actualise le compte
                        Update_PluginData(RefreshType.All, String.Empty)
                    Else
                        ' Actualise l'ordre
                        Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "SelectLoan"), "M_Order", "UpdateSortSelectLoan", New Object() {True})
                    End If

                End If

                TV_Loan.HideSelection = True
            End If

        Catch ex As Exception
            TV_Loan.HideSelection = True
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, ModuleName, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try


    End Sub

    ''' <summary>
    ''' Modifie un prêt
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Ln_Modify()

        ' LoanForm opens in Modify mode with this control as parent. HideSelection stays False
        ' while it is open so the edited loan remains highlighted, and afterwards the parent form
        ' takes the focus back.
        Try
            ' ==============================================================
            '                       MODIFICATION
            ' ==============================================================
            If TV_Loan.SelectedNode IsNot Nothing Then

                ' remet la sélection de la barre de navigation
                TV_Loan.HideSelection = False

                Dim oF_Ln As New LoanForm
                oF_Ln.eFormType = FormType.Modify
                oF_Ln.oHandleParent = Me.Handle
                oF_Ln.Modify(Me)

                TV_Loan.HideSelection = True
                Me.ParentForm.Select()
                Me.ParentForm.Focus()
            End If

        Catch ex As Exception
            TV_Loan.HideSelection = True
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, ModuleName, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Descend d'un cran le prêt
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Ln_Down()

        ' The stored order changes first: the holder's loans are loaded in iSort order and
        ' Set_SortDown moves this loan one place down. The node then follows, clamped to the end;
        ' for example with 5 nodes, index 2 goes to 3 and index 4 stays at 4.
        Try
            ' ==============================================================
            '                       ON DEPLACE L'ELEMENT
            ' ==============================================================
            If TV_Loan.SelectedNode IsNot Nothing Then

                Dim oLoan As Loan = TV_Loan.SelectedNode.Tag

                ' Charge les prêts en rapport avec la personne
                Dim stSQL As String = "SELECT * FROM T_Loan WHERE iIdHolder = " & oLoan.iIdHolder & _
                                        " ORDER BY iSort"

                LoadTableBddInTableDts("TableLoan", stSQL, oConnection, oDataSetMain, Nothing)
                Set_SortDown(oLoan.iIdLoan, "iIdLoan", oLoan.iIdHolder, "iIdHolder", "iSort", "T_Loan", "TableLoan", True, True, 0, 0)

                Dim iNodeCount As Integer = TV_Loan.SelectedNode.Index
                If iNodeCount < TV_Loan.Nodes.Count - 1 Then
                    TreeviewMoveNode(TV_Loan, TV_Loan.SelectedNode, Nothing, iNodeCount + 1)
                Else
                    TreeviewMoveNode(TV_Loan, TV_Loan.SelectedNode, Nothing, TV_Loan.Nodes.Count - 1)
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, ModuleName, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Monte d'un cran le prêt
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Ln_Up()

        ' As in Ln_Down, Set_SortUp updates iSort for the holder first and then the node moves one
        ' place up; index 3 goes to 2 and index 0 stays at 0.
        Try
            ' ==============================================================
            '                       ON DEPLACE L'ELEMENT
            ' ==============================================================
            If TV_Loan.SelectedNode IsNot Nothing Then

                Dim oLoan As Loan = TV_Loan.SelectedNode.Tag

                ' Charge les prêts en rapport avec la personne
                Dim stSQL As String = "SELECT * FROM T_Loan WHERE iIdHolder = " & oLoan.iIdHolder & _
                                        " ORDER BY iSort"

                LoadTableBddInTableDts("TableLoan", stSQL, oConnection, oDataSetMain, Nothing)
                Set_SortUp(oLoan.iIdLoan, "iIdLoan", oLoan.iIdHolder, "iIdHolder", "iSort", "T_Loan", "TableLoan", True, True, 0, 0)

                Dim iNodeCount As Integer = TV_Loan.SelectedNode.Index
                If iNodeCount > 0 Then
                    TreeviewMoveNode(TV_Loan, TV_Loan.SelectedNode, Nothing, iNodeCount - 1)
                Else
                    TreeviewMoveNode(TV_Loan, TV_Loan.SelectedNode, Nothing, 0)
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, ModuleName, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Monte tout en haut le prêt
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub TSMI_Ln_UpMax()

        ' Set_SortFirst puts the loan first in the holder's iSort order, then the node moves to
        ' index 0.
        Try
            ' ==============================================================
            '                       ON DEPLACE L'ELEMENT
            ' ==============================================================
            If TV_Loan.SelectedNode IsNot Nothing Then

                Dim oLoan As Loan = TV_Loan.SelectedNode.Tag

                ' Charge les prêts en rapport avec la personne
                Dim stSQL As String = "SELECT * FROM T_Loan WHERE iIdHolder = " & oLoan.iIdHolder & _
                                        " ORDER BY iSort"

                LoadTableBddInTableDts("TableLoan", stSQL, oConnection, oDataSetMain, Nothing)
                Set_SortFirst(oLoan.iIdLoan, "iIdLoan", oLoan.iIdHolder, "iIdHolder", "iSort", "T_Loan", "TableLoan", True, True)

                TreeviewMoveNode(TV_Loan, TV_Loan.SelectedNode, Nothing, 0)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, ModuleName, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Descend tout en bas le prêt
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub TSMI_Ln_MaxDown()

        ' Set_SortLast puts the loan last in the holder's iSort order, then the node moves to the
        ' last index, Nodes.Count - 1.
        Try
            ' ==============================================================
            '                       ON DEPLACE L'ELEMENT
            ' ==============================================================
            If TV_Loan.SelectedNode IsNot Nothing Then

                Dim oLoan As Loan = TV_Loan.SelectedNode.Tag

                ' Charge les prêts en rapport avec la personne
                Dim stSQL As String = "SELECT * FROM T_Loan WHERE iIdHolder = " & oLoan.iIdHolder & _
                                        " ORDER BY iSort"

                LoadTableBddInTableDts("TableLoan", stSQL, oConnection, oDataSetMain, Nothing)
                Set_SortLast(oLoan.iIdLoan, "iIdLoan", oLoan.iIdHolder, "iIdHolder", "iSort", "T_Loan", "TableLoan", True, True)

                TreeviewMoveNode(TV_Loan, TV_Loan.SelectedNode, Nothing, TV_Loan.Nodes.Count - 1)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, ModuleName, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

#End Region

End Class
