' Exposes the security-gain screen to a host application through the IPlugin contract. The host
' must call ReturnPlugin first: it builds the F_SG form once, embeds it in this window, seeds and
' range-checks the plug-in's XML settings, and returns this window. Every later host call returns
' early or does nothing until oMainForm exists, has a window handle and is not being disposed, and
' most of them run their work on the form's UI thread through Invoke.
' SecurityGainVariable.bGlobalInProgress is raised around many programmatic control changes and
' lowered right after them. ApplyParameters reads the "name/key=value,key=value" text that
' ReturnParametersSelected builds, while SecurityGainSetting holds the saved strings and the
' current sub-plugin index.
Imports GesFineBdd
Imports PluginUIInterface

Public Class PluginClass
    Implements IPlugin

    ' nom unique de l'UserControl principal de plugin qui l'appelle 
    Private oMainForm As F_SG


    ''' <summary>
    ''' Does no work; the form and settings are set up on the first ReturnPlugin call.
    ''' </summary>
    Public Sub New()


    End Sub

#Region "IPlugin Members"

    ''' <summary>
    ''' Works in three phases: it writes defaults for missing setting keys, builds and docks the
    ''' form, then corrects out-of-range stored values and copies stored booleans into the
    ''' checkboxes. The phases must stay in this order, because the range checks and checkbox reads
    ''' assume the keys already exist.
    ''' </summary>
    Private Sub oInitialisations()

        Dim stLastTimeUsed As String
        Dim iParameter1 As Integer
        Dim iParameter2 As Integer
        Dim iParameter3 As Integer
        Dim iParameter4 As Integer
        Dim iParameter5 As Integer

        Dim oPath As String

        ' oPath is a format string whose two placeholders take the plug-in name and the key name.
        ' When SelectSingleNode finds no node, the key is absent and gets its default, so values
        ' the user already stored are never overwritten here.
        oPath = BddMod.Get_PathXmlSearch()
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(oPath, STR_PluginNameSecurityGain, SecurityGainSetting.stDisplayDataInLevelRanking)) Is Nothing Then
            BddMod.SetXml_KeyValue(SecurityGainSetting.stDisplayDataInLevelRanking, String.Empty, STR_PluginNameSecurityGain)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(oPath, STR_PluginNameSecurityGain, MainSecurityGain.PluginASMNS.stGraphXValue)) Is Nothing Then
            ' These graph defaults (170 and 160) match the values the range checks below fall back
            ' to.
            BddMod.SetXml_KeyValue(MainSecurityGain.PluginASMNS.stGraphXValue, 170, STR_PluginNameSecurityGain)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(oPath, STR_PluginNameSecurityGain, MainSecurityGain.PluginASMNS.stGraphYValue)) Is Nothing Then
            BddMod.SetXml_KeyValue(MainSecurityGain.PluginASMNS.stGraphYValue, 160, STR_PluginNameSecurityGain)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(oPath, STR_PluginNameSecurityGain, SecurityGainSetting.Parameter5Bool)) Is Nothing Then
            BddMod.SetXml_KeyValue(SecurityGainSetting.Parameter5Bool, False, STR_PluginNameSecurityGain)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(oPath, STR_PluginNameSecurityGain, SecurityGainSetting.Parameter7Bool)) Is Nothing Then
            BddMod.SetXml_KeyValue(SecurityGainSetting.Parameter7Bool, True, STR_PluginNameSecurityGain)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(oPath, STR_PluginNameSecurityGain, SecurityGainSetting.IndexOfStrategie)) Is Nothing Then
            BddMod.SetXml_KeyValue(SecurityGainSetting.IndexOfStrategie, 0, STR_PluginNameSecurityGain)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(oPath, STR_PluginNameSecurityGain, SecurityGainSetting.Parameter3)) Is Nothing Then
            BddMod.SetXml_KeyValue(SecurityGainSetting.Parameter3, 0, STR_PluginNameSecurityGain)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(oPath, STR_PluginNameSecurityGain, SecurityGainSetting.Parameter4)) Is Nothing Then
            BddMod.SetXml_KeyValue(SecurityGainSetting.Parameter4, 0, STR_PluginNameSecurityGain)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(oPath, STR_PluginNameSecurityGain, SecurityGainSetting.Parameter5Integer)) Is Nothing Then
            BddMod.SetXml_KeyValue(SecurityGainSetting.Parameter5Integer, 0, STR_PluginNameSecurityGain)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(oPath, STR_PluginNameSecurityGain, SecurityGainSetting.Parameter6Bool)) Is Nothing Then
            BddMod.SetXml_KeyValue(SecurityGainSetting.Parameter6Bool, False, STR_PluginNameSecurityGain)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(oPath, STR_PluginNameSecurityGain, SecurityGainSetting.Parameter8Bool)) Is Nothing Then
            BddMod.SetXml_KeyValue(SecurityGainSetting.Parameter8Bool, False, STR_PluginNameSecurityGain)
        End If
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(oPath, STR_PluginNameSecurityGain, SecurityGainSetting.Parameter9Bool)) Is Nothing Then
            BddMod.SetXml_KeyValue(SecurityGainSetting.Parameter9Bool, False, STR_PluginNameSecurityGain)
        End If

        ' TopLevel must be False before the form is added to Me.Controls, because WinForms refuses
        ' to add a top-level form as a child control. SuspendLayout keeps the docking changes from
        ' causing a layout pass for each step.
        oMainForm = New F_SG
        Me.SuspendLayout()
        oMainForm.TopLevel = False
        oMainForm.FormBorderStyle = FormBorderStyle.None
        Me.Controls.Add(oMainForm)
        oMainForm.Dock = DockStyle.Fill

        oMainForm.oToolGraph = New ToolGraph.ToolGraphEx
        ' Scales a 25-pixel height by the form's current autoscale height over 13. At 13 the
        ' height is 25; at 16 it is CInt(25*16/13) = CInt(30.77) = 31.
        oMainForm.oToolGraph.Height = CInt(25 * oMainForm.CurrentAutoScaleDimensions.Height / 13)
        oMainForm.Panel1.Controls.Add(oMainForm.oToolGraph)
        oMainForm.oToolGraph.Dock = DockStyle.Bottom

        ' False skips an immediate layout; layout happens when the form is shown further down.
        Me.ResumeLayout(False)

        stLastTimeUsed = BddMod.GetXml_KeyString(BddMod.XmlDocReference, SecurityGainSetting.stDisplayDataInLevelRanking, STR_PluginNameSecurityGain)
        ' The expected column count is the number of '|'-separated pieces in
        ' ColumnDefault.GainPeriod (for example "a|b|c" gives 3). If DGV_Ctrl_DisplayColumn
        ' rejects the stored value, it is replaced by that default.
        If BddMod.DGV_Ctrl_DisplayColumn(ColumnDefault.GainPeriod.Split("|"c).Length, stLastTimeUsed) = False Then
            BddMod.SetXml_KeyValue(SecurityGainSetting.stDisplayDataInLevelRanking, ColumnDefault.GainPeriod, STR_PluginNameSecurityGain)
        End If
        iParameter1 = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, PluginASMNS.stGraphXValue, STR_PluginNameSecurityGain)
        ' Accepted range is 100 to 200 inclusive. A stored 250 or 90 is reset to 170, the same
        ' value used when the key was missing.
        If iParameter1 > 200 OrElse iParameter1 < 100 Then
            BddMod.SetXml_KeyValue(PluginASMNS.stGraphXValue, 170, STR_PluginNameSecurityGain)
        End If
        iParameter2 = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, PluginASMNS.stGraphYValue, STR_PluginNameSecurityGain)
        If iParameter2 > 200 OrElse iParameter2 < 100 Then
            BddMod.SetXml_KeyValue(PluginASMNS.stGraphYValue, 160, STR_PluginNameSecurityGain)
        End If
        iParameter5 = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, SecurityGainSetting.IndexOfStrategie, STR_PluginNameSecurityGain)
        ' IndexOfStrategie may only be 0 or 1; anything else is reset to 0.
        If iParameter5 > 1 OrElse iParameter5 < 0 Then
            BddMod.SetXml_KeyValue(SecurityGainSetting.IndexOfStrategie, 0, STR_PluginNameSecurityGain)
        End If
        ' Parameter3, Parameter4 and Parameter5Integer are each held to 0..2 and reset to 0
        ' outside it.
        iParameter3 = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, SecurityGainSetting.Parameter3, STR_PluginNameSecurityGain)
        If iParameter3 > 2 OrElse iParameter3 < 0 Then
            BddMod.SetXml_KeyValue(SecurityGainSetting.Parameter3, 0, STR_PluginNameSecurityGain)
        End If
        iParameter4 = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, SecurityGainSetting.Parameter4, STR_PluginNameSecurityGain)
        If iParameter4 > 2 OrElse iParameter4 < 0 Then
            BddMod.SetXml_KeyValue(SecurityGainSetting.Parameter4, 0, STR_PluginNameSecurityGain)
        End If
        ' The local variable is reused for Parameter5Integer, since the Parameter4 value has
        ' already been checked and is not needed again.
        iParameter4 = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, SecurityGainSetting.Parameter5Integer, STR_PluginNameSecurityGain)
        If iParameter4 > 2 OrElse iParameter4 < 0 Then
            BddMod.SetXml_KeyValue(SecurityGainSetting.Parameter5Integer, 0, STR_PluginNameSecurityGain)
        End If

        ' Only Parameter9Bool, Parameter6Bool and Parameter8Bool feed checkboxes here.
        ' Parameter5Bool and Parameter7Bool are seeded above but not read in this method.
        oMainForm.chkForceMigration.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, SecurityGainSetting.Parameter9Bool, STR_PluginNameSecurityGain)
        oMainForm.chkComputeMissing.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, SecurityGainSetting.Parameter6Bool, STR_PluginNameSecurityGain)
        oMainForm.chkMigrateLost.Checked = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, SecurityGainSetting.Parameter8Bool, STR_PluginNameSecurityGain)

        ' The flag is raised only while the delta-graph button's state is set from code, then
        ' cleared at once.
        SecurityGainVariable.bGlobalInProgress = True
        oMainForm.TS_bt_Delta_Graph.CheckState = CheckState.Checked
        SecurityGainVariable.bGlobalInProgress = False

        ' These panels and one operator combo start hidden, before event handlers are wired and
        ' the form is shown.
        oMainForm.oTableLayoutPanel1.Visible = False
        oMainForm.oTableLayoutPanel2.Visible = False
        oMainForm.oTableLayoutPanel3.Visible = False
        oMainForm.oCbodOperator4.Visible = False
        oMainForm.oTableLayoutPanel5.Visible = False
        oMainForm.oTableLayoutPanel6.Visible = False
        oMainForm.oTableLayoutPanelSum.Visible = False

        ' Handlers are wired before translation and presentation, and Show comes last, so the form
        ' is fully set up before it becomes visible.
        oMainForm.Handler_F_SG()
        oMainForm.Translate_F_SG(oMainForm)
        oMainForm.Presentation_F_SG(oMainForm)
        ' The help file path is read with an empty plug-in name instead of
        ' STR_PluginNameSecurityGain.
        oMainForm.HelpProvider1.HelpNamespace = BddMod.GetXml_KeyString(BddMod.XmlDocReference, GesFineTrad.PathXmlTrad.stHelp, String.Empty)
        oMainForm.Show()

        ' This window is also made borderless and non-top-level, so the host can embed the
        ' returned window the way F_SG is embedded in it.
        Me.FormBorderStyle = FormBorderStyle.None
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.TopLevel = False
        Me.Visible = True

    End Sub

    ''' <summary>
    ''' Return Main Form of "PluginClass", giving to the host
    ''' </summary>
    ''' <returns>Main Form of "PluginClass"</returns>
    Public Function ReturnPlugin() As Form Implements IPlugin.ReturnPlugin

        ' Only the first call initialises; later calls return the same window without rebuilding
        ' or re-reading settings.
        If oMainForm Is Nothing Then
            oInitialisations()
        End If
        Return Me

    End Function

    ''' <summary>
    '''   Génération des données -- Afin de charger les données des classes pour une initialisation globale
    ''' </summary>
    Public Sub LoadDataAll(ByVal oRefreshType As Integer) Implements IPlugin.LoadDataAll

        ' A load request that arrives before ReturnPlugin has built the form is ignored.
        If oMainForm Is Nothing Then Return

        If oMainForm.IsHandleCreated = True Then
            If oMainForm.Disposing = False AndAlso oMainForm.IsDisposed = False Then

                ' Both update flags are set before loading so the grid and the graph are rebuilt.
                ' Invoke is synchronous, so the parameter load finishes before the main load
                ' starts with the integer cast to BddMod.RefreshType.
                SecurityGainSetting.bNeedUpdateModGainGrid = True
                SecurityGainSetting.bNeedUpdateModGainGraph = True

                oMainForm.Invoke(oMainForm.LoadParameterDelegate)
                oMainForm.Invoke(oMainForm.LoadMainDelegate, CType(oRefreshType, BddMod.RefreshType))
            End If
        End If


    End Sub
    ''' <summary>
    '''   Génération des données -- Afin de charger les données des classes pour une initialisation partielle
    ''' </summary>
    Public Sub LoadData1(ByVal oRefreshType As Integer) Implements IPlugin.LoadData1

        ' Same guards and flags as LoadDataAll, but parameters are not reloaded; only the main
        ' load runs.
        If oMainForm Is Nothing Then Return

        If oMainForm.IsHandleCreated = True Then
            If oMainForm.Disposing = False AndAlso oMainForm.IsDisposed = False Then

                SecurityGainSetting.bNeedUpdateModGainGrid = True
                SecurityGainSetting.bNeedUpdateModGainGraph = True

                oMainForm.Invoke(oMainForm.LoadMainDelegate, CType(oRefreshType, BddMod.RefreshType))
            End If
        End If


    End Sub
    ''' <summary>
    '''   Génération des données -- Afin de charger les données des classes pour une initialisation partielle
    ''' </summary>
    Public Sub LoadData2(ByVal oRefreshType As Integer) Implements IPlugin.LoadData2

        ' Same steps as LoadDataAll: set both update flags, reload parameters, then run the main
        ' load.
        If oMainForm Is Nothing Then Return

        If oMainForm.IsHandleCreated = True Then
            If oMainForm.Disposing = False AndAlso oMainForm.IsDisposed = False Then

                SecurityGainSetting.bNeedUpdateModGainGrid = True
                SecurityGainSetting.bNeedUpdateModGainGraph = True

                oMainForm.Invoke(oMainForm.LoadParameterDelegate)
                oMainForm.Invoke(oMainForm.LoadMainDelegate, CType(oRefreshType, BddMod.RefreshType))
            End If
        End If

    End Sub
    ''' <summary>
    '''   Génération des données -- Afin de charger les données des classes pour une initialisation partielle
    ''' </summary>
    Public Sub LoadDataNo(ByVal oRefreshType As Integer) Implements IPlugin.LoadDataNo

        ' Runs the main load only; neither update flag is set, unlike the other load methods.
        If oMainForm Is Nothing Then Return

        If oMainForm.IsHandleCreated = True Then
            If oMainForm.Disposing = False AndAlso oMainForm.IsDisposed = False Then

                oMainForm.Invoke(oMainForm.LoadMainDelegate, CType(oRefreshType, BddMod.RefreshType))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Re-applies translation and presentation to F_SG and then to the tool graph's inner form, all
    ''' on F_SG's thread, so language or layout changes take effect without rebuilding the form.
    ''' </summary>
    Public Sub ReloadUserInterface() Implements IPlugin.ReloadUserInterface

        If oMainForm Is Nothing Then Return

        If oMainForm.IsHandleCreated = True Then
            If oMainForm.Disposing = False AndAlso oMainForm.IsDisposed = False Then

                oMainForm.Invoke(oMainForm.Translate_F_SGDelegate, oMainForm)
                oMainForm.Invoke(oMainForm.Presentation_F_SGDelegate, oMainForm)

                oMainForm.Invoke(oMainForm.oToolGraph.oF_ToolGraph.Translate_ToolGraphDelegate, oMainForm.oToolGraph.oF_ToolGraph)
                oMainForm.Invoke(oMainForm.oToolGraph.oF_ToolGraph.Presentation_ToolGraphDelegate, oMainForm.oToolGraph.oF_ToolGraph)

            End If
        End If

    End Sub

    Public Sub ReloadDateToday() Implements IPlugin.ReloadDateToday

        If oMainForm Is Nothing Then Return

        If oMainForm.IsHandleCreated = True Then
            If oMainForm.Disposing = False AndAlso oMainForm.IsDisposed = False Then
                ' Works only when d_Cmb_Month is past its first entry (index above 0). It then
                ' recomputes the date pickers from the stored graph X and Y values.
                If oMainForm.d_Cmb_Month.SelectedIndex > 0 Then
                    Dim iParam1 As Integer
                    Dim iParam2 As Integer

                    iParam1 = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, PluginASMNS.stGraphXValue, STR_PluginNameSecurityGain)
                    iParam2 = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, PluginASMNS.stGraphYValue, STR_PluginNameSecurityGain)
                    BddMod.Get_DateMaxDTP(oMainForm.Tpick2, iParam1, oMainForm.tpick, iParam2, SecurityGainVariable.bGlobalInProgress, False)
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Remet à zéro les données :
    ''' - si le plugin est ouvert mais caché.
    ''' </summary>
    Public Sub ResetData() Implements IPlugin.ResetData

        ' Clearing runs the form's erase-button handler with Nothing for sender and arguments, as
        ' if the button were clicked.
        If oMainForm Is Nothing Then Return

        If oMainForm.IsHandleCreated = True Then
            If oMainForm.Disposing = False AndAlso oMainForm.IsDisposed = False Then

                oMainForm.Invoke(oMainForm.Btn_SG_Erase_ClickDelegate, New Object() {Nothing, Nothing})

            End If
        End If

    End Sub


    ''' <summary>
    ''' Input is made of ';'-separated lines. In each line, the text before '/' must start (up to
    ''' any '|') with this plug-in's name, and the text after it holds ','-separated key=value
    ''' entries. For example, a line of the plug-in name, '/', and the Parameter3 key with "=2" sets
    ''' oCbodOperator2.SelectedIndex to 2. Lines for other plug-ins, entries without '=', and
    ''' unknown keys are skipped.
    ''' </summary>
    Public Sub ApplyParameters(stParameters As String) Implements IPlugin.ApplyParameters

        Dim stLines As String()
        Dim stLine As String
        Dim stVariables As String()
        Dim stProperties As String()
        Dim stProperty As String
        Dim stValues As String()

        ' A failed CInt or date conversion jumps to the handler. Entries applied before the
        ' failure stay applied, and the flag is cleared before the message is shown.
        Try

            If oMainForm Is Nothing Then Return

            If oMainForm.IsHandleCreated = True Then
                If oMainForm.Disposing = False AndAlso oMainForm.IsDisposed = False Then

                    ' In VB string comparison Nothing equals String.Empty, so this test skips both
                    ' null and empty input.
                    If stParameters <> Nothing AndAlso stParameters <> String.Empty AndAlso stParameters <> String.Empty Then

                        stLines = stParameters.Split(";"c)
                        For Each stLine In stLines

                            stVariables = stLine.Split("/"c)

                            stProperties = stVariables(0).Trim.Split("|"c)
                            ' Lines with no '/' are skipped, because they give only one split
                            ' part.
                            If stProperties(0).Trim = STR_PluginNameSecurityGain AndAlso stVariables.Length > 1 Then
                                stValues = stVariables(1).Trim.Split(","c)
                                For Each stProperty In stValues
                                    Dim oSplit As String() = stProperty.Split("="c)
                                    If oSplit.Length > 1 Then
                                        Select Case oSplit(0).Trim
                                            Case SecurityGainSetting.Parameter1
                                                ' The month combo is set while the flag is raised.
                                                ' The minimum date is then recomputed after the flag
                                                ' is cleared, so False is what gets passed to
                                                ' Get_DateMinDTP.
                                                SecurityGainVariable.bGlobalInProgress = True
                                                oMainForm.d_Cmb_Month2.SelectedValue = CInt(oSplit(1).Trim)
                                                SecurityGainVariable.bGlobalInProgress = False
                                                BddMod.Get_DateMinDTP(oMainForm.Tpick2, CInt(oSplit(1).Trim), oMainForm.tpick, SecurityGainVariable.bGlobalInProgress, False)
                                            Case SecurityGainSetting.Parameter1Date
                                                SecurityGainVariable.bGlobalInProgress = True
                                                ' A stored date overrides the picker directly and
                                                ' does not touch the month combo.
                                                oMainForm.Tpick2.Value = BddMod.FormatDate_BddToDate(oSplit(1).Trim)
                                                SecurityGainVariable.bGlobalInProgress = False
                                            Case SecurityGainSetting.Parameter2
                                                SecurityGainVariable.bGlobalInProgress = True
                                                oMainForm.d_Cmb_Month.SelectedValue = CInt(oSplit(1).Trim)
                                                SecurityGainVariable.bGlobalInProgress = False
                                                ' The maximum date uses d_Cmb_Month2's current
                                                ' value, so Parameter1 must already be applied when
                                                ' Parameter2 arrives. ReturnParametersSelected
                                                ' writes the two periods in that order.
                                                BddMod.Get_DateMaxDTP(oMainForm.Tpick2, CInt(oMainForm.d_Cmb_Month2.SelectedValue), oMainForm.tpick, CInt(oSplit(1).Trim), SecurityGainVariable.bGlobalInProgress, False)
                                            Case SecurityGainSetting.Parameter2Date
                                                SecurityGainVariable.bGlobalInProgress = True
                                                oMainForm.tpick.Value = BddMod.FormatDate_BddToDate(oSplit(1).Trim)
                                                SecurityGainVariable.bGlobalInProgress = False
                                            Case SecurityGainSetting.Parameter5Integer
                                                SecurityGainVariable.bGlobalInProgress = True
                                                ' Each operator index is assigned as given. Only
                                                ' oInitialisations range-checks the stored copies,
                                                ' so these assignments are not checked here.
                                                oMainForm.oCbodOperator1.SelectedIndex = CInt(oSplit(1).Trim)
                                                SecurityGainVariable.bGlobalInProgress = False
                                            Case SecurityGainSetting.Parameter7Integer
                                                SecurityGainVariable.bGlobalInProgress = True
                                                oMainForm.oCbodOperator4.SelectedIndex = CInt(oSplit(1).Trim)
                                                SecurityGainVariable.bGlobalInProgress = False
                                            Case SecurityGainSetting.Parameter3
                                                SecurityGainVariable.bGlobalInProgress = True
                                                oMainForm.oCbodOperator2.SelectedIndex = CInt(oSplit(1).Trim)
                                                SecurityGainVariable.bGlobalInProgress = False
                                            Case SecurityGainSetting.Parameter4
                                                SecurityGainVariable.bGlobalInProgress = True
                                                oMainForm.oCbodOperator3.SelectedIndex = CInt(oSplit(1).Trim)
                                                SecurityGainVariable.bGlobalInProgress = False
                                            Case SecurityGainSetting.Parameter6Bool
                                                SecurityGainVariable.bGlobalInProgress = True
                                                ' Booleans are read with Get_SQLToBool, the reverse
                                                ' of the Get_BoolToSQL used by
                                                ' ReturnParametersSelected.
                                                oMainForm.chkComputeMissing.Checked = BddMod.Get_SQLToBool(oSplit(1).Trim)
                                                SecurityGainVariable.bGlobalInProgress = False
                                            Case SecurityGainSetting.Parameter8Bool
                                                SecurityGainVariable.bGlobalInProgress = True
                                                oMainForm.chkMigrateLost.Checked = BddMod.Get_SQLToBool(oSplit(1).Trim)
                                                SecurityGainVariable.bGlobalInProgress = False
                                            Case SecurityGainSetting.Parameter9Bool
                                                SecurityGainVariable.bGlobalInProgress = True
                                                oMainForm.chkForceMigration.Checked = BddMod.Get_SQLToBool(oSplit(1).Trim)
                                                SecurityGainVariable.bGlobalInProgress = False
                                            Case Else
                                        End Select
                                    End If
                                Next
                            End If
                        Next
                    End If

                End If
            End If

        Catch ex As Exception
            SecurityGainVariable.bGlobalInProgress = False
            ' Shows the exception message and stack trace in the host's dialog and does not
            ' rethrow.
            BddMod.oMsg.ShowDialog(String.Concat(ex.Message, Environment.NewLine, ex.StackTrace), STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try


    End Sub

    ''' <summary>
    ''' Extrait le paramétrage du sous plugin, sélectionné par l'utilisateur et à sauvegarder.
    ''' </summary>
    ''' <returns></returns>
    Public Function ReturnParametersSelected() As String Implements IPlugin.ReturnParametersSelected

        ' Each period is saved either as a month count or as an explicit date, never both.
        Dim stPeriod1 As String
        Dim stPeriod2 As String

        If oMainForm Is Nothing Then Return String.Empty


        If oMainForm.IsHandleCreated = True Then
            If oMainForm.Disposing = False AndAlso oMainForm.IsDisposed = False Then

                ' A combo value of 0 means a custom date, so the picker date is written under the
                ' date key. For example, a value of 6 writes the Parameter1 key with "=6" instead.
                If CInt(oMainForm.d_Cmb_Month2.SelectedValue) = 0 Then
                    stPeriod1 = SecurityGainSetting.Parameter1Date & "=" & BddMod.FormatDate_DateToBdd(oMainForm.Tpick2.Value)
                Else
                    stPeriod1 = SecurityGainSetting.Parameter1 & "=" & CStr(CInt(oMainForm.d_Cmb_Month2.SelectedValue))
                End If
                If CInt(oMainForm.d_Cmb_Month.SelectedValue) = 0 Then
                    stPeriod2 = SecurityGainSetting.Parameter2Date & "=" & BddMod.FormatDate_DateToBdd(oMainForm.tpick.Value)
                Else
                    stPeriod2 = SecurityGainSetting.Parameter2 & "=" & CStr(CInt(oMainForm.d_Cmb_Month.SelectedValue))
                End If

                ' Sub-plugin 1 writes eight comma-separated key=value entries and sub-plugin 2
                ' writes five, after the plug-in's name and '/', as ApplyParameters reads them. Any
                ' other index returns an empty string.
                Select Case SecurityGainSetting.IndexOfSubPlugin
                    Case 1
                        Return STR_PluginNameSecurityGain & "/" & stPeriod1 & "," &
                               stPeriod2 & "," &
                               SecurityGainSetting.Parameter5Integer & "=" & CStr(oMainForm.oCbodOperator1.SelectedIndex) & "," &
                               SecurityGainSetting.Parameter3 & "=" & CStr(oMainForm.oCbodOperator2.SelectedIndex) & "," &
                               SecurityGainSetting.Parameter4 & "=" & CStr(oMainForm.oCbodOperator3.SelectedIndex) & "," &
                               SecurityGainSetting.Parameter6Bool & "=" & BddMod.Get_BoolToSQL(oMainForm.chkComputeMissing.Checked) & "," &
                               SecurityGainSetting.Parameter8Bool & "=" & BddMod.Get_BoolToSQL(oMainForm.chkMigrateLost.Checked) & "," &
                               SecurityGainSetting.Parameter9Bool & "=" & BddMod.Get_BoolToSQL(oMainForm.chkForceMigration.Checked)
                    Case 2
                        Return STR_PluginNameSecurityGain & "/" & stPeriod1 & "," &
                               stPeriod2 & "," &
                               SecurityGainSetting.Parameter7Integer & "=" & CStr(oMainForm.oCbodOperator4.SelectedIndex) & "," &
                               SecurityGainSetting.Parameter3 & "=" & CStr(oMainForm.oCbodOperator2.SelectedIndex) & "," &
                               SecurityGainSetting.Parameter4 & "=" & CStr(oMainForm.oCbodOperator3.SelectedIndex)
                    Case Else
                        Return String.Empty
                End Select

            End If
        End If

        ' Reached when the form has no handle or is being disposed.
        Return String.Empty

    End Function
    ''' <summary>
    ''' Défini le paramétrage du sous plugin, en lissant.
    ''' </summary>
    ''' <returns></returns>
    Public Function ReturnParametersSaved(ByVal iIndexOfSubPlugin As Integer) As String Implements IPlugin.ReturnParametersSaved

        ' Returns the string kept for sub-plugin 1 or 2; any other index gives an empty string.
        Select Case iIndexOfSubPlugin
            Case 1
                Return SecurityGainSetting.stParametersSaved1
            Case 2
                Return SecurityGainSetting.stParametersSaved2
            Case Else
                Return String.Empty
        End Select

    End Function
    ''' <summary>
    ''' Met le paramétrage à blanc
    ''' </summary>
    Public Sub DefineParametersSaved(ByVal iIndexOfSubPlugin As Integer, stParameters As String) Implements IPlugin.DefineParametersSaved

        ' An empty string clears the slot for index 1 or 2, and clears both slots for any other
        ' index.
        If stParameters = String.Empty Then
            Select Case iIndexOfSubPlugin
                Case 1
                    SecurityGainSetting.stParametersSaved1 = String.Empty
                Case 2
                    SecurityGainSetting.stParametersSaved2 = String.Empty
                Case Else
                    SecurityGainSetting.stParametersSaved1 = String.Empty
                    SecurityGainSetting.stParametersSaved2 = String.Empty
            End Select
            Return
        End If

        ' A non-empty string is stored only for index 1 or 2; other indexes leave both slots
        ' unchanged.
        Select Case iIndexOfSubPlugin
            Case 1
                SecurityGainSetting.stParametersSaved1 = stParameters
            Case 2
                SecurityGainSetting.stParametersSaved2 = stParameters
        End Select

    End Sub

    ''' <summary>
    ''' Always returns Nothing.
    ''' </summary>
    Public Function ReturnSelectedItem() As Object Implements IPlugin.ReturnSelectedItem

        Return Nothing

    End Function

    ''' <summary>
    ''' Always returns Nothing and leaves the ByRef argument unchanged.
    ''' </summary>
    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements IPlugin.ReturnCheckedItem

        Return Nothing

    End Function

    Public Function ReturnAllItems() As Object Implements IPlugin.ReturnAllItems

        ' Items are returned only for sub-plugin 2, when Panel2 holds exactly one control. That
        ' control is cast to a TreeGridView, and its Nodes collection is returned.
        Dim oTreeGridView As AdvancedDataGridView.TreeGridView
        Dim iIndexOfParent As Integer

        If oMainForm Is Nothing Then Return Nothing


        If oMainForm.IsHandleCreated = True Then
            If oMainForm.Disposing = False AndAlso oMainForm.IsDisposed = False Then

                iIndexOfParent = SecurityGainSetting.IndexOfSubPlugin
                Select Case iIndexOfParent
                    Case 2
                        If oMainForm.Panel2.Controls.Count = 1 Then
                            oTreeGridView = CType(oMainForm.Panel2.Controls(0), AdvancedDataGridView.TreeGridView)
                            Return oTreeGridView.Nodes
                        End If
                        Return Nothing
                End Select
                Return Nothing

            End If
        End If

        Return Nothing

    End Function

    Public Function ReturnControlOfItems() As Object Implements IPlugin.ReturnControlOfItems

        If oMainForm Is Nothing Then Return Nothing

        If oMainForm.IsHandleCreated = True Then
            If oMainForm.Disposing = False AndAlso oMainForm.IsDisposed = False Then

                ' Sub-plugin 1 exposes the chart and sub-plugin 2 the tree grid in Panel2, under
                ' the same one-control condition as ReturnAllItems.
                Select Case SecurityGainSetting.IndexOfSubPlugin
                    Case 1
                        Return oMainForm.Chart
                    Case 2
                        If oMainForm.Panel2.Controls.Count = 1 Then
                            Return CType(oMainForm.Panel2.Controls(0), AdvancedDataGridView.TreeGridView)
                        End If
                        Return Nothing
                    Case Else
                        Return Nothing
                End Select

            End If
        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' action par
    ''' </summary>
    Public Function ReturnNamesOfFormsDependingHolder() As String Implements IPlugin.ReturnNamesOfFormsDependingHolder

        ' No dependent form names are reported.
        Return String.Empty

    End Function

    ''' <summary>
    ''' si action par
    ''' </summary>
    Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin

        ' Sends the current sub-plugin index and a fixed display name, e.g. "2|Security gain".
        Return CStr(SecurityGainSetting.IndexOfSubPlugin) & "|Security gain"

    End Function

    ''' <summary>
    ''' Unlike the other members, this one does not test oMainForm for Nothing.
    ''' </summary>
    Public Sub SelectSubMainPlugin(ByVal iIndexOfSubPlugin As Integer) Implements IPlugin.SelectSubMainPlugin

        Try
            ' Index 1 checks the delta-graph button and then shows the graph; index 2 checks the
            ' zoom-on-variation button and then shows the grid. Each button is set under the flag,
            ' and the Check call is made after the flag is cleared. Any other index does nothing.
            Select Case iIndexOfSubPlugin
                Case 1
                    SecurityGainVariable.bGlobalInProgress = True
                    oMainForm.TS_bt_Delta_Graph.CheckState = CheckState.Checked
                    SecurityGainVariable.bGlobalInProgress = False
                    oMainForm.Btn_SG_Graph_Check(False)
                Case 2
                    SecurityGainVariable.bGlobalInProgress = True
                    oMainForm.TS_bt_Zoom_XAxis_on_Variation.CheckState = CheckState.Checked
                    SecurityGainVariable.bGlobalInProgress = False
                    oMainForm.Btn_SG_Grid_Check(False)
                Case Else
                    Return
            End Select
        Catch ex As Exception
            ' The flag is cleared before the error dialog is shown.
            SecurityGainVariable.bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(String.Concat(ex.Message, Environment.NewLine, ex.StackTrace), STR_PluginNameSecurityGain, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try


    End Sub

    ''' <summary>
    ''' Retourne un seul string avec le classement des SubClassPlugin par ordre. Exemple : "2|1|3|4|5"
    ''' </summary> 
    Public Function ReturnRanking() As String Implements IPlugin.ReturnRanking

        ' Returns a fixed list of five '|'-separated names, whatever the current state.
        Return "riskrunningPL|riskrunningSW|riskrunningOP|riskrunningINT|riskrunningCUV"

    End Function

    ''' <summary>
    ''' Retourne le nom du sous plugin à afficher dans le contrôle ProgressBar
    ''' </summary>
    Public Function ReturnPluginSelectToShow() As String Implements IPlugin.ReturnPluginSelectToShow

        ' Returns a fixed name regardless of the selected sub-plugin.
        Return "StrategySG"

    End Function

    ''' <summary>
    ''' Multi-mode ticking is never reported as supported.
    ''' </summary>
    Public Function ReturnMultiModeTicking() As Boolean Implements IPlugin.ReturnMultiModeTicking

        Return False

    End Function


    ''' <summary>
    ''' Applique le mode multi sous plugin de façon centralisée
    ''' </summary>
    Public Sub ApplyMultiModeTicking(ByVal oMultiOrSingleMode As Integer, oParameter As Object) Implements IPlugin.ApplyMultiModeTicking

    End Sub

    ''' <summary>
    ''' Names the single database table this plug-in reports to the host.
    ''' </summary>
    Public Function ReturnTablesBddAssociated() As String Implements IPlugin.ReturnTablesBddAssociated

        Return "strategie"

    End Function

    ''' <summary>
    ''' Open Sub Form 1 - Filter
    ''' </summary>
    Public Function OpenForm1(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg As Object()) As Object Implements IPlugin.OpenForm1

        ' No sub-form is opened; the arguments are ignored.
        Return Nothing

    End Function
    ''' <summary>
    ''' Open Sub Form 2 - Console
    ''' </summary>
    Public Function OpenForm2(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg As Object()) As Object Implements IPlugin.OpenForm2

        ' No sub-form is opened; the arguments are ignored.
        Return Nothing

    End Function
    ''' <summary>
    ''' Open Sub Form 3 - Graph
    ''' </summary>
    Public Function OpenForm3(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg As Object()) As Object Implements IPlugin.OpenForm3

        ' No sub-form is opened; the arguments are ignored.
        Return Nothing

    End Function

    ''' <summary>
    ''' permet de dire au plugin de ne pas mettre le curseur du host en Wait Cursor
    ''' </summary>
    Public Sub ChangeCursor(ByVal bExistCursor As Boolean) Implements IPlugin.ChangeCursor

    End Sub

    ''' <summary>
    ''' Always returns Nothing, whatever case and arguments are passed.
    ''' </summary>
    Public Function ReturnValue(Optional ByVal iCase As Integer = 0, Optional Arg As Object() = Nothing) As Object Implements IPlugin.ReturnValue

        Return Nothing

    End Function

    ''' <summary>
    ''' Always returns Nothing, whatever case is passed.
    ''' </summary>
    Public Function ReturnControl(Optional ByVal iCase As Integer = 0) As Object Implements IPlugin.ReturnControl

        Return Nothing

    End Function

    Public Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements IPlugin.ReturnIndexOfColumnsCollectionToApply

        ' Returns a one-element array holding 1.
        Return {1}

    End Function

#End Region


End Class
