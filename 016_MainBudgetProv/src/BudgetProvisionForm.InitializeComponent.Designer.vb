Partial Class BudgetProvisionForm
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.MainToolStrip = New System.Windows.Forms.ToolStrip()
        Me.Btn_BP_Grid = New System.Windows.Forms.ToolStripButton()
        Me.Btn_BP_Graph = New System.Windows.Forms.ToolStripButton()
        Me.CB_BP_Budget = New System.Windows.Forms.ToolStripComboBox()
        Me.Btn_BP_Add = New System.Windows.Forms.ToolStripButton()
        Me.Btn_BP_Modify = New System.Windows.Forms.ToolStripButton()
        Me.Btn_BP_Editor = New System.Windows.Forms.ToolStripButton()
        Me.Btn_BP_Generate = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarSeparatorOne = New System.Windows.Forms.ToolStripSeparator()
        Me.Btn_BP_Collapse = New System.Windows.Forms.ToolStripButton()
        Me.Btn_BP_Expand = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarSeparatorTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.Btn_BP_Refresh = New System.Windows.Forms.ToolStripButton()
        Me.Btn_BP_Calc = New System.Windows.Forms.ToolStripButton()
        Me.Btn_BP_Column = New System.Windows.Forms.ToolStripDropDownButton()
        Me.M_BP_ColumnDisplay = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_BP_ColumnReset = New System.Windows.Forms.ToolStripMenuItem()
        Me.Btn_BP_Print = New System.Windows.Forms.ToolStripDropDownButton()
        Me.M_BP_PrintProfile = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_BP_PageSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_BP_PrintPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_BP_Print = New System.Windows.Forms.ToolStripMenuItem()
        Me.TB_BP_PrintTitle = New System.Windows.Forms.ToolStripTextBox()
        Me.CB_BP_DateReference = New System.Windows.Forms.ToolStripComboBox()
        Me.L_BP_DateReference = New System.Windows.Forms.ToolStripLabel()
        Me.CB_BP_GroupingBy = New System.Windows.Forms.ToolStripComboBox()
        Me.L_BP_GroupingBy = New System.Windows.Forms.ToolStripLabel()
        Me.L_BP_Filter = New System.Windows.Forms.ToolStripLabel()
        Me.L_BP_CurrencyAlert = New System.Windows.Forms.ToolStripLabel()
        Me.OuterSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.InnerSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.CB_BP_DisplayDeltaCumul = New System.Windows.Forms.CheckBox()
        Me.CB_BP_DisplayDelta = New System.Windows.Forms.CheckBox()
        Me.OptionsGroupBox = New System.Windows.Forms.GroupBox()
        Me.RB_BP_ByQuarter = New System.Windows.Forms.RadioButton()
        Me.RB_BP_ByMonth = New System.Windows.Forms.RadioButton()
        Me.DataGrid = New System.Windows.Forms.DataGridView()
        Me.DGV_BP_Name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_BP_Forecast = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_BP_Real = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_BP_Delta = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ChartControl = New ZedGraph.ZedGraphControl()
        Me.ContextMenu_BP = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.M_BP_Modify = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_BP_Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.M_BP_Collapse = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_BP_Expand = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_BP_Separator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.M_BP_Add = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_BP_Editor = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_BP_Generate = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_BP_Separator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.M_BP_Delete = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpProviderComponent = New System.Windows.Forms.HelpProvider()
        Me.MainPanel = New System.Windows.Forms.Panel()
        Me.MainToolStrip.SuspendLayout()
        CType(Me.OuterSplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OuterSplitContainer.Panel1.SuspendLayout()
        Me.OuterSplitContainer.Panel2.SuspendLayout()
        Me.OuterSplitContainer.SuspendLayout()
        CType(Me.InnerSplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.InnerSplitContainer.Panel1.SuspendLayout()
        Me.InnerSplitContainer.Panel2.SuspendLayout()
        Me.InnerSplitContainer.SuspendLayout()
        Me.OptionsGroupBox.SuspendLayout()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenu_BP.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainToolStrip
        '
        Me.MainToolStrip.AutoSize = False
        Me.MainToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MainToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_BP_Grid, Me.Btn_BP_Graph, Me.CB_BP_Budget, Me.Btn_BP_Add, Me.Btn_BP_Modify, Me.Btn_BP_Editor, Me.Btn_BP_Generate, Me.ToolbarSeparatorOne, Me.Btn_BP_Collapse, Me.Btn_BP_Expand, Me.ToolbarSeparatorTwo, Me.Btn_BP_Refresh, Me.Btn_BP_Calc, Me.Btn_BP_Column, Me.Btn_BP_Print, Me.CB_BP_DateReference, Me.L_BP_DateReference, Me.CB_BP_GroupingBy, Me.L_BP_GroupingBy, Me.L_BP_Filter, Me.L_BP_CurrencyAlert})
        Me.MainToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.MainToolStrip.Name = "Panel1"
        Me.MainToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MainToolStrip.Size = New System.Drawing.Size(964, 25)
        Me.MainToolStrip.TabIndex = 1
        '
        'Btn_BP_Grid
        '
        Me.Btn_BP_Grid.CheckOnClick = True
        Me.Btn_BP_Grid.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_BP_Grid.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_BP_Grid.Name = "B_effacer"
        Me.Btn_BP_Grid.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.Btn_BP_Grid.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_BP_Graph
        '
        Me.Btn_BP_Graph.CheckOnClick = True
        Me.Btn_BP_Graph.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_BP_Graph.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_BP_Graph.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.Btn_BP_Graph.Name = "B_sauve"
        Me.Btn_BP_Graph.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.Btn_BP_Graph.Size = New System.Drawing.Size(23, 22)
        '
        'CB_BP_Budget
        '
        Me.CB_BP_Budget.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_BP_Budget.MaxDropDownItems = 30
        Me.CB_BP_Budget.Name = "TC_version"
        Me.CB_BP_Budget.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.CB_BP_Budget.Size = New System.Drawing.Size(100, 25)
        '
        'Btn_BP_Add
        '
        Me.Btn_BP_Add.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_BP_Add.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_BP_Add.Margin = New System.Windows.Forms.Padding(6, 1, 0, 2)
        Me.Btn_BP_Add.Name = "B_zoomA"
        Me.Btn_BP_Add.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.Btn_BP_Add.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_BP_Modify
        '
        Me.Btn_BP_Modify.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_BP_Modify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_BP_Modify.Name = "B_zoomR"
        Me.Btn_BP_Modify.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.Btn_BP_Modify.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_BP_Editor
        '
        Me.Btn_BP_Editor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_BP_Editor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_BP_Editor.Name = "B_AV_copy"
        Me.Btn_BP_Editor.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.Btn_BP_Editor.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_BP_Generate
        '
        Me.Btn_BP_Generate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_BP_Generate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_BP_Generate.Name = "B_MAJ_ANO"
        Me.Btn_BP_Generate.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.Btn_BP_Generate.Size = New System.Drawing.Size(23, 22)
        '
        'ToolbarSeparatorOne
        '
        Me.ToolbarSeparatorOne.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.ToolbarSeparatorOne.Name = "ToolStripSeparator5"
        Me.ToolbarSeparatorOne.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolbarSeparatorOne.Size = New System.Drawing.Size(6, 25)
        '
        'Btn_BP_Collapse
        '
        Me.Btn_BP_Collapse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_BP_Collapse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_BP_Collapse.Name = "B_copie"
        Me.Btn_BP_Collapse.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.Btn_BP_Collapse.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_BP_Expand
        '
        Me.Btn_BP_Expand.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_BP_Expand.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_BP_Expand.Name = "B_coller"
        Me.Btn_BP_Expand.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.Btn_BP_Expand.Size = New System.Drawing.Size(23, 22)
        '
        'ToolbarSeparatorTwo
        '
        Me.ToolbarSeparatorTwo.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.ToolbarSeparatorTwo.Name = "ToolStripSeparator6"
        Me.ToolbarSeparatorTwo.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolbarSeparatorTwo.Size = New System.Drawing.Size(6, 25)
        '
        'Btn_BP_Refresh
        '
        Me.Btn_BP_Refresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_BP_Refresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_BP_Refresh.Name = "TB_previous"
        Me.Btn_BP_Refresh.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.Btn_BP_Refresh.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_BP_Calc
        '
        Me.Btn_BP_Calc.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_BP_Calc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_BP_Calc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_BP_Calc.Name = "TB_next"
        Me.Btn_BP_Calc.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_BP_Column
        '
        Me.Btn_BP_Column.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_BP_Column.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_BP_Column.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.M_BP_ColumnDisplay, Me.M_BP_ColumnReset})
        Me.Btn_BP_Column.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_BP_Column.Name = "B_modepb"
        Me.Btn_BP_Column.Size = New System.Drawing.Size(13, 22)
        '
        'M_BP_ColumnDisplay
        '
        Me.M_BP_ColumnDisplay.Name = "TM_annee"
        Me.M_BP_ColumnDisplay.Size = New System.Drawing.Size(257, 22)
        Me.M_BP_ColumnDisplay.Text = "Budget par rapport à l'année (mois $)"
        '
        'M_BP_ColumnReset
        '
        Me.M_BP_ColumnReset.Name = "TM_dept"
        Me.M_BP_ColumnReset.Size = New System.Drawing.Size(257, 22)
        Me.M_BP_ColumnReset.Text = "Budget par année suivant le département"
        '
        'Btn_BP_Print
        '
        Me.Btn_BP_Print.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_BP_Print.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_BP_Print.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.M_BP_PrintProfile, Me.M_BP_PageSetup, Me.M_BP_PrintPreview, Me.M_BP_Print, Me.TB_BP_PrintTitle})
        Me.Btn_BP_Print.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_BP_Print.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.Btn_BP_Print.Name = "B_filter"
        Me.Btn_BP_Print.Size = New System.Drawing.Size(13, 22)
        '
        'M_BP_PrintProfile
        '
        Me.M_BP_PrintProfile.Name = "TM_reinit"
        Me.M_BP_PrintProfile.Size = New System.Drawing.Size(220, 22)
        Me.M_BP_PrintProfile.Text = "Réinit filtre"
        '
        'M_BP_PageSetup
        '
        Me.M_BP_PageSetup.Name = "TM_u_reinit"
        Me.M_BP_PageSetup.Size = New System.Drawing.Size(220, 22)
        Me.M_BP_PageSetup.Text = "<R> : réinitialiser la recherche"
        '
        'M_BP_PrintPreview
        '
        Me.M_BP_PrintPreview.Name = "TM_switchT1"
        Me.M_BP_PrintPreview.Size = New System.Drawing.Size(220, 22)
        Me.M_BP_PrintPreview.Text = "<T> : switch TypeC1 <=> TypeC2"
        '
        'M_BP_Print
        '
        Me.M_BP_Print.Name = "TM_switchT2"
        Me.M_BP_Print.Size = New System.Drawing.Size(220, 22)
        Me.M_BP_Print.Text = "<É> : switch Type1 <=> Type2"
        '
        'TB_BP_PrintTitle
        '
        Me.TB_BP_PrintTitle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TB_BP_PrintTitle.Name = "TB_filtre"
        Me.TB_BP_PrintTitle.Size = New System.Drawing.Size(160, 16)
        '
        'CB_BP_DateReference
        '
        Me.CB_BP_DateReference.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.CB_BP_DateReference.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_BP_DateReference.Margin = New System.Windows.Forms.Padding(1, 0, 20, 0)
        Me.CB_BP_DateReference.Name = "TC_typeBudget"
        Me.CB_BP_DateReference.Size = New System.Drawing.Size(120, 25)
        '
        'L_BP_DateReference
        '
        Me.L_BP_DateReference.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.L_BP_DateReference.Name = "B_Ana"
        Me.L_BP_DateReference.Size = New System.Drawing.Size(85, 22)
        Me.L_BP_DateReference.Text = "Budget analytique"
        '
        'CB_BP_GroupingBy
        '
        Me.CB_BP_GroupingBy.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.CB_BP_GroupingBy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_BP_GroupingBy.Margin = New System.Windows.Forms.Padding(1, 0, 20, 0)
        Me.CB_BP_GroupingBy.Name = "TC_divType"
        Me.CB_BP_GroupingBy.Size = New System.Drawing.Size(170, 25)
        '
        'L_BP_GroupingBy
        '
        Me.L_BP_GroupingBy.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.L_BP_GroupingBy.Margin = New System.Windows.Forms.Padding(20, 1, 0, 2)
        Me.L_BP_GroupingBy.Name = "L_version"
        Me.L_BP_GroupingBy.Size = New System.Drawing.Size(73, 22)
        Me.L_BP_GroupingBy.Text = "Budget para :"
        '
        'L_BP_Filter
        '
        Me.L_BP_Filter.Margin = New System.Windows.Forms.Padding(10, 1, 0, 2)
        Me.L_BP_Filter.Name = "L_a_champ"
        Me.L_BP_Filter.Size = New System.Drawing.Size(33, 15)
        Me.L_BP_Filter.Text = "Poste"
        '
        'L_BP_CurrencyAlert
        '
        Me.L_BP_CurrencyAlert.Margin = New System.Windows.Forms.Padding(10, 1, 0, 2)
        Me.L_BP_CurrencyAlert.Name = "L_agregat"
        Me.L_BP_CurrencyAlert.Size = New System.Drawing.Size(0, 0)
        '
        'OuterSplitContainer
        '
        Me.OuterSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OuterSplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.OuterSplitContainer.IsSplitterFixed = True
        Me.OuterSplitContainer.Location = New System.Drawing.Point(0, 25)
        Me.OuterSplitContainer.Name = "SplitContainer1"
        Me.OuterSplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'OuterSplitContainer.Panel1
        '
        Me.OuterSplitContainer.Panel1.Controls.Add(Me.InnerSplitContainer)
        '
        'OuterSplitContainer.Panel2
        '
        Me.OuterSplitContainer.Panel2.Controls.Add(Me.ChartControl)
        Me.OuterSplitContainer.Size = New System.Drawing.Size(964, 537)
        Me.OuterSplitContainer.SplitterDistance = 93
        Me.OuterSplitContainer.TabIndex = 0
        Me.OuterSplitContainer.TabStop = False
        '
        'InnerSplitContainer
        '
        Me.InnerSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InnerSplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.InnerSplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.InnerSplitContainer.Name = "SplitContainer2"
        '
        'InnerSplitContainer.Panel1
        '
        Me.InnerSplitContainer.Panel1.Controls.Add(Me.CB_BP_DisplayDeltaCumul)
        Me.InnerSplitContainer.Panel1.Controls.Add(Me.CB_BP_DisplayDelta)
        Me.InnerSplitContainer.Panel1.Controls.Add(Me.OptionsGroupBox)
        '
        'InnerSplitContainer.Panel2
        '
        Me.InnerSplitContainer.Panel2.Controls.Add(Me.DataGrid)
        Me.InnerSplitContainer.Size = New System.Drawing.Size(964, 93)
        Me.InnerSplitContainer.SplitterDistance = 400
        Me.InnerSplitContainer.TabIndex = 1
        '
        'CB_BP_DisplayDeltaCumul
        '
        Me.CB_BP_DisplayDeltaCumul.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_BP_DisplayDeltaCumul.AutoSize = True
        Me.CB_BP_DisplayDeltaCumul.Location = New System.Drawing.Point(178, 30)
        Me.CB_BP_DisplayDeltaCumul.Name = "cb_FAG_N0"
        Me.CB_BP_DisplayDeltaCumul.Size = New System.Drawing.Size(132, 17)
        Me.CB_BP_DisplayDeltaCumul.TabIndex = 3
        Me.CB_BP_DisplayDeltaCumul.Text = "Uniquement N° FAG"
        Me.CB_BP_DisplayDeltaCumul.UseVisualStyleBackColor = True
        '
        'CB_BP_DisplayDelta
        '
        Me.CB_BP_DisplayDelta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_BP_DisplayDelta.AutoSize = True
        Me.CB_BP_DisplayDelta.Location = New System.Drawing.Point(178, 7)
        Me.CB_BP_DisplayDelta.Name = "cb_D_N0"
        Me.CB_BP_DisplayDelta.Size = New System.Drawing.Size(100, 17)
        Me.CB_BP_DisplayDelta.TabIndex = 2
        Me.CB_BP_DisplayDelta.Text = "Uniquement N°D"
        Me.CB_BP_DisplayDelta.UseVisualStyleBackColor = True
        '
        'OptionsGroupBox
        '
        Me.OptionsGroupBox.Controls.Add(Me.RB_BP_ByQuarter)
        Me.OptionsGroupBox.Controls.Add(Me.RB_BP_ByMonth)
        Me.OptionsGroupBox.Location = New System.Drawing.Point(1, 3)
        Me.OptionsGroupBox.Name = "GroupBox1"
        Me.OptionsGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionsGroupBox.Size = New System.Drawing.Size(124, 66)
        Me.OptionsGroupBox.TabIndex = 1
        Me.OptionsGroupBox.TabStop = False
        Me.OptionsGroupBox.Text = "Affichage"
        '
        'RB_BP_ByQuarter
        '
        Me.RB_BP_ByQuarter.AutoSize = True
        Me.RB_BP_ByQuarter.Checked = True
        Me.RB_BP_ByQuarter.Location = New System.Drawing.Point(6, 21)
        Me.RB_BP_ByQuarter.Name = "rb_GF"
        Me.RB_BP_ByQuarter.Size = New System.Drawing.Size(60, 17)
        Me.RB_BP_ByQuarter.TabIndex = 1
        Me.RB_BP_ByQuarter.TabStop = True
        Me.RB_BP_ByQuarter.Text = "GF + N°"
        Me.RB_BP_ByQuarter.UseVisualStyleBackColor = True
        '
        'RB_BP_ByMonth
        '
        Me.RB_BP_ByMonth.AutoSize = True
        Me.RB_BP_ByMonth.Location = New System.Drawing.Point(6, 43)
        Me.RB_BP_ByMonth.Name = "rb_G"
        Me.RB_BP_ByMonth.Size = New System.Drawing.Size(55, 17)
        Me.RB_BP_ByMonth.TabIndex = 2
        Me.RB_BP_ByMonth.Text = "G + N°"
        Me.RB_BP_ByMonth.UseVisualStyleBackColor = True
        '
        'DataGrid
        '
        Me.DataGrid.AllowUserToAddRows = False
        Me.DataGrid.AllowUserToDeleteRows = False
        Me.DataGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.DataGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGrid.ColumnHeadersVisible = False
        Me.DataGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGV_BP_Name, Me.DGV_BP_Forecast, Me.DGV_BP_Real, Me.DGV_BP_Delta})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGrid.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGrid.Location = New System.Drawing.Point(0, 0)
        Me.DataGrid.Name = "DGV_budget"
        Me.DataGrid.RowHeadersVisible = False
        Me.DataGrid.RowHeadersWidth = 21
        Me.DataGrid.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGrid.Size = New System.Drawing.Size(560, 93)
        Me.DataGrid.TabIndex = 1
        '
        'DGV_BP_Name
        '
        Me.DGV_BP_Name.HeaderText = "Dcode"
        Me.DGV_BP_Name.Name = "Dcode"
        Me.DGV_BP_Name.ReadOnly = True
        Me.DGV_BP_Name.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DGV_BP_Forecast
        '
        Me.DGV_BP_Forecast.HeaderText = "Dlib"
        Me.DGV_BP_Forecast.Name = "Dlib"
        Me.DGV_BP_Forecast.ReadOnly = True
        Me.DGV_BP_Forecast.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_BP_Forecast.Width = 90
        '
        'DGV_BP_Real
        '
        Me.DGV_BP_Real.HeaderText = "Cmnt"
        Me.DGV_BP_Real.Name = "Cmnt"
        Me.DGV_BP_Real.ReadOnly = True
        Me.DGV_BP_Real.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_BP_Real.Width = 90
        '
        'DGV_BP_Delta
        '
        Me.DGV_BP_Delta.HeaderText = "allowZ"
        Me.DGV_BP_Delta.Name = "allowZ"
        Me.DGV_BP_Delta.ReadOnly = True
        Me.DGV_BP_Delta.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_BP_Delta.Width = 90
        '
        'ChartControl
        '
        Me.ChartControl.Cursor = System.Windows.Forms.Cursors.Cross
        Me.ChartControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartControl.Location = New System.Drawing.Point(0, 0)
        Me.ChartControl.Margin = New System.Windows.Forms.Padding(4)
        Me.ChartControl.Name = "ZGC_budget"
        Me.ChartControl.ScrollGrace = 0R
        Me.ChartControl.ScrollMaxX = 0R
        Me.ChartControl.ScrollMaxY = 0R
        Me.ChartControl.ScrollMaxY2 = 0R
        Me.ChartControl.ScrollMinX = 0R
        Me.ChartControl.ScrollMinY = 0R
        Me.ChartControl.ScrollMinY2 = 0R
        Me.ChartControl.Size = New System.Drawing.Size(964, 440)
        Me.ChartControl.TabIndex = 3
        Me.ChartControl.TabStop = False
        '
        'ContextMenu_BP
        '
        Me.ContextMenu_BP.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.M_BP_Modify, Me.M_BP_Separator1, Me.M_BP_Collapse, Me.M_BP_Expand, Me.M_BP_Separator2, Me.M_BP_Add, Me.M_BP_Editor, Me.M_BP_Generate, Me.M_BP_Separator3, Me.M_BP_Delete})
        Me.ContextMenu_BP.Name = "ContextMenuStrip1"
        Me.ContextMenu_BP.Size = New System.Drawing.Size(341, 176)
        '
        'M_BP_Modify
        '
        Me.M_BP_Modify.Name = "TM_desallouerGA"
        Me.M_BP_Modify.Size = New System.Drawing.Size(340, 22)
        Me.M_BP_Modify.Text = "désaffecter"
        '
        'M_BP_Separator1
        '
        Me.M_BP_Separator1.Name = "ToolStripSeparator7"
        Me.M_BP_Separator1.Size = New System.Drawing.Size(337, 6)
        '
        'M_BP_Collapse
        '
        Me.M_BP_Collapse.Name = "TM_reporterA"
        Me.M_BP_Collapse.Size = New System.Drawing.Size(340, 22)
        Me.M_BP_Collapse.Text = "reporter"
        '
        'M_BP_Expand
        '
        Me.M_BP_Expand.Name = "rep_OFF"
        Me.M_BP_Expand.Size = New System.Drawing.Size(340, 22)
        Me.M_BP_Expand.Text = """report"" injustifié"
        '
        'M_BP_Separator2
        '
        Me.M_BP_Separator2.Name = "ToolStripSeparator8"
        Me.M_BP_Separator2.Size = New System.Drawing.Size(337, 6)
        '
        'M_BP_Add
        '
        Me.M_BP_Add.Name = "inv_CHK"
        Me.M_BP_Add.Size = New System.Drawing.Size(340, 22)
        Me.M_BP_Add.Text = "vérification intervenant"
        '
        'M_BP_Editor
        '
        Me.M_BP_Editor.Name = "TM_invA"
        Me.M_BP_Editor.Size = New System.Drawing.Size(340, 22)
        Me.M_BP_Editor.Text = "attribuer un intervenant"
        '
        'M_BP_Generate
        '
        Me.M_BP_Generate.Name = "TM_desinvA"
        Me.M_BP_Generate.Size = New System.Drawing.Size(340, 22)
        Me.M_BP_Generate.Text = "désattribuer un intervenant"
        '
        'M_BP_Separator3
        '
        Me.M_BP_Separator3.Name = "ToolStripSeparator1"
        Me.M_BP_Separator3.Size = New System.Drawing.Size(337, 6)
        '
        'M_BP_Delete
        '
        Me.M_BP_Delete.Name = "TM_SUPPRIMERok"
        Me.M_BP_Delete.Size = New System.Drawing.Size(340, 22)
        Me.M_BP_Delete.Text = "Supprimer l'action en cours"
        '
        'HelpProviderComponent
        '
        Me.HelpProviderComponent.HelpNamespace = String.Empty
        '
        'MainPanel
        '
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(0, 25)
        Me.MainPanel.Name = "PN_I0"
        Me.MainPanel.Size = New System.Drawing.Size(964, 537)
        Me.MainPanel.TabIndex = 4
        '
        'BudgetProvisionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(964, 562)
        Me.Controls.Add(Me.OuterSplitContainer)
        Me.Controls.Add(Me.MainPanel)
        Me.Controls.Add(Me.MainToolStrip)
        Me.HelpProviderComponent.SetHelpKeyword(Me, "PC_BP")
        Me.HelpProviderComponent.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Name = "F_BP"
        Me.HelpProviderComponent.SetShowHelp(Me, True)
        Me.MainToolStrip.ResumeLayout(False)
        Me.MainToolStrip.PerformLayout()
        Me.OuterSplitContainer.Panel1.ResumeLayout(False)
        Me.OuterSplitContainer.Panel2.ResumeLayout(False)
        CType(Me.OuterSplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OuterSplitContainer.ResumeLayout(False)
        Me.InnerSplitContainer.Panel1.ResumeLayout(False)
        Me.InnerSplitContainer.Panel1.PerformLayout()
        Me.InnerSplitContainer.Panel2.ResumeLayout(False)
        CType(Me.InnerSplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.InnerSplitContainer.ResumeLayout(False)
        Me.OptionsGroupBox.ResumeLayout(False)
        Me.OptionsGroupBox.PerformLayout()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenu_BP.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
