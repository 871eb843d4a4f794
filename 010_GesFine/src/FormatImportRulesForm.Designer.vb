<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormatImportRulesForm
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
        Me.components = New System.ComponentModel.Container()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.MainSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.RulesGrid = New System.Windows.Forms.DataGridView()
        Me.SequenceColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FieldColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DetailColumn = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.ImportIdColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RuleIdColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RulesContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.FirstMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DownMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LastMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.AddMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteAllMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RulesToolStrip = New System.Windows.Forms.ToolStrip()
        Me.AddRuleButton = New System.Windows.Forms.ToolStripButton()
        Me.DeleteRuleButton = New System.Windows.Forms.ToolStripButton()
        Me.RuleSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.MoveUpButton = New System.Windows.Forms.ToolStripButton()
        Me.MoveDownButton = New System.Windows.Forms.ToolStripButton()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        CType(Me.MainSplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainSplitContainer.Panel1.SuspendLayout()
        Me.MainSplitContainer.Panel2.SuspendLayout()
        Me.MainSplitContainer.SuspendLayout()
        CType(Me.RulesGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RulesContextMenu.SuspendLayout()
        Me.RulesToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = String.Empty
        '
        'MainSplitContainer
        '
        Me.MainSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainSplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.MainSplitContainer.IsSplitterFixed = True
        Me.MainSplitContainer.Location = New System.Drawing.Point(10, 10)
        Me.MainSplitContainer.Name = "SplitContainer1"
        Me.MainSplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'MainSplitContainer.Panel1
        '
        Me.MainSplitContainer.Panel1.Controls.Add(Me.RulesGrid)
        Me.MainSplitContainer.Panel1.Controls.Add(Me.RulesToolStrip)
        '
        'MainSplitContainer.Panel2
        '
        Me.MainSplitContainer.Panel2.Controls.Add(Me.OkButton)
        Me.MainSplitContainer.Panel2.Controls.Add(Me.CancelButton)
        Me.MainSplitContainer.Size = New System.Drawing.Size(564, 391)
        Me.MainSplitContainer.SplitterDistance = 360
        Me.MainSplitContainer.TabIndex = 4
        '
        'RulesGrid
        '
        Me.RulesGrid.AllowUserToAddRows = False
        Me.RulesGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RulesGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.RulesGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SequenceColumn, Me.FieldColumn, Me.DetailColumn, Me.ImportIdColumn, Me.RuleIdColumn})
        Me.RulesGrid.ContextMenuStrip = Me.RulesContextMenu
        Me.RulesGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RulesGrid.Location = New System.Drawing.Point(0, 25)
        Me.RulesGrid.MultiSelect = False
        Me.RulesGrid.Name = "DGV_Rule"
        Me.RulesGrid.RowHeadersWidth = 21
        Me.RulesGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.RulesGrid.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.RulesGrid.Size = New System.Drawing.Size(564, 335)
        Me.RulesGrid.TabIndex = 6
        Me.RulesGrid.VirtualMode = True
        '
        'SequenceColumn
        '
        Me.SequenceColumn.HeaderText = "DGV_Rule_s"
        Me.SequenceColumn.Name = "DGV_Rule_s"
        Me.SequenceColumn.ReadOnly = True
        Me.SequenceColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.SequenceColumn.Width = 60
        '
        'FieldColumn
        '
        Me.FieldColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.FieldColumn.HeaderText = "DGV_Rule_f_d"
        Me.FieldColumn.Name = "DGV_Rule_f_d"
        Me.FieldColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.FieldColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DetailColumn
        '
        Me.DetailColumn.HeaderText = "DGV_Rule_ca"
        Me.DetailColumn.Name = "DGV_Rule_ca"
        Me.DetailColumn.Width = 160
        '
        'ImportIdColumn
        '
        Me.ImportIdColumn.HeaderText = "DGV_Rule_id_fi"
        Me.ImportIdColumn.Name = "DGV_Rule_id_fi"
        Me.ImportIdColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ImportIdColumn.Visible = False
        '
        'RuleIdColumn
        '
        Me.RuleIdColumn.HeaderText = "DGV_Rule_id_fir"
        Me.RuleIdColumn.Name = "DGV_Rule_id_fir"
        Me.RuleIdColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.RuleIdColumn.Visible = False
        '
        'RulesContextMenu
        '
        Me.RulesContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FirstMenuItem, Me.UpMenuItem, Me.DownMenuItem, Me.LastMenuItem, Me.ContextSeparator, Me.AddMenuItem, Me.DeleteMenuItem, Me.DeleteAllMenuItem})
        Me.RulesContextMenu.Name = "ContextMenuRule"
        Me.RulesContextMenu.Size = New System.Drawing.Size(212, 164)
        '
        'FirstMenuItem
        '
        Me.FirstMenuItem.Name = "TSMI_RuleFirst"
        Me.FirstMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.FirstMenuItem.Text = "&First"
        '
        'UpMenuItem
        '
        Me.UpMenuItem.Name = "TSMI_RuleUp"
        Me.UpMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.UpMenuItem.Text = "&Up"
        '
        'DownMenuItem
        '
        Me.DownMenuItem.Name = "TSMI_RuleDown"
        Me.DownMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.DownMenuItem.Text = "&Down"
        '
        'LastMenuItem
        '
        Me.LastMenuItem.Name = "TSMI_RuleLast"
        Me.LastMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.LastMenuItem.Text = "&Last"
        '
        'ContextSeparator
        '
        Me.ContextSeparator.Name = "TSMI_RuleSeparator1"
        Me.ContextSeparator.Size = New System.Drawing.Size(208, 6)
        '
        'AddMenuItem
        '
        Me.AddMenuItem.Name = "TSMI_RuleAdd"
        Me.AddMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.AddMenuItem.Text = "&Add"
        '
        'DeleteMenuItem
        '
        Me.DeleteMenuItem.Name = "TSMI_RuleDelete"
        Me.DeleteMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.DeleteMenuItem.Text = "&Delete"
        '
        'DeleteAllMenuItem
        '
        Me.DeleteAllMenuItem.Name = "TSMI_RuleDeleteAll"
        Me.DeleteAllMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.DeleteAllMenuItem.Text = "Delete &All"
        '
        'RulesToolStrip
        '
        Me.RulesToolStrip.AutoSize = False
        Me.RulesToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.RulesToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddRuleButton, Me.DeleteRuleButton, Me.RuleSeparator, Me.MoveUpButton, Me.MoveDownButton})
        Me.RulesToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.RulesToolStrip.Name = "Tool_Rule"
        Me.RulesToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.RulesToolStrip.Size = New System.Drawing.Size(564, 25)
        Me.RulesToolStrip.TabIndex = 5
        '
        'AddRuleButton
        '
        Me.AddRuleButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AddRuleButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AddRuleButton.Name = "Btn_RuleAdd"
        Me.AddRuleButton.Size = New System.Drawing.Size(23, 22)
        '
        'DeleteRuleButton
        '
        Me.DeleteRuleButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DeleteRuleButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DeleteRuleButton.Name = "Btn_RuleDel"
        Me.DeleteRuleButton.Size = New System.Drawing.Size(23, 22)
        '
        'RuleSeparator
        '
        Me.RuleSeparator.Name = "Btn_RuleSeparator1"
        Me.RuleSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'MoveUpButton
        '
        Me.MoveUpButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MoveUpButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MoveUpButton.Name = "Btn_RuleUp"
        Me.MoveUpButton.Size = New System.Drawing.Size(23, 22)
        '
        'MoveDownButton
        '
        Me.MoveDownButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.MoveDownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MoveDownButton.Name = "Btn_RuleDown"
        Me.MoveDownButton.Size = New System.Drawing.Size(23, 22)
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(369, 0)
        Me.OkButton.Name = "OK"
        Me.OkButton.Size = New System.Drawing.Size(94, 25)
        Me.OkButton.TabIndex = 20
        Me.OkButton.Text = "OK"
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.Location = New System.Drawing.Point(469, 0)
        Me.CancelButton.Name = "Cancel"
        Me.CancelButton.Size = New System.Drawing.Size(94, 25)
        Me.CancelButton.TabIndex = 21
        Me.CancelButton.Text = "Cancel"
        '
        'FormatImportRulesForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 411)
        Me.Controls.Add(Me.MainSplitContainer)
        Me.HelpProvider.SetHelpKeyword(Me, "GesFine.chm/GesFine/html/4a7fa875-0989-43ab-8a70-cf9d8a04c108.htm")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_FIR"
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 10)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.MainSplitContainer.Panel1.ResumeLayout(False)
        Me.MainSplitContainer.Panel2.ResumeLayout(False)
        CType(Me.MainSplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainSplitContainer.ResumeLayout(False)
        CType(Me.RulesGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RulesContextMenu.ResumeLayout(False)
        Me.RulesToolStrip.ResumeLayout(False)
        Me.RulesToolStrip.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents MainSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents RulesGrid As System.Windows.Forms.DataGridView
    Friend WithEvents RulesToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents AddRuleButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeleteRuleButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents RuleSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MoveUpButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents MoveDownButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents RulesContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FirstMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LastMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteAllMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SequenceColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FieldColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DetailColumn As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents ImportIdColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RuleIdColumn As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
