' Hosts an embedded report form inside a plugin shell and answers the host's plugin-interface
' calls for it. ReturnPlugin builds everything lazily through LoadForm, which seeds and
' range-checks the report settings in the shared XML configuration before configuring the embedded
' form from them. Later refresh, reload, reset and parameter calls act on that form, mostly
' through Invoke on its delegates, and they are skipped while the form is missing, has no handle
' or is being disposed. ApplyParameters and ReturnParametersSelected translate between a delimited
' parameter string and the form's controls, and the shared bGlobalInProgress flag is raised around
' programmatic control changes.
Imports System.Windows
Imports GesFineClass.GlobalDeclarations
Imports GesFineBdd.BddMod
Imports GesFineBdd.BddMod.CalendarDateMinFromDateMax
Imports GesFineBdd.BddMod.CalendarDateMaxFromToday
Imports PluginUIInterface

''' <summary>
''' The shell form owns the embedded report form through its Controls collection, and the host
''' receives this shell from ReturnPlugin, not the inner form.
''' </summary>
Public Class PluginClass
    Inherits System.Windows.Forms.Form
    Implements IPlugin


    ''' <summary>
    ''' Designer component container, released by Dispose only on an explicit dispose; nothing in
    ''' this class assigns it, so the Dispose branch runs only if something else fills it.
    ''' </summary>
    Private components As System.ComponentModel.Container = Nothing

    ''' <summary>
    ''' The embedded report form, created by LoadForm on the first ReturnPlugin call. Until then it
    ''' is Nothing, and every method that touches it except SelectSubMainPlugin first checks that it
    ''' exists, has a window handle and is neither disposing nor disposed.
    ''' </summary>
    Private oF_BR As F_BR

    ''' <summary>
    ''' Releases the designer container only when disposing is True, then lets the base form release
    ''' its window and child controls, which include the embedded report form.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If (Not (components) Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Runs in an order that matters: missing configuration keys are seeded first so that later
    ''' reads always find a value, the embedded form is created and docked before any of its
    ''' controls are touched, and only then are the stored values range-checked and pushed into the
    ''' form's grids, radio buttons and check boxes.
    ''' </summary>
    Private Sub LoadForm()
        Dim iNbMonthsBack As Integer
        Dim iNbDaysBackward As Integer
        Dim iPerCat As Integer
        Dim iFrom As Integer
        Dim iTo As Integer
        Dim iPer As Integer
        Dim stDisplayingColumn As String
        Dim stColumn As String
        Dim stGraphCriteria() As String

        'Set parameters to the XML file if they are not present
        Dim stPathSearchXml As String = Get_PathXmlSearch()
        ' Each key is written only when its node is absent under the criteria section, so values
        ' already stored are never overwritten here; stPathSearchXml is a format string that
        ' receives the section and then the key.
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stPathSearchXml, KeyXmlConfig_Critere, KeyXmlConfig_BR_SelectAccountId)) Is Nothing Then _
            BddMod.SetXml_KeyValue(KeyXmlConfig_BR_SelectAccountId, 0, KeyXmlConfig_Critere)
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stPathSearchXml, KeyXmlConfig_Critere, KeyXmlConfig_BR_DateSelection)) Is Nothing Then _
            BddMod.SetXml_KeyValue(KeyXmlConfig_BR_DateSelection, 0, KeyXmlConfig_Critere)
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stPathSearchXml, KeyXmlConfig_Critere, KeyXmlConfig_BR_ColumnOrder)) Is Nothing Then _
            BddMod.SetXml_KeyValue(KeyXmlConfig_BR_ColumnOrder, String.Empty, KeyXmlConfig_Critere)
        ' This key is seeded with 170, but the range check further down accepts 100 to 200 and
        ' falls back to 120 for an out-of-range value.
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stPathSearchXml, KeyXmlConfig_Critere, KeyXmlConfig_BR_AmountCurrency)) Is Nothing Then _
            BddMod.SetXml_KeyValue(KeyXmlConfig_BR_AmountCurrency, 170, KeyXmlConfig_Critere)
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stPathSearchXml, KeyXmlConfig_Critere, KeyXmlConfig_BR_AmountLabel)) Is Nothing Then _
            BddMod.SetXml_KeyValue(KeyXmlConfig_BR_AmountLabel, 150, KeyXmlConfig_Critere)
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stPathSearchXml, KeyXmlConfig_Critere, KeyXmlConfig_BR_DateOrder_ComboBox)) Is Nothing Then _
            BddMod.SetXml_KeyValue(KeyXmlConfig_BR_DateOrder_ComboBox, 0, KeyXmlConfig_Critere)
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stPathSearchXml, KeyXmlConfig_Critere, KeyXmlConfig_BR_WithType_ComboBox)) Is Nothing Then _
            BddMod.SetXml_KeyValue(KeyXmlConfig_BR_WithType_ComboBox, 2, KeyXmlConfig_Critere)
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stPathSearchXml, KeyXmlConfig_Critere, KeyXmlConfig_BR_SynthesisGridView_ColumnOrder)) Is Nothing Then _
            BddMod.SetXml_KeyValue(KeyXmlConfig_BR_SynthesisGridView_ColumnOrder, String.Empty, KeyXmlConfig_Critere)
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stPathSearchXml, KeyXmlConfig_Critere, KeyXmlConfig_BR_IconSize_ComboBox)) Is Nothing Then _
            BddMod.SetXml_KeyValue(KeyXmlConfig_BR_IconSize_ComboBox, 120, KeyXmlConfig_Critere)
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stPathSearchXml, KeyXmlConfig_Critere, KeyXmlConfig_BR_WithTypeId_ComboBox)) Is Nothing Then _
            BddMod.SetXml_KeyValue(KeyXmlConfig_BR_WithTypeId_ComboBox, 150, KeyXmlConfig_Critere)
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stPathSearchXml, KeyXmlConfig_Critere, KeyXmlConfig_BR_GraphCriteria)) Is Nothing Then _
            BddMod.SetXml_KeyValue(KeyXmlConfig_BR_GraphCriteria, KeyXmlConfig_BR_GraphCriteria_default, KeyXmlConfig_Critere)
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stPathSearchXml, KeyXmlConfig_Critere, KeyXmlConfig_BR_DateOrder_ComboBox_Order_Grid)) Is Nothing Then _
            BddMod.SetXml_KeyValue(KeyXmlConfig_BR_DateOrder_ComboBox_Order_Grid, True, KeyXmlConfig_Critere)
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stPathSearchXml, KeyXmlConfig_Critere, KeyXmlConfig_BR_DateOrder_ComboBox_Order_Graph)) Is Nothing Then _
            BddMod.SetXml_KeyValue(KeyXmlConfig_BR_DateOrder_ComboBox_Order_Graph, False, KeyXmlConfig_Critere)

        'To define referenceForm
        oF_BR = New F_BR
        ' The size is only a starting value, because Dock Fill further down stretches the form
        ' over the whole shell.
        oF_BR.Size = New Drawing.Size(1600, 600)
        ' Layout is suspended while the child is added and docked so the shell is not laid out
        ' between steps, and ResumeLayout(False) does not force the pending layout pass
        ' immediately.
        Me.SuspendLayout()
        ' A form must stop being top-level before it can be added to another control's Controls
        ' collection, as Windows Forms rejects a top-level form as a child.
        oF_BR.TopLevel = False
        oF_BR.FormBorderStyle = FormBorderStyle.None
        Me.Controls.Add(oF_BR)
        oF_BR.Dock = DockStyle.Fill
        Me.ResumeLayout(False)

        'To verify parameters of Xml file
        iNbMonthsBack = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, KeyXmlConfig_BR_SelectAccountId, KeyXmlConfig_Critere)
        ' Stored settings are clamped here and the corrected value is written back to the XML:
        ' outside 0 to 1 this key becomes 0, so a stored 3 is rewritten as 0.
        If iNbMonthsBack > 1 OrElse iNbMonthsBack < 0 Then _
            BddMod.SetXml_KeyValue(KeyXmlConfig_BR_SelectAccountId, 0, KeyXmlConfig_Critere)
        iNbDaysBackward = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, KeyXmlConfig_BR_DateSelection, KeyXmlConfig_Critere)
        If iNbDaysBackward > 1 OrElse iNbDaysBackward < 0 Then _
            BddMod.SetXml_KeyValue(KeyXmlConfig_BR_DateSelection, 0, KeyXmlConfig_Critere)
        ' Allowed range is 0 to 2; any other value is rewritten as 0.
        iPerCat = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, KeyXmlConfig_BR_DateOrder_ComboBox, KeyXmlConfig_Critere)
        If iPerCat > 2 OrElse iPerCat < 0 Then _
            BddMod.SetXml_KeyValue(KeyXmlConfig_BR_DateOrder_ComboBox, 0, KeyXmlConfig_Critere)
        ' Allowed range is 0 to 5; outside it the value falls back to 2, the same as its seed.
        iTo = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, KeyXmlConfig_BR_WithType_ComboBox, KeyXmlConfig_Critere)
        If iTo > 5 OrElse iTo < 0 Then _
            BddMod.SetXml_KeyValue(KeyXmlConfig_BR_WithType_ComboBox, 2, KeyXmlConfig_Critere)

        ' These four keys share the range 100 to 200. For example, a stored 250 or 90 for this key
        ' is rewritten as 120.
        iFrom = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, KeyXmlConfig_BR_AmountCurrency, KeyXmlConfig_Critere)
        If iFrom > 200 OrElse iFrom < 100 Then _
            BddMod.SetXml_KeyValue(KeyXmlConfig_BR_AmountCurrency, 120, KeyXmlConfig_Critere)

        ' The icon-size key falls back to 120, matching its seed.
        iFrom = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, KeyXmlConfig_BR_IconSize_ComboBox, KeyXmlConfig_Critere)
        If iFrom > 200 OrElse iFrom < 100 Then _
            BddMod.SetXml_KeyValue(KeyXmlConfig_BR_IconSize_ComboBox, 120, KeyXmlConfig_Critere)

        ' This key and the next fall back to 150, matching their seeds, so a stored 99 becomes
        ' 150.
        iPer = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, KeyXmlConfig_BR_AmountLabel, KeyXmlConfig_Critere)
        If iPer > 200 OrElse iPer < 100 Then _
            BddMod.SetXml_KeyValue(KeyXmlConfig_BR_AmountLabel, 150, KeyXmlConfig_Critere)

        iPer = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, KeyXmlConfig_BR_WithTypeId_ComboBox, KeyXmlConfig_Critere)
        If iPer > 200 OrElse iPer < 100 Then _
            BddMod.SetXml_KeyValue(KeyXmlConfig_BR_WithTypeId_ComboBox, 150, KeyXmlConfig_Critere)

        stDisplayingColumn = BddMod.GetXml_KeyString(BddMod.XmlDocReference, KeyXmlConfig_BR_ColumnOrder, KeyXmlConfig_Critere)
        ' The grid column order is checked against the number of '|'-separated entries in the
        ' default layout string, and when the check fails the whole default string replaces the
        ' stored one; this stored value is only checked here, not applied to a grid.
        If (Not BddMod.DGV_Ctrl_DisplayColumn(ColumnDefault.BRGrid.Split("|"c).Length, stDisplayingColumn)) Then
            BddMod.SetXml_KeyValue(KeyXmlConfig_BR_ColumnOrder, ColumnDefault.BRGrid, KeyXmlConfig_Critere)
        End If

        ' The synthesis grid's default layout is derived from the grid's current Columns
        ' collection, so this step needs oF_BR to exist, and it overwrites the shared
        ' ColumnDefault.BRSynthesis on every LoadForm.
        ColumnDefault.BRSynthesis = BddMod.DGV_Reset_DisplayColumn(oF_BR.DGV_BR_Synthesis.Columns, -1)
        ' If the saved order does not fit the grid's column count, the freshly derived default is
        ' written back in its place.
        If (Not BddMod.DGV_Ctrl_DisplayColumn(oF_BR.DGV_BR_Synthesis.Columns.Count, BddMod.GetXml_KeyString(BddMod.XmlDocReference, KeyXmlConfig_BR_SynthesisGridView_ColumnOrder, KeyXmlConfig_Critere))) Then
            BddMod.SetXml_KeyValue(KeyXmlConfig_BR_SynthesisGridView_ColumnOrder, ColumnDefault.BRSynthesis, KeyXmlConfig_Critere)
        End If

        ' The order is read again after the possible rewrite, so the layout applied to the grid is
        ' always the validated one.
        stColumn = BddMod.GetXml_KeyString(BddMod.XmlDocReference, KeyXmlConfig_BR_SynthesisGridView_ColumnOrder, KeyXmlConfig_Critere)
        BddMod.DGV_Apply_DisplayColumn(oF_BR.DGV_BR_Synthesis.Columns, stColumn, False)

        ' The graph settings are one ';'-separated string of four fields: chart type, cross-check
        ' flag, cumulative flag and per-category flag, the last three compared against the true
        ' token from Get_BoolToSQL.
        stGraphCriteria = BddMod.GetXml_KeyString(BddMod.XmlDocReference, KeyXmlConfig_BR_GraphCriteria, KeyXmlConfig_Critere).Split(";"c)
        'Verify stGraphCriteria
        If stGraphCriteria.Length <> 4 Then
            ' With any other field count the stored string is reset to the default and the local
            ' array is rebuilt with fields 0 and 3 true and fields 1 and 2 false, so the indexing
            ' below never runs past the array.
            BddMod.SetXml_KeyValue(KeyXmlConfig_BR_GraphCriteria, KeyXmlConfig_BR_GraphCriteria_default, KeyXmlConfig_Critere)
            ReDim stGraphCriteria(3)
            stGraphCriteria(0) = BddMod.Get_BoolToSQL(True)
            stGraphCriteria(1) = BddMod.Get_BoolToSQL(False)
            stGraphCriteria(2) = BddMod.Get_BoolToSQL(False)
            stGraphCriteria(3) = BddMod.Get_BoolToSQL(True)
        End If
        ' Field 0 is converted to an integer: 0 selects bar, 1 line, 2 pie, and any other number
        ' falls back to bar; a non-numeric field makes the conversion throw out of LoadForm.
        Select Case CType(stGraphCriteria(0), Integer)
            Case 0
                oF_BR.RB_BR_ByPeriod_Bar.Checked = True
            Case 1
                oF_BR.RB_BR_ByPeriod_Line.Checked = True
            Case 2
                oF_BR.RB_BR_ByPeriod_Pie.Checked = True
            Case Else
                oF_BR.RB_BR_ByPeriod_Bar.Checked = True
        End Select
        ' The check boxes are only ever set here, never cleared, so they keep whatever state they
        ' already had when a field is not the true token.
        If stGraphCriteria(1) = BddMod.Get_BoolToSQL(True) Then
            oF_BR.Cb_SousSelect.Checked = True
        End If
        If stGraphCriteria(2) = BddMod.Get_BoolToSQL(True) Then
            oF_BR.Cb_cumul.Checked = True
        End If
        ' Exactly one of the two per-category radio buttons is checked, whatever field 3 holds.
        If stGraphCriteria(3) = BddMod.Get_BoolToSQL(True) Then
            oF_BR.RB_BR_ByPeriod_PerCat.Checked = True
        Else
            oF_BR.RB_BR_ByPeriod_PerAmount.Checked = True
        End If

        'Not do what it should otherwise
        bGlobalInProgress = True

        ' The shared flag is True only for this single assignment, so code that reads
        ' bGlobalInProgress while the check box changes sees it raised; it is lowered right after.
        oF_BR.Check_BR_ByCat_Consolidated.CheckState = CheckState.Checked
        bGlobalInProgress = False

        ' These radio buttons are hidden after their state was set above, so the per-amount or
        ' per-category choice persists even though the user cannot see it.
        oF_BR.RB_BR_ByCategoryPeriod_Bar.Visible = False
        oF_BR.RB_BR_ByCategoryPeriod_Line.Visible = False
        oF_BR.RB_BR_ByPeriod_PerAmount.Visible = False
        oF_BR.RB_BR_ByPeriod_PerCat.Visible = False

        'Different action for all screen
        oF_BR.Handler_F_BR()
        ' Translation and presentation run after the handlers are set up and every control above
        ' has its value; ReloadUserInterface repeats these two later through delegates, in the
        ' same order.
        oF_BR.Translate_F_BR(oF_BR)
        oF_BR.Presentation_F_BR(oF_BR)

        'To define the help file if exists
        oF_BR.HelpProvider.HelpNamespace = BddMod.GetXml_KeyString(BddMod.XmlDocReference, KeyXmlConfig_HelpFile, String.Empty)

        'To display form
        oF_BR.Show()

        'Not shoe title bar
        FormBorderStyle = FormBorderStyle.None
        ' The shell drops its own chrome and top-level status so the host can embed it just as it
        ' embedded the report form.
        ControlBox = False
        ShowInTaskbar = False
        TopLevel = False

        ' The shell becomes visible only after all the configuration above has completed.
        Me.Visible = True

    End Sub

    ''' <summary>
    ''' Builds the form on the first call only; later calls return the same shell, and the host
    ''' always gets this shell, not the inner report form.
    ''' </summary>
    Public Function ReturnPlugin() As System.Windows.Forms.Form Implements IPlugin.ReturnPlugin
        If oF_BR Is Nothing Then
            LoadForm()
        End If
        Return Me
    End Function

    ''' <summary>
    ''' Marks all four report parts as needing an update, then runs two calls on the form's UI
    ''' thread: the parameter loader first, then the main loader with the refresh type. Invoke waits
    ''' for each call to finish, so the main load starts only after the parameters are loaded. The
    ''' integer is cast to RefreshType without a range check.
    ''' </summary>
    Public Sub LoadDataAll(oRefreshType As Integer) Implements IPlugin.LoadDataAll
        ' Invoke needs a created window handle, and calling it on a disposing or disposed form
        ' throws, hence the four-part guard; when any part fails the call does nothing.
        If (Not (oF_BR Is Nothing)) AndAlso
            oF_BR.IsHandleCreated AndAlso
            Not oF_BR.Disposing AndAlso
            Not oF_BR.IsDisposed Then
            bNeedUpdateModBRGrid = True
            bNeedUpdateModBRGraphPer = True
            bNeedUpdateModBRGraphCatPer = True
            bNeedUpdateModBRGraphCat = True
            oF_BR.Invoke(oF_BR.LoadParameterDelegate)
            oF_BR.Invoke(oF_BR.LoadMainDelegate, CType(oRefreshType, RefreshType))
        End If
    End Sub

    ''' <summary>
    ''' Same as LoadDataAll except that the parameter loader is not run; only the four update flags
    ''' and the main loader are involved.
    ''' </summary>
    Public Sub LoadData1(oRefreshType As Integer) Implements IPlugin.LoadData1
        If (Not (oF_BR Is Nothing)) AndAlso
            oF_BR.IsHandleCreated AndAlso
            Not oF_BR.Disposing AndAlso
            Not oF_BR.IsDisposed Then
            bNeedUpdateModBRGrid = True
            bNeedUpdateModBRGraphPer = True
            bNeedUpdateModBRGraphCatPer = True
            bNeedUpdateModBRGraphCat = True
            oF_BR.Invoke(oF_BR.LoadMainDelegate, CType(oRefreshType, RefreshType))
        End If
    End Sub

    ''' <summary>
    ''' Identical in effect to LoadDataAll: the flags are set, then the parameters are loaded, then
    ''' the main load runs.
    ''' </summary>
    Public Sub LoadData2(oRefreshType As Integer) Implements IPlugin.LoadData2
        If (Not (oF_BR Is Nothing)) AndAlso
            oF_BR.IsHandleCreated AndAlso
            Not oF_BR.Disposing AndAlso
            Not oF_BR.IsDisposed Then
            bNeedUpdateModBRGrid = True
            bNeedUpdateModBRGraphPer = True
            bNeedUpdateModBRGraphCatPer = True
            bNeedUpdateModBRGraphCat = True
            oF_BR.Invoke(oF_BR.LoadParameterDelegate)
            oF_BR.Invoke(oF_BR.LoadMainDelegate, CType(oRefreshType, RefreshType))
        End If
    End Sub

    ''' <summary>
    ''' Runs only the main loader and leaves the four update flags as they are, so this call marks
    ''' no part for update by itself.
    ''' </summary>
    Public Sub LoadDataNo(oRefreshType As Integer) Implements IPlugin.LoadDataNo
        If (Not (oF_BR Is Nothing)) AndAlso
            oF_BR.IsHandleCreated AndAlso
            Not oF_BR.Disposing AndAlso
            Not oF_BR.IsDisposed Then
            oF_BR.Invoke(oF_BR.LoadMainDelegate, CType(oRefreshType, RefreshType))
        End If
    End Sub

    ''' <summary>
    ''' Re-runs translation and presentation on the UI thread, passing the form itself as the
    ''' argument of each delegate.
    ''' </summary>
    Public Sub ReloadUserInterface() Implements IPlugin.ReloadUserInterface
        If (Not (oF_BR Is Nothing)) AndAlso
            oF_BR.IsHandleCreated AndAlso
            Not oF_BR.Disposing AndAlso
            Not oF_BR.IsDisposed Then
            oF_BR.Invoke(oF_BR.Translate_F_BRDelegate, oF_BR)
            oF_BR.Invoke(oF_BR.Presentation_F_BRDelegate, oF_BR)
        End If
    End Sub

    ''' <summary>
    ''' Recomputes a date range only when its end selector has a positive index; at index 0 the
    ''' pickers keep their dates. The start and end codes come from the XML settings, not from the
    ''' combo boxes, and are cast to the calendar enumerations before Get_DateMaxDTP recalculates
    ''' both pickers.
    ''' </summary>
    Public Sub ReloadDateToday() Implements IPlugin.ReloadDateToday
        Dim iNbDaysBackward As Integer
        Dim iNbMonthsBack As Integer

        If (Not (oF_BR Is Nothing)) AndAlso
            oF_BR.IsHandleCreated AndAlso
            Not oF_BR.Disposing AndAlso
            Not oF_BR.IsDisposed Then

            ' For example, with Cbx_typeReal at index 2, the stored AmountLabel and AmountCurrency
            ' values, kept within 100 to 200 by LoadForm, become the two enumeration codes used
            ' for Dt_Debut and Dt_Fin.
            If oF_BR.Cbx_typeReal.SelectedIndex > 0 Then
                iNbDaysBackward = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, KeyXmlConfig_BR_AmountLabel, KeyXmlConfig_Critere)
                iNbMonthsBack = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, KeyXmlConfig_BR_AmountCurrency, KeyXmlConfig_Critere)
                BddMod.Get_DateMaxDTP(oF_BR.Dt_Debut, CType(iNbMonthsBack, CalendarDateMinFromDateMax), oF_BR.Dt_Fin, CType(iNbDaysBackward, CalendarDateMaxFromToday), bGlobalInProgress, True)
            End If

            ' The second range follows the same rule with its own selector, pickers and pair of
            ' settings.
            If oF_BR.Cbx_titreExercice.SelectedIndex > 0 Then
                iNbDaysBackward = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, KeyXmlConfig_BR_WithTypeId_ComboBox, KeyXmlConfig_Critere)
                iNbMonthsBack = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, KeyXmlConfig_BR_IconSize_ComboBox, KeyXmlConfig_Critere)
                BddMod.Get_DateMaxDTP(oF_BR.Dt_titreDebut, CType(iNbMonthsBack, CalendarDateMinFromDateMax), oF_BR.Dt_titreFin, CType(iNbDaysBackward, CalendarDateMaxFromToday), bGlobalInProgress, True)
            End If

        End If
    End Sub

    Public Sub ResetData() Implements IPlugin.ResetData
        If (Not (oF_BR Is Nothing)) AndAlso
            oF_BR.IsHandleCreated AndAlso
            Not oF_BR.Disposing AndAlso
            Not oF_BR.IsDisposed Then
            ' Reset is handed to the form's erase-button handler, invoked with Nothing for both
            ' the sender and the event arguments, so that handler must not rely on either.
            oF_BR.Invoke(oF_BR.Btn_BR_Erase_ClickDelegate, Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Parses a string of ';'-separated entries, each split on '/' into a head and an optional
    ''' body. The head's first '|' field names the entry, and the body is a ','-separated list of
    ''' name=value pairs. For example, an entry whose head equals KeyXmlConfig_Critere and whose
    ''' body is a=1,b=2 yields the pairs (a,1) and (b,2), each matched against the known keys. Any
    ''' exception, such as a non-numeric value, stops the remaining entries, lowers the shared flag
    ''' and shows the message.
    ''' </summary>
    Public Sub ApplyParameters(ByVal stParameters As String) Implements IPlugin.ApplyParameters
        Dim stParameterAll() As String
        Dim stParameter As String, stSubParameter() As String
        Dim stParamParam() As String, stVariable() As String
        Dim stValue As String
        Try

            ' In Visual Basic a string compared with Nothing behaves like the empty string, so
            ' these tests reject both a null and an empty parameter string, and nothing is applied
            ' then.
            If (Not (oF_BR Is Nothing)) AndAlso
                oF_BR.IsHandleCreated AndAlso
                Not oF_BR.Disposing AndAlso
                Not oF_BR.IsDisposed AndAlso
                stParameters <> Nothing AndAlso
                stParameters <> String.Empty AndAlso
                stParameters <> String.Empty Then
                stParameterAll = stParameters.Split(";"c)
                For Each stParameter In stParameterAll
                    stSubParameter = stParameter.Split("/"c)
                    stParamParam = stSubParameter(0).Trim.Split("|"c)
                    ' The multi-account entry compares its '|' value with the true and false
                    ' tokens and invokes the delegate only when EnableMultiAccount differs from
                    ' the request. A head with no value counts as a request to enable, and any
                    ' other value does nothing.
                    If stParamParam(0).Trim() = UserControl_Multi Then
                        If stParamParam.Length > 1 Then
                            Select Case stParamParam(1)
                                Case BddMod.Get_BoolToSQL(True)
                                    If Not EnableMultiAccount Then
                                        oF_BR.Invoke(oF_BR.EnableMultiAccountDelegate)
                                    End If
                                Case BddMod.Get_BoolToSQL(False)
                                    If EnableMultiAccount Then
                                        oF_BR.Invoke(oF_BR.EnableMultiAccountDelegate)
                                    End If
                            End Select
                        Else
                            If Not EnableMultiAccount Then oF_BR.Invoke(oF_BR.EnableMultiAccountDelegate)
                        End If
                    End If
                    ' This test is independent of the one above, and only the part after the first
                    ' '/' is read, so any further '/' parts in an entry are ignored.
                    If stParamParam(0).Trim() = KeyXmlConfig_Critere AndAlso
                        stSubParameter.Length > 1 Then
                        For Each stValue In stSubParameter(1).Trim().Split(","c)
                            ' A pair without '=' is skipped; with more than one '=' only the text
                            ' between the first and second is used, so a=b=c gives the value b.
                            stVariable = stValue.Split("="c)
                            If stVariable.Length > 1 Then
                                Select Case stVariable(0).Trim()
                                    ' The start selector is set with the shared flag raised, and
                                    ' the start date is then recomputed from the same integer code
                                    ' through Get_DateMinDTP.
                                    Case KeyXmlConfig_PF_pgb_GraphFrom
                                        bGlobalInProgress = True
                                        oF_BR.Cbx_dimension.SelectedValue = CType(stVariable(1).Trim(), Integer)
                                        bGlobalInProgress = False
                                        Get_DateMinDTP(oF_BR.Dt_Debut, CType(CType(stVariable(1).Trim(), Integer), CalendarDateMinFromDateMax), oF_BR.Dt_Fin, bGlobalInProgress, True)

                                    ' The end recomputation reads the start code back from
                                    ' Cbx_dimension, so a GraphFrom pair earlier in the same body
                                    ' is already in effect; if it comes later, the end dates use
                                    ' the previous start code.
                                    Case KeyXmlConfig_PF_pgb_GraphTo
                                        bGlobalInProgress = True
                                        oF_BR.Cbx_typeReal.SelectedValue = CType(stVariable(1).Trim(), Integer)
                                        bGlobalInProgress = False
                                        Get_DateMaxDTP(oF_BR.Dt_Debut, CType(CType(oF_BR.Cbx_dimension.SelectedValue, Integer), CalendarDateMinFromDateMax), oF_BR.Dt_Fin, CType(CType(stVariable(1).Trim(), Integer), CalendarDateMaxFromToday), bGlobalInProgress, True)

                                    ' The grid range pairs mirror the graph pairs, using the titre
                                    ' selectors and the titre pickers.
                                    Case KeyXmlConfig_PF_pgb_GridFrom
                                        bGlobalInProgress = True
                                        oF_BR.Cbx_titreRevision.SelectedValue = CType(stVariable(1).Trim(), Integer)
                                        bGlobalInProgress = False
                                        Get_DateMinDTP(oF_BR.Dt_titreDebut, CType(CType(stVariable(1).Trim(), Integer), CalendarDateMinFromDateMax), oF_BR.Dt_titreFin, bGlobalInProgress, True)

                                    Case KeyXmlConfig_PF_pgb_GridTo
                                        bGlobalInProgress = True
                                        oF_BR.Cbx_titreExercice.SelectedValue = CType(stVariable(1).Trim(), Integer)
                                        bGlobalInProgress = False
                                        Get_DateMaxDTP(oF_BR.Dt_titreDebut, CType(CType(oF_BR.Cbx_titreRevision.SelectedValue, Integer), CalendarDateMinFromDateMax), oF_BR.Dt_titreFin, CType(CType(stVariable(1).Trim(), Integer), CalendarDateMaxFromToday), bGlobalInProgress, True)

                                    ' Every remaining key, recognised or not, is handled with the
                                    ' shared flag raised; an unknown key only raises and lowers
                                    ' the flag.
                                    Case Else
                                        bGlobalInProgress = True
                                        Select Case stVariable(0).Trim()
                                            Case KeyXmlConfig_PF_rb_MultiMode
                                                oF_BR.DTP_BR_Grid_Chart_Grid_Order.SelectedIndex = CType(stVariable(1).Trim(), Integer)

                                            Case KeyXmlConfig_PF_rb_WithType
                                                oF_BR.DTP_BR_Grid_Chart_Grid_Draw.SelectedIndex = CType(stVariable(1).Trim(), Integer)
                                                ' Changing the draw index, or the icon index below,
                                                ' also marks the grid for rebuilding through the
                                                ' shared bNeedRebuildGrid.
                                                bNeedRebuildGrid = True

                                            Case KeyXmlConfig_PF_rb_SingleMode
                                                oF_BR.DTP_BR_Grid_Chart_Grid_Sort.SelectedIndex = CType(stVariable(1).Trim(), Integer)
                                            Case KeyXmlConfig_PF_dtp_Year
                                                ' The year only goes into the shared iYear, which
                                                ' ReturnParametersSelected writes back out for
                                                ' sub-plugin 1 in draw mode 0.
                                                iYear = CType(stVariable(1).Trim(), Integer)

                                            Case KeyXmlConfig_PF_cb_Per
                                                oF_BR.DTP_BR_Grid_Chart_Grid_Icon.SelectedIndex = CType(stVariable(1).Trim(), Integer)
                                                bNeedRebuildGrid = True

                                            Case KeyXmlConfig_PF_dtp_GraphFrom
                                                ' Dates arrive in storage format and are converted
                                                ' by FormatDate_BddToDate; a date outside the
                                                ' picker's MinDate to MaxDate makes DateTimePicker
                                                ' throw, and the outer catch reports it.
                                                CType(oF_BR.Dt_Debut, DateTimePicker).Value = BddMod.FormatDate_BddToDate(stVariable(1).Trim())

                                            Case KeyXmlConfig_PF_dtp_GraphTo
                                                CType(oF_BR.Dt_Fin, DateTimePicker).Value = BddMod.FormatDate_BddToDate(stVariable(1).Trim())

                                            Case KeyXmlConfig_PF_dtp_GridFrom
                                                CType(oF_BR.Dt_titreDebut, DateTimePicker).Value = BddMod.FormatDate_BddToDate(stVariable(1).Trim())

                                            Case KeyXmlConfig_PF_dtp_GridTo
                                                CType(oF_BR.Dt_titreFin, DateTimePicker).Value = BddMod.FormatDate_BddToDate(stVariable(1).Trim())

                                            Case KeyXmlConfig_PF_cb_OnlyWithoutValue
                                                ' Zero means False and any other integer True, so a
                                                ' value of 2 also turns the setting on.
                                                DisplayCatWithoutValue = If(CType(stVariable(1).Trim(), Integer) = 0, False, True)

                                            Case KeyXmlConfig_PF_rb_Chart
                                                ' Only 0, 1 and 2 change the chart radio buttons
                                                ' here; other numbers leave them as they are,
                                                ' whereas LoadForm falls back to bar.
                                                Select Case CType(stVariable(1).Trim(), Integer)
                                                    Case 0
                                                        oF_BR.RB_BR_ByPeriod_Bar.Checked = True
                                                    Case 1
                                                        oF_BR.RB_BR_ByPeriod_Line.Checked = True
                                                    Case 2
                                                        oF_BR.RB_BR_ByPeriod_Pie.Checked = True
                                                End Select

                                            Case KeyXmlConfig_BR_DisplayCrossCheck
                                                oF_BR.Cb_SousSelect.Checked = If(CType(stVariable(1).Trim(), Integer) = 0, False, True)

                                            Case KeyXmlConfig_BR_DisplayCumulative
                                                oF_BR.Cb_cumul.Checked = If(CType(stVariable(1).Trim(), Integer) = 0, False, True)

                                            Case KeyXmlConfig_BR_DisplayPerCat
                                                ' 0 selects per-amount and 1 per-category; any other
                                                ' number changes nothing.
                                                Select Case CType(stVariable(1).Trim(), Integer)
                                                    Case 0
                                                        oF_BR.RB_BR_ByPeriod_PerAmount.Checked = True
                                                    Case 1
                                                        oF_BR.RB_BR_ByPeriod_PerCat.Checked = True
                                                End Select
                                            Case KeyXmlConfig_BR_ThirdParty
                                                ' The third-party value is kept as trimmed text and
                                                ' echoed by ReturnParametersSelected for sub-plugins
                                                ' 2 to 4.
                                                stThirdparty = stVariable(1).Trim
                                        End Select
                                        bGlobalInProgress = False
                                End Select
                            End If
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            ' The flag is lowered first because the exception may have come from inside one of the
            ' sections that raise it.
            bGlobalInProgress = False
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, KeyXmlConfig_Critere, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the parameter string for the current sub-plugin, the reverse of ApplyParameters.
    ''' Indexes above 1 take their range from the titre selectors and pickers and also read
    ''' Get_GraphCriteria, while index 1 or below uses the first pair and leaves stGraphCriteria
    ''' Nothing. An empty string comes back when the form is unavailable or the index or draw mode
    ''' has no format.
    ''' </summary>
    Public Function ReturnParametersSelected() As String Implements IPlugin.ReturnParametersSelected
        Dim stQueryStart As String
        Dim stQueryEnd As String
        Dim stCriteria As String
        Dim stGraphCriteria() As String

        If (Not (oF_BR Is Nothing)) AndAlso
            oF_BR.IsHandleCreated AndAlso
            Not oF_BR.Disposing AndAlso
            Not oF_BR.IsDisposed Then
            stQueryStart = String.Empty
            stQueryEnd = String.Empty
            stCriteria = String.Empty
            stGraphCriteria = Nothing

            ' A selector value of 0 means an explicit date, written as the Dtp prefix followed by
            ' the picker date in storage format; any other value is written as the Date prefix
            ' followed by that integer, so a start selector of 3 gives the From_Date prefix
            ' followed by 3.
            If IndexOfSubPlugin > 1 Then
                If CType(oF_BR.Cbx_titreRevision.SelectedValue, Integer) = 0 Then
                    stQueryStart = KeyXmlConfig_BR_Param_ByCategoryPeriod_From_Dtp & BddMod.FormatDate_DateToBdd(CType(oF_BR.Dt_titreDebut, DateTimePicker).Value.Date)
                Else
                    stQueryStart = KeyXmlConfig_BR_Param_ByCategoryPeriod_From_Date & CType(oF_BR.Cbx_titreRevision.SelectedValue, Integer)
                End If
                If CType(oF_BR.Cbx_titreExercice.SelectedValue, Integer) = 0 Then
                    stQueryEnd = KeyXmlConfig_BR_Param_ByCategoryPeriod_To_Dtp & BddMod.FormatDate_DateToBdd(CType(oF_BR.Dt_titreFin, DateTimePicker).Value.Date)
                Else
                    stQueryEnd = KeyXmlConfig_BR_Param_ByCategoryPeriod_To_Date & CType(oF_BR.Cbx_titreExercice.SelectedValue, Integer)
                End If
                stCriteria = oF_BR.Get_GraphCriteria()
                stGraphCriteria = stCriteria.Split(";"c)
            Else
                If CType(oF_BR.Cbx_dimension.SelectedValue, Integer) = 0 Then
                    stQueryStart = KeyXmlConfig_BR_Param_ByPeriod_From_Dtp & BddMod.FormatDate_DateToBdd(CType(oF_BR.Dt_Debut, DateTimePicker).Value.Date)
                Else
                    stQueryStart = KeyXmlConfig_BR_Param_ByPeriod_From_Date & CType(oF_BR.Cbx_dimension.SelectedValue, Integer)
                End If
                If CType(oF_BR.Cbx_typeReal.SelectedValue, Integer) = 0 Then
                    stQueryEnd = KeyXmlConfig_BR_Param_ByPeriod_To_Dtp & BddMod.FormatDate_DateToBdd(CType(oF_BR.Dt_Fin, DateTimePicker).Value.Date)
                Else
                    stQueryEnd = KeyXmlConfig_BR_Param_ByPeriod_To_Date & CType(oF_BR.Cbx_typeReal.SelectedValue, Integer)
                End If
            End If

            Select Case IndexOfSubPlugin
                Case 1
                    ' Draw mode 0 reports sort, order, the empty-category flag, the year and the
                    ' icon index; mode 1 replaces the year and icon with the two range strings;
                    ' any other mode gives an empty string.
                    Select Case oF_BR.DTP_BR_Grid_Chart_Grid_Draw.SelectedIndex
                        Case 0
                            Return KeyXmlConfig_BR_Param_Draw & oF_BR.DTP_BR_Grid_Chart_Grid_Draw.SelectedIndex &
                                   KeyXmlConfig_BR_Param_Sort & oF_BR.DTP_BR_Grid_Chart_Grid_Sort.SelectedIndex &
                                   KeyXmlConfig_BR_Param_Order & oF_BR.DTP_BR_Grid_Chart_Grid_Order.SelectedIndex &
                                   KeyXmlConfig_BR_Param_OnlyWithoutValue & BddMod.Get_BoolToSQL(DisplayCatWithoutValue) &
                                   KeyXmlConfig_BR_Param_Year & iYear &
                                   KeyXmlConfig_BR_Param_Icon & oF_BR.DTP_BR_Grid_Chart_Grid_Icon.SelectedIndex
                        Case 1
                            Return KeyXmlConfig_BR_Param_Draw & oF_BR.DTP_BR_Grid_Chart_Grid_Draw.SelectedIndex &
                                   KeyXmlConfig_BR_Param_Sort & oF_BR.DTP_BR_Grid_Chart_Grid_Sort.SelectedIndex &
                                   KeyXmlConfig_BR_Param_Order & oF_BR.DTP_BR_Grid_Chart_Grid_Order.SelectedIndex &
                                   KeyXmlConfig_BR_Param_OnlyWithoutValue & BddMod.Get_BoolToSQL(DisplayCatWithoutValue) &
                                   KeyXmlConfig_BR_Dates_Separator & stQueryStart & KeyXmlConfig_BR_Dates_Separator & stQueryEnd
                        Case Else
                            Return String.Empty
                    End Select
                Case 2
                    ' The four-field check protects the indexing into stGraphCriteria; sub-plugin
                    ' 2 reports chart type, cross-check and cumulative flags, and sub-plugin 3
                    ' reports chart type and the per-category flag.
                    If stGraphCriteria.Length = 4 Then
                        Return stQueryStart & KeyXmlConfig_BR_Dates_Separator & stQueryEnd &
                               KeyXmlConfig_BR_Param_Order & oF_BR.DTP_BR_Grid_Chart_Grid_Order.SelectedIndex &
                               KeyXmlConfig_BR_Param_GraphType & stGraphCriteria(0) &
                               KeyXmlConfig_BR_Param_CrossCheck & stGraphCriteria(1) &
                               KeyXmlConfig_BR_Param_Cumulative & stGraphCriteria(2) &
                               KeyXmlConfig_BR_Param_ThirdParty & stThirdparty
                    Else
                        Return String.Empty
                    End If
                Case 3
                    If stGraphCriteria.Length = 4 Then
                        Return stQueryStart & KeyXmlConfig_BR_Dates_Separator & stQueryEnd &
                               KeyXmlConfig_BR_Param_Order & oF_BR.DTP_BR_Grid_Chart_Grid_Order.SelectedIndex &
                               KeyXmlConfig_BR_Param_GraphType & stGraphCriteria(0) &
                               KeyXmlConfig_BR_Param_PerCat & stGraphCriteria(3) &
                               KeyXmlConfig_BR_Param_ThirdParty & stThirdparty
                    Else
                        Return String.Empty
                    End If
                Case 4
                    ' Sub-plugin 4 still requires four fields although it reports none of them,
                    ' only the range, order and third party.
                    If stGraphCriteria.Length = 4 Then
                        Return stQueryStart & KeyXmlConfig_BR_Dates_Separator & stQueryEnd &
                               KeyXmlConfig_BR_Param_Order & oF_BR.DTP_BR_Grid_Chart_Grid_Order.SelectedIndex &
                               KeyXmlConfig_BR_Param_ThirdParty & stThirdparty
                    Else
                        Return String.Empty
                    End If
                Case Else
                    Return String.Empty
            End Select
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Indexes 1 to 4 select one of the four saved strings; any other index gives an empty string.
    ''' </summary>
    Public Function ReturnParametersSaved(iIndexOfSubPlugin As Integer) As String Implements IPlugin.ReturnParametersSaved
        Select Case iIndexOfSubPlugin
            Case 1
                Return stParametersSaved1
            Case 2
                Return stParametersSaved2
            Case 3
                Return stParametersSaved3
            Case 4
                Return stParametersSaved4
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' An empty value clears one slot, or all four when the index is outside 1 to 4; a non-empty
    ''' value with such an index is ignored.
    ''' </summary>
    Public Sub DefineParametersSaved(iIndexOfSubPlugin As Integer, stParameters As String) Implements IPlugin.DefineParametersSaved
        If stParameters = String.Empty Then
            Select Case iIndexOfSubPlugin
                Case 1
                    stParametersSaved1 = String.Empty
                Case 2
                    stParametersSaved2 = String.Empty
                Case 3
                    stParametersSaved3 = String.Empty
                Case 4
                    stParametersSaved4 = String.Empty
                Case Else
                    stParametersSaved1 = String.Empty
                    stParametersSaved2 = String.Empty
                    stParametersSaved3 = String.Empty
                    stParametersSaved4 = String.Empty
            End Select
        Else
            Select Case iIndexOfSubPlugin
                Case 1
                    stParametersSaved1 = stParameters
                Case 2
                    stParametersSaved2 = stParameters
                Case 3
                    stParametersSaved3 = stParameters
                Case 4
                    stParametersSaved4 = stParameters
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Returns the BudgetTag of the first selected row in the tree grid that sits first in the
    ''' right panel. With no row selected the SelectedRows(0) lookup throws, and so does a Tag of
    ''' another type; the catch then shows the message and returns Nothing.
    ''' </summary>
    Public Function ReturnSelectedItem() As Object Implements IPlugin.ReturnSelectedItem
        Try
            If (Not (oF_BR Is Nothing)) AndAlso
                oF_BR.IsHandleCreated AndAlso
                Not oF_BR.Disposing AndAlso
                Not oF_BR.IsDisposed AndAlso
                oF_BR.SplitContName.Panel2.Controls.Count > 0 Then
                Return CType(CType(CType(CType(oF_BR.SplitContName.Panel2.Controls(0), AdvancedDataGridView.TreeGridView), DataGridView).SelectedRows(0), AdvancedDataGridView.TreeGridNode).Tag, BudgetTag)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, KeyXmlConfig_Critere, MessageBoxButtons.OK, MessageBoxIcon.None)
            Return Nothing
        End Try
    End Function

    Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements IPlugin.ReturnCheckedItem
        ' No checked item is reported: the ByRef argument is left untouched and Nothing is
        ' returned.
        Return Nothing
    End Function

    ''' <summary>
    ''' Uses the same first-control lookup as ReturnSelectedItem and returns the grid's Nodes; a
    ''' first control of another type makes the cast throw, and the catch reports it.
    ''' </summary>
    Public Function ReturnAllItems() As Object Implements IPlugin.ReturnAllItems
        Try
            If (Not (oF_BR Is Nothing)) AndAlso
                oF_BR.IsHandleCreated AndAlso
                Not oF_BR.Disposing AndAlso
                Not oF_BR.IsDisposed AndAlso
                oF_BR.SplitContName.Panel2.Controls.Count > 0 Then
                Return (CType(oF_BR.SplitContName.Panel2.Controls(0), AdvancedDataGridView.TreeGridView)).Nodes
            Else
                Return Nothing
            End If
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, KeyXmlConfig_Critere, MessageBoxButtons.OK, MessageBoxIcon.None)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the tree grid control itself, under the same guard and lookup.
    ''' </summary>
    Public Function ReturnControlOfItems() As Object Implements IPlugin.ReturnControlOfItems
        Try
            If (Not (oF_BR Is Nothing)) AndAlso
                oF_BR.IsHandleCreated AndAlso
                Not oF_BR.Disposing AndAlso
                Not oF_BR.IsDisposed AndAlso
                oF_BR.SplitContName.Panel2.Controls.Count > 0 Then
                Return CType(oF_BR.SplitContName.Panel2.Controls(0), AdvancedDataGridView.TreeGridView)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, KeyXmlConfig_Critere, MessageBoxButtons.OK, MessageBoxIcon.None)
            Return Nothing
        End Try
    End Function

    Public Function ReturnNamesOfFormsDependingHolder() As String Implements IPlugin.ReturnNamesOfFormsDependingHolder
        Return String.Empty
    End Function

    ''' <summary>
    ''' Reports only the current sub-plugin index followed by the default separator, with no display
    ''' name.
    ''' </summary>
    Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin
        Return CStr(IndexOfSubPlugin) & Const_Separator_Default
    End Function


    ''' <summary>
    ''' Switches to sub-plugin 1 to 4 by checking that sub-plugin's option box with the shared flag
    ''' raised and then calling its matching Check method with False; other indexes do nothing. Any
    ''' exception lowers the flag and is reported through the message dialog.
    ''' </summary>
    Public Sub SelectSubMainPlugin(iIndexOfSubPlugin As Integer) Implements IPlugin.SelectSubMainPlugin
        Try
            Select Case iIndexOfSubPlugin
                Case 1
                    bGlobalInProgress = True
                    oF_BR.Check_BR_ByCat_Consolidated.CheckState = CheckState.Checked
                    bGlobalInProgress = False
                    oF_BR.Btn_BR_Grid_Check(False)

                Case 2
                    bGlobalInProgress = True
                    oF_BR.Check_BR_ByCat_AddZeroWithValue.CheckState = CheckState.Checked
                    bGlobalInProgress = False
                    oF_BR.Btn_BR_ByPeriod_Check(False)

                Case 3
                    bGlobalInProgress = True
                    oF_BR.Check_BR_ByCategoryPeriod_DisplayCategoryPerCat.CheckState = CheckState.Checked
                    bGlobalInProgress = False
                    oF_BR.Btn_BR_ByCategoryPeriod_Check(False)

                Case 4
                    bGlobalInProgress = True
                    oF_BR.Check_BR_ByCategory_ShowForecast.CheckState = CheckState.Checked
                    bGlobalInProgress = False
                    oF_BR.Btn_BR_ByCategory_Check(False)
            End Select
        Catch ex As Exception
            bGlobalInProgress = False
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, KeyXmlConfig_Critere, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Public Function ReturnRanking() As String Implements IPlugin.ReturnRanking
        ' The ranking is the loading-wait resource string.
        Return Resources_Wait_Msg_LoadingPlugins
    End Function

    ''' <summary>
    ''' Wraps the multi-account state, as the true or false token, between the opening and closing
    ''' markers; ApplyParameters accepts the same tokens for its multi-account entry.
    ''' </summary>
    Public Function ReturnPluginSelectToShow() As String Implements IPlugin.ReturnPluginSelectToShow
        Return String.Concat(Const_X_Porte_Ouvrante_BudgetReal,
                             If(EnableMultiAccount, BddMod.Get_BoolToSQL(True), BddMod.Get_BoolToSQL(False)),
                             Const_X_Porte_Fermante)
    End Function

    Function ReturnMultiModeTicking() As Boolean Implements IPlugin.ReturnMultiModeTicking
        ' Multi-mode ticking is not supported: False is reported here, and ApplyMultiModeTicking
        ' does nothing.
        Return False
    End Function

    Sub ApplyMultiModeTicking(oMultiOrSingleMode As Integer, oParameter As Object) Implements IPlugin.ApplyMultiModeTicking
    End Sub

    Public Function ReturnTablesBddAssociated() As String Implements IPlugin.ReturnTablesBddAssociated
        ' Names the two associated tables, joined by the default separator.
        Return Master_DB_Table_Support & Const_Separator_Default & CurrencyFR_DB_Table_Support
    End Function


    Public Function OpenForm1(oOpeningType As Object, oHandleParent As IntPtr, Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm1
        ' None of the three form openers opens anything; each returns Nothing.
        Return Nothing
    End Function

    Public Function OpenForm2(oOpeningType As Object, oHandleParent As IntPtr, Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm2
        Return Nothing
    End Function

    Public Function OpenForm3(oOpeningType As Object, oHandleParent As IntPtr, Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm3
        Return Nothing
    End Function

    Public Sub ChangeCursor(bExistCursor As Boolean) Implements PluginUIInterface.IPlugin.ChangeCursor
    End Sub

    Public Function ReturnValue(Optional iCase As Integer = 0, Optional Arg() As Object = Nothing) As Object Implements PluginUIInterface.IPlugin.ReturnValue
        ' ReturnValue and ReturnControl ignore their arguments and return Nothing.
        Return Nothing
    End Function

    Public Function ReturnControl(Optional iCase As Integer = 0) As Object Implements PluginUIInterface.IPlugin.ReturnControl
        Return Nothing
    End Function

    Public Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements PluginUIInterface.IPlugin.ReturnIndexOfColumnsCollectionToApply
        ' Returns the fixed pair {1, 1} whatever the form's state.
        Return {1, 1}
    End Function
End Class
