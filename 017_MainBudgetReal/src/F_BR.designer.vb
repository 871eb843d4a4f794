Partial Class F_BR
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.Tbn_open = New System.Windows.Forms.ToolStripButton()
        Me.Tbn_Save = New System.Windows.Forms.ToolStripButton()
        Me.Tbn_Calc = New System.Windows.Forms.ToolStripButton()
        Me.Tbn_plot = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Tbn_ExpandAll = New System.Windows.Forms.ToolStripButton()
        Me.Tbn_ReduceAll = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Tbn_Transpose = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.Tbn_ColCount = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tbn_colcalc = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripItem = New System.Windows.Forms.ToolStripTextBox()
        Me.Tnc_entite = New System.Windows.Forms.ToolStripComboBox()
        Me.lb_entite = New System.Windows.Forms.ToolStripLabel()
        Me.Tnc_ex = New System.Windows.Forms.ToolStripComboBox()
        Me.lb_Exercice = New System.Windows.Forms.ToolStripLabel()
        Me.cb_revision = New System.Windows.Forms.ToolStripComboBox()
        Me.lb_revision = New System.Windows.Forms.ToolStripLabel()
        Me.tbr_Profil = New System.Windows.Forms.ToolStripLabel()
        Me.Tbr_NiveauBudget = New System.Windows.Forms.ToolStripLabel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.Dt_Debut = New GesFineClass.BufferedDateTimePicker()
        Me.Dt_Fin = New GesFineClass.BufferedDateTimePicker()
        Me.Cbx_dimension = New System.Windows.Forms.ComboBox()
        Me.Cbx_typeReal = New System.Windows.Forms.ComboBox()
        Me.Lbl_Debut = New System.Windows.Forms.Label()
        Me.Rbx_Intervalle_jour = New System.Windows.Forms.RadioButton()
        Me.Rbx_Intervalle_mois = New System.Windows.Forms.RadioButton()
        Me.Cb_cumul = New System.Windows.Forms.CheckBox()
        Me.Cb_SousSelect = New System.Windows.Forms.CheckBox()
        Me.Cb_BudgetSearch = New System.Windows.Forms.ComboBox()
        Me.Lbl_annee = New System.Windows.Forms.Label()
        Me.Gbx_Caract = New System.Windows.Forms.GroupBox()
        Me.Rbx_carac_perso = New System.Windows.Forms.RadioButton()
        Me.Rbx_carac_all = New System.Windows.Forms.RadioButton()
        Me.Rbx_carac_budget = New System.Windows.Forms.RadioButton()
        Me.Lbl_compte = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.DGV_BR_Synthesis = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Graph_BR = New ZedGraph.ZedGraphControl()
        Me.CmS_Menu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TS_otherMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.TS_gr_autocalc = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.TS_gr_AllSel = New System.Windows.Forms.ToolStripMenuItem()
        Me.TS_gr_SousAllSel = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.SplitContName = New System.Windows.Forms.SplitContainer()
        Me.Cbx_Generaliser = New System.Windows.Forms.ComboBox()
        Me.Lbl_Generaliser = New System.Windows.Forms.Label()
        Me.Cbx_Axe1 = New System.Windows.Forms.ComboBox()
        Me.Lbl_Axe1 = New System.Windows.Forms.Label()
        Me.Dt_titreFin = New GesFineClass.BufferedDateTimePicker()
        Me.Dt_titreDebut = New GesFineClass.BufferedDateTimePicker()
        Me.Cbx_titreExercice = New System.Windows.Forms.ComboBox()
        Me.Cbx_titreRevision = New System.Windows.Forms.ComboBox()
        Me.Lbl_titreRevision = New System.Windows.Forms.Label()
        Me.Lbl_titreExercice = New System.Windows.Forms.Label()
        Me.Lbl_titreCompte = New System.Windows.Forms.Label()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.Gbx_Caract.SuspendLayout()
        CType(Me.DGV_BR_Synthesis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CmS_Menu.SuspendLayout()
        CType(Me.SplitContName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContName.Panel1.SuspendLayout()
        Me.SplitContName.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Tbn_open, Me.Tbn_Save, Me.Tbn_Calc, Me.Tbn_plot, Me.ToolStripSeparator1, Me.Tbn_ExpandAll, Me.Tbn_ReduceAll, Me.ToolStripSeparator2, Me.Tbn_Transpose, Me.ToolStripButton1, Me.Tbn_ColCount, Me.Tbn_colcalc, Me.Tnc_entite, Me.lb_entite, Me.Tnc_ex, Me.lb_Exercice, Me.cb_revision, Me.lb_revision, Me.tbr_Profil, Me.Tbr_NiveauBudget})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(1034, 25)
        Me.ToolStrip1.TabIndex = 0
        '
        'Tbn_open
        '
        Me.Tbn_open.CheckOnClick = True
        Me.Tbn_open.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Tbn_open.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Tbn_open.Name = "Tbn_open"
        Me.Tbn_open.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.Tbn_open.Size = New System.Drawing.Size(23, 22)
        '
        'Tbn_Save
        '
        Me.Tbn_Save.CheckOnClick = True
        Me.Tbn_Save.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Tbn_Save.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Tbn_Save.Name = "Tbn_Save"
        Me.Tbn_Save.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.Tbn_Save.Size = New System.Drawing.Size(23, 22)
        '
        'Tbn_Calc
        '
        Me.Tbn_Calc.CheckOnClick = True
        Me.Tbn_Calc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Tbn_Calc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Tbn_Calc.Name = "Tbn_Calc"
        Me.Tbn_Calc.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.Tbn_Calc.Size = New System.Drawing.Size(23, 22)
        '
        'Tbn_plot
        '
        Me.Tbn_plot.CheckOnClick = True
        Me.Tbn_plot.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Tbn_plot.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Tbn_plot.Name = "Tbn_plot"
        Me.Tbn_plot.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.Tbn_plot.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'Tbn_ExpandAll
        '
        Me.Tbn_ExpandAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Tbn_ExpandAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Tbn_ExpandAll.Name = "Tbn_ExpandAll"
        Me.Tbn_ExpandAll.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.Tbn_ExpandAll.Size = New System.Drawing.Size(23, 22)
        '
        'Tbn_ReduceAll
        '
        Me.Tbn_ReduceAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Tbn_ReduceAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Tbn_ReduceAll.Name = "Tbn_ReduceAll"
        Me.Tbn_ReduceAll.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.Tbn_ReduceAll.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'Tbn_Transpose
        '
        Me.Tbn_Transpose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Tbn_Transpose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Tbn_Transpose.Name = "Tbn_Transpose"
        Me.Tbn_Transpose.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.Tbn_Transpose.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        '
        'Tbn_ColCount
        '
        Me.Tbn_ColCount.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Tbn_ColCount.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Tbn_ColCount.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2})
        Me.Tbn_ColCount.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Tbn_ColCount.Name = "Tbn_ColCount"
        Me.Tbn_ColCount.Size = New System.Drawing.Size(13, 22)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(257, 22)
        Me.ToolStripMenuItem1.Text = "ToolStripMenuItem1"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(257, 22)
        Me.ToolStripMenuItem2.Text = "Mise à 0 des éléments calculés"
        '
        'Tbn_colcalc
        '
        Me.Tbn_colcalc.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Tbn_colcalc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Tbn_colcalc.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripItem})
        Me.Tbn_colcalc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Tbn_colcalc.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.Tbn_colcalc.Name = "Tbn_colcalc"
        Me.Tbn_colcalc.Size = New System.Drawing.Size(13, 22)
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(220, 22)
        Me.ToolStripMenuItem3.Text = "Recalcul d'une colonne du bas"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(220, 22)
        Me.ToolStripMenuItem4.Text = "Recalcul de toutes les colonnes du bas"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(220, 22)
        Me.ToolStripMenuItem5.Text = "Recalcul d'une colonne du haut"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(220, 22)
        Me.ToolStripMenuItem6.Text = "Recalcul de toutes les colonnes du haut"
        '
        'ToolStripItem
        '
        Me.ToolStripItem.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ToolStripItem.Name = "ToolStripItem"
        Me.ToolStripItem.Size = New System.Drawing.Size(160, 16)
        '
        'Tnc_entite
        '
        Me.Tnc_entite.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Tnc_entite.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Tnc_entite.Margin = New System.Windows.Forms.Padding(1, 0, 20, 0)
        Me.Tnc_entite.Name = "Tnc_entite"
        Me.Tnc_entite.Size = New System.Drawing.Size(120, 25)
        '
        'lb_entite
        '
        Me.lb_entite.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.lb_entite.Name = "lb_entite"
        Me.lb_entite.Size = New System.Drawing.Size(85, 22)
        Me.lb_entite.Text = "Ensemble : "
        '
        'Tnc_ex
        '
        Me.Tnc_ex.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Tnc_ex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Tnc_ex.Margin = New System.Windows.Forms.Padding(1, 0, 20, 0)
        Me.Tnc_ex.Name = "Tnc_ex"
        Me.Tnc_ex.Size = New System.Drawing.Size(170, 25)
        '
        'lb_Exercice
        '
        Me.lb_Exercice.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.lb_Exercice.Name = "lb_Exercice"
        Me.lb_Exercice.Size = New System.Drawing.Size(73, 22)
        Me.lb_Exercice.Text = "Exercice : "
        '
        'cb_revision
        '
        Me.cb_revision.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.cb_revision.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cb_revision.Margin = New System.Windows.Forms.Padding(1, 0, 20, 0)
        Me.cb_revision.MaxDropDownItems = 30
        Me.cb_revision.Name = "cb_revision"
        Me.cb_revision.Size = New System.Drawing.Size(80, 25)
        '
        'lb_revision
        '
        Me.lb_revision.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.lb_revision.Name = "lb_revision"
        Me.lb_revision.Size = New System.Drawing.Size(41, 22)
        Me.lb_revision.Text = "Révis : "
        '
        'tbr_Profil
        '
        Me.tbr_Profil.Margin = New System.Windows.Forms.Padding(10, 1, 0, 2)
        Me.tbr_Profil.Name = "tbr_Profil"
        Me.tbr_Profil.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tbr_Profil.Size = New System.Drawing.Size(33, 22)
        Me.tbr_Profil.Text = "Profil"
        '
        'Tbr_NiveauBudget
        '
        Me.Tbr_NiveauBudget.Margin = New System.Windows.Forms.Padding(10, 1, 0, 2)
        Me.Tbr_NiveauBudget.Name = "Tbr_NiveauBudget"
        Me.Tbr_NiveauBudget.Size = New System.Drawing.Size(0, 22)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Graph_BR)
        Me.SplitContainer1.Size = New System.Drawing.Size(1034, 537)
        Me.SplitContainer1.SplitterDistance = 93
        Me.SplitContainer1.TabIndex = 0
        Me.SplitContainer1.TabStop = False
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.Dt_Debut)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Dt_Fin)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Cbx_dimension)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Cbx_typeReal)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Lbl_Debut)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Rbx_Intervalle_jour)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Rbx_Intervalle_mois)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Cb_cumul)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Cb_SousSelect)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Cb_BudgetSearch)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Lbl_annee)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Gbx_Caract)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Lbl_compte)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label7)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label6)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.DGV_BR_Synthesis)
        Me.SplitContainer2.Size = New System.Drawing.Size(1034, 93)
        Me.SplitContainer2.SplitterDistance = 600
        Me.SplitContainer2.TabIndex = 0
        '
        'Dt_Debut
        '
        Me.Dt_Debut.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Dt_Debut.Location = New System.Drawing.Point(66, 46)
        Me.Dt_Debut.Name = "Dt_Debut"
        Me.Dt_Debut.Size = New System.Drawing.Size(100, 20)
        Me.Dt_Debut.TabIndex = 7
        '
        'Dt_Fin
        '
        Me.Dt_Fin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Dt_Fin.Location = New System.Drawing.Point(66, 23)
        Me.Dt_Fin.Name = "Dt_Fin"
        Me.Dt_Fin.Size = New System.Drawing.Size(100, 20)
        Me.Dt_Fin.TabIndex = 4
        '
        'Cbx_dimension
        '
        Me.Cbx_dimension.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_dimension.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Cbx_dimension.FormattingEnabled = True
        Me.Cbx_dimension.Location = New System.Drawing.Point(48, 44)
        Me.Cbx_dimension.MaxDropDownItems = 10
        Me.Cbx_dimension.Name = "Cbx_dimension"
        Me.Cbx_dimension.Size = New System.Drawing.Size(17, 21)
        Me.Cbx_dimension.TabIndex = 6
        Me.Cbx_dimension.TabStop = False
        '
        'Cbx_typeReal
        '
        Me.Cbx_typeReal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_typeReal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Cbx_typeReal.FormattingEnabled = True
        Me.Cbx_typeReal.Location = New System.Drawing.Point(48, 23)
        Me.Cbx_typeReal.MaxDropDownItems = 10
        Me.Cbx_typeReal.Name = "Cbx_typeReal"
        Me.Cbx_typeReal.Size = New System.Drawing.Size(17, 21)
        Me.Cbx_typeReal.TabIndex = 3
        Me.Cbx_typeReal.TabStop = False
        '
        'Lbl_Debut
        '
        Me.Lbl_Debut.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Lbl_Debut.AutoEllipsis = True
        Me.Lbl_Debut.AutoSize = True
        Me.Lbl_Debut.Location = New System.Drawing.Point(365, 7)
        Me.Lbl_Debut.Name = "Lbl_Debut"
        Me.Lbl_Debut.Size = New System.Drawing.Size(33, 13)
        Me.Lbl_Debut.TabIndex = 16
        Me.Lbl_Debut.Text = "Débit"
        '
        'Rbx_Intervalle_jour
        '
        Me.Rbx_Intervalle_jour.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Rbx_Intervalle_jour.AutoSize = True
        Me.Rbx_Intervalle_jour.Location = New System.Drawing.Point(372, 24)
        Me.Rbx_Intervalle_jour.Name = "Rbx_Intervalle_jour"
        Me.Rbx_Intervalle_jour.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Rbx_Intervalle_jour.Size = New System.Drawing.Size(67, 17)
        Me.Rbx_Intervalle_jour.TabIndex = 15
        Me.Rbx_Intervalle_jour.TabStop = True
        Me.Rbx_Intervalle_jour.Text = "Intervalle"
        Me.Rbx_Intervalle_jour.UseVisualStyleBackColor = True
        '
        'Rbx_Intervalle_mois
        '
        Me.Rbx_Intervalle_mois.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Rbx_Intervalle_mois.AutoSize = True
        Me.Rbx_Intervalle_mois.Location = New System.Drawing.Point(467, 24)
        Me.Rbx_Intervalle_mois.Name = "Rbx_Intervalle_mois"
        Me.Rbx_Intervalle_mois.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Rbx_Intervalle_mois.Size = New System.Drawing.Size(86, 17)
        Me.Rbx_Intervalle_mois.TabIndex = 18
        Me.Rbx_Intervalle_mois.TabStop = True
        Me.Rbx_Intervalle_mois.Text = "Multi-période"
        Me.Rbx_Intervalle_mois.UseVisualStyleBackColor = True
        '
        'Cb_cumul
        '
        Me.Cb_cumul.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cb_cumul.AutoSize = True
        Me.Cb_cumul.Location = New System.Drawing.Point(368, 27)
        Me.Cb_cumul.Name = "Cb_cumul"
        Me.Cb_cumul.Size = New System.Drawing.Size(146, 17)
        Me.Cb_cumul.TabIndex = 17
        Me.Cb_cumul.Text = "Cumul a-1 / Annee précédente"
        Me.Cb_cumul.UseVisualStyleBackColor = True
        '
        'Cb_SousSelect
        '
        Me.Cb_SousSelect.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cb_SousSelect.AutoSize = True
        Me.Cb_SousSelect.Location = New System.Drawing.Point(368, 5)
        Me.Cb_SousSelect.Name = "Cb_SousSelect"
        Me.Cb_SousSelect.Size = New System.Drawing.Size(114, 17)
        Me.Cb_SousSelect.TabIndex = 14
        Me.Cb_SousSelect.Text = "Sous sélection de"
        Me.Cb_SousSelect.UseVisualStyleBackColor = True
        '
        'Cb_BudgetSearch
        '
        Me.Cb_BudgetSearch.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.Cb_BudgetSearch.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.Cb_BudgetSearch.FormattingEnabled = True
        Me.Cb_BudgetSearch.Location = New System.Drawing.Point(368, 69)
        Me.Cb_BudgetSearch.MaxDropDownItems = 30
        Me.Cb_BudgetSearch.Name = "Cb_BudgetSearch"
        Me.Cb_BudgetSearch.Size = New System.Drawing.Size(220, 21)
        Me.Cb_BudgetSearch.TabIndex = 20
        '
        'Lbl_annee
        '
        Me.Lbl_annee.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Lbl_annee.AutoEllipsis = True
        Me.Lbl_annee.Location = New System.Drawing.Point(365, 47)
        Me.Lbl_annee.Name = "Lbl_annee"
        Me.Lbl_annee.Size = New System.Drawing.Size(223, 20)
        Me.Lbl_annee.TabIndex = 19
        Me.Lbl_annee.Text = "Label2"
        Me.Lbl_annee.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Gbx_Caract
        '
        Me.Gbx_Caract.Controls.Add(Me.Rbx_carac_perso)
        Me.Gbx_Caract.Controls.Add(Me.Rbx_carac_all)
        Me.Gbx_Caract.Controls.Add(Me.Rbx_carac_budget)
        Me.Gbx_Caract.Location = New System.Drawing.Point(215, 3)
        Me.Gbx_Caract.Name = "Gbx_Caract"
        Me.Gbx_Caract.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Gbx_Caract.Size = New System.Drawing.Size(124, 87)
        Me.Gbx_Caract.TabIndex = 8
        Me.Gbx_Caract.TabStop = False
        Me.Gbx_Caract.Text = "Caract budget"
        '
        'Rbx_carac_perso
        '
        Me.Rbx_carac_perso.AutoSize = True
        Me.Rbx_carac_perso.Checked = True
        Me.Rbx_carac_perso.Location = New System.Drawing.Point(6, 19)
        Me.Rbx_carac_perso.Name = "Rbx_carac_perso"
        Me.Rbx_carac_perso.Size = New System.Drawing.Size(47, 17)
        Me.Rbx_carac_perso.TabIndex = 9
        Me.Rbx_carac_perso.TabStop = True
        Me.Rbx_carac_perso.Text = "Perso"
        Me.Rbx_carac_perso.UseVisualStyleBackColor = True
        '
        'Rbx_carac_all
        '
        Me.Rbx_carac_all.AutoSize = True
        Me.Rbx_carac_all.Location = New System.Drawing.Point(6, 42)
        Me.Rbx_carac_all.Name = "Rbx_carac_all"
        Me.Rbx_carac_all.Size = New System.Drawing.Size(60, 17)
        Me.Rbx_carac_all.TabIndex = 10
        Me.Rbx_carac_all.Text = "Majeur"
        Me.Rbx_carac_all.UseVisualStyleBackColor = True
        '
        'Rbx_carac_budget
        '
        Me.Rbx_carac_budget.AutoSize = True
        Me.Rbx_carac_budget.Location = New System.Drawing.Point(6, 65)
        Me.Rbx_carac_budget.Name = "Rbx_carac_budget"
        Me.Rbx_carac_budget.Size = New System.Drawing.Size(55, 17)
        Me.Rbx_carac_budget.TabIndex = 11
        Me.Rbx_carac_budget.Text = "Détail"
        Me.Rbx_carac_budget.UseVisualStyleBackColor = True
        '
        'Lbl_compte
        '
        Me.Lbl_compte.AutoEllipsis = True
        Me.Lbl_compte.AutoSize = True
        Me.Lbl_compte.Location = New System.Drawing.Point(3, 3)
        Me.Lbl_compte.Name = "Lbl_compte"
        Me.Lbl_compte.Size = New System.Drawing.Size(78, 13)
        Me.Lbl_compte.TabIndex = 1
        Me.Lbl_compte.Text = "nom du compte"
        '
        'Label7
        '
        Me.Label7.AutoEllipsis = True
        Me.Label7.Location = New System.Drawing.Point(3, 46)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(44, 20)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Periode"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoEllipsis = True
        Me.Label6.Location = New System.Drawing.Point(3, 23)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 20)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Type"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DGV_BR_Synthesis
        '
        Me.DGV_BR_Synthesis.AllowUserToAddRows = False
        Me.DGV_BR_Synthesis.AllowUserToDeleteRows = False
        Me.DGV_BR_Synthesis.BackgroundColor = System.Drawing.SystemColors.Control
        Me.DGV_BR_Synthesis.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGV_BR_Synthesis.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_BR_Synthesis.ColumnHeadersVisible = False
        Me.DGV_BR_Synthesis.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_BR_Synthesis.DefaultCellStyle = DataGridViewCellStyle1
        Me.DGV_BR_Synthesis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_BR_Synthesis.Location = New System.Drawing.Point(0, 0)
        Me.DGV_BR_Synthesis.Name = "DGV_BR_Synthesis"
        Me.DGV_BR_Synthesis.RowHeadersVisible = False
        Me.DGV_BR_Synthesis.RowHeadersWidth = 21
        Me.DGV_BR_Synthesis.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_BR_Synthesis.Size = New System.Drawing.Size(430, 93)
        Me.DGV_BR_Synthesis.TabIndex = 16
        '
        'Column1
        '
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column2
        '
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.Width = 80
        '
        'Column3
        '
        Me.Column3.HeaderText = "Column3"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.Width = 90
        '
        'Graph_BR
        '
        Me.Graph_BR.Cursor = System.Windows.Forms.Cursors.Cross
        Me.Graph_BR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Graph_BR.Location = New System.Drawing.Point(0, 0)
        Me.Graph_BR.Margin = New System.Windows.Forms.Padding(4)
        Me.Graph_BR.Name = "Graph_BR"
        Me.Graph_BR.ScrollGrace = 0R
        Me.Graph_BR.ScrollMaxX = 0R
        Me.Graph_BR.ScrollMaxY = 0R
        Me.Graph_BR.ScrollMaxY2 = 0R
        Me.Graph_BR.ScrollMinX = 0R
        Me.Graph_BR.ScrollMinY = 0R
        Me.Graph_BR.ScrollMinY2 = 0R
        Me.Graph_BR.Size = New System.Drawing.Size(1034, 440)
        Me.Graph_BR.TabIndex = 2
        Me.Graph_BR.TabStop = False
        '
        'CmS_Menu
        '
        Me.CmS_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TS_otherMenu, Me.TS_gr_autocalc, Me.ToolStripSeparator4, Me.TS_gr_AllSel, Me.TS_gr_SousAllSel})
        Me.CmS_Menu.Name = "CmS_Menu"
        Me.CmS_Menu.Size = New System.Drawing.Size(242, 98)
        '
        'TS_otherMenu
        '
        Me.TS_otherMenu.Name = "TS_otherMenu"
        Me.TS_otherMenu.Size = New System.Drawing.Size(241, 22)
        Me.TS_otherMenu.Text = "Autres Options"
        '
        'TS_gr_autocalc
        '
        Me.TS_gr_autocalc.Name = "TS_gr_autocalc"
        Me.TS_gr_autocalc.Size = New System.Drawing.Size(241, 22)
        Me.TS_gr_autocalc.Text = "Affichage automatique du graphique"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(238, 6)
        '
        'TS_gr_AllSel
        '
        Me.TS_gr_AllSel.Name = "TS_gr_AllSel"
        Me.TS_gr_AllSel.Size = New System.Drawing.Size(241, 22)
        Me.TS_gr_AllSel.Text = "Courbe de toutes les sélections"
        '
        'TS_gr_SousAllSel
        '
        Me.TS_gr_SousAllSel.Name = "TS_gr_SousAllSel"
        Me.TS_gr_SousAllSel.Size = New System.Drawing.Size(241, 22)
        Me.TS_gr_SousAllSel.Text = "Courbes des sélections enfants"
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = String.Empty
        '
        'SplitContName
        '
        Me.SplitContName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContName.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContName.IsSplitterFixed = True
        Me.SplitContName.Location = New System.Drawing.Point(0, 25)
        Me.SplitContName.Name = "SplitContName"
        Me.SplitContName.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContName.Panel1
        '
        Me.SplitContName.Panel1.Controls.Add(Me.Cbx_Generaliser)
        Me.SplitContName.Panel1.Controls.Add(Me.Lbl_Generaliser)
        Me.SplitContName.Panel1.Controls.Add(Me.Cbx_Axe1)
        Me.SplitContName.Panel1.Controls.Add(Me.Lbl_Axe1)
        Me.SplitContName.Panel1.Controls.Add(Me.Dt_titreFin)
        Me.SplitContName.Panel1.Controls.Add(Me.Dt_titreDebut)
        Me.SplitContName.Panel1.Controls.Add(Me.Cbx_titreExercice)
        Me.SplitContName.Panel1.Controls.Add(Me.Cbx_titreRevision)
        Me.SplitContName.Panel1.Controls.Add(Me.Lbl_titreRevision)
        Me.SplitContName.Panel1.Controls.Add(Me.Lbl_titreExercice)
        Me.SplitContName.Panel1.Controls.Add(Me.Lbl_titreCompte)
        Me.SplitContName.Size = New System.Drawing.Size(1034, 537)
        Me.SplitContName.SplitterDistance = 28
        Me.SplitContName.TabIndex = 6
        Me.SplitContName.TabStop = False
        '
        'Cbx_Generaliser
        '
        Me.Cbx_Generaliser.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_Generaliser.FormattingEnabled = True
        Me.Cbx_Generaliser.Items.AddRange(New Object() {"Aucune", "Pour partout", "Donnée", "Budget", "L1-C1-Budget", "L1-Budget-C1"})
        Me.Cbx_Generaliser.Location = New System.Drawing.Point(436, 3)
        Me.Cbx_Generaliser.Name = "Cbx_Generaliser"
        Me.Cbx_Generaliser.Size = New System.Drawing.Size(65, 21)
        Me.Cbx_Generaliser.TabIndex = 15
        '
        'Lbl_Generaliser
        '
        Me.Lbl_Generaliser.AutoEllipsis = True
        Me.Lbl_Generaliser.Location = New System.Drawing.Point(240, 6)
        Me.Lbl_Generaliser.Name = "Lbl_Generaliser"
        Me.Lbl_Generaliser.Size = New System.Drawing.Size(194, 20)
        Me.Lbl_Generaliser.TabIndex = 14
        Me.Lbl_Generaliser.Text = "Afficher la séléction final pour"
        Me.Lbl_Generaliser.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Cbx_Axe1
        '
        Me.Cbx_Axe1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_Axe1.FormattingEnabled = True
        Me.Cbx_Axe1.Location = New System.Drawing.Point(144, 3)
        Me.Cbx_Axe1.Name = "Cbx_Axe1"
        Me.Cbx_Axe1.Size = New System.Drawing.Size(90, 21)
        Me.Cbx_Axe1.TabIndex = 13
        '
        'Lbl_Axe1
        '
        Me.Lbl_Axe1.AutoEllipsis = True
        Me.Lbl_Axe1.Location = New System.Drawing.Point(2, 6)
        Me.Lbl_Axe1.Name = "Lbl_Axe1"
        Me.Lbl_Axe1.Size = New System.Drawing.Size(162, 20)
        Me.Lbl_Axe1.TabIndex = 12
        Me.Lbl_Axe1.Text = "Valeur de la sélection pour"
        '
        'Dt_titreFin
        '
        Me.Dt_titreFin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Dt_titreFin.Location = New System.Drawing.Point(410, 4)
        Me.Dt_titreFin.Name = "Dt_titreFin"
        Me.Dt_titreFin.Size = New System.Drawing.Size(100, 20)
        Me.Dt_titreFin.TabIndex = 7
        '
        'Dt_titreDebut
        '
        Me.Dt_titreDebut.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Dt_titreDebut.Location = New System.Drawing.Point(233, 4)
        Me.Dt_titreDebut.Name = "Dt_titreDebut"
        Me.Dt_titreDebut.Size = New System.Drawing.Size(100, 20)
        Me.Dt_titreDebut.TabIndex = 4
        '
        'Cbx_titreExercice
        '
        Me.Cbx_titreExercice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_titreExercice.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Cbx_titreExercice.FormattingEnabled = True
        Me.Cbx_titreExercice.Location = New System.Drawing.Point(392, 4)
        Me.Cbx_titreExercice.MaxDropDownItems = 10
        Me.Cbx_titreExercice.Name = "Cbx_titreExercice"
        Me.Cbx_titreExercice.Size = New System.Drawing.Size(17, 21)
        Me.Cbx_titreExercice.TabIndex = 6
        Me.Cbx_titreExercice.TabStop = False
        '
        'Cbx_titreRevision
        '
        Me.Cbx_titreRevision.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cbx_titreRevision.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Cbx_titreRevision.FormattingEnabled = True
        Me.Cbx_titreRevision.Location = New System.Drawing.Point(215, 3)
        Me.Cbx_titreRevision.MaxDropDownItems = 10
        Me.Cbx_titreRevision.Name = "Cbx_titreRevision"
        Me.Cbx_titreRevision.Size = New System.Drawing.Size(17, 21)
        Me.Cbx_titreRevision.TabIndex = 3
        Me.Cbx_titreRevision.TabStop = False
        '
        'Lbl_titreRevision
        '
        Me.Lbl_titreRevision.AutoEllipsis = True
        Me.Lbl_titreRevision.AutoSize = True
        Me.Lbl_titreRevision.Location = New System.Drawing.Point(3, 3)
        Me.Lbl_titreRevision.Name = "Lbl_titreRevision"
        Me.Lbl_titreRevision.Size = New System.Drawing.Size(78, 13)
        Me.Lbl_titreRevision.TabIndex = 1
        Me.Lbl_titreRevision.Text = "nom du compte"
        '
        'Lbl_titreExercice
        '
        Me.Lbl_titreExercice.AutoEllipsis = True
        Me.Lbl_titreExercice.Location = New System.Drawing.Point(342, 6)
        Me.Lbl_titreExercice.Name = "Lbl_titreExercice"
        Me.Lbl_titreExercice.Size = New System.Drawing.Size(45, 20)
        Me.Lbl_titreExercice.TabIndex = 5
        Me.Lbl_titreExercice.Text = "Exercice"
        Me.Lbl_titreExercice.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Lbl_titreCompte
        '
        Me.Lbl_titreCompte.AutoEllipsis = True
        Me.Lbl_titreCompte.Location = New System.Drawing.Point(156, 6)
        Me.Lbl_titreCompte.Name = "Lbl_titreCompte"
        Me.Lbl_titreCompte.Size = New System.Drawing.Size(54, 20)
        Me.Lbl_titreCompte.TabIndex = 2
        Me.Lbl_titreCompte.Text = "Compte"
        Me.Lbl_titreCompte.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'F_BR
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1034, 562)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.SplitContName)
        Me.Controls.Add(Me.ToolStrip1)
        Me.HelpProvider.SetHelpKeyword(Me, "Réalisé")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Name = "F_BR"
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.Gbx_Caract.ResumeLayout(False)
        Me.Gbx_Caract.PerformLayout()
        CType(Me.DGV_BR_Synthesis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CmS_Menu.ResumeLayout(False)
        Me.SplitContName.Panel1.ResumeLayout(False)
        Me.SplitContName.Panel1.PerformLayout()
        CType(Me.SplitContName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContName.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
