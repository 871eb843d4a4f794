' Hosts an F_ABM form inside this plugin form and exposes it to a host program through the IPlugin
' members. ReturnPlugin builds everything once through Init, which seeds missing settings in
' XmlDocReference with defaults, validates them, and applies them to the embedded form's grids,
' panels and buttons before showing it. Most other members first check that the form exists, has a
' handle and is not disposed, then run its delegates through Invoke. ApplyParameters reads a
' delimited parameter string into search controls and the shared fields bGlobalInProgress,
' dBankStatement, iIdCB and iIdCheckBook. ReturnParametersSelected builds a similar string back
' from those controls and fields.
Imports System.Text.Encoding
Imports System.Globalization.CultureInfo

Imports GesFineBdd.BddMod
Imports GesFineClass.GesFineClass
Imports GesFineMsg.FormMsg
Imports GesFineIcon.IconMod
Imports PluginUIInterface

Partial Public Class PluginClass
    Implements IPlugin

    'PluginMainForm
    Private F_ABMReference As F_ABM

#Region "Default value"
    'Interface de sélection
    Private Sub Init()
        ' Runs once, from ReturnPlugin. The order matters: settings are seeded, then the form is
        ' created and embedded, then settings are validated and applied, and only then is the form
        ' shown. Each later read in this method relies on the seeding step having created its
        ' node.
        Dim bHideSearch, bConsultToAddNew As Boolean
        Dim iLevelMaxEvolution, iParam1, iParam2 As Integer
        Dim ieControlItemIndex As Reflection.PropertyInfo
        Dim oTypeControl As Type
        Dim stColumnsToApply, stColumnToHideInSynthesis As String
        ' The path is a format string with two placeholders. Each check below fills it with the
        ' section key and one setting key, and tests whether that node exists.
        Dim stPathReturnXml As String = Get_PathXmlSearch()

        ' Each missing setting gets a default, and existing values are left as they are. For
        ' example, an absent node for the first key becomes 0, and the key written with 35 later
        ' feeds Display_Zone12.
        If (XmlDocReference.SelectSingleNode(String.Format(stPathReturnXml, g.ap(2123067042), g.ap(2123067080))) Is Nothing) Then SetXml_KeyValue(g.ap(2123067080), 0, g.ap(2123067042))
        If (XmlDocReference.SelectSingleNode(String.Format(stPathReturnXml, g.ap(2123067042), g.ap(2123067100))) Is Nothing) Then SetXml_KeyValue(g.ap(2123067100), 0, g.ap(2123067042))
        If (XmlDocReference.SelectSingleNode(String.Format(stPathReturnXml, g.ap(2123067042), g.ap(2123067114))) Is Nothing) Then SetXml_KeyValue(g.ap(2123067114), 0, g.ap(2123067042))
        If (XmlDocReference.SelectSingleNode(String.Format(stPathReturnXml, g.ap(2123067042), g.ap(2123067128))) Is Nothing) Then SetXml_KeyValue(g.ap(2123067128), False, g.ap(2123067042))
        If (XmlDocReference.SelectSingleNode(String.Format(stPathReturnXml, g.ap(2123067042), g.ap(2123067137))) Is Nothing) Then SetXml_KeyValue(g.ap(2123067137), True, g.ap(2123067042))
        If (XmlDocReference.SelectSingleNode(String.Format(stPathReturnXml, g.ap(2123067042), g.ap(2123067178))) Is Nothing) Then SetXml_KeyValue(g.ap(2123067178), False, g.ap(2123067042))
        If (XmlDocReference.SelectSingleNode(String.Format(stPathReturnXml, g.ap(2123067042), g.ap(2123067188))) Is Nothing) Then SetXml_KeyValue(g.ap(2123067188), False, g.ap(2123067042))
        If (XmlDocReference.SelectSingleNode(String.Format(stPathReturnXml, g.ap(2123067042), g.ap(2123067216))) Is Nothing) Then SetXml_KeyValue(g.ap(2123067216), 35, g.ap(2123067042))
        If (XmlDocReference.SelectSingleNode(String.Format(stPathReturnXml, g.ap(2123067042), g.ap(2123067237))) Is Nothing) Then SetXml_KeyValue(g.ap(2123067237), String.Empty, g.ap(2123067042))
        If (XmlDocReference.SelectSingleNode(String.Format(stPathReturnXml, g.ap(2123067042), g.ap(2123067251))) Is Nothing) Then SetXml_KeyValue(g.ap(2123067251), String.Empty, g.ap(2123067042))
        ' The sort setting is not seeded. It is read only when its node exists and is passed
        ' through SQLQuoteSecure before being stored in stSortData. When the node is absent,
        ' stSortData is not assigned here.
        If (XmlDocReference.SelectSingleNode(String.Format(stPathReturnXml, g.ap(2123067042), g.ap(2123067288))) IsNot Nothing) Then stSortData = SQLQuoteSecure(GetXml_KeyString(XmlDocReference, g.ap(2123067288), g.ap(2123067042)))

        ' The fixed size is only a starting value, because Dock Fill below resizes the form to fit
        ' this host.
        F_ABMReference = New F_ABM
        F_ABMReference.Size = New Size(1600, 600)

        ' A Form can only be added to another control's Controls collection when TopLevel is
        ' False. Windows Forms raises an exception otherwise, so TopLevel is set before
        ' Controls.Add.
        Me.SuspendLayout()
        F_ABMReference.TopLevel = False
        F_ABMReference.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Controls.Add(F_ABMReference)
        F_ABMReference.Dock = DockStyle.Fill
        Me.ResumeLayout(False)

        oTypeControl = F_ABMReference.DVGDétail.GetType()
        ' A non-public instance property, looked up by the given name, is set to True on the grid
        ' through reflection. The result of GetProperty is used without a Nothing check, so the
        ' name must match a property of that grid type.
        ieControlItemIndex = oTypeControl.GetProperty(g.ap(2123067285), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ieControlItemIndex.SetValue(F_ABMReference.DVGDétail, True, Nothing)
        oTypeControl = F_ABMReference.DVGEcriture.GetType()
        ' The PropertyInfo taken from DVGDétail's type is reused here, so DVGEcriture must be of
        ' that same type or a type derived from it.
        ieControlItemIndex.SetValue(F_ABMReference.DVGEcriture, True, Nothing)
        'Niveau maximum de fils pour récupérer les données pour la synthèse
        iLevelMaxEvolution = GetXml_KeyInteger(XmlDocReference, g.ap(2123067080), g.ap(2123067042))
        ' Only 0 and 1 are accepted. Any other stored value, such as 5 or -1, is written back as
        ' 0. The local variable keeps the value that was read.
        If (iLevelMaxEvolution > 1) OrElse (iLevelMaxEvolution < 0) Then SetXml_KeyValue(g.ap(2123067080), 0, g.ap(2123067042))
        'Calculate minimum value of DateTimePicker from DateTimePicker2 value to avoid cross error
        iParam1 = GetXml_KeyInteger(XmlDocReference, g.ap(2123067100), g.ap(2123067042))
        ' The accepted range is 100 to 200 inclusive. A stored 150 is kept, while 99 or 201 is
        ' rewritten as 0 in the settings. The same rule applies to iParam2 just below.
        If (iParam1 > 200) OrElse (iParam1 < 100) Then SetXml_KeyValue(g.ap(2123067100), 0, g.ap(2123067042))
        'Calculate maximum difference for DateTimePicker from present date to avoid cross error
        iParam2 = GetXml_KeyInteger(XmlDocReference, g.ap(2123067114), g.ap(2123067042))
        If (iParam2 > 200) OrElse (iParam2 < 100) Then SetXml_KeyValue(g.ap(2123067114), 0, g.ap(2123067042))
        ' The default visible-column list is built from DVGDétail's columns, with the index of
        ' DataGridViewTextBoxColumn25 passed as the second argument. It is kept in
        ' ColumnDefault.TC so the saved list can be reset to it.
        ColumnDefault.TC = DGV_Reset_DisplayColumn(F_ABMReference.DVGDétail.Columns, F_ABMReference.DataGridViewTextBoxColumn25.Index)
        ' The saved column list is checked against the current column count of DVGDétail. When
        ' the check fails, the saved list is replaced with the default, so the list read again
        ' below always comes from a passed check or the default.
        If (DGV_Ctrl_DisplayColumn(F_ABMReference.DVGDétail.Columns.Count, GetXml_KeyString(XmlDocReference, g.ap(2123067237), g.ap(2123067042))) = False) Then SetXml_KeyValue(g.ap(2123067237), ColumnDefault.TC, g.ap(2123067042))
        ' The synthesis grid DVGEntête gets its own default, built with -1 instead of a column
        ' index, and its saved list is checked against its own column count.
        ColumnDefault.TCSynthesis = DGV_Reset_DisplayColumn(F_ABMReference.DVGEntête.Columns, -1)
        If (DGV_Ctrl_DisplayColumn(F_ABMReference.DVGEntête.Columns.Count, GetXml_KeyString(XmlDocReference, g.ap(2123067251), g.ap(2123067042))) = False) Then SetXml_KeyValue(g.ap(2123067251), ColumnDefault.TCSynthesis, g.ap(2123067042))
        'Init value with lastest show SaveXml
        bDisplayWithoutTCOld = GetXml_KeyBoolean(XmlDocReference, g.ap(2123067178), g.ap(2123067042))
        bDisplayWithoutTCFutur = GetXml_KeyBoolean(XmlDocReference, g.ap(2123067188), g.ap(2123067042))
        ' When either hide flag is set, Display_Zone12 gets 0 and False. Otherwise it gets the
        ' stored integer setting, which is 35 when seeded, and True.
        If (bDisplayWithoutTCOld = True) OrElse (bDisplayWithoutTCFutur = True) Then
            Display_Zone12(F_ABMReference.SplitContainer5, bDisplayWithoutTCFutur, bDisplayWithoutTCOld, 0, False, bGlobalInProgress)
        Else
            Display_Zone12(F_ABMReference.SplitContainer5, bDisplayWithoutTCFutur, bDisplayWithoutTCOld, GetXml_KeyInteger(XmlDocReference, g.ap(2123067216), g.ap(2123067042)), True, bGlobalInProgress)
        End If
        'Apply parameters below to display or not zone of search
        bHideSearch = GetXml_KeyBoolean(XmlDocReference, g.ap(2123067128), g.ap(2123067042))
        bConsultToAddNew = GetXml_KeyBoolean(XmlDocReference, g.ap(2123067137), g.ap(2123067042))
        'Apply to form
        F_ABMReference.DVGEntête.Visible = bHideSearch
        ' With the seeded default of True, the first panel of SplitContainer1 starts collapsed.
        F_ABMReference.SplitContainer1.Panel1Collapsed = bConsultToAddNew
        ' Panel1 of SplitContainer4 is collapsed only when bConsultToAddNew is True and
        ' bHideSearch is False; every other combination shows it.
        If (bConsultToAddNew = True) AndAlso (bHideSearch = False) Then
            F_ABMReference.SplitContainer4.Panel1Collapsed = True
        Else
            F_ABMReference.SplitContainer4.Panel1Collapsed = False
        End If
        ' ListeFiltresToolStripSplitButton shows the inverse of bConsultToAddNew, matching
        ' SplitContainer1.Panel1Collapsed set above.
        If (bConsultToAddNew = True) Then
            F_ABMReference.ListeFiltresToolStripSplitButton.CheckState = CheckState.Unchecked
        Else
            F_ABMReference.ListeFiltresToolStripSplitButton.CheckState = CheckState.Checked
        End If
        'Synchronized 'BVoirFiltresSauvegarde' button with 'bHideSearch' value
        If (bHideSearch = True) Then
            F_ABMReference.BVoirFiltresSauvegarde.CheckState = CheckState.Checked
        Else
            F_ABMReference.BVoirFiltresSauvegarde.CheckState = CheckState.Unchecked
        End If
        'Check size of the first DataGridView will to set visibility of HScrollBar
        F_ABMReference.DGV_TC_DisplayHorizontalScrollBar()
        'Automatic Configuration
        stColumnsToApply = GetXml_KeyString(XmlDocReference, g.ap(2123067237), g.ap(2123067042))
        stColumnToHideInSynthesis = GetXml_KeyString(XmlDocReference, g.ap(2123067251), g.ap(2123067042))
        DGV_Apply_DisplayColumn(F_ABMReference.DVGDétail.Columns, stColumnsToApply, False)
        DGV_Apply_DisplayColumn(F_ABMReference.DVGEcriture.Columns, stColumnsToApply, False)
        DGV_Apply_DisplayColumn(F_ABMReference.DVGEntête.Columns, stColumnToHideInSynthesis, False)
        F_ABMReference.LaNombreEntetes.Visible = False
        F_ABMReference.LaNombreTotalEntete.Visible = False
        ' Handlers are attached and the texts and presentation are applied after the columns are
        ' configured and before Show. ReloadUserInterface repeats the translate and presentation
        ' steps later through their delegates.
        F_ABMReference.Handler_F_ABM()
        F_ABMReference.Translate_F_ABM(F_ABMReference)
        F_ABMReference.Presentation_F_ABM(F_ABMReference)
        ' Unlike the other settings, the help path is read with an empty section argument.
        F_ABMReference.HelpProvider1.HelpNamespace = GetXml_KeyString(XmlDocReference, g.ap(2123067320), String.Empty)
        'Load main form
        bGlobalInProgress = True
        F_ABMReference.Show()
        ' The plugin form itself is made borderless and non-top-level, so the caller can embed it
        ' the same way F_ABM is embedded in it.
        Me.FormBorderStyle = FormBorderStyle.None
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.TopLevel = False
        Me.Visible = True

        bGlobalInProgress = False
    End Sub

    ''' <summary>
    ''' Init runs only while F_ABMReference is Nothing, and repeated calls return the same instance.
    ''' Because the field is assigned early in Init, a failure later in Init is not retried by a
    ''' second call.
    ''' </summary>
    Public Function ReturnPlugin() As Form Implements IPlugin.ReturnPlugin

        If (F_ABMReference Is Nothing) Then Init()

        Return Me
    End Function

    Public Sub LoadDataAll(oRefreshType As Integer) Implements IPlugin.LoadDataAll

        ' Invoke runs the delegates synchronously on the form's thread. Parameters are loaded
        ' before the main data, and the integer is converted to RefreshType for the main load.
        ' LoadData2 does the same two steps, while LoadData1 skips the parameter load.
        If (F_ABMReference IsNot Nothing) AndAlso (F_ABMReference.IsHandleCreated) AndAlso (F_ABMReference.Disposing = False) AndAlso (F_ABMReference.IsDisposed = False) Then

            F_ABMReference.Invoke(F_ABMReference.LoadParameterDelegate)
            F_ABMReference.Invoke(F_ABMReference.LoadMainDelegate, {CType(oRefreshType, RefreshType)})

        End If
    End Sub
    Public Sub LoadData1(oRefreshType As Integer) Implements IPlugin.LoadData1

        If (F_ABMReference IsNot Nothing) AndAlso (F_ABMReference.IsHandleCreated) AndAlso (F_ABMReference.Disposing = False) AndAlso (F_ABMReference.IsDisposed = False) Then

            F_ABMReference.Invoke(F_ABMReference.LoadMainDelegate, {CType(oRefreshType, RefreshType)})

        End If
    End Sub
    Public Sub LoadData2(oRefreshType As Integer) Implements IPlugin.LoadData2

        If (F_ABMReference IsNot Nothing) AndAlso (F_ABMReference.IsHandleCreated) AndAlso (F_ABMReference.Disposing = False) AndAlso (F_ABMReference.IsDisposed = False) Then

            F_ABMReference.Invoke(F_ABMReference.LoadParameterDelegate)
            F_ABMReference.Invoke(F_ABMReference.LoadMainDelegate, {CType(oRefreshType, RefreshType)})

        End If
    End Sub
    ''' <summary>
    ''' Does nothing; the refresh type is ignored.
    ''' </summary>
    Public Sub LoadDataNo(oRefreshType As Integer) Implements IPlugin.LoadDataNo
        'Aucune données à charger pour l'instant
    End Sub

    Public Sub ReloadUserInterface() Implements IPlugin.ReloadUserInterface

        ' Both delegates receive the form itself as their argument, which matches the direct calls
        ' made in Init.
        If (F_ABMReference IsNot Nothing) AndAlso (F_ABMReference.IsHandleCreated) AndAlso (F_ABMReference.Disposing = False) AndAlso (F_ABMReference.IsDisposed = False) Then

            F_ABMReference.Invoke(F_ABMReference.Translate_F_ABMDelegate, {F_ABMReference})
            F_ABMReference.Invoke(F_ABMReference.Presentation_F_ABMDelegate, {F_ABMReference})

        End If
    End Sub

    Public Sub ReloadDateToday() Implements IPlugin.ReloadDateToday

        Dim iParam1, iParam2 As Integer

        ' Runs only when the predefined maximum-date combo has an entry beyond the first selected.
        ' Get_DateMaxDTP is called directly rather than through Invoke, so it runs on the caller's
        ' thread.
        If (F_ABMReference IsNot Nothing) AndAlso (F_ABMReference.IsHandleCreated) AndAlso (F_ABMReference.Disposing = False) AndAlso (F_ABMReference.IsDisposed = False) AndAlso (F_ABMReference.CB_DateMaxSearchPredefinied.SelectedIndex > 0) Then

            iParam1 = GetXml_KeyInteger(XmlDocReference, g.ap(2123067100), g.ap(2123067042))
            iParam2 = GetXml_KeyInteger(XmlDocReference, g.ap(2123067114), g.ap(2123067042))
            'Calculate minimum value of DateTimePicker from DateTimePicker3 value to avoid cross error
            'Calculate maximum difference for DateTimePicker from present date to avoid cross error
            Get_DateMaxDTP(F_ABMReference.DTP_DateMinSearch, CType(iParam1, CalendarDateMinFromDateMax), F_ABMReference.DTP_DateMaxSearch, CType(iParam2, CalendarDateMaxFromToday), bGlobalInProgress, False)

        End If
    End Sub

    Public Sub ResetData() Implements IPlugin.ResetData

        If (F_ABMReference IsNot Nothing) AndAlso (F_ABMReference.IsHandleCreated) AndAlso (F_ABMReference.Disposing = False) AndAlso (F_ABMReference.IsDisposed = False) Then

            ' The erase delegate gets True, False here, while ApplyParameters calls it with False,
            ' True.
            F_ABMReference.Invoke(F_ABMReference.AccountBookSearchEraseDelegate, {True, False})

        End If
    End Sub

    ''' <summary>
    ''' The expected shape is components separated by ';', each as head or head/body. The head is
    ''' split by '|' into an operation name and an optional mode, and the body is split by ',' into
    ''' key=value pairs. For example, in "op|m;S/k=5,j" the pair "j" has no '=' and is skipped.
    ''' </summary>
    Public Sub ApplyParameters(stParameters As String) Implements IPlugin.ApplyParameters

        Dim tabstQueryComponent() As String
        Dim tabstQueryItem() As String
        Dim tabstQueryDetail() As String
        Dim stQueryComponent As String
        Dim tabstQueryValue() As String
        Dim stQueryValue As String
        Dim tabstQueryKeyValue() As String

        Try

            If (F_ABMReference IsNot Nothing) AndAlso (F_ABMReference.IsHandleCreated) AndAlso (F_ABMReference.Disposing = False) AndAlso (F_ABMReference.IsDisposed = False) Then
                ' A Nothing or empty string skips all work, so neither the search panel nor the
                ' search fields are touched.
                If (stParameters <> Nothing) AndAlso (stParameters <> String.Empty) AndAlso (stParameters <> String.Empty) Then

                    ' This is the same setting Init read into bConsultToAddNew. When it is True,
                    ' the search area is hidden before the search fields are cleared and refilled.
                    If (GetXml_KeyBoolean(XmlDocReference, g.ap(2123067137), g.ap(2123067042))) Then
                        'Hide search TC
                        F_ABMReference.Invoke(F_ABMReference.AccountBookSearchDelegate, {False})
                    End If
                    'Clear search TC
                    F_ABMReference.Invoke(F_ABMReference.AccountBookSearchEraseDelegate, {False, True})

                    ' A component without '/' still yields one item, which is read as the head.
                    ' Only an operation-interface head acts on it then, because the search branch
                    ' needs a body.
                    tabstQueryComponent = stParameters.Split(CType(";", Char))
                    For Each stQueryComponent In tabstQueryComponent
                        tabstQueryItem = stQueryComponent.Split(CType("/", Char))
                        tabstQueryDetail = tabstQueryItem(0).Trim.Split(CType("|", Char))

                        'Operation interface
                        If (tabstQueryDetail(0).Trim = g.ap(2123067340)) Then
                            ' With a mode given, the delegate is invoked only when the current
                            ' flag differs from the requested mode, and an unknown mode does
                            ' nothing. With no mode, multi-account is turned on unless it is on.
                            If (tabstQueryDetail.Length > 1) Then
                                ' The mode is compared without Trim. A space after '|' is kept in
                                ' it, which prevents a match, and the Select then does nothing.
                                Select Case tabstQueryDetail(1)
                                    Case g.ap(2123067344)
                                        'Activate multi account
                                        If (EnableMultiAccount = False) Then F_ABMReference.Invoke(F_ABMReference.EnableMultiAccountDelegate)
                                    Case g.ap(2123067368)
                                        'Activate single account
                                        If (EnableMultiAccount = True) Then F_ABMReference.Invoke(F_ABMReference.EnableMultiAccountDelegate)
                                End Select
                            Else
                                'Activate multi account
                                If (EnableMultiAccount = False) Then F_ABMReference.Invoke(F_ABMReference.EnableMultiAccountDelegate)
                            End If
                        End If

                        'Operation search
                        If (tabstQueryDetail(0).Trim = g.ap(2123067042)) AndAlso (tabstQueryItem.Length > 1) Then
                            ' The body is used only when the head equals the section key that also
                            ' names the settings section in Init. Each pair is split on '=', and
                            ' only the first two parts are used, so "k=a=b" yields the value "a".
                            tabstQueryValue = tabstQueryItem(1).Trim.Split(CType(",", Char))
                            For Each stQueryValue In tabstQueryValue

                                tabstQueryKeyValue = stQueryValue.Split(CType("=", Char))

                                If (tabstQueryKeyValue.Length > 1) Then
                                    Select Case tabstQueryKeyValue(0).Trim

                                        Case g.ap(2123067360)
                                            'Change search date min predefinied
                                            bGlobalInProgress = True
                                            ' The flag is raised only while the combo value is set
                                            ' and the picker is unchecked, then cleared before
                                            ' Get_DateMinDTP. The value string is converted to the
                                            ' enum numerically, so a non-numeric value throws and
                                            ' ends in the Catch.
                                            F_ABMReference.CB_DateMinSearchPredefinied.SelectedValue = CInt(tabstQueryKeyValue(1).Trim)
                                            F_ABMReference.DTP_DateMinSearch.Checked = False
                                            bGlobalInProgress = False
                                            'Calculate minimum value of DateTimePicker from DateTimePicker3 value to avoid cross error
                                            Get_DateMinDTP(F_ABMReference.DTP_DateMinSearch, CType(tabstQueryKeyValue(1).Trim, CalendarDateMinFromDateMax), F_ABMReference.DTP_DateMaxSearch, bGlobalInProgress, False)

                                        Case g.ap(2123067377)
                                            'Change search date max predefinied
                                            bGlobalInProgress = True
                                            F_ABMReference.CB_DateMaxSearchPredefinied.SelectedValue = CInt(tabstQueryKeyValue(1).Trim)
                                            F_ABMReference.DTP_DateMaxSearch.Checked = False
                                            bGlobalInProgress = False
                                            'Calculate maximum difference for DateTimePicker from present date to avoid cross error
                                            Get_DateMaxDTP(F_ABMReference.DTP_DateMinSearch, CType(F_ABMReference.CB_DateMinSearchPredefinied.SelectedValue, CalendarDateMinFromDateMax), F_ABMReference.DTP_DateMaxSearch, CType(tabstQueryKeyValue(1).Trim, CalendarDateMaxFromToday), bGlobalInProgress, False)

                                        Case g.ap(2123066382)
                                            ' A non-empty value is read as a whole-day OLE
                                            ' Automation date through CInt, so any fraction is
                                            ' rounded away. This is the reverse of the ToOADate
                                            ' text that ReturnParametersSelected produces.
                                            If (tabstQueryKeyValue(1) <> String.Empty) Then
                                                'Récuperation de la date du jour de relevé
                                                dBankStatement = Date.FromOADate(CInt(tabstQueryKeyValue(1).Trim))
                                            Else
                                                dBankStatement = Nothing
                                            End If

                                        Case g.ap(2123066389)
                                            'Récuperation de l'identifiant du compte bancaire par défaut optionnel
                                            iIdCB = CInt(tabstQueryKeyValue(1).Trim)

                                        Case g.ap(2123066401)
                                            'Récuperation de l'identifiant du moyen de paiement de type chèque par défaut optionnel
                                            iIdCheckBook = CInt(tabstQueryKeyValue(1).Trim)

                                        Case Else
                                            'Change parameter search
                                            bGlobalInProgress = True
                                            ' Every other key runs with the flag raised, including
                                            ' unknown keys, which change no control. If a
                                            ' conversion throws here, the flag stays raised until
                                            ' the Catch clears it.
                                            Select Case tabstQueryKeyValue(0).Trim

                                                Case g.ap(2123066418)
                                                    F_ABMReference.CB_ViewOrder.SelectedIndex = CInt(tabstQueryKeyValue(1).Trim)

                                                Case g.ap(2123066457)
                                                    ' An explicit date checks the picker, which is the
                                                    ' opposite of the predefined-date cases above, where
                                                    ' the picker is unchecked.
                                                    F_ABMReference.DTP_DateMinSearch.Value = FormatDate_BddToDate(tabstQueryKeyValue(1).Trim)
                                                    F_ABMReference.DTP_DateMinSearch.Checked = True

                                                Case g.ap(2123066454)
                                                    F_ABMReference.DTP_DateMaxSearch.Value = FormatDate_BddToDate(tabstQueryKeyValue(1).Trim)
                                                    F_ABMReference.DTP_DateMaxSearch.Checked = True

                                                Case g.ap(2123066471)
                                                    F_ABMReference.CB_Isassociate.SelectedIndex = CInt(tabstQueryKeyValue(1).Trim)

                                                Case g.ap(2123066487)
                                                    ' The net amount is parsed with the invariant
                                                    ' culture, so "12.50" always gives 12.5. This
                                                    ' matches how ReturnParametersSelected writes it.
                                                    ' The identifier below uses CDec, which follows the
                                                    ' current culture.
                                                    F_ABMReference.NTXT_NetAmount.Value = Decimal.Parse(tabstQueryKeyValue(1).Trim, InvariantCulture)

                                                Case g.ap(2123066500)
                                                    F_ABMReference.CB_IsDebit.SelectedIndex = CInt(tabstQueryKeyValue(1).Trim)

                                                Case g.ap(2123066519)
                                                    F_ABMReference.NTXT_Id.Value = CDec(tabstQueryKeyValue(1).Trim)

                                                Case g.ap(2123066535)
                                                    F_ABMReference.CB_IsReconcile.SelectedIndex = CInt(tabstQueryKeyValue(1).Trim)

                                                Case g.ap(2123066549)
                                                    ' The title is the trimmed value. Because ';', ','
                                                    ' and '=' were already used for splitting, a title
                                                    ' containing any of them arrives cut short.
                                                    F_ABMReference.TSTXTB_TitleSearch.Text = tabstQueryKeyValue(1).Trim

                                                Case g.ap(2123066560)
                                                    F_ABMReference.CB_CurrentMainTC.SelectedValue = CInt(tabstQueryKeyValue(1).Trim)

                                                Case g.ap(2123066590)
                                                    F_ABMReference.CB_BookAccountMainTC.SelectedValue = CInt(tabstQueryKeyValue(1).Trim)

                                                Case g.ap(2123066596)
                                                    F_ABMReference.CB_PaymentsMethodMainTC.SelectedValue = CInt(tabstQueryKeyValue(1).Trim)

                                            End Select

                                            bGlobalInProgress = False

                                    End Select
                                End If
                            Next
                        End If
                    Next

                End If
            End If

        Catch ex As Exception
            'Plus d'exécution en cours
            bGlobalInProgress = False
            ' Stack trace and message are shown and nothing is rethrown. Settings applied before
            ' the failure stay in place.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(2123067042), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Returns an empty string when the form is unavailable. Otherwise it concatenates each search
    ''' field behind its own key prefix, using the same key=value shape that ApplyParameters reads.
    ''' </summary>
    Public Function ReturnParametersSelected() As String Implements IPlugin.ReturnParametersSelected
        Dim stParameterItemDateMin, stParameterItemDateMax, stDateBankStatement As String
        Dim dDateBankStatement As Date
        Dim dDoubleDateBankStatement As Double

        If (F_ABMReference IsNot Nothing) AndAlso (F_ABMReference.IsHandleCreated) AndAlso (F_ABMReference.Disposing = False) AndAlso (F_ABMReference.IsDisposed = False) Then

            'Récupération de la datebankstatement sous la forme d'un string integer
            If (F_ABMReference.DTP_DateBankStatement.SelectedValue IsNot Nothing) AndAlso (F_ABMReference.DTP_DateBankStatement.SelectedValue IsNot DBNull.Value) Then 'Récupération de la date du jour de relevé
                dDateBankStatement = CDate(F_ABMReference.DTP_DateBankStatement.SelectedValue)
                ' The date is written as its OLE Automation number through Double.ToString, which
                ' follows the current culture.
                dDoubleDateBankStatement = dDateBankStatement.ToOADate()
                stDateBankStatement = dDoubleDateBankStatement.ToString()
            Else
                stDateBankStatement = String.Empty
            End If
            ' A date is written explicitly only when the predefined combo value is 0 and the
            ' picker is checked. For example, value 0 with a checked picker gives the
            ' explicit-date prefix plus FormatDate_DateToBdd, while value 3 gives the other prefix
            ' plus "3".
            If (CInt(F_ABMReference.CB_DateMinSearchPredefinied.SelectedValue) = 0) AndAlso (F_ABMReference.DTP_DateMinSearch.Checked) Then
                stParameterItemDateMin = g.ap(2123066633) & FormatDate_DateToBdd(F_ABMReference.DTP_DateMinSearch.Value)
            Else
                stParameterItemDateMin = g.ap(2123066642) & CStr(CInt(F_ABMReference.CB_DateMinSearchPredefinied.SelectedValue))
            End If
            If (CInt(F_ABMReference.CB_DateMaxSearchPredefinied.SelectedValue) = 0) AndAlso (F_ABMReference.DTP_DateMaxSearch.Checked) Then
                stParameterItemDateMax = g.ap(2123066658) & FormatDate_DateToBdd(F_ABMReference.DTP_DateMaxSearch.Value)
            Else
                stParameterItemDateMax = g.ap(2123066703) & CStr(CInt(F_ABMReference.CB_DateMaxSearchPredefinied.SelectedValue))
            End If

            ' The net amount uses the invariant culture so ApplyParameters can parse it back with
            ' Decimal.Parse. Selected values of combos are converted with CInt, so a combo with no
            ' selection yields "0".
            Return stParameterItemDateMin & g.ap(2123066719) & stParameterItemDateMax _
                   & g.ap(2123066711) & CStr(F_ABMReference.CB_ViewOrder.SelectedIndex) _
                   & g.ap(2123066748) & CStr(F_ABMReference.CB_Isassociate.SelectedIndex) _
                   & g.ap(2123066766) & CDec(F_ABMReference.NTXT_NetAmount.Value).ToString(InvariantCulture) _
                   & g.ap(2123066769) & CStr(F_ABMReference.CB_IsDebit.SelectedIndex) _
                   & g.ap(2123066786) & CStr(F_ABMReference.NTXT_Id.Value) _
                   & g.ap(2123066804) & stDateBankStatement _
                   & g.ap(2123066845) & CStr(F_ABMReference.CB_IsReconcile.SelectedIndex) _
                   & g.ap(2123066861) & F_ABMReference.TSTXTB_TitleSearch.Text _
                   & g.ap(2123066874) & CStr(CInt(F_ABMReference.CB_CurrentMainTC.SelectedValue)) _
                   & g.ap(2123065866) & CStr(CInt(F_ABMReference.CB_BookAccountMainTC.SelectedValue)) _
                   & g.ap(2123065874) & CStr(iIdCB) _
                   & g.ap(2123065888) & CStr(iIdCheckBook) _
                   & g.ap(2123065911) & CStr(CInt(F_ABMReference.CB_PaymentsMethodMainTC.SelectedValue))

        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Sub-plugins are not used: no saved parameters are returned, and DefineParametersSaved
    ''' ignores its input.
    ''' </summary>
    Public Function ReturnParametersSaved(iIndexOfSubPlugin As Integer) As String Implements IPlugin.ReturnParametersSaved
        Return String.Empty
    End Function
    Public Sub DefineParametersSaved(iIndexOfSubPlugin As Integer, stParameters As String) Implements IPlugin.DefineParametersSaved
    End Sub

    Public Function ReturnSelectedItem() As Object Implements IPlugin.ReturnSelectedItem

        ' The row is read with 0 as the last argument.
        If (F_ABMReference IsNot Nothing) AndAlso (F_ABMReference.IsHandleCreated) AndAlso (F_ABMReference.Disposing = False) AndAlso (F_ABMReference.IsDisposed = False) Then

            ' The focused grid decides both which grid is read and which column key is used.
            ' DVGDétail is the fallback when DVGEcriture has no focus.
            Return DGV_Get_DataRowSelected(If(F_ABMReference.DVGEcriture.Focused, F_ABMReference.DVGEcriture, F_ABMReference.DVGDétail), If(F_ABMReference.DVGEcriture.Focused, g.ap(2123065946), g.ap(2123065965)), 0)
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Checked items are not supported; the ByRef argument is left unchanged.
    ''' </summary>
    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements IPlugin.ReturnCheckedItem

        Return Nothing

    End Function

    Public Function ReturnAllItems() As Object Implements IPlugin.ReturnAllItems

        If (F_ABMReference IsNot Nothing) AndAlso (F_ABMReference.IsHandleCreated) AndAlso (F_ABMReference.Disposing = False) AndAlso (F_ABMReference.IsDisposed = False) Then

            ' Returns the Rows collection of one table of oDataSetMain.
            Return oDataSetMain.Tables(g.ap(2123065978)).Rows
        Else
            Return Nothing
        End If

    End Function
    Public Function ReturnControlOfItems() As Object Implements IPlugin.ReturnControlOfItems

        If (F_ABMReference IsNot Nothing) AndAlso (F_ABMReference.IsHandleCreated) AndAlso (F_ABMReference.Disposing = False) AndAlso (F_ABMReference.IsDisposed = False) Then

            ' The same focus rule as ReturnSelectedItem is used, so the caller receives the grid
            ' its selected row came from.
            Return If(F_ABMReference.DVGEcriture.Focused, F_ABMReference.DVGEcriture, F_ABMReference.DVGDétail)
        Else
            Return Nothing
        End If

    End Function

    Public Function ReturnNamesOfFormsDependingHolder() As String Implements IPlugin.ReturnNamesOfFormsDependingHolder
        Return g.ap(2123065975)
    End Function
    Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin
        Return String.Empty
    End Function
    Public Sub SelectSubMainPlugin(iIndexOfSubPlugin As Integer) Implements IPlugin.SelectSubMainPlugin
    End Sub

    Public Function ReturnRanking() As String Implements IPlugin.ReturnRanking
        Return g.ap(2123066017)
    End Function

    Public Function ReturnPluginSelectToShow() As String Implements IPlugin.ReturnPluginSelectToShow
        ' The middle part uses the same two mode keys that ApplyParameters matches, chosen by the
        ' current EnableMultiAccount value.
        Return g.ap(2123066088) & _
            If(EnableMultiAccount, g.ap(2123067344), g.ap(2123067368)) & _
            g.ap(2123066111)
    End Function

    Public Function ReturnMultiModeTicking() As Boolean Implements IPlugin.ReturnMultiModeTicking
        ' False reports that multi-mode ticking is unused, and ApplyMultiModeTicking ignores its
        ' arguments.
        Return False

    End Function

    Public Sub ApplyMultiModeTicking(oMultiOrSingleMode As Integer, oParameter As Object) Implements IPlugin.ApplyMultiModeTicking
        'Aucunne utilisation
    End Sub

    Public Function ReturnTablesBddAssociated() As String Implements IPlugin.ReturnTablesBddAssociated
        Return g.ap(2123066174)
    End Function

    Public Function OpenForm1(oOpeningType As Object, oHandleParent As IntPtr, Arg() As Object) As Object Implements IPlugin.OpenForm1

        Try

            ' Exactly five arguments are required, and any other count returns Nothing without
            ' opening a form. A Nothing array throws on Length and is handled by the Catch.
            If (Arg.Length = 5) Then

                Dim oTransaction As Transaction
                Dim bTickedForSaving, bAccountBookSearch As Boolean
                Dim decTotalAmount As Decimal
                Dim bMultiAccount As Boolean

                'Ouverture d'un formulaire
                Dim oF_TC As New F_TC

                'Initialisation de l'objet
                oF_TC.eFormType = CType(oOpeningType, FormType)
                oF_TC.oHandleParent = oHandleParent

                'Intance de l'objet TC
                'Variables d'information supplémentaire
                oTransaction = CType(Arg(0), Transaction)
                bTickedForSaving = CBool(Arg(1)) 'Caractère saisissable l'opération
                bAccountBookSearch = CBool(Arg(2)) 'Caractère saisissable ou non le TC
                decTotalAmount = CDec(Arg(3)) 'Valeur disponible pour épuisement des soustypes
                bMultiAccount = CBool(Arg(4)) 'Caractère du mode s'ouverture multi-compte ?

                ' Only ADD_NEW, MODIF and COPY_MODIF open the form. For any other FormType nothing
                ' is shown, but the transaction from Arg(0) is still returned. ADD_NEW uses only
                ' the transaction and ignores the other four arguments.
                Select Case oF_TC.eFormType
                    Case FormType.ADD_NEW
                        oF_TC.Add(oTransaction)
                    Case FormType.MODIF, FormType.COPY_MODIF
                        oF_TC.ModifyCopy(oTransaction, bTickedForSaving, bAccountBookSearch, decTotalAmount, bMultiAccount)
                End Select

                Return oTransaction

            End If

            'le formulaire à ouvrir est inconnu
            Return Nothing

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(2123067042), MessageBoxButtons.OK, MessageBoxIcon.None)
            Return Nothing
        End Try

    End Function

    Public Function OpenForm2(oOpeningType As Object, oHandleParent As IntPtr, Arg() As Object) As Object Implements IPlugin.OpenForm2

        Try

            ' Exactly seven arguments are required, and oOpeningType is not used. After Open runs
            ' with it, the ArrayList from Arg(6) is returned to the caller.
            If (Arg.Length = 7) Then

                Dim tvCurrentOrFirstTVNode As TreeView
                Dim arMemorize As ArrayList
                Dim bTickedForSaving As Boolean
                Dim iInOutPayments, iTransactionId As Integer
                Dim iSelectedRefAccount As Integer
                Dim decTotalAmount As Decimal    'Solde disponible pour épuisement des soustypes

                'Forms
                Dim oF_TCV As New F_TCV

                'Initialisation de la classe
                oF_TCV.oHandleParent = oHandleParent

                tvCurrentOrFirstTVNode = CType(Arg(0), TreeView)
                iTransactionId = CInt(Arg(1)) 'TC identifiant sélectionné
                iInOutPayments = CInt(Arg(2)) 'Caractère dépense ou recette
                iSelectedRefAccount = CInt(Arg(3)) 'Compte courant principal sélectionné
                bTickedForSaving = CBool(Arg(4)) 'Caractère saisissable ou non le TC
                decTotalAmount = CDec(Arg(5)) 'Valeur disponible pour épuisement des soustypes
                arMemorize = CType(Arg(6), ArrayList) 'Mémorisation du formulaire ouvert via Key

                oF_TCV.Open(tvCurrentOrFirstTVNode, iTransactionId, iInOutPayments, iSelectedRefAccount, bTickedForSaving, decTotalAmount, arMemorize)

                Return arMemorize

            End If

            'le formulaire à ouvrir est inconnu
            Return Nothing

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(2123067042), MessageBoxButtons.OK, MessageBoxIcon.None)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns Nothing; only OpenForm1 and OpenForm2 open forms.
    ''' </summary>
    Public Function OpenForm3(oOpeningType As Object, oHandleParent As IntPtr, Arg() As Object) As Object Implements IPlugin.OpenForm3

        Return Nothing

    End Function

    Public Sub ChangeCursor(bExistCursor As Boolean) Implements IPlugin.ChangeCursor
        'Pas d'utilisation pour l'instant
    End Sub

    Public Function ReturnValue(Optional iCase As Integer = 0, Optional Arg() As Object = Nothing) As Object Implements IPlugin.ReturnValue

        'Pas d'utilisation
        Return Nothing

    End Function
    Public Function ReturnControl(Optional iCase As Integer = 0) As Object Implements IPlugin.ReturnControl

        Return Nothing

    End Function

#End Region

    ''' <summary>
    ''' Returns two entries, both 1.
    ''' </summary>
    Public Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements IPlugin.ReturnIndexOfColumnsCollectionToApply
        'Indique le nombre de DataGridView sur l'interface principale à appliquer 
        'la configuration colonnée sélectionnée depuis la barre d'outils principale
        Return {1, 1}
    End Function

End Class
