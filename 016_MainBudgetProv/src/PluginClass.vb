' Hosts a BudgetProvisionForm inside a form that acts as an IPlugin, so a container application
' can embed it, load data into it and pass parameters back and forth. ReturnPlugin builds
' everything on its first call through Initialize, which seeds and validates XML settings and then
' applies them to the embedded form. Until then fform is Nothing, and most host calls do nothing
' or return an empty value. Later calls first check that the embedded form has a live handle and
' is not being disposed. They then run its work through Invoke with delegates that the form
' exposes. State is shared through BPSetting (budget id, update flags, active sub plugin index,
' saved parameter strings), BRVariable.bGlobalInProgress and ColumnDefault.
Imports PluginUIInterface
Imports AdvancedDataGridView
Imports System.Windows.Forms
Imports GesFineBdd

''' <summary>
''' The plugin is itself a Form, so the host receives this object from ReturnPlugin and hosts it as
''' a borderless, non-top-level child that holds fform.
''' </summary>
Public Class PluginClass

#Region "Attributes"

    Inherits System.Windows.Forms.Form
    Implements IPlugin

    'attributes
    Private components As System.ComponentModel.Container = Nothing 'be need in dispose of plugin
    ''' <summary>
    ''' Stays Nothing until the first ReturnPlugin call runs Initialize, so a Nothing value here
    ''' means not initialized both for ReturnPlugin and for the guard at the top of every host call.
    ''' </summary>
    Private fform As BudgetProvisionForm

#End Region

