<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MonthScheduleForm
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
        Me.DGV_DS = New System.Windows.Forms.DataGridView()
        Me.DGV_DS_Month = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_DS_Liquidation = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_DS_Settlement = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NUD_Year = New System.Windows.Forms.NumericUpDown()
        Me.L_Year = New System.Windows.Forms.Label()
        Me.Cancel = New System.Windows.Forms.Button()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.DGV_DS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Year, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.DGV_DS)
        Me.SplitContainer1.Panel1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.NUD_Year)
        Me.SplitContainer1.Panel2.Controls.Add(Me.L_Year)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Size = New System.Drawing.Size(364, 342)
        Me.SplitContainer1.SplitterDistance = 313
        Me.SplitContainer1.TabIndex = 3
        '
        'DGV_DS
        '
        Me.DGV_DS.AllowUserToAddRows = False
        Me.DGV_DS.AllowUserToDeleteRows = False
        Me.DGV_DS.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGV_DS.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_DS.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGV_DS_Month, Me.DGV_DS_Liquidation, Me.DGV_DS_Settlement})
        Me.DGV_DS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_DS.Location = New System.Drawing.Point(0, 0)
        Me.DGV_DS.Name = "DGV_DS"
        Me.DGV_DS.RowHeadersWidth = 21
        Me.DGV_DS.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGV_DS.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_DS.Size = New System.Drawing.Size(364, 307)
        Me.DGV_DS.TabIndex = 1
        '
        'DGV_DS_Month
        '
        Me.DGV_DS_Month.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGV_DS_Month.HeaderText = "DGV_DS_Month"
        Me.DGV_DS_Month.Name = "DGV_DS_Month"
        Me.DGV_DS_Month.ReadOnly = True
        Me.DGV_DS_Month.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DGV_DS_Liquidation
        '
        Me.DGV_DS_Liquidation.HeaderText = "DGV_DS_Liquidation"
        Me.DGV_DS_Liquidation.Name = "DGV_DS_Liquidation"
        Me.DGV_DS_Liquidation.ReadOnly = True
        Me.DGV_DS_Liquidation.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DGV_DS_Settlement
        '
        Me.DGV_DS_Settlement.HeaderText = "DGV_DS_Settlement"
        Me.DGV_DS_Settlement.Name = "DGV_DS_Settlement"
        Me.DGV_DS_Settlement.ReadOnly = True
        Me.DGV_DS_Settlement.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'NUD_Year
        '
        Me.NUD_Year.Location = New System.Drawing.Point(96, 2)
        Me.NUD_Year.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.NUD_Year.Minimum = New Decimal(New Integer() {1970, 0, 0, 0})
        Me.NUD_Year.Name = "NUD_Year"
        Me.NUD_Year.Size = New System.Drawing.Size(63, 20)
        Me.NUD_Year.TabIndex = 2
        Me.NUD_Year.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Year.Value = New Decimal(New Integer() {1970, 0, 0, 0})
        '
        'L_Year
        '
        Me.L_Year.Location = New System.Drawing.Point(3, 3)
        Me.L_Year.Name = "L_Year"
        Me.L_Year.Size = New System.Drawing.Size(87, 20)
        Me.L_Year.TabIndex = 1
        Me.L_Year.Text = "Period Year"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(269, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 3
        Me.Cancel.Text = "Exit"
        '
        'MonthScheduleForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 362)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "107-Forms.htm")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_DS"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.DGV_DS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Year, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents DGV_DS As System.Windows.Forms.DataGridView
    Friend WithEvents DGV_DS_Month As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_DS_Liquidation As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_DS_Settlement As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NUD_Year As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_Year As System.Windows.Forms.Label
End Class
