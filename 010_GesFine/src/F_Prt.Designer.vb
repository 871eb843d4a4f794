<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Prt
    Inherits System.Windows.Forms.Form

    'Form overrides Dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.ProfileTree = New GesFineClass.BufferedTreeView()
        Me.MainSplit = New System.Windows.Forms.SplitContainer()
        Me.ProfileListSplit = New System.Windows.Forms.SplitContainer()
        Me.ProfileSplit = New System.Windows.Forms.SplitContainer()
        Me.ProfileLabel = New System.Windows.Forms.Label()
        Me.ProfileToolStrip = New System.Windows.Forms.ToolStrip()
        Me.AddProfileButton = New System.Windows.Forms.ToolStripButton()
        Me.DeleteProfileButton = New System.Windows.Forms.ToolStripButton()
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer()
        Me.PrintedColumnsSplit = New System.Windows.Forms.SplitContainer()
        Me.PrintedColumnsLabel = New System.Windows.Forms.Label()
        Me.PrintedColumnsGrid = New System.Windows.Forms.DataGridView()
        Me.PrintColumnNameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrintContentColumn = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.PrintWidthColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PrintIndexColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnButtonSplit = New System.Windows.Forms.SplitContainer()
        Me.DeselectColumnButton = New System.Windows.Forms.Button()
        Me.ColumnDownButton = New System.Windows.Forms.Button()
        Me.ColumnUpButton = New System.Windows.Forms.Button()
        Me.SelectColumnButton = New System.Windows.Forms.Button()
        Me.AvailableColumnsSplit = New System.Windows.Forms.SplitContainer()
        Me.AvailableColumnsLabel = New System.Windows.Forms.Label()
        Me.AvailableColumnsGrid = New System.Windows.Forms.DataGridView()
        Me.AvailableColumnNameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AvailableColumnIndexColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TopPanel = New System.Windows.Forms.Panel()
        Me.ColorGroup = New System.Windows.Forms.GroupBox()
        Me.HeaderBackColorButton = New System.Windows.Forms.Button()
        Me.Btn_ColorHeader = New System.Windows.Forms.Button()
        Me.TitleColorButton = New System.Windows.Forms.Button()
        Me.L_ColorHeaderBack = New System.Windows.Forms.Label()
        Me.HeaderColorLabel = New System.Windows.Forms.Label()
        Me.L_ColorTitle = New System.Windows.Forms.Label()
        Me.MarginGroup = New System.Windows.Forms.GroupBox()
        Me.BottomMarginBox = New System.Windows.Forms.NumericUpDown()
        Me.BottomMarginLabel = New System.Windows.Forms.Label()
        Me.TopMarginBox = New System.Windows.Forms.NumericUpDown()
        Me.RightMarginBox = New System.Windows.Forms.NumericUpDown()
        Me.TopMarginLabel = New System.Windows.Forms.Label()
        Me.RightMarginLabel = New System.Windows.Forms.Label()
        Me.LeftMarginBox = New System.Windows.Forms.NumericUpDown()
        Me.LeftMarginLabel = New System.Windows.Forms.Label()
        Me.OrientationGroup = New System.Windows.Forms.GroupBox()
        Me.PortraitRadio = New System.Windows.Forms.RadioButton()
        Me.LandscapeRadio = New System.Windows.Forms.RadioButton()
        Me.ScalingCheckBox = New System.Windows.Forms.CheckBox()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        CType(Me.MainSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainSplit.Panel1.SuspendLayout()
        Me.MainSplit.Panel2.SuspendLayout()
        Me.MainSplit.SuspendLayout()
        CType(Me.ProfileListSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ProfileListSplit.Panel1.SuspendLayout()
        Me.ProfileListSplit.Panel2.SuspendLayout()
        Me.ProfileListSplit.SuspendLayout()
        CType(Me.ProfileSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ProfileSplit.Panel1.SuspendLayout()
        Me.ProfileSplit.Panel2.SuspendLayout()
        Me.ProfileSplit.SuspendLayout()
        Me.ProfileToolStrip.SuspendLayout()
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer5.Panel1.SuspendLayout()
        Me.SplitContainer5.Panel2.SuspendLayout()
        Me.SplitContainer5.SuspendLayout()
        CType(Me.PrintedColumnsSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PrintedColumnsSplit.Panel1.SuspendLayout()
        Me.PrintedColumnsSplit.Panel2.SuspendLayout()
        Me.PrintedColumnsSplit.SuspendLayout()
        CType(Me.PrintedColumnsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColumnButtonSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ColumnButtonSplit.Panel1.SuspendLayout()
        Me.ColumnButtonSplit.Panel2.SuspendLayout()
        Me.ColumnButtonSplit.SuspendLayout()
        CType(Me.AvailableColumnsSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AvailableColumnsSplit.Panel1.SuspendLayout()
        Me.AvailableColumnsSplit.Panel2.SuspendLayout()
        Me.AvailableColumnsSplit.SuspendLayout()
        CType(Me.AvailableColumnsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TopPanel.SuspendLayout()
        Me.ColorGroup.SuspendLayout()
        Me.MarginGroup.SuspendLayout()
        CType(Me.BottomMarginBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopMarginBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RightMarginBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftMarginBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OrientationGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = ""
        '
        'ProfileTree
        '
        Me.ProfileTree.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ProfileTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProfileTree.HideSelection = False
        Me.ProfileTree.Location = New System.Drawing.Point(0, 0)
        Me.ProfileTree.Name = "ProfileTree"
        Me.ProfileTree.Size = New System.Drawing.Size(186, 347)
        Me.ProfileTree.TabIndex = 0
        '
        'MainSplit
        '
        Me.MainSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainSplit.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.MainSplit.IsSplitterFixed = True
        Me.MainSplit.Location = New System.Drawing.Point(10, 10)
        Me.MainSplit.Name = "MainSplit"
        Me.MainSplit.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'MainSplit.Panel1
        '
        Me.MainSplit.Panel1.Controls.Add(Me.ProfileListSplit)
        Me.MainSplit.Panel1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
        '
        'MainSplit.Panel2
        '
        Me.MainSplit.Panel2.Controls.Add(Me.SaveButton)
        Me.MainSplit.Panel2.Controls.Add(Me.CloseButton)
        Me.MainSplit.Size = New System.Drawing.Size(934, 442)
        Me.MainSplit.SplitterDistance = 409
        Me.MainSplit.TabIndex = 3
        '
        'ProfileListSplit
        '
        Me.ProfileListSplit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ProfileListSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProfileListSplit.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.ProfileListSplit.Location = New System.Drawing.Point(0, 0)
        Me.ProfileListSplit.Name = "ProfileListSplit"
        '
        'ProfileListSplit.Panel1
        '
        Me.ProfileListSplit.Panel1.Controls.Add(Me.ProfileSplit)
        '
        'ProfileListSplit.Panel2
        '
        Me.ProfileListSplit.Panel2.Controls.Add(Me.SplitContainer5)
        Me.ProfileListSplit.Panel2.Controls.Add(Me.TopPanel)
        Me.ProfileListSplit.Size = New System.Drawing.Size(934, 403)
        Me.ProfileListSplit.SplitterDistance = 190
        Me.ProfileListSplit.TabIndex = 0
        '
        'ProfileSplit
        '
        Me.ProfileSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProfileSplit.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.ProfileSplit.IsSplitterFixed = True
        Me.ProfileSplit.Location = New System.Drawing.Point(0, 0)
        Me.ProfileSplit.Name = "ProfileSplit"
        Me.ProfileSplit.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'ProfileSplit.Panel1
        '
        Me.ProfileSplit.Panel1.Controls.Add(Me.ProfileLabel)
        Me.ProfileSplit.Panel1.Controls.Add(Me.ProfileToolStrip)
        '
        'ProfileSplit.Panel2
        '
        Me.ProfileSplit.Panel2.Controls.Add(Me.ProfileTree)
        Me.ProfileSplit.Size = New System.Drawing.Size(186, 399)
        Me.ProfileSplit.SplitterDistance = 51
        Me.ProfileSplit.SplitterWidth = 1
        Me.ProfileSplit.TabIndex = 5
        Me.ProfileSplit.TabStop = False
        '
        'ProfileLabel
        '
        Me.ProfileLabel.AutoEllipsis = True
        Me.ProfileLabel.AutoSize = True
        Me.ProfileLabel.Location = New System.Drawing.Point(3, 6)
        Me.ProfileLabel.Name = "ProfileLabel"
        Me.ProfileLabel.Size = New System.Drawing.Size(41, 13)
        Me.ProfileLabel.TabIndex = 1
        Me.ProfileLabel.Text = "Profiles"
        '
        'ProfileToolStrip
        '
        Me.ProfileToolStrip.AutoSize = False
        Me.ProfileToolStrip.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ProfileToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ProfileToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddProfileButton, Me.DeleteProfileButton})
        Me.ProfileToolStrip.Location = New System.Drawing.Point(0, 26)
        Me.ProfileToolStrip.Name = "ProfileToolStrip"
        Me.ProfileToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ProfileToolStrip.Size = New System.Drawing.Size(186, 25)
        Me.ProfileToolStrip.TabIndex = 2
        '
        'AddProfileButton
        '
        Me.AddProfileButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddProfileButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddProfileButton.Name = "AddProfileButton"
        Me.AddProfileButton.Size = New System.Drawing.Size(23, 22)
        '
        'DeleteProfileButton
        '
        Me.DeleteProfileButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DeleteProfileButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DeleteProfileButton.Name = "DeleteProfileButton"
        Me.DeleteProfileButton.Size = New System.Drawing.Size(23, 22)
        '
        'SplitContainer5
        '
        Me.SplitContainer5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer5.Location = New System.Drawing.Point(0, 96)
        Me.SplitContainer5.Name = "SplitContainer5"
        '
        'SplitContainer5.Panel1
        '
        Me.SplitContainer5.Panel1.Controls.Add(Me.PrintedColumnsSplit)
        '
        'SplitContainer5.Panel2
        '
        Me.SplitContainer5.Panel2.Controls.Add(Me.ColumnButtonSplit)
        Me.SplitContainer5.Size = New System.Drawing.Size(736, 303)
        Me.SplitContainer5.SplitterDistance = 447
        Me.SplitContainer5.TabIndex = 2
        Me.SplitContainer5.TabStop = False
        '
        'PrintedColumnsSplit
        '
        Me.PrintedColumnsSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrintedColumnsSplit.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.PrintedColumnsSplit.IsSplitterFixed = True
        Me.PrintedColumnsSplit.Location = New System.Drawing.Point(0, 0)
        Me.PrintedColumnsSplit.Name = "PrintedColumnsSplit"
        Me.PrintedColumnsSplit.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'PrintedColumnsSplit.Panel1
        '
        Me.PrintedColumnsSplit.Panel1.Controls.Add(Me.PrintedColumnsLabel)
        '
        'PrintedColumnsSplit.Panel2
        '
        Me.PrintedColumnsSplit.Panel2.Controls.Add(Me.PrintedColumnsGrid)
        Me.PrintedColumnsSplit.Size = New System.Drawing.Size(447, 303)
        Me.PrintedColumnsSplit.SplitterDistance = 25
        Me.PrintedColumnsSplit.SplitterWidth = 1
        Me.PrintedColumnsSplit.TabIndex = 2
        '
        'PrintedColumnsLabel
        '
        Me.PrintedColumnsLabel.AutoEllipsis = True
        Me.PrintedColumnsLabel.AutoSize = True
        Me.PrintedColumnsLabel.Location = New System.Drawing.Point(11, 6)
        Me.PrintedColumnsLabel.Name = "PrintedColumnsLabel"
        Me.PrintedColumnsLabel.Size = New System.Drawing.Size(83, 13)
        Me.PrintedColumnsLabel.TabIndex = 1
        Me.PrintedColumnsLabel.Text = "Printed columns"
        '
        'PrintedColumnsGrid
        '
        Me.PrintedColumnsGrid.AllowUserToAddRows = False
        Me.PrintedColumnsGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PrintedColumnsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.PrintedColumnsGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PrintColumnNameColumn, Me.PrintContentColumn, Me.PrintWidthColumn, Me.PrintIndexColumn})
        Me.PrintedColumnsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PrintedColumnsGrid.Location = New System.Drawing.Point(0, 0)
        Me.PrintedColumnsGrid.Name = "PrintedColumnsGrid"
        Me.PrintedColumnsGrid.RowHeadersWidth = 21
        Me.PrintedColumnsGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.PrintedColumnsGrid.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.PrintedColumnsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.PrintedColumnsGrid.Size = New System.Drawing.Size(447, 277)
        Me.PrintedColumnsGrid.TabIndex = 3
        '
        'PrintColumnNameColumn
        '
        Me.PrintColumnNameColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.PrintColumnNameColumn.HeaderText = "PrintColumnNameColumn"
        Me.PrintColumnNameColumn.Name = "PrintColumnNameColumn"
        Me.PrintColumnNameColumn.ReadOnly = True
        Me.PrintColumnNameColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.PrintColumnNameColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'PrintContentColumn
        '
        Me.PrintContentColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.PrintContentColumn.HeaderText = "PrintContentColumn"
        Me.PrintContentColumn.Name = "PrintContentColumn"
        Me.PrintContentColumn.Width = 98
        '
        'PrintWidthColumn
        '
        Me.PrintWidthColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.PrintWidthColumn.HeaderText = "PrintWidthColumn"
        Me.PrintWidthColumn.Name = "PrintWidthColumn"
        Me.PrintWidthColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.PrintWidthColumn.Width = 89
        '
        'PrintIndexColumn
        '
        Me.PrintIndexColumn.HeaderText = "PrintIndexColumn"
        Me.PrintIndexColumn.Name = "PrintIndexColumn"
        Me.PrintIndexColumn.Visible = False
        '
        'ColumnButtonSplit
        '
        Me.ColumnButtonSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ColumnButtonSplit.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.ColumnButtonSplit.IsSplitterFixed = True
        Me.ColumnButtonSplit.Location = New System.Drawing.Point(0, 0)
        Me.ColumnButtonSplit.Name = "ColumnButtonSplit"
        '
        'ColumnButtonSplit.Panel1
        '
        Me.ColumnButtonSplit.Panel1.Controls.Add(Me.DeselectColumnButton)
        Me.ColumnButtonSplit.Panel1.Controls.Add(Me.ColumnDownButton)
        Me.ColumnButtonSplit.Panel1.Controls.Add(Me.ColumnUpButton)
        Me.ColumnButtonSplit.Panel1.Controls.Add(Me.SelectColumnButton)
        '
        'ColumnButtonSplit.Panel2
        '
        Me.ColumnButtonSplit.Panel2.Controls.Add(Me.AvailableColumnsSplit)
        Me.ColumnButtonSplit.Size = New System.Drawing.Size(285, 303)
        Me.ColumnButtonSplit.SplitterDistance = 27
        Me.ColumnButtonSplit.TabIndex = 1
        '
        'DeselectColumnButton
        '
        Me.DeselectColumnButton.Location = New System.Drawing.Point(1, 145)
        Me.DeselectColumnButton.Margin = New System.Windows.Forms.Padding(0)
        Me.DeselectColumnButton.Name = "DeselectColumnButton"
        Me.DeselectColumnButton.Size = New System.Drawing.Size(25, 25)
        Me.DeselectColumnButton.TabIndex = 8
        '
        'ColumnDownButton
        '
        Me.ColumnDownButton.Location = New System.Drawing.Point(1, 203)
        Me.ColumnDownButton.Margin = New System.Windows.Forms.Padding(0)
        Me.ColumnDownButton.Name = "ColumnDownButton"
        Me.ColumnDownButton.Size = New System.Drawing.Size(25, 25)
        Me.ColumnDownButton.TabIndex = 10
        '
        'ColumnUpButton
        '
        Me.ColumnUpButton.Location = New System.Drawing.Point(1, 174)
        Me.ColumnUpButton.Margin = New System.Windows.Forms.Padding(0)
        Me.ColumnUpButton.Name = "ColumnUpButton"
        Me.ColumnUpButton.Size = New System.Drawing.Size(25, 25)
        Me.ColumnUpButton.TabIndex = 9
        '
        'SelectColumnButton
        '
        Me.SelectColumnButton.Location = New System.Drawing.Point(1, 116)
        Me.SelectColumnButton.Margin = New System.Windows.Forms.Padding(0)
        Me.SelectColumnButton.Name = "SelectColumnButton"
        Me.SelectColumnButton.Size = New System.Drawing.Size(25, 25)
        Me.SelectColumnButton.TabIndex = 7
        '
        'AvailableColumnsSplit
        '
        Me.AvailableColumnsSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AvailableColumnsSplit.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.AvailableColumnsSplit.IsSplitterFixed = True
        Me.AvailableColumnsSplit.Location = New System.Drawing.Point(0, 0)
        Me.AvailableColumnsSplit.Name = "AvailableColumnsSplit"
        Me.AvailableColumnsSplit.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'AvailableColumnsSplit.Panel1
        '
        Me.AvailableColumnsSplit.Panel1.Controls.Add(Me.AvailableColumnsLabel)
        '
        'AvailableColumnsSplit.Panel2
        '
        Me.AvailableColumnsSplit.Panel2.Controls.Add(Me.AvailableColumnsGrid)
        Me.AvailableColumnsSplit.Size = New System.Drawing.Size(254, 303)
        Me.AvailableColumnsSplit.SplitterDistance = 25
        Me.AvailableColumnsSplit.SplitterWidth = 1
        Me.AvailableColumnsSplit.TabIndex = 0
        '
        'AvailableColumnsLabel
        '
        Me.AvailableColumnsLabel.AutoEllipsis = True
        Me.AvailableColumnsLabel.AutoSize = True
        Me.AvailableColumnsLabel.Location = New System.Drawing.Point(8, 6)
        Me.AvailableColumnsLabel.Name = "AvailableColumnsLabel"
        Me.AvailableColumnsLabel.Size = New System.Drawing.Size(93, 13)
        Me.AvailableColumnsLabel.TabIndex = 2
        Me.AvailableColumnsLabel.Text = "Available columns"
        '
        'AvailableColumnsGrid
        '
        Me.AvailableColumnsGrid.AllowUserToAddRows = False
        Me.AvailableColumnsGrid.AllowUserToDeleteRows = False
        Me.AvailableColumnsGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.AvailableColumnsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.AvailableColumnsGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.AvailableColumnNameColumn, Me.AvailableColumnIndexColumn})
        Me.AvailableColumnsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AvailableColumnsGrid.Location = New System.Drawing.Point(0, 0)
        Me.AvailableColumnsGrid.Name = "AvailableColumnsGrid"
        Me.AvailableColumnsGrid.RowHeadersWidth = 21
        Me.AvailableColumnsGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.AvailableColumnsGrid.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.AvailableColumnsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.AvailableColumnsGrid.Size = New System.Drawing.Size(254, 277)
        Me.AvailableColumnsGrid.TabIndex = 4
        '
        'AvailableColumnNameColumn
        '
        Me.AvailableColumnNameColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.AvailableColumnNameColumn.HeaderText = "AvailableColumnNameColumn"
        Me.AvailableColumnNameColumn.Name = "AvailableColumnNameColumn"
        Me.AvailableColumnNameColumn.ReadOnly = True
        Me.AvailableColumnNameColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.AvailableColumnNameColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'AvailableColumnIndexColumn
        '
        Me.AvailableColumnIndexColumn.HeaderText = "AvailableColumnIndexColumn"
        Me.AvailableColumnIndexColumn.Name = "AvailableColumnIndexColumn"
        Me.AvailableColumnIndexColumn.Visible = False
        '
        'TopPanel
        '
        Me.TopPanel.Controls.Add(Me.ColorGroup)
        Me.TopPanel.Controls.Add(Me.MarginGroup)
        Me.TopPanel.Controls.Add(Me.OrientationGroup)
        Me.TopPanel.Controls.Add(Me.ScalingCheckBox)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel.Name = "TopPanel"
        Me.TopPanel.Size = New System.Drawing.Size(736, 96)
        Me.TopPanel.TabIndex = 3
        '
        'ColorGroup
        '
        Me.ColorGroup.Controls.Add(Me.HeaderBackColorButton)
        Me.ColorGroup.Controls.Add(Me.Btn_ColorHeader)
        Me.ColorGroup.Controls.Add(Me.TitleColorButton)
        Me.ColorGroup.Controls.Add(Me.L_ColorHeaderBack)
        Me.ColorGroup.Controls.Add(Me.HeaderColorLabel)
        Me.ColorGroup.Controls.Add(Me.L_ColorTitle)
        Me.ColorGroup.Location = New System.Drawing.Point(549, 3)
        Me.ColorGroup.Name = "ColorGroup"
        Me.ColorGroup.Padding = New System.Windows.Forms.Padding(14, 6, 6, 3)
        Me.ColorGroup.Size = New System.Drawing.Size(181, 90)
        Me.ColorGroup.TabIndex = 10
        Me.ColorGroup.TabStop = False
        Me.ColorGroup.Text = "Colors"
        '
        'HeaderBackColorButton
        '
        Me.HeaderBackColorButton.Location = New System.Drawing.Point(136, 61)
        Me.HeaderBackColorButton.Name = "HeaderBackColorButton"
        Me.HeaderBackColorButton.Size = New System.Drawing.Size(36, 23)
        Me.HeaderBackColorButton.TabIndex = 6
        '
        'Btn_ColorHeader
        '
        Me.Btn_ColorHeader.Location = New System.Drawing.Point(136, 38)
        Me.Btn_ColorHeader.Name = "Btn_ColorHeader"
        Me.Btn_ColorHeader.Size = New System.Drawing.Size(36, 23)
        Me.Btn_ColorHeader.TabIndex = 4
        '
        'TitleColorButton
        '
        Me.TitleColorButton.Location = New System.Drawing.Point(136, 15)
        Me.TitleColorButton.Name = "TitleColorButton"
        Me.TitleColorButton.Size = New System.Drawing.Size(36, 23)
        Me.TitleColorButton.TabIndex = 2
        '
        'L_ColorHeaderBack
        '
        Me.L_ColorHeaderBack.AutoEllipsis = True
        Me.L_ColorHeaderBack.Location = New System.Drawing.Point(9, 63)
        Me.L_ColorHeaderBack.Name = "L_ColorHeaderBack"
        Me.L_ColorHeaderBack.Size = New System.Drawing.Size(121, 20)
        Me.L_ColorHeaderBack.TabIndex = 5
        Me.L_ColorHeaderBack.Text = "Header background"
        Me.L_ColorHeaderBack.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HeaderColorLabel
        '
        Me.HeaderColorLabel.AutoEllipsis = True
        Me.HeaderColorLabel.Location = New System.Drawing.Point(9, 40)
        Me.HeaderColorLabel.Name = "HeaderColorLabel"
        Me.HeaderColorLabel.Size = New System.Drawing.Size(121, 20)
        Me.HeaderColorLabel.TabIndex = 3
        Me.HeaderColorLabel.Text = "Header"
        Me.HeaderColorLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_ColorTitle
        '
        Me.L_ColorTitle.AutoEllipsis = True
        Me.L_ColorTitle.Location = New System.Drawing.Point(9, 17)
        Me.L_ColorTitle.Name = "L_ColorTitle"
        Me.L_ColorTitle.Size = New System.Drawing.Size(121, 20)
        Me.L_ColorTitle.TabIndex = 1
        Me.L_ColorTitle.Text = "Title"
        Me.L_ColorTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MarginGroup
        '
        Me.MarginGroup.Controls.Add(Me.BottomMarginBox)
        Me.MarginGroup.Controls.Add(Me.BottomMarginLabel)
        Me.MarginGroup.Controls.Add(Me.TopMarginBox)
        Me.MarginGroup.Controls.Add(Me.RightMarginBox)
        Me.MarginGroup.Controls.Add(Me.TopMarginLabel)
        Me.MarginGroup.Controls.Add(Me.RightMarginLabel)
        Me.MarginGroup.Controls.Add(Me.LeftMarginBox)
        Me.MarginGroup.Controls.Add(Me.LeftMarginLabel)
        Me.MarginGroup.Location = New System.Drawing.Point(146, 3)
        Me.MarginGroup.Name = "MarginGroup"
        Me.MarginGroup.Padding = New System.Windows.Forms.Padding(14, 6, 6, 3)
        Me.MarginGroup.Size = New System.Drawing.Size(397, 68)
        Me.MarginGroup.TabIndex = 2
        Me.MarginGroup.TabStop = False
        Me.MarginGroup.Text = "Margins"
        '
        'BottomMarginBox
        '
        Me.BottomMarginBox.Location = New System.Drawing.Point(316, 41)
        Me.BottomMarginBox.Name = "BottomMarginBox"
        Me.BottomMarginBox.Size = New System.Drawing.Size(60, 20)
        Me.BottomMarginBox.TabIndex = 8
        Me.BottomMarginBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.BottomMarginBox.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'BottomMarginLabel
        '
        Me.BottomMarginLabel.AutoEllipsis = True
        Me.BottomMarginLabel.Location = New System.Drawing.Point(213, 41)
        Me.BottomMarginLabel.Name = "BottomMarginLabel"
        Me.BottomMarginLabel.Size = New System.Drawing.Size(97, 20)
        Me.BottomMarginLabel.TabIndex = 7
        Me.BottomMarginLabel.Text = "Bottom"
        Me.BottomMarginLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TopMarginBox
        '
        Me.TopMarginBox.Location = New System.Drawing.Point(112, 41)
        Me.TopMarginBox.Name = "TopMarginBox"
        Me.TopMarginBox.Size = New System.Drawing.Size(60, 20)
        Me.TopMarginBox.TabIndex = 6
        Me.TopMarginBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TopMarginBox.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'RightMarginBox
        '
        Me.RightMarginBox.Location = New System.Drawing.Point(316, 17)
        Me.RightMarginBox.Name = "RightMarginBox"
        Me.RightMarginBox.Size = New System.Drawing.Size(60, 20)
        Me.RightMarginBox.TabIndex = 4
        Me.RightMarginBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.RightMarginBox.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'TopMarginLabel
        '
        Me.TopMarginLabel.AutoEllipsis = True
        Me.TopMarginLabel.Location = New System.Drawing.Point(9, 41)
        Me.TopMarginLabel.Name = "TopMarginLabel"
        Me.TopMarginLabel.Size = New System.Drawing.Size(97, 20)
        Me.TopMarginLabel.TabIndex = 5
        Me.TopMarginLabel.Text = "Top"
        Me.TopMarginLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RightMarginLabel
        '
        Me.RightMarginLabel.AutoEllipsis = True
        Me.RightMarginLabel.Location = New System.Drawing.Point(213, 17)
        Me.RightMarginLabel.Name = "RightMarginLabel"
        Me.RightMarginLabel.Size = New System.Drawing.Size(97, 20)
        Me.RightMarginLabel.TabIndex = 3
        Me.RightMarginLabel.Text = "Right"
        Me.RightMarginLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LeftMarginBox
        '
        Me.LeftMarginBox.Location = New System.Drawing.Point(112, 17)
        Me.LeftMarginBox.Name = "LeftMarginBox"
        Me.LeftMarginBox.Size = New System.Drawing.Size(60, 20)
        Me.LeftMarginBox.TabIndex = 2
        Me.LeftMarginBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.LeftMarginBox.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'LeftMarginLabel
        '
        Me.LeftMarginLabel.AutoEllipsis = True
        Me.LeftMarginLabel.Location = New System.Drawing.Point(9, 17)
        Me.LeftMarginLabel.Name = "LeftMarginLabel"
        Me.LeftMarginLabel.Size = New System.Drawing.Size(97, 20)
        Me.LeftMarginLabel.TabIndex = 1
        Me.LeftMarginLabel.Text = "Left"
        Me.LeftMarginLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OrientationGroup
        '
        Me.OrientationGroup.Controls.Add(Me.PortraitRadio)
        Me.OrientationGroup.Controls.Add(Me.LandscapeRadio)
        Me.OrientationGroup.Location = New System.Drawing.Point(6, 3)
        Me.OrientationGroup.Name = "OrientationGroup"
        Me.OrientationGroup.Padding = New System.Windows.Forms.Padding(14, 6, 6, 3)
        Me.OrientationGroup.Size = New System.Drawing.Size(134, 68)
        Me.OrientationGroup.TabIndex = 1
        Me.OrientationGroup.TabStop = False
        Me.OrientationGroup.Text = "Orientation"
        '
        'PortraitRadio
        '
        Me.PortraitRadio.AutoEllipsis = True
        Me.PortraitRadio.Location = New System.Drawing.Point(14, 17)
        Me.PortraitRadio.Name = "PortraitRadio"
        Me.PortraitRadio.Size = New System.Drawing.Size(114, 20)
        Me.PortraitRadio.TabIndex = 1
        Me.PortraitRadio.TabStop = True
        Me.PortraitRadio.Text = "Portrait"
        '
        'LandscapeRadio
        '
        Me.LandscapeRadio.AutoEllipsis = True
        Me.LandscapeRadio.Location = New System.Drawing.Point(14, 41)
        Me.LandscapeRadio.Name = "LandscapeRadio"
        Me.LandscapeRadio.Size = New System.Drawing.Size(114, 20)
        Me.LandscapeRadio.TabIndex = 2
        Me.LandscapeRadio.TabStop = True
        Me.LandscapeRadio.Text = "Landscape"
        '
        'ScalingCheckBox
        '
        Me.ScalingCheckBox.AutoSize = True
        Me.ScalingCheckBox.Location = New System.Drawing.Point(20, 75)
        Me.ScalingCheckBox.Name = "ScalingCheckBox"
        Me.ScalingCheckBox.Size = New System.Drawing.Size(61, 17)
        Me.ScalingCheckBox.TabIndex = 3
        Me.ScalingCheckBox.Text = "Scaling"
        Me.ScalingCheckBox.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        Me.SaveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveButton.Location = New System.Drawing.Point(739, 0)
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.Size = New System.Drawing.Size(94, 25)
        Me.SaveButton.TabIndex = 14
        Me.SaveButton.Text = "Save"
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.Location = New System.Drawing.Point(839, 0)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(94, 25)
        Me.CloseButton.TabIndex = 11
        Me.CloseButton.Text = "Close"
        '
        'F_Prt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(954, 462)
        Me.Controls.Add(Me.MainSplit)
        Me.HelpProvider.SetHelpKeyword(Me, "0")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Name = "F_Prt"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.MainSplit.Panel1.ResumeLayout(False)
        Me.MainSplit.Panel2.ResumeLayout(False)
        CType(Me.MainSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainSplit.ResumeLayout(False)
        Me.ProfileListSplit.Panel1.ResumeLayout(False)
        Me.ProfileListSplit.Panel2.ResumeLayout(False)
        CType(Me.ProfileListSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ProfileListSplit.ResumeLayout(False)
        Me.ProfileSplit.Panel1.ResumeLayout(False)
        Me.ProfileSplit.Panel1.PerformLayout()
        Me.ProfileSplit.Panel2.ResumeLayout(False)
        CType(Me.ProfileSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ProfileSplit.ResumeLayout(False)
        Me.ProfileToolStrip.ResumeLayout(False)
        Me.ProfileToolStrip.PerformLayout()
        Me.SplitContainer5.Panel1.ResumeLayout(False)
        Me.SplitContainer5.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer5.ResumeLayout(False)
        Me.PrintedColumnsSplit.Panel1.ResumeLayout(False)
        Me.PrintedColumnsSplit.Panel1.PerformLayout()
        Me.PrintedColumnsSplit.Panel2.ResumeLayout(False)
        CType(Me.PrintedColumnsSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PrintedColumnsSplit.ResumeLayout(False)
        CType(Me.PrintedColumnsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ColumnButtonSplit.Panel1.ResumeLayout(False)
        Me.ColumnButtonSplit.Panel2.ResumeLayout(False)
        CType(Me.ColumnButtonSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ColumnButtonSplit.ResumeLayout(False)
        Me.AvailableColumnsSplit.Panel1.ResumeLayout(False)
        Me.AvailableColumnsSplit.Panel1.PerformLayout()
        Me.AvailableColumnsSplit.Panel2.ResumeLayout(False)
        CType(Me.AvailableColumnsSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AvailableColumnsSplit.ResumeLayout(False)
        CType(Me.AvailableColumnsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TopPanel.ResumeLayout(False)
        Me.TopPanel.PerformLayout()
        Me.ColorGroup.ResumeLayout(False)
        Me.MarginGroup.ResumeLayout(False)
        CType(Me.BottomMarginBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopMarginBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RightMarginBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftMarginBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OrientationGroup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents MainSplit As System.Windows.Forms.SplitContainer
    Friend WithEvents ProfileListSplit As System.Windows.Forms.SplitContainer
    Friend WithEvents ProfileSplit As System.Windows.Forms.SplitContainer
    Friend WithEvents ProfileLabel As System.Windows.Forms.Label
    Friend WithEvents ProfileToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents AddProfileButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteProfileButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ProfileTree As GesFineClass.BufferedTreeView
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents SplitContainer5 As System.Windows.Forms.SplitContainer
    Friend WithEvents ColumnButtonSplit As System.Windows.Forms.SplitContainer
    Friend WithEvents DeselectColumnButton As System.Windows.Forms.Button
    Friend WithEvents ColumnDownButton As System.Windows.Forms.Button
    Friend WithEvents ColumnUpButton As System.Windows.Forms.Button
    Friend WithEvents SelectColumnButton As System.Windows.Forms.Button
    Friend WithEvents AvailableColumnsSplit As System.Windows.Forms.SplitContainer
    Friend WithEvents PrintedColumnsSplit As System.Windows.Forms.SplitContainer
    Friend WithEvents PrintedColumnsLabel As System.Windows.Forms.Label
    Friend WithEvents PrintedColumnsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents AvailableColumnsLabel As System.Windows.Forms.Label
    Friend WithEvents AvailableColumnsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents AvailableColumnNameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AvailableColumnIndexColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ScalingCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OrientationGroup As System.Windows.Forms.GroupBox
    Friend WithEvents PortraitRadio As System.Windows.Forms.RadioButton
    Friend WithEvents LandscapeRadio As System.Windows.Forms.RadioButton
    Friend WithEvents MarginGroup As System.Windows.Forms.GroupBox
    Friend WithEvents LeftMarginBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents LeftMarginLabel As System.Windows.Forms.Label
    Friend WithEvents BottomMarginBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents BottomMarginLabel As System.Windows.Forms.Label
    Friend WithEvents TopMarginBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents TopMarginLabel As System.Windows.Forms.Label
    Friend WithEvents RightMarginBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents RightMarginLabel As System.Windows.Forms.Label
    Friend WithEvents ColorGroup As System.Windows.Forms.GroupBox
    Friend WithEvents HeaderBackColorButton As System.Windows.Forms.Button
    Friend WithEvents Btn_ColorHeader As System.Windows.Forms.Button
    Friend WithEvents TitleColorButton As System.Windows.Forms.Button
    Friend WithEvents L_ColorHeaderBack As System.Windows.Forms.Label
    Friend WithEvents HeaderColorLabel As System.Windows.Forms.Label
    Friend WithEvents L_ColorTitle As System.Windows.Forms.Label
    Friend WithEvents PrintColumnNameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrintContentColumn As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents PrintWidthColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrintIndexColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TopPanel As System.Windows.Forms.Panel
End Class