#Region "Methods Internal"

    ''' <summary>
    ''' Disposes the designer container only when called from Dispose(True), then always lets the
    ''' base Form release its own resources.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        'custom to dispose objects
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Builds the embedded form in a fixed order: create missing XML keys, create and dock the
    ''' form, clamp or reset stored values, apply the column settings to the grid, and only then set
    ''' controls, translate and show. The grid column check expects as many entries as
    ''' ColumnDefault.BPGrid has '|'-separated parts, so a default of "a|b|c" requires three, and a
    ''' stored value that fails the check is replaced by the default.
    ''' </summary>
    Private Sub Initialize()
        'defines
        Dim iTypOfDisplay As Integer
        Dim iFirstTimeSubPlugin As Integer
        Dim stDisplayColumn As String
        Dim stDriver As String
        Dim stTempColDef As String
        Dim tabstDisplayColumn() As String

        'create parameters 'xml' of plugin
        stTempColDef = BddMod.Get_PathXmlSearch()
        ' Each of the seven blocks formats the XML search path with the same looked-up name and
        ' one key, and writes a default only when the node is absent, so values already saved by
        ' the user are kept; this one seeds the key later clamped to 0..1 with 0.
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stTempColDef, StringLookup.GetString(-1076515236), StringLookup.GetString(-1076515223))) Is Nothing Then 'init. 'xml'
            BddMod.SetXml_KeyValue(StringLookup.GetString(-1076515223), 0, StringLookup.GetString(-1076515236)) 'create display of columns
        Else
            'do nothing because init in value of type of display in form slot
        End If

        ' The grid and synthesis column keys start empty; the checks further down then see a value
        ' that does not match the column count and replace it with a real default.
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stTempColDef, StringLookup.GetString(-1076515236), StringLookup.GetString(-1076515211))) Is Nothing Then 'init. 'xml'
            BddMod.SetXml_KeyValue(StringLookup.GetString(-1076515211), String.Empty, StringLookup.GetString(-1076515236)) 'create display of columns
        Else
            'do nothing because init in value of grid of columns
        End If

        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stTempColDef, StringLookup.GetString(-1076515236), StringLookup.GetString(-1076515317))) Is Nothing Then 'init. 'xml'
            BddMod.SetXml_KeyValue(StringLookup.GetString(-1076515317), String.Empty, StringLookup.GetString(-1076515236)) 'create display of columns
        Else
            'do nothing because init in value of synthesis of columns
        End If

        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stTempColDef, StringLookup.GetString(-1076515236), StringLookup.GetString(-1076515310))) Is Nothing Then 'init. 'xml'
            BddMod.SetXml_KeyValue(StringLookup.GetString(-1076515310), 0, StringLookup.GetString(-1076515236)) 'create display of columns
        Else
            'do nothing because init in value of check radio of columns
        End If

        ' Two boolean keys are seeded with opposite defaults, True for this one and False for the
        ' next.
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stTempColDef, StringLookup.GetString(-1076515236), StringLookup.GetString(-1076515293))) Is Nothing Then 'init. 'xml'
            BddMod.SetXml_KeyValue(StringLookup.GetString(-1076515293), True, StringLookup.GetString(-1076515236)) 'create display of columns
        Else
            'do nothing because init in value of check combo of columns
        End If

        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stTempColDef, StringLookup.GetString(-1076515236), StringLookup.GetString(-1076515278))) Is Nothing Then 'init. 'xml'
            BddMod.SetXml_KeyValue(StringLookup.GetString(-1076515278), False, StringLookup.GetString(-1076515236)) 'create display of columns
        Else
            'do nothing because init in value of check synthesis of columns
        End If

        ' The default written here is the same looked-up string used at reset time below, so the
        ' stored value is expected to split into three ';' parts.
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stTempColDef, StringLookup.GetString(-1076515236), StringLookup.GetString(-1076514878))) Is Nothing Then 'init. 'xml'
            BddMod.SetXml_KeyValue(StringLookup.GetString(-1076514878), StringLookup.GetString(-1076514840), StringLookup.GetString(-1076515236)) 'create display of columns
        Else
            'do nothing because init in value by default
        End If

        'create form
        fform = New BudgetProvisionForm
        ' The fixed size only applies until docking; once Dock is Fill, the form takes the size of
        ' this plugin form.
        fform.Size = New Size(1600, 600)
        ' Layout is suspended while the child is configured and added, so the plugin does not lay
        ' out with a half-configured child.
        SuspendLayout()
        'prepare form for open in container
        fform.TopLevel = False
        ' TopLevel must already be False before Controls.Add, because Windows Forms refuses to add
        ' a top-level form as a child control; the border is removed so only the content shows
        ' inside the host.
        fform.FormBorderStyle = FormBorderStyle.None 'because plugin AMDI
        Me.Controls.Add(fform)
        fform.Dock = DockStyle.Fill
        ' Passing False resumes layout without forcing an immediate layout pass.
        ResumeLayout(False)

        'open displays
        iFirstTimeSubPlugin = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, StringLookup.GetString(-1076515223), StringLookup.GetString(-1076515236))
        ' Keeps the stored value in the range 0..1; a value of 5 or -2 is rewritten as 0, while 0
        ' and 1 are left alone.
        If (iFirstTimeSubPlugin > 1) Then 'check that, who takes its height and deduces
            BddMod.SetXml_KeyValue(StringLookup.GetString(-1076515223), 0, StringLookup.GetString(-1076515236)) 'init. 'xml'
        ElseIf (iFirstTimeSubPlugin < 0) Then 'check that, who takes its height and deduces
            BddMod.SetXml_KeyValue(StringLookup.GetString(-1076515223), 0, StringLookup.GetString(-1076515236)) 'init. 'xml'
        Else
            'do nothing because OK
        End If

        'check type 0=parent,1=sub
        iTypOfDisplay = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, StringLookup.GetString(-1076515310), StringLookup.GetString(-1076515236))
        ' The display type key is allowed 0..2, so for example 3 is reset to 0 and 2 is kept.
        If (iTypOfDisplay > 2) Then
            BddMod.SetXml_KeyValue(StringLookup.GetString(-1076515310), 0, StringLookup.GetString(-1076515236))
        ElseIf (iTypOfDisplay < 0) Then
            BddMod.SetXml_KeyValue(StringLookup.GetString(-1076515310), 0, StringLookup.GetString(-1076515236))
        Else
            'do nothing because OK
        End If

        'check select of columns of grid in 'xml'
        stDisplayColumn = BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringLookup.GetString(-1076515211), StringLookup.GetString(-1076515236))
        'check that number of columns the same
        If Not BddMod.DGV_Ctrl_DisplayColumn(ColumnDefault.BPGrid.Split(New Char() {"|"c}).Length, stDisplayColumn) Then
            'init. 'xml'
            BddMod.SetXml_KeyValue(StringLookup.GetString(-1076515211), ColumnDefault.BPGrid, StringLookup.GetString(-1076515236))
        End If
        'security auto: save of frozen columns
        ColumnDefault.BPSynthesis = BddMod.DGV_Reset_DisplayColumn(fform.DataGrid.Columns, -1)

        'check synthesis of columns
        If Not BddMod.DGV_Ctrl_DisplayColumn(fform.DataGrid.Columns.Count, BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringLookup.GetString(-1076515317), StringLookup.GetString(-1076515236))) Then 'test validity
            'init. 'xml'
            BddMod.SetXml_KeyValue(StringLookup.GetString(-1076515317), ColumnDefault.BPSynthesis, StringLookup.GetString(-1076515236))
        End If
        ' The synthesis string is read back after the validity check, so the grid always gets
        ' either the stored value that passed or ColumnDefault.BPSynthesis, which was computed
        ' from fform's own grid columns just before the check.
        stDriver = BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringLookup.GetString(-1076515317), StringLookup.GetString(-1076515236))
        BddMod.DGV_Apply_DisplayColumn(fform.DataGrid.Columns, stDriver, False)

        'sort columns of grid
        tabstDisplayColumn = BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringLookup.GetString(-1076514878), StringLookup.GetString(-1076515236)).Split(";"c)
        ' The stored setting must split on ';' into exactly three parts: the header type and two
        ' flags. With any other count, the key is rewritten to its default and a fallback array is
        ' used directly, without re-reading XML.
        If tabstDisplayColumn.Length <> 3 Then
            BddMod.SetXml_KeyValue(StringLookup.GetString(-1076514878), StringLookup.GetString(-1076514840), StringLookup.GetString(-1076515236)) 'init. 'xml'
            tabstDisplayColumn = New String() {StringLookup.GetString(-1076514820), StringLookup.GetString(-1076514820), StringLookup.GetString(-1076514828)}
        End If

        'check type of column trough ticking radio
        Select Case CInt(tabstDisplayColumn(0))
            ' Only 1 selects RB_BP_ByQuarter; 0 and every other number select RB_BP_ByMonth.
            Case 0 'category
                fform.RB_BP_ByMonth.Checked = True
            Case 1 'sub
                fform.RB_BP_ByQuarter.Checked = True
            Case Else 'category
                fform.RB_BP_ByMonth.Checked = True
        End Select

        'check
        If tabstDisplayColumn(1) = BddMod.Get_BoolToSQL(True) Then
            ' Both flags are compared with the SQL form of True from Get_BoolToSQL; the check
            ' boxes are only ever set to checked here and are not cleared.
            fform.CB_BP_DisplayDelta.Checked = True
        End If

        'check
        If tabstDisplayColumn(2) = BddMod.Get_BoolToSQL(True) Then
            fform.CB_BP_DisplayDeltaCumul.Checked = True
        End If

        'line type of display 'budget provisonnel' in grid
        BRVariable.bGlobalInProgress = True
        ' The flag is raised only around this programmatic change of the grid button and lowered
        ' right after it.
        fform.Btn_BP_Grid.CheckState = CheckState.Checked 'grid display
        BRVariable.bGlobalInProgress = False

        'update form first time
        fform.OptionsGroupBox.Visible = False 'hide this control in plugin

        ' Handlers, translation and presentation run once at creation; ReloadUserInterface repeats
        ' only translation and presentation through Invoke.
        fform.Handler_F_BP()
        fform.Translate_F_BP(fform)
        fform.Presentation_F_BP(fform)

        'help
        fform.HelpProviderComponent.HelpNamespace = BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringLookup.GetString(-1076514932), String.Empty)

        'display form
        fform.Show()

        'special properties in plugin
        FormBorderStyle = FormBorderStyle.None
        ' The plugin form itself gets the same embedding treatment as fform, with no control box,
        ' no taskbar entry and no top-level window, so the host can place it as a child.
        ControlBox = False
        ShowInTaskbar = False
        TopLevel = False

        'special visibility in plugin
        Visible = True
    End Sub
