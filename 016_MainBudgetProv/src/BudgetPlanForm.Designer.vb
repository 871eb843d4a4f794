<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class BudgetPlanForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider
        Me.MainSplit = New System.Windows.Forms.SplitContainer
        Me.UpperSplit = New System.Windows.Forms.SplitContainer
        Me.AccountsSplit = New System.Windows.Forms.SplitContainer
        Me.YearUpDown = New System.Windows.Forms.NumericUpDown
        Me.YearLabel = New System.Windows.Forms.Label
        Me.NotesTextBox = New System.Windows.Forms.TextBox
        Me.BudgetTextBox = New System.Windows.Forms.TextBox
        Me.NotesLabel = New System.Windows.Forms.Label
        Me.BudgetLabel = New System.Windows.Forms.Label
        Me.AccountListLabel = New System.Windows.Forms.Label
        Me.AccountListGrid = New System.Windows.Forms.DataGridView
        Me.AccountListIdColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AccountListNameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AllAccountsSplit = New System.Windows.Forms.SplitContainer
        Me.RemoveAccountButton = New System.Windows.Forms.Button
        Me.AddAccountButton = New System.Windows.Forms.Button
        Me.AllAccountsPanelSplit = New System.Windows.Forms.SplitContainer
        Me.AllAccountsLabel = New System.Windows.Forms.Label
        Me.AllAccountsGrid = New System.Windows.Forms.DataGridView
        Me.AllAccountsIdColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AllAccountsNameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.OkButton = New System.Windows.Forms.Button
        Me.CancelButton = New System.Windows.Forms.Button
        CType(Me.MainSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainSplit.Panel1.SuspendLayout()
        Me.MainSplit.Panel2.SuspendLayout()
        Me.MainSplit.SuspendLayout()
        CType(Me.UpperSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UpperSplit.Panel1.SuspendLayout()
        Me.UpperSplit.Panel2.SuspendLayout()
        Me.UpperSplit.SuspendLayout()
        CType(Me.AccountsSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AccountsSplit.Panel1.SuspendLayout()
        Me.AccountsSplit.Panel2.SuspendLayout()
        Me.AccountsSplit.SuspendLayout()
        CType(Me.YearUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AccountListGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AllAccountsSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AllAccountsSplit.Panel1.SuspendLayout()
        Me.AllAccountsSplit.Panel2.SuspendLayout()
        Me.AllAccountsSplit.SuspendLayout()
        CType(Me.AllAccountsPanelSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AllAccountsPanelSplit.Panel1.SuspendLayout()
        Me.AllAccountsPanelSplit.Panel2.SuspendLayout()
        Me.AllAccountsPanelSplit.SuspendLayout()
        CType(Me.AllAccountsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = String.Empty
        '
        'MainSplit
        '
        Me.MainSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainSplit.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.MainSplit.IsSplitterFixed = True
        Me.MainSplit.Location = New System.Drawing.Point(10, 10)
        Me.MainSplit.Name = "SplitContainer1"
        Me.MainSplit.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'MainSplit.Panel1
        '
        Me.MainSplit.Panel1.Controls.Add(Me.UpperSplit)
        Me.MainSplit.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'MainSplit.Panel2
        '
        Me.MainSplit.Panel2.Controls.Add(Me.OkButton)
        Me.MainSplit.Panel2.Controls.Add(Me.CancelButton)
        Me.MainSplit.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MainSplit.Size = New System.Drawing.Size(524, 402)
        Me.MainSplit.SplitterDistance = 371
        Me.MainSplit.TabIndex = 3
        '
        'UpperSplit
        '
        Me.UpperSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UpperSplit.Location = New System.Drawing.Point(0, 0)
        Me.UpperSplit.Name = "SplitContainer2"
        '
        'UpperSplit.Panel1
        '
        Me.UpperSplit.Panel1.Controls.Add(Me.AccountsSplit)
        Me.UpperSplit.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'UpperSplit.Panel2
        '
        Me.UpperSplit.Panel2.Controls.Add(Me.AllAccountsSplit)
        Me.UpperSplit.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UpperSplit.Size = New System.Drawing.Size(524, 371)
        Me.UpperSplit.SplitterDistance = 248
        Me.UpperSplit.TabIndex = 0
        Me.UpperSplit.TabStop = False
        '
        'AccountsSplit
        '
        Me.AccountsSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AccountsSplit.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.AccountsSplit.Location = New System.Drawing.Point(0, 0)
        Me.AccountsSplit.Name = "SplitContainer4"
        Me.AccountsSplit.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'AccountsSplit.Panel1
        '
        Me.AccountsSplit.Panel1.Controls.Add(Me.YearUpDown)
        Me.AccountsSplit.Panel1.Controls.Add(Me.YearLabel)
        Me.AccountsSplit.Panel1.Controls.Add(Me.NotesTextBox)
        Me.AccountsSplit.Panel1.Controls.Add(Me.BudgetTextBox)
        Me.AccountsSplit.Panel1.Controls.Add(Me.NotesLabel)
        Me.AccountsSplit.Panel1.Controls.Add(Me.BudgetLabel)
        Me.AccountsSplit.Panel1.Controls.Add(Me.AccountListLabel)
        Me.AccountsSplit.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'AccountsSplit.Panel2
        '
        Me.AccountsSplit.Panel2.Controls.Add(Me.AccountListGrid)
        Me.AccountsSplit.Panel2.Padding = New System.Windows.Forms.Padding(2, 0, 0, 6)
        Me.AccountsSplit.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AccountsSplit.Size = New System.Drawing.Size(248, 371)
        Me.AccountsSplit.SplitterDistance = 205
        Me.AccountsSplit.SplitterWidth = 3
        Me.AccountsSplit.TabIndex = 0
        Me.AccountsSplit.TabStop = False
        '
        'YearUpDown
        '
        Me.YearUpDown.Location = New System.Drawing.Point(3, 68)
        Me.YearUpDown.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.YearUpDown.Minimum = New Decimal(New Integer() {1970, 0, 0, 0})
        Me.YearUpDown.Name = "NUD_Year"
        Me.YearUpDown.Size = New System.Drawing.Size(75, 20)
        Me.YearUpDown.TabIndex = 4
        Me.YearUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.YearUpDown.Value = New Decimal(New Integer() {1970, 0, 0, 0})
        '
        'YearLabel
        '
        Me.YearLabel.AutoEllipsis = True
        Me.YearLabel.AutoSize = True
        Me.YearLabel.Location = New System.Drawing.Point(1, 49)
        Me.YearLabel.Name = "L_Year"
        Me.YearLabel.Size = New System.Drawing.Size(29, 13)
        Me.YearLabel.TabIndex = 3
        Me.YearLabel.Text = "Year"
        Me.YearLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NotesTextBox
        '
        Me.NotesTextBox.AcceptsReturn = True
        Me.NotesTextBox.AcceptsTab = True
        Me.NotesTextBox.Location = New System.Drawing.Point(3, 117)
        Me.NotesTextBox.Multiline = True
        Me.NotesTextBox.Name = "TB_Notes"
        Me.NotesTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.NotesTextBox.Size = New System.Drawing.Size(245, 66)
        Me.NotesTextBox.TabIndex = 6
        Me.NotesTextBox.TabStop = False
        '
        'BudgetTextBox
        '
        Me.BudgetTextBox.Location = New System.Drawing.Point(3, 20)
        Me.BudgetTextBox.Name = "TB_Budget"
        Me.BudgetTextBox.Size = New System.Drawing.Size(245, 20)
        Me.BudgetTextBox.TabIndex = 2
        '
        'NotesLabel
        '
        Me.NotesLabel.AutoEllipsis = True
        Me.NotesLabel.AutoSize = True
        Me.NotesLabel.Location = New System.Drawing.Point(1, 98)
        Me.NotesLabel.Name = "L_Note"
        Me.NotesLabel.Size = New System.Drawing.Size(30, 13)
        Me.NotesLabel.TabIndex = 5
        Me.NotesLabel.Text = "Note"
        Me.NotesLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BudgetLabel
        '
        Me.BudgetLabel.AutoEllipsis = True
        Me.BudgetLabel.AutoSize = True
        Me.BudgetLabel.Location = New System.Drawing.Point(1, 1)
        Me.BudgetLabel.Name = "L_Budget"
        Me.BudgetLabel.Size = New System.Drawing.Size(35, 13)
        Me.BudgetLabel.TabIndex = 1
        Me.BudgetLabel.Text = "Budget"
        Me.BudgetLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AccountListLabel
        '
        Me.AccountListLabel.AutoEllipsis = True
        Me.AccountListLabel.AutoSize = True
        Me.AccountListLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.AccountListLabel.Location = New System.Drawing.Point(0, 192)
        Me.AccountListLabel.Name = "L_AccountList"
        Me.AccountListLabel.Size = New System.Drawing.Size(62, 13)
        Me.AccountListLabel.TabIndex = 7
        Me.AccountListLabel.Text = "L_AccountList"
        '
        'AccountListGrid
        '
        Me.AccountListGrid.AllowUserToAddRows = False
        Me.AccountListGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.AccountListGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.AccountListGrid.ColumnHeadersVisible = False
        Me.AccountListGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.AccountListIdColumn, Me.AccountListNameColumn})
        Me.AccountListGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AccountListGrid.Location = New System.Drawing.Point(2, 0)
        Me.AccountListGrid.Name = "DGV_AccountList"
        Me.AccountListGrid.ReadOnly = True
        Me.AccountListGrid.RowHeadersWidth = 21
        Me.AccountListGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.AccountListGrid.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.AccountListGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.AccountListGrid.Size = New System.Drawing.Size(246, 157)
        Me.AccountListGrid.TabIndex = 8
        '
        'AccountListIdColumn
        '
        Me.AccountListIdColumn.HeaderText = "DGV_AccountList_id_a"
        Me.AccountListIdColumn.Name = "DGV_AccountList_id_a"
        Me.AccountListIdColumn.ReadOnly = True
        Me.AccountListIdColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.AccountListIdColumn.Visible = False
        '
        'AccountListNameColumn
        '
        Me.AccountListNameColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.AccountListNameColumn.HeaderText = "DGV_AccountList_f_d"
        Me.AccountListNameColumn.Name = "DGV_AccountList_f_d"
        Me.AccountListNameColumn.ReadOnly = True
        '
        'AllAccountsSplit
        '
        Me.AllAccountsSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AllAccountsSplit.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.AllAccountsSplit.IsSplitterFixed = True
        Me.AllAccountsSplit.Location = New System.Drawing.Point(0, 0)
        Me.AllAccountsSplit.Name = "SplitContainer3"
        '
        'AllAccountsSplit.Panel1
        '
        Me.AllAccountsSplit.Panel1.Controls.Add(Me.RemoveAccountButton)
        Me.AllAccountsSplit.Panel1.Controls.Add(Me.AddAccountButton)
        Me.AllAccountsSplit.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'AllAccountsSplit.Panel2
        '
        Me.AllAccountsSplit.Panel2.Controls.Add(Me.AllAccountsPanelSplit)
        Me.AllAccountsSplit.Panel2.Padding = New System.Windows.Forms.Padding(0, 0, 2, 6)
        Me.AllAccountsSplit.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AllAccountsSplit.Size = New System.Drawing.Size(272, 371)
        Me.AllAccountsSplit.SplitterDistance = 27
        Me.AllAccountsSplit.TabIndex = 0
        '
        'RemoveAccountButton
        '
        Me.RemoveAccountButton.Location = New System.Drawing.Point(1, 273)
        Me.RemoveAccountButton.Margin = New System.Windows.Forms.Padding(0)
        Me.RemoveAccountButton.Name = "Btn_ListAccountDeselect"
        Me.RemoveAccountButton.Size = New System.Drawing.Size(25, 25)
        Me.RemoveAccountButton.TabIndex = 8
        '
        'AddAccountButton
        '
        Me.AddAccountButton.Location = New System.Drawing.Point(1, 244)
        Me.AddAccountButton.Margin = New System.Windows.Forms.Padding(0)
        Me.AddAccountButton.Name = "Btn_ListAccountSelect"
        Me.AddAccountButton.Size = New System.Drawing.Size(25, 25)
        Me.AddAccountButton.TabIndex = 7
        '
        'AllAccountsPanelSplit
        '
        Me.AllAccountsPanelSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AllAccountsPanelSplit.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.AllAccountsPanelSplit.IsSplitterFixed = True
        Me.AllAccountsPanelSplit.Location = New System.Drawing.Point(0, 0)
        Me.AllAccountsPanelSplit.Name = "SplitContainer5"
        Me.AllAccountsPanelSplit.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'AllAccountsPanelSplit.Panel1
        '
        Me.AllAccountsPanelSplit.Panel1.Controls.Add(Me.AllAccountsLabel)
        Me.AllAccountsPanelSplit.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'AllAccountsPanelSplit.Panel2
        '
        Me.AllAccountsPanelSplit.Panel2.Controls.Add(Me.AllAccountsGrid)
        Me.AllAccountsPanelSplit.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AllAccountsPanelSplit.Size = New System.Drawing.Size(239, 365)
        Me.AllAccountsPanelSplit.SplitterDistance = 25
        Me.AllAccountsPanelSplit.SplitterWidth = 1
        Me.AllAccountsPanelSplit.TabIndex = 0
        '
        'AllAccountsLabel
        '
        Me.AllAccountsLabel.AutoEllipsis = True
        Me.AllAccountsLabel.AutoSize = True
        Me.AllAccountsLabel.Location = New System.Drawing.Point(0, 2)
        Me.AllAccountsLabel.Name = "L_AccountAll"
        Me.AllAccountsLabel.Size = New System.Drawing.Size(60, 13)
        Me.AllAccountsLabel.TabIndex = 9
        Me.AllAccountsLabel.Text = "L_Account"
        Me.AllAccountsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AllAccountsGrid
        '
        Me.AllAccountsGrid.AllowUserToAddRows = False
        Me.AllAccountsGrid.AllowUserToDeleteRows = False
        Me.AllAccountsGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.AllAccountsGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.AllAccountsGrid.ColumnHeadersVisible = False
        Me.AllAccountsGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.AllAccountsIdColumn, Me.AllAccountsNameColumn})
        Me.AllAccountsGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AllAccountsGrid.Location = New System.Drawing.Point(0, 0)
        Me.AllAccountsGrid.Name = "DGV_AccountAll"
        Me.AllAccountsGrid.ReadOnly = True
        Me.AllAccountsGrid.RowHeadersWidth = 21
        Me.AllAccountsGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.AllAccountsGrid.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.AllAccountsGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.AllAccountsGrid.Size = New System.Drawing.Size(239, 339)
        Me.AllAccountsGrid.TabIndex = 10
        '
        'AllAccountsIdColumn
        '
        Me.AllAccountsIdColumn.HeaderText = "DGV_AccountAll_id_a"
        Me.AllAccountsIdColumn.Name = "DGV_AccountAll_id_a"
        Me.AllAccountsIdColumn.ReadOnly = True
        Me.AllAccountsIdColumn.Visible = False
        '
        'AllAccountsNameColumn
        '
        Me.AllAccountsNameColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.AllAccountsNameColumn.HeaderText = "DGV_AccountAll_f_d"
        Me.AllAccountsNameColumn.Name = "DGV_AccountAll_f_d"
        Me.AllAccountsNameColumn.ReadOnly = True
        Me.AllAccountsNameColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(329, 0)
        Me.OkButton.Name = "OK"
        Me.OkButton.Size = New System.Drawing.Size(94, 25)
        Me.OkButton.TabIndex = 13
        Me.OkButton.Text = ">> OK"
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.Location = New System.Drawing.Point(429, 0)
        Me.CancelButton.Name = "Cancel"
        Me.CancelButton.Size = New System.Drawing.Size(94, 25)
        Me.CancelButton.TabIndex = 14
        Me.CancelButton.Text = ">> Cancel"
        '
        'BudgetPlanForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(544, 422)
        Me.Controls.Add(Me.MainSplit)
        Me.HelpProvider.SetHelpKeyword(Me, "TOOL.HTM#BP")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "F_BPA"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.MainSplit.Panel1.ResumeLayout(False)
        Me.MainSplit.Panel2.ResumeLayout(False)
        CType(Me.MainSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainSplit.ResumeLayout(False)
        Me.UpperSplit.Panel1.ResumeLayout(False)
        Me.UpperSplit.Panel2.ResumeLayout(False)
        CType(Me.UpperSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UpperSplit.ResumeLayout(False)
        Me.AccountsSplit.Panel1.ResumeLayout(False)
        Me.AccountsSplit.Panel1.PerformLayout()
        Me.AccountsSplit.Panel2.ResumeLayout(False)
        CType(Me.AccountsSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AccountsSplit.ResumeLayout(False)
        CType(Me.YearUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AccountListGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AllAccountsSplit.Panel1.ResumeLayout(False)
        Me.AllAccountsSplit.Panel2.ResumeLayout(False)
        CType(Me.AllAccountsSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AllAccountsSplit.ResumeLayout(False)
        Me.AllAccountsPanelSplit.Panel1.ResumeLayout(False)
        Me.AllAccountsPanelSplit.Panel1.PerformLayout()
        Me.AllAccountsPanelSplit.Panel2.ResumeLayout(False)
        CType(Me.AllAccountsPanelSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AllAccountsPanelSplit.ResumeLayout(False)
        CType(Me.AllAccountsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents MainSplit As System.Windows.Forms.SplitContainer
    Friend WithEvents UpperSplit As System.Windows.Forms.SplitContainer
    Friend WithEvents AccountsSplit As System.Windows.Forms.SplitContainer
    Friend WithEvents AccountListLabel As System.Windows.Forms.Label
    Friend WithEvents AccountListGrid As System.Windows.Forms.DataGridView
    Friend WithEvents AllAccountsSplit As System.Windows.Forms.SplitContainer
    Friend WithEvents RemoveAccountButton As System.Windows.Forms.Button
    Friend WithEvents AddAccountButton As System.Windows.Forms.Button
    Friend WithEvents AllAccountsPanelSplit As System.Windows.Forms.SplitContainer
    Friend WithEvents AllAccountsLabel As System.Windows.Forms.Label
    Friend WithEvents AllAccountsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents AccountListIdColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AccountListNameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AllAccountsIdColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AllAccountsNameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents YearUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents YearLabel As System.Windows.Forms.Label
    Friend WithEvents NotesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BudgetTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NotesLabel As System.Windows.Forms.Label
    Friend WithEvents BudgetLabel As System.Windows.Forms.Label

End Class
