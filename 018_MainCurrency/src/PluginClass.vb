' Embeds the currency main form F_CurM inside this plugin form and answers the host application's
' IPlugin calls. ReturnPlugin builds the embedded form on its first call: it fills in missing XML
' settings, restores the grid's column display, range values and board panel state, then wires
' handlers, translation and presentation. Later host calls act only while that form exists, has a
' handle and is not disposed, and they run its delegates on its UI thread through Invoke.
' ApplyParameters and ReturnParametersSelected read and write a delimited parameter string for the
' date range and the CurrencySetting values. OpenForm1 and OpenForm2 open the F_CurV and F_CurC
' forms.
Imports System.IO
Imports System.Reflection
Imports System.Drawing.Imaging
Imports PluginUIInterface
Imports GesFineBdd.BddMod
Imports ToolGraph

Public Class PluginClass : Implements IPlugin

    ''' <summary>
    ''' Stays Nothing until InitializePlugin runs, so ReturnPlugin uses it to build the form only
    ''' once and every other member checks it before touching the form.
    ''' </summary>
    Private oF_CurM As F_CurM

    ' PLUGINS NEED A DEFAULT CONSTRUCTOR
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Builds the embedded form. Settings are seeded first because the later steps read them back
    ''' from XmlDocReference.
    ''' </summary>
    Private Sub InitializePlugin()

        Dim oType As System.Type, oProperty As PropertyInfo
        Dim iValue As Integer
        ' A format string with two placeholders, filled with the section and the setting name.
        ' When SelectSingleNode returns Nothing, that setting is missing.
        Dim stPathXmlSearch As String = Get_PathXmlSearch()

        ' Each of the seven blocks writes its default only when the node is missing, so values the
        ' user already saved are kept. The defaults in order are an empty string, 180, 160, True,
        ' False, False and True, all in the same section.
        If XmlDocReference.SelectSingleNode(String.Format(stPathXmlSearch, ResourceLookup.ao(1507921008), ResourceLookup.ao(1507920995))) Is Nothing Then
            SetXml_KeyValue(ResourceLookup.ao(1507920995), String.Empty, ResourceLookup.ao(1507921008))
        End If

        If XmlDocReference.SelectSingleNode(String.Format(stPathXmlSearch, ResourceLookup.ao(1507921008), ResourceLookup.ao(1507920977))) Is Nothing Then
            SetXml_KeyValue(ResourceLookup.ao(1507920977), 180, ResourceLookup.ao(1507921008))
        End If

        If XmlDocReference.SelectSingleNode(String.Format(stPathXmlSearch, ResourceLookup.ao(1507921008), ResourceLookup.ao(1507920967))) Is Nothing Then
            SetXml_KeyValue(ResourceLookup.ao(1507920967), 160, ResourceLookup.ao(1507921008))
        End If

        If XmlDocReference.SelectSingleNode(String.Format(stPathXmlSearch, ResourceLookup.ao(1507921008), ResourceLookup.ao(1507920949))) Is Nothing Then
            SetXml_KeyValue(ResourceLookup.ao(1507920949), True, ResourceLookup.ao(1507921008))
        End If

        If XmlDocReference.SelectSingleNode(String.Format(stPathXmlSearch, ResourceLookup.ao(1507921008), ResourceLookup.ao(1507920928))) Is Nothing Then
            SetXml_KeyValue(ResourceLookup.ao(1507920928), False, ResourceLookup.ao(1507921008))
        End If

        If XmlDocReference.SelectSingleNode(String.Format(stPathXmlSearch, ResourceLookup.ao(1507921008), ResourceLookup.ao(1507920919))) Is Nothing Then
            SetXml_KeyValue(ResourceLookup.ao(1507920919), False, ResourceLookup.ao(1507921008))
        End If

        If XmlDocReference.SelectSingleNode(String.Format(stPathXmlSearch, ResourceLookup.ao(1507921008), ResourceLookup.ao(1507920902))) Is Nothing Then
            SetXml_KeyValue(ResourceLookup.ao(1507920902), True, ResourceLookup.ao(1507921008))
        End If

        ' Created after the defaults exist, because the display, range and board steps below read
        ' those settings.
        Me.oF_CurM = New F_CurM()

        Me.SuspendLayout()

        ' A Form must stop being top-level before it can go into another control's Controls
        ' collection; WinForms throws otherwise.
        Me.oF_CurM.TopLevel = False
        Me.oF_CurM.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Controls.Add(Me.oF_CurM)
        Me.oF_CurM.Dock = DockStyle.Fill

        Me.oF_CurM.oToolGraph = New ToolGraphEx()
        ' Scales the bar height from 25 pixels at a font height of 13. For example, a height of 16
        ' gives CInt(25 * 16 / 13) = CInt(30.77) = 31.
        Me.oF_CurM.oToolGraph.Height = CInt(25 * Me.oF_CurM.CurrentAutoScaleDimensions.Height / 13)
        Me.oF_CurM.GraphSplit.Panel1.Controls.Add(Me.oF_CurM.oToolGraph)
        Me.oF_CurM.oToolGraph.Dock = System.Windows.Forms.DockStyle.Bottom

        ' False resumes layout without forcing an immediate layout pass.
        Me.ResumeLayout(False)

        oType = Me.oF_CurM.CurrencyGrid.GetType()
        ' The name must match a non-public instance property on the grid's runtime type, or
        ' oProperty is Nothing and the next line cannot run.
        oProperty = oType.GetProperty(ResourceLookup.ao(1507921137), BindingFlags.Instance Or BindingFlags.NonPublic)
        oProperty.SetValue(Me.oF_CurM.CurrencyGrid, True, Nothing)

        ' Keeps the reset column layout as the default. If the stored layout fails the check
        ' against the current column count, the default overwrites it.
        ColumnDefault.Currency = DGV_Reset_DisplayColumn(Me.oF_CurM.CurrencyGrid.Columns, -1)
        If DGV_Ctrl_DisplayColumn(Me.oF_CurM.CurrencyGrid.Columns.Count, GetXml_KeyString(XmlDocReference, ResourceLookup.ao(1507920995), ResourceLookup.ao(1507921008))) = False Then SetXml_KeyValue(ResourceLookup.ao(1507920995), ColumnDefault.Currency, ResourceLookup.ao(1507921008))
        ' Reads the setting again after any overwrite, so the layout applied is the one that
        ' passed the check or the default.
        DGV_Apply_DisplayColumn(Me.oF_CurM.CurrencyGrid.Columns, GetXml_KeyString(XmlDocReference, ResourceLookup.ao(1507920995), ResourceLookup.ao(1507921008)), CurrencyVariable.bGlobalInProgress)

        ' Accepts values from 100 to 200 inclusive. For example, 250 or 50 is rewritten as 180,
        ' while 100 is kept. Only the stored setting changes; iValue is not used again.
        iValue = GetXml_KeyInteger(XmlDocReference, ResourceLookup.ao(1507920977), ResourceLookup.ao(1507921008))
        If iValue > 200 OrElse iValue < 100 Then SetXml_KeyValue(ResourceLookup.ao(1507920977), 180, ResourceLookup.ao(1507921008))
        iValue = GetXml_KeyInteger(XmlDocReference, ResourceLookup.ao(1507920967), ResourceLookup.ao(1507921008))
        If iValue > 200 OrElse iValue < 100 Then SetXml_KeyValue(ResourceLookup.ao(1507920967), 160, ResourceLookup.ao(1507921008))

        ' The stored flag decides whether the board panel shows, and the button's check state is
        ' set to match it.
        If GetXml_KeyBoolean(XmlDocReference, ResourceLookup.ao(1507920902), ResourceLookup.ao(1507921008)) Then
            Me.oF_CurM.DisplayBoardButton.CheckState = CheckState.Checked
            Me.oF_CurM.BoardSplit.Panel2Collapsed = False
            ' The label width follows whichever area is visible, less 5 pixels.
            Me.oF_CurM.CurrencyInfoLabel.Width = Me.oF_CurM.BoardSplit.SplitterDistance - 5
        Else
            Me.oF_CurM.DisplayBoardButton.CheckState = CheckState.Unchecked
            Me.oF_CurM.BoardSplit.Panel2Collapsed = True
            Me.oF_CurM.CurrencyInfoLabel.Width = Me.oF_CurM.BoardSplit.Panel1.Width - 5
        End If

        ' Handlers are wired before translation and presentation. ReloadUserInterface later runs
        ' the same Translate and Presentation pair again through delegates.
        Me.oF_CurM.Handler_F_CurM()
        Me.oF_CurM.Translate_F_CurM(Me.oF_CurM)
        Me.oF_CurM.Presentation_F_CurM(Me.oF_CurM)

        ' Unlike the other settings, this one is read with an empty section argument.
        Me.oF_CurM.HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, ResourceLookup.ao(1507921134), String.Empty)

        Me.oF_CurM.Show()

        ' The host form becomes a borderless, non-top-level window so the host application can
        ' place it inside its own layout.
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.TopLevel = False
        Me.Visible = True

    End Sub

    ' OPTIONAL: PLUGINS SHOULD RETURN AN INSTANCE OF A FORM
    ' THIS FORM WILL BE HANDLED BY THE APPLICATION & INCLUDED INTO THE APPLICATION'S FORM COLLECTION
    Public Function ReturnPlugin() As Windows.Forms.Form Implements PluginUIInterface.IPlugin.ReturnPlugin
        ' Builds the form only on the first call, so repeated calls return the same instance
        ' without rebuilding it.
        If Me.oF_CurM Is Nothing Then Me.InitializePlugin()
        Return Me
    End Function
    ''' <summary>
    ''' Both bodies are empty, so the language returns Nothing for any iCase.
    ''' </summary>
    Public Function ReturnControl(Optional ByVal iCase As Integer = 0) As Object Implements PluginUIInterface.IPlugin.ReturnControl : End Function
    Public Function ReturnValue(Optional ByVal iCase As Integer = 0, Optional ByVal Arg() As Object = Nothing) As Object Implements PluginUIInterface.IPlugin.ReturnValue : End Function

    Public Sub LoadDataAll(ByVal oRefreshType As Integer) Implements IPlugin.LoadDataAll
        ' Invoke needs a created handle and fails on a disposed form, hence the guard. Invoke runs
        ' each delegate synchronously on the UI thread, so parameters finish loading before the
        ' main load starts.
        If Me.oF_CurM IsNot Nothing AndAlso Me.oF_CurM.IsHandleCreated = True AndAlso Me.oF_CurM.Disposing = False AndAlso Me.oF_CurM.IsDisposed = False Then
            Me.oF_CurM.Invoke(Me.oF_CurM.LoadParameterDelegate)
            Me.oF_CurM.Invoke(Me.oF_CurM.LoadMainDelegate, CType(oRefreshType, RefreshType))
        End If
    End Sub

    ''' <summary>
    ''' Runs the main load only. LoadData2 does the same two steps as LoadDataAll.
    ''' </summary>
    Public Sub LoadData1(ByVal oRefreshType As Integer) Implements IPlugin.LoadData1
        If Me.oF_CurM IsNot Nothing AndAlso Me.oF_CurM.IsHandleCreated = True AndAlso Me.oF_CurM.Disposing = False AndAlso Me.oF_CurM.IsDisposed = False Then Me.oF_CurM.Invoke(Me.oF_CurM.LoadMainDelegate, CType(oRefreshType, RefreshType))
    End Sub

    Public Sub LoadData2(ByVal oRefreshType As Integer) Implements IPlugin.LoadData2
        If Me.oF_CurM IsNot Nothing AndAlso Me.oF_CurM.IsHandleCreated = True AndAlso Me.oF_CurM.Disposing = False AndAlso Me.oF_CurM.IsDisposed = False Then Me.oF_CurM.Invoke(Me.oF_CurM.LoadParameterDelegate) : Me.oF_CurM.Invoke(Me.oF_CurM.LoadMainDelegate, CType(oRefreshType, RefreshType))
    End Sub

    Public Sub LoadDataNo(ByVal oRefreshType As Integer) Implements IPlugin.LoadDataNo
    End Sub

    Public Sub ReloadUserInterface() Implements IPlugin.ReloadUserInterface
        ' Re-runs translation and presentation for both F_CurM and the tool graph's inner form.
        ' All four calls go through the main form's Invoke, so they run in this order on its UI
        ' thread.
        If Me.oF_CurM IsNot Nothing AndAlso Me.oF_CurM.IsHandleCreated = True AndAlso Me.oF_CurM.Disposing = False AndAlso Me.oF_CurM.IsDisposed = False Then Me.oF_CurM.Invoke(Me.oF_CurM.Translate_F_CurMDelegate, Me.oF_CurM) : Me.oF_CurM.Invoke(Me.oF_CurM.Presentation_F_CurMDelegate, Me.oF_CurM) : Me.oF_CurM.Invoke(Me.oF_CurM.oToolGraph.oF_ToolGraph.Translate_ToolGraphDelegate, Me.oF_CurM.oToolGraph.oF_ToolGraph) : Me.oF_CurM.Invoke(Me.oF_CurM.oToolGraph.oF_ToolGraph.Presentation_ToolGraphDelegate, Me.oF_CurM.oToolGraph.oF_ToolGraph)
    End Sub

    Public Sub ReloadDateToday() Implements IPlugin.ReloadDateToday
        ' Does nothing when DateMaxCombo has index 0 or no selection. Otherwise it reads the two
        ' range settings checked in InitializePlugin, casts them to the calendar enums and
        ' recomputes both pickers.
        If Me.oF_CurM IsNot Nothing AndAlso Me.oF_CurM.IsHandleCreated = True AndAlso Me.oF_CurM.Disposing = False AndAlso Me.oF_CurM.IsDisposed = False AndAlso Me.oF_CurM.DateMaxCombo.SelectedIndex > 0 Then
            Dim iValueDayMinimum As Integer, iValueDayMaxFromToday As Integer
            iValueDayMinimum = GetXml_KeyInteger(XmlDocReference, ResourceLookup.ao(1507920977), ResourceLookup.ao(1507921008))
            iValueDayMaxFromToday = GetXml_KeyInteger(XmlDocReference, ResourceLookup.ao(1507920967), ResourceLookup.ao(1507921008))
            Get_DateMaxDTP(Me.oF_CurM.FromPicker, CType(iValueDayMinimum, CalendarDateMinFromDateMax), Me.oF_CurM.ToPicker, CType(iValueDayMaxFromToday, CalendarDateMaxFromToday), CurrencyVariable.bGlobalInProgress, False)
        End If
    End Sub

    Public Sub ResetData() Implements IPlugin.ResetData
    End Sub

    Public Sub ApplyParameters(ByVal stParameters As String) Implements IPlugin.ApplyParameters

        ' Expected format: entries separated by ";", each written as "name/params", where the name
        ' may be followed by "|..." and only the part before the first "|" is compared. Params are
        ' a comma list of key=value pairs. For "A|x/k1=v1,k2=v2;B/k=v", only the entry whose name
        ' matches is applied.
        Try : If Me.oF_CurM IsNot Nothing AndAlso Me.oF_CurM.IsHandleCreated = True AndAlso stParameters <> Nothing AndAlso stParameters <> String.Empty AndAlso stParameters <> String.Empty Then
                Dim oArray As String(), oArrayParameters As String(), oArraySection As String(), stLine As String, oArraySection1 As String(), stElement As String, oArraySection2 As String()
                oArray = stParameters.Split(CChar(";"))
                For Each stLine In oArray
                    oArraySection = stLine.Split(CChar("/"))
                    oArraySection1 = oArraySection(0).Trim.Split(CChar("|"))
                    If oArraySection1(0).Trim = ResourceLookup.ao(1507921008) AndAlso oArraySection.Length > 1 Then
                        oArrayParameters = oArraySection(1).Trim.Split(CChar(","))
                        For Each stElement In oArrayParameters
                            oArraySection2 = stElement.Split(CChar("="))
                            ' Elements with no "=" are skipped. With more than one "=", only the
                            ' text between the first two is used, so "k=a=b" gives "a".
                            If oArraySection2.Length > 1 Then
                                Select Case oArraySection2(0).Trim
                                    Case ResourceLookup.ao(1507921114)
                                        CurrencySetting.Currency = oArraySection2(1).Trim
                                    Case ResourceLookup.ao(1507921102)
                                        CurrencySetting.CurrencyDefault = oArraySection2(1).Trim
                                    Case ResourceLookup.ao(1507921081)
                                        ' The flag is True only while the combo value is assigned,
                                        ' so the Get_DateMinDTP call receives False. A value that
                                        ' is not an integer throws and lands in the Catch below.
                                        CurrencyVariable.bGlobalInProgress = True : Me.oF_CurM.DateMinCombo.SelectedValue = CType(oArraySection2(1).Trim, Integer) : CurrencyVariable.bGlobalInProgress = False : Get_DateMinDTP(Me.oF_CurM.FromPicker, CType(oArraySection2(1).Trim, CalendarDateMinFromDateMax), Me.oF_CurM.ToPicker, CurrencyVariable.bGlobalInProgress, False)
                                    Case ResourceLookup.ao(1507921064)
                                        CurrencyVariable.bGlobalInProgress = True : Me.oF_CurM.FromPicker.Value = FormatDate_BddToDate(oArraySection2(1).Trim) : CurrencyVariable.bGlobalInProgress = False
                                    Case ResourceLookup.ao(1507921055)
                                        ' Uses the combo's current DateMinCombo value. If a
                                        ' minimum entry comes later in the same string, this
                                        ' maximum is computed from the earlier minimum.
                                        CurrencyVariable.bGlobalInProgress = True : Me.oF_CurM.DateMaxCombo.SelectedValue = CType(oArraySection2(1).Trim, Integer) : CurrencyVariable.bGlobalInProgress = False : Get_DateMaxDTP(Me.oF_CurM.FromPicker, CType(Me.oF_CurM.DateMinCombo.SelectedValue, CalendarDateMinFromDateMax), Me.oF_CurM.ToPicker, CType(oArraySection2(1).Trim, CalendarDateMaxFromToday), CurrencyVariable.bGlobalInProgress, False)
                                    Case ResourceLookup.ao(1507921038)
                                        CurrencyVariable.bGlobalInProgress = True : Me.oF_CurM.ToPicker.Value = FormatDate_BddToDate(oArraySection2(1).Trim) : CurrencyVariable.bGlobalInProgress = False
                                End Select
                            End If
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            ' Clears the flag so an exception thrown mid-assignment cannot leave it True. Entries
            ' applied before the failure stay applied.
            CurrencyVariable.bGlobalInProgress = False : oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, ResourceLookup.ao(1507921008), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
        End Try

    End Sub

    Public Function ReturnParametersSelected() As String Implements IPlugin.ReturnParametersSelected

        If Me.oF_CurM IsNot Nothing AndAlso Me.oF_CurM.IsHandleCreated = True AndAlso Me.oF_CurM.Disposing = False AndAlso Me.oF_CurM.IsDisposed = False Then
            Dim stCombo1 As String, stCombo2 As String
            ' A combo value of 0 writes the picker date in database format. Any other value writes
            ' the combo integer instead. Each case uses its own prefix.
            If CType(Me.oF_CurM.DateMinCombo.SelectedValue, Integer) = 0 Then stCombo1 = ResourceLookup.ao(1507921277) + FormatDate_DateToBdd(Me.oF_CurM.FromPicker.Value) Else stCombo1 = ResourceLookup.ao(1507921232) + CStr(CType(Me.oF_CurM.DateMinCombo.SelectedValue, Integer))
            If CType(Me.oF_CurM.DateMaxCombo.SelectedValue, Integer) = 0 Then stCombo2 = ResourceLookup.ao(1507921216) + FormatDate_DateToBdd(Me.oF_CurM.ToPicker.Value) Else stCombo2 = ResourceLookup.ao(1507921211) + CStr(CType(Me.oF_CurM.DateMaxCombo.SelectedValue, Integer))
            ' The parts are joined in this order: minimum part, maximum part, CurrencyDefault,
            ' then Currency, with a fixed separator before each part after the first.
            ' ApplyParameters reads CurrencySetting values in the same key=value form.
            Return stCombo1 + ResourceLookup.ao(1507921195) + stCombo2 + ResourceLookup.ao(1507921171) + CurrencySetting.CurrencyDefault + ResourceLookup.ao(1507921160) + CurrencySetting.Currency
        Else : Return String.Empty
        End If

    End Function

    Public Function ReturnParametersSaved(ByVal iIndexOfSubPlugin As Integer) As String Implements IPlugin.ReturnParametersSaved
        Return String.Empty
    End Function

    Public Sub DefineParametersSaved(ByVal iIndexOfSubPlugin As Integer, ByVal stParameters As String) Implements IPlugin.DefineParametersSaved
    End Sub

    Public Function ReturnSelectedItem() As Object Implements IPlugin.ReturnSelectedItem
        ' Returns the grid's selected data row, looked up by table name with 0 as the third
        ' argument, or Nothing when the form is not usable.
        If Me.oF_CurM IsNot Nothing AndAlso Me.oF_CurM.IsHandleCreated = True AndAlso Me.oF_CurM.Disposing = False AndAlso Me.oF_CurM.IsDisposed = False Then Return DGV_Get_DataRowSelected(Me.oF_CurM.CurrencyGrid, ResourceLookup.ao(1507921406), 0) Else Return Nothing
    End Function

    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements IPlugin.ReturnCheckedItem
        Return Nothing
    End Function

    Public Function ReturnAllItems() As Object Implements IPlugin.ReturnAllItems
        ' Returns the Rows collection of the named table in oDataSetMain, the same table name used
        ' by ReturnSelectedItem.
        If Me.oF_CurM IsNot Nothing AndAlso Me.oF_CurM.IsHandleCreated = True AndAlso Me.oF_CurM.Disposing = False AndAlso Me.oF_CurM.IsDisposed = False Then Return oDataSetMain.Tables(ResourceLookup.ao(1507921406)).Rows Else Return Nothing
    End Function

    Public Function ReturnControlOfItems() As Object Implements IPlugin.ReturnControlOfItems
        If Me.oF_CurM IsNot Nothing AndAlso Me.oF_CurM.IsHandleCreated = True AndAlso Me.oF_CurM.Disposing = False AndAlso Me.oF_CurM.IsDisposed = False Then Return Me.oF_CurM.CurrencyGrid Else Return Nothing
    End Function

    Public Function ReturnNamesOfFormsDependingHolder() As String Implements IPlugin.ReturnNamesOfFormsDependingHolder
        Return String.Empty
    End Function

    Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin
        Return String.Empty
    End Function

    Public Sub SelectSubMainPlugin(ByVal iIndexOfSubPlugin As Integer) Implements IPlugin.SelectSubMainPlugin
    End Sub

    Public Function ReturnRanking() As String Implements PluginUIInterface.IPlugin.ReturnRanking
        Return ResourceLookup.ao(1507921384)
    End Function

    Public Function ReturnPluginSelectToShow() As String Implements PluginUIInterface.IPlugin.ReturnPluginSelectToShow
        Return ResourceLookup.ao(1507921343)
    End Function

    ''' <summary>
    ''' Always False, which fits the empty ApplyMultiModeTicking body.
    ''' </summary>
    Public Function ReturnMultiModeTicking() As Boolean Implements PluginUIInterface.IPlugin.ReturnMultiModeTicking
        Return False
    End Function

    Public Sub ApplyMultiModeTicking(ByVal oMultiOrSingleMode As Integer, ByVal oParameter As Object) Implements PluginUIInterface.IPlugin.ApplyMultiModeTicking

    End Sub

    Public Function ReturnTablesBddAssociated() As String Implements PluginUIInterface.IPlugin.ReturnTablesBddAssociated
        Return ResourceLookup.ao(1507921322)
    End Function
    Public Function OpenForm1(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm1
        Dim oF_CurV As F_CurV, oValue As CurrencyValue
        ' Needs exactly one argument, a CurrencyValue. Opening types other than add or modify open
        ' no dialog but still return that same instance. Any other argument count returns Nothing.
        Try : If Arg.Length = 1 Then
                oF_CurV = New F_CurV()
                oF_CurV.eFormType = CType(oOpeningType, FormType)
                oF_CurV.oHandleParent = oHandleParent
                oValue = CType(Arg(0), CurrencyValue)

                Select Case oF_CurV.eFormType
                    Case FormType.add : oF_CurV.Add(oValue)
                    Case FormType.modify : oF_CurV.Modify(oValue)
                End Select

                Return oValue
            Else : Return Nothing

            End If
        Catch ex As Exception : oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, ResourceLookup.ao(1507921008), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None) : Return Nothing
        End Try
    End Function

    Public Function OpenForm2(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm2
        Dim oHandle As Object, oFcc As F_CurC, oFComputed As Object
        ' Calls a static function in an assembly under the application directory, passing one
        ' string. An IntPtr.Zero result opens a new F_CurC. Any other handle is passed to a second
        ' function, and the object it returns is selected as a Form. Both paths return Nothing.
        Try : oHandle = Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, ResourceLookup.ao(1507921525)), ResourceLookup.ao(1507921511), ResourceLookup.ao(1507921495), New Object() {ResourceLookup.ao(1507921460)})
            If CType(oHandle, IntPtr) = IntPtr.Zero Then
                oFcc = New F_CurC()
                oFcc.oHandleParent = oHandleParent
                oFcc.Open()
            Else : oFComputed = Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, ResourceLookup.ao(1507921525)), ResourceLookup.ao(1507921511), ResourceLookup.ao(1507921465), New Object() {CType(oHandle, IntPtr)})
                If oFComputed IsNot Nothing Then CType(oFComputed, Form).Select()
            End If
            Return Nothing
        Catch ex As Exception : oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, ResourceLookup.ao(1507921008), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None) : Return Nothing
        End Try
    End Function

    Public Function OpenForm3(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm3
        Return Nothing
    End Function
    Public Sub ChangeCursor(ByVal bExistCursor As Boolean) Implements PluginUIInterface.IPlugin.ChangeCursor

    End Sub
    Public Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements PluginUIInterface.IPlugin.ReturnIndexOfColumnsCollectionToApply
        Dim oTableIndex As Integer()
        ' Returns a one-element array holding 1.
        ReDim oTableIndex(0) : oTableIndex(0) = 1
        Return oTableIndex
    End Function

End Class
