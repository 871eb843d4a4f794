' Handles the events of the budget-versus-actual form: drill-down clicks on the ZedGraph chart,
' the period combos and date pickers of the grid panel and of the percentage panel, the
' third-party filter combo, and column width and column settings persistence. Handlers share the
' form-wide bGlobalInProgress guard, which they check before acting and raise while they change
' controls themselves, so the combo and picker handlers do not trigger each other. Each handler
' first sets the bNeedUpdate… flags for the views it affects, then saves the choice with
' SetXml_KeyValue and recomputes the dates. Only after that does it call
' Update_BR(RefreshType.Initialise), which presumably rebuilds the flagged views.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Linq
Imports System.Data.SQLite
Imports GesFineBdd.BddMod
Imports GesFineClass
Imports PluginUIInterface
Imports ZedGraph
Imports AdvancedDataGridView

Partial Public Class F_BR
    Inherits Form

#Region "Variables de classe"
    ''' <summary>
    ''' Arms the grid panel's date handlers: DTP_DateMin_ValueChanged and DTP_DateMax_ValueChanged
    ''' act only while it is True and clear it after refreshing. It is set by the DropDown handlers
    ''' and by DropDownClosed, so the refresh follows real user interaction with Dt_Debut/Dt_Fin.
    ''' </summary>
    Private bNeedRefreshDate As Boolean
    ''' <summary>
    ''' Same arming flag as bNeedRefreshDate, but for the percentage panel pickers
    ''' Dt_titreDebut/Dt_titreFin and their ValueChanged handlers.
    ''' </summary>
    Private bNeedRefreshDatePer As Boolean
#End Region

#Region "Fonctions Zedgraph"
    ''' <summary>
    ''' Drill-down on a chart click: finds the pane and nearest object under the mouse. For any bar
    ''' except the series labelled with the Ecart resource, it builds a BudgetTag filter (dates,
    ''' nature, category, third parties) and opens the account book. It returns False on every path,
    ''' including errors, so it never reports the click as handled and ZedGraph's own mouse handling
    ''' still runs.
    ''' </summary>
    Private Function GraphTransac_ObjectClick(ByVal Sender As ZedGraphControl, ByVal evt As MouseEventArgs) As Boolean
        Try
            If evt Is Nothing = False Then
                Dim pt As New PointF(CSng(evt.X), CSng(evt.Y))
                Dim oPane As GraphPane = CType(Me.Graph_BR.MasterPane.FindPane(pt), GraphPane)

                If oPane Is Nothing = False Then
                    Dim val_th As Object = Nothing
                    Dim ptIndex As Integer = 0
                    If Graph_FindNearestObject(Me.Graph_BR, oPane, pt, val_th, ptIndex) = True Then
                        If TypeOf val_th Is BarItem AndAlso CType(val_th, BarItem).Label.Text <> My.Resources.Ecart Then
                            Dim oBI As BarItem = CType(val_th, BarItem)
                            Dim oBT As New BudgetTag
                            ' Zooming is switched off while a bar is drilled into, so the click is
                            ' not also taken as the start of a zoom rectangle; the two Else
                            ' branches below turn left-button zoom back on.
                            Me.Graph_BR.ZoomButtons = MouseButtons.None
                            Dim stWhere As String = String.Empty
                            ' The budget programming plugin receives stWhere, and the same
                            ' variable is later passed to Budget_GoToAccountBook as its extra
                            ' filter.
                            CType(Get_Plugin(K_Plugin_Name_BudgetProgramming, True), IPlugin).ReturnCheckedItem(stWhere)
                            Dim stListIdThirdParty As String = String.Empty
                            Get_TagThirdParty(stListIdThirdParty)
                            oBT.stListIdThirdParty = stListIdThirdParty
                            If Me.CHK_Nature.CheckState = CheckState.Checked OrElse Me.CHK_Category.CheckState = CheckState.Checked Then
                                ' The bar's X value is an OLE Automation date marking the start of
                                ' its period; the end is the day before the next period. For
                                ' example, a bar at 1 March gives 31 March in month mode (1 April
                                ' minus one day), and a bar at 1 January gives 31 March in quarter
                                ' mode.
                                Dim dDateMin As Date = Date.FromOADate(CType(oBI.Points.Item(ptIndex).X, Double))
                                Dim dDateMax As Date
                                If Me.RB_Month.Checked = True Then
                                    dDateMax = dDateMin.AddMonths(1).AddDays(-1)
                                ElseIf Me.RB_Quarter.Checked = True Then
                                    dDateMax = dDateMin.AddMonths(3).AddDays(-1)
                                ElseIf Me.RB_Year.Checked = True Then
                                    dDateMax = dDateMin.AddYears(1).AddDays(-1)
                                End If
                                ' Clamps the bar's period to the panel's date range. For example,
                                ' with a range of 15 Jan to 20 Mar and month mode, the January bar
                                ' gives 1–31 Jan, which becomes 15–31 Jan.
                                If dDateMin < Me.Dt_titreDebut.Value.Date Then dDateMin = Me.Dt_titreDebut.Value.Date
                                If dDateMax > Me.Dt_titreFin.Value.Date Then dDateMax = Me.Dt_titreFin.Value.Date
                                oBT.dDateMin = dDateMin
                                oBT.dDateMax = dDateMax
                            End If
                            ' In class mode, bars are not per period, so the whole panel range is
                            ' used; this overrides any dates set just above.
                            If Me.CHK_Class.CheckState = CheckState.Checked Then
                                oBT.dDateMin = Me.Dt_titreDebut.Value.Date
                                oBT.dDateMax = Me.Dt_titreFin.Value.Date
                            End If
                            ' In nature mode, the bar's series label decides: the Depense resource
                            ' label means expenses, and any other label means receipts.
                            If Me.CHK_Nature.CheckState = CheckState.Checked Then
                                If CType(val_th, BarItem).Label.Text = My.Resources.Depense Then
                                    oBT.oNature = Nature.Depenses
                                Else
                                    oBT.oNature = Nature.Recettes
                                End If
                            End If
                            ' Category and class bars carry a Category in their Tag. Kind True
                            ' maps to expenses, and this overrides the nature chosen above when
                            ' both boxes are checked.
                            If Me.CHK_Category.CheckState = CheckState.Checked OrElse Me.CHK_Class.CheckState = CheckState.Checked Then
                                Dim oCat As Category = CType(oBI.Tag, Category)
                                If oCat.Kind = True Then
                                    oBT.oNature = Nature.Depenses
                                Else
                                    oBT.oNature = Nature.Recettes
                                End If
                                oBT.iIdCategory = oCat.iCategory
                                oBT.iIdSubCategory = oCat.iSubCategory
                            End If
                            ' The account is passed as the combo's selected index converted to
                            ' text, not as an account identifier.
                            Budget_GoToAccountBook(oBT, BudgetGroupingBy.NO, Me.CB_Account.SelectedIndex.ToString, False, 0, 0, EnableMultiAccount, stWhere, True, oBT.stListIdThirdParty)
                        Else
                            Me.Graph_BR.ZoomButtons = MouseButtons.Left
                        End If
                    Else
                        Me.Graph_BR.ZoomButtons = MouseButtons.Left
                    End If
                End If
            End If
            Return False
        Catch ex As Exception
            ' The message includes the stack trace; the function still returns False so the chart
            ' keeps working.
            Dim stMsg As String = ex.Message & Environment.NewLine & ex.StackTrace
            oMsg.ShowDialog(stMsg, K_MsgBox_Titre, MessageBoxButtons.OK, MessageBoxIcon.None)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Grid panel validity combo: saves Cbx_dimension's value under K_XML_BudgetValidity, lets
    ''' Get_DateMinDTP recompute Dt_Debut/Dt_Fin from it, and rebuilds. It is ignored while
    ''' bGlobalInProgress is set, for example when a date picker handler resets the combo to index
    ''' 0.
    ''' </summary>
    Private Sub CB_BudgetDesignation_SelectedIndexChanged(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            If bGlobalInProgress = False Then
                bNeedUpdateModBRGrid = True

                SetXml_KeyValue(K_XML_BudgetValidity, CInt(Me.Cbx_dimension.SelectedValue), K_MsgBox_Titre)
                Get_DateMinDTP(Me.Dt_Debut, CInt(Me.Cbx_dimension.SelectedValue), Me.Dt_Fin, bGlobalInProgress, True)

                Update_BR(RefreshType.Initialise)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, K_MsgBox_Titre, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Grid panel period combo: saves Cbx_typeReal's value under K_XML_BudgetPeriod, then
    ''' Get_DateMaxDTP recomputes the pickers from both combo values before the rebuild.
    ''' </summary>
    Private Sub CB_BudgetDate_SelectedIndexChanged(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            If bGlobalInProgress = False Then
                bNeedUpdateModBRGrid = True

                SetXml_KeyValue(K_XML_BudgetPeriod, CInt(Me.Cbx_typeReal.SelectedValue), K_MsgBox_Titre)
                Get_DateMaxDTP(Me.Dt_Debut, CInt(Me.Cbx_dimension.SelectedValue), Me.Dt_Fin, CInt(Me.Cbx_typeReal.SelectedValue), bGlobalInProgress, True)

                Update_BR(RefreshType.Initialise)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, K_MsgBox_Titre, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Start picker of the grid panel. It acts only when armed and not already inside another
    ''' update. While the guard is raised, it pulls the start back to the end date if it passes it
    ''' (start 10 May, end 2 May gives start 2 May) and resets Cbx_dimension. It then releases the
    ''' guard, rebuilds and disarms.
    ''' </summary>
    Private Sub DTP_DateMin_ValueChanged(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            If bGlobalInProgress = False AndAlso bNeedRefreshDate = True Then
                bNeedUpdateModBRGrid = True
                bGlobalInProgress = True

                'Mise à jour depuis Dt_Debut
                If Me.Dt_Debut.Value.Date > Me.Dt_Fin.Value.Date Then Me.Dt_Debut.Value = Me.Dt_Fin.Value.Date
                ' Resetting the combo to its first entry while the guard is raised stops
                ' CB_BudgetDesignation_SelectedIndexChanged from recomputing, and so overwriting,
                ' the dates just picked.
                Me.Cbx_dimension.SelectedIndex = 0
                Me.Cbx_dimension.Refresh()

                bGlobalInProgress = False

                ' The guard must be released before Update_BR, otherwise the rebuild would run
                ' with the form still marked as busy.
                Update_BR(RefreshType.Initialise)
                ' Disarming here means later value changes made by code do not trigger another
                ' rebuild until the user opens the calendar again.
                bNeedRefreshDate = False
            End If
        Catch ex As Exception
            ' Lowers the guard on failure so one error does not leave every guarded handler on the
            ' form disabled.
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, K_MsgBox_Titre, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' End picker of the grid panel, mirroring the start picker: it raises the end to the start
    ''' date if needed and resets Cbx_typeReal under the guard. After releasing the guard, it also
    ''' lets Get_DateMinDTP adjust the start from the validity combo before rebuilding.
    ''' </summary>
    Private Sub DTP_DateMax_ValueChanged(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            If bGlobalInProgress = False AndAlso bNeedRefreshDate = True Then
                bNeedUpdateModBRGrid = True
                bGlobalInProgress = True

                If Me.Dt_Fin.Value.Date < Me.Dt_Debut.Value.Date Then Me.Dt_Fin.Value = Me.Dt_Debut.Value.Date
                Me.Cbx_typeReal.SelectedIndex = 0
                Me.Cbx_typeReal.Refresh()

                bGlobalInProgress = False
                Get_DateMinDTP(Me.Dt_Debut, CInt(Me.Cbx_dimension.SelectedValue), Me.Dt_Fin, bGlobalInProgress, True)

                Update_BR(RefreshType.Initialise)
                Me.bNeedRefreshDate = False
            End If
        Catch ex As Exception
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, K_MsgBox_Titre, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Opening the calendar arms the refresh, unless a programmatic update is running.
    ''' </summary>
    Private Sub dTP_DateMin_DropDown(ByVal Sender As Object, ByVal e As EventArgs)
        If bGlobalInProgress = False Then Me.bNeedRefreshDate = True
    End Sub

    Private Sub dTP_DateMax_DropDown(ByVal Sender As Object, ByVal e As EventArgs)
        If bGlobalInProgress = False Then Me.bNeedRefreshDate = True
    End Sub

    ''' <summary>
    ''' When the calendar closes, the arming handler is also attached to ValueChanged so later edits
    ''' re-arm the refresh. The flag is then forced on and the value handler is called directly with
    ''' Nothing arguments, which it does not use, so the closing choice is applied at once.
    ''' </summary>
    Private Sub DTP_DateMin_DropDownClosed(ByVal Sender As Object, ByVal e As EventArgs)
        AddHandler Me.Dt_Debut.ValueChanged, AddressOf dTP_DateMin_DropDown
        Me.bNeedRefreshDate = True
        DTP_DateMin_ValueChanged(Nothing, Nothing)
    End Sub

    Private Sub DTP_DateMax_DropDownClosed(ByVal Sender As Object, ByVal e As EventArgs)
        AddHandler Me.Dt_Fin.ValueChanged, AddressOf dTP_DateMax_DropDown
        Me.bNeedRefreshDate = True
        DTP_DateMax_ValueChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Detaches the ValueChanged arming handler that DTP_DateMin_DropDownClosed attached.
    ''' </summary>
    Private Sub DTP_DateMin_DropDown_RemoveHandler(ByVal Sender As Object, ByVal e As EventArgs)
        RemoveHandler Me.Dt_Debut.ValueChanged, AddressOf dTP_DateMin_DropDown
    End Sub

    ''' <summary>
    ''' Detaches the ValueChanged arming handler that DTP_DateMax_DropDownClosed attached.
    ''' </summary>
    Private Sub DTP_DateMax_DropDown_RemoveHandler(ByVal Sender As Object, ByVal e As EventArgs)
        RemoveHandler Me.Dt_Fin.ValueChanged, AddressOf dTP_DateMax_DropDown
    End Sub

    Private Sub DTP_DateMin_KeyPress(ByVal Sender As Object, ByVal e As KeyPressEventArgs)
        TB_KeyEnterToTab(e) 'Lorsque la touche entrée est saisie dans le DTP on passe alors au control adjacent
    End Sub

    Private Sub DTP_DateMax_KeyPress(ByVal Sender As Object, ByVal e As KeyPressEventArgs)
        TB_KeyEnterToTab(e) 'Lorsque la touche entrée est saisie dans le DTP on passe alors au control adjacent
    End Sub


#End Region

#Region "Fonctions graphique pourcentage"
    ''' <summary>
    ''' Percentage panel validity combo: marks the percentage and category graphs for rebuild, saves
    ''' Cbx_titreRevision under K_XML_BudgetValidityPer and recomputes Dt_titreDebut/Dt_titreFin.
    ''' </summary>
    Private Sub CB_BudgetDesignationPer_SelectedIndexChanged(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            If bGlobalInProgress = False Then
                bNeedUpdateModBRGraphPer = True
                bNeedUpdateModBRGraphCatPer = True
                bNeedUpdateModBRGraphCat = True

                SetXml_KeyValue(K_XML_BudgetValidityPer, CInt(Me.Cbx_titreRevision.SelectedValue), K_MsgBox_Titre)
                Get_DateMinDTP(Me.Dt_titreDebut, CInt(Me.Cbx_titreRevision.SelectedValue), Me.Dt_titreFin, bGlobalInProgress, True)

                Update_BR(RefreshType.Initialise)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, K_MsgBox_Titre, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Percentage panel period combo: saves Cbx_titreExercice under K_XML_BudgetPeriodPer, then
    ''' Get_DateMaxDTP uses both panel combos to set the pickers.
    ''' </summary>
    Private Sub CB_BudgetDatePer_SelectedIndexChanged(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            If bGlobalInProgress = False Then
                bNeedUpdateModBRGraphPer = True
                bNeedUpdateModBRGraphCatPer = True
                bNeedUpdateModBRGraphCat = True

                SetXml_KeyValue(K_XML_BudgetPeriodPer, CInt(Me.Cbx_titreExercice.SelectedValue), K_MsgBox_Titre)
                Get_DateMaxDTP(Me.Dt_titreDebut, CInt(Me.Cbx_titreRevision.SelectedValue), Me.Dt_titreFin, CInt(Me.Cbx_titreExercice.SelectedValue), bGlobalInProgress, True)

                Update_BR(RefreshType.Initialise)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, K_MsgBox_Titre, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Start picker of the percentage panel, same pattern as DTP_DateMin_ValueChanged. Once the
    ''' guard is released, it also reloads the third-party combo for the new date range, passing the
    ''' current stThirdparty text.
    ''' </summary>
    Private Sub DTP_DateMinPer_ValueChanged(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            If bGlobalInProgress = False AndAlso bNeedRefreshDatePer = True Then
                bNeedUpdateModBRGraphPer = True
                bNeedUpdateModBRGraphCatPer = True
                bNeedUpdateModBRGraphCat = True

                bGlobalInProgress = True

                'Mise à jour depuis Dt_Debut
                If Me.Dt_titreDebut.Value.Date > Me.Dt_titreFin.Value.Date Then Me.Dt_titreDebut.Value = Me.Dt_titreFin.Value.Date
                Me.Cbx_titreRevision.SelectedIndex = 0
                Me.Cbx_titreRevision.Refresh()

                bGlobalInProgress = False
                ' The reload runs after the guard is lowered and receives bGlobalInProgress, so
                ' the combo's own change handlers can be held back while its items are replaced.
                Get_ThirdPartyAllCombo(Me.Cb_BudgetSearch, K_Profile_PER, Me.Dt_titreDebut.Value, Me.Dt_titreFin.Value, stThirdparty, bGlobalInProgress)

                Update_BR(RefreshType.Initialise)
                bNeedRefreshDatePer = False
            End If
        Catch ex As Exception
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, K_MsgBox_Titre, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' End picker of the percentage panel: clamps the end to the start and resets Cbx_titreExercice
    ''' under the guard. It then recomputes the start from Cbx_titreRevision and reloads the third
    ''' parties for the final range before rebuilding.
    ''' </summary>
    Private Sub DTP_DateMaxPer_ValueChanged(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            If bGlobalInProgress = False AndAlso bNeedRefreshDatePer = True Then
                bNeedUpdateModBRGraphPer = True
                bNeedUpdateModBRGraphCatPer = True
                bNeedUpdateModBRGraphCat = True

                bGlobalInProgress = True

                If Me.Dt_titreFin.Value.Date < Me.Dt_titreDebut.Value.Date Then Me.Dt_titreFin.Value = Me.Dt_titreDebut.Value.Date
                Me.Cbx_titreExercice.SelectedIndex = 0
                Me.Cbx_titreExercice.Refresh()

                bGlobalInProgress = False
                Get_DateMinDTP(Me.Dt_titreDebut, CInt(Me.Cbx_titreRevision.SelectedValue), Me.Dt_titreFin, bGlobalInProgress, True)
                Get_ThirdPartyAllCombo(Me.Cb_BudgetSearch, K_Profile_PER, Me.Dt_titreDebut.Value, Me.Dt_titreFin.Value, stThirdparty, bGlobalInProgress)

                Update_BR(RefreshType.Initialise)
                Me.bNeedRefreshDatePer = False
            End If
        Catch ex As Exception
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, K_MsgBox_Titre, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub dTP_DateMinPer_DropDown(ByVal Sender As Object, ByVal e As EventArgs)
        If bGlobalInProgress = False Then Me.bNeedRefreshDatePer = True
    End Sub

    Private Sub dTP_DateMaxPer_DropDown(ByVal Sender As Object, ByVal e As EventArgs)
        If bGlobalInProgress = False Then Me.bNeedRefreshDatePer = True
    End Sub

    ''' <summary>
    ''' Same closing sequence as DTP_DateMin_DropDownClosed, for the percentage panel start picker
    ''' and its bNeedRefreshDatePer flag.
    ''' </summary>
    Private Sub DTP_DateMinPer_DropDownClosed(ByVal Sender As Object, ByVal e As EventArgs)
        AddHandler Me.Dt_titreDebut.ValueChanged, AddressOf dTP_DateMinPer_DropDown
        Me.bNeedRefreshDatePer = True
        DTP_DateMinPer_ValueChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Same closing sequence as DTP_DateMax_DropDownClosed, for the percentage panel end picker.
    ''' </summary>
    Private Sub DTP_DateMaxPer_DropDownClosed(ByVal Sender As Object, ByVal e As EventArgs)
        AddHandler Me.Dt_titreFin.ValueChanged, AddressOf dTP_DateMaxPer_DropDown
        Me.bNeedRefreshDatePer = True
        DTP_DateMaxPer_ValueChanged(Nothing, Nothing)
    End Sub

    Private Sub DTP_DateMinPer_DropDown_RemoveHandler(ByVal Sender As Object, ByVal e As EventArgs)
        RemoveHandler Me.Dt_titreDebut.ValueChanged, AddressOf dTP_DateMinPer_DropDown
    End Sub

    Private Sub DTP_DateMaxPer_DropDown_RemoveHandler(ByVal Sender As Object, ByVal e As EventArgs)
        RemoveHandler Me.Dt_titreFin.ValueChanged, AddressOf dTP_DateMaxPer_DropDown
    End Sub

    Private Sub DTP_DateMinPer_KeyPress(ByVal Sender As Object, ByVal e As KeyPressEventArgs)
        TB_KeyEnterToTab(e) 'Lorsque la touche entrée est saisie dans le DTP on passe alors au control adjacent
    End Sub

    Private Sub DTP_DateMaxPer_KeyPress(ByVal Sender As Object, ByVal e As KeyPressEventArgs)
        TB_KeyEnterToTab(e) 'Lorsque la touche entrée est saisie dans le DTP on passe alors au control adjacent
    End Sub

    Private Sub CB_ThirdPartyPer_KeyDown(ByVal Sender As Object, ByVal e As KeyEventArgs)
        CB_KeyEnterToTab(e) 'Lorsque la touche entrée est saisie dans la CB on passe alors au control adjacent
    End Sub

    Private Sub CB_ThirdPartyPer_KeyUP(ByVal Sender As Object, ByVal e As KeyEventArgs)
        CB_KeyEnterToTab(e) 'Lorsque la touche entrée est saisie dans la CB on passe alors au control adjacent
    End Sub

    ''' <summary>
    ''' On Return, focus moves to the graph control and then back to the third-party combo, so the
    ''' combo loses and regains focus while the user stays in it.
    ''' </summary>
    Private Sub CB_ThirdPartyPer_KeyDownEnter(ByVal Sender As Object, ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.Return Then
            ModBRGraphPer.Focus()
            Cb_BudgetSearch.Select()
        End If
    End Sub

    Private Sub CB_ThirdPartyPer_KeyDownPress(ByVal Sender As Object, ByVal e As KeyPressEventArgs)
        If Me.Cb_BudgetSearch.DroppedDown = True Then Me.Cb_BudgetSearch.DroppedDown = False 'Permet de forcer la fermeture de la liste déroulante
    End Sub

    ''' <summary>
    ''' A pick from the list becomes the third-party filter, and the percentage and category graphs
    ''' are rebuilt with it.
    ''' </summary>
    Private Sub CB_ThirdPartyPer_SelectedIndexChanged(ByVal Sender As Object, ByVal e As EventArgs)
        If bGlobalInProgress = False Then
            stThirdparty = Me.Cb_BudgetSearch.Text 'Permet de récupérer l'information sélectionnée dans la liste déroulante
            bNeedUpdateModBRGraphPer = True
            bNeedUpdateModBRGraphCatPer = True
            bNeedUpdateModBRGraphCat = True
            Update_BR(RefreshType.Initialise)
        End If
    End Sub

    ''' <summary>
    ''' Typed text triggers a rebuild only when it differs from the stored filter ignoring case, so
    ''' "abc" after "ABC" refreshes nothing. Scrolling over the list also changes the text, but with
    ''' the guard raised it is ignored.
    ''' </summary>
    Private Sub CB_ThirdPartyPer_TextChanged(ByVal Sender As Object, ByVal e As EventArgs)
        If bGlobalInProgress = False Then 'Permet de supprimer le fait que l'on scroll au dessus des items
            If String.Compare(stThirdparty, Me.Cb_BudgetSearch.Text, True) <> 0 Then
                stThirdparty = Me.Cb_BudgetSearch.Text 'Permet de récupérer l'information saisie dans le combo
                ' Clearing the text also clears the selection, so an item highlighted earlier does
                ' not stay as the filter.
                If Me.Cb_BudgetSearch.Text = String.Empty Then Me.Cb_BudgetSearch.SelectedIndex = -1 'Permet de supprimer toute sélection dans le combo
                bNeedUpdateModBRGraphPer = True
                bNeedUpdateModBRGraphCatPer = True
                bNeedUpdateModBRGraphCat = True
                Update_BR(RefreshType.Initialise)
            End If
        End If
    End Sub

    Private Sub ModBRGraphPer_Click(ByVal Sender As Object, ByVal e As EventArgs)
        Me.TreeGridViewDetailPer.MultiSelect = False 'Permet de forcer la désélection de toutes les lignes
        Me.TreeGridViewDetailPer.MultiSelect = True
    End Sub
    ''' <summary>
    ''' Persists a resized column of the percentage detail grid: it reads the stored layout string,
    ''' updates that column's width in it through DGV_Set_DisplayColumnWidth, and saves it back.
    ''' Nothing is saved while bGlobalInProgress is set, so layout changes made by code are not
    ''' recorded.
    ''' </summary>
    Private Sub TreeGridViewDetailPerXml_ColumnWidthChanged(ByVal Sender As Object, ByVal e As DataGridViewColumnEventArgs)
        If bGlobalInProgress = False Then
            Dim stTreeGridConfig As String = GetXml_KeyString(XmlDocReference, K_XML_ModBRGraphPerTGV, K_MsgBox_Titre)
            DGV_Set_DisplayColumnWidth(stTreeGridConfig, e.Column.Index, e.Column.Width)
            SetXml_KeyValue(K_XML_ModBRGraphPerTGV, stTreeGridConfig, K_MsgBox_Titre)
        End If
    End Sub

    ''' <summary>
    ''' Opens the column settings dialogue for two boards: the TreeGridView hosted as the first
    ''' control of SplitContName.Panel2, and TreeGridViewDetailPer. Each entry carries its columns,
    ''' its stored layout string and the key used to save it. If Panel2 holds no control, the
    ''' dialogue is not opened and an information message is shown instead.
    ''' </summary>
    Private Sub BT_ColumnSetting_Click(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            If Me.SplitContName.Panel2.Controls.Count > 0 Then
                Dim oListBoard As New SortedList
                Dim oLC As New ListColumns
                oLC.stPluginName = K_MsgBox_Titre
                oLC.stBoardName = oRM.GetString(K_RM_ModBRGrid)
                oLC.oColumns = New DataGridViewColumnCollection() {CType(Me.SplitContName.Panel2.Controls(0), TreeGridView).Columns}
                oLC.stKeyRegistry = K_XML_ModBRGridTGV
                oLC.stColumnSetting = GetXml_KeyString(XmlDocReference, K_XML_ModBRGridTGV, K_MsgBox_Titre)
                oLC.iColumnBeginIndexAlwaysInvisible = 4
                oListBoard.Add(0, oLC)

                oLC.stBoardName = oRM.GetString(K_RM_ModBRGraphPer)
                oLC.oColumns = New DataGridViewColumnCollection() {Me.TreeGridViewDetailPer.Columns}
                oLC.stKeyRegistry = K_XML_ModBRGraphPerTGV
                oLC.stColumnSetting = GetXml_KeyString(XmlDocReference, K_XML_ModBRGraphPerTGV, K_MsgBox_Titre)
                oLC.iColumnBeginIndexAlwaysInvisible = -1
                oListBoard.Add(1, oLC)

                ' The dialogue is a static method loaded by file, class and method name from the
                ' application directory; it receives the form handle, the board list and 0.
                Dim stFile As String = IO.Path.Combine(My.Application.Info.DirectoryPath, K_Plugin_ColumnSetting_File)
                Dim stClass As String = K_Plugin_ColumnSetting_Class
                Dim stMethod As String = K_Plugin_ColumnSetting_Method
                Dim oArgs As Object() = {Me.Handle, oListBoard, 0}
                Run_SubStaticFromPlugin(stFile, stClass, stMethod, oArgs)
            Else
                oMsg.ShowDialog(oRM.GetString(K_RM_NoGrid), oRM.GetString(K_RM_ModBRGrid), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, K_MsgBox_Titre, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

End Class
