Imports GesFineBdd.BddMod


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_CatM
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel_Cat = New System.Windows.Forms.Panel
        Me.Split_Cat = New System.Windows.Forms.SplitContainer
        Me.L_Cat = New System.Windows.Forms.Label
        Me.Tool_Cat = New System.Windows.Forms.ToolStrip
        Me.TSL_Account = New System.Windows.Forms.ToolStripLabel
        Me.TSC_AccountCat = New System.Windows.Forms.ToolStripComboBox
        Me.TSL_Period = New System.Windows.Forms.ToolStripLabel
        Me.TSC_YearCat = New System.Windows.Forms.ToolStripComboBox
        Me.TSC_MonthCat = New System.Windows.Forms.ToolStripComboBox
        Me.Graph_Cat = New ZedGraph.ZedGraphControl
        Me.Panel_Cat.SuspendLayout()
        CType(Me.Split_Cat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split_Cat.Panel1.SuspendLayout()
        Me.Split_Cat.Panel2.SuspendLayout()
        Me.Split_Cat.SuspendLayout()
        Me.Tool_Cat.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel_Cat
        '
        Me.Panel_Cat.Controls.Add(Me.Split_Cat)
        Me.Panel_Cat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Cat.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Cat.Margin = New System.Windows.Forms.Padding(3, 0, 3, 6)
        Me.Panel_Cat.Name = "Panel_Cat"
        Me.Panel_Cat.Padding = New System.Windows.Forms.Padding(4)
        Me.Panel_Cat.Size = New System.Drawing.Size(344, 262)
        Me.Panel_Cat.TabIndex = 6
        '
        'Split_Cat
        '
        Me.Split_Cat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split_Cat.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.Split_Cat.Location = New System.Drawing.Point(4, 4)
        Me.Split_Cat.Name = "Split_Cat"
        Me.Split_Cat.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Split_Cat.Panel1
        '
        Me.Split_Cat.Panel1.Controls.Add(Me.L_Cat)
        Me.Split_Cat.Panel1.Controls.Add(Me.Tool_Cat)
        '
        'Split_Cat.Panel2
        '
        Me.Split_Cat.Panel2.Controls.Add(Me.Graph_Cat)
        Me.Split_Cat.Size = New System.Drawing.Size(336, 254)
        Me.Split_Cat.SplitterDistance = 53
        Me.Split_Cat.SplitterWidth = 1
        Me.Split_Cat.TabIndex = 2
        '
        'L_Cat
        '
        Me.L_Cat.AutoSize = True
        Me.L_Cat.Location = New System.Drawing.Point(10, 5)
        Me.L_Cat.Name = "L_Cat"
        Me.L_Cat.Size = New System.Drawing.Size(57, 13)
        Me.L_Cat.TabIndex = 0
        Me.L_Cat.Text = "Category"
        '
        'Tool_Cat
        '
        Me.Tool_Cat.AutoSize = False
        Me.Tool_Cat.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Tool_Cat.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_Cat.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSL_Account, Me.TSC_AccountCat, Me.TSL_Period, Me.TSC_YearCat, Me.TSC_MonthCat})
        Me.Tool_Cat.Location = New System.Drawing.Point(0, 28)
        Me.Tool_Cat.Name = "Tool_Cat"
        Me.Tool_Cat.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_Cat.Size = New System.Drawing.Size(336, 25)
        Me.Tool_Cat.TabIndex = 1
        '
        'TSL_Account
        '
        Me.TSL_Account.BackColor = System.Drawing.SystemColors.Control
        Me.TSL_Account.Name = "TSL_Account"
        Me.TSL_Account.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.TSL_Account.Size = New System.Drawing.Size(52, 22)
        Me.TSL_Account.Text = "Holder"
        '
        'TSC_AccountCat
        '
        Me.TSC_AccountCat.AutoSize = False
        Me.TSC_AccountCat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TSC_AccountCat.MaxDropDownItems = 30
        Me.TSC_AccountCat.Name = "TSC_AccountCat"
        Me.TSC_AccountCat.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.TSC_AccountCat.Size = New System.Drawing.Size(120, 23)
        '
        'TSL_Period
        '
        Me.TSL_Period.BackColor = System.Drawing.SystemColors.Control
        Me.TSL_Period.Name = "TSL_Period"
        Me.TSL_Period.Size = New System.Drawing.Size(41, 22)
        Me.TSL_Period.Text = "Period"
        '
        'TSC_YearCat
        '
        Me.TSC_YearCat.AutoSize = False
        Me.TSC_YearCat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TSC_YearCat.MaxDropDownItems = 30
        Me.TSC_YearCat.Name = "TSC_YearCat"
        Me.TSC_YearCat.Size = New System.Drawing.Size(41, 23)
        '
        'TSC_MonthCat
        '
        Me.TSC_MonthCat.AutoSize = False
        Me.TSC_MonthCat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TSC_MonthCat.MaxDropDownItems = 30
        Me.TSC_MonthCat.Name = "TSC_MonthCat"
        Me.TSC_MonthCat.Size = New System.Drawing.Size(35, 23)
        '
        'Graph_Cat
        '
        Me.Graph_Cat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Graph_Cat.IsEnableHZoom = False
        Me.Graph_Cat.IsEnableVZoom = False
        Me.Graph_Cat.IsEnableWheelZoom = False
        Me.Graph_Cat.Location = New System.Drawing.Point(0, 0)
        Me.Graph_Cat.Margin = New System.Windows.Forms.Padding(4)
        Me.Graph_Cat.Name = "Graph_Cat"
        Me.Graph_Cat.ScrollGrace = 0
        Me.Graph_Cat.ScrollMaxX = 0
        Me.Graph_Cat.ScrollMaxY = 0
        Me.Graph_Cat.ScrollMaxY2 = 0
        Me.Graph_Cat.ScrollMinX = 0
        Me.Graph_Cat.ScrollMinY = 0
        Me.Graph_Cat.ScrollMinY2 = 0
        Me.Graph_Cat.Size = New System.Drawing.Size(336, 200)
        Me.Graph_Cat.TabIndex = 3
        '
        'F_CatM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(344, 262)
        Me.Controls.Add(Me.Panel_Cat)
        Me.Name = "F_CatM"
        Me.Panel_Cat.ResumeLayout(False)
        Me.Split_Cat.Panel1.ResumeLayout(False)
        Me.Split_Cat.Panel1.PerformLayout()
        Me.Split_Cat.Panel2.ResumeLayout(False)
        CType(Me.Split_Cat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split_Cat.ResumeLayout(False)
        Me.Tool_Cat.ResumeLayout(False)
        Me.Tool_Cat.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel_Cat As System.Windows.Forms.Panel
    Friend WithEvents Split_Cat As System.Windows.Forms.SplitContainer
    Friend WithEvents Tool_Cat As System.Windows.Forms.ToolStrip
    Friend WithEvents TSL_Account As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSC_AccountCat As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TSL_Period As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSC_YearCat As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents L_Cat As System.Windows.Forms.Label
    Friend WithEvents Graph_Cat As ZedGraph.ZedGraphControl
    Friend WithEvents TSC_MonthCat As System.Windows.Forms.ToolStripComboBox
End Class
