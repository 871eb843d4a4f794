Imports SelnoViaMsg.Msg
Imports SelnoViaClass

Partial Class F_SBoard
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
		Me.SplitContainer = New System.Windows.Forms.SplitContainer
		Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
		Me.AD_Cmb_Securities = New System.Windows.Forms.ComboBox
		Me.Currency_Cmb = New System.Windows.Forms.ComboBox
		Me.ValueCurrency_Cmb = New System.Windows.Forms.ComboBox
		Me.AD_Num_BonusLock = New System.Windows.Forms.NumericUpDown
		Me.AD_Num_Bonus = New System.Windows.Forms.NumericUpDown
		Me.AD_Cmb_MoneyConventionBond = New System.Windows.Forms.ComboBox
		Me.RLibCMB43 = New System.Windows.Forms.Label
		Me.WarrantUnderlying_Cmb = New System.Windows.Forms.ComboBox
		Me.Label17 = New System.Windows.Forms.Label
		Me.ValuationMode_cmb = New System.Windows.Forms.ComboBox
		Me.RLibCMB59 = New System.Windows.Forms.Label
		Me.AD_Cmb_ClassificationCode = New System.Windows.Forms.ComboBox
		Me.ClassificationCode_Lbl = New System.Windows.Forms.Label
		Me.AD_Cmb_Type = New System.Windows.Forms.ComboBox
		Me.Type_Lbl = New System.Windows.Forms.Label
		Me.AD_Cmb_ISINReplacement = New System.Windows.Forms.ComboBox
		Me.RLibTXT9 = New System.Windows.Forms.Label
		Me.CfiCode_Txt = New System.Windows.Forms.TextBox
		Me.CfiCode_Lbl = New System.Windows.Forms.Label
		Me.Title_Lbl = New System.Windows.Forms.Label
		Me.AD_Datagrid = New System.Windows.Forms.DataGridView
		Me.AD_grdCOL0 = New System.Windows.Forms.DataGridViewCheckBoxColumn
		Me.AD_grdCOL1 = New System.Windows.Forms.DataGridViewImageColumn
		Me.AD_grdCOL2 = New System.Windows.Forms.DataGridViewImageColumn
		Me.AD_grdCOL3 = New System.Windows.Forms.DataGridViewImageColumn
		Me.AD_grdCOL4 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.AD_grdCOL5 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.AD_grdCOL6 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.AD_grdCOL7 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.AD_grdCOL8 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.AD_grdCOL9 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.AD_grdCOL10 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.AD_grdCOL11 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.AD_grdCOL12 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.AD_grdCOL13 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.AD_grdCOL28 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.AD_grdCOL29 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.AD_grdCOL30 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.AD_grdCOL31 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.AD_grdCOL32 = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.AD_ctmenuDatagrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.CopyCellToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
		Me.CopyAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.GoToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
		Me.DeleteScreenLinesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.ClearSelectionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.AD_MnTdbConditions = New System.Windows.Forms.ToolStripMenuItem
		Me.AD_MnTdbSigns = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
		Me.AD_MnTdbParenthesis = New System.Windows.Forms.ToolStripMenuItem
		Me.OpenedParenthesisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.ClosedParenthesisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.VueTools = New System.Windows.Forms.ToolStrip
		Me.AD_BtnRefresh = New System.Windows.Forms.ToolStripButton
		Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
		Me.AD_BtnParam = New System.Windows.Forms.ToolStripButton
		Me.AD_BtnHlp = New System.Windows.Forms.ToolStripButton
		Me.AD_BtnLanguage = New System.Windows.Forms.ToolStripDropDownButton
		Me.AD_Mnfrench = New System.Windows.Forms.ToolStripMenuItem
		Me.AD_Mnenglish = New System.Windows.Forms.ToolStripMenuItem
		Me.TsLabelCount = New System.Windows.Forms.ToolStripLabel
		Me.Label3 = New System.Windows.Forms.Label
		Me.AD_BtnBack = New System.Windows.Forms.Button
		Me.AD_mnBACK = New System.Windows.Forms.ToolStripMenuItem
		CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SplitContainer.Panel1.SuspendLayout()
		Me.SplitContainer.Panel2.SuspendLayout()
		Me.SplitContainer.SuspendLayout()
		CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SplitContainer2.Panel1.SuspendLayout()
		Me.SplitContainer2.Panel2.SuspendLayout()
		Me.SplitContainer2.SuspendLayout()
		CType(Me.AD_Num_BonusLock, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.AD_Num_Bonus, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.AD_Datagrid, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.AD_ctmenuDatagrid.SuspendLayout()
		Me.VueTools.SuspendLayout()
		Me.SuspendLayout()
		'
		'HelpProvider1
		'
		Me.HelpProvider1.HelpNamespace = String.Empty
		'
		'SplitContainer
		'
		Me.SplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
		Me.SplitContainer.IsSplitterFixed = True
		Me.SplitContainer.Location = New System.Drawing.Point(4, 0)
		Me.SplitContainer.Name = "SplitContainer"
		Me.SplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
		'
		'SplitContainer.Panel1
		'
		Me.SplitContainer.Panel1.Controls.Add(Me.SplitContainer2)
		Me.SplitContainer.Panel1.Controls.Add(Me.VueTools)
		Me.SplitContainer.Panel1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
		'
		'SplitContainer.Panel2
		'
		Me.SplitContainer.Panel2.Controls.Add(Me.Label3)
		Me.SplitContainer.Panel2.Controls.Add(Me.AD_BtnBack)
		Me.SplitContainer.Size = New System.Drawing.Size(976, 702)
		Me.SplitContainer.SplitterDistance = 671
		Me.SplitContainer.TabIndex = 6
		'
		'SplitContainer2
		'
		Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
		Me.SplitContainer2.IsSplitterFixed = True
		Me.SplitContainer2.Location = New System.Drawing.Point(0, 25)
		Me.SplitContainer2.Name = "SplitContainer2"
		Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
		'
		'SplitContainer2.Panel1
		'
		Me.SplitContainer2.Panel1.Controls.Add(Me.AD_Cmb_Securities)
		Me.SplitContainer2.Panel1.Controls.Add(Me.Currency_Cmb)
		Me.SplitContainer2.Panel1.Controls.Add(Me.ValueCurrency_Cmb)
		Me.SplitContainer2.Panel1.Controls.Add(Me.AD_Num_BonusLock)
		Me.SplitContainer2.Panel1.Controls.Add(Me.AD_Num_Bonus)
		Me.SplitContainer2.Panel1.Controls.Add(Me.AD_Cmb_MoneyConventionBond)
		Me.SplitContainer2.Panel1.Controls.Add(Me.RLibCMB43)
		Me.SplitContainer2.Panel1.Controls.Add(Me.WarrantUnderlying_Cmb)
		Me.SplitContainer2.Panel1.Controls.Add(Me.Label17)
		Me.SplitContainer2.Panel1.Controls.Add(Me.ValuationMode_cmb)
		Me.SplitContainer2.Panel1.Controls.Add(Me.RLibCMB59)
		Me.SplitContainer2.Panel1.Controls.Add(Me.AD_Cmb_ClassificationCode)
		Me.SplitContainer2.Panel1.Controls.Add(Me.ClassificationCode_Lbl)
		Me.SplitContainer2.Panel1.Controls.Add(Me.AD_Cmb_Type)
		Me.SplitContainer2.Panel1.Controls.Add(Me.Type_Lbl)
		Me.SplitContainer2.Panel1.Controls.Add(Me.AD_Cmb_ISINReplacement)
		Me.SplitContainer2.Panel1.Controls.Add(Me.RLibTXT9)
		Me.SplitContainer2.Panel1.Controls.Add(Me.CfiCode_Txt)
		Me.SplitContainer2.Panel1.Controls.Add(Me.CfiCode_Lbl)
		Me.SplitContainer2.Panel1.Controls.Add(Me.Title_Lbl)
		'
		'SplitContainer2.Panel2
		'
		Me.SplitContainer2.Panel2.Controls.Add(Me.AD_Datagrid)
		Me.SplitContainer2.Size = New System.Drawing.Size(976, 640)
		Me.SplitContainer2.SplitterDistance = 93
		Me.SplitContainer2.TabIndex = 2
		Me.SplitContainer2.TabStop = False
		'
		'AD_Cmb_Securities
		'
		Me.AD_Cmb_Securities.BackColor = System.Drawing.SystemColors.Control
		Me.AD_Cmb_Securities.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.AD_Cmb_Securities.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.AD_Cmb_Securities.FormattingEnabled = True
		Me.AD_Cmb_Securities.Location = New System.Drawing.Point(300, 45)
		Me.AD_Cmb_Securities.Name = "AD_Cmb_Securities"
		Me.AD_Cmb_Securities.Size = New System.Drawing.Size(94, 21)
		Me.AD_Cmb_Securities.TabIndex = 10
		Me.AD_Cmb_Securities.TabStop = False
		'
		'Currency_Cmb
		'
		Me.Currency_Cmb.BackColor = System.Drawing.SystemColors.Control
		Me.Currency_Cmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Currency_Cmb.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.Currency_Cmb.FormattingEnabled = True
		Me.Currency_Cmb.Location = New System.Drawing.Point(394, 67)
		Me.Currency_Cmb.Name = "Currency_Cmb"
		Me.Currency_Cmb.Size = New System.Drawing.Size(41, 21)
		Me.Currency_Cmb.TabIndex = 13
		Me.Currency_Cmb.TabStop = False
		'
		'ValueCurrency_Cmb
		'
		Me.ValueCurrency_Cmb.BackColor = System.Drawing.SystemColors.Control
		Me.ValueCurrency_Cmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ValueCurrency_Cmb.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.ValueCurrency_Cmb.FormattingEnabled = True
		Me.ValueCurrency_Cmb.Location = New System.Drawing.Point(394, 45)
		Me.ValueCurrency_Cmb.Name = "ValueCurrency_Cmb"
		Me.ValueCurrency_Cmb.Size = New System.Drawing.Size(41, 21)
		Me.ValueCurrency_Cmb.TabIndex = 11
		Me.ValueCurrency_Cmb.TabStop = False
		'
		'AD_Num_BonusLock
		'
		Me.AD_Num_BonusLock.Location = New System.Drawing.Point(436, 67)
		Me.AD_Num_BonusLock.Name = "AD_Num_BonusLock"
		Me.AD_Num_BonusLock.Size = New System.Drawing.Size(100, 20)
		Me.AD_Num_BonusLock.TabIndex = 14
		Me.AD_Num_BonusLock.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.AD_Num_BonusLock.ThousandsSeparator = True
		'
		'AD_Num_Bonus
		'
		Me.AD_Num_Bonus.Location = New System.Drawing.Point(436, 45)
		Me.AD_Num_Bonus.Name = "AD_Num_Bonus"
		Me.AD_Num_Bonus.Size = New System.Drawing.Size(100, 20)
		Me.AD_Num_Bonus.TabIndex = 12
		Me.AD_Num_Bonus.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.AD_Num_Bonus.ThousandsSeparator = True
		'
		'AD_Cmb_MoneyConventionBond
		'
		Me.AD_Cmb_MoneyConventionBond.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.AD_Cmb_MoneyConventionBond.FormattingEnabled = True
		Me.AD_Cmb_MoneyConventionBond.Location = New System.Drawing.Point(722, 68)
		Me.AD_Cmb_MoneyConventionBond.MaxDropDownItems = 30
		Me.AD_Cmb_MoneyConventionBond.Name = "AD_Cmb_MoneyConventionBond"
		Me.AD_Cmb_MoneyConventionBond.Size = New System.Drawing.Size(250, 21)
		Me.AD_Cmb_MoneyConventionBond.TabIndex = 20
		'
		'RLibCMB43
		'
		Me.RLibCMB43.AutoEllipsis = True
		Me.RLibCMB43.Location = New System.Drawing.Point(558, 69)
		Me.RLibCMB43.Name = "RLibCMB43"
		Me.RLibCMB43.Size = New System.Drawing.Size(160, 20)
		Me.RLibCMB43.TabIndex = 19
		Me.RLibCMB43.Text = "RLibCMB43"
		Me.RLibCMB43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'WarrantUnderlying_Cmb
		'
		Me.WarrantUnderlying_Cmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.WarrantUnderlying_Cmb.FormattingEnabled = True
		Me.WarrantUnderlying_Cmb.Location = New System.Drawing.Point(138, 68)
		Me.WarrantUnderlying_Cmb.Name = "WarrantUnderlying_Cmb"
		Me.WarrantUnderlying_Cmb.Size = New System.Drawing.Size(140, 21)
		Me.WarrantUnderlying_Cmb.TabIndex = 7
		'
		'Label17
		'
		Me.Label17.AutoEllipsis = True
		Me.Label17.Location = New System.Drawing.Point(3, 69)
		Me.Label17.Name = "Label17"
		Me.Label17.Size = New System.Drawing.Size(136, 20)
		Me.Label17.TabIndex = 6
		Me.Label17.Text = "Label17"
		Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'ValuationMode_cmb
		'
		Me.ValuationMode_cmb.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ValuationMode_cmb.FormattingEnabled = True
		Me.ValuationMode_cmb.Location = New System.Drawing.Point(138, 22)
		Me.ValuationMode_cmb.Name = "ValuationMode_cmb"
		Me.ValuationMode_cmb.Size = New System.Drawing.Size(100, 21)
		Me.ValuationMode_cmb.TabIndex = 3
		'
		'RLibCMB59
		'
		Me.RLibCMB59.AutoEllipsis = True
		Me.RLibCMB59.Location = New System.Drawing.Point(3, 23)
		Me.RLibCMB59.Name = "RLibCMB59"
		Me.RLibCMB59.Size = New System.Drawing.Size(136, 20)
		Me.RLibCMB59.TabIndex = 2
		Me.RLibCMB59.Text = "RLibCMB59"
		Me.RLibCMB59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'AD_Cmb_ClassificationCode
		'
		Me.AD_Cmb_ClassificationCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.AD_Cmb_ClassificationCode.FormattingEnabled = True
		Me.AD_Cmb_ClassificationCode.Location = New System.Drawing.Point(722, 45)
		Me.AD_Cmb_ClassificationCode.MaxDropDownItems = 30
		Me.AD_Cmb_ClassificationCode.Name = "AD_Cmb_ClassificationCode"
		Me.AD_Cmb_ClassificationCode.Size = New System.Drawing.Size(250, 21)
		Me.AD_Cmb_ClassificationCode.TabIndex = 18
		'
		'ClassificationCode_Lbl
		'
		Me.ClassificationCode_Lbl.AutoEllipsis = True
		Me.ClassificationCode_Lbl.Location = New System.Drawing.Point(558, 46)
		Me.ClassificationCode_Lbl.Name = "ClassificationCode_Lbl"
		Me.ClassificationCode_Lbl.Size = New System.Drawing.Size(160, 20)
		Me.ClassificationCode_Lbl.TabIndex = 17
		Me.ClassificationCode_Lbl.Text = "ClassificationCode_Lbl"
		Me.ClassificationCode_Lbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'AD_Cmb_Type
		'
		Me.AD_Cmb_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.AD_Cmb_Type.FormattingEnabled = True
		Me.AD_Cmb_Type.Location = New System.Drawing.Point(722, 22)
		Me.AD_Cmb_Type.MaxDropDownItems = 30
		Me.AD_Cmb_Type.Name = "AD_Cmb_Type"
		Me.AD_Cmb_Type.Size = New System.Drawing.Size(250, 21)
		Me.AD_Cmb_Type.TabIndex = 16
		'
		'Type_Lbl
		'
		Me.Type_Lbl.AutoEllipsis = True
		Me.Type_Lbl.Location = New System.Drawing.Point(558, 23)
		Me.Type_Lbl.Name = "Type_Lbl"
		Me.Type_Lbl.Size = New System.Drawing.Size(160, 20)
		Me.Type_Lbl.TabIndex = 15
		Me.Type_Lbl.Text = "Type_Lbl"
		Me.Type_Lbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'AD_Cmb_ISINReplacement
		'
		Me.AD_Cmb_ISINReplacement.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.AD_Cmb_ISINReplacement.FormattingEnabled = True
		Me.AD_Cmb_ISINReplacement.Location = New System.Drawing.Point(138, 45)
		Me.AD_Cmb_ISINReplacement.MaxDropDownItems = 30
		Me.AD_Cmb_ISINReplacement.Name = "AD_Cmb_ISINReplacement"
		Me.AD_Cmb_ISINReplacement.Size = New System.Drawing.Size(100, 21)
		Me.AD_Cmb_ISINReplacement.TabIndex = 5
		'
		'RLibTXT9
		'
		Me.RLibTXT9.AutoEllipsis = True
		Me.RLibTXT9.Location = New System.Drawing.Point(3, 46)
		Me.RLibTXT9.Name = "RLibTXT9"
		Me.RLibTXT9.Size = New System.Drawing.Size(136, 20)
		Me.RLibTXT9.TabIndex = 4
		Me.RLibTXT9.Text = "RLibTXT9"
		Me.RLibTXT9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'CfiCode_Txt
		'
		Me.CfiCode_Txt.Location = New System.Drawing.Point(436, 23)
		Me.CfiCode_Txt.MaxLength = 30
		Me.CfiCode_Txt.Name = "CfiCode_Txt"
		Me.CfiCode_Txt.Size = New System.Drawing.Size(100, 20)
		Me.CfiCode_Txt.TabIndex = 9
		'
		'CfiCode_Lbl
		'
		Me.CfiCode_Lbl.AutoEllipsis = True
		Me.CfiCode_Lbl.Location = New System.Drawing.Point(300, 23)
		Me.CfiCode_Lbl.Name = "CfiCode_Lbl"
		Me.CfiCode_Lbl.Size = New System.Drawing.Size(132, 20)
		Me.CfiCode_Lbl.TabIndex = 8
		Me.CfiCode_Lbl.Text = "CfiCode_Lbl"
		Me.CfiCode_Lbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Title_Lbl
		'
		Me.Title_Lbl.AutoSize = True
		Me.Title_Lbl.Location = New System.Drawing.Point(3, 3)
		Me.Title_Lbl.Name = "Title_Lbl"
		Me.Title_Lbl.Size = New System.Drawing.Size(41, 13)
		Me.Title_Lbl.TabIndex = 1
		Me.Title_Lbl.Text = "Title_Lbl"
		'
		'AD_Datagrid
		'
		Me.AD_Datagrid.AllowUserToAddRows = False
		Me.AD_Datagrid.AllowUserToDeleteRows = False
		Me.AD_Datagrid.AllowUserToOrderColumns = True
		Me.AD_Datagrid.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.AD_Datagrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.AD_Datagrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.AD_grdCOL0, Me.AD_grdCOL1, Me.AD_grdCOL2, Me.AD_grdCOL3, Me.AD_grdCOL4, Me.AD_grdCOL5, Me.AD_grdCOL6, Me.AD_grdCOL7, Me.AD_grdCOL8, Me.AD_grdCOL9, Me.AD_grdCOL10, Me.AD_grdCOL11, Me.AD_grdCOL12, Me.AD_grdCOL13, Me.AD_grdCOL28, Me.AD_grdCOL29, Me.AD_grdCOL30, Me.AD_grdCOL31, Me.AD_grdCOL32})
		Me.AD_Datagrid.ContextMenuStrip = Me.AD_ctmenuDatagrid
		Me.AD_Datagrid.Dock = System.Windows.Forms.DockStyle.Fill
		Me.AD_Datagrid.Location = New System.Drawing.Point(0, 0)
		Me.AD_Datagrid.Name = "AD_Datagrid"
		Me.AD_Datagrid.RowHeadersWidth = 21
		Me.AD_Datagrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		Me.AD_Datagrid.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
		Me.AD_Datagrid.Size = New System.Drawing.Size(976, 543)
		Me.AD_Datagrid.TabIndex = 3
		Me.AD_Datagrid.VirtualMode = True
		'
		'AD_grdCOL0
		'
		Me.AD_grdCOL0.HeaderText = "AD_grdCOL0"
		Me.AD_grdCOL0.Name = "AD_grdCOL0"
		Me.AD_grdCOL0.Width = 21
		'
		'AD_grdCOL1
		'
		Me.AD_grdCOL1.HeaderText = "AD_grdCOL1"
		Me.AD_grdCOL1.Name = "AD_grdCOL1"
		Me.AD_grdCOL1.ReadOnly = True
		Me.AD_grdCOL1.Width = 19
		'
		'AD_grdCOL2
		'
		Me.AD_grdCOL2.HeaderText = "AD_grdCOL2"
		Me.AD_grdCOL2.Name = "AD_grdCOL2"
		Me.AD_grdCOL2.ReadOnly = True
		Me.AD_grdCOL2.Width = 19
		'
		'AD_grdCOL3
		'
		Me.AD_grdCOL3.HeaderText = "AD_grdCOL3"
		Me.AD_grdCOL3.Name = "AD_grdCOL3"
		Me.AD_grdCOL3.ReadOnly = True
		Me.AD_grdCOL3.Width = 21
		'
		'AD_grdCOL4
		'
		Me.AD_grdCOL4.HeaderText = "AD_grdCOL4"
		Me.AD_grdCOL4.Name = "AD_grdCOL4"
		Me.AD_grdCOL4.ReadOnly = True
		Me.AD_grdCOL4.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
		Me.AD_grdCOL4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
		Me.AD_grdCOL4.Width = 21
		'
		'AD_grdCOL5
		'
		Me.AD_grdCOL5.HeaderText = "AD_grdCOL5"
		Me.AD_grdCOL5.Name = "AD_grdCOL5"
		Me.AD_grdCOL5.ReadOnly = True
		Me.AD_grdCOL5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
		Me.AD_grdCOL5.Width = 120
		'
		'AD_grdCOL6
		'
		Me.AD_grdCOL6.HeaderText = "AD_grdCOL6"
		Me.AD_grdCOL6.Name = "AD_grdCOL6"
		Me.AD_grdCOL6.ReadOnly = True
		Me.AD_grdCOL6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
		Me.AD_grdCOL6.Width = 40
		'
		'AD_grdCOL7
		'
		Me.AD_grdCOL7.HeaderText = "AD_grdCOL7"
		Me.AD_grdCOL7.Name = "AD_grdCOL7"
		Me.AD_grdCOL7.ReadOnly = True
		Me.AD_grdCOL7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
		Me.AD_grdCOL7.Width = 90
		'
		'AD_grdCOL8
		'
		Me.AD_grdCOL8.HeaderText = "AD_grdCOL8"
		Me.AD_grdCOL8.Name = "AD_grdCOL8"
		Me.AD_grdCOL8.ReadOnly = True
		Me.AD_grdCOL8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
		'
		'AD_grdCOL9
		'
		Me.AD_grdCOL9.HeaderText = "AD_grdCOL9"
		Me.AD_grdCOL9.Name = "AD_grdCOL9"
		Me.AD_grdCOL9.ReadOnly = True
		Me.AD_grdCOL9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.AD_grdCOL9.Width = 90
		'
		'AD_grdCOL10
		'
		Me.AD_grdCOL10.HeaderText = "AD_grdCOL10"
		Me.AD_grdCOL10.Name = "AD_grdCOL10"
		Me.AD_grdCOL10.ReadOnly = True
		Me.AD_grdCOL10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
		'
		'AD_grdCOL11
		'
		Me.AD_grdCOL11.HeaderText = "AD_grdCOL11"
		Me.AD_grdCOL11.Name = "AD_grdCOL11"
		Me.AD_grdCOL11.ReadOnly = True
		Me.AD_grdCOL11.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.AD_grdCOL11.Width = 90
		'
		'AD_grdCOL12
		'
		Me.AD_grdCOL12.HeaderText = "AD_grdCOL12"
		Me.AD_grdCOL12.Name = "AD_grdCOL12"
		Me.AD_grdCOL12.ReadOnly = True
		Me.AD_grdCOL12.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.AD_grdCOL12.Width = 50
		'
		'AD_grdCOL13
		'
		Me.AD_grdCOL13.HeaderText = "AD_grdCOL13"
		Me.AD_grdCOL13.Name = "AD_grdCOL13"
		Me.AD_grdCOL13.ReadOnly = True
		Me.AD_grdCOL13.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.AD_grdCOL13.Width = 240
		'
		'AD_grdCOL28
		'
		Me.AD_grdCOL28.HeaderText = "AD_grdCOL28"
		Me.AD_grdCOL28.Name = "AD_grdCOL28"
		Me.AD_grdCOL28.ReadOnly = True
		Me.AD_grdCOL28.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.AD_grdCOL28.Width = 200
		'
		'AD_grdCOL29
		'
		Me.AD_grdCOL29.HeaderText = "AD_grdCOL29"
		Me.AD_grdCOL29.Name = "AD_grdCOL29"
		Me.AD_grdCOL29.ReadOnly = True
		Me.AD_grdCOL29.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.AD_grdCOL29.Width = 60
		'
		'AD_grdCOL30
		'
		Me.AD_grdCOL30.HeaderText = "AD_grdCOL30"
		Me.AD_grdCOL30.Name = "AD_grdCOL30"
		Me.AD_grdCOL30.ReadOnly = True
		Me.AD_grdCOL30.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.AD_grdCOL30.Width = 60
		'
		'AD_grdCOL31
		'
		Me.AD_grdCOL31.HeaderText = "AD_grdCOL31"
		Me.AD_grdCOL31.Name = "AD_grdCOL31"
		Me.AD_grdCOL31.ReadOnly = True
		Me.AD_grdCOL31.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.AD_grdCOL31.Width = 60
		'
		'AD_grdCOL32
		'
		Me.AD_grdCOL32.HeaderText = "AD_grdCOL32"
		Me.AD_grdCOL32.Name = "AD_grdCOL32"
		Me.AD_grdCOL32.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Me.AD_grdCOL32.Visible = False
		'
		'AD_ctmenuDatagrid
		'
		Me.AD_ctmenuDatagrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyCellToolStripMenuItem, Me.ToolStripSeparator1, Me.CopyAllToolStripMenuItem, Me.GoToToolStripMenuItem, Me.ToolStripSeparator3, Me.DeleteScreenLinesToolStripMenuItem, Me.AD_mnBACK, Me.ClearSelectionsToolStripMenuItem, Me.AD_MnTdbConditions, Me.AD_MnTdbSigns, Me.ToolStripSeparator2, Me.AD_MnTdbParenthesis})
		Me.AD_ctmenuDatagrid.Name = "AD_ctmenuDatagrid"
		Me.AD_ctmenuDatagrid.Size = New System.Drawing.Size(396, 220)
		'
		'CopyCellToolStripMenuItem
		'
		Me.CopyCellToolStripMenuItem.Name = "CopyCellToolStripMenuItem"
		Me.CopyCellToolStripMenuItem.Size = New System.Drawing.Size(395, 22)
		Me.CopyCellToolStripMenuItem.Text = "CopyCell"
		'
		'ToolStripSeparator1
		'
		Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
		Me.ToolStripSeparator1.Size = New System.Drawing.Size(392, 6)
		'
		'CopyAllToolStripMenuItem
		'
		Me.CopyAllToolStripMenuItem.Name = "CopyAllToolStripMenuItem"
		Me.CopyAllToolStripMenuItem.Size = New System.Drawing.Size(395, 22)
		Me.CopyAllToolStripMenuItem.Text = "CopyAll"
		'
		'GoToToolStripMenuItem
		'
		Me.GoToToolStripMenuItem.Name = "GoToToolStripMenuItem"
		Me.GoToToolStripMenuItem.Size = New System.Drawing.Size(395, 22)
		Me.GoToToolStripMenuItem.Text = "GoTo"
		'
		'ToolStripSeparator3
		'
		Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
		Me.ToolStripSeparator3.Size = New System.Drawing.Size(392, 6)
		'
		'DeleteScreenLinesToolStripMenuItem
		'
		Me.DeleteScreenLinesToolStripMenuItem.Name = "DeleteScreenLinesToolStripMenuItem"
		Me.DeleteScreenLinesToolStripMenuItem.Size = New System.Drawing.Size(395, 22)
		Me.DeleteScreenLinesToolStripMenuItem.Text = "DeleteScreenLines"
		'
		'ClearSelectionsToolStripMenuItem
		'
		Me.ClearSelectionsToolStripMenuItem.Name = "ClearSelectionsToolStripMenuItem"
		Me.ClearSelectionsToolStripMenuItem.Size = New System.Drawing.Size(395, 22)
		Me.ClearSelectionsToolStripMenuItem.Text = "ClearSelections"
		'
		'AD_MnTdbConditions
		'
		Me.AD_MnTdbConditions.Name = "AD_MnTdbConditions"
		Me.AD_MnTdbConditions.Size = New System.Drawing.Size(395, 22)
		Me.AD_MnTdbConditions.Text = "AD_MnTdbConditions"
		'
		'AD_MnTdbSigns
		'
		Me.AD_MnTdbSigns.Name = "AD_MnTdbSigns"
		Me.AD_MnTdbSigns.Size = New System.Drawing.Size(395, 22)
		Me.AD_MnTdbSigns.Text = "AD_MnTdbSigns"
		'
		'ToolStripSeparator2
		'
		Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
		Me.ToolStripSeparator2.Size = New System.Drawing.Size(392, 6)
		'
		'AD_MnTdbParenthesis
		'
		Me.AD_MnTdbParenthesis.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenedParenthesisToolStripMenuItem, Me.ClosedParenthesisToolStripMenuItem})
		Me.AD_MnTdbParenthesis.Name = "AD_MnTdbParenthesis"
		Me.AD_MnTdbParenthesis.Size = New System.Drawing.Size(395, 22)
		Me.AD_MnTdbParenthesis.Text = "AD_MnTdbParenthesis"
		'
		'OpenedParenthesisToolStripMenuItem
		'
		Me.OpenedParenthesisToolStripMenuItem.Name = "OpenedParenthesisToolStripMenuItem"
		Me.OpenedParenthesisToolStripMenuItem.Size = New System.Drawing.Size(317, 22)
		Me.OpenedParenthesisToolStripMenuItem.Text = "OpenedParenthesis"
		'
		'ClosedParenthesisToolStripMenuItem
		'
		Me.ClosedParenthesisToolStripMenuItem.Name = "ClosedParenthesisToolStripMenuItem"
		Me.ClosedParenthesisToolStripMenuItem.Size = New System.Drawing.Size(317, 22)
		Me.ClosedParenthesisToolStripMenuItem.Text = "ClosedParenthesis"
		'
		'VueTools
		'
		Me.VueTools.AutoSize = False
		Me.VueTools.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
		Me.VueTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AD_BtnRefresh, Me.ToolStripSeparator9, Me.AD_BtnParam, Me.AD_BtnHlp, Me.AD_BtnLanguage, Me.TsLabelCount})
		Me.VueTools.Location = New System.Drawing.Point(0, 0)
		Me.VueTools.Name = "VueTools"
		Me.VueTools.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
		Me.VueTools.Size = New System.Drawing.Size(976, 25)
		Me.VueTools.TabIndex = 8
		'
		'AD_BtnRefresh
		'
		Me.AD_BtnRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.AD_BtnRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.AD_BtnRefresh.Name = "AD_BtnRefresh"
		Me.AD_BtnRefresh.Size = New System.Drawing.Size(23, 22)
		'
		'ToolStripSeparator9
		'
		Me.ToolStripSeparator9.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
		Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
		Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 25)
		'
		'AD_BtnParam
		'
		Me.AD_BtnParam.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.AD_BtnParam.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.AD_BtnParam.Name = "AD_BtnParam"
		Me.AD_BtnParam.Size = New System.Drawing.Size(23, 22)
		'
		'AD_BtnHlp
		'
		Me.AD_BtnHlp.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
		Me.AD_BtnHlp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.AD_BtnHlp.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.AD_BtnHlp.Name = "AD_BtnHlp"
		Me.AD_BtnHlp.Size = New System.Drawing.Size(23, 22)
		'
		'AD_BtnLanguage
		'
		Me.AD_BtnLanguage.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
		Me.AD_BtnLanguage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
		Me.AD_BtnLanguage.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AD_Mnfrench, Me.AD_Mnenglish})
		Me.AD_BtnLanguage.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.AD_BtnLanguage.Name = "AD_BtnLanguage"
		Me.AD_BtnLanguage.Size = New System.Drawing.Size(13, 22)
		'
		'AD_Mnfrench
		'
		Me.AD_Mnfrench.Name = "AD_Mnfrench"
		Me.AD_Mnfrench.Size = New System.Drawing.Size(257, 22)
		Me.AD_Mnfrench.Text = "AD_Mnfrench"
		'
		'AD_Mnenglish
		'
		Me.AD_Mnenglish.Name = "AD_Mnenglish"
		Me.AD_Mnenglish.Size = New System.Drawing.Size(257, 22)
		Me.AD_Mnenglish.Text = "AD_Mnenglish"
		'
		'TsLabelCount
		'
		Me.TsLabelCount.Margin = New System.Windows.Forms.Padding(10, 1, 0, 2)
		Me.TsLabelCount.Name = "TsLabelCount"
		Me.TsLabelCount.Size = New System.Drawing.Size(33, 22)
		Me.TsLabelCount.Text = "count"
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Location = New System.Drawing.Point(3, 6)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(60, 13)
		Me.Label3.TabIndex = 1
		Me.Label3.Text = "AD_LblHlp"
		'
		'AD_BtnBack
		'
		Me.AD_BtnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.AD_BtnBack.Location = New System.Drawing.Point(871, 0)
		Me.AD_BtnBack.Name = "AD_BtnBack"
		Me.AD_BtnBack.Size = New System.Drawing.Size(94, 25)
		Me.AD_BtnBack.TabIndex = 17
		Me.AD_BtnBack.Text = "RLibBTN3"
		'
		'AD_mnBACK
		'
		Me.AD_mnBACK.Name = "AD_mnBACK"
		Me.AD_mnBACK.Size = New System.Drawing.Size(395, 22)
		Me.AD_mnBACK.Text = "BACK"
		'
		'F_SBoard
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(984, 712)
		Me.Controls.Add(Me.SplitContainer)
		Me.HelpProvider1.SetHelpKeyword(Me, "ADM")
		Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
		Me.Name = "F_SBoard"
		Me.Padding = New System.Windows.Forms.Padding(4, 0, 4, 10)
		Me.HelpProvider1.SetShowHelp(Me, True)
		Me.ShowInTaskbar = False
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.SplitContainer.Panel1.ResumeLayout(False)
		Me.SplitContainer.Panel2.ResumeLayout(False)
		Me.SplitContainer.Panel2.PerformLayout()
		CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
		Me.SplitContainer.ResumeLayout(False)
		Me.SplitContainer2.Panel1.ResumeLayout(False)
		Me.SplitContainer2.Panel1.PerformLayout()
		Me.SplitContainer2.Panel2.ResumeLayout(False)
		CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.SplitContainer2.ResumeLayout(False)
		CType(Me.AD_Num_BonusLock, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.AD_Num_Bonus, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.AD_Datagrid, System.ComponentModel.ISupportInitialize).EndInit()
		Me.AD_ctmenuDatagrid.ResumeLayout(False)
		Me.VueTools.ResumeLayout(False)
		Me.VueTools.PerformLayout()
		Me.ResumeLayout(False)

	End Sub

	Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
	Friend WithEvents SplitContainer As System.Windows.Forms.SplitContainer
	Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
	Friend WithEvents AD_Cmb_Securities As System.Windows.Forms.ComboBox
	Friend WithEvents Currency_Cmb As System.Windows.Forms.ComboBox
	Friend WithEvents ValueCurrency_Cmb As System.Windows.Forms.ComboBox
	Friend WithEvents AD_Num_BonusLock As System.Windows.Forms.NumericUpDown
	Friend WithEvents AD_Num_Bonus As System.Windows.Forms.NumericUpDown
	Friend WithEvents AD_Cmb_MoneyConventionBond As System.Windows.Forms.ComboBox
	Friend WithEvents RLibCMB43 As System.Windows.Forms.Label
	Friend WithEvents WarrantUnderlying_Cmb As System.Windows.Forms.ComboBox
	Friend WithEvents Label17 As System.Windows.Forms.Label
	Friend WithEvents ValuationMode_cmb As System.Windows.Forms.ComboBox
	Friend WithEvents RLibCMB59 As System.Windows.Forms.Label
	Friend WithEvents AD_Cmb_ClassificationCode As System.Windows.Forms.ComboBox
	Friend WithEvents ClassificationCode_Lbl As System.Windows.Forms.Label
	Friend WithEvents AD_Cmb_Type As System.Windows.Forms.ComboBox
	Friend WithEvents Type_Lbl As System.Windows.Forms.Label
	Friend WithEvents AD_Cmb_ISINReplacement As System.Windows.Forms.ComboBox
	Friend WithEvents RLibTXT9 As System.Windows.Forms.Label
	Friend WithEvents CfiCode_Txt As System.Windows.Forms.TextBox
	Friend WithEvents CfiCode_Lbl As System.Windows.Forms.Label
	Friend WithEvents Title_Lbl As System.Windows.Forms.Label
	Friend WithEvents AD_Datagrid As System.Windows.Forms.DataGridView
	Friend WithEvents AD_grdCOL0 As System.Windows.Forms.DataGridViewCheckBoxColumn
	Friend WithEvents AD_grdCOL1 As System.Windows.Forms.DataGridViewImageColumn
	Friend WithEvents AD_grdCOL2 As System.Windows.Forms.DataGridViewImageColumn
	Friend WithEvents AD_grdCOL3 As System.Windows.Forms.DataGridViewImageColumn
	Friend WithEvents AD_grdCOL4 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents AD_grdCOL5 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents AD_grdCOL6 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents AD_grdCOL7 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents AD_grdCOL8 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents AD_grdCOL9 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents AD_grdCOL10 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents AD_grdCOL11 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents AD_grdCOL12 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents AD_grdCOL13 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents AD_grdCOL28 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents AD_grdCOL29 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents AD_grdCOL30 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents AD_grdCOL31 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents AD_grdCOL32 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents AD_ctmenuDatagrid As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents CopyCellToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents CopyAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents GoToToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents DeleteScreenLinesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ClearSelectionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents AD_MnTdbConditions As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents AD_MnTdbSigns As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents AD_MnTdbParenthesis As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents OpenedParenthesisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ClosedParenthesisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents VueTools As System.Windows.Forms.ToolStrip
	Friend WithEvents AD_BtnRefresh As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents AD_BtnParam As System.Windows.Forms.ToolStripButton
	Friend WithEvents AD_BtnHlp As System.Windows.Forms.ToolStripButton
	Friend WithEvents AD_BtnLanguage As System.Windows.Forms.ToolStripDropDownButton
	Friend WithEvents AD_Mnfrench As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents AD_Mnenglish As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents TsLabelCount As System.Windows.Forms.ToolStripLabel
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents AD_BtnBack As System.Windows.Forms.Button
	Friend WithEvents AD_mnBACK As System.Windows.Forms.ToolStripMenuItem

End Class
