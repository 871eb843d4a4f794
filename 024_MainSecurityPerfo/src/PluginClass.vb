' Makes the plugin object itself a borderless Form that hosts the performance form F_SPerfo as a
' child filling it, exposed to the host through IPlugin. ReturnPlugin builds everything lazily
' through Startup, which first creates or resets the three stored settings under ConstStockPerfo
' and only then wires, translates, lays out and shows the child form. Nearly every other member
' acts only when that child form exists with a live handle, and marshals its work onto the form's
' UI thread with Invoke. Parameters travel as text that ReturnParametersSelected writes and
' ApplyParameters reads back, while the saved copy sits in the shared SecurityPerfoSetting field.
' Many interface members are empty or return Nothing or an empty string.
Imports System.ComponentModel
Imports AdvancedDataGridView

Imports GesFineBdd
Imports GesFineIcon
Imports GesFineMsg
Imports PluginUIInterface

Public Class PluginClass
    Implements IPlugin

    ''' <summary>
    ''' Hosted child form; it stays Nothing until Startup runs, which is how ReturnPlugin knows to
    ''' build it only once and how the other members know there is nothing to act on yet.
    ''' </summary>
    Private oF_SPerfo As F_SPerfo

    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Repairs the stored settings before any form method runs, so by the time Handler, Translate
    ''' and Presentation are called the three keys exist and hold values in their accepted ranges.
    ''' </summary>
    Private Sub Startup()
        Dim stPATH_XML_SEARCH As String
        Dim iMaxScreenColumns As Integer
        Dim iTypeOfDateSelected As Integer
        Dim stColumnStructure As String

        ' Format string with two placeholders, filled below with the section and the key, used to
        ' test whether a setting node is present in the XML document.
        stPATH_XML_SEARCH = BddMod.Get_PathXmlSearch()

        'Correct File Tag : Fill ColumnStructure empty
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stPATH_XML_SEARCH, ConstStockPerfo, ConstSetting_SPerfoTGVTSColumn)) Is Nothing Then
            ' The key is created with an empty value; the empty structure is then checked further
            ' down against the default column count and may be replaced by the default.
            BddMod.SetXml_KeyValue(ConstSetting_SPerfoTGVTSColumn, String.Empty, ConstStockPerfo)
        End If

        'Correct File Tag : Fill Grouping
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stPATH_XML_SEARCH, ConstStockPerfo, ConstSetting_SPerfoGroupingBy)) Is Nothing Then
            BddMod.SetXml_KeyValue(ConstSetting_SPerfoGroupingBy, 0, ConstStockPerfo)
        End If

        'Correct File Tag : Fill Price mode
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stPATH_XML_SEARCH, ConstStockPerfo, ConstSetting_SPerfoPriceOnline)) Is Nothing Then
            BddMod.SetXml_KeyValue(ConstSetting_SPerfoPriceOnline, 0, ConstStockPerfo)
        End If

        ' A Form must have TopLevel set to False before it can be added to another control's
        ' Controls collection, otherwise Windows Forms refuses to add it; SuspendLayout and
        ' ResumeLayout batch the docking changes.
        oF_SPerfo = New F_SPerfo
        Me.SuspendLayout()
        oF_SPerfo.TopLevel = False
        oF_SPerfo.FormBorderStyle = FormBorderStyle.None
        Me.Controls.Add(oF_SPerfo)
        oF_SPerfo.Dock = DockStyle.Fill
        Me.ResumeLayout(False)

        ' Read after the missing-key repair above, so the node always exists at this point.
        stColumnStructure = BddMod.GetXml_KeyString(BddMod.XmlDocReference, ConstSetting_SPerfoTGVTSColumn, ConstStockPerfo)

        ' The default PerfoTS is a pipe-separated column list, and its entry count is passed along
        ' with the stored structure; for a default such as "A|B|C" the count is 3, and whenever
        ' the check returns False the stored structure is overwritten with the full default.
        If (BddMod.DGV_Ctrl_DisplayColumn(ColumnDefault.PerfoTS.Split("|").Length, stColumnStructure) = False) Then
            BddMod.SetXml_KeyValue(ConstSetting_SPerfoTGVTSColumn, ColumnDefault.PerfoTS, ConstStockPerfo)
        End If

        'Grouping
        iTypeOfDateSelected = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, ConstSetting_SPerfoGroupingBy, ConstStockPerfo)
        ' Valid groupings are 0 to 4 (PerfoTSGroupingBy); anything else is reset to 0.
        If iTypeOfDateSelected > 4 OrElse iTypeOfDateSelected < 0 Then
            BddMod.SetXml_KeyValue(ConstSetting_SPerfoGroupingBy, 0, ConstStockPerfo)
        End If

        ' Despite its name this variable holds the stored price-online mode, not a column count.
        iMaxScreenColumns = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, ConstSetting_SPerfoPriceOnline, ConstStockPerfo)
        ' The price mode only accepts 0 (stored) or 1 (live); other values are reset to 0.
        If iMaxScreenColumns > 1 OrElse iMaxScreenColumns < 0 Then
            BddMod.SetXml_KeyValue(ConstSetting_SPerfoPriceOnline, 0, ConstStockPerfo)
        End If
        ' Event handlers are wired first, then texts translated, then presentation applied; the
        ' help file comes from the Description key, and Show is needed because a non-top-level
        ' form is not visible inside its host until shown.
        oF_SPerfo.Handler_F_SPerfo()
        oF_SPerfo.Translate_F_SPerfo(oF_SPerfo)
        oF_SPerfo.Presentation_F_SPerfo(oF_SPerfo)
        oF_SPerfo.HelpProvider.HelpNamespace = BddMod.GetXml_KeyString(BddMod.XmlDocReference, XMLKey.Description, String.Empty)
        oF_SPerfo.Show()

        ' The plugin form itself is also made borderless and non-top-level so the host can place
        ' it inside one of its own containers.
        Me.FormBorderStyle = FormBorderStyle.None
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.TopLevel = False
        Me.Visible = True

    End Sub

    'Function ReturnPlugin
    'Description    : Return Plugin
    '---------------------------------------------------------------------------------------------------------------------'
    Function ReturnPlugin() As Form Implements IPlugin.ReturnPlugin
        ' Lazy construction: only the first call runs Startup, and later calls hand back the same
        ' already-built form.
        If (oF_SPerfo Is Nothing) Then
            Startup()
        End If
        Return Me
    End Function

    'Subroutine LoadDataAll
    'Description    : Load Data
    'Parameters     : oRefreshType 
    '---------------------------------------------------------------------------------------------------------------------'
    Public Sub LoadDataAll(ByVal oRefreshType As Integer) Implements IPlugin.LoadDataAll
        ' Calls may come from outside the UI thread, so the load routine is run synchronously on
        ' the child form's thread with Invoke; the guard skips the call when the handle is not
        ' created yet or the form is being disposed, cases where Invoke cannot be used. The
        ' integer is converted to the RefreshType enumeration before being passed.
        If (Not oF_SPerfo Is Nothing AndAlso oF_SPerfo.IsHandleCreated AndAlso Not oF_SPerfo.Disposing AndAlso Not oF_SPerfo.IsDisposed) Then
            oF_SPerfo.Invoke(oF_SPerfo.LoadMainDelegate, CType(oRefreshType, BddMod.RefreshType))
        End If
    End Sub

    ''' <summary>
    ''' Behaves exactly like LoadDataAll, sending the refresh type to the same load delegate.
    ''' </summary>
    Public Sub LoadData1(ByVal oRefreshType As Integer) Implements IPlugin.LoadData1
        If (Not oF_SPerfo Is Nothing AndAlso oF_SPerfo.IsHandleCreated AndAlso Not oF_SPerfo.Disposing AndAlso Not oF_SPerfo.IsDisposed) Then
            oF_SPerfo.Invoke(oF_SPerfo.LoadMainDelegate, CType(oRefreshType, BddMod.RefreshType))
        End If
    End Sub

    ''' <summary>
    ''' Same behaviour as LoadDataAll and LoadData1.
    ''' </summary>
    Public Sub LoadData2(ByVal oRefreshType As Integer) Implements IPlugin.LoadData2
        If (Not oF_SPerfo Is Nothing AndAlso oF_SPerfo.IsHandleCreated AndAlso Not oF_SPerfo.Disposing AndAlso Not oF_SPerfo.IsDisposed) Then
            oF_SPerfo.Invoke(oF_SPerfo.LoadMainDelegate, CType(oRefreshType, BddMod.RefreshType))
        End If
    End Sub

    ''' <summary>
    ''' Ignores this refresh request entirely.
    ''' </summary>
    Public Sub LoadDataNo(ByVal oRefreshType As Integer) Implements IPlugin.LoadDataNo
    End Sub

    'Subroutine ReloadUserInterface
    'Description    : Reload User interface regarding language using BDD The namespace GesFineLang is not used here 
    'on that mod
    '---------------------------------------------------------------------------------------------------------------------'
    Public Sub ReloadUserInterface() Implements IPlugin.ReloadUserInterface
        ' Both calls are synchronous, so translation always finishes before presentation is
        ' reapplied.
        If (Not oF_SPerfo Is Nothing AndAlso oF_SPerfo.IsHandleCreated AndAlso Not oF_SPerfo.Disposing AndAlso Not oF_SPerfo.IsDisposed) Then
            oF_SPerfo.Invoke(oF_SPerfo.Translate_F_SPerfoDelegate, oF_SPerfo)
            oF_SPerfo.Invoke(oF_SPerfo.Presentation_F_SPerfoDelegate, oF_SPerfo)
        End If
    End Sub

    'Subroutine ReloadDateToday
    'Description    : Reload the today day button if the interface is open 
    '---------------------------------------------------------------------------------------------------------------------'
    Public Sub ReloadDateToday() Implements IPlugin.ReloadDateToday
        If (Not oF_SPerfo Is Nothing AndAlso oF_SPerfo.IsHandleCreated AndAlso Not oF_SPerfo.Disposing AndAlso Not oF_SPerfo.IsDisposed) Then
            ' Sets the reference date picker to today's date when the form is alive; nothing
            ' happens otherwise.
            oF_SPerfo.oDTP_DateReference.Value = Date.Today
        End If
    End Sub

    Public Sub ResetData() Implements IPlugin.ResetData
        If (Not oF_SPerfo Is Nothing AndAlso oF_SPerfo.IsHandleCreated AndAlso Not oF_SPerfo.Disposing AndAlso Not oF_SPerfo.IsDisposed) Then
            ' Runs the erase button's click handler on the UI thread with Nothing as sender and
            ' event arguments, matching what the erase button does when clicked.
            oF_SPerfo.Invoke(oF_SPerfo.Btn_S_Perfo_Erase_ClickDelegate, Nothing, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Reads entries separated by ";", each shaped "node|.../key=value,key=value"; only entries
    ''' whose first "|" piece before the "/" equals XMLNode.Setting and that have text after the "/"
    ''' are used. For example
    ''' "{Setting}/{PerfoIndexTypeTS}=1,{PerfoTypeDateSelected}=2,{PerfoDateReference}=" selects
    ''' group index 1, live index 2 and today's date. Pairs without "=" are skipped and unknown keys
    ''' change nothing.
    ''' </summary>
    Public Sub ApplyParameters(ByVal stParameters As String) Implements IPlugin.ApplyParameters
        Dim oQuery As String()
        Dim oSubTabQuery As String()
        Dim oSubSubTabQuery As String()
        Dim stQuery As String
        Dim oSubQuery As String()
        Dim stSubQuery As String
        Dim oSubSubQuery As String()

        Try
            If (Not oF_SPerfo Is Nothing AndAlso oF_SPerfo.IsHandleCreated AndAlso Not oF_SPerfo.Disposing AndAlso Not oF_SPerfo.IsDisposed) Then
                ' Comparing a string with Nothing in Visual Basic treats Nothing as an empty
                ' string, so this test lets only non-empty input through; empty input leaves the
                ' form untouched.
                If (stParameters <> Nothing AndAlso stParameters <> String.Empty AndAlso stParameters <> String.Empty) Then

                    oQuery = stParameters.Split(";")

                    For Each stQuery In oQuery
                        ' Text before the first "/" names the node, text after it holds the
                        ' key=value list; anything after a second "/" is ignored.
                        oSubTabQuery = (stQuery).Split("/")
                        oSubQuery = oSubTabQuery(0).Trim().Split("|")

                        If (oSubQuery(0).Trim() = XMLNode.Setting AndAlso oSubTabQuery.Length > 1) Then
                            oSubSubTabQuery = oSubTabQuery(1).Trim().Split(",")

                            For Each stSubQuery In oSubSubTabQuery
                                oSubSubQuery = stSubQuery.Split("=")

                                If (oSubSubQuery.Length > 1) Then
                                    ' The shared flag is true while each control value is assigned
                                    ' and while any change events that assignment fires
                                    ' synchronously are running, then cleared before the next
                                    ' pair.
                                    SecurityPerfoVariable.bGlobalInProgress = True

                                    Select Case (oSubSubQuery(0).Trim())
                                        Case XMLKey.PerfoIndexTypeTS
                                            ' A value that is not a number makes CInt throw, and
                                            ' an index outside the combo's items makes
                                            ' SelectedIndex throw; both end in the Catch block
                                            ' below.
                                            oF_SPerfo.TSCB_S_PerfoGroup.SelectedIndex = CInt(oSubSubQuery(1).Trim())
                                        Case XMLKey.PerfoTypeDateSelected
                                            oF_SPerfo.TSCB_S_PerfoLive.SelectedIndex = CInt(oSubSubQuery(1).Trim())
                                        Case XMLKey.PerfoDateReference
                                            ' An empty date value means today, which mirrors how
                                            ' ReturnParametersSelected writes the date.
                                            If (oSubSubQuery(1).Trim() <> String.Empty) Then
                                                oF_SPerfo.oDTP_DateReference.Value = BddMod.FormatDate_BddToDate(oSubSubQuery(1).Trim())
                                            Else
                                                oF_SPerfo.oDTP_DateReference.Value = Date.Today
                                            End If
                                    End Select

                                    SecurityPerfoVariable.bGlobalInProgress = False
                                End If
                            Next
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            ' Clears the flag that an interrupted assignment may have left set; pairs applied
            ' before the failure keep their new values.
            SecurityPerfoVariable.bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, XMLNode.Setting, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    'Function ReturnParametersSelected 
    'Description    : Return Parameters Selected
    '---------------------------------------------------------------------------------------------------------------------'
    Public Function ReturnParametersSelected() As String Implements IPlugin.ReturnParametersSelected
        Dim stParameters As String

        If (Not oF_SPerfo Is Nothing AndAlso oF_SPerfo.IsHandleCreated AndAlso Not oF_SPerfo.Disposing AndAlso Not oF_SPerfo.IsDisposed) Then
            ' The date is given under {PerfoDateReference}, and only when it differs from today
            ' (ApplyParameters reads an empty value as today). For example, with group index 1,
            ' live index 2 and today's date the result is
            ' "{Setting}/{PerfoIndexTypeTS}=1,{PerfoTypeDateSelected}=2,{PerfoDateReference}=".
            stParameters = String.Format("{0}=", XMLKey.PerfoDateReference)
            ' Compares only the date parts, so the time of day held by the picker does not matter.
            If (oF_SPerfo.oDTP_DateReference.Value.Date <> Date.Today) Then
                stParameters &= BddMod.FormatDate_DateToBdd(oF_SPerfo.oDTP_DateReference.Value)
            End If
            ' Placeholder {5} puts the node name first, so the output has the same shape
            ' ApplyParameters parses.
            Return String.Format("{5}/{0}={1}," & "{2}={3}," & "{4}", XMLKey.PerfoIndexTypeTS, oF_SPerfo.TSCB_S_PerfoGroup.SelectedIndex, XMLKey.PerfoTypeDateSelected, oF_SPerfo.TSCB_S_PerfoLive.SelectedIndex, stParameters, XMLNode.Setting)
        End If
        ' Returned when the form is not available; ApplyParameters treats this empty string as
        ' nothing to apply.
        Return String.Empty
    End Function

    'Function ReturnParametersSaved 
    'Description    : Return Parameters Saved
    '---------------------------------------------------------------------------------------------------------------------'
    Public Function ReturnParametersSaved(ByVal iIndexOfSubPlugin As Integer) As String Implements IPlugin.ReturnParametersSaved
        ' The sub-plugin index is ignored: one shared value serves every index and every instance,
        ' and it stays empty until DefineParametersSaved sets it.
        Return SecurityPerfoSetting.stParametersSaved
    End Function

    'Subroutine DefineParametersSaved
    'Description    : Define Parameters Saved
    '---------------------------------------------------------------------------------------------------------------------'
    Public Sub DefineParametersSaved(ByVal iIndexOfSubPlugin As Integer, ByVal stParameters As String) Implements IPlugin.DefineParametersSaved
        ' Overwrites the single shared saved string whatever index is given.
        SecurityPerfoSetting.stParametersSaved = stParameters
    End Sub

    'Function ReturnSelectedItem
    'Description    : Return data about element selected
    '---------------------------------------------------------------------------------------------------------------------'
    Public Function ReturnSelectedItem() As Object Implements IPlugin.ReturnSelectedItem
        Dim oTSTag As BddMod.TSTag = Nothing
        Dim oTreeGridView As TreeGridView
        Dim oTSNode As TreeGridNode

        ' Expects the child form to hold exactly two controls with the tree grid at index 0; the
        ' first selected row is cast to a TreeGridNode and its Tag is returned as a TSTag.
        If (Not oF_SPerfo Is Nothing AndAlso oF_SPerfo.IsHandleCreated AndAlso Not oF_SPerfo.Disposing AndAlso Not oF_SPerfo.IsDisposed AndAlso oF_SPerfo.Controls.Count = 2) Then
            oTreeGridView = CType(oF_SPerfo.Controls(0), TreeGridView)
            oTSNode = CType(oTreeGridView.SelectedRows(0), TreeGridNode)
            Return CType(oTSNode.Tag, BddMod.TSTag)
        End If
        Return Nothing
    End Function

    'Function ReturnCheckedItem
    '---------------------------------------------------------------------------------------------------------------------'
    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements IPlugin.ReturnCheckedItem
        ' No checked items are supported: the ByRef argument is left unchanged and Nothing is
        ' returned.
        Return Nothing
    End Function


    'Function ReturnAllItems
    'Description    : Return all items
    '---------------------------------------------------------------------------------------------------------------------'
    Public Function ReturnAllItems() As Object Implements IPlugin.ReturnAllItems
        Dim oTreeGridView As TreeGridView

        ' Returns the grid's top-level Nodes collection under the same two-control condition as
        ' ReturnSelectedItem.
        If (Not oF_SPerfo Is Nothing AndAlso oF_SPerfo.IsHandleCreated AndAlso Not oF_SPerfo.Disposing AndAlso Not oF_SPerfo.IsDisposed AndAlso oF_SPerfo.Controls.Count = 2) Then
            oTreeGridView = CType(oF_SPerfo.Controls(0), TreeGridView)
            Return oTreeGridView.Nodes
        End If
        Return Nothing
    End Function

    Public Function ReturnControlOfItems() As Object Implements IPlugin.ReturnControlOfItems
        Dim oTreeGridView As TreeGridView

        ' Hands back the tree grid itself, or Nothing when the form is unavailable or its control
        ' layout differs.
        If (Not oF_SPerfo Is Nothing AndAlso oF_SPerfo.IsHandleCreated AndAlso Not oF_SPerfo.Disposing AndAlso Not oF_SPerfo.IsDisposed AndAlso oF_SPerfo.Controls.Count = 2) Then
            oTreeGridView = CType(oF_SPerfo.Controls(0), TreeGridView)
            Return oTreeGridView
        End If
        Return Nothing
    End Function

    Function ReturnNamesOfFormsDependingHolder() As String Implements IPlugin.ReturnNamesOfFormsDependingHolder
        ' No dependent forms are declared.
        Return String.Empty
    End Function

    Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin
        ' No sub-plugins are declared, which is consistent with the index being ignored by the
        ' saved-parameter members.
        Return String.Empty
    End Function

    Sub SelectSubMainPlugin(ByVal iIndexOfSubPlugin As Integer) Implements IPlugin.SelectSubMainPlugin
    End Sub

    'Function ReturnRanking 
    'Description    : Return Plugin Ranking
    '---------------------------------------------------------------------------------------------------------------------'
    Function ReturnRanking() As String Implements IPlugin.ReturnRanking
        ' Ranking and the selection to show both use the same PerfoSID key.
        Return XMLKey.PerfoSID
    End Function

    'Function ReturnPluginSelectToShow 
    'Description    : Return Plugin Select To Show
    '---------------------------------------------------------------------------------------------------------------------'
    Function ReturnPluginSelectToShow() As String Implements IPlugin.ReturnPluginSelectToShow
        Return XMLKey.PerfoSID
    End Function

    'Function ReturnMultiModeTicking 
    'Description    : Return Plugin support multi mode
    '---------------------------------------------------------------------------------------------------------------------'
    Function ReturnMultiModeTicking() As Boolean Implements IPlugin.ReturnMultiModeTicking
        ' Multi-mode ticking is not supported, so ApplyMultiModeTicking below does nothing.
        Return False
    End Function

    Sub ApplyMultiModeTicking(ByVal oMultiOrSingleMode As Integer, ByVal oParameter As Object) Implements IPlugin.ApplyMultiModeTicking
    End Sub

    'Function ReturnTablesBddAssociated
    'Description    : Return the Bdd table used by this interface
    '---------------------------------------------------------------------------------------------------------------------'
    Function ReturnTablesBddAssociated() As String Implements IPlugin.ReturnTablesBddAssociated
        ' Reports the TD table as the one this interface is tied to.
        Return BDDTable.TD
    End Function

    Function OpenForm1(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements IPlugin.OpenForm1
        ' OpenForm1, OpenForm2 and OpenForm3 open nothing and always return Nothing.
        Return Nothing
    End Function

    Function OpenForm2(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements IPlugin.OpenForm2
        Return Nothing
    End Function

    Function OpenForm3(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements IPlugin.OpenForm3

        Return Nothing
    End Function

    Sub ChangeCursor(ByVal bExistCursor As Boolean) Implements IPlugin.ChangeCursor

    End Sub

    'Function ReturnValue 
    'Description    : Return Value
    '---------------------------------------------------------------------------------------------------------------------'
    Function ReturnValue(Optional ByVal iCase As Integer = 0, Optional ByVal Arg() As Object = Nothing) As Object Implements IPlugin.ReturnValue
        ' Returns Nothing for every case and argument; ReturnControl below does the same.
        Return Nothing
    End Function

    Function ReturnControl(Optional ByVal iCase As Integer = 0) As Object Implements IPlugin.ReturnControl
        Return Nothing
    End Function

    Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements IPlugin.ReturnIndexOfColumnsCollectionToApply
        ' Always a single-element array holding index 1.
        Dim iIndexColumnsCollection() As Integer = {1}
        Return iIndexColumnsCollection
    End Function

End Class
