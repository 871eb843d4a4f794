<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
 Partial Class MaturityAmountForm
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
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.HelpProvider = New System.Windows.Forms.HelpProvider
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.DGV_MaturityAmount = New System.Windows.Forms.DataGridView
        Me.DGV_Amount_id_tcpa = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_Amount_id_tcp = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_Amount_d = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_Amount_f_i = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_Amount_f_v = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Tool_Amount = New System.Windows.Forms.ToolStrip
        Me.Btn_MaturiyAdd = New System.Windows.Forms.ToolStripButton
        Me.Btn_MaturityDel = New System.Windows.Forms.ToolStripButton
        Me.OK = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.DGV_MaturityAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tool_Amount.SuspendLayout()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.DGV_MaturityAmount)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Tool_Amount)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.OK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Size = New System.Drawing.Size(314, 242)
        Me.SplitContainer1.SplitterDistance = 211
        Me.SplitContainer1.TabIndex = 4
        '
        'DGV_MaturityAmount
        '
        Me.DGV_MaturityAmount.AllowUserToAddRows = False
        Me.DGV_MaturityAmount.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle21.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_MaturityAmount.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle21
        Me.DGV_MaturityAmount.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_MaturityAmount.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGV_Amount_id_tcpa, Me.DGV_Amount_id_tcp, Me.DGV_Amount_d, Me.DGV_Amount_f_i, Me.DGV_Amount_f_v})
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle22.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle22.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_MaturityAmount.DefaultCellStyle = DataGridViewCellStyle22
        Me.DGV_MaturityAmount.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_MaturityAmount.Location = New System.Drawing.Point(0, 25)
        Me.DGV_MaturityAmount.MultiSelect = False
        Me.DGV_MaturityAmount.Name = "DGV_MaturityAmount"
        Me.DGV_MaturityAmount.RowHeadersWidth = 21
        Me.DGV_MaturityAmount.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGV_MaturityAmount.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_MaturityAmount.Size = New System.Drawing.Size(314, 186)
        Me.DGV_MaturityAmount.TabIndex = 3
        Me.DGV_MaturityAmount.VirtualMode = True
        '
        'DGV_Amount_id_tcpa
        '
        Me.DGV_Amount_id_tcpa.HeaderText = "DGV_Amount_id_tcpa"
        Me.DGV_Amount_id_tcpa.Name = "DGV_Amount_id_tcpa"
        Me.DGV_Amount_id_tcpa.ReadOnly = True
        Me.DGV_Amount_id_tcpa.Visible = False
        '
        'DGV_Amount_id_tcp
        '
        Me.DGV_Amount_id_tcp.HeaderText = "DGV_Amount_id_tcp"
        Me.DGV_Amount_id_tcp.Name = "DGV_Amount_id_tcp"
        Me.DGV_Amount_id_tcp.ReadOnly = True
        Me.DGV_Amount_id_tcp.Visible = False
        '
        'DGV_Amount_d
        '
        Me.DGV_Amount_d.HeaderText = "DGV_Amount_d"
        Me.DGV_Amount_d.Name = "DGV_Amount_d"
        Me.DGV_Amount_d.ReadOnly = True
        Me.DGV_Amount_d.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_Amount_d.Width = 120
        '
        'DGV_Amount_f_i
        '
        Me.DGV_Amount_f_i.HeaderText = "DGV_Amount_f_i"
        Me.DGV_Amount_f_i.Name = "DGV_Amount_f_i"
        Me.DGV_Amount_f_i.Width = 80
        '
        'DGV_Amount_f_v
        '
        Me.DGV_Amount_f_v.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGV_Amount_f_v.HeaderText = "DGV_Amount_f_v"
        Me.DGV_Amount_f_v.Name = "DGV_Amount_f_v"
        Me.DGV_Amount_f_v.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Tool_Amount
        '
        Me.Tool_Amount.AutoSize = False
        Me.Tool_Amount.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_Amount.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_MaturiyAdd, Me.Btn_MaturityDel})
        Me.Tool_Amount.Location = New System.Drawing.Point(0, 0)
        Me.Tool_Amount.Name = "Tool_Amount"
        Me.Tool_Amount.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_Amount.Size = New System.Drawing.Size(314, 25)
        Me.Tool_Amount.TabIndex = 2
        '
        'Btn_MaturiyAdd
        '
        Me.Btn_MaturiyAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_MaturiyAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_MaturiyAdd.Name = "Btn_MaturiyAdd"
        Me.Btn_MaturiyAdd.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_MaturityDel
        '
        Me.Btn_MaturityDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_MaturityDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_MaturityDel.Name = "Btn_MaturityDel"
        Me.Btn_MaturityDel.Size = New System.Drawing.Size(23, 22)
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(119, 0)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(94, 25)
        Me.OK.TabIndex = 20
        Me.OK.Text = "Valider"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(219, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 21
        Me.Cancel.Text = "Annuler"
        '
        'MaturityAmountForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(334, 262)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "Tool/tool_tcpa.htm")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_TCPA"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.DGV_MaturityAmount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tool_Amount.ResumeLayout(False)
        Me.Tool_Amount.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Tool_Amount As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_MaturiyAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_MaturityDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents DGV_MaturityAmount As System.Windows.Forms.DataGridView
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents DGV_Amount_id_tcpa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Amount_id_tcp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Amount_d As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Amount_f_i As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Amount_f_v As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
