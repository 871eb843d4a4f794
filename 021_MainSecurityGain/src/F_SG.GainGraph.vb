' Draws a ZedGraph step chart of a gain series between two date pickers, and can add one coloured
' curve per security. It also keeps the chart's tag and status text in line with that chart. The
' date-picker handlers only raise a dirty flag while their calendar is open. The max-date
' validation then orders the range, resets the calendar choice and asks RefreshSecurityGain to
' redraw the graph and the grid. Load_ModGainGraph reads the checked securities and accounts from
' other plugins, fills scratch tables in oDataSetMain, turns them into curves, scales the axes and
' then drops those tables. The shared flag bGlobalInProgress stops the dirty flag from being
' raised while code itself changes the pickers.
Imports System.IO
Imports System.Data.SQLite

Imports GesFineBdd.BddMod
Imports GesFineBdd.GesFineColor
Imports PluginUIInterface

Imports ZedGraph

Partial Public Class F_SG
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dirty flag for the graph dates. The ValueChanged handlers and the opening of a calendar set
    ''' it, and dp_Date_GraphMax_Validate clears it once the refresh has run.
    ''' </summary>
    Private bModifyDate As Boolean

    '---------------------------------------------
    'Date maxi Graph
    Private Sub dp_Date_GraphMax_Validate(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Does anything only when a date was changed (bModifyDate) and no other update holds
        ' bGlobalInProgress, so a call made while this one is running returns at once.
        Try
            If bGlobalInProgress = False AndAlso bModifyDate = True Then
                ' Raised before touching the pickers, so the ValueChanged handlers below ignore
                ' the assignment and do not set bModifyDate again.
                bGlobalInProgress = True
                ' Keeps the range ordered: if the max picker falls before the min picker, the max
                ' is moved up to the min date. For example, max D−3 with min D becomes D to D.
                If (tpick.Value.Date < Tpick2.Value.Date) Then
                    tpick.Value = Tpick2.Value.Date
                End If
                'Remet la cal sur la 1ere cal
                cb_Calendar.SelectedIndex = 0
                cb_Calendar.Refresh()
                'dateminmax
                bGlobalInProgress = False
                ' Recomputes the min picker from the max picker and the period chosen in
                ' cb_PeriodPreviousData, after the busy flag has already been released.
                Get_DateMinDTP(Tpick2, CType(cb_PeriodPreviousData.SelectedValue, CalendarDateMinFromDateMax), tpick, bGlobalInProgress, False)
                'Recalculate
                bNeedUpdateModGainGraph = True
                bNeedUpdateModGainGrid = True
                Call RefreshSecurityGain(RefreshType.GraphAndGrid)
                ' Cleared only after the refresh returns; if any step above throws, the flag stays
                ' set and the next validation tries again.
                bModifyDate = False
            End If
        Catch ex As Exception
            ' Releases the busy flag on failure, so later picker changes are not ignored for good.
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    'Date mini Graph
    Private Sub dp_Date_GraphMin_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Changes made by code while bGlobalInProgress is set are ignored; other changes mark the
        ' range dirty for the next validation.
        If bGlobalInProgress = False Then
            bModifyDate = True
        End If
    End Sub

    'Date maxi Graph
    Private Sub dp_Date_GraphMax_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If bGlobalInProgress = False Then
            bModifyDate = True
        End If
    End Sub

    '---------------------------------------------

    Private Sub dp_Date_GraphMin_CalendarOn(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Opening the min calendar starts listening to Tpick2, marks the range dirty and runs
        ' SelectValueDTP straight away.
        AddHandler Tpick2.ValueChanged, New System.EventHandler(AddressOf dp_Date_GraphMin_ValueChanged)
        bModifyDate = True
        SelectValueDTP(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Max-date counterpart: it listens to tpick and validates at once, and since bModifyDate is
    ''' set just before, the validation refreshes unless an update is already in progress.
    ''' </summary>
    Private Sub dp_Date_GraphMax_CalendarOn(ByVal sender As Object, ByVal e As System.EventArgs)
        AddHandler tpick.ValueChanged, New System.EventHandler(AddressOf dp_Date_GraphMax_ValueChanged)
        bModifyDate = True
        dp_Date_GraphMax_Validate(Nothing, Nothing)
    End Sub
    Private Sub dp_Date_GraphMin_CalendarOff(ByVal sender As Object, ByVal e As System.EventArgs)
        ' RemoveHandler with a new delegate still detaches the earlier one, because .NET delegates
        ' compare equal by target and method; each Off removes one attachment made by the matching
        ' On.
        RemoveHandler Tpick2.ValueChanged, New System.EventHandler(AddressOf dp_Date_GraphMin_ValueChanged)
    End Sub
    Private Sub dp_Date_GraphMax_CalendarOff(ByVal sender As Object, ByVal e As System.EventArgs)
        RemoveHandler tpick.ValueChanged, New System.EventHandler(AddressOf dp_Date_GraphMax_ValueChanged)
    End Sub


    '---------------------------------------------
    Private Sub tb_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Both key-press handlers pass their arguments to the shared TB_KeyEnterToTab.
        TB_KeyEnterToTab(e)
    End Sub
    Private Sub tb_KeyPress2(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub


    ''' <summary>
    ''' Rebuilds the chart only when bLoad is set and oToolGraph reports that a load should go
    ''' ahead; otherwise it only resets the status text. bNeedUpdateModGainGraph is cleared only at
    ''' the end of a successful rebuild.
    ''' </summary>
    Private Sub Load_ModGainGraph(ByVal bLoad As Boolean, ByVal eRefreshType As RefreshType)
        Try
            '------------------------------------------------
            'Verif si peux le recharger
            If bLoad = True AndAlso oToolGraph.Ctrl_IfLoadEvenIfExistGraphObject(Chart) = True Then

                '----------------------------------
                'Purge du Zoom graph
                Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, cwGraph), sCalZedGraphCommon, "Purge_ZoomGraphics", New Object() {oRM.GetString("191206"), True})

                'Purge de la courbe
                Chart.MasterPane.PaneList.Clear()

                Dim oGraphPane As GraphPane = New GraphPane()
                'Add the Pane to the Master Pane List
                Chart.MasterPane.PaneList.Add(oGraphPane)
                ' The single new pane fills the chart, inset by one pixel on each side.
                oGraphPane.Rect = New System.Drawing.Rectangle(1, 1, Chart.Width - 2, Chart.Height - 2)

                ' The tag is read here and written back near the end with the type, min, max,
                ' begin and end of the total curve.
                Dim oGraphTag As GraphTag = CType(Chart.Tag, GraphTag)

                '----------------------------------
                ' Paramétrages
                Dim dtGraph_Date_GraphMin As Date = Me.Tpick2.Value.Date.AddDays(-1)
                ' The start date is the day before the min picker, so a picker at day D loads from
                ' D−1 up to the max picker's day, with time parts dropped.
                Dim dtGraph_Date_GraphMax As Date = Me.tpick.Value.Date

                'Déclaration
                Dim o As Object
                Dim tvAccount As TreeView = Nothing
                Dim sClassId As String
                Dim sIdToExclude As String

                'Security
                o = Get_Plugin(cwSecurityTree, True)
                Dim tvSecurity As TreeView = Nothing
                ' Without the security tree plugin, the id list stays empty and the security side
                ' counts as fully checked.
                sIdToExclude = String.Empty
                Dim bAllTvSecurityChecked As Boolean = True
                Dim iListClass As System.Int32 = 0

                If o Is Nothing = False Then
                    'Get l'idlist secu en cours 
                    tvSecurity = CType(CType(o, IPlugin).ReturnControlOfItems(), TreeView)
                    Dim sListName As String = String.Empty
                    Dim oSecurityList As SecurityList = Get_SecurityListCheck(tvSecurity, sListName)
                    iListClass = oSecurityList.iIdList

                    ' Takes the ids that Get_SecurityListIdCheckedFromIdList returns for the list
                    ' selected in the security tree.
                    sIdToExclude = Get_SecurityListIdCheckedFromIdList(tvSecurity, iListClass, True)

                    ' The list node is looked up by its id used as a key; if it is missing, the
                    ' security side counts as fully checked.
                    If tvSecurity.Nodes(iListClass.ToString()) IsNot Nothing Then
                        bAllTvSecurityChecked = Treeview_CtrlAllCheckUnCheck(True, tvSecurity.Nodes(iListClass.ToString()).Nodes, 1)
                    End If
                End If

                'Account
                o = Get_Plugin(cwPortfolioTree, True)
                tvAccount = Nothing
                Dim bAllTvAccountChecked As Boolean = True
                If o Is Nothing = False Then
                    tvAccount = CType(CType(o, IPlugin).ReturnControlOfItems(), TreeView)
                    ' The account tree is checked from its root nodes; if the plugin is missing,
                    ' the account side also counts as fully checked.
                    bAllTvAccountChecked = Treeview_CtrlAllCheckUnCheck(True, tvAccount.Nodes, 1)
                End If

                ' When classification ids come back, the id list is narrowed to them with
                ' FilterType.OnlyFilterIn; an empty result leaves the list as it is.
                sClassId = Get_ClassificationListIdSecurity(tvAccount, sIdToExclude)
                If sClassId <> String.Empty Then
                    sIdToExclude = Get_ListFilter(sIdToExclude, sClassId, FilterType.OnlyFilterIn)
                End If

                '------------------------------
                If (bAllTvAccountChecked = False) OrElse (bAllTvSecurityChecked = False) Then
                    Me.txt_Graph_VentilExclude.Visible = True

                Else
                    Me.txt_Graph_VentilExclude.Visible = False

                End If

                'Cal Id
                Dim iCalId As System.Int32 = GetXml_KeyInteger(XmlDocReference, "CalendarId", String.Empty)
                ' The rounding mode and the reference currency come from static functions in other
                ' plugin files, found at run time under the application folder.
                Dim iArrondis As System.Int32 = CInt(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, cwSettings), "SettingsMain.vb"), cwSecurity, "Get_ModeRoundValue", Nothing))
                Dim sCurrencySecu As String = Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, cwGraph), cwSecurity, "Get_ReferenceCurrency", Nothing).ToString()

                'Remplir le DataTable
                SecurityTSGraph_DataTableOfTSPoint(iArrondis, iCalId, sTableVlMod, dtGraph_Date_GraphMin, dtGraph_Date_GraphMax, False, sIdToExclude, cb_Ratio.SelectedIndex, sCurrencySecu, True, False)
                'Filter de la venti
                Dim sSql As String = Get_SQLWhereFromDataTable(sTableVlModVentil, sTableVlMod, oDataSetMain, False)
                ' Scratch tables are filled in order: points into sTableVlMod, then sSql built
                ' from sTableVlModVentil and sTableVlMod, which feeds the price load into
                ' sTableVlModCost. sSql is split on commas below into security ids.
                SecurityTSGraph_DataTableOfPrice(eRefreshType, sTableVlModCost, dtGraph_Date_GraphMin, dtGraph_Date_GraphMax, sSql, sCurrencySecu, cb_Ratio.SelectedIndex, cb_TypeGain.SelectedIndex, False)


                '------------
                'Remplir la Dll slAccountClass des compositions Comptes checked
                Dim sClassAccountId As String = String.Empty
                ' sClassAccountId is filled through its argument with the checked account
                ' composition.
                Get_AccountListSecurityCheck(sClassAccountId)

                ' Point values are passed as shown unless the unitary average cost box is checked.
                Dim bShowPointValue As Boolean = Not cb_CostAvgUnitary.Checked

                ' Writes the gain series into sTableVlModGain and "ESG_Graph_Data_PerfBegin"; both
                ' tables are removed again once the curves are built.
                SecurityTSLoad(iCalId, iArrondis, eRefreshType, sTableVlModGain, "ESG_Graph_Data_PerfBegin", cb_TypeGain.SelectedIndex, False, sClassAccountId, False, sIdToExclude, dtGraph_Date_GraphMin.Date, True, sCurrencySecu, bShowPointValue)

                'Set AxisScale
                Dim arValues1 As Double() = Nothing
                Dim arPerfBegin As Double() = Nothing
                Dim dbTotalCostAvgStock As Decimal = 0
                Dim dbPerfMin As Double
                Dim dbPerfMax As Double
                Dim dbPerfBegin As Double
                Dim dbPerfEnd As Double
                ' Returns the x values, the y values and the min, max, begin, end and total cost
                ' of the total curve through its arguments.
                LoadValueModGainDefaut(eRefreshType, iArrondis, iCalId, sClassAccountId, True, sIdToExclude, sCurrencySecu, dtGraph_Date_GraphMin, dtGraph_Date_GraphMax, dbPerfMin, dbPerfMax, dbPerfBegin, dbPerfEnd, arValues1, arPerfBegin, dbTotalCostAvgStock)

                ' With these sentinels, the first comparisons always take the total curve's min
                ' and max. The Value copies keep only the total's figures for the tag, while
                ' dbGraphVL_Min and dbGraphVL_Max are widened later by the per-security curves.
                Dim dbGraphVL_Min As Double = Double.MaxValue
                Dim dbGraphVL_Max As Double = Double.MinValue
                Dim dbGraphVL_ValueMin As Double
                Dim dbGraphVL_ValueMax As Double
                'Calcul des Axes
                If dbPerfMin < dbGraphVL_Min Then dbGraphVL_Min = dbPerfMin : dbGraphVL_ValueMin = dbPerfMin
                If dbPerfMax > dbGraphVL_Max Then dbGraphVL_Max = dbPerfMax : dbGraphVL_ValueMax = dbPerfMax

                'Ajout Courbe
                Dim iDateMin As Integer
                If arValues1.Length > 0 Then
                    ' The first x value, rounded by CInt to a whole day (ties go to even), becomes
                    ' the left edge of the X axis.
                    iDateMin = CInt(arValues1(0))
                End If

                'Determine les valeurs plages horaires
                Dim iCurveCountPoint As System.Int32
                ' The total curve counts as having data with more than two points, or exactly two
                ' where a y value is nonzero. Two points at 0 and 0, or a single point, give 0, so
                ' the pane is purged instead of scaled.
                If (arValues1.Length > 2) OrElse (arValues1.Length = 2 AndAlso (arPerfBegin(0) <> 0.0 OrElse arPerfBegin(1) <> 0.0)) Then
                    iCurveCountPoint = arValues1.Length
                Else
                    iCurveCountPoint = 0
                End If

                'Affect the curve
                Dim oLineItem As ZedGraph.LineItem = oGraphPane.AddCurve(sCalSplitTableVlFromVlGain, arValues1, arPerfBegin, ColorGraphLineValue, SymbolType.None)
                oLineItem.Line.Width = 2
                ' ForwardStep holds each value flat until the next date instead of drawing a
                ' slope.
                oLineItem.Line.StepType = StepType.ForwardStep
                oLineItem.Label.Text = oRM.GetString("211165")
                oLineItem.Tag = sCalSplitTableVlFromVlGain

                ' Point-value tooltips follow the "PointValues" setting in XmlDocReference.
                Chart.IsShowPointValues = GetXml_KeyBoolean(XmlDocReference, "PointValues", STR_PluginNameSecurityGain)

                'Detail
                '------------------------------------------
                'detail Accounting
                If cb_Commission.Checked = False AndAlso sSql <> String.Empty Then
                    'Stats cumulées
                    Dim arSecuOfPortfolio() As Char = {","c}
                    ' Per-security curves are drawn only when cb_Commission is unchecked and the
                    ' id list is not empty. Each comma-separated entry must convert to Int32 for
                    ' the colour cache and the security lookup.
                    Dim arSecuList() As String = sSql.Split(arSecuOfPortfolio)
                    Dim iCount As System.Int32
                    Dim iIndex As System.Int32
                    Dim bGraphLoaded As Boolean
                    For iCount = 0 To arSecuList.Length - 1
                        ' Reloads the values for a single security id, overwriting the min, max, x
                        ' and y outputs, which is why the total curve's figures were copied first.
                        ' Begin, end and cost are passed as literals, so their variables keep the
                        ' total's values.
                        LoadValueModGainDefaut(eRefreshType, iArrondis, iCalId, sClassAccountId, False, arSecuList(iCount), sCurrencySecu, dtGraph_Date_GraphMin, dtGraph_Date_GraphMax, dbPerfMin, dbPerfMax, 0, 0, arValues1, arPerfBegin, 0)

                        bGraphLoaded = True
                        ' Same data test as for the total curve: a curve of up to two points is
                        ' kept only if one of its y values is nonzero.
                        If arValues1.Length <= 2 Then
                            'No pricing ?
                            bGraphLoaded = False
                            For iIndex = 0 To arValues1.Length - 1
                                If arPerfBegin(iIndex) <> 0.0 Then
                                    bGraphLoaded = True
                                End If
                            Next
                        End If

                        If bGraphLoaded = True Then
                            ' A loaded security curve widens the shared Y range, but not the Value
                            ' min and max stored in the tag.
                            If dbPerfMin < dbGraphVL_Min Then
                                dbGraphVL_Min = dbPerfMin
                            End If
                            If dbPerfMax > dbGraphVL_Max Then
                                dbGraphVL_Max = dbPerfMax
                            End If

                            'recupere la color récursivement pour chaque sec differente
                            Dim clr As Color
                            ' Colours are cached per security id in slColorSecurity, so a security
                            ' keeps its colour across reloads for as long as that list lives.
                            If slColorSecurity.ContainsKey(CType(arSecuList(iCount), System.Int32)) = True Then
                                'Deja présente donc couleur dejà définie
                                clr = CType(slColorSecurity.Item(CType(arSecuList(iCount), System.Int32)), Color)
                            Else
                                'Pas encore présente
                                Dim iRedMin As System.Int32 = 0
                                Dim iRedMax As System.Int32 = 200
                                ' Random.Next excludes its upper bound, so each channel is 50 to
                                ' 255 on a background with brightness below 0.75, and 0 to 199
                                ' otherwise. That gives lighter curves on darker backgrounds and
                                ' darker curves on light ones.
                                If ColorGraphBackChart.GetBrightness() < 0.75 Then
                                    iRedMin = 50
                                    iRedMax = 256
                                End If
                                Dim Red As Integer = oRandomColorSecurity.Next(iRedMin, iRedMax)
                                Dim Green As Integer = oRandomColorSecurity.Next(iRedMin, iRedMax)
                                Dim Blue As Integer = oRandomColorSecurity.Next(iRedMin, iRedMax)
                                clr = System.Drawing.Color.FromArgb(Red, Green, Blue)

                                'add
                                slColorSecurity.Add(CType(arSecuList(iCount), System.Int32), clr)

                            End If

                            ' The legend text is the security's name found through the security
                            ' tree, and the curve name is that name prefixed with
                            ' sCalSplitTableVlFromVlGainSecu.
                            Dim oSecurity As SecurityStock = Get_SecurityData(tvSecurity, CType(arSecuList(iCount), System.Int32))
                            Dim sName As String = oSecurity.stName

                            Dim oLineItem2 As ZedGraph.LineItem = oGraphPane.AddCurve(sCalSplitTableVlFromVlGainSecu + sName, arValues1, arPerfBegin, clr, SymbolType.None)
                            oLineItem2.Line.Width = 2
                            oLineItem2.Line.StepType = StepType.ForwardStep
                            oLineItem2.Label.Text = sName

                        End If
                    Next
                End If
                'Delete Table
                If oDataSetMain.Tables(sTableVlMod) IsNot Nothing Then oDataSetMain.Tables.Remove(sTableVlMod)
                ' The scratch tables are dropped once the arrays have been read, so the next load
                ' starts from freshly filled tables.
                If oDataSetMain.Tables(sTableVlModGain) IsNot Nothing Then oDataSetMain.Tables.Remove(sTableVlModGain)
                If oDataSetMain.Tables("ESG_Graph_Data_PerfBegin") IsNot Nothing Then oDataSetMain.Tables.Remove("ESG_Graph_Data_PerfBegin")


                ' Axes are set up only when the total curve has data; otherwise the pane is
                ' purged, though the tag and status text below are still updated.
                If iCurveCountPoint > 0 Then

                    With oGraphPane

                        'legend position
                        .Legend.IsVisible = True
                        .Legend.Position = LegendPos.BottomCenter
                        'Title
                        .Title.IsVisible = False
                        'Pas de encadrement
                        .Border.IsVisible = False
                        'Chart
                        .Chart.Border.IsVisible = True

                        'Font
                        .IsFontsScaled = False

                        'AxeX
                        With .XAxis
                            .Type = AxisType.Date
                            .MinorTic.IsOpposite = False
                            .MinorTic.IsInside = False
                            .MinorTic.IsOutside = False
                            .Scale.FontSpec.IsBold = False ' Width font
                            .Scale.FontSpec.Angle = 0
                            .Scale.IsPreventLabelOverlap = True
                            .Scale.Min = iDateMin
                            ' X runs from five days before the first point (OADate units are days)
                            ' to the max date plus 1% of the span. For example, a 100-day span
                            ' ends one day after the max date.
                            .Scale.Min = .Scale.Min - 5
                            .Scale.Max = dtGraph_Date_GraphMax.ToOADate + ((dtGraph_Date_GraphMax.ToOADate - dtGraph_Date_GraphMin.ToOADate) * 0.01)
                        End With

                        'AxeY
                        With .YAxis
                            .MinorTic.IsOpposite = True
                            .MajorTic.IsOpposite = True
                            .Scale.FontSpec.IsBold = False
                            ' The Y scale is set only when the start and end dates differ;
                            ' otherwise it keeps its existing settings.
                            If dtGraph_Date_GraphMin <> dtGraph_Date_GraphMax Then
                                If dbGraphVL_Max <> dbGraphVL_Min Then
                                    ' Adds 10% of the range as headroom above and 7% below, so a
                                    ' range of 100 to 300 becomes 80 to 320.
                                    .Scale.Max = dbGraphVL_Max + ((dbGraphVL_Max - dbGraphVL_Min) * 0.1)
                                    .Scale.Min = dbGraphVL_Min - ((dbGraphVL_Max - dbGraphVL_Min) * 0.07)
                                ElseIf dbGraphVL_Max = 0 Then
                                    ' A flat zero range leaves the scale automatic.
                                    .Scale.MaxAuto = True
                                    .Scale.MinAuto = True
                                Else
                                    ' With a flat range there is no span to scale from, so the
                                    ' size of the value itself is used instead. For example, 500
                                    ' gives 465 to 550, and -500 gives -535 to -450.
                                    .Scale.Max = dbGraphVL_Max + (Math.Abs(dbGraphVL_Max) * 0.1)
                                    .Scale.Min = dbGraphVL_Min - (Math.Abs(dbGraphVL_Min) * 0.07)
                                End If
                            End If
                            ' A magnitude of 0 prints labels at their own size instead of dividing
                            ' them by a power of ten.
                            .Scale.Mag = 0
                        End With
                        'AxeY2
                        With .Y2Axis
                            .IsVisible = True ' Affiche les values de droite des gridMajorHorizontal
                            .MinorTic.IsOpposite = True ' Tics inside the chart
                            .MajorTic.IsOpposite = True
                            .Scale.FontSpec.IsBold = False ' Width font
                            .MajorGrid.IsVisible = True
                            .MajorGrid.DashOn = 1
                            .MajorGrid.DashOff = 1
                            ' The right axis copies the left axis limits, so both sides label the
                            ' same dashed grid (1 pixel on, 1 off).
                            .Scale.Max = oGraphPane.YAxis.Scale.Max
                            .Scale.Min = oGraphPane.YAxis.Scale.Min
                            .Scale.Mag = 0
                        End With
                    End With

                    'Retrace le graph
                    Call Me.Graph_PluginSG_GraphPane(oGraphPane)

                Else
                    Graph_PurgeGraph(oGraphPane)

                End If

                'Save data
                oGraphTag.oGraphType = GraphType.ModGain
                'Save VL min
                oGraphTag.dbMin = dbGraphVL_ValueMin
                ' The tag's min and max come from the total curve only; begin and end come from
                ' its first load.
                oGraphTag.dbMax = dbGraphVL_ValueMax
                oGraphTag.dbBegin = dbPerfBegin
                oGraphTag.dbEnd = dbPerfEnd
                Chart.Tag = oGraphTag

                Me.oToolGraph.Graph_ZoomEvent(Me.Chart, False)

                Dim sSep As String = SpaceEx(1)
                'Popup Min Max
                Dim sTextMinMax As String

                ' The status text is built only when min and max are off their sentinels and not
                ' both zero. It lists min, max, begin, end and end minus begin; for example, begin
                ' 1000 and end 1250 show 250.
                If ((oGraphTag.dbMin <> Double.MaxValue AndAlso oGraphTag.dbMax <> Double.MinValue) AndAlso (oGraphTag.dbMin <> 0 OrElse oGraphTag.dbMax <> 0)) Then
                    sTextMinMax = SpaceEx(1) & oRM.GetString("135749") &
                    SpaceEx(1) & "(" & SpaceEx(1) & FormatNumber_Transaction(CType(oGraphTag.dbMin, Decimal), A_NbDecimalMax, A_NbDecimalDisplay, True, False) & SpaceEx(4) & oRM.GetString("135748") & SpaceEx(1) & "(" & SpaceEx(1) & FormatNumber_Transaction(CType(oGraphTag.dbMax, Decimal), A_NbDecimalMax, A_NbDecimalDisplay, True, False) &
                    SpaceEx(4) & oRM.GetString("135785") & SpaceEx(1) & "(" & SpaceEx(1) & FormatNumber_Transaction(CType(oGraphTag.dbBegin, Decimal), A_NbDecimalMax, A_NbDecimalDisplay, True, False) &
                    SpaceEx(4) & oRM.GetString("191234") & SpaceEx(1) & "(" & SpaceEx(1) & FormatNumber_Transaction(CType(oGraphTag.dbEnd, Decimal), A_NbDecimalMax, A_NbDecimalDisplay, True, False) &
                    SpaceEx(4) & oRM.GetString("187763") & SpaceEx(1) & "(" & SpaceEx(1) & FormatNumber_Transaction(CType(oGraphTag.dbEnd - oGraphTag.dbBegin, Decimal), A_NbDecimalMax, A_NbDecimalDisplay, True, False)
                Else
                    sTextMinMax = String.Empty
                End If

                'Re affiche le text
                Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, cwGraph), sCalZedGraphCommon, "Graph_StatusAndToolTipText", New Object() {"0153854", sTextMinMax, sSep})

                Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, cwGraph), sCalZedGraphCommon, "Graph_CtrlOrSave", New Object() {True})

                ' Cleared only here, so a skipped or failed load leaves the graph marked for
                ' update.
                bNeedUpdateModGainGraph = False

            Else
                ' When no reload happens, only the status text under key "0153854" is reset, and
                ' the chart keeps its current curves.
                Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, cwGraph), sCalZedGraphCommon, "Stats_ReinitText", New Object() {"0153854"})

            End If
        Catch ex As Exception
            ' After an error, the graph flag stays set, and any scratch tables added before the
            ' failure stay in oDataSetMain.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

End Class
