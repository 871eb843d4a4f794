' Builds a form that compares two portfolio breakdowns side by side as pie charts. Each side has
' its own reference date, data type and classification. Handler_F_StateC wires the control events
' before the form is created, Translate_F_StateC and Presentation_F_StateC set texts, defaults and
' chart layout, and LoadParameter restores the stored classifications and data types. LoadMain
' loads market and classification tables into the shared oDataSetMain, then Create_Chart turns
' them into one pie per chart area and removes the market tables again. Combo, date picker and
' button events save the choice in the XML settings and call LoadMain unless
' StateCVariable.bGlobalInProgress is set, while clicks on the chart open a detail plugin or move
' a slice label.
Imports GesFineBdd.BddMod
Imports GesFineBdd.GesFineColor
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class F_StateC

#Region "Variables"
    ''' <summary>
    ''' Set when a date picker value has changed and a reload is still owed. The Validated handlers
    ''' consume it by calling LoadMain and clearing it, and the CloseUp handlers set it to force one
    ''' reload after a calendar selection; both pickers share this single flag.
    ''' </summary>
    Private bg_ReloadIsWaiting As Boolean = False
    ''' <summary>
    ''' Translate_F_StateC and Presentation_F_StateC are Functions bound to Sub delegate types; VB's
    ''' relaxed delegate conversion allows this, and their Boolean result is discarded when they are
    ''' called through these fields.
    ''' </summary>
    Public Translate_F_StateCDelegate As New Translate_F_StateCDelegateHandler(AddressOf Translate_F_StateC)
    Public Presentation_F_StateCDelegate As New Presentation_F_StateCDelegateHandler(AddressOf Presentation_F_StateC)
    ''' <summary>
    ''' LoadParameterDelegate and LoadMainDelegate expose the private LoadParameter and LoadMain to
    ''' outside code; the LoadMain delegate carries the RefreshType that decides whether the
    ''' database is queried.
    ''' </summary>
    Public LoadParameterDelegate As New LoadParameterDelegateHandler(AddressOf LoadParameter)
    Public LoadMainDelegate As New LoadMainDelegateHandler(AddressOf LoadMain)
#End Region

#Region "Constructeur de la Form"
    'Initialisation  
    Sub New()
        ' InitializeComponent builds the designer controls (chart, pickers, combos, context menu)
        ' that every other method reads; no event handler is attached here, that is left to
        ' Handler_F_StateC.
        Me.InitializeComponent()
    End Sub
#End Region
#Region "Shared"
    ''' <summary>
    ''' Attaches every event handler of the form in one place. It acts only while Created is False,
    ''' so it has to run before the form is shown; called afterwards it attaches nothing and the
    ''' combos, pickers, chart and menu stay without handlers.
    ''' </summary>
    Public Sub Handler_F_StateC()
        Try
            'fiche pas creer on cree le handler pour lancer le chargement 
            If Me.Created = False Then
                AddHandler Me.LiveComboBox.SelectedIndexChanged, AddressOf Me.CB_StateC_Live_SelectedIndexChanged
                AddHandler Me.Btn_StateC_Calc.Click, AddressOf Me.Btn_StateC_Calc_Click
                AddHandler Me.ChartGraph.MouseMove, AddressOf Me.Chart_StateC_MouseMove
                AddHandler Me.ChartGraph.MouseDown, AddressOf Me.Chart_StateC_MouseDown

                ' Each date picker gets five handlers that cooperate through bg_ReloadIsWaiting:
                ' ValueChanged marks a reload as pending, Validated performs it, DropDown detaches
                ' ValueChanged while the calendar is open and CloseUp reattaches it and forces one
                ' reload.
                AddHandler Me.DateRef1Picker.KeyPress, AddressOf Me.DTP_StateC_DateRef1_KeyPress
                AddHandler Me.DateRef2Picker.KeyPress, AddressOf Me.DTP_StateC_DateRef2_KeyPress
                AddHandler Me.DateRef1Picker.Validated, AddressOf Me.DTP_StateC_DateRef1_Validated
                AddHandler Me.DateRef2Picker.Validated, AddressOf Me.DTP_StateC_DateRef2_Validated
                AddHandler Me.DateRef1Picker.ValueChanged, AddressOf Me.DTP_StateC_DateRef1_ValueChanged
                AddHandler Me.DateRef2Picker.ValueChanged, AddressOf Me.DTP_StateC_DateRef2_ValueChanged
                AddHandler Me.DateRef1Picker.DropDown, AddressOf Me.DTP_StateC_DateRef1_DropDown
                AddHandler Me.DateRef2Picker.DropDown, AddressOf Me.DTP_StateC_DateRef2_DropDown
                AddHandler Me.DateRef1Picker.CloseUp, AddressOf Me.DTP_StateC_DateRef1_CloseUp
                AddHandler Me.DateRef2Picker.CloseUp, AddressOf Me.DTP_StateC_DateRef2_CloseUp

                ' Selection changes on the four combos save the choice and reload the chart; their
                ' KeyDown events are passed to CB_KeyEnterToTab.
                AddHandler Me.Data1ComboBox.SelectedIndexChanged, AddressOf Me.CB_StateC_Data1_SelectedIndexChanged
                AddHandler Me.Data2ComboBox.SelectedIndexChanged, AddressOf Me.CB_StateC_Data2_SelectedIndexChanged
                AddHandler Me.Classif1ComboBox.SelectedIndexChanged, AddressOf Me.CB_StateC_Classif1_SelectedIndexChanged
                AddHandler Me.Classif2ComboBox.SelectedIndexChanged, AddressOf Me.CB_StateC_Classif2_SelectedIndexChanged
                AddHandler Me.Data1ComboBox.KeyDown, AddressOf Me.CB_StateC_Data1_KeyDown
                AddHandler Me.Data2ComboBox.KeyDown, AddressOf Me.CB_StateC_Data2_KeyDown
                AddHandler Me.Classif1ComboBox.KeyDown, AddressOf Me.CB_StateC_Classif1_KeyDown
                AddHandler Me.Classif2ComboBox.KeyDown, AddressOf Me.CB_StateC_Classif2_KeyDown

                ' The context menu items act on ChartGraph: copy to clipboard, page setup, print
                ' preview and print.
                AddHandler Me.CopyMenuItem.Click, AddressOf Me.TSMI_StateC_Copy_Click
                AddHandler Me.PageSetupMenuItem.Click, AddressOf Me.TSMI_StateC_PageSetup_Click
                AddHandler Me.PrintPreviewMenuItem.Click, AddressOf Me.TSMI_StateC_PrintPreview_Click
                AddHandler Me.PrintMenuItem.Click, AddressOf Me.TSMI_StateC_Print_Click
            End If
        Catch ex As Exception
            ' Errors while wiring are shown to the user with message and stack trace instead of
            ' being rethrown.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, S_PluginName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '==================================================================================================================================================================
    ' PROCEDURE : Permet de traduire la Form
    ' PARAMETRE : StateC As F_StateC (F_StateC à traduire)
    '==================================================================================================================================================================
    Public Delegate Sub Translate_F_StateCDelegateHandler(ByVal oF_StateC As F_StateC)
    ''' <summary>
    ''' Sets all captions from the resource texts of oRM, resolves the default data type of each
    ''' side and fills the data and live combos. Returns True on success and False on any exception,
    ''' which is swallowed without a message.
    ''' </summary>
    Public Function Translate_F_StateC(ByVal oF_StateC As F_StateC) As Boolean
        Try
            'defini le libelle 
            oF_StateC.DateRef1Label.Text = oRM.GetString("A_SMSCBloc_Date_Title")
            oF_StateC.DateRef2Label.Text = oRM.GetString("A_SMSCBloc_Date_Title")
            ' Both data labels reuse the chart calc title with the S_PartStatic text removed and
            ' the result trimmed, so the two sides share the same caption.
            oF_StateC.Data1Label.Text = oRM.GetString("A_SMSCChartCalc_Title").Replace(StateCSetting.S_PartStatic, String.Empty).Trim
            oF_StateC.Data2Label.Text = oRM.GetString("A_SMSCChartCalc_Title").Replace(StateCSetting.S_PartStatic, String.Empty).Trim


            'type de calcul
            If StateCSetting.DataType1 = StateCDataType.None Then

                'valeur par default classification dans marketcalc 
                StateCSetting.DataType1 = GetXml_KeyInteger(XmlDocReference, StateCSetting.S_PartStatic & StateCSetting.S_StateC_DataType1, S_PluginName)

                'pas de valeur exite valeur par default classification 
                If StateCSetting.DataType1 = StateCDataType.None Then
                    ' DataType1 stays StateCDataType.None until set: it is first read from the XML
                    ' key S_PartStatic & S_StateC_DataType1, and when that still gives None the
                    ' value 1 is written to that key and used, so the key exists on the next run.
                    SetXml_KeyValue(StateCSetting.S_PartStatic & StateCSetting.S_StateC_DataType1, 1, S_PluginName)
                    StateCSetting.DataType1 = 1
                End If

            End If
            ' The side 1 data-type combo is filled with the resolved type selected and a key made
            ' of S_PartStatic, a space and the short date of DateRef1Picker; bGlobalInProgress is
            ' handed to the fill helper.
            Get_StateCKindDataCombo(Me.Data1ComboBox, String.Concat(StateCSetting.S_PartStatic, " ", DateRef1Picker.Value.ToShortDateString), StateCSetting.DataType1, StateCVariable.bGlobalInProgress)


            'type de calcul
            If StateCSetting.DataType2 = StateCDataType.None Then

                'valeur par default classification dans marketcalc 
                StateCSetting.DataType2 = GetXml_KeyInteger(XmlDocReference, StateCSetting.S_PartStatic & StateCSetting.S_StateC_DataType2, S_PluginName)

                'pas de valeur exite valeur par default classification 
                If StateCSetting.DataType2 = StateCDataType.None Then
                    ' Side 2 follows the same defaulting as side 1 but falls back to 2, so on a
                    ' first run the left pie uses type 1 and the right pie type 2.
                    SetXml_KeyValue(StateCSetting.S_PartStatic & StateCSetting.S_StateC_DataType2, 2, S_PluginName)
                    StateCSetting.DataType2 = 2
                End If

            End If
            ' Same fill for side 2, keyed with the short date of DateRef2Picker.
            Get_StateCKindDataCombo(Me.Data2ComboBox, String.Concat(StateCSetting.S_PartStatic, " ", DateRef2Picker.Value.ToShortDateString), StateCSetting.DataType2, StateCVariable.bGlobalInProgress)


            oF_StateC.Classif1Label.Text = oRM.GetString("A_SMSCMClassSubclass_Title")
            oF_StateC.Classif2Label.Text = oRM.GetString("A_SMSCMClassSubclass_Title")
            oF_StateC.LiveLabel.Text = oRM.GetString("A_SMSCDataView_Title")
            ' The live combo is filled with the index stored under S_PartStatic & S_StateC_Live;
            ' CB_StateC_Live_SelectedIndexChanged writes SelectedIndex back to that same key.
            Get_PriceOnlineCombo(oF_StateC.LiveComboBox.ComboBox, GetXml_KeyInteger(XmlDocReference, StateCSetting.S_PartStatic & StateCSetting.S_StateC_Live, S_PluginName), StateCVariable.bGlobalInProgress)
            oF_StateC.Btn_StateC_Calc.Text = oRM.GetString("A_DS_Menu_Calculate")
            'context menu 
            oF_StateC.CopyMenuItem.Text = oRM.GetString("A_DS_Menu_Copy")
            oF_StateC.PageSetupMenuItem.Text = oRM.GetString("A_SMAG_Menu_PageSetup")
            oF_StateC.PrintPreviewMenuItem.Text = oRM.GetString("A_SMAG_Menu_PrintPreview")
            oF_StateC.PrintMenuItem.Text = oRM.GetString("A_SMAG_Menu_Print")
            'repaint les bouttons
            If oF_StateC.IsHandleCreated = True Then
                ' Update_PluginTables runs only once the window handle exists, so calling this
                ' function before the form is shown just sets the texts and combos.
                Update_PluginTables(S_PluginName, False, MultiOrSingleMode.Single)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    '==================================================================================================================================================================
    ' PROCEDURE : Permet de mettre en forme à la Form
    ' PARAMETRE : StateC As F_StateC (F_StateC à mettre en forme)
    '==================================================================================================================================================================
    Public Delegate Sub Presentation_F_StateCDelegateHandler(ByVal oF_StateC As F_StateC)
    ''' <summary>
    ''' Applies fonts, DPI scaling, colours, icons and the chart layout. It can run more than once:
    ''' the three named titles are rebuilt each time but keep their current text. Returns False,
    ''' silently, on any exception.
    ''' </summary>
    Public Function Presentation_F_StateC(ByVal oF_StateC As F_StateC) As Boolean
        Try
            oF_StateC.Font = oFontMain
            'set la dimension des controles en fonction du dpi 
            Set_ScalePanel(oF_StateC, oF_StateC.Controls, Nothing)
            oF_StateC.LiveLabel.ForeColor = ColorTextControl
            oF_StateC.Btn_StateC_Calc.Image = oIcon.ImageList_generic.Images("A_DS_Menu_Calculate")
            oF_StateC.Split_StateCGraph.Panel1.ForeColor = ColorTextControl

            ' Splits the parameter panel evenly so each side's controls take half the width; CInt
            ' rounds to even, e.g. a width of 801 gives 400.5 and a distance of 400.
            oF_StateC.SplitParameters.SplitterDistance = CInt(oF_StateC.SplitParameters.Width / 2)

            'chart
            oF_StateC.ChartGraph.BackColor = ColorGraphBack
            ' At least two chart areas must exist: area 0 hosts the left pie of side 1 and area 1
            ' the right pie of side 2, as Create_Chart binds the series by index.
            oF_StateC.ChartGraph.ChartAreas.Item(0).BackColor = ColorGraphBackChart
            oF_StateC.ChartGraph.ChartAreas.Item(1).BackColor = ColorGraphBackChart
            ' Positions are percentages of the chart: both areas start 7 down and are 80 high,
            ' leaving the top band for the Middle title and the band from 86 for the bottom
            ' titles; area 0 spans x 0 to 50, area 1 x 50 to 100.
            oF_StateC.ChartGraph.ChartAreas.Item(0).Position = New DataVisualization.Charting.ElementPosition(0, 7, 50, 80)
            oF_StateC.ChartGraph.ChartAreas.Item(1).Position = New DataVisualization.Charting.ElementPosition(50, 7, 50, 80)
            ' Landscape is set on the chart's own PrintDocument, which the page setup, preview and
            ' print menu items all use.
            oF_StateC.ChartGraph.Printing.PrintDocument.DefaultPageSettings.Landscape = True

            'titre du milieu
            Dim objectTitleMiddle As New DataVisualization.Charting.Title()
            ' The Middle title spans the full width of the top 7 percent band; Create_Chart fills
            ' it with the joined second column of the rows returned by
            ' Get_AccountListSecurityCheck.
            objectTitleMiddle.Name = "Middle"
            objectTitleMiddle.Visible = True
            objectTitleMiddle.ForeColor = ColorTextSelect
            ' Titles use the main font two points larger, with Bold applied through
            ' Set_FontStyleAddOnly.
            objectTitleMiddle.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size + 2, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            objectTitleMiddle.Position = New DataVisualization.Charting.ElementPosition(0, 0, 100, 7)
            ' When a title named Middle already exists, its text is copied into the new object
            ' before the replacement, so a second call restyles the title without losing the text
            ' Create_Chart set; the name is kept because Create_Chart looks titles up by name.
            If oF_StateC.ChartGraph.Titles.IndexOf("Middle") < 0 Then
                oF_StateC.ChartGraph.Titles.Add(objectTitleMiddle)
            Else
                objectTitleMiddle.Text = oF_StateC.ChartGraph.Titles("Middle").Text
                oF_StateC.ChartGraph.Titles("Middle") = objectTitleMiddle
            End If

            'titre en bas a gauche 
            Dim objectTitleBottomLeft As New DataVisualization.Charting.Title()
            ' BottomLeft sits under area 0 (x 0 to 50, from y 86) and later shows side 1's data
            ' type, date and classification.
            objectTitleBottomLeft.Name = "BottomLeft"
            objectTitleBottomLeft.Visible = True
            objectTitleBottomLeft.ForeColor = ColorTextSelect
            objectTitleBottomLeft.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size + 2, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            objectTitleBottomLeft.Docking = DataVisualization.Charting.Docking.Bottom
            objectTitleBottomLeft.Position = New DataVisualization.Charting.ElementPosition(0, 86, 50, 15)
            ' Same add-or-replace rule as for the Middle title.
            If oF_StateC.ChartGraph.Titles.IndexOf("BottomLeft") < 0 Then
                oF_StateC.ChartGraph.Titles.Add(objectTitleBottomLeft)
            Else
                objectTitleBottomLeft.Text = oF_StateC.ChartGraph.Titles("BottomLeft").Text
                oF_StateC.ChartGraph.Titles("BottomLeft") = objectTitleBottomLeft
            End If

            'titre en bas a droite 
            Dim objectTitleBottomRight As New DataVisualization.Charting.Title()
            ' BottomRight mirrors BottomLeft under area 1 (x 50 to 100) for side 2, with the same
            ' add-or-replace rule.
            objectTitleBottomRight.Name = "BottomRight"
            objectTitleBottomRight.Visible = True
            objectTitleBottomRight.ForeColor = ColorTextSelect
            objectTitleBottomRight.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size + 2, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            objectTitleBottomRight.Docking = DataVisualization.Charting.Docking.Bottom
            objectTitleBottomRight.Position = New DataVisualization.Charting.ElementPosition(50, 86, 50, 15)
            If oF_StateC.ChartGraph.Titles.IndexOf("BottomRight") < 0 Then
                oF_StateC.ChartGraph.Titles.Add(objectTitleBottomRight)
            Else
                objectTitleBottomRight.Text = oF_StateC.ChartGraph.Titles("BottomRight").Text
                oF_StateC.ChartGraph.Titles("BottomRight") = objectTitleBottomRight
            End If


            ' Menu icons come from the graph menu image list under the same keys as their resource
            ' texts.
            oF_StateC.CopyMenuItem.Image = oIcon.ImageList_graphmenu.Images("A_DS_Menu_Copy")
            oF_StateC.PageSetupMenuItem.Image = oIcon.ImageList_graphmenu.Images("A_SMAG_Menu_PageSetup")
            oF_StateC.PrintPreviewMenuItem.Image = oIcon.ImageList_graphmenu.Images("A_SMAG_Menu_PrintPreview")
            oF_StateC.PrintMenuItem.Image = oIcon.ImageList_graphmenu.Images("A_SMAG_Menu_Print")

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Load"
    '======================================================================================================================================
    ' PROCEDURE : Permet de charger les propriétés
    '======================================================================================================================================
    Public Delegate Sub LoadParameterDelegateHandler()
    ''' <summary>
    ''' Restores the decimal settings and both classifications, fills the classification combos and
    ''' selects the resolved data types. Exceptions are shown to the user.
    ''' </summary>
    Private Sub LoadParameter()
        Try

            ' The whole load is skipped when the form is being disposed, already disposed or not
            ' yet created.
            If Me.Disposing = False AndAlso Me.IsDisposed = False AndAlso Me.Created = True Then

                'Récupère le nombre de décimale (parametre de l'utilisateur)
                StateCSetting.A_NbDecimalMax = CInt(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(oPlugin.Info.DirectoryPath, S_PluginNameControl), S_PluginNameControlStaticClass), S_PluginNameControlStaticClass, "Get_A_NbDecimalMax", Nothing))
                StateCSetting.A_NbDecimalDisplay = CInt(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(oPlugin.Info.DirectoryPath, S_PluginNameControl), S_PluginNameControlStaticClass), S_PluginNameControlStaticClass, "Get_A_NbDecimalDisplay", Nothing))


                'selection des classifications 
                If StateCSetting.Classif1 = 0 Then
                    'charge les classification principale 
                    StateCSetting.Classif1 = GetXml_KeyInteger(XmlDocReference, S_StateC_Classif1, S_PluginName)
                End If

                ' A classification of 0 counts as not chosen and is read from the XML key
                ' S_StateC_Classif1 or S_StateC_Classif2, without the S_PartStatic prefix, which
                ' is the key the classification combo handlers write.
                If StateCSetting.Classif2 = 0 Then
                    'charge les classification principale 
                    StateCSetting.Classif2 = GetXml_KeyInteger(XmlDocReference, S_StateC_Classif2, S_PluginName)
                End If

                ' The combo fill helper receives the prefixed key S_PartStatic & S_StateC_Classif1
                ' (or 2), the classification to select and bGlobalInProgress.
                Get_ClassificationCombo(Me.Classif1ComboBox, StateCSetting.S_PartStatic & S_StateC_Classif1, False, StateCSetting.Classif1, StateCVariable.bGlobalInProgress)
                Get_ClassificationCombo(Me.Classif2ComboBox, StateCSetting.S_PartStatic & S_StateC_Classif2, False, StateCSetting.Classif2, StateCVariable.bGlobalInProgress)

                'reaffect les classifications 
                StateCSetting.Classif1 = CInt(Me.Classif1ComboBox.SelectedValue)
                ' The settings are reread from the combos so they match what is actually selected;
                ' a combo without a selection gives CInt(Nothing), which is 0, and the next
                ' LoadParameter run then reads the XML again.
                StateCSetting.Classif2 = CInt(Me.Classif2ComboBox.SelectedValue)

                ' Assigning SelectedValue can raise SelectedIndexChanged, which saves and reloads
                ' unless bGlobalInProgress is True; the data combos were filled earlier by
                ' Translate_F_StateC.
                Me.Data1ComboBox.SelectedValue = StateCSetting.DataType1
                Me.Data2ComboBox.SelectedValue = StateCSetting.DataType2

            End If


        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, S_PluginName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    '======================================================================================================================================
    ' PROCEDURE : Permet de charger le calcul
    '======================================================================================================================================
    Public Delegate Sub LoadMainDelegateHandler(ByVal oRefreshType As RefreshType)
    ''' <summary>
    ''' Loads the data for both sides and redraws the chart. Any RefreshType other than Calc queries
    ''' the database; Calc queries it only when the live combo is on index 1, and otherwise only
    ''' calls Load_SecurityTS on the StateC plugin and leaves the chart as it is.
    ''' </summary>
    Private Sub LoadMain(ByVal oRefreshType As RefreshType)
        Try

            ' Same disposal and creation guard as LoadParameter; nothing is loaded or drawn on a
            ' form that is not live.
            If Me.Disposing = False AndAlso Me.IsDisposed = False AndAlso Me.Created = True Then

                'vrai si on doit recuperer l'info dans la database et la charger dans le treeview
                Dim bWithDatabase As Boolean = False

                ' Worked cases: RefreshType.Value, sent by every combo and date handler, gives
                ' bWithDatabase True; RefreshType.Calc with LiveComboBox on index 0 gives False
                ' and only the local reload in the Else branch.
                If oRefreshType <> RefreshType.Calc Then
                    'on peut charger avec la db sauf si en argument dit le contraire
                    bWithDatabase = True
                ElseIf Me.LiveComboBox.SelectedIndex = 1 Then
                    bWithDatabase = True
                Else
                    'refresh local
                    'Recharge constant non periodique
                    Run_SubStaticFromPlugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, S_PluginNameStateC), S_PluginNameStateCStaticClass, "Load_SecurityTS", True)
                End If


                If bWithDatabase = True Then

                    'affiche le textbox 
                    Run_SubStaticFromPlugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, S_PluginNameStateC), S_PluginNameStateCStaticClass, "Set_GUIIsLoading", oRM.GetString("A_DS_LoadInProgress"), True)

                    Dim oTreeViewSource As System.Windows.Forms.TreeView = Nothing
                    Dim oStructureFichier As New ArrayList
                    ' Side 1 reads market data from S_TBL_Calculate and classification rows from
                    ' S_TBL_Calculate_cs_classifsecurityvalue. Side 2 starts with the same two
                    ' names and switches only when separate data is loaded below, so by default
                    ' both pies read one pair of tables.
                    Dim sTableExMarketStateC1 As String = S_TBL_Calculate
                    Dim sTableGrandpa1 As String = S_TBL_Calculate_cs_classifsecurityvalue
                    Dim sTableExMarketStateC2 As String = sTableExMarketStateC1
                    Dim sTableGrandpa2 As String = sTableGrandpa1
                    ' sValue1 and sValue2 receive comma-separated subclass ids; they stay empty
                    ' when the StateC plugin is missing, and Create_Chart draws no slices for an
                    ' empty list.
                    Dim sValue1 As String = String.Empty
                    Dim sValue2 As String = String.Empty
                    Dim sListIdSecurityOnline As String = String.Empty

                    'Vérifie si les composants (Plugin) des principaux calculs sont présents et si tel est le cas, récupère le TreeView de ces compléments
                    Dim oPlujinRefrence As Object = Get_Plugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, S_PluginNameStateC), True)


                    If Not oPlujinRefrence Is Nothing Then

                        ' The reference list index is read from the XML key S_CloudId with an
                        ' empty plugin name, and the price index from the control plugin function
                        ' named by BtnRefPrice; both go unchanged into each SecurityTSLoad call.
                        Dim iIndexRefenceList As Integer = GetXml_KeyInteger(XmlDocReference, S_CloudId, String.Empty)
                        Dim iIndexPrice As Integer = CInt(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(oPlugin.Info.DirectoryPath, S_PluginNameControl), S_PluginNameControlStaticClass), S_PluginNameControlStaticClass, BtnRefPrice, Nothing))
                        'recuperer le listidsecurity
                        Dim sListIdSecurity As String = String.Empty
                        'confirme que le reseau peut aller chercher une info sur RDBMS
                        oStructureFichier = Get_AccountListSecurityCheck(sListIdSecurity)
                        'recupere le nom de la table ou donner les id security 
                        sListIdSecurityOnline = Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(oPlugin.Info.DirectoryPath, S_PluginNameControl), S_PluginNameControlStaticClass), S_PluginNameControlStaticClass, "Get_TableIdSecurity", Nothing).ToString()
                        ' The two data types measured in another currency load without online
                        ' market prices; every other data type loads with them.
                        Dim bOnlineMarket1Price As Boolean = True
                        If StateCSetting.DataType1 = StateCDataType.Montant_Net_autre_devise OrElse StateCSetting.DataType1 = StateCDataType.Montant_Marche_autre_devise Then
                            bOnlineMarket1Price = False
                        End If
                        ' Loads side 1 market data for the date of DateRef1Picker into
                        ' sTableExMarketStateC1 and its companion sTableExMarketStateC1 &
                        ' S_TableEx, with the live combo index, the security list and the
                        ' online-price flag.
                        SecurityTSLoad(iIndexRefenceList, iIndexPrice, oRefreshType, sTableExMarketStateC1, sTableExMarketStateC1 & S_TableEx, Me.LiveComboBox.SelectedIndex, False, sListIdSecurity, True, Nothing, Me.DateRef1Picker.Value.Date, True, sListIdSecurityOnline, bOnlineMarket1Price)
                        ' The StateC plugin's item control is used as a TreeView: it supplies the
                        ' subclass ids of classification 1 here, and Create_Chart later reads node
                        ' texts from it.
                        oTreeViewSource = CType(oPlujinRefrence, PluginUIInterface.IPlugin).ReturnControlOfItems
                        sValue1 = Get_ClassificationListIdSubClassFromClass(oTreeViewSource, CInt(Me.Classif1ComboBox.SelectedValue))
                        ' The security ids present in side 1's market table are placed inside the
                        ' query's IN parentheses, next to two filters on the selected
                        ' classification id.
                        Dim sListIdSecurity_Par_Domaine As String = Get_SQLWhereFromDataTable(S_CSRef_cs_securityvalue_idsecurity, sTableExMarketStateC1, oDataSetMain, False)
                        'elimine les id qui n'ont pas le id classif recherche 
                        Dim sSQL As String = String.Concat(S_CSRef_cs_classifsecurityvalue_idvaluevalue, S_EqualCaracter, S_ApostropheCaracter, CStr(CInt(Me.Classif1ComboBox.SelectedValue)), S_ApostropheCaracter, S_WhereQuery, S_TBL_Calculate, S_PtCaracter, S_CSRef_cs_classifsecurityvalue_idsecurity, S_InQuery, S_ParentheseOpenCaracter, sListIdSecurity_Par_Domaine, S_ParentheseCloseCaracter, S_WhereQuery, S_TBL_Calculate, S_PtCaracter, S_CSRef_cs_classifsecurityvalue_idclassif, S_EqualCaracter, CStr(CInt(Me.Classif1ComboBox.SelectedValue)))

                        ' The query result lands in S_TBL_Calculate_cs_classifsecurityvalue of
                        ' oDataSetMain over oConnection; Create_Chart filters it per subclass id.
                        LoadTableBddInTableDts(S_TBL_Calculate_cs_classifsecurityvalue, sSQL, oConnection, oDataSetMain, Nothing)

                        ' Same currency rule for side 2, using DataType2.
                        Dim bOnlineMarket2Price As Boolean = True
                        If StateCSetting.DataType2 = StateCDataType.Montant_Net_autre_devise OrElse StateCSetting.DataType2 = StateCDataType.Montant_Marche_autre_devise Then
                            bOnlineMarket2Price = False
                        End If

                        ' A second set of market tables is loaded only in two cases: the dates
                        ' differ, or the two sides differ in whether they use online prices.
                        ' Otherwise the second pie reads the first side's tables.
                        If DateRef1Picker.Value.Date <> DateRef2Picker.Value.Date OrElse bOnlineMarket1Price <> bOnlineMarket2Price Then
                            ' Worked example: same date on both pickers, side 1
                            ' Montant_de_reference and side 2 Montant_Net_autre_devise give flags
                            ' True and False, so side 2 gets its own S_TBL_Calculate & S_TableEx2
                            ' tables; with equal dates and two non-foreign types,
                            ' sTableExMarketStateC2 stays S_TBL_Calculate.
                            sTableExMarketStateC2 = S_TBL_Calculate & S_TableEx2
                            SecurityTSLoad(iIndexRefenceList, iIndexPrice, oRefreshType, sTableExMarketStateC2, sTableExMarketStateC2 & S_TableEx, Me.LiveComboBox.SelectedIndex, False, sListIdSecurity, True, Nothing, Me.DateRef2Picker.Value.Date, True, sListIdSecurityOnline, bOnlineMarket2Price)
                        End If


                        'verifie si la table de la classif 2 a deja ete charge avec le bon table
                        If CInt(Me.Classif1ComboBox.SelectedValue) <> CInt(Me.Classif2ComboBox.SelectedValue) OrElse sTableExMarketStateC2 <> S_TBL_Calculate Then

                            ' Side 2 gets its own classification table whenever its classification
                            ' or its market table differs, since the query is bound to that market
                            ' table's ids; the result goes to
                            ' S_TBL_Calculate_cs_classifsecurityvalue_B so side 1's rows stay
                            ' intact.
                            sTableGrandpa2 = S_TBL_Calculate_cs_classifsecurityvalue_B
                            sValue2 = Get_ClassificationListIdSubClassFromClass(oTreeViewSource, CInt(Me.Classif2ComboBox.SelectedValue))
                            sListIdSecurity_Par_Domaine = Get_SQLWhereFromDataTable(S_CSRef_cs_securityvalue_idsecurity, sTableExMarketStateC2, oDataSetMain, False)

                            'elimine les id qui n'ont pas le id classif recherche 
                            sSQL = String.Concat(S_CSRef_cs_classifsecurityvalue_idvaluevalue, S_EqualCaracter, S_ApostropheCaracter, CStr(CInt(Me.Classif2ComboBox.SelectedValue)), S_ApostropheCaracter, S_WhereQuery, S_TBL_Calculate, S_PtCaracter, S_CSRef_cs_classifsecurityvalue_idsecurity, S_InQuery, S_ParentheseOpenCaracter, sListIdSecurity_Par_Domaine, S_ParentheseCloseCaracter, S_WhereQuery, S_TBL_Calculate, S_PtCaracter, S_CSRef_cs_classifsecurityvalue_idclassif, S_EqualCaracter, CStr(CInt(Me.Classif2ComboBox.SelectedValue)))
                            LoadTableBddInTableDts(sTableGrandpa2, sSQL, oConnection, oDataSetMain, Nothing)


                        Else
                            ' Otherwise side 2 reuses side 1's subclass list together with its
                            ' classification table.
                            sValue2 = sValue1
                        End If

                    End If

                    ' Create_Chart runs whenever the database path was taken, even without the
                    ' plugin. The value returned by Get_TableIdSecurity is passed as the third
                    ' argument, which Create_Chart appends after every amount.
                    Create_Chart(oTreeViewSource, oStructureFichier, sListIdSecurityOnline, sTableExMarketStateC1, sTableExMarketStateC2, sTableGrandpa1, sTableGrandpa2, sValue1, sValue2, Me.DateRef1Picker.Value.Date, Me.DateRef2Picker.Value.Date)


                End If

            End If


        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, S_PluginName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
    ''' <summary>
    ''' Builds the two pie series from the loaded tables, side 1 in area 0 and side 2 in area 1. For
    ''' each side it totals every subclass plus one not-classified bucket, orders the slices, labels
    ''' and tags each point for the click handler, then drops the market tables and sends both
    ''' totals to the StateC plugin.
    ''' </summary>
    Private Sub Create_Chart(ByVal oTreeViewSource As TreeView, ByVal oStructureFichier As ArrayList, ByVal sCurrencyCodeReference As String, ByVal sTableExMarketStateC1 As String, ByVal sTableExMarketStateC2 As String, ByVal sTableGrandpa1 As String, ByVal sTableGrandpa2 As String, ByVal sValue1 As String, ByVal sValue2 As String, ByVal dDateReference1 As DateTime, ByVal dDateReference2 As DateTime)
        Try

            'affiche le textbox 
            Run_SubStaticFromPlugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, S_PluginNameStateC), S_PluginNameStateCStaticClass, "Set_GUIIsLoading", oRM.GetString("A_DS_LoadInProgress"), True)

            Dim sTotalPortfolioCc1 As String
            Dim sContentTotal As String
            Dim dTotalPortfolioc1 As Decimal
            Dim dTotalPortfolioc2 As Decimal


            ' Old series are removed first, so a run without a TreeView leaves an empty chart
            ' rather than stale pies.
            Me.ChartGraph.Series.Clear()


            If Not oTreeViewSource Is Nothing Then

                Dim iA As Integer
                Dim arrString As String = String.Empty
                ' Joins the second column of every row from Get_AccountListSecurityCheck with two
                ' spaces, a bar and two spaces, e.g. rows A and B give "A  |  B"; an empty list
                ' gives an empty title.
                For iA = 0 To oStructureFichier.Count - 1
                    Dim oRow() As Object = CType(oStructureFichier(iA), Object())
                    If arrString = String.Empty Then
                        arrString = oRow(1).ToString()
                    Else
                        arrString = String.Concat(arrString, SpaceEx(2), "|", SpaceEx(2), oRow(1).ToString())
                    End If
                Next
                If Me.ChartGraph.Titles.IndexOf("Middle") >= 0 Then
                    Me.ChartGraph.Titles("Middle").Text = arrString
                End If


                'contenu de la classification 1
                If Me.ChartGraph.Titles.IndexOf("BottomLeft") >= 0 AndAlso Me.Data1ComboBox.Text <> String.Empty AndAlso Me.Classif1ComboBox.Text <> String.Empty Then
                    ' Each bottom title shows data type, date and classification through the
                    ' A_SMSCChartTitleBoth format and is cleared when either the data or the
                    ' classification combo has no text.
                    Me.ChartGraph.Titles("BottomLeft").Text = String.Format(oRM.GetString("A_SMSCChartTitleBoth"), Me.Data1ComboBox.Text, Me.DateRef1Picker.Value.Date.ToShortDateString, Me.Classif1ComboBox.Text)
                Else
                    Me.ChartGraph.Titles("BottomLeft").Text = String.Empty
                End If


                'contenu de la classification 2
                If Me.ChartGraph.Titles.IndexOf("BottomRight") >= 0 AndAlso Me.Data2ComboBox.Text <> String.Empty AndAlso Me.Classif2ComboBox.Text <> String.Empty Then
                    Me.ChartGraph.Titles("BottomRight").Text = String.Format(oRM.GetString("A_SMSCChartTitleBoth"), Me.Data2ComboBox.Text, Me.DateRef2Picker.Value.Date.ToShortDateString, Me.Classif2ComboBox.Text)
                Else
                    Me.ChartGraph.Titles("BottomRight").Text = String.Empty
                End If

                ' Both series are created before the loop so the shared pie styling is applied to
                ' each in turn through objChart.
                Dim objChart1 As New DataVisualization.Charting.Series
                Dim objChart2 As New DataVisualization.Charting.Series

                Dim inA As Integer
                For inA = 1 To 2


                    Dim objChart As DataVisualization.Charting.Series
                    If inA = 1 Then
                        objChart = objChart1
                    Else
                        objChart = objChart2
                    End If
                    objChart.ChartType = DataVisualization.Charting.SeriesChartType.Pie
                    objChart.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
                    ' Custom pie attributes: concave drawing, labels outside the pie, the
                    ' collected-slice colour as an ARGB integer string, and a start angle of 315
                    ' degrees.
                    objChart("PieDrawingStyle") = "Concave"
                    objChart("PieLabelStyle") = "Outside"
                    objChart("CollectedColor") = ColorGraphText.ToArgb.ToString
                    objChart("PieStartAngle") = 315.ToString

                Next

                ' Side 2 reuses side 1's palette only when both sides show the same
                ' classification; together with the reordering below, a subclass then sits at the
                ' same point index in both pies. Different classifications get the Pastel palette.
                objChart1.Palette = DataVisualization.Charting.ChartColorPalette.BrightPastel

                If CInt(Me.Classif1ComboBox.SelectedValue) = CInt(Me.Classif2ComboBox.SelectedValue) Then
                    objChart2.Palette = objChart1.Palette
                Else
                    objChart2.Palette = DataVisualization.Charting.ChartColorPalette.Pastel
                End If

                ' arrOrigCode keeps side 1's subclass order after sorting so side 2 can copy it;
                ' it starts as an empty array.
                Dim arrOrigCode(-1) As Integer
                Dim inB As Integer
                For inB = 1 To 2

                    Dim sTableExMarketStateC As String
                    Dim sTableExMarketStateCsourceCalcul As String
                    Dim sTableGrandpa As String
                    Dim sValue As String
                    Dim dDateReference As DateTime
                    Dim oDataTypeCalcul As StateCDataType
                    Dim iClassif As Integer
                    Dim objChart As DataVisualization.Charting.Series

                    If inB = 1 Then
                        sTableExMarketStateC = sTableExMarketStateC1
                        sTableExMarketStateCsourceCalcul = sTableExMarketStateC1 & S_TableEx
                        sTableGrandpa = sTableGrandpa1
                        sValue = sValue1
                        dDateReference = dDateReference1
                        oDataTypeCalcul = StateCSetting.DataType1
                        iClassif = StateCSetting.Classif1
                        objChart = objChart1

                    Else
                        sTableExMarketStateC = sTableExMarketStateC2
                        sTableExMarketStateCsourceCalcul = sTableExMarketStateC2 & S_TableEx
                        sTableGrandpa = sTableGrandpa2
                        sValue = sValue2
                        dDateReference = dDateReference2
                        oDataTypeCalcul = StateCSetting.DataType2
                        iClassif = StateCSetting.Classif2
                        objChart = objChart2
                    End If
                    ' An empty subclass list leaves this side with no points, and its total stays
                    ' 0.
                    If sValue <> String.Empty Then
                        Dim arrValue() As String = sValue.Split(","c)
                        ' VB array bounds are upper indexes, so both arrays get one slot more than
                        ' arrValue; the extra index arrValue.Length is the not-classified bucket.
                        ' Example: sValue "12,15" with iClassif 3 gives codes 12, 15 and -3.
                        Dim arrTotalValue(arrValue.Length) As Decimal
                        Dim arrCodeDomain(arrValue.Length) As Integer
                        Dim oSortedList As New SortedList

                        Dim inSort As Integer
                        ' Each slot selects its classification rows by appending the subclass id
                        ' to S_CSRef_cs_classifsecurityvalue_idvaluevalue; the last slot uses the
                        ' negative classification id instead.
                        For inSort = 0 To arrValue.Length
                            Dim oRowValueSource() As DataRow
                            If inSort < arrValue.Length Then
                                oRowValueSource = oDataSetMain.Tables(sTableGrandpa).Select(S_CSRef_cs_classifsecurityvalue_idvaluevalue & arrValue(inSort))
                                arrCodeDomain(inSort) = CInt(arrValue(inSort))
                            Else
                                ' For a positive classification the bucket code is negative, which
                                ' the label code below treats as not classified.
                                oRowValueSource = oDataSetMain.Tables(sTableGrandpa).Select(S_CSRef_cs_classifsecurityvalue_idvaluevalue & CStr(0 - iClassif))
                                arrCodeDomain(inSort) = 0 - iClassif
                            End If

                            ' The security ids of the selected rows become an IN list for the
                            ' market table; when no row matched, sWhere is empty and no amount is
                            ' calculated for this slot.
                            Dim sWhere As String = Get_SQLWhereFromDataRow(S_CSRef_cs_securityvalue_idsecurity, oRowValueSource, False)
                            Dim dValue As Decimal

                            If sWhere <> String.Empty Then

                                'calcul du total pour la classification 

                                Dim oRow() As DataRow = oDataSetMain.Tables.Item(sTableExMarketStateC).Select(S_CSRef_cs_securityvalue_idsecurity & S_InQuery & sWhere, S_CSRef_cs_securityvalue_idsecurity)

                                ' Market rows for those securities are fetched, sorted by security
                                ' id, and dValue is reset before the calculation writes into it.
                                dValue = Decimal.Zero

                                ' Every data type calls SecurityTSCalcul with dValue in a
                                ' different argument position and either supplies the companion
                                ' table sTableExMarketStateCsourceCalcul (True plus its name) or
                                ' not (False, Nothing); all other numeric arguments are
                                ' Decimal.Zero.
                                Select Case oDataTypeCalcul


                                    Case StateCDataType.Montant_de_reference
                                        SecurityTSCalcul(oRow, False, Nothing, dDateReference, Decimal.Zero, Decimal.Zero, Decimal.Zero, dValue, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero)

                                    Case StateCDataType.Montant_Vente_en_Devise_de_Reference
                                        ' Montant_Vente_en_Devise_de_Reference and
                                        ' Desinvestissement_en_Devise_de_reference put dValue in
                                        ' the same position and differ only in whether the
                                        ' companion table is passed.
                                        SecurityTSCalcul(oRow, True, sTableExMarketStateCsourceCalcul, dDateReference, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, dValue, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero)

                                    Case StateCDataType.Desinvestissement_en_Devise_de_reference
                                        SecurityTSCalcul(oRow, False, Nothing, dDateReference, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, dValue, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero)

                                    Case StateCDataType.Montant_Net_autre_devise
                                        ' The two autre_devise types likewise share a position and
                                        ' differ only in the companion table.
                                        SecurityTSCalcul(oRow, True, sTableExMarketStateCsourceCalcul, dDateReference, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, dValue, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero)

                                    Case StateCDataType.Montant_Marche_autre_devise
                                        SecurityTSCalcul(oRow, False, Nothing, dDateReference, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, dValue, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero, Decimal.Zero)

                                End Select
                                ' Only a non-zero amount is stored, so the slot otherwise keeps
                                ' the 0 it got at array creation. The running total is per side:
                                ' side 1 adds to dTotalPortfolioc1, side 2 to dTotalPortfolioc2.
                                If dValue <> Decimal.Zero Then
                                    arrTotalValue(inSort) = dValue
                                    If inB = 1 Then
                                        dTotalPortfolioc1 += dValue
                                    Else
                                        dTotalPortfolioc2 += dValue
                                    End If
                                End If
                            End If

                            'sauvegarde la valeur du montant calculer dans l'objet de class share 
                            'obligatoire car sortedlist classe automatiquement en croissant 

                            'chargement object 
                            Dim oGraphInfo As StateCVariable.GraphClassif 'instance de l'enregistrement GraphClassif
                            ' This record becomes the point's Tag, read back by
                            ' Chart_StateC_MouseDown: its classification, subclass or bucket code,
                            ' date, security IN list and data type decide what the detail plugin
                            ' opens.
                            oGraphInfo.iIdClassif = iClassif
                            oGraphInfo.iIdSubClassif = arrCodeDomain(inSort)
                            oGraphInfo.dDateReference = dDateReference
                            oGraphInfo.stListIdSecurity = sWhere
                            oGraphInfo.dcValue = dValue
                            oGraphInfo.oStateCDataType = oDataTypeCalcul

                            ' The sorted list is keyed by subclass id so each point can find its
                            ' record after the arrays are reordered; SortedList.Add throws on a
                            ' duplicate key, which the outer Catch reports.
                            oSortedList.Add(oGraphInfo.iIdSubClassif, oGraphInfo)

                        Next

                        ' For side 1, Array.Sort uses arrTotalValue as keys and moves
                        ' arrCodeDomain with them, ascending by amount. Example: totals 50, 0, 20
                        ' for codes 12, -3, 15 become 0, 20, 50 with codes -3, 15, 12.
                        If inB = 1 Then
                            'classe croissant la table avec le montant 
                            Array.Sort(arrTotalValue, arrCodeDomain)
                            ' arrOrigCode refers to side 1's sorted code array; side 2 builds new
                            ' arrays, so this order is not overwritten.
                            arrOrigCode = arrCodeDomain
                        Else

                            ' With the same classification on both sides, side 2 is not sorted by
                            ' its own amounts but laid out in side 1's code order, copying each
                            ' matching amount and leaving 0 for a missing code. Example: order -3,
                            ' 15, 12 and side 2 amounts 12 to 30, 15 to 5, -3 to 0 give 0, 5, 30.
                            If CInt(Me.Classif1ComboBox.SelectedValue) = CInt(Me.Classif2ComboBox.SelectedValue) Then
                                Dim arrTotalValueTmp(arrCodeDomain.Length - 1) As Decimal
                                Dim i As Integer
                                For i = 0 To arrOrigCode.Length - 1
                                    Dim j As Integer
                                    For j = 0 To arrCodeDomain.Length - 1
                                        If (arrCodeDomain(j) = arrOrigCode(i)) Then
                                            arrTotalValueTmp(i) = arrTotalValue(j)
                                            Exit For
                                        End If
                                    Next
                                Next
                                arrCodeDomain = arrOrigCode
                                arrTotalValue = arrTotalValueTmp
                            Else
                                'classe croissant la table avec le montant 
                                Array.Sort(arrTotalValue, arrCodeDomain)
                            End If
                        End If

                        'afficher la classe dans le graph 
                        Dim y As Integer
                        ' Points are added from the last index down, so on side 1 the largest
                        ' amount comes first, and an aligned side 2 follows the same code
                        ' sequence.
                        For y = arrCodeDomain.Length - 1 To 0 Step -1

                            Dim objDataPoint As New DataVisualization.Charting.DataPoint

                            'libelle du domaine 
                            Dim sCodeLibelle As String = String.Empty
                            ' Positive codes take their text from the TreeView node keyed by the
                            ' classification id and then the subclass id, and a missing node
                            ' leaves the label empty; codes of 0 or below use the not-classified
                            ' resource text.
                            If arrCodeDomain(y) > 0 Then
                                'code classif , id val 
                                If Not oTreeViewSource.Nodes.Item(iClassif.ToString) Is Nothing AndAlso Not oTreeViewSource.Nodes.Item(iClassif.ToString).Nodes.Item(arrCodeDomain(y).ToString) Is Nothing Then
                                    sCodeLibelle = oTreeViewSource.Nodes.Item(iClassif.ToString).Nodes.Item(arrCodeDomain(y).ToString).Text
                                End If
                            Else
                                sCodeLibelle = oRM.GetString("A_SMSCMClassSubclass_SubClass_NotClassified")
                            End If


                            ' Zero amounts are still added as points, so every code keeps its
                            ' index in the series, but they get no label, label colour or tooltip.
                            objDataPoint.SetValueY(arrTotalValue(y))

                            ' Tag carries the GraphClassif record for this code, used by both
                            ' branches of the click handler.
                            objDataPoint.Tag = oSortedList.Item(arrCodeDomain(y))

                            If arrTotalValue(y) <> Decimal.Zero Then

                                objDataPoint.Label = String.Concat(sCodeLibelle, SpaceEx(2), "A_DS_Detail_Display")
                                ' For every type except Montant_de_reference the label colour
                                ' shows the sign, ColorGraphBarCredit1 for positive and
                                ' ColorGraphBarDebit1 for negative; Montant_de_reference labels
                                ' always use ColorGraphText.
                                If oDataTypeCalcul <> StateCDataType.Montant_de_reference Then


                                    Select Case arrTotalValue(y)

                                        Case Is > Decimal.Zero
                                            objDataPoint.LabelForeColor = ColorGraphBarCredit1
                                        Case Is < Decimal.Zero
                                            objDataPoint.LabelForeColor = ColorGraphBarDebit1
                                        Case Else
                                            objDataPoint.LabelForeColor = ColorGraphText

                                    End Select
                                Else
                                    objDataPoint.LabelForeColor = ColorGraphText
                                End If
                                ' The tooltip joins the label text, the amount formatted with the
                                ' user's maximum and displayed decimals, and the third
                                ' Create_Chart argument.
                                objDataPoint.ToolTip = String.Concat(sCodeLibelle, SpaceEx(1), "A_DS_Name_Value", SpaceEx(1), FormatNumber_Transaction(arrTotalValue(y), StateCSetting.A_NbDecimalMax, StateCSetting.A_NbDecimalDisplay, True, False), SpaceEx(1), sCurrencyCodeReference)
                            End If
                            objChart.Points.Add(objDataPoint)

                        Next


                    End If
                Next
                ' The market tables and their S_TableEx companions are removed from oDataSetMain
                ' once the points exist; when side 2 shared side 1's tables, the second pair of
                ' checks finds nothing left to remove. The classification tables stay in the
                ' dataset.
                If oDataSetMain.Tables(sTableExMarketStateC1) IsNot Nothing Then oDataSetMain.Tables.Remove(sTableExMarketStateC1)
                If oDataSetMain.Tables(sTableExMarketStateC1 & S_TableEx) IsNot Nothing Then oDataSetMain.Tables.Remove(sTableExMarketStateC1 & S_TableEx)
                If oDataSetMain.Tables(sTableExMarketStateC2) IsNot Nothing Then oDataSetMain.Tables.Remove(sTableExMarketStateC2)
                If oDataSetMain.Tables(sTableExMarketStateC2 & S_TableEx) IsNot Nothing Then oDataSetMain.Tables.Remove(sTableExMarketStateC2 & S_TableEx)



                ' Series are bound to chart areas by name, side 1 to area 0 and side 2 to area 1,
                ' matching the halves of the bottom titles.
                objChart1.ChartArea = Me.ChartGraph.ChartAreas.Item(0).Name
                objChart2.ChartArea = Me.ChartGraph.ChartAreas.Item(1).Name
                Me.ChartGraph.Series.Add(objChart1)
                Me.ChartGraph.Series.Add(objChart2)

            End If

            Dim sContentMiddle1 As String
            Dim sContentMiddle2 As String
            ' Each side's total uses the A_SMSCChartMiddleTotal format with the data type text,
            ' the formatted sum and the third argument; a side without data type text contributes
            ' an empty string.
            If Me.Data1ComboBox.Text <> String.Empty Then
                sContentMiddle1 = String.Format(oRM.GetString("A_SMSCChartMiddleTotal"), Me.Data1ComboBox.Text, FormatNumber_Transaction(dTotalPortfolioc1, StateCSetting.A_NbDecimalMax, StateCSetting.A_NbDecimalDisplay, True, False), sCurrencyCodeReference)
            Else
                sContentMiddle1 = String.Empty
            End If

            If Me.Data2ComboBox.Text <> String.Empty Then
                sContentMiddle2 = String.Format(oRM.GetString("A_SMSCChartMiddleTotal"), Me.Data2ComboBox.Text, FormatNumber_Transaction(dTotalPortfolioc2, StateCSetting.A_NbDecimalMax, StateCSetting.A_NbDecimalDisplay, True, False), sCurrencyCodeReference)
            Else
                sContentMiddle2 = String.Empty
            End If

            ' One space, the side 1 total, five spaces and the side 2 total form the text sent to
            ' the StateC plugin.
            sContentTotal = String.Concat(SpaceEx(1), sContentMiddle1, SpaceEx(5), sContentMiddle2)

            'reinitialize l'affichage en bas a gauche 
            sTotalPortfolioCc1 = String.Empty

            'envoyer le total portfolio1
            Run_SubStaticFromPlugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, S_PluginNameStateC), S_PluginNameStateCStaticClass, "Set_GUITSValue", S_PluginName, sContentTotal, sTotalPortfolioCc1)

            ' Load_SecurityTS with True is called last on the StateC plugin, the same call
            ' LoadMain makes for a local Calc refresh.
            Run_SubStaticFromPlugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, S_PluginNameStateC), S_PluginNameStateCStaticClass, "Load_SecurityTS", True)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, S_PluginName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region "Event"

    '==================================================================================================================================================================
    ' PROCEDURE : Mise à jour du graphique en fonction du Type de Chart Area, positionne la valeur hit thest à nothing si elle retourne null
    ' PROPRIETE : Permet de retourner les informations liées à la zone de chart
    ' PARAMETRE : sender As System.Object, e As System.Windows.Forms.MouseEventArgs
    '==================================================================================================================================================================
    Private Sub Chart_StateC_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try


            ' Hit testing at the mouse position gives a hand cursor over slices and their labels,
            ' the two elements Chart_StateC_MouseDown acts on, and the default cursor elsewhere or
            ' when nothing is hit.
            Dim vHitTestResult As System.Windows.Forms.DataVisualization.Charting.HitTestResult = Me.ChartGraph.HitTest(e.X, e.Y)

            If Not vHitTestResult Is Nothing Then

                Select Case vHitTestResult.ChartElementType
                    Case Windows.Forms.DataVisualization.Charting.ChartElementType.DataPoint, Windows.Forms.DataVisualization.Charting.ChartElementType.DataPointLabel
                        Me.Cursor = Cursors.Hand

                    Case Else
                        Me.Cursor = Cursors.Default

                End Select
            Else
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, S_PluginName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    '==================================================================================================================================================================
    ' PROCEDURE : Sélection d'un bloc et/ou d'une légende (affichage du détail ou de la sécurité)
    ' PROPRIETE : Permet de retourner les informations liées à la zone de chart
    ' PARAMETRE : sender As System.Object, e As System.Windows.Forms.MouseEventArgs
    '==================================================================================================================================================================
    Private Sub Chart_StateC_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try

            Dim sCB_Level As String
            Dim arrDataFilterCB As String
            Dim sCheckState As String

            ' Only the left button is handled; other buttons do nothing.
            If e.Button = Windows.Forms.MouseButtons.Left Then

                Dim myResult As HitTestResult = Me.ChartGraph.HitTest(e.X, e.Y)
                If Not myResult Is Nothing Then

                    Select Case myResult.ChartElementType
                        Case ChartElementType.DataPoint

                            'affichage de tous les EDK pour la classification selectionner 

                            Dim oDataPoint As System.Windows.Forms.DataVisualization.Charting.DataPoint = myResult.Series.Points(myResult.PointIndex)

                            ' The Tag set in Create_Chart is read back as a GraphClassif record.
                            Dim oPortfolioIndicator As StateCVariable.GraphClassif = CType(oDataPoint.Tag, StateCVariable.GraphClassif)
                            ' The gadget filter carries the live combo index, and the date filter
                            ' carries the record's date converted by FormatDate_DateToBdd.
                            arrDataFilterCB = S_CPIndicator_idgadget & CStr(Me.LiveComboBox.SelectedIndex)
                            sCB_Level = S_CPIndicator_CBDatefrom & FormatDate_DateToBdd(oPortfolioIndicator.dDateReference)
                            sCheckState = S_CPIndicator_CheckState


                            Dim sListIdSecurity As String
                            Dim sCBDateTo As String
                            Select Case oPortfolioIndicator.oStateCDataType
                                ' For the three reference-currency types the security list is
                                ' passed with S_CPIndicator_SubClassifyDrop appended, and the
                                ' date-to mode is Live when the slice's date is today, Auto
                                ' otherwise; the two autre_devise types pass no securities and use
                                ' Auto.
                                Case StateCDataType.Montant_de_reference, StateCDataType.Montant_Vente_en_Devise_de_Reference, StateCDataType.Desinvestissement_en_Devise_de_reference
                                    sListIdSecurity = String.Concat(oPortfolioIndicator.stListIdSecurity, S_CPIndicator_SubClassifyDrop)

                                    If oPortfolioIndicator.dDateReference = Date.Today Then
                                        sCBDateTo = CInt(EnumCBDateTo.Live).ToString
                                    Else
                                        sCBDateTo = CInt(EnumCBDateTo.Auto).ToString
                                    End If
                                Case Else
                                    sListIdSecurity = String.Empty
                                    sCBDateTo = CInt(EnumCBDateTo.Auto).ToString
                            End Select

                            'grisé car calculer 
                            Select_PluginMain(S_PortfolioIndicatorMainPlugin, True, String.Concat(S_RootXMLNode, sCBDateTo, S_CBLevelSubSubClassifyXMLNode, sListIdSecurity, S_ClassificationXMLNode, CStr(oPortfolioIndicator.iIdSubClassif), S_CheckStateXMLNode, sCheckState, arrDataFilterCB, sCB_Level))

                        Case ChartElementType.DataPointLabel
                            ' Clicking a label toggles its PieLabelStyle between Outside and
                            ' Inside.
                            Dim myResultElement As DataVisualization.Charting.DataPoint = myResult.Series.Points(myResult.PointIndex)

                            Dim oPortfolioIndicator1 As StateCVariable.GraphClassif = CType(myResultElement.Tag, StateCVariable.GraphClassif)
                            If myResultElement("PieLabelStyle") = "Outside" Then
                                myResultElement("PieLabelStyle") = "Inside"
                            Else
                                myResultElement("PieLabelStyle") = "Outside"
                            End If

                            ' When both sides show the same classification, points of the other
                            ' series whose record has the same subclass id take the same label
                            ' style, so the aligned pies stay alike.
                            If CInt(Me.Classif1ComboBox.SelectedValue) = CInt(Me.Classif2ComboBox.SelectedValue) Then
                                Dim item As Series
                                For Each item In Me.ChartGraph.Series
                                    If item IsNot myResult.Series Then
                                        Dim itemPoint As DataVisualization.Charting.DataPoint
                                        For Each itemPoint In item.Points
                                            Dim oPortfolioIndicator2 As StateCVariable.GraphClassif = CType(itemPoint.Tag, StateCVariable.GraphClassif)
                                            If oPortfolioIndicator2.iIdSubClassif = oPortfolioIndicator1.iIdSubClassif Then
                                                itemPoint("PieLabelStyle") = myResultElement("PieLabelStyle")
                                            End If
                                        Next
                                    End If
                                Next
                            End If

                    End Select
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, S_PluginName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    '==================================================================================================================================================================
    ' PROCEDURE : Mise à jour du graphique lors de modifications internes à la procédure (EX: par exemple, la fermeture d'un DateTimePicker)
    ' PROPRIETE : Positionne la fiche à l'etat  de chargement pour les requetes SQL
    ' PARAMETRE : sender As System.Object, e As System.Windows.Forms.MouseEventArgs
    '==================================================================================================================================================================
    Private Sub DTP_StateC_DateRef1_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Runs the pending reload only when a date change is waiting and no global load is in
        ' progress, clearing the flag after LoadMain returns. The Catch also clears
        ' StateCVariable.bGlobalInProgress so a failure here does not block later events.
        Try

            'empeche le reload si la fiche est en chargement par le load ou si le textbox global indique un loading en cours
            If StateCVariable.bGlobalInProgress = False AndAlso bg_ReloadIsWaiting = True Then
                LoadMain(RefreshType.Value)
                bg_ReloadIsWaiting = False
            End If
        Catch ex As Exception
            StateCVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, S_PluginName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '==================================================================================================================================================================
    ' PROCEDURE : Mise à jour du graphique lorsqu'un nouveau bloc est sélectionné dans la TreeView
    ' PROPRIETE : Positionne la fiche à l'etat de non chargement pour les requetes SQL
    ' PARAMETRE : sender As System.Object, e As System.Windows.Forms.MouseEventArgs
    '==================================================================================================================================================================
    Private Sub DTP_StateC_DateRef1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Changes made while bGlobalInProgress is True do not mark a reload.
        If StateCVariable.bGlobalInProgress = False Then
            bg_ReloadIsWaiting = True
        End If

    End Sub
    ''' <summary>
    ''' Reattaches the ValueChanged handler that DropDown removed, so DropDown and CloseUp must stay
    ''' paired to keep exactly one subscription; then it sets the pending flag and calls the
    ''' Validated handler directly, so the chosen date reloads once even if focus never leaves the
    ''' picker.
    ''' </summary>
    Private Sub DTP_StateC_DateRef1_CloseUp(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'redevient le comportement normal de rafraichissement 
        AddHandler Me.DateRef1Picker.ValueChanged, AddressOf Me.DTP_StateC_DateRef1_ValueChanged
        'Affiche le calcul avec une nouvelle date choisi 
        bg_ReloadIsWaiting = True
        DTP_StateC_DateRef1_Validated(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' While the calendar is open, ValueChanged is detached, so value changes do not set
    ''' bg_ReloadIsWaiting; the single reload happens in CloseUp.
    ''' </summary>
    Private Sub DTP_StateC_DateRef1_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'suspend le rafraichissement pendant le choix de la date 
        RemoveHandler Me.DateRef1Picker.ValueChanged, AddressOf Me.DTP_StateC_DateRef1_ValueChanged
    End Sub

    '==================================================================================================================================================================
    ' PROCEDURE : Mise à jour du graphique lors de modifications internes à la procédure (EX: par exemple, la fermeture d'un DateTimePicker)
    ' PROPRIETE : Positionne la fiche à l'etat  de non chargement pour les requetes SQL
    ' PARAMETRE : sender As System.Object, e As System.Windows.Forms.MouseEventArgs
    '==================================================================================================================================================================
    Private Sub DTP_StateC_DateRef2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Same pending-reload logic as DTP_StateC_DateRef1_Validated, consuming the
        ' bg_ReloadIsWaiting flag it shares with picker 1.
        Try

            'empeche le reload si la fiche est en chargement par le load ou si le textbox global indique un loading en cours 
            If StateCVariable.bGlobalInProgress = False AndAlso bg_ReloadIsWaiting = True Then
                LoadMain(RefreshType.Value)
                bg_ReloadIsWaiting = False
            End If
        Catch ex As Exception
            StateCVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, S_PluginName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '==================================================================================================================================================================
    ' PROCEDURE : Mise à jour du graphique lorsqu'un nouveau bloc est sélectionné dans la TreeView
    ' PROPRIETE : Positionne la fiche à l'etat de non chargement pour les requetes SQL
    ' PARAMETRE : sender As System.Object, e As System.Windows.Forms.MouseEventArgs
    '==================================================================================================================================================================
    Private Sub DTP_StateC_DateRef2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Same marking rule as picker 1, on the shared flag.
        If StateCVariable.bGlobalInProgress = False Then
            bg_ReloadIsWaiting = True
        End If
    End Sub

    ''' <summary>
    ''' Same reattach and forced reload as picker 1's CloseUp, for picker 2.
    ''' </summary>
    Private Sub DTP_StateC_DateRef2_CloseUp(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'redevient le comportement normal de rafraichissement 
        AddHandler Me.DateRef2Picker.ValueChanged, AddressOf Me.DTP_StateC_DateRef2_ValueChanged
        'Affiche le calcul avec une nouvelle date choisi 
        bg_ReloadIsWaiting = True
        DTP_StateC_DateRef2_Validated(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' Same suspension as picker 1's DropDown, for picker 2.
    ''' </summary>
    Private Sub DTP_StateC_DateRef2_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'suspend le rafraichissement pendant le choix de la date 
        RemoveHandler Me.DateRef2Picker.ValueChanged, AddressOf Me.DTP_StateC_DateRef2_ValueChanged
    End Sub

    '==================================================================================================================================================================
    ' PROCEDURE : Permet de verifier si la touche Tab a été cliquer
    ' PROPRIETE : 
    '==================================================================================================================================================================
    Private Sub DTP_StateC_DateRef1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Key presses on both pickers are passed to TB_KeyEnterToTab.
        TB_KeyEnterToTab(e)
    End Sub
    '==================================================================================================================================================================
    ' PROCEDURE : Permet de verifier si la touche Tab a été cliquer
    ' PROPRIETE : 
    '==================================================================================================================================================================
    Private Sub DTP_StateC_DateRef2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    '==================================================================================================================================================================
    ' PROCEDURE : Mise à jour du graphique lorsqu'un nouveau bloc est sélectionné dans la TreeView
    ' PARAMETRE : sender As System.Object, e As System.EventArgs
    '==================================================================================================================================================================
    Private Sub CB_StateC_Data1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The new data type is saved under S_PartStatic & S_StateC_DataType1 and copied into
        ' StateCSetting.DataType1 before the reload, because LoadMain and Create_Chart read
        ' StateCSetting, not the combo.
        If StateCVariable.bGlobalInProgress = False Then
            'conserve la selection dans le xml 
            SetXml_KeyValue(StateCSetting.S_PartStatic & StateCSetting.S_StateC_DataType1, CInt(Me.Data1ComboBox.SelectedValue), S_PluginName)

            StateCSetting.DataType1 = CInt(Me.Data1ComboBox.SelectedValue)

            LoadMain(RefreshType.Value)

        End If
    End Sub
    '==================================================================================================================================================================
    ' PROCEDURE : Mise à jour du graphique lorsqu'un nouveau bloc est sélectionné dans la TreeView
    ' PARAMETRE : sender As System.Object, e As System.EventArgs
    '==================================================================================================================================================================
    Private Sub CB_StateC_Data2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Same for side 2; switching between an online-price type and an autre_devise type can
        ' make LoadMain load separate market tables for side 2.
        If StateCVariable.bGlobalInProgress = False Then
            'conserve la selection dans le xml 
            SetXml_KeyValue(StateCSetting.S_PartStatic & StateCSetting.S_StateC_DataType2, CInt(Me.Data2ComboBox.SelectedValue), S_PluginName)

            StateCSetting.DataType2 = CInt(Me.Data2ComboBox.SelectedValue)

            LoadMain(RefreshType.Value)

        End If
    End Sub
    '==================================================================================================================================================================
    ' PROCEDURE : Mise à jour du graphique lorsqu'un nouveau bloc est sélectionné dans la TreeView
    ' PARAMETRE : sender As System.Object, e As System.EventArgs
    '==================================================================================================================================================================
    Private Sub CB_StateC_Classif1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The classification is saved under the unprefixed S_StateC_Classif1 key that
        ' LoadParameter reads. LoadMain queries with the combo value, but Create_Chart uses
        ' StateCSetting.Classif1 for node lookup and the not-classified code, so the setting is
        ' updated first.
        If StateCVariable.bGlobalInProgress = False Then
            'conserve la selection dans le xml 
            SetXml_KeyValue(S_StateC_Classif1, CInt(Me.Classif1ComboBox.SelectedValue), S_PluginName)

            StateCSetting.Classif1 = CInt(Me.Classif1ComboBox.SelectedValue)

            LoadMain(RefreshType.Value)

        End If
    End Sub
    '==================================================================================================================================================================
    ' PROCEDURE : Mise à jour du graphique lorsqu'un nouveau bloc est sélectionné dans la TreeView
    ' PARAMETRE : sender As System.Object, e As System.EventArgs
    '==================================================================================================================================================================
    Private Sub CB_StateC_Classif2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Same for side 2; choosing the same classification as side 1 aligns the two pies' order,
        ' palette and label toggling.
        If StateCVariable.bGlobalInProgress = False Then
            'conserve la selection dans le xml 
            SetXml_KeyValue(S_StateC_Classif2, CInt(Me.Classif2ComboBox.SelectedValue), S_PluginName)

            StateCSetting.Classif2 = CInt(Me.Classif2ComboBox.SelectedValue)

            LoadMain(RefreshType.Value)

        End If
    End Sub

    Private Sub CB_StateC_Data1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Key handling for all four combos is passed to CB_KeyEnterToTab.
        CB_KeyEnterToTab(e)
    End Sub
    Private Sub CB_StateC_Data2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub CB_StateC_Classif1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub
    Private Sub CB_StateC_Classif2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub
    '==================================================================================================================================================================
    ' PROCEDURE : Mise à jour du graphique lorsqu'un nouveau bloc est sélectionné dans la TreeView
    ' PARAMETRE : sender As System.Object, e As System.EventArgs
    '==================================================================================================================================================================
    Private Sub CB_StateC_Live_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Saves the live combo's index, not its value, under S_PartStatic & S_StateC_Live;
        ' LoadMain passes that index to SecurityTSLoad, and on a Calc refresh index 1 is what
        ' makes it query the database.
        If StateCVariable.bGlobalInProgress = False Then
            'conserve la selection dans le xml 
            SetXml_KeyValue(StateCSetting.S_PartStatic & StateCSetting.S_StateC_Live, Me.LiveComboBox.SelectedIndex, S_PluginName)

            LoadMain(RefreshType.Value)

        End If
    End Sub

    '==================================================================================================================================================================
    ' PROCEDURE : Recalcul
    ' PARAMETRE : sender As System.Object, e As System.EventArgs
    '==================================================================================================================================================================
    Private Sub Btn_StateC_Calc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The calculate button delegates to Run_Calc rather than calling LoadMain itself.
        Run_Calc()
    End Sub
    '==================================================================================================================================================================
    ' PROCEDURE : Menu (Copie, Sortie Imprimante, Apercu…, Réglage Page, Imprimer)
    ' PARAMETRE : sender As System.Object, e As System.EventArgs
    '==================================================================================================================================================================
    Private Sub TSMI_StateC_Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim myImage As Bitmap
            Dim myStream As New IO.MemoryStream()

            ' The chart is rendered as a BMP into a memory stream, turned into a Bitmap and placed
            ' on the clipboard, and a confirmation message follows.
            ChartGraph.SaveImage(myStream, System.Drawing.Imaging.ImageFormat.Bmp)
            myImage = New Bitmap(myStream)
            Clipboard.SetDataObject(myImage)

            oMsg.ShowDialog(oRM.GetString("A_SMSCMenu_CopyMessage"), oRM.GetString("A_SMSCMenu_Copy"), MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, S_PluginName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '==================================================================================================================================================================
    ' PROCEDURE : Menu Réglage page
    ' PARAMETRE : sender As System.Object, e As System.EventArgs
    '==================================================================================================================================================================
    Private Sub TSMI_StateC_PageSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Margins are multiplied by 2.54 before the page setup dialog and divided back when
            ' they read equal afterwards. Example: a left margin of 100 becomes 254, and 254 /
            ' 2.54 gives 100 again; 101 becomes 257 (256.54 rounded), and 257 / 2.54 = 101.18
            ' gives 101.
            ChartGraph.Printing.PrintDocument.DefaultPageSettings.Margins.Left = CInt(ChartGraph.Printing.PrintDocument.DefaultPageSettings.Margins.Left * 2.54)
            ChartGraph.Printing.PrintDocument.DefaultPageSettings.Margins.Right = CInt(ChartGraph.Printing.PrintDocument.DefaultPageSettings.Margins.Right * 2.54)
            ChartGraph.Printing.PrintDocument.DefaultPageSettings.Margins.Top = CInt(ChartGraph.Printing.PrintDocument.DefaultPageSettings.Margins.Top * 2.54)
            ChartGraph.Printing.PrintDocument.DefaultPageSettings.Margins.Bottom = CInt(ChartGraph.Printing.PrintDocument.DefaultPageSettings.Margins.Bottom * 2.54)
            ' Holds the margins read before the dialog; comparing them after PageSetup decides
            ' whether the scaling is undone.
            Dim Margins As System.Drawing.Printing.Margins = ChartGraph.Printing.PrintDocument.DefaultPageSettings.Margins

            ChartGraph.Printing.PageSetup()
            If Margins = ChartGraph.Printing.PrintDocument.DefaultPageSettings.Margins Then 'CANCEL
                ChartGraph.Printing.PrintDocument.DefaultPageSettings.Margins.Left = CInt(CInt(ChartGraph.Printing.PrintDocument.DefaultPageSettings.Margins.Left / 2.54))
                ChartGraph.Printing.PrintDocument.DefaultPageSettings.Margins.Right = CInt(CInt(ChartGraph.Printing.PrintDocument.DefaultPageSettings.Margins.Right / 2.54))
                ChartGraph.Printing.PrintDocument.DefaultPageSettings.Margins.Top = CInt(CInt(ChartGraph.Printing.PrintDocument.DefaultPageSettings.Margins.Top / 2.54))
                ChartGraph.Printing.PrintDocument.DefaultPageSettings.Margins.Bottom = CInt(CInt(ChartGraph.Printing.PrintDocument.DefaultPageSettings.Margins.Bottom / 2.54))

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, S_PluginName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '==================================================================================================================================================================
    ' PROCEDURE : Menu Aperçu
    ' PARAMETRE : sender As System.Object, e As System.EventArgs
    '==================================================================================================================================================================
    Private Sub TSMI_StateC_PrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Preview and print use the chart's own printing object, and so the landscape
            ' PrintDocument set in Presentation_F_StateC.
            ChartGraph.Printing.PrintPreview()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, S_PluginName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '==================================================================================================================================================================
    ' PROCEDURE : Menu Imprimer
    ' PARAMETRE : sender As System.Object, e As System.EventArgs
    '==================================================================================================================================================================
    Private Sub TSMI_StateC_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Print(True) shows the print dialog before printing.
            ChartGraph.Printing.Print(True)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, S_PluginName, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

End Class
