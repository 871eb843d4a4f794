' Fills the tab area of the security form: it builds the tree of lists for a security, loads the
' security's classifications into a grid, formats alert and classification rows, and keeps the
' navigation tree and the tab control in step. The loaders query a table into the shared
' oDataSetMain and copy its rows into tree nodes or grid rows. LoadtvList removes its table
' afterward, while LoadDgv_Security leaves its table in place. The row formatters and the list
' loader store the source value in the row or node Tag. Selecting a navigation node opens the tab
' page of the same name and relabels the validation button as Next or End, while changing tabs
' selects the node at the same index. Every method catches its own exceptions and shows them
' through oMsg.
Imports GesFineBdd.BddMod

Partial Public Class F_S
    Inherits System.Windows.Forms.Form

#Region "Declaration"
    '----------------------------------------------------------------------------------------------------------------------------------------
    Private lc_CursorNode As Boolean
    '----------------------------------------------------------------------------------------------------------------------------------------
#End Region

#Region "TabSecurity"

#Region "Declaration"
    '----------------------------------------------------------------------------------------------------------------------------------------
#End Region

#Region "Procedure"

#Region "Display Funcitons"
    '''<summary>Display SecurityAlert on a row dataGridView</summary>
    Private Sub ShowRow_SecurityAlert(ByRef ro_Target As DataGridViewRow, ByVal SecurityAlert_Source As SecurityAlert, ByVal ScrtStc_Source As SecurityStock)
        Try
            ' The Tag keeps the whole alert, so the row can be read back as a SecurityAlert
            ' without parsing the cell texts.
            ro_Target.Tag = SecurityAlert_Source

            ' The row height comes from the XML reference document, so every alert row has the
            ' same configured height.
            ro_Target.Height = GetXml_KeyInteger(XmlDocReference, c.Dgv_SecurityAlert_RowHeight, String.Empty)

            ro_Target.Cells(tcId.Index).Value = SecurityAlert_Source.iIdAlert
            ro_Target.Cells(tcIdSecurity.Index).Value = SecurityAlert_Source.iIdSecurity
            ' A signal other than Low or Up leaves the signal cell with its previous value.
            Select Case SecurityAlert_Source.oSignal
                Case SASignal.Low : ro_Target.Cells(tcL_Signal.Index).Value = oRM.GetString(c.Sal)
                Case SASignal.Up : ro_Target.Cells(tcL_Signal.Index).Value = oRM.GetString(c.SAu)
            End Select
            ro_Target.Cells(tcL_Period.Index).Value = SecurityAlert_Source.iPeriod & SpaceEx(1) & oRM.GetString(c.Day)
            Select Case SecurityAlert_Source.oTypeValue
                Case SAType.Percent
                    Dim lc_Unit As String
                    ' A percent alert is shown with a percent sign for options and for
                    ' every other kind of security.
                    If ScrtStc_Source.oKind = SKind.Options Then
                        lc_Unit = SpaceEx(1) & "%"
                    Else
                        lc_Unit = SpaceEx(1) & "%"
                    End If
                    ' The value is written raw, followed by the percent unit; for example, 5 gives
                    ' "5 %".
                    ro_Target.Cells(tcL_Value.Index).Value = SecurityAlert_Source.dcValue & lc_Unit
                Case SAType.Value
                    ro_Target.Cells(tcL_Value.Index).Value = FormatNumber_Transaction(SecurityAlert_Source.dcValue, 15, 0, True, True) & SpaceEx(1) & oRM.GetString(c.DevisesCrypt)
            End Select
            ' A Date compared with Nothing tests for the default date, so an alert with no start
            ' date shows an empty cell rather than the minimum date.
            If Not SecurityAlert_Source.dDateBegin = Nothing Then
                ro_Target.Cells(tcL_DateBegin.Index).Value = SecurityAlert_Source.dDateBegin.ToShortDateString
            Else
                ro_Target.Cells(tcL_DateBegin.Index).Value = String.Empty
            End If
            If Not SecurityAlert_Source.dDateEnd = Nothing Then
                ro_Target.Cells(tcL_DateEnd.Index).Value = SecurityAlert_Source.dDateEnd.ToShortDateString
            Else
                ro_Target.Cells(tcL_DateEnd.Index).Value = String.Empty
            End If
            ' The test is strict: an end date of yesterday shows the alert icon and the exceeded
            ' tooltip, while an end date of today, a later date or no end date shows the available
            ' icon.
            If Not SecurityAlert_Source.dDateEnd = Nothing AndAlso SecurityAlert_Source.dDateEnd < Date.Today Then
                ro_Target.Cells(tcL_DateExceeded.Index).Value = oIcon.ImageList_item.Images(c.Dgv_Alert)
                ro_Target.Cells(tcL_DateExceeded.Index).ToolTipText = oRM.GetString(c.DateExceeded)
            Else
                ro_Target.Cells(tcL_DateExceeded.Index).Value = oIcon.ImageList_item.Images(c.Dgv_Alert_Failed)
                ro_Target.Cells(tcL_DateExceeded.Index).ToolTipText = oRM.GetString(c.AlertAvailable)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, c.SelectSecurity, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '''<summary>Display SecurityAlert on a row dataGridView</summary>
