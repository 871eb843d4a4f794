' Embeds an F_TSOM screen inside this borderless form and exposes it to a host through the IPlugin
' interface. The first ReturnPlugin call runs ConstructorPlugin, which seeds missing XML settings,
' docks the screen, checks the stored column lists and restores the filter panels and toolbar
' buttons from those settings. After that, the host's data, translation, reset and filter calls
' act only when the embedded form has a handle and is not disposing, and most of them marshal work
' to its UI thread through Invoke on delegates it exposes. ApplyParameters reads a
' semicolon-separated filter string, ReturnParametersSelected builds one from the current
' controls, and the OpenForm methods open the F_TSO dialogs for add or modify.
Imports GesFineBdd
Imports GesFineClass
Imports System.Windows.Forms
Imports System.Reflection

Public Class PluginClass
    Inherits Form
    Implements PluginUIInterface.IPlugin

    ''' <summary>
    ''' Embedded screen. It stays Nothing until ConstructorPlugin runs, so ReturnPlugin uses it to
    ''' build the screen once, and every other member checks it before touching any control.
    ''' </summary>
    Private oHolder As F_TSOM

    ''' <summary>
    ''' Order matters here: settings are seeded before they are read, the screen is made
    ''' non-top-level before it is added to Controls, column lists are checked before they are
    ''' applied, and handlers, translation and presentation run before Show.
    ''' </summary>
    Private Sub ConstructorPlugin()

        '050411 Creation de valeur Xml si inexistant
        Dim stQueryXmlBase As String = GesFineBdd.BddMod.Get_PathXmlSearch()

        ' Each check formats the base XPath pattern with the section and node name. When the node
        ' is missing, a default is written so the later GetXml_Key reads find a value: 0 for both
        ' intervals, False for the display filter, True for the filter holder and empty strings
        ' for both column lists.
        If GesFineBdd.BddMod.XmlDocReference.SelectSingleNode(String.Format(stQueryXmlBase, c_stSectionXml, stNodeInterval1)) Is Nothing Then
            GesFineBdd.BddMod.SetXml_KeyValue(stNodeInterval1, 0, c_stSectionXml)
        End If

        If GesFineBdd.BddMod.XmlDocReference.SelectSingleNode(String.Format(stQueryXmlBase, c_stSectionXml, stNodeInterval2)) Is Nothing Then
            GesFineBdd.BddMod.SetXml_KeyValue(stNodeInterval2, 0, c_stSectionXml)
        End If

        If GesFineBdd.BddMod.XmlDocReference.SelectSingleNode(String.Format(stQueryXmlBase, c_stSectionXml, stNodeDisplayFilter)) Is Nothing Then
            GesFineBdd.BddMod.SetXml_KeyValue(stNodeDisplayFilter, False, c_stSectionXml)
        End If

        If GesFineBdd.BddMod.XmlDocReference.SelectSingleNode(String.Format(stQueryXmlBase, c_stSectionXml, stNodeFilterHolder)) Is Nothing Then
            GesFineBdd.BddMod.SetXml_KeyValue(stNodeFilterHolder, True, c_stSectionXml)
        End If

        If GesFineBdd.BddMod.XmlDocReference.SelectSingleNode(String.Format(stQueryXmlBase, c_stSectionXml, stNodeColumnDisplayed)) Is Nothing Then
            GesFineBdd.BddMod.SetXml_KeyValue(stNodeColumnDisplayed, String.Empty, c_stSectionXml)
        End If

        If GesFineBdd.BddMod.XmlDocReference.SelectSingleNode(String.Format(stQueryXmlBase, c_stSectionXml, stNodeColumnDisplayedSynthesis)) Is Nothing Then
            GesFineBdd.BddMod.SetXml_KeyValue(stNodeColumnDisplayedSynthesis, String.Empty, c_stSectionXml)
        End If

        ' This size only holds until docking; Dock Fill below resizes the screen to this form's
        ' client area.
        oHolder = New F_TSOM()
        oHolder.Size = New Size(1600, 600)

        'Creation du formulaire "TSO"
        SuspendLayout()

        'Parametre de la fenetre dans le layout
        oHolder.TopLevel = False
        oHolder.FormBorderStyle = FormBorderStyle.None
        ' The add works because TopLevel was set to False just above, since Windows Forms refuses
        ' to add a top-level form as a child control.
        Controls.Add(oHolder)
        oHolder.Dock = DockStyle.Fill

        ' Passing False resumes layout without forcing an immediate pass, so the Fill docking
        ' takes effect on the next layout.
        ResumeLayout(False)

        'Parametre de la fenetre
        Dim o_Type As Type = oHolder.DataGrid_TypeDuree.GetType()
        ' DoubleBuffered is a protected Control property, so it is reached by reflection with the
        ' NonPublic flag and set on the grid instance to reduce flicker while it repaints.
        Dim o_Prop As PropertyInfo = o_Type.GetProperty("DoubleBuffered", BindingFlags.Instance Or BindingFlags.NonPublic)
        o_Prop.SetValue(oHolder.DataGrid_TypeDuree, True, Nothing)

        'Gere les colonnes affiches de la securite/obligation
        Dim iDefaultWidth1 As Integer = GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, stNodeInterval1, c_stSectionXml)

        ' Stored values outside 100 to 200 are reset to 0. For example, 150 is kept, while 250 or
        ' 50 become 0, and the 0 seeded above is rewritten as 0 again.
        If iDefaultWidth1 > 200 OrElse iDefaultWidth1 < 100 Then
            GesFineBdd.BddMod.SetXml_KeyValue(stNodeInterval1, 0, c_stSectionXml)
        End If

        Dim iDefaultWidth2 As Integer = GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, stNodeInterval2, c_stSectionXml)

        If iDefaultWidth2 > 200 OrElse iDefaultWidth2 < 100 Then
            GesFineBdd.BddMod.SetXml_KeyValue(stNodeInterval2, 0, c_stSectionXml)
        End If

        ' DGV_Reset_DisplayColumn derives the default column string from the grid's columns and
        ' the Cl_generatrice index, and keeps it in ColumnDefault.TSO. If DGV_Ctrl_DisplayColumn
        ' rejects the stored string for the current column count, that default replaces it in the
        ' XML.
        ColumnDefault.TSO = GesFineBdd.BddMod.DGV_Reset_DisplayColumn(oHolder.DataGrid_TypeDuree.Columns(), oHolder.Cl_generatrice.Index)

        If Not GesFineBdd.BddMod.DGV_Ctrl_DisplayColumn(oHolder.DataGrid_TypeDuree.Columns.Count, GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, stNodeColumnDisplayed, c_stSectionXml)) Then
            GesFineBdd.BddMod.SetXml_KeyValue(stNodeColumnDisplayed, ColumnDefault.TSO, c_stSectionXml)
        End If

        ' The filter grid gets the same default-and-check treatment, with -1 passed where the main
        ' grid passes a column index.
        ColumnDefault.TSOSynthesis = GesFineBdd.BddMod.DGV_Reset_DisplayColumn(oHolder.DataGrid_Filter.Columns(), -1)

        If Not GesFineBdd.BddMod.DGV_Ctrl_DisplayColumn(oHolder.DataGrid_Filter.Columns.Count, GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, stNodeColumnDisplayedSynthesis, c_stSectionXml)) Then
            GesFineBdd.BddMod.SetXml_KeyValue(stNodeColumnDisplayedSynthesis, ColumnDefault.TSOSynthesis, c_stSectionXml)
        End If

        '060411 Recupere l'etat du display filter
        Dim bDisplayFilter As Boolean = GesFineBdd.BddMod.GetXml_KeyBoolean(GesFineBdd.BddMod.XmlDocReference, stNodeDisplayFilter, c_stSectionXml)
        ' Both flags can be read safely because the seeding above guarantees their nodes exist.
        Dim bFilterHolder As Boolean = GesFineBdd.BddMod.GetXml_KeyBoolean(GesFineBdd.BddMod.XmlDocReference, stNodeFilterHolder, c_stSectionXml)

        oHolder.Panel1.Visible = bDisplayFilter
        ' Panel1 follows the display-filter flag directly, while the first panel of
        ' Split_conteneur is collapsed when the filter-holder flag is True.
        oHolder.Split_conteneur.Panel1Collapsed = bFilterHolder

        '060411 Gere le menu
        If bFilterHolder AndAlso Not bDisplayFilter Then
            ' The first panel of SplitContainer1 collapses only for holder True with display
            ' filter False. For example, True/True and False/False both leave it shown.
            oHolder.SplitContainer1.Panel1Collapsed = True
        Else
            oHolder.SplitContainer1.Panel1Collapsed = False
        End If

        If bFilterHolder Then
            ' Param_aff shows the inverse of the holder flag, so it is checked when the holder
            ' flag is False. The Filter button below mirrors the display flag directly.
            oHolder.ToolStripButton_Param_aff.CheckState = CheckState.Unchecked
        Else
            oHolder.ToolStripButton_Param_aff.CheckState = CheckState.Checked
        End If

        If bDisplayFilter Then
            oHolder.ToolStripButton_Filter.CheckState = CheckState.Checked
        Else
            oHolder.ToolStripButton_Filter.CheckState = CheckState.Unchecked
        End If

        '090411 Refresh les tailles de colonnes en cohérence avec les données
        Dim stColumn As String = GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, stNodeColumnDisplayed, c_stSectionXml)

        ' The column strings are re-read here, after validation, so any default written above is
        ' what gets applied to each grid.
        GesFineBdd.BddMod.DGV_Apply_DisplayColumn(oHolder.DataGrid_TypeDuree.Columns, stColumn, False)

        '090411
        Dim stColumnBond As String = GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, stNodeColumnDisplayedSynthesis, c_stSectionXml)

        GesFineBdd.BddMod.DGV_Apply_DisplayColumn(oHolder.DataGrid_Filter.Columns, stColumnBond, False)

        '090411 Masque facture
        oHolder.Label21.Visible = False

        'Objectif gere les "evenements" pour le plugin en dehors de l'affichage general
        oHolder.Handler_F_TSOM()

        'Objectif change le langage de l'interface suivant la reference du systeme d'exploitation
        oHolder.Translate_F_TSOM(oHolder)

        'Objectif parametre le formulaire
        oHolder.Presentation_F_TSOM(oHolder)

        ' Unlike the other settings, the help path is read with an empty section name.
        oHolder.HelpProvider1.HelpNamespace = GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, stNodeHelp, String.Empty)

        'Objectif affiche le holder
        SecurityTSVariable.bGlobalInProgress = True
        ' The shared bGlobalInProgress flag stays True while the screen is shown and this form is
        ' configured, and is lowered at the end. ApplyParameters raises the same flag around its
        ' programmatic control changes.
        oHolder.Show()

        'Objectif affiche le plugin
        FormBorderStyle = FormBorderStyle.None
        ControlBox = False
        ShowInTaskbar = False
        TopLevel = False
        Visible = True
        SecurityTSVariable.bGlobalInProgress = False

    End Sub

    ''' <summary>
    ''' Builds lazily: only the first call runs ConstructorPlugin, and later calls return the same
    ''' instance with its screen already built.
    ''' </summary>
    Public Function ReturnPlugin() As Form Implements PluginUIInterface.IPlugin.ReturnPlugin

        Dim ofForm As Form = Nothing

        'Lance l'ecran
        If oHolder Is Nothing Then
            ConstructorPlugin()
        End If

        ofForm = Me

        Return ofForm

    End Function

    ''' <summary>
    ''' Reloads the parameters and then the main data. Invoke runs each call synchronously on the
    ''' screen's UI thread, so they happen in that order, and the integer is cast to
    ''' BddMod.RefreshType. Nothing happens if the screen is missing, has no handle, or is
    ''' disposing.
    ''' </summary>
    Public Sub LoadDataAll(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataAll

        If Not oHolder Is Nothing Then
            If oHolder.IsHandleCreated AndAlso Not oHolder.Disposing AndAlso Not oHolder.IsDisposed Then
                oHolder.Invoke(oHolder.LoadParameterDelegate)
                oHolder.Invoke(oHolder.LoadMainDelegate, New Object() {CType(oRefreshType, GesFineBdd.BddMod.RefreshType)})
            End If
        End If


    End Sub

    ''' <summary>
    ''' Refreshes only the main data, without reloading the parameters first.
    ''' </summary>
    Public Sub LoadData1(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData1

        If Not oHolder Is Nothing Then
            If oHolder.IsHandleCreated AndAlso Not oHolder.Disposing AndAlso Not oHolder.IsDisposed Then
                oHolder.Invoke(oHolder.LoadMainDelegate, New Object() {CType(oRefreshType, GesFineBdd.BddMod.RefreshType)})
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs the same two-step reload as LoadDataAll.
    ''' </summary>
    Public Sub LoadData2(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData2

        If Not oHolder Is Nothing Then
            If oHolder.IsHandleCreated AndAlso Not oHolder.Disposing AndAlso Not oHolder.IsDisposed Then
                oHolder.Invoke(oHolder.LoadParameterDelegate)
                oHolder.Invoke(oHolder.LoadMainDelegate, New Object() {CType(oRefreshType, GesFineBdd.BddMod.RefreshType)})
            End If
        End If


    End Sub

    Public Sub LoadDataNo(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataNo

        'Ne peut charger les donnees

    End Sub

    ''' <summary>
    ''' Re-runs translation and then presentation on the UI thread, passing the screen itself as the
    ''' argument, in the same order ConstructorPlugin uses.
    ''' </summary>
    Public Sub ReloadUserInterface() Implements PluginUIInterface.IPlugin.ReloadUserInterface

        'Charge l'interface suivant le langage des messages

        If Not oHolder Is Nothing Then
            If oHolder.IsHandleCreated AndAlso Not oHolder.Disposing AndAlso Not oHolder.IsDisposed Then
                oHolder.Invoke(oHolder.Translate_F_TSOMDelegate, New Object() {oHolder})
                oHolder.Invoke(oHolder.Presentation_F_TSOMDelegate, New Object() {oHolder})
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets the picker values directly rather than through Invoke, so it expects to be called on
    ''' the UI thread.
    ''' </summary>
    Public Sub ReloadDateToday() Implements PluginUIInterface.IPlugin.ReloadDateToday

        'Ajuste les calendriers
        If Not oHolder Is Nothing Then
            If oHolder.IsHandleCreated AndAlso Not oHolder.Disposing AndAlso Not oHolder.IsDisposed Then

                'Refresh la date aujourd'hui si l'utilisateur a choisi de garder une date en reference
                If oHolder.Combo_Type_Filter.SelectedIndex > 0 Then

                    'Gere les cours
                    Dim iDateMinFromDateMax As Integer = GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, stNodeInterval1, c_stSectionXml)
                    Dim iDateMaxFromToday As Integer = GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, stNodeInterval2, c_stSectionXml)

                    ' The current value of bGlobalInProgress is passed through unchanged, together
                    ' with False.
                    GesFineBdd.BddMod.Get_DateMaxDTP(oHolder.DTp_DateMin, iDateMinFromDateMax, oHolder.DTp_DateMax, iDateMaxFromToday, SecurityTSVariable.bGlobalInProgress, False)

                End If

            End If
        End If


    End Sub

    ''' <summary>
    ''' Invokes the erase delegate with (True, False). ApplyParameters invokes the same delegate
    ''' with (False, True).
    ''' </summary>
    Public Sub ResetData() Implements PluginUIInterface.IPlugin.ResetData

        'Efface les donnees et recharges
        If Not oHolder Is Nothing Then
            If oHolder.IsHandleCreated AndAlso Not oHolder.Disposing AndAlso Not oHolder.IsDisposed Then
                oHolder.Invoke(oHolder.SecurityTSSearchEraseDelegate, New Object() {True, False})
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads items separated by ';'. The header of each item is the text before the first '/',
    ''' split on '|'. "COMMAND|ENABLE", "COMMAND|DISABLE" and a bare "COMMAND" change the
    ''' multi-security mode. A header equal to c_stSectionXml is followed by '/' and comma-separated
    ''' key=value filters. For example, a filter part "ENTITY=2, DEVICE=1" yields the keys ENTITY
    ''' and DEVICE after trimming.
    ''' </summary>
    Public Sub ApplyParameters(ByVal stParameters As String) Implements PluginUIInterface.IPlugin.ApplyParameters

        '250211 Charge le parametrage de la recherche sauvegarde par l'utilisateur

        Try

            'Charge les filtres lorsque l'ecran existe et en cas de demande speciale
            If Not oHolder Is Nothing Then
                ' A null or empty parameter string does nothing at all, not even the search or the
                ' erase.
                If oHolder.IsHandleCreated AndAlso Not oHolder.Disposing AndAlso Not oHolder.IsDisposed AndAlso stParameters <> Nothing AndAlso stParameters <> String.Empty AndAlso stParameters <> String.Empty Then

                    'Lance la recherche
                    If GesFineBdd.BddMod.GetXml_KeyBoolean(GesFineBdd.BddMod.XmlDocReference, stNodeFilterHolder, c_stSectionXml) Then
                        ' The search runs first only when the filter-holder flag is True. The
                        ' erase with (False, True) that follows runs in every case.
                        oHolder.Invoke(oHolder.SecurityTSSearchDelegate, New Object() {False})
                    End If

                    'Effectue une nouvelle requete
                    oHolder.Invoke(oHolder.SecurityTSSearchEraseDelegate, New Object() {False, True})

                    ' An empty item, for example from a trailing ';', gives an empty header that
                    ' matches neither command, so it is skipped.
                    Dim stArrayCmdTmp() As String = stParameters.Split(";"c)

                    'In Filters
                    For Each stItemParamTmp As String In stArrayCmdTmp

                        'Lecture des commandes
                        Dim stHeaderArrayCmdTmp() As String = stItemParamTmp.Split("/"c)
                        ' Split always returns at least one element, so index 0 is present even
                        ' for an item without '/' or '|'.
                        Dim stCmdCommandTmp() As String = stHeaderArrayCmdTmp(0).Trim().Split("|"c)

                        'Commande "COMMAND"
                        If stCmdCommandTmp(0).Trim() = "COMMAND" Then
                            If stCmdCommandTmp.Length > 1 Then
                                ' ENABLE and DISABLE invoke the same delegate, each guarded by the
                                ' opposite state of EnableMultiSecurity. Any other word after '|'
                                ' is ignored.
                                Select Case stCmdCommandTmp(1)
                                    Case "ENABLE"
                                        If Not SecurityTSSetting.EnableMultiSecurity Then
                                            oHolder.Invoke(oHolder.EnableMultiSecurityDelegate)
                                        End If
                                    Case "DISABLE"
                                        If SecurityTSSetting.EnableMultiSecurity Then
                                            oHolder.Invoke(oHolder.EnableMultiSecurityDelegate)
                                        End If
                                End Select
                            Else
                                ' A bare COMMAND flips EnableMultiSecurity here and then invokes
                                ' the delegate without any guard.
                                If SecurityTSSetting.EnableMultiSecurity Then
                                    SecurityTSSetting.EnableMultiSecurity = False
                                Else
                                    SecurityTSSetting.EnableMultiSecurity = True
                                End If
                                oHolder.Invoke(oHolder.EnableMultiSecurityDelegate)
                            End If
                        End If

                        'Commande FILTERS
                        If stCmdCommandTmp(0).Trim() = c_stSectionXml Then
                            ' A filter header with no '/' part is ignored. Pairs without '=' are
                            ' skipped, and only the text between the first and second '=' is used,
                            ' so "A=1=2" yields "1".
                            If stHeaderArrayCmdTmp.Length > 1 Then
                                Dim stArrayFiltersTmp() As String = stHeaderArrayCmdTmp(1).Trim().Split(","c)

                                'Traite les filtres
                                For Each stItemFilter As String In stArrayFiltersTmp
                                    Dim stItemFilterTmp() As String = stItemFilter.Split("="c)
                                    If stItemFilterTmp.Length > 1 Then
                                        Select Case stItemFilterTmp(0).Trim()
                                            ' Sets Combo_Inter_Filter and unchecks DTp_DateMin
                                            ' with the flag raised, then lowers the flag before
                                            ' Get_DateMinDTP recomputes the dates from the same
                                            ' integer. Non-numeric text makes CInt throw, which
                                            ' lands in the Catch below.
                                            Case "CALIDMX"
                                                SecurityTSVariable.bGlobalInProgress = True
                                                oHolder.Combo_Inter_Filter.SelectedValue = CInt(stItemFilterTmp(1).Trim())
                                                CType(oHolder.DTp_DateMin, DateTimePicker).Checked = False
                                                SecurityTSVariable.bGlobalInProgress = False
                                                GesFineBdd.BddMod.Get_DateMinDTP(oHolder.DTp_DateMin, CInt(stItemFilterTmp(1).Trim()), oHolder.DTp_DateMax, SecurityTSVariable.bGlobalInProgress, False)
                                            ' Get_DateMaxDTP also reads the current
                                            ' Combo_Inter_Filter value, so a CALIDMX placed
                                            ' earlier in the string changes the outcome. Order
                                            ' within the filters therefore matters.
                                            Case "CALIDMN"
                                                SecurityTSVariable.bGlobalInProgress = True
                                                oHolder.Combo_Type_Filter.SelectedValue = CInt(stItemFilterTmp(1).Trim())
                                                CType(oHolder.DTp_DateMax, DateTimePicker).Checked = False
                                                SecurityTSVariable.bGlobalInProgress = False
                                                GesFineBdd.BddMod.Get_DateMaxDTP(oHolder.DTp_DateMin, CInt(oHolder.Combo_Inter_Filter.SelectedValue), oHolder.DTp_DateMax, CInt(stItemFilterTmp(1).Trim()), SecurityTSVariable.bGlobalInProgress, False)
                                            Case Else
                                                ' Every other key is applied with the flag raised
                                                ' and lowered afterwards. An unknown key only
                                                ' toggles the flag.
                                                SecurityTSVariable.bGlobalInProgress = True
                                                Select Case stItemFilterTmp(0).Trim()
                                                    Case "CALDTX"
                                                        ' CALDTX and CALDTN set a picker's date and check
                                                        ' it, so that picker takes part in the dates
                                                        ' ReturnParametersSelected reports.
                                                        CType(oHolder.DTp_DateMin, DateTimePicker).Value = GesFineBdd.BddMod.FormatDate_BddToDate(stItemFilterTmp(1).Trim())
                                                        CType(oHolder.DTp_DateMin, DateTimePicker).Checked = True
                                                    Case "CALDTN"
                                                        CType(oHolder.DTp_DateMax, DateTimePicker).Value = GesFineBdd.BddMod.FormatDate_BddToDate(stItemFilterTmp(1).Trim())
                                                        CType(oHolder.DTp_DateMax, DateTimePicker).Checked = True
                                                    Case "ENTITY"
                                                        ' Index keys assign SelectedIndex directly, and an
                                                        ' index outside the combo's item range throws, which
                                                        ' reaches the Catch.
                                                        oHolder.Combo_Famille.SelectedIndex = CInt(stItemFilterTmp(1).Trim())
                                                    Case "ENTITYID"
                                                        oHolder.Combo_SousFamille.SelectedIndex = CInt(stItemFilterTmp(1).Trim())
                                                    Case "DEVICE"
                                                        oHolder.Combo_TypeEcheance.SelectedIndex = CInt(stItemFilterTmp(1).Trim())
                                                    Case "COMPANYID"
                                                        ' COMPANYID and CURRENCY are parsed with CDec, which
                                                        ' follows the current culture's decimal separator.
                                                        oHolder.Dc_Taux_Min.Value = CDec(stItemFilterTmp(1).Trim())
                                                    Case "COMPANY"
                                                        oHolder.Combo_Nature_Op.SelectedIndex = CInt(stItemFilterTmp(1).Trim())
                                                    Case "CURRENCY"
                                                        oHolder.Dc_Taux_Max.Value = CDec(stItemFilterTmp(1).Trim())
                                                    Case "SECURITY_CODE"
                                                        oHolder.Txt_Isin.Text = stItemFilterTmp(1).Trim
                                                    Case "LEGALID"
                                                        oHolder.Combo_NatureOP_filter.SelectedValue = CInt(stItemFilterTmp(1).Trim())
                                                    Case "TSCLASSID"
                                                        oHolder.Combo_Amortissement.SelectedValue = CInt(stItemFilterTmp(1).Trim())
                                                End Select
                                                SecurityTSVariable.bGlobalInProgress = False
                                        End Select
                                    End If
                                Next
                            End If
                        End If

                    Next
                End If
            End If

        Catch ex As Exception
            ' The flag is reset so that a failure mid-filter cannot leave it True. Filters applied
            ' before the failure stay in place, and the message and stack trace are shown.
            SecurityTSVariable.bGlobalInProgress = False
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, c_stSectionXml, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Joins eleven ';'-separated fields: two date fields, then prefixed values from the combos,
    ''' the two decimal controls, the code text box and two combo values. It returns an empty string
    ''' when the screen is unavailable.
    ''' </summary>
    Public Function ReturnParametersSelected() As String Implements PluginUIInterface.IPlugin.ReturnParametersSelected

        '090421 Ajout du dateMin et dateMax dans la recherche

        If oHolder IsNot Nothing Then
            If oHolder.IsHandleCreated AndAlso Not oHolder.Disposing AndAlso Not oHolder.IsDisposed Then

                ' When Combo_Inter_Filter is 0 and DTp_DateMin is checked, the formatted date is
                ' stored after c_stCalendarDateMax. Otherwise the combo value is stored after
                ' c_stCalendarStartDateMin; for example, a combo value of 3 gives that prefix
                ' followed by "3".
                Dim stCalDTValX As String
                'Gere le stockage de la date
                If CInt(oHolder.Combo_Inter_Filter.SelectedValue) = 0 AndAlso CType(oHolder.DTp_DateMin, DateTimePicker).Checked Then
                    stCalDTValX = c_stCalendarDateMax & GesFineBdd.BddMod.FormatDate_DateToBdd(CType(oHolder.DTp_DateMin, DateTimePicker).Value)
                Else
                    stCalDTValX = c_stCalendarStartDateMin & CInt(oHolder.Combo_Inter_Filter.SelectedValue)
                End If

                ' The end date follows the same rule, using Combo_Type_Filter, DTp_DateMax and the
                ' c_stCalendarDateMin and c_stCalendarEndDateMin prefixes.
                Dim stCalDTValY As String
                'Gere le stockage de la date
                If CInt(oHolder.Combo_Type_Filter.SelectedValue) = 0 AndAlso CType(oHolder.DTp_DateMax, DateTimePicker).Checked Then
                    stCalDTValY = c_stCalendarDateMin & GesFineBdd.BddMod.FormatDate_DateToBdd(CType(oHolder.DTp_DateMax, DateTimePicker).Value)
                Else
                    stCalDTValY = c_stCalendarEndDateMin & CInt(oHolder.Combo_Type_Filter.SelectedValue)
                End If

                'Retourne les parametres d'enregistrement
                Return stCalDTValX & ";" & stCalDTValY & ";" &
                    c_stEntityFilter & oHolder.Combo_Famille.SelectedIndex & ";" &
                    c_stEntityID & oHolder.Combo_SousFamille.SelectedIndex & ";" &
                    c_stCcyFilter & oHolder.Combo_TypeEcheance.SelectedIndex & ";" &
                    c_stCompanyID & oHolder.Dc_Taux_Min.Value & ";" &
                    c_stCompanyFilter & oHolder.Combo_Nature_Op.SelectedIndex & ";" &
                    c_stNominalCurrency & oHolder.Dc_Taux_Max.Value & ";" &
                    c_stCodeFilter & oHolder.Txt_Isin.Text & ";" &
                    c_stLegalFilter & CInt(oHolder.Combo_NatureOP_filter.SelectedValue) & ";" &
                    c_stTSClassFilter & CInt(oHolder.Combo_Amortissement.SelectedValue)
            End If
        End If

        'Retourne le parametre
        Return String.Empty

    End Function

    ''' <summary>
    ''' No saved parameter sets are supported, so the index is ignored and the result is always
    ''' empty.
    ''' </summary>
    Public Function ReturnParametersSaved(ByVal iIndexOfSubPlugin As Integer) As String Implements PluginUIInterface.IPlugin.ReturnParametersSaved

        'Ne permet aucune doctrine de parametrage
        Return String.Empty

    End Function

    ''' <summary>
    ''' Ignores both arguments, since no saved parameter sets are kept.
    ''' </summary>
    Public Sub DefineParametersSaved(ByVal iIndexOfSubPlugin As Integer, ByVal stParameters As String) Implements PluginUIInterface.IPlugin.DefineParametersSaved

        'Ne permet aucune doctrine de parametrage

    End Sub

    ''' <summary>
    ''' Passes the main grid, the table name and 0 to DGV_Get_DataRowSelected, and returns Nothing
    ''' when the screen is unavailable.
    ''' </summary>
    Public Function ReturnSelectedItem() As Object Implements PluginUIInterface.IPlugin.ReturnSelectedItem

        'Retourne l'evenement selectionne
        If Not oHolder Is Nothing Then
            If oHolder.IsHandleCreated AndAlso Not oHolder.Disposing AndAlso Not oHolder.IsDisposed Then

                'Get all Selected event
                Return BddMod.DGV_Get_DataRowSelected(oHolder.DataGrid_TypeDuree, c_stTableSecurityTS, 0)

            End If
        End If

        Return Nothing

    End Function

    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements PluginUIInterface.IPlugin.ReturnCheckedItem

        'Non gere
        Return Nothing

    End Function

    ''' <summary>
    ''' Returns the Rows of this plugin's table in the shared BddMod.oDataSetMain. It still returns
    ''' Nothing whenever the screen is unavailable, even though the dataset itself is shared.
    ''' </summary>
    Public Function ReturnAllItems() As Object Implements PluginUIInterface.IPlugin.ReturnAllItems

        'Retourne l'ensemble des evenements charges
        If Not oHolder Is Nothing Then
            If oHolder.IsHandleCreated AndAlso Not oHolder.Disposing AndAlso Not oHolder.IsDisposed Then
                Return BddMod.oDataSetMain.Tables(c_stTableSecurityTS).Rows
            End If
        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Hands out the main grid control itself, so the caller works on the live grid.
    ''' </summary>
    Public Function ReturnControlOfItems() As Object Implements PluginUIInterface.IPlugin.ReturnControlOfItems

        'Retourne le controleur
        If Not oHolder Is Nothing Then
            If oHolder.IsHandleCreated AndAlso Not oHolder.Disposing AndAlso Not oHolder.IsDisposed Then
                Return oHolder.DataGrid_TypeDuree
            End If
        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' These four names match the forms opened by OpenForm1, OpenForm2 and OpenForm3.
    ''' </summary>
    Public Function ReturnNamesOfFormsDependingHolder() As String Implements PluginUIInterface.IPlugin.ReturnNamesOfFormsDependingHolder
        Return "F_TSOOption;F_TSOBuySell;F_TSOAddCoupon;F_TSOReturnCapital"
    End Function

    ''' <summary>
    ''' An empty string means this plugin declares no sub-plugins, so SelectSubMainPlugin below has
    ''' nothing to select.
    ''' </summary>
    Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements PluginUIInterface.IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin
        Return String.Empty
    End Function

    Public Sub SelectSubMainPlugin(ByVal iIndexOfSubPlugin As Integer) Implements PluginUIInterface.IPlugin.SelectSubMainPlugin

    End Sub

    Public Function ReturnRanking() As String Implements PluginUIInterface.IPlugin.ReturnRanking

        'Retourne le classement
        Return c_stTSO

    End Function

    ''' <summary>
    ''' Builds a label from a fixed prefix and suffix around the enable or disable command constant,
    ''' chosen from the current EnableMultiSecurity state that ApplyParameters can change.
    ''' </summary>
    Public Function ReturnPluginSelectToShow() As String Implements PluginUIInterface.IPlugin.ReturnPluginSelectToShow

        Dim stMultiSecurity As String

        If SecurityTSSetting.EnableMultiSecurity Then
            stMultiSecurity = c_stEnableCmd
        Else
            stMultiSecurity = c_stDisableCmd
        End If

        Return c_stEnvironmentLbLName & stMultiSecurity & c_stEnvironmentLbLNameEnd

    End Function

    Public Function ReturnMultiModeTicking() As Boolean Implements PluginUIInterface.IPlugin.ReturnMultiModeTicking

        'Mode multi colonne non gere
        Return False

    End Function

    Public Sub ApplyMultiModeTicking(ByVal oMultiOrSingleMode As Integer, ByVal oParameter As Object) Implements PluginUIInterface.IPlugin.ApplyMultiModeTicking

        'Mode multi colonne non gere

    End Sub

    ''' <summary>
    ''' Declares a single associated table, the same one the item methods read from.
    ''' </summary>
    Public Function ReturnTablesBddAssociated() As String Implements PluginUIInterface.IPlugin.ReturnTablesBddAssociated

        'Ajoute la listes des tables liées au plugin
        Return c_stTableSecurityTS

    End Function

    ''' <summary>
    ''' Needs exactly one argument. Arg(0) is converted to TransactionSecurityOrigin, and
    ''' F_TSOBuySell receives it through Add or Modify according to the opening type. Any other type
    ''' opens nothing but still returns the object. A null Arg throws on Length, which ends in the
    ''' Catch and returns Nothing.
    ''' </summary>
    Public Function OpenForm1(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm1
        'Separe les effets de bords et ouvre le formulaire dans une classe plugin

        Try
            'No Cancel
            If Arg.Length = 1 Then
                Dim oSecurityOrigin As GesFineBdd.BddMod.TransactionSecurityOrigin

                'Lance les formulaires
                Dim F_TSOBuySell As F_TSOBuySell = New F_TSOBuySell
                F_TSOBuySell.eFormType = oOpeningType
                F_TSOBuySell.oHandleParent = oHandleParent
                oSecurityOrigin = Arg(0)

                ' The opening type is copied into eFormType first, so the Select branches on the
                ' same value the form holds.
                Select Case F_TSOBuySell.eFormType
                    Case BddMod.FormType.FTAdd
                        F_TSOBuySell.Add(oSecurityOrigin)
                    Case BddMod.FormType.FTModify
                        F_TSOBuySell.Modify(oSecurityOrigin)
                End Select

                'Return Form
                Return oSecurityOrigin
            Else
                Return Nothing
            End If


        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, c_stSectionXml, MessageBoxButtons.OK, MessageBoxIcon.None)
            Return Nothing
        End Try


    End Function

    ''' <summary>
    ''' Needs exactly one argument. Only FTModify calls into F_TSOOption, so FTAdd creates the form
    ''' and returns the object without calling any of its methods.
    ''' </summary>
    Public Function OpenForm2(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm2
        'Separe les effets de bords et ouvre le formulaire dans une classe plugin

        Try

            'No Cancel
            If Arg.Length = 1 Then
                Dim oSecurityOrigin As GesFineBdd.BddMod.TransactionSecurityOrigin

                'Lance les formulaires
                Dim F_TSOOption As F_TSOOption = New F_TSOOption
                F_TSOOption.eFormType = oOpeningType
                F_TSOOption.oHandleParent = oHandleParent
                oSecurityOrigin = Arg(0)

                Select Case F_TSOOption.eFormType
                    Case BddMod.FormType.FTAdd
                    'Ne peut ajouter une option on ajoute un buffer
                    Case BddMod.FormType.FTModify
                        F_TSOOption.Modify(oSecurityOrigin)
                End Select

                'Return Form
                Return oSecurityOrigin
            Else
                Return Nothing
            End If

        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, c_stSectionXml, MessageBoxButtons.OK, MessageBoxIcon.None)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Needs the origin object and a TCLinkType. TypeInFromTSC opens F_TSOAddCoupon, while
    ''' TypeInRTC and TypeInLTC open F_TSOReturnCapital with RecoveredActive and
    ''' SaleCancelStockActive respectively. Any other link type opens nothing but still returns the
    ''' object.
    ''' </summary>
    Public Function OpenForm3(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm3
        'Separe les effets de bords et ouvre le formulaire dans une classe plugin

        Try

            'No Cancel
            If Arg.Length = 2 Then
                Dim oSecurityOrigin As BddMod.TransactionSecurityOrigin = Nothing
                Dim oSecurityOriginType As BddMod.TCLinkType

                'Lance les formulaires
                oSecurityOrigin = Arg(0)
                oSecurityOriginType = Arg(1)

                Select Case oSecurityOriginType
                    Case BddMod.TCLinkType.TypeInFromTSC
                        Dim F_TSOAddCoupon As F_TSOAddCoupon = New F_TSOAddCoupon
                        F_TSOAddCoupon.eFormType = oOpeningType
                        F_TSOAddCoupon.oHandleParent = oHandleParent
                        Select Case F_TSOAddCoupon.eFormType
                            Case BddMod.FormType.FTAdd
                                F_TSOAddCoupon.Add(oSecurityOrigin)
                            Case BddMod.FormType.FTModify
                                F_TSOAddCoupon.Modify(oSecurityOrigin)
                        End Select
                    Case BddMod.TCLinkType.TypeInRTC
                        Dim F_TSOReturnCapital As F_TSOReturnCapital = New F_TSOReturnCapital
                        F_TSOReturnCapital.eFormType = oOpeningType
                        F_TSOReturnCapital.oHandleParent = oHandleParent
                        Select Case F_TSOReturnCapital.eFormType
                            Case BddMod.FormType.FTAdd
                                F_TSOReturnCapital.Add(oSecurityOrigin, BddMod.TSStatus.RecoveredActive)
                            Case BddMod.FormType.FTModify
                                F_TSOReturnCapital.Modify(oSecurityOrigin, BddMod.TSStatus.RecoveredActive)
                        End Select
                    Case BddMod.TCLinkType.TypeInLTC
                        Dim F_TSOReturnCapital As F_TSOReturnCapital = New F_TSOReturnCapital
                        F_TSOReturnCapital.eFormType = oOpeningType
                        F_TSOReturnCapital.oHandleParent = oHandleParent
                        Select Case F_TSOReturnCapital.eFormType
                            Case BddMod.FormType.FTAdd
                                F_TSOReturnCapital.Add(oSecurityOrigin, BddMod.TSStatus.SaleCancelStockActive)
                            Case BddMod.FormType.FTModify
                                F_TSOReturnCapital.Modify(oSecurityOrigin, BddMod.TSStatus.SaleCancelStockActive)
                        End Select
                End Select

                'Return Form
                Return oSecurityOrigin
            Else
                Return Nothing
            End If


        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, c_stSectionXml, MessageBoxButtons.OK, MessageBoxIcon.None)
            Return Nothing
        End Try

    End Function

    Public Sub ChangeCursor(ByVal bExistCursor As Boolean) Implements PluginUIInterface.IPlugin.ChangeCursor
        'Non gere
    End Sub

    Public Function ReturnValue(Optional ByVal iCase As Integer = 0, Optional ByVal Arg() As Object = Nothing) As Object Implements PluginUIInterface.IPlugin.ReturnValue
        'Non gere
        Return Nothing
    End Function

    Public Function ReturnControl(Optional ByVal iCase As Integer = 0) As Object Implements PluginUIInterface.IPlugin.ReturnControl
        'Non gere
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns a fresh two-element array, both entries 1, on each call.
    ''' </summary>
    Public Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements PluginUIInterface.IPlugin.ReturnIndexOfColumnsCollectionToApply

        'Retourne l'index des collections de BddMod.oDataSetMain.Column a appliquer a chaque colonne
        Return New Integer() {1, 1}

    End Function

End Class