#End Region

#Region "Methods Event From Its Holder"
    ''' <summary>
    ''' Initialization is lazy and happens once: later calls find fform set and return the same
    ''' instance without rebuilding it.
    ''' </summary>
    Public Function ReturnPlugin() As System.Windows.Forms.Form Implements IPlugin.ReturnPlugin
        'call init. internal
        If fform Is Nothing Then
            Initialize()
        End If

        Return Me
    End Function

    ''' <summary>
    ''' Every load call begins with the same guard: nothing happens unless fform exists, has a
    ''' window handle and is neither disposing nor disposed, because Invoke needs a live handle.
    ''' </summary>
    Public Sub LoadDataAll(ByVal oRefreshType As Integer) Implements IPlugin.LoadDataAll
        If (fform Is Nothing OrElse Not fform.IsHandleCreated OrElse fform.Disposing OrElse fform.IsDisposed) Then
            'do nothing
        Else
            ' Both update flags are set before the Invoke calls, so the load that follows
            ' refreshes both the grid and the graph; the parameters are reloaded first, then the
            ' main load gets the host's integer cast to BddMod.RefreshType.
            BPSetting.bNeedUpdateModBPGrid = True
            BPSetting.bNeedUpdateModBPGraph = True
            'update parameters
            fform.Invoke(fform.LoadParameterDelegate)
            'call load data
            fform.Invoke(fform.LoadMainDelegate, CType(oRefreshType, BddMod.RefreshType))
        End If
    End Sub

    ''' <summary>
    ''' Same as LoadDataAll but without reloading parameters, so the settings already in fform are
    ''' reused.
    ''' </summary>
    Public Sub LoadData1(ByVal oRefreshType As Integer) Implements IPlugin.LoadData1
        If (fform Is Nothing OrElse Not fform.IsHandleCreated OrElse fform.Disposing OrElse fform.IsDisposed) Then
            'do nothing
        Else
            BPSetting.bNeedUpdateModBPGrid = True
            BPSetting.bNeedUpdateModBPGraph = True
            'call load data
            fform.Invoke(fform.LoadMainDelegate, CType(oRefreshType, BddMod.RefreshType))
        End If
    End Sub

    ''' <summary>
    ''' Follows exactly the same steps as LoadDataAll: flags, parameter reload, then the main load.
    ''' </summary>
    Public Sub LoadData2(ByVal oRefreshType As Integer) Implements IPlugin.LoadData2
        If (fform Is Nothing OrElse Not fform.IsHandleCreated OrElse fform.Disposing OrElse fform.IsDisposed) Then
            'do nothing
        Else
            BPSetting.bNeedUpdateModBPGrid = True
            BPSetting.bNeedUpdateModBPGraph = True
            'update parameters
            fform.Invoke(fform.LoadParameterDelegate)
            'call load data
            fform.Invoke(fform.LoadMainDelegate, CType(oRefreshType, BddMod.RefreshType))
        End If
    End Sub

    ''' <summary>
    ''' Runs the main load only; neither update flag is set and parameters are not reloaded.
    ''' </summary>
    Public Sub LoadDataNo(ByVal oRefreshType As Integer) Implements IPlugin.LoadDataNo
        If (fform Is Nothing OrElse Not fform.IsHandleCreated OrElse fform.Disposing OrElse fform.IsDisposed) Then
            'do nothing
        Else
            'call load data
            fform.Invoke(fform.LoadMainDelegate, CType(oRefreshType, BddMod.RefreshType))
        End If
    End Sub

    ''' <summary>
    ''' Reapplies translated texts and presentation on the form's thread, passing fform as the
    ''' argument each delegate expects.
    ''' </summary>
    Public Sub ReloadUserInterface() Implements IPlugin.ReloadUserInterface
        If (fform Is Nothing OrElse Not fform.IsHandleCreated OrElse fform.Disposing OrElse fform.IsDisposed) Then
            'do nothing
        Else
            'reload all text for change language
            fform.Invoke(fform.Translate_F_BPDelegate, fform)
            fform.Invoke(fform.Presentation_F_BPDelegate, fform)
        End If
    End Sub

    ''' <summary>
    ''' Required by IPlugin; the body is empty, so the call has no effect.
    ''' </summary>
    Public Sub ReloadDateToday() Implements IPlugin.ReloadDateToday
        'no use in this plugin
    End Sub

    ''' <summary>
    ''' Runs the form's erase button handler through Invoke, with Nothing as both sender and event
    ''' arguments.
    ''' </summary>
    Public Sub ResetData() Implements IPlugin.ResetData
        If (fform Is Nothing OrElse Not fform.IsHandleCreated OrElse fform.Disposing OrElse fform.IsDisposed) Then
            'do nothing
        Else
            'button 'refresh' clicked
            'empty params
            fform.Invoke(fform.Btn_BP_Erase_ClickDelegate, Nothing, Nothing) 'erase all 
        End If
    End Sub

    ''' <summary>
    ''' Expects entries separated by ';', each as "name|extra/key=value,key=value". Only entries
    ''' whose first '|' part equals the same looked-up name, and which contain a '/' part, are
    ''' applied. For example, "X|a/k1=2,k2=0;Y/k1=5" applies k1=2 and k2=0 from the first entry and
    ''' ignores the second.
    ''' </summary>
    Public Sub ApplyParameters(ByVal stParameters As String) Implements IPlugin.ApplyParameters
        'defines
        Dim lstPlaParamSubPlugin() As String
        Dim lstPlaParamSubPluginName() As String
        Dim tabstSubPluginName() As String
        Dim stConstPara As String
        Dim tabstColumnSelection() As String
        Dim stItem As String
        Dim stColumn() As String

        ' Any failure in parsing or assignment, such as CInt on a non-numeric value, jumps to the
        ' Catch; pairs applied before the failure stay applied.
        Try
            'check
            If (fform Is Nothing OrElse Not fform.IsHandleCreated OrElse fform.Disposing OrElse fform.IsDisposed) Then
                'do nothing
            ElseIf (stParameters = Nothing) Then
                'do nothing
            ElseIf (stParameters = String.Empty) Then
                'do nothing
            Else
                'get parameters row
                lstPlaParamSubPlugin = stParameters.Split(";"c)
                ' Entries are processed in order, so a key repeated in a later matching entry
                ' overwrites the earlier value.
                For Each stConstPara In lstPlaParamSubPlugin
                    'get parameters sub plugin name row
                    lstPlaParamSubPluginName = stConstPara.Split("/"c)
                    'get parameters sub plugin name item
                    tabstSubPluginName = lstPlaParamSubPluginName(0).Trim.Split("|"c)

                    'check parameters of current sub plugin
                    If tabstSubPluginName(0).Trim = StringLookup.GetString(-1076515236) AndAlso lstPlaParamSubPluginName.Length > 1 Then
                        'get parameters column selection
                        tabstColumnSelection = lstPlaParamSubPluginName(1).Trim.Split(","c)
                        ' Each comma-separated item is split on '='; surrounding spaces are
                        ' trimmed from both key and value before comparing and converting.
                        For Each stItem In tabstColumnSelection
                            'get parameters of string passed
                            stColumn = stItem.Split("="c)
                            ' Items without '=' are skipped; with more than one '=', only the
                            ' first two parts count, so "k=1=2" applies 1.
                            If stColumn.Length > 1 Then
                                ' The flag is raised around each single control change and lowered
                                ' after it.
                                BRVariable.bGlobalInProgress = True
                                'parameters sub plugin
                                Select Case stColumn(0).Trim

                                    ' The budget id is stored straight into BPSetting.iBP, not in
                                    ' a control.
                                    Case StringLookup.GetString(-1076514920)
                                        'budget selected
                                        BPSetting.iBP = CInt(stColumn(1).Trim)
                                    Case StringLookup.GetString(-1076514926)
                                        fform.CB_BP_GroupingBy.SelectedIndex = CInt(stColumn(1).Trim)
                                    Case StringLookup.GetString(-1076514884)
                                        fform.CB_BP_DateReference.SelectedIndex = CInt(stColumn(1).Trim)

                                    ' Only 0 and 1 change the radio buttons here; any other number
                                    ' leaves the current choice alone, unlike Initialize, which
                                    ' falls back to the month radio.
                                    Case StringLookup.GetString(-1076514999)
                                        'this for column header type
                                        Select Case CInt(stColumn(1).Trim)
                                            Case 0
                                                fform.RB_BP_ByMonth.Checked = True
                                            Case 1
                                                fform.RB_BP_ByQuarter.Checked = True
                                        End Select
                                    ' Any non-zero value checks the box, so 2 or -1 behave like 1.
                                    Case StringLookup.GetString(-1076514977)
                                        'this for sort type
                                        If CInt(stColumn(1).Trim) = 0 Then
                                            fform.CB_BP_DisplayDelta.Checked = False
                                        Else
                                            fform.CB_BP_DisplayDelta.Checked = True
                                        End If
                                    Case StringLookup.GetString(-1076514964)
                                        'this for max value selection
                                        If CInt(stColumn(1).Trim) = 0 Then
                                            fform.CB_BP_DisplayDeltaCumul.Checked = False
                                        Else
                                            fform.CB_BP_DisplayDeltaCumul.Checked = True
                                        End If

                                    Case Else
                                        'no use
                                End Select
                                BRVariable.bGlobalInProgress = False
                            Else
                            End If
                        Next
                    Else
                        'other sub plugin name
                    End If
                Next
            End If

        Catch ex As Exception
            ' The flag is lowered again so a failure in the middle of a pair does not leave it
            ' raised; then the message and stack trace are shown.
            BRVariable.bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.GetString(-1076515236), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a parameter string for the active sub plugin by joining looked-up labels with current
    ''' values; it returns an empty string when fform is not live or the index is neither 1 nor 2.
    ''' </summary>
    Public Function ReturnParametersSelected() As String Implements IPlugin.ReturnParametersSelected
        'defines
        Dim stGraphCriteria As String
        Dim tabstConstPara() As String

        If (fform Is Nothing OrElse Not fform.IsHandleCreated OrElse fform.Disposing OrElse fform.IsDisposed) Then
            Return String.Empty
        Else
            ' For the grid (1), with iBP 3, grouping index 1 and date index 0, the result is the
            ' three labels followed in turn by 3, 1 and 0.
            Select Case BPSetting.IndexOfSubPlugin
                Case 1 'sub plugin grid
                    'return the type of period available
                    'update parameters parameters
                    Return StringLookup.GetString(-1076514946) & BPSetting.iBP & StringLookup.GetString(-1076514959) & fform.CB_BP_GroupingBy.SelectedIndex & StringLookup.GetString(-1076515043) & fform.CB_BP_DateReference.SelectedIndex
                Case 2 'sub plugin graph
                    'update parameters
                    'get graph criteria
                    stGraphCriteria = fform.Get_GraphCriteria
                    ' Any graph criteria string that does not give exactly three parts, for
                    ' example one with only one '|', makes this method return an empty string.
                    tabstConstPara = stGraphCriteria.Split("|"c)
                    ' Get_GraphCriteria must split into exactly three '|' parts. "a|b|c" is
                    ' emitted field by field; any other count returns an empty string.
                    If tabstConstPara.Length = 3 Then
                        ' The graph string adds the three criteria parts after the budget id and
                        ' date reference, each after its own looked-up label.
                        Return StringLookup.GetString(-1076514946) & BPSetting.iBP & StringLookup.GetString(-1076515043) & fform.CB_BP_DateReference.SelectedIndex & StringLookup.GetString(-1076515036) & tabstConstPara(0) & StringLookup.GetString(-1076515020) & tabstConstPara(1) & StringLookup.GetString(-1076515637) & tabstConstPara(2)
                    Else
                        Return String.Empty
                    End If
                Case Else
                    Return String.Empty
            End Select
        End If
    End Function

    ''' <summary>
    ''' Returns the string stored for sub plugin 1 or 2 by DefineParametersSaved; any other index
    ''' gives an empty string.
    ''' </summary>
    Public Function ReturnParametersSaved(ByVal iIndexOfSubPlugin As Integer) As String Implements IPlugin.ReturnParametersSaved
        Select Case iIndexOfSubPlugin
            Case 1
                Return BPSetting.stParametersSaved1
            Case 2
                Return BPSetting.stParametersSaved2
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' In VB, a Nothing string compares equal to String.Empty, so passing Nothing also takes the
    ''' clearing branch.
    ''' </summary>
    Public Sub DefineParametersSaved(ByVal iIndexOfSubPlugin As Integer, ByVal stParameters As String) Implements IPlugin.DefineParametersSaved
        If (stParameters = String.Empty) Then
            'close mode
            Select Case iIndexOfSubPlugin
                Case 1
                    BPSetting.stParametersSaved1 = String.Empty
                Case 2
                    BPSetting.stParametersSaved2 = String.Empty
                ' An index other than 1 or 2 clears both stored strings.
                Case Else
                    BPSetting.stParametersSaved1 = String.Empty
                    BPSetting.stParametersSaved2 = String.Empty
            End Select
        Else
            'open mode
            Select Case iIndexOfSubPlugin
                ' When storing, indexes other than 1 and 2 are ignored and nothing is saved.
                Case 1
                    BPSetting.stParametersSaved1 = stParameters
                Case 2
                    BPSetting.stParametersSaved2 = stParameters
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Assumes the first control in MainPanel is a TreeGridView and returns the BudgetTag of its
    ''' first selected row. If no row is selected, or the control is of another type, the exception
    ''' is caught, shown, and Nothing is returned.
    ''' </summary>
    Public Function ReturnSelectedItem() As Object Implements IPlugin.ReturnSelectedItem
        Try
            If (fform Is Nothing OrElse Not fform.IsHandleCreated OrElse fform.Disposing OrElse fform.IsDisposed) Then
                Return Nothing
            ElseIf fform.MainPanel.Controls.Count > 0 Then
                'set row to check
                Return CType(CType(CType(fform.MainPanel.Controls(0), TreeGridView).SelectedRows(0), TreeGridNode).Tag, BddMod.BudgetTag)
            Else
                Return Nothing
            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.GetString(-1076515236), MessageBoxButtons.OK, MessageBoxIcon.None)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Always returns Nothing and leaves the ByRef argument unchanged.
    ''' </summary>
    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements IPlugin.ReturnCheckedItem
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the grid's Nodes collection, not a copy made here; the same cast to TreeGridView
    ''' applies as in ReturnSelectedItem.
    ''' </summary>
    Public Function ReturnAllItems() As Object Implements IPlugin.ReturnAllItems
        Try
            If (fform Is Nothing OrElse Not fform.IsHandleCreated OrElse fform.Disposing OrElse fform.IsDisposed) Then
                Return Nothing
            ElseIf fform.MainPanel.Controls.Count > 0 Then
                'get items of grid
                Return CType(fform.MainPanel.Controls(0), TreeGridView).Nodes
            Else
                Return Nothing
            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.GetString(-1076515236), MessageBoxButtons.OK, MessageBoxIcon.None)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the grid control itself under the same conditions as ReturnAllItems.
    ''' </summary>
    Public Function ReturnControlOfItems() As Object Implements IPlugin.ReturnControlOfItems
        Try
            If (fform Is Nothing OrElse Not fform.IsHandleCreated OrElse fform.Disposing OrElse fform.IsDisposed) Then
                Return Nothing
            ElseIf fform.MainPanel.Controls.Count > 0 Then
                'get control of grid
                Return CType(fform.MainPanel.Controls(0), TreeGridView)
            Else
                Return Nothing
            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.GetString(-1076515236), MessageBoxButtons.OK, MessageBoxIcon.None)
            Return Nothing
        End Try
    End Function

    Public Function ReturnNamesOfFormsDependingHolder() As String Implements IPlugin.ReturnNamesOfFormsDependingHolder
        'linked form instanced
        Return StringLookup.GetString(-1076515625)
    End Function

    Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin
        ' Joins the current sub plugin index in front of a fixed looked-up string.
        Return BPSetting.IndexOfSubPlugin & StringLookup.GetString(-1076515605)
    End Function

    ''' <summary>
    ''' Unlike the other host calls, this one has no fform guard; if it is called before
    ''' ReturnPlugin, the exception lands in the Catch and is shown.
    ''' </summary>
    Public Sub SelectSubMainPlugin(ByVal iIndexOfSubPlugin As Integer) Implements IPlugin.SelectSubMainPlugin
        Try
            Select Case iIndexOfSubPlugin
                Case 1
                    BRVariable.bGlobalInProgress = True
                    fform.Btn_BP_Grid.CheckState = CheckState.Checked
                    BRVariable.bGlobalInProgress = False
                    ' The button state is set while the flag is raised, then the check method is
                    ' called explicitly with False after the flag is lowered; the graph case
                    ' follows the same pattern.
                    fform.Btn_BP_Grid_Check(False)
                Case 2 'use by subPlugin
                    BRVariable.bGlobalInProgress = True
                    fform.Btn_BP_Graph.CheckState = CheckState.Checked
                    BRVariable.bGlobalInProgress = False
                    fform.Btn_BP_Graph_Check(False)
            End Select

        Catch ex As Exception
            BRVariable.bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.GetString(-1076515236), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Public Function ReturnRanking() As String Implements IPlugin.ReturnRanking
        Return StringLookup.GetString(-1076515709)
    End Function

    Public Function ReturnPluginSelectToShow() As String Implements IPlugin.ReturnPluginSelectToShow
        Return StringLookup.GetString(-1076515677)
    End Function

    ''' <summary>
    ''' Always False, and ApplyMultiModeTicking below has an empty body.
    ''' </summary>
    Public Function ReturnMultiModeTicking() As Boolean Implements IPlugin.ReturnMultiModeTicking
        Return False
    End Function

    Public Sub ApplyMultiModeTicking(ByVal oMultiOrSingleMode As Integer, ByVal oParameter As Object) Implements IPlugin.ApplyMultiModeTicking
    End Sub

#End Region

#Region "not need"
    ''' <summary>
    ''' Returns a fixed looked-up string.
    ''' </summary>
    Public Function ReturnTablesBddAssociated() As String Implements IPlugin.ReturnTablesBddAssociated
        Return StringLookup.GetString(-1076515747)
    End Function

    ''' <summary>
    ''' OpenForm1, OpenForm2 and OpenForm3 each return Nothing whatever arguments they get.
    ''' </summary>
    Public Function OpenForm1(ByVal oOpeningType As Object, ByVal oHandleParent As System.IntPtr, ByVal Arg() As Object) As Object Implements IPlugin.OpenForm1
        Return Nothing
    End Function
    Public Function OpenForm2(ByVal oOpeningType As Object, ByVal oHandleParent As System.IntPtr, ByVal Arg() As Object) As Object Implements IPlugin.OpenForm2
        Return Nothing
    End Function

    Public Function OpenForm3(ByVal oOpeningType As Object, ByVal oHandleParent As System.IntPtr, ByVal Arg() As Object) As Object Implements IPlugin.OpenForm3
        Return Nothing
    End Function

    Public Sub ChangeCursor(ByVal bExistCursor As Boolean) Implements IPlugin.ChangeCursor
    End Sub

    ''' <summary>
    ''' An Optional Integer default of Nothing is 0 in VB; the function returns Nothing for every
    ''' input.
    ''' </summary>
    Public Function ReturnValue(Optional ByVal iCase As Integer = Nothing, Optional ByVal Arg() As Object = Nothing) As Object Implements IPlugin.ReturnValue
        Return Nothing
    End Function
    Public Function ReturnControl(Optional ByVal iCase As Integer = Nothing) As Object Implements IPlugin.ReturnControl
        Return Nothing
    End Function

    Public Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements IPlugin.ReturnIndexOfColumnsCollectionToApply
        ' VB array bounds are upper indexes, so iIndex(1) has two elements, and both are set to 1.
        Dim iIndex(1) As Integer

        'column collecton to apply trough the plugin budget previsionnal
        iIndex(0) = 1
        iIndex(1) = 1

        Return iIndex
    End Function
#End Region

End Class
