Imports ZedGraph
Imports GesFineClass

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_CurM
    Inherits System.Windows.Forms.Form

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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.CurrencyToolStrip = New System.Windows.Forms.ToolStrip()
        Me.DisplayBoardButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolbarSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ConverterButton = New System.Windows.Forms.ToolStripButton()
        Me.CalcButton = New System.Windows.Forms.ToolStripButton()
        Me.ColumnMenuButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ColumnDisplayItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColumnResetItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GraphSplit = New System.Windows.Forms.SplitContainer()
        Me.ToPicker = New GesFineClass.BufferedDateTimePicker()
        Me.FromPicker = New GesFineClass.BufferedDateTimePicker()
        Me.DateMaxCombo = New System.Windows.Forms.ComboBox()
        Me.DateMinCombo = New System.Windows.Forms.ComboBox()
        Me.SwapButton = New System.Windows.Forms.Button()
        Me.CurrencyInfoLabel = New System.Windows.Forms.Label()
        Me.DefaultLabel = New System.Windows.Forms.Label()
        Me.CurrencyLabel = New System.Windows.Forms.Label()
        Me.DefaultCurrencyCombo = New System.Windows.Forms.ComboBox()
        Me.CurrencyCombo = New System.Windows.Forms.ComboBox()
        Me.PeriodLabel = New System.Windows.Forms.Label()
        Me.ToLabel = New System.Windows.Forms.Label()
        Me.FromLabel = New System.Windows.Forms.Label()
        Me.BoardSplit = New System.Windows.Forms.SplitContainer()
        Me.GraphControl = New ZedGraph.ZedGraphControl()
        Me.CurrencyGrid = New System.Windows.Forms.DataGridView()
        Me.DateColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValueColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PercentColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GridContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ModifyItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteAllItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CurrencyToolStrip.SuspendLayout()
        CType(Me.GraphSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GraphSplit.Panel1.SuspendLayout()
        Me.GraphSplit.Panel2.SuspendLayout()
        Me.GraphSplit.SuspendLayout()
        CType(Me.BoardSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BoardSplit.Panel1.SuspendLayout()
        Me.BoardSplit.Panel2.SuspendLayout()
        Me.BoardSplit.SuspendLayout()
        CType(Me.CurrencyGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GridContextMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = ""
        '
        'CurrencyToolStrip
        '
        Me.CurrencyToolStrip.AutoSize = False
        Me.CurrencyToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.CurrencyToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DisplayBoardButton, Me.ToolbarSeparator, Me.ConverterButton, Me.CalcButton, Me.ColumnMenuButton})
        Me.CurrencyToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.CurrencyToolStrip.Name = "CurrencyToolStrip"
        Me.CurrencyToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.CurrencyToolStrip.Size = New System.Drawing.Size(784, 25)
        Me.CurrencyToolStrip.TabIndex = 0
        '
        'DisplayBoardButton
        '
        Me.DisplayBoardButton.CheckOnClick = True
        Me.DisplayBoardButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DisplayBoardButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DisplayBoardButton.Name = "DisplayBoardButton"
        Me.DisplayBoardButton.Size = New System.Drawing.Size(23, 22)
        '
        'ToolbarSeparator
        '
        Me.ToolbarSeparator.Margin = New System.Windows.Forms.Padding(5, 0, 2, 0)
        Me.ToolbarSeparator.Name = "ToolbarSeparator"
        Me.ToolbarSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'ConverterButton
        '
        Me.ConverterButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ConverterButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ConverterButton.Name = "ConverterButton"
        Me.ConverterButton.Size = New System.Drawing.Size(23, 22)
        '
        'CalcButton
        '
        Me.CalcButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.CalcButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CalcButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CalcButton.Name = "CalcButton"
        Me.CalcButton.Size = New System.Drawing.Size(23, 22)
        '
        'ColumnMenuButton
        '
        Me.ColumnMenuButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ColumnMenuButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ColumnMenuButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ColumnDisplayItem, Me.ColumnResetItem})
        Me.ColumnMenuButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ColumnMenuButton.Name = "ColumnMenuButton"
        Me.ColumnMenuButton.Size = New System.Drawing.Size(13, 22)
        '
        'ColumnDisplayItem
        '
        Me.ColumnDisplayItem.Name = "ColumnDisplayItem"
        Me.ColumnDisplayItem.Size = New System.Drawing.Size(257, 22)
        Me.ColumnDisplayItem.Text = "Columns to display"
        '
        'ColumnResetItem
        '
        Me.ColumnResetItem.Name = "ColumnResetItem"
        Me.ColumnResetItem.Size = New System.Drawing.Size(257, 22)
        Me.ColumnResetItem.Text = "Reset columns"
        '
        'GraphSplit
        '
        Me.GraphSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GraphSplit.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.GraphSplit.IsSplitterFixed = True
        Me.GraphSplit.Location = New System.Drawing.Point(0, 25)
        Me.GraphSplit.Name = "GraphSplit"
        Me.GraphSplit.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'GraphSplit.Panel1
        '
        Me.GraphSplit.Panel1.Controls.Add(Me.ToPicker)
        Me.GraphSplit.Panel1.Controls.Add(Me.FromPicker)
        Me.GraphSplit.Panel1.Controls.Add(Me.DateMaxCombo)
        Me.GraphSplit.Panel1.Controls.Add(Me.DateMinCombo)
        Me.GraphSplit.Panel1.Controls.Add(Me.SwapButton)
        Me.GraphSplit.Panel1.Controls.Add(Me.CurrencyInfoLabel)
        Me.GraphSplit.Panel1.Controls.Add(Me.DefaultLabel)
        Me.GraphSplit.Panel1.Controls.Add(Me.CurrencyLabel)
        Me.GraphSplit.Panel1.Controls.Add(Me.DefaultCurrencyCombo)
        Me.GraphSplit.Panel1.Controls.Add(Me.CurrencyCombo)
        Me.GraphSplit.Panel1.Controls.Add(Me.PeriodLabel)
        Me.GraphSplit.Panel1.Controls.Add(Me.ToLabel)
        Me.GraphSplit.Panel1.Controls.Add(Me.FromLabel)
        '
        'GraphSplit.Panel2
        '
        Me.GraphSplit.Panel2.Controls.Add(Me.BoardSplit)
        Me.GraphSplit.Size = New System.Drawing.Size(784, 537)
        Me.GraphSplit.SplitterDistance = 93
        Me.GraphSplit.TabIndex = 1
        Me.GraphSplit.TabStop = False
        '
        'ToPicker
        '
        Me.ToPicker.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.ToPicker.Location = New System.Drawing.Point(66, 46)
        Me.ToPicker.Name = "ToPicker"
        Me.ToPicker.Size = New System.Drawing.Size(100, 20)
        Me.ToPicker.TabIndex = 7
        '
        'FromPicker
        '
        Me.FromPicker.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.FromPicker.Location = New System.Drawing.Point(66, 23)
        Me.FromPicker.Name = "FromPicker"
        Me.FromPicker.Size = New System.Drawing.Size(100, 20)
        Me.FromPicker.TabIndex = 4
        '
        'DateMaxCombo
        '
        Me.DateMaxCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DateMaxCombo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DateMaxCombo.FormattingEnabled = True
        Me.DateMaxCombo.ItemHeight = 13
        Me.DateMaxCombo.Location = New System.Drawing.Point(48, 44)
        Me.DateMaxCombo.Name = "DateMaxCombo"
        Me.DateMaxCombo.Size = New System.Drawing.Size(17, 21)
        Me.DateMaxCombo.TabIndex = 6
        Me.DateMaxCombo.TabStop = False
        '
        'DateMinCombo
        '
        Me.DateMinCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DateMinCombo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DateMinCombo.FormattingEnabled = True
        Me.DateMinCombo.Location = New System.Drawing.Point(48, 23)
        Me.DateMinCombo.MaxDropDownItems = 10
        Me.DateMinCombo.Name = "DateMinCombo"
        Me.DateMinCombo.Size = New System.Drawing.Size(17, 21)
        Me.DateMinCombo.TabIndex = 3
        Me.DateMinCombo.TabStop = False
        '
        'SwapButton
        '
        Me.SwapButton.Location = New System.Drawing.Point(497, 21)
        Me.SwapButton.Name = "SwapButton"
        Me.SwapButton.Size = New System.Drawing.Size(24, 23)
        Me.SwapButton.TabIndex = 12
        Me.SwapButton.TabStop = False
        Me.SwapButton.UseVisualStyleBackColor = True
        '
        'CurrencyInfoLabel
        '
        Me.CurrencyInfoLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CurrencyInfoLabel.AutoEllipsis = True
        Me.CurrencyInfoLabel.Location = New System.Drawing.Point(3, 74)
        Me.CurrencyInfoLabel.Name = "CurrencyInfoLabel"
        Me.CurrencyInfoLabel.Size = New System.Drawing.Size(777, 20)
        Me.CurrencyInfoLabel.TabIndex = 10
        Me.CurrencyInfoLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DefaultLabel
        '
        Me.DefaultLabel.AutoEllipsis = True
        Me.DefaultLabel.AutoSize = True
        Me.DefaultLabel.Location = New System.Drawing.Point(217, 6)
        Me.DefaultLabel.Name = "DefaultLabel"
        Me.DefaultLabel.Size = New System.Drawing.Size(86, 13)
        Me.DefaultLabel.TabIndex = 8
        Me.DefaultLabel.Text = "Converted into"
        '
        'CurrencyLabel
        '
        Me.CurrencyLabel.AutoEllipsis = True
        Me.CurrencyLabel.AutoSize = True
        Me.CurrencyLabel.Location = New System.Drawing.Point(388, 6)
        Me.CurrencyLabel.Name = "CurrencyLabel"
        Me.CurrencyLabel.Size = New System.Drawing.Size(49, 13)
        Me.CurrencyLabel.TabIndex = 10
        Me.CurrencyLabel.Text = "Currency"
        '
        'DefaultCurrencyCombo
        '
        Me.DefaultCurrencyCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DefaultCurrencyCombo.FormattingEnabled = True
        Me.DefaultCurrencyCombo.Location = New System.Drawing.Point(220, 22)
        Me.DefaultCurrencyCombo.MaxDropDownItems = 30
        Me.DefaultCurrencyCombo.Name = "DefaultCurrencyCombo"
        Me.DefaultCurrencyCombo.Size = New System.Drawing.Size(90, 21)
        Me.DefaultCurrencyCombo.TabIndex = 9
        Me.DefaultCurrencyCombo.TabStop = False
        '
        'CurrencyCombo
        '
        Me.CurrencyCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CurrencyCombo.FormattingEnabled = True
        Me.CurrencyCombo.Location = New System.Drawing.Point(390, 22)
        Me.CurrencyCombo.MaxDropDownItems = 30
        Me.CurrencyCombo.Name = "CurrencyCombo"
        Me.CurrencyCombo.Size = New System.Drawing.Size(90, 21)
        Me.CurrencyCombo.TabIndex = 11
        Me.CurrencyCombo.TabStop = False
        '
        'PeriodLabel
        '
        Me.PeriodLabel.AutoEllipsis = True
        Me.PeriodLabel.AutoSize = True
        Me.PeriodLabel.Location = New System.Drawing.Point(3, 3)
        Me.PeriodLabel.Name = "PeriodLabel"
        Me.PeriodLabel.Size = New System.Drawing.Size(78, 13)
        Me.PeriodLabel.TabIndex = 1
        Me.PeriodLabel.Text = "Analysis period"
        '
        'ToLabel
        '
        Me.ToLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToLabel.AutoEllipsis = True
        Me.ToLabel.Location = New System.Drawing.Point(3, 46)
        Me.ToLabel.Name = "ToLabel"
        Me.ToLabel.Size = New System.Drawing.Size(40, 20)
        Me.ToLabel.TabIndex = 5
        Me.ToLabel.Text = "To"
        Me.ToLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FromLabel
        '
        Me.FromLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FromLabel.AutoEllipsis = True
        Me.FromLabel.Location = New System.Drawing.Point(3, 23)
        Me.FromLabel.Name = "FromLabel"
        Me.FromLabel.Size = New System.Drawing.Size(40, 20)
        Me.FromLabel.TabIndex = 2
        Me.FromLabel.Text = "From"
        Me.FromLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BoardSplit
        '
        Me.BoardSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BoardSplit.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.BoardSplit.Location = New System.Drawing.Point(0, 0)
        Me.BoardSplit.Name = "BoardSplit"
        '
        'BoardSplit.Panel1
        '
        Me.BoardSplit.Panel1.Controls.Add(Me.GraphControl)
        '
        'BoardSplit.Panel2
        '
        Me.BoardSplit.Panel2.Controls.Add(Me.CurrencyGrid)
        Me.BoardSplit.Size = New System.Drawing.Size(784, 440)
        Me.BoardSplit.SplitterDistance = 520
        Me.BoardSplit.TabIndex = 0
        '
        'GraphControl
        '
        Me.GraphControl.Cursor = System.Windows.Forms.Cursors.Cross
        Me.GraphControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GraphControl.Location = New System.Drawing.Point(0, 0)
        Me.GraphControl.Margin = New System.Windows.Forms.Padding(4)
        Me.GraphControl.Name = "GraphControl"
        Me.GraphControl.ScrollGrace = 0.0R
        Me.GraphControl.ScrollMaxX = 0.0R
        Me.GraphControl.ScrollMaxY = 0.0R
        Me.GraphControl.ScrollMaxY2 = 0.0R
        Me.GraphControl.ScrollMinX = 0.0R
        Me.GraphControl.ScrollMinY = 0.0R
        Me.GraphControl.ScrollMinY2 = 0.0R
        Me.GraphControl.Size = New System.Drawing.Size(520, 440)
        Me.GraphControl.TabIndex = 6
        Me.GraphControl.TabStop = False
        '
        'CurrencyGrid
        '
        Me.CurrencyGrid.AllowUserToAddRows = False
        Me.CurrencyGrid.AllowUserToDeleteRows = False
        Me.CurrencyGrid.AllowUserToOrderColumns = True
        Me.CurrencyGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.CurrencyGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.CurrencyGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CurrencyGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DateColumn, Me.ValueColumn, Me.PercentColumn})
        Me.CurrencyGrid.ContextMenuStrip = Me.GridContextMenu
        Me.CurrencyGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CurrencyGrid.Location = New System.Drawing.Point(0, 0)
        Me.CurrencyGrid.Name = "CurrencyGrid"
        Me.CurrencyGrid.RowHeadersWidth = 21
        Me.CurrencyGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.CurrencyGrid.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CurrencyGrid.Size = New System.Drawing.Size(260, 440)
        Me.CurrencyGrid.TabIndex = 5
        Me.CurrencyGrid.VirtualMode = True
        '
        'DateColumn
        '
        Me.DateColumn.HeaderText = "DateColumn"
        Me.DateColumn.Name = "DateColumn"
        Me.DateColumn.ReadOnly = True
        Me.DateColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DateColumn.Width = 80
        '
        'ValueColumn
        '
        Me.ValueColumn.HeaderText = "ValueColumn"
        Me.ValueColumn.Name = "ValueColumn"
        Me.ValueColumn.ReadOnly = True
        Me.ValueColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ValueColumn.Width = 70
        '
        'PercentColumn
        '
        Me.PercentColumn.HeaderText = "PercentColumn"
        Me.PercentColumn.Name = "PercentColumn"
        Me.PercentColumn.ReadOnly = True
        Me.PercentColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.PercentColumn.Width = 60
        '
        'GridContextMenu
        '
        Me.GridContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ModifyItem, Me.MenuSeparator1, Me.AddItem, Me.DeleteItem, Me.MenuSeparator2, Me.DeleteAllItem})
        Me.GridContextMenu.Name = "GridContextMenu"
        Me.GridContextMenu.Size = New System.Drawing.Size(275, 104)
        '
        'ModifyItem
        '
        Me.ModifyItem.Name = "ModifyItem"
        Me.ModifyItem.Size = New System.Drawing.Size(274, 22)
        Me.ModifyItem.Text = "Modify"
        '
        'MenuSeparator1
        '
        Me.MenuSeparator1.Name = "MenuSeparator1"
        Me.MenuSeparator1.Size = New System.Drawing.Size(271, 6)
        '
        'AddItem
        '
        Me.AddItem.Name = "AddItem"
        Me.AddItem.Size = New System.Drawing.Size(274, 22)
        Me.AddItem.Text = "Add"
        '
        'DeleteItem
        '
        Me.DeleteItem.Name = "DeleteItem"
        Me.DeleteItem.Size = New System.Drawing.Size(274, 22)
        Me.DeleteItem.Text = "Delete"
        '
        'MenuSeparator2
        '
        Me.MenuSeparator2.Name = "MenuSeparator2"
        Me.MenuSeparator2.Size = New System.Drawing.Size(271, 6)
        '
        'DeleteAllItem
        '
        Me.DeleteAllItem.Name = "DeleteAllItem"
        Me.DeleteAllItem.Size = New System.Drawing.Size(274, 22)
        Me.DeleteAllItem.Text = "Delete all"
        '
        'F_CurM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.GraphSplit)
        Me.Controls.Add(Me.CurrencyToolStrip)
        Me.HelpProvider.SetHelpKeyword(Me, "F_CurM")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Name = "F_CurM"
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.CurrencyToolStrip.ResumeLayout(False)
        Me.CurrencyToolStrip.PerformLayout()
        Me.GraphSplit.Panel1.ResumeLayout(False)
        Me.GraphSplit.Panel1.PerformLayout()
        Me.GraphSplit.Panel2.ResumeLayout(False)
        CType(Me.GraphSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GraphSplit.ResumeLayout(False)
        Me.BoardSplit.Panel1.ResumeLayout(False)
        Me.BoardSplit.Panel2.ResumeLayout(False)
        CType(Me.BoardSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BoardSplit.ResumeLayout(False)
        CType(Me.CurrencyGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GridContextMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents CurrencyToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents CalcButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ColumnMenuButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ColumnDisplayItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColumnResetItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisplayBoardButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolbarSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConverterButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents GraphSplit As System.Windows.Forms.SplitContainer
    Friend WithEvents DateMaxCombo As System.Windows.Forms.ComboBox
    Friend WithEvents DateMinCombo As System.Windows.Forms.ComboBox
    Friend WithEvents SwapButton As System.Windows.Forms.Button
    Friend WithEvents CurrencyInfoLabel As System.Windows.Forms.Label
    Friend WithEvents DefaultLabel As System.Windows.Forms.Label
    Friend WithEvents CurrencyLabel As System.Windows.Forms.Label
    Friend WithEvents DefaultCurrencyCombo As System.Windows.Forms.ComboBox
    Friend WithEvents CurrencyCombo As System.Windows.Forms.ComboBox
    Friend WithEvents PeriodLabel As System.Windows.Forms.Label
    Friend WithEvents ToLabel As System.Windows.Forms.Label
    Friend WithEvents FromLabel As System.Windows.Forms.Label
    Friend WithEvents BoardSplit As System.Windows.Forms.SplitContainer
    Friend WithEvents CurrencyGrid As System.Windows.Forms.DataGridView
    Friend WithEvents DateColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ValueColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PercentColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GridContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ModifyItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToPicker As GesFineClass.BufferedDateTimePicker
    Friend WithEvents FromPicker As GesFineClass.BufferedDateTimePicker
    Friend WithEvents GraphControl As ZedGraph.ZedGraphControl
    Friend WithEvents MenuSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteAllItem As System.Windows.Forms.ToolStripMenuItem
End Class
