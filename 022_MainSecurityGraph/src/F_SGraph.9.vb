Imports GesFineBdd

Partial Public Class F_SGraph
    Inherits Form

#Region "Fields"

#End Region

#Region "Graph"

    Private Sub Graph_RefreshIndicators(ByVal oForm As F_SGraph, ByVal ePrice As BddMod.PGraphPrice)
        Try
            ' The second indicator combo is hidden only when both indicator combos are None, and
            ' hiding it also hides its three boxes. The first combo is never hidden here. The Else
            ' branch shows only the combo and leaves its boxes to the default setters.
            If CType(oForm.__nd598abf721cb9585d387ca25.SelectedValue, BddMod.PGraphIndicator) = BddMod.PGraphIndicator.None AndAlso CType(oForm.__n3a1c4447ec4ed79df3d28676.SelectedValue, BddMod.PGraphIndicator) = BddMod.PGraphIndicator.None Then
                oForm.__n3a1c4447ec4ed79df3d28676.Visible = False
                oForm.__na1cbc636e1634ae0cf892dbe.Visible = False
                oForm.__n08736fe09433213fe2eea429.Visible = False
                oForm.__n4d7270f0ae6b07304241244b.Visible = False
            Else
                oForm.__n3a1c4447ec4ed79df3d28676.Visible = True
            End If
            ' The third other combo and its boxes stay hidden until the second or third other
            ' combo has a selection.
            If CType(oForm.__n843137d8643c0c579f3b7027.SelectedValue, BddMod.PGraphOther) = BddMod.PGraphOther.None AndAlso CType(oForm.__n19efb09bc0a32387ff0aa6b1.SelectedValue, BddMod.PGraphOther) = BddMod.PGraphOther.None Then
                oForm.__n19efb09bc0a32387ff0aa6b1.Visible = False
                oForm.__nb2ae99b317553c6a9a1d8f9f.Visible = False
                oForm.__ne598c4217806da72497eb64f.Visible = False
                oForm.__n2b7f29ecc7f25f8fb6b62fec.Visible = False
            Else
                oForm.__n19efb09bc0a32387ff0aa6b1.Visible = True
            End If
            ' The second other combo is hidden only when all three other combos are None. Together
            ' with the check above, this makes each combo appear once the one before it is in use.
            If CType(oForm.__nca028a6e96c9c562ffc25583.SelectedValue, BddMod.PGraphOther) = BddMod.PGraphOther.None AndAlso CType(oForm.__n843137d8643c0c579f3b7027.SelectedValue, BddMod.PGraphOther) = BddMod.PGraphOther.None AndAlso CType(oForm.__n19efb09bc0a32387ff0aa6b1.SelectedValue, BddMod.PGraphOther) = BddMod.PGraphOther.None Then
                oForm.__n843137d8643c0c579f3b7027.Visible = False
                oForm.__nf6dc7d9d5acae6ade1524404.Visible = False
                oForm.__n1b4bc560ce6657a9bd8f1490.Visible = False
                oForm.__n9955e0d496bdfaea6290b237.Visible = False
            Else
                oForm.__n843137d8643c0c579f3b7027.Visible = True
            End If
            ' Clears every tip held by hp before the five groups are set again. Any control whose
            ' new selection sets no tip is left without one.
            oForm.hp.RemoveAll()
            Me.Graph_SetIndicatorToolTip(oForm.hp, oForm.__nd598abf721cb9585d387ca25, oForm.__ndc89146ec842fe8d65b75e00, oForm.__nd3c0184b621fccb458357a73, oForm.__nbd16446253c5bb71c7224354)
            Me.Graph_SetIndicatorToolTip(oForm.hp, oForm.__n3a1c4447ec4ed79df3d28676, oForm.__na1cbc636e1634ae0cf892dbe, oForm.__n08736fe09433213fe2eea429, oForm.__n4d7270f0ae6b07304241244b)
            Me.Graph_SetOtherToolTip(oForm.hp, oForm.__nca028a6e96c9c562ffc25583, oForm.__n7eb7b92ce5e9194f2076465e, oForm.__n1578c28bc453807898f1556d, oForm.__n90947881daa3f28eee5ce8fd)
            Me.Graph_SetOtherToolTip(oForm.hp, oForm.__n843137d8643c0c579f3b7027, oForm.__nf6dc7d9d5acae6ade1524404, oForm.__n1b4bc560ce6657a9bd8f1490, oForm.__n9955e0d496bdfaea6290b237)
            Me.Graph_SetOtherToolTip(oForm.hp, oForm.__n19efb09bc0a32387ff0aa6b1, oForm.__nb2ae99b317553c6a9a1d8f9f, oForm.__ne598c4217806da72497eb64f, oForm.__n2b7f29ecc7f25f8fb6b62fec)
            ' ePrice picks which group is reset to its defaults, overwriting values the user
            ' typed. None resets all five groups. Any other value resets only the matching group.
            If ePrice = BddMod.PGraphPrice.Global OrElse ePrice = BddMod.PGraphPrice.None Then Me.Graph_SetIndicatorDefault(oForm.__nd598abf721cb9585d387ca25, oForm.__ndc89146ec842fe8d65b75e00, oForm.__nd3c0184b621fccb458357a73, oForm.__nbd16446253c5bb71c7224354, SecurityManageVariable.bGlobalInProgress)
            If ePrice = BddMod.PGraphPrice.TickPrice OrElse ePrice = BddMod.PGraphPrice.None Then Me.Graph_SetIndicatorDefault(oForm.__n3a1c4447ec4ed79df3d28676, oForm.__na1cbc636e1634ae0cf892dbe, oForm.__n08736fe09433213fe2eea429, oForm.__n4d7270f0ae6b07304241244b, SecurityManageVariable.bGlobalInProgress)
            If ePrice = BddMod.PGraphPrice.VolumeSac OrElse ePrice = BddMod.PGraphPrice.None Then Me.Graph_SetOtherDefault(oForm.__nca028a6e96c9c562ffc25583, oForm.__n7eb7b92ce5e9194f2076465e, oForm.__n1578c28bc453807898f1556d, oForm.__n90947881daa3f28eee5ce8fd, SecurityManageVariable.bGlobalInProgress)
            If ePrice = BddMod.PGraphPrice.Atr OrElse ePrice = BddMod.PGraphPrice.None Then Me.Graph_SetOtherDefault(oForm.__n843137d8643c0c579f3b7027, oForm.__nf6dc7d9d5acae6ade1524404, oForm.__n1b4bc560ce6657a9bd8f1490, oForm.__n9955e0d496bdfaea6290b237, SecurityManageVariable.bGlobalInProgress)
            If ePrice = BddMod.PGraphPrice.VolatilHV OrElse ePrice = BddMod.PGraphPrice.None Then Me.Graph_SetOtherDefault(oForm.__n19efb09bc0a32387ff0aa6b1, oForm.__nb2ae99b317553c6a9a1d8f9f, oForm.__ne598c4217806da72497eb64f, oForm.__n2b7f29ecc7f25f8fb6b62fec, SecurityManageVariable.bGlobalInProgress)
        Catch ex As Exception
            ' Errors are shown with the stack trace and the method returns normally, so callers
            ' never see the exception.
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MyResources.MsgXML_TitleError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Public Function Get_GraphCriteria(ByVal oF_SGraph As F_SGraph) As String
        Dim sCriteria As String
        Try
            ' The key is the seven selected values joined by "_" in a fixed order: the two leading
            ' combos, the two indicator combos, then the three other combos. For example, values
            ' 1,0,2,0,3,0,0 give "1_0_2_0_3_0_0". Changing the order or the separator changes
            ' every key produced.
            sCriteria = CStr(CInt(oF_SGraph.__nc4a5cbcfcc0720f980cc3e42.SelectedValue)) & "_" & CStr(CInt(oF_SGraph.__nbad94d2ad10014b5944198d4.SelectedValue)) & "_" & CStr(CInt(oF_SGraph.__nd598abf721cb9585d387ca25.SelectedValue)) & "_" & CStr(CInt(oF_SGraph.__n3a1c4447ec4ed79df3d28676.SelectedValue)) & "_" & CStr(CInt(oF_SGraph.__nca028a6e96c9c562ffc25583.SelectedValue)) & "_" & CStr(CInt(oF_SGraph.__n843137d8643c0c579f3b7027.SelectedValue)) & "_" & CStr(CInt(oF_SGraph.__n19efb09bc0a32387ff0aa6b1.SelectedValue))
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MyResources.MsgXML_TitleError, MessageBoxButtons.OK, MessageBoxIcon.None)
            ' On any failure the caller receives an empty string rather than a partial key.
            sCriteria = ""
        End Try
        Return sCriteria
    End Function

    Private Sub Graph_SetIndicatorToolTip(ByVal oToolTip As ToolTip, ByVal cboIndicator As ComboBox, ByVal nudValue1 As NumericUpDown, ByVal nudValue2 As NumericUpDown, ByVal nudValue3 As NumericUpDown)
        Try
            ' There is no Case Else. An unlisted value keeps whatever tips the controls already
            ' hold, which are none after RemoveAll in Graph_RefreshIndicators.
            Select Case CType(cboIndicator.SelectedValue, BddMod.PGraphIndicator)
                Case BddMod.PGraphIndicator.None
                    oToolTip.SetToolTip(cboIndicator, String.Empty)
                    oToolTip.SetToolTip(nudValue1, String.Empty)
                    oToolTip.SetToolTip(nudValue2, String.Empty)
                    oToolTip.SetToolTip(nudValue3, String.Empty)
                Case BddMod.PGraphIndicator.BollingerBand
                    oToolTip.SetToolTip(cboIndicator, BddMod.oRM.GetString("MsgGraph_ToolTipBB"))
                    ' The number is appended straight after the resource text, so the three boxes
                    ' differ only by the trailing 1, 2 or 3.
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

    Private Sub Graph_SetOtherToolTip(ByVal oToolTip As ToolTip, ByVal cboOther As ComboBox, ByVal nudValue1 As NumericUpDown, ByVal nudValue2 As NumericUpDown, ByVal nudValue3 As NumericUpDown)
        Try
            Select Case CType(cboOther.SelectedValue, BddMod.PGraphOther)
                ' Volume is treated like None here: no tip on the combo or on any of its boxes.
                Case BddMod.PGraphOther.None, BddMod.PGraphOther.Volume
                    oToolTip.SetToolTip(cboOther, String.Empty)
                    oToolTip.SetToolTip(nudValue1, String.Empty)
                    oToolTip.SetToolTip(nudValue2, String.Empty)
                    oToolTip.SetToolTip(nudValue3, String.Empty)
                Case BddMod.PGraphOther.MACD
                    oToolTip.SetToolTip(cboOther, BddMod.oRM.GetString("MsgGraph_ToolTipMACD") & Environment.NewLine & BddMod.oRM.GetString("MsgGraph_ToolTipMACD_S") & Environment.NewLine & BddMod.oRM.GetString("MsgGraph_ToolTipMACD_C"))
                    oToolTip.SetToolTip(nudValue1, BddMod.oRM.GetString("MsgGraph_ToolTipPeriod") & 1)
                    oToolTip.SetToolTip(nudValue2, BddMod.oRM.GetString("MsgGraph_ToolTipPeriod") & 2)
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
                    oToolTip.SetToolTip(nudValue3, BddMod.oRM.GetString("MsgGraph_ToolTipPeriod") & BddMod.SpaceEx(1) & "MsgGraph_ToolTipSmooth")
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
    ''' Fills the three boxes with the defaults for the chosen indicator. bInProgress is True only
    ''' while the values are written. It is reset on both the normal and the error path, so a failed
    ''' write never leaves it True. Values not listed in the Select leave the boxes untouched.
    ''' </summary>
    Private Sub Graph_SetIndicatorDefault(ByVal cboIndicator As ComboBox, ByVal nudValue1 As NumericUpDown, ByVal nudValue2 As NumericUpDown, ByVal nudValue3 As NumericUpDown, ByRef bInProgress As Boolean)
        Try
            bInProgress = True
            Select Case CType(cboIndicator.SelectedValue, BddMod.PGraphIndicator)
                Case BddMod.PGraphIndicator.None
                    nudValue1.Visible = False
                    nudValue2.Visible = False
                    nudValue3.Visible = False
                    ' Assigning NumericUpDown.Value outside the control's Minimum..Maximum throws.
                    ' Zero and every default below must lie in that range. Otherwise the catch
                    ' shows the error and the remaining assignments in this case are skipped.
                    nudValue1.Value = Decimal.Zero
                    nudValue2.Value = Decimal.Zero
                    nudValue3.Value = Decimal.Zero
                Case BddMod.PGraphIndicator.BollingerBand
                    nudValue1.Visible = True
                    nudValue2.Visible = True
                    nudValue3.Visible = True
                    ' Bollinger defaults are 20, 50 and 100, and each box gets its own indicator
                    ' colour. The same colours are not reused by EMA.
                    nudValue1.Value = 20
                    nudValue2.Value = 50
                    nudValue3.Value = 100
                    nudValue1.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicator1
                    nudValue2.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicator2
                    nudValue3.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicator3
                    nudValue1.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                    nudValue2.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                    nudValue3.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                Case BddMod.PGraphIndicator.EMA
                    nudValue1.Visible = True
                    nudValue2.Visible = True
                    nudValue3.Visible = True
                    nudValue1.Value = 12
                    nudValue2.Value = 26
                    ' EMA leaves the third box visible but at zero.
                    nudValue3.Value = Decimal.Zero
                    nudValue1.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicator4
                    nudValue2.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicator5
                    nudValue3.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicator6
                    nudValue1.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                    nudValue2.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                    nudValue3.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                Case BddMod.PGraphIndicator.HIC
                    nudValue1.Visible = True
                    nudValue2.Visible = True
                    ' HIC hides the third box and does not recolour it, so it keeps the colours
                    ' from the previous selection.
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
    ''' Same contract as Graph_SetIndicatorDefault, applied to the other panes. bInProgress is set
    ''' True before the writes and is always reset, including when an exception is caught.
    ''' </summary>
    Private Sub Graph_SetOtherDefault(ByVal cboOther As ComboBox, ByVal nudValue1 As NumericUpDown, ByVal nudValue2 As NumericUpDown, ByVal nudValue3 As NumericUpDown, ByRef bInProgress As Boolean)
        Try
            bInProgress = True
            Select Case CType(cboOther.SelectedValue, BddMod.PGraphOther)
                ' Volume is handled like None: the boxes are hidden and zeroed. Only ForeColor is
                ' reset, and BackColor keeps its previous value.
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
                Case BddMod.PGraphOther.MACD
                    nudValue1.Visible = True
                    nudValue2.Visible = True
                    nudValue3.Visible = True
                    nudValue1.Value = 12
                    nudValue2.Value = 26
                    ' MACD defaults are 12, 26 and 9. The two period boxes share the main colour
                    ' and the third takes the signal colour.
                    nudValue3.Value = 9
                    nudValue1.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicatorMain
                    nudValue2.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicatorMain
                    nudValue3.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicatorSignal
                    nudValue1.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                    nudValue2.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                    nudValue3.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                Case BddMod.PGraphOther.RSI
                    nudValue1.Visible = True
                    nudValue2.Visible = True
                    nudValue3.Visible = False
                    nudValue1.Value = 14
                    ' RSI uses 30 as the band value, which feeds the 30/70 pair in Graph_SetScale.
                    nudValue2.Value = 30
                    nudValue3.Value = Decimal.Zero
                    nudValue1.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicatorMain
                    nudValue2.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicatorSignal
                    nudValue1.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                    nudValue2.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                Case BddMod.PGraphOther.Stochastic
                    nudValue1.Visible = True
                    nudValue2.Visible = True
                    nudValue3.Visible = True
                    nudValue1.Value = 14
                    ' Stochastic uses 20 as the band value, which feeds the 20/80 pair in
                    ' Graph_SetScale.
                    nudValue2.Value = 20
                    nudValue3.Value = 5
                    nudValue1.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicatorMain
                    nudValue2.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicatorSignal
                    nudValue3.ForeColor = GesFineBdd.GesFineColor.ColorGraphIndicator6
                    nudValue1.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                    nudValue2.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
                    nudValue3.BackColor = GesFineBdd.GesFineColor.ColorGraphBackChart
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

    Private Sub Graph_SetScale(ByVal zgcGraph As ZedGraph.ZedGraphControl, ByVal cboMain As ComboBox, ByVal cboVolume As ComboBox, ByVal cboAtr As ComboBox, ByVal cboVolatil As ComboBox, ByVal nudVolume As NumericUpDown, ByVal nudAtr As NumericUpDown, ByVal nudVolatil As NumericUpDown, ByVal bOption As Boolean)
        Try
            Dim nudBound As NumericUpDown = Nothing
            Dim cboOther As ComboBox = Nothing
            Dim eOther As BddMod.PGraphOther
            For Each oPane As ZedGraph.GraphPane In zgcGraph.MasterPane.PaneList
                ' Only panes tagged VolumeSac, Atr or VolatilHV are looked at. Any other tag maps
                ' to None, so no pair is applied to that pane.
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
                Select Case eOther
                    Case BddMod.PGraphOther.RSI, BddMod.PGraphOther.Stochastic
                        ' The selected bound and its mirror about 100 are passed as a pair. The
                        ' RSI default of 30 gives 30 and 70, and the Stochastic default of 20
                        ' gives 20 and 80. nudBound is only read here, where the pane's Tag has
                        ' already set it.
                        Me.hq(oPane, Convert.ToInt32(nudBound.Value), 100 - Convert.ToInt32(nudBound.Value))
                    Case BddMod.PGraphOther.SMA
                        ' SMA panes always get the fixed pair -10 and 10, whatever is entered in
                        ' the numeric box.
                        Me.hq(oPane, -10, 10)
                End Select
            Next
            ' Runs once after every pane has been handled, then raises the zoom event with False.
            Me.hq(zgcGraph, cboMain, bOption)
            oToolGraph.Graph_ZoomEvent(zgcGraph, False)
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MyResources.MsgXML_TitleError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Turning the title off only changes the flag and, for the main form, the saved setting.
    ''' Turning it on also forces zoom off, both in memory and in the saved settings. It then clears
    ''' every pane and invalidates the control so it repaints.
    ''' </summary>
    Private Sub Graph_ToggleXAxisTitle(ByVal zgcGraph As ZedGraph.ZedGraphControl, ByRef bXAxisTitle As Boolean, ByRef bZoom As Boolean)
        Try
            If bXAxisTitle Then
                bXAxisTitle = False
                If bMainForm Then BddMod.SetXml_KeyValue("Graph_XAxisTitle", False, MyResources.MsgXML_TitleError)
            Else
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
