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
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.LblIcon = New System.Windows.Forms.Label
        Me.LblTitreSelect = New System.Windows.Forms.Label
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tlbEditerSelect = New System.Windows.Forms.ToolStripButton
        Me.tlbSauvegarderSelect = New System.Windows.Forms.ToolStripButton
        Me.tlbInvertSelect = New System.Windows.Forms.ToolStripButton
        Me.tlbSelectionnerTous = New System.Windows.Forms.ToolStripButton
        Me.tlbDeselectionnerTous = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.tlbSupprimerSelect = New System.Windows.Forms.ToolStripButton
        Me.CtrlTreeView1 = New GesFineClass.BufferedTreeView
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuDécocher = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNomModule = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSéparateur3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuCacher = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectionnerTous = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuDeselectionnerTous = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuInverserSélection = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.AnnulerInversionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.SupprimerLaPermissionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RechercherToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip
        Me.TsbInverserselection = New System.Windows.Forms.ToolStripButton
        Me.TsbRecherche = New System.Windows.Forms.ToolStripButton
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.LblIcon)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LblTitreSelect)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ToolStrip1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.CtrlTreeView1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ToolStrip3)
        Me.SplitContainer1.Size = New System.Drawing.Size(214, 262)
        Me.SplitContainer1.SplitterDistance = 51
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 1
        '
        'LblIcon
        '
        Me.LblIcon.AutoSize = True
        Me.LblIcon.BackColor = System.Drawing.Color.Transparent
        Me.LblIcon.Location = New System.Drawing.Point(3, 6)
        Me.LblIcon.Name = "LblIcon"
        Me.LblIcon.Size = New System.Drawing.Size(53, 13)
        Me.LblIcon.TabIndex = 1
        Me.LblIcon.Text = "BibliothèqueNom"
        '
        'LblTitreSelect
        '
        Me.LblTitreSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblTitreSelect.AutoEllipsis = True
        Me.LblTitreSelect.BackColor = System.Drawing.Color.Transparent
        Me.LblTitreSelect.Location = New System.Drawing.Point(174, 6)
        Me.LblTitreSelect.Name = "LblTitreSelect"
        Me.LblTitreSelect.Size = New System.Drawing.Size(38, 13)
        Me.LblTitreSelect.TabIndex = 2
        Me.LblTitreSelect.Text = "Label3"
        Me.LblTitreSelect.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlbEditerSelect, Me.tlbSauvegarderSelect, Me.tlbInvertSelect, Me.tlbSelectionnerTous, Me.tlbDeselectionnerTous, Me.ToolStripButton1, Me.ToolStripButton2, Me.tlbSupprimerSelect})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 26)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(214, 25)
        Me.ToolStrip1.TabIndex = 3
        '
        'tlbEditerSelect
        '
        Me.tlbEditerSelect.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tlbEditerSelect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbEditerSelect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbEditerSelect.Name = "tlbEditerSelect"
        Me.tlbEditerSelect.Size = New System.Drawing.Size(23, 22)
        '
        'tlbSauvegarderSelect
        '
        Me.tlbSauvegarderSelect.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tlbSauvegarderSelect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbSauvegarderSelect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbSauvegarderSelect.Name = "tlbSauvegarderSelect"
        Me.tlbSauvegarderSelect.Size = New System.Drawing.Size(23, 22)
        '
        'tlbInvertSelect
        '
        Me.tlbInvertSelect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbInvertSelect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbInvertSelect.Name = "tlbInvertSelect"
        Me.tlbInvertSelect.Size = New System.Drawing.Size(23, 22)
        '
        'tlbSelectionnerTous
        '
        Me.tlbSelectionnerTous.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbSelectionnerTous.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbSelectionnerTous.Name = "tlbSelectionnerTous"
        Me.tlbSelectionnerTous.Size = New System.Drawing.Size(23, 22)
        '
        'tlbDeselectionnerTous
        '
        Me.tlbDeselectionnerTous.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbDeselectionnerTous.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbDeselectionnerTous.Name = "tlbDeselectionnerTous"
        Me.tlbDeselectionnerTous.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        '
        'tlbSupprimerSelect
        '
        Me.tlbSupprimerSelect.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tlbSupprimerSelect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbSupprimerSelect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbSupprimerSelect.Name = "tlbSupprimerSelect"
        Me.tlbSupprimerSelect.Size = New System.Drawing.Size(23, 22)
        '
        'CtrlTreeView1
        '
        Me.CtrlTreeView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CtrlTreeView1.CheckBoxes = True
        Me.CtrlTreeView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.CtrlTreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CtrlTreeView1.Location = New System.Drawing.Point(0, 0)
        Me.CtrlTreeView1.Name = "CtrlTreeView1"
        Me.CtrlTreeView1.ShowLines = False
        Me.CtrlTreeView1.Size = New System.Drawing.Size(214, 185)
        Me.CtrlTreeView1.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDécocher, Me.mnuNomModule, Me.mnuSéparateur3, Me.mnuCacher, Me.mnuSelectionnerTous, Me.ToolStripSeparator3, Me.mnuDeselectionnerTous, Me.mnuInverserSélection, Me.ToolStripSeparator4, Me.AnnulerInversionToolStripMenuItem, Me.ToolStripMenuItem2, Me.SupprimerLaPermissionToolStripMenuItem, Me.RechercherToolStripMenuItem, Me.ToolStripMenuItem4, Me.ToolStripMenuItem3})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(400, 286)
        '
        'mnuDécocher
        '
        Me.mnuDécocher.Name = "mnuDécocher"
        Me.mnuDécocher.Size = New System.Drawing.Size(399, 22)
        Me.mnuDécocher.Text = "&Décocher"
        '
        'mnuNomModule
        '
        Me.mnuNomModule.Name = "mnuNomModule"
        Me.mnuNomModule.Size = New System.Drawing.Size(399, 22)
        Me.mnuNomModule.Text = "Afficher les noms dans le module"
        '
        'mnuSéparateur3
        '
        Me.mnuSéparateur3.Name = "mnuSéparateur3"
        Me.mnuSéparateur3.Size = New System.Drawing.Size(396, 6)
        '
        'mnuCacher
        '
        Me.mnuCacher.Name = "mnuCacher"
        Me.mnuCacher.Size = New System.Drawing.Size(399, 22)
        Me.mnuCacher.Text = "Montrer que les modules sélectionnés"
        '
        'mnuSelectionnerTous
        '
        Me.mnuSelectionnerTous.Name = "mnuSelectionnerTous"
        Me.mnuSelectionnerTous.Size = New System.Drawing.Size(399, 22)
        Me.mnuSelectionnerTous.Text = "Sélectionner tous les modules"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(396, 6)
        '
        'mnuDeselectionnerTous
        '
        Me.mnuDeselectionnerTous.Name = "mnuDeselectionnerTous"
        Me.mnuDeselectionnerTous.Size = New System.Drawing.Size(399, 22)
        Me.mnuDeselectionnerTous.Text = "Désélectionner tout"
        '
        'mnuInverserSélection
        '
        Me.mnuInverserSélection.Name = "mnuInverserSélection"
        Me.mnuInverserSélection.Size = New System.Drawing.Size(399, 22)
        Me.mnuInverserSélection.Text = "Inverser la sélection"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(396, 6)
        '
        'AnnulerInversionToolStripMenuItem
        '
        Me.AnnulerInversionToolStripMenuItem.Name = "AnnulerInversionToolStripMenuItem"
        Me.AnnulerInversionToolStripMenuItem.Size = New System.Drawing.Size(399, 22)
        Me.AnnulerInversionToolStripMenuItem.Text = "Annuler inversion"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(399, 22)
        Me.ToolStripMenuItem2.Text = "Montrer les permissions sélectionnées"
        '
        'SupprimerLaPermissionToolStripMenuItem
        '
        Me.SupprimerLaPermissionToolStripMenuItem.Name = "SupprimerLaPermissionToolStripMenuItem"
        Me.SupprimerLaPermissionToolStripMenuItem.Size = New System.Drawing.Size(399, 22)
        Me.SupprimerLaPermissionToolStripMenuItem.Text = "Supprimer la permission"
        '
        'RechercherToolStripMenuItem
        '
        Me.RechercherToolStripMenuItem.Name = "RechercherToolStripMenuItem"
        Me.RechercherToolStripMenuItem.Size = New System.Drawing.Size(399, 22)
        Me.RechercherToolStripMenuItem.Text = "Rechercher..."
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(399, 22)
        Me.ToolStripMenuItem4.Text = "Réinitialiser la mise en forme"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(399, 22)
        Me.ToolStripMenuItem3.Text = "Editer le blocage automatique par défaut des permissions"
        '
        'ToolStrip3
        '
        Me.ToolStrip3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip3.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsbInverserselection, Me.TsbRecherche, Me.ToolStripTextBox1})
        Me.ToolStrip3.Location = New System.Drawing.Point(0, 185)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Padding = New System.Windows.Forms.Padding(3, 0, 1, 0)
        Me.ToolStrip3.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip3.Size = New System.Drawing.Size(214, 25)
        Me.ToolStrip3.TabIndex = 8
        '
        'TsbInverserselection
        '
        Me.TsbInverserselection.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TsbInverserselection.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbInverserselection.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbInverserselection.Name = "TsbInverserselection"
        Me.TsbInverserselection.Size = New System.Drawing.Size(23, 22)
        '
        'TsbRecherche
        '
        Me.TsbRecherche.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TsbRecherche.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbRecherche.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbRecherche.Name = "TsbRecherche"
        Me.TsbRecherche.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.AutoSize = False
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(150, 23)
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = ""
        '
        'F_SM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(214, 262)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider1.SetHelpKeyword(Me, "5300_sécurités.chm::/sécurités_/sceSélectionsécurité.htm")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "F_SM"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' Panel1 is fixed and its splitter locked at 51 pixels, so resizing the form only grows the
    ''' tree panel.
    ''' </summary>
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents LblIcon As System.Windows.Forms.Label
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' Because this is WithEvents, assigning a new button moves any Handles-clause handlers to it.
    ''' </summary>
    Friend WithEvents tlbEditerSelect As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlbSauvegarderSelect As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlbInvertSelect As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlbSelectionnerTous As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlbDeselectionnerTous As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlbSupprimerSelect As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' This is set as CtrlTreeView1's context menu, so it opens on right-click over the tree only.
    ''' </summary>
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuDécocher As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSéparateur3 As System.Windows.Forms.ToolStripSeparator
End Class
