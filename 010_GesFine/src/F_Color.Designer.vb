<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Color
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.HelpSource = New System.Windows.Forms.HelpProvider()
        Me.MainSplit = New System.Windows.Forms.SplitContainer()
        Me.ListSplit = New System.Windows.Forms.SplitContainer()
        Me.KindPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.ImportButton = New System.Windows.Forms.Button()
        Me.ExportButton = New System.Windows.Forms.Button()
        Me.ColorGrid = New System.Windows.Forms.DataGridView()
        Me.ForeColorColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DisplayColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        CType(Me.MainSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainSplit.Panel1.SuspendLayout()
        Me.MainSplit.Panel2.SuspendLayout()
        Me.MainSplit.SuspendLayout()
        CType(Me.ListSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ListSplit.Panel1.SuspendLayout()
        Me.ListSplit.Panel2.SuspendLayout()
        Me.ListSplit.SuspendLayout()
        Me.KindPanel.SuspendLayout()
        CType(Me.ColorGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HelpSource
        '
        Me.HelpSource.HelpNamespace = String.Empty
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
        Me.MainSplit.Panel1.Controls.Add(Me.ListSplit)
        Me.MainSplit.Panel1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
        '
        'MainSplit.Panel2
        '
        Me.MainSplit.Panel2.Controls.Add(Me.OkButton)
        Me.MainSplit.Panel2.Controls.Add(Me.CancelButton)
        Me.MainSplit.Size = New System.Drawing.Size(564, 402)
        Me.MainSplit.SplitterDistance = 371
        Me.MainSplit.TabIndex = 2
        '
        'ListSplit
        '
        Me.ListSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListSplit.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.ListSplit.IsSplitterFixed = True
        Me.ListSplit.Location = New System.Drawing.Point(0, 0)
        Me.ListSplit.Name = "SplitContainer2"
        Me.ListSplit.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'ListSplit.Panel1
        '
        Me.ListSplit.Panel1.Controls.Add(Me.KindPanel)
        '
        'ListSplit.Panel2
        '
        Me.ListSplit.Panel2.Controls.Add(Me.ColorGrid)
        Me.ListSplit.Size = New System.Drawing.Size(564, 365)
        Me.ListSplit.SplitterDistance = 33
        Me.ListSplit.TabIndex = 0
        '
        'KindPanel
        '
        Me.KindPanel.Controls.Add(Me.ImportButton)
        Me.KindPanel.Controls.Add(Me.ExportButton)
        Me.KindPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KindPanel.Location = New System.Drawing.Point(0, 0)
        Me.KindPanel.Name = "FLP_Kind"
        Me.KindPanel.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.KindPanel.Size = New System.Drawing.Size(564, 33)
        Me.KindPanel.TabIndex = 1
        '
        'ImportButton
        '
        Me.ImportButton.Location = New System.Drawing.Point(6, 3)
        Me.ImportButton.Name = "Btn_Import"
        Me.ImportButton.Size = New System.Drawing.Size(75, 23)
        Me.ImportButton.TabIndex = 1
        Me.ImportButton.Text = "Import"
        Me.ImportButton.UseVisualStyleBackColor = True
        '
        'ExportButton
        '
        Me.ExportButton.Location = New System.Drawing.Point(87, 3)
        Me.ExportButton.Name = "Btn_Export"
        Me.ExportButton.Size = New System.Drawing.Size(75, 23)
        Me.ExportButton.TabIndex = 2
        Me.ExportButton.Text = "Export"
        Me.ExportButton.UseVisualStyleBackColor = True
        '
        'ColorGrid
        '
        Me.ColorGrid.AllowUserToAddRows = False
        Me.ColorGrid.AllowUserToDeleteRows = False
        Me.ColorGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColorGrid.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.ColorGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ColorGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ForeColorColumn, Me.DisplayColumn})
        Me.ColorGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ColorGrid.Location = New System.Drawing.Point(0, 0)
        Me.ColorGrid.Name = "DGV_Color"
        Me.ColorGrid.RowHeadersWidth = 21
        Me.ColorGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.ColorGrid.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColorGrid.Size = New System.Drawing.Size(564, 328)
        Me.ColorGrid.TabIndex = 3
        '
        'ForeColorColumn
        '
        Me.ForeColorColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ForeColorColumn.HeaderText = "DGV_Color_f_co"
        Me.ForeColorColumn.Name = "DGV_Color_f_co"
        Me.ForeColorColumn.ReadOnly = True
        Me.ForeColorColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DisplayColumn
        '
        Me.DisplayColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DisplayColumn.DefaultCellStyle = DataGridViewCellStyle1
        Me.DisplayColumn.HeaderText = "DGV_Color_Display"
        Me.DisplayColumn.Name = "DGV_Color_Display"
        Me.DisplayColumn.ReadOnly = True
        Me.DisplayColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DisplayColumn.Width = 150
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(369, 0)
        Me.OkButton.Name = "OK"
        Me.OkButton.Size = New System.Drawing.Size(94, 25)
        Me.OkButton.TabIndex = 13
        Me.OkButton.Text = "160"
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.Location = New System.Drawing.Point(469, 0)
        Me.CancelButton.Name = "Cancel"
        Me.CancelButton.Size = New System.Drawing.Size(94, 25)
        Me.CancelButton.TabIndex = 14
        Me.CancelButton.Text = "161"
        '
        'F_Color
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 422)
        Me.Controls.Add(Me.MainSplit)
        Me.HelpSource.SetHelpKeyword(Me, "")
        Me.HelpSource.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Name = "F_Color"
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 10)
        Me.HelpSource.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.MainSplit.Panel1.ResumeLayout(False)
        Me.MainSplit.Panel2.ResumeLayout(False)
        CType(Me.MainSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainSplit.ResumeLayout(False)
        Me.ListSplit.Panel1.ResumeLayout(False)
        Me.ListSplit.Panel2.ResumeLayout(False)
        CType(Me.ListSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ListSplit.ResumeLayout(False)
        Me.KindPanel.ResumeLayout(False)
        CType(Me.ColorGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpSource As System.Windows.Forms.HelpProvider
    Friend WithEvents MainSplit As System.Windows.Forms.SplitContainer
    Friend WithEvents ListSplit As System.Windows.Forms.SplitContainer
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents KindPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ImportButton As System.Windows.Forms.Button
    Friend WithEvents ExportButton As System.Windows.Forms.Button
    Friend WithEvents ColorGrid As DataGridView
    Friend WithEvents ForeColorColumn As DataGridViewTextBoxColumn
    Friend WithEvents DisplayColumn As DataGridViewTextBoxColumn
End Class
