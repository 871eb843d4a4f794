' Translates and styles the F_STrend window, loads its classification and reference index combos,
' refreshes its data and switches it between a grid view (GrowthButton) and a graph view
' (ComparisonButton). Translate_F_STrend and Presentation_F_STrend take the form as a parameter
' and report success as a Boolean instead of raising errors.
' SecurityTrendVariable.bGlobalInProgress is shared state: the toggle methods raise it while they
' change controls, and the click and date handlers do nothing while it is set.
' SecurityTrendSetting.bNeedUpdateModTrendGrid and bNeedUpdateModTrendGraph are set by the change
' handlers and passed to RefreshGrid and RefreshGraph, which RefreshData calls only for the view
' whose button is checked.
Imports System.IO
Imports GesFineBdd.BddMod
Imports GesFineBdd.GesFineColor
Imports ZedGraph
Imports ToolGraph
Imports PluginUIInterface

Partial Public Class F_STrend
    Inherits Form

#Region "Translate"

    ''' <summary>
    ''' Applique les textes traduits aux contrôles de la fenêtre
    ''' </summary>
    ''' <remarks></remarks>
    Public Function Translate_F_STrend(ByVal oF_STrend As F_STrend) As Boolean
        ' The result starts as False and becomes True only when every assignment below succeeds;
        ' any exception is swallowed, so controls after the failing line keep their previous text
        ' and the caller only sees False.
        Translate_F_STrend = False

        Try

            ' Every text comes from oRM.GetString with the key shown, and the keys do not follow
            ' the control names, so to change a caption, edit the key on that control's line
            ' rather than searching by control name.
            oF_STrend.ToolbarLiveLabel.Text = oRM.GetString("PlaceTodayVariation")

            oF_STrend.ToolbarClassificationLabel.Text = oRM.GetString("TemporallyandQuarterly")

            'PrevItemData
            oF_STrend.RefreshButton.ToolTipText = oRM.GetString("PrevItemData")

            ' After this label, ToolbarLiveCombo is filled with the saved PriceOnlineCombo index
            ' read from XmlDocReference; RefreshData later lets a user action refresh only when
            ' this combo is at index 1.
            oF_STrend.SecurityLabel.Text = oRM.GetString("GeneralOption")

            'priceonlinecombo
            Get_PriceOnlineCombo(oF_STrend.ToolbarLiveCombo.ComboBox, _
            GetXml_KeyInteger(XmlDocReference, _
            "PriceOnlineCombo", _
            sMainDefTitle), _
            SecurityTrendVariable.bGlobalInProgress)

            'Les DateMax et DateMin
            oF_STrend.CalcButton.Text = oRM.GetString("No_historic_security")
            ' CalcButton and MoreButton receive their captions here, while their icons are set in
            ' Presentation_F_STrend.
            oF_STrend.MoreButton.Text = oRM.GetString("Historic_security")

            'PrevSectorData
            oF_STrend.SectorButton.Text = oRM.GetString("PrevSectorData")
            'ComparisonGraphMode
            oF_STrend.ColumnResetMenuItem.Text = oRM.GetString("ComparisonGraphMode")
            'ComparisonPane
            oF_STrend.ReportDropDown.Text = oRM.GetString("ComparisonPane")
            'TitleTrendGraph
            oF_STrend.PrintProfileMenuItem.Text = oRM.GetString("TitleTrendGraph")
            'Title2GraphMode
            oF_STrend.PageSetupMenuItem.Text = oRM.GetString("Title2GraphMode")
            'Translate_Title2GraphMode
            oF_STrend.PrintPreviewMenuItem.Text = oRM.GetString("Translate_Title2GraphMode")
            'ToolGraphSetting
            oF_STrend.ColumnDisplayMenuItem.Text = oRM.GetString("ToolGraphSetting")
            'La comboClassification
            oF_STrend.ToolbarClassificationCombo.ToolTipText = oRM.GetString("PlaceholderClassification")
            'GetSecurityData
            oF_STrend.GrowthButton.Text = oRM.GetString("GetSecurityData")
            'TitleComparison
            oF_STrend.ComparisonButton.Text = oRM.GetString("TitleComparison")
            'Information_ChartSecurity
            oF_STrend.ToolbarFilterLabel.Text = oRM.GetString("Information_ChartSecurity")
            'PrevZoomGraph
            oF_STrend.StartDateLabel.Text = oRM.GetString("PrevZoomGraph")
            'NextZoomGraph
            oF_STrend.EndDateLabel.Text = oRM.GetString("NextZoomGraph")

            ' Both offsets are read once from the saved settings under the same keys that are
            ' passed to the combo fillers below, so the combos and the date pickers start from one
            ' stored value.
            Dim iMin As Integer = CInt(GetXml_KeyInteger(XmlDocReference, _
            "CalendarDateMinFromDateMaxCombo", _
            sMainDefTitle))

            Dim iMax As Integer = CInt(GetXml_KeyInteger(XmlDocReference, _
            "CalendarDateMaxFromTodayCombo", _
            sMainDefTitle))

            ' CalendarDateMinFromDateMaxCombo is also the key that OnDateMinChanged writes the new
            ' selection to, so reopening the window restores the last chosen minimum.
            Get_DateMinCombo(oF_STrend.DateMinCombo, _
            "CalendarDateMinFromDateMaxCombo", _
            iMin, _
            SecurityTrendVariable.bGlobalInProgress)

            ' The maximum combo is filled like the minimum one, using the
            ' CalendarDateMaxFromTodayCombo key and the saved iMax.
            Get_DateMaxCombo(oF_STrend.DateMaxCombo, _
            "CalendarDateMaxFromTodayCombo", _
            iMax, _
            SecurityTrendVariable.bGlobalInProgress)

            ' The start and end pickers are set together from both offsets, so this call must come
            ' after iMin and iMax are read; the final False is passed through unchanged, as in
            ' OnDateMinChanged.
            Get_DateMaxDTP(oF_STrend.StartDatePicker, _
            iMin, _
            oF_STrend.EndDatePicker, _
            iMax, _
            SecurityTrendVariable.bGlobalInProgress, _
            False)

            'AddToGraph
            oF_STrend.RateLabel.Text = oRM.GetString("AddToGraph")

            'IGrid
            oF_STrend.ReferenceIndexLabel.Text = oRM.GetString("IGrid")

            'Spécifique à la grid
            oF_STrend.TrendIconColumn.HeaderText = String.Empty 'CheckColumn
            ' The two icon columns get an empty header and carry their meaning only in the
            ' tooltip, which keeps them narrow.
            oF_STrend.TrendIconColumn.ToolTipText = oRM.GetString("ToolTip_equity")

            oF_STrend.AlertIconColumn.HeaderText = String.Empty 'AddFileColumn
            oF_STrend.AlertIconColumn.ToolTipText = oRM.GetString("JoinTickerToDirectory")

            ' Headers are assigned to the column objects named on the left; the trailing comments
            ' use other column names, so go by the left-hand name when changing a header.
            oF_STrend.DateColumn.HeaderText = oRM.GetString("Name")       'NameColumn
            oF_STrend.TrendColumn.HeaderText = oRM.GetString("LongName")       'LongNameColumn

            oF_STrend.ProductColumn.HeaderText = oRM.GetString("Equalized_Close") 'CloseColumn
            oF_STrend.RegionColumn.HeaderText = oRM.GetString("GrowthValue")          'GrowthValueColumn
            oF_STrend.ValueColumn.HeaderText = oRM.GetString("VariationColumnSingle")         'VariationLastColumn
            oF_STrend.ChangeColumn.HeaderText = oRM.GetString("IndexRef")          'IndexSecurityColumn
            'DateFirstValueColumn
            oF_STrend.ShareColumn.HeaderText = oRM.GetString("Date1")
            oF_STrend.AverageColumn.HeaderText = oRM.GetString("Maximum")       'IndexHighColumn
            oF_STrend.MinColumn.HeaderText = oRM.GetString("Minimum")        'IndexLowColumn
            oF_STrend.RankColumn.HeaderText = oRM.GetString("Average")        'DispersionColumn

            ' Reached only when every assignment above ran without an exception.
            Return True

        Catch ex As Exception

            Return False
        End Try

    End Function

