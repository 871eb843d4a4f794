Partial Public Class F_Main
    Inherits System.Windows.Forms.Form

    Private _components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.HelpSupport = New System.Windows.Forms.HelpProvider()
        Me.LayoutPanelOne = New System.Windows.Forms.TableLayoutPanel()
        Me.LayoutPanelTwo = New System.Windows.Forms.TableLayoutPanel()
        Me.DashboardColumn = New System.Windows.Forms.FlowLayoutPanel()
        Me.MainMenu = New System.Windows.Forms.MenuStrip()
        Me.MenuEntry37 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry38 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry01 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry02 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolBarComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.MenuEntry03 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry04 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry05 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparator01 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuEntry06 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry30 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry31 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry32 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry33 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry36 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry34 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry35 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry41 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry07 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry08 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry09 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry17 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry42 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry18 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry19 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparator02 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuEntry43 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparator03 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuEntry20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry21 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry22 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry23 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry24 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry25 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry26 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry40 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry39 = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusBar = New System.Windows.Forms.StatusStrip()
        Me.StatusLabelOne = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProgressIndicator = New System.Windows.Forms.ToolStripProgressBar()
        Me.StatusLabelTwo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabelThree = New System.Windows.Forms.ToolStripStatusLabel()
        Me.DropDownButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.MenuEntry27 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry28 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry29 = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusLabelFour = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MainSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.ToolBar = New System.Windows.Forms.ToolStrip()
        Me.ToolBarLabel = New System.Windows.Forms.ToolStripLabel()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.PollTimer = New System.Windows.Forms.Timer(Me._components)
        Me.MenuEntry44 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainMenu.SuspendLayout()
        Me.StatusBar.SuspendLayout()
        CType(Me.MainSplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainSplitContainer.Panel1.SuspendLayout()
        Me.MainSplitContainer.Panel2.SuspendLayout()
        Me.MainSplitContainer.SuspendLayout()
        Me.ContentPanel.SuspendLayout()
        Me.ToolBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpSupport
        '
        Me.HelpSupport.HelpNamespace = ""
        '
        'LayoutPanelOne
        '
        Me.LayoutPanelOne.ColumnCount = 1
        Me.LayoutPanelOne.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LayoutPanelOne.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HelpSupport.SetHelpNavigator(Me.LayoutPanelOne, System.Windows.Forms.HelpNavigator.TopicId)
        Me.LayoutPanelOne.Location = New System.Drawing.Point(0, 0)
        Me.LayoutPanelOne.Name = "TableLayoutPanelR"
        Me.LayoutPanelOne.Padding = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.LayoutPanelOne.RowCount = 2
        Me.LayoutPanelOne.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 152.0!))
        Me.LayoutPanelOne.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.HelpSupport.SetShowHelp(Me.LayoutPanelOne, True)
        Me.LayoutPanelOne.Size = New System.Drawing.Size(200, 610)
        Me.LayoutPanelOne.TabIndex = 1
        '
        'LayoutPanelTwo
        '
        Me.LayoutPanelTwo.ColumnCount = 1
        Me.LayoutPanelTwo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.LayoutPanelTwo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HelpSupport.SetHelpKeyword(Me.LayoutPanelTwo, "4.6.2 Disposition en lignes ou en colonnes")
        Me.HelpSupport.SetHelpNavigator(Me.LayoutPanelTwo, System.Windows.Forms.HelpNavigator.TopicId)
        Me.LayoutPanelTwo.Location = New System.Drawing.Point(0, 0)
        Me.LayoutPanelTwo.Name = "TableLayoutPanelC"
        Me.LayoutPanelTwo.RowCount = 1
        Me.LayoutPanelTwo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.LayoutPanelTwo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 572.0!))
        Me.HelpSupport.SetShowHelp(Me.LayoutPanelTwo, True)
        Me.LayoutPanelTwo.Size = New System.Drawing.Size(798, 572)
        Me.LayoutPanelTwo.TabIndex = 1
        Me.LayoutPanelTwo.Controls.Add(Me.DashboardColumn, 0, 0)
        '
        'DashboardColumn: the first column of the dashboard (AddDashboardColumn adds the next ones alike)
        '
        Me.DashboardColumn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DashboardColumn.Margin = New System.Windows.Forms.Padding(0)
        '
        'MainMenu
        '
        Me.MainMenu.AutoSize = False
        Me.MainMenu.BackColor = System.Drawing.SystemColors.Control
        Me.MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuEntry37, Me.MenuEntry38, Me.MenuEntry01, Me.MenuEntry02, Me.ToolBarComboBox, Me.MenuEntry03, Me.MenuEntry30, Me.MenuEntry10, Me.MenuEntry07, Me.MenuEntry15, Me.MenuEntry21, Me.MenuEntry39})
        Me.MainMenu.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu.Name = "MenuStrip"
        Me.MainMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MainMenu.ShowItemToolTips = True
        Me.MainMenu.Size = New System.Drawing.Size(1008, 27)
        Me.MainMenu.TabIndex = 4
        '
        'MenuEntry37
        '
        Me.MenuEntry37.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MenuEntry37.Name = "TSMI_CPs_PlanCP"
        Me.MenuEntry37.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Left), System.Windows.Forms.Keys)
        Me.MenuEntry37.Size = New System.Drawing.Size(12, 23)
        Me.MenuEntry37.Visible = False
        '
        'MenuEntry38
        '
        Me.MenuEntry38.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MenuEntry38.Name = "TSMI_Global_Sauver"
        Me.MenuEntry38.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Right), System.Windows.Forms.Keys)
        Me.MenuEntry38.Size = New System.Drawing.Size(12, 23)
        Me.MenuEntry38.Visible = False
        '
        'MenuEntry01
        '
        Me.MenuEntry01.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MenuEntry01.Name = "TSMI_Actions"
        Me.MenuEntry01.Size = New System.Drawing.Size(12, 23)
        '
        'MenuEntry02
        '
        Me.MenuEntry02.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MenuEntry02.Name = "TSMI_Annees"
        Me.MenuEntry02.Size = New System.Drawing.Size(12, 23)
        '
        'ToolBarComboBox
        '
        Me.ToolBarComboBox.AutoSize = False
        Me.ToolBarComboBox.BackColor = System.Drawing.SystemColors.Control
        Me.ToolBarComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolBarComboBox.DropDownWidth = 12
        Me.ToolBarComboBox.MaxDropDownItems = 100
        Me.ToolBarComboBox.Name = "CB_Annees"
        Me.ToolBarComboBox.Size = New System.Drawing.Size(13, 23)
        '
        'MenuEntry03
        '
        Me.MenuEntry03.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuEntry04, Me.MenuEntry05, Me.MenuSeparator01, Me.MenuEntry06})
        Me.MenuEntry03.Name = "TSMI_Fichier"
        Me.MenuEntry03.Size = New System.Drawing.Size(46, 23)
        Me.MenuEntry03.Text = "Fichier"
        '
        'MenuEntry04
        '
        Me.MenuEntry04.Name = "TSMI_Fichier_Nouveau"
        Me.MenuEntry04.Size = New System.Drawing.Size(172, 22)
        Me.MenuEntry04.Text = "Nouveau"
        '
        'MenuEntry05
        '
        Me.MenuEntry05.Name = "TSMI_Fichier_Ouvrir"
        Me.MenuEntry05.Size = New System.Drawing.Size(172, 22)
        Me.MenuEntry05.Text = "Ouvrir"
        '
        'MenuSeparator01
        '
        Me.MenuSeparator01.Name = "ToolStripSeparator16"
        Me.MenuSeparator01.Size = New System.Drawing.Size(169, 6)
        '
        'MenuEntry06
        '
        Me.MenuEntry06.Name = "TSMI_Fichier_Rescue"
        Me.MenuEntry06.Size = New System.Drawing.Size(172, 22)
        Me.MenuEntry06.Text = "Sauvegarder"
        '
        'MenuEntry30
        '
        Me.MenuEntry30.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuEntry31, Me.MenuEntry32, Me.MenuEntry33})
        Me.MenuEntry30.Name = "TSMI_Edition"
        Me.MenuEntry30.Size = New System.Drawing.Size(57, 23)
        Me.MenuEntry30.Text = "Edition"
        '
        'MenuEntry31
        '
        Me.MenuEntry31.Name = "TSMI_Edition_Aide"
        Me.MenuEntry31.Size = New System.Drawing.Size(174, 22)
        Me.MenuEntry31.Text = "Aide Module en cours"
        '
        'MenuEntry32
        '
        Me.MenuEntry32.Name = "TSMI_Edition_Savegarder"
        Me.MenuEntry32.Size = New System.Drawing.Size(174, 22)
        Me.MenuEntry32.Text = "Enregistrer"
        '
        'MenuEntry33
        '
        Me.MenuEntry33.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuEntry36, Me.MenuEntry34, Me.MenuEntry35, Me.MenuEntry41})
        Me.MenuEntry33.Name = "TSMI_Fichier_Exporter"
        Me.MenuEntry33.Size = New System.Drawing.Size(174, 22)
        Me.MenuEntry33.Text = "Exporter vers"
        '
        'MenuEntry36
        '
        Me.MenuEntry36.Name = "TSMI_Fichier_Exporter_odsExcel"
        Me.MenuEntry36.Size = New System.Drawing.Size(204, 22)
        Me.MenuEntry36.Text = "Classeur Excel (.xlsx)"
        '
        'MenuEntry34
        '
        Me.MenuEntry34.Name = "TSMI_Fichier_Exporter_odsLO"
        Me.MenuEntry34.Size = New System.Drawing.Size(204, 22)
        Me.MenuEntry34.Text = "Classeur ODF (.ods)"
        '
        'MenuEntry35
        '
        Me.MenuEntry35.Name = "TSMI_Fichier_Exporter_TXT"
        Me.MenuEntry35.Size = New System.Drawing.Size(204, 22)
        Me.MenuEntry35.Text = "Gesfine (.txt)"
        '
        'MenuEntry41
        '
        Me.MenuEntry41.Name = "TSMI_Fichier_Exporter_EXE"
        Me.MenuEntry41.Size = New System.Drawing.Size(204, 22)
        Me.MenuEntry41.Text = "Version Autonome (Exe)"
        '
        'MenuEntry10
        '
        Me.MenuEntry10.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuEntry11, Me.MenuEntry12, Me.MenuEntry13, Me.MenuEntry44, Me.MenuEntry14})
        Me.MenuEntry10.Name = "TSMI_Plugins"
        Me.MenuEntry10.Size = New System.Drawing.Size(55, 23)
        Me.MenuEntry10.Text = "Plugins"
        '
        'MenuEntry11
        '
        Me.MenuEntry11.Name = "TSMI_AddPlugins"
        Me.MenuEntry11.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.MenuEntry11.Size = New System.Drawing.Size(257, 22)
        Me.MenuEntry11.Text = "Ajouter des Extensions"
        '
        'MenuEntry12
        '
        Me.MenuEntry12.Name = "TSMI_SetupPlugins"
        Me.MenuEntry12.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.MenuEntry12.Size = New System.Drawing.Size(257, 22)
        Me.MenuEntry12.Text = "Configurer les Extensions"
        '
        'MenuEntry13
        '
        Me.MenuEntry13.Name = "TSMI_Affichage_Opt"
        Me.MenuEntry13.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.MenuEntry13.Size = New System.Drawing.Size(257, 22)
        Me.MenuEntry13.Text = "Options GesFine"
        '
        'MenuEntry14
        '
        Me.MenuEntry14.Name = "TSMI_Help_MajInstall"
        Me.MenuEntry14.Size = New System.Drawing.Size(257, 22)
        Me.MenuEntry14.Text = "Vérifier les mises à jours"
        '
        'MenuEntry07
        '
        Me.MenuEntry07.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuEntry08, Me.MenuEntry09})
        Me.MenuEntry07.Name = "TSMI_Help"
        Me.MenuEntry07.Size = New System.Drawing.Size(58, 23)
        Me.MenuEntry07.Text = "Docs/Aide"
        '
        'MenuEntry08
        '
        Me.MenuEntry08.Name = "TSMI_Help_Aide"
        Me.MenuEntry08.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.MenuEntry08.Size = New System.Drawing.Size(293, 22)
        Me.MenuEntry08.Text = "Documentation GesFine (html)"
        '
        'MenuEntry09
        '
        Me.MenuEntry09.Name = "TSMI_Help_DocOO"
        Me.MenuEntry09.Size = New System.Drawing.Size(293, 22)
        Me.MenuEntry09.Text = "Documentation pour LibreOffice"
        '
        'MenuEntry15
        '
        Me.MenuEntry15.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuEntry17, Me.MenuEntry42, Me.MenuEntry16, Me.MenuEntry18, Me.MenuEntry19, Me.MenuSeparator02, Me.MenuEntry43, Me.MenuSeparator03, Me.MenuEntry20})
        Me.MenuEntry15.Name = "TSMI_Affichage"
        Me.MenuEntry15.Size = New System.Drawing.Size(93, 23)
        Me.MenuEntry15.Text = "Affichage CP"
        '
        'MenuEntry17
        '
        Me.MenuEntry17.Name = "TSMI_Affichage_A1"
        Me.MenuEntry17.Size = New System.Drawing.Size(242, 22)
        Me.MenuEntry17.Text = "Actions1"
        '
        'MenuEntry42
        '
        Me.MenuEntry42.Name = "TSMI_Affichage_Coeff1"
        Me.MenuEntry42.Size = New System.Drawing.Size(242, 22)
        Me.MenuEntry42.Text = "Coeffs1"
        '
        'MenuEntry16
        '
        Me.MenuEntry16.Name = "TSMI_Affichage_Feuilles"
        Me.MenuEntry16.Size = New System.Drawing.Size(242, 22)
        Me.MenuEntry16.Text = "Infos Feuilles"
        '
        'MenuEntry18
        '
        Me.MenuEntry18.Name = "TSMI_Affichage_InfosActions"
        Me.MenuEntry18.Size = New System.Drawing.Size(242, 22)
        Me.MenuEntry18.Text = "Infos Actions"
        '
        'MenuEntry19
        '
        Me.MenuEntry19.Name = "TSMI_Affichage_CoeffEleves"
        Me.MenuEntry19.Size = New System.Drawing.Size(242, 22)
        Me.MenuEntry19.Text = "Coeffs Individuels"
        '
        'MenuSeparator02
        '
        Me.MenuSeparator02.Name = "ToolStripSeparator3"
        Me.MenuSeparator02.Size = New System.Drawing.Size(239, 6)
        '
        'MenuEntry43
        '
        Me.MenuEntry43.Name = "TSMI_Help_Raz"
        Me.MenuEntry43.Size = New System.Drawing.Size(242, 22)
        Me.MenuEntry43.Text = "Effacer toutes les données GesFine"
        Me.MenuEntry43.Visible = False
        '
        'MenuSeparator03
        '
        Me.MenuSeparator03.Name = "ToolStripSeparator4"
        Me.MenuSeparator03.Size = New System.Drawing.Size(239, 6)
        Me.MenuSeparator03.Visible = False
        '
        'MenuEntry20
        '
        Me.MenuEntry20.Name = "TSMI_Help_Debug"
        Me.MenuEntry20.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.MenuEntry20.Size = New System.Drawing.Size(242, 22)
        Me.MenuEntry20.Text = "Debuggage GesFine (a ne pas utiliser)"
        '
        'MenuEntry21
        '
        Me.MenuEntry21.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuEntry22, Me.MenuEntry23, Me.MenuEntry24, Me.MenuEntry25, Me.MenuEntry26, Me.MenuEntry40})
        Me.MenuEntry21.Name = "MenuEntry21"
        Me.MenuEntry21.Size = New System.Drawing.Size(24, 23)
        Me.MenuEntry21.Text = "?"
        '
        'MenuEntry22
        '
        Me.MenuEntry22.Name = "TSMI_Help_Forum"
        Me.MenuEntry22.Size = New System.Drawing.Size(156, 22)
        Me.MenuEntry22.Text = "Forum d'entr'Aide GesFine"
        '
        'MenuEntry23
        '
        Me.MenuEntry23.Name = "TSMI_Help_bugs"
        Me.MenuEntry23.Size = New System.Drawing.Size(156, 22)
        Me.MenuEntry23.Text = "Liste des bugs/améliorations"
        '
        'MenuEntry24
        '
        Me.MenuEntry24.Name = "TSMI_Help_credits"
        Me.MenuEntry24.Size = New System.Drawing.Size(156, 22)
        Me.MenuEntry24.Text = "Crédits GesFine"
        '
        'MenuEntry25
        '
        Me.MenuEntry25.Name = "TSMI_Help_Manuel"
        Me.MenuEntry25.Size = New System.Drawing.Size(156, 22)
        Me.MenuEntry25.Text = "Licences utilisées"
        '
        'MenuEntry26
        '
        Me.MenuEntry26.Name = "TSMI_Help_Licence"
        Me.MenuEntry26.Size = New System.Drawing.Size(156, 22)
        Me.MenuEntry26.Text = "Licences GesFine"
        '
        'MenuEntry40
        '
        Me.MenuEntry40.Name = "TSMI_Help_Docs"
        Me.MenuEntry40.Size = New System.Drawing.Size(156, 22)
        Me.MenuEntry40.Text = "Notes de version Generales"
        Me.MenuEntry40.Visible = False
        '
        'MenuEntry39
        '
        Me.MenuEntry39.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.MenuEntry39.Name = "TSMI_Help_Opt"
        Me.MenuEntry39.Size = New System.Drawing.Size(12, 23)
        '
        'StatusBar
        '
        Me.StatusBar.AutoSize = False
        Me.StatusBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabelOne, Me.ProgressIndicator, Me.StatusLabelTwo, Me.StatusLabelThree, Me.DropDownButton, Me.StatusLabelFour})
        Me.StatusBar.Location = New System.Drawing.Point(0, 637)
        Me.StatusBar.Name = "StatusStrip"
        Me.StatusBar.ShowItemToolTips = True
        Me.StatusBar.Size = New System.Drawing.Size(1008, 25)
        Me.StatusBar.TabIndex = 3
        Me.StatusBar.Text = "StatusStrip"
        '
        'StatusLabelOne
        '
        Me.StatusLabelOne.AutoSize = False
        Me.StatusLabelOne.Name = "TSSL_Etat"
        Me.StatusLabelOne.Size = New System.Drawing.Size(440, 20)
        Me.StatusLabelOne.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProgressIndicator
        '
        Me.ProgressIndicator.AutoSize = False
        Me.ProgressIndicator.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.ProgressIndicator.Name = "TSPB_Etat"
        Me.ProgressIndicator.Size = New System.Drawing.Size(140, 19)
        Me.ProgressIndicator.Visible = False
        '
        'StatusLabelTwo
        '
        Me.StatusLabelTwo.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.StatusLabelTwo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StatusLabelTwo.Margin = New System.Windows.Forms.Padding(3, 3, 0, 2)
        Me.StatusLabelTwo.Name = "TSSL_Serveur"
        Me.StatusLabelTwo.Size = New System.Drawing.Size(523, 20)
        Me.StatusLabelTwo.Spring = True
        Me.StatusLabelTwo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusLabelThree
        '
        Me.StatusLabelThree.AutoSize = False
        Me.StatusLabelThree.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.StatusLabelThree.Name = "TSSL_Base"
        Me.StatusLabelThree.Size = New System.Drawing.Size(160, 20)
        Me.StatusLabelThree.Visible = False
        '
        'DropDownButton
        '
        Me.DropDownButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.DropDownButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DropDownButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuEntry27, Me.MenuEntry28, Me.MenuEntry29})
        Me.DropDownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DropDownButton.Margin = New System.Windows.Forms.Padding(0, 2, 5, 0)
        Me.DropDownButton.Name = "TSDDB_Update"
        Me.DropDownButton.Size = New System.Drawing.Size(13, 23)
        '
        'MenuEntry27
        '
        Me.MenuEntry27.Name = "Permettre_la_vérification_de_mises_à_jourToolStripMenuItem1"
        Me.MenuEntry27.Size = New System.Drawing.Size(67, 22)
        '
        'MenuEntry28
        '
        Me.MenuEntry28.Name = "MenuUpToDate_Online"
        Me.MenuEntry28.Size = New System.Drawing.Size(67, 22)
        '
        'MenuEntry29
        '
        Me.MenuEntry29.Name = "MenuUpToDate_Forced"
        Me.MenuEntry29.Size = New System.Drawing.Size(67, 22)
        '
        'StatusLabelFour
        '
        Me.StatusLabelFour.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.StatusLabelFour.Name = "TSSL_Nb"
        Me.StatusLabelFour.Padding = New System.Windows.Forms.Padding(3, 0, 6, 0)
        Me.StatusLabelFour.Size = New System.Drawing.Size(9, 20)
        '
        'MainSplitContainer
        '
        Me.MainSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainSplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.MainSplitContainer.Location = New System.Drawing.Point(0, 27)
        Me.MainSplitContainer.Name = "SplitContainerPG"
        '
        'MainSplitContainer.Panel1
        '
        Me.MainSplitContainer.Panel1.Controls.Add(Me.LayoutPanelOne)
        Me.MainSplitContainer.Panel1MinSize = 180
        '
        'MainSplitContainer.Panel2
        '
        Me.MainSplitContainer.Panel2.Controls.Add(Me.ContentPanel)
        Me.MainSplitContainer.Panel2.Controls.Add(Me.ToolBar)
        Me.MainSplitContainer.Panel2.Padding = New System.Windows.Forms.Padding(4, 2, 4, 3)
        Me.MainSplitContainer.Size = New System.Drawing.Size(1008, 610)
        Me.MainSplitContainer.SplitterDistance = 200
        Me.MainSplitContainer.SplitterWidth = 2
        Me.MainSplitContainer.TabIndex = 5
        Me.MainSplitContainer.TabStop = False
        '
        'ContentPanel
        '
        Me.ContentPanel.Controls.Add(Me.LayoutPanelTwo)
        Me.ContentPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ContentPanel.Location = New System.Drawing.Point(4, 35)
        Me.ContentPanel.Name = "Panel_Content"
        Me.ContentPanel.Size = New System.Drawing.Size(798, 572)
        Me.ContentPanel.TabIndex = 2
        '
        'ToolBar
        '
        Me.ToolBar.AutoSize = False
        Me.ToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolBarLabel})
        Me.ToolBar.Location = New System.Drawing.Point(4, 2)
        Me.ToolBar.Name = "ToolStripNB"
        Me.ToolBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolBar.Size = New System.Drawing.Size(798, 33)
        Me.ToolBar.TabIndex = 1
        '
        'ToolBarLabel
        '
        Me.ToolBarLabel.Margin = New System.Windows.Forms.Padding(0, 1, 5, 4)
        Me.ToolBarLabel.Name = "TSL_Annee"
        Me.ToolBarLabel.Size = New System.Drawing.Size(49, 28)
        Me.ToolBarLabel.Text = "Année: "
        '
        'MenuEntry44
        '
        Me.MenuEntry44.Name = "TSMI_Help_AllVersions"
        Me.MenuEntry44.Size = New System.Drawing.Size(257, 22)
        Me.MenuEntry44.Text = "Toutes les versions de GesFine"
        '
        'F_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 662)
        Me.Controls.Add(Me.MainSplitContainer)
        Me.Controls.Add(Me.MainMenu)
        Me.Controls.Add(Me.StatusBar)
        Me.HelpSupport.SetHelpKeyword(Me, "ma_v6.3.html")
        Me.HelpSupport.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "GesFine"
        Me.HelpSupport.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.MainMenu.ResumeLayout(False)
        Me.MainMenu.PerformLayout()
        Me.StatusBar.ResumeLayout(False)
        Me.StatusBar.PerformLayout()
        Me.MainSplitContainer.Panel1.ResumeLayout(False)
        Me.MainSplitContainer.Panel2.ResumeLayout(False)
        CType(Me.MainSplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainSplitContainer.ResumeLayout(False)
        Me.ContentPanel.ResumeLayout(False)
        Me.ToolBar.ResumeLayout(False)
        Me.ToolBar.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents HelpSupport As System.Windows.Forms.HelpProvider
    Friend WithEvents LayoutPanelOne As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LayoutPanelTwo As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DashboardColumn As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents MainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents MenuEntry37 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry38 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry01 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry02 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBarComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents MenuEntry03 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry04 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry05 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparator01 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuEntry06 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry30 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry31 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry32 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry33 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry36 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry34 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry35 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry41 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry12 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry13 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry07 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry08 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry09 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry17 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry42 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry16 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry18 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry19 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparator02 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuEntry43 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparator03 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuEntry20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry21 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry22 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry23 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry24 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry25 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry26 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry40 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry39 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabelOne As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ProgressIndicator As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents StatusLabelTwo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabelThree As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents DropDownButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents MenuEntry27 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry28 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry29 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusLabelFour As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MainSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolBarLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents PollTimer As System.Windows.Forms.Timer
    Friend WithEvents MenuEntry44 As System.Windows.Forms.ToolStripMenuItem
End Class
