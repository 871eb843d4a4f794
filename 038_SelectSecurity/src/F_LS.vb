' Modal dialog that creates a new list of securities or renames and edits an existing one, filling
' it from the stock securities shown in the parent F_SM window. Add and Modify are the entry
' points: each stores the parent form, wires the handlers, styles and scales the form, fills the
' left grid from the parent's tree and then blocks in ShowDialog. Adding and removing securities
' writes nothing at once; it queues insert or delete records in alSecurityListUpd, while
' alSecurityUse holds the ids now in the right grid so that none is added twice. OK turns the
' name, note and queue into SQL: RequestAdd inserts the list and stays open for the next one, and
' ModifyName updates everything in one batch and closes. eFormType must be set before Add or
' Modify is called, because the captions, the minimum size and the OK branch all depend on it.
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineBdd.BddMod.ParametersSQL
Imports GesFineClass
Imports System.IO

Public Class F_LS
    ''' <summary>
    ''' Window handle passed to CloseFormTopMost on both FormClosing and FormClosed; the caller sets
    ''' it.
    ''' </summary>
    Public oHandleParent As IntPtr
    ''' <summary>
    ''' Set_ScaleVariableForm receives these with the design size 665 x 550, and no other code here
    ''' assigns them; Add, Modify and the Load handler use them as the form's size and minimum size.
    ''' </summary>
    Dim iWidthDefault, iHeightDefault As Integer
    ''' <summary>
    ''' Set by a drop on the list grid; the next mouse move over that grid clears it and deselects
    ''' the source grid.
    ''' </summary>
    Dim bDragOnTop As Boolean
    ''' <summary>
    ''' Pending SecurityListUpd records, Insert or Delete, in the order the user made them; OK turns
    ''' them into SQL and RequestAdd resets them after each saved list.
    ''' </summary>
    Dim alSecurityListUpd As New ArrayList
    ''' <summary>
    ''' Id of the list being edited, read from the parent's tree in Modify. Only Modify assigns it,
    ''' so in Add mode it stays 0 until OK replaces it in the queued records with the new id.
    ''' </summary>
    Dim iIdListOld As Integer
    ''' <summary>
    ''' List name when the form loaded; Set_DataDefault checks for duplicates only when the name
    ''' moves away from it, and ModifyName restores it on a clash.
    ''' </summary>
    Dim stTextFilterOld As String
    ''' <summary>
    ''' Security ids now in the right grid, used by Set_Row to skip duplicates and emptied by
    ''' Set_ListSecurityUnselect.
    ''' </summary>
    Dim alSecurityUse As New ArrayList
    ''' <summary>
    ''' Set once a list has been inserted in RequestAdd mode, so that closing the dialog makes the
    ''' parent reload its tree.
    ''' </summary>
    Dim bOkClick As Boolean = False
    Public eFormType As BddMod.FormType
    ''' <summary>
    ''' Parent window whose TreeViewSecurity supplies both the stock securities and, through its
    ''' Tag, the tree of lists.
    ''' </summary>
    Dim oSelectSecurityParent As F_SM

    Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub
    ''' <summary>
    ''' Opens the dialog empty for creating lists; the form stays open after each OK so several
    ''' lists can be entered in a row.
    ''' </summary>
    Public Sub Add(ByVal oF_SMSelected As F_SM)
        Try
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, "GesFineSelectSecurity.dll"), "SelectSecurity.BddMain", "Set_WhereBhv", {oRM.GetString("ID_21394"), True})
            ' Must be stored before Refresh_DGVSecurityAll, which reads the parent's tree.
            oSelectSecurityParent = oF_SMSelected
            ' Wires the handlers while the form is not yet created; Load is routed to the
            ' Set_Feature overload taking sender and e.
            Me.Set_Feature()
            Me.Set_Presentation(Me)
            ' Sets iWidthDefault and iHeightDefault, so the sizing below has to come after this
            ' call.
            Me.Set_Feature(Me)
            Me.Refresh_DGVSecurityAll()
            Me.Cancel.Select()

            ' The splitter distance is saved before the resize and restored after it, so the grids
            ' keep their split. The extra LastDataSplitScale height makes room for L_LastData,
            ' which reports each list created.
            Dim iSecurityListHeight As Integer = Me.SplitContainer1.SplitterDistance
            Me.Size = New System.Drawing.Size(iWidthDefault, iHeightDefault + LastDataSplitScale)
            Me.SplitContainer1.SplitterDistance = iSecurityListHeight
            Me.L_LastData.Height = LastDataHeightScale
            Me.L_LastData.Location = New System.Drawing.Point(Me.L_LastData.Location.X, LastDataLocationScale)
            Me.L_LastData.Text = oRM.GetString("ID_22226")
            ' Keeps the dialog in front only until Shown, where Set_ScaleControl clears TopMost
            ' again.
            Me.TopMost = True

            Me.ShowDialog()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "ID_22191", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the dialog on the list selected in the parent; if no node is selected, nothing is
    ''' shown.
    ''' </summary>
    Public Sub Modify(ByVal oF_SMSelected As F_SM)
        Try
            oSelectSecurityParent = oF_SMSelected
            If oSelectSecurityParent.TreeViewSecurity.SelectedNode IsNot Nothing Then
                Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, "GesFineSelectSecurity.dll"), "SelectSecurity.BddMain", "Set_WhereBhv", {oRM.GetString("ID_21394"), True})

                Me.Set_Feature()
                Me.Set_Presentation(Me)
                Me.Set_Feature(Me)

                Dim oSecurityList As SecurityList
                Dim oNodeSecurityList As TreeNode
                ' A level 0 node is a list and a deeper one is a security inside a list; either
                ' way the list node is used, and its Tag holds the SecurityList.
                If oSelectSecurityParent.TreeViewSecurity.SelectedNode.Level = 0 Then
                    oNodeSecurityList = oSelectSecurityParent.TreeViewSecurity.SelectedNode
                Else
                    oNodeSecurityList = oSelectSecurityParent.TreeViewSecurity.SelectedNode.Parent
                End If
                oSecurityList = oNodeSecurityList.Tag
                Me.TB_SecurityList.Text = oSecurityList.stList
                Me.TB_Notes.Text = oSecurityList.stNote

                ' Must be set before DataRefresh_DGVSecurityList, which finds the list's node by
                ' this id.
                Me.iIdListOld = oSecurityList.iIdList
                Me.Refresh_DGVSecurityAll()
                Me.DataRefresh_DGVSecurityList()
                ' No running report is needed when editing one list, so the label is hidden and
                ' the plain default size is used.
                Me.L_LastData.Visible = False
                Me.Size = New System.Drawing.Size(iWidthDefault, iHeightDefault)
                Me.Cancel.Select()
                Me.TopMost = True

                Me.ShowDialog()
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "ID_22191", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Handlers are attached only while the form's handle does not exist yet; Add and Modify call
    ''' this before ShowDialog, so a new dialog gets each handler once.
    ''' </summary>
    Private Sub Set_Feature()
        Try
            If Not Me.Created Then
                AddHandler Me.Load, AddressOf Me.Set_Feature
                AddHandler Me.Shown, AddressOf Me.Set_ScaleControl
                AddHandler Me.FormClosing, AddressOf Me.Close_Form
                AddHandler Me.FormClosed, AddressOf Me.Close_FormTopMost
                ' Leaving the name box runs the duplicate-name check.
                AddHandler Me.TB_SecurityList.Validated, AddressOf Me.Set_DataDefault
                AddHandler Me.OK.Click, AddressOf Set_OKClick
                AddHandler Me.Cancel.Click, AddressOf Set_CancelClick
                AddHandler Me.Btn_ListSecuritySelect.Click, AddressOf Me.Set_ListSecuritySelect
                AddHandler Me.DGV_SecurityAll.MouseDown, AddressOf Me.Set_DragSecuritySelect
                AddHandler Me.DGV_SecurityList.DragEnter, AddressOf Me.Set_DragSecurityEnter
                AddHandler Me.DGV_SecurityList.DragDrop, AddressOf Me.Set_DragSecurityDrop
                AddHandler Me.DGV_SecurityList.MouseMove, AddressOf Me.Set_DragSecurityMove
                AddHandler Me.Btn_ListSecurityDeselect.Click, AddressOf Me.Set_ListSecurityDeselect
                ' The Delete key is routed to the same removal path as the button, so those
                ' removals are queued too.
                AddHandler Me.DGV_SecurityList.UserDeletingRow, AddressOf Me.Delete_SecurityList
                AddHandler Me.Btn_Erase.Click, AddressOf Me.Set_EraseSearch
                AddHandler Me.Btn_Refresh.Click, AddressOf Me.Set_RefreshSearch
                AddHandler Me.TB_SecurityList.KeyPress, AddressOf Me.Set_KeyPressDefault
                AddHandler Me.TB_Search.KeyPress, AddressOf Me.Set_KeyPress
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "ID_22191", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Sets the localized captions and tooltips for the current eFormType and returns False instead
    ''' of reporting an error. Any other form type leaves the title and button captions unchanged.
    ''' </summary>
    Private Function Set_Presentation(ByVal oFormParent As F_LS) As Boolean
        Try
            Select Case oFormParent.eFormType
                Case FormType.AddModify, FormType.RequestAdd
                    oFormParent.Text = oRM.GetString("ID_22190")
                    oFormParent.OK.Text = "     " & oRM.GetString("ID_21359")
                    oFormParent.Cancel.Text = "     " & oRM.GetString("ExitNC")
                    oFormParent.L_Last.Text = oRM.GetString("ID_22274")
                Case FormType.ModifyName
                    oFormParent.Text = oRM.GetString("ID_22224")
                    oFormParent.OK.Text = "     " & oRM.GetString("ID_22192")
                    oFormParent.Cancel.Text = "     " & oRM.GetString("ID_22203")
                    oFormParent.L_Last.Text = String.Empty
            End Select
            oFormParent.L_Security.Text = oRM.GetString("ID_22228")
            oFormParent.L_Note.Text = oRM.GetString("ID_22195")
            oFormParent.L_SecurityList.Text = oRM.GetString("ID_22196")
            oFormParent.L_Search.Text = oRM.GetString("ID_22216")
            oFormParent.L_SecurityAll.Text = oRM.GetString("ID_22215")

            Dim oToolTips As New ToolTip
            ' Tooltips stay visible for 10,000 ms, that is 10 seconds.
            oToolTips.AutoPopDelay = 10000
            oToolTips.SetToolTip(oFormParent.Btn_ListSecuritySelect, oRM.GetString("ID_22205"))
            oToolTips.SetToolTip(oFormParent.Btn_ListSecurityDeselect, oRM.GetString("ID_22208"))
            oToolTips.SetToolTip(oFormParent.Btn_Erase, oRM.GetString("ID_22218"))
            oToolTips.SetToolTip(oFormParent.Btn_Refresh, oRM.GetString("ID_22217"))

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Applies the icons, the font, the scaling and the read-only grid style. It returns False on
    ''' any exception, so a failure partway leaves the later settings unapplied.
    ''' </summary>
    Private Function Set_Feature(ByVal oFormParent As F_LS) As Boolean
        Try
            oFormParent.Icon = oIconLogoGesFine

            oFormParent.Btn_ListSecuritySelect.Image = oIcon.ImageList_nav.Images("quick_next_access.ico")
            oFormParent.Btn_ListSecurityDeselect.Image = oIcon.ImageList_nav.Images("quick_back_access.ico")
            oFormParent.Btn_Erase.Image = oIcon.ImageList_generic.Images("stop.ico")
            oFormParent.Btn_Refresh.Image = oIcon.ImageList_generic.Images("refresh.ico")

            oFormParent.Font = oFontMain

            ' Gives the left pane 47% of the width: a width of 600 gives 600 / 10 * 4.7 = 282.
            oFormParent.SplitContainer2.SplitterDistance = CInt((oFormParent.SplitContainer2.Width / 10) * 4.7)

            Set_ScalePanel(oFormParent, oFormParent.Controls, Nothing)
            Set_ScaleDGVColumns(oFormParent, oFormParent.DGV_SecurityAll)
            Set_ScaleDGVColumns(oFormParent, oFormParent.DGV_SecurityList)
            Set_ScaleVariableForm(oFormParent, 665, 550, iWidthDefault, iHeightDefault)

            oFormParent.TB_SecurityList.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
            oFormParent.TB_Notes.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
            oFormParent.TB_Search.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
            oFormParent.Btn_Erase.Anchor = AnchorStyles.Right Or AnchorStyles.Top
            oFormParent.Btn_Refresh.Anchor = AnchorStyles.Right Or AnchorStyles.Top

            ' Keeps the main font's name and size and adds bold to its style.
            oFormParent.TB_SecurityList.Font = New Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            Presentation_DGVReadOnly(oFormParent.DGV_SecurityAll)
            oFormParent.DGV_SecurityAll_id_is.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Presentation_DGVReadOnly(oFormParent.DGV_SecurityList)
            oFormParent.DGV_SecurityList_id_is.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Load handler. In RequestAdd mode the minimum size includes LastDataSplitScale, matching the
    ''' taller size Add sets.
    ''' </summary>
    Private Sub Set_Feature(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Me.eFormType = BddMod.FormType.RequestAdd Then
                Me.MinimumSize = New Size(iWidthDefault, iHeightDefault + LastDataSplitScale)
            Else
                Me.MinimumSize = New Size(iWidthDefault, iHeightDefault)
            End If

            ' Read here, after Modify has filled the name box, so it holds the original name in
            ' ModifyName mode and an empty string in Add mode.
            stTextFilterOld = TB_SecurityList.Text
            HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, "ID_22225", String.Empty)
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, "GesFineSelectSecurity.dll"), "SelectSecurity.BddMain", "Set_WhereBhv", {True})

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "ID_22191", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub Set_ScaleControl(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Shown handler; clears the TopMost set before ShowDialog so the dialog comes up in front
        ' once but does not stay above other windows.
        Me.TopMost = False

    End Sub
    ''' <summary>
    ''' Calls CloseFormTopMost with True while closing; the FormClosed handler below calls it again
    ''' with False.
    ''' </summary>
    Private Sub Close_Form(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        CloseFormTopMost(sender, oHandleParent, True)
    End Sub
    ''' <summary>
    ''' In RequestAdd mode, the parent reloads only if at least one list was inserted. ModifyName
    ''' reloads the parent inside Set_OKClick before it closes.
    ''' </summary>
    Private Sub Close_FormTopMost(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Try
            CloseFormTopMost(sender, oHandleParent, False)
            If Me.eFormType = BddMod.FormType.RequestAdd Then
                If bOkClick Then
                    Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, "GesFineSelectSecurity.dll"), "SelectSecurity.BddMain", "Set_WhereBhv", {oRM.GetString("ID_21394"), True})
                    oSelectSecurityParent.LoadSelectSecurity(False, False, oSelectSecurityParent.TreeViewSecurity.SelectedNode, True)
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "ID_22191", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the left grid from the children of the parent tree's node keyed "-3"; without that
    ''' node the grid stays empty. An empty search box shows every child. Otherwise a security is
    ''' kept when the text occurs, ignoring case, in any of the seven fields tested, so "abc"
    ''' matches a name "XABCY".
    ''' </summary>
    Private Sub Refresh_DGVSecurityAll()
        Try
            Dim oSecurityStock As SecurityStock

            Me.DGV_SecurityAll.Rows.Clear()

            Dim bTextFilter As Boolean = False
            Dim stTextFilter As String = Me.TB_Search.Text
            If Not stTextFilter = String.Empty Then bTextFilter = True

            Dim oTreeViewSecurity As BufferedTreeView = Me.oSelectSecurityParent.TreeViewSecurity
            If oTreeViewSecurity.Nodes((-3).ToString) IsNot Nothing Then
                Dim iIndex As Integer = 0
                Dim bAdd As Boolean
                Dim oNodeSecurity As TreeNode
                ' iIndex counts only the rows added, so it always points at the row just appended
                ' even when some nodes are filtered out.
                For Each oNodeSecurity In oTreeViewSecurity.Nodes((-3).ToString).Nodes
                    oSecurityStock = oNodeSecurity.Tag
                    bAdd = False
                    If Not bTextFilter Then
                        bAdd = True
                    Else
                        If oSecurityStock.stISIN.IndexOf(stTextFilter, System.StringComparison.OrdinalIgnoreCase) >= 0 OrElse _
                           oSecurityStock.stNotes.IndexOf(stTextFilter, System.StringComparison.OrdinalIgnoreCase) >= 0 OrElse _
                           oSecurityStock.stName.IndexOf(stTextFilter, System.StringComparison.OrdinalIgnoreCase) >= 0 OrElse _
                           oSecurityStock.stIssuer.IndexOf(stTextFilter, System.StringComparison.OrdinalIgnoreCase) >= 0 OrElse _
                           oSecurityStock.stCodeSourcePriceClosing.IndexOf(stTextFilter, System.StringComparison.OrdinalIgnoreCase) >= 0 OrElse _
                           oSecurityStock.stCodeSourcePriceLive.IndexOf(stTextFilter, System.StringComparison.OrdinalIgnoreCase) >= 0 OrElse _
                           oSecurityStock.stCodeSourceIndiceLive.IndexOf(stTextFilter, System.StringComparison.OrdinalIgnoreCase) >= 0 Then
                            bAdd = True
                        End If
                    End If
                    If bAdd Then
                        Me.DGV_SecurityAll.Rows.Add()
                        ' The row Tag keeps the SecurityStock so that Set_Row can copy its name,
                        ' ISIN and icon into the list grid.
                        Me.DGV_SecurityAll.Rows(iIndex).Tag = oSecurityStock
                        Me.DGV_SecurityAll.Rows(iIndex).Cells(Me.DGV_SecurityAll_id_s.Index).Value = oNodeSecurity.Name
                        Me.DGV_SecurityAll.Rows(iIndex).Cells(Me.DGV_SecurityAll_f_d.Index).Value = oNodeSecurity.Text
                        Me.DGV_SecurityAll.Rows(iIndex).Cells(Me.DGV_SecurityAll_id_is.Index).Value = oSecurityStock.stISIN
                        Me.DGV_SecurityAll.Rows(iIndex).Cells(DGV_SecurityAll_p.Index).Value = oSelectSecurityParent.Get_SecurityIcon(oIcon.ImageList_s, oSecurityStock, String.Empty)
                        iIndex += 1
                    End If
                Next
            End If
            ' Rebuilding the rows leaves a default selection, which is cleared here so that
            ' nothing is added by accident.
            DGV_RowDefaultDeselect(Me.DGV_SecurityAll)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "ID_22191", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the right grid with the securities of list iIdListOld. The tree of lists is held in
    ''' the Tag of the parent's TreeViewSecurity, keyed by list id.
    ''' </summary>
    Private Sub DataRefresh_DGVSecurityList()
        Try
            Dim oSecurityStock As SecurityStock

            Me.DGV_SecurityList.Rows.Clear()

            Dim oTreeViewSecurityList As BufferedTreeView = CType(Me.oSelectSecurityParent.TreeViewSecurity.Tag, BufferedTreeView)

            If oTreeViewSecurityList.Nodes(Me.iIdListOld.ToString) IsNot Nothing Then
                Dim oNodeSecurityList As TreeNode
                Dim iIndex As Integer = 0
                For Each oNodeSecurityList In oTreeViewSecurityList.Nodes(Me.iIdListOld.ToString).Nodes
                    oSecurityStock = oNodeSecurityList.Tag
                    Me.DGV_SecurityList.Rows.Add()
                    Me.DGV_SecurityList.Rows(iIndex).Cells(Me.DGV_SecurityList_id_s.Index).Value = oNodeSecurityList.Name
                    Me.DGV_SecurityList.Rows(iIndex).Cells(Me.DGV_SecurityList_f_d.Index).Value = oNodeSecurityList.Text
                    Me.DGV_SecurityList.Rows(iIndex).Cells(Me.DGV_SecurityList_id_is.Index).Value = oSecurityStock.stISIN
                    Me.DGV_SecurityList.Rows(iIndex).Cells(DGV_SecurityList_p.Index).Value = oSelectSecurityParent.Get_SecurityIcon(oIcon.ImageList_s, oSecurityStock, String.Empty)
                    ' Records each id already in the list so that Set_Row will not add it again.
                    Me.alSecurityUse.Add(oSecurityStock.iIdSecurity)
                    iIndex += 1
                Next
            End If
            DGV_RowDefaultDeselect(Me.DGV_SecurityList)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "ID_22191", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Checks list names only when the trimmed name differs, ignoring case, from the loaded one;
    ''' "Tech" and " tech " count as the same. This also stops a list being reported as a duplicate
    ''' of its own name.
    ''' </summary>
    Private Sub Set_DataDefault(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Not String.Compare(Me.TB_SecurityList.Text.Trim, stTextFilterOld, True) = 0 Then
                ' Loads the whole list table into oDataSetMain only for this scan, then removes it
                ' so the dataset does not keep the table.
                LoadTableBddInTableDts(constDtsSecurityList, tlBhvSecurityList, oConnection, oDataSetMain, Nothing)
                Dim bFindName As Boolean = False
                Dim oRow As DataRow
                For Each oRow In oDataSetMain.Tables(constDtsSecurityList).Rows
                    If String.Compare(oRow(fdName).ToString, Me.TB_SecurityList.Text.Trim, True) = 0 Then
                        bFindName = True
                        Exit For
                    End If
                Next
                oDataSetMain.Tables.Remove(constDtsSecurityList)
                ' On a clash, ModifyName goes back to the original name and RequestAdd clears the
                ' box; focus returns to the box before the error is shown.
                If bFindName Then
                    Select Case Me.eFormType
                        Case BddMod.FormType.ModifyName
                            Me.TB_SecurityList.Text = stTextFilterOld
                        Case BddMod.FormType.RequestAdd
                            Me.TB_SecurityList.Text = String.Empty
                    End Select
                    Me.TB_SecurityList.Select()
                    oMsg.ShowDialog(oRM.GetString("ID_22233"), oRM.GetString("ID_22204"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "ID_22191", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' With an empty or blank name, only an information message is shown and nothing is saved. A
    ''' blank note is written as SQLNULL, while a filled note is quoted with SQLQuoteSecure.
    ''' </summary>
    Private Sub Set_OKClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Not Me.TB_SecurityList.Text.Trim = String.Empty Then
                Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, "GesFineSelectSecurity.dll"), "SelectSecurity.BddMain", "Set_WhereBhv", {oRM.GetString("ID_21394"), True})
                'Prepare SQLCommand
                Dim stNoteValue As String

                If Not Me.TB_Notes.Text.Trim = String.Empty Then
                    stNoteValue = "'" & SQLQuoteSecure(Me.TB_Notes.Text.Trim) & "'"
                Else
                    stNoteValue = SQLNULL
                End If
                Dim stCommand As String
                Select Case Me.eFormType
                    Case BddMod.FormType.RequestAdd
                        ' Inserts the list row with Get_BoolToSQL(False) in its flag column and
                        ' the optional note.
                        stCommand = stINSERTINTOSecurityList & SQLQuoteSecure(Me.TB_SecurityList.Text.Trim) & stSQLColumnAndValue & Get_BoolToSQL(False) & stSQLNote & stNoteValue & stParenthesisEnd
                        ExecuteSQLNonQuery(stCommand, oConnection, True, True, True, Nothing, String.Empty)

                        ' Set right after the insert, so closing the form later reloads the parent
                        ' even if the membership update below fails.
                        Me.bOkClick = True
                        ' The new id is read back by name, which works because Set_DataDefault
                        ' rejects names that already exist.
                        Dim iIdList As Integer = Get_SecurityIdListFromBdd(Me.TB_SecurityList.Text.Trim)
                        If Me.alSecurityListUpd.Count > 0 AndAlso iIdList > 0 Then
                            Dim index As Integer = 0
                            Dim oSecurityListUpd As SecurityListUpd
                            ' The queued records were made while iIdListOld was 0, so each gets
                            ' the new id. Each item is written back after the change, which is
                            ' needed when SecurityListUpd is a value type.
                            For index = 0 To Me.alSecurityListUpd.Count - 1
                                oSecurityListUpd = Me.alSecurityListUpd.Item(index)
                                oSecurityListUpd.stIdList = iIdList.ToString
                                Me.alSecurityListUpd.Item(index) = oSecurityListUpd
                            Next
                            stCommand = Get_SQLUpdateSecurityList(Me.alSecurityListUpd)
                            Dim stError As String = String.Empty
                            ' A failure here is reported, but the list row inserted above remains.
                            If Not ExecuteSQLNonQuery(stCommand, oConnection, True, False, True, Nothing, stError) Then
                                oMsg.ShowDialog(oRM.GetString("ID_22174") & Environment.NewLine & Environment.NewLine & stError, "ID_22172", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        End If
                        ' Reports the saved list's name and its count of securities, taken from
                        ' the rows in the right grid before it is cleared.
                        Me.L_LastData.Text = oRM.GetString("ID_22228") & " " _
                                            & Me.TB_SecurityList.Text.Trim _
                                            & SpaceEx(2) _
                                            & oRM.GetString("ID_21360") _
                                            & SpaceEx(2) _
                                            & CStr(Me.DGV_SecurityList.Rows.Count) _
                                            & SpaceEx(2) _
                                            & oRM.GetString("ID_22227")
                        Presentation_LastDataAdd(Me.L_LastData)

                        ' Resets the fields, the queues and the right grid so the next list starts
                        ' empty while the dialog stays open.
                        Me.TB_SecurityList.Text = String.Empty
                        Me.TB_Notes.Text = String.Empty

                        Me.alSecurityUse = New ArrayList
                        Me.alSecurityListUpd = New ArrayList
                        Me.DGV_SecurityList.Rows.Clear()
                    Case BddMod.FormType.ModifyName
                        ' The name and note update ends with ";" and the queued membership changes
                        ' follow on the next line, so they run as one batch.
                        stCommand = stUNITARYUPDATESecurityList & SQLQuoteSecure(Me.TB_SecurityList.Text.Trim) & stSQLColumnAndNote & stNoteValue & stSQLWHEREID & CStr(Me.iIdListOld) & ";"
                        stCommand = stCommand & System.Environment.NewLine & Get_SQLUpdateSecurityList(Me.alSecurityListUpd)
                        Dim stError As String = String.Empty
                        If Not ExecuteSQLNonQuery(stCommand, oConnection, True, False, True, Nothing, stError) Then
                            oMsg.ShowDialog(oRM.GetString("ID_22174") & Environment.NewLine & Environment.NewLine & stError, "ID_22172", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        ' The parent and the plugins are refreshed even when the batch failed, and
                        ' then the dialog closes.
                        oSelectSecurityParent.LoadSelectSecurity(False, False, oSelectSecurityParent.TreeViewSecurity.SelectedNode, True)
                        Update_PluginData(RefreshType.All, String.Empty)
                        Me.Close()
                End Select
            Else
                oMsg.ShowDialog(oRM.GetString("ID_22202"), oRM.GetString("ID_22204"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "ID_22191", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub Set_CancelClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Me.Close()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "ID_22191", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the selected rows of the left grid into the list grid. Each id not yet used is queued
    ''' as an Insert against iIdListOld; ids already used are skipped. The grid is then sorted by
    ''' name.
    ''' </summary>
    Private Sub Set_Row()
        Try
            Dim oSecurityStock As SecurityStock
            Dim oSecurityListUpd As SecurityListUpd

            For Each oRow As DataGridViewRow In Me.DGV_SecurityAll.SelectedRows
                Dim iIdSecurity As Integer = CInt(oRow.Cells(Me.DGV_SecurityAll_id_s.Index).Value)
                If Not Me.alSecurityUse.Contains(iIdSecurity) Then
                    Me.alSecurityUse.Add(iIdSecurity)

                    oSecurityListUpd.UpdateKind = BddMod.UpdateType.Insert
                    oSecurityListUpd.stIdList = Me.iIdListOld.ToString
                    oSecurityListUpd.stIdSecurity = oRow.Cells(Me.DGV_SecurityAll_id_s.Index).Value.ToString
                    Me.alSecurityListUpd.Add(oSecurityListUpd)

                    oSecurityStock = oRow.Tag
                    Me.DGV_SecurityList.Rows.Add()
                    ' Rows.Count - 1 addresses the row just added at the end, before the sort
                    ' below reorders the grid.
                    Me.DGV_SecurityList.Rows(Me.DGV_SecurityList.Rows.Count - 1).Cells(Me.DGV_SecurityList_id_s.Index).Value = oSecurityStock.iIdSecurity
                    Me.DGV_SecurityList.Rows(Me.DGV_SecurityList.Rows.Count - 1).Cells(Me.DGV_SecurityList_f_d.Index).Value = oSecurityStock.stName
                    Me.DGV_SecurityList.Rows(Me.DGV_SecurityList.Rows.Count - 1).Cells(Me.DGV_SecurityList_id_is.Index).Value = oSecurityStock.stISIN
                    Me.DGV_SecurityList.Rows(Me.DGV_SecurityList.Rows.Count - 1).Cells(Me.DGV_SecurityAll_p.Index).Value = oSelectSecurityParent.Get_SecurityIcon(oIcon.ImageList_s, oSecurityStock, String.Empty)
                End If
            Next
            Me.DGV_SecurityList.Sort(Me.DGV_SecurityList_f_d, System.ComponentModel.ListSortDirection.Ascending)
            DGV_RowDefaultDeselect(Me.DGV_SecurityList)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "ID_22191", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub Set_ListSecuritySelect(ByVal sender As Object, ByVal e As EventArgs)
        Me.Set_Row()
    End Sub
    ''' <summary>
    ''' A drag starts only when the mouse goes down on a row that is already selected. The payload
    ''' is an empty string because the drop handler reads the selection, not the dragged data.
    ''' </summary>
    Private Sub Set_DragSecuritySelect(ByVal sender As Object, ByVal e As MouseEventArgs)
        Try
            Dim hit As DataGridView.HitTestInfo = Me.DGV_SecurityAll.HitTest(e.X, e.Y)
            If hit.RowIndex >= 0 AndAlso Me.DGV_SecurityAll.Rows(hit.RowIndex).Selected Then
                Me.DGV_SecurityList.AllowDrop = True
                Me.DGV_SecurityAll.DoDragDrop(String.Empty, DragDropEffects.Copy)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "ID_22191", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub Set_DragSecurityEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        ' Every drag entering the list grid is accepted as a copy.
        e.Effect = DragDropEffects.Copy
    End Sub
    Private Sub Set_DragSecurityDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        ' Flags the drop so the next mouse move over the list grid clears the source selection.
        bDragOnTop = True
        Me.Set_Row()
    End Sub
    Private Sub Set_DragSecurityMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If bDragOnTop Then
            DGV_RowDefaultDeselect(Me.DGV_SecurityAll)
            bDragOnTop = False
        End If
    End Sub
    ''' <summary>
    ''' Removes the selected rows from the list grid, frees their ids for reuse and queues a Delete
    ''' for each against iIdListOld.
    ''' </summary>
    Private Sub Set_ListSecurityUnselect()
        Try
            Dim iIdSecurity As Integer
            Dim oSecurityListUpd As SecurityListUpd

            For Each oRow As DataGridViewRow In Me.DGV_SecurityList.SelectedRows
                iIdSecurity = CInt(oRow.Cells(Me.DGV_SecurityList_id_s.Index).Value)
                Me.alSecurityUse.Remove(iIdSecurity)

                oSecurityListUpd.UpdateKind = BddMod.UpdateType.Delete
                oSecurityListUpd.stIdList = Me.iIdListOld.ToString
                oSecurityListUpd.stIdSecurity = oRow.Cells(Me.DGV_SecurityAll_id_s.Index).Value.ToString
                Me.alSecurityListUpd.Add(oSecurityListUpd)

                Me.DGV_SecurityList.Rows.Remove(oRow)

            Next
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "ID_22191", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub Set_ListSecurityDeselect(ByVal sender As Object, ByVal e As EventArgs)
        Me.Set_ListSecurityUnselect()
    End Sub
    ''' <summary>
    ''' The grid raises this event for each selected row. Every built-in delete is cancelled, and
    ''' the removal runs once, for the last selected row, so the whole selection is removed and
    ''' queued a single time.
    ''' </summary>
    Private Sub Delete_SecurityList(ByVal sender As Object, ByVal e As DataGridViewRowCancelEventArgs)
        e.Cancel = True
        If e.Row Is Me.DGV_SecurityList.SelectedRows(Me.DGV_SecurityList.SelectedRows.Count - 1) Then Me.Set_ListSecurityUnselect()

    End Sub
    Private Sub Set_EraseSearch(ByVal sender As Object, ByVal e As EventArgs)
        ' Clearing the filter and rebuilding shows every stock security again.
        Me.TB_Search.Text = String.Empty
        Refresh_DGVSecurityAll()
    End Sub
    Private Sub Set_RefreshSearch(ByVal sender As Object, ByVal e As EventArgs)
        Refresh_DGVSecurityAll()
    End Sub
    Private Sub Set_KeyPressDefault(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Enter in the name box is passed to TB_KeyEnterToTab.
        TB_KeyEnterToTab(e)
    End Sub
    Private Sub Set_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            ' Enter, character 13, in the search box runs the filter; marking it handled keeps the
            ' key from reaching the text box.
            If e.KeyChar = Convert.ToChar(13) Then
                e.Handled = True
                Refresh_DGVSecurityAll()
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "ID_22191", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
End Class
