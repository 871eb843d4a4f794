<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddressImportForm
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.AllCheckButton = New System.Windows.Forms.ToolStripButton()
        Me.CheckOnlyNewButton = New System.Windows.Forms.ToolStripButton()
        Me.NoCheckButton = New System.Windows.Forms.ToolStripButton()
        Me.ListLabel = New System.Windows.Forms.ToolStripLabel()
        Me.TSL_AdBI_NbSP = New System.Windows.Forms.ToolStripLabel()
        Me.IgnoredCountLabel = New System.Windows.Forms.ToolStripLabel()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.AddressGrid = New System.Windows.Forms.DataGridView()
        Me.StatusColumn = New System.Windows.Forms.DataGridViewImageColumn()
        Me.FlagColumn = New System.Windows.Forms.DataGridViewImageColumn()
        Me.NameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ClassificationColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AddressColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CodeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CityColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CountryColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Phone1Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_ADI_f_phone2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Phone3Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MailColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MailingListColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BirthDateColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImportCheckColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.IdColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.ComparisonLabel = New System.Windows.Forms.Label()
        Me.ComparisonGrid = New System.Windows.Forms.DataGridView()
        Me.CompStatusColumn = New System.Windows.Forms.DataGridViewImageColumn()
        Me.CompFlagColumn = New System.Windows.Forms.DataGridViewImageColumn()
        Me.CompNameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CompClassificationColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CompAddressColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CompCodeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CompCityColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CompCountryColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_ADC_f_phone1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CompPhone2Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CompPhone3Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CompMailColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CompMailingListColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CompBirthDateColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CompIdColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NoteLabel = New System.Windows.Forms.Label()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.AddressGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        CType(Me.ComparisonGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = String.Empty
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(10, 10)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.NoteLabel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.OkButton)
        Me.SplitContainer1.Panel2.Controls.Add(Me.CancelButton)
        Me.SplitContainer1.Size = New System.Drawing.Size(988, 642)
        Me.SplitContainer1.SplitterDistance = 611
        Me.SplitContainer1.TabIndex = 5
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
        Me.SplitContainer2.Panel1.Controls.Add(Me.ToolStrip)
        Me.SplitContainer2.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer2.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SplitContainer2.Size = New System.Drawing.Size(988, 611)
        Me.SplitContainer2.SplitterDistance = 25
        Me.SplitContainer2.TabIndex = 0
        '
        'ToolStrip
        '
        Me.ToolStrip.AutoSize = False
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllCheckButton, Me.CheckOnlyNewButton, Me.NoCheckButton, Me.ListLabel, Me.TSL_AdBI_NbSP, Me.IgnoredCountLabel})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "Tool_AdBI"
        Me.ToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip.Size = New System.Drawing.Size(988, 25)
        Me.ToolStrip.TabIndex = 2
        '
        'AllCheckButton
        '
        Me.AllCheckButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.AllCheckButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AllCheckButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AllCheckButton.Margin = New System.Windows.Forms.Padding(0, 1, 25, 2)
        Me.AllCheckButton.Name = "Btn_AdBI_AllCheck"
        Me.AllCheckButton.Size = New System.Drawing.Size(23, 22)
        '
        'CheckOnlyNewButton
        '
        Me.CheckOnlyNewButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.CheckOnlyNewButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CheckOnlyNewButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CheckOnlyNewButton.Name = "Btn_AdBI_CheckOnlyNew"
        Me.CheckOnlyNewButton.Size = New System.Drawing.Size(23, 22)
        '
        'NoCheckButton
        '
        Me.NoCheckButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.NoCheckButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NoCheckButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NoCheckButton.Name = "Btn_AdBI_NoCheck"
        Me.NoCheckButton.Size = New System.Drawing.Size(23, 22)
        '
        'ListLabel
        '
        Me.ListLabel.Name = "TSL_AdBI_List"
        Me.ListLabel.Size = New System.Drawing.Size(67, 22)
        Me.ListLabel.Text = "TSL_AdBI_List"
        '
        'TSL_AdBI_NbSP
        '
        Me.TSL_AdBI_NbSP.Margin = New System.Windows.Forms.Padding(20, 1, 0, 2)
        Me.TSL_AdBI_NbSP.Name = "TSL_AdBI_NbSP"
        Me.TSL_AdBI_NbSP.Size = New System.Drawing.Size(42, 22)
        Me.TSL_AdBI_NbSP.Text = "SpaceQ"
        '
        'IgnoredCountLabel
        '
        Me.IgnoredCountLabel.Margin = New System.Windows.Forms.Padding(50, 1, 0, 2)
        Me.IgnoredCountLabel.Name = "TSL_AdBI_NbAdIgnored"
        Me.IgnoredCountLabel.Size = New System.Drawing.Size(86, 22)
        Me.IgnoredCountLabel.Text = "AdIgnoredQParam"
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.AddressGrid)
        Me.SplitContainer3.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.SplitContainer4)
        Me.SplitContainer3.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SplitContainer3.Size = New System.Drawing.Size(988, 582)
        Me.SplitContainer3.SplitterDistance = 431
        Me.SplitContainer3.TabIndex = 0
        '
        'AddressGrid
        '
        Me.AddressGrid.AllowUserToAddRows = False
        Me.AddressGrid.AllowUserToDeleteRows = False
        Me.AddressGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.AddressGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.AddressGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.StatusColumn, Me.FlagColumn, Me.NameColumn, Me.ClassificationColumn, Me.AddressColumn, Me.CodeColumn, Me.CityColumn, Me.CountryColumn, Me.Phone1Column, Me.DGV_ADI_f_phone2, Me.Phone3Column, Me.MailColumn, Me.MailingListColumn, Me.BirthDateColumn, Me.ImportCheckColumn, Me.IdColumn})
        Me.AddressGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AddressGrid.Location = New System.Drawing.Point(0, 0)
        Me.AddressGrid.MultiSelect = False
        Me.AddressGrid.Name = "DGV_AdBI"
        Me.AddressGrid.RowHeadersWidth = 21
        Me.AddressGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.AddressGrid.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.AddressGrid.Size = New System.Drawing.Size(988, 431)
        Me.AddressGrid.TabIndex = 1
        Me.AddressGrid.VirtualMode = True
        '
        'StatusColumn
        '
        Me.StatusColumn.HeaderText = "DGV_ADI_Status"
        Me.StatusColumn.Name = "DGV_ADI_Status"
        Me.StatusColumn.ReadOnly = True
        Me.StatusColumn.Width = 30
        '
        'FlagColumn
        '
        Me.FlagColumn.HeaderText = "DGV_ADI_f_n"
        Me.FlagColumn.Name = "DGV_ADI_f_n"
        Me.FlagColumn.ReadOnly = True
        Me.FlagColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FlagColumn.Width = 19
        '
        'NameColumn
        '
        Me.NameColumn.HeaderText = "DGV_ADI_f_name"
        Me.NameColumn.Name = "DGV_ADI_f_name"
        Me.NameColumn.ReadOnly = True
        Me.NameColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.NameColumn.Width = 140
        '
        'ClassificationColumn
        '
        Me.ClassificationColumn.HeaderText = "DGV_ADI_classification"
        Me.ClassificationColumn.Name = "DGV_ADI_classification"
        Me.ClassificationColumn.ReadOnly = True
        Me.ClassificationColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'AddressColumn
        '
        Me.AddressColumn.HeaderText = "DGV_ADI_f_address"
        Me.AddressColumn.Name = "DGV_ADI_f_address"
        Me.AddressColumn.ReadOnly = True
        Me.AddressColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.AddressColumn.Width = 120
        '
        'CodeColumn
        '
        Me.CodeColumn.HeaderText = "DGV_ADI_f_code"
        Me.CodeColumn.Name = "DGV_ADI_f_code"
        Me.CodeColumn.ReadOnly = True
        Me.CodeColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.CodeColumn.Width = 70
        '
        'CityColumn
        '
        Me.CityColumn.HeaderText = "DGV_ADI_f_city"
        Me.CityColumn.Name = "DGV_ADI_f_city"
        Me.CityColumn.ReadOnly = True
        Me.CityColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.CityColumn.Width = 120
        '
        'CountryColumn
        '
        Me.CountryColumn.HeaderText = "DGV_ADI_f_country"
        Me.CountryColumn.Name = "DGV_ADI_f_country"
        Me.CountryColumn.ReadOnly = True
        Me.CountryColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.CountryColumn.Width = 60
        '
        'Phone1Column
        '
        Me.Phone1Column.HeaderText = "DGV_ADI_f_phone1"
        Me.Phone1Column.Name = "DGV_ADI_f_phone1"
        Me.Phone1Column.ReadOnly = True
        Me.Phone1Column.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Phone1Column.Width = 80
        '
        'DGV_ADI_f_phone2
        '
        Me.DGV_ADI_f_phone2.HeaderText = "DGV_ADI_f_phone2"
        Me.DGV_ADI_f_phone2.Name = "DGV_ADI_f_phone2"
        Me.DGV_ADI_f_phone2.ReadOnly = True
        Me.DGV_ADI_f_phone2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_ADI_f_phone2.Width = 80
        '
        'Phone3Column
        '
        Me.Phone3Column.HeaderText = "DGV_ADI_f_phone3"
        Me.Phone3Column.Name = "DGV_ADI_f_phone3"
        Me.Phone3Column.ReadOnly = True
        Me.Phone3Column.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Phone3Column.Width = 80
        '
        'MailColumn
        '
        Me.MailColumn.HeaderText = "DGV_ADI_f_mail"
        Me.MailColumn.Name = "DGV_ADI_f_mail"
        Me.MailColumn.ReadOnly = True
        Me.MailColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.MailColumn.Width = 120
        '
        'MailingListColumn
        '
        Me.MailingListColumn.HeaderText = "DGV_ADI_f_mailinglist"
        Me.MailingListColumn.Name = "DGV_ADI_f_mailinglist"
        Me.MailingListColumn.ReadOnly = True
        Me.MailingListColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.MailingListColumn.Width = 50
        '
        'BirthDateColumn
        '
        Me.BirthDateColumn.HeaderText = "DGV_ADI_f_dateofbirth"
        Me.BirthDateColumn.Name = "DGV_ADI_f_dateofbirth"
        Me.BirthDateColumn.ReadOnly = True
        Me.BirthDateColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.BirthDateColumn.Width = 70
        '
        'ImportCheckColumn
        '
        Me.ImportCheckColumn.HeaderText = "DGV_ADI_i"
        Me.ImportCheckColumn.Name = "DGV_ADI_i"
        Me.ImportCheckColumn.Width = 58
        '
        'IdColumn
        '
        Me.IdColumn.HeaderText = "DGV_ADI_id"
        Me.IdColumn.Name = "DGV_ADI_id"
        Me.IdColumn.Visible = False
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer4.IsSplitterFixed = True
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.ComparisonLabel)
        Me.SplitContainer4.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.ComparisonGrid)
        Me.SplitContainer4.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SplitContainer4.Size = New System.Drawing.Size(988, 147)
        Me.SplitContainer4.SplitterDistance = 25
        Me.SplitContainer4.TabIndex = 0
        Me.SplitContainer4.TabStop = False
        '
        'ComparisonLabel
        '
        Me.ComparisonLabel.AutoEllipsis = True
        Me.ComparisonLabel.AutoSize = True
        Me.ComparisonLabel.Location = New System.Drawing.Point(4, 7)
        Me.ComparisonLabel.Name = "L_ADC_Comparison"
        Me.ComparisonLabel.Size = New System.Drawing.Size(62, 13)
        Me.ComparisonLabel.TabIndex = 2
        Me.ComparisonLabel.Text = "ADC_Title"
        '
        'ComparisonGrid
        '
        Me.ComparisonGrid.AllowUserToAddRows = False
        Me.ComparisonGrid.AllowUserToDeleteRows = False
        Me.ComparisonGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ComparisonGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ComparisonGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CompStatusColumn, Me.CompFlagColumn, Me.CompNameColumn, Me.CompClassificationColumn, Me.CompAddressColumn, Me.CompCodeColumn, Me.CompCityColumn, Me.CompCountryColumn, Me.DGV_ADC_f_phone1, Me.CompPhone2Column, Me.CompPhone3Column, Me.CompMailColumn, Me.CompMailingListColumn, Me.CompBirthDateColumn, Me.CompIdColumn})
        Me.ComparisonGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComparisonGrid.Location = New System.Drawing.Point(0, 0)
        Me.ComparisonGrid.MultiSelect = False
        Me.ComparisonGrid.Name = "DGV_AdBC"
        Me.ComparisonGrid.RowHeadersWidth = 21
        Me.ComparisonGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.ComparisonGrid.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ComparisonGrid.Size = New System.Drawing.Size(988, 118)
        Me.ComparisonGrid.TabIndex = 2
        '
        'CompStatusColumn
        '
        Me.CompStatusColumn.HeaderText = "DGV_ADC_Status"
        Me.CompStatusColumn.Name = "DGV_ADC_Status"
        Me.CompStatusColumn.ReadOnly = True
        Me.CompStatusColumn.Width = 30
        '
        'CompFlagColumn
        '
        Me.CompFlagColumn.HeaderText = "DGV_ADC_f_n"
        Me.CompFlagColumn.Name = "DGV_ADC_f_n"
        Me.CompFlagColumn.ReadOnly = True
        Me.CompFlagColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.CompFlagColumn.Width = 19
        '
        'CompNameColumn
        '
        Me.CompNameColumn.HeaderText = "DGV_ADC_f_name"
        Me.CompNameColumn.Name = "DGV_ADC_f_name"
        Me.CompNameColumn.ReadOnly = True
        Me.CompNameColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.CompNameColumn.Width = 140
        '
        'CompClassificationColumn
        '
        Me.CompClassificationColumn.HeaderText = "DGV_ADC_classification"
        Me.CompClassificationColumn.Name = "DGV_ADC_classification"
        Me.CompClassificationColumn.ReadOnly = True
        Me.CompClassificationColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'CompAddressColumn
        '
        Me.CompAddressColumn.HeaderText = "DGV_ADC_f_address"
        Me.CompAddressColumn.Name = "DGV_ADC_f_address"
        Me.CompAddressColumn.ReadOnly = True
        Me.CompAddressColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.CompAddressColumn.Width = 120
        '
        'CompCodeColumn
        '
        Me.CompCodeColumn.HeaderText = "DGV_ADC_f_code"
        Me.CompCodeColumn.Name = "DGV_ADC_f_code"
        Me.CompCodeColumn.ReadOnly = True
        Me.CompCodeColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.CompCodeColumn.Width = 70
        '
        'CompCityColumn
        '
        Me.CompCityColumn.HeaderText = "DGV_ADC_f_city"
        Me.CompCityColumn.Name = "DGV_ADC_f_city"
        Me.CompCityColumn.ReadOnly = True
        Me.CompCityColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.CompCityColumn.Width = 120
        '
        'CompCountryColumn
        '
        Me.CompCountryColumn.HeaderText = "DGV_ADC_f_country"
        Me.CompCountryColumn.Name = "DGV_ADC_f_country"
        Me.CompCountryColumn.ReadOnly = True
        Me.CompCountryColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.CompCountryColumn.Width = 60
        '
        'DGV_ADC_f_phone1
        '
        Me.DGV_ADC_f_phone1.HeaderText = "DGV_ADC_f_phone1"
        Me.DGV_ADC_f_phone1.Name = "DGV_ADC_f_phone1"
        Me.DGV_ADC_f_phone1.ReadOnly = True
        Me.DGV_ADC_f_phone1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_ADC_f_phone1.Width = 80
        '
        'CompPhone2Column
        '
        Me.CompPhone2Column.HeaderText = "DGV_ADC_f_phone2"
        Me.CompPhone2Column.Name = "DGV_ADC_f_phone2"
        Me.CompPhone2Column.ReadOnly = True
        Me.CompPhone2Column.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.CompPhone2Column.Width = 80
        '
        'CompPhone3Column
        '
        Me.CompPhone3Column.HeaderText = "DGV_ADC_f_phone3"
        Me.CompPhone3Column.Name = "DGV_ADC_f_phone3"
        Me.CompPhone3Column.ReadOnly = True
        Me.CompPhone3Column.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.CompPhone3Column.Width = 80
        '
        'CompMailColumn
        '
        Me.CompMailColumn.HeaderText = "DGV_ADC_f_mail"
        Me.CompMailColumn.Name = "DGV_ADC_f_mail"
        Me.CompMailColumn.ReadOnly = True
        Me.CompMailColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.CompMailColumn.Width = 120
        '
        'CompMailingListColumn
        '
        Me.CompMailingListColumn.HeaderText = "DGV_ADC_f_mailinglist"
        Me.CompMailingListColumn.Name = "DGV_ADC_f_mailinglist"
        Me.CompMailingListColumn.ReadOnly = True
        Me.CompMailingListColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.CompMailingListColumn.Width = 50
        '
        'CompBirthDateColumn
        '
        Me.CompBirthDateColumn.HeaderText = "DGV_ADC_f_dateofbirth"
        Me.CompBirthDateColumn.Name = "DGV_ADC_f_dateofbirth"
        Me.CompBirthDateColumn.ReadOnly = True
        Me.CompBirthDateColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.CompBirthDateColumn.Width = 70
        '
        'CompIdColumn
        '
        Me.CompIdColumn.HeaderText = "DGV_ADC_id"
        Me.CompIdColumn.Name = "DGV_ADC_id"
        Me.CompIdColumn.Visible = False
        '
        'NoteLabel
        '
        Me.NoteLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NoteLabel.Location = New System.Drawing.Point(7, 3)
        Me.NoteLabel.Name = "L_AdBI_Note"
        Me.NoteLabel.Size = New System.Drawing.Size(780, 20)
        Me.NoteLabel.TabIndex = 4
        Me.NoteLabel.Text = "L_AdBI_Note"
        Me.NoteLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(793, 1)
        Me.OkButton.Name = "OK"
        Me.OkButton.Size = New System.Drawing.Size(94, 25)
        Me.OkButton.TabIndex = 1
        Me.OkButton.Text = "OK"
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.Location = New System.Drawing.Point(893, 1)
        Me.CancelButton.Name = "Cancel"
        Me.CancelButton.Size = New System.Drawing.Size(94, 25)
        Me.CancelButton.TabIndex = 2
        Me.CancelButton.Text = "Cancel"
        '
        'AddressImportForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 662)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "Add-in_Generic")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Name = "F_AdBI"
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 10)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        CType(Me.AddressGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel1.PerformLayout()
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.ResumeLayout(False)
        CType(Me.ComparisonGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents AllCheckButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CheckOnlyNewButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents NoCheckButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ListLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSL_AdBI_NbSP As System.Windows.Forms.ToolStripLabel
    Friend WithEvents IgnoredCountLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents AddressGrid As System.Windows.Forms.DataGridView
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents ComparisonLabel As System.Windows.Forms.Label
    Friend WithEvents ComparisonGrid As System.Windows.Forms.DataGridView
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents CompareCheckColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents NoteLabel As System.Windows.Forms.Label
    Friend WithEvents StatusColumn As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents FlagColumn As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents NameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ClassificationColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AddressColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CodeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CityColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CountryColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Phone1Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_ADI_f_phone2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Phone3Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MailColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MailingListColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BirthDateColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ImportCheckColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents IdColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CompStatusColumn As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents CompFlagColumn As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents CompNameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CompClassificationColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CompAddressColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CompCodeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CompCityColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CompCountryColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_ADC_f_phone1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CompPhone2Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CompPhone3Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CompMailColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CompMailingListColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CompBirthDateColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CompIdColumn As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