#End Region

#Region "Presentation"

    ''' <summary>
    ''' Applies the main font, panel scaling, colors, icons and grid alignment to the form; like
    ''' Translate_F_STrend, it swallows any exception and returns False without a message.
    ''' </summary>
    Public Function Presentation_F_STrend(ByVal oF_STrend As F_STrend) As Boolean
        Presentation_F_STrend = False

        Try

            'Assign Font
            oF_STrend.Font = oFontMain

            'scaling form
            Set_ScalePanel(oF_STrend, _
            oF_STrend.Controls, _
            Nothing)

            ' Builds a new Font from the main font's name and size, with Bold added to its
            ' existing style by Set_FontStyleAddOnly, so an italic main font stays italic here.
            oF_STrend.SecurityLabel.Font = New Drawing.Font(oFontMain.Name, _
            oFontMain.Size, _
            Set_FontStyleAddOnly(oFontMain.Style, _
            FontStyle.Bold))

            oF_STrend.SecurityLabel.ForeColor = ColorTextTitle
            oF_STrend.SecurityLabel.BackColor = ColorBackFlash

            'Choix Précédent
            oF_STrend.RefreshButton.Image = oIcon.ImageList_generic.Images("PrevItem")

            ' Images are looked up by key in the shared image lists; a key that is not in the list
            ' gives no image rather than an error, so a mistyped key fails silently.
            oF_STrend.CalcButton.Image = oIcon.ImageList_generic.Images("Time")

            'Les DateMax et DateMin
            oF_STrend.MoreButton.Image = oIcon.ImageList_generic.Images("icon_calendar.ico")
            ' BelowLeft opens the dropdown toward the left of the button, which keeps it on screen
            ' when the button sits at the right end of the toolbar.
            oF_STrend.MoreButton.DropDownDirection = ToolStripDropDownDirection.BelowLeft

            oF_STrend.GrowthButton.Image = oIcon.ImageList_generic.Images("DataToObject")

            oF_STrend.ComparisonButton.Image = oIcon.ImageList_generic.Images("GraphModeChart")

            'ComparisonPane
            oF_STrend.ReportDropDown.Image = oIcon.ImageList_graphmenu.Images("GraphPane")

            oF_STrend.PrintProfileMenuItem.Image = oIcon.ImageList_generic.Images("SendPlugin")

            oF_STrend.PageSetupMenuItem.Image = oIcon.ImageList_graphmenu.Images("Securities")

            oF_STrend.PrintPreviewMenuItem.Image = oIcon.ImageList_graphmenu.Images("Settings")

            'ToolGraphSetting
            oF_STrend.ColumnDisplayMenuItem.Image = oIcon.ImageList_graphmenu.Images("GraphPane")

            'The Combo Classification
            oF_STrend.ToolbarClassificationCombo.ForeColor = ColorTextSelect

            'ComparisonPane
            oF_STrend.ReportDropDown.DropDownDirection = ToolStripDropDownDirection.BelowLeft

            'graph
            oF_STrend.TrendChart.MasterPane.Border.Color = ColorGraphBack

            'Information_ChartSecurity
            oF_STrend.ToolbarFilterLabel.Font = New Drawing.Font(oFontMain.Name, _
            oFontMain.Size, _
            Set_FontStyleAddOnly(oFontMain.Style, _
            System.Drawing.FontStyle.Underline))


            ' The toolbar labels use the control text color, while the editable combos and the
            ' spin box use the selection color set nearby.
            oF_STrend.ToolbarClassificationLabel.ForeColor = ColorTextControl
            oF_STrend.ToolbarLiveLabel.ForeColor = ColorTextControl

            oF_STrend.MainSplit.Panel1.ForeColor = ColorTextControl

            oF_STrend.RateSpin.ForeColor = ColorTextSelect

            oF_STrend.ReferenceIndexCombo.ForeColor = ColorTextSelect

            'Spécifique à la grid
            oF_STrend.TrendColumn.DefaultCellStyle.ForeColor = ColorTextValueDark
            ' The name-like columns use the dark value color and the variation and date columns
            ' use the plain value color, so the two groups read differently.
            oF_STrend.ProductColumn.DefaultCellStyle.ForeColor = ColorTextValueDark
            'VariationLastColumn
            oF_STrend.ValueColumn.DefaultCellStyle.ForeColor = ColorTextValue
            'DateFirstValueColumn
            oF_STrend.ShareColumn.DefaultCellStyle.ForeColor = ColorTextValue

            'Presentation_DGV
            Presentation_DGVReadOnly(oF_STrend.TrendGrid)

            'AlignLeft and AlignRight
            'NameColumn
            oF_STrend.DateColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            ' Text columns are aligned left and numeric columns right; Presentation_DGVReadOnly
            ' runs before this, so these settings are applied after the read-only grid styling.
            oF_STrend.DateColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            'VariationLastColumn
            oF_STrend.ValueColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            'DateFirstValueColumn
            oF_STrend.ShareColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            oF_STrend.RankColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            oF_STrend.AverageColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            oF_STrend.MinColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' MaxColumn's header and cells are aligned left, unlike the right-aligned numeric
            ' columns above it.
            oF_STrend.MaxColumn.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            oF_STrend.MaxColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft


            'Si c'est la première fois
            'Il n'y a encore qu'une seule pane
            If oF_STrend.IsHandleCreated = True AndAlso _
            oF_STrend.TrendChart.MasterPane.PaneList.Count = 1 Then

                'Presentation de la Pane 0
                ApplyGraphPaneStyle(oF_STrend.TrendChart.MasterPane.PaneList(0))

                ' Runs only when the handle exists and the chart still has a single pane, so
                ' calling Presentation_F_STrend again after more panes are added neither restyles
                ' pane 0 nor repeats this update.
                UpdateParameterLine(Nothing, Nothing)

            End If

            ' Set only after the whole styling sequence, including the optional pane styling,
            ' completed without an exception.
            Presentation_F_STrend = True

        Catch ex As Exception

            Presentation_F_STrend = False

        End Try

    End Function

    ''' <summary>
    ''' Presentation de la Pane 0
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ApplyGraphPaneStyle(ByVal e As ZedGraph.GraphPane)

        Try

            ' Sets the outer pane fill, then a solid fill and border for the plotting area, then
            ' the same scale font and colors on the X, left Y and right Y axes.
            With e
                .Fill.Color = ColorGraphBack

                'background de la Axis
                .Chart.Fill.Type = FillType.Solid
                .Chart.Fill.Color = ColorGraphBackChart
                .Chart.Border.Color = ColorGraphAxis

                'axe X
                With .XAxis
                    ' Scale text is sized two units below the main font's height; for example, a
                    ' main font height of 15 gives a size of 13 on all three axes.
                    .Scale.FontSpec.Size = oFontMain.Height - 2
                    .Scale.FontSpec.FontColor = ColorGraphText
                    .MajorTic.Color = ColorGraphAxis
                    .MinorTic.Color = ColorGraphAxis
                End With

                'axe Y Left
                With .YAxis
                    .Scale.FontSpec.Size = oFontMain.Height - 2
                    .Scale.FontSpec.FontColor = ColorGraphText
                    .Color = ColorGraphAxis
                    .MajorGrid.Color = ColorGraphGrid
                    .MajorTic.Color = ColorGraphAxis
                    .MinorTic.Color = ColorGraphAxis
                End With

                'axe Y Right
                With .Y2Axis
                    .Scale.FontSpec.Size = oFontMain.Height - 2
                    .Scale.FontSpec.FontColor = ColorGraphText
                    .Color = ColorGraphAxis
                    .MajorGrid.Color = ColorGraphGrid
                    .MajorTic.Color = ColorGraphAxis
                    .MinorTic.Color = ColorGraphAxis
                End With

            End With

        Catch ex As Exception

            ' Unlike the two Presentation functions, errors here are shown to the user with their
            ' stack trace instead of being reduced to a return value.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
            sMainDefTitle, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

