<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_CurM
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
        Me.Panel_Currency = New System.Windows.Forms.Panel()
        Me.Split_Currency = New System.Windows.Forms.SplitContainer()
        Me.Tool_Cur = New System.Windows.Forms.ToolStrip()
        Me.TSC_Ref = New System.Windows.Forms.ToolStripComboBox()
        Me.L_Currency = New System.Windows.Forms.Label()
        Me.LV_Currency = New GesFineClass.BufferedListView()
        Me.LVCol_Currency = New System.Windows.Forms.ColumnHeader()
        Me.LVCol_Date = New System.Windows.Forms.ColumnHeader()
        Me.LVCol_Value = New System.Windows.Forms.ColumnHeader()
        Me.LVCol_Percent = New System.Windows.Forms.ColumnHeader()
        Me.LVCol_Last = New System.Windows.Forms.ColumnHeader()
        Me.Panel_Currency.SuspendLayout()
        CType(Me.Split_Currency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split_Currency.Panel1.SuspendLayout()
        Me.Split_Currency.Panel2.SuspendLayout()
        Me.Split_Currency.SuspendLayout()
        Me.Tool_Cur.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel_Currency
        '
        Me.Panel_Currency.Controls.Add(Me.Split_Currency)
        Me.Panel_Currency.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Currency.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Currency.Margin = New System.Windows.Forms.Padding(3, 0, 3, 6)
        Me.Panel_Currency.Name = "Panel_Currency"
        Me.Panel_Currency.Padding = New System.Windows.Forms.Padding(4)
        Me.Panel_Currency.Size = New System.Drawing.Size(284, 262)
        Me.Panel_Currency.TabIndex = 2
        '
        'Split_Currency
        '
        Me.Split_Currency.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split_Currency.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.Split_Currency.IsSplitterFixed = True
        Me.Split_Currency.Location = New System.Drawing.Point(4, 4)
        Me.Split_Currency.Margin = New System.Windows.Forms.Padding(2)
        Me.Split_Currency.Name = "Split_Currency"
        Me.Split_Currency.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Split_Currency.Panel1
        '
        Me.Split_Currency.Panel1.Controls.Add(Me.Tool_Cur)
        Me.Split_Currency.Panel1.Controls.Add(Me.L_Currency)
        '
        'Split_Currency.Panel2
        '
        Me.Split_Currency.Panel2.Controls.Add(Me.LV_Currency)
        Me.Split_Currency.Size = New System.Drawing.Size(276, 254)
        Me.Split_Currency.SplitterDistance = 53
        Me.Split_Currency.SplitterWidth = 1
        Me.Split_Currency.TabIndex = 2
        '
        'Tool_Cur
        '
        Me.Tool_Cur.AutoSize = False
        Me.Tool_Cur.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Tool_Cur.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_Cur.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSC_Ref})
        Me.Tool_Cur.Location = New System.Drawing.Point(0, 28)
        Me.Tool_Cur.Name = "Tool_Cur"
        Me.Tool_Cur.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_Cur.Size = New System.Drawing.Size(276, 25)
        Me.Tool_Cur.TabIndex = 4
        '
        'TSC_Ref
        '
        Me.TSC_Ref.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TSC_Ref.MaxDropDownItems = 30
        Me.TSC_Ref.Name = "TSC_Ref"
        Me.TSC_Ref.Size = New System.Drawing.Size(100, 25)
        '
        'L_Currency
        '
        Me.L_Currency.AutoSize = True
        Me.L_Currency.Location = New System.Drawing.Point(10, 5)
        Me.L_Currency.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.L_Currency.Name = "L_Currency"
        Me.L_Currency.Size = New System.Drawing.Size(49, 13)
        Me.L_Currency.TabIndex = 1
        Me.L_Currency.Text = "Currency"
        '
        'LV_Currency
        '
        Me.LV_Currency.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.LV_Currency.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LV_Currency.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.LVCol_Currency, Me.LVCol_Date, Me.LVCol_Value, Me.LVCol_Percent, Me.LVCol_Last})
        Me.LV_Currency.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LV_Currency.FullRowSelect = True
        Me.LV_Currency.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.LV_Currency.HotTracking = True
        Me.LV_Currency.HoverSelection = True
        Me.LV_Currency.Location = New System.Drawing.Point(0, 0)
        Me.LV_Currency.Margin = New System.Windows.Forms.Padding(2)
        Me.LV_Currency.MultiSelect = False
        Me.LV_Currency.Name = "LV_Currency"
        Me.LV_Currency.Size = New System.Drawing.Size(276, 200)
        Me.LV_Currency.TabIndex = 1
        Me.LV_Currency.UseCompatibleStateImageBehavior = False
        Me.LV_Currency.View = System.Windows.Forms.View.Details
        Me.LV_Currency.VirtualMode = True
        '
        'LVCol_Currency
        '
        Me.LVCol_Currency.Text = ""
        Me.LVCol_Currency.Width = 100
        '
        'LVCol_Date
        '
        Me.LVCol_Date.Text = ""
        Me.LVCol_Date.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.LVCol_Date.Width = 70
        '
        'LVCol_Value
        '
        Me.LVCol_Value.Text = ""
        Me.LVCol_Value.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LVCol_Percent
        '
        Me.LVCol_Percent.Text = ""
        Me.LVCol_Percent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.LVCol_Percent.Width = 45
        '
        'F_CurM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 262)
        Me.Controls.Add(Me.Panel_Currency)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "F_CurM"
        Me.Panel_Currency.ResumeLayout(False)
        Me.Split_Currency.Panel1.ResumeLayout(False)
        Me.Split_Currency.Panel1.PerformLayout()
        Me.Split_Currency.Panel2.ResumeLayout(False)
        CType(Me.Split_Currency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split_Currency.ResumeLayout(False)
        Me.Tool_Cur.ResumeLayout(False)
        Me.Tool_Cur.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel_Currency As System.Windows.Forms.Panel
    Friend WithEvents Split_Currency As System.Windows.Forms.SplitContainer
    Friend WithEvents L_Currency As System.Windows.Forms.Label
    Friend WithEvents LV_Currency As GesFineClass.BufferedListView
    Friend WithEvents LVCol_Currency As System.Windows.Forms.ColumnHeader
    Friend WithEvents LVCol_Date As System.Windows.Forms.ColumnHeader
    Friend WithEvents LVCol_Value As System.Windows.Forms.ColumnHeader
    Friend WithEvents LVCol_Percent As System.Windows.Forms.ColumnHeader
    Friend WithEvents LVCol_Last As System.Windows.Forms.ColumnHeader
    Friend WithEvents Tool_Cur As System.Windows.Forms.ToolStrip
    Friend WithEvents TSC_Ref As System.Windows.Forms.ToolStripComboBox
End Class
