<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectAccountForm2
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
        Me.ContextMenu_A = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_A_Modify = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_A_ShowArchived = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_A_Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_A_AllCheck = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_A_NoCheck = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_A_Separator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_A_Collapse = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_A_Expand = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_A_Separator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_A_First = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_A_Up = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_A_Down = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_A_Last = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_A_Separator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_A_Add = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_A_Associate = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_A_Delete = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.TV_A = New GesFineClass.BufferedTreeView()
        Me.Split_SelectAccount = New System.Windows.Forms.SplitContainer()
        Me.L_Check = New System.Windows.Forms.Label()
        Me.L_A = New System.Windows.Forms.Label()
        Me.Tool_A = New System.Windows.Forms.ToolStrip()
        Me.Btn_A_Add = New System.Windows.Forms.ToolStripButton()
        Me.Btn_A_Modify = New System.Windows.Forms.ToolStripButton()
        Me.Btn_A_Expand = New System.Windows.Forms.ToolStripButton()
        Me.Btn_A_Collapse = New System.Windows.Forms.ToolStripButton()
        Me.Btn_A_AllCheck = New System.Windows.Forms.ToolStripButton()
        Me.Btn_A_NoCheck = New System.Windows.Forms.ToolStripButton()
        Me.ContextMenu_A.SuspendLayout()
        CType(Me.Split_SelectAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split_SelectAccount.Panel1.SuspendLayout()
        Me.Split_SelectAccount.Panel2.SuspendLayout()
        Me.Split_SelectAccount.SuspendLayout()
        Me.Tool_A.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenu_A
        '
        Me.ContextMenu_A.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_A_Modify, Me.TSMI_A_ShowArchived, Me.TSMI_A_Separator1, Me.TSMI_A_AllCheck, Me.TSMI_A_NoCheck, Me.TSMI_A_Separator2, Me.TSMI_A_Collapse, Me.TSMI_A_Expand, Me.TSMI_A_Separator3, Me.TSMI_A_First, Me.TSMI_A_Up, Me.TSMI_A_Down, Me.TSMI_A_Last, Me.TSMI_A_Separator4, Me.TSMI_A_Add, Me.TSMI_A_Associate, Me.TSMI_A_Delete})
        Me.ContextMenu_A.Name = "ContextMenu_A"
        Me.ContextMenu_A.Size = New System.Drawing.Size(298, 314)
        '
        'TSMI_A_Modify
        '
        Me.TSMI_A_Modify.Name = "TSMI_A_Modify"
        Me.TSMI_A_Modify.Size = New System.Drawing.Size(297, 22)
        Me.TSMI_A_Modify.Text = "Modifier le compte"
        '
        'TSMI_A_ShowArchived
        '
        Me.TSMI_A_ShowArchived.Name = "TSMI_A_ShowArchived"
        Me.TSMI_A_ShowArchived.Size = New System.Drawing.Size(297, 22)
        Me.TSMI_A_ShowArchived.Text = "Afficher/masquer les comptes archivés"
        '
        'TSMI_A_Separator1
        '
        Me.TSMI_A_Separator1.Name = "TSMI_A_Separator1"
        Me.TSMI_A_Separator1.Size = New System.Drawing.Size(294, 6)
        '
        'TSMI_A_AllCheck
        '
        Me.TSMI_A_AllCheck.Name = "TSMI_A_AllCheck"
        Me.TSMI_A_AllCheck.Size = New System.Drawing.Size(297, 22)
        Me.TSMI_A_AllCheck.Text = "Tout cocher"
        '
        'TSMI_A_NoCheck
        '
        Me.TSMI_A_NoCheck.Name = "TSMI_A_NoCheck"
        Me.TSMI_A_NoCheck.Size = New System.Drawing.Size(297, 22)
        Me.TSMI_A_NoCheck.Text = "Tout décocher"
        '
        'TSMI_A_Separator2
        '
        Me.TSMI_A_Separator2.Name = "TSMI_A_Separator2"
        Me.TSMI_A_Separator2.Size = New System.Drawing.Size(294, 6)
        '
        'TSMI_A_Collapse
        '
        Me.TSMI_A_Collapse.Name = "TSMI_A_Collapse"
        Me.TSMI_A_Collapse.Size = New System.Drawing.Size(297, 22)
        Me.TSMI_A_Collapse.Text = "Réduire"
        '
        'TSMI_A_Expand
        '
        Me.TSMI_A_Expand.Name = "TSMI_A_Expand"
        Me.TSMI_A_Expand.Size = New System.Drawing.Size(297, 22)
        Me.TSMI_A_Expand.Text = "Développer"
        '
        'TSMI_A_Separator3
        '
        Me.TSMI_A_Separator3.Name = "TSMI_A_Separator3"
        Me.TSMI_A_Separator3.Size = New System.Drawing.Size(294, 6)
        '
        'TSMI_A_First
        '
        Me.TSMI_A_First.Name = "TSMI_A_First"
        Me.TSMI_A_First.Size = New System.Drawing.Size(297, 22)
        Me.TSMI_A_First.Text = "Mettre au début"
        '
        'TSMI_A_Up
        '
        Me.TSMI_A_Up.Name = "TSMI_A_Up"
        Me.TSMI_A_Up.Size = New System.Drawing.Size(297, 22)
        Me.TSMI_A_Up.Text = "Monter"
        '
        'TSMI_A_Down
        '
        Me.TSMI_A_Down.Name = "TSMI_A_Down"
        Me.TSMI_A_Down.Size = New System.Drawing.Size(297, 22)
        Me.TSMI_A_Down.Text = "Descendre"
        '
        'TSMI_A_Last
        '
        Me.TSMI_A_Last.Name = "TSMI_A_Last"
        Me.TSMI_A_Last.Size = New System.Drawing.Size(297, 22)
        Me.TSMI_A_Last.Text = "Mettre à la fin"
        '
        'TSMI_A_Separator4
        '
        Me.TSMI_A_Separator4.Name = "TSMI_A_Separator4"
        Me.TSMI_A_Separator4.Size = New System.Drawing.Size(294, 6)
        '
        'TSMI_A_Add
        '
        Me.TSMI_A_Add.Name = "TSMI_A_Add"
        Me.TSMI_A_Add.Size = New System.Drawing.Size(297, 22)
        Me.TSMI_A_Add.Text = "Ajouter un compte"
        '
        'TSMI_A_Associate
        '
        Me.TSMI_A_Associate.Name = "TSMI_A_Associate"
        Me.TSMI_A_Associate.Size = New System.Drawing.Size(297, 22)
        Me.TSMI_A_Associate.Text = "Associer un compte"
        '
        'TSMI_A_Delete
        '
        Me.TSMI_A_Delete.Name = "TSMI_A_Delete"
        Me.TSMI_A_Delete.Size = New System.Drawing.Size(297, 22)
        Me.TSMI_A_Delete.Text = "Supprimer le compte"
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = String.Empty
        '
        'TV_A
        '
        Me.TV_A.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TV_A.CheckBoxes = True
        Me.TV_A.ContextMenuStrip = Me.ContextMenu_A
        Me.TV_A.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TV_A.ImageKey = "Account3.ico"
        Me.TV_A.Location = New System.Drawing.Point(0, 0)
        Me.TV_A.Name = "TV_A"
        Me.TV_A.SelectedImageKey = "Account3.ico"
        Me.TV_A.ShowLines = False
        Me.TV_A.Size = New System.Drawing.Size(214, 210)
        Me.TV_A.TabIndex = 0
        '
        'Split_SelectAccount
        '
        Me.Split_SelectAccount.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split_SelectAccount.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.Split_SelectAccount.IsSplitterFixed = True
        Me.Split_SelectAccount.Location = New System.Drawing.Point(0, 0)
        Me.Split_SelectAccount.Name = "Split_SelectAccount"
        Me.Split_SelectAccount.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Split_SelectAccount.Panel1
        '
        Me.Split_SelectAccount.Panel1.Controls.Add(Me.L_Check)
        Me.Split_SelectAccount.Panel1.Controls.Add(Me.L_A)
        Me.Split_SelectAccount.Panel1.Controls.Add(Me.Tool_A)
        '
        'Split_SelectAccount.Panel2
        '
        Me.Split_SelectAccount.Panel2.Controls.Add(Me.TV_A)
        Me.Split_SelectAccount.Size = New System.Drawing.Size(214, 262)
        Me.Split_SelectAccount.SplitterDistance = 51
        Me.Split_SelectAccount.SplitterWidth = 1
        Me.Split_SelectAccount.TabIndex = 3
        '
        'L_Check
        '
        Me.L_Check.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Check.AutoEllipsis = True
        Me.L_Check.BackColor = System.Drawing.Color.Transparent
        Me.L_Check.Location = New System.Drawing.Point(174, 6)
        Me.L_Check.Name = "L_Check"
        Me.L_Check.Size = New System.Drawing.Size(38, 13)
        Me.L_Check.TabIndex = 3
        Me.L_Check.Text = "..."
        Me.L_Check.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_A
        '
        Me.L_A.AutoSize = True
        Me.L_A.BackColor = System.Drawing.Color.Transparent
        Me.L_A.Location = New System.Drawing.Point(3, 6)
        Me.L_A.Name = "L_A"
        Me.L_A.Size = New System.Drawing.Size(52, 13)
        Me.L_A.TabIndex = 1
        Me.L_A.Text = "Comptes"
        '
        'Tool_A
        '
        Me.Tool_A.AutoSize = False
        Me.Tool_A.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Tool_A.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_A.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_A_Add, Me.Btn_A_Modify, Me.Btn_A_Expand, Me.Btn_A_Collapse, Me.Btn_A_AllCheck, Me.Btn_A_NoCheck})
        Me.Tool_A.Location = New System.Drawing.Point(0, 26)
        Me.Tool_A.Name = "Tool_A"
        Me.Tool_A.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_A.Size = New System.Drawing.Size(214, 25)
        Me.Tool_A.TabIndex = 0
        '
        'Btn_A_Add
        '
        Me.Btn_A_Add.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_A_Add.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_A_Add.Name = "Btn_A_Add"
        Me.Btn_A_Add.Size = New System.Drawing.Size(23, 32)
        '
        'Btn_A_Modify
        '
        Me.Btn_A_Modify.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_A_Modify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_A_Modify.Name = "Btn_A_Modify"
        Me.Btn_A_Modify.Size = New System.Drawing.Size(23, 32)
        '
        'Btn_A_Expand
        '
        Me.Btn_A_Expand.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_A_Expand.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_A_Expand.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_A_Expand.Name = "Btn_A_Expand"
        Me.Btn_A_Expand.Size = New System.Drawing.Size(23, 32)
        '
        'Btn_A_Collapse
        '
        Me.Btn_A_Collapse.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_A_Collapse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_A_Collapse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_A_Collapse.Name = "Btn_A_Collapse"
        Me.Btn_A_Collapse.Size = New System.Drawing.Size(23, 32)
        '
        'Btn_A_AllCheck
        '
        Me.Btn_A_AllCheck.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_A_AllCheck.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_A_AllCheck.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_A_AllCheck.Name = "Btn_A_AllCheck"
        Me.Btn_A_AllCheck.Size = New System.Drawing.Size(23, 32)
        '
        'Btn_A_NoCheck
        '
        Me.Btn_A_NoCheck.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_A_NoCheck.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_A_NoCheck.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_A_NoCheck.Name = "Btn_A_NoCheck"
        Me.Btn_A_NoCheck.Size = New System.Drawing.Size(23, 32)
        '
        'SelectAccountForm2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(214, 262)
        Me.Controls.Add(Me.Split_SelectAccount)
        Me.HelpProvider.SetHelpKeyword(Me, "http://www.help.example/yaki/pmwiki.php?n=Aide.Onglets")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "SelectAccountForm2"
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.ContextMenu_A.ResumeLayout(False)
        Me.Split_SelectAccount.Panel1.ResumeLayout(False)
        Me.Split_SelectAccount.Panel1.PerformLayout()
        Me.Split_SelectAccount.Panel2.ResumeLayout(False)
        CType(Me.Split_SelectAccount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split_SelectAccount.ResumeLayout(False)
        Me.Tool_A.ResumeLayout(False)
        Me.Tool_A.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ContextMenu_A As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_A_Modify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_A_ShowArchived As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_A_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_A_AllCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_A_NoCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_A_Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_A_First As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_A_Up As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_A_Down As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_A_Last As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_A_Separator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_A_Add As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_A_Associate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_A_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents Split_SelectAccount As System.Windows.Forms.SplitContainer
    Friend WithEvents L_A As System.Windows.Forms.Label
    Friend WithEvents Tool_A As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_A_Add As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_A_Modify As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_A_Expand As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_A_Collapse As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_A_AllCheck As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_A_NoCheck As System.Windows.Forms.ToolStripButton
    Friend WithEvents TV_A As GesFineClass.BufferedTreeView
    Friend WithEvents L_Check As System.Windows.Forms.Label
    Friend WithEvents TSMI_A_Collapse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_A_Expand As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_A_Separator3 As System.Windows.Forms.ToolStripSeparator

End Class