#End Region

#Region "Tools"

    ''' <summary>
    ''' Charge les combos de classification et d'indice de référence
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadCombos()
        ' Fills both combos from the saved ids; when a combo ends with no selection (SelectedIndex
        ' -1, as on the first run), the matching saved id is reset to 0 so later code does not
        ' keep an id the list did not accept.
        Try
            'pour éviter un appel anormal quand la fenêtre est fermée
            'on déclenche un autre thread avant que la classe soit entièrement disposed
            If Disposing = False AndAlso _
            IsDisposed = False AndAlso _
            Created = True Then

                'récup de la liste des classifications
                Get_ClassificationCombo(ToolbarClassificationCombo.ComboBox, _
                "ClassificationCombo", _
                True, _
                SecurityTrendSetting.iIdClassification, _
                SecurityTrendVariable.bGlobalInProgress)

                'au premier coup
                If ToolbarClassificationCombo.SelectedIndex = -1 Then SecurityTrendSetting.iIdClassification = 0

                'SecurityIndiceCombo
                Get_SecurityIndiceCombo(ReferenceIndexCombo, _
                "SecurityIndiceCombo", _
                SecurityTrendSetting.iIdIndiceRef, _
                SecurityTrendVariable.bGlobalInProgress)

                'au premier coup
                If ReferenceIndexCombo.SelectedIndex = -1 Then SecurityTrendSetting.iIdIndiceRef = 0

            End If

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
            sMainDefTitle, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub

    ''' <summary>
    ''' Effectue la récupération des données
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshData(ByVal e As RefreshType)

        ' Decides whether this form refreshes its own view or hands the refresh to the host
        ' application.
        Try
            'pour éviter un appel anormal quand la fenêtre est fermée
            'on déclenche un autre thread avant que la classe soit entièrement disposed
            If Disposing = False AndAlso _
            IsDisposed = False AndAlso _
            Created = True Then

                ' Stays False unless one of the accepted cases below sets it.
                Dim bContinue As Boolean = False

                ' Forced and refresh-button calls always continue. A user action continues only
                ' when ToolbarLiveCombo is at index 1.
                If e = RefreshType.Called_By_ForceDB OrElse _
                e = RefreshType.Called_By_RefreshButtonDB Then

                    bContinue = True

                ElseIf e = RefreshType.Called_By_UserAction AndAlso ToolbarLiveCombo.SelectedIndex = 1 Then

                    bContinue = True

                Else
                    'run sub from Plugin
                    Run_SubStaticFromPlugin( _
                    Path.Combine(My.Application.Info.DirectoryPath, _
                    GFExeName), _
                    GFForPluginClass, _
                    "Refresh", _
                    New Object() {True})

                End If

                ' When bContinue is False, the host's Refresh was invoked with True instead and
                ' neither the grid nor the graph is touched here.
                If bContinue = True Then

                    'si on est sur la grid
                    If GrowthButton.CheckState = CheckState.Checked Then

                        ' Only the view whose toggle is checked is refreshed; the matching
                        ' need-update flag is passed so the grid can tell whether its data is
                        ' stale.
                        RefreshGrid(SecurityTrendSetting.bNeedUpdateModTrendGrid, _
                        e, _
                        False)

                    End If

                    'si on est sur le graph
                    If ComparisonButton.CheckState = CheckState.Checked Then

                        ' The graph is refreshed the same way with its own flag; since the two
                        ' toggles exclude each other, at most one of these branches normally runs.
                        RefreshGraph(SecurityTrendSetting.bNeedUpdateModTrendGraph, _
                        e)

                    End If

                End If

            End If
        Catch ex As Exception

            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
            sMainDefTitle, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Ignored while a toggle is in progress; it first calls the host's F_Main_HistoryUpdate with
    ''' Nothing and True, then switches to grid mode with a history update.
    ''' </summary>
    Private Sub OnGrowthButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        If Not SecurityTrendVariable.bGlobalInProgress Then
            Run_SubStaticFromPlugin( _
            Path.Combine(My.Application.Info.DirectoryPath, _
            GFExeName), _
            GFForPluginClass, _
            "F_Main_HistoryUpdate", _
            New Object() {Nothing, True})
            Btn_S_Growth_Check(True)
        End If
    End Sub

    ''' <summary>
    ''' Raises the global flag so that handlers fired by the control changes below do nothing, then
    ''' shows the grid toolbar items and hides the graph ones.
    ''' </summary>
    Public Sub Btn_S_Growth_Check(ByVal bUpdateHistory As Boolean)
        Try
            SecurityTrendVariable.bGlobalInProgress = True

            If GrowthButton.CheckState = CheckState.Checked Then

                ComparisonButton.CheckState = CheckState.Unchecked
                ReportDropDown.Visible = True
                ToolbarClassificationLabel.Visible = True
                ToolbarClassificationCombo.Visible = True
                RateLabel.Visible = False
                RateSpin.Visible = False
                MainToolStrip.Invalidate()

                ' 1 marks the grid sub-view and 2 the graph sub-view, as set in
                ' Btn_S_Comparison_Check.
                SecurityTrendSetting.IndexOfSubPlugin = 1

                ' With bUpdateHistory, the grid is force-refreshed and then the host's
                ' F_Main_HistoryUpdate is called with this window's title and False, completing
                ' the pair begun in the click handler.
                If bUpdateHistory Then
                    RefreshGrid(SecurityTrendSetting.bNeedUpdateModTrendGrid, _
                    RefreshType.Called_By_ForceDB, _
                    False)
                    Run_SubStaticFromPlugin( _
                    Path.Combine(My.Application.Info.DirectoryPath, _
                    GFExeName), _
                    GFForPluginClass, _
                    "F_Main_HistoryUpdate", _
                    New Object() {sMainDefTitle, False})
                End If

                ' The grid and the graph with its tool panel are shown alternately, never both at
                ' once.
                TrendGrid.Visible = True
                TrendChart.Visible = False
                oToolGraph.Visible = False

            Else
                ' When the button is found unchecked, it is set back to Checked instead of
                ' switching views, so one of the two modes stays active.
                GrowthButton.CheckState = CheckState.Checked
            End If

            ' The flag must be cleared on both the normal and the error path, or every later click
            ' and date change would be ignored.
            SecurityTrendVariable.bGlobalInProgress = False

        Catch ex As Exception

            SecurityTrendVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
            sMainDefTitle, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub

    Private Sub OnComparisonButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        If Not SecurityTrendVariable.bGlobalInProgress Then
            Run_SubStaticFromPlugin( _
            Path.Combine(My.Application.Info.DirectoryPath, _
            GFExeName), _
            GFForPluginClass, _
            "F_Main_HistoryUpdate", _
            New Object() {Nothing, True})
            Btn_S_Comparison_Check(True)
        End If
    End Sub

    ''' <summary>
    ''' Mirror of Btn_S_Growth_Check for graph mode: hides the classification items, shows the rate
    ''' spin and stores sub-view index 2.
    ''' </summary>
    Public Sub Btn_S_Comparison_Check(ByVal bUpdateHistory As Boolean)
        Try
            SecurityTrendVariable.bGlobalInProgress = True

            If ComparisonButton.CheckState = CheckState.Checked Then

                GrowthButton.CheckState = CheckState.Unchecked
                ReportDropDown.Visible = False
                ToolbarClassificationLabel.Visible = False
                ToolbarClassificationCombo.Visible = False
                RateLabel.Visible = True
                RateSpin.Visible = True
                MainToolStrip.Invalidate()

                SecurityTrendSetting.IndexOfSubPlugin = 2

                ' Forces a graph refresh before telling the host that the history update is
                ' finished, as the grid path does.
                If bUpdateHistory Then
                    RefreshGraph(SecurityTrendSetting.bNeedUpdateModTrendGraph, _
                    RefreshType.Called_By_ForceDB)
                    Run_SubStaticFromPlugin( _
                    Path.Combine(My.Application.Info.DirectoryPath, _
                    GFExeName), _
                    GFForPluginClass, _
                    "F_Main_HistoryUpdate", _
                    New Object() {sMainDefTitle, False})
                End If

                TrendChart.Visible = True
                oToolGraph.Visible = True
                TrendGrid.Visible = False

            Else
                ' As in grid mode, an unchecked button is set back to Checked so the graph mode
                ' stays active.
                ComparisonButton.CheckState = CheckState.Checked
            End If

            SecurityTrendVariable.bGlobalInProgress = False

        Catch ex As Exception

            SecurityTrendVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
            sMainDefTitle, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub

    ''' <summary>
    ''' Resets the grid and graph plugins when they are loaded, marks both views stale, forces a
    ''' refresh of the visible view and then reports completion to the host with Update_PluginDone.
    ''' </summary>
    Private Sub OnPluginUpdated(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim oPlugin As Object = Get_Plugin("SecurityTrendGrid", False)
            If oPlugin IsNot Nothing Then
                CType(oPlugin, IPlugin).ResetData()
            End If

            oPlugin = Get_Plugin("SecurityTrendGraph", False)
            If oPlugin IsNot Nothing Then
                CType(oPlugin, IPlugin).ResetData()
            End If

            ' Both flags are set so that whichever view is shown now, and the other one when it is
            ' next shown, reloads its data.
            SecurityTrendSetting.bNeedUpdateModTrendGrid = True
            SecurityTrendSetting.bNeedUpdateModTrendGraph = True

            RefreshData(RefreshType.Called_By_ForceDB)

            Update_PluginDone(sMainDefTitle)

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
            sMainDefTitle, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub

    Private Sub OnDateMinChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Ignored while the global flag is set, so filling DateMinCombo during
            ' Translate_F_STrend does not refresh or save.
            If Not SecurityTrendVariable.bGlobalInProgress Then

                SecurityTrendSetting.bNeedUpdateModTrendGrid = True
                SecurityTrendSetting.bNeedUpdateModTrendGraph = True

                ' Saves the new offset under the same key Translate_F_STrend reads; CInt turns a
                ' SelectedValue of Nothing into 0.
                SetXml_KeyValue("CalendarDateMinFromDateMaxCombo", _
                CInt(DateMinCombo.SelectedValue), _
                sMainDefTitle)

                ' Recomputes the start picker from the new offset relative to the end picker,
                ' before the forced refresh, so the refresh uses the new date range.
                Get_DateMinDTP(StartDatePicker, _
                CInt(DateMinCombo.SelectedValue), _
                EndDatePicker, _
                SecurityTrendVariable.bGlobalInProgress, _
                False)

                RefreshData(RefreshType.Called_By_ForceDB)

            End If

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
            sMainDefTitle, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub

#End Region

End Class
