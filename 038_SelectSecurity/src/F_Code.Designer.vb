<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Code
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
        Dim DataGridViewCellStyle57 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle58 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.DGV_Code = New System.Windows.Forms.DataGridView()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.DGV_Code_Btn = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.DGV_Code_Name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_Code_Code = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_Code_Exchange = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.DGV_Code, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.DGV_Code)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Size = New System.Drawing.Size(514, 342)
        Me.SplitContainer1.SplitterDistance = 311
        Me.SplitContainer1.TabIndex = 2
        '
        'DGV_Code
        '
        Me.DGV_Code.AllowUserToAddRows = False
        Me.DGV_Code.AllowUserToDeleteRows = False
        Me.DGV_Code.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle57.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle57.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Code.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle57
        Me.DGV_Code.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_Code.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGV_Code_Btn, Me.DGV_Code_Name, Me.DGV_Code_Code, Me.DGV_Code_Exchange})
        DataGridViewCellStyle58.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle58.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle58.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle58.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle58.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle58.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle58.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_Code.DefaultCellStyle = DataGridViewCellStyle58
        Me.DGV_Code.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_Code.Location = New System.Drawing.Point(0, 0)
        Me.DGV_Code.Name = "DGV_Code"
        Me.DGV_Code.RowHeadersWidth = 21
        Me.DGV_Code.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGV_Code.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_Code.Size = New System.Drawing.Size(514, 311)
        Me.DGV_Code.TabIndex = 1
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(419, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 14
        Me.Cancel.Text = "Cancel"
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = String.Empty
        '
        'DGV_Code_Btn
        '
        Me.DGV_Code_Btn.HeaderText = "DGV_Code_Btn"
        Me.DGV_Code_Btn.Name = "DGV_Code_Btn"
        Me.DGV_Code_Btn.Width = 50
        '
        'DGV_Code_Name
        '
        Me.DGV_Code_Name.HeaderText = "DGV_Code_Name"
        Me.DGV_Code_Name.Name = "DGV_Code_Name"
        Me.DGV_Code_Name.ReadOnly = True
        Me.DGV_Code_Name.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_Code_Name.Width = 180
        '
        'DGV_Code_Code
        '
        Me.DGV_Code_Code.HeaderText = "DGV_Code_Code"
        Me.DGV_Code_Code.Name = "DGV_Code_Code"
        Me.DGV_Code_Code.ReadOnly = True
        Me.DGV_Code_Code.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_Code_Code.Width = 120
        '
        'DGV_Code_Exchange
        '
        Me.DGV_Code_Exchange.HeaderText = "DGV_Code_Exchange"
        Me.DGV_Code_Exchange.Name = "DGV_Code_Exchange"
        Me.DGV_Code_Exchange.ReadOnly = True
        Me.DGV_Code_Exchange.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_Code_Exchange.Width = 120
        '
        'F_Code
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(534, 362)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "65")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_Code"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.DGV_Code, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents DGV_Code As System.Windows.Forms.DataGridView
    Friend WithEvents DGV_Code_Btn As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents DGV_Code_Name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Code_Code As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Code_Exchange As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
