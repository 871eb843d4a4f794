<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectThirdPartyForm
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
        Me.SplitMain = New System.Windows.Forms.SplitContainer()
        Me.ThirdPartyLabel = New System.Windows.Forms.Label()
        Me.CheckLabel = New System.Windows.Forms.Label()
        Me.ToolBar = New System.Windows.Forms.ToolStrip()
        Me.ExpandButton = New System.Windows.Forms.ToolStripButton()
        Me.CollapseButton = New System.Windows.Forms.ToolStripButton()
        Me.AllCheckButton = New System.Windows.Forms.ToolStripButton()
        Me.NoCheckButton = New System.Windows.Forms.ToolStripButton()
        Me.ModifyButton = New System.Windows.Forms.ToolStripButton()
        Me.ThirdPartyTree = New GesFineClass.BufferedTreeView()
        Me.TreeContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ModifyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.NoCheckMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllCheckMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Separator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CollapseMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExpandMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Separator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.PurgeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextHelp = New System.Windows.Forms.HelpProvider()
        CType(Me.SplitMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitMain.Panel1.SuspendLayout()
        Me.SplitMain.Panel2.SuspendLayout()
        Me.SplitMain.SuspendLayout()
        Me.ToolBar.SuspendLayout()
        Me.TreeContextMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitMain
        '
        Me.SplitMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitMain.IsSplitterFixed = True
        Me.SplitMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitMain.Name = "Split_SelectThirdParty"
        Me.SplitMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitMain.Panel1
        '
        Me.SplitMain.Panel1.Controls.Add(Me.ThirdPartyLabel)
        Me.SplitMain.Panel1.Controls.Add(Me.CheckLabel)
        Me.SplitMain.Panel1.Controls.Add(Me.ToolBar)
        '
        'SplitMain.Panel2
        '
        Me.SplitMain.Panel2.Controls.Add(Me.ThirdPartyTree)
        Me.SplitMain.Size = New System.Drawing.Size(214, 262)
        Me.SplitMain.SplitterDistance = 51
        Me.SplitMain.SplitterWidth = 1
        Me.SplitMain.TabIndex = 7
        '
        'ThirdPartyLabel
        '
        Me.ThirdPartyLabel.AutoSize = True
        Me.ThirdPartyLabel.BackColor = System.Drawing.Color.Transparent
        Me.ThirdPartyLabel.Location = New System.Drawing.Point(3, 6)
        Me.ThirdPartyLabel.Name = "L_TP"
        Me.ThirdPartyLabel.Size = New System.Drawing.Size(55, 13)
        Me.ThirdPartyLabel.TabIndex = 1
        Me.ThirdPartyLabel.Text = "L_TP_Text"
        '
        'CheckLabel
        '
        Me.CheckLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckLabel.AutoEllipsis = True
        Me.CheckLabel.BackColor = System.Drawing.Color.Transparent
        Me.CheckLabel.Location = New System.Drawing.Point(174, 6)
        Me.CheckLabel.Name = "L_Check"
        Me.CheckLabel.Size = New System.Drawing.Size(38, 13)
        Me.CheckLabel.TabIndex = 2
        Me.CheckLabel.Text = "L_Check_Text"
        Me.CheckLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ToolBar
        '
        Me.ToolBar.AutoSize = False
        Me.ToolBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolBar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExpandButton, Me.CollapseButton, Me.AllCheckButton, Me.NoCheckButton, Me.ModifyButton})
        Me.ToolBar.Location = New System.Drawing.Point(0, 26)
        Me.ToolBar.Name = "Tool_TP"
        Me.ToolBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolBar.Size = New System.Drawing.Size(214, 25)
        Me.ToolBar.TabIndex = 2
        '
        'ExpandButton
        '
        Me.ExpandButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ExpandButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ExpandButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExpandButton.Name = "Btn_TP_Expand"
        Me.ExpandButton.Size = New System.Drawing.Size(23, 22)
        '
        'CollapseButton
        '
        Me.CollapseButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.CollapseButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CollapseButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CollapseButton.Name = "Btn_TP_Collapse"
        Me.CollapseButton.Size = New System.Drawing.Size(23, 22)
        '
        'AllCheckButton
        '
        Me.AllCheckButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.AllCheckButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AllCheckButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AllCheckButton.Name = "Btn_TP_AllCheck"
        Me.AllCheckButton.Size = New System.Drawing.Size(23, 22)
        '
        'NoCheckButton
        '
        Me.NoCheckButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.NoCheckButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NoCheckButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NoCheckButton.Name = "Btn_TP_NoCheck"
        Me.NoCheckButton.Size = New System.Drawing.Size(23, 22)
        '
        'ModifyButton
        '
        Me.ModifyButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ModifyButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ModifyButton.Name = "Btn_TP_Modify"
        Me.ModifyButton.Size = New System.Drawing.Size(23, 22)
        '
        'ThirdPartyTree
        '
        Me.ThirdPartyTree.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ThirdPartyTree.CheckBoxes = True
        Me.ThirdPartyTree.ContextMenuStrip = Me.TreeContextMenu
        Me.ThirdPartyTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThirdPartyTree.Location = New System.Drawing.Point(0, 0)
        Me.ThirdPartyTree.Name = "TV_TP"
        Me.ThirdPartyTree.ShowLines = False
        Me.ThirdPartyTree.Size = New System.Drawing.Size(214, 210)
        Me.ThirdPartyTree.TabIndex = 0
        '
        'TreeContextMenu
        '
        Me.TreeContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ModifyMenuItem, Me.Separator1, Me.NoCheckMenuItem, Me.AllCheckMenuItem, Me.Separator2, Me.CollapseMenuItem, Me.ExpandMenuItem, Me.Separator3, Me.PurgeMenuItem})
        Me.TreeContextMenu.Name = "MenuContext_TP"
        Me.TreeContextMenu.Size = New System.Drawing.Size(248, 154)
        '
        'ModifyMenuItem
        '
        Me.ModifyMenuItem.Name = "TSMI_TP_Modify"
        Me.ModifyMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.ModifyMenuItem.Text = "TSMI_TP_Modify"
        '
        'Separator1
        '
        Me.Separator1.Name = "TSMI_TP_Separator1"
        Me.Separator1.Size = New System.Drawing.Size(244, 6)
        '
        'NoCheckMenuItem
        '
        Me.NoCheckMenuItem.Name = "TSMI_TP_NoCheck"
        Me.NoCheckMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.NoCheckMenuItem.Text = "TSMI_TP_NoCheck"
        '
        'AllCheckMenuItem
        '
        Me.AllCheckMenuItem.Name = "TSMI_TP_AllCheck"
        Me.AllCheckMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.AllCheckMenuItem.Text = "TSMI_TP_AllCheck"
        '
        'Separator2
        '
        Me.Separator2.Name = "TSMI_TP_Separator2"
        Me.Separator2.Size = New System.Drawing.Size(244, 6)
        '
        'CollapseMenuItem
        '
        Me.CollapseMenuItem.Name = "TSMI_TP_Collapse"
        Me.CollapseMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.CollapseMenuItem.Text = "TSMI_TP_Collapse"
        '
        'ExpandMenuItem
        '
        Me.ExpandMenuItem.Name = "TSMI_TP_Expand"
        Me.ExpandMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.ExpandMenuItem.Text = "TSMI_TP_Expand"
        '
        'Separator3
        '
        Me.Separator3.Name = "TSMI_TP_Separator3"
        Me.Separator3.Size = New System.Drawing.Size(244, 6)
        '
        'PurgeMenuItem
        '
        Me.PurgeMenuItem.Name = "TSMI_TP_Purge"
        Me.PurgeMenuItem.Size = New System.Drawing.Size(247, 22)
        Me.PurgeMenuItem.Text = "TSMI_TP_Purge"
        '
        'ContextHelp
        '
        Me.ContextHelp.HelpNamespace = String.Empty
        '
        'SelectThirdPartyForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(214, 262)
        Me.Controls.Add(Me.SplitMain)
        Me.ContextHelp.SetHelpKeyword(Me, "F_TP.htm")
        Me.ContextHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "F_TPM"
        Me.ContextHelp.SetShowHelp(Me, True)
        Me.SplitMain.Panel1.ResumeLayout(False)
        Me.SplitMain.Panel1.PerformLayout()
        Me.SplitMain.Panel2.ResumeLayout(False)
        CType(Me.SplitMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitMain.ResumeLayout(False)
        Me.ToolBar.ResumeLayout(False)
        Me.ToolBar.PerformLayout()
        Me.TreeContextMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitMain As System.Windows.Forms.SplitContainer
    Friend WithEvents ThirdPartyLabel As System.Windows.Forms.Label
    Friend WithEvents CheckLabel As System.Windows.Forms.Label
    Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip
    Friend WithEvents ExpandButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CollapseButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents AllCheckButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents NoCheckButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ModifyButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ContextHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents TreeContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ModifyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NoCheckMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllCheckMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CollapseMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpandMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThirdPartyTree As GesFineClass.BufferedTreeView
    Friend WithEvents Separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PurgeMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
