Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports GFC = GesFineClass.MyClass
Imports GFI = GesFineIcon.MyIcon
Imports GFM = GesFineMsg.MyMsg
Imports GFBDD = GesFineBdd.MyBdd
Imports PUI = PluginUIInterface.MyPluginInterfaceUI

Partial Public Class F_SM
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Split_S = New System.Windows.Forms.SplitContainer
        Me.L_S = New System.Windows.Forms.Label
        Me.L_Check = New System.Windows.Forms.Label
        Me.Tool_S = New System.Windows.Forms.ToolStrip
        Me.Btn_S_Modify = New System.Windows.Forms.ToolStripButton
        Me.Btn_S_ModifyBoard = New System.Windows.Forms.ToolStripButton
        Me.Btn_S_Expand = New System.Windows.Forms.ToolStripButton
        Me.Btn_S_AllCheck = New System.Windows.Forms.ToolStripButton
        Me.Btn_S_NoCheck = New System.Windows.Forms.ToolStripButton
        Me.Btn_S_Collapse = New System.Windows.Forms.ToolStripButton
        Me.Btn_S_SubAdd = New System.Windows.Forms.ToolStripButton
        Me.Btn_S_Add = New System.Windows.Forms.ToolStripButton
        Me.TV_S = New GesFineClass.BufferedTreeView
        Me.ContextMenu_S = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_S_Modify = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_S_ModifyBoard = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_S_Separator1 = New System.Windows.Forms.ToolStripSeparator
        Me.TSMI_S_NoCheck = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_S_AllCheck = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_S_Separator2 = New System.Windows.Forms.ToolStripSeparator
        Me.TSMI_S_Collapse = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_S_Expand = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_S_Separator3 = New System.Windows.Forms.ToolStripSeparator
        Me.TSMI_S_Add = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_S_SubAdd = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_S_Copy = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_S_Associate = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_S_Delete = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_S_DeleteWithoutList = New System.Windows.Forms.ToolStripMenuItem
        Me.Tool_S_Search = New System.Windows.Forms.ToolStrip
        Me.Btn_S_Refresh = New System.Windows.Forms.ToolStripButton
        Me.Btn_S_Erase = New System.Windows.Forms.ToolStripButton
        Me.TSTB_S_Search = New System.Windows.Forms.ToolStripTextBox
        Me.HelpProvider = New System.Windows.Forms.HelpProvider
        CType(Me.Split_S, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split_S.Panel1.SuspendLayout()
        Me.Split_S.Panel2.SuspendLayout()
        Me.Split_S.SuspendLayout()
        Me.Tool_S.SuspendLayout()
        Me.ContextMenu_S.SuspendLayout()
        Me.Tool_S_Search.SuspendLayout()
        Me.SuspendLayout()
        '
        'Split_S
        '
        Me.Split_S.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split_S.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.Split_S.IsSplitterFixed = True
        Me.Split_S.Location = New System.Drawing.Point(0, 0)
        Me.Split_S.Name = "Split_S"
        Me.Split_S.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Split_S.Panel1
        '
        Me.Split_S.Panel1.Controls.Add(Me.L_S)
        Me.Split_S.Panel1.Controls.Add(Me.L_Check)
        Me.Split_S.Panel1.Controls.Add(Me.Tool_S)
        '
        'Split_S.Panel2
        '
        Me.Split_S.Panel2.Controls.Add(Me.TV_S)
        Me.Split_S.Panel2.Controls.Add(Me.Tool_S_Search)
        Me.Split_S.Size = New System.Drawing.Size(214, 262)
        Me.Split_S.SplitterDistance = 51
        Me.Split_S.SplitterWidth = 1
        Me.Split_S.TabIndex = 1
        '
        'L_S
        '
        Me.L_S.AutoSize = True
        Me.L_S.BackColor = System.Drawing.Color.Transparent
        Me.L_S.Location = New System.Drawing.Point(3, 6)
        Me.L_S.Name = "L_S"
        Me.L_S.Size = New System.Drawing.Size(53, 13)
        Me.L_S.TabIndex = 1
        Me.L_S.Text = "BibliothèqueNom"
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
        Me.L_Check.Text = "Label3"
        Me.L_Check.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Tool_S
        '
        Me.Tool_S.AutoSize = False
        Me.Tool_S.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Tool_S.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_S.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_S_Modify, Me.Btn_S_ModifyBoard, Me.Btn_S_Expand, Me.Btn_S_AllCheck, Me.Btn_S_NoCheck, Me.Btn_S_Collapse, Me.Btn_S_SubAdd, Me.Btn_S_Add})
        Me.Tool_S.Location = New System.Drawing.Point(0, 26)
        Me.Tool_S.Name = "Tool_S"
        Me.Tool_S.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_S.Size = New System.Drawing.Size(214, 25)
        Me.Tool_S.TabIndex = 3
        '
        'Btn_S_Modify
        '
        Me.Btn_S_Modify.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_S_Modify.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_S_Modify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_S_Modify.Name = "Btn_S_Modify"
        Me.Btn_S_Modify.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_S_ModifyBoard
        '
        Me.Btn_S_ModifyBoard.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_S_ModifyBoard.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_S_ModifyBoard.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_S_ModifyBoard.Name = "Btn_S_ModifyBoard"
        Me.Btn_S_ModifyBoard.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_S_Expand
        '
        Me.Btn_S_Expand.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_S_Expand.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_S_Expand.Name = "Btn_S_Expand"
        Me.Btn_S_Expand.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_S_AllCheck
        '
        Me.Btn_S_AllCheck.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_S_AllCheck.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_S_AllCheck.Name = "Btn_S_AllCheck"
        Me.Btn_S_AllCheck.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_S_NoCheck
        '
        Me.Btn_S_NoCheck.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_S_NoCheck.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_S_NoCheck.Name = "Btn_S_NoCheck"
        Me.Btn_S_NoCheck.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_S_Collapse
        '
        Me.Btn_S_Collapse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_S_Collapse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_S_Collapse.Name = "Btn_S_Collapse"
        Me.Btn_S_Collapse.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_S_SubAdd
        '
        Me.Btn_S_SubAdd.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_S_SubAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_S_SubAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_S_SubAdd.Name = "Btn_S_SubAdd"
        Me.Btn_S_SubAdd.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_S_Add
        '
        Me.Btn_S_Add.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_S_Add.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_S_Add.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_S_Add.Name = "Btn_S_Add"
        Me.Btn_S_Add.Size = New System.Drawing.Size(23, 22)
        '
        'TV_S
        '
        Me.TV_S.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TV_S.CheckBoxes = True
        Me.TV_S.ContextMenuStrip = Me.ContextMenu_S
        Me.TV_S.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TV_S.Location = New System.Drawing.Point(0, 0)
        Me.TV_S.Name = "TV_S"
        Me.TV_S.ShowLines = False
        Me.TV_S.Size = New System.Drawing.Size(214, 185)
        Me.TV_S.TabIndex = 0
        '
        'ContextMenu_S
        '
        Me.ContextMenu_S.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_S_Modify, Me.TSMI_S_ModifyBoard, Me.TSMI_S_Separator1, Me.TSMI_S_NoCheck, Me.TSMI_S_AllCheck, Me.TSMI_S_Separator2, Me.TSMI_S_Collapse, Me.TSMI_S_Expand, Me.TSMI_S_Separator3, Me.TSMI_S_Add, Me.TSMI_S_SubAdd, Me.TSMI_S_Copy, Me.TSMI_S_Associate, Me.TSMI_S_Delete, Me.TSMI_S_DeleteWithoutList})
        Me.ContextMenu_S.Name = "ContextMenuStrip"
        Me.ContextMenu_S.Size = New System.Drawing.Size(400, 286)
        '
        'TSMI_S_Modify
        '
        Me.TSMI_S_Modify.Name = "TSMI_S_Modify"
        Me.TSMI_S_Modify.Size = New System.Drawing.Size(399, 22)
        Me.TSMI_S_Modify.Text = "&Décocher"
        '
        'TSMI_S_ModifyBoard
        '
        Me.TSMI_S_ModifyBoard.Name = "TSMI_S_ModifyBoard"
        Me.TSMI_S_ModifyBoard.Size = New System.Drawing.Size(399, 22)
        Me.TSMI_S_ModifyBoard.Text = "Afficher les noms dans le module"
        '
        'TSMI_S_Separator1
        '
        Me.TSMI_S_Separator1.Name = "TSMI_S_Separator1"
        Me.TSMI_S_Separator1.Size = New System.Drawing.Size(396, 6)
        '
        'TSMI_S_NoCheck
        '
        Me.TSMI_S_NoCheck.Name = "TSMI_S_NoCheck"
        Me.TSMI_S_NoCheck.Size = New System.Drawing.Size(399, 22)
        Me.TSMI_S_NoCheck.Text = "Montrer que les modules sélectionnés"
        '
        'TSMI_S_AllCheck
        '
        Me.TSMI_S_AllCheck.Name = "TSMI_S_AllCheck"
        Me.TSMI_S_AllCheck.Size = New System.Drawing.Size(399, 22)
        Me.TSMI_S_AllCheck.Text = "Sélectionner tous les modules"
        '
        'TSMI_S_Separator2
        '
        Me.TSMI_S_Separator2.Name = "TSMI_S_Separator2"
        Me.TSMI_S_Separator2.Size = New System.Drawing.Size(396, 6)
        '
        'TSMI_S_Collapse
        '
        Me.TSMI_S_Collapse.Name = "TSMI_S_Collapse"
        Me.TSMI_S_Collapse.Size = New System.Drawing.Size(399, 22)
        Me.TSMI_S_Collapse.Text = "Désélectionner tout"
        '
        'TSMI_S_Expand
        '
        Me.TSMI_S_Expand.Name = "TSMI_S_Expand"
        Me.TSMI_S_Expand.Size = New System.Drawing.Size(399, 22)
        Me.TSMI_S_Expand.Text = "Inverser la sélection"
        '
        'TSMI_S_Separator3
        '
        Me.TSMI_S_Separator3.Name = "TSMI_S_Separator3"
        Me.TSMI_S_Separator3.Size = New System.Drawing.Size(396, 6)
        '
        'TSMI_S_Add
        '
        Me.TSMI_S_Add.Name = "TSMI_S_Add"
        Me.TSMI_S_Add.Size = New System.Drawing.Size(399, 22)
        Me.TSMI_S_Add.Text = "Annuler inversion"
        '
        'TSMI_S_SubAdd
        '
        Me.TSMI_S_SubAdd.Name = "TSMI_S_SubAdd"
        Me.TSMI_S_SubAdd.Size = New System.Drawing.Size(399, 22)
        Me.TSMI_S_SubAdd.Text = "Montrer les permissions sélectionnées"
        '
        'TSMI_S_Copy
        '
        Me.TSMI_S_Copy.Name = "TSMI_S_Copy"
        Me.TSMI_S_Copy.Size = New System.Drawing.Size(399, 22)
        Me.TSMI_S_Copy.Text = "Supprimer la permission"
        '
        'TSMI_S_Associate
        '
        Me.TSMI_S_Associate.Name = "TSMI_S_Associate"
        Me.TSMI_S_Associate.Size = New System.Drawing.Size(399, 22)
        Me.TSMI_S_Associate.Text = "Rechercher..."
        '
        'TSMI_S_Delete
        '
        Me.TSMI_S_Delete.Name = "TSMI_S_Delete"
        Me.TSMI_S_Delete.Size = New System.Drawing.Size(399, 22)
        Me.TSMI_S_Delete.Text = "Réinitialiser la mise en forme"
        '
        'TSMI_S_DeleteWithoutList
        '
        Me.TSMI_S_DeleteWithoutList.Name = "TSMI_S_DeleteWithoutList"
        Me.TSMI_S_DeleteWithoutList.Size = New System.Drawing.Size(399, 22)
        Me.TSMI_S_DeleteWithoutList.Text = "Editer le blocage automatique par défaut des permissions"
        '
        'Tool_S_Search
        '
        Me.Tool_S_Search.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Tool_S_Search.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_S_Search.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_S_Refresh, Me.Btn_S_Erase, Me.TSTB_S_Search})
        Me.Tool_S_Search.Location = New System.Drawing.Point(0, 185)
        Me.Tool_S_Search.Name = "Tool_S_Search"
        Me.Tool_S_Search.Padding = New System.Windows.Forms.Padding(3, 0, 1, 0)
        Me.Tool_S_Search.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_S_Search.Size = New System.Drawing.Size(214, 25)
        Me.Tool_S_Search.TabIndex = 8
        '
        'Btn_S_Refresh
        '
        Me.Btn_S_Refresh.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_S_Refresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_S_Refresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_S_Refresh.Name = "Btn_S_Refresh"
        Me.Btn_S_Refresh.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_S_Erase
        '
        Me.Btn_S_Erase.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_S_Erase.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_S_Erase.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_S_Erase.Name = "Btn_S_Erase"
        Me.Btn_S_Erase.Size = New System.Drawing.Size(23, 22)
        '
        'TSTB_S_Search
        '
        Me.TSTB_S_Search.AutoSize = False
        Me.TSTB_S_Search.Name = "TSTB_S_Search"
        Me.TSTB_S_Search.Size = New System.Drawing.Size(150, 23)
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = ""
        '
        'F_SM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(214, 262)
        Me.Controls.Add(Me.Split_S)
        Me.HelpProvider.SetHelpKeyword(Me, "5300_sécurités.chm::/sécurités_/sceSélectionsécurité.htm")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Name = "F_SM"
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.Split_S.Panel1.ResumeLayout(False)
        Me.Split_S.Panel1.PerformLayout()
        Me.Split_S.Panel2.ResumeLayout(False)
        Me.Split_S.Panel2.PerformLayout()
        CType(Me.Split_S, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split_S.ResumeLayout(False)
        Me.Tool_S.ResumeLayout(False)
        Me.Tool_S.PerformLayout()
        Me.ContextMenu_S.ResumeLayout(False)
        Me.Tool_S_Search.ResumeLayout(False)
        Me.Tool_S_Search.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' Panel1 is fixed and its splitter locked at 51 pixels, so resizing the form only grows the
    ''' tree panel.
    ''' </summary>
    ''' <summary>
    ''' Because this is WithEvents, assigning a new button moves any Handles-clause handlers to it.
    ''' </summary>
    ''' <summary>
    ''' This is set as TV_S's context menu, so it opens on right-click over the tree only.
    ''' </summary>
End Class