#End Region

#Region "TreeList"
    '''<summary>Load TreeList List_Security - Load the treeList With all lists and groupes</summary>
    Private Sub LoadtvList(ByVal ScrtStc_Source As SecurityStock)
        Dim lc_nodekey As String
        Dim lc_List As SecurityList
        Dim lc_ImageKey As String
        Dim lc_Dr As DataRow
        Dim lc_sqlCrit As String
        Try
            ' The tree is cleared first, so a second call replaces the lists instead of adding
            ' them again.
            tvList.Nodes.Clear()

            ' Checked lists are sorted first, then by name. The id is an integer, so the criterion
            ' holds only digits from it.
            lc_sqlCrit = "WHERE T_List.[S_Id_Security]=" & ScrtStc_Source.iIdSecurity & _
                " ORDER BY T_List.[Sl_Checked] DESC, T_List.[S_List] ASC;"

            LoadTableBddInTableDts(c.Table_List, lc_sqlCrit, oConnection, oDataSetMain, Nothing)

            For Each lc_Dr In oDataSetMain.Tables(c.Table_List).Rows
                lc_List.iIdList = lc_Dr.Item(c.Col_Id_List)
                ' The checked flag sets both the list state and the node image, so the two always
                ' agree.
                If CBool(lc_Dr.Item(c.Col_Sl_Checked)) = True Then
                    lc_List.eSList = SList.Checked
                    lc_ImageKey = c.DgvImgChecked
                Else
                    lc_List.eSList = SList.Notchecked
                    lc_ImageKey = c.DgvImgNotChecked
                End If
                lc_List.stList = lc_Dr.Item(c.Col_S_List).ToString
                lc_List.stNote = lc_Dr.Item(c.Col_S_Note).ToString
                ' Each list starts with -1 and Nothing for its single-mode and multi-mode security
                ' selections.
                lc_List.iIdSecurityCheckedSingleMode = -1
                lc_List.htIdSecurityCheckedMultiMode = Nothing

                ' The node key is the list id as text, and the next two lines use that key to
                ' reach the node just added.
                tvList.Nodes.Add(lc_List.iIdList.ToString, lc_List.stList, lc_ImageKey)
                tvList.Nodes(lc_List.iIdList.ToString).Tag = lc_List
                ' List nodes use the main font with bold added to its existing style.
                tvList.Nodes(lc_List.iIdList.ToString).NodeFont = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            Next
            ' The list table is taken out of the shared data set once the nodes hold their own
            ' copies of the values.
            oDataSetMain.Tables.Remove(c.Table_List)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, c.SelectSecurity, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '''<summary> Load TreeList List_Security - Load the treeList With all lists and groupes</summary>

    '''<summary>Fill the dgv_ with the classifications of the security</summary>
    Private Sub LoadDgv_Security(ByVal ScrtStc_Source As SecurityStock)
        Dim lc_dr As DataRow
        Dim lc_Classification As Classification
        Dim lc_NodeText As String
        Dim lc_row As DataRow
        Dim lc_Dgv_row As DataGridViewRow

        Try
            ' The grid is emptied before loading, so if the load fails below, the grid stays empty
            ' rather than showing stale rows.
            Me.tc_Security_dt.Rows.Clear()

            lc_NodeText = "WHERE T_s.[S_Id_Security]=" & ScrtStc_Source.iIdSecurity & " ORDER BY T_s.[S_Name];"

            LoadTableBddInTableDts(c.Table_SecurityStock, lc_NodeText, oConnection, oDataSetMain, Nothing)
            ' Making the sub-classification id the primary key throws if the security has two rows
            ' with the same sub-classification; the catch below then reports it.
            Dim lc_PrimaryKeys(0) As DataColumn

            lc_PrimaryKeys(0) = oDataSetMain.Tables(c.Table_SecurityStock).Columns(c.Col_C_IdSubClassification)
            oDataSetMain.Tables(c.Table_SecurityStock).PrimaryKey = lc_PrimaryKeys


            ' Each row gets the matching top-level node of tvClassification, or the NoneUV text
            ' when no node has that classification id as its key.
            For Each lc_row In oDataSetMain.Tables(c.Table_SecurityStock).Rows
                If Not tvClassification.Nodes(lc_row.Item(c.Col_C_IdClassification).ToString) Is Nothing Then
                    lc_row.Item(c.Col_C_ClassificationNode) = tvClassification.Nodes(lc_row.Item(c.Col_C_IdClassification).ToString)
                Else
                    lc_row.Item(c.Col_C_ClassificationNode) = oRM.GetString(c.NoneUV)
                End If
            Next

            ' The LIKE '%' filter matches any non-null mnemonic, and the rows come back sorted by
            ' mnemonic.
            Dim lc_sr() As DataRow = oDataSetMain.Tables(c.Table_SecurityStock).Select(c.Col_S_Mnemo & " LIKE '%' ", c.Col_S_Mnemo & " ASC")

            For Each lc_dr In lc_sr
                lc_Classification.iClassification = lc_dr.Item(c.Col_C_IdClassification)
                lc_Classification.iSubClassification = lc_dr.Item(c.Col_C_IdSubClassification)
                lc_Classification.stNameCrypted = lc_dr.Item(c.Col_S_List).ToString
                ' A decrypted name is found only when both the classification node and its child
                ' node for the sub-classification exist; otherwise it stays empty.
                If Not tvClassification.Nodes(lc_dr.Item(c.Col_C_IdClassification).ToString) Is Nothing AndAlso Not tvClassification.Nodes(lc_dr.Item(c.Col_C_IdClassification).ToString).Nodes(lc_dr.Item(c.Col_C_IdSubClassification).ToString) Is Nothing Then
                    lc_Classification.stNameDecrypted = tvClassification.Nodes(lc_dr.Item(c.Col_C_IdClassification).ToString).Nodes(lc_dr.Item(c.Col_C_IdSubClassification).ToString).Text
                Else
                    lc_Classification.stNameDecrypted = String.Empty
                End If
                lc_Dgv_row = New DataGridViewRow
                ' CreateCells gives the new row the grid's columns, so ShowRow_Classification can
                ' address cells by column index.
                lc_Dgv_row.CreateCells(tc_Security_dt)
                ShowRow_Classification(lc_Dgv_row, lc_Classification)
                tc_Security_dt.Rows.Add(lc_Dgv_row)
            Next
            ' Deselecting the first visible cell leaves the grid with no cell selected after the
            ' load.
            If Not tc_Security_dt.FirstDisplayedCell Is Nothing Then
                tc_Security_dt.FirstDisplayedCell.Selected = False
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, c.SelectSecurity, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '''<summary>Fill the dgv_ with the classifications of the security</summary>

    '''<summary>Display Classification on a row dataGridView</summary>
    Private Sub ShowRow_Classification(ByRef ro_Target As DataGridViewRow, ByVal Classification_Source As Classification)
        Try
            ro_Target.Tag = Classification_Source

            ' Classification rows reuse the row-height key of the alert grid.
            ro_Target.Height = GetXml_KeyInteger(XmlDocReference, c.Dgv_SecurityAlert_RowHeight, String.Empty)

            ro_Target.Cells(tcl_IdClassification.Index).Value = Classification_Source.iSubClassification
            ' The cell reads as the parent node text, a colon, then the decrypted name. When the
            ' classification has no node, the cell is left unset.
            If Not tvClassification.Nodes(Classification_Source.iClassification.ToString) Is Nothing Then
                ro_Target.Cells(tcL_Classification.Index).Value = tvClassification.Nodes(Classification_Source.iClassification.ToString).Text & SpaceEx(1) & ":" & SpaceEx(1) & Classification_Source.stNameDecrypted
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, c.SelectSecurity, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '''<summary>Display Classification on a row dataGridView</summary>

