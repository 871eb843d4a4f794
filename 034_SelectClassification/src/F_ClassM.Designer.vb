<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_ClassM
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
        Me.components = New System.ComponentModel.Container()
        Me.Split_SelectClassification = New System.Windows.Forms.SplitContainer()
        Me.L_Class = New System.Windows.Forms.Label()
        Me.L_Check = New System.Windows.Forms.Label()
        Me.Tool_Class = New System.Windows.Forms.ToolStrip()
        Me.Btn_Class_Expand = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Class_Collapse = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Class_AllCheck = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Class_NoCheck = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Class_Add = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Class_SubAdd = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Class_Modify = New System.Windows.Forms.ToolStripButton()
        Me.TV_Class = New GesFineClass.BufferedTreeView()
        Me.ContextMenu_Class = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_Class_Modify = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Class_Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_Class_NoCheck = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Class_AllCheck = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Class_Separator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_Class_Collapse = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Class_Expand = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Class_Separator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_Class_Add = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Class_SubAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Class_Delete = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Class_Merge = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        CType(Me.Split_SelectClassification, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split_SelectClassification.Panel1.SuspendLayout()
        Me.Split_SelectClassification.Panel2.SuspendLayout()
        Me.Split_SelectClassification.SuspendLayout()
        Me.Tool_Class.SuspendLayout()
        Me.ContextMenu_Class.SuspendLayout()
        Me.SuspendLayout()
        '
        'Split_SelectClassification
        '
        Me.Split_SelectClassification.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split_SelectClassification.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.Split_SelectClassification.IsSplitterFixed = True
        Me.Split_SelectClassification.Location = New System.Drawing.Point(0, 0)
        Me.Split_SelectClassification.Name = "Split_SelectClassification"
        Me.Split_SelectClassification.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Split_SelectClassification.Panel1
        '
        Me.Split_SelectClassification.Panel1.Controls.Add(Me.L_Class)
        Me.Split_SelectClassification.Panel1.Controls.Add(Me.L_Check)
        Me.Split_SelectClassification.Panel1.Controls.Add(Me.Tool_Class)
        '
        'Split_SelectClassification.Panel2
        '
        Me.Split_SelectClassification.Panel2.Controls.Add(Me.TV_Class)
        Me.Split_SelectClassification.Size = New System.Drawing.Size(214, 262)
        Me.Split_SelectClassification.SplitterDistance = 51
        Me.Split_SelectClassification.SplitterWidth = 1
        Me.Split_SelectClassification.TabIndex = 7
        '
        'L_Class
        '
        Me.L_Class.AutoSize = True
        Me.L_Class.BackColor = System.Drawing.Color.Transparent
        Me.L_Class.Location = New System.Drawing.Point(3, 6)
        Me.L_Class.Name = "L_Class"
        Me.L_Class.Size = New System.Drawing.Size(73, 13)
        Me.L_Class.TabIndex = 1
        Me.L_Class.Text = "Classification"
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
        Me.L_Check.Text = "*****"
        Me.L_Check.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Tool_Class
        '
        Me.Tool_Class.AutoSize = False
        Me.Tool_Class.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Tool_Class.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_Class.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_Class_Expand, Me.Btn_Class_Collapse, Me.Btn_Class_AllCheck, Me.Btn_Class_NoCheck, Me.Btn_Class_Add, Me.Btn_Class_SubAdd, Me.Btn_Class_Modify})
        Me.Tool_Class.Location = New System.Drawing.Point(0, 26)
        Me.Tool_Class.Name = "Tool_Class"
        Me.Tool_Class.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_Class.Size = New System.Drawing.Size(214, 25)
        Me.Tool_Class.TabIndex = 2
        '
        'Btn_Class_Expand
        '
        Me.Btn_Class_Expand.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_Class_Expand.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Class_Expand.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Class_Expand.Name = "Btn_Class_Expand"
        Me.Btn_Class_Expand.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Class_Collapse
        '
        Me.Btn_Class_Collapse.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_Class_Collapse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Class_Collapse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Class_Collapse.Name = "Btn_Class_Collapse"
        Me.Btn_Class_Collapse.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Class_AllCheck
        '
        Me.Btn_Class_AllCheck.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_Class_AllCheck.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Class_AllCheck.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Class_AllCheck.Name = "Btn_Class_AllCheck"
        Me.Btn_Class_AllCheck.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Class_NoCheck
        '
        Me.Btn_Class_NoCheck.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_Class_NoCheck.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Class_NoCheck.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Class_NoCheck.Name = "Btn_Class_NoCheck"
        Me.Btn_Class_NoCheck.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Class_Add
        '
        Me.Btn_Class_Add.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Class_Add.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Class_Add.Name = "Btn_Class_Add"
        Me.Btn_Class_Add.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Class_SubAdd
        '
        Me.Btn_Class_SubAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Class_SubAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Class_SubAdd.Name = "Btn_Class_SubAdd"
        Me.Btn_Class_SubAdd.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Class_Modify
        '
        Me.Btn_Class_Modify.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Class_Modify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Class_Modify.Name = "Btn_Class_Modify"
        Me.Btn_Class_Modify.Size = New System.Drawing.Size(23, 22)
        '
        'TV_Class
        '
        Me.TV_Class.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TV_Class.CheckBoxes = True
        Me.TV_Class.ContextMenuStrip = Me.ContextMenu_Class
        Me.TV_Class.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TV_Class.Location = New System.Drawing.Point(0, 0)
        Me.TV_Class.Name = "TV_Class"
        Me.TV_Class.ShowLines = False
        Me.TV_Class.Size = New System.Drawing.Size(214, 210)
        Me.TV_Class.TabIndex = 0
        '
        'ContextMenu_Class
        '
        Me.ContextMenu_Class.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_Class_Modify, Me.TSMI_Class_Separator1, Me.TSMI_Class_NoCheck, Me.TSMI_Class_AllCheck, Me.TSMI_Class_Separator2, Me.TSMI_Class_Collapse, Me.TSMI_Class_Expand, Me.TSMI_Class_Separator3, Me.TSMI_Class_Add, Me.TSMI_Class_SubAdd, Me.TSMI_Class_Delete, Me.TSMI_Class_Merge})
        Me.ContextMenu_Class.Name = "ContextMenu_Class"
        Me.ContextMenu_Class.Size = New System.Drawing.Size(408, 220)
        '
        'TSMI_Class_Modify
        '
        Me.TSMI_Class_Modify.Name = "TSMI_Class_Modify"
        Me.TSMI_Class_Modify.Size = New System.Drawing.Size(407, 22)
        Me.TSMI_Class_Modify.Text = "Modifier"
        '
        'TSMI_Class_Separator1
        '
        Me.TSMI_Class_Separator1.Name = "TSMI_Class_Separator1"
        Me.TSMI_Class_Separator1.Size = New System.Drawing.Size(404, 6)
        '
        'TSMI_Class_NoCheck
        '
        Me.TSMI_Class_NoCheck.Name = "TSMI_Class_NoCheck"
        Me.TSMI_Class_NoCheck.Size = New System.Drawing.Size(407, 22)
        Me.TSMI_Class_NoCheck.Text = "Tout décocher"
        '
        'TSMI_Class_AllCheck
        '
        Me.TSMI_Class_AllCheck.Name = "TSMI_Class_AllCheck"
        Me.TSMI_Class_AllCheck.Size = New System.Drawing.Size(407, 22)
        Me.TSMI_Class_AllCheck.Text = "Tout cocher"
        '
        'TSMI_Class_Separator2
        '
        Me.TSMI_Class_Separator2.Name = "TSMI_Class_Separator2"
        Me.TSMI_Class_Separator2.Size = New System.Drawing.Size(404, 6)
        '
        'TSMI_Class_Collapse
        '
        Me.TSMI_Class_Collapse.Name = "TSMI_Class_Collapse"
        Me.TSMI_Class_Collapse.Size = New System.Drawing.Size(407, 22)
        Me.TSMI_Class_Collapse.Text = "Fermer vers domaine"
        '
        'TSMI_Class_Expand
        '
        Me.TSMI_Class_Expand.Name = "TSMI_Class_Expand"
        Me.TSMI_Class_Expand.Size = New System.Drawing.Size(407, 22)
        Me.TSMI_Class_Expand.Text = "Ouvrir vers sous-domaine"
        '
        'TSMI_Class_Separator3
        '
        Me.TSMI_Class_Separator3.Name = "TSMI_Class_Separator3"
        Me.TSMI_Class_Separator3.Size = New System.Drawing.Size(404, 6)
        '
        'TSMI_Class_Add
        '
        Me.TSMI_Class_Add.Name = "TSMI_Class_Add"
        Me.TSMI_Class_Add.Size = New System.Drawing.Size(407, 22)
        Me.TSMI_Class_Add.Text = "Ajouter un domaine"
        '
        'TSMI_Class_SubAdd
        '
        Me.TSMI_Class_SubAdd.Name = "TSMI_Class_SubAdd"
        Me.TSMI_Class_SubAdd.Size = New System.Drawing.Size(407, 22)
        Me.TSMI_Class_SubAdd.Text = "Ajouter un sous-domaine"
        '
        'TSMI_Class_Delete
        '
        Me.TSMI_Class_Delete.Name = "TSMI_Class_Delete"
        Me.TSMI_Class_Delete.Size = New System.Drawing.Size(407, 22)
        Me.TSMI_Class_Delete.Text = "Supprimer"
        '
        'TSMI_Class_Merge
        '
        Me.TSMI_Class_Merge.Name = "TSMI_Class_Merge"
        Me.TSMI_Class_Merge.Size = New System.Drawing.Size(407, 22)
        Me.TSMI_Class_Merge.Text = "Fusionner"
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = String.Empty
        '
        'F_ClassM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(214, 262)
        Me.Controls.Add(Me.Split_SelectClassification)
        Me.HelpProvider.SetHelpKeyword(Me, "Select.chm")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Name = "F_ClassM"
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.Split_SelectClassification.Panel1.ResumeLayout(False)
        Me.Split_SelectClassification.Panel1.PerformLayout()
        Me.Split_SelectClassification.Panel2.ResumeLayout(False)
        CType(Me.Split_SelectClassification, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split_SelectClassification.ResumeLayout(False)
        Me.Tool_Class.ResumeLayout(False)
        Me.Tool_Class.PerformLayout()
        Me.ContextMenu_Class.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Split_SelectClassification As System.Windows.Forms.SplitContainer
    Friend WithEvents L_Class As System.Windows.Forms.Label
    Friend WithEvents L_Check As System.Windows.Forms.Label
    Friend WithEvents Tool_Class As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_Class_Expand As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Class_Collapse As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Class_AllCheck As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Class_NoCheck As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Class_Add As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Class_SubAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_Class_Modify As System.Windows.Forms.ToolStripButton
    Friend WithEvents TV_Class As GesFineClass.BufferedTreeView
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents ContextMenu_Class As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_Class_Modify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Class_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_Class_NoCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Class_AllCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Class_Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_Class_Collapse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Class_Expand As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Class_Separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_Class_Add As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Class_SubAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Class_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Class_Merge As System.Windows.Forms.ToolStripMenuItem
End Class
