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
        Me.SelectLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.DashboardLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.DashboardColumn = New System.Windows.Forms.FlowLayoutPanel()
        Me.MainMenu = New System.Windows.Forms.MenuStrip()
        Me.HistoryBackKeyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HistoryForwardKeyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HistoryBackMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HistoryForwardMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HistoryComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.FileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoStartMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FullScreenMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparator01 = New System.Windows.Forms.ToolStripSeparator()
        Me.QuitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuPanelMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayBookmarkMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DashboardMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DashboardEditMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddColumnMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveColumnMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry41 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportCurrencyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportPriceMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportPriceLiveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportCurrencyFileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DatabaseMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportDatabaseFromMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportDatabaseToMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FormatDetailMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SourceEditorMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CurrencyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColorMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewDatabaseMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparator02 = New System.Windows.Forms.ToolStripSeparator()
        Me.LicenseMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparator03 = New System.Windows.Forms.ToolStripSeparator()
        Me.SetupMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowHelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckUpdatesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WebsiteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DonateMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SendErrorReportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEntry39 = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusBar = New System.Windows.Forms.StatusStrip()
        Me.StatusLabelOne = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProgressIndicator = New System.Windows.Forms.ToolStripProgressBar()
        Me.StatusLabelTwo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabelThree = New System.Windows.Forms.ToolStripStatusLabel()
        Me.UpdateIntervalButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.Interval10MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Interval20MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Interval30MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusLabelFour = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MainSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.ContentPanel = New System.Windows.Forms.Panel()
        Me.ToolBar = New System.Windows.Forms.ToolStrip()
        Me.ToolBarLabel = New System.Windows.Forms.ToolStripLabel()
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me._components)
        Me.PollTimer = New System.Windows.Forms.Timer(Me._components)
        Me.ImportPriceFileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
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
        'SelectLayoutPanel
        '
        Me.SelectLayoutPanel.ColumnCount = 1
        Me.SelectLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.SelectLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HelpSupport.SetHelpNavigator(Me.SelectLayoutPanel, System.Windows.Forms.HelpNavigator.TopicId)
        Me.SelectLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.SelectLayoutPanel.Name = "TableLayoutPanelR"
        Me.SelectLayoutPanel.Padding = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.SelectLayoutPanel.RowCount = 2
        Me.SelectLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 152.0!))
        Me.SelectLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.HelpSupport.SetShowHelp(Me.SelectLayoutPanel, True)
        Me.SelectLayoutPanel.Size = New System.Drawing.Size(200, 610)
        Me.SelectLayoutPanel.TabIndex = 1
        '
        'DashboardLayoutPanel
        '
        Me.DashboardLayoutPanel.ColumnCount = 1
        Me.DashboardLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.DashboardLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HelpSupport.SetHelpKeyword(Me.DashboardLayoutPanel, "4.6.2 Disposition en lignes ou en colonnes")
        Me.HelpSupport.SetHelpNavigator(Me.DashboardLayoutPanel, System.Windows.Forms.HelpNavigator.TopicId)
        Me.DashboardLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.DashboardLayoutPanel.Name = "TableLayoutPanelC"
        Me.DashboardLayoutPanel.RowCount = 1
        Me.DashboardLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.DashboardLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 572.0!))
        Me.HelpSupport.SetShowHelp(Me.DashboardLayoutPanel, True)
        Me.DashboardLayoutPanel.Size = New System.Drawing.Size(798, 572)
        Me.DashboardLayoutPanel.TabIndex = 1
        Me.DashboardLayoutPanel.Controls.Add(Me.DashboardColumn, 0, 0)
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
        Me.MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HistoryBackKeyMenuItem, Me.HistoryForwardKeyMenuItem, Me.HistoryBackMenuItem, Me.HistoryForwardMenuItem, Me.HistoryComboBox, Me.FileMenuItem, Me.ViewMenuItem, Me.ImportMenuItem, Me.DatabaseMenuItem, Me.ToolsMenuItem, Me.HelpMenuItem, Me.MenuEntry39})
        Me.MainMenu.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu.Name = "MenuStrip"
        Me.MainMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MainMenu.ShowItemToolTips = True
        Me.MainMenu.Size = New System.Drawing.Size(1008, 27)
        Me.MainMenu.TabIndex = 4
        '
        'HistoryBackKeyMenuItem
        '
        Me.HistoryBackKeyMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HistoryBackKeyMenuItem.Name = "TSMI_CPs_PlanCP"
        Me.HistoryBackKeyMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Left), System.Windows.Forms.Keys)
        Me.HistoryBackKeyMenuItem.Size = New System.Drawing.Size(12, 23)
        Me.HistoryBackKeyMenuItem.Visible = False
        '
        'HistoryForwardKeyMenuItem
        '
        Me.HistoryForwardKeyMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HistoryForwardKeyMenuItem.Name = "TSMI_Global_Sauver"
        Me.HistoryForwardKeyMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Right), System.Windows.Forms.Keys)
        Me.HistoryForwardKeyMenuItem.Size = New System.Drawing.Size(12, 23)
        Me.HistoryForwardKeyMenuItem.Visible = False
        '
        'HistoryBackMenuItem
        '
        Me.HistoryBackMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HistoryBackMenuItem.Name = "TSMI_Actions"
        Me.HistoryBackMenuItem.Size = New System.Drawing.Size(12, 23)
        '
        'HistoryForwardMenuItem
        '
        Me.HistoryForwardMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HistoryForwardMenuItem.Name = "TSMI_Annees"
        Me.HistoryForwardMenuItem.Size = New System.Drawing.Size(12, 23)
        '
        'HistoryComboBox
        '
        Me.HistoryComboBox.AutoSize = False
        Me.HistoryComboBox.BackColor = System.Drawing.SystemColors.Control
        Me.HistoryComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.HistoryComboBox.DropDownWidth = 12
        Me.HistoryComboBox.MaxDropDownItems = 100
        Me.HistoryComboBox.Name = "CB_Annees"
        Me.HistoryComboBox.Size = New System.Drawing.Size(13, 23)
        '
        'FileMenuItem
        '
        Me.FileMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AutoStartMenuItem, Me.FullScreenMenuItem, Me.MenuSeparator01, Me.QuitMenuItem})
        Me.FileMenuItem.Name = "TSMI_Fichier"
        Me.FileMenuItem.Size = New System.Drawing.Size(46, 23)
        Me.FileMenuItem.Text = "Fichier"
        '
        'AutoStartMenuItem
        '
        Me.AutoStartMenuItem.Name = "TSMI_Fichier_Nouveau"
        Me.AutoStartMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.AutoStartMenuItem.Text = "Nouveau"
        '
        'FullScreenMenuItem
        '
        Me.FullScreenMenuItem.Name = "TSMI_Fichier_Ouvrir"
        Me.FullScreenMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.FullScreenMenuItem.Text = "Ouvrir"
        '
        'MenuSeparator01
        '
        Me.MenuSeparator01.Name = "ToolStripSeparator16"
        Me.MenuSeparator01.Size = New System.Drawing.Size(169, 6)
        '
        'QuitMenuItem
        '
        Me.QuitMenuItem.Name = "TSMI_Fichier_Rescue"
        Me.QuitMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.QuitMenuItem.Text = "Sauvegarder"
        '
        'ViewMenuItem
        '
        Me.ViewMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuPanelMenuItem, Me.DisplayBookmarkMenuItem, Me.DashboardMenuItem})
        Me.ViewMenuItem.Name = "TSMI_Edition"
        Me.ViewMenuItem.Size = New System.Drawing.Size(57, 23)
        Me.ViewMenuItem.Text = "Edition"
        '
        'MenuPanelMenuItem
        '
        Me.MenuPanelMenuItem.Name = "TSMI_Edition_Aide"
        Me.MenuPanelMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.MenuPanelMenuItem.Text = "Aide Module en cours"
        '
        'DisplayBookmarkMenuItem
        '
        Me.DisplayBookmarkMenuItem.Name = "TSMI_Edition_Savegarder"
        Me.DisplayBookmarkMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.DisplayBookmarkMenuItem.Text = "Enregistrer"
        '
        'DashboardMenuItem
        '
        Me.DashboardMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DashboardEditMenuItem, Me.AddColumnMenuItem, Me.RemoveColumnMenuItem, Me.MenuEntry41})
        Me.DashboardMenuItem.Name = "TSMI_Fichier_Exporter"
        Me.DashboardMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.DashboardMenuItem.Text = "Exporter vers"
        '
        'DashboardEditMenuItem
        '
        Me.DashboardEditMenuItem.Name = "TSMI_Fichier_Exporter_odsExcel"
        Me.DashboardEditMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.DashboardEditMenuItem.Text = "Classeur Excel (.xlsx)"
        '
        'AddColumnMenuItem
        '
        Me.AddColumnMenuItem.Name = "TSMI_Fichier_Exporter_odsLO"
        Me.AddColumnMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.AddColumnMenuItem.Text = "Classeur ODF (.ods)"
        '
        'RemoveColumnMenuItem
        '
        Me.RemoveColumnMenuItem.Name = "TSMI_Fichier_Exporter_TXT"
        Me.RemoveColumnMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.RemoveColumnMenuItem.Text = "Gesfine (.txt)"
        '
        'MenuEntry41
        '
        Me.MenuEntry41.Name = "TSMI_Fichier_Exporter_EXE"
        Me.MenuEntry41.Size = New System.Drawing.Size(204, 22)
        Me.MenuEntry41.Text = "Version Autonome (Exe)"
        '
        'ImportMenuItem
        '
        Me.ImportMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportCurrencyMenuItem, Me.ImportPriceMenuItem, Me.ImportPriceLiveMenuItem, Me.ImportPriceFileMenuItem, Me.ImportCurrencyFileMenuItem})
        Me.ImportMenuItem.Name = "TSMI_Plugins"
        Me.ImportMenuItem.Size = New System.Drawing.Size(55, 23)
        Me.ImportMenuItem.Text = "Plugins"
        '
        'ImportCurrencyMenuItem
        '
        Me.ImportCurrencyMenuItem.Name = "TSMI_AddPlugins"
        Me.ImportCurrencyMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.ImportCurrencyMenuItem.Size = New System.Drawing.Size(257, 22)
        Me.ImportCurrencyMenuItem.Text = "Ajouter des Extensions"
        '
        'ImportPriceMenuItem
        '
        Me.ImportPriceMenuItem.Name = "TSMI_SetupPlugins"
        Me.ImportPriceMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.ImportPriceMenuItem.Size = New System.Drawing.Size(257, 22)
        Me.ImportPriceMenuItem.Text = "Configurer les Extensions"
        '
        'ImportPriceLiveMenuItem
        '
        Me.ImportPriceLiveMenuItem.Name = "TSMI_Affichage_Opt"
        Me.ImportPriceLiveMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.ImportPriceLiveMenuItem.Size = New System.Drawing.Size(257, 22)
        Me.ImportPriceLiveMenuItem.Text = "Options GesFine"
        '
        'ImportCurrencyFileMenuItem
        '
        Me.ImportCurrencyFileMenuItem.Name = "TSMI_Help_MajInstall"
        Me.ImportCurrencyFileMenuItem.Size = New System.Drawing.Size(257, 22)
        Me.ImportCurrencyFileMenuItem.Text = "Vérifier les mises à jours"
        '
        'DatabaseMenuItem
        '
        Me.DatabaseMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportDatabaseFromMenuItem, Me.ImportDatabaseToMenuItem})
        Me.DatabaseMenuItem.Name = "TSMI_Help"
        Me.DatabaseMenuItem.Size = New System.Drawing.Size(58, 23)
        Me.DatabaseMenuItem.Text = "Docs/Aide"
        '
        'ImportDatabaseFromMenuItem
        '
        Me.ImportDatabaseFromMenuItem.Name = "TSMI_Help_Aide"
        Me.ImportDatabaseFromMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.ImportDatabaseFromMenuItem.Size = New System.Drawing.Size(293, 22)
        Me.ImportDatabaseFromMenuItem.Text = "Documentation GesFine (html)"
        '
        'ImportDatabaseToMenuItem
        '
        Me.ImportDatabaseToMenuItem.Name = "TSMI_Help_DocOO"
        Me.ImportDatabaseToMenuItem.Size = New System.Drawing.Size(293, 22)
        Me.ImportDatabaseToMenuItem.Text = "Documentation pour LibreOffice"
        '
        'ToolsMenuItem
        '
        Me.ToolsMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FormatDetailMenuItem, Me.SourceEditorMenuItem, Me.CurrencyMenuItem, Me.ColorMenuItem, Me.NewDatabaseMenuItem, Me.MenuSeparator02, Me.LicenseMenuItem, Me.MenuSeparator03, Me.SetupMenuItem})
        Me.ToolsMenuItem.Name = "TSMI_Affichage"
        Me.ToolsMenuItem.Size = New System.Drawing.Size(93, 23)
        Me.ToolsMenuItem.Text = "Affichage CP"
        '
        'FormatDetailMenuItem
        '
        Me.FormatDetailMenuItem.Name = "TSMI_Affichage_A1"
        Me.FormatDetailMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.FormatDetailMenuItem.Text = "Actions1"
        '
        'SourceEditorMenuItem
        '
        Me.SourceEditorMenuItem.Name = "TSMI_Affichage_Coeff1"
        Me.SourceEditorMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.SourceEditorMenuItem.Text = "Coeffs1"
        '
        'CurrencyMenuItem
        '
        Me.CurrencyMenuItem.Name = "TSMI_Affichage_Feuilles"
        Me.CurrencyMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.CurrencyMenuItem.Text = "Infos Feuilles"
        '
        'ColorMenuItem
        '
        Me.ColorMenuItem.Name = "TSMI_Affichage_InfosActions"
        Me.ColorMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.ColorMenuItem.Text = "Infos Actions"
        '
        'NewDatabaseMenuItem
        '
        Me.NewDatabaseMenuItem.Name = "TSMI_Affichage_CoeffEleves"
        Me.NewDatabaseMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.NewDatabaseMenuItem.Text = "Coeffs Individuels"
        '
        'MenuSeparator02
        '
        Me.MenuSeparator02.Name = "ToolStripSeparator3"
        Me.MenuSeparator02.Size = New System.Drawing.Size(239, 6)
        '
        'LicenseMenuItem
        '
        Me.LicenseMenuItem.Name = "TSMI_Help_Raz"
        Me.LicenseMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.LicenseMenuItem.Text = "Effacer toutes les données GesFine"
        Me.LicenseMenuItem.Visible = False
        '
        'MenuSeparator03
        '
        Me.MenuSeparator03.Name = "ToolStripSeparator4"
        Me.MenuSeparator03.Size = New System.Drawing.Size(239, 6)
        Me.MenuSeparator03.Visible = False
        '
        'SetupMenuItem
        '
        Me.SetupMenuItem.Name = "TSMI_Help_Debug"
        Me.SetupMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.SetupMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.SetupMenuItem.Text = "Debuggage GesFine (a ne pas utiliser)"
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowHelpMenuItem, Me.CheckUpdatesMenuItem, Me.WebsiteMenuItem, Me.DonateMenuItem, Me.AboutMenuItem, Me.SendErrorReportMenuItem})
        Me.HelpMenuItem.Name = "MenuEntry21"
        Me.HelpMenuItem.Size = New System.Drawing.Size(24, 23)
        Me.HelpMenuItem.Text = "?"
        '
        'ShowHelpMenuItem
        '
        Me.ShowHelpMenuItem.Name = "TSMI_Help_Forum"
        Me.ShowHelpMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.ShowHelpMenuItem.Text = "Forum d'entr'Aide GesFine"
        '
        'CheckUpdatesMenuItem
        '
        Me.CheckUpdatesMenuItem.Name = "TSMI_Help_bugs"
        Me.CheckUpdatesMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.CheckUpdatesMenuItem.Text = "Liste des bugs/améliorations"
        '
        'WebsiteMenuItem
        '
        Me.WebsiteMenuItem.Name = "TSMI_Help_credits"
        Me.WebsiteMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.WebsiteMenuItem.Text = "Crédits GesFine"
        '
        'DonateMenuItem
        '
        Me.DonateMenuItem.Name = "TSMI_Help_Manuel"
        Me.DonateMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.DonateMenuItem.Text = "Licences utilisées"
        '
        'AboutMenuItem
        '
        Me.AboutMenuItem.Name = "TSMI_Help_Licence"
        Me.AboutMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.AboutMenuItem.Text = "Licences GesFine"
        '
        'SendErrorReportMenuItem
        '
        Me.SendErrorReportMenuItem.Name = "TSMI_Help_Docs"
        Me.SendErrorReportMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.SendErrorReportMenuItem.Text = "Notes de version Generales"
        Me.SendErrorReportMenuItem.Visible = False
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
        Me.StatusBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabelOne, Me.ProgressIndicator, Me.StatusLabelTwo, Me.StatusLabelThree, Me.UpdateIntervalButton, Me.StatusLabelFour})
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
        'UpdateIntervalButton
        '
        Me.UpdateIntervalButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.UpdateIntervalButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.UpdateIntervalButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Interval10MenuItem, Me.Interval20MenuItem, Me.Interval30MenuItem})
        Me.UpdateIntervalButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UpdateIntervalButton.Margin = New System.Windows.Forms.Padding(0, 2, 5, 0)
        Me.UpdateIntervalButton.Name = "TSDDB_Update"
        Me.UpdateIntervalButton.Size = New System.Drawing.Size(13, 23)
        '
        'Interval10MenuItem
        '
        Me.Interval10MenuItem.Name = "Permettre_la_vérification_de_mises_à_jourToolStripMenuItem1"
        Me.Interval10MenuItem.Size = New System.Drawing.Size(67, 22)
        '
        'Interval20MenuItem
        '
        Me.Interval20MenuItem.Name = "MenuUpToDate_Online"
        Me.Interval20MenuItem.Size = New System.Drawing.Size(67, 22)
        '
        'Interval30MenuItem
        '
        Me.Interval30MenuItem.Name = "MenuUpToDate_Forced"
        Me.Interval30MenuItem.Size = New System.Drawing.Size(67, 22)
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
        Me.MainSplitContainer.Panel1.Controls.Add(Me.SelectLayoutPanel)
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
        Me.ContentPanel.Controls.Add(Me.DashboardLayoutPanel)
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
        'ImportPriceFileMenuItem
        '
        Me.ImportPriceFileMenuItem.Name = "TSMI_Help_AllVersions"
        Me.ImportPriceFileMenuItem.Size = New System.Drawing.Size(257, 22)
        Me.ImportPriceFileMenuItem.Text = "Toutes les versions de GesFine"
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
    Friend WithEvents SelectLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DashboardLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents DashboardColumn As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents MainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents HistoryBackKeyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HistoryForwardKeyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HistoryBackMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HistoryForwardMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HistoryComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents FileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AutoStartMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FullScreenMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparator01 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents QuitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuPanelMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisplayBookmarkMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DashboardMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DashboardEditMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddColumnMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveColumnMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry41 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportCurrencyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportPriceMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportPriceLiveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportCurrencyFileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DatabaseMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportDatabaseFromMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportDatabaseToMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FormatDetailMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SourceEditorMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CurrencyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewDatabaseMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparator02 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LicenseMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparator03 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SetupMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowHelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckUpdatesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WebsiteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DonateMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SendErrorReportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuEntry39 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabelOne As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ProgressIndicator As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents StatusLabelTwo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusLabelThree As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents UpdateIntervalButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents Interval10MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Interval20MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Interval30MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusLabelFour As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MainSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolBarLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
    Friend WithEvents PollTimer As System.Windows.Forms.Timer
    Friend WithEvents ImportPriceFileMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
