' Hosts the account graph form inside the plugin host and answers the host's IPlugin calls. On
' first request, CreatePlugin fills in any missing graph settings, builds the graph form with its
' bottom tool graph, and resets out-of-range values to their defaults. It then wires, translates
' and lays out the form before showing it. Later calls from the host are marshalled onto the
' form's thread with Invoke, and each returns early unless the form exists, has a handle and is
' not disposed. ApplyParameters reads the same text format that ReturnParametersSelected writes,
' so a saved selection can be replayed.
Imports GesFineBdd.BddMod

Imports PluginUIInterface

Public Class PluginClass
    Implements IPlugin

    ''' <summary>
    ''' The embedded graph form, created only by CreatePlugin. It stays Nothing until ReturnPlugin
    ''' is first called, and every guard below checks that before touching it.
    ''' </summary>
    Private oF_AGM As AccountGraphForm

    ''' <summary>
    ''' Builds the plugin once: seed settings, embed the form, correct stored values, then wire and
    ''' show. The seeding must come before the GetXml_Key reads further down so that each read finds
    ''' a node.
    ''' </summary>
    Private Sub CreatePlugin()
        ' Used as a format string whose first slot is filled with an empty string and whose second
        ' slot takes the key name, giving the query for that setting's node.
        Dim stCheckingNode As String = Get_PathXmlSearch()

        ' Each block writes its default only when the node is absent, so values a user already
        ' saved are kept. For example, a stored width of 150 survives, and only a missing key gets
        ' 170.
        If XmlDocReference.SelectSingleNode(String.Format(stCheckingNode, "", "AccountGraphWidth")) Is Nothing Then
            SetXml_KeyValue("AccountGraphWidth", 170, "")
        End If

        If XmlDocReference.SelectSingleNode(String.Format(stCheckingNode, "", "AccountGraphHeight")) Is Nothing Then
            SetXml_KeyValue("AccountGraphHeight", 130, "")
        End If

        If XmlDocReference.SelectSingleNode(String.Format(stCheckingNode, "", "AccountGraphEnableMultiAccountMaximized")) Is Nothing Then
            SetXml_KeyValue("AccountGraphEnableMultiAccountMaximized", False, "")
        End If

        If XmlDocReference.SelectSingleNode(String.Format(stCheckingNode, "", "AccountGraphEnableMultiAccount")) Is Nothing Then
            SetXml_KeyValue("AccountGraphEnableMultiAccount", True, "")
        End If

        If XmlDocReference.SelectSingleNode(String.Format(stCheckingNode, "", "AccountGraphTypeOfDateToday")) Is Nothing Then
            SetXml_KeyValue("AccountGraphTypeOfDateToday", 0, "")
        End If

        If XmlDocReference.SelectSingleNode(String.Format(stCheckingNode, "", "AccountGraphDateDbMin")) Is Nothing Then
            SetXml_KeyValue("AccountGraphDateDbMin", 0, "")
        End If

        If XmlDocReference.SelectSingleNode(String.Format(stCheckingNode, "", "AccountGraphDateDbMax")) Is Nothing Then
            SetXml_KeyValue("AccountGraphDateDbMax", 0, "")
        End If

        If XmlDocReference.SelectSingleNode(String.Format(stCheckingNode, "", "AccountGraphSynchronizeSubPlugin")) Is Nothing Then
            SetXml_KeyValue("AccountGraphSynchronizeSubPlugin", False, "")
        End If

        ' The form is created after the settings exist, so anything it reads while loading already
        ' has a value.
        oF_AGM = New AccountGraphForm()

        ' Layout is suspended while the form and tool graph are added and docked.
        ' ResumeLayout(False) lifts the suspension without forcing an immediate layout pass.
        Me.SuspendLayout()

        ' A Form must have TopLevel set to False before it can be added to another control's
        ' Controls collection; otherwise WinForms throws an ArgumentException.
        oF_AGM.TopLevel = False
        oF_AGM.FormBorderStyle = Windows.Forms.FormBorderStyle.None

        Me.Controls.Add(oF_AGM)
        oF_AGM.Dock = DockStyle.Fill

        oF_AGM.oToolGraph = New ToolGraph.ToolGraphEx()

        ' Scales a 25-pixel design height by the form's current scaling height relative to 13. For
        ' example, 13 gives 25 and 26 gives 50. For 15, the Double 28.85 is rounded to 29 when
        ' stored in the Integer Height.
        oF_AGM.oToolGraph.Height = 25 * oF_AGM.CurrentAutoScaleDimensions.Height / 13

        ' The tool graph sits at the bottom of the splitter's second panel, under whatever else
        ' that panel holds.
        oF_AGM.GetGraphSplitter().Panel2.Controls.Add(oF_AGM.oToolGraph)
        oF_AGM.oToolGraph.Dock = DockStyle.Bottom

        Me.ResumeLayout(False)

        ' Stored width outside 100..200 is reset to 170; for example, 250 or 90 becomes 170. These
        ' corrections are written back before the handler, translation and presentation calls
        ' below.
        Dim iValue1 As Integer = GetXml_KeyInteger(XmlDocReference, "AccountGraphWidth", "")
        If (iValue1 > 200) OrElse (iValue1 < 100) Then
            SetXml_KeyValue("AccountGraphWidth", 170, "")
        End If

        Dim iValue2 As Integer = GetXml_KeyInteger(XmlDocReference, "AccountGraphHeight", "")
        If (iValue2 > 200) OrElse (iValue2 < 100) Then
            SetXml_KeyValue("AccountGraphHeight", 130, "")
        End If

        ' Only 0 and 1 are accepted for this setting; anything else is stored back as 0.
        Dim iValue3 As Integer = GetXml_KeyInteger(XmlDocReference, "AccountGraphTypeOfDateToday", "")
        If (iValue3 > 1) OrElse (iValue3 < 0) Then
            SetXml_KeyValue("AccountGraphTypeOfDateToday", 0, "")
        End If

        ' Both date-bound settings accept 0, 1 or 2 and fall back to 0 otherwise.
        Dim iValue4 As Integer = GetXml_KeyInteger(XmlDocReference, "AccountGraphDateDbMin", "")
        If (iValue4 > 2) OrElse (iValue4 < 0) Then
            SetXml_KeyValue("AccountGraphDateDbMin", 0, "")
        End If

        Dim iValue5 As Integer = GetXml_KeyInteger(XmlDocReference, "AccountGraphDateDbMax", "")
        If (iValue5 > 2) OrElse (iValue5 < 0) Then
            SetXml_KeyValue("AccountGraphDateDbMax", 0, "")
        End If

        ' The checkbox takes the saved synchronisation setting but is then hidden, so it carries
        ' state without being shown.
        oF_AGM.GetGlobalCurveOnlyCheckBox().Checked = GetXml_KeyBoolean(XmlDocReference, "AccountGraphSynchronizeSubPlugin", "")
        oF_AGM.GetGlobalCurveOnlyCheckBox().Visible = False

        ' Handlers are wired first, then text is translated, then presentation is applied to the
        ' same form instance.
        oF_AGM.Handler_F_AGM()
        oF_AGM.Translate_F_AGM(oF_AGM)
        oF_AGM.Presentation_F_AGM(oF_AGM)

        ' Help points at the stored online help setting, with an empty string when the key is
        ' missing.
        oF_AGM.GetHelpProvider().HelpNamespace = GetXml_KeyString(XmlDocReference, "PluginHelpOnline", String.Empty)

        ' A non-top-level form still has to be shown explicitly for its contents to appear inside
        ' the parent.
        oF_AGM.Show()

        ' The plugin itself is a Form returned to the host. It is stripped of border, control box
        ' and taskbar entry and made a child form so the host can embed it.
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.ControlBox = False

        Me.ShowInTaskbar = False

        Me.TopLevel = False

        Me.Visible = True
    End Sub

    ''' <summary>
    ''' Lazily builds the plugin on the first call. Later calls return the same instance without
    ''' rebuilding or re-seeding settings.
    ''' </summary>
    Public Function ReturnPlugin() As Form Implements IPlugin.ReturnPlugin
        If oF_AGM Is Nothing Then CreatePlugin()
        Return Me
    End Function

    Public Sub LoadDataAll(ByVal oRefreshType As Integer) Implements IPlugin.LoadDataAll
        ' Invoke needs a created window handle, so calls that arrive before the form is shown, or
        ' after it is disposed, are dropped silently.
        If (oF_AGM Is Nothing) OrElse Not oF_AGM.IsHandleCreated OrElse oF_AGM.Disposing OrElse oF_AGM.IsDisposed Then Exit Sub

        ' Parameters are reloaded first, then the main load runs with the host's integer cast to
        ' RefreshType. Invoke blocks until each call finishes on the form's thread, so the two run
        ' in order.
        oF_AGM.Invoke(oF_AGM.LoadParameterDelegate)
        oF_AGM.Invoke(oF_AGM.LoadMainDelegate, CType(oRefreshType, RefreshType))
    End Sub

    Public Sub LoadData1(ByVal oRefreshType As Integer) Implements IPlugin.LoadData1
        If (oF_AGM Is Nothing) OrElse Not oF_AGM.IsHandleCreated OrElse oF_AGM.Disposing OrElse oF_AGM.IsDisposed Then Exit Sub

        ' Same as LoadDataAll but skips the parameter reload and only reruns the main load.
        oF_AGM.Invoke(oF_AGM.LoadMainDelegate, CType(oRefreshType, RefreshType))
    End Sub

    Public Sub LoadData2(ByVal oRefreshType As Integer) Implements IPlugin.LoadData2
        If (oF_AGM Is Nothing) OrElse Not oF_AGM.IsHandleCreated OrElse oF_AGM.Disposing OrElse oF_AGM.IsDisposed Then Exit Sub

        ' Performs the same two-step reload as LoadDataAll.
        oF_AGM.Invoke(oF_AGM.LoadParameterDelegate)
        oF_AGM.Invoke(oF_AGM.LoadMainDelegate, CType(oRefreshType, RefreshType))
    End Sub

    Public Sub LoadDataNo(ByVal oRefreshType As Integer) Implements IPlugin.LoadDataNo
        'Not used
    End Sub

    Public Sub ReloadUserInterface() Implements IPlugin.ReloadUserInterface
        If (oF_AGM Is Nothing) OrElse Not oF_AGM.IsHandleCreated OrElse oF_AGM.Disposing OrElse oF_AGM.IsDisposed Then Exit Sub

        ' Re-translates and re-presents the graph form, then does the same for the tool graph's
        ' inner form, so both follow a language or display change.
        oF_AGM.Invoke(oF_AGM.Translate_F_AGMDelegate, oF_AGM)
        oF_AGM.Invoke(oF_AGM.Presentation_F_AGMDelegate, oF_AGM)

        oF_AGM.Invoke(oF_AGM.oToolGraph.oF_ToolGraph.Translate_ToolGraphDelegate, oF_AGM.oToolGraph.oF_ToolGraph)
        oF_AGM.Invoke(oF_AGM.oToolGraph.oF_ToolGraph.Presentation_ToolGraphDelegate, oF_AGM.oToolGraph.oF_ToolGraph)
    End Sub

    Public Sub ReloadDateToday() Implements IPlugin.ReloadDateToday
        If (oF_AGM Is Nothing) OrElse Not oF_AGM.IsHandleCreated OrElse oF_AGM.Disposing OrElse oF_AGM.IsDisposed Then Exit Sub

        ' Nothing is recalculated when the maximum-date combo is on its first entry (index 0) or
        ' has no selection (-1).
        If oF_AGM.GetGraphDateMaxCombo().SelectedIndex <= 0 Then Exit Sub

        Dim iDateDbMax As Integer
        Dim iTypeOfDateToday As Integer = GetXml_KeyInteger(XmlDocReference, "AccountGraphTypeOfDateToday", "")
        iDateDbMax = GetXml_KeyInteger(XmlDocReference, "AccountGraphDateDbMax", "")

        ' Recomputes the maximum-date picker from the stored today type and date-bound setting,
        ' passing the current global-in-progress flag and False.
        Get_DateMaxDTP(oF_AGM.GetGraphDateMinPicker(), iTypeOfDateToday, oF_AGM.GetGraphDateMaxPicker(), iDateDbMax, AccountGraphVariable.bGlobalInProgress, False)
    End Sub

    Public Sub ResetData() Implements IPlugin.ResetData
        If (oF_AGM Is Nothing) OrElse Not oF_AGM.IsHandleCreated OrElse oF_AGM.Disposing OrElse oF_AGM.IsDisposed Then Exit Sub

        ' Triggers the erase button's click handler, with Nothing for both sender and event
        ' arguments, to clear the graph.
        oF_AGM.Invoke(oF_AGM.Btn_TC_Erase_ClickDelegate, Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The text holds entries separated by ";", each as name|mode/key=value,key=value. For example,
    ''' "AccountGraph|Multi" sets the account mode, and "/TypeOfDateDbMin=1,AxisModeJ=2" applies
    ''' settings to this plugin.
    ''' </summary>
    Public Sub ApplyParameters(ByVal stParameters As String) Implements IPlugin.ApplyParameters
        Try
            If (oF_AGM Is Nothing) OrElse Not oF_AGM.IsHandleCreated OrElse oF_AGM.Disposing OrElse oF_AGM.IsDisposed Then Exit Sub

            If (stParameters = Nothing) OrElse (stParameters = String.Empty) Then Return
            If stParameters = String.Empty Then Return

            Dim stArrayOfPluginsAndTheirParameters() As String = stParameters.Split(";")

            Dim stArrayOfPluginAndTheirParameters() As String

            Dim stArrayOfPluginNameAndTheirTypeOfMultiplicity() As String
            Dim stArrayOfPluginParameters() As String

            Dim stArrayOfParameterAndTheirParameterValue() As String

            For Each stPluginAndTheirParameters As String In stArrayOfPluginsAndTheirParameters
                stArrayOfPluginAndTheirParameters = stPluginAndTheirParameters.Split("/")

                ' The name part is trimmed and split on "|". The mode that follows is compared
                ' untrimmed, so only exactly "Multi" or "Single" has an effect.
                stArrayOfPluginNameAndTheirTypeOfMultiplicity = stArrayOfPluginAndTheirParameters(0).Trim.Split("|")

                ' The multi-account delegate is invoked only when the current setting differs from
                ' the requested mode. A bare "AccountGraph" with no mode part asks for
                ' multi-account.
                If stArrayOfPluginNameAndTheirTypeOfMultiplicity(0).Trim = "AccountGraph" Then
                    If stArrayOfPluginNameAndTheirTypeOfMultiplicity.Length > 1 Then
                        Select Case stArrayOfPluginNameAndTheirTypeOfMultiplicity(1)
                            Case "Multi"
                                If AccountGraphSetting.EnableMultiAccount = False Then
                                    oF_AGM.Invoke(oF_AGM.EnableMultiAccountDelegate)
                                End If
                            Case "Single"
                                If AccountGraphSetting.EnableMultiAccount = True Then
                                    oF_AGM.Invoke(oF_AGM.EnableMultiAccountDelegate)
                                End If
                        End Select
                    ElseIf AccountGraphSetting.EnableMultiAccount = False Then
                        oF_AGM.Invoke(oF_AGM.EnableMultiAccountDelegate)
                    End If
                End If

                ' Key=value pairs are applied only from entries whose name part is blank;
                ' parameters after a named entry are not read here.
                If stArrayOfPluginNameAndTheirTypeOfMultiplicity(0).Trim = "" Then
                    If stArrayOfPluginAndTheirParameters.Length > 1 Then
                        stArrayOfPluginParameters = stArrayOfPluginAndTheirParameters(1).Trim.Split(",")

                        For Each stParameter As String In stArrayOfPluginParameters
                            stArrayOfParameterAndTheirParameterValue = stParameter.Split("=")

                            ' Pairs without "=" are skipped, and keys not listed below are
                            ' ignored.
                            If stArrayOfParameterAndTheirParameterValue.Length > 1 Then
                                Select Case stArrayOfParameterAndTheirParameterValue(0).Trim
                                    Case "TypeOfDateDbMin"
                                        ' The global-in-progress flag is raised around each
                                        ' control change and lowered right after. The following
                                        ' Get_DateMinDTP call therefore receives False.
                                        AccountGraphVariable.bGlobalInProgress = True
                                        oF_AGM.GetGraphDateMinCombo().SelectedValue = CInt(stArrayOfParameterAndTheirParameterValue(1).Trim)
                                        AccountGraphVariable.bGlobalInProgress = False

                                        Get_DateMinDTP(oF_AGM.GetGraphDateMinPicker(), CInt(stArrayOfParameterAndTheirParameterValue(1).Trim), oF_AGM.GetGraphDateMaxPicker(), AccountGraphVariable.bGlobalInProgress, False)

                                    Case "DateDbMin"
                                        AccountGraphVariable.bGlobalInProgress = True
                                        ' Converts the stored date text with FormatDate_BddToDate,
                                        ' the counterpart of FormatDate_DateToBdd used when the
                                        ' parameters are written.
                                        CType(oF_AGM.GetGraphDateMinPicker(), DateTimePicker).Value = FormatDate_BddToDate(stArrayOfParameterAndTheirParameterValue(1).Trim)
                                        AccountGraphVariable.bGlobalInProgress = False

                                    Case "TypeOfDateDbMax"
                                        AccountGraphVariable.bGlobalInProgress = True
                                        oF_AGM.GetGraphDateMaxCombo().SelectedValue = CInt(stArrayOfParameterAndTheirParameterValue(1).Trim)
                                        AccountGraphVariable.bGlobalInProgress = False

                                        ' The maximum date is computed from the minimum combo's
                                        ' current value, so TypeOfDateDbMin must appear before
                                        ' TypeOfDateDbMax in the text. ReturnParametersSelected
                                        ' writes them in that order.
                                        Get_DateMaxDTP(oF_AGM.GetGraphDateMinPicker(), CInt(oF_AGM.GetGraphDateMinCombo().SelectedValue), oF_AGM.GetGraphDateMaxPicker(), CInt(stArrayOfParameterAndTheirParameterValue(1).Trim), AccountGraphVariable.bGlobalInProgress, False)

                                    Case "DateDbMax"
                                        AccountGraphVariable.bGlobalInProgress = True
                                        CType(oF_AGM.GetGraphDateMaxPicker(), DateTimePicker).Value = FormatDate_BddToDate(stArrayOfParameterAndTheirParameterValue(1).Trim)
                                        AccountGraphVariable.bGlobalInProgress = False

                                    Case "AxisModeJ"
                                        AccountGraphVariable.bGlobalInProgress = True
                                        ' CInt throws on non-numeric text, and setting
                                        ' SelectedIndex outside the item range throws; both land
                                        ' in the Catch below.
                                        oF_AGM.GetDataCombo().SelectedIndex = CInt(stArrayOfParameterAndTheirParameterValue(1).Trim)
                                        AccountGraphVariable.bGlobalInProgress = False

                                    Case "AxisModeC"
                                        AccountGraphVariable.bGlobalInProgress = True
                                        oF_AGM.GetGroupingCombo().SelectedIndex = CInt(stArrayOfParameterAndTheirParameterValue(1).Trim)
                                        AccountGraphVariable.bGlobalInProgress = False

                                    Case "AxisModeM"
                                        AccountGraphVariable.bGlobalInProgress = True
                                        oF_AGM.GetLiveCombo().SelectedIndex = CInt(stArrayOfParameterAndTheirParameterValue(1).Trim)
                                        AccountGraphVariable.bGlobalInProgress = False

                                    Case "ThirdParty"
                                        ' The third-party value is stored straight into the
                                        ' setting, with no control change and no flag.
                                        AccountGraphSetting.stThirdparty = stArrayOfParameterAndTheirParameterValue(1).Trim

                                    Case "SynchronizeCurves"
                                        AccountGraphVariable.bGlobalInProgress = True
                                        ' Get_SQLToBool reads the form that Get_BoolToSQL produces
                                        ' in ReturnParametersSelected.
                                        oF_AGM.GetGlobalCurveOnlyCheckBox().Checked = Get_SQLToBool(stArrayOfParameterAndTheirParameterValue(1).Trim)
                                        AccountGraphVariable.bGlobalInProgress = False
                                End Select
                            End If
                        Next
                    End If
                End If
            Next
        Catch ex As Exception
            ' The flag is lowered here so that a failure between raising and lowering it does not
            ' leave it set.
            AccountGraphVariable.bGlobalInProgress = False

            ' Shows the error message followed by its stack trace in the plugin's message dialog,
            ' then returns without rethrowing.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the text that ApplyParameters replays. Returns an empty string when the form is
    ''' unavailable.
    ''' </summary>
    Public Function ReturnParametersSelected() As String Implements IPlugin.ReturnParametersSelected
        If (oF_AGM Is Nothing) OrElse Not oF_AGM.IsHandleCreated OrElse oF_AGM.Disposing OrElse oF_AGM.IsDisposed Then Return String.Empty

        Dim stDateMaximumFrenchFormat, stDateMinimumFrenchFormat As String

        ' Type 0 is the only case that also records the picker's date. For example, type 0 gives
        ' "TypeOfDateDbMin=0,DateDbMin=<date>", while type 2 gives just "TypeOfDateDbMin=2".
        If CInt(oF_AGM.GetGraphDateMinCombo().SelectedValue) = 0 Then
            stDateMinimumFrenchFormat = "TypeOfDateDbMin=0,DateDbMin=" & FormatDate_DateToBdd(CType(oF_AGM.GetGraphDateMinPicker(), DateTimePicker).Value)
        Else
            stDateMinimumFrenchFormat = "TypeOfDateDbMin=" & CStr(CInt(oF_AGM.GetGraphDateMinCombo().SelectedValue))
        End If

        If CInt(oF_AGM.GetGraphDateMaxCombo().SelectedValue) = 0 Then
            stDateMaximumFrenchFormat = "TypeOfDateDbMax=0,DateDbMax=" & FormatDate_DateToBdd(CType(oF_AGM.GetGraphDateMaxPicker(), DateTimePicker).Value)
        Else
            stDateMaximumFrenchFormat = "TypeOfDateDbMax=" & CStr(CInt(oF_AGM.GetGraphDateMaxCombo().SelectedValue))
        End If

        ' Pairs are joined with "," after a "/" with a blank name part, as ApplyParameters reads them.
        Return "/" & stDateMinimumFrenchFormat & "," & stDateMaximumFrenchFormat & _
               ",AxisModeJ=" & CStr(oF_AGM.GetDataCombo().SelectedIndex) & _
               ",AxisModeC=" & CStr(oF_AGM.GetGroupingCombo().SelectedIndex) & _
               ",AxisModeM=" & CStr(oF_AGM.GetLiveCombo().SelectedIndex) & _
               ",ThirdParty=" & AccountGraphSetting.stThirdparty & _
               ",SynchronizeCurves=" & Get_BoolToSQL(oF_AGM.GetGlobalCurveOnlyCheckBox().Checked)

    End Function

    Public Function ReturnParametersSaved(ByVal iIndexOfSubPlugin As Integer) As String Implements IPlugin.ReturnParametersSaved
        'Not used without sub-plugin
        Return String.Empty
    End Function

    Public Sub DefineParametersSaved(ByVal iIndexOfSubPlugin As Integer, ByVal stParameters As String) Implements IPlugin.DefineParametersSaved
        'Not used
    End Sub

    Public Function ReturnSelectedItem() As Object Implements IPlugin.ReturnSelectedItem
        'Not used without sub-plugin
        Return Nothing
    End Function

    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements IPlugin.ReturnCheckedItem
        'Not used without sub-plugin
        Return Nothing
    End Function

    Public Function ReturnAllItems() As Object Implements IPlugin.ReturnAllItems
        'Not used without sub-plugin
        Return Nothing
    End Function

    Public Function ReturnControlOfItems() As Object Implements IPlugin.ReturnControlOfItems
        ' Hands out the graph control only while the form is live; otherwise returns Nothing.
        If (oF_AGM Is Nothing) OrElse Not oF_AGM.IsHandleCreated OrElse oF_AGM.Disposing OrElse oF_AGM.IsDisposed Then Return Nothing

        Return oF_AGM.GetGraphControl()
    End Function

    Public Function ReturnNamesOfFormsDependingHolder() As String Implements IPlugin.ReturnNamesOfFormsDependingHolder
        'Not used
        Return String.Empty
    End Function

    Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin
        'Not used without sub-plugin
        Return String.Empty
    End Function

    Public Sub SelectSubMainPlugin(ByVal iIndexOfSubPlugin As Integer) Implements IPlugin.SelectSubMainPlugin
        'Not used without sub-plugin
    End Sub

    ''' <summary>
    ''' Fixed ranking value reported to the host.
    ''' </summary>
    Public Function ReturnRanking() As String Implements IPlugin.ReturnRanking
        Return "30"
    End Function

    ''' <summary>
    ''' Yields "AccountGraph|Multi|AccountGraph" or "AccountGraph|Single|AccountGraph". The first
    ''' two fields match the name|mode part that ApplyParameters reads.
    ''' </summary>
    Public Function ReturnPluginSelectToShow() As String Implements IPlugin.ReturnPluginSelectToShow
        Dim stMainAccount As String

        If AccountGraphSetting.EnableMultiAccount Then
            stMainAccount = "Multi"
        Else
            stMainAccount = "Single"
        End If

        Return "AccountGraph|" & stMainAccount & "|AccountGraph"
    End Function

    Public Function ReturnMultiModeTicking() As Boolean Implements IPlugin.ReturnMultiModeTicking
        'Not used without sub-plugin
        Return False
    End Function

    Public Sub ApplyMultiModeTicking(ByVal oMultiOrSingleMode As Integer, ByVal oParameter As Object) Implements IPlugin.ApplyMultiModeTicking
        'Not used without sub-plugin
    End Sub

    ''' <summary>
    ''' Comma-separated list of the tables this plugin reports to the host.
    ''' </summary>
    Public Function ReturnTablesBddAssociated() As String Implements IPlugin.ReturnTablesBddAssociated
        Return "Categories,TreeOfCategories"
    End Function

    Public Function OpenForm1(ByVal oOpeningType As Object, ByVal oHandleParent As System.IntPtr, ByVal Arg() As Object) As Object Implements IPlugin.OpenForm1
        'No form to open
        Return Nothing
    End Function

    Public Function OpenForm2(ByVal oOpeningType As Object, ByVal oHandleParent As System.IntPtr, ByVal Arg() As Object) As Object Implements IPlugin.OpenForm2
        'No form to open
        Return Nothing
    End Function

    Public Function OpenForm3(ByVal oOpeningType As Object, ByVal oHandleParent As System.IntPtr, ByVal Arg() As Object) As Object Implements IPlugin.OpenForm3
        'No form to open
        Return Nothing
    End Function

    Public Sub ChangeCursor(ByVal bExistCursor As Boolean) Implements IPlugin.ChangeCursor
        'Not used
    End Sub

    Public Function ReturnValue(Optional ByVal iCase As Integer = 0, Optional ByVal Arg() As Object = Nothing) As Object Implements IPlugin.ReturnValue
        'Not used
        Return Nothing
    End Function

    Public Function ReturnControl(Optional ByVal iCase As Integer = 0) As Object Implements IPlugin.ReturnControl
        'Not used
        Return Nothing
    End Function

    Public Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements IPlugin.ReturnIndexOfColumnsCollectionToApply
        'Not used to display item
        Return Nothing
    End Function

End Class
