Partial Class F_TSOM
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez jamais à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.Split_conteneur = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Combo_Inter_Filter = New System.Windows.Forms.ComboBox()
        Me.Combo_Type_Filter = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Combo_Famille = New System.Windows.Forms.ComboBox()
        Me.Combo_SousFamille = New System.Windows.Forms.ComboBox()
        Me.Dc_Taux_Min = New System.Windows.Forms.NumericUpDown()
        Me.Dc_Taux_Max = New System.Windows.Forms.NumericUpDown()
        Me.Combo_TypeEcheance = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.DTp_DateMin = New GesFineClass.BufferedDateTimePicker()
        Me.DTp_DateMax = New GesFineClass.BufferedDateTimePicker()
        Me.Txt_Isin = New System.Windows.Forms.TextBox()
        Me.Combo_Nature_Op = New System.Windows.Forms.ComboBox()
        Me.Combo_NatureOP_filter = New System.Windows.Forms.ComboBox()
        Me.Combo_Amortissement = New System.Windows.Forms.ComboBox()
        Me.Combo_PeriodicRate = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DataGrid_Filter = New System.Windows.Forms.DataGridView()
        Me.ID_Ligne = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLibelle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.DataGrid_TypeDuree = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem25 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem26_Aff_Pr_Mont_Pos = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem21 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Rec_Aff_BC = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_HautBas = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_CodeCreateur = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_CodeDateModif = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem22 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem22_Aff_MontantNegatif = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem22_Cpt_Pr_Clea = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem22_Aff_Banq_Tiers = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem22_Aff_Modif_ST = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem22_Aff_MLT_ST_Pronost = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem22_Aff_ST_Fav = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem22_Aff_ST_propro = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Export_Excel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Export_Html = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton_Ajouter = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_Modifier = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_Supprim = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_UndLdgKw = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_Rafraichir = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_simul_Rupture = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_Filter = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel_N_Dos = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton_Param_aff = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripDropDownButton_Express_FirstLn = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripMenuItem_Express_FirstLn = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Cancel_Express_FirstLn = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripDropDownButton_Departement = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_Select_Dept = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem23 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem24 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripDropDownButton_Rendu_ST = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripMenuItem_Cancel_Render_ST = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cl_resultat = New System.Windows.Forms.DataGridViewImageColumn()
        Me.cl_lien_eche = New System.Windows.Forms.DataGridViewImageColumn()
        Me.cl_lien_doss = New System.Windows.Forms.DataGridViewImageColumn()
        Me.cl_ncp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cl_isin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cl_fam_prog = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cl_niv_ech = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cl_devise = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cl_tx_bq = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cl_date_ech = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cl_dev_comp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cl_date_cpt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cl_Compens = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cl_Cap_dev = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cl_Cp_dev_compo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cl_etat = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cl_Fac_cad_amort = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cl_generatrice = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cl_cpt_pr_clea = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cl_propr_p_bil = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.Split_conteneur, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split_conteneur.Panel1.SuspendLayout()
        Me.Split_conteneur.Panel2.SuspendLayout()
        Me.Split_conteneur.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.Dc_Taux_Min, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Dc_Taux_Max, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.DataGrid_Filter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.DataGrid_TypeDuree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = String.Empty
        '
        'Split_conteneur
        '
        Me.Split_conteneur.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split_conteneur.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.Split_conteneur.IsSplitterFixed = True
        Me.Split_conteneur.Location = New System.Drawing.Point(0, 25)
        Me.Split_conteneur.Name = "Split_conteneur"
        Me.Split_conteneur.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Split_conteneur.Panel1
        '
        Me.Split_conteneur.Panel1.Controls.Add(Me.SplitContainer1)
        '
        'Split_conteneur.Panel2
        '
        Me.Split_conteneur.Panel2.Controls.Add(Me.SplitContainer2)
        Me.Split_conteneur.Size = New System.Drawing.Size(984, 537)
        Me.Split_conteneur.SplitterDistance = 93
        Me.Split_conteneur.SplitterWidth = 3
        Me.Split_conteneur.TabIndex = 7
        Me.Split_conteneur.TabStop = False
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.Combo_Inter_Filter)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Combo_Type_Filter)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Combo_Famille)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Combo_SousFamille)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Dc_Taux_Min)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Dc_Taux_Max)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Combo_TypeEcheance)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label12)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DTp_DateMin)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DTp_DateMax)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Txt_Isin)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Combo_Nature_Op)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Combo_NatureOP_filter)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Combo_Amortissement)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Combo_PeriodicRate)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label14)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label22)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label13)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label9)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label10)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Size = New System.Drawing.Size(984, 93)
        Me.SplitContainer1.SplitterDistance = 755
        Me.SplitContainer1.TabIndex = 0
        '
        'Combo_Inter_Filter
        '
        Me.Combo_Inter_Filter.BackColor = System.Drawing.SystemColors.Control
        Me.Combo_Inter_Filter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo_Inter_Filter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Combo_Inter_Filter.FormattingEnabled = True
        Me.Combo_Inter_Filter.Location = New System.Drawing.Point(316, 23)
        Me.Combo_Inter_Filter.Name = "Combo_Inter_Filter"
        Me.Combo_Inter_Filter.Size = New System.Drawing.Size(41, 21)
        Me.Combo_Inter_Filter.TabIndex = 10
        Me.Combo_Inter_Filter.TabStop = False
        '
        'Combo_Type_Filter
        '
        Me.Combo_Type_Filter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo_Type_Filter.FormattingEnabled = True
        Me.Combo_Type_Filter.Location = New System.Drawing.Point(568, 68)
        Me.Combo_Type_Filter.MaxDropDownItems = 30
        Me.Combo_Type_Filter.Name = "Combo_Type_Filter"
        Me.Combo_Type_Filter.Size = New System.Drawing.Size(175, 21)
        Me.Combo_Type_Filter.TabIndex = 23
        '
        'Label1
        '
        Me.Label1.AutoEllipsis = True
        Me.Label1.Location = New System.Drawing.Point(457, 69)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(110, 20)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Type :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Combo_Famille
        '
        Me.Combo_Famille.BackColor = System.Drawing.SystemColors.Control
        Me.Combo_Famille.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo_Famille.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Combo_Famille.FormattingEnabled = True
        Me.Combo_Famille.Location = New System.Drawing.Point(222, 23)
        Me.Combo_Famille.Name = "Combo_Famille"
        Me.Combo_Famille.Size = New System.Drawing.Size(94, 21)
        Me.Combo_Famille.TabIndex = 22
        Me.Combo_Famille.TabStop = False
        '
        'Combo_SousFamille
        '
        Me.Combo_SousFamille.BackColor = System.Drawing.SystemColors.Control
        Me.Combo_SousFamille.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo_SousFamille.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Combo_SousFamille.FormattingEnabled = True
        Me.Combo_SousFamille.Location = New System.Drawing.Point(316, 45)
        Me.Combo_SousFamille.Name = "Combo_SousFamille"
        Me.Combo_SousFamille.Size = New System.Drawing.Size(41, 21)
        Me.Combo_SousFamille.TabIndex = 12
        Me.Combo_SousFamille.TabStop = False
        '
        'Dc_Taux_Min
        '
        Me.Dc_Taux_Min.DecimalPlaces = 2
        Me.Dc_Taux_Min.Location = New System.Drawing.Point(358, 45)
        Me.Dc_Taux_Min.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.Dc_Taux_Min.Name = "Dc_Taux_Min"
        Me.Dc_Taux_Min.Size = New System.Drawing.Size(85, 20)
        Me.Dc_Taux_Min.TabIndex = 13
        Me.Dc_Taux_Min.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Dc_Taux_Min.ThousandsSeparator = True
        '
        'Dc_Taux_Max
        '
        Me.Dc_Taux_Max.DecimalPlaces = 2
        Me.Dc_Taux_Max.Location = New System.Drawing.Point(358, 23)
        Me.Dc_Taux_Max.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.Dc_Taux_Max.Name = "Dc_Taux_Max"
        Me.Dc_Taux_Max.Size = New System.Drawing.Size(85, 20)
        Me.Dc_Taux_Max.TabIndex = 11
        Me.Dc_Taux_Max.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Dc_Taux_Max.ThousandsSeparator = True
        '
        'Combo_TypeEcheance
        '
        Me.Combo_TypeEcheance.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo_TypeEcheance.FormattingEnabled = True
        Me.Combo_TypeEcheance.Location = New System.Drawing.Point(568, 22)
        Me.Combo_TypeEcheance.MaxDropDownItems = 30
        Me.Combo_TypeEcheance.Name = "Combo_TypeEcheance"
        Me.Combo_TypeEcheance.Size = New System.Drawing.Size(175, 21)
        Me.Combo_TypeEcheance.TabIndex = 19
        '
        'Label12
        '
        Me.Label12.AutoEllipsis = True
        Me.Label12.Location = New System.Drawing.Point(457, 23)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(110, 20)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "Echéance :"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DTp_DateMin
        '
        Me.DTp_DateMin.Checked = False
        Me.DTp_DateMin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTp_DateMin.Location = New System.Drawing.Point(96, 70)
        Me.DTp_DateMin.Name = "DTp_DateMin"
        Me.DTp_DateMin.ShowCheckBox = True
        Me.DTp_DateMin.Size = New System.Drawing.Size(115, 20)
        Me.DTp_DateMin.TabIndex = 8
        Me.DTp_DateMin.TabStop = False
        '
        'DTp_DateMax
        '
        Me.DTp_DateMax.Checked = False
        Me.DTp_DateMax.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTp_DateMax.Location = New System.Drawing.Point(96, 47)
        Me.DTp_DateMax.Name = "DTp_DateMax"
        Me.DTp_DateMax.ShowCheckBox = True
        Me.DTp_DateMax.Size = New System.Drawing.Size(115, 20)
        Me.DTp_DateMax.TabIndex = 5
        Me.DTp_DateMax.TabStop = False
        '
        'Txt_Isin
        '
        Me.Txt_Isin.Location = New System.Drawing.Point(568, 0)
        Me.Txt_Isin.MaxLength = 30
        Me.Txt_Isin.Name = "Txt_Isin"
        Me.Txt_Isin.Size = New System.Drawing.Size(175, 20)
        Me.Txt_Isin.TabIndex = 17
        '
        'Combo_Nature_Op
        '
        Me.Combo_Nature_Op.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo_Nature_Op.FormattingEnabled = True
        Me.Combo_Nature_Op.Location = New System.Drawing.Point(568, 45)
        Me.Combo_Nature_Op.MaxDropDownItems = 30
        Me.Combo_Nature_Op.Name = "Combo_Nature_Op"
        Me.Combo_Nature_Op.Size = New System.Drawing.Size(175, 21)
        Me.Combo_Nature_Op.TabIndex = 21
        '
        'Combo_NatureOP_filter
        '
        Me.Combo_NatureOP_filter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo_NatureOP_filter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Combo_NatureOP_filter.FormattingEnabled = True
        Me.Combo_NatureOP_filter.Location = New System.Drawing.Point(78, 68)
        Me.Combo_NatureOP_filter.MaxDropDownItems = 10
        Me.Combo_NatureOP_filter.Name = "Combo_NatureOP_filter"
        Me.Combo_NatureOP_filter.Size = New System.Drawing.Size(17, 21)
        Me.Combo_NatureOP_filter.TabIndex = 7
        Me.Combo_NatureOP_filter.TabStop = False
        '
        'Combo_Amortissement
        '
        Me.Combo_Amortissement.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo_Amortissement.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Combo_Amortissement.FormattingEnabled = True
        Me.Combo_Amortissement.Location = New System.Drawing.Point(78, 47)
        Me.Combo_Amortissement.MaxDropDownItems = 10
        Me.Combo_Amortissement.Name = "Combo_Amortissement"
        Me.Combo_Amortissement.Size = New System.Drawing.Size(17, 21)
        Me.Combo_Amortissement.TabIndex = 4
        Me.Combo_Amortissement.TabStop = False
        '
        'Combo_PeriodicRate
        '
        Me.Combo_PeriodicRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo_PeriodicRate.FormattingEnabled = True
        Me.Combo_PeriodicRate.Location = New System.Drawing.Point(358, 68)
        Me.Combo_PeriodicRate.Name = "Combo_PeriodicRate"
        Me.Combo_PeriodicRate.Size = New System.Drawing.Size(85, 21)
        Me.Combo_PeriodicRate.TabIndex = 15
        '
        'Label2
        '
        Me.Label2.AutoEllipsis = True
        Me.Label2.Location = New System.Drawing.Point(223, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(135, 20)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Code Taux FV :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.AutoEllipsis = True
        Me.Label14.Location = New System.Drawing.Point(3, 23)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(177, 20)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "Date de saisie :"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoEllipsis = True
        Me.Label4.Location = New System.Drawing.Point(457, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 20)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "N°ISIN :"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.AutoEllipsis = True
        Me.Label22.Location = New System.Drawing.Point(457, 46)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(110, 20)
        Me.Label22.TabIndex = 20
        Me.Label22.Text = "Nature d'Op :"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.AutoEllipsis = True
        Me.Label13.Location = New System.Drawing.Point(3, 69)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(74, 20)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "Statut :"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.AutoEllipsis = True
        Me.Label9.Location = New System.Drawing.Point(3, 46)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(74, 20)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "Tiers :"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(3, 3)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(41, 13)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Label10"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.DataGrid_Filter)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(225, 93)
        Me.Panel1.TabIndex = 0
        '
        'DataGrid_Filter
        '
        Me.DataGrid_Filter.AllowUserToAddRows = False
        Me.DataGrid_Filter.AllowUserToDeleteRows = False
        Me.DataGrid_Filter.BackgroundColor = System.Drawing.SystemColors.Control
        Me.DataGrid_Filter.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGrid_Filter.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGrid_Filter.ColumnHeadersVisible = False
        Me.DataGrid_Filter.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID_Ligne, Me.colLibelle, Me.colType})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGrid_Filter.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGrid_Filter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid_Filter.Location = New System.Drawing.Point(0, 0)
        Me.DataGrid_Filter.Name = "DataGrid_Filter"
        Me.DataGrid_Filter.RowHeadersVisible = False
        Me.DataGrid_Filter.RowHeadersWidth = 21
        Me.DataGrid_Filter.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGrid_Filter.Size = New System.Drawing.Size(225, 93)
        Me.DataGrid_Filter.TabIndex = 1
        '
        'ID_Ligne
        '
        Me.ID_Ligne.HeaderText = "ID_Ligne"
        Me.ID_Ligne.Name = "ID_Ligne"
        Me.ID_Ligne.ReadOnly = True
        Me.ID_Ligne.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colLibelle
        '
        Me.colLibelle.HeaderText = "colLibelle"
        Me.colLibelle.Name = "colLibelle"
        Me.colLibelle.ReadOnly = True
        Me.colLibelle.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colType
        '
        Me.colType.HeaderText = "colType"
        Me.colType.Name = "colType"
        Me.colType.ReadOnly = True
        Me.colType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.IsSplitterFixed = True
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label21)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.DataGrid_TypeDuree)
        Me.SplitContainer2.Size = New System.Drawing.Size(984, 441)
        Me.SplitContainer2.SplitterDistance = 25
        Me.SplitContainer2.TabIndex = 1
        Me.SplitContainer2.TabStop = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(3, 5)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(120, 13)
        Me.Label21.TabIndex = 1
        Me.Label21.Text = "Accumulation acomptes"
        '
        'DataGrid_TypeDuree
        '
        Me.DataGrid_TypeDuree.AllowUserToAddRows = False
        Me.DataGrid_TypeDuree.AllowUserToDeleteRows = False
        Me.DataGrid_TypeDuree.AllowUserToOrderColumns = True
        Me.DataGrid_TypeDuree.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGrid_TypeDuree.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGrid_TypeDuree.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn1, Me.cl_resultat, Me.cl_lien_eche, Me.cl_lien_doss, Me.cl_ncp, Me.cl_isin, Me.cl_fam_prog, Me.cl_niv_ech, Me.cl_devise, Me.cl_tx_bq, Me.cl_date_ech, Me.cl_dev_comp, Me.cl_date_cpt, Me.cl_Compens, Me.cl_Cap_dev, Me.cl_Cp_dev_compo, Me.cl_etat, Me.cl_Fac_cad_amort, Me.Cl_generatrice, Me.cl_cpt_pr_clea, Me.Cl_propr_p_bil})
        Me.DataGrid_TypeDuree.ContextMenuStrip = Me.ContextMenuStrip1
        Me.DataGrid_TypeDuree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid_TypeDuree.Location = New System.Drawing.Point(0, 0)
        Me.DataGrid_TypeDuree.Name = "DataGrid_TypeDuree"
        Me.DataGrid_TypeDuree.RowHeadersWidth = 21
        Me.DataGrid_TypeDuree.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGrid_TypeDuree.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGrid_TypeDuree.Size = New System.Drawing.Size(984, 412)
        Me.DataGrid_TypeDuree.TabIndex = 1
        Me.DataGrid_TypeDuree.VirtualMode = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem11, Me.ToolStripMenuItem25, Me.ToolStripSeparator4, Me.ToolStripMenuItem17, Me.ToolStripMenuItem1, Me.ToolStripSeparator2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripSeparator1, Me.ToolStripMenuItem21, Me.ToolStripMenuItem_Rec_Aff_BC, Me.ToolStripMenuItem_HautBas, Me.ToolStripMenuItem_CodeCreateur, Me.ToolStripMenuItem_CodeDateModif, Me.ToolStripSeparator27, Me.ToolStripMenuItem22, Me.ToolStripSeparator5, Me.ToolStripMenuItem10})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(448, 320)
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(447, 22)
        Me.ToolStripMenuItem11.Text = "Déverouiller l'enregistrement"
        '
        'ToolStripMenuItem25
        '
        Me.ToolStripMenuItem25.Name = "ToolStripMenuItem25"
        Me.ToolStripMenuItem25.Size = New System.Drawing.Size(447, 22)
        Me.ToolStripMenuItem25.Text = "Unverrouiller le dossier "
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(444, 6)
        '
        'ToolStripMenuItem17
        '
        Me.ToolStripMenuItem17.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem18, Me.ToolStripMenuItem26_Aff_Pr_Mont_Pos})
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        Me.ToolStripMenuItem17.Size = New System.Drawing.Size(447, 22)
        Me.ToolStripMenuItem17.Text = "Affichage des prévisions"
        '
        'ToolStripMenuItem18
        '
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        Me.ToolStripMenuItem18.Size = New System.Drawing.Size(232, 22)
        Me.ToolStripMenuItem18.Text = "Montants Positifs et Négatifs"
        '
        'ToolStripMenuItem26_Aff_Pr_Mont_Pos
        '
        Me.ToolStripMenuItem26_Aff_Pr_Mont_Pos.Name = "ToolStripMenuItem26_Aff_Pr_Mont_Pos"
        Me.ToolStripMenuItem26_Aff_Pr_Mont_Pos.Size = New System.Drawing.Size(232, 22)
        Me.ToolStripMenuItem26_Aff_Pr_Mont_Pos.Text = "Montants Positifs"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(447, 22)
        Me.ToolStripMenuItem1.Text = "Compenser les échéances "
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(444, 6)
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(447, 22)
        Me.ToolStripMenuItem3.Text = "Afficher les lignes liées "
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(447, 22)
        Me.ToolStripMenuItem4.Text = "Rafraichir les lignes liées"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(444, 6)
        '
        'ToolStripMenuItem21
        '
        Me.ToolStripMenuItem21.Name = "ToolStripMenuItem21"
        Me.ToolStripMenuItem21.Size = New System.Drawing.Size(447, 22)
        Me.ToolStripMenuItem21.Text = "Tri du commentaire"
        '
        'ToolStripMenuItem_Rec_Aff_BC
        '
        Me.ToolStripMenuItem_Rec_Aff_BC.Name = "ToolStripMenuItem_Rec_Aff_BC"
        Me.ToolStripMenuItem_Rec_Aff_BC.Size = New System.Drawing.Size(447, 22)
        Me.ToolStripMenuItem_Rec_Aff_BC.Text = "Recalculer et afficher le bas de colonne"
        '
        'ToolStripMenuItem_HautBas
        '
        Me.ToolStripMenuItem_HautBas.Name = "ToolStripMenuItem_HautBas"
        Me.ToolStripMenuItem_HautBas.Size = New System.Drawing.Size(447, 22)
        Me.ToolStripMenuItem_HautBas.Text = "Afficher haut et bas de colonne "
        '
        'ToolStripMenuItem_CodeCreateur
        '
        Me.ToolStripMenuItem_CodeCreateur.Name = "ToolStripMenuItem_CodeCreateur"
        Me.ToolStripMenuItem_CodeCreateur.Size = New System.Drawing.Size(447, 22)
        Me.ToolStripMenuItem_CodeCreateur.Text = "Afficher le nom du saisisseur "
        '
        'ToolStripMenuItem_CodeDateModif
        '
        Me.ToolStripMenuItem_CodeDateModif.Name = "ToolStripMenuItem_CodeDateModif"
        Me.ToolStripMenuItem_CodeDateModif.Size = New System.Drawing.Size(447, 22)
        Me.ToolStripMenuItem_CodeDateModif.Text = "Afficher le nom du modificateur et la date de modification"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(444, 6)
        '
        'ToolStripMenuItem22
        '
        Me.ToolStripMenuItem22.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem22_Aff_MontantNegatif, Me.ToolStripMenuItem22_Cpt_Pr_Clea, Me.ToolStripMenuItem22_Aff_Banq_Tiers, Me.ToolStripMenuItem22_Aff_Modif_ST, Me.ToolStripMenuItem22_Aff_MLT_ST_Pronost, Me.ToolStripMenuItem22_Aff_ST_Fav, Me.ToolStripMenuItem22_Aff_ST_propro})
        Me.ToolStripMenuItem22.Name = "ToolStripMenuItem22"
        Me.ToolStripMenuItem22.Size = New System.Drawing.Size(447, 22)
        Me.ToolStripMenuItem22.Text = "Affichage des soldes de trésorerie flash"
        '
        'ToolStripMenuItem22_Aff_MontantNegatif
        '
        Me.ToolStripMenuItem22_Aff_MontantNegatif.Name = "ToolStripMenuItem22_Aff_MontantNegatif"
        Me.ToolStripMenuItem22_Aff_MontantNegatif.Size = New System.Drawing.Size(328, 22)
        Me.ToolStripMenuItem22_Aff_MontantNegatif.Text = ""
        '
        'ToolStripMenuItem22_Cpt_Pr_Clea
        '
        Me.ToolStripMenuItem22_Cpt_Pr_Clea.Name = "ToolStripMenuItem22_Cpt_Pr_Clea"
        Me.ToolStripMenuItem22_Cpt_Pr_Clea.Size = New System.Drawing.Size(328, 22)
        Me.ToolStripMenuItem22_Cpt_Pr_Clea.Text = ""
        '
        'ToolStripMenuItem22_Aff_Banq_Tiers
        '
        Me.ToolStripMenuItem22_Aff_Banq_Tiers.Name = "ToolStripMenuItem22_Aff_Banq_Tiers"
        Me.ToolStripMenuItem22_Aff_Banq_Tiers.Size = New System.Drawing.Size(328, 22)
        Me.ToolStripMenuItem22_Aff_Banq_Tiers.Text = ""
        '
        'ToolStripMenuItem22_Aff_Modif_ST
        '
        Me.ToolStripMenuItem22_Aff_Modif_ST.Name = "ToolStripMenuItem22_Aff_Modif_ST"
        Me.ToolStripMenuItem22_Aff_Modif_ST.Size = New System.Drawing.Size(328, 22)
        Me.ToolStripMenuItem22_Aff_Modif_ST.Text = ""
        '
        'ToolStripMenuItem22_Aff_MLT_ST_Pronost
        '
        Me.ToolStripMenuItem22_Aff_MLT_ST_Pronost.Name = "ToolStripMenuItem22_Aff_MLT_ST_Pronost"
        Me.ToolStripMenuItem22_Aff_MLT_ST_Pronost.Size = New System.Drawing.Size(328, 22)
        Me.ToolStripMenuItem22_Aff_MLT_ST_Pronost.Text = ""
        '
        'ToolStripMenuItem22_Aff_ST_Fav
        '
        Me.ToolStripMenuItem22_Aff_ST_Fav.Name = "ToolStripMenuItem22_Aff_ST_Fav"
        Me.ToolStripMenuItem22_Aff_ST_Fav.Size = New System.Drawing.Size(328, 22)
        Me.ToolStripMenuItem22_Aff_ST_Fav.Text = ""
        '
        'ToolStripMenuItem22_Aff_ST_propro
        '
        Me.ToolStripMenuItem22_Aff_ST_propro.Name = "ToolStripMenuItem22_Aff_ST_propro"
        Me.ToolStripMenuItem22_Aff_ST_propro.Size = New System.Drawing.Size(328, 22)
        Me.ToolStripMenuItem22_Aff_ST_propro.Text = ""
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(444, 6)
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_Export_Excel, Me.ToolStripMenuItem_Export_Html})
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(447, 22)
        Me.ToolStripMenuItem10.Text = "Explorer le portefeuille à  la date du dossier"
        '
        'ToolStripMenuItem_Export_Excel
        '
        Me.ToolStripMenuItem_Export_Excel.Name = "ToolStripMenuItem_Export_Excel"
        Me.ToolStripMenuItem_Export_Excel.Size = New System.Drawing.Size(242, 22)
        Me.ToolStripMenuItem_Export_Excel.Text = "Exporter vers Excel"
        '
        'ToolStripMenuItem_Export_Html
        '
        Me.ToolStripMenuItem_Export_Html.Name = "ToolStripMenuItem_Export_Html"
        Me.ToolStripMenuItem_Export_Html.Size = New System.Drawing.Size(242, 22)
        Me.ToolStripMenuItem_Export_Html.Text = "Exporter vers Html"
        '
        'ToolStrip
        '
        Me.ToolStrip.AutoSize = False
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton_Ajouter, Me.ToolStripButton_Modifier, Me.ToolStripButton_Supprim, Me.ToolStripButton_UndLdgKw, Me.ToolStripSeparator3, Me.ToolStripButton_Rafraichir, Me.ToolStripButton_simul_Rupture, Me.ToolStripButton_Filter, Me.ToolStripLabel_N_Dos, Me.ToolStripButton_Param_aff, Me.ToolStripDropDownButton_Express_FirstLn, Me.ToolStripDropDownButton_Departement, Me.ToolStripDropDownButton_Rendu_ST})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip.Size = New System.Drawing.Size(984, 25)
        Me.ToolStrip.TabIndex = 8
        '
        'ToolStripButton_Ajouter
        '
        Me.ToolStripButton_Ajouter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton_Ajouter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_Ajouter.Name = "ToolStripButton_Ajouter"
        Me.ToolStripButton_Ajouter.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripButton_Ajouter.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripButton_Modifier
        '
        Me.ToolStripButton_Modifier.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton_Modifier.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_Modifier.Name = "ToolStripButton_Modifier"
        Me.ToolStripButton_Modifier.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripButton_Modifier.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripButton_Supprim
        '
        Me.ToolStripButton_Supprim.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton_Supprim.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_Supprim.Name = "ToolStripButton_Supprim"
        Me.ToolStripButton_Supprim.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripButton_Supprim.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripButton_UndLdgKw
        '
        Me.ToolStripButton_UndLdgKw.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton_UndLdgKw.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_UndLdgKw.Name = "ToolStripButton_UndLdgKw"
        Me.ToolStripButton_UndLdgKw.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripButton_UndLdgKw.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton_Rafraichir
        '
        Me.ToolStripButton_Rafraichir.CheckOnClick = True
        Me.ToolStripButton_Rafraichir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton_Rafraichir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_Rafraichir.Name = "ToolStripButton_Rafraichir"
        Me.ToolStripButton_Rafraichir.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripButton_Rafraichir.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripButton_simul_Rupture
        '
        Me.ToolStripButton_simul_Rupture.CheckOnClick = True
        Me.ToolStripButton_simul_Rupture.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton_simul_Rupture.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_simul_Rupture.Name = "ToolStripButton_simul_Rupture"
        Me.ToolStripButton_simul_Rupture.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripButton_simul_Rupture.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripButton_Filter
        '
        Me.ToolStripButton_Filter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton_Filter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_Filter.Name = "ToolStripButton_Filter"
        Me.ToolStripButton_Filter.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripButton_Filter.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripLabel_N_Dos
        '
        Me.ToolStripLabel_N_Dos.Margin = New System.Windows.Forms.Padding(10, 1, 0, 2)
        Me.ToolStripLabel_N_Dos.Name = "ToolStripLabel_N_Dos"
        Me.ToolStripLabel_N_Dos.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripLabel_N_Dos.Size = New System.Drawing.Size(33, 22)
        Me.ToolStripLabel_N_Dos.Text = "Dos :"
        '
        'ToolStripButton_Param_aff
        '
        Me.ToolStripButton_Param_aff.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton_Param_aff.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton_Param_aff.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_Param_aff.Name = "ToolStripButton_Param_aff"
        Me.ToolStripButton_Param_aff.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripDropDownButton_Express_FirstLn
        '
        Me.ToolStripDropDownButton_Express_FirstLn.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripDropDownButton_Express_FirstLn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton_Express_FirstLn.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_Express_FirstLn, Me.ToolStripMenuItem_Cancel_Express_FirstLn})
        Me.ToolStripDropDownButton_Express_FirstLn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton_Express_FirstLn.Name = "ToolStripDropDownButton_Express_FirstLn"
        Me.ToolStripDropDownButton_Express_FirstLn.Size = New System.Drawing.Size(13, 22)
        '
        'ToolStripMenuItem_Express_FirstLn
        '
        Me.ToolStripMenuItem_Express_FirstLn.Name = "ToolStripMenuItem_Express_FirstLn"
        Me.ToolStripMenuItem_Express_FirstLn.Size = New System.Drawing.Size(257, 22)
        Me.ToolStripMenuItem_Express_FirstLn.Text = "Ramener les dossiers avec au moins un flag"
        '
        'ToolStripMenuItem_Cancel_Express_FirstLn
        '
        Me.ToolStripMenuItem_Cancel_Express_FirstLn.Name = "ToolStripMenuItem_Cancel_Express_FirstLn"
        Me.ToolStripMenuItem_Cancel_Express_FirstLn.Size = New System.Drawing.Size(257, 22)
        Me.ToolStripMenuItem_Cancel_Express_FirstLn.Text = "Annuler les restrictions"
        '
        'ToolStripDropDownButton_Departement
        '
        Me.ToolStripDropDownButton_Departement.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripDropDownButton_Departement.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton_Departement.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem20, Me.ToolStripMenuItem_Select_Dept, Me.ToolStripMenuItem23, Me.ToolStripMenuItem24, Me.ToolStripTextBox1})
        Me.ToolStripDropDownButton_Departement.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton_Departement.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.ToolStripDropDownButton_Departement.Name = "ToolStripDropDownButton_Departement"
        Me.ToolStripDropDownButton_Departement.Size = New System.Drawing.Size(13, 22)
        '
        'ToolStripMenuItem20
        '
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
        Me.ToolStripMenuItem20.Size = New System.Drawing.Size(220, 22)
        Me.ToolStripMenuItem20.Text = "Toutes les devises "
        '
        'ToolStripMenuItem_Select_Dept
        '
        Me.ToolStripMenuItem_Select_Dept.Name = "ToolStripMenuItem_Select_Dept"
        Me.ToolStripMenuItem_Select_Dept.Size = New System.Drawing.Size(220, 22)
        Me.ToolStripMenuItem_Select_Dept.Text = "Dépouillement "
        '
        'ToolStripMenuItem23
        '
        Me.ToolStripMenuItem23.Name = "ToolStripMenuItem23"
        Me.ToolStripMenuItem23.Size = New System.Drawing.Size(220, 22)
        Me.ToolStripMenuItem23.Text = ""
        '
        'ToolStripMenuItem24
        '
        Me.ToolStripMenuItem24.Name = "ToolStripMenuItem24"
        Me.ToolStripMenuItem24.Size = New System.Drawing.Size(220, 22)
        Me.ToolStripMenuItem24.Text = ""
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(160, 16)
        '
        'ToolStripDropDownButton_Rendu_ST
        '
        Me.ToolStripDropDownButton_Rendu_ST.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripDropDownButton_Rendu_ST.Visible = False
        Me.ToolStripDropDownButton_Rendu_ST.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_Cancel_Render_ST})
        Me.ToolStripDropDownButton_Rendu_ST.Name = "ToolStripDropDownButton_Rendu_ST"
        Me.ToolStripDropDownButton_Rendu_ST.Size = New System.Drawing.Size(13, 22)
        '
        'ToolStripMenuItem_Cancel_Render_ST
        '
        Me.ToolStripMenuItem_Cancel_Render_ST.Name = "ToolStripMenuItem_Cancel_Render_ST"
        Me.ToolStripMenuItem_Cancel_Render_ST.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem_Cancel_Render_ST.Size = New System.Drawing.Size(242, 22)
        Me.ToolStripMenuItem_Cancel_Render_ST.Text = "Enlever un rendu de ST"
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.HeaderText = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Width = 19
        '
        'cl_resultat
        '
        Me.cl_resultat.HeaderText = "cl_resultat"
        Me.cl_resultat.Name = "cl_resultat"
        Me.cl_resultat.ReadOnly = True
        Me.cl_resultat.Width = 19
        '
        'cl_lien_eche
        '
        Me.cl_lien_eche.HeaderText = "cl_lien_eche"
        Me.cl_lien_eche.Name = "cl_lien_eche"
        Me.cl_lien_eche.ReadOnly = True
        Me.cl_lien_eche.Width = 19
        '
        'cl_lien_doss
        '
        Me.cl_lien_doss.HeaderText = "cl_lien_doss"
        Me.cl_lien_doss.Name = "cl_lien_doss"
        Me.cl_lien_doss.ReadOnly = True
        Me.cl_lien_doss.Width = 65
        '
        'cl_ncp
        '
        Me.cl_ncp.HeaderText = "cl_ncp"
        Me.cl_ncp.Name = "cl_ncp"
        Me.cl_ncp.ReadOnly = True
        Me.cl_ncp.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.cl_ncp.Width = 140
        '
        'cl_isin
        '
        Me.cl_isin.HeaderText = "cl_isin"
        Me.cl_isin.Name = "cl_isin"
        Me.cl_isin.ReadOnly = True
        Me.cl_isin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.cl_isin.Width = 120
        '
        'cl_fam_prog
        '
        Me.cl_fam_prog.HeaderText = "cl_fam_prog"
        Me.cl_fam_prog.Name = "cl_fam_prog"
        Me.cl_fam_prog.ReadOnly = True
        Me.cl_fam_prog.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cl_fam_prog.Width = 140
        '
        'cl_niv_ech
        '
        Me.cl_niv_ech.HeaderText = "cl_niv_ech"
        Me.cl_niv_ech.Name = "cl_niv_ech"
        Me.cl_niv_ech.ReadOnly = True
        Me.cl_niv_ech.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'cl_devise
        '
        Me.cl_devise.HeaderText = "cl_devise"
        Me.cl_devise.Name = "cl_devise"
        Me.cl_devise.ReadOnly = True
        Me.cl_devise.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cl_devise.Width = 90
        '
        'cl_tx_bq
        '
        Me.cl_tx_bq.HeaderText = "cl_tx_bq"
        Me.cl_tx_bq.Name = "cl_tx_bq"
        Me.cl_tx_bq.ReadOnly = True
        Me.cl_tx_bq.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cl_tx_bq.Width = 65
        '
        'cl_date_ech
        '
        Me.cl_date_ech.HeaderText = "cl_date_ech"
        Me.cl_date_ech.Name = "cl_date_ech"
        Me.cl_date_ech.ReadOnly = True
        Me.cl_date_ech.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cl_date_ech.Width = 65
        '
        'cl_dev_comp
        '
        Me.cl_dev_comp.HeaderText = "cl_dev_comp"
        Me.cl_dev_comp.Name = "cl_dev_comp"
        Me.cl_dev_comp.ReadOnly = True
        Me.cl_dev_comp.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cl_dev_comp.Width = 70
        '
        'cl_date_cpt
        '
        Me.cl_date_cpt.HeaderText = "cl_date_cpt"
        Me.cl_date_cpt.Name = "cl_date_cpt"
        Me.cl_date_cpt.ReadOnly = True
        Me.cl_date_cpt.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cl_date_cpt.Width = 70
        '
        'cl_Compens
        '
        Me.cl_Compens.HeaderText = "cl_Compens"
        Me.cl_Compens.Name = "cl_Compens"
        Me.cl_Compens.ReadOnly = True
        Me.cl_Compens.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cl_Compens.Width = 70
        '
        'cl_Cap_dev
        '
        Me.cl_Cap_dev.HeaderText = "cl_Cap_dev"
        Me.cl_Cap_dev.Name = "cl_Cap_dev"
        Me.cl_Cap_dev.ReadOnly = True
        Me.cl_Cap_dev.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cl_Cap_dev.Width = 50
        '
        'cl_Cp_dev_compo
        '
        Me.cl_Cp_dev_compo.HeaderText = "cl_Cp_dev_compo"
        Me.cl_Cp_dev_compo.Name = "cl_Cp_dev_compo"
        Me.cl_Cp_dev_compo.ReadOnly = True
        Me.cl_Cp_dev_compo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cl_etat
        '
        Me.cl_etat.HeaderText = "cl_etat"
        Me.cl_etat.Name = "cl_etat"
        Me.cl_etat.ReadOnly = True
        Me.cl_etat.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cl_etat.Width = 70
        '
        'cl_Fac_cad_amort
        '
        Me.cl_Fac_cad_amort.HeaderText = "cl_Fac_cad_amort"
        Me.cl_Fac_cad_amort.Name = "cl_Fac_cad_amort"
        Me.cl_Fac_cad_amort.ReadOnly = True
        Me.cl_Fac_cad_amort.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cl_Fac_cad_amort.Width = 70
        '
        'Cl_generatrice
        '
        Me.Cl_generatrice.HeaderText = "Cl_generatrice"
        Me.Cl_generatrice.Name = "Cl_generatrice"
        Me.Cl_generatrice.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Cl_generatrice.Visible = False
        '
        'cl_cpt_pr_clea
        '
        Me.cl_cpt_pr_clea.HeaderText = "cl_cpt_pr_clea"
        Me.cl_cpt_pr_clea.Name = "cl_cpt_pr_clea"
        Me.cl_cpt_pr_clea.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.cl_cpt_pr_clea.Visible = False
        '
        'Cl_propr_p_bil
        '
        Me.Cl_propr_p_bil.HeaderText = "Cl_propr_p_bil"
        Me.Cl_propr_p_bil.Name = "Cl_propr_p_bil"
        Me.Cl_propr_p_bil.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Cl_propr_p_bil.Visible = False
        '
        'F_TSOM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 562)
        Me.Controls.Add(Me.Split_conteneur)
        Me.Controls.Add(Me.ToolStrip)
        Me.HelpProvider1.SetHelpKeyword(Me, "Voir_operations.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "F_TSOM"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.Split_conteneur.Panel1.ResumeLayout(False)
        Me.Split_conteneur.Panel2.ResumeLayout(False)
        CType(Me.Split_conteneur, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split_conteneur.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.Dc_Taux_Min, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Dc_Taux_Max, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.DataGrid_Filter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.DataGrid_TypeDuree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