#End Region

#Region "Event"
    Private Sub tc_Security_tv_Security_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
        Try
            ' Layout is suspended while the tab and node image change, and resumed before the
            ' button text is updated.
            tv_Security.SuspendLayout()


            ' Each navigation node is named after a tab page, so the node name selects the page
            ' and the image shown while the node is selected.
            Select Case e.Node.Name
                Case TpL_Light.Name
                    tc_Security.SelectTab(TpL_Light)
                    e.Node.SelectedImageKey = c.DgvImgAlert

                Case TpSl_Characteristics.Name
                    tc_Security.SelectTab(TpSl_Characteristics)
                    e.Node.SelectedImageKey = c.DgvImgSecurity

                Case TpL_History.Name
                    tc_Security.SelectTab(TpL_History)
                    e.Node.SelectedImageKey = c.DgvImgHistoric

                Case TabPage_Alert.Name
                    tc_Security.SelectTab(TabPage_Alert)
                    e.Node.SelectedImageKey = c.DgvImgBell

                Case TpL_Description.Name
                    tc_Security.SelectTab(TpL_Description)
                    e.Node.SelectedImageKey = c.DgvImgNotChecked

                Case TpSl_Description.Name
                    tc_Security.SelectTab(TpSl_Description)
                    e.Node.SelectedImageKey = c.DgvImgNote
                    tvClassification.LabelEdit = True
                    tvClassification.LabelEdit = False

                Case TpL_Group.Name
                    tc_Security.SelectTab(TpL_Group)
                    e.Node.SelectedImageKey = c.DgvImgTree
                    ' Selecting the group page sets the flag that makes the button below read End,
                    ' whatever the node position.
                    lc_CursorNode = True

            End Select

            tv_Security.ResumeLayout()
            ' In Single or MultipleStep mode, the button reads Next unless the selected node is
            ' the last one or the flag is set. For example, with 7 nodes, index 3 gives Next and
            ' index 6 gives End. Other form types always read End.
            If Me.eFormType = FormType.Single OrElse Me.eFormType = FormType.MultipleStep Then
                If tv_Security.SelectedNode.Index < tv_Security.Nodes.Count - 1 AndAlso Not lc_CursorNode Then
                    btValidEnd.Text = c.loQueLeRelieValid & oRM.GetString(c.Next)
                Else
                    btValidEnd.Text = c.loQueLeRelieValid & oRM.GetString(c.End)
                End If
            Else
                btValidEnd.Text = c.loQueLeRelieValid & oRM.GetString(c.End)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, c.SelectSecurity, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub tc_Security_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' This relies on tree nodes being in the same order as the tab pages. Selecting the
            ' node raises AfterSelect, which selects the same tab again.
            tv_Security.SelectedNode = tv_Security.Nodes(tc_Security.SelectedIndex)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, c.SelectSecurity, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub dgv_clDateExceeded_CellMouseClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Only the History and Alert grids are affected. With no selected node, nothing
            ' happens.
            If Not tv_Security.SelectedNode Is Nothing Then
                Select Case tv_Security.SelectedNode.Name
                    Case TpL_History.Name
                        ' MultiSelect is turned off and back on, so the grid ends with
                        ' multi-selection enabled.
                        dgv_History.MultiSelect = False
                        dgv_History.MultiSelect = True
                    Case TabPage_Alert.Name
                        dgv_SecurityAlert.MultiSelect = False
                        dgv_SecurityAlert.MultiSelect = True
                End Select
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, c.SelectSecurity, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#End Region


#End Region

End Class
