<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_MLM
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
      Me.Panel_MyList = New System.Windows.Forms.Panel()
      Me.Split_MyList = New System.Windows.Forms.SplitContainer()
      Me.L_MyList = New System.Windows.Forms.Label()
      Me.Tool_ML = New System.Windows.Forms.ToolStrip()
      Me.TSL_List = New System.Windows.Forms.ToolStripLabel()
      Me.TSC_MyList = New System.Windows.Forms.ToolStripComboBox()
      Me.TSC_Ref = New System.Windows.Forms.ToolStripComboBox()
      Me.LV_MyList = New GesFineClass.BufferedListView()
      Me.LVCol_Security = New System.Windows.Forms.ColumnHeader()
      Me.LVCol_Date = New System.Windows.Forms.ColumnHeader()
      Me.LVCol_Value = New System.Windows.Forms.ColumnHeader()
      Me.LVCol_Percent = New System.Windows.Forms.ColumnHeader()
      Me.LVCol_Last = New System.Windows.Forms.ColumnHeader()
      Me.Panel_MyList.SuspendLayout()
      CType(Me.Split_MyList, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.Split_MyList.Panel1.SuspendLayout()
      Me.Split_MyList.Panel2.SuspendLayout()
      Me.Split_MyList.SuspendLayout()
      Me.Tool_ML.SuspendLayout()
      Me.SuspendLayout()
      '
      'Panel_MyList
      '
      Me.Panel_MyList.Controls.Add(Me.Split_MyList)
      Me.Panel_MyList.Dock = System.Windows.Forms.DockStyle.Fill
      Me.Panel_MyList.Location = New System.Drawing.Point(0, 0)
      Me.Panel_MyList.Margin = New System.Windows.Forms.Padding(3, 0, 3, 6)
      Me.Panel_MyList.Name = "Panel_MyList"
      Me.Panel_MyList.Padding = New System.Windows.Forms.Padding(4)
      Me.Panel_MyList.Size = New System.Drawing.Size(298, 262)
      Me.Panel_MyList.TabIndex = 3
      '
      'Split_MyList
      '
      Me.Split_MyList.Dock = System.Windows.Forms.DockStyle.Fill
      Me.Split_MyList.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
      Me.Split_MyList.IsSplitterFixed = True
      Me.Split_MyList.Location = New System.Drawing.Point(4, 4)
      Me.Split_MyList.Name = "Split_MyList"
      Me.Split_MyList.Orientation = System.Windows.Forms.Orientation.Horizontal
      '
      'Split_MyList.Panel1
      '
      Me.Split_MyList.Panel1.Controls.Add(Me.L_MyList)
      Me.Split_MyList.Panel1.Controls.Add(Me.Tool_ML)
      '
      'Split_MyList.Panel2
      '
      Me.Split_MyList.Panel2.Controls.Add(Me.LV_MyList)
      Me.Split_MyList.Size = New System.Drawing.Size(290, 254)
      Me.Split_MyList.SplitterDistance = 53
      Me.Split_MyList.SplitterWidth = 1
      Me.Split_MyList.TabIndex = 2
      '
      'L_MyList
      '
      Me.L_MyList.AutoSize = True
      Me.L_MyList.Location = New System.Drawing.Point(10, 5)
      Me.L_MyList.Name = "L_MyList"
      Me.L_MyList.Size = New System.Drawing.Size(45, 13)
      Me.L_MyList.TabIndex = 1
      Me.L_MyList.Text = "MyList"
      '
      'Tool_ML
      '
      Me.Tool_ML.AutoSize = False
      Me.Tool_ML.Dock = System.Windows.Forms.DockStyle.Bottom
      Me.Tool_ML.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
      Me.Tool_ML.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSL_List, Me.TSC_MyList, Me.TSC_Ref})
      Me.Tool_ML.Location = New System.Drawing.Point(0, 28)
      Me.Tool_ML.Name = "ToolStrip_MyList"
      Me.Tool_ML.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
      Me.Tool_ML.Size = New System.Drawing.Size(290, 25)
      Me.Tool_ML.TabIndex = 2
      '
      'TSL_List
      '
      Me.TSL_List.BackColor = System.Drawing.SystemColors.Control
      Me.TSL_List.Name = "TSL_List"
      Me.TSL_List.Size = New System.Drawing.Size(25, 22)
      Me.TSL_List.Text = "MyList"
      '
      'TSC_MyList
      '
      Me.TSC_MyList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.TSC_MyList.MaxDropDownItems = 30
      Me.TSC_MyList.Name = "TSC_MyList"
      Me.TSC_MyList.Size = New System.Drawing.Size(100, 25)
      '
      'TSC_Ref
      '
      Me.TSC_Ref.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.TSC_Ref.Margin = New System.Windows.Forms.Padding(5, 0, 1, 0)
      Me.TSC_Ref.MaxDropDownItems = 30
      Me.TSC_Ref.Name = "TSC_Ref"
      Me.TSC_Ref.Size = New System.Drawing.Size(100, 25)
      '
      'LV_MyList
      '
      Me.LV_MyList.Activation = System.Windows.Forms.ItemActivation.OneClick
      Me.LV_MyList.BorderStyle = System.Windows.Forms.BorderStyle.None
      Me.LV_MyList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.LVCol_Security, Me.LVCol_Date, Me.LVCol_Value, Me.LVCol_Percent, Me.LVCol_Last})
      Me.LV_MyList.Dock = System.Windows.Forms.DockStyle.Fill
      Me.LV_MyList.FullRowSelect = True
      Me.LV_MyList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
      Me.LV_MyList.HotTracking = True
      Me.LV_MyList.HoverSelection = True
      Me.LV_MyList.Location = New System.Drawing.Point(0, 0)
      Me.LV_MyList.MultiSelect = False
      Me.LV_MyList.Name = "LV_MyList"
      Me.LV_MyList.Size = New System.Drawing.Size(290, 200)
      Me.LV_MyList.TabIndex = 1
      Me.LV_MyList.UseCompatibleStateImageBehavior = False
      Me.LV_MyList.View = System.Windows.Forms.View.Details
      Me.LV_MyList.VirtualMode = True
      '
      'LVCol_Security
      '
      Me.LVCol_Security.Text = ""
      Me.LVCol_Security.Width = 100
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
      'F_MLM
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(298, 262)
      Me.Controls.Add(Me.Panel_MyList)
      Me.Name = "F_MLM"
      Me.Panel_MyList.ResumeLayout(False)
      Me.Split_MyList.Panel1.ResumeLayout(False)
      Me.Split_MyList.Panel1.PerformLayout()
      Me.Split_MyList.Panel2.ResumeLayout(False)
      CType(Me.Split_MyList, System.ComponentModel.ISupportInitialize).EndInit()
      Me.Split_MyList.ResumeLayout(False)
      Me.Tool_ML.ResumeLayout(False)
      Me.Tool_ML.PerformLayout()
      Me.ResumeLayout(False)

   End Sub
   Friend WithEvents Panel_MyList As System.Windows.Forms.Panel
   Friend WithEvents Split_MyList As System.Windows.Forms.SplitContainer
   Friend WithEvents L_MyList As System.Windows.Forms.Label
   Friend WithEvents LV_MyList As GesFineClass.BufferedListView
   Friend WithEvents LVCol_Security As System.Windows.Forms.ColumnHeader
   Friend WithEvents LVCol_Date As System.Windows.Forms.ColumnHeader
   Friend WithEvents LVCol_Value As System.Windows.Forms.ColumnHeader
   Friend WithEvents LVCol_Percent As System.Windows.Forms.ColumnHeader
   Friend WithEvents LVCol_Last As System.Windows.Forms.ColumnHeader
   Friend WithEvents Tool_ML As System.Windows.Forms.ToolStrip
   Friend WithEvents TSL_List As System.Windows.Forms.ToolStripLabel
   Friend WithEvents TSC_MyList As System.Windows.Forms.ToolStripComboBox
   Friend WithEvents TSC_Ref As System.Windows.Forms.ToolStripComboBox
End Class
