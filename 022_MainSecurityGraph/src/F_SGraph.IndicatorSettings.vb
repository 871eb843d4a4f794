' Sets up the indicator controls of the graph form and applies them to its panes. Each slot is a
' combo with up to three numeric parameter controls: two slots take a PGraphIndicator and three
' take a PGraphOther. Graph_RefreshIndicators is the main path. It shows or hides the follow-on
' combos, rebuilds every tooltip through the two tooltip helpers, and then reloads default
' parameters through the two default helpers, either for the one slot named by ePrice or for all
' five when ePrice is None. Get_GraphCriteria turns the current selections into a text key,
' Graph_SetScale draws threshold lines on each pane before rescaling, and Graph_ToggleXAxisTitle
' flips and stores the axis title and zoom flags.
Imports GesFineBdd

Partial Public Class F_SGraph
    Inherits Form

#Region "Fields"

#End Region

#Region "Graph"

    ''' <summary>
    ''' Works on the controls of oForm, not on Me, while the helper calls go through Me. ePrice
    ''' decides which slots get their parameters reset to defaults. Any exception is shown in a
    ''' dialog and not rethrown, so a failure part way through leaves the earlier steps applied.
    ''' </summary>
    Private Sub Graph_RefreshIndicators(ByVal oForm As F_SGraph, ByVal ePrice As BddMod.PGraphPrice)
        Try
            ' The second indicator combo is hidden only when neither indicator slot has a
            ' selection, so it appears as soon as the first one is chosen. When it is hidden, its
            ' three parameter controls are hidden with it; the first slot's controls are left
            ' alone.
            If CType(oForm.CmbCouleur2.SelectedValue, BddMod.PGraphIndicator) = BddMod.PGraphIndicator.None AndAlso CType(oForm.CmbCouleur3.SelectedValue, BddMod.PGraphIndicator) = BddMod.PGraphIndicator.None Then
                oForm.CmbCouleur3.Visible = False
                oForm.TxtVariable4.Visible = False
                oForm.TxtVariable5.Visible = False
                oForm.TxtVariable6.Visible = False
            Else
                oForm.CmbCouleur3.Visible = True
            End If
            ' The third other-slot combo stays visible while either the second or the third other
            ' slot has a selection. This stops a chosen slot from disappearing when the slot
            ' before it is cleared.
            If CType(oForm.CmbCouleur5.SelectedValue, BddMod.PGraphOther) = BddMod.PGraphOther.None AndAlso CType(oForm.CmbCouleur6.SelectedValue, BddMod.PGraphOther) = BddMod.PGraphOther.None Then
                oForm.CmbCouleur6.Visible = False
                oForm.TxtUserMax1.Visible = False
                oForm.TxtUserMax2.Visible = False
                oForm.TxtUserMax3.Visible = False
            Else
                oForm.CmbCouleur6.Visible = True
            End If
            ' The second other combo needs all three other slots to be None before it hides. For
            ' example, if slots 4 and 5 are None but slot 6 is MACD, slot 5 stays visible.
            If CType(oForm.CmbCouleur4.SelectedValue, BddMod.PGraphOther) = BddMod.PGraphOther.None AndAlso CType(oForm.CmbCouleur5.SelectedValue, BddMod.PGraphOther) = BddMod.PGraphOther.None AndAlso CType(oForm.CmbCouleur6.SelectedValue, BddMod.PGraphOther) = BddMod.PGraphOther.None Then
                oForm.CmbCouleur5.Visible = False
                oForm.TxtVariable10.Visible = False
                oForm.TxtVariable11.Visible = False
                oForm.TxtVariable12.Visible = False
            Else
                oForm.CmbCouleur5.Visible = True
            End If
            ' Clears every tip held by oToolTipControls before the five groups are set again. Any control whose
            ' new selection sets no tip is left without one.
            oForm.oToolTipControls.RemoveAll()
            ' The two indicator slots use the PGraphIndicator tooltip set, and the three slots
            ' after them use the PGraphOther set. A control passed to the wrong helper would have
            ' its SelectedValue cast to the wrong enum.
            Me.Graph_SetIndicatorToolTip(oForm.oToolTipControls, oForm.CmbCouleur2, oForm.TxtVariable1, oForm.TxtVariable2, oForm.TxtVariable3)
            Me.Graph_SetIndicatorToolTip(oForm.oToolTipControls, oForm.CmbCouleur3, oForm.TxtVariable4, oForm.TxtVariable5, oForm.TxtVariable6)
            Me.Graph_SetOtherToolTip(oForm.oToolTipControls, oForm.CmbCouleur4, oForm.TxtVariable7, oForm.TxtVariable8, oForm.TxtVariable9)
            Me.Graph_SetOtherToolTip(oForm.oToolTipControls, oForm.CmbCouleur5, oForm.TxtVariable10, oForm.TxtVariable11, oForm.TxtVariable12)
            Me.Graph_SetOtherToolTip(oForm.oToolTipControls, oForm.CmbCouleur6, oForm.TxtUserMax1, oForm.TxtUserMax2, oForm.TxtUserMax3)
            ' Each ePrice value resets one slot: Global resets slot 1, TickPrice slot 2, VolumeSac
            ' slot 3, Atr slot 4 and VolatilHV slot 5. None resets all five. Any other ePrice
            ' resets nothing, so the values the user typed are kept. bGlobalInProgress is passed
            ' ByRef so the helper can raise it and lower it again.
            If ePrice = BddMod.PGraphPrice.Global OrElse ePrice = BddMod.PGraphPrice.None Then Me.Graph_SetIndicatorDefault(oForm.CmbCouleur2, oForm.TxtVariable1, oForm.TxtVariable2, oForm.TxtVariable3, SecurityManageVariable.bGlobalInProgress)
            If ePrice = BddMod.PGraphPrice.TickPrice OrElse ePrice = BddMod.PGraphPrice.None Then Me.Graph_SetIndicatorDefault(oForm.CmbCouleur3, oForm.TxtVariable4, oForm.TxtVariable5, oForm.TxtVariable6, SecurityManageVariable.bGlobalInProgress)
            If ePrice = BddMod.PGraphPrice.VolumeSac OrElse ePrice = BddMod.PGraphPrice.None Then Me.Graph_SetOtherDefault(oForm.CmbCouleur4, oForm.TxtVariable7, oForm.TxtVariable8, oForm.TxtVariable9, SecurityManageVariable.bGlobalInProgress)
            If ePrice = BddMod.PGraphPrice.Atr OrElse ePrice = BddMod.PGraphPrice.None Then Me.Graph_SetOtherDefault(oForm.CmbCouleur5, oForm.TxtVariable10, oForm.TxtVariable11, oForm.TxtVariable12, SecurityManageVariable.bGlobalInProgress)
            If ePrice = BddMod.PGraphPrice.VolatilHV OrElse ePrice = BddMod.PGraphPrice.None Then Me.Graph_SetOtherDefault(oForm.CmbCouleur6, oForm.TxtUserMax1, oForm.TxtUserMax2, oForm.TxtUserMax3, SecurityManageVariable.bGlobalInProgress)
        Catch ex As Exception
            ' Shows the message and the stack trace to the user and swallows the exception.
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MyResources.MsgXML_TitleError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the seven SelectedValue entries as integers. When a cast fails, the error dialog is
    ''' shown and an empty string is returned, so callers must be ready for "" as well as a key.
    ''' </summary>
    Public Function Get_GraphCriteria(ByVal oF_SGraph As F_SGraph) As String
        Dim sCriteria As String
        Try
            ' The key is the seven selected values joined by ";" (as ReturnParametersSelected splits them) in a fixed order: the two leading
            ' combos, the two indicator combos, then the three other combos. For example, values
            ' 1,0,2,0,3,0,0 give "1;0;2;0;3;0;0". Changing the order or the separator changes
            ' every key produced.
            sCriteria = CStr(CInt(oF_SGraph.CmbCouleur1.SelectedValue)) & ";" & CStr(CInt(oF_SGraph.ComboClasses.SelectedValue)) & ";" & CStr(CInt(oF_SGraph.CmbCouleur2.SelectedValue)) & ";" & CStr(CInt(oF_SGraph.CmbCouleur3.SelectedValue)) & ";" & CStr(CInt(oF_SGraph.CmbCouleur4.SelectedValue)) & ";" & CStr(CInt(oF_SGraph.CmbCouleur5.SelectedValue)) & ";" & CStr(CInt(oF_SGraph.CmbCouleur6.SelectedValue))
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MyResources.MsgXML_TitleError, MessageBoxButtons.OK, MessageBoxIcon.None)
            sCriteria = ""
        End Try
        Return sCriteria
    End Function

    ''' <summary>
    ''' Fills the tooltips for an indicator slot according to its current selection. BollingerBand
    ''' and EMA label the three values with the same text plus the digits 1, 2 and 3. HIC uses two
    ''' different labels and blanks the third value. A selection outside these four cases sets
    ''' nothing, which leaves the controls without tips, since the caller clears them all
    ''' beforehand.
    ''' </summary>
    Private Sub Graph_SetIndicatorToolTip(ByVal oToolTip As ToolTip, ByVal cboIndicator As ComboBox, ByVal nudValue1 As NumericUpDown, ByVal nudValue2 As NumericUpDown, ByVal nudValue3 As NumericUpDown)
        Try
            Select Case CType(cboIndicator.SelectedValue, BddMod.PGraphIndicator)
                Case BddMod.PGraphIndicator.None
                    oToolTip.SetToolTip(cboIndicator, String.Empty)
                    oToolTip.SetToolTip(nudValue1, String.Empty)
                    oToolTip.SetToolTip(nudValue2, String.Empty)
                    oToolTip.SetToolTip(nudValue3, String.Empty)
                ' The number is appended as text, so the label ends with "1", "2" or "3" and no
                ' separator.
                Case BddMod.PGraphIndicator.BollingerBand
                    oToolTip.SetToolTip(cboIndicator, BddMod.oRM.GetString("MsgGraph_ToolTipBB"))
                    oToolTip.SetToolTip(nudValue1, BddMod.oRM.GetString("MsgGraph_ToolTipNb") & 1)
                    oToolTip.SetToolTip(nudValue2, BddMod.oRM.GetString("MsgGraph_ToolTipNb") & 2)
                    oToolTip.SetToolTip(nudValue3, BddMod.oRM.GetString("MsgGraph_ToolTipNb") & 3)
                Case BddMod.PGraphIndicator.EMA
                    oToolTip.SetToolTip(cboIndicator, BddMod.oRM.GetString("MsgGraph_ToolTipEMA"))
                    oToolTip.SetToolTip(nudValue1, BddMod.oRM.GetString("MsgGraph_ToolTipPeriod") & 1)
                    oToolTip.SetToolTip(nudValue2, BddMod.oRM.GetString("MsgGraph_ToolTipPeriod") & 2)
                    oToolTip.SetToolTip(nudValue3, BddMod.oRM.GetString("MsgGraph_ToolTipPeriod") & 3)
                Case BddMod.PGraphIndicator.HIC
                    oToolTip.SetToolTip(cboIndicator, BddMod.oRM.GetString("MsgGraph_ToolTipHIC"))
                    oToolTip.SetToolTip(nudValue1, BddMod.oRM.GetString("MsgGraph_ToolTipNb"))
                    oToolTip.SetToolTip(nudValue2, BddMod.oRM.GetString("MsgGraph_ToolTipHIC_Config"))
                    oToolTip.SetToolTip(nudValue3, String.Empty)
            End Select
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MyResources.MsgXML_TitleError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the tooltips for an other-type slot. None and Volume share one branch that blanks all
    ''' four tips, so a Volume selection shows no hints even though it is a real choice.
    ''' </summary>
    Private Sub Graph_SetOtherToolTip(ByVal oToolTip As ToolTip, ByVal cboOther As ComboBox, ByVal nudValue1 As NumericUpDown, ByVal nudValue2 As NumericUpDown, ByVal nudValue3 As NumericUpDown)
        Try
            Select Case CType(cboOther.SelectedValue, BddMod.PGraphOther)
                Case BddMod.PGraphOther.None, BddMod.PGraphOther.Volume
                    oToolTip.SetToolTip(cboOther, String.Empty)
                    oToolTip.SetToolTip(nudValue1, String.Empty)
                    oToolTip.SetToolTip(nudValue2, String.Empty)
                    oToolTip.SetToolTip(nudValue3, String.Empty)
                Case BddMod.PGraphOther.MACD
                    ' The combo tip stacks three resource strings on separate lines joined by
                    ' Environment.NewLine.
                    oToolTip.SetToolTip(cboOther, BddMod.oRM.GetString("MsgGraph_ToolTipMACD") & Environment.NewLine & BddMod.oRM.GetString("MsgGraph_ToolTipMACD_S") & Environment.NewLine & BddMod.oRM.GetString("MsgGraph_ToolTipMACD_C"))
                    oToolTip.SetToolTip(nudValue1, BddMod.oRM.GetString("MsgGraph_ToolTipPeriod") & 1)
                    oToolTip.SetToolTip(nudValue2, BddMod.oRM.GetString("MsgGraph_ToolTipPeriod") & 2)
                    ' The third MACD value gets the period label with no number after it, unlike
                    ' the first two.
                    oToolTip.SetToolTip(nudValue3, BddMod.oRM.GetString("MsgGraph_ToolTipPeriod"))
                Case BddMod.PGraphOther.RSI
                    oToolTip.SetToolTip(cboOther, BddMod.oRM.GetString("MsgGraph_ToolTipRSI"))
                    oToolTip.SetToolTip(nudValue1, BddMod.oRM.GetString("MsgGraph_ToolTipPeriod"))
                    oToolTip.SetToolTip(nudValue2, BddMod.oRM.GetString("MsgGraph_ToolTipSignal"))
                    oToolTip.SetToolTip(nudValue3, String.Empty)
                Case BddMod.PGraphOther.Stochastic
                    oToolTip.SetToolTip(cboOther, BddMod.oRM.GetString("MsgGraph_ToolTipStoch"))
                    oToolTip.SetToolTip(nudValue1, BddMod.oRM.GetString("MsgGraph_ToolTipPeriod"))
                    oToolTip.SetToolTip(nudValue2, BddMod.oRM.GetString("MsgGraph_ToolTipSignal"))
                    ' The third Stochastic label joins two resource strings with the result of
                    ' SpaceEx(1) between them.
                    oToolTip.SetToolTip(nudValue3, BddMod.oRM.GetString("MsgGraph_ToolTipPeriod") & BddMod.SpaceEx(1) & BddMod.oRM.GetString("MsgGraph_ToolTipSmooth"))
                Case BddMod.PGraphOther.SMA
                    oToolTip.SetToolTip(cboOther, BddMod.oRM.GetString("MsgGraph_ToolTipSMA"))
                    oToolTip.SetToolTip(nudValue1, BddMod.oRM.GetString("MsgGraph_ToolTipPeriod"))
                    oToolTip.SetToolTip(nudValue2, BddMod.oRM.GetString("MsgGraph_ToolTipSignal"))
                    oToolTip.SetToolTip(nudValue3, String.Empty)
                Case BddMod.PGraphOther.CCI
                    oToolTip.SetToolTip(cboOther, BddMod.oRM.GetString("MsgGraph_ToolTipCCI"))
                    oToolTip.SetToolTip(nudValue1, BddMod.oRM.GetString("MsgGraph_ToolTipPeriod"))
                    oToolTip.SetToolTip(nudValue2, String.Empty)
                    oToolTip.SetToolTip(nudValue3, String.Empty)
            End Select
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MyResources.MsgXML_TitleError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Loads default parameters for an indicator slot and sets which parameter controls show.
    ''' bInProgress is True while the values are assigned and is set back to False on both the
    ''' normal path and the error path. Setting a NumericUpDown.Value outside its Minimum or Maximum
    ''' throws ArgumentOutOfRangeException. That exception lands in the Catch, and any assignments
    ''' after it in the branch are skipped.
    ''' </summary>
    Private Sub Graph_SetIndicatorDefault(ByVal cboIndicator As ComboBox, ByVal nudValue1 As NumericUpDown, ByVal nudValue2 As NumericUpDown, ByVal nudValue3 As NumericUpDown, ByRef bInProgress As Boolean)
        Try
            bInProgress = True
            Select Case CType(cboIndicator.SelectedValue, BddMod.PGraphIndicator)
                ' The None branch hides and zeroes the three controls but leaves their colours as
                ' they were.
                Case BddMod.PGraphIndicator.None
                    nudValue1.Visible = False
                    nudValue2.Visible = False
                    nudValue3.Visible = False
                    nudValue1.Value = Decimal.Zero
                    nudValue2.Value = Decimal.Zero
                    nudValue3.Value = Decimal.Zero
                ' Bollinger defaults are 20, 50 and 100. Each value gets its own indicator colour
                ' on the chart background colour.
                Case BddMod.PGraphIndicator.BollingerBand
                    nudValue1.Visible = True
                    nudValue2.Visible = True
                    nudValue3.Visible = True
                    nudValue1.Value = 20
                    nudValue2.Value = 50
                    nudValue3.Value = 100
                    nudValue1.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicator1
                    nudValue2.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicator2
                    nudValue3.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicator3
                    nudValue1.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                    nudValue2.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                    nudValue3.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                ' EMA loads 12 and 26 and sets the third value to zero, yet the third control
                ' stays visible so a third period can be typed in.
                Case BddMod.PGraphIndicator.EMA
                    nudValue1.Visible = True
                    nudValue2.Visible = True
                    nudValue3.Visible = True
                    nudValue1.Value = 12
                    nudValue2.Value = 26
                    nudValue3.Value = Decimal.Zero
                    nudValue1.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicator4
                    nudValue2.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicator5
                    nudValue3.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicator6
                    nudValue1.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                    nudValue2.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                    nudValue3.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                ' HIC shows only two values, 20 and 2, in plain text colours on the system window
                ' background instead of the chart colours.
                Case BddMod.PGraphIndicator.HIC
                    nudValue1.Visible = True
                    nudValue2.Visible = True
                    nudValue3.Visible = False
                    nudValue1.Value = 20
                    nudValue2.Value = 2
                    nudValue3.Value = Decimal.Zero
                    nudValue1.ForeColor = GesFineBdd.GesFineColor.ColorText
                    nudValue2.ForeColor = GesFineBdd.GesFineColor.ColorText
                    nudValue1.BackColor = System.Drawing.SystemColors.Window
                    nudValue2.BackColor = System.Drawing.SystemColors.Window
            End Select
            bInProgress = False
        Catch ex As Exception
            bInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MyResources.MsgXML_TitleError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Does the same job as Graph_SetIndicatorDefault for the PGraphOther slots, with the same
    ''' raise-then-reset handling of bInProgress.
    ''' </summary>
    Private Sub Graph_SetOtherDefault(ByVal cboOther As ComboBox, ByVal nudValue1 As NumericUpDown, ByVal nudValue2 As NumericUpDown, ByVal nudValue3 As NumericUpDown, ByRef bInProgress As Boolean)
        Try
            bInProgress = True
            Select Case CType(cboOther.SelectedValue, BddMod.PGraphOther)
                ' Volume is treated like None: the controls are hidden and zeroed. Unlike the
                ' indicator version, this branch also resets the text colour to ColorTextValue.
                Case BddMod.PGraphOther.None, BddMod.PGraphOther.Volume
                    nudValue1.Visible = False
                    nudValue2.Visible = False
                    nudValue3.Visible = False
                    nudValue1.Value = Decimal.Zero
                    nudValue2.Value = Decimal.Zero
                    nudValue3.Value = Decimal.Zero
                    nudValue1.ForeColor = GesFineBdd.GesFineColor.ColorTextValue
                    nudValue2.ForeColor = GesFineBdd.GesFineColor.ColorTextValue
                    nudValue3.ForeColor = GesFineBdd.GesFineColor.ColorTextValue
                ' MACD loads 12, 26 and 9. The first two values share the main colour and the
                ' third uses the signal colour.
                Case BddMod.PGraphOther.MACD
                    nudValue1.Visible = True
                    nudValue2.Visible = True
                    nudValue3.Visible = True
                    nudValue1.Value = 12
                    nudValue2.Value = 26
                    nudValue3.Value = 9
                    nudValue1.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicatorMain
                    nudValue2.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicatorMain
                    nudValue3.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicatorSignal
                    nudValue1.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                    nudValue2.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                    nudValue3.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                ' RSI loads a period of 14 and a value of 30 and hides the third control.
                ' Graph_SetScale reads this second value as the lower threshold: 30 gives lines at
                ' 30 and 70.
                Case BddMod.PGraphOther.RSI
                    nudValue1.Visible = True
                    nudValue2.Visible = True
                    nudValue3.Visible = False
                    nudValue1.Value = 14
                    nudValue2.Value = 30
                    nudValue3.Value = Decimal.Zero
                    nudValue1.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicatorMain
                    nudValue2.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicatorSignal
                    nudValue1.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                    nudValue2.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                ' Stochastic loads 14, 20 and 5 and keeps all three controls visible.
                Case BddMod.PGraphOther.Stochastic
                    nudValue1.Visible = True
                    nudValue2.Visible = True
                    nudValue3.Visible = True
                    nudValue1.Value = 14
                    nudValue2.Value = 20
                    nudValue3.Value = 5
                    nudValue1.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicatorMain
                    nudValue2.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicatorSignal
                    nudValue3.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicator6
                    nudValue1.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                    nudValue2.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                    nudValue3.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                ' SMA loads 12 and 10 in two visible controls. Graph_SetScale draws its threshold
                ' lines at fixed levels and does not read these values.
                Case BddMod.PGraphOther.SMA
                    nudValue1.Visible = True
                    nudValue2.Visible = True
                    nudValue3.Visible = False
                    nudValue1.Value = 12
                    nudValue2.Value = 10
                    nudValue3.Value = Decimal.Zero
                    nudValue1.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicatorMain
                    nudValue2.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicatorSignal
                    nudValue1.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                    nudValue2.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                ' CCI uses only one value, 12, and hides the other two.
                Case BddMod.PGraphOther.CCI
                    nudValue1.Visible = True
                    nudValue2.Visible = False
                    nudValue3.Visible = False
                    nudValue1.Value = 12
                    nudValue2.Value = Decimal.Zero
                    nudValue3.Value = Decimal.Zero
                    nudValue1.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicatorMain
                    nudValue1.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
            End Select
            bInProgress = False
        Catch ex As Exception
            bInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MyResources.MsgXML_TitleError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the PGraphPrice kept in each pane's Tag to find the other-type slot that drives that
    ''' pane, and draws its threshold lines. It then rescales the whole control once and fires the
    ''' zoom handling with False.
    ''' </summary>
    Private Sub Graph_SetScale(ByVal zgcGraph As ZedGraph.ZedGraphControl, ByVal cboMain As ComboBox, ByVal cboVolume As ComboBox, ByVal cboAtr As ComboBox, ByVal cboVolatil As ComboBox, ByVal nudVolume As NumericUpDown, ByVal nudAtr As NumericUpDown, ByVal nudVolatil As NumericUpDown, ByVal bOption As Boolean)
        Try
            Dim nudBound As NumericUpDown = Nothing
            Dim cboOther As ComboBox = Nothing
            Dim eOther As BddMod.PGraphOther
            ' nudBound is only assigned in the three matching Tag cases. It is only read for RSI
            ' or Stochastic, and those can only come from those same cases.
            For Each oPane As ZedGraph.GraphPane In zgcGraph.MasterPane.PaneList
                Select Case CType(oPane.Tag, BddMod.PGraphPrice)
                    Case BddMod.PGraphPrice.VolumeSac
                        eOther = CType(cboVolume.SelectedValue, BddMod.PGraphOther)
                        nudBound = nudVolume
                    Case BddMod.PGraphPrice.Atr
                        eOther = CType(cboAtr.SelectedValue, BddMod.PGraphOther)
                        nudBound = nudAtr
                    Case BddMod.PGraphPrice.VolatilHV
                        eOther = CType(cboVolatil.SelectedValue, BddMod.PGraphOther)
                        nudBound = nudVolatil
                    Case Else
                        eOther = BddMod.PGraphOther.None
                End Select
                ' RSI and Stochastic draw lines at the bound and at 100 minus the bound; for
                ' example, 20 gives 20 and 80. Convert.ToInt32 rounds half to even, so 20.5
                ' becomes 20. SMA always gets fixed lines at -10 and 10. Every other selection
                ' draws no lines.
                Select Case eOther
                    Case BddMod.PGraphOther.RSI, BddMod.PGraphOther.Stochastic
                        Me.DrawThresholdLines(oPane, Convert.ToInt32(nudBound.Value), 100 - Convert.ToInt32(nudBound.Value))
                    Case BddMod.PGraphOther.SMA
                        Me.DrawThresholdLines(oPane, -10, 10)
                End Select
            Next
            ' Runs after the loop, once all panes have their threshold lines.
            Me.RescaleGraph(zgcGraph, cboMain, bOption)
            oToolGraph.Graph_ZoomEvent(zgcGraph, False)
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MyResources.MsgXML_TitleError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Both flags are ByRef, so the caller's variables change. The settings are written to XML only
    ''' when bMainForm is True.
    ''' </summary>
    Private Sub Graph_ToggleXAxisTitle(ByVal zgcGraph As ZedGraph.ZedGraphControl, ByRef bXAxisTitle As Boolean, ByRef bZoom As Boolean)
        Try
            ' Turning the title off only flips and stores the flag. The panes are not cleared or
            ' redrawn in this branch.
            If bXAxisTitle Then
                bXAxisTitle = False
                If bMainForm Then BddMod.SetXml_KeyValue("Graph_XAxisTitle", False, MyResources.MsgXML_TitleError)
            Else
                ' Turning the title on also turns zoom off, stores both keys, clears every pane
                ' and invalidates the control so it repaints.
                bXAxisTitle = True
                bZoom = False
                If bMainForm Then
                    BddMod.SetXml_KeyValue("Graph_XAxisTitle", True, MyResources.MsgXML_TitleError)
                    BddMod.SetXml_KeyValue("Graph_Zoom", False, MyResources.MsgXML_TitleError)
                End If
                For Each oPane As ZedGraph.GraphPane In zgcGraph.MasterPane.PaneList
                    BddMod.Graph_Clear(oPane)
                Next
                zgcGraph.Invalidate()
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MyResources.MsgXML_TitleError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

End Class
