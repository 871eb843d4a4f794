Partial Class F_S
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.MainHelpProvider = New System.Windows.Forms.HelpProvider()
        Me.TabPageGroups = New System.Windows.Forms.TabPage()
        Me.GroupsNameLabel = New System.Windows.Forms.Label()
        Me.GroupsListButton = New System.Windows.Forms.Button()
        Me.GroupsListComboBox = New System.Windows.Forms.ComboBox()
        Me.GroupsListLabel = New System.Windows.Forms.Label()
        Me.GroupsNoColComboBox = New System.Windows.Forms.ComboBox()
        Me.GroupsNoColCheckBox = New System.Windows.Forms.CheckBox()
        Me.GroupsDescriptionLabel = New System.Windows.Forms.Label()
        Me.GroupsNameTextBox = New System.Windows.Forms.TextBox()
        Me.GroupsNameContainsLabel = New System.Windows.Forms.Label()
        Me.GroupsNameContainsMaskedTextBox = New System.Windows.Forms.MaskedTextBox()
        Me.GroupsDescriptionContainsTextBox = New System.Windows.Forms.TextBox()
        Me.GroupsDescriptionContainsLabel = New System.Windows.Forms.Label()
        Me.GroupsFamilyButton = New System.Windows.Forms.Button()
        Me.GroupsTypeLabel = New System.Windows.Forms.Label()
        Me.GroupsCodeTextBox = New System.Windows.Forms.TextBox()
        Me.GroupsTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.GroupsFamilyComboBox = New System.Windows.Forms.ComboBox()
        Me.GroupsFamilyLabel = New System.Windows.Forms.Label()
        Me.GroupsCodeLabel = New System.Windows.Forms.Label()
        Me.TabPageSecurity = New System.Windows.Forms.TabPage()
        Me.SecurityTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.SecurityTypeLabel = New System.Windows.Forms.Label()
        Me.SecurityNoSubjectComboBox = New System.Windows.Forms.ComboBox()
        Me.SecurityNoSubjectLabel = New System.Windows.Forms.Label()
        Me.SecurityRessourceRadioTextBox = New System.Windows.Forms.TextBox()
        Me.SecurityRessourceRadioLabel = New System.Windows.Forms.Label()
        Me.SecurityTypeRadioLabel = New System.Windows.Forms.Label()
        Me.SecurityNoRessourceComboBox = New System.Windows.Forms.ComboBox()
        Me.SecurityNoRessourceLabel = New System.Windows.Forms.Label()
        Me.SecurityRessourceListButton = New System.Windows.Forms.Button()
        Me.SecurityRessourceListComboBox = New System.Windows.Forms.ComboBox()
        Me.SecurityRessourceListTextBox = New System.Windows.Forms.TextBox()
        Me.SecurityRessourceListLabel = New System.Windows.Forms.Label()
        Me.SecurityRessourceComboBox = New System.Windows.Forms.ComboBox()
        Me.SecurityRessourceLabel = New System.Windows.Forms.Label()
        Me.SecuritySubjectListButton = New System.Windows.Forms.Button()
        Me.SecuritySubjectListComboBox = New System.Windows.Forms.ComboBox()
        Me.SecuritySubjectListTextBox = New System.Windows.Forms.TextBox()
        Me.SecuritySubjectListLabel = New System.Windows.Forms.Label()
        Me.SecurityOrderComboBox = New System.Windows.Forms.ComboBox()
        Me.SecurityOrderLabel = New System.Windows.Forms.Label()
        Me.SecurityLevelLabel = New System.Windows.Forms.Label()
        Me.SecurityLevelNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.SecurityAmountLabel = New System.Windows.Forms.Label()
        Me.SecurityAmountNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.SecuritySubjectComboBox = New System.Windows.Forms.ComboBox()
        Me.SecuritySubjectLabel = New System.Windows.Forms.Label()
        Me.SecurityTitleLabel = New System.Windows.Forms.Label()
        Me.TabPageListGroup = New System.Windows.Forms.TabPage()
        Me.GroupsGrid = New System.Windows.Forms.DataGridView()
        Me.idgroupecharge = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.idgroupebase = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NOMGROUPE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nocol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DESCRIPTION_GROUPE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupsLibelle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStripGroups = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SelectAllGroupsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.GroupsResetUnusedFilterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupsResetFilterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupsToolStrip = New System.Windows.Forms.ToolStrip()
        Me.GroupsResetFilterToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.GroupsResetUnusedFilterToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.TabPageFields = New System.Windows.Forms.TabPage()
        Me.FieldsGrid = New System.Windows.Forms.DataGridView()
        Me.FieldIdGroup = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FieldIdField = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FieldNoCol = New System.Windows.Forms.DataGridViewImageColumn()
        Me.FieldLabel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FieldGroup = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FieldName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FieldType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FieldSize = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStripFields = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SelectAllFieldsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ResetUnusedFilterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetFilterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FieldsOptionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FieldsToolStrip = New System.Windows.Forms.ToolStrip()
        Me.FieldsResetFilterToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.FieldsResetUnusedFilterToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.TabPageGroupsTree = New System.Windows.Forms.TabPage()
        Me.TreeGroupsView = New GesFineClass.BufferedTreeView()
        Me.TreeGroupsToolStrip = New System.Windows.Forms.ToolStrip()
        Me.TreeGroupsTextToolStripLabel = New System.Windows.Forms.ToolStripLabel()
        Me.TreeGroupsSelectAllToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.TreeGroupsUnselectAllToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.TabPageLevels = New System.Windows.Forms.TabPage()
        Me.LevelsThirdLabel = New System.Windows.Forms.Label()
        Me.LevelsThirdNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.LevelsSecondLabel = New System.Windows.Forms.Label()
        Me.LevelsSecondNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.LevelsTitleLabel = New System.Windows.Forms.Label()
        Me.LevelsFirstLabel = New System.Windows.Forms.Label()
        Me.LevelsFirstNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.TabPageSecurityTree = New System.Windows.Forms.TabPage()
        Me.MainDataGridSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.GroupsListDataGridView = New System.Windows.Forms.DataGridView()
        Me.GroupListIdGroup = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupListCodeGroup = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupListLabelGroup = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupsListToolStrip = New System.Windows.Forms.ToolStrip()
        Me.GroupsListRefreshButton = New System.Windows.Forms.ToolStripButton()
        Me.GroupsListRemoveButton = New System.Windows.Forms.ToolStripButton()
        Me.SecurityViewTreeView = New GesFineClass.BufferedTreeView()
        Me.SelectListContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MoveGroupsListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.MoveRessourceGroupsListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveSubjectGroupsListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.MoveAllSubjectGroupsListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveGroupsListToSecurityTreeViewToolStirp = New System.Windows.Forms.ToolStripMenuItem()
        Me.SecurityViewOptionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SecurityViewLastToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupsListSecurityTreeViewToolStrip = New System.Windows.Forms.ToolStrip()
        Me.GroupsListSecurityAllToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.GroupsListSecurityToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.GroupsListSubjectToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.GroupsListRessourceToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.GroupsListOtherToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.TreeGroupsBodySplitContainer = New System.Windows.Forms.SplitContainer()
        Me.GroupsTreeSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.GroupsTreeView = New GesFineClass.BufferedTreeView()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.SecurityListButton = New System.Windows.Forms.Button()
        Me.SecurityFilterButton = New System.Windows.Forms.Button()
        Me.TabPageGroups.SuspendLayout()
        Me.TabPageSecurity.SuspendLayout()
        CType(Me.SecurityLevelNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SecurityAmountNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageListGroup.SuspendLayout()
        CType(Me.GroupsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStripGroups.SuspendLayout()
        Me.GroupsToolStrip.SuspendLayout()
        Me.TabPageFields.SuspendLayout()
        CType(Me.FieldsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStripFields.SuspendLayout()
        Me.FieldsToolStrip.SuspendLayout()
        Me.TabPageGroupsTree.SuspendLayout()
        Me.TreeGroupsToolStrip.SuspendLayout()
        Me.TabPageLevels.SuspendLayout()
        CType(Me.LevelsThirdNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LevelsSecondNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LevelsFirstNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageSecurityTree.SuspendLayout()
        CType(Me.MainDataGridSplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainDataGridSplitContainer.Panel1.SuspendLayout()
        Me.MainDataGridSplitContainer.Panel2.SuspendLayout()
        Me.MainDataGridSplitContainer.SuspendLayout()
        CType(Me.GroupsListDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupsListToolStrip.SuspendLayout()
        Me.SelectListContextMenu.SuspendLayout()
        Me.GroupsListSecurityTreeViewToolStrip.SuspendLayout()
        CType(Me.TreeGroupsBodySplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TreeGroupsBodySplitContainer.Panel1.SuspendLayout()
        Me.TreeGroupsBodySplitContainer.Panel2.SuspendLayout()
        Me.TreeGroupsBodySplitContainer.SuspendLayout()
        CType(Me.GroupsTreeSplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupsTreeSplitContainer.Panel1.SuspendLayout()
        Me.GroupsTreeSplitContainer.Panel2.SuspendLayout()
        Me.GroupsTreeSplitContainer.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainHelpProvider
        '
        Me.MainHelpProvider.HelpNamespace = ""
        '
        'TabPageGroups
        '
        Me.TabPageGroups.Controls.Add(Me.GroupsNameLabel)
        Me.TabPageGroups.Controls.Add(Me.GroupsListButton)
        Me.TabPageGroups.Controls.Add(Me.GroupsListComboBox)
        Me.TabPageGroups.Controls.Add(Me.GroupsListLabel)
        Me.TabPageGroups.Controls.Add(Me.GroupsNoColComboBox)
        Me.TabPageGroups.Controls.Add(Me.GroupsNoColCheckBox)
        Me.TabPageGroups.Controls.Add(Me.GroupsDescriptionLabel)
        Me.TabPageGroups.Controls.Add(Me.GroupsNameTextBox)
        Me.TabPageGroups.Controls.Add(Me.GroupsNameContainsLabel)
        Me.TabPageGroups.Controls.Add(Me.GroupsNameContainsMaskedTextBox)
        Me.TabPageGroups.Controls.Add(Me.GroupsDescriptionContainsTextBox)
        Me.TabPageGroups.Controls.Add(Me.GroupsDescriptionContainsLabel)
        Me.TabPageGroups.Controls.Add(Me.GroupsFamilyButton)
        Me.TabPageGroups.Controls.Add(Me.GroupsTypeLabel)
        Me.TabPageGroups.Controls.Add(Me.GroupsCodeTextBox)
        Me.TabPageGroups.Controls.Add(Me.GroupsTypeComboBox)
        Me.TabPageGroups.Controls.Add(Me.GroupsFamilyComboBox)
        Me.TabPageGroups.Controls.Add(Me.GroupsFamilyLabel)
        Me.TabPageGroups.Controls.Add(Me.GroupsCodeLabel)
        Me.MainHelpProvider.SetHelpKeyword(Me.TabPageGroups, "05-secur_select_groupe.htm")
        Me.MainHelpProvider.SetHelpNavigator(Me.TabPageGroups, System.Windows.Forms.HelpNavigator.Topic)
        Me.TabPageGroups.Location = New System.Drawing.Point(4, 5)
        Me.TabPageGroups.Name = "TabPageGroups"
        Me.TabPageGroups.Padding = New System.Windows.Forms.Padding(3)
        Me.MainHelpProvider.SetShowHelp(Me.TabPageGroups, True)
        Me.TabPageGroups.Size = New System.Drawing.Size(503, 392)
        Me.TabPageGroups.TabIndex = 0
        Me.TabPageGroups.UseVisualStyleBackColor = True
        '
        'GroupsNameLabel
        '
        Me.GroupsNameLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupsNameLabel.AutoEllipsis = True
        Me.GroupsNameLabel.Location = New System.Drawing.Point(309, 50)
        Me.GroupsNameLabel.Name = "GroupsNameLabel"
        Me.GroupsNameLabel.Size = New System.Drawing.Size(188, 20)
        Me.GroupsNameLabel.TabIndex = 8
        Me.GroupsNameLabel.Text = "Название"
        Me.GroupsNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupsListButton
        '
        Me.GroupsListButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupsListButton.Location = New System.Drawing.Point(474, 71)
        Me.GroupsListButton.Name = "GroupsListButton"
        Me.GroupsListButton.Size = New System.Drawing.Size(24, 23)
        Me.GroupsListButton.TabIndex = 10
        Me.GroupsListButton.TabStop = False
        Me.GroupsListButton.UseVisualStyleBackColor = True
        '
        'GroupsListComboBox
        '
        Me.GroupsListComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupsListComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GroupsListComboBox.FormattingEnabled = True
        Me.GroupsListComboBox.Location = New System.Drawing.Point(309, 72)
        Me.GroupsListComboBox.Name = "GroupsListComboBox"
        Me.GroupsListComboBox.Size = New System.Drawing.Size(162, 21)
        Me.GroupsListComboBox.TabIndex = 9
        Me.GroupsListComboBox.TabStop = False
        '
        'GroupsListLabel
        '
        Me.GroupsListLabel.AutoEllipsis = True
        Me.GroupsListLabel.Location = New System.Drawing.Point(4, 147)
        Me.GroupsListLabel.Name = "GroupsListLabel"
        Me.GroupsListLabel.Size = New System.Drawing.Size(486, 20)
        Me.GroupsListLabel.TabIndex = 13
        Me.GroupsListLabel.Text = "Groupes-liens. Liste/majuscule"
        Me.GroupsListLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupsNoColComboBox
        '
        Me.GroupsNoColComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GroupsNoColComboBox.FormattingEnabled = True
        Me.GroupsNoColComboBox.Location = New System.Drawing.Point(4, 169)
        Me.GroupsNoColComboBox.Name = "GroupsNoColComboBox"
        Me.GroupsNoColComboBox.Size = New System.Drawing.Size(168, 21)
        Me.GroupsNoColComboBox.TabIndex = 14
        '
        'GroupsNoColCheckBox
        '
        Me.GroupsNoColCheckBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupsNoColCheckBox.AutoEllipsis = True
        Me.GroupsNoColCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.GroupsNoColCheckBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GroupsNoColCheckBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupsNoColCheckBox.Location = New System.Drawing.Point(178, 169)
        Me.GroupsNoColCheckBox.Name = "GroupsNoColCheckBox"
        Me.GroupsNoColCheckBox.Size = New System.Drawing.Size(292, 24)
        Me.GroupsNoColCheckBox.TabIndex = 15
        Me.GroupsNoColCheckBox.Text = "Условие выбора № колонки"
        Me.GroupsNoColCheckBox.UseVisualStyleBackColor = True
        '
        'GroupsDescriptionLabel
        '
        Me.GroupsDescriptionLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupsDescriptionLabel.AutoEllipsis = True
        Me.GroupsDescriptionLabel.Location = New System.Drawing.Point(3, 196)
        Me.GroupsDescriptionLabel.Name = "GroupsDescriptionLabel"
        Me.GroupsDescriptionLabel.Size = New System.Drawing.Size(494, 20)
        Me.GroupsDescriptionLabel.TabIndex = 16
        Me.GroupsDescriptionLabel.Text = "Описание"
        Me.GroupsDescriptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupsNameTextBox
        '
        Me.GroupsNameTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupsNameTextBox.Location = New System.Drawing.Point(3, 218)
        Me.GroupsNameTextBox.MaxLength = 50
        Me.GroupsNameTextBox.Name = "GroupsNameTextBox"
        Me.GroupsNameTextBox.Size = New System.Drawing.Size(498, 20)
        Me.GroupsNameTextBox.TabIndex = 17
        '
        'GroupsNameContainsLabel
        '
        Me.GroupsNameContainsLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupsNameContainsLabel.AutoEllipsis = True
        Me.GroupsNameContainsLabel.Location = New System.Drawing.Point(3, 50)
        Me.GroupsNameContainsLabel.Name = "GroupsNameContainsLabel"
        Me.GroupsNameContainsLabel.Size = New System.Drawing.Size(300, 20)
        Me.GroupsNameContainsLabel.TabIndex = 6
        Me.GroupsNameContainsLabel.Text = "Название"
        Me.GroupsNameContainsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupsNameContainsMaskedTextBox
        '
        Me.GroupsNameContainsMaskedTextBox.Culture = New System.Globalization.CultureInfo("")
        Me.GroupsNameContainsMaskedTextBox.Location = New System.Drawing.Point(3, 72)
        Me.GroupsNameContainsMaskedTextBox.Mask = "CCCCCCCCCCCCCCCCCCCCCCCCCCCCCCCCCCCCCCCCCCCCCC"
        Me.GroupsNameContainsMaskedTextBox.Name = "GroupsNameContainsMaskedTextBox"
        Me.GroupsNameContainsMaskedTextBox.Size = New System.Drawing.Size(151, 20)
        Me.GroupsNameContainsMaskedTextBox.TabIndex = 7
        Me.GroupsNameContainsMaskedTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupsDescriptionContainsTextBox
        '
        Me.GroupsDescriptionContainsTextBox.AcceptsReturn = True
        Me.GroupsDescriptionContainsTextBox.AcceptsTab = True
        Me.GroupsDescriptionContainsTextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupsDescriptionContainsTextBox.Location = New System.Drawing.Point(3, 266)
        Me.GroupsDescriptionContainsTextBox.Multiline = True
        Me.GroupsDescriptionContainsTextBox.Name = "GroupsDescriptionContainsTextBox"
        Me.GroupsDescriptionContainsTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GroupsDescriptionContainsTextBox.Size = New System.Drawing.Size(498, 120)
        Me.GroupsDescriptionContainsTextBox.TabIndex = 19
        Me.GroupsDescriptionContainsTextBox.TabStop = False
        '
        'GroupsDescriptionContainsLabel
        '
        Me.GroupsDescriptionContainsLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupsDescriptionContainsLabel.AutoEllipsis = True
        Me.GroupsDescriptionContainsLabel.Location = New System.Drawing.Point(3, 243)
        Me.GroupsDescriptionContainsLabel.Name = "GroupsDescriptionContainsLabel"
        Me.GroupsDescriptionContainsLabel.Size = New System.Drawing.Size(498, 20)
        Me.GroupsDescriptionContainsLabel.TabIndex = 18
        Me.GroupsDescriptionContainsLabel.Text = "При отборе отсортировать по группам."
        Me.GroupsDescriptionContainsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupsFamilyButton
        '
        Me.GroupsFamilyButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupsFamilyButton.Location = New System.Drawing.Point(474, 23)
        Me.GroupsFamilyButton.Name = "GroupsFamilyButton"
        Me.GroupsFamilyButton.Size = New System.Drawing.Size(24, 23)
        Me.GroupsFamilyButton.TabIndex = 5
        Me.GroupsFamilyButton.TabStop = False
        Me.GroupsFamilyButton.UseVisualStyleBackColor = True
        '
        'GroupsTypeLabel
        '
        Me.GroupsTypeLabel.AutoEllipsis = True
        Me.GroupsTypeLabel.Location = New System.Drawing.Point(3, 98)
        Me.GroupsTypeLabel.Name = "GroupsTypeLabel"
        Me.GroupsTypeLabel.Size = New System.Drawing.Size(487, 20)
        Me.GroupsTypeLabel.TabIndex = 11
        Me.GroupsTypeLabel.Text = ""
        Me.GroupsTypeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupsCodeTextBox
        '
        Me.GroupsCodeTextBox.Location = New System.Drawing.Point(3, 24)
        Me.GroupsCodeTextBox.MaxLength = 40
        Me.GroupsCodeTextBox.Name = "GroupsCodeTextBox"
        Me.GroupsCodeTextBox.Size = New System.Drawing.Size(300, 20)
        Me.GroupsCodeTextBox.TabIndex = 2
        '
        'GroupsTypeComboBox
        '
        Me.GroupsTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GroupsTypeComboBox.FormattingEnabled = True
        Me.GroupsTypeComboBox.Location = New System.Drawing.Point(3, 120)
        Me.GroupsTypeComboBox.Name = "GroupsTypeComboBox"
        Me.GroupsTypeComboBox.Size = New System.Drawing.Size(168, 21)
        Me.GroupsTypeComboBox.TabIndex = 12
        '
        'GroupsFamilyComboBox
        '
        Me.GroupsFamilyComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupsFamilyComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GroupsFamilyComboBox.FormattingEnabled = True
        Me.GroupsFamilyComboBox.Location = New System.Drawing.Point(309, 24)
        Me.GroupsFamilyComboBox.MaxDropDownItems = 30
        Me.GroupsFamilyComboBox.Name = "GroupsFamilyComboBox"
        Me.GroupsFamilyComboBox.Size = New System.Drawing.Size(162, 21)
        Me.GroupsFamilyComboBox.TabIndex = 4
        '
        'GroupsFamilyLabel
        '
        Me.GroupsFamilyLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupsFamilyLabel.AutoEllipsis = True
        Me.GroupsFamilyLabel.Location = New System.Drawing.Point(309, 2)
        Me.GroupsFamilyLabel.Name = "GroupsFamilyLabel"
        Me.GroupsFamilyLabel.Size = New System.Drawing.Size(188, 20)
        Me.GroupsFamilyLabel.TabIndex = 3
        Me.GroupsFamilyLabel.Text = ""
        Me.GroupsFamilyLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupsCodeLabel
        '
        Me.GroupsCodeLabel.AutoEllipsis = True
        Me.GroupsCodeLabel.Location = New System.Drawing.Point(3, 2)
        Me.GroupsCodeLabel.Name = "GroupsCodeLabel"
        Me.GroupsCodeLabel.Size = New System.Drawing.Size(300, 20)
        Me.GroupsCodeLabel.TabIndex = 1
        Me.GroupsCodeLabel.Text = ""
        Me.GroupsCodeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPageSecurity
        '
        Me.TabPageSecurity.Controls.Add(Me.SecurityTypeComboBox)
        Me.TabPageSecurity.Controls.Add(Me.SecurityTypeLabel)
        Me.TabPageSecurity.Controls.Add(Me.SecurityNoSubjectComboBox)
        Me.TabPageSecurity.Controls.Add(Me.SecurityNoSubjectLabel)
        Me.TabPageSecurity.Controls.Add(Me.SecurityRessourceRadioTextBox)
        Me.TabPageSecurity.Controls.Add(Me.SecurityRessourceRadioLabel)
        Me.TabPageSecurity.Controls.Add(Me.SecurityTypeRadioLabel)
        Me.TabPageSecurity.Controls.Add(Me.SecurityNoRessourceComboBox)
        Me.TabPageSecurity.Controls.Add(Me.SecurityNoRessourceLabel)
        Me.TabPageSecurity.Controls.Add(Me.SecurityRessourceListButton)
        Me.TabPageSecurity.Controls.Add(Me.SecurityRessourceListComboBox)
        Me.TabPageSecurity.Controls.Add(Me.SecurityRessourceListTextBox)
        Me.TabPageSecurity.Controls.Add(Me.SecurityRessourceListLabel)
        Me.TabPageSecurity.Controls.Add(Me.SecurityRessourceComboBox)
        Me.TabPageSecurity.Controls.Add(Me.SecurityRessourceLabel)
        Me.TabPageSecurity.Controls.Add(Me.SecuritySubjectListButton)
        Me.TabPageSecurity.Controls.Add(Me.SecuritySubjectListComboBox)
        Me.TabPageSecurity.Controls.Add(Me.SecuritySubjectListTextBox)
        Me.TabPageSecurity.Controls.Add(Me.SecuritySubjectListLabel)
        Me.TabPageSecurity.Controls.Add(Me.SecurityOrderComboBox)
        Me.TabPageSecurity.Controls.Add(Me.SecurityOrderLabel)
        Me.TabPageSecurity.Controls.Add(Me.SecurityLevelLabel)
        Me.TabPageSecurity.Controls.Add(Me.SecurityLevelNumericUpDown)
        Me.TabPageSecurity.Controls.Add(Me.SecurityAmountLabel)
        Me.TabPageSecurity.Controls.Add(Me.SecurityAmountNumericUpDown)
        Me.TabPageSecurity.Controls.Add(Me.SecuritySubjectComboBox)
        Me.TabPageSecurity.Controls.Add(Me.SecuritySubjectLabel)
        Me.TabPageSecurity.Controls.Add(Me.SecurityTitleLabel)
        Me.MainHelpProvider.SetHelpKeyword(Me.TabPageSecurity, "05-secur_select_groupe.htm")
        Me.MainHelpProvider.SetHelpNavigator(Me.TabPageSecurity, System.Windows.Forms.HelpNavigator.Topic)
        Me.TabPageSecurity.Location = New System.Drawing.Point(4, 5)
        Me.TabPageSecurity.Name = "TabPageSecurity"
        Me.TabPageSecurity.Padding = New System.Windows.Forms.Padding(3)
        Me.MainHelpProvider.SetShowHelp(Me.TabPageSecurity, True)
        Me.TabPageSecurity.Size = New System.Drawing.Size(528, 392)
        Me.TabPageSecurity.TabIndex = 4
        Me.TabPageSecurity.UseVisualStyleBackColor = True
        '
        'SecurityTypeComboBox
        '
        Me.SecurityTypeComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecurityTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SecurityTypeComboBox.FormattingEnabled = True
        Me.SecurityTypeComboBox.Location = New System.Drawing.Point(257, 250)
        Me.SecurityTypeComboBox.Name = "SecurityTypeComboBox"
        Me.SecurityTypeComboBox.Size = New System.Drawing.Size(264, 21)
        Me.SecurityTypeComboBox.TabIndex = 20
        '
        'SecurityTypeLabel
        '
        Me.SecurityTypeLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecurityTypeLabel.AutoEllipsis = True
        Me.SecurityTypeLabel.Location = New System.Drawing.Point(20, 250)
        Me.SecurityTypeLabel.Name = "SecurityTypeLabel"
        Me.SecurityTypeLabel.Size = New System.Drawing.Size(231, 20)
        Me.SecurityTypeLabel.TabIndex = 19
        Me.SecurityTypeLabel.Text = "Тип сценария (пусто если не использован)"
        Me.SecurityTypeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SecurityNoSubjectComboBox
        '
        Me.SecurityNoSubjectComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecurityNoSubjectComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SecurityNoSubjectComboBox.FormattingEnabled = True
        Me.SecurityNoSubjectComboBox.Location = New System.Drawing.Point(206, 194)
        Me.SecurityNoSubjectComboBox.Name = "SecurityNoSubjectComboBox"
        Me.SecurityNoSubjectComboBox.Size = New System.Drawing.Size(315, 21)
        Me.SecurityNoSubjectComboBox.TabIndex = 16
        '
        'SecurityNoSubjectLabel
        '
        Me.SecurityNoSubjectLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecurityNoSubjectLabel.AutoEllipsis = True
        Me.SecurityNoSubjectLabel.Location = New System.Drawing.Point(3, 194)
        Me.SecurityNoSubjectLabel.Name = "SecurityNoSubjectLabel"
        Me.SecurityNoSubjectLabel.Size = New System.Drawing.Size(197, 20)
        Me.SecurityNoSubjectLabel.TabIndex = 15
        Me.SecurityNoSubjectLabel.Text = "Число используемых субъектов"
        Me.SecurityNoSubjectLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SecurityRessourceRadioTextBox
        '
        Me.SecurityRessourceRadioTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecurityRessourceRadioTextBox.Location = New System.Drawing.Point(400, 278)
        Me.SecurityRessourceRadioTextBox.Name = "SecurityRessourceRadioTextBox"
        Me.SecurityRessourceRadioTextBox.Size = New System.Drawing.Size(122, 20)
        Me.SecurityRessourceRadioTextBox.TabIndex = 22
        Me.SecurityRessourceRadioTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'SecurityRessourceRadioLabel
        '
        Me.SecurityRessourceRadioLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecurityRessourceRadioLabel.AutoEllipsis = True
        Me.SecurityRessourceRadioLabel.Location = New System.Drawing.Point(20, 278)
        Me.SecurityRessourceRadioLabel.Name = "SecurityRessourceRadioLabel"
        Me.SecurityRessourceRadioLabel.Size = New System.Drawing.Size(374, 20)
        Me.SecurityRessourceRadioLabel.TabIndex = 21
        Me.SecurityRessourceRadioLabel.Text = "Число доступных программ "
        Me.SecurityRessourceRadioLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SecurityTypeRadioLabel
        '
        Me.SecurityTypeRadioLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecurityTypeRadioLabel.AutoEllipsis = True
        Me.SecurityTypeRadioLabel.Location = New System.Drawing.Point(20, 149)
        Me.SecurityTypeRadioLabel.Name = "SecurityTypeRadioLabel"
        Me.SecurityTypeRadioLabel.Size = New System.Drawing.Size(502, 40)
        Me.SecurityTypeRadioLabel.TabIndex = 14
        Me.SecurityTypeRadioLabel.Text = "Число доступных типов сценария"
        '
        'SecurityNoRessourceComboBox
        '
        Me.SecurityNoRessourceComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecurityNoRessourceComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SecurityNoRessourceComboBox.FormattingEnabled = True
        Me.SecurityNoRessourceComboBox.Location = New System.Drawing.Point(257, 222)
        Me.SecurityNoRessourceComboBox.Name = "SecurityNoRessourceComboBox"
        Me.SecurityNoRessourceComboBox.Size = New System.Drawing.Size(264, 21)
        Me.SecurityNoRessourceComboBox.TabIndex = 18
        '
        'SecurityNoRessourceLabel
        '
        Me.SecurityNoRessourceLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecurityNoRessourceLabel.AutoEllipsis = True
        Me.SecurityNoRessourceLabel.Location = New System.Drawing.Point(20, 222)
        Me.SecurityNoRessourceLabel.Name = "SecurityNoRessourceLabel"
        Me.SecurityNoRessourceLabel.Size = New System.Drawing.Size(231, 20)
        Me.SecurityNoRessourceLabel.TabIndex = 17
        Me.SecurityNoRessourceLabel.Text = ""
        Me.SecurityNoRessourceLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SecurityRessourceListButton
        '
        Me.SecurityRessourceListButton.Location = New System.Drawing.Point(369, 120)
        Me.SecurityRessourceListButton.Name = "SecurityRessourceListButton"
        Me.SecurityRessourceListButton.Size = New System.Drawing.Size(24, 22)
        Me.SecurityRessourceListButton.TabIndex = 12
        Me.SecurityRessourceListButton.TabStop = False
        Me.SecurityRessourceListButton.UseVisualStyleBackColor = True
        '
        'SecurityRessourceListComboBox
        '
        Me.SecurityRessourceListComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SecurityRessourceListComboBox.FormattingEnabled = True
        Me.SecurityRessourceListComboBox.Location = New System.Drawing.Point(205, 121)
        Me.SecurityRessourceListComboBox.Name = "SecurityRessourceListComboBox"
        Me.SecurityRessourceListComboBox.Size = New System.Drawing.Size(158, 21)
        Me.SecurityRessourceListComboBox.TabIndex = 11
        Me.SecurityRessourceListComboBox.TabStop = False
        '
        'SecurityRessourceListTextBox
        '
        Me.SecurityRessourceListTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecurityRessourceListTextBox.Location = New System.Drawing.Point(400, 121)
        Me.SecurityRessourceListTextBox.Name = "SecurityRessourceListTextBox"
        Me.SecurityRessourceListTextBox.Size = New System.Drawing.Size(122, 20)
        Me.SecurityRessourceListTextBox.TabIndex = 13
        Me.SecurityRessourceListTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'SecurityRessourceListLabel
        '
        Me.SecurityRessourceListLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecurityRessourceListLabel.AutoEllipsis = True
        Me.SecurityRessourceListLabel.Location = New System.Drawing.Point(20, 120)
        Me.SecurityRessourceListLabel.Name = "SecurityRessourceListLabel"
        Me.SecurityRessourceListLabel.Size = New System.Drawing.Size(180, 20)
        Me.SecurityRessourceListLabel.TabIndex = 10
        Me.SecurityRessourceListLabel.Text = ""
        Me.SecurityRessourceListLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SecurityRessourceComboBox
        '
        Me.SecurityRessourceComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecurityRessourceComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SecurityRessourceComboBox.FormattingEnabled = True
        Me.SecurityRessourceComboBox.Location = New System.Drawing.Point(205, 93)
        Me.SecurityRessourceComboBox.Name = "SecurityRessourceComboBox"
        Me.SecurityRessourceComboBox.Size = New System.Drawing.Size(317, 21)
        Me.SecurityRessourceComboBox.TabIndex = 9
        '
        'SecurityRessourceLabel
        '
        Me.SecurityRessourceLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecurityRessourceLabel.AutoEllipsis = True
        Me.SecurityRessourceLabel.Location = New System.Drawing.Point(3, 93)
        Me.SecurityRessourceLabel.Name = "SecurityRessourceLabel"
        Me.SecurityRessourceLabel.Size = New System.Drawing.Size(197, 20)
        Me.SecurityRessourceLabel.TabIndex = 8
        Me.SecurityRessourceLabel.Text = ""
        Me.SecurityRessourceLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SecuritySubjectListButton
        '
        Me.SecuritySubjectListButton.Location = New System.Drawing.Point(370, 59)
        Me.SecuritySubjectListButton.Name = "SecuritySubjectListButton"
        Me.SecuritySubjectListButton.Size = New System.Drawing.Size(24, 22)
        Me.SecuritySubjectListButton.TabIndex = 6
        Me.SecuritySubjectListButton.TabStop = False
        Me.SecuritySubjectListButton.UseVisualStyleBackColor = True
        '
        'SecuritySubjectListComboBox
        '
        Me.SecuritySubjectListComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SecuritySubjectListComboBox.FormattingEnabled = True
        Me.SecuritySubjectListComboBox.Location = New System.Drawing.Point(206, 60)
        Me.SecuritySubjectListComboBox.Name = "SecuritySubjectListComboBox"
        Me.SecuritySubjectListComboBox.Size = New System.Drawing.Size(158, 21)
        Me.SecuritySubjectListComboBox.TabIndex = 5
        Me.SecuritySubjectListComboBox.TabStop = False
        '
        'SecuritySubjectListTextBox
        '
        Me.SecuritySubjectListTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecuritySubjectListTextBox.Location = New System.Drawing.Point(400, 60)
        Me.SecuritySubjectListTextBox.Name = "SecuritySubjectListTextBox"
        Me.SecuritySubjectListTextBox.Size = New System.Drawing.Size(122, 20)
        Me.SecuritySubjectListTextBox.TabIndex = 7
        Me.SecuritySubjectListTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'SecuritySubjectListLabel
        '
        Me.SecuritySubjectListLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecuritySubjectListLabel.AutoEllipsis = True
        Me.SecuritySubjectListLabel.Location = New System.Drawing.Point(20, 59)
        Me.SecuritySubjectListLabel.Name = "SecuritySubjectListLabel"
        Me.SecuritySubjectListLabel.Size = New System.Drawing.Size(180, 20)
        Me.SecuritySubjectListLabel.TabIndex = 4
        Me.SecuritySubjectListLabel.Text = ""
        Me.SecuritySubjectListLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SecurityOrderComboBox
        '
        Me.SecurityOrderComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecurityOrderComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SecurityOrderComboBox.FormattingEnabled = True
        Me.SecurityOrderComboBox.Location = New System.Drawing.Point(363, 340)
        Me.SecurityOrderComboBox.Name = "SecurityOrderComboBox"
        Me.SecurityOrderComboBox.Size = New System.Drawing.Size(160, 21)
        Me.SecurityOrderComboBox.TabIndex = 26
        '
        'SecurityOrderLabel
        '
        Me.SecurityOrderLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecurityOrderLabel.AutoEllipsis = True
        Me.SecurityOrderLabel.Location = New System.Drawing.Point(3, 340)
        Me.SecurityOrderLabel.Name = "SecurityOrderLabel"
        Me.SecurityOrderLabel.Size = New System.Drawing.Size(354, 20)
        Me.SecurityOrderLabel.TabIndex = 25
        Me.SecurityOrderLabel.Text = ""
        Me.SecurityOrderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SecurityLevelLabel
        '
        Me.SecurityLevelLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecurityLevelLabel.AutoEllipsis = True
        Me.SecurityLevelLabel.Location = New System.Drawing.Point(3, 367)
        Me.SecurityLevelLabel.Name = "SecurityLevelLabel"
        Me.SecurityLevelLabel.Size = New System.Drawing.Size(387, 20)
        Me.SecurityLevelLabel.TabIndex = 27
        Me.SecurityLevelLabel.Text = ""
        Me.SecurityLevelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SecurityLevelNumericUpDown
        '
        Me.SecurityLevelNumericUpDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecurityLevelNumericUpDown.Location = New System.Drawing.Point(400, 368)
        Me.SecurityLevelNumericUpDown.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.SecurityLevelNumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SecurityLevelNumericUpDown.Name = "SecurityLevelNumericUpDown"
        Me.SecurityLevelNumericUpDown.Size = New System.Drawing.Size(122, 20)
        Me.SecurityLevelNumericUpDown.TabIndex = 28
        Me.SecurityLevelNumericUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SecurityLevelNumericUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'SecurityAmountLabel
        '
        Me.SecurityAmountLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecurityAmountLabel.AutoEllipsis = True
        Me.SecurityAmountLabel.Location = New System.Drawing.Point(3, 313)
        Me.SecurityAmountLabel.Name = "SecurityAmountLabel"
        Me.SecurityAmountLabel.Size = New System.Drawing.Size(391, 20)
        Me.SecurityAmountLabel.TabIndex = 23
        Me.SecurityAmountLabel.Text = ""
        Me.SecurityAmountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SecurityAmountNumericUpDown
        '
        Me.SecurityAmountNumericUpDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecurityAmountNumericUpDown.Location = New System.Drawing.Point(400, 313)
        Me.SecurityAmountNumericUpDown.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.SecurityAmountNumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 851968})
        Me.SecurityAmountNumericUpDown.Name = "SecurityAmountNumericUpDown"
        Me.SecurityAmountNumericUpDown.Size = New System.Drawing.Size(122, 20)
        Me.SecurityAmountNumericUpDown.TabIndex = 24
        Me.SecurityAmountNumericUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SecurityAmountNumericUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'SecuritySubjectComboBox
        '
        Me.SecuritySubjectComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecuritySubjectComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SecuritySubjectComboBox.FormattingEnabled = True
        Me.SecuritySubjectComboBox.Location = New System.Drawing.Point(206, 32)
        Me.SecuritySubjectComboBox.Name = "SecuritySubjectComboBox"
        Me.SecuritySubjectComboBox.Size = New System.Drawing.Size(317, 21)
        Me.SecuritySubjectComboBox.TabIndex = 3
        '
        'SecuritySubjectLabel
        '
        Me.SecuritySubjectLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecuritySubjectLabel.AutoEllipsis = True
        Me.SecuritySubjectLabel.Location = New System.Drawing.Point(3, 32)
        Me.SecuritySubjectLabel.Name = "SecuritySubjectLabel"
        Me.SecuritySubjectLabel.Size = New System.Drawing.Size(197, 20)
        Me.SecuritySubjectLabel.TabIndex = 2
        Me.SecuritySubjectLabel.Text = ""
        Me.SecuritySubjectLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SecurityTitleLabel
        '
        Me.SecurityTitleLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecurityTitleLabel.AutoEllipsis = True
        Me.SecurityTitleLabel.Location = New System.Drawing.Point(3, 3)
        Me.SecurityTitleLabel.Name = "SecurityTitleLabel"
        Me.SecurityTitleLabel.Size = New System.Drawing.Size(523, 20)
        Me.SecurityTitleLabel.TabIndex = 1
        Me.SecurityTitleLabel.Text = ""
        Me.SecurityTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPageListGroup
        '
        Me.TabPageListGroup.Controls.Add(Me.GroupsGrid)
        Me.TabPageListGroup.Controls.Add(Me.GroupsToolStrip)
        Me.MainHelpProvider.SetHelpKeyword(Me.TabPageListGroup, "0502-safetyview.htm")
        Me.MainHelpProvider.SetHelpNavigator(Me.TabPageListGroup, System.Windows.Forms.HelpNavigator.Topic)
        Me.TabPageListGroup.Location = New System.Drawing.Point(4, 5)
        Me.TabPageListGroup.Name = "TabPageListGroup"
        Me.TabPageListGroup.Padding = New System.Windows.Forms.Padding(3)
        Me.MainHelpProvider.SetShowHelp(Me.TabPageListGroup, True)
        Me.TabPageListGroup.Size = New System.Drawing.Size(503, 392)
        Me.TabPageListGroup.TabIndex = 2
        Me.TabPageListGroup.UseVisualStyleBackColor = True
        '
        'GroupsGrid
        '
        Me.GroupsGrid.AllowUserToAddRows = False
        Me.GroupsGrid.AllowUserToDeleteRows = False
        Me.GroupsGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GroupsGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.GroupsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GroupsGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.idgroupecharge, Me.idgroupebase, Me.NOMGROUPE, Me.nocol, Me.DESCRIPTION_GROUPE, Me.GroupsLibelle})
        Me.GroupsGrid.ContextMenuStrip = Me.ContextMenuStripGroups
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GroupsGrid.DefaultCellStyle = DataGridViewCellStyle2
        Me.GroupsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupsGrid.Location = New System.Drawing.Point(3, 28)
        Me.GroupsGrid.Name = "GroupsGrid"
        Me.GroupsGrid.RowHeadersWidth = 21
        Me.GroupsGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.GroupsGrid.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GroupsGrid.Size = New System.Drawing.Size(497, 361)
        Me.GroupsGrid.TabIndex = 0
        '
        'idgroupecharge
        '
        Me.idgroupecharge.HeaderText = "idgroupecharge"
        Me.idgroupecharge.Name = "idgroupecharge"
        Me.idgroupecharge.ReadOnly = True
        Me.idgroupecharge.Visible = False
        '
        'idgroupebase
        '
        Me.idgroupebase.HeaderText = "idgroupebase"
        Me.idgroupebase.Name = "idgroupebase"
        Me.idgroupebase.ReadOnly = True
        Me.idgroupebase.Visible = False
        '
        'NOMGROUPE
        '
        Me.NOMGROUPE.HeaderText = "NOMGROUPE"
        Me.NOMGROUPE.Name = "NOMGROUPE"
        Me.NOMGROUPE.ReadOnly = True
        Me.NOMGROUPE.Width = 120
        '
        'nocol
        '
        Me.nocol.HeaderText = "nocol"
        Me.nocol.Name = "nocol"
        Me.nocol.ReadOnly = True
        Me.nocol.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.nocol.Width = 80
        '
        'DESCRIPTION_GROUPE
        '
        Me.DESCRIPTION_GROUPE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DESCRIPTION_GROUPE.HeaderText = "DESCRIPTION_GROUPE"
        Me.DESCRIPTION_GROUPE.Name = "DESCRIPTION_GROUPE"
        Me.DESCRIPTION_GROUPE.ReadOnly = True
        Me.DESCRIPTION_GROUPE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'GroupsLibelle
        '
        Me.GroupsLibelle.HeaderText = "GroupsLibelle"
        Me.GroupsLibelle.Name = "GroupsLibelle"
        Me.GroupsLibelle.ReadOnly = True
        Me.GroupsLibelle.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.GroupsLibelle.Width = 80
        '
        'ContextMenuStripGroups
        '
        Me.ContextMenuStripGroups.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectAllGroupsToolStripMenuItem, Me.ToolStripSeparator1, Me.GroupsResetUnusedFilterToolStripMenuItem, Me.GroupsResetFilterToolStripMenuItem})
        Me.ContextMenuStripGroups.Name = "ContextMenuStripGroups"
        Me.ContextMenuStripGroups.Size = New System.Drawing.Size(218, 76)
        '
        'SelectAllGroupsToolStripMenuItem
        '
        Me.SelectAllGroupsToolStripMenuItem.Name = "SelectAllGroupsToolStripMenuItem"
        Me.SelectAllGroupsToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.SelectAllGroupsToolStripMenuItem.Text = "Выбрать все Группы"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(214, 6)
        '
        'GroupsResetUnusedFilterToolStripMenuItem
        '
        Me.GroupsResetUnusedFilterToolStripMenuItem.Name = "GroupsResetUnusedFilterToolStripMenuItem"
        Me.GroupsResetUnusedFilterToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.GroupsResetUnusedFilterToolStripMenuItem.Text = "Инвертировать выбор"
        '
        'GroupsResetFilterToolStripMenuItem
        '
        Me.GroupsResetFilterToolStripMenuItem.Name = "GroupsResetFilterToolStripMenuItem"
        Me.GroupsResetFilterToolStripMenuItem.Size = New System.Drawing.Size(217, 22)
        Me.GroupsResetFilterToolStripMenuItem.Text = "Снять все отметки"
        '
        'GroupsToolStrip
        '
        Me.GroupsToolStrip.AutoSize = False
        Me.GroupsToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.GroupsToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GroupsResetFilterToolStripButton, Me.GroupsResetUnusedFilterToolStripButton})
        Me.GroupsToolStrip.Location = New System.Drawing.Point(3, 3)
        Me.GroupsToolStrip.Name = "GroupsToolStrip"
        Me.GroupsToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.GroupsToolStrip.Size = New System.Drawing.Size(497, 25)
        Me.GroupsToolStrip.TabIndex = 0
        '
        'GroupsResetFilterToolStripButton
        '
        Me.GroupsResetFilterToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.GroupsResetFilterToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GroupsResetFilterToolStripButton.Name = "GroupsResetFilterToolStripButton"
        Me.GroupsResetFilterToolStripButton.Size = New System.Drawing.Size(23, 22)
        '
        'GroupsResetUnusedFilterToolStripButton
        '
        Me.GroupsResetUnusedFilterToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.GroupsResetUnusedFilterToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GroupsResetUnusedFilterToolStripButton.Name = "GroupsResetUnusedFilterToolStripButton"
        Me.GroupsResetUnusedFilterToolStripButton.Size = New System.Drawing.Size(23, 22)
        '
        'TabPageFields
        '
        Me.TabPageFields.Controls.Add(Me.FieldsGrid)
        Me.TabPageFields.Controls.Add(Me.FieldsToolStrip)
        Me.MainHelpProvider.SetHelpKeyword(Me.TabPageFields, "0501-champs_select.htm")
        Me.MainHelpProvider.SetHelpNavigator(Me.TabPageFields, System.Windows.Forms.HelpNavigator.Topic)
        Me.TabPageFields.Location = New System.Drawing.Point(4, 5)
        Me.TabPageFields.Name = "TabPageFields"
        Me.TabPageFields.Padding = New System.Windows.Forms.Padding(3)
        Me.MainHelpProvider.SetShowHelp(Me.TabPageFields, True)
        Me.TabPageFields.Size = New System.Drawing.Size(503, 392)
        Me.TabPageFields.TabIndex = 6
        Me.TabPageFields.UseVisualStyleBackColor = True
        '
        'FieldsGrid
        '
        Me.FieldsGrid.AllowUserToAddRows = False
        Me.FieldsGrid.AllowUserToDeleteRows = False
        Me.FieldsGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FieldsGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.FieldsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FieldsGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FieldIdGroup, Me.FieldIdField, Me.FieldNoCol, Me.FieldLabel, Me.FieldGroup, Me.FieldName, Me.FieldType, Me.FieldSize})
        Me.FieldsGrid.ContextMenuStrip = Me.ContextMenuStripFields
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FieldsGrid.DefaultCellStyle = DataGridViewCellStyle4
        Me.FieldsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FieldsGrid.Location = New System.Drawing.Point(3, 28)
        Me.FieldsGrid.Name = "FieldsGrid"
        Me.FieldsGrid.RowHeadersWidth = 21
        Me.FieldsGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.FieldsGrid.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.FieldsGrid.Size = New System.Drawing.Size(497, 361)
        Me.FieldsGrid.TabIndex = 0
        '
        'FieldIdGroup
        '
        Me.FieldIdGroup.HeaderText = "FieldIdGroup"
        Me.FieldIdGroup.Name = "FieldIdGroup"
        Me.FieldIdGroup.ReadOnly = True
        Me.FieldIdGroup.Visible = False
        '
        'FieldIdField
        '
        Me.FieldIdField.HeaderText = "FieldIdField"
        Me.FieldIdField.Name = "FieldIdField"
        Me.FieldIdField.ReadOnly = True
        Me.FieldIdField.Visible = False
        '
        'FieldNoCol
        '
        Me.FieldNoCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.FieldNoCol.HeaderText = "FieldNoCol"
        Me.FieldNoCol.Name = "FieldNoCol"
        Me.FieldNoCol.ReadOnly = True
        Me.FieldNoCol.Width = 20
        '
        'FieldLabel
        '
        Me.FieldLabel.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.FieldLabel.HeaderText = "FieldLabel"
        Me.FieldLabel.Name = "FieldLabel"
        Me.FieldLabel.ReadOnly = True
        Me.FieldLabel.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FieldLabel.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.FieldLabel.Width = 89
        '
        'FieldGroup
        '
        Me.FieldGroup.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.FieldGroup.HeaderText = "FieldGroup"
        Me.FieldGroup.Name = "FieldGroup"
        Me.FieldGroup.ReadOnly = True
        Me.FieldGroup.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'FieldName
        '
        Me.FieldName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.FieldName.HeaderText = "FieldName"
        Me.FieldName.Name = "FieldName"
        Me.FieldName.ReadOnly = True
        Me.FieldName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.FieldName.Width = 75
        '
        'FieldType
        '
        Me.FieldType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.FieldType.HeaderText = "FieldType"
        Me.FieldType.Name = "FieldType"
        Me.FieldType.ReadOnly = True
        Me.FieldType.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.FieldType.Width = 75
        '
        'FieldSize
        '
        Me.FieldSize.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.FieldSize.HeaderText = "FieldSize"
        Me.FieldSize.Name = "FieldSize"
        Me.FieldSize.ReadOnly = True
        Me.FieldSize.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.FieldSize.Width = 84
        '
        'ContextMenuStripFields
        '
        Me.ContextMenuStripFields.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectAllFieldsToolStripMenuItem, Me.ToolStripSeparator2, Me.ResetUnusedFilterToolStripMenuItem, Me.ResetFilterToolStripMenuItem, Me.FieldsOptionToolStripMenuItem})
        Me.ContextMenuStripFields.Name = "ContextMenuStripGroups"
        Me.ContextMenuStripFields.Size = New System.Drawing.Size(224, 98)
        '
        'SelectAllFieldsToolStripMenuItem
        '
        Me.SelectAllFieldsToolStripMenuItem.Name = "SelectAllFieldsToolStripMenuItem"
        Me.SelectAllFieldsToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.SelectAllFieldsToolStripMenuItem.Text = "Выбрать все Поля"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(220, 6)
        '
        'ResetUnusedFilterToolStripMenuItem
        '
        Me.ResetUnusedFilterToolStripMenuItem.Name = "ResetUnusedFilterToolStripMenuItem"
        Me.ResetUnusedFilterToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.ResetUnusedFilterToolStripMenuItem.Text = "Инвертировать выбор"
        '
        'ResetFilterToolStripMenuItem
        '
        Me.ResetFilterToolStripMenuItem.Name = "ResetFilterToolStripMenuItem"
        Me.ResetFilterToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.ResetFilterToolStripMenuItem.Text = "Снять все отметки"
        '
        'FieldsOptionToolStripMenuItem
        '
        Me.FieldsOptionToolStripMenuItem.Name = "FieldsOptionToolStripMenuItem"
        Me.FieldsOptionToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.FieldsOptionToolStripMenuItem.Text = ""
        '
        'FieldsToolStrip
        '
        Me.FieldsToolStrip.AutoSize = False
        Me.FieldsToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.FieldsToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FieldsResetFilterToolStripButton, Me.FieldsResetUnusedFilterToolStripButton})
        Me.FieldsToolStrip.Location = New System.Drawing.Point(3, 3)
        Me.FieldsToolStrip.Name = "FieldsToolStrip"
        Me.FieldsToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.FieldsToolStrip.Size = New System.Drawing.Size(497, 25)
        Me.FieldsToolStrip.TabIndex = 0
        '
        'FieldsResetFilterToolStripButton
        '
        Me.FieldsResetFilterToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FieldsResetFilterToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FieldsResetFilterToolStripButton.Name = "FieldsResetFilterToolStripButton"
        Me.FieldsResetFilterToolStripButton.Size = New System.Drawing.Size(23, 22)
        '
        'FieldsResetUnusedFilterToolStripButton
        '
        Me.FieldsResetUnusedFilterToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FieldsResetUnusedFilterToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FieldsResetUnusedFilterToolStripButton.Name = "FieldsResetUnusedFilterToolStripButton"
        Me.FieldsResetUnusedFilterToolStripButton.Size = New System.Drawing.Size(23, 22)
        '
        'TabPageGroupsTree
        '
        Me.TabPageGroupsTree.Controls.Add(Me.TreeGroupsView)
        Me.TabPageGroupsTree.Controls.Add(Me.TreeGroupsToolStrip)
        Me.MainHelpProvider.SetHelpKeyword(Me.TabPageGroupsTree, "0503-selectgroupedechampsarborescence.htm")
        Me.MainHelpProvider.SetHelpNavigator(Me.TabPageGroupsTree, System.Windows.Forms.HelpNavigator.Topic)
        Me.TabPageGroupsTree.Location = New System.Drawing.Point(4, 5)
        Me.TabPageGroupsTree.Name = "TabPageGroupsTree"
        Me.TabPageGroupsTree.Padding = New System.Windows.Forms.Padding(3)
        Me.MainHelpProvider.SetShowHelp(Me.TabPageGroupsTree, True)
        Me.TabPageGroupsTree.Size = New System.Drawing.Size(503, 392)
        Me.TabPageGroupsTree.TabIndex = 3
        Me.TabPageGroupsTree.UseVisualStyleBackColor = True
        '
        'TreeGroupsView
        '
        Me.TreeGroupsView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TreeGroupsView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeGroupsView.Location = New System.Drawing.Point(3, 28)
        Me.TreeGroupsView.Name = "TreeGroupsView"
        Me.TreeGroupsView.ShowPlusMinus = False
        Me.TreeGroupsView.Size = New System.Drawing.Size(497, 361)
        Me.TreeGroupsView.TabIndex = 1
        '
        'TreeGroupsToolStrip
        '
        Me.TreeGroupsToolStrip.AutoSize = False
        Me.TreeGroupsToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TreeGroupsToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TreeGroupsTextToolStripLabel, Me.TreeGroupsSelectAllToolStripButton, Me.TreeGroupsUnselectAllToolStripButton})
        Me.TreeGroupsToolStrip.Location = New System.Drawing.Point(3, 3)
        Me.TreeGroupsToolStrip.Name = "TreeGroupsToolStrip"
        Me.TreeGroupsToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.TreeGroupsToolStrip.Size = New System.Drawing.Size(497, 25)
        Me.TreeGroupsToolStrip.TabIndex = 1
        '
        'TreeGroupsTextToolStripLabel
        '
        Me.TreeGroupsTextToolStripLabel.Name = "TreeGroupsTextToolStripLabel"
        Me.TreeGroupsTextToolStripLabel.Size = New System.Drawing.Size(68, 22)
        Me.TreeGroupsTextToolStripLabel.Text = "Групп для"
        '
        'TreeGroupsSelectAllToolStripButton
        '
        Me.TreeGroupsSelectAllToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TreeGroupsSelectAllToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TreeGroupsSelectAllToolStripButton.Name = "TreeGroupsSelectAllToolStripButton"
        Me.TreeGroupsSelectAllToolStripButton.Size = New System.Drawing.Size(23, 22)
        '
        'TreeGroupsUnselectAllToolStripButton
        '
        Me.TreeGroupsUnselectAllToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TreeGroupsUnselectAllToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TreeGroupsUnselectAllToolStripButton.Name = "TreeGroupsUnselectAllToolStripButton"
        Me.TreeGroupsUnselectAllToolStripButton.Size = New System.Drawing.Size(23, 22)
        '
        'TabPageLevels
        '
        Me.TabPageLevels.Controls.Add(Me.LevelsThirdLabel)
        Me.TabPageLevels.Controls.Add(Me.LevelsThirdNumericUpDown)
        Me.TabPageLevels.Controls.Add(Me.LevelsSecondLabel)
        Me.TabPageLevels.Controls.Add(Me.LevelsSecondNumericUpDown)
        Me.TabPageLevels.Controls.Add(Me.LevelsTitleLabel)
        Me.TabPageLevels.Controls.Add(Me.LevelsFirstLabel)
        Me.TabPageLevels.Controls.Add(Me.LevelsFirstNumericUpDown)
        Me.MainHelpProvider.SetHelpKeyword(Me.TabPageLevels, "")
        Me.MainHelpProvider.SetHelpNavigator(Me.TabPageLevels, System.Windows.Forms.HelpNavigator.TopicId)
        Me.TabPageLevels.Location = New System.Drawing.Point(4, 5)
        Me.TabPageLevels.Name = "TabPageLevels"
        Me.TabPageLevels.Padding = New System.Windows.Forms.Padding(3)
        Me.MainHelpProvider.SetShowHelp(Me.TabPageLevels, True)
        Me.TabPageLevels.Size = New System.Drawing.Size(503, 392)
        Me.TabPageLevels.TabIndex = 5
        Me.TabPageLevels.UseVisualStyleBackColor = True
        '
        'LevelsThirdLabel
        '
        Me.LevelsThirdLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LevelsThirdLabel.AutoEllipsis = True
        Me.LevelsThirdLabel.Location = New System.Drawing.Point(3, 85)
        Me.LevelsThirdLabel.Name = "LevelsThirdLabel"
        Me.LevelsThirdLabel.Size = New System.Drawing.Size(423, 20)
        Me.LevelsThirdLabel.TabIndex = 11
        Me.LevelsThirdLabel.Text = ""
        Me.LevelsThirdLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LevelsThirdNumericUpDown
        '
        Me.LevelsThirdNumericUpDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LevelsThirdNumericUpDown.Location = New System.Drawing.Point(432, 85)
        Me.LevelsThirdNumericUpDown.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.LevelsThirdNumericUpDown.Name = "LevelsThirdNumericUpDown"
        Me.LevelsThirdNumericUpDown.Size = New System.Drawing.Size(66, 20)
        Me.LevelsThirdNumericUpDown.TabIndex = 12
        Me.LevelsThirdNumericUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.LevelsThirdNumericUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'LevelsSecondLabel
        '
        Me.LevelsSecondLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LevelsSecondLabel.AutoEllipsis = True
        Me.LevelsSecondLabel.Location = New System.Drawing.Point(3, 57)
        Me.LevelsSecondLabel.Name = "LevelsSecondLabel"
        Me.LevelsSecondLabel.Size = New System.Drawing.Size(423, 20)
        Me.LevelsSecondLabel.TabIndex = 9
        Me.LevelsSecondLabel.Text = ""
        Me.LevelsSecondLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LevelsSecondNumericUpDown
        '
        Me.LevelsSecondNumericUpDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LevelsSecondNumericUpDown.Location = New System.Drawing.Point(432, 57)
        Me.LevelsSecondNumericUpDown.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.LevelsSecondNumericUpDown.Name = "LevelsSecondNumericUpDown"
        Me.LevelsSecondNumericUpDown.Size = New System.Drawing.Size(66, 20)
        Me.LevelsSecondNumericUpDown.TabIndex = 10
        Me.LevelsSecondNumericUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.LevelsSecondNumericUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'LevelsTitleLabel
        '
        Me.LevelsTitleLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LevelsTitleLabel.AutoEllipsis = True
        Me.LevelsTitleLabel.Location = New System.Drawing.Point(3, 3)
        Me.LevelsTitleLabel.Name = "LevelsTitleLabel"
        Me.LevelsTitleLabel.Size = New System.Drawing.Size(494, 20)
        Me.LevelsTitleLabel.TabIndex = 6
        Me.LevelsTitleLabel.Text = ""
        Me.LevelsTitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LevelsFirstLabel
        '
        Me.LevelsFirstLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LevelsFirstLabel.AutoEllipsis = True
        Me.LevelsFirstLabel.Location = New System.Drawing.Point(3, 29)
        Me.LevelsFirstLabel.Name = "LevelsFirstLabel"
        Me.LevelsFirstLabel.Size = New System.Drawing.Size(423, 20)
        Me.LevelsFirstLabel.TabIndex = 7
        Me.LevelsFirstLabel.Text = ""
        Me.LevelsFirstLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LevelsFirstNumericUpDown
        '
        Me.LevelsFirstNumericUpDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LevelsFirstNumericUpDown.Location = New System.Drawing.Point(432, 29)
        Me.LevelsFirstNumericUpDown.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.LevelsFirstNumericUpDown.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.LevelsFirstNumericUpDown.Name = "LevelsFirstNumericUpDown"
        Me.LevelsFirstNumericUpDown.Size = New System.Drawing.Size(66, 20)
        Me.LevelsFirstNumericUpDown.TabIndex = 8
        Me.LevelsFirstNumericUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.LevelsFirstNumericUpDown.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'TabPageSecurityTree
        '
        Me.TabPageSecurityTree.Controls.Add(Me.MainDataGridSplitContainer)
        Me.MainHelpProvider.SetHelpKeyword(Me.TabPageSecurityTree, "0502-safetyview.htm")
        Me.MainHelpProvider.SetHelpNavigator(Me.TabPageSecurityTree, System.Windows.Forms.HelpNavigator.Topic)
        Me.TabPageSecurityTree.Location = New System.Drawing.Point(4, 5)
        Me.TabPageSecurityTree.Name = "TabPageSecurityTree"
        Me.TabPageSecurityTree.Padding = New System.Windows.Forms.Padding(3)
        Me.MainHelpProvider.SetShowHelp(Me.TabPageSecurityTree, True)
        Me.TabPageSecurityTree.Size = New System.Drawing.Size(503, 392)
        Me.TabPageSecurityTree.TabIndex = 7
        Me.TabPageSecurityTree.UseVisualStyleBackColor = True
        '
        'MainDataGridSplitContainer
        '
        Me.MainDataGridSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainDataGridSplitContainer.Location = New System.Drawing.Point(3, 3)
        Me.MainDataGridSplitContainer.Name = "MainDataGridSplitContainer"
        '
        'MainDataGridSplitContainer.Panel1
        '
        Me.MainDataGridSplitContainer.Panel1.Controls.Add(Me.GroupsListDataGridView)
        Me.MainDataGridSplitContainer.Panel1.Controls.Add(Me.GroupsListToolStrip)
        '
        'MainDataGridSplitContainer.Panel2
        '
        Me.MainDataGridSplitContainer.Panel2.Controls.Add(Me.SecurityViewTreeView)
        Me.MainDataGridSplitContainer.Panel2.Controls.Add(Me.GroupsListSecurityTreeViewToolStrip)
        Me.MainDataGridSplitContainer.Size = New System.Drawing.Size(497, 386)
        Me.MainDataGridSplitContainer.SplitterDistance = 249
        Me.MainDataGridSplitContainer.TabIndex = 1
        '
        'GroupsListDataGridView
        '
        Me.GroupsListDataGridView.AllowUserToAddRows = False
        Me.GroupsListDataGridView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GroupsListDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GroupsListDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.GroupListIdGroup, Me.GroupListCodeGroup, Me.GroupListLabelGroup})
        Me.GroupsListDataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupsListDataGridView.Location = New System.Drawing.Point(0, 25)
        Me.GroupsListDataGridView.Name = "GroupsListDataGridView"
        Me.GroupsListDataGridView.RowHeadersWidth = 21
        Me.GroupsListDataGridView.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.GroupsListDataGridView.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GroupsListDataGridView.Size = New System.Drawing.Size(249, 361)
        Me.GroupsListDataGridView.TabIndex = 3
        '
        'GroupListIdGroup
        '
        Me.GroupListIdGroup.HeaderText = "GroupListIdGroup"
        Me.GroupListIdGroup.Name = "GroupListIdGroup"
        Me.GroupListIdGroup.ReadOnly = True
        Me.GroupListIdGroup.Visible = False
        '
        'GroupListCodeGroup
        '
        Me.GroupListCodeGroup.HeaderText = "GroupListCodeGroup"
        Me.GroupListCodeGroup.Name = "GroupListCodeGroup"
        Me.GroupListCodeGroup.ReadOnly = True
        Me.GroupListCodeGroup.Visible = False
        '
        'GroupListLabelGroup
        '
        Me.GroupListLabelGroup.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.GroupListLabelGroup.HeaderText = "GroupListLabelGroup"
        Me.GroupListLabelGroup.Name = "GroupListLabelGroup"
        Me.GroupListLabelGroup.ReadOnly = True
        Me.GroupListLabelGroup.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'GroupsListToolStrip
        '
        Me.GroupsListToolStrip.AutoSize = False
        Me.GroupsListToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.GroupsListToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GroupsListRefreshButton, Me.GroupsListRemoveButton})
        Me.GroupsListToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.GroupsListToolStrip.Name = "GroupsListToolStrip"
        Me.GroupsListToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.GroupsListToolStrip.Size = New System.Drawing.Size(249, 25)
        Me.GroupsListToolStrip.TabIndex = 3
        '
        'GroupsListRefreshButton
        '
        Me.GroupsListRefreshButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.GroupsListRefreshButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GroupsListRefreshButton.Name = "GroupsListRefreshButton"
        Me.GroupsListRefreshButton.Size = New System.Drawing.Size(23, 22)
        '
        'GroupsListRemoveButton
        '
        Me.GroupsListRemoveButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.GroupsListRemoveButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GroupsListRemoveButton.Name = "GroupsListRemoveButton"
        Me.GroupsListRemoveButton.Size = New System.Drawing.Size(23, 22)
        '
        'SecurityViewTreeView
        '
        Me.SecurityViewTreeView.ContextMenuStrip = Me.SelectListContextMenu
        Me.SecurityViewTreeView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SecurityViewTreeView.HideSelection = False
        Me.SecurityViewTreeView.Location = New System.Drawing.Point(0, 25)
        Me.SecurityViewTreeView.Name = "SecurityViewTreeView"
        Me.SecurityViewTreeView.ShowLines = False
        Me.SecurityViewTreeView.Size = New System.Drawing.Size(244, 361)
        Me.SecurityViewTreeView.TabIndex = 1
        '
        'SelectListContextMenu
        '
        Me.SelectListContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MoveGroupsListToolStripMenuItem, Me.ToolStripSeparator5, Me.MoveRessourceGroupsListToolStripMenuItem, Me.MoveSubjectGroupsListToolStripMenuItem, Me.ToolStripSeparator6, Me.MoveAllSubjectGroupsListToolStripMenuItem, Me.MoveGroupsListToSecurityTreeViewToolStirp, Me.SecurityViewOptionToolStripMenuItem, Me.SecurityViewLastToolStripMenuItem})
        Me.SelectListContextMenu.Name = "SharedToolBarsSplitContainer"
        Me.SelectListContextMenu.Size = New System.Drawing.Size(408, 170)
        '
        'MoveGroupsListToolStripMenuItem
        '
        Me.MoveGroupsListToolStripMenuItem.Name = "MoveGroupsListToolStripMenuItem"
        Me.MoveGroupsListToolStripMenuItem.Size = New System.Drawing.Size(407, 22)
        Me.MoveGroupsListToolStripMenuItem.Text = "Сделать элементом дерева на всех Программах"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(404, 6)
        '
        'MoveRessourceGroupsListToolStripMenuItem
        '
        Me.MoveRessourceGroupsListToolStripMenuItem.Name = "MoveRessourceGroupsListToolStripMenuItem"
        Me.MoveRessourceGroupsListToolStripMenuItem.Size = New System.Drawing.Size(407, 22)
        Me.MoveRessourceGroupsListToolStripMenuItem.Text = "Сделать элементом дерева на отбираемых Программах "
        '
        'MoveSubjectGroupsListToolStripMenuItem
        '
        Me.MoveSubjectGroupsListToolStripMenuItem.Name = "MoveSubjectGroupsListToolStripMenuItem"
        Me.MoveSubjectGroupsListToolStripMenuItem.Size = New System.Drawing.Size(407, 22)
        Me.MoveSubjectGroupsListToolStripMenuItem.Text = "Сделать элементом дерева на выбранных субъектах"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(404, 6)
        '
        'MoveAllSubjectGroupsListToolStripMenuItem
        '
        Me.MoveAllSubjectGroupsListToolStripMenuItem.Name = "MoveAllSubjectGroupsListToolStripMenuItem"
        Me.MoveAllSubjectGroupsListToolStripMenuItem.Size = New System.Drawing.Size(407, 22)
        Me.MoveAllSubjectGroupsListToolStripMenuItem.Text = "Сделать элементом дерева на всех субъектах"
        '
        'MoveGroupsListToSecurityTreeViewToolStirp
        '
        Me.MoveGroupsListToSecurityTreeViewToolStirp.Name = "MoveGroupsListToSecurityTreeViewToolStirp"
        Me.MoveGroupsListToSecurityTreeViewToolStirp.Size = New System.Drawing.Size(407, 22)
        Me.MoveGroupsListToSecurityTreeViewToolStirp.Text = "Security"
        '
        'SecurityViewOptionToolStripMenuItem
        '
        Me.SecurityViewOptionToolStripMenuItem.Name = "SecurityViewOptionToolStripMenuItem"
        Me.SecurityViewOptionToolStripMenuItem.Size = New System.Drawing.Size(407, 22)
        Me.SecurityViewOptionToolStripMenuItem.Text = ""
        '
        'SecurityViewLastToolStripMenuItem
        '
        Me.SecurityViewLastToolStripMenuItem.Name = "SecurityViewLastToolStripMenuItem"
        Me.SecurityViewLastToolStripMenuItem.Size = New System.Drawing.Size(407, 22)
        Me.SecurityViewLastToolStripMenuItem.Text = ""
        '
        'GroupsListSecurityTreeViewToolStrip
        '
        Me.GroupsListSecurityTreeViewToolStrip.AutoSize = False
        Me.GroupsListSecurityTreeViewToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.GroupsListSecurityTreeViewToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GroupsListSecurityAllToolStripButton, Me.GroupsListSecurityToolStripButton, Me.GroupsListSubjectToolStripButton, Me.GroupsListRessourceToolStripButton, Me.GroupsListOtherToolStripButton})
        Me.GroupsListSecurityTreeViewToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.GroupsListSecurityTreeViewToolStrip.Name = "GroupsListSecurityTreeViewToolStrip"
        Me.GroupsListSecurityTreeViewToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.GroupsListSecurityTreeViewToolStrip.Size = New System.Drawing.Size(244, 25)
        Me.GroupsListSecurityTreeViewToolStrip.TabIndex = 3
        '
        'GroupsListSecurityAllToolStripButton
        '
        Me.GroupsListSecurityAllToolStripButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.GroupsListSecurityAllToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.GroupsListSecurityAllToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GroupsListSecurityAllToolStripButton.Name = "GroupsListSecurityAllToolStripButton"
        Me.GroupsListSecurityAllToolStripButton.Size = New System.Drawing.Size(23, 22)
        '
        'GroupsListSecurityToolStripButton
        '
        Me.GroupsListSecurityToolStripButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.GroupsListSecurityToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.GroupsListSecurityToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GroupsListSecurityToolStripButton.Name = "GroupsListSecurityToolStripButton"
        Me.GroupsListSecurityToolStripButton.Size = New System.Drawing.Size(23, 22)
        '
        'GroupsListSubjectToolStripButton
        '
        Me.GroupsListSubjectToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.GroupsListSubjectToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GroupsListSubjectToolStripButton.Name = "GroupsListSubjectToolStripButton"
        Me.GroupsListSubjectToolStripButton.Size = New System.Drawing.Size(23, 22)
        '
        'GroupsListRessourceToolStripButton
        '
        Me.GroupsListRessourceToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.GroupsListRessourceToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GroupsListRessourceToolStripButton.Name = "GroupsListRessourceToolStripButton"
        Me.GroupsListRessourceToolStripButton.Size = New System.Drawing.Size(23, 22)
        '
        'GroupsListOtherToolStripButton
        '
        Me.GroupsListOtherToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.GroupsListOtherToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GroupsListOtherToolStripButton.Name = "GroupsListOtherToolStripButton"
        Me.GroupsListOtherToolStripButton.Size = New System.Drawing.Size(23, 22)
        '
        'TreeGroupsBodySplitContainer
        '
        Me.TreeGroupsBodySplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeGroupsBodySplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.TreeGroupsBodySplitContainer.IsSplitterFixed = True
        Me.TreeGroupsBodySplitContainer.Location = New System.Drawing.Point(10, 10)
        Me.TreeGroupsBodySplitContainer.Name = "TreeGroupsBodySplitContainer"
        Me.TreeGroupsBodySplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'TreeGroupsBodySplitContainer.Panel1
        '
        Me.TreeGroupsBodySplitContainer.Panel1.Controls.Add(Me.GroupsTreeSplitContainer)
        Me.TreeGroupsBodySplitContainer.Panel1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
        '
        'TreeGroupsBodySplitContainer.Panel2
        '
        Me.TreeGroupsBodySplitContainer.Panel2.Controls.Add(Me.SecurityListButton)
        Me.TreeGroupsBodySplitContainer.Panel2.Controls.Add(Me.SecurityFilterButton)
        Me.TreeGroupsBodySplitContainer.Size = New System.Drawing.Size(734, 442)
        Me.TreeGroupsBodySplitContainer.SplitterDistance = 411
        Me.TreeGroupsBodySplitContainer.TabIndex = 5
        '
        'GroupsTreeSplitContainer
        '
        Me.GroupsTreeSplitContainer.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GroupsTreeSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupsTreeSplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.GroupsTreeSplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.GroupsTreeSplitContainer.Name = "GroupsTreeSplitContainer"
        '
        'GroupsTreeSplitContainer.Panel1
        '
        Me.GroupsTreeSplitContainer.Panel1.Controls.Add(Me.GroupsTreeView)
        '
        'GroupsTreeSplitContainer.Panel2
        '
        Me.GroupsTreeSplitContainer.Panel2.Controls.Add(Me.TabControl1)
        Me.GroupsTreeSplitContainer.Size = New System.Drawing.Size(734, 405)
        Me.GroupsTreeSplitContainer.SplitterDistance = 190
        Me.GroupsTreeSplitContainer.TabIndex = 0
        '
        'GroupsTreeView
        '
        Me.GroupsTreeView.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.GroupsTreeView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupsTreeView.HideSelection = False
        Me.GroupsTreeView.Location = New System.Drawing.Point(0, 0)
        Me.GroupsTreeView.Name = "GroupsTreeView"
        Me.GroupsTreeView.Size = New System.Drawing.Size(186, 401)
        Me.GroupsTreeView.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TabControl1.Controls.Add(Me.TabPageGroups)
        Me.TabControl1.Controls.Add(Me.TabPageSecurity)
        Me.TabControl1.Controls.Add(Me.TabPageListGroup)
        Me.TabControl1.Controls.Add(Me.TabPageFields)
        Me.TabControl1.Controls.Add(Me.TabPageGroupsTree)
        Me.TabControl1.Controls.Add(Me.TabPageSecurityTree)
        Me.TabControl1.Controls.Add(Me.TabPageLevels)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.ItemSize = New System.Drawing.Size(0, 1)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(0)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(536, 401)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 1
        Me.TabControl1.TabStop = False
        '
        'SecurityListButton
        '
        Me.SecurityListButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecurityListButton.Location = New System.Drawing.Point(539, 0)
        Me.SecurityListButton.Name = "SecurityListButton"
        Me.SecurityListButton.Size = New System.Drawing.Size(94, 25)
        Me.SecurityListButton.TabIndex = 16
        Me.SecurityListButton.Text = "Перечисление"
        '
        'SecurityFilterButton
        '
        Me.SecurityFilterButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SecurityFilterButton.Location = New System.Drawing.Point(639, 0)
        Me.SecurityFilterButton.Name = "SecurityFilterButton"
        Me.SecurityFilterButton.Size = New System.Drawing.Size(94, 25)
        Me.SecurityFilterButton.TabIndex = 17
        Me.SecurityFilterButton.Text = "Фильтрация"
        '
        'F_S
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(754, 462)
        Me.Controls.Add(Me.TreeGroupsBodySplitContainer)
        Me.MainHelpProvider.SetHelpKeyword(Me, "0500-selectionFiltration.htm")
        Me.MainHelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "F_S"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.MainHelpProvider.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TabPageGroups.ResumeLayout(False)
        Me.TabPageGroups.PerformLayout()
        Me.TabPageSecurity.ResumeLayout(False)
        Me.TabPageSecurity.PerformLayout()
        CType(Me.SecurityLevelNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SecurityAmountNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageListGroup.ResumeLayout(False)
        CType(Me.GroupsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStripGroups.ResumeLayout(False)
        Me.GroupsToolStrip.ResumeLayout(False)
        Me.GroupsToolStrip.PerformLayout()
        Me.TabPageFields.ResumeLayout(False)
        CType(Me.FieldsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStripFields.ResumeLayout(False)
        Me.FieldsToolStrip.ResumeLayout(False)
        Me.FieldsToolStrip.PerformLayout()
        Me.TabPageGroupsTree.ResumeLayout(False)
        Me.TreeGroupsToolStrip.ResumeLayout(False)
        Me.TreeGroupsToolStrip.PerformLayout()
        Me.TabPageLevels.ResumeLayout(False)
        CType(Me.LevelsThirdNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LevelsSecondNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LevelsFirstNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageSecurityTree.ResumeLayout(False)
        Me.MainDataGridSplitContainer.Panel1.ResumeLayout(False)
        Me.MainDataGridSplitContainer.Panel2.ResumeLayout(False)
        CType(Me.MainDataGridSplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainDataGridSplitContainer.ResumeLayout(False)
        CType(Me.GroupsListDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupsListToolStrip.ResumeLayout(False)
        Me.GroupsListToolStrip.PerformLayout()
        Me.SelectListContextMenu.ResumeLayout(False)
        Me.GroupsListSecurityTreeViewToolStrip.ResumeLayout(False)
        Me.GroupsListSecurityTreeViewToolStrip.PerformLayout()
        Me.TreeGroupsBodySplitContainer.Panel1.ResumeLayout(False)
        Me.TreeGroupsBodySplitContainer.Panel2.ResumeLayout(False)
        CType(Me.TreeGroupsBodySplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TreeGroupsBodySplitContainer.ResumeLayout(False)
        Me.GroupsTreeSplitContainer.Panel1.ResumeLayout(False)
        Me.GroupsTreeSplitContainer.Panel2.ResumeLayout(False)
        CType(Me.GroupsTreeSplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupsTreeSplitContainer.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainHelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents TabPageGroups As System.Windows.Forms.TabPage
    Friend WithEvents GroupsNameLabel As System.Windows.Forms.Label
    Friend WithEvents GroupsListButton As System.Windows.Forms.Button
    Friend WithEvents GroupsListComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents GroupsListLabel As System.Windows.Forms.Label
    Friend WithEvents GroupsNoColComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents GroupsNoColCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupsDescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents GroupsNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GroupsNameContainsLabel As System.Windows.Forms.Label
    Friend WithEvents GroupsNameContainsMaskedTextBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents GroupsDescriptionContainsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GroupsDescriptionContainsLabel As System.Windows.Forms.Label
    Friend WithEvents GroupsFamilyButton As System.Windows.Forms.Button
    Friend WithEvents GroupsTypeLabel As System.Windows.Forms.Label
    Friend WithEvents GroupsCodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GroupsTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents GroupsFamilyComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents GroupsFamilyLabel As System.Windows.Forms.Label
    Friend WithEvents GroupsCodeLabel As System.Windows.Forms.Label
    Friend WithEvents TabPageSecurity As System.Windows.Forms.TabPage
    Friend WithEvents SecurityTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SecurityTypeLabel As System.Windows.Forms.Label
    Friend WithEvents SecurityNoSubjectComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SecurityNoSubjectLabel As System.Windows.Forms.Label
    Friend WithEvents SecurityRessourceRadioTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SecurityRessourceRadioLabel As System.Windows.Forms.Label
    Friend WithEvents SecurityTypeRadioLabel As System.Windows.Forms.Label
    Friend WithEvents SecurityNoRessourceComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SecurityNoRessourceLabel As System.Windows.Forms.Label
    Friend WithEvents SecurityRessourceListButton As System.Windows.Forms.Button
    Friend WithEvents SecurityRessourceListComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SecurityRessourceListTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SecurityRessourceListLabel As System.Windows.Forms.Label
    Friend WithEvents SecurityRessourceComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SecurityRessourceLabel As System.Windows.Forms.Label
    Friend WithEvents SecuritySubjectListButton As System.Windows.Forms.Button
    Friend WithEvents SecuritySubjectListComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SecuritySubjectListTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SecuritySubjectListLabel As System.Windows.Forms.Label
    Friend WithEvents SecurityOrderComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SecurityOrderLabel As System.Windows.Forms.Label
    Friend WithEvents SecurityLevelLabel As System.Windows.Forms.Label
    Friend WithEvents SecurityLevelNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents SecurityAmountLabel As System.Windows.Forms.Label
    Friend WithEvents SecurityAmountNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents SecuritySubjectComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SecuritySubjectLabel As System.Windows.Forms.Label
    Friend WithEvents SecurityTitleLabel As System.Windows.Forms.Label
    Friend WithEvents TabPageListGroup As System.Windows.Forms.TabPage
    Friend WithEvents GroupsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents idgroupecharge As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents idgroupebase As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NOMGROUPE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents nocol As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DESCRIPTION_GROUPE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupsLibelle As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ContextMenuStripGroups As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SelectAllGroupsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GroupsResetUnusedFilterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupsResetFilterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupsToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents GroupsResetFilterToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupsResetUnusedFilterToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents TabPageFields As System.Windows.Forms.TabPage
    Friend WithEvents FieldsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents FieldIdGroup As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FieldIdField As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FieldNoCol As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents FieldLabel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FieldGroup As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FieldName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FieldType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FieldSize As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ContextMenuStripFields As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SelectAllFieldsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ResetUnusedFilterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResetFilterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FieldsOptionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FieldsToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents FieldsResetFilterToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents FieldsResetUnusedFilterToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents TabPageGroupsTree As System.Windows.Forms.TabPage
    Friend WithEvents TreeGroupsView As GesFineClass.BufferedTreeView
    Friend WithEvents TreeGroupsToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents TreeGroupsTextToolStripLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TreeGroupsSelectAllToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents TreeGroupsUnselectAllToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents TabPageLevels As System.Windows.Forms.TabPage
    Friend WithEvents LevelsThirdLabel As System.Windows.Forms.Label
    Friend WithEvents LevelsThirdNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents LevelsSecondLabel As System.Windows.Forms.Label
    Friend WithEvents LevelsSecondNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents LevelsTitleLabel As System.Windows.Forms.Label
    Friend WithEvents LevelsFirstLabel As System.Windows.Forms.Label
    Friend WithEvents LevelsFirstNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents TabPageSecurityTree As System.Windows.Forms.TabPage
    Friend WithEvents MainDataGridSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupsListDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents GroupListIdGroup As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupListCodeGroup As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupListLabelGroup As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupsListToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents GroupsListRefreshButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupsListRemoveButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SecurityViewTreeView As GesFineClass.BufferedTreeView
    Friend WithEvents SelectListContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MoveGroupsListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MoveRessourceGroupsListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveSubjectGroupsListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MoveAllSubjectGroupsListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveGroupsListToSecurityTreeViewToolStirp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecurityViewOptionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecurityViewLastToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupsListSecurityTreeViewToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents GroupsListSecurityAllToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupsListSecurityToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupsListSubjectToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupsListRessourceToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupsListOtherToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents TreeGroupsBodySplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupsTreeSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupsTreeView As GesFineClass.BufferedTreeView
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents SecurityListButton As System.Windows.Forms.Button
    Friend WithEvents SecurityFilterButton As System.Windows.Forms.Button
End Class
