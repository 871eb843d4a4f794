<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectCategoryForm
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
        Me.Split_SelectCategory = New System.Windows.Forms.SplitContainer()
        Me.L_Cat = New System.Windows.Forms.Label()
        Me.L_Check = New System.Windows.Forms.Label()
        Me.Tool_Cat = New System.Windows.Forms.ToolStrip()
        Me.Btn_Cat_Expand = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Cat_Collapse = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Cat_AllCheck = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Cat_NoCheck = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Cat_Add = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Cat_SubAdd = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Cat_Modify = New System.Windows.Forms.ToolStripButton()
        Me.TV_Cat = New GesFineClass.BufferedTreeView()
        Me.components = New System.ComponentModel.Container()
        Me.ContextMenu_Cat = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_Cat_Modify = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Cat_Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_Cat_NoCheck = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Cat_AllCheck = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Cat_Separator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_Cat_Collapse = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Cat_Expand = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Cat_Separator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_Cat_First = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Cat_Up = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Cat_Down = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Cat_Last = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Cat_SortAsc = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Cat_Separator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_Cat_Add = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Cat_SubAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Cat_Delete = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Cat_Merge = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.Split_SelectCategory,System.ComponentModel.ISupportInitialize).BeginInit
        Me.Split_SelectCategory.Panel1.SuspendLayout
        Me.Split_SelectCategory.Panel2.SuspendLayout
        Me.Split_SelectCategory.SuspendLayout
        Me.Tool_Cat.SuspendLayout
        Me.ContextMenu_Cat.SuspendLayout
        Me.SuspendLayout
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = String.Empty
        '
        'Split_SelectCategory
        '
        Me.Split_SelectCategory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split_SelectCategory.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.Split_SelectCategory.IsSplitterFixed = true
        Me.Split_SelectCategory.Location = New System.Drawing.Point(0, 0)
        Me.Split_SelectCategory.Name = "Split_SelectCategory"
        Me.Split_SelectCategory.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Split_SelectCategory.Panel1
        '
        Me.Split_SelectCategory.Panel1.Controls.Add(Me.L_Cat)
        Me.Split_SelectCategory.Panel1.Controls.Add(Me.L_Check)
        Me.Split_SelectCategory.Panel1.Controls.Add(Me.Tool_Cat)
        '
        'Split_SelectCategory.Panel2
        '
        Me.Split_SelectCategory.Panel2.Controls.Add(Me.TV_Cat)
        Me.Split_SelectCategory.Size = New System.Drawing.Size(214, 262)
        Me.Split_SelectCategory.SplitterDistance = 51
        Me.Split_SelectCategory.SplitterWidth = 1
        Me.Split_SelectCategory.TabIndex = 6
        '
        'L_Cat
        '
        Me.L_Cat.AutoSize = true
        Me.L_Cat.BackColor = System.Drawing.Color.Transparent
        Me.L_Cat.Location = New System.Drawing.Point(3, 6)
        Me.L_Cat.Name = "L_Cat"
        Me.L_Cat.Size = New System.Drawing.Size(57, 13)
        Me.L_Cat.TabIndex = 1
        Me.L_Cat.Text = "L_Category"
        '
        'L_Check
        '
        Me.L_Check.Anchor = CType((System.Windows.Forms.AnchorStyles.Top  _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.L_Check.AutoEllipsis = true
        Me.L_Check.BackColor = System.Drawing.Color.Transparent
        Me.L_Check.Location = New System.Drawing.Point(174, 6)
        Me.L_Check.Name = "L_Check"
        Me.L_Check.Size = New System.Drawing.Size(38, 13)
        Me.L_Check.TabIndex = 2
        Me.L_Check.Text = "L_Check"
        Me.L_Check.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Tool_Cat
        '
        Me.Tool_Cat.AutoSize = false
        Me.Tool_Cat.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Tool_Cat.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_Cat.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_Cat_Expand, Me.Btn_Cat_Collapse, Me.Btn_Cat_AllCheck, Me.Btn_Cat_NoCheck, Me.Btn_Cat_Add, Me.Btn_Cat_SubAdd, Me.Btn_Cat_Modify})
        Me.Tool_Cat.Location = New System.Drawing.Point(0, 26)
        Me.Tool_Cat.Name = "Tool_Cat"
        Me.Tool_Cat.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_Cat.Size = New System.Drawing.Size(214, 25)
        Me.Tool_Cat.TabIndex = 2
        '
        'Btn_Cat_Expand
        '
        Me.Btn_Cat_Expand.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_Cat_Expand.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Cat_Expand.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Cat_Expand.Name = "Btn_Cat_Expand"
        Me.Btn_Cat_Expand.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Cat_Collapse
        '
        Me.Btn_Cat_Collapse.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_Cat_Collapse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Cat_Collapse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Cat_Collapse.Name = "Btn_Cat_Collapse"
        Me.Btn_Cat_Collapse.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Cat_AllCheck
        '
        Me.Btn_Cat_AllCheck.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_Cat_AllCheck.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Cat_AllCheck.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Cat_AllCheck.Name = "Btn_Cat_AllCheck"
        Me.Btn_Cat_AllCheck.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Cat_NoCheck
        '
        Me.Btn_Cat_NoCheck.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_Cat_NoCheck.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Cat_NoCheck.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Cat_NoCheck.Name = "Btn_Cat_NoCheck"
        Me.Btn_Cat_NoCheck.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Cat_Add
        '
        Me.Btn_Cat_Add.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Cat_Add.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Cat_Add.Name = "Btn_Cat_Add"
        Me.Btn_Cat_Add.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Cat_SubAdd
        '
        Me.Btn_Cat_SubAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Cat_SubAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Cat_SubAdd.Name = "Btn_Cat_SubAdd"
        Me.Btn_Cat_SubAdd.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Cat_Modify
        '
        Me.Btn_Cat_Modify.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Cat_Modify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Cat_Modify.Name = "Btn_Cat_Modify"
        Me.Btn_Cat_Modify.Size = New System.Drawing.Size(23, 22)
        '
        'TV_Cat
        '
        Me.TV_Cat.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TV_Cat.CheckBoxes = true
        Me.TV_Cat.ContextMenuStrip = Me.ContextMenu_Cat
        Me.TV_Cat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TV_Cat.ImageKey = "TreeNode_Closed.png"
        Me.TV_Cat.Location = New System.Drawing.Point(0, 0)
        Me.TV_Cat.Name = "TV_Cat"
        Me.TV_Cat.SelectedImageKey = "TreeNode_Closed.png"
        Me.TV_Cat.ShowLines = false
        Me.TV_Cat.Size = New System.Drawing.Size(214, 210)
        Me.TV_Cat.TabIndex = 0
        '
        'ContextMenu_Cat
        '
        Me.ContextMenu_Cat.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_Cat_Modify, Me.TSMI_Cat_Separator1, Me.TSMI_Cat_NoCheck, Me.TSMI_Cat_AllCheck, Me.TSMI_Cat_Separator2, Me.TSMI_Cat_Collapse, Me.TSMI_Cat_Expand, Me.TSMI_Cat_Separator3, Me.TSMI_Cat_First, Me.TSMI_Cat_Up, Me.TSMI_Cat_Down, Me.TSMI_Cat_Last, Me.TSMI_Cat_SortAsc, Me.TSMI_Cat_Separator4, Me.TSMI_Cat_Add, Me.TSMI_Cat_SubAdd, Me.TSMI_Cat_Delete, Me.TSMI_Cat_Merge})
        Me.ContextMenu_Cat.Name = "CM_Category"
        Me.ContextMenu_Cat.Size = New System.Drawing.Size(399, 336)
        '
        'TSMI_Cat_Modify
        '
        Me.TSMI_Cat_Modify.Name = "TSMI_Cat_Modify"
        Me.TSMI_Cat_Modify.Size = New System.Drawing.Size(398, 22)
        Me.TSMI_Cat_Modify.Text = "TSMI_Cat_Modify"
        '
        'TSMI_Cat_Separator1
        '
        Me.TSMI_Cat_Separator1.Name = "TSMI_Cat_Separator1"
        Me.TSMI_Cat_Separator1.Size = New System.Drawing.Size(395, 6)
        '
        'TSMI_Cat_NoCheck
        '
        Me.TSMI_Cat_NoCheck.Name = "TSMI_Cat_NoCheck"
        Me.TSMI_Cat_NoCheck.Size = New System.Drawing.Size(398, 22)
        Me.TSMI_Cat_NoCheck.Text = "TSMI_Cat_NoCheck"
        '
        'TSMI_Cat_AllCheck
        '
        Me.TSMI_Cat_AllCheck.Name = "TSMI_Cat_AllCheck"
        Me.TSMI_Cat_AllCheck.Size = New System.Drawing.Size(398, 22)
        Me.TSMI_Cat_AllCheck.Text = "TSMI_Cat_AllCheck"
        '
        'TSMI_Cat_Separator2
        '
        Me.TSMI_Cat_Separator2.Name = "TSMI_Cat_Separator2"
        Me.TSMI_Cat_Separator2.Size = New System.Drawing.Size(395, 6)
        '
        'TSMI_Cat_Collapse
        '
        Me.TSMI_Cat_Collapse.Name = "TSMI_Cat_Collapse"
        Me.TSMI_Cat_Collapse.Size = New System.Drawing.Size(398, 22)
        Me.TSMI_Cat_Collapse.Text = "TSMI_Cat_Collapse"
        '
        'TSMI_Cat_Expand
        '
        Me.TSMI_Cat_Expand.Name = "TSMI_Cat_Expand"
        Me.TSMI_Cat_Expand.Size = New System.Drawing.Size(398, 22)
        Me.TSMI_Cat_Expand.Text = "TSMI_Cat_Expand"
        '
        'TSMI_Cat_Separator3
        '
        Me.TSMI_Cat_Separator3.Name = "TSMI_Cat_Separator3"
        Me.TSMI_Cat_Separator3.Size = New System.Drawing.Size(395, 6)
        '
        'TSMI_Cat_First
        '
        Me.TSMI_Cat_First.Name = "TSMI_Cat_First"
        Me.TSMI_Cat_First.Size = New System.Drawing.Size(398, 22)
        Me.TSMI_Cat_First.Text = "TSMI_Cat_First"
        '
        'TSMI_Cat_Up
        '
        Me.TSMI_Cat_Up.Name = "TSMI_Cat_Up"
        Me.TSMI_Cat_Up.Size = New System.Drawing.Size(398, 22)
        Me.TSMI_Cat_Up.Text = "TSMI_Cat_Up"
        '
        'TSMI_Cat_Down
        '
        Me.TSMI_Cat_Down.Name = "TSMI_Cat_Down"
        Me.TSMI_Cat_Down.Size = New System.Drawing.Size(398, 22)
        Me.TSMI_Cat_Down.Text = "TSMI_Cat_Down"
        '
        'TSMI_Cat_Last
        '
        Me.TSMI_Cat_Last.Name = "TSMI_Cat_Last"
        Me.TSMI_Cat_Last.Size = New System.Drawing.Size(398, 22)
        Me.TSMI_Cat_Last.Text = "TSMI_Cat_Last"
        '
        'TSMI_Cat_SortAsc
        '
        Me.TSMI_Cat_SortAsc.Name = "TSMI_Cat_SortAsc"
        Me.TSMI_Cat_SortAsc.Size = New System.Drawing.Size(398, 22)
        Me.TSMI_Cat_SortAsc.Text = "TSMI_Cat_SortAsc"
        '
        'TSMI_Cat_Separator4
        '
        Me.TSMI_Cat_Separator4.Name = "TSMI_Cat_Separator4"
        Me.TSMI_Cat_Separator4.Size = New System.Drawing.Size(395, 6)
        '
        'TSMI_Cat_Add
        '
        Me.TSMI_Cat_Add.Name = "TSMI_Cat_Add"
        Me.TSMI_Cat_Add.Size = New System.Drawing.Size(398, 22)
        Me.TSMI_Cat_Add.Text = "TSMI_Cat_Add"
        '
        'TSMI_Cat_SubAdd
        '
        Me.TSMI_Cat_SubAdd.Name = "TSMI_Cat_SubAdd"
        Me.TSMI_Cat_SubAdd.Size = New System.Drawing.Size(398, 22)
        Me.TSMI_Cat_SubAdd.Text = "TSMI_Cat_SubAdd"
        '
        'TSMI_Cat_Delete
        '
        Me.TSMI_Cat_Delete.Name = "TSMI_Cat_Delete"
        Me.TSMI_Cat_Delete.Size = New System.Drawing.Size(398, 22)
        Me.TSMI_Cat_Delete.Text = "TSMI_Cat_Delete"
        '
        'TSMI_Cat_Merge
        '
        Me.TSMI_Cat_Merge.Name = "TSMI_Cat_Merge"
        Me.TSMI_Cat_Merge.Size = New System.Drawing.Size(398, 22)
        Me.TSMI_Cat_Merge.Text = "TSMI_Cat_Merge"
        '
        'SelectCategoryForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(214, 262)
        Me.Controls.Add(Me.Split_SelectCategory)
        Me.HelpProvider.SetHelpKeyword(Me, "Plugin_SelectCategory.F_CatM.htm")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "F_CatM"
        Me.HelpProvider.SetShowHelp(Me, true)
        Me.Split_SelectCategory.Panel1.ResumeLayout(false)
        Me.Split_SelectCategory.Panel1.PerformLayout
        Me.Split_SelectCategory.Panel2.ResumeLayout(false)
        CType(Me.Split_SelectCategory,System.ComponentModel.ISupportInitialize).EndInit
        Me.Split_SelectCategory.ResumeLayout(false)
        Me.Tool_Cat.ResumeLayout(false)
        Me.Tool_Cat.PerformLayout
        Me.ContextMenu_Cat.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents Split_SelectCategory As System.Windows.Forms.SplitContainer
    Friend WithEvents L_Cat As System.Windows.Forms.Label
    Friend WithEvents Tool_Cat As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_Cat_Expand As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Cat_Collapse As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Cat_AllCheck As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Cat_NoCheck As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Cat_Add As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Cat_SubAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Cat_Modify As System.Windows.Forms.ToolStripButton
    Friend WithEvents TV_Cat As GesFineClass.BufferedTreeView
    Friend WithEvents ContextMenu_Cat As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_Cat_Modify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Cat_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_Cat_NoCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Cat_AllCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Cat_Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_Cat_Collapse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Cat_Expand As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Cat_Separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_Cat_First As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Cat_Up As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Cat_Down As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Cat_Last As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Cat_Separator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_Cat_Add As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Cat_SubAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Cat_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Cat_Merge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents L_Check As System.Windows.Forms.Label
    Friend WithEvents TSMI_Cat_SortAsc As System.Windows.Forms.ToolStripMenuItem
End Class
