' Embeds a BillBookForm inside a borderless, non-top-level host form and exposes it through the
' IPlugin interface. ReturnPlugin builds the inner form lazily: InitializeOform first ensures the
' parameter keys exist in the shared XML document, then docks the form and applies the saved
' panel, button and column settings. Most later members that touch oForm first check that it
' exists, has a window handle and is not being disposed. Several of them then marshal work onto
' its thread through Invoke. ApplyParameters and ReturnParametersSelected convert the search
' controls to and from a delimited string, toggling the shared BillBookVariable.bGlobalInProgress
' flag around control changes.
Imports System.Reflection
Imports GesFineBdd

Public Class PluginClass
    Inherits Form
    Implements PluginUIInterface.IPlugin

#Region "Dckare"
    ''' <summary>
    ''' Disposed only when Dispose is called with disposing True; the Nothing check lets the form be
    ''' disposed while it was never created.
    ''' </summary>
    Private oComponents As System.ComponentModel.Container = Nothing
    ''' <summary>
    ''' Stays Nothing until ReturnPlugin first calls InitializeOform, so interface calls that guard
    ''' on it do nothing, or return Nothing or an empty string, before that point.
    ''' </summary>
    Dim oForm As BillBookForm 'oForm: Forme à ouvrir
#End Region

#Region "Dispose method"
    ''' <summary>
    ''' Releases oComponents only on explicit disposal, then lets the base Form dispose its child
    ''' controls, which include oForm once InitializeOform has added it to Controls.
    ''' </summary>
    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso (Not oComponents Is Nothing) Then
            oComponents.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
#End Region

