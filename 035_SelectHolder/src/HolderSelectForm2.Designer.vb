<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HolderSelectForm2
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
   'Peut être modifié à l'aide du Concepteur Windows Form.  
   'Ne le modifiez pas à l'aide de l'éditeur de code.
   <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
      Me.ContextMenu_H = New System.Windows.Forms.ContextMenuStrip()
      Me.TSMI_H_Modify = New System.Windows.Forms.ToolStripMenuItem()
      Me.TSMI_H_ShowArchived = New System.Windows.Forms.ToolStripMenuItem()
      Me.TSMI_H_Separator1 = New System.Windows.Forms.ToolStripSeparator()
      Me.TSMI_H_First = New System.Windows.Forms.ToolStripMenuItem()
      Me.TSMI_H_Up = New System.Windows.Forms.ToolStripMenuItem()
      Me.TSMI_H_Down = New System.Windows.Forms.ToolStripMenuItem()
      Me.TSMI_H_Last = New System.Windows.Forms.ToolStripMenuItem()
      Me.TSMI_H_Separator2 = New System.Windows.Forms.ToolStripSeparator()
      Me.TSMI_H_Add = New System.Windows.Forms.ToolStripMenuItem()
      Me.TSMI_H_Delete = New System.Windows.Forms.ToolStripMenuItem()
      Me.Split_SelectHolder = New System.Windows.Forms.SplitContainer()
      Me.L_H = New System.Windows.Forms.Label()
      Me.L_Check = New System.Windows.Forms.Label()
      Me.Tool_H = New System.Windows.Forms.ToolStrip()
      Me.Btn_H_Add = New System.Windows.Forms.ToolStripButton()
      Me.Btn_H_Modify = New System.Windows.Forms.ToolStripButton()
      Me.Btn_H_Down = New System.Windows.Forms.ToolStripButton()
      Me.Btn_H_Up = New System.Windows.Forms.ToolStripButton()
      Me.TV_H = New GesFineClass.BufferedTreeView()
      Me.HelpProvider = New System.Windows.Forms.HelpProvider()
      Me.ContextMenu_H.SuspendLayout()
      CType(Me.Split_SelectHolder, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.Split_SelectHolder.Panel1.SuspendLayout()
      Me.Split_SelectHolder.Panel2.SuspendLayout()
      Me.Split_SelectHolder.SuspendLayout()
      Me.Tool_H.SuspendLayout()
      Me.SuspendLayout()
      '
      'ContextMenu_H
      '
      Me.ContextMenu_H.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_H_Modify, Me.TSMI_H_ShowArchived, Me.TSMI_H_Separator1, Me.TSMI_H_First, Me.TSMI_H_Up, Me.TSMI_H_Down, Me.TSMI_H_Last, Me.TSMI_H_Separator2, Me.TSMI_H_Add, Me.TSMI_H_Delete})
      Me.ContextMenu_H.Name = "ContextMenu_H"
      Me.ContextMenu_H.Size = New System.Drawing.Size(237, 192)
      '
      'TSMI_H_Modify
      '
      Me.TSMI_H_Modify.Name = "TSMI_H_Modify"
      Me.TSMI_H_Modify.Size = New System.Drawing.Size(236, 22)
      Me.TSMI_H_Modify.Text = "Modify"
      '
      'TSMI_H_ShowArchived
      '
      Me.TSMI_H_ShowArchived.Name = "TSMI_H_ShowArchived"
      Me.TSMI_H_ShowArchived.Size = New System.Drawing.Size(236, 22)
      Me.TSMI_H_ShowArchived.Text = "Show archived bookmark"
      '
      'TSMI_H_Separator1
      '
      Me.TSMI_H_Separator1.Name = "TSMI_H_Separator1"
      Me.TSMI_H_Separator1.Size = New System.Drawing.Size(233, 6)
      '
      'TSMI_H_First
      '
      Me.TSMI_H_First.Name = "TSMI_H_First"
      Me.TSMI_H_First.Size = New System.Drawing.Size(236, 22)
      Me.TSMI_H_First.Text = "To First"
      '
      'TSMI_H_Up
      '
      Me.TSMI_H_Up.Name = "TSMI_H_Up"
      Me.TSMI_H_Up.Size = New System.Drawing.Size(236, 22)
      Me.TSMI_H_Up.Text = "Up"
      '
      'TSMI_H_Down
      '
      Me.TSMI_H_Down.Name = "TSMI_H_Down"
      Me.TSMI_H_Down.Size = New System.Drawing.Size(236, 22)
      Me.TSMI_H_Down.Text = "Down"
      '
      'TSMI_H_Last
      '
      Me.TSMI_H_Last.Name = "TSMI_H_Last"
      Me.TSMI_H_Last.Size = New System.Drawing.Size(236, 22)
      Me.TSMI_H_Last.Text = "To Last"
      '
      'TSMI_H_Separator2
      '
      Me.TSMI_H_Separator2.Name = "TSMI_H_Separator2"
      Me.TSMI_H_Separator2.Size = New System.Drawing.Size(233, 6)
      '
      'TSMI_H_Add
      '
      Me.TSMI_H_Add.Name = "TSMI_H_Add"
      Me.TSMI_H_Add.Size = New System.Drawing.Size(236, 22)
      Me.TSMI_H_Add.Text = "Add"
      '
      'TSMI_H_Delete
      '
      Me.TSMI_H_Delete.Name = "TSMI_H_Delete"
      Me.TSMI_H_Delete.Size = New System.Drawing.Size(236, 22)
      Me.TSMI_H_Delete.Text = "Delete"
      '
      'Split_SelectHolder
      '
      Me.Split_SelectHolder.Dock = System.Windows.Forms.DockStyle.Fill
      Me.Split_SelectHolder.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
      Me.Split_SelectHolder.IsSplitterFixed = True
      Me.Split_SelectHolder.Location = New System.Drawing.Point(0, 0)
      Me.Split_SelectHolder.Name = "Split_SelectHolder"
      Me.Split_SelectHolder.Orientation = System.Windows.Forms.Orientation.Horizontal
      '
      'Split_SelectHolder.Panel1
      '
      Me.Split_SelectHolder.Panel1.Controls.Add(Me.L_H)
      Me.Split_SelectHolder.Panel1.Controls.Add(Me.L_Check)
      Me.Split_SelectHolder.Panel1.Controls.Add(Me.Tool_H)
      '
      'Split_SelectHolder.Panel2
      '
      Me.Split_SelectHolder.Panel2.Controls.Add(Me.TV_H)
      Me.Split_SelectHolder.Size = New System.Drawing.Size(214, 262)
      Me.Split_SelectHolder.SplitterDistance = 51
      Me.Split_SelectHolder.SplitterWidth = 1
      Me.Split_SelectHolder.TabIndex = 1
      '
      'L_H
      '
      Me.L_H.AutoEllipsis = True
      Me.L_H.AutoSize = True
      Me.L_H.BackColor = System.Drawing.Color.Transparent
      Me.L_H.Location = New System.Drawing.Point(3, 6)
      Me.L_H.Name = "L_H"
      Me.L_H.Size = New System.Drawing.Size(43, 13)
      Me.L_H.TabIndex = 1
      Me.L_H.Text = "Holder :"
      '
      'L_Check
      '
      Me.L_Check.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.L_Check.AutoEllipsis = True
      Me.L_Check.BackColor = System.Drawing.Color.Transparent
      Me.L_Check.Location = New System.Drawing.Point(174, 6)
      Me.L_Check.Name = "L_Check"
      Me.L_Check.Size = New System.Drawing.Size(38, 13)
      Me.L_Check.TabIndex = 2
      Me.L_Check.Text = "Check"
      Me.L_Check.TextAlign = System.Drawing.ContentAlignment.TopRight
      '
      'Tool_H
      '
      Me.Tool_H.AutoSize = False
      Me.Tool_H.Dock = System.Windows.Forms.DockStyle.Bottom
      Me.Tool_H.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
      Me.Tool_H.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_H_Add, Me.Btn_H_Modify, Me.Btn_H_Down, Me.Btn_H_Up})
      Me.Tool_H.Location = New System.Drawing.Point(0, 26)
      Me.Tool_H.Name = "Tool_H"
      Me.Tool_H.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
      Me.Tool_H.Size = New System.Drawing.Size(214, 25)
      Me.Tool_H.TabIndex = 1
      '
      'Btn_H_Add
      '
      Me.Btn_H_Add.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
      Me.Btn_H_Add.ImageTransparentColor = System.Drawing.Color.Magenta
      Me.Btn_H_Add.Name = "Btn_H_Add"
      Me.Btn_H_Add.Size = New System.Drawing.Size(23, 22)
      '
      'Btn_H_Modify
      '
      Me.Btn_H_Modify.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
      Me.Btn_H_Modify.ImageTransparentColor = System.Drawing.Color.Magenta
      Me.Btn_H_Modify.Name = "Btn_H_Modify"
      Me.Btn_H_Modify.Size = New System.Drawing.Size(23, 22)
      '
      'Btn_H_Down
      '
      Me.Btn_H_Down.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
      Me.Btn_H_Down.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
      Me.Btn_H_Down.ImageTransparentColor = System.Drawing.Color.Magenta
      Me.Btn_H_Down.Name = "Btn_H_Down"
      Me.Btn_H_Down.Size = New System.Drawing.Size(23, 22)
      '
      'Btn_H_Up
      '
      Me.Btn_H_Up.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
      Me.Btn_H_Up.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
      Me.Btn_H_Up.ImageTransparentColor = System.Drawing.Color.Magenta
      Me.Btn_H_Up.Name = "Btn_H_Up"
      Me.Btn_H_Up.Size = New System.Drawing.Size(23, 22)
      '
      'TV_H
      '
      Me.TV_H.BorderStyle = System.Windows.Forms.BorderStyle.None
      Me.TV_H.CheckBoxes = True
      Me.TV_H.ContextMenuStrip = Me.ContextMenu_H
      Me.TV_H.Dock = System.Windows.Forms.DockStyle.Fill
      Me.TV_H.ImageKey = "Holder_16x16.ico"
      Me.TV_H.Location = New System.Drawing.Point(0, 0)
      Me.TV_H.Name = "TV_H"
      Me.TV_H.SelectedImageKey = "Holder_16x16.ico"
      Me.TV_H.ShowLines = False
      Me.TV_H.Size = New System.Drawing.Size(214, 210)
      Me.TV_H.TabIndex = 0
      '
      'HelpProvider
      '
      Me.HelpProvider.HelpNamespace = String.Empty
      '
      'HolderSelectForm2
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(214, 262)
      Me.Controls.Add(Me.Split_SelectHolder)
      Me.HelpProvider.SetHelpKeyword(Me, "")
      Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
      Me.Name = "HolderSelectForm2"
      Me.HelpProvider.SetShowHelp(Me, True)
      Me.ContextMenu_H.ResumeLayout(False)
      Me.Split_SelectHolder.Panel1.ResumeLayout(False)
      Me.Split_SelectHolder.Panel1.PerformLayout()
      Me.Split_SelectHolder.Panel2.ResumeLayout(False)
      CType(Me.Split_SelectHolder, System.ComponentModel.ISupportInitialize).EndInit()
      Me.Split_SelectHolder.ResumeLayout(False)
      Me.Tool_H.ResumeLayout(False)
      Me.Tool_H.PerformLayout()
      Me.ResumeLayout(False)

   End Sub
   Friend WithEvents ContextMenu_H As System.Windows.Forms.ContextMenuStrip
   Friend WithEvents TSMI_H_Modify As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents TSMI_H_ShowArchived As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents TSMI_H_Separator1 As System.Windows.Forms.ToolStripSeparator
   Friend WithEvents TSMI_H_First As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents TSMI_H_Up As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents TSMI_H_Down As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents TSMI_H_Last As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents TSMI_H_Separator2 As System.Windows.Forms.ToolStripSeparator
   Friend WithEvents TSMI_H_Add As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents TSMI_H_Delete As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents Split_SelectHolder As System.Windows.Forms.SplitContainer
   Friend WithEvents L_H As System.Windows.Forms.Label
   Friend WithEvents Tool_H As System.Windows.Forms.ToolStrip
   Friend WithEvents Btn_H_Add As System.Windows.Forms.ToolStripButton
   Friend WithEvents Btn_H_Modify As System.Windows.Forms.ToolStripButton
   Friend WithEvents Btn_H_Down As System.Windows.Forms.ToolStripButton
   Friend WithEvents Btn_H_Up As System.Windows.Forms.ToolStripButton
   Friend WithEvents TV_H As GesFineClass.BufferedTreeView
   Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
   Friend WithEvents L_Check As System.Windows.Forms.Label

End Class
