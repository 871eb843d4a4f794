Partial Class F_STrend
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim _DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim _DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.MainSplit = New System.Windows.Forms.SplitContainer
        Me.ReferenceIndexCombo = New System.Windows.Forms.ComboBox
        Me.ReferenceIndexLabel = New System.Windows.Forms.Label
        Me.EndDatePicker = New GesFineClass.BufferedDateTimePicker
        Me.StartDatePicker = New GesFineClass.BufferedDateTimePicker
        Me.DateMaxCombo = New System.Windows.Forms.ComboBox
        Me.DateMinCombo = New System.Windows.Forms.ComboBox
        Me.RateSpin = New System.Windows.Forms.NumericUpDown
        Me.RateLabel = New System.Windows.Forms.Label
        Me.EndDateLabel = New System.Windows.Forms.Label
        Me.StartDateLabel = New System.Windows.Forms.Label
        Me.SecurityLabel = New System.Windows.Forms.Label
        Me.TrendGrid = New System.Windows.Forms.DataGridView
        Me.TrendChart = New ZedGraph.ZedGraphControl
        Me.MainToolStrip = New System.Windows.Forms.ToolStrip
        Me.GrowthButton = New System.Windows.Forms.ToolStripButton
        Me.ComparisonButton = New System.Windows.Forms.ToolStripButton
        Me.CalcButton = New System.Windows.Forms.ToolStripButton
        Me.MoreButton = New System.Windows.Forms.ToolStripDropDownButton
        Me.ColumnDisplayMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ColumnResetMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ReportDropDown = New System.Windows.Forms.ToolStripDropDownButton
        Me.PrintProfileMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PageSetupMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintPreviewMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintRunMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintNameBox = New System.Windows.Forms.ToolStripTextBox
        Me.ToolbarLiveCombo = New System.Windows.Forms.ToolStripComboBox
        Me.ToolbarLiveLabel = New System.Windows.Forms.ToolStripLabel
        Me.ToolbarSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.RefreshButton = New System.Windows.Forms.ToolStripButton
        Me.ToolbarFilterLabel = New System.Windows.Forms.ToolStripLabel
        Me.ToolbarClassificationCombo = New System.Windows.Forms.ToolStripComboBox
        Me.ToolbarClassificationLabel = New System.Windows.Forms.ToolStripLabel
        Me.HelpSource = New System.Windows.Forms.HelpProvider
        Me.AlertIconColumn = New System.Windows.Forms.DataGridViewImageColumn
        Me.TrendIconColumn = New System.Windows.Forms.DataGridViewImageColumn
        Me.DateColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ProductColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RegionColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ValueColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ChangeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ShareColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.RankColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AverageColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MinColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MaxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TrendColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NoteColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.MainSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainSplit.Panel1.SuspendLayout()
        Me.MainSplit.Panel2.SuspendLayout()
        Me.MainSplit.SuspendLayout()
        CType(Me.RateSpin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrendGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainSplit
        '
        Me.MainSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainSplit.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.MainSplit.IsSplitterFixed = True
        Me.MainSplit.Location = New System.Drawing.Point(0, 25)
        Me.MainSplit.Name = "SplitContainer"
        Me.MainSplit.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'MainSplit.Panel1
        '
        Me.MainSplit.Panel1.Controls.Add(Me.ReferenceIndexCombo)
        Me.MainSplit.Panel1.Controls.Add(Me.ReferenceIndexLabel)
        Me.MainSplit.Panel1.Controls.Add(Me.EndDatePicker)
        Me.MainSplit.Panel1.Controls.Add(Me.StartDatePicker)
        Me.MainSplit.Panel1.Controls.Add(Me.DateMaxCombo)
        Me.MainSplit.Panel1.Controls.Add(Me.DateMinCombo)
        Me.MainSplit.Panel1.Controls.Add(Me.RateSpin)
        Me.MainSplit.Panel1.Controls.Add(Me.RateLabel)
        Me.MainSplit.Panel1.Controls.Add(Me.EndDateLabel)
        Me.MainSplit.Panel1.Controls.Add(Me.StartDateLabel)
        Me.MainSplit.Panel1.Controls.Add(Me.SecurityLabel)
        '
        'MainSplit.Panel2
        '
        Me.MainSplit.Panel2.Controls.Add(Me.TrendGrid)
        Me.MainSplit.Panel2.Controls.Add(Me.TrendChart)
        Me.MainSplit.Size = New System.Drawing.Size(1052, 537)
        Me.MainSplit.SplitterDistance = 28
        Me.MainSplit.TabIndex = 2
        Me.MainSplit.TabStop = False
        '
        'ReferenceIndexCombo
        '
        Me.ReferenceIndexCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ReferenceIndexCombo.FormattingEnabled = True
        Me.ReferenceIndexCombo.Location = New System.Drawing.Point(652, 3)
        Me.ReferenceIndexCombo.MaxDropDownItems = 30
        Me.ReferenceIndexCombo.Name = "CmBChart"
        Me.ReferenceIndexCombo.Size = New System.Drawing.Size(133, 21)
        Me.ReferenceIndexCombo.TabIndex = 11
        '
        'ReferenceIndexLabel
        '
        Me.ReferenceIndexLabel.AutoEllipsis = True
        Me.ReferenceIndexLabel.Location = New System.Drawing.Point(507, 3)
        Me.ReferenceIndexLabel.Name = "lblChart"
        Me.ReferenceIndexLabel.Size = New System.Drawing.Size(145, 20)
        Me.ReferenceIndexLabel.TabIndex = 10
        Me.ReferenceIndexLabel.Text = "#SecTrend_lblChart#"
        Me.ReferenceIndexLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EndDatePicker
        '
        Me.EndDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.EndDatePicker.Location = New System.Drawing.Point(401, 4)
        Me.EndDatePicker.Name = "DtEndDt"
        Me.EndDatePicker.Size = New System.Drawing.Size(100, 20)
        Me.EndDatePicker.TabIndex = 7
        '
        'StartDatePicker
        '
        Me.StartDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.StartDatePicker.Location = New System.Drawing.Point(204, 4)
        Me.StartDatePicker.Name = "DtStartDt"
        Me.StartDatePicker.Size = New System.Drawing.Size(100, 20)
        Me.StartDatePicker.TabIndex = 4
        '
        'DateMaxCombo
        '
        Me.DateMaxCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DateMaxCombo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DateMaxCombo.FormattingEnabled = True
        Me.DateMaxCombo.Location = New System.Drawing.Point(383, 3)
        Me.DateMaxCombo.MaxDropDownItems = 10
        Me.DateMaxCombo.Name = "CmBChartType"
        Me.DateMaxCombo.Size = New System.Drawing.Size(17, 21)
        Me.DateMaxCombo.TabIndex = 6
        Me.DateMaxCombo.TabStop = False
        '
        'DateMinCombo
        '
        Me.DateMinCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DateMinCombo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DateMinCombo.FormattingEnabled = True
        Me.DateMinCombo.Location = New System.Drawing.Point(186, 3)
        Me.DateMinCombo.MaxDropDownItems = 10
        Me.DateMinCombo.Name = "CmBChartPeriodicity"
        Me.DateMinCombo.Size = New System.Drawing.Size(17, 21)
        Me.DateMinCombo.TabIndex = 3
        Me.DateMinCombo.TabStop = False
        '
        'RateSpin
        '
        Me.RateSpin.DecimalPlaces = 2
        Me.RateSpin.Location = New System.Drawing.Point(919, 4)
        Me.RateSpin.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.RateSpin.Minimum = New Decimal(New Integer() {10000, 0, 0, -2147483648})
        Me.RateSpin.Name = "NUDSize"
        Me.RateSpin.Size = New System.Drawing.Size(71, 20)
        Me.RateSpin.TabIndex = 9
        Me.RateSpin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RateLabel
        '
        Me.RateLabel.AutoEllipsis = True
        Me.RateLabel.Location = New System.Drawing.Point(791, 3)
        Me.RateLabel.Name = "lblSize"
        Me.RateLabel.Size = New System.Drawing.Size(128, 20)
        Me.RateLabel.TabIndex = 8
        Me.RateLabel.Text = "#SecTrend_lblSize#:"
        Me.RateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'EndDateLabel
        '
        Me.EndDateLabel.AutoEllipsis = True
        Me.EndDateLabel.Location = New System.Drawing.Point(333, 3)
        Me.EndDateLabel.Name = "lblChartPeriodicity"
        Me.EndDateLabel.Size = New System.Drawing.Size(45, 20)
        Me.EndDateLabel.TabIndex = 5
        Me.EndDateLabel.Text = "#SecTrend_lblChartPeriodicity#:"
        Me.EndDateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StartDateLabel
        '
        Me.StartDateLabel.AutoEllipsis = True
        Me.StartDateLabel.Location = New System.Drawing.Point(136, 3)
        Me.StartDateLabel.Name = "lblChartType"
        Me.StartDateLabel.Size = New System.Drawing.Size(45, 20)
        Me.StartDateLabel.TabIndex = 2
        Me.StartDateLabel.Text = "#SecTrend_lblChartType#:"
        Me.StartDateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SecurityLabel
        '
        Me.SecurityLabel.AutoEllipsis = True
        Me.SecurityLabel.AutoSize = True
        Me.SecurityLabel.Location = New System.Drawing.Point(3, 3)
        Me.SecurityLabel.Name = "lblMainSecurity"
        Me.SecurityLabel.Size = New System.Drawing.Size(78, 13)
        Me.SecurityLabel.TabIndex = 1
        Me.SecurityLabel.Text = "#Main Security#"
        '
        'TrendGrid
        '
        Me.TrendGrid.AllowUserToAddRows = False
        Me.TrendGrid.AllowUserToDeleteRows = False
        Me.TrendGrid.AllowUserToOrderColumns = True
        Me.TrendGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        _DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        _DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TrendGrid.ColumnHeadersDefaultCellStyle = _DataGridViewCellStyle2
        Me.TrendGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TrendGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.AlertIconColumn, Me.TrendIconColumn, Me.DateColumn, Me.ProductColumn, Me.RegionColumn, Me.ValueColumn, Me.ChangeColumn, Me.ShareColumn, Me.RankColumn, Me.AverageColumn, Me.MinColumn, Me.MaxColumn, Me.TrendColumn, Me.NoteColumn})
        _DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        _DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        _DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        _DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        _DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        _DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TrendGrid.DefaultCellStyle = _DataGridViewCellStyle3
        Me.TrendGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TrendGrid.Location = New System.Drawing.Point(0, 0)
        Me.TrendGrid.Name = "DGV"
        Me.TrendGrid.RowHeadersWidth = 21
        Me.TrendGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.TrendGrid.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TrendGrid.Size = New System.Drawing.Size(1052, 505)
        Me.TrendGrid.TabIndex = 5
        Me.TrendGrid.VirtualMode = True
        '
        'TrendChart
        '
        Me.TrendChart.Cursor = System.Windows.Forms.Cursors.Cross
        Me.TrendChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TrendChart.Location = New System.Drawing.Point(0, 0)
        Me.TrendChart.Margin = New System.Windows.Forms.Padding(4)
        Me.TrendChart.Name = "ZGC"
        Me.TrendChart.ScrollGrace = 0
        Me.TrendChart.ScrollMaxX = 0
        Me.TrendChart.ScrollMaxY = 0
        Me.TrendChart.ScrollMaxY2 = 0
        Me.TrendChart.ScrollMinX = 0
        Me.TrendChart.ScrollMinY = 0
        Me.TrendChart.ScrollMinY2 = 0
        Me.TrendChart.Size = New System.Drawing.Size(1052, 505)
        Me.TrendChart.TabIndex = 6
        Me.TrendChart.TabStop = False
        '
        'MainToolStrip
        '
        Me.MainToolStrip.AutoSize = False
        Me.MainToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MainToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GrowthButton, Me.ComparisonButton, Me.CalcButton, Me.MoreButton, Me.ReportDropDown, Me.ToolbarLiveCombo, Me.ToolbarLiveLabel, Me.ToolbarSeparator, Me.RefreshButton, Me.ToolbarFilterLabel, Me.ToolbarClassificationCombo, Me.ToolbarClassificationLabel})
        Me.MainToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.MainToolStrip.Name = "ToolStrip"
        Me.MainToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MainToolStrip.Size = New System.Drawing.Size(1052, 25)
        Me.MainToolStrip.TabIndex = 0
        '
        'GrowthButton
        '
        Me.GrowthButton.CheckOnClick = True
        Me.GrowthButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.GrowthButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GrowthButton.Name = "TSBIsCross"
        Me.GrowthButton.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.GrowthButton.Size = New System.Drawing.Size(23, 22)
        '
        'ComparisonButton
        '
        Me.ComparisonButton.CheckOnClick = True
        Me.ComparisonButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ComparisonButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ComparisonButton.Name = "TSBProperties"
        Me.ComparisonButton.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ComparisonButton.Size = New System.Drawing.Size(23, 22)
        '
        'CalcButton
        '
        Me.CalcButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.CalcButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CalcButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CalcButton.Name = "TSBHelp"
        Me.CalcButton.Size = New System.Drawing.Size(23, 22)
        '
        'MoreButton
        '
        Me.MoreButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.MoreButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MoreButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ColumnDisplayMenuItem, Me.ColumnResetMenuItem})
        Me.MoreButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MoreButton.Name = "TSDDBChart"
        Me.MoreButton.Size = New System.Drawing.Size(13, 22)
        '
        'ColumnDisplayMenuItem
        '
        Me.ColumnDisplayMenuItem.Name = "TSMICrossPanel"
        Me.ColumnDisplayMenuItem.Size = New System.Drawing.Size(257, 22)
        Me.ColumnDisplayMenuItem.Text = "#SecTrend_TSMICrossPanel#"
        '
        'ColumnResetMenuItem
        '
        Me.ColumnResetMenuItem.Name = "TSMIGraphPanel"
        Me.ColumnResetMenuItem.Size = New System.Drawing.Size(257, 22)
        Me.ColumnResetMenuItem.Text = "#SecTrend_TSMIGraphPanel#"
        '
        'ReportDropDown
        '
        Me.ReportDropDown.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ReportDropDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ReportDropDown.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintProfileMenuItem, Me.PageSetupMenuItem, Me.PrintPreviewMenuItem, Me.PrintRunMenuItem, Me.PrintNameBox})
        Me.ReportDropDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ReportDropDown.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.ReportDropDown.Name = "TSDDBPreferences"
        Me.ReportDropDown.Size = New System.Drawing.Size(13, 22)
        '
        'PrintProfileMenuItem
        '
        Me.PrintProfileMenuItem.Name = "TSMIMainValues"
        Me.PrintProfileMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.PrintProfileMenuItem.Text = "#SecTrend_TSMIMainValues#..."
        '
        'PageSetupMenuItem
        '
        Me.PageSetupMenuItem.Name = "TSMIPeriod"
        Me.PageSetupMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.PageSetupMenuItem.Text = "#SecTrend_TSMIPeriod#..."
        '
        'PrintPreviewMenuItem
        '
        Me.PrintPreviewMenuItem.Name = "TSMIPreferences"
        Me.PrintPreviewMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.PrintPreviewMenuItem.Text = "#SecTrend_TSMIPreference#..."
        '
        'PrintRunMenuItem
        '
        Me.PrintRunMenuItem.Name = "TSMIPrintPreview"
        Me.PrintRunMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.PrintRunMenuItem.Text = "#SecTrend_TSMIPrintPreview#..."
        '
        'PrintNameBox
        '
        Me.PrintNameBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PrintNameBox.Name = "TSTBSize"
        Me.PrintNameBox.Size = New System.Drawing.Size(160, 16)
        '
        'ToolbarLiveCombo
        '
        Me.ToolbarLiveCombo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolbarLiveCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolbarLiveCombo.Margin = New System.Windows.Forms.Padding(1, 0, 20, 0)
        Me.ToolbarLiveCombo.Name = "TSCBChartPeriodicity"
        Me.ToolbarLiveCombo.Size = New System.Drawing.Size(100, 25)
        '
        'ToolbarLiveLabel
        '
        Me.ToolbarLiveLabel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolbarLiveLabel.BackColor = System.Drawing.Color.Transparent
        Me.ToolbarLiveLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolbarLiveLabel.Name = "TSLblChartPeriodicity"
        Me.ToolbarLiveLabel.Size = New System.Drawing.Size(57, 22)
        Me.ToolbarLiveLabel.Text = "#SecTrend_lblPeriodicity#:"
        '
        'ToolbarSeparator
        '
        Me.ToolbarSeparator.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.ToolbarSeparator.Name = "TSSeparator"
        Me.ToolbarSeparator.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolbarSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'RefreshButton
        '
        Me.RefreshButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RefreshButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RefreshButton.Name = "TSBPrint"
        Me.RefreshButton.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.RefreshButton.Size = New System.Drawing.Size(23, 22)
        '
        'ToolbarFilterLabel
        '
        Me.ToolbarFilterLabel.Margin = New System.Windows.Forms.Padding(10, 1, 0, 2)
        Me.ToolbarFilterLabel.Name = "TSLblChartType"
        Me.ToolbarFilterLabel.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolbarFilterLabel.Size = New System.Drawing.Size(33, 22)
        Me.ToolbarFilterLabel.Text = "#SecTrend_lblChartType#:"
        '
        'ToolbarClassificationCombo
        '
        Me.ToolbarClassificationCombo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolbarClassificationCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolbarClassificationCombo.Margin = New System.Windows.Forms.Padding(1, 0, 20, 0)
        Me.ToolbarClassificationCombo.Name = "TSCbChartType"
        Me.ToolbarClassificationCombo.Size = New System.Drawing.Size(100, 25)
        '
        'ToolbarClassificationLabel
        '
        Me.ToolbarClassificationLabel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolbarClassificationLabel.BackColor = System.Drawing.Color.Transparent
        Me.ToolbarClassificationLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolbarClassificationLabel.Name = "TSLblSize"
        Me.ToolbarClassificationLabel.Size = New System.Drawing.Size(77, 22)
        Me.ToolbarClassificationLabel.Text = "#SecTrend_lblSize#:"
        '
        'HelpSource
        '
        Me.HelpSource.HelpNamespace = String.Empty
        '
        'AlertIconColumn
        '
        Me.AlertIconColumn.HeaderText = "dgcCmnCode"
        Me.AlertIconColumn.Name = "dgcCmnCode"
        Me.AlertIconColumn.ReadOnly = True
        Me.AlertIconColumn.Width = 23
        '
        'TrendIconColumn
        '
        Me.TrendIconColumn.HeaderText = "dgcCmnName"
        Me.TrendIconColumn.Name = "dgcCmnName"
        Me.TrendIconColumn.ReadOnly = True
        Me.TrendIconColumn.Width = 23
        '
        'DateColumn
        '
        Me.DateColumn.HeaderText = "dgCmnCurrency"
        Me.DateColumn.Name = "dgCmnCurrency"
        Me.DateColumn.ReadOnly = True
        Me.DateColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.DateColumn.Width = 140
        '
        'ProductColumn
        '
        Me.ProductColumn.HeaderText = "dgcCmnPeriodicity"
        Me.ProductColumn.Name = "dgcCmnPeriodicity"
        Me.ProductColumn.ReadOnly = True
        Me.ProductColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ProductColumn.Width = 40
        '
        'RegionColumn
        '
        Me.RegionColumn.HeaderText = "dgcCmnDateType"
        Me.RegionColumn.Name = "dgcCmnDateType"
        Me.RegionColumn.ReadOnly = True
        Me.RegionColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.RegionColumn.Width = 80
        '
        'ValueColumn
        '
        Me.ValueColumn.HeaderText = "dgcCmnCmnote"
        Me.ValueColumn.Name = "dgcCmnCmnote"
        Me.ValueColumn.ReadOnly = True
        Me.ValueColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ValueColumn.Width = 70
        '
        'ChangeColumn
        '
        Me.ChangeColumn.HeaderText = "dgcCmnDate1"
        Me.ChangeColumn.Name = "dgcCmnDate1"
        Me.ChangeColumn.ReadOnly = True
        Me.ChangeColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ChangeColumn.Width = 80
        '
        'ShareColumn
        '
        Me.ShareColumn.HeaderText = "dgcCmnDate2"
        Me.ShareColumn.Name = "dgcCmnDate2"
        Me.ShareColumn.ReadOnly = True
        Me.ShareColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ShareColumn.Width = 70
        '
        'RankColumn
        '
        Me.RankColumn.HeaderText = "dgcCmnDate3"
        Me.RankColumn.Name = "dgcCmnDate3"
        Me.RankColumn.ReadOnly = True
        Me.RankColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.RankColumn.Width = 60
        '
        'AverageColumn
        '
        Me.AverageColumn.HeaderText = "dgcCmnDate4"
        Me.AverageColumn.Name = "dgcCmnDate4"
        Me.AverageColumn.ReadOnly = True
        Me.AverageColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.AverageColumn.Width = 80
        '
        'MinColumn
        '
        Me.MinColumn.HeaderText = "dgcCmnDate5"
        Me.MinColumn.Name = "dgcCmnDate5"
        Me.MinColumn.ReadOnly = True
        Me.MinColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.MinColumn.Width = 80
        '
        'MaxColumn
        '
        Me.MaxColumn.HeaderText = "dgcCmnDate6"
        Me.MaxColumn.Name = "dgcCmnDate6"
        Me.MaxColumn.ReadOnly = True
        Me.MaxColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.MaxColumn.Width = 140
        '
        'TrendColumn
        '
        Me.TrendColumn.HeaderText = "dgcCmnIsPrime"
        Me.TrendColumn.Name = "dgcCmnIsPrime"
        Me.TrendColumn.ReadOnly = True
        Me.TrendColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.TrendColumn.Width = 90
        '
        'NoteColumn
        '
        Me.NoteColumn.HeaderText = "NoteColumn"
        Me.NoteColumn.Name = "NoteColumn"
        Me.NoteColumn.ReadOnly = True
        Me.NoteColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.NoteColumn.Visible = False
        '
        'F_STrend
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1052, 562)
        Me.Controls.Add(Me.MainSplit)
        Me.Controls.Add(Me.MainToolStrip)
        Me.HelpSource.SetHelpKeyword(Me, "SecurityTrend.htm")
        Me.HelpSource.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "F_STrend"
        Me.HelpSource.SetShowHelp(Me, True)
        Me.MainSplit.Panel1.ResumeLayout(False)
        Me.MainSplit.Panel1.PerformLayout()
        Me.MainSplit.Panel2.ResumeLayout(False)
        CType(Me.MainSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainSplit.ResumeLayout(False)
        CType(Me.RateSpin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrendGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainToolStrip.ResumeLayout(False)
        Me.MainToolStrip.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