#Region "Méthode implémentant les propriétés de l'interface"
    ''' <summary>
    ''' Runs once, from ReturnPlugin. Its order matters: missing XML keys are created before
    ''' anything reads them, the form is embedded before its grids are configured, and event
    ''' handlers are wired only after panel, button and column state are in place.
    ''' </summary>
    Private Sub InitializeOform()
        Dim bGetXml_Boolean, bIsPanel1Collapsed As Boolean
        Dim iMinDifference, iMaxDifference As Integer
        Dim oPropertyField As PropertyInfo
        Dim oType As Type
        Dim stXPathQueryFormat, stKey, stDisplaySynthesis As String

        ' Check, Validate and Correct XML if needed
        stXPathQueryFormat = BddMod.Get_PathXmlSearch
        ' Each missing key in the parameters section is created with a default: both working-day
        ' differences 0, ShowSynthesisTable False, IsPanel1Collapsed True and both display-column
        ' strings empty. Existing values are left untouched.
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stXPathQueryFormat, G_XML_FORM_SECTION_PARAMETERS, G_XML_FORM_KEY_PARAMETERS.WorkingDayMinDifference)) Is Nothing Then BddMod.SetXml_KeyValue(G_XML_FORM_KEY_PARAMETERS.WorkingDayMinDifference, 0, G_XML_FORM_SECTION_PARAMETERS)
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stXPathQueryFormat, G_XML_FORM_SECTION_PARAMETERS, G_XML_FORM_KEY_PARAMETERS.WorkingDayMaxDifference)) Is Nothing Then BddMod.SetXml_KeyValue(G_XML_FORM_KEY_PARAMETERS.WorkingDayMaxDifference, 0, G_XML_FORM_SECTION_PARAMETERS)
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stXPathQueryFormat, G_XML_FORM_SECTION_PARAMETERS, G_XML_FORM_KEY_PARAMETERS.ShowSynthesisTable)) Is Nothing Then BddMod.SetXml_KeyValue(G_XML_FORM_KEY_PARAMETERS.ShowSynthesisTable, False, G_XML_FORM_SECTION_PARAMETERS)
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stXPathQueryFormat, G_XML_FORM_SECTION_PARAMETERS, G_XML_FORM_KEY_PARAMETERS.IsPanel1Collapsed)) Is Nothing Then BddMod.SetXml_KeyValue(G_XML_FORM_KEY_PARAMETERS.IsPanel1Collapsed, True, G_XML_FORM_SECTION_PARAMETERS)
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stXPathQueryFormat, G_XML_FORM_SECTION_PARAMETERS, G_XML_FORM_KEY_PARAMETERS.DisplayColumn)) Is Nothing Then BddMod.SetXml_KeyValue(G_XML_FORM_KEY_PARAMETERS.DisplayColumn, String.Empty, G_XML_FORM_SECTION_PARAMETERS)
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(stXPathQueryFormat, G_XML_FORM_SECTION_PARAMETERS, G_XML_FORM_KEY_PARAMETERS.DisplayColumnSynthesisTable)) Is Nothing Then BddMod.SetXml_KeyValue(G_XML_FORM_KEY_PARAMETERS.DisplayColumnSynthesisTable, String.Empty, G_XML_FORM_SECTION_PARAMETERS)

        ' Initialisation design window
        oForm = New BillBookForm
        ' This size is only initial; Dock Fill below stretches the form to the host's client area.
        oForm.Size = New Size(1600, 600)
        ' Layout is suspended while the child is added and docked. ResumeLayout(False) re-enables
        ' layout without forcing an immediate pass.
        Me.SuspendLayout()
        ' A Form must have TopLevel False before it can be added to another control's Controls
        ' collection; otherwise Controls.Add throws.
        oForm.TopLevel = False
        oForm.FormBorderStyle = FormBorderStyle.None
        Me.Controls.Add(oForm)
        oForm.Dock = DockStyle.Fill
        Me.ResumeLayout(False)

        ' Flag som référence pour arrêter les event
        oType = oForm.GetMainGrid().GetType()
        ' Looks up a non-public instance property on the grid's runtime type by the name in
        ' G_X_BBM_STR_IN_PROGRESS and sets it to True before any handlers are wired. If no such
        ' property exists, GetProperty returns Nothing and the SetValue call throws.
        oPropertyField = oType.GetProperty(G_X_BBM_STR_IN_PROGRESS, BindingFlags.Instance Or BindingFlags.NonPublic)
        oPropertyField.SetValue(oForm.GetMainGrid(), True, Nothing)

        ' GET XML Parameters
        iMinDifference = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, G_XML_FORM_KEY_PARAMETERS.WorkingDayMinDifference, G_XML_FORM_SECTION_PARAMETERS)
        ' Only values from 100 to 200 inclusive are kept: 150 stays, while 0 or 250 is rewritten
        ' to 0 in the XML. The local variable is not updated and is not used again here.
        ' ReloadDateToday reads the stored value afresh.
        If iMinDifference > 200 OrElse iMinDifference < 100 Then BddMod.SetXml_KeyValue(G_XML_FORM_KEY_PARAMETERS.WorkingDayMinDifference, 0, G_XML_FORM_SECTION_PARAMETERS)
        iMaxDifference = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, G_XML_FORM_KEY_PARAMETERS.WorkingDayMaxDifference, G_XML_FORM_SECTION_PARAMETERS)
        ' Same 100 to 200 rule, applied to the maximum difference key.
        If iMaxDifference > 200 OrElse iMaxDifference < 100 Then BddMod.SetXml_KeyValue(G_XML_FORM_KEY_PARAMETERS.WorkingDayMaxDifference, 0, G_XML_FORM_SECTION_PARAMETERS)

        ' Set Column frozen if required + set columns order
        ColumnDefault.TCP = BddMod.DGV_Reset_DisplayColumn(oForm.GetMainGrid().Columns, oForm.GetIdColumn().Index)
        If Not BddMod.DGV_Ctrl_DisplayColumn(oForm.GetMainGrid().Columns.Count, BddMod.GetXml_KeyString(BddMod.XmlDocReference, G_XML_FORM_KEY_PARAMETERS.DisplayColumn, G_XML_FORM_SECTION_PARAMETERS)) Then BddMod.SetXml_KeyValue(G_XML_FORM_KEY_PARAMETERS.DisplayColumn, ColumnDefault.TCP, G_XML_FORM_SECTION_PARAMETERS)
        ColumnDefault.TCPSynthesis = BddMod.DGV_Reset_DisplayColumn(oForm.GetSynthesisGrid().Columns, -1)
        If Not BddMod.DGV_Ctrl_DisplayColumn(oForm.GetSynthesisGrid().Columns.Count, BddMod.GetXml_KeyString(BddMod.XmlDocReference, G_XML_FORM_KEY_PARAMETERS.DisplayColumnSynthesisTable, G_XML_FORM_SECTION_PARAMETERS)) Then BddMod.SetXml_KeyValue(G_XML_FORM_KEY_PARAMETERS.DisplayColumnSynthesisTable, ColumnDefault.TCPSynthesis, G_XML_FORM_SECTION_PARAMETERS)

        ' Set PanelCollapsed
        bGetXml_Boolean = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, G_XML_FORM_KEY_PARAMETERS.ShowSynthesisTable, G_XML_FORM_SECTION_PARAMETERS)
        ' Both flags come from keys guaranteed to exist by the defaults written above.
        ' ShowSynthesisTable drives the synthesis grid's visibility and its button state, while
        ' IsPanel1Collapsed drives the search split and the search button.
        bIsPanel1Collapsed = BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, G_XML_FORM_KEY_PARAMETERS.IsPanel1Collapsed, G_XML_FORM_SECTION_PARAMETERS)
        oForm.GetSynthesisGrid().Visible = bGetXml_Boolean
        oForm.GetSearchSplit().Panel1Collapsed = bIsPanel1Collapsed
        ' MainSplit's first panel collapses only when SearchSplit's first panel is
        ' collapsed and the synthesis grid is hidden. Collapsed True with synthesis False
        ' gives True; every other combination gives False.
        If bIsPanel1Collapsed AndAlso bGetXml_Boolean = False Then
            oForm.GetMainSplit().Panel1Collapsed = True
        Else
            oForm.GetMainSplit().Panel1Collapsed = False
        End If
        ' The search button mirrors the search panel: a collapsed panel gives Unchecked, a shown
        ' panel gives Checked.
        If bIsPanel1Collapsed Then
            oForm.GetSearchButton().CheckState = CheckState.Unchecked
        Else
            oForm.GetSearchButton().CheckState = CheckState.Checked
        End If

        ' Set synthemenu checked if required
        If bGetXml_Boolean Then
            oForm.GetSynthesisButton().CheckState = CheckState.Checked
        Else
            oForm.GetSynthesisButton().CheckState = CheckState.Unchecked
        End If

        ' Set display columns
        stKey = BddMod.GetXml_KeyString(BddMod.XmlDocReference, G_XML_FORM_KEY_PARAMETERS.DisplayColumn, G_XML_FORM_SECTION_PARAMETERS)
        stDisplaySynthesis = BddMod.GetXml_KeyString(BddMod.XmlDocReference, G_XML_FORM_KEY_PARAMETERS.DisplayColumnSynthesisTable, G_XML_FORM_SECTION_PARAMETERS)
        BddMod.DGV_Apply_DisplayColumn(oForm.GetMainGrid().Columns, stKey, False)
        BddMod.DGV_Apply_DisplayColumn(oForm.GetSynthesisGrid().Columns, stDisplaySynthesis, False)

        ' Handlers are wired first, then translation and presentation run on the form, all after
        ' the grid and panel state are set.
        oForm.Handler_F_BBM()
        oForm.Translate_F_BBM(oForm)
        oForm.Presentation_F_BBM(oForm)

        ' The help file path is read with an empty section name, unlike the other keys, which use
        ' the parameters section.
        oForm.GetHelpProvider().HelpNamespace = BddMod.GetXml_KeyString(BddMod.XmlDocReference, G_XML_FORM_KEY_PARAMETERS.Help, String.Empty)

        ' Diffusion de la Form à travers le plugin
        oForm.Show()

        ' fenetre par defaut
        Me.FormBorderStyle = FormBorderStyle.None
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.TopLevel = False
        Me.Visible = True
    End Sub
#End Region

#Region "Méthode implémentant les subs de l'interface"
    ''' <summary>
    ''' The first call builds the embedded form; later calls return the same instance without
    ''' rebuilding.
    ''' </summary>
    Public Function ReturnPlugin() As Form Implements PluginUIInterface.IPlugin.ReturnPlugin
        If oForm Is Nothing Then InitializeOform()

        Return Me
    End Function

    ''' <summary>
    ''' The guard is needed because Invoke requires a created handle and fails on a disposed
    ''' control. Invoke runs each delegate synchronously on oForm's thread: parameters load first,
    ''' then the main load with the Integer converted to the RefreshType enum.
    ''' </summary>
    Public Sub LoadDataAll(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataAll
        If Not oForm Is Nothing AndAlso oForm.IsHandleCreated AndAlso Not oForm.Disposing AndAlso Not oForm.IsDisposed Then
            oForm.Invoke(oForm.LoadParameterDelegate)
            oForm.Invoke(oForm.LoadMainDelegate, CType(oRefreshType, BddMod.RefreshType))
        End If
    End Sub

    ''' <summary>
    ''' Runs only the main load, skipping the parameter load.
    ''' </summary>
    Public Sub LoadData1(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData1
        If Not oForm Is Nothing AndAlso oForm.IsHandleCreated AndAlso Not oForm.Disposing AndAlso Not oForm.IsDisposed Then oForm.Invoke(oForm.LoadMainDelegate, CType(oRefreshType, BddMod.RefreshType))
    End Sub

    ''' <summary>
    ''' Same two-step sequence as LoadDataAll: parameters, then the main load.
    ''' </summary>
    Public Sub LoadData2(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData2
        If Not oForm Is Nothing AndAlso oForm.IsHandleCreated AndAlso Not oForm.Disposing AndAlso Not oForm.IsDisposed Then
            oForm.Invoke(oForm.LoadParameterDelegate)
            oForm.Invoke(oForm.LoadMainDelegate, CType(oRefreshType, BddMod.RefreshType))
        End If
    End Sub

    Public Sub LoadDataNo(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataNo
        ' Nothing
    End Sub

    ''' <summary>
    ''' Both delegates receive oForm itself as their argument and run on its thread, translation
    ''' before presentation.
    ''' </summary>
    Public Sub ReloadUserInterface() Implements PluginUIInterface.IPlugin.ReloadUserInterface
        If Not oForm Is Nothing AndAlso oForm.IsHandleCreated AndAlso Not oForm.Disposing AndAlso Not oForm.IsDisposed Then
            oForm.Invoke(oForm.Translate_F_BBMDelegate, oForm)
            oForm.Invoke(oForm.Presentation_F_BBMDelegate, oForm)
        End If
    End Sub

    ''' <summary>
    ''' Assigns the date pickers directly, without Invoke, so it must be called on the thread that
    ''' owns oForm.
    ''' </summary>
    Public Sub ReloadDateToday() Implements PluginUIInterface.IPlugin.ReloadDateToday
        Dim iMinDifference, iMaxDifference As Integer

        If Not oForm Is Nothing AndAlso oForm.IsHandleCreated AndAlso Not oForm.Disposing AndAlso Not oForm.IsDisposed Then
            ' Si et slmt si cmp recherche par date
            If oForm.GetDateMaxComboBox().SelectedIndex > 0 Then
                iMinDifference = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, G_XML_FORM_KEY_PARAMETERS.WorkingDayMinDifference, G_XML_FORM_SECTION_PARAMETERS)
                iMaxDifference = BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, G_XML_FORM_KEY_PARAMETERS.WorkingDayMaxDifference, G_XML_FORM_SECTION_PARAMETERS)
                BddMod.Get_DateMaxDTP(oForm.GetMinDatePicker(), CType(iMinDifference, BddMod.CalendarDateMinFromDateMax), oForm.GetMaxDatePicker(), CType(iMaxDifference, BddMod.CalendarDateMaxFromToday), BillBookVariable.bGlobalInProgress, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes True, False to the erase delegate, whereas ApplyParameters passes False, True.
    ''' </summary>
    Public Sub ResetData() Implements PluginUIInterface.IPlugin.ResetData
        If Not oForm Is Nothing AndAlso oForm.IsHandleCreated AndAlso Not oForm.Disposing AndAlso Not oForm.IsDisposed Then
            oForm.Invoke(oForm.BillBookSearchEraseDelegate, True, False)
        End If
    End Sub

    ''' <summary>
    ''' Expected format: groups separated by ';', each "section|extra/key=value,key=value". Only
    ''' groups whose trimmed text before the first '|' equals G_XML_FORM_SECTION_PARAMETERS are
    ''' applied. Text after a second '/' or a second '=' is ignored, so a value containing ';',
    ''' '/', ',' or '=' is cut at that character. Example: "&lt;section&gt;/State=2,Teacher=14"
    ''' sets MinDateComboBox to 2 and KindComboBox to 14. Controls are assigned directly, not through
    ''' Invoke, so the call must come on the thread that owns oForm.
    ''' </summary>
    Public Sub ApplyParameters(ByVal stParameters As String) Implements PluginUIInterface.IPlugin.ApplyParameters
        Dim stParameterGroup, stParameter, stParameterDisplayer As String()
        Dim stValue As String
        Dim stParameterGroupKeyValue As String()
        Dim stKeyValue As String
        Dim stParameterKeyValue As String()

        Try
            ' checker nothing
            If Not oForm Is Nothing AndAlso oForm.IsHandleCreated AndAlso Not oForm.Disposing AndAlso Not oForm.IsDisposed Then
                ' In Visual Basic, comparing a string with Nothing treats Nothing as an empty
                ' string, so a Nothing or empty argument skips all processing.
                If stParameters <> Nothing AndAlso stParameters <> String.Empty AndAlso stParameters <> String.Empty Then
                    ' Checker parameter from xml 
                    If BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, G_XML_FORM_KEY_PARAMETERS.IsPanel1Collapsed, G_XML_FORM_SECTION_PARAMETERS) = True Then oForm.Invoke(oForm.BillBookSearchDelegate, False)
                    oForm.Invoke(oForm.BillBookSearchEraseDelegate, False, True)

                    ' Départ du traitement avec les champs avec des [;]
                    stParameterGroup = stParameters.Split(";"c)
                    For Each stValue In stParameterGroup
                        ' Split clé par rapport à [/]
                        stParameter = stValue.Split("/"c)
                        stParameterDisplayer = stParameter(0).Trim().Split("|"c)

                        If stParameterDisplayer(0).Trim = G_XML_FORM_SECTION_PARAMETERS Then
                            ' Parameter from grpbxSearch
                            If stParameter.Length > 1 Then
                                stParameterGroupKeyValue = stParameter(1).Trim().Split(","c)

                                ' Liste des objets
                                For Each stKeyValue In stParameterGroupKeyValue
                                    stParameterKeyValue = stKeyValue.Split("="c)

                                    ' A pair with no '=' is skipped. Keys are trimmed, and a key
                                    ' matching no case falls into Case Else, where it only toggles
                                    ' the flag.
                                    If stParameterKeyValue.Length > 1 Then
                                        Select Case stParameterKeyValue(0).Trim()
                                            Case G_XML_FORM_SECTION_SEARCHCONTROL.State
                                                ' The flag is True while the combo and picker
                                                ' change, then False again before Get_DateMinDTP
                                                ' receives it. For example, "State=3" sets
                                                ' MinDateComboBox to 3, unchecks the minimum picker
                                                ' and recomputes it with enum value 3.
                                                BillBookVariable.bGlobalInProgress = True
                                                ' A non-numeric value makes CInt throw; the Catch
                                                ' below then reports the error, and the pairs after
                                                ' it are not applied.
                                                oForm.GetDateMinComboBox().SelectedValue = CInt(stParameterKeyValue(1).Trim())
                                                oForm.GetMinDatePicker().Checked = False
                                                BillBookVariable.bGlobalInProgress = False
                                                BddMod.Get_DateMinDTP(oForm.GetMinDatePicker(), CType(CInt(stParameterKeyValue(1).Trim()), BddMod.CalendarDateMinFromDateMax), oForm.GetMaxDatePicker(), BillBookVariable.bGlobalInProgress, False)
                                            Case G_XML_FORM_SECTION_SEARCHCONTROL.StateEnd
                                                BillBookVariable.bGlobalInProgress = True
                                                ' Same pattern as State, but applied to the maximum
                                                ' combo and picker.
                                                oForm.GetDateMaxComboBox().SelectedValue = CInt(stParameterKeyValue(1).Trim())
                                                oForm.GetMaxDatePicker().Checked = False
                                                BillBookVariable.bGlobalInProgress = False
                                                ' The minimum side is recomputed from MinDateComboBox's
                                                ' current value, so a State pair must come before
                                                ' StateEnd in the string for both to take effect.
                                                ' ReturnParametersSelected writes State or StartDate
                                                ' first.
                                                BddMod.Get_DateMaxDTP(oForm.GetMinDatePicker(), CType(CInt(oForm.GetDateMinComboBox().SelectedValue), BddMod.CalendarDateMinFromDateMax), oForm.GetMaxDatePicker(), CType(CInt(stParameterKeyValue(1).Trim()), BddMod.CalendarDateMaxFromToday), BillBookVariable.bGlobalInProgress, False)
                                            Case Else
                                                ' In this branch the flag stays True across the
                                                ' whole direct assignment, then is cleared after the
                                                ' inner Select.
                                                BillBookVariable.bGlobalInProgress = True
                                                Select Case stParameterKeyValue(0).Trim()
                                                    Case G_XML_FORM_SECTION_SEARCHCONTROL.StartDate
                                                        ' Explicit dates are parsed by FormatDate_BddToDate,
                                                        ' the counterpart of FormatDate_DateToBdd used in
                                                        ' ReturnParametersSelected. The picker is checked
                                                        ' after its value is set.
                                                        oForm.GetMinDatePicker().Value = BddMod.FormatDate_BddToDate(stParameterKeyValue(1).Trim())
                                                        oForm.GetMinDatePicker().Checked = True
                                                    Case G_XML_FORM_SECTION_SEARCHCONTROL.EndDate
                                                        oForm.GetMaxDatePicker().Value = BddMod.FormatDate_BddToDate(stParameterKeyValue(1).Trim())
                                                        oForm.GetMaxDatePicker().Checked = True
                                                    Case G_XML_FORM_SECTION_SEARCHCONTROL.BillBook
                                                        ' BillBook and EncouragementFilter are stored as
                                                        ' SelectedIndex, not SelectedValue, matching what
                                                        ' ReturnParametersSelected writes. An index outside
                                                        ' the item range throws and lands in the Catch.
                                                        oForm.GetAmountComboBox().SelectedIndex = CInt(stParameterKeyValue(1).Trim())
                                                    Case G_XML_FORM_SECTION_SEARCHCONTROL.QuantityFrom
                                                        ' CDec parses with the current culture, as the &
                                                        ' concatenation in ReturnParametersSelected formats
                                                        ' with it. A value outside the up-down's Minimum to
                                                        ' Maximum range throws.
                                                        oForm.GetAmountUpDown().Value = CDec(stParameterKeyValue(1).Trim())
                                                    Case G_XML_FORM_SECTION_SEARCHCONTROL.EncouragementFilter
                                                        oForm.GetAmountTwoComboBox().SelectedIndex = CInt(stParameterKeyValue(1).Trim())
                                                    Case G_XML_FORM_SECTION_SEARCHCONTROL.QuantityToRemind
                                                        oForm.GetAmountTwoUpDown().Value = CDec(stParameterKeyValue(1).Trim())
                                                    Case G_XML_FORM_SECTION_SEARCHCONTROL.SampleModel
                                                        oForm.GetTextBox1().Text = stParameterKeyValue(1).Trim()
                                                    Case G_XML_FORM_SECTION_SEARCHCONTROL.Teacher
                                                        ' Teacher and Customer are matched through
                                                        ' SelectedValue, so the value must be one of the
                                                        ' combo's bound values.
                                                        oForm.GetKindComboBox().SelectedValue = CInt(stParameterKeyValue(1).Trim())
                                                    Case G_XML_FORM_SECTION_SEARCHCONTROL.Customer
                                                        oForm.GetKindTcComboBox().SelectedValue = CInt(stParameterKeyValue(1).Trim())
                                                End Select
                                                BillBookVariable.bGlobalInProgress = False
                                        End Select
                                    End If
                                Next
                            End If
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            ' Clears the shared flag so a failure partway through an assignment does not leave it
            ' set. The message and stack trace are shown, with the section name as the caption.
            BillBookVariable.bGlobalInProgress = False
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, G_XML_FORM_SECTION_PARAMETERS, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Builds "key&lt;sep&gt;value" pairs joined by the seperatorkeyparameters constant, with no
    ''' section head. ApplyParameters reads such text only after a "section/" prefix, and it splits
    ''' on ',' and '='.
    ''' </summary>
    Public Function ReturnParametersSelected() As String Implements PluginUIInterface.IPlugin.ReturnParametersSelected
        Dim stOthers, stDate As String

        If Not oForm Is Nothing AndAlso oForm.IsHandleCreated AndAlso Not oForm.Disposing AndAlso Not oForm.IsDisposed Then
            ' An explicit date is written only when the combo value is 0 and the picker is
            ' checked. Otherwise the combo value is written, so combo 0 with an unchecked picker
            ' gives State with value 0.
            If CInt(oForm.GetDateMinComboBox().SelectedValue) = 0 AndAlso oForm.GetMinDatePicker().Checked Then
                stDate = G_XML_FORM_SECTION_SEARCHCONTROL.StartDate & G_XML_FORM_SECTION_SEARCHCONTROL.seperatorkeyvalue & BddMod.FormatDate_DateToBdd(oForm.GetMinDatePicker().Value)
            Else
                stDate = G_XML_FORM_SECTION_SEARCHCONTROL.State & G_XML_FORM_SECTION_SEARCHCONTROL.seperatorkeyvalue & CInt(oForm.GetDateMinComboBox().SelectedValue)
            End If
            ' Same rule for the maximum side, choosing between EndDate and StateEnd.
            If CInt(oForm.GetDateMaxComboBox().SelectedValue) = 0 AndAlso oForm.GetMaxDatePicker().Checked Then
                stOthers = G_XML_FORM_SECTION_SEARCHCONTROL.EndDate & G_XML_FORM_SECTION_SEARCHCONTROL.seperatorkeyvalue & BddMod.FormatDate_DateToBdd(oForm.GetMaxDatePicker().Value)
            Else
                stOthers = G_XML_FORM_SECTION_SEARCHCONTROL.StateEnd & G_XML_FORM_SECTION_SEARCHCONTROL.seperatorkeyvalue & CInt(oForm.GetDateMaxComboBox().SelectedValue)
            End If

            ' Fixed order: minimum date, maximum date, BillBook, QuantityFrom,
            ' EncouragementFilter, QuantityToRemind, SampleModel, Teacher, Customer. CInt of a
            ' Nothing SelectedValue gives 0.
            Return (stDate & G_XML_FORM_SECTION_SEARCHCONTROL.seperatorkeyparameters & stOthers & G_XML_FORM_SECTION_SEARCHCONTROL.seperatorkeyparameters & G_XML_FORM_SECTION_SEARCHCONTROL.BillBook & G_XML_FORM_SECTION_SEARCHCONTROL.seperatorkeyvalue & oForm.GetAmountComboBox().SelectedIndex & G_XML_FORM_SECTION_SEARCHCONTROL.seperatorkeyparameters & G_XML_FORM_SECTION_SEARCHCONTROL.QuantityFrom & G_XML_FORM_SECTION_SEARCHCONTROL.seperatorkeyvalue & oForm.GetAmountUpDown().Value & G_XML_FORM_SECTION_SEARCHCONTROL.seperatorkeyparameters & G_XML_FORM_SECTION_SEARCHCONTROL.EncouragementFilter & G_XML_FORM_SECTION_SEARCHCONTROL.seperatorkeyvalue & oForm.GetAmountTwoComboBox().SelectedIndex & G_XML_FORM_SECTION_SEARCHCONTROL.seperatorkeyparameters & G_XML_FORM_SECTION_SEARCHCONTROL.QuantityToRemind & G_XML_FORM_SECTION_SEARCHCONTROL.seperatorkeyvalue & oForm.GetAmountTwoUpDown().Value & G_XML_FORM_SECTION_SEARCHCONTROL.seperatorkeyparameters & G_XML_FORM_SECTION_SEARCHCONTROL.SampleModel & G_XML_FORM_SECTION_SEARCHCONTROL.seperatorkeyvalue & oForm.GetTextBox1().Text & G_XML_FORM_SECTION_SEARCHCONTROL.seperatorkeyparameters & G_XML_FORM_SECTION_SEARCHCONTROL.Teacher & G_XML_FORM_SECTION_SEARCHCONTROL.seperatorkeyvalue & CInt(oForm.GetKindComboBox().SelectedValue) & G_XML_FORM_SECTION_SEARCHCONTROL.seperatorkeyparameters & G_XML_FORM_SECTION_SEARCHCONTROL.Customer & G_XML_FORM_SECTION_SEARCHCONTROL.seperatorkeyvalue & CInt(oForm.GetKindTcComboBox().SelectedValue))
        End If

        ' Returned when the form is not yet built or is being disposed.
        Return String.Empty
    End Function

    ''' <summary>
    ''' No saved parameters are kept; DefineParametersSaved below ignores its input.
    ''' </summary>
    Public Function ReturnParametersSaved(ByVal iIndexOfSubPlugin As Integer) As String Implements PluginUIInterface.IPlugin.ReturnParametersSaved
        Return String.Empty
    End Function

    Public Sub DefineParametersSaved(ByVal iIndexOfSubPlugin As Integer, ByVal stParameters As String) Implements PluginUIInterface.IPlugin.DefineParametersSaved
        ' Vide: Stock si multiple plugin sont présent
    End Sub

    ''' <summary>
    ''' Delegates row selection to DGV_Get_DataRowSelected with the main grid, the billbook id
    ''' column name and 0.
    ''' </summary>
    Public Function ReturnSelectedItem() As Object Implements PluginUIInterface.IPlugin.ReturnSelectedItem
        If Not oForm Is Nothing AndAlso oForm.IsHandleCreated AndAlso Not oForm.Disposing AndAlso Not oForm.IsDisposed Then Return BddMod.DGV_Get_DataRowSelected(oForm.GetMainGrid(), G_DT_FORM_CMP_TERM_BILLBOOK_ID, 0)
        Return Nothing
    End Function

    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements PluginUIInterface.IPlugin.ReturnCheckedItem
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the Rows collection of the G_DT_BBM table in the shared data set, which holds the
    ''' whole table regardless of any grid view.
    ''' </summary>
    Public Function ReturnAllItems() As Object Implements PluginUIInterface.IPlugin.ReturnAllItems
        If Not oForm Is Nothing AndAlso oForm.IsHandleCreated AndAlso Not oForm.Disposing AndAlso Not oForm.IsDisposed Then Return BddMod.oDataSetMain.Tables(G_DT_BBM).Rows

        Return Nothing
    End Function

    ''' <summary>
    ''' Hands the main grid control itself to the caller.
    ''' </summary>
    Public Function ReturnControlOfItems() As Object Implements PluginUIInterface.IPlugin.ReturnControlOfItems
        If Not oForm Is Nothing AndAlso oForm.IsHandleCreated AndAlso Not oForm.Disposing AndAlso Not oForm.IsDisposed Then Return oForm.GetMainGrid()
        Return Nothing
    End Function

    ''' <summary>
    ''' The remaining identity members return fixed constants and do not depend on oForm being
    ''' built.
    ''' </summary>
    Public Function ReturnNamesOfFormsDependingHolder() As String Implements PluginUIInterface.IPlugin.ReturnNamesOfFormsDependingHolder
        Return G_FORM_BBM
    End Function

    Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements PluginUIInterface.IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin
        Return String.Empty
    End Function

    Public Sub SelectSubMainPlugin(ByVal iIndexOfSubPlugin As Integer) Implements PluginUIInterface.IPlugin.SelectSubMainPlugin
    End Sub

    Public Function ReturnRanking() As String Implements PluginUIInterface.IPlugin.ReturnRanking
        Return G_L_NAME_FORM_RANKING_LEXIC
    End Function

    Public Function ReturnPluginSelectToShow() As String Implements PluginUIInterface.IPlugin.ReturnPluginSelectToShow
        Return G_L_NAME_PLUGIN_SELECT
    End Function

    ''' <summary>
    ''' Multi-selection ticking is not supported; ApplyMultiModeTicking below ignores its arguments.
    ''' </summary>
    Public Function ReturnMultiModeTicking() As Boolean Implements PluginUIInterface.IPlugin.ReturnMultiModeTicking
        Return False
    End Function

    Public Sub ApplyMultiModeTicking(ByVal oMultiOrSingleMode As Integer, ByVal oParameter As Object) Implements PluginUIInterface.IPlugin.ApplyMultiModeTicking
    End Sub

    ''' <summary>
    ''' Names the database tables associated with this plugin through a fixed constant.
    ''' </summary>
    Public Function ReturnTablesBddAssociated() As String Implements PluginUIInterface.IPlugin.ReturnTablesBddAssociated
        Return G_BDD_TABLES_BBM
    End Function

#Region "DéLEGUER AU TRAVERS DES PlUGINS VERS LES. FORMS"
#Region "Méthode permettant de renvoyer une form diffusé par le sous-plugin"
    ''' <summary>
    ''' Requires exactly six arguments, in this order: transaction, cursor flag, pagination flag,
    ''' multi-selection flag, selected row index and auto-size flag. Any other count returns Nothing
    ''' without opening a form. The Object values are converted implicitly on assignment.
    ''' </summary>
    Public Function OpenForm1(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm1
        Dim tp As BddMod.TransactionPeriodic
        Dim bPagination As Boolean
        Dim bExistCursor As Boolean
        Dim bMultiSelection As Boolean
        Dim iRowIndexSelected As Decimal
        Dim bAutoSize As Boolean
        Dim oFormTCP As F_TCP

        Try
            If Arg.Length = 6 Then
                oFormTCP = New F_TCP
                With oFormTCP
                    ' The opening type is stored on the form before the Select below reads it
                    ' back.
                    .eFormType = oOpeningType
                    .oHandleParent = oHandleParent
                    tp = Arg(0)
                    bExistCursor = Arg(1)
                    bPagination = Arg(2)
                    bMultiSelection = Arg(3)
                    iRowIndexSelected = Arg(4)
                    bAutoSize = Arg(5)

                    ' Add passes only the transaction. Modification and Duplicate share ModifyCopy
                    ' with all six values, and any other type opens nothing.
                    Select Case .eFormType
                        Case BddMod.FormType.Add
                            .Add(tp)
                        Case BddMod.FormType.Modification, BddMod.FormType.Duplicate
                            .ModifyCopy(tp, bExistCursor, bPagination, bMultiSelection, iRowIndexSelected, bAutoSize)
                    End Select
                End With
                ' The value taken from Arg(0) is returned even when the opening type matched no
                ' case.
                Return tp
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' Afichage permatan erreur
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, G_XML_FORM_SECTION_PARAMETERS, MessageBoxButtons.OK, MessageBoxIcon.None)
            ' Any exception, including a failed conversion of an argument, is reported and yields
            ' Nothing.
            Return Nothing
        End Try
    End Function

#Region "OpenForm2(...)"
    ''' <summary>
    ''' Only OpenForm1 opens a form; this and OpenForm3 always return Nothing.
    ''' </summary>
    Public Function OpenForm2(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm2
        Return Nothing
    End Function
#End Region

#Region "OpenForm3(...)"
    Public Function OpenForm3(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm3
        Return Nothing
    End Function
#End Region
#End Region

#Region "Déléguer la gestion du curseur aux* Forms"
    ''' <summary>
    ''' Cursor changes are not handled by this plugin.
    ''' </summary>
    Public Sub ChangeCursor(ByVal bExistCursor As Boolean) Implements PluginUIInterface.IPlugin.ChangeCursor
    End Sub
#End Region

#Region "Méthode permettant d'envoyer des valeurs aux* forms associées hérite du plugin"
    ''' <summary>
    ''' No values are provided to associated forms; it returns Nothing for every case.
    ''' </summary>
    Public Function ReturnValue(Optional ByVal iCase As Integer = 0, Optional ByVal Arg() As Object = Nothing) As Object Implements PluginUIInterface.IPlugin.ReturnValue
        Return Nothing
    End Function
#End Region

#Region "Méthode permettant d'envoyer des controls aux* Forms"
    ''' <summary>
    ''' No controls are provided; it returns Nothing for every case.
    ''' </summary>
    Public Function ReturnControl(Optional ByVal iCase As Integer = 0) As Object Implements PluginUIInterface.IPlugin.ReturnControl
        Return Nothing
    End Function

    Public Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements PluginUIInterface.IPlugin.ReturnIndexOfColumnsCollectionToApply
        ' Returns a new two-element array with both entries set to 1 on every call.
        Return New Integer() {1, 1}
    End Function
#End Region
#End Region
#End Region
End Class
