Partial Class F_ABM
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.Contextuel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MiParamétrerFiltes = New System.Windows.Forms.ToolStripMenuItem()
        Me.CtxMnu_FermerTous = New System.Windows.Forms.ToolStripMenuItem()
        Me.Separator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.MIDefinirCritere = New System.Windows.Forms.ToolStripMenuItem()
        Me.LdgMiCreerFiltre = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiModifierFiltre = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiSupprimerFiltre = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiRafraichir = New System.Windows.Forms.ToolStripMenuItem()
        Me.Separator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ChercherComplet = New System.Windows.Forms.ToolStripMenuItem()
        Me.CtxMnu_ResetColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.Separator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ModifierÉchéancier = New System.Windows.Forms.ToolStripMenuItem()
        Me.AjouterCatégorieStatistique = New System.Windows.Forms.ToolStripMenuItem()
        Me.AjouterEcheancegroupe = New System.Windows.Forms.ToolStripMenuItem()
        Me.DpilerTout = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeprimerTout = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiAfficherAttachement = New System.Windows.Forms.ToolStripMenuItem()
        Me.Séparatuer2 = New System.Windows.Forms.ToolStripSeparator()
        Me.FichierContextuel = New System.Windows.Forms.ToolStripMenuItem()
        Me.FichModifyLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.FichDeleteLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.NoteDesFrais = New System.Windows.Forms.ToolStripMenuItem()
        Me.AjoutDesServices = New System.Windows.Forms.ToolStripMenuItem()
        Me.ECRSortDuMois = New System.Windows.Forms.ToolStripMenuItem()
        Me.Séparatuer155 = New System.Windows.Forms.ToolStripSeparator()
        Me.RapportsContextuel = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiRapport1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiRapport2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiRapport3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiRapport4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiRapport5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiRapport6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiRapport7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiRapport8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Séparatuer15 = New System.Windows.Forms.ToolStripSeparator()
        Me.MiExporter = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiExporterDétail = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiImprimerGrid = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiEnDoublon = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiFermer = New System.Windows.Forms.ToolStripMenuItem()
        Me.BDLToolStrip = New System.Windows.Forms.ToolStrip()
        Me.BListerToutToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.BRefreshToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.Separator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.BtnDouble = New System.Windows.Forms.ToolStripButton()
        Me.Separator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.ListeFiltresToolStripSplitButton = New System.Windows.Forms.ToolStripButton()
        Me.BVoirFiltresSauvegarde = New System.Windows.Forms.ToolStripButton()
        Me.BPrevToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.TTBNumeroEnregistrement = New System.Windows.Forms.ToolStripLabel()
        Me.Separator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.BSuivantToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.LaNombreEntetes = New System.Windows.Forms.ToolStripLabel()
        Me.LaNombreTotalEntete = New System.Windows.Forms.ToolStripLabel()
        Me.BModifieToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.BMenuFiltresToolStripDropDownButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.BModifierFiltreToolStripButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.BSupprimerFiltreToolStripButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.BGestionFiltreToolStripDropDownButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.D_RaFiltre = New System.Windows.Forms.ToolStripMenuItem()
        Me.D_CrFiltre = New System.Windows.Forms.ToolStripMenuItem()
        Me.D_MsFiltre = New System.Windows.Forms.ToolStripMenuItem()
        Me.D_SuppFiltre = New System.Windows.Forms.ToolStripMenuItem()
        Me.LblFiltreActif = New System.Windows.Forms.ToolStripTextBox()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.FiltrerCompte = New System.Windows.Forms.ComboBox()
        Me.FiltrerClients = New System.Windows.Forms.ComboBox()
        Me.FiltrerNuméroDocument = New System.Windows.Forms.ComboBox()
        Me.NUDFiltreMontantMax = New System.Windows.Forms.NumericUpDown()
        Me.FiltrerExercice = New System.Windows.Forms.ComboBox()
        Me.FiltrerSignePaie = New System.Windows.Forms.ComboBox()
        Me.TBPFiltreDateDepuis = New GesFineClass.BufferedDateTimePicker()
        Me.TBPFiltreDateJusqua = New GesFineClass.BufferedDateTimePicker()
        Me.TxtNumDoc = New System.Windows.Forms.TextBox()
        Me.FiltrerJournal = New System.Windows.Forms.ComboBox()
        Me.FiltrerNuméroPièce = New System.Windows.Forms.ComboBox()
        Me.FiltrerPointage = New System.Windows.Forms.ComboBox()
        Me.FiltrerModeDePaiement = New System.Windows.Forms.ComboBox()
        Me.FiltrerÉtats = New System.Windows.Forms.ComboBox()
        Me.FiltrerPointageLabel = New System.Windows.Forms.Label()
        Me.FiltrerExerciceLabel = New System.Windows.Forms.Label()
        Me.FiltrerTypeJournal = New System.Windows.Forms.ComboBox()
        Me.LaFiltreLibelleEcriture = New System.Windows.Forms.Label()
        Me.NUDFiltreMontantMin = New System.Windows.Forms.NumericUpDown()
        Me.LAFiltreNuméroDocument = New System.Windows.Forms.Label()
        Me.TBFiltreNuméroChèqueLabel = New System.Windows.Forms.Label()
        Me.FiltrerJournalLabel = New System.Windows.Forms.Label()
        Me.LAFiltreNuméroPièce = New System.Windows.Forms.Label()
        Me.TBPFiltreDateDepuisLabel = New System.Windows.Forms.Label()
        Me.TBPFiltreDateJusquaLabel = New System.Windows.Forms.Label()
        Me.LblInfoFiltre = New System.Windows.Forms.Label()
        Me.DVGEntête = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn43 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.LabelEntête = New System.Windows.Forms.Label()
        Me.CBVestigesEntete = New System.Windows.Forms.CheckBox()
        Me.DVGDétail = New System.Windows.Forms.DataGridView()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DVGEnteteCol1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Col_DP = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Colonne11 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Columndd = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Column20 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DtgCol_Periode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DtgcolPeriodeID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn47 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DtgCol_Dates = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DtgCol_Libellé = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DtgCol_ClientNom = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DtgCol_Compte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column22 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DtgCol_Entete = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn25 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn26 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer6 = New System.Windows.Forms.SplitContainer()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DVGEcriture = New System.Windows.Forms.DataGridView()
        Me.Column17 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewImageColumn8 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DataGridViewImageColumn9 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DataGridViewImageColumn10 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DataGridViewImageColumn11 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DtgCol_Refresh_saisie = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DtgCol_Periode_saisie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DtgcolPeriodeID_saisie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn48 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DtgCol_Dates_saisie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DtgCol_Libellé_saisie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DtgCol_ClientNom_saisie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DtgCol_Compte_saisie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DtgCol_Display_saisie = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DtgCol_Entete_saisie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn27 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn41 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Contextuel.SuspendLayout()
        Me.BDLToolStrip.SuspendLayout()
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.NUDFiltreMontantMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUDFiltreMontantMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DVGEntête, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer5.Panel1.SuspendLayout()
        Me.SplitContainer5.Panel2.SuspendLayout()
        Me.SplitContainer5.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.DVGDétail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer6.Panel1.SuspendLayout()
        Me.SplitContainer6.Panel2.SuspendLayout()
        Me.SplitContainer6.SuspendLayout()
        CType(Me.DVGEcriture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = String.Empty
        '
        'Contextuel
        '
        Me.Contextuel.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiParamétrerFiltes, Me.CtxMnu_FermerTous, Me.Separator21, Me.MIDefinirCritere, Me.MiRafraichir, Me.Separator8, Me.ChercherComplet, Me.CtxMnu_ResetColor, Me.Separator7, Me.ModifierÉchéancier, Me.AjouterCatégorieStatistique, Me.AjouterEcheancegroupe, Me.DpilerTout, Me.DeprimerTout, Me.MiAfficherAttachement, Me.Séparatuer2, Me.FichierContextuel, Me.Séparatuer155, Me.RapportsContextuel, Me.Séparatuer15, Me.MiExporter, Me.MiFermer})
        Me.Contextuel.Name = "Ctx_Mnu_DataGrid"
        Me.Contextuel.Size = New System.Drawing.Size(407, 392)
        '
        'MiParamétrerFiltes
        '
        Me.MiParamétrerFiltes.Name = "MiParamétrerFiltes"
        Me.MiParamétrerFiltes.Size = New System.Drawing.Size(406, 22)
        Me.MiParamétrerFiltes.Text = "Paramétrer les filtres"
        '
        'CtxMnu_FermerTous
        '
        Me.CtxMnu_FermerTous.Name = "CtxMnu_FermerTous"
        Me.CtxMnu_FermerTous.Size = New System.Drawing.Size(406, 22)
        Me.CtxMnu_FermerTous.Text = "Fermer toutes les pages"
        '
        'Separator21
        '
        Me.Separator21.Name = "Separator21"
        Me.Separator21.Size = New System.Drawing.Size(403, 6)
        '
        'MIDefinirCritere
        '
        Me.MIDefinirCritere.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LdgMiCreerFiltre, Me.MiModifierFiltre, Me.MiSupprimerFiltre})
        Me.MIDefinirCritere.Name = "MIDefinirCritere"
        Me.MIDefinirCritere.Size = New System.Drawing.Size(406, 22)
        Me.MIDefinirCritere.Text = "Définir un critère de recherche"
        '
        'LdgMiCreerFiltre
        '
        Me.LdgMiCreerFiltre.Name = "LdgMiCreerFiltre"
        Me.LdgMiCreerFiltre.Size = New System.Drawing.Size(262, 22)
        Me.LdgMiCreerFiltre.Text = "Créer un filtre"
        '
        'MiModifierFiltre
        '
        Me.MiModifierFiltre.Name = "MiModifierFiltre"
        Me.MiModifierFiltre.Size = New System.Drawing.Size(262, 22)
        Me.MiModifierFiltre.Text = "Modifier le filtre en cours"
        '
        'MiSupprimerFiltre
        '
        Me.MiSupprimerFiltre.Name = "MiSupprimerFiltre"
        Me.MiSupprimerFiltre.Size = New System.Drawing.Size(262, 22)
        Me.MiSupprimerFiltre.Text = "Supprimer le filtre en cours"
        '
        'MiRafraichir
        '
        Me.MiRafraichir.Name = "MiRafraichir"
        Me.MiRafraichir.Size = New System.Drawing.Size(406, 22)
        Me.MiRafraichir.Text = "Rafraichir les données"
        '
        'Separator8
        '
        Me.Separator8.Name = "Separator8"
        Me.Separator8.Size = New System.Drawing.Size(403, 6)
        '
        'ChercherComplet
        '
        Me.ChercherComplet.Name = "ChercherComplet"
        Me.ChercherComplet.Size = New System.Drawing.Size(406, 22)
        Me.ChercherComplet.Text = "Lister toutes les entêtes"
        '
        'CtxMnu_ResetColor
        '
        Me.CtxMnu_ResetColor.Name = "CtxMnu_ResetColor"
        Me.CtxMnu_ResetColor.Size = New System.Drawing.Size(406, 22)
        Me.CtxMnu_ResetColor.Text = "Rérinitialisation des couleurs"
        '
        'Separator7
        '
        Me.Separator7.Name = "Separator7"
        Me.Separator7.Size = New System.Drawing.Size(403, 6)
        '
        'ModifierÉchéancier
        '
        Me.ModifierÉchéancier.Name = "ModifierÉchéancier"
        Me.ModifierÉchéancier.Size = New System.Drawing.Size(406, 22)
        Me.ModifierÉchéancier.Text = "Paramétrage des échéanciers"
        '
        'AjouterCatégorieStatistique
        '
        Me.AjouterCatégorieStatistique.Name = "AjouterCatégorieStatistique"
        Me.AjouterCatégorieStatistique.Size = New System.Drawing.Size(406, 22)
        Me.AjouterCatégorieStatistique.Text = "Paramétrage des catégories de statistiques"
        '
        'AjouterEcheancegroupe
        '
        Me.AjouterEcheancegroupe.Name = "AjouterEcheancegroupe"
        Me.AjouterEcheancegroupe.Size = New System.Drawing.Size(406, 22)
        Me.AjouterEcheancegroupe.Text = "Paramétrage des échéanciers groupés"
        '
        'DpilerTout
        '
        Me.DpilerTout.Name = "DpilerTout"
        Me.DpilerTout.Size = New System.Drawing.Size(406, 22)
        Me.DpilerTout.Text = "Ouvrir tous les détails"
        '
        'DeprimerTout
        '
        Me.DeprimerTout.Name = "DeprimerTout"
        Me.DeprimerTout.Size = New System.Drawing.Size(406, 22)
        Me.DeprimerTout.Text = "Fermer tous les détails"
        '
        'MiAfficherAttachement
        '
        Me.MiAfficherAttachement.Name = "MiAfficherAttachement"
        Me.MiAfficherAttachement.Size = New System.Drawing.Size(406, 22)
        Me.MiAfficherAttachement.Text = "Afficher l'ensemble des attachements "
        '
        'Séparatuer2
        '
        Me.Séparatuer2.Name = "Séparatuer2"
        Me.Séparatuer2.Size = New System.Drawing.Size(403, 6)
        '
        'FichierContextuel
        '
        Me.FichierContextuel.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FichModifyLine, Me.FichDeleteLine, Me.NoteDesFrais, Me.AjoutDesServices, Me.ECRSortDuMois})
        Me.FichierContextuel.Name = "FichierContextuel"
        Me.FichierContextuel.Size = New System.Drawing.Size(406, 22)
        Me.FichierContextuel.Text = "Fichiers"
        '
        'FichModifyLine
        '
        Me.FichModifyLine.Name = "FichModifyLine"
        Me.FichModifyLine.Size = New System.Drawing.Size(387, 22)
        Me.FichModifyLine.Text = "Modifier le fichier"
        '
        'FichDeleteLine
        '
        Me.FichDeleteLine.Name = "FichDeleteLine"
        Me.FichDeleteLine.Size = New System.Drawing.Size(387, 22)
        Me.FichDeleteLine.Text = "Supprimer le lien sur le fichier"
        '
        'NoteDesFrais
        '
        Me.NoteDesFrais.Name = "NoteDesFrais"
        Me.NoteDesFrais.Size = New System.Drawing.Size(387, 22)
        Me.NoteDesFrais.Text = "Note des Frais"
        '
        'AjoutDesServices
        '
        Me.AjoutDesServices.Name = "AjoutDesServices"
        Me.AjoutDesServices.Size = New System.Drawing.Size(387, 22)
        Me.AjoutDesServices.Text = "Services"
        '
        'ECRSortDuMois
        '
        Me.ECRSortDuMois.Name = "ECRSortDuMois"
        Me.ECRSortDuMois.Size = New System.Drawing.Size(387, 22)
        Me.ECRSortDuMois.Text = "Sortie du mois"
        '
        'Séparatuer155
        '
        Me.Séparatuer155.Name = "Séparatuer155"
        Me.Séparatuer155.Size = New System.Drawing.Size(403, 6)
        '
        'RapportsContextuel
        '
        Me.RapportsContextuel.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiRapport1, Me.MiRapport2, Me.MiRapport3, Me.MiRapport4, Me.MiRapport5, Me.MiRapport6, Me.MiRapport7, Me.MiRapport8})
        Me.RapportsContextuel.Name = "RapportsContextuel"
        Me.RapportsContextuel.Size = New System.Drawing.Size(406, 22)
        Me.RapportsContextuel.Text = "Rapports"
        '
        'MiRapport1
        '
        Me.MiRapport1.Name = "MiRapport1"
        Me.MiRapport1.Size = New System.Drawing.Size(320, 22)
        Me.MiRapport1.Text = "Rapport 1"
        '
        'MiRapport2
        '
        Me.MiRapport2.Name = "MiRapport2"
        Me.MiRapport2.Size = New System.Drawing.Size(320, 22)
        Me.MiRapport2.Text = "Rapport 2"
        '
        'MiRapport3
        '
        Me.MiRapport3.Name = "MiRapport3"
        Me.MiRapport3.Size = New System.Drawing.Size(320, 22)
        Me.MiRapport3.Text = "Rapport 3"
        '
        'MiRapport4
        '
        Me.MiRapport4.Name = "MiRapport4"
        Me.MiRapport4.Size = New System.Drawing.Size(320, 22)
        Me.MiRapport4.Text = "Rapport 4"
        '
        'MiRapport5
        '
        Me.MiRapport5.Name = "MiRapport5"
        Me.MiRapport5.Size = New System.Drawing.Size(320, 22)
        Me.MiRapport5.Text = "Rapport 5"
        '
        'MiRapport6
        '
        Me.MiRapport6.Name = "MiRapport6"
        Me.MiRapport6.Size = New System.Drawing.Size(320, 22)
        Me.MiRapport6.Text = "Rapport 6"
        '
        'MiRapport7
        '
        Me.MiRapport7.Name = "MiRapport7"
        Me.MiRapport7.Size = New System.Drawing.Size(320, 22)
        Me.MiRapport7.Text = "Rapport 7"
        '
        'MiRapport8
        '
        Me.MiRapport8.Name = "MiRapport8"
        Me.MiRapport8.Size = New System.Drawing.Size(320, 22)
        Me.MiRapport8.Text = "Rapport 8"
        '
        'Séparatuer15
        '
        Me.Séparatuer15.Name = "Séparatuer15"
        Me.Séparatuer15.Size = New System.Drawing.Size(403, 6)
        '
        'MiExporter
        '
        Me.MiExporter.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MiExporterDétail, Me.MiImprimerGrid, Me.MiEnDoublon})
        Me.MiExporter.Name = "MiExporter"
        Me.MiExporter.Size = New System.Drawing.Size(406, 22)
        Me.MiExporter.Text = "Exporter la liste des écritures"
        '
        'MiExporterDétail
        '
        Me.MiExporterDétail.Name = "MiExporterDétail"
        Me.MiExporterDétail.Size = New System.Drawing.Size(379, 22)
        Me.MiExporterDétail.Text = "Exporter le détail"
        '
        'MiImprimerGrid
        '
        Me.MiImprimerGrid.Name = "MiImprimerGrid"
        Me.MiImprimerGrid.Size = New System.Drawing.Size(379, 22)
        Me.MiImprimerGrid.Text = "Imprimer la liste des écritures"
        '
        'MiEnDoublon
        '
        Me.MiEnDoublon.Name = "MiEnDoublon"
        Me.MiEnDoublon.Size = New System.Drawing.Size(379, 22)
        Me.MiEnDoublon.Text = "Créer à partir de l'écriture sélectionnée"
        '
        'MiFermer
        '
        Me.MiFermer.Name = "MiFermer"
        Me.MiFermer.ShortcutKeys = System.Windows.Forms.Keys.F4
        Me.MiFermer.Size = New System.Drawing.Size(406, 22)
        Me.MiFermer.Text = "Fermer"
        Me.MiFermer.Visible = False
        '
        'BDLToolStrip
        '
        Me.BDLToolStrip.AutoSize = False
        Me.BDLToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.BDLToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BListerToutToolStripButton, Me.BRefreshToolStripButton, Me.Separator14, Me.BtnDouble, Me.Separator16, Me.ListeFiltresToolStripSplitButton, Me.BVoirFiltresSauvegarde, Me.BPrevToolStripButton, Me.TTBNumeroEnregistrement, Me.Separator15, Me.BSuivantToolStripButton, Me.LaNombreEntetes, Me.LaNombreTotalEntete, Me.BModifieToolStripButton, Me.BMenuFiltresToolStripDropDownButton, Me.BGestionFiltreToolStripDropDownButton})
        Me.BDLToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.BDLToolStrip.Name = "BDLToolStrip"
        Me.BDLToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.BDLToolStrip.Size = New System.Drawing.Size(997, 25)
        Me.BDLToolStrip.TabIndex = 5
        '
        'BListerToutToolStripButton
        '
        Me.BListerToutToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BListerToutToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BListerToutToolStripButton.Name = "BListerToutToolStripButton"
        Me.BListerToutToolStripButton.Size = New System.Drawing.Size(23, 22)
        '
        'BRefreshToolStripButton
        '
        Me.BRefreshToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BRefreshToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BRefreshToolStripButton.Name = "BRefreshToolStripButton"
        Me.BRefreshToolStripButton.Size = New System.Drawing.Size(23, 22)
        '
        'Separator14
        '
        Me.Separator14.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Separator14.Name = "Separator14"
        Me.Separator14.Size = New System.Drawing.Size(6, 25)
        '
        'BtnDouble
        '
        Me.BtnDouble.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnDouble.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnDouble.Name = "BtnDouble"
        Me.BtnDouble.Size = New System.Drawing.Size(23, 22)
        '
        'Separator16
        '
        Me.Separator16.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Separator16.Name = "Separator16"
        Me.Separator16.Size = New System.Drawing.Size(6, 25)
        '
        'ListeFiltresToolStripSplitButton
        '
        Me.ListeFiltresToolStripSplitButton.CheckOnClick = True
        Me.ListeFiltresToolStripSplitButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ListeFiltresToolStripSplitButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ListeFiltresToolStripSplitButton.Name = "ListeFiltresToolStripSplitButton"
        Me.ListeFiltresToolStripSplitButton.Size = New System.Drawing.Size(23, 22)
        '
        'BVoirFiltresSauvegarde
        '
        Me.BVoirFiltresSauvegarde.CheckOnClick = True
        Me.BVoirFiltresSauvegarde.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BVoirFiltresSauvegarde.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BVoirFiltresSauvegarde.Name = "BVoirFiltresSauvegarde"
        Me.BVoirFiltresSauvegarde.Size = New System.Drawing.Size(23, 22)
        '
        'BPrevToolStripButton
        '
        Me.BPrevToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BPrevToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BPrevToolStripButton.Name = "BPrevToolStripButton"
        Me.BPrevToolStripButton.Size = New System.Drawing.Size(23, 22)
        '
        'TTBNumeroEnregistrement
        '
        Me.TTBNumeroEnregistrement.Margin = New System.Windows.Forms.Padding(10, 1, 0, 2)
        Me.TTBNumeroEnregistrement.Name = "TTBNumeroEnregistrement"
        Me.TTBNumeroEnregistrement.Size = New System.Drawing.Size(33, 22)
        Me.TTBNumeroEnregistrement.Text = "1"
        '
        'Separator15
        '
        Me.Separator15.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Separator15.Name = "Separator15"
        Me.Separator15.Size = New System.Drawing.Size(6, 25)
        '
        'BSuivantToolStripButton
        '
        Me.BSuivantToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BSuivantToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BSuivantToolStripButton.Name = "BSuivantToolStripButton"
        Me.BSuivantToolStripButton.Size = New System.Drawing.Size(23, 22)
        '
        'LaNombreEntetes
        '
        Me.LaNombreEntetes.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.LaNombreEntetes.Name = "LaNombreEntetes"
        Me.LaNombreEntetes.Size = New System.Drawing.Size(0, 22)
        '
        'LaNombreTotalEntete
        '
        Me.LaNombreTotalEntete.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.LaNombreTotalEntete.Name = "LaNombreTotalEntete"
        Me.LaNombreTotalEntete.Size = New System.Drawing.Size(0, 22)
        '
        'BModifieToolStripButton
        '
        Me.BModifieToolStripButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.BModifieToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BModifieToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BModifieToolStripButton.Name = "BModifieToolStripButton"
        Me.BModifieToolStripButton.Size = New System.Drawing.Size(23, 22)
        '
        'BMenuFiltresToolStripDropDownButton
        '
        Me.BMenuFiltresToolStripDropDownButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.BMenuFiltresToolStripDropDownButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BMenuFiltresToolStripDropDownButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BModifierFiltreToolStripButton, Me.BSupprimerFiltreToolStripButton})
        Me.BMenuFiltresToolStripDropDownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BMenuFiltresToolStripDropDownButton.Name = "BMenuFiltresToolStripDropDownButton"
        Me.BMenuFiltresToolStripDropDownButton.Size = New System.Drawing.Size(13, 22)
        '
        'BModifierFiltreToolStripButton
        '
        Me.BModifierFiltreToolStripButton.Name = "BModifierFiltreToolStripButton"
        Me.BModifierFiltreToolStripButton.Size = New System.Drawing.Size(257, 22)
        Me.BModifierFiltreToolStripButton.Text = "Modifier le filtre en cours"
        '
        'BSupprimerFiltreToolStripButton
        '
        Me.BSupprimerFiltreToolStripButton.Name = "BSupprimerFiltreToolStripButton"
        Me.BSupprimerFiltreToolStripButton.Size = New System.Drawing.Size(257, 22)
        Me.BSupprimerFiltreToolStripButton.Text = "Supprimer le filtre en cours"
        '
        'BGestionFiltreToolStripDropDownButton
        '
        Me.BGestionFiltreToolStripDropDownButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.BGestionFiltreToolStripDropDownButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BGestionFiltreToolStripDropDownButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.D_RaFiltre, Me.D_CrFiltre, Me.D_MsFiltre, Me.D_SuppFiltre, Me.LblFiltreActif})
        Me.BGestionFiltreToolStripDropDownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BGestionFiltreToolStripDropDownButton.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.BGestionFiltreToolStripDropDownButton.Name = "BGestionFiltreToolStripDropDownButton"
        Me.BGestionFiltreToolStripDropDownButton.Size = New System.Drawing.Size(13, 22)
        '
        'D_RaFiltre
        '
        Me.D_RaFiltre.Name = "D_RaFiltre"
        Me.D_RaFiltre.Size = New System.Drawing.Size(220, 22)
        Me.D_RaFiltre.Text = "Rafraichir"
        '
        'D_CrFiltre
        '
        Me.D_CrFiltre.Name = "D_CrFiltre"
        Me.D_CrFiltre.Size = New System.Drawing.Size(220, 22)
        Me.D_CrFiltre.Text = "Créer un filtre"
        '
        'D_MsFiltre
        '
        Me.D_MsFiltre.Name = "D_MsFiltre"
        Me.D_MsFiltre.Size = New System.Drawing.Size(220, 22)
        Me.D_MsFiltre.Text = "Modifier le filtre en cours"
        '
        'D_SuppFiltre
        '
        Me.D_SuppFiltre.Name = "D_SuppFiltre"
        Me.D_SuppFiltre.Size = New System.Drawing.Size(220, 22)
        Me.D_SuppFiltre.Text = "Supprimer le filtre en cours"
        '
        'LblFiltreActif
        '
        Me.LblFiltreActif.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LblFiltreActif.Name = "LblFiltreActif"
        Me.LblFiltreActif.Size = New System.Drawing.Size(160, 16)
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer4.IsSplitterFixed = True
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.SplitContainer1)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.SplitContainer5)
        Me.SplitContainer4.Size = New System.Drawing.Size(997, 537)
        Me.SplitContainer4.SplitterDistance = 93
        Me.SplitContainer4.SplitterWidth = 3
        Me.SplitContainer4.TabIndex = 6
        Me.SplitContainer4.TabStop = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.FiltrerCompte)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FiltrerClients)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FiltrerNuméroDocument)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NUDFiltreMontantMax)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FiltrerExercice)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FiltrerSignePaie)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TBPFiltreDateDepuis)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TBPFiltreDateJusqua)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TxtNumDoc)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FiltrerJournal)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FiltrerNuméroPièce)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FiltrerPointage)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FiltrerModeDePaiement)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FiltrerÉtats)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FiltrerPointageLabel)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FiltrerExerciceLabel)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FiltrerTypeJournal)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LaFiltreLibelleEcriture)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NUDFiltreMontantMin)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LAFiltreNuméroDocument)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TBFiltreNuméroChèqueLabel)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FiltrerJournalLabel)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LAFiltreNuméroPièce)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TBPFiltreDateDepuisLabel)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TBPFiltreDateJusquaLabel)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LblInfoFiltre)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.DVGEntête)
        Me.SplitContainer1.Size = New System.Drawing.Size(997, 93)
        Me.SplitContainer1.SplitterDistance = 710
        Me.SplitContainer1.TabIndex = 0
        '
        'FiltrerCompte
        '
        Me.FiltrerCompte.BackColor = System.Drawing.SystemColors.Control
        Me.FiltrerCompte.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FiltrerCompte.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FiltrerCompte.FormattingEnabled = True
        Me.FiltrerCompte.Location = New System.Drawing.Point(306, 1)
        Me.FiltrerCompte.Name = "FiltrerCompte"
        Me.FiltrerCompte.Size = New System.Drawing.Size(41, 21)
        Me.FiltrerCompte.TabIndex = 11
        Me.FiltrerCompte.TabStop = False
        '
        'FiltrerClients
        '
        Me.FiltrerClients.BackColor = System.Drawing.SystemColors.Control
        Me.FiltrerClients.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FiltrerClients.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FiltrerClients.FormattingEnabled = True
        Me.FiltrerClients.Location = New System.Drawing.Point(447, 45)
        Me.FiltrerClients.Name = "FiltrerClients"
        Me.FiltrerClients.Size = New System.Drawing.Size(110, 21)
        Me.FiltrerClients.TabIndex = 23
        Me.FiltrerClients.TabStop = False
        '
        'FiltrerNuméroDocument
        '
        Me.FiltrerNuméroDocument.BackColor = System.Drawing.SystemColors.Control
        Me.FiltrerNuméroDocument.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FiltrerNuméroDocument.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FiltrerNuméroDocument.FormattingEnabled = True
        Me.FiltrerNuméroDocument.Location = New System.Drawing.Point(306, 23)
        Me.FiltrerNuméroDocument.Name = "FiltrerNuméroDocument"
        Me.FiltrerNuméroDocument.Size = New System.Drawing.Size(41, 21)
        Me.FiltrerNuméroDocument.TabIndex = 13
        Me.FiltrerNuméroDocument.TabStop = False
        '
        'NUDFiltreMontantMax
        '
        Me.NUDFiltreMontantMax.DecimalPlaces = 2
        Me.NUDFiltreMontantMax.Location = New System.Drawing.Point(348, 23)
        Me.NUDFiltreMontantMax.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUDFiltreMontantMax.Name = "NUDFiltreMontantMax"
        Me.NUDFiltreMontantMax.Size = New System.Drawing.Size(85, 20)
        Me.NUDFiltreMontantMax.TabIndex = 14
        Me.NUDFiltreMontantMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUDFiltreMontantMax.ThousandsSeparator = True
        '
        'FiltrerExercice
        '
        Me.FiltrerExercice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FiltrerExercice.FormattingEnabled = True
        Me.FiltrerExercice.Location = New System.Drawing.Point(96, 22)
        Me.FiltrerExercice.Name = "FiltrerExercice"
        Me.FiltrerExercice.Size = New System.Drawing.Size(115, 21)
        Me.FiltrerExercice.TabIndex = 3
        '
        'FiltrerSignePaie
        '
        Me.FiltrerSignePaie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FiltrerSignePaie.FormattingEnabled = True
        Me.FiltrerSignePaie.Location = New System.Drawing.Point(558, 45)
        Me.FiltrerSignePaie.MaxDropDownItems = 30
        Me.FiltrerSignePaie.Name = "FiltrerSignePaie"
        Me.FiltrerSignePaie.Size = New System.Drawing.Size(140, 21)
        Me.FiltrerSignePaie.TabIndex = 24
        '
        'TBPFiltreDateDepuis
        '
        Me.TBPFiltreDateDepuis.Checked = False
        Me.TBPFiltreDateDepuis.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TBPFiltreDateDepuis.Location = New System.Drawing.Point(96, 70)
        Me.TBPFiltreDateDepuis.Name = "TBPFiltreDateDepuis"
        Me.TBPFiltreDateDepuis.ShowCheckBox = True
        Me.TBPFiltreDateDepuis.Size = New System.Drawing.Size(115, 20)
        Me.TBPFiltreDateDepuis.TabIndex = 9
        Me.TBPFiltreDateDepuis.TabStop = False
        '
        'TBPFiltreDateJusqua
        '
        Me.TBPFiltreDateJusqua.Checked = False
        Me.TBPFiltreDateJusqua.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TBPFiltreDateJusqua.Location = New System.Drawing.Point(96, 47)
        Me.TBPFiltreDateJusqua.Name = "TBPFiltreDateJusqua"
        Me.TBPFiltreDateJusqua.ShowCheckBox = True
        Me.TBPFiltreDateJusqua.Size = New System.Drawing.Size(115, 20)
        Me.TBPFiltreDateJusqua.TabIndex = 6
        Me.TBPFiltreDateJusqua.TabStop = False
        '
        'TxtNumDoc
        '
        Me.TxtNumDoc.Location = New System.Drawing.Point(558, 0)
        Me.TxtNumDoc.MaxLength = 30
        Me.TxtNumDoc.Name = "TxtNumDoc"
        Me.TxtNumDoc.Size = New System.Drawing.Size(140, 20)
        Me.TxtNumDoc.TabIndex = 20
        '
        'FiltrerJournal
        '
        Me.FiltrerJournal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FiltrerJournal.FormattingEnabled = True
        Me.FiltrerJournal.Location = New System.Drawing.Point(558, 22)
        Me.FiltrerJournal.MaxDropDownItems = 30
        Me.FiltrerJournal.Name = "FiltrerJournal"
        Me.FiltrerJournal.Size = New System.Drawing.Size(140, 21)
        Me.FiltrerJournal.TabIndex = 22
        '
        'FiltrerNuméroPièce
        '
        Me.FiltrerNuméroPièce.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FiltrerNuméroPièce.FormattingEnabled = True
        Me.FiltrerNuméroPièce.Location = New System.Drawing.Point(558, 68)
        Me.FiltrerNuméroPièce.Name = "FiltrerNuméroPièce"
        Me.FiltrerNuméroPièce.Size = New System.Drawing.Size(140, 21)
        Me.FiltrerNuméroPièce.TabIndex = 26
        '
        'FiltrerPointage
        '
        Me.FiltrerPointage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FiltrerPointage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FiltrerPointage.FormattingEnabled = True
        Me.FiltrerPointage.Location = New System.Drawing.Point(78, 68)
        Me.FiltrerPointage.MaxDropDownItems = 10
        Me.FiltrerPointage.Name = "FiltrerPointage"
        Me.FiltrerPointage.Size = New System.Drawing.Size(17, 21)
        Me.FiltrerPointage.TabIndex = 8
        Me.FiltrerPointage.TabStop = False
        '
        'FiltrerModeDePaiement
        '
        Me.FiltrerModeDePaiement.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FiltrerModeDePaiement.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FiltrerModeDePaiement.FormattingEnabled = True
        Me.FiltrerModeDePaiement.Location = New System.Drawing.Point(78, 47)
        Me.FiltrerModeDePaiement.MaxDropDownItems = 10
        Me.FiltrerModeDePaiement.Name = "FiltrerModeDePaiement"
        Me.FiltrerModeDePaiement.Size = New System.Drawing.Size(17, 21)
        Me.FiltrerModeDePaiement.TabIndex = 5
        Me.FiltrerModeDePaiement.TabStop = False
        '
        'FiltrerÉtats
        '
        Me.FiltrerÉtats.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FiltrerÉtats.FormattingEnabled = True
        Me.FiltrerÉtats.Location = New System.Drawing.Point(348, 68)
        Me.FiltrerÉtats.Name = "FiltrerÉtats"
        Me.FiltrerÉtats.Size = New System.Drawing.Size(85, 21)
        Me.FiltrerÉtats.TabIndex = 18
        '
        'FiltrerPointageLabel
        '
        Me.FiltrerPointageLabel.AutoEllipsis = True
        Me.FiltrerPointageLabel.Location = New System.Drawing.Point(223, 69)
        Me.FiltrerPointageLabel.Name = "FiltrerPointageLabel"
        Me.FiltrerPointageLabel.Size = New System.Drawing.Size(124, 20)
        Me.FiltrerPointageLabel.TabIndex = 17
        Me.FiltrerPointageLabel.Text = "Pointage"
        Me.FiltrerPointageLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FiltrerExerciceLabel
        '
        Me.FiltrerExerciceLabel.AutoEllipsis = True
        Me.FiltrerExerciceLabel.Location = New System.Drawing.Point(3, 23)
        Me.FiltrerExerciceLabel.Name = "FiltrerExerciceLabel"
        Me.FiltrerExerciceLabel.Size = New System.Drawing.Size(92, 20)
        Me.FiltrerExerciceLabel.TabIndex = 2
        Me.FiltrerExerciceLabel.Text = "Compte Client"
        Me.FiltrerExerciceLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FiltrerTypeJournal
        '
        Me.FiltrerTypeJournal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FiltrerTypeJournal.FormattingEnabled = True
        Me.FiltrerTypeJournal.Location = New System.Drawing.Point(348, 45)
        Me.FiltrerTypeJournal.MaxDropDownItems = 30
        Me.FiltrerTypeJournal.Name = "FiltrerTypeJournal"
        Me.FiltrerTypeJournal.Size = New System.Drawing.Size(85, 21)
        Me.FiltrerTypeJournal.TabIndex = 16
        '
        'LaFiltreLibelleEcriture
        '
        Me.LaFiltreLibelleEcriture.AutoEllipsis = True
        Me.LaFiltreLibelleEcriture.Location = New System.Drawing.Point(223, 46)
        Me.LaFiltreLibelleEcriture.Name = "LaFiltreLibelleEcriture"
        Me.LaFiltreLibelleEcriture.Size = New System.Drawing.Size(119, 20)
        Me.LaFiltreLibelleEcriture.TabIndex = 15
        Me.LaFiltreLibelleEcriture.Text = "Libéllé de l'écriture"
        Me.LaFiltreLibelleEcriture.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUDFiltreMontantMin
        '
        Me.NUDFiltreMontantMin.DecimalPlaces = 2
        Me.NUDFiltreMontantMin.Location = New System.Drawing.Point(348, 1)
        Me.NUDFiltreMontantMin.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUDFiltreMontantMin.Name = "NUDFiltreMontantMin"
        Me.NUDFiltreMontantMin.Size = New System.Drawing.Size(85, 20)
        Me.NUDFiltreMontantMin.TabIndex = 12
        Me.NUDFiltreMontantMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUDFiltreMontantMin.ThousandsSeparator = True
        '
        'LAFiltreNuméroDocument
        '
        Me.LAFiltreNuméroDocument.AutoEllipsis = True
        Me.LAFiltreNuméroDocument.Location = New System.Drawing.Point(447, 0)
        Me.LAFiltreNuméroDocument.Name = "LAFiltreNuméroDocument"
        Me.LAFiltreNuméroDocument.Size = New System.Drawing.Size(111, 20)
        Me.LAFiltreNuméroDocument.TabIndex = 19
        Me.LAFiltreNuméroDocument.Text = "Montant de fin"
        Me.LAFiltreNuméroDocument.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TBFiltreNuméroChèqueLabel
        '
        Me.TBFiltreNuméroChèqueLabel.AutoEllipsis = True
        Me.TBFiltreNuméroChèqueLabel.Location = New System.Drawing.Point(223, 1)
        Me.TBFiltreNuméroChèqueLabel.Name = "TBFiltreNuméroChèqueLabel"
        Me.TBFiltreNuméroChèqueLabel.Size = New System.Drawing.Size(77, 20)
        Me.TBFiltreNuméroChèqueLabel.TabIndex = 10
        Me.TBFiltreNuméroChèqueLabel.Text = "N° Chèque"
        Me.TBFiltreNuméroChèqueLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FiltrerJournalLabel
        '
        Me.FiltrerJournalLabel.AutoEllipsis = True
        Me.FiltrerJournalLabel.Location = New System.Drawing.Point(447, 23)
        Me.FiltrerJournalLabel.Name = "FiltrerJournalLabel"
        Me.FiltrerJournalLabel.Size = New System.Drawing.Size(110, 20)
        Me.FiltrerJournalLabel.TabIndex = 21
        Me.FiltrerJournalLabel.Text = "Montant de Fin"
        Me.FiltrerJournalLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LAFiltreNuméroPièce
        '
        Me.LAFiltreNuméroPièce.AutoEllipsis = True
        Me.LAFiltreNuméroPièce.Location = New System.Drawing.Point(447, 69)
        Me.LAFiltreNuméroPièce.Name = "LAFiltreNuméroPièce"
        Me.LAFiltreNuméroPièce.Size = New System.Drawing.Size(110, 20)
        Me.LAFiltreNuméroPièce.TabIndex = 25
        Me.LAFiltreNuméroPièce.Text = "N° Pièce"
        Me.LAFiltreNuméroPièce.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TBPFiltreDateDepuisLabel
        '
        Me.TBPFiltreDateDepuisLabel.AutoEllipsis = True
        Me.TBPFiltreDateDepuisLabel.Location = New System.Drawing.Point(3, 69)
        Me.TBPFiltreDateDepuisLabel.Name = "TBPFiltreDateDepuisLabel"
        Me.TBPFiltreDateDepuisLabel.Size = New System.Drawing.Size(74, 20)
        Me.TBPFiltreDateDepuisLabel.TabIndex = 7
        Me.TBPFiltreDateDepuisLabel.Text = "Date  du"
        Me.TBPFiltreDateDepuisLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TBPFiltreDateJusquaLabel
        '
        Me.TBPFiltreDateJusquaLabel.AutoEllipsis = True
        Me.TBPFiltreDateJusquaLabel.Location = New System.Drawing.Point(3, 46)
        Me.TBPFiltreDateJusquaLabel.Name = "TBPFiltreDateJusquaLabel"
        Me.TBPFiltreDateJusquaLabel.Size = New System.Drawing.Size(74, 20)
        Me.TBPFiltreDateJusquaLabel.TabIndex = 4
        Me.TBPFiltreDateJusquaLabel.Text = "Mode De Paiement"
        Me.TBPFiltreDateJusquaLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblInfoFiltre
        '
        Me.LblInfoFiltre.AutoSize = True
        Me.LblInfoFiltre.Location = New System.Drawing.Point(3, 3)
        Me.LblInfoFiltre.Name = "LblInfoFiltre"
        Me.LblInfoFiltre.Size = New System.Drawing.Size(41, 13)
        Me.LblInfoFiltre.TabIndex = 1
        Me.LblInfoFiltre.Text = "Filtres :"
        '
        'DVGEntête
        '
        Me.DVGEntête.AllowUserToAddRows = False
        Me.DVGEntête.AllowUserToDeleteRows = False
        Me.DVGEntête.BackgroundColor = System.Drawing.SystemColors.Control
        Me.DVGEntête.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DVGEntête.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DVGEntête.ColumnHeadersVisible = False
        Me.DVGEntête.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12, Me.DataGridViewTextBoxColumn43, Me.DataGridViewTextBoxColumn2, Me.Column18})
        Me.DVGEntête.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DVGEntête.Location = New System.Drawing.Point(0, 0)
        Me.DVGEntête.Name = "DVGEntête"
        Me.DVGEntête.RowHeadersVisible = False
        Me.DVGEntête.RowHeadersWidth = 21
        Me.DVGEntête.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DVGEntête.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DVGEntête.Size = New System.Drawing.Size(283, 93)
        Me.DVGEntête.TabIndex = 1
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 108
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.HeaderText = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn11.Width = 76
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.HeaderText = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn12.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn12.Width = 76
        '
        'DataGridViewTextBoxColumn43
        '
        Me.DataGridViewTextBoxColumn43.HeaderText = "DataGridViewTextBoxColumn43"
        Me.DataGridViewTextBoxColumn43.Name = "DataGridViewTextBoxColumn43"
        Me.DataGridViewTextBoxColumn43.ReadOnly = True
        Me.DataGridViewTextBoxColumn43.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn43.Width = 76
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn2.Width = 76
        '
        'Column18
        '
        Me.Column18.HeaderText = "Column18"
        Me.Column18.Name = "Column18"
        Me.Column18.ReadOnly = True
        Me.Column18.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column18.Width = 76
        '
        'SplitContainer5
        '
        Me.SplitContainer5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer5.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer5.Name = "SplitContainer5"
        Me.SplitContainer5.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer5.Panel1
        '
        Me.SplitContainer5.Panel1.Controls.Add(Me.SplitContainer3)
        '
        'SplitContainer5.Panel2
        '
        Me.SplitContainer5.Panel2.Controls.Add(Me.SplitContainer6)
        Me.SplitContainer5.Size = New System.Drawing.Size(997, 441)
        Me.SplitContainer5.SplitterDistance = 155
        Me.SplitContainer5.TabIndex = 0
        Me.SplitContainer5.TabStop = False
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer3.IsSplitterFixed = True
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.LabelEntête)
        Me.SplitContainer3.Panel1.Controls.Add(Me.CBVestigesEntete)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.DVGDétail)
        Me.SplitContainer3.Size = New System.Drawing.Size(997, 155)
        Me.SplitContainer3.SplitterDistance = 25
        Me.SplitContainer3.TabIndex = 0
        Me.SplitContainer3.TabStop = False
        '
        'LabelEntête
        '
        Me.LabelEntête.AutoSize = True
        Me.LabelEntête.Location = New System.Drawing.Point(3, 5)
        Me.LabelEntête.Name = "LabelEntête"
        Me.LabelEntête.Size = New System.Drawing.Size(101, 13)
        Me.LabelEntête.TabIndex = 1
        Me.LabelEntête.Text = "Choix des affichages"
        '
        'CBVestigesEntete
        '
        Me.CBVestigesEntete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CBVestigesEntete.AutoEllipsis = True
        Me.CBVestigesEntete.Location = New System.Drawing.Point(797, 5)
        Me.CBVestigesEntete.Name = "CBVestigesEntete"
        Me.CBVestigesEntete.Size = New System.Drawing.Size(194, 20)
        Me.CBVestigesEntete.TabIndex = 3
        Me.CBVestigesEntete.Text = "Vestiges ( Non Affecté, Non Soldé )"
        Me.CBVestigesEntete.UseVisualStyleBackColor = False
        Me.CBVestigesEntete.Visible = False
        '
        'DVGDétail
        '
        Me.DVGDétail.AllowUserToAddRows = False
        Me.DVGDétail.AllowUserToDeleteRows = False
        Me.DVGDétail.AllowUserToOrderColumns = True
        Me.DVGDétail.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DVGDétail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DVGDétail.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn1, Me.DVGEnteteCol1, Me.Col_DP, Me.Colonne11, Me.Columndd, Me.Column20, Me.DtgCol_Periode, Me.DtgcolPeriodeID, Me.DataGridViewTextBoxColumn47, Me.DtgCol_Dates, Me.DtgCol_Libellé, Me.DtgCol_ClientNom, Me.DtgCol_Compte, Me.Column22, Me.DtgCol_Entete, Me.DataGridViewTextBoxColumn25, Me.DataGridViewTextBoxColumn26})
        Me.DVGDétail.ContextMenuStrip = Me.Contextuel
        Me.DVGDétail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DVGDétail.Location = New System.Drawing.Point(0, 0)
        Me.DVGDétail.Name = "DVGDétail"
        Me.DVGDétail.RowHeadersWidth = 21
        Me.DVGDétail.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DVGDétail.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DVGDétail.Size = New System.Drawing.Size(997, 126)
        Me.DVGDétail.TabIndex = 1
        Me.DVGDétail.VirtualMode = True
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.HeaderText = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Width = 21
        '
        'DVGEnteteCol1
        '
        Me.DVGEnteteCol1.HeaderText = "DVGEnteteCol1"
        Me.DVGEnteteCol1.Name = "DVGEnteteCol1"
        Me.DVGEnteteCol1.ReadOnly = True
        Me.DVGEnteteCol1.Width = 19
        '
        'Col_DP
        '
        Me.Col_DP.HeaderText = "Col_DP"
        Me.Col_DP.Name = "Col_DP"
        Me.Col_DP.ReadOnly = True
        Me.Col_DP.Width = 19
        '
        'Colonne11
        '
        Me.Colonne11.HeaderText = "Colonne11"
        Me.Colonne11.Name = "Colonne11"
        Me.Colonne11.ReadOnly = True
        Me.Colonne11.Width = 19
        '
        'Columndd
        '
        Me.Columndd.HeaderText = "Columndd"
        Me.Columndd.Name = "Columndd"
        Me.Columndd.ReadOnly = True
        Me.Columndd.Width = 19
        '
        'Column20
        '
        Me.Column20.HeaderText = "Column20"
        Me.Column20.Name = "Column20"
        Me.Column20.ReadOnly = True
        Me.Column20.Width = 19
        '
        'DtgCol_Periode
        '
        Me.DtgCol_Periode.HeaderText = "DtgCol_Periode"
        Me.DtgCol_Periode.Name = "DtgCol_Periode"
        Me.DtgCol_Periode.ReadOnly = True
        Me.DtgCol_Periode.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DtgCol_Periode.Width = 120
        '
        'DtgcolPeriodeID
        '
        Me.DtgcolPeriodeID.HeaderText = "DtgcolPeriodeID"
        Me.DtgcolPeriodeID.Name = "DtgcolPeriodeID"
        Me.DtgcolPeriodeID.ReadOnly = True
        Me.DtgcolPeriodeID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DtgcolPeriodeID.Width = 145
        '
        'DataGridViewTextBoxColumn47
        '
        Me.DataGridViewTextBoxColumn47.HeaderText = "DataGridViewTextBoxColumn47"
        Me.DataGridViewTextBoxColumn47.Name = "DataGridViewTextBoxColumn47"
        Me.DataGridViewTextBoxColumn47.ReadOnly = True
        Me.DataGridViewTextBoxColumn47.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn47.Width = 107
        '
        'DtgCol_Dates
        '
        Me.DtgCol_Dates.HeaderText = "DtgCol_Dates"
        Me.DtgCol_Dates.Name = "DtgCol_Dates"
        Me.DtgCol_Dates.ReadOnly = True
        Me.DtgCol_Dates.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DtgCol_Dates.Width = 110
        '
        'DtgCol_Libellé
        '
        Me.DtgCol_Libellé.HeaderText = "DtgCol_Libellé"
        Me.DtgCol_Libellé.Name = "DtgCol_Libellé"
        Me.DtgCol_Libellé.ReadOnly = True
        Me.DtgCol_Libellé.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DtgCol_Libellé.Width = 148
        '
        'DtgCol_ClientNom
        '
        Me.DtgCol_ClientNom.HeaderText = "DtgCol_ClientNom"
        Me.DtgCol_ClientNom.Name = "DtgCol_ClientNom"
        Me.DtgCol_ClientNom.ReadOnly = True
        Me.DtgCol_ClientNom.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DtgCol_ClientNom.Width = 200
        '
        'DtgCol_Compte
        '
        Me.DtgCol_Compte.HeaderText = "DtgCol_Compte"
        Me.DtgCol_Compte.Name = "DtgCol_Compte"
        Me.DtgCol_Compte.ReadOnly = True
        Me.DtgCol_Compte.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DtgCol_Compte.Width = 80
        '
        'Column22
        '
        Me.Column22.HeaderText = "Column22"
        Me.Column22.Name = "Column22"
        Me.Column22.Width = 37
        '
        'DtgCol_Entete
        '
        Me.DtgCol_Entete.HeaderText = "DtgCol_Entete"
        Me.DtgCol_Entete.Name = "DtgCol_Entete"
        Me.DtgCol_Entete.ReadOnly = True
        Me.DtgCol_Entete.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DtgCol_Entete.Width = 80
        '
        'DataGridViewTextBoxColumn25
        '
        Me.DataGridViewTextBoxColumn25.HeaderText = "DataGridViewTextBoxColumn25"
        Me.DataGridViewTextBoxColumn25.Name = "DataGridViewTextBoxColumn25"
        Me.DataGridViewTextBoxColumn25.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn25.Visible = False
        '
        'DataGridViewTextBoxColumn26
        '
        Me.DataGridViewTextBoxColumn26.HeaderText = "DataGridViewTextBoxColumn26"
        Me.DataGridViewTextBoxColumn26.MinimumWidth = 17
        Me.DataGridViewTextBoxColumn26.Name = "DataGridViewTextBoxColumn26"
        Me.DataGridViewTextBoxColumn26.ReadOnly = True
        Me.DataGridViewTextBoxColumn26.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn26.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn26.Width = 17
        '
        'SplitContainer6
        '
        Me.SplitContainer6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer6.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer6.IsSplitterFixed = True
        Me.SplitContainer6.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer6.Name = "SplitContainer6"
        Me.SplitContainer6.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer6.Panel1
        '
        Me.SplitContainer6.Panel1.Controls.Add(Me.Label3)
        '
        'SplitContainer6.Panel2
        '
        Me.SplitContainer6.Panel2.Controls.Add(Me.DVGEcriture)
        Me.SplitContainer6.Size = New System.Drawing.Size(997, 282)
        Me.SplitContainer6.SplitterDistance = 25
        Me.SplitContainer6.TabIndex = 0
        Me.SplitContainer6.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(122, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Détail du document :"
        '
        'DVGEcriture
        '
        Me.DVGEcriture.AllowUserToAddRows = False
        Me.DVGEcriture.AllowUserToDeleteRows = False
        Me.DVGEcriture.AllowUserToOrderColumns = True
        Me.DVGEcriture.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DVGEcriture.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DVGEcriture.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column17, Me.DataGridViewImageColumn8, Me.DataGridViewImageColumn9, Me.DataGridViewImageColumn10, Me.DataGridViewImageColumn11, Me.DtgCol_Refresh_saisie, Me.DtgCol_Periode_saisie, Me.DtgcolPeriodeID_saisie, Me.DataGridViewTextBoxColumn48, Me.DtgCol_Dates_saisie, Me.DtgCol_Libellé_saisie, Me.DtgCol_ClientNom_saisie, Me.DtgCol_Compte_saisie, Me.DtgCol_Display_saisie, Me.DtgCol_Entete_saisie, Me.DataGridViewTextBoxColumn27, Me.DataGridViewTextBoxColumn41})
        Me.DVGEcriture.ContextMenuStrip = Me.Contextuel
        Me.DVGEcriture.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DVGEcriture.Location = New System.Drawing.Point(0, 0)
        Me.DVGEcriture.Name = "DVGEcriture"
        Me.DVGEcriture.RowHeadersWidth = 21
        Me.DVGEcriture.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DVGEcriture.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DVGEcriture.Size = New System.Drawing.Size(997, 253)
        Me.DVGEcriture.TabIndex = 0
        Me.DVGEcriture.VirtualMode = True
        '
        'Column17
        '
        Me.Column17.HeaderText = "Column17"
        Me.Column17.Name = "Column17"
        Me.Column17.Width = 21
        '
        'DataGridViewImageColumn8
        '
        Me.DataGridViewImageColumn8.HeaderText = "DataGridViewImageColumn8"
        Me.DataGridViewImageColumn8.Name = "DataGridViewImageColumn8"
        Me.DataGridViewImageColumn8.ReadOnly = True
        Me.DataGridViewImageColumn8.Width = 19
        '
        'DataGridViewImageColumn9
        '
        Me.DataGridViewImageColumn9.HeaderText = "DataGridViewImageColumn9"
        Me.DataGridViewImageColumn9.Name = "DataGridViewImageColumn9"
        Me.DataGridViewImageColumn9.ReadOnly = True
        Me.DataGridViewImageColumn9.Width = 19
        '
        'DataGridViewImageColumn10
        '
        Me.DataGridViewImageColumn10.HeaderText = "DataGridViewImageColumn10"
        Me.DataGridViewImageColumn10.Name = "DataGridViewImageColumn10"
        Me.DataGridViewImageColumn10.ReadOnly = True
        Me.DataGridViewImageColumn10.Width = 19
        '
        'DataGridViewImageColumn11
        '
        Me.DataGridViewImageColumn11.HeaderText = "DataGridViewImageColumn11"
        Me.DataGridViewImageColumn11.Name = "DataGridViewImageColumn11"
        Me.DataGridViewImageColumn11.ReadOnly = True
        Me.DataGridViewImageColumn11.Width = 19
        '
        'DtgCol_Refresh_saisie
        '
        Me.DtgCol_Refresh_saisie.HeaderText = "DtgCol_Refresh_saisie"
        Me.DtgCol_Refresh_saisie.Name = "DtgCol_Refresh_saisie"
        Me.DtgCol_Refresh_saisie.ReadOnly = True
        Me.DtgCol_Refresh_saisie.Width = 19
        '
        'DtgCol_Periode_saisie
        '
        Me.DtgCol_Periode_saisie.HeaderText = "DtgCol_Periode_saisie"
        Me.DtgCol_Periode_saisie.Name = "DtgCol_Periode_saisie"
        Me.DtgCol_Periode_saisie.ReadOnly = True
        Me.DtgCol_Periode_saisie.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DtgCol_Periode_saisie.Width = 120
        '
        'DtgcolPeriodeID_saisie
        '
        Me.DtgcolPeriodeID_saisie.HeaderText = "DtgcolPeriodeID_saisie"
        Me.DtgcolPeriodeID_saisie.Name = "DtgcolPeriodeID_saisie"
        Me.DtgcolPeriodeID_saisie.ReadOnly = True
        Me.DtgcolPeriodeID_saisie.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DtgcolPeriodeID_saisie.Width = 145
        '
        'DataGridViewTextBoxColumn48
        '
        Me.DataGridViewTextBoxColumn48.HeaderText = "DataGridViewTextBoxColumn48"
        Me.DataGridViewTextBoxColumn48.Name = "DataGridViewTextBoxColumn48"
        Me.DataGridViewTextBoxColumn48.ReadOnly = True
        Me.DataGridViewTextBoxColumn48.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn48.Width = 107
        '
        'DtgCol_Dates_saisie
        '
        Me.DtgCol_Dates_saisie.HeaderText = "DtgCol_Dates_saisie"
        Me.DtgCol_Dates_saisie.Name = "DtgCol_Dates_saisie"
        Me.DtgCol_Dates_saisie.ReadOnly = True
        Me.DtgCol_Dates_saisie.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DtgCol_Dates_saisie.Width = 110
        '
        'DtgCol_Libellé_saisie
        '
        Me.DtgCol_Libellé_saisie.HeaderText = "DtgCol_Libellé_saisie"
        Me.DtgCol_Libellé_saisie.Name = "DtgCol_Libellé_saisie"
        Me.DtgCol_Libellé_saisie.ReadOnly = True
        Me.DtgCol_Libellé_saisie.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DtgCol_Libellé_saisie.Width = 148
        '
        'DtgCol_ClientNom_saisie
        '
        Me.DtgCol_ClientNom_saisie.HeaderText = "DtgCol_ClientNom_saisie"
        Me.DtgCol_ClientNom_saisie.Name = "DtgCol_ClientNom_saisie"
        Me.DtgCol_ClientNom_saisie.ReadOnly = True
        Me.DtgCol_ClientNom_saisie.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DtgCol_ClientNom_saisie.Width = 200
        '
        'DtgCol_Compte_saisie
        '
        Me.DtgCol_Compte_saisie.HeaderText = "DtgCol_Compte_saisie"
        Me.DtgCol_Compte_saisie.Name = "DtgCol_Compte_saisie"
        Me.DtgCol_Compte_saisie.ReadOnly = True
        Me.DtgCol_Compte_saisie.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DtgCol_Compte_saisie.Width = 80
        '
        'DtgCol_Display_saisie
        '
        Me.DtgCol_Display_saisie.HeaderText = "DtgCol_Display_saisie"
        Me.DtgCol_Display_saisie.Name = "DtgCol_Display_saisie"
        Me.DtgCol_Display_saisie.Width = 37
        '
        'DtgCol_Entete_saisie
        '
        Me.DtgCol_Entete_saisie.HeaderText = "DtgCol_Entete_saisie"
        Me.DtgCol_Entete_saisie.Name = "DtgCol_Entete_saisie"
        Me.DtgCol_Entete_saisie.ReadOnly = True
        Me.DtgCol_Entete_saisie.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DtgCol_Entete_saisie.Width = 80
        '
        'DataGridViewTextBoxColumn27
        '
        Me.DataGridViewTextBoxColumn27.HeaderText = "DataGridViewTextBoxColumn27"
        Me.DataGridViewTextBoxColumn27.Name = "DataGridViewTextBoxColumn27"
        Me.DataGridViewTextBoxColumn27.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn27.Visible = False
        '
        'DataGridViewTextBoxColumn41
        '
        Me.DataGridViewTextBoxColumn41.HeaderText = "DataGridViewTextBoxColumn41"
        Me.DataGridViewTextBoxColumn41.MinimumWidth = 17
        Me.DataGridViewTextBoxColumn41.Name = "DataGridViewTextBoxColumn41"
        Me.DataGridViewTextBoxColumn41.ReadOnly = True
        Me.DataGridViewTextBoxColumn41.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn41.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn41.Width = 17
        '
        'Generale_FAC_BDL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(997, 562)
        Me.Controls.Add(Me.SplitContainer4)
        Me.Controls.Add(Me.BDLToolStrip)
        Me.HelpProvider1.SetHelpKeyword(Me, "Réalisation de journal par entête et détail, distingué par point d'accès.")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Name = "Generale_FAC_BDL"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Contextuel.ResumeLayout(False)
        Me.BDLToolStrip.ResumeLayout(False)
        Me.BDLToolStrip.PerformLayout()
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.NUDFiltreMontantMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUDFiltreMontantMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DVGEntête, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer5.Panel1.ResumeLayout(False)
        Me.SplitContainer5.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer5.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.PerformLayout()
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        CType(Me.DVGDétail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer6.Panel1.ResumeLayout(False)
        Me.SplitContainer6.Panel1.PerformLayout()
        Me.SplitContainer6.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer6.ResumeLayout(False)
        CType(Me.DVGEcriture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    ' The controls InitializeComponent creates.
    Friend WithEvents Contextuel As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MiParamétrerFiltes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CtxMnu_FermerTous As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Separator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MIDefinirCritere As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LdgMiCreerFiltre As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiModifierFiltre As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiSupprimerFiltre As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiRafraichir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Separator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ChercherComplet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CtxMnu_ResetColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModifierÉchéancier As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AjouterCatégorieStatistique As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AjouterEcheancegroupe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DpilerTout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeprimerTout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiAfficherAttachement As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Séparatuer2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FichierContextuel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FichModifyLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FichDeleteLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NoteDesFrais As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AjoutDesServices As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ECRSortDuMois As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Séparatuer155 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RapportsContextuel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiRapport1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiRapport2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiRapport3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiRapport4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiRapport5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiRapport6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiRapport7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiRapport8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Séparatuer15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MiExporter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiExporterDétail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiImprimerGrid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiEnDoublon As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiFermer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BDLToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents BListerToutToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents BRefreshToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents Separator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BtnDouble As System.Windows.Forms.ToolStripButton
    Friend WithEvents Separator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ListeFiltresToolStripSplitButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents BVoirFiltresSauvegarde As System.Windows.Forms.ToolStripButton
    Friend WithEvents BPrevToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents TTBNumeroEnregistrement As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Separator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BSuivantToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents LaNombreEntetes As System.Windows.Forms.ToolStripLabel
    Friend WithEvents LaNombreTotalEntete As System.Windows.Forms.ToolStripLabel
    Friend WithEvents BModifieToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents BMenuFiltresToolStripDropDownButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents BModifierFiltreToolStripButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BSupprimerFiltreToolStripButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BGestionFiltreToolStripDropDownButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents D_RaFiltre As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents D_CrFiltre As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents D_MsFiltre As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents D_SuppFiltre As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LblFiltreActif As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents FiltrerCompte As System.Windows.Forms.ComboBox
    Friend WithEvents FiltrerClients As System.Windows.Forms.ComboBox
    Friend WithEvents FiltrerNuméroDocument As System.Windows.Forms.ComboBox
    Friend WithEvents NUDFiltreMontantMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents FiltrerExercice As System.Windows.Forms.ComboBox
    Friend WithEvents FiltrerSignePaie As System.Windows.Forms.ComboBox
    Friend WithEvents TBPFiltreDateDepuis As GesFineClass.BufferedDateTimePicker
    Friend WithEvents TBPFiltreDateJusqua As GesFineClass.BufferedDateTimePicker
    Friend WithEvents TxtNumDoc As System.Windows.Forms.TextBox
    Friend WithEvents FiltrerJournal As System.Windows.Forms.ComboBox
    Friend WithEvents FiltrerNuméroPièce As System.Windows.Forms.ComboBox
    Friend WithEvents FiltrerPointage As System.Windows.Forms.ComboBox
    Friend WithEvents FiltrerModeDePaiement As System.Windows.Forms.ComboBox
    Friend WithEvents FiltrerÉtats As System.Windows.Forms.ComboBox
    Friend WithEvents FiltrerPointageLabel As System.Windows.Forms.Label
    Friend WithEvents FiltrerExerciceLabel As System.Windows.Forms.Label
    Friend WithEvents FiltrerTypeJournal As System.Windows.Forms.ComboBox
    Friend WithEvents LaFiltreLibelleEcriture As System.Windows.Forms.Label
    Friend WithEvents NUDFiltreMontantMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents LAFiltreNuméroDocument As System.Windows.Forms.Label
    Friend WithEvents TBFiltreNuméroChèqueLabel As System.Windows.Forms.Label
    Friend WithEvents FiltrerJournalLabel As System.Windows.Forms.Label
    Friend WithEvents LAFiltreNuméroPièce As System.Windows.Forms.Label
    Friend WithEvents TBPFiltreDateDepuisLabel As System.Windows.Forms.Label
    Friend WithEvents TBPFiltreDateJusquaLabel As System.Windows.Forms.Label
    Friend WithEvents LblInfoFiltre As System.Windows.Forms.Label
    Friend WithEvents DVGEntête As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn43 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column18 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LabelEntête As System.Windows.Forms.Label
    Friend WithEvents CBVestigesEntete As System.Windows.Forms.CheckBox
    Friend WithEvents DVGDétail As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DVGEnteteCol1 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Col_DP As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Colonne11 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Columndd As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Column20 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DtgCol_Periode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DtgcolPeriodeID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn47 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DtgCol_Dates As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DtgCol_Libellé As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DtgCol_ClientNom As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DtgCol_Compte As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column22 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DtgCol_Entete As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn25 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn26 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SplitContainer6 As System.Windows.Forms.SplitContainer
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DVGEcriture As System.Windows.Forms.DataGridView
    Friend WithEvents Column17 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewImageColumn8 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewImageColumn9 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewImageColumn10 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewImageColumn11 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DtgCol_Refresh_saisie As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DtgCol_Periode_saisie As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DtgcolPeriodeID_saisie As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn48 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DtgCol_Dates_saisie As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DtgCol_Libellé_saisie As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DtgCol_ClientNom_saisie As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DtgCol_Compte_saisie As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DtgCol_Display_saisie As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DtgCol_Entete_saisie As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn27 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn41 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
