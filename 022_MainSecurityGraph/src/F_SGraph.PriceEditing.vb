' Handles the price grid, date range and graph controls of the security graph form: editing,
' adding and deleting prices, saving the grid's column layout and scale choices, and switching the
' price display format. The price-editing and deletion actions run only when bMainForm is True,
' where the parent form is an F_SFollow. Elsewhere, graph options come from the bSecurityFollowed*
' fields instead of the stored settings. bGlobalInProgress makes handlers ignore changes made by
' code, and bDateEdited records that a user changed a date picker. bDeSelectOnLostFocusMain is
' cleared while a dialog is open so the grid keeps its selection, then restored, in the Catch
' blocks too.
Imports ZedGraph
Imports GesFineBdd.BddMod
Imports GesFineClass.ConstantFct
Imports GesFineClass.StringFct
Imports GesFineClass.DateAndTimeFct
Imports System.IO

Partial Public Class F_SGraph
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by the ValueChanged handlers when bGlobalInProgress is False, and by the CloseUp
    ''' handlers. The Leave handlers redraw only while it is True and clear it when done, so leaving
    ''' a picker without a change does nothing.
    ''' </summary>
    Private bDateEdited As Boolean

    ''' <summary>
    ''' Outside the main form the flag comes from bSecurityFollowedShowAlert; in the main form it is
    ''' read from the stored settings, so the graph follows the saved preference.
    ''' </summary>
    Private Sub ShowAlert_Click(ByVal sender As Object, ByVal e As EventArgs)

        If bMainForm = False Then
            Graph_ShowAlert(graphique, bSecurityFollowedShowAlert)
        Else
            Graph_ShowAlert(graphique, GetXml_KeyBoolean(XmlDocReference, f.ao(-2035305021), f.ao(-2035306770)))
        End If

    End Sub

    ''' <summary>
    ''' Same choice as ShowAlert_Click: the field outside the main form, the stored setting inside
    ''' it.
    ''' </summary>
    Private Sub ShowOperation_Click(ByVal sender As Object, ByVal e As EventArgs)

        If bMainForm = False Then
            Graph_ShowOperation(graphique, bSecurityFollowedShowOperation)
        Else
            Graph_ShowOperation(graphique, GetXml_KeyBoolean(XmlDocReference, f.ao(-2035305000), f.ao(-2035306770)))
        End If

    End Sub

    ''' <summary>
    ''' Keeps the stored setting and the options panel in step with the split button: checked saves
    ''' True and shows Panel2, any other state saves False and collapses it.
    ''' </summary>
    Private Sub chk_VisuStreaming_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs)

        Try
            If ToolStripSplitButton2.CheckState = CheckState.Checked Then
                SetXml_KeyValue(f.ao(-2035317271), True, f.ao(-2035306770))
                SplitContainerOption.Panel2Collapsed = False
            Else
                SetXml_KeyValue(f.ao(-2035317271), False, f.ao(-2035306770))
                SplitContainerOption.Panel2Collapsed = True
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, f.ao(-2035306770), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Opens F_SP in Modification mode on the selected grid row. Only runs in the main form; with
    ''' no row selected it does nothing. After the dialog returns, strPrice.bNeedUpdateData decides
    ''' whether plugin data is reloaded.
    ''' </summary>
    Private Sub ModifyPrice()

        Dim iRowIndex As Integer

        Try
            If bMainForm = True Then

                'Ici on est forcement forcement avec un MDI parent
                Dim rowSelected As DataRow = GesFineBdd.BddMod.DGV_Get_DataRowSelected(dgv_Donnees, f.ao(-2035317290), iRowIndex)

                ' DGV_Get_DataRowSelected returns Nothing when there is no selection, and the
                ' whole edit is then skipped.
                If rowSelected IsNot Nothing Then

                    'La ligne est selectionnée
                    Dim frmFollow As F_SFollow = Me.ParentForm
                    ' The row is turned into a Price by Get_PriceStructureFromDataRow before the
                    ' dialog opens, so the dialog edits that value, not the DataRow itself.
                    Dim frmPrice As F_SP
                    Dim strPrice As Price = GesFineBdd.BddMod.Get_PriceStructureFromDataRow(rowSelected)

                    frmPrice = New F_SP
                    frmPrice.eFormType = GesFineBdd.BddMod.FormType.Modification
                    frmPrice.oHandleParent = Me.Handle

                    'Ici on donne l'info a la form enfant de ne plus actualiser l'info du formulaire mere si elle perd le focus
                    bDeSelectOnLostFocusMain = False
                    ' The flag is set back to True on the next line and again in the Catch, so
                    ' lost-focus deselection resumes whether the dialog finishes or throws.
                    frmPrice.Modify(frmFollow, strSecurity, strPrice)
                    'Ici on impose de remettre cette propriete true où que ca passe ou ca casse
                    bDeSelectOnLostFocusMain = True

                    If strPrice.bNeedUpdateData = True Then
                        ' The scroll position is read before Update_PluginData rebuilds the rows.
                        ' It is restored only if it is still below the new row count: e.g. first
                        ' row 40 with 30 rows after reload leaves the grid at its default
                        ' position.
                        Dim iFirstRow As Integer = dgv_Donnees.FirstDisplayedScrollingRowIndex
                        Update_PluginData(GesFineBdd.BddMod.RefreshType.AllData, String.Empty)
                        If iFirstRow < dgv_Donnees.Rows.Count AndAlso dgv_Donnees.Rows.Count > 0 Then dgv_Donnees.FirstDisplayedScrollingRowIndex = iFirstRow
                    End If

                End If

            End If
        Catch ex As Exception
            ' Covers an exception thrown while the flag was False, which would otherwise leave the
            ' grid never deselecting on lost focus.
            bDeSelectOnLostFocusMain = True
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, f.ao(-2035306770), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try


    End Sub

    Private Sub ModifyPrice_Click(ByVal sender As Object, ByVal e As EventArgs)
        ModifyPrice()
    End Sub

    ''' <summary>
    ''' Needs a security with iIdSecurity above 0, otherwise an information message is shown
    ''' instead. Unlike ModifyPrice it neither clears bDeSelectOnLostFocusMain nor restores the
    ''' scroll position after the reload.
    ''' </summary>
    Private Sub AddPrice_Click(ByVal sender As Object, ByVal e As EventArgs)

        Try

            If bMainForm = True Then

                'Ici on est forcement forcement avec un MDI parent
                If strSecurity.iIdSecurity > 0 Then

                    'On a choisi un Sec. avec le Combo en Add
                    Dim frmFollow As F_SFollow = Me.ParentForm
                    Dim frmPrice As F_SP
                    Dim strPrice As Price

                    strPrice = New Price
                    frmPrice = New F_SP
                    frmPrice.eFormType = GesFineBdd.BddMod.FormType.Add
                    frmPrice.oHandleParent = Me.Handle

                    ' A new empty Price is passed, and its bNeedUpdateData is read afterwards to
                    ' decide on a reload.
                    frmPrice.Add(frmFollow, strSecurity, strPrice)

                    If strPrice.bNeedUpdateData = True Then
                        'Il faut recharger tout les plugins col si ils sont affichés
                        Update_PluginData(GesFineBdd.BddMod.RefreshType.AllData, String.Empty)
                    End If
                Else
                    ' Reached when no security is chosen, e.g. iIdSecurity 0.
                    oMsg.ShowDialog(oRM.GetString(f.ao(-2035316145)), oRM.GetString(f.ao(-2035315961)), MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, f.ao(-2035306770), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the selected price after a Yes/No confirmation that shows the row's date. It then
    ''' reloads the followed list, the graph and the plugins, and tries to put scroll and selection
    ''' back where they were.
    ''' </summary>
    Private Sub DeletePrice_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim iRowIndex As Integer
        Dim strSQL As String

        Try

            If bMainForm = True Then

                'Ici on est forcement forcement avec un MDI parent
                Dim frmFollow As F_SFollow = Me.ParentForm
                Dim rowSelected As DataRow = GesFineBdd.BddMod.DGV_Get_DataRowSelected(dgv_Donnees, f.ao(-2035317290), iRowIndex)

                If rowSelected IsNot Nothing Then

                    'Ici on donne l'info a la form enfant de ne plus actualiser l'info du formulaire mere si elle perd le focus
                    bDeSelectOnLostFocusMain = False

                    ' Button2 is the default, so pressing Enter answers No. The row's date value
                    ' is cast with CType; a value that is not a date throws and goes to the Catch.
                    If oMsg.ShowDialog(String.Format(oRM.GetString(f.ao(-2035317312)), CType(rowSelected.Item(f.ao(-2035304937)), Date).ToShortDateString), oRM.GetString(f.ao(-2035315731)), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                        'Ici l'utilisateur est sur de vouloir la supprimé
                        Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, f.ao(-2035306929)), f.ao(-2035306947), f.ao(-2035306963), {oRM.GetString(f.ao(-2035306984)), True})

                        ' The statement is built by concatenation from the security id and the
                        ' row's date, converted with FormatDate_DateToBdd rather than by a plain
                        ' ToString.
                        strSQL = f.ao(-2035317331) & strSecurity.iIdSecurity & f.ao(-2035317370) & FormatDate_DateToBdd(CType(rowSelected.Item(f.ao(-2035304937)), Date)) & f.ao(-2035317643)
                        ExecuteSQLNonQuery(strSQL, oConnection, True, True, True, Nothing, String.Empty)

                        ' Read before any reload, because both load paths below rebuild the grid
                        ' rows.
                        Dim iFirstRow As Integer = dgv_Donnees.FirstDisplayedScrollingRowIndex

                        'Ici le truc c'est que faire sans recharger toutes les données. Vu la quantité dans le temps cela risque de ramer
                        'En plus si il y a une tendance active alors il faut tout reloader vu que on change la derniere date suivi et la valeur de la derniere contrainte
                        If iRowIndex > 0 Then
                            ' Any row index other than 0 takes SecurityFollowedReload with the
                            ' tree from the plugin and the stored display options; index 0 goes to
                            ' the full SecurityFollowedLoad below.
                            SecurityFollowedReload(Me, DirectCast((DirectCast(Get_Plugin(f.ao(-2035305164), True), PluginUIInterface.IPlugin)).ReturnControlOfItems, TreeView), f.ao(-2035305185), f.ao(-2035305203), f.ao(-2035309475), f.ao(-2035304966), f.ao(-2035309493), GesFineBdd.BddMod.RefreshType.AllData, GetXml_KeyBoolean(XmlDocReference, f.ao(-2035304985), f.ao(-2035306770)), GetXml_KeyBoolean(XmlDocReference, f.ao(-2035305000), f.ao(-2035306770)), GetXml_KeyBoolean(XmlDocReference, f.ao(-2035305021), f.ao(-2035306770)), GetXml_KeyBoolean(XmlDocReference, f.ao(-2035305037), f.ao(-2035306770)))
                        Else
                            SecurityFollowedLoad(GesFineBdd.BddMod.RefreshType.AllData, True)
                        End If

                        ' The graph is reloaded after the followed list, for the same security id.
                        SecurityGraphLoad(GesFineBdd.BddMod.RefreshType.AllData, strSecurity.iIdSecurity)

                        Update_PluginDone(f.ao(-2035306770))
                        ' -1 means no row was displayed, so nothing is restored then.
                        If iFirstRow > -1 AndAlso dgv_Donnees.Rows.Count > 0 Then dgv_Donnees.FirstDisplayedScrollingRowIndex = iFirstRow
                        ' Reselects the same position if it still exists: deleting row 5 of 6
                        ' leaves rows 0 to 4, so nothing is selected.
                        If iRowIndex < dgv_Donnees.Rows.Count Then dgv_Donnees.Rows(iRowIndex).Selected = True

                        ' Same plugin sub-module as the call before the SQL, with a different
                        ' member and the single argument True, made only after all reloads are
                        ' done.
                        Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, f.ao(-2035306929)), f.ao(-2035306947), f.ao(-2035308345), {True})

                    End If

                    ' Restored after the confirmation whether the answer was Yes or No.
                    bDeSelectOnLostFocusMain = True
                End If

            End If
        Catch ex As Exception
            bDeSelectOnLostFocusMain = True
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, f.ao(-2035306770), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes every price of the current security after confirmation. AndAlso means the dialog is
    ''' not shown at all when iIdSecurity is 0 or less. The security name is shown upper-cased in
    ''' the message.
    ''' </summary>
    Private Sub DeleteAllPrices_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim strSQL As String

        Try

            If bMainForm = True Then

                If strSecurity.iIdSecurity > 0 AndAlso oMsg.ShowDialog(String.Format(oRM.GetString(f.ao(-2035317652)), strSecurity.stName.ToUpper), oRM.GetString(f.ao(-2035315731)), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                    'Ici l'utilisateur est sur de vouloir la supprimé
                    Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, f.ao(-2035306929)), f.ao(-2035306947), f.ao(-2035306963), {oRM.GetString(f.ao(-2035306984)), True})

                    ' The security id appears twice in the statement, around the fixed fragments
                    ' and the literal 2.
                    strSQL = f.ao(-2035317331) & strSecurity.iIdSecurity & f.ao(-2035317671) & strSecurity.iIdSecurity & f.ao(-2035317712) & 2 & f.ao(-2035306396)
                    ExecuteSQLNonQuery(strSQL, oConnection, True, True, True, Nothing, String.Empty)

                    ' Get_Split runs before the followed list and graph reloads. Unlike
                    ' DeletePrice_Click, neither scroll position nor bDeSelectOnLostFocusMain is
                    ' handled here.
                    Get_Split()
                    SecurityFollowedLoad(GesFineBdd.BddMod.RefreshType.AllData, True)
                    SecurityGraphLoad(GesFineBdd.BddMod.RefreshType.AllData, strSecurity.iIdSecurity)

                    Update_PluginDone(f.ao(-2035306770))
                    Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, f.ao(-2035306929)), f.ao(-2035306947), f.ao(-2035308345), {True})
                End If

            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, f.ao(-2035306770), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Mouse-down selection is left to the shared grid helper; ModifyPrice and DeletePrice_Click
    ''' then act on whatever row it leaves selected.
    ''' </summary>
    Private Sub dgv_Follow_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        GesFineBdd.BddMod.DGV_SelectMouseRight(dgv_Donnees, e)
    End Sub

    Private Sub dgv_Follow_LostFocus(ByVal sender As Object, ByVal e As EventArgs)
        ' Turning MultiSelect off and back on is how the selection is dropped when the grid loses
        ' focus. It is skipped while a dialog has set the flag to False, so the row being edited
        ' or deleted stays selected.
        If bDeSelectOnLostFocusMain = True Then
            dgv_Donnees.MultiSelect = False
            dgv_Donnees.MultiSelect = True
        End If
    End Sub

    ''' <summary>
    ''' Reads the stored layout string, updates the entry for this column's index with its new
    ''' width, and writes the string back. Skipped during bGlobalInProgress so layout changes made
    ''' by code are not saved.
    ''' </summary>
    Private Sub dgv_Follow_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)

        If bGlobalInProgress = False Then
            Dim strDisplay As String = GetXml_KeyString(XmlDocReference, f.ao(-2035315743), f.ao(-2035306770))
            DGV_Set_DisplayColumnWidth(strDisplay, e.Column.Index, e.Column.Width)
            SetXml_KeyValue(f.ao(-2035315743), strDisplay, f.ao(-2035306770))
        End If

    End Sub

    ''' <summary>
    ''' Same read-update-write cycle as the width handler, but rebuilt from the display order of all
    ''' columns.
    ''' </summary>
    Private Sub dgv_Follow_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)

        If bGlobalInProgress = False Then
            Dim strDisplay As String = GetXml_KeyString(XmlDocReference, f.ao(-2035315743), f.ao(-2035306770))
            DGV_Set_DisplayColumnIndex(dgv_Donnees.Columns, strDisplay)
            SetXml_KeyValue(f.ao(-2035315743), strDisplay, f.ao(-2035306770))
        End If

    End Sub

    ''' <summary>
    ''' Saves the scale as an Integer only in the main form, then lets Get_DateMinDTP set the
    ''' pickers from the combo value and redraws. A non-numeric SelectedValue makes CInt throw,
    ''' which is reported by the Catch.
    ''' </summary>
    Private Sub cbo_SelectScale_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs)

        Try
            If bGlobalInProgress = False Then
                If bMainForm = True Then SetXml_KeyValue(f.ao(-2035304017), CInt(ComboDate1.SelectedValue), f.ao(-2035306770))
                Get_DateMinDTP(TxtDate1, ComboDate1.SelectedValue, TxtDate2, bGlobalInProgress, False)
                GraphRefresh(PGraphPrice.None, True)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, f.ao(-2035306770), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Counterpart for the maximum: both combo values and both pickers go to Get_DateMaxDTP before
    ''' the redraw.
    ''' </summary>
    Private Sub cbo_ScaleMax_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs)

        Try
            If bGlobalInProgress = False Then
                If bMainForm = True Then SetXml_KeyValue(f.ao(-2035304031), CInt(ComboDate2.SelectedValue), f.ao(-2035306770))
                Get_DateMaxDTP(TxtDate1, ComboDate1.SelectedValue, TxtDate2, ComboDate2.SelectedValue, bGlobalInProgress, False)
                GraphRefresh(PGraphPrice.None, True)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, f.ao(-2035306770), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Raises bGlobalInProgress while it changes the picker and combo, so their own handlers ignore
    ''' those changes. It clamps the minimum to the maximum: min 10 March with max 5 March becomes 5
    ''' March.
    ''' </summary>
    Private Sub dtp_GDateMin_Leave(ByVal sender As Object, ByVal e As EventArgs)

        Try
            If bGlobalInProgress = False AndAlso bDateEdited = True Then
                bGlobalInProgress = True
                If TxtDate1.Value.Date > TxtDate2.Value.Date Then
                    TxtDate1.Value = TxtDate2.Value.Date
                End If
                ' Index 0 is selected whenever a date has been entered by hand in this picker.
                ComboDate1.SelectedIndex = 0
                ComboDate1.Refresh()
                ' Cleared before GraphRefresh runs. If anything throws, the Catch clears it too,
                ' and bDateEdited stays True, so the next Leave tries again.
                bGlobalInProgress = False
                GraphRefresh(PGraphPrice.None, True)
                bDateEdited = False
            End If
        Catch ex As Exception
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, f.ao(-2035306770), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Mirror of the minimum Leave: a maximum earlier than the minimum is raised to it. The minimum
    ''' is then recomputed from ComboDate1 against the new maximum before the redraw.
    ''' </summary>
    Private Sub dtp_GDateMax_Leave(ByVal sender As Object, ByVal e As EventArgs)

        Try
            If bGlobalInProgress = False AndAlso bDateEdited = True Then
                bGlobalInProgress = True
                If TxtDate2.Value.Date < TxtDate1.Value.Date Then
                    TxtDate2.Value = TxtDate1.Value.Date
                End If
                ComboDate2.SelectedIndex = 0
                ComboDate2.Refresh()
                bGlobalInProgress = False
                Get_DateMinDTP(TxtDate1, ComboDate1.SelectedValue, TxtDate2, bGlobalInProgress, False)
                GraphRefresh(PGraphPrice.None, True)
                bDateEdited = False
            End If
        Catch ex As Exception
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, f.ao(-2035306770), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Only changes not made by code mark the date as edited.
    ''' </summary>
    Private Sub dtp_GDateMin_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        If bGlobalInProgress = False Then bDateEdited = True
    End Sub

    Private Sub dtp_GDateMax_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        If bGlobalInProgress = False Then bDateEdited = True
    End Sub

    ''' <summary>
    ''' Re-attaches the handler removed in DropDown and forces bDateEdited so that closing the calendar
    ''' always redraws, even if the same date was picked again. The Leave handler uses neither
    ''' sender nor e, so Nothing is passed.
    ''' </summary>
    Private Sub dtp_GDateMin_CloseUp(ByVal sender As Object, ByVal e As EventArgs)

        AddHandler TxtDate1.ValueChanged, AddressOf dtp_GDateMin_ValueChanged
        bDateEdited = True

        'Ici on force un update du graphe
        dtp_GDateMin_Leave(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Same sequence as the minimum picker's CloseUp, applied to TxtDate2: re-attach, mark edited,
    ''' then run Leave to redraw at once.
    ''' </summary>
    Private Sub dtp_GDateMax_CloseUp(ByVal sender As Object, ByVal e As EventArgs)

        AddHandler TxtDate2.ValueChanged, AddressOf dtp_GDateMax_ValueChanged
        bDateEdited = True

        'Ici on force un update du graphe
        dtp_GDateMax_Leave(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Detaches ValueChanged while the calendar is open, so browsing months does not set
    ''' bDateEdited; CloseUp attaches it again.
    ''' </summary>
    Private Sub dtp_GDateMin_DropDown(ByVal sender As Object, ByVal e As EventArgs)
        RemoveHandler TxtDate1.ValueChanged, AddressOf dtp_GDateMin_ValueChanged
    End Sub

    Private Sub dtp_GDateMax_DropDown(ByVal sender As Object, ByVal e As EventArgs)
        RemoveHandler TxtDate2.ValueChanged, AddressOf dtp_GDateMax_ValueChanged
    End Sub

    ''' <summary>
    ''' Both date pickers pass key presses to the shared Enter-to-Tab helper.
    ''' </summary>
    Private Sub dtp_GDateMin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        GesFineBdd.BddMod.TB_KeyEnterToTab(e)
    End Sub

    Private Sub dtp_GDateMax_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        GesFineBdd.BddMod.TB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' In the main form the curve choice is saved through Get_GraphCriteria and the operations flag
    ''' is read from the settings; otherwise bSecurityFollowedShowOperation is used. Nothing happens
    ''' during bGlobalInProgress.
    ''' </summary>
    Private Sub cbo_SelectGraph_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

        If bGlobalInProgress = False Then

            If bMainForm = True Then
                SetXml_KeyValue(f.ao(-2035304194), Get_GraphCriteria(Me), f.ao(-2035306770))
                Graph_SelectCurve(graphique, ComboClasses, GetXml_KeyBoolean(XmlDocReference, f.ao(-2035305000), f.ao(-2035306770)))
            Else
                Graph_SelectCurve(graphique, ComboClasses, bSecurityFollowedShowOperation)
            End If

            'Ici on resize les axes
            oToolGraph.Graph_ZoomEvent(graphique, False)

        End If

    End Sub

    ''' <summary>
    ''' Reloads the price graph with the chosen format. Outside the main form, the names passed are
    ''' fixed prefixes followed by the security id and the options come from the fields. In the main
    ''' form the names are fixed, the options come from the stored settings, and the plugin call and
    ''' MainPluginRefresh surround the load.
    ''' </summary>
    Private Sub Graph_ChangePriceFormat(ByVal ePriceFormat As PGraphPrice)

        If bGlobalInProgress = False Then

            If bMainForm = False Then
                GraphPriceLoad(Me, f.ao(-2035305081) & strSecurity.iIdSecurity, f.ao(-2035305354) & strSecurity.iIdSecurity, f.ao(-2035305372) & strSecurity.iIdSecurity, f.ao(-2035305389) & strSecurity.iIdSecurity, f.ao(-2035305407) & strSecurity.iIdSecurity, GesFineBdd.BddMod.RefreshType.AllData, ePriceFormat, bSecurityFollowedShowTips, bSecurityFollowedShowOperation, bSecurityFollowedShowAlert, bSecurityFollowedShowStep)
            Else
                Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, f.ao(-2035306929)), f.ao(-2035306947), f.ao(-2035306963), {oRM.GetString(f.ao(-2035306984)), True})
                GraphPriceLoad(Me, f.ao(-2035305185), f.ao(-2035305203), f.ao(-2035309475), f.ao(-2035304966), f.ao(-2035309493), GesFineBdd.BddMod.RefreshType.AllData, ePriceFormat, GetXml_KeyBoolean(XmlDocReference, f.ao(-2035304985), f.ao(-2035306770)), GetXml_KeyBoolean(XmlDocReference, f.ao(-2035305000), f.ao(-2035306770)), GetXml_KeyBoolean(XmlDocReference, f.ao(-2035305021), f.ao(-2035306770)), GetXml_KeyBoolean(XmlDocReference, f.ao(-2035305037), f.ao(-2035306770)))
                'Ici uniquement si on a le Mdi parent
                MainPluginRefresh()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Each EnterToTab handler is the same: the key event goes to CB_KeyEnterToTab.
    ''' </summary>
    Private Sub EnterToTab1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        GesFineBdd.BddMod.CB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Each Format click maps to one PGraphPrice value and goes through Graph_ChangePriceFormat, so
    ''' the bGlobalInProgress check and main-form handling apply to all of them.
    ''' </summary>
    Private Sub Format0Decimal_Click(ByVal sender As Object, ByVal e As EventArgs)
        Graph_ChangePriceFormat(PGraphPrice.Format_Monetaire_0Decimal)
    End Sub

    Private Sub EnterToTab2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        GesFineBdd.BddMod.CB_KeyEnterToTab(e)
    End Sub

    Private Sub Format1Decimal_Click(ByVal sender As Object, ByVal e As EventArgs)
        Graph_ChangePriceFormat(PGraphPrice.Format_Monetaire_1Decimal)
    End Sub

    Private Sub EnterToTab3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        GesFineBdd.BddMod.CB_KeyEnterToTab(e)
    End Sub

    Private Sub Format2Decimal_Click(ByVal sender As Object, ByVal e As EventArgs)
        Graph_ChangePriceFormat(PGraphPrice.Format_Monetaire_2Decimal)
    End Sub

    Private Sub EnterToTab4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        GesFineBdd.BddMod.CB_KeyEnterToTab(e)
    End Sub

    Private Sub Format3Decimal_Click(ByVal sender As Object, ByVal e As EventArgs)
        Graph_ChangePriceFormat(PGraphPrice.Format_Monetaire_3Decimal)
    End Sub

    Private Sub EnterToTab5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        GesFineBdd.BddMod.CB_KeyEnterToTab(e)
    End Sub

    Private Sub Format4Decimal_Click(ByVal sender As Object, ByVal e As EventArgs)
        Graph_ChangePriceFormat(PGraphPrice.Format_Monetaire_FourDecimal)
    End Sub

    Private Sub EnterToTab6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        GesFineBdd.BddMod.CB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' The adaptive format takes the same reload path as the fixed-decimal formats.
    ''' </summary>
    Private Sub FormatAdaptative_Click(ByVal sender As Object, ByVal e As EventArgs)
        Graph_ChangePriceFormat(PGraphPrice.Format_Monetaire_Adaptative)
    End Sub

    ''' <summary>
    ''' Last of the identical Enter-to-Tab handlers.
    ''' </summary>
    Private Sub EnterToTab7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        GesFineBdd.BddMod.CB_KeyEnterToTab(e)
    End Sub

End Class
