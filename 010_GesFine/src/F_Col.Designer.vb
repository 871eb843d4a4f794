<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Col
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.CB_Board = New System.Windows.Forms.ComboBox()
        Me.L_Board = New System.Windows.Forms.Label()
        Me.L_Column = New System.Windows.Forms.Label()
        Me.DGV_Column = New System.Windows.Forms.DataGridView()
        Me.DGV_Column_f_d = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_Column_frozen = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DGV_Column_index = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.Btn_ColumnDeselect = New System.Windows.Forms.Button()
        Me.Btn_ColumnDown = New System.Windows.Forms.Button()
        Me.Btn_ColumnUp = New System.Windows.Forms.Button()
        Me.Btn_ColumnSelect = New System.Windows.Forms.Button()
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer()
        Me.L_ColumnAll = New System.Windows.Forms.Label()
        Me.DGV_ColumnAll = New System.Windows.Forms.DataGridView()
        Me.DGV_ColumnAll_f_d = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_ColumnAll_index = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OK = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit
        Me.SplitContainer1.Panel1.SuspendLayout
        Me.SplitContainer1.Panel2.SuspendLayout
        Me.SplitContainer1.SuspendLayout
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit
        Me.SplitContainer2.Panel1.SuspendLayout
        Me.SplitContainer2.Panel2.SuspendLayout
        Me.SplitContainer2.SuspendLayout
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).BeginInit
        Me.SplitContainer4.Panel1.SuspendLayout
        Me.SplitContainer4.Panel2.SuspendLayout
        Me.SplitContainer4.SuspendLayout
        CType(Me.DGV_Column, System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit
        Me.SplitContainer3.Panel1.SuspendLayout
        Me.SplitContainer3.Panel2.SuspendLayout
        Me.SplitContainer3.SuspendLayout
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).BeginInit
        Me.SplitContainer5.Panel1.SuspendLayout
        Me.SplitContainer5.Panel2.SuspendLayout
        Me.SplitContainer5.SuspendLayout
        CType(Me.DGV_ColumnAll, System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = ""
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.IsSplitterFixed = true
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
        Me.SplitContainer1.Panel2.Controls.Add(Me.OK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Size = New System.Drawing.Size(594, 407)
        Me.SplitContainer1.SplitterDistance = 374
        Me.SplitContainer1.TabIndex = 3
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer4)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer2.Size = New System.Drawing.Size(594, 374)
        Me.SplitContainer2.SplitterDistance = 318
        Me.SplitContainer2.TabIndex = 1
        Me.SplitContainer2.TabStop = false
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer4.IsSplitterFixed = true
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.CB_Board)
        Me.SplitContainer4.Panel1.Controls.Add(Me.L_Board)
        Me.SplitContainer4.Panel1.Controls.Add(Me.L_Column)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.DGV_Column)
        Me.SplitContainer4.Panel2.Padding = New System.Windows.Forms.Padding(2, 0, 0, 6)
        Me.SplitContainer4.Size = New System.Drawing.Size(318, 374)
        Me.SplitContainer4.SplitterWidth = 1
        Me.SplitContainer4.TabIndex = 1
        Me.SplitContainer4.TabStop = false
        '
        'CB_Board
        '
        Me.CB_Board.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Board.FormattingEnabled = true
        Me.CB_Board.Location = New System.Drawing.Point(119, 0)
        Me.CB_Board.Name = "CB_Board"
        Me.CB_Board.Size = New System.Drawing.Size(199, 21)
        Me.CB_Board.TabIndex = 2
        '
        'L_Board
        '
        Me.L_Board.AutoEllipsis = true
        Me.L_Board.AutoSize = true
        Me.L_Board.Location = New System.Drawing.Point(0, 2)
        Me.L_Board.Name = "L_Board"
        Me.L_Board.Size = New System.Drawing.Size(35, 13)
        Me.L_Board.TabIndex = 1
        Me.L_Board.Text = "Board"
        Me.L_Board.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Column
        '
        Me.L_Column.AutoSize = true
        Me.L_Column.Location = New System.Drawing.Point(0, 29)
        Me.L_Column.Name = "L_Column"
        Me.L_Column.Size = New System.Drawing.Size(91, 13)
        Me.L_Column.TabIndex = 3
        Me.L_Column.Text = "LB_choosecolumn"
        Me.L_Column.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DGV_Column
        '
        Me.DGV_Column.AllowUserToAddRows = false
        Me.DGV_Column.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGV_Column.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_Column.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGV_Column_f_d, Me.DGV_Column_frozen, Me.DGV_Column_index})
        Me.DGV_Column.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_Column.Location = New System.Drawing.Point(2, 0)
        Me.DGV_Column.Name = "DGV_Column"
        Me.DGV_Column.RowHeadersWidth = 21
        Me.DGV_Column.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGV_Column.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_Column.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV_Column.Size = New System.Drawing.Size(316, 317)
        Me.DGV_Column.TabIndex = 4
        '
        'DGV_Column_f_d
        '
        Me.DGV_Column_f_d.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_Column_f_d.DefaultCellStyle = DataGridViewCellStyle1
        Me.DGV_Column_f_d.HeaderText = "DGV_Column_f_d"
        Me.DGV_Column_f_d.Name = "DGV_Column_f_d"
        Me.DGV_Column_f_d.ReadOnly = true
        Me.DGV_Column_f_d.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DGV_Column_frozen
        '
        Me.DGV_Column_frozen.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.DGV_Column_frozen.HeaderText = "DGV_Column_frozen"
        Me.DGV_Column_frozen.Name = "DGV_Column_frozen"
        Me.DGV_Column_frozen.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Column_frozen.Width = 112
        '
        'DGV_Column_index
        '
        Me.DGV_Column_index.HeaderText = "DGV_Column_index"
        Me.DGV_Column_index.Name = "DGV_Column_index"
        Me.DGV_Column_index.Visible = false
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer3.IsSplitterFixed = true
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.Btn_ColumnDeselect)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Btn_ColumnDown)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Btn_ColumnUp)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Btn_ColumnSelect)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.SplitContainer5)
        Me.SplitContainer3.Panel2.Padding = New System.Windows.Forms.Padding(0, 0, 2, 6)
        Me.SplitContainer3.Size = New System.Drawing.Size(272, 374)
        Me.SplitContainer3.SplitterDistance = 27
        Me.SplitContainer3.TabIndex = 1
        '
        'Btn_ColumnDeselect
        '
        Me.Btn_ColumnDeselect.Location = New System.Drawing.Point(1, 145)
        Me.Btn_ColumnDeselect.Margin = New System.Windows.Forms.Padding(0)
        Me.Btn_ColumnDeselect.Name = "Btn_ColumnDeselect"
        Me.Btn_ColumnDeselect.Size = New System.Drawing.Size(25, 25)
        Me.Btn_ColumnDeselect.TabIndex = 8
        '
        'Btn_ColumnDown
        '
        Me.Btn_ColumnDown.Location = New System.Drawing.Point(1, 203)
        Me.Btn_ColumnDown.Margin = New System.Windows.Forms.Padding(0)
        Me.Btn_ColumnDown.Name = "Btn_ColumnDown"
        Me.Btn_ColumnDown.Size = New System.Drawing.Size(25, 25)
        Me.Btn_ColumnDown.TabIndex = 10
        '
        'Btn_ColumnUp
        '
        Me.Btn_ColumnUp.Location = New System.Drawing.Point(1, 174)
        Me.Btn_ColumnUp.Margin = New System.Windows.Forms.Padding(0)
        Me.Btn_ColumnUp.Name = "Btn_ColumnUp"
        Me.Btn_ColumnUp.Size = New System.Drawing.Size(25, 25)
        Me.Btn_ColumnUp.TabIndex = 9
        '
        'Btn_ColumnSelect
        '
        Me.Btn_ColumnSelect.Location = New System.Drawing.Point(1, 116)
        Me.Btn_ColumnSelect.Margin = New System.Windows.Forms.Padding(0)
        Me.Btn_ColumnSelect.Name = "Btn_ColumnSelect"
        Me.Btn_ColumnSelect.Size = New System.Drawing.Size(25, 25)
        Me.Btn_ColumnSelect.TabIndex = 7
        '
        'SplitContainer5
        '
        Me.SplitContainer5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer5.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer5.IsSplitterFixed = true
        Me.SplitContainer5.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer5.Name = "SplitContainer5"
        Me.SplitContainer5.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer5.Panel1
        '
        Me.SplitContainer5.Panel1.Controls.Add(Me.L_ColumnAll)
        '
        'SplitContainer5.Panel2
        '
        Me.SplitContainer5.Panel2.Controls.Add(Me.DGV_ColumnAll)
        Me.SplitContainer5.Size = New System.Drawing.Size(239, 368)
        Me.SplitContainer5.SplitterWidth = 1
        Me.SplitContainer5.TabIndex = 0
        '
        'L_ColumnAll
        '
        Me.L_ColumnAll.AutoSize = true
        Me.L_ColumnAll.Location = New System.Drawing.Point(0, 30)
        Me.L_ColumnAll.Name = "L_ColumnAll"
        Me.L_ColumnAll.Size = New System.Drawing.Size(60, 13)
        Me.L_ColumnAll.TabIndex = 11
        Me.L_ColumnAll.Text = "LB_column"
        Me.L_ColumnAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DGV_ColumnAll
        '
        Me.DGV_ColumnAll.AllowUserToAddRows = false
        Me.DGV_ColumnAll.AllowUserToDeleteRows = false
        Me.DGV_ColumnAll.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGV_ColumnAll.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_ColumnAll.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGV_ColumnAll_f_d, Me.DGV_ColumnAll_index})
        Me.DGV_ColumnAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_ColumnAll.Location = New System.Drawing.Point(0, 0)
        Me.DGV_ColumnAll.Name = "DGV_ColumnAll"
        Me.DGV_ColumnAll.ReadOnly = true
        Me.DGV_ColumnAll.RowHeadersWidth = 21
        Me.DGV_ColumnAll.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGV_ColumnAll.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_ColumnAll.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV_ColumnAll.Size = New System.Drawing.Size(239, 317)
        Me.DGV_ColumnAll.TabIndex = 12
        '
        'DGV_ColumnAll_f_d
        '
        Me.DGV_ColumnAll_f_d.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_ColumnAll_f_d.DefaultCellStyle = DataGridViewCellStyle2
        Me.DGV_ColumnAll_f_d.HeaderText = "DGV_ColumnAll_f_d"
        Me.DGV_ColumnAll_f_d.Name = "DGV_ColumnAll_f_d"
        Me.DGV_ColumnAll_f_d.ReadOnly = true
        Me.DGV_ColumnAll_f_d.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DGV_ColumnAll_index
        '
        Me.DGV_ColumnAll_index.HeaderText = "DGV_ColumnAll_index"
        Me.DGV_ColumnAll_index.Name = "DGV_ColumnAll_index"
        Me.DGV_ColumnAll_index.ReadOnly = true
        Me.DGV_ColumnAll_index.Visible = false
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(399, 0)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(94, 25)
        Me.OK.TabIndex = 13
        Me.OK.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(499, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 14
        Me.Cancel.Text = "Cancel"
        '
        'F_Col
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(614, 427)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "307_Form_Columns_setting")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Name = "F_Col"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.HelpProvider.SetShowHelp(Me, true)
        Me.ShowInTaskbar = false
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.SplitContainer1.Panel1.ResumeLayout(false)
        Me.SplitContainer1.Panel2.ResumeLayout(false)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit
        Me.SplitContainer1.ResumeLayout(false)
        Me.SplitContainer2.Panel1.ResumeLayout(false)
        Me.SplitContainer2.Panel2.ResumeLayout(false)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit
        Me.SplitContainer2.ResumeLayout(false)
        Me.SplitContainer4.Panel1.ResumeLayout(false)
        Me.SplitContainer4.Panel1.PerformLayout
        Me.SplitContainer4.Panel2.ResumeLayout(false)
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).EndInit
        Me.SplitContainer4.ResumeLayout(false)
        CType(Me.DGV_Column, System.ComponentModel.ISupportInitialize).EndInit
        Me.SplitContainer3.Panel1.ResumeLayout(false)
        Me.SplitContainer3.Panel2.ResumeLayout(false)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit
        Me.SplitContainer3.ResumeLayout(false)
        Me.SplitContainer5.Panel1.ResumeLayout(false)
        Me.SplitContainer5.Panel1.PerformLayout
        Me.SplitContainer5.Panel2.ResumeLayout(false)
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).EndInit
        Me.SplitContainer5.ResumeLayout(false)
        CType(Me.DGV_ColumnAll, System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents CB_Board As System.Windows.Forms.ComboBox
    Friend WithEvents L_Board As System.Windows.Forms.Label
    Friend WithEvents L_Column As System.Windows.Forms.Label
    Friend WithEvents DGV_Column As System.Windows.Forms.DataGridView
    Friend WithEvents DGV_Column_f_d As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Column_frozen As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DGV_Column_index As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents Btn_ColumnDeselect As System.Windows.Forms.Button
    Friend WithEvents Btn_ColumnDown As System.Windows.Forms.Button
    Friend WithEvents Btn_ColumnUp As System.Windows.Forms.Button
    Friend WithEvents Btn_ColumnSelect As System.Windows.Forms.Button
    Friend WithEvents SplitContainer5 As System.Windows.Forms.SplitContainer
    Friend WithEvents L_ColumnAll As System.Windows.Forms.Label
    Friend WithEvents DGV_ColumnAll As System.Windows.Forms.DataGridView
    Friend WithEvents DGV_ColumnAll_f_d As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_ColumnAll_index As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
End Class
