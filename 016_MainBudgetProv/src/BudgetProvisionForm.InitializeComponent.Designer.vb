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
        Me.ToggleButtonOne = New System.Windows.Forms.ToolStripButton()
        Me.ToggleButtonTwo = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarComboBoxOne = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolbarButtonOne = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarButtonSeven = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarButtonEight = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarButtonTwo = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarSeparatorOne = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolbarButtonFour = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarButtonFive = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarSeparatorTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolbarButtonSix = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarButtonThree = New System.Windows.Forms.ToolStripButton()
        Me.DropDownButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.MenuItemOne = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemTwo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolbarDropDownButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.MenuItemEight = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemNine = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemTen = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItemEleven = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolbarTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolbarComboBoxThree = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolbarLabelThree = New System.Windows.Forms.ToolStripLabel()
        Me.ToolbarComboBoxTwo = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolbarLabelOne = New System.Windows.Forms.ToolStripLabel()
        Me.ToolbarLabelFour = New System.Windows.Forms.ToolStripLabel()
        Me.ToolbarLabelTwo = New System.Windows.Forms.ToolStripLabel()
        Me.OuterSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.InnerSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.FilterCheckBoxOne = New System.Windows.Forms.CheckBox()
        Me.FilterCheckBoxTwo = New System.Windows.Forms.CheckBox()
        Me.OptionsGroupBox = New System.Windows.Forms.GroupBox()
        Me.OptionRadioOne = New System.Windows.Forms.RadioButton()
        Me.OptionRadioTwo = New System.Windows.Forms.RadioButton()
        Me.DataGrid = New System.Windows.Forms.DataGridView()
        Me.GridTextColumnOne = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GridTextColumnTwo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GridTextColumnThree = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GridTextColumnFour = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ChartControl = New ZedGraph.ZedGraphControl()
        Me.ChartContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ToolbarMenuItemSix = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChartSeparatorOne = New System.Windows.Forms.ToolStripSeparator()
        Me.ChartMenuItemOne = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChartMenuItemTwo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChartSeparatorTwo = New System.Windows.Forms.ToolStripSeparator()
        Me.ChartMenuItemThree = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolbarMenuItemSeven = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChartMenuItemFour = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolbarSeparatorThree = New System.Windows.Forms.ToolStripSeparator()
        Me.ChartMenuItemFive = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.ChartContextMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainToolStrip
        '
        Me.MainToolStrip.AutoSize = False
        Me.MainToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MainToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToggleButtonOne, Me.ToggleButtonTwo, Me.ToolbarComboBoxOne, Me.ToolbarButtonOne, Me.ToolbarButtonSeven, Me.ToolbarButtonEight, Me.ToolbarButtonTwo, Me.ToolbarSeparatorOne, Me.ToolbarButtonFour, Me.ToolbarButtonFive, Me.ToolbarSeparatorTwo, Me.ToolbarButtonSix, Me.ToolbarButtonThree, Me.DropDownButton, Me.ToolbarDropDownButton, Me.ToolbarComboBoxThree, Me.ToolbarLabelThree, Me.ToolbarComboBoxTwo, Me.ToolbarLabelOne, Me.ToolbarLabelFour, Me.ToolbarLabelTwo})
        Me.MainToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.MainToolStrip.Name = "Panel1"
        Me.MainToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MainToolStrip.Size = New System.Drawing.Size(964, 25)
        Me.MainToolStrip.TabIndex = 1
        '
        'ToggleButtonOne
        '
        Me.ToggleButtonOne.CheckOnClick = True
        Me.ToggleButtonOne.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToggleButtonOne.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToggleButtonOne.Name = "B_effacer"
        Me.ToggleButtonOne.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToggleButtonOne.Size = New System.Drawing.Size(23, 22)
        '
        'ToggleButtonTwo
        '
        Me.ToggleButtonTwo.CheckOnClick = True
        Me.ToggleButtonTwo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToggleButtonTwo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToggleButtonTwo.Margin = New System.Windows.Forms.Padding(0, 1, 6, 2)
        Me.ToggleButtonTwo.Name = "B_sauve"
        Me.ToggleButtonTwo.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToggleButtonTwo.Size = New System.Drawing.Size(23, 22)
        '
        'ToolbarComboBoxOne
        '
        Me.ToolbarComboBoxOne.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolbarComboBoxOne.MaxDropDownItems = 30
        Me.ToolbarComboBoxOne.Name = "TC_version"
        Me.ToolbarComboBoxOne.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolbarComboBoxOne.Size = New System.Drawing.Size(100, 25)
        '
        'ToolbarButtonOne
        '
        Me.ToolbarButtonOne.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolbarButtonOne.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarButtonOne.Margin = New System.Windows.Forms.Padding(6, 1, 0, 2)
        Me.ToolbarButtonOne.Name = "B_zoomA"
        Me.ToolbarButtonOne.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolbarButtonOne.Size = New System.Drawing.Size(23, 22)
        '
        'ToolbarButtonSeven
        '
        Me.ToolbarButtonSeven.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolbarButtonSeven.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarButtonSeven.Name = "B_zoomR"
        Me.ToolbarButtonSeven.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolbarButtonSeven.Size = New System.Drawing.Size(23, 22)
        '
        'ToolbarButtonEight
        '
        Me.ToolbarButtonEight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolbarButtonEight.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarButtonEight.Name = "B_AV_copy"
        Me.ToolbarButtonEight.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolbarButtonEight.Size = New System.Drawing.Size(23, 22)
        '
        'ToolbarButtonTwo
        '
        Me.ToolbarButtonTwo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolbarButtonTwo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarButtonTwo.Name = "B_MAJ_ANO"
        Me.ToolbarButtonTwo.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolbarButtonTwo.Size = New System.Drawing.Size(23, 22)
        '
        'ToolbarSeparatorOne
        '
        Me.ToolbarSeparatorOne.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.ToolbarSeparatorOne.Name = "ToolStripSeparator5"
        Me.ToolbarSeparatorOne.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolbarSeparatorOne.Size = New System.Drawing.Size(6, 25)
        '
        'ToolbarButtonFour
        '
        Me.ToolbarButtonFour.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolbarButtonFour.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarButtonFour.Name = "B_copie"
        Me.ToolbarButtonFour.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolbarButtonFour.Size = New System.Drawing.Size(23, 22)
        '
        'ToolbarButtonFive
        '
        Me.ToolbarButtonFive.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolbarButtonFive.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarButtonFive.Name = "B_coller"
        Me.ToolbarButtonFive.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolbarButtonFive.Size = New System.Drawing.Size(23, 22)
        '
        'ToolbarSeparatorTwo
        '
        Me.ToolbarSeparatorTwo.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.ToolbarSeparatorTwo.Name = "ToolStripSeparator6"
        Me.ToolbarSeparatorTwo.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolbarSeparatorTwo.Size = New System.Drawing.Size(6, 25)
        '
        'ToolbarButtonSix
        '
        Me.ToolbarButtonSix.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolbarButtonSix.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarButtonSix.Name = "TB_previous"
        Me.ToolbarButtonSix.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolbarButtonSix.Size = New System.Drawing.Size(23, 22)
        '
        'ToolbarButtonThree
        '
        Me.ToolbarButtonThree.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolbarButtonThree.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolbarButtonThree.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarButtonThree.Name = "TB_next"
        Me.ToolbarButtonThree.Size = New System.Drawing.Size(23, 22)
        '
        'DropDownButton
        '
        Me.DropDownButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.DropDownButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DropDownButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemOne, Me.MenuItemTwo})
        Me.DropDownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DropDownButton.Name = "B_modepb"
        Me.DropDownButton.Size = New System.Drawing.Size(13, 22)
        '
        'MenuItemOne
        '
        Me.MenuItemOne.Name = "TM_annee"
        Me.MenuItemOne.Size = New System.Drawing.Size(257, 22)
        Me.MenuItemOne.Text = "Budget par rapport à l'année (mois $)"
        '
        'MenuItemTwo
        '
        Me.MenuItemTwo.Name = "TM_dept"
        Me.MenuItemTwo.Size = New System.Drawing.Size(257, 22)
        Me.MenuItemTwo.Text = "Budget par année suivant le département"
        '
        'ToolbarDropDownButton
        '
        Me.ToolbarDropDownButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolbarDropDownButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolbarDropDownButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemEight, Me.MenuItemNine, Me.MenuItemTen, Me.MenuItemEleven, Me.ToolbarTextBox})
        Me.ToolbarDropDownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolbarDropDownButton.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.ToolbarDropDownButton.Name = "B_filter"
        Me.ToolbarDropDownButton.Size = New System.Drawing.Size(13, 22)
        '
        'MenuItemEight
        '
        Me.MenuItemEight.Name = "TM_reinit"
        Me.MenuItemEight.Size = New System.Drawing.Size(220, 22)
        Me.MenuItemEight.Text = "Réinit filtre"
        '
        'MenuItemNine
        '
        Me.MenuItemNine.Name = "TM_u_reinit"
        Me.MenuItemNine.Size = New System.Drawing.Size(220, 22)
        Me.MenuItemNine.Text = "<R> : réinitialiser la recherche"
        '
        'MenuItemTen
        '
        Me.MenuItemTen.Name = "TM_switchT1"
        Me.MenuItemTen.Size = New System.Drawing.Size(220, 22)
        Me.MenuItemTen.Text = "<T> : switch TypeC1 <=> TypeC2"
        '
        'MenuItemEleven
        '
        Me.MenuItemEleven.Name = "TM_switchT2"
        Me.MenuItemEleven.Size = New System.Drawing.Size(220, 22)
        Me.MenuItemEleven.Text = "<É> : switch Type1 <=> Type2"
        '
        'ToolbarTextBox
        '
        Me.ToolbarTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ToolbarTextBox.Name = "TB_filtre"
        Me.ToolbarTextBox.Size = New System.Drawing.Size(160, 16)
        '
        'ToolbarComboBoxThree
        '
        Me.ToolbarComboBoxThree.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolbarComboBoxThree.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolbarComboBoxThree.Margin = New System.Windows.Forms.Padding(1, 0, 20, 0)
        Me.ToolbarComboBoxThree.Name = "TC_typeBudget"
        Me.ToolbarComboBoxThree.Size = New System.Drawing.Size(120, 25)
        '
        'ToolbarLabelThree
        '
        Me.ToolbarLabelThree.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolbarLabelThree.Name = "B_Ana"
        Me.ToolbarLabelThree.Size = New System.Drawing.Size(85, 22)
        Me.ToolbarLabelThree.Text = "Budget analytique"
        '
        'ToolbarComboBoxTwo
        '
        Me.ToolbarComboBoxTwo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolbarComboBoxTwo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolbarComboBoxTwo.Margin = New System.Windows.Forms.Padding(1, 0, 20, 0)
        Me.ToolbarComboBoxTwo.Name = "TC_divType"
        Me.ToolbarComboBoxTwo.Size = New System.Drawing.Size(170, 25)
        '
        'ToolbarLabelOne
        '
        Me.ToolbarLabelOne.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolbarLabelOne.Margin = New System.Windows.Forms.Padding(20, 1, 0, 2)
        Me.ToolbarLabelOne.Name = "L_version"
        Me.ToolbarLabelOne.Size = New System.Drawing.Size(73, 22)
        Me.ToolbarLabelOne.Text = "Budget para :"
        '
        'ToolbarLabelFour
        '
        Me.ToolbarLabelFour.Margin = New System.Windows.Forms.Padding(10, 1, 0, 2)
        Me.ToolbarLabelFour.Name = "L_a_champ"
        Me.ToolbarLabelFour.Size = New System.Drawing.Size(33, 15)
        Me.ToolbarLabelFour.Text = "Poste"
        '
        'ToolbarLabelTwo
        '
        Me.ToolbarLabelTwo.Margin = New System.Windows.Forms.Padding(10, 1, 0, 2)
        Me.ToolbarLabelTwo.Name = "L_agregat"
        Me.ToolbarLabelTwo.Size = New System.Drawing.Size(0, 0)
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
        Me.InnerSplitContainer.Panel1.Controls.Add(Me.FilterCheckBoxOne)
        Me.InnerSplitContainer.Panel1.Controls.Add(Me.FilterCheckBoxTwo)
        Me.InnerSplitContainer.Panel1.Controls.Add(Me.OptionsGroupBox)
        '
        'InnerSplitContainer.Panel2
        '
        Me.InnerSplitContainer.Panel2.Controls.Add(Me.DataGrid)
        Me.InnerSplitContainer.Size = New System.Drawing.Size(964, 93)
        Me.InnerSplitContainer.SplitterDistance = 400
        Me.InnerSplitContainer.TabIndex = 1
        '
        'FilterCheckBoxOne
        '
        Me.FilterCheckBoxOne.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilterCheckBoxOne.AutoSize = True
        Me.FilterCheckBoxOne.Location = New System.Drawing.Point(178, 30)
        Me.FilterCheckBoxOne.Name = "cb_FAG_N0"
        Me.FilterCheckBoxOne.Size = New System.Drawing.Size(132, 17)
        Me.FilterCheckBoxOne.TabIndex = 3
        Me.FilterCheckBoxOne.Text = "Uniquement N° FAG"
        Me.FilterCheckBoxOne.UseVisualStyleBackColor = True
        '
        'FilterCheckBoxTwo
        '
        Me.FilterCheckBoxTwo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FilterCheckBoxTwo.AutoSize = True
        Me.FilterCheckBoxTwo.Location = New System.Drawing.Point(178, 7)
        Me.FilterCheckBoxTwo.Name = "cb_D_N0"
        Me.FilterCheckBoxTwo.Size = New System.Drawing.Size(100, 17)
        Me.FilterCheckBoxTwo.TabIndex = 2
        Me.FilterCheckBoxTwo.Text = "Uniquement N°D"
        Me.FilterCheckBoxTwo.UseVisualStyleBackColor = True
        '
        'OptionsGroupBox
        '
        Me.OptionsGroupBox.Controls.Add(Me.OptionRadioOne)
        Me.OptionsGroupBox.Controls.Add(Me.OptionRadioTwo)
        Me.OptionsGroupBox.Location = New System.Drawing.Point(1, 3)
        Me.OptionsGroupBox.Name = "GroupBox1"
        Me.OptionsGroupBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionsGroupBox.Size = New System.Drawing.Size(124, 66)
        Me.OptionsGroupBox.TabIndex = 1
        Me.OptionsGroupBox.TabStop = False
        Me.OptionsGroupBox.Text = "Affichage"
        '
        'OptionRadioOne
        '
        Me.OptionRadioOne.AutoSize = True
        Me.OptionRadioOne.Checked = True
        Me.OptionRadioOne.Location = New System.Drawing.Point(6, 21)
        Me.OptionRadioOne.Name = "rb_GF"
        Me.OptionRadioOne.Size = New System.Drawing.Size(60, 17)
        Me.OptionRadioOne.TabIndex = 1
        Me.OptionRadioOne.TabStop = True
        Me.OptionRadioOne.Text = "GF + N°"
        Me.OptionRadioOne.UseVisualStyleBackColor = True
        '
        'OptionRadioTwo
        '
        Me.OptionRadioTwo.AutoSize = True
        Me.OptionRadioTwo.Location = New System.Drawing.Point(6, 43)
        Me.OptionRadioTwo.Name = "rb_G"
        Me.OptionRadioTwo.Size = New System.Drawing.Size(55, 17)
        Me.OptionRadioTwo.TabIndex = 2
        Me.OptionRadioTwo.Text = "G + N°"
        Me.OptionRadioTwo.UseVisualStyleBackColor = True
        '
        'DataGrid
        '
        Me.DataGrid.AllowUserToAddRows = False
        Me.DataGrid.AllowUserToDeleteRows = False
        Me.DataGrid.BackgroundColor = System.Drawing.SystemColors.Control
        Me.DataGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGrid.ColumnHeadersVisible = False
        Me.DataGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.GridTextColumnOne, Me.GridTextColumnTwo, Me.GridTextColumnThree, Me.GridTextColumnFour})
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
        'GridTextColumnOne
        '
        Me.GridTextColumnOne.HeaderText = "Dcode"
        Me.GridTextColumnOne.Name = "Dcode"
        Me.GridTextColumnOne.ReadOnly = True
        Me.GridTextColumnOne.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'GridTextColumnTwo
        '
        Me.GridTextColumnTwo.HeaderText = "Dlib"
        Me.GridTextColumnTwo.Name = "Dlib"
        Me.GridTextColumnTwo.ReadOnly = True
        Me.GridTextColumnTwo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.GridTextColumnTwo.Width = 90
        '
        'GridTextColumnThree
        '
        Me.GridTextColumnThree.HeaderText = "Cmnt"
        Me.GridTextColumnThree.Name = "Cmnt"
        Me.GridTextColumnThree.ReadOnly = True
        Me.GridTextColumnThree.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.GridTextColumnThree.Width = 90
        '
        'GridTextColumnFour
        '
        Me.GridTextColumnFour.HeaderText = "allowZ"
        Me.GridTextColumnFour.Name = "allowZ"
        Me.GridTextColumnFour.ReadOnly = True
        Me.GridTextColumnFour.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.GridTextColumnFour.Width = 90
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
        'ChartContextMenu
        '
        Me.ChartContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolbarMenuItemSix, Me.ChartSeparatorOne, Me.ChartMenuItemOne, Me.ChartMenuItemTwo, Me.ChartSeparatorTwo, Me.ChartMenuItemThree, Me.ToolbarMenuItemSeven, Me.ChartMenuItemFour, Me.ToolbarSeparatorThree, Me.ChartMenuItemFive})
        Me.ChartContextMenu.Name = "ContextMenuStrip1"
        Me.ChartContextMenu.Size = New System.Drawing.Size(341, 176)
        '
        'ToolbarMenuItemSix
        '
        Me.ToolbarMenuItemSix.Name = "TM_desallouerGA"
        Me.ToolbarMenuItemSix.Size = New System.Drawing.Size(340, 22)
        Me.ToolbarMenuItemSix.Text = "désaffecter"
        '
        'ChartSeparatorOne
        '
        Me.ChartSeparatorOne.Name = "ToolStripSeparator7"
        Me.ChartSeparatorOne.Size = New System.Drawing.Size(337, 6)
        '
        'ChartMenuItemOne
        '
        Me.ChartMenuItemOne.Name = "TM_reporterA"
        Me.ChartMenuItemOne.Size = New System.Drawing.Size(340, 22)
        Me.ChartMenuItemOne.Text = "reporter"
        '
        'ChartMenuItemTwo
        '
        Me.ChartMenuItemTwo.Name = "rep_OFF"
        Me.ChartMenuItemTwo.Size = New System.Drawing.Size(340, 22)
        Me.ChartMenuItemTwo.Text = """report"" injustifié"
        '
        'ChartSeparatorTwo
        '
        Me.ChartSeparatorTwo.Name = "ToolStripSeparator8"
        Me.ChartSeparatorTwo.Size = New System.Drawing.Size(337, 6)
        '
        'ChartMenuItemThree
        '
        Me.ChartMenuItemThree.Name = "inv_CHK"
        Me.ChartMenuItemThree.Size = New System.Drawing.Size(340, 22)
        Me.ChartMenuItemThree.Text = "vérification intervenant"
        '
        'ToolbarMenuItemSeven
        '
        Me.ToolbarMenuItemSeven.Name = "TM_invA"
        Me.ToolbarMenuItemSeven.Size = New System.Drawing.Size(340, 22)
        Me.ToolbarMenuItemSeven.Text = "attribuer un intervenant"
        '
        'ChartMenuItemFour
        '
        Me.ChartMenuItemFour.Name = "TM_desinvA"
        Me.ChartMenuItemFour.Size = New System.Drawing.Size(340, 22)
        Me.ChartMenuItemFour.Text = "désattribuer un intervenant"
        '
        'ToolbarSeparatorThree
        '
        Me.ToolbarSeparatorThree.Name = "ToolStripSeparator1"
        Me.ToolbarSeparatorThree.Size = New System.Drawing.Size(337, 6)
        '
        'ChartMenuItemFive
        '
        Me.ChartMenuItemFive.Name = "TM_SUPPRIMERok"
        Me.ChartMenuItemFive.Size = New System.Drawing.Size(340, 22)
        Me.ChartMenuItemFive.Text = "Supprimer l'action en cours"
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
        Me.ChartContextMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
