' Wires the graph form's control events to their handler methods and loads the form's localized
' texts and saved settings. Handler_F_SGraph attaches all handlers, but only while Created is
' False, and shows any failure in a dialog with its stack trace. Translate_F_SGraph takes labels,
' menu items, grid headers and tooltips from the resource manager oRM. It fills the grouping,
' price-online, date and graph-type combos from keys stored under "SGraph" in the reference XML
' document, and builds each graph combo's key with iIdSecurity. It needs oToolTipControls assigned
' beforehand and returns False instead of throwing when any step fails.
Partial Public Class F_SGraph
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One ToolTip component serves every tooltip set in Translate_F_SGraph, so its AutoPopDelay
    ''' applies to all of them. It must be assigned before Translate_F_SGraph runs, or the first
    ''' SetToolTip call throws NullReferenceException and the function returns False.
    ''' </summary>
    Private oToolTipControls As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' Call this before the form is created. Once Created is True, nothing is attached. AddHandler
    ''' does not check for existing subscriptions, so a second call before creation attaches each
    ''' handler again and every event then runs its handler twice.
    ''' </summary>
    Public Sub Handler_F_SGraph()

        ' If one AddHandler throws, for example because a control or ContextMenuStrip is Nothing,
        ' the handlers above it stay attached, the ones below it are never attached, and the catch
        ' reports the error.
        Try

            If Created = False Then

                AddHandler Me.Load, AddressOf F_SGraph_Load
                AddHandler Me.FormClosing, AddressOf F_SGraph_FormClosing
                AddHandler Me.FormClosed, AddressOf F_SGraph_FormClosed
                ' Resizing the form runs PartBottomEvent, and graphique.Resize, further down, runs
                ' the zoom handler, so a form resize can reach both handlers.
                AddHandler Me.Resize, AddressOf PartBottomEvent

                AddHandler ContextMenuStrip.Opening, AddressOf ContextMenuTab_Popup
                AddHandler ContextMenuStrip.Closed, AddressOf ContextMenuTab_Closed
                ' The grid gets its cell values through CellValueNeeded, so it shows data only
                ' while this handler is attached.
                AddHandler dgv_Donnees.CellValueNeeded, AddressOf DGV_Analyse_Value_CellValueNeeded
                AddHandler dgv_Donnees.CellFormatting, AddressOf DGV_Analyse_Value_CellFormatting
                AddHandler dgv_Donnees.CellDoubleClick, AddressOf DGV_Analyse_Value_CellClick
                AddHandler dgv_Donnees.MouseDown, AddressOf dgv_Follow_MouseDown
                AddHandler dgv_Donnees.LostFocus, AddressOf dgv_Follow_LostFocus
                ' The Format*Decimal_Click handlers are wired to several menu items here and
                ' further down, and also to the SelectedIndexChanged events of CmbCouleur5 and
                ' CmbCouleur6.
                AddHandler ToolStripMenuItem1.Click, AddressOf Format0Decimal_Click
                AddHandler ToolStripMenuItem2.Click, AddressOf Format1Decimal_Click
                AddHandler dgv_Donnees.ColumnWidthChanged, AddressOf dgv_Follow_ColumnWidthChanged
                AddHandler dgv_Donnees.ColumnDisplayIndexChanged, AddressOf dgv_Follow_ColumnDisplayIndexChanged
                AddHandler ToolStripGestionImagesGraphiques.SelectedIndexChanged, AddressOf ShowOperation_Click
                AddHandler ToolStripGroupe.SelectedIndexChanged, AddressOf rbtFollowUpDisplayVariations_CheckedChanged
                AddHandler ToolStripMenuItem3.Click, AddressOf Format2Decimal_Click
                AddHandler ToolStripModifiableGraphButton.DropDownOpening, AddressOf PrintMenu_DropDownOpening
                AddHandler TSMI_EchangeXY.Click, AddressOf PageSetup_Click
                AddHandler TSMI_Regularisation.Click, AddressOf Preview_Click
                AddHandler TSMI_ZeroEspace.Click, AddressOf Run_Click
                AddHandler TSMI_UnZoom.Click, AddressOf AddPrice_Click
                AddHandler TSMI_ModifAxes.Click, AddressOf DeleteAllPrices_Click
                AddHandler TSMI_FermerGraphique.Click, AddressOf Format3Decimal_Click
                AddHandler TSMI_Hachures.Click, AddressOf ModifyPrice_Click
                ' The two date combos and the two date pickers are wired as pairs: the first combo
                ' and TxtDate1 go to the min handlers, and the second combo and TxtDate2 go to the
                ' max handlers.
                AddHandler ComboDate1.SelectedIndexChanged, AddressOf cbo_SelectScale_SelectedValueChanged
                AddHandler ComboDate2.SelectedIndexChanged, AddressOf cbo_ScaleMax_SelectedValueChanged
                AddHandler TxtDate1.Validated, AddressOf dtp_GDateMin_Leave
                AddHandler TxtDate2.Validated, AddressOf dtp_GDateMax_Leave
                AddHandler TxtDate1.ValueChanged, AddressOf dtp_GDateMin_ValueChanged
                AddHandler TxtDate2.ValueChanged, AddressOf dtp_GDateMax_ValueChanged
                AddHandler TxtDate1.DropDown, AddressOf dtp_GDateMin_DropDown
                AddHandler TxtDate2.DropDown, AddressOf dtp_GDateMax_DropDown
                AddHandler TxtDate1.CloseUp, AddressOf dtp_GDateMin_CloseUp
                AddHandler TxtDate2.CloseUp, AddressOf dtp_GDateMax_CloseUp
                AddHandler TxtDate1.KeyPress, AddressOf dtp_GDateMin_KeyPress
                AddHandler TxtDate2.KeyPress, AddressOf dtp_GDateMax_KeyPress
                AddHandler TSMI_SupprOxDim.Click, AddressOf DeletePrice_Click
                AddHandler Label24.Click, AddressOf M_Graph_SecurityOpen_Click
                AddHandler SplitContainerPrincipal.SplitterMoved, AddressOf Splitter_MouseUP
                AddHandler ToolStripButton2.Click, AddressOf Control_print
                AddHandler TSMI_CVAutomatique.Click, AddressOf mnuDisplayColumnSetting_SelectedIndexChanged
                AddHandler TSMI_SauvegardeImage.Click, AddressOf Graph_Create
                AddHandler TSMI_ChoixDonnees.Click, AddressOf DisplayColumnSetting_Click
                ' ComboClasses and CmbCouleur2 share cbo_SelectGraph_SelectedIndexChanged, so a
                ' selection change in either runs the same code. Each combo's KeyDown goes to its
                ' own EnterToTab handler, numbered 1 to 7 down the list.
                AddHandler ComboClasses.SelectedIndexChanged, AddressOf cbo_SelectGraph_SelectedIndexChanged
                AddHandler ComboClasses.KeyDown, AddressOf EnterToTab1_KeyDown
                AddHandler CmbCouleur1.SelectedIndexChanged, AddressOf chk_VisuStreaming_CheckStateChanged
                AddHandler CmbCouleur1.KeyDown, AddressOf EnterToTab2_KeyDown
                AddHandler CmbCouleur2.SelectedIndexChanged, AddressOf cbo_SelectGraph_SelectedIndexChanged
                AddHandler CmbCouleur2.KeyDown, AddressOf EnterToTab3_KeyDown
                AddHandler CmbCouleur3.SelectedIndexChanged, AddressOf F_SGraph_VisibleChanged
                AddHandler CmbCouleur3.KeyDown, AddressOf EnterToTab4_KeyDown
                AddHandler CmbCouleur4.SelectedIndexChanged, AddressOf ShowAlert_Click
                AddHandler CmbCouleur4.KeyDown, AddressOf EnterToTab5_KeyDown
                AddHandler CmbCouleur5.SelectedIndexChanged, AddressOf Format4Decimal_Click
                AddHandler CmbCouleur5.KeyDown, AddressOf EnterToTab6_KeyDown
                AddHandler CmbCouleur6.SelectedIndexChanged, AddressOf FormatAdaptative_Click
                AddHandler CmbCouleur6.KeyDown, AddressOf EnterToTab7_KeyDown
                ' Fifteen numeric inputs, TxtVariable1 to TxtVariable12 and then TxtUserMax1 to
                ' TxtUserMax3, each get three handlers: ValueChanged, KeyDown and Enter, in that
                ' order.
                AddHandler TxtVariable1.ValueChanged, AddressOf Nud_Gratia_Qty_ValueChanged
                AddHandler TxtVariable1.KeyDown, AddressOf Nud_Gratia_Qty_KeyDown
                AddHandler TxtVariable1.Enter, AddressOf Nud_Gratia_Qty_Enter
                AddHandler TxtVariable2.ValueChanged, AddressOf Nud_Gratia_Rate_ValueChanged
                AddHandler TxtVariable2.KeyDown, AddressOf Nud_Gratia_Rate_KeyDown
                AddHandler TxtVariable2.Enter, AddressOf Nud_Gratia_Rate_Enter
                AddHandler TxtVariable3.ValueChanged, AddressOf Nud_Gratia_Before_ValueChanged
                AddHandler TxtVariable3.KeyDown, AddressOf Nud_Gratia_Before_KeyDown
                AddHandler TxtVariable3.Enter, AddressOf Nud_Gratia_Before_Enter
                AddHandler TxtVariable4.ValueChanged, AddressOf Nud_Inte_Qty_ValueChanged
                AddHandler TxtVariable4.KeyDown, AddressOf Nud_Inte_Qty_KeyDown
                AddHandler TxtVariable4.Enter, AddressOf Nud_Inte_Qty_Enter
                AddHandler TxtVariable5.ValueChanged, AddressOf Nud_Inte_Rate_ValueChanged
                AddHandler TxtVariable5.KeyDown, AddressOf Nud_Inte_Rate_KeyDown
                AddHandler TxtVariable5.Enter, AddressOf Nud_Inte_Rate_Enter
                AddHandler TxtVariable6.ValueChanged, AddressOf Nud_Inte_Before_ValueChanged
                AddHandler TxtVariable6.KeyDown, AddressOf Nud_Inte_Before_KeyDown
                AddHandler TxtVariable6.Enter, AddressOf Nud_Inte_Before_Enter
                AddHandler TxtVariable7.ValueChanged, AddressOf Nud_Di_Qty_ValueChanged
                AddHandler TxtVariable7.KeyDown, AddressOf Nud_Di_Qty_KeyDown
                AddHandler TxtVariable7.Enter, AddressOf Nud_Di_Qty_Enter
                AddHandler TxtVariable8.ValueChanged, AddressOf Nud_Di_Rate_ValueChanged
                AddHandler TxtVariable8.KeyDown, AddressOf Nud_Di_Rate_KeyDown
                AddHandler TxtVariable8.Enter, AddressOf Nud_Di_Rate_Enter
                AddHandler TxtVariable9.ValueChanged, AddressOf Nud_Di_Before_ValueChanged
                AddHandler TxtVariable9.KeyDown, AddressOf Nud_Di_Before_KeyDown
                AddHandler TxtVariable9.Enter, AddressOf Nud_Di_Before_Enter
                AddHandler TxtVariable10.ValueChanged, AddressOf Nud_Pump_Qty_ValueChanged
                AddHandler TxtVariable10.KeyDown, AddressOf Nud_Pump_Qty_KeyDown
                AddHandler TxtVariable10.Enter, AddressOf Nud_Pump_Qty_Enter
                AddHandler TxtVariable11.ValueChanged, AddressOf Nud_Pump_Rate_ValueChanged
                AddHandler TxtVariable11.KeyDown, AddressOf Nud_Pump_Rate_KeyDown
                AddHandler TxtVariable11.Enter, AddressOf Nud_Pump_Rate_Enter
                AddHandler TxtVariable12.ValueChanged, AddressOf Nud_Pump_Before_ValueChanged
                AddHandler TxtVariable12.KeyDown, AddressOf Nud_Pump_Before_KeyDown
                AddHandler TxtVariable12.Enter, AddressOf Nud_Pump_Before_Enter
                AddHandler TxtUserMax1.ValueChanged, AddressOf Nud_Convert_Qty_ValueChanged
                AddHandler TxtUserMax1.KeyDown, AddressOf Nud_Convert_Qty_KeyDown
                AddHandler TxtUserMax1.Enter, AddressOf Nud_Convert_Qty_Enter
                AddHandler TxtUserMax2.ValueChanged, AddressOf Nud_Convert_Rate_ValueChanged
                AddHandler TxtUserMax2.KeyDown, AddressOf Nud_Convert_Rate_KeyDown
                AddHandler TxtUserMax2.Enter, AddressOf Nud_Convert_Rate_Enter
                AddHandler TxtUserMax3.ValueChanged, AddressOf Nud_Convert_Before_ValueChanged
                AddHandler TxtUserMax3.KeyDown, AddressOf Nud_Convert_Before_KeyDown
                AddHandler TxtUserMax3.Enter, AddressOf Nud_Convert_Before_Enter
                ' These events belong to the graph control graphique. The context menu, the point
                ' tooltip, the mouse events and the zoom event each go to one handler.
                AddHandler graphique.ContextMenuBuilder, AddressOf ZedControlIndicator_ContextMenuBuilder
                AddHandler graphique.PointValueEvent, AddressOf ZedControlIndicator_BuildTooltip
                AddHandler graphique.MouseMove, AddressOf ZedControlIndicator_MouseMove
                AddHandler graphique.MouseDownEvent, AddressOf ZedControlIndicator_MouseDownEvent
                AddHandler graphique.MouseUpEvent, AddressOf ZedControlIndicator_MouseUpEvent
                AddHandler graphique.Resize, AddressOf ZedControlIndicator_onZoomEvt
                AddHandler graphique.ZoomEvent, AddressOf Graph_onPaneZoomEvt
                AddHandler ToolStripDropDownButton1.Click, AddressOf Btn_InitSearchLow_Click
                AddHandler ToolStripZoomButton.Click, AddressOf Btn_InitSearchHigh_Click
                AddHandler ToolStripSplitButton2.Click, AddressOf Btn_InitPeriod_Click

            End If

        Catch exc As Exception
            ' The dialog shows the exception message followed by its stack trace, under the
            ' caption "SGraph".
            GesFineBdd.BddMod.oMsg.ShowDialog(exc.Message & Environment.NewLine & exc.StackTrace, "SGraph", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Translates the form passed in as oF_SGraph, but uses this instance's oToolTipControls for
    ''' the tooltips. iIdSecurity is appended to the resource keys of the seven graph combos.
    ''' bMainForm decides whether Label24 gets its tooltip. Returns True only when every step
    ''' finishes.
    ''' </summary>
    Public Function Translate_F_SGraph(ByVal oF_SGraph As F_SGraph, ByVal iIdSecurity As Integer, ByVal bMainForm As Boolean) As Boolean

        Try

            ' Each GetString key names a resource string in oRM. The control receives whatever
            ' text that key returns.
            oF_SGraph.Label1.Text = GesFineBdd.BddMod.oRM.GetString("sPriceGraph_EsMainGraph_FGraph")

            '--Ts GroupingCombo
            GesFineBdd.BddMod.Get_TSGroupingByCombo(oF_SGraph.ToolStripGroupe.ComboBox, GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, "TSGrouping", "SGraph"), SecurityManageVariable.bGlobalInProgress)

            ' Every combo fill in this function also receives
            ' SecurityManageVariable.bGlobalInProgress, the same shared flag in each call.
            oF_SGraph.ToolStripMenuItem3.Text = GesFineBdd.BddMod.oRM.GetString("sDate_LastUpdate_HowToCalculate_UCGroupAndAgenda")
            oF_SGraph.ToolStripMenuItem4.Text = GesFineBdd.BddMod.oRM.GetString("sSecurityDetail_LastUpdate_SecurityDetailForm")

            oF_SGraph.ToolStripMenuItem1.Text = GesFineBdd.BddMod.oRM.GetString("sDate_Hour_FGraphByCode")
            oF_SGraph.ToolStripMenuItem2.Text = GesFineBdd.BddMod.oRM.GetString("sDate_Minute_FGraphByCode")

            oF_SGraph.ToolStripModifiableGraphButton.Text = GesFineBdd.BddMod.oRM.GetString("sFVariableColor")
            oF_SGraph.TSMI_EchangeXY.Text = GesFineBdd.BddMod.oRM.GetString("TSMI_EchangeXY")
            oF_SGraph.TSMI_Regularisation.Text = GesFineBdd.BddMod.oRM.GetString("TSMI_Regularisation")
            oF_SGraph.TSMI_ZeroEspace.Text = GesFineBdd.BddMod.oRM.GetString("sAreaColor_FSGraph")
            oF_SGraph.TSMI_UnZoom.Text = GesFineBdd.BddMod.oRM.GetString("sDividend_RightClick_FSGraph")
            oF_SGraph.ToolStripTextBox6.ToolTipText = GesFineBdd.BddMod.oRM.GetString("sDivQtt_FSGraph")
            oF_SGraph.TSMI_Hachures.Text = GesFineBdd.BddMod.oRM.GetString("sSplit_RightClick_FSGraph")
            oF_SGraph.TSMI_SupprOxDim.Text = GesFineBdd.BddMod.oRM.GetString("sEarningForecast_RightClick_FSGraph")
            oF_SGraph.TSMI_ModifAxes.Text = GesFineBdd.BddMod.oRM.GetString("sRatio_RightClick_FSGraph")
            oF_SGraph.ToolStripLabel1.Text = GesFineBdd.BddMod.oRM.GetString("sFVenueCombo")

            ' The price-online combo gets its initial selection from the integer key
            ' "iPriceOnline" under "SGraph". The grouping combo above gets its selection from the
            ' key "TSGrouping" in the same way.
            GesFineBdd.BddMod.Get_PriceOnlineCombo(oF_SGraph.ToolStripGestionImagesGraphiques.ComboBox, GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, "iPriceOnline", "SGraph"), SecurityManageVariable.bGlobalInProgress)

            oF_SGraph.TSMI_FermerGraphique.Text = GesFineBdd.BddMod.oRM.GetString("Frequency")
            ' Label24's text is set for every form, but the tooltip below is added only for the
            ' main form.
            oF_SGraph.Label24.Text = GesFineBdd.BddMod.oRM.GetString("sToolTip_sGraph_Close")
            If bMainForm = True Then
                oToolTipControls.SetToolTip(oF_SGraph.Label24, GesFineBdd.BddMod.oRM.GetString("sExpandReduce_SGraph_Close"))
            End If

            'SelectionMode
            oF_SGraph.Label5.Text = GesFineBdd.BddMod.oRM.GetString("sSelectionMode")

            ' Label12 reuses the resource key "sSelectionMode_Date_Min", which is also passed to
            ' Get_DateMinCombo below.
            oF_SGraph.Label12.Text = GesFineBdd.BddMod.oRM.GetString("sSelectionMode_Date_Min")

            Dim sIdSecurity As String = ""
            If bMainForm = False Then
                sIdSecurity = iIdSecurity.ToString
            End If

            ' The stored integers are assigned directly to the two calendar enum types. Both
            ' values are then passed on to the combo fills and to Get_DateMaxDTP.
            Dim oDateMinEnum As GesFineBdd.BddMod.CalendarDateMinFromDateMax = GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, "iSelectionModeType_DateMin", "SGraph")
            Dim oDateMaxEnum As GesFineBdd.BddMod.CalendarDateMaxFromToday = GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, "iSelectionModeType_DateMax", "SGraph")

            'DateMinCombo
            GesFineBdd.BddMod.Get_DateMinCombo(oF_SGraph.ComboDate1, "sSelectionMode_Date_Min", oDateMinEnum, SecurityManageVariable.bGlobalInProgress)

            'DateMax Combo
            GesFineBdd.BddMod.Get_DateMaxCombo(oF_SGraph.ComboDate2, "sSelectionMode_Date_Max", oDateMaxEnum, SecurityManageVariable.bGlobalInProgress)

            'DateMaxDTP
            GesFineBdd.BddMod.Get_DateMaxDTP(oF_SGraph.TxtDate1, oDateMinEnum, oF_SGraph.TxtDate2, oDateMaxEnum, SecurityManageVariable.bGlobalInProgress, False)

            '"Price per share"
            oF_SGraph.Label14.Text = GesFineBdd.BddMod.oRM.GetString("sPriceGraph_FSGraph_lPriceType")

            'Tooltip sGraph_PriceGraphDisplay
            oToolTipControls.AutoPopDelay = 10000
            ' AutoPopDelay is in milliseconds, so 10000 keeps a tooltip on screen for ten seconds.
            ' Because the setting belongs to the whole component, it also covers the Label24
            ' tooltip set earlier.
            oToolTipControls.SetToolTip(oF_SGraph.CmbCouleur1, GesFineBdd.BddMod.oRM.GetString("sPriceGraphDisplay_FSGraph"))

            oF_SGraph.Label23.Text = GesFineBdd.BddMod.oRM.GetString("sComboChoice_GraphPrice")

            'combo PriceGraphDisplay, GraphType,GraphIndicator,OtherType..
            Dim sListXML As String = GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, "sPriceGraphDisplay", "SGraph")
            ' The setting must hold at least seven ";"-separated fields. Index 0 feeds
            ' CmbCouleur1, index 1 ComboClasses, and indices 2 to 6 feed CmbCouleur2 to
            ' CmbCouleur6. A value such as "1;0;2" yields only three elements, so index 3 throws.
            ' The catch then returns False, and the remaining combos and grid headers keep their
            ' untranslated text.
            Dim oXmlValue As String() = sListXML.Split(";"c)
            ' Each field is converted to its enum with CType, so a field that is not a number
            ' throws and the function returns False. Each resource key ends with the security id:
            ' for iIdSecurity 42, this key becomes "sPriceGraph_FSGraph_PriceGraphDisplay_0_42".
            GesFineBdd.BddMod.Get_PriceGraphDisplayCombo(oF_SGraph.CmbCouleur1, "sPriceGraph_FSGraph_PriceGraphDisplay_0_" & CStr(iIdSecurity), CType(oXmlValue(0), GesFineBdd.BddMod.PGraphType), SecurityManageVariable.bGlobalInProgress)
            GesFineBdd.BddMod.Get_PriceGraphTypeCombo(oF_SGraph.ComboClasses, "sPriceGraph_FSGraph_PriceGraphType_" & CStr(iIdSecurity), CType(oXmlValue(1), GesFineBdd.BddMod.PGraphType), SecurityManageVariable.bGlobalInProgress)
            GesFineBdd.BddMod.Get_PriceGraphIndicatorCombo(oF_SGraph.CmbCouleur2, "sPriceGraph_FSGraph_PriceGraphIndicatorMain_" & CStr(iIdSecurity), CType(oXmlValue(2), GesFineBdd.BddMod.PGraphIndicator), SecurityManageVariable.bGlobalInProgress)
            GesFineBdd.BddMod.Get_PriceGraphIndicatorCombo(oF_SGraph.CmbCouleur3, "sPriceGraph_FSGraph_PriceGraphIndicatorSec_" & CStr(iIdSecurity), CType(oXmlValue(3), GesFineBdd.BddMod.PGraphIndicator), SecurityManageVariable.bGlobalInProgress)
            GesFineBdd.BddMod.Get_PriceGraphOtherCombo(oF_SGraph.CmbCouleur4, "sPriceGraph_FSGraph_PriceGraphOtherType_" & CStr(iIdSecurity), CType(oXmlValue(4), GesFineBdd.BddMod.PGraphOther), SecurityManageVariable.bGlobalInProgress)
            GesFineBdd.BddMod.Get_PriceGraphOtherCombo(oF_SGraph.CmbCouleur5, "sPriceGraph_FSGraph_PriceGraphOtherSec_" & CStr(iIdSecurity), CType(oXmlValue(5), GesFineBdd.BddMod.PGraphOther), SecurityManageVariable.bGlobalInProgress)
            GesFineBdd.BddMod.Get_PriceGraphOtherCombo(oF_SGraph.CmbCouleur6, "sPriceGraph_FSGraph_PriceGraphComparison_" & CStr(iIdSecurity), CType(oXmlValue(6), GesFineBdd.BddMod.PGraphOther), SecurityManageVariable.bGlobalInProgress)

            ' Translate_F_grid_PriceGraph gets the same form and a Nothing converted to
            ' PGraphPrice, and runs before the column headers below are set.
            Translate_F_grid_PriceGraph(oF_SGraph, CType(Nothing, GesFineBdd.BddMod.PGraphPrice))

            'DataGridView
            oF_SGraph.dgv_Donnees.Columns.Item(oF_SGraph.dgv_Donnees.Name & "_lPriceHigh").HeaderText = GesFineBdd.BddMod.oRM.GetString("sPriceMaxShort")
            ' Columns are looked up by the grid's own name plus a suffix, so the grid dgv_Donnees
            ' needs a column named "dgv_Donnees_lPriceLow" for this line to set its header.
            oF_SGraph.dgv_Donnees.Columns.Item(oF_SGraph.dgv_Donnees.Name & "_lPriceLow").HeaderText = GesFineBdd.BddMod.oRM.GetString("sPriceMinShort")

            oF_SGraph.dgv_Donnees.Columns.Item(oF_SGraph.dgv_Donnees.Name & "_lVarVWAP").HeaderText = GesFineBdd.BddMod.oRM.GetString("sVarVWAP")

            ' Each of the four ratio columns, EPS, PER, DPS and PCF, takes its header from a
            ' separate resource key. Renaming a column means updating the suffix here as well.
            oF_SGraph.dgv_Donnees.Columns.Item(oF_SGraph.dgv_Donnees.Name & "_lEPS").HeaderText = GesFineBdd.BddMod.oRM.GetString("sEPS_MSecurityDetail")
            oF_SGraph.dgv_Donnees.Columns.Item(oF_SGraph.dgv_Donnees.Name & "_lPER").HeaderText = GesFineBdd.BddMod.oRM.GetString("sPE_MSecurityDetail")
            oF_SGraph.dgv_Donnees.Columns.Item(oF_SGraph.dgv_Donnees.Name & "_lDPS").HeaderText = GesFineBdd.BddMod.oRM.GetString("sDPS__MSecurityDetail")
            oF_SGraph.dgv_Donnees.Columns.Item(oF_SGraph.dgv_Donnees.Name & "_lPCF").HeaderText = GesFineBdd.BddMod.oRM.GetString("sPCF__MSecurityDetail")

            oF_SGraph.dgv_Donnees.Columns.Item(oF_SGraph.dgv_Donnees.Name & "_lDividendDateEx").HeaderText = GesFineBdd.BddMod.oRM.GetString("sDividendDateEx_MSecurityDetail")

            '----   TOP MENU

            oF_SGraph.ToolStripButton2.Text = GesFineBdd.BddMod.oRM.GetString("File")
            ' These top-menu items get generic menu captions, while their Click events were wired
            ' in Handler_F_SGraph to the display-setting and graph handlers.
            oF_SGraph.TSMI_CVAutomatique.Text = GesFineBdd.BddMod.oRM.GetString("Edit")
            oF_SGraph.TSMI_SauvegardeImage.Text = GesFineBdd.BddMod.oRM.GetString("FormShow")
            oF_SGraph.TSMI_ChoixDonnees.Text = GesFineBdd.BddMod.oRM.GetString("FormShowDefault")


            ' Reached only when no statement above threw, so True means every text, tooltip, combo
            ' and header was set.
            Translate_F_SGraph = True
        Catch exc As Exception
            ' Any exception ends translation at the failing step. Unlike Handler_F_SGraph, no
            ' message is shown, so the caller learns of the failure only from the False return
            ' value.
            Translate_F_SGraph = False
        End Try

    End Function



End Class
