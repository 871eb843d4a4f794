' Embeds a trend view form in a host through a plugin interface. The class is itself a form: on
' its first request it builds an F_STrend child, writes default values for any missing settings,
' and returns itself to the host as a borderless embedded control. Later host calls go to that
' child, mostly through delegates run with Invoke on its UI thread, and most are skipped unless
' the child exists, has a handle and is not being disposed. Refresh calls mark the grid and graph
' dirty in SecurityTrendSetting before asking the child to reload. SecurityTrendSetting also holds
' the active sub-plugin index, which decides what the item and parameter methods return.
' ApplyParameters and ReturnParametersSelected move the date range and selection state in and out
' of a delimited string, and the module flag bGlobalInProgress is raised around each programmatic
' control change.
Imports GesFineBdd.BddMod


Public Class PluginClass
    Implements PluginUIInterface.IPlugin


    ''' <summary>
    ''' Stays Nothing until ReturnPlugin first runs Ctrl_Display, so Nothing marks the not-yet-built
    ''' state that every guard below tests.
    ''' </summary>
    Private oF_STrend As F_STrend

    ''' <summary>
    ''' Builds no UI, so the host can create the plugin and call its constant-returning members
    ''' before any form exists.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Builds the view once, in a fixed order. Missing settings keys are written first so the reads
    ''' further down always find a value. The child form is embedded and given its toolbar next,
    ''' then column visibility and range checks are applied. Handlers are wired before translation
    ''' and presentation, and the host form becomes non-top-level last.
    ''' </summary>
    Private Sub Ctrl_Display()
        Dim iMinRetH As Integer
        Dim iMinRetV As Integer
        Dim iDisplay As Integer

        ' The returned pattern is formatted with the section key as argument 0 and the setting key
        ' as argument 1, as each lookup below does.
        Dim stKeyXPath As String = Get_PathXmlSearch()

        'contrôle si le tag <Fine> existe bien, sinon on le crée
        If XmlDocReference.SelectSingleNode(String.Format(stKeyXPath, Messages.ap(1433797717), Messages.ap(1433801031))) Is Nothing Then
            SetXml_KeyValue(Messages.ap(1433801031), String.Empty, Messages.ap(1433797717))
        End If
        ' Each absent key gets its default (an empty column string, then 120, 160, True and 0).
        ' Keys that already exist keep their value here and are only range-checked further down.
        If XmlDocReference.SelectSingleNode(String.Format(stKeyXPath, Messages.ap(1433797717), Messages.ap(1433798253))) Is Nothing Then
            SetXml_KeyValue(Messages.ap(1433798253), 120, Messages.ap(1433797717))
        End If
        If XmlDocReference.SelectSingleNode(String.Format(stKeyXPath, Messages.ap(1433797717), Messages.ap(1433798271))) Is Nothing Then
            SetXml_KeyValue(Messages.ap(1433798271), 160, Messages.ap(1433797717))
        End If
        If XmlDocReference.SelectSingleNode(String.Format(stKeyXPath, Messages.ap(1433797717), Messages.ap(1433801346))) Is Nothing Then
            SetXml_KeyValue(Messages.ap(1433801346), True, Messages.ap(1433797717))
        End If
        If XmlDocReference.SelectSingleNode(String.Format(stKeyXPath, Messages.ap(1433797717), Messages.ap(1433798601))) Is Nothing Then
            SetXml_KeyValue(Messages.ap(1433798601), 0, Messages.ap(1433797717))
        End If

        oF_STrend = New F_STrend
        ' Layout is suspended while the child is added and docked, so the host form lays out once
        ' at ResumeLayout instead of on every property change.
        Me.SuspendLayout()
        ' A Form can only be added to another control's Controls collection when TopLevel is
        ' False; WinForms rejects a top-level child.
        oF_STrend.TopLevel = False
        oF_STrend.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Controls.Add(oF_STrend)
        oF_STrend.Dock = DockStyle.Fill

        'Créer le toolgraph sur la fenetre des graphes
        oF_STrend.oToolGraph = New ToolGraph.ToolGraphEx
        ' Scales a 25-pixel height by the form's font height relative to 13. At 13 the bar is 25
        ' pixels; at a height of 16, 25*16/13 is about 30.77, which CInt rounds to 31.
        oF_STrend.oToolGraph.Height = CInt(25 * oF_STrend.CurrentAutoScaleDimensions.Height / 13)
        oF_STrend.MainSplit.Panel2.Controls.Add(oF_STrend.oToolGraph)
        oF_STrend.oToolGraph.Dock = DockStyle.Bottom
        ' These four toolbar buttons start disabled for this view; nothing in this class
        ' re-enables them.
        oF_STrend.oToolGraph.oF_ToolGraph.Btn_Graph_RetH.Enabled = False
        oF_STrend.oToolGraph.oF_ToolGraph.Btn_Graph_RetV.Enabled = False
        oF_STrend.oToolGraph.oF_ToolGraph.Btn_Graph_ChannelRaff.Enabled = False
        oF_STrend.oToolGraph.oF_ToolGraph.Btn_Graph_ChannelTrend.Enabled = False

        Me.ResumeLayout(False)


        ' Sets a non-public instance property of the grid to True through reflection. If
        ' GetProperty finds no such property it returns Nothing, and the SetValue call then
        ' throws.
        Dim stTypeSort As Type = oF_STrend.TrendGrid.[GetType]()
        Dim oInfo As Reflection.PropertyInfo = stTypeSort.GetProperty(Messages.ap(1433802220), Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        oInfo.SetValue(oF_STrend.TrendGrid, True, Nothing)

        ' The default column-visibility string is taken from the grid's current columns before the
        ' stored string is checked, so the fallback always matches this grid.
        ColumnDefault.SGrowth = DGV_Reset_DisplayColumn(oF_STrend.TrendGrid.Columns, oF_STrend.NoteColumn.Index)

        'Si le ctrl donnée n'existe pas dans le .xml des paramètres alors 
        If Not DGV_Ctrl_DisplayColumn(oF_STrend.TrendGrid.Columns.Count(), GetXml_KeyString(XmlDocReference, Messages.ap(1433801031), Messages.ap(1433797717))) Then
            ' The stored string is replaced only when DGV_Ctrl_DisplayColumn rejects it for the
            ' current column count. The next call reads the setting again, so the string applied
            ' is always the one now in the settings.
            SetXml_KeyValue(Messages.ap(1433801031), ColumnDefault.SGrowth, Messages.ap(1433797717))
        End If

        'Lecture de xPathFines et affectation de l'état Visible ou non de chaque colonne    
        DGV_Apply_DisplayColumn(oF_STrend.TrendGrid.Columns, GetXml_KeyString(XmlDocReference, Messages.ap(1433801031), Messages.ap(1433797717)), False)

        ' Out-of-range values are corrected in the settings, not in the local variable. For
        ' example, a stored 250 or 80 is rewritten as 120, while 150 is kept as is.
        iMinRetH = GetXml_KeyInteger(XmlDocReference, Messages.ap(1433798253), Messages.ap(1433797717))
        If iMinRetH > 200 OrElse iMinRetH < 100 Then SetXml_KeyValue(Messages.ap(1433798253), 120, Messages.ap(1433797717))

        iMinRetV = GetXml_KeyInteger(XmlDocReference, Messages.ap(1433798271), Messages.ap(1433797717))
        If iMinRetV > 200 OrElse iMinRetV < 100 Then SetXml_KeyValue(Messages.ap(1433798271), 160, Messages.ap(1433797717))

        ' Only 0 and 1 are accepted for this setting; anything else, such as -1 or 2, is reset to
        ' 0.
        iDisplay = GetXml_KeyInteger(XmlDocReference, Messages.ap(1433798601), Messages.ap(1433797717))
        If iDisplay > 1 OrElse iDisplay < 0 Then SetXml_KeyValue(Messages.ap(1433798601), 0, Messages.ap(1433797717))

        'Changement d'affichage
        bGlobalInProgress = True
        oF_STrend.GrowthButton.CheckState = CheckState.Checked
        bGlobalInProgress = False

        ' The initial view shows the grid only. The chart, the graph toolbar and the rate controls
        ' start hidden, matching the Growth button checked just above.
        oF_STrend.TrendChart.Visible = False
        oF_STrend.oToolGraph.Visible = False
        oF_STrend.RateLabel.Visible = False
        oF_STrend.RateSpin.Visible = False

        ' Handlers are attached before Translate and Presentation run, and those two are called
        ' here directly because the form is being built on the current thread.
        oF_STrend.Handler_F_STrend()

        oF_STrend.Translate_F_STrend(oF_STrend)

        oF_STrend.Presentation_F_STrend(oF_STrend)

        'Enrregistre une fonction d'Aide exploitant un fichier externe
        oF_STrend.HelpSource.HelpNamespace = GetXml_KeyString(XmlDocReference, Messages.ap(1433802233), String.Empty)

        oF_STrend.Show()
        ' After the child is shown, the host form itself is stripped of border, control box and
        ' taskbar entry and made non-top-level, so the host can place the Form returned by
        ' ReturnPlugin inside its own container.
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.TopLevel = False
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' Return the reference of the main form
    ''' </summary>
    ''' <returns>The reference of the main form</returns>
    ''' <remarks></remarks>
    Public Function ReturnPlugin() As System.Windows.Forms.Form Implements PluginUIInterface.IPlugin.ReturnPlugin
        ' Builds the view only on the first call; later calls return the same already-built
        ' instance.
        If oF_STrend Is Nothing Then Ctrl_Display()
        Return Me
    End Function

    ''' <summary>
    ''' Update tables of DataSet of the plugin according to type of data to refresh this DataSet
    ''' </summary>
    ''' <param name="oRefreshType">List Action/Answer for managing DataSet data</param>
    ''' <remarks></remarks>
    Public Sub LoadDataAll(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataAll
        ' Invoke needs a created handle, and calling into a disposing form would throw, so the
        ' whole refresh is skipped until the child is fully alive.
        If oF_STrend IsNot Nothing AndAlso oF_STrend.IsHandleCreated AndAlso Not oF_STrend.Disposing AndAlso Not oF_STrend.IsDisposed Then
            ' Both dirty flags are set before the reload, so the next LoadMain pass redraws both
            ' the grid and the graph.
            SecurityTrendSetting.bNeedUpdateModTrendGrid = True
            SecurityTrendSetting.bNeedUpdateModTrendGraph = True

            ' Invoke is synchronous: parameters are reloaded on the UI thread first, then the main
            ' load runs with the integer cast to RefreshType. CType does not check that the
            ' integer is a defined member of the enum.
            oF_STrend.Invoke(oF_STrend.LoadParameterDelegate)
            oF_STrend.Invoke(oF_STrend.LoadMainDelegate, CType(oRefreshType, RefreshType))
        End If
    End Sub

    ''' <summary>
    ''' Update tables of DataSet of the plugin according to type of data to refresh this DataSet
    ''' </summary>
    ''' <param name="oRefreshType">List Action/Answer for managing DataSet data</param>
    ''' <remarks></remarks>
    Public Sub LoadData1(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData1
        If oF_STrend IsNot Nothing AndAlso oF_STrend.IsHandleCreated AndAlso Not oF_STrend.Disposing AndAlso Not oF_STrend.IsDisposed Then
            ' Unlike LoadDataAll, only the main load runs here; parameters are not reloaded.
            SecurityTrendSetting.bNeedUpdateModTrendGrid = True
            SecurityTrendSetting.bNeedUpdateModTrendGraph = True
            oF_STrend.Invoke(oF_STrend.LoadMainDelegate, CType(oRefreshType, RefreshType))
        End If
    End Sub

    ''' <summary>
    ''' Update tables of DataSet of the plugin according to type of data to refresh this DataSet
    ''' </summary>
    ''' <param name="oRefreshType">List Action/Answer for managing DataSet data</param>
    ''' <remarks></remarks>
    Public Sub LoadData2(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData2
        If oF_STrend IsNot Nothing AndAlso oF_STrend.IsHandleCreated AndAlso Not oF_STrend.Disposing AndAlso Not oF_STrend.IsDisposed Then
            SecurityTrendSetting.bNeedUpdateModTrendGrid = True
            SecurityTrendSetting.bNeedUpdateModTrendGraph = True
            ' Does the same work as LoadDataAll: parameters first, then the main load.
            oF_STrend.Invoke(oF_STrend.LoadParameterDelegate)
            oF_STrend.Invoke(oF_STrend.LoadMainDelegate, CType(oRefreshType, RefreshType))
        End If
    End Sub

    ''' <summary>
    ''' Update tables of DataSet of the plugin according to type of data to refresh this DataSet
    ''' </summary>
    ''' <param name="oRefreshType">List Action/Answer for managing DataSet data</param>
    ''' <remarks></remarks>
    Public Sub LoadDataNo(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataNo
        If oF_STrend IsNot Nothing AndAlso oF_STrend.IsHandleCreated AndAlso Not oF_STrend.Disposing AndAlso Not oF_STrend.IsDisposed Then
            ' Leaves both dirty flags as they are, so whether the grid and graph redraw depends on
            ' their current values.
            oF_STrend.Invoke(oF_STrend.LoadMainDelegate, CType(oRefreshType, RefreshType))
        End If
    End Sub

    ''' <summary>
    ''' Update language of the UI
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReloadUserInterface() Implements PluginUIInterface.IPlugin.ReloadUserInterface
        If oF_STrend IsNot Nothing AndAlso oF_STrend.IsHandleCreated AndAlso Not oF_STrend.Disposing AndAlso Not oF_STrend.IsDisposed Then
            ' The child form is translated and presented first, then the inner form of its graph
            ' toolbar, each through its own delegate on the UI thread.
            oF_STrend.Invoke(oF_STrend.Translate_F_STrendDelegate, oF_STrend)
            oF_STrend.Invoke(oF_STrend.Presentation_F_STrendDelegate, oF_STrend)

            oF_STrend.Invoke(oF_STrend.oToolGraph.oF_ToolGraph.Translate_ToolGraphDelegate, oF_STrend.oToolGraph.oF_ToolGraph)
            oF_STrend.Invoke(oF_STrend.oToolGraph.oF_ToolGraph.Presentation_ToolGraphDelegate, oF_STrend.oToolGraph.oF_ToolGraph)
        End If
    End Sub

    'Reset date de la date du jour
    Public Sub ReloadDateToday() Implements PluginUIInterface.IPlugin.ReloadDateToday
        If oF_STrend IsNot Nothing AndAlso oF_STrend.IsHandleCreated AndAlso Not oF_STrend.Disposing AndAlso Not oF_STrend.IsDisposed Then
            ' Does nothing when the end-date combo has its first entry selected or no selection
            ' (-1).
            If oF_STrend.DateMaxCombo.SelectedIndex > 0 Then
                Dim iDateMinDMaxPastDay As Integer
                Dim iDateMaxDTodayPastDay As Integer

                ' The two stored integers are cast to the calendar enums and passed to
                ' Get_DateMaxDTP, which is called here directly rather than through Invoke.
                iDateMinDMaxPastDay = GetXml_KeyInteger(XmlDocReference, Messages.ap(1433798253), Messages.ap(1433797717))
                iDateMaxDTodayPastDay = GetXml_KeyInteger(XmlDocReference, Messages.ap(1433798271), Messages.ap(1433797717))
                Get_DateMaxDTP(oF_STrend.StartDatePicker, CType(iDateMinDMaxPastDay, CalendarDateMinFromDateMax), oF_STrend.EndDatePicker, CType(iDateMaxDTodayPastDay, CalendarDateMaxFromToday), bGlobalInProgress, False)
            End If
        End If
    End Sub

    Public Sub ResetData() Implements PluginUIInterface.IPlugin.ResetData
        If oF_STrend IsNot Nothing AndAlso oF_STrend.IsHandleCreated AndAlso Not oF_STrend.Disposing AndAlso Not oF_STrend.IsDisposed Then
            ' Runs the erase button's click handler on the UI thread, with Nothing for both sender
            ' and event arguments.
            oF_STrend.Invoke(oF_STrend.Btn_S_Trend_Erase_ClickDelegate, Nothing, Nothing)
        End If
    End Sub

    Public Sub ApplyParameters(ByVal stParameters As String) Implements PluginUIInterface.IPlugin.ApplyParameters
        Try
            ' Expected input is entries separated by ';', each in the form
            ' name|…/ctrl=value,ctrl=value. For "K|x/a=1,b=2" whose K equals the settings key, the
            ' pairs a=1 and b=2 are applied in order. Entries for other names are ignored.
            If oF_STrend IsNot Nothing AndAlso oF_STrend.IsHandleCreated AndAlso Not oF_STrend.Disposing AndAlso Not oF_STrend.IsDisposed AndAlso stParameters <> Nothing AndAlso stParameters <> String.Empty AndAlso stParameters <> String.Empty Then
                Dim stAllPlugin() As String = stParameters.Split(";"c)
                For Each stPluginAllInfo As String In stAllPlugin
                    ' Only the first two '/' parts are used, and only the text before the first
                    ' '|' is compared with the key.
                    Dim stPluginAndInfo() As String = stPluginAllInfo.Split("/"c)
                    Dim stPlugin() As String = stPluginAndInfo(0).Trim().Split("|"c)
                    If stPlugin(0).Trim() = Messages.ap(1433797717) Then
                        If stPluginAndInfo.Length > 1 Then
                            Dim stAllCtrlInfo() As String = stPluginAndInfo(1).Trim().Split(","c)
                            For Each stCtrlInfo As String In stAllCtrlInfo
                                Dim stCtrlAndValue() As String = stCtrlInfo.Split("="c)
                                ' A pair with no '=' is skipped; extra '=' parts after the value
                                ' are ignored.
                                If stCtrlAndValue.Length > 1 Then
                                    Select Case stCtrlAndValue(0).ToString.Trim()
                                        Case Messages.ap(1433802197)
                                            bGlobalInProgress = True
                                            ' A non-numeric value makes the CType conversion
                                            ' throw. The catch below then shows the error, but
                                            ' pairs already applied stay applied.
                                            oF_STrend.DateMinCombo.SelectedValue = CType(stCtrlAndValue(1).Trim(), Integer)
                                            bGlobalInProgress = False
                                            ' By this point the flag has been reset, so False is
                                            ' passed.
                                            Get_DateMinDTP(oF_STrend.StartDatePicker, CType(stCtrlAndValue(1).Trim(), CalendarDateMinFromDateMax), oF_STrend.EndDatePicker, bGlobalInProgress, False)
                                        Case Messages.ap(1433802148)
                                            bGlobalInProgress = True
                                            oF_STrend.DateMaxCombo.SelectedValue = CType(stCtrlAndValue(1).Trim(), Integer)
                                            bGlobalInProgress = False
                                            ' The start-date enum comes from DateMinCombo's current
                                            ' value, so a region pair must come earlier in the
                                            ' same string than this product pair to take effect.
                                            Get_DateMaxDTP(oF_STrend.StartDatePicker, CType(oF_STrend.DateMinCombo.SelectedValue, CalendarDateMinFromDateMax), oF_STrend.EndDatePicker, CType(stCtrlAndValue(1).Trim(), CalendarDateMaxFromToday), bGlobalInProgress, False)
                                        Case Else
                                            ' One raise of the flag covers every assignment in the
                                            ' nested Select; names it does not recognise change
                                            ' nothing.
                                            bGlobalInProgress = True
                                            Select Case stCtrlAndValue(0).Trim()
                                                Case Messages.ap(1433802167)
                                                    oF_STrend.StartDatePicker.Value = FormatDate_BddToDate(stCtrlAndValue(1).Trim())
                                                Case Messages.ap(1433802118)
                                                    oF_STrend.EndDatePicker.Value = FormatDate_BddToDate(stCtrlAndValue(1).Trim())
                                                Case Messages.ap(1433802121)
                                                    oF_STrend.ToolbarLiveCombo.SelectedIndex = CType(stCtrlAndValue(1).Trim(), Integer)
                                                Case Messages.ap(1433802086)
                                                    oF_STrend.RateSpin.Value = CType(stCtrlAndValue(1).Trim(), Decimal)
                                                Case Messages.ap(1433802091)
                                                    SecurityTrendSetting.iIdIndiceRef = CType(stCtrlAndValue(1).Trim(), Integer)
                                                Case Messages.ap(1433802054)
                                                    SecurityTrendSetting.iIdClassification = CType(stCtrlAndValue(1).Trim(), Integer)
                                            End Select
                                            bGlobalInProgress = False
                                    End Select
                                End If
                            Next
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            bGlobalInProgress = False
            ' The message and stack trace are shown in a dialog whose caption is the settings key,
            ' and the exception is not rethrown.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Messages.ap(1433797717), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Public Function ReturnParametersSelected() As String Implements PluginUIInterface.IPlugin.ReturnParametersSelected
        If oF_STrend IsNot Nothing AndAlso oF_STrend.IsHandleCreated AndAlso Not oF_STrend.Disposing AndAlso Not oF_STrend.IsDisposed Then
            Dim stDateMinDMaxPastDay As String
            Dim stDateMaxDTodayPastDay As String

            ' A combo value of 0 means an explicit date, so the picker's date is written; any
            ' other value is written as the combo's own number. A combo with no selection gives
            ' Nothing, which CType turns into 0, so it also falls back to the date.
            If CType(oF_STrend.DateMinCombo.SelectedValue, Integer) = 0 Then
                stDateMaxDTodayPastDay = Messages.ap(1433802078) & FormatDate_DateToBdd(oF_STrend.StartDatePicker.Value)
            Else
                stDateMaxDTodayPastDay = Messages.ap(1433802037) & CType(oF_STrend.DateMinCombo.SelectedValue, Integer)
            End If

            If CType(oF_STrend.DateMaxCombo.SelectedValue, Integer) = 0 Then
                stDateMinDMaxPastDay = Messages.ap(1433801989) & FormatDate_DateToBdd(oF_STrend.EndDatePicker.Value)
            Else
                stDateMinDMaxPastDay = Messages.ap(1433802008) & CType(oF_STrend.DateMaxCombo.SelectedValue, Integer)
            End If
            ' Both sub-plugins share the date parts and the live-combo index. Sub-plugin 1 adds
            ' the classification id and sub-plugin 2 adds the rate value, and any other index
            ' returns an empty string.
            Select Case SecurityTrendSetting.IndexOfSubPlugin
                Case 1 'Security Trend
                    Return stDateMaxDTodayPastDay & Messages.ap(1433799370) & stDateMinDMaxPastDay & Messages.ap(1433801960) & oF_STrend.ToolbarLiveCombo.SelectedIndex & Messages.ap(1433801927) & SecurityTrendSetting.iIdIndiceRef & Messages.ap(1433801936) & SecurityTrendSetting.iIdClassification
                Case 2 'Security Compare
                    Return stDateMaxDTodayPastDay & Messages.ap(1433799370) & stDateMinDMaxPastDay & Messages.ap(1433801960) & oF_STrend.ToolbarLiveCombo.SelectedIndex & Messages.ap(1433801927) & SecurityTrendSetting.iIdIndiceRef & Messages.ap(1433801910) & oF_STrend.RateSpin.Value
                Case Else
                    Return String.Empty
            End Select
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' These saved-parameter members keep nothing: one returns an empty string and the other
    ''' discards its input.
    ''' </summary>
    Public Function ReturnParametersSaved(ByVal iIndexOfSubPlugin As Integer) As String _
           Implements PluginUIInterface.IPlugin.ReturnParametersSaved
        Return String.Empty
    End Function

    Public Sub DefineParametersSaved(ByVal iIndexOfSubPlugin As Integer, ByVal stParameters As String) _
           Implements PluginUIInterface.IPlugin.DefineParametersSaved
    End Sub

    Public Function ReturnSelectedItem() As Object Implements PluginUIInterface.IPlugin.ReturnSelectedItem
        If oF_STrend IsNot Nothing AndAlso oF_STrend.IsHandleCreated AndAlso Not oF_STrend.Disposing AndAlso Not oF_STrend.IsDisposed Then
            Select Case SecurityTrendSetting.IndexOfSubPlugin
                Case 1
                    ' Only sub-plugin 1 exposes a selected row, taken from the grid with the table
                    ' key and 0 passed to DGV_Get_DataRowSelected.
                    Return DGV_Get_DataRowSelected(oF_STrend.TrendGrid, Messages.ap(1433800492), 0)
                Case Else
                    Return Nothing
            End Select
        End If

        Return Nothing
    End Function

    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements PluginUIInterface.IPlugin.ReturnCheckedItem
        Return Nothing
    End Function

    Public Function ReturnAllItems() As Object Implements PluginUIInterface.IPlugin.ReturnAllItems
        If oF_STrend IsNot Nothing AndAlso oF_STrend.IsHandleCreated AndAlso Not oF_STrend.Disposing AndAlso Not oF_STrend.IsDisposed Then
            Select Case SecurityTrendSetting.IndexOfSubPlugin
                Case 1
                    ' Returns the live row collection of the shared main DataSet's table, not a
                    ' copy, for sub-plugin 1 only.
                    Return oDataSetMain.Tables.Item(Messages.ap(1433800492)).Rows
                Case Else
                    Return Nothing
            End Select
        End If

        Return Nothing
    End Function

    Public Function ReturnControlOfItems() As Object Implements PluginUIInterface.IPlugin.ReturnControlOfItems
        If oF_STrend IsNot Nothing AndAlso oF_STrend.IsHandleCreated AndAlso Not oF_STrend.Disposing AndAlso Not oF_STrend.IsDisposed Then
            Select Case SecurityTrendSetting.IndexOfSubPlugin
                Case 1
                    ' Sub-plugin 1 exposes the grid and sub-plugin 2 the chart, matching the
                    ' control each mode shows.
                    Return oF_STrend.TrendGrid
                Case 2
                    Return oF_STrend.TrendChart
                Case Else
                    Return Nothing
            End Select
        End If
        Return Nothing
    End Function

    'Noms des plugins dépendants du plugin central
    Public Function ReturnNamesOfFormsDependingHolder() As String Implements PluginUIInterface.IPlugin.ReturnNamesOfFormsDependingHolder
        Return String.Empty
    End Function

    Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements PluginUIInterface.IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin
        ' The current index is concatenated directly with the looked-up text, so the string
        ' changes whenever IndexOfSubPlugin changes.
        Return SecurityTrendSetting.IndexOfSubPlugin & Messages.ap(1433801913)
    End Function

    Public Sub SelectSubMainPlugin(ByVal iIndexOfSubPlugin As Integer) Implements PluginUIInterface.IPlugin.SelectSubMainPlugin
        Try
            ' Has no handle or Nothing guard; indexes other than 1 and 2 are ignored. The button
            ' is checked under the flag, then the matching Check method is called with False.
            Select Case iIndexOfSubPlugin
                Case 1
                    bGlobalInProgress = True
                    oF_STrend.GrowthButton.CheckState = CheckState.Checked
                    bGlobalInProgress = False

                    oF_STrend.Btn_S_Growth_Check(False)
                Case 2 'Security comparator
                    bGlobalInProgress = True
                    oF_STrend.ComparisonButton.CheckState = CheckState.Checked
                    bGlobalInProgress = False

                    oF_STrend.Btn_S_Comparison_Check(False)
            End Select
        Catch ex As Exception
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Messages.ap(1433797717), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Public Function ReturnRanking() As String Implements PluginUIInterface.IPlugin.ReturnRanking
        Return Messages.ap(1433801842)
    End Function

    Public Function ReturnPluginSelectToShow() As String Implements PluginUIInterface.IPlugin.ReturnPluginSelectToShow
        Return Messages.ap(1433801766)
    End Function

    Public Function ReturnMultiModeTicking() As Boolean Implements PluginUIInterface.IPlugin.ReturnMultiModeTicking
        ' Multi-mode ticking is not supported, and ApplyMultiModeTicking below ignores its
        ' arguments.
        Return False
    End Function

    Public Sub ApplyMultiModeTicking(ByVal oMultiOrSingleMode As Integer, ByVal oParameter As Object) _
           Implements PluginUIInterface.IPlugin.ApplyMultiModeTicking
    End Sub

    Public Function ReturnTablesBddAssociated() As String Implements PluginUIInterface.IPlugin.ReturnTablesBddAssociated
        Return Messages.ap(1433802735)
    End Function

    'Formulaire 1
    Public Function OpenForm1(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object _
           Implements PluginUIInterface.IPlugin.OpenForm1
        ' None of the three form openers creates a form; each returns Nothing whatever its
        ' arguments.
        Return Nothing
    End Function

    'Formulaire 2
    Public Function OpenForm2(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object _
           Implements PluginUIInterface.IPlugin.OpenForm2
        Return Nothing
    End Function

    'Formulaire 3
    Public Function OpenForm3(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object _
           Implements PluginUIInterface.IPlugin.OpenForm3
        Return Nothing
    End Function

    Public Sub ChangeCursor(ByVal bExistCursor As Boolean) Implements PluginUIInterface.IPlugin.ChangeCursor
    End Sub

    Public Function ReturnValue(Optional ByVal iCase As Integer = 0, Optional ByVal Arg() As Object = Nothing) As Object _
           Implements PluginUIInterface.IPlugin.ReturnValue
        Return Nothing
    End Function

    Public Function ReturnControl(Optional ByVal iCase As Integer = 0) As Object _
           Implements PluginUIInterface.IPlugin.ReturnControl
        Return Nothing
    End Function

    Public Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements PluginUIInterface.IPlugin.ReturnIndexOfColumnsCollectionToApply
        ' Always a one-element array containing the index 1.
        Return New Integer() {1}
    End Function
End Class
