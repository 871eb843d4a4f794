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
        Me.LblSecurity = New System.Windows.Forms.Label
        Me.LblTitreSelect = New System.Windows.Forms.Label
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tlbEditerSelect = New System.Windows.Forms.ToolStripButton
        Me.tlbModifyBoard = New System.Windows.Forms.ToolStripButton
        Me.tlbExpand = New System.Windows.Forms.ToolStripButton
        Me.tlbSelectionnerTous = New System.Windows.Forms.ToolStripButton
        Me.tlbDeselectionnerTous = New System.Windows.Forms.ToolStripButton
        Me.tlbCollapse = New System.Windows.Forms.ToolStripButton
        Me.tlbSubAdd = New System.Windows.Forms.ToolStripButton
        Me.tlbAdd = New System.Windows.Forms.ToolStripButton
        Me.TreeViewSecurity = New GesFineClass.BufferedTreeView
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuModify = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuModifyBoard = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSéparateur3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuDeselectionnerTous = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuSelectionnerTous = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuCollapse = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuExpand = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.AddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SubAddToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AssociateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RemoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SearchToolStrip = New System.Windows.Forms.ToolStrip
        Me.TsbRefresh = New System.Windows.Forms.ToolStripButton
        Me.TsbErase = New System.Windows.Forms.ToolStripButton
        Me.TextBoxSearch = New System.Windows.Forms.ToolStripTextBox
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SearchToolStrip.SuspendLayout()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.LblSecurity)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LblTitreSelect)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ToolStrip1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TreeViewSecurity)
        Me.SplitContainer1.Panel2.Controls.Add(Me.SearchToolStrip)
        Me.SplitContainer1.Size = New System.Drawing.Size(214, 262)
        Me.SplitContainer1.SplitterDistance = 51
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 1
        '
        'LblSecurity
        '
        Me.LblSecurity.AutoSize = True
        Me.LblSecurity.BackColor = System.Drawing.Color.Transparent
        Me.LblSecurity.Location = New System.Drawing.Point(3, 6)
        Me.LblSecurity.Name = "LblIcon"
        Me.LblSecurity.Size = New System.Drawing.Size(53, 13)
        Me.LblSecurity.TabIndex = 1
        Me.LblSecurity.Text = "BibliothèqueNom"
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
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlbEditerSelect, Me.tlbModifyBoard, Me.tlbExpand, Me.tlbSelectionnerTous, Me.tlbDeselectionnerTous, Me.tlbCollapse, Me.tlbSubAdd, Me.tlbAdd})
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
        'tlbModifyBoard
        '
        Me.tlbModifyBoard.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tlbModifyBoard.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbModifyBoard.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbModifyBoard.Name = "tlbSauvegarderSelect"
        Me.tlbModifyBoard.Size = New System.Drawing.Size(23, 22)
        '
        'tlbExpand
        '
        Me.tlbExpand.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbExpand.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbExpand.Name = "tlbInvertSelect"
        Me.tlbExpand.Size = New System.Drawing.Size(23, 22)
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
        'tlbCollapse
        '
        Me.tlbCollapse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbCollapse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbCollapse.Name = "ToolStripButton1"
        Me.tlbCollapse.Size = New System.Drawing.Size(23, 22)
        '
        'tlbSubAdd
        '
        Me.tlbSubAdd.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tlbSubAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbSubAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbSubAdd.Name = "ToolStripButton2"
        Me.tlbSubAdd.Size = New System.Drawing.Size(23, 22)
        '
        'tlbAdd
        '
        Me.tlbAdd.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tlbAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tlbAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tlbAdd.Name = "tlbSupprimerSelect"
        Me.tlbAdd.Size = New System.Drawing.Size(23, 22)
        '
        'TreeViewSecurity
        '
        Me.TreeViewSecurity.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TreeViewSecurity.CheckBoxes = True
        Me.TreeViewSecurity.ContextMenuStrip = Me.ContextMenuStrip1
        Me.TreeViewSecurity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewSecurity.Location = New System.Drawing.Point(0, 0)
        Me.TreeViewSecurity.Name = "CtrlTreeView1"
        Me.TreeViewSecurity.ShowLines = False
        Me.TreeViewSecurity.Size = New System.Drawing.Size(214, 185)
        Me.TreeViewSecurity.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuModify, Me.mnuModifyBoard, Me.mnuSéparateur3, Me.mnuDeselectionnerTous, Me.mnuSelectionnerTous, Me.ToolStripSeparator3, Me.mnuCollapse, Me.mnuExpand, Me.ToolStripSeparator4, Me.AddToolStripMenuItem, Me.SubAddToolStripMenuItem, Me.CopyToolStripMenuItem, Me.AssociateToolStripMenuItem, Me.DeleteToolStripMenuItem, Me.RemoveToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(400, 286)
        '
        'mnuModify
        '
        Me.mnuModify.Name = "mnuDécocher"
        Me.mnuModify.Size = New System.Drawing.Size(399, 22)
        Me.mnuModify.Text = "&Décocher"
        '
        'mnuModifyBoard
        '
        Me.mnuModifyBoard.Name = "mnuNomModule"
        Me.mnuModifyBoard.Size = New System.Drawing.Size(399, 22)
        Me.mnuModifyBoard.Text = "Afficher les noms dans le module"
        '
        'mnuSéparateur3
        '
        Me.mnuSéparateur3.Name = "mnuSéparateur3"
        Me.mnuSéparateur3.Size = New System.Drawing.Size(396, 6)
        '
        'mnuDeselectionnerTous
        '
        Me.mnuDeselectionnerTous.Name = "mnuCacher"
        Me.mnuDeselectionnerTous.Size = New System.Drawing.Size(399, 22)
        Me.mnuDeselectionnerTous.Text = "Montrer que les modules sélectionnés"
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
        'mnuCollapse
        '
        Me.mnuCollapse.Name = "mnuDeselectionnerTous"
        Me.mnuCollapse.Size = New System.Drawing.Size(399, 22)
        Me.mnuCollapse.Text = "Désélectionner tout"
        '
        'mnuExpand
        '
        Me.mnuExpand.Name = "mnuInverserSélection"
        Me.mnuExpand.Size = New System.Drawing.Size(399, 22)
        Me.mnuExpand.Text = "Inverser la sélection"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(396, 6)
        '
        'AddToolStripMenuItem
        '
        Me.AddToolStripMenuItem.Name = "AnnulerInversionToolStripMenuItem"
        Me.AddToolStripMenuItem.Size = New System.Drawing.Size(399, 22)
        Me.AddToolStripMenuItem.Text = "Annuler inversion"
        '
        'SubAddToolStripMenuItem
        '
        Me.SubAddToolStripMenuItem.Name = "ToolStripMenuItem2"
        Me.SubAddToolStripMenuItem.Size = New System.Drawing.Size(399, 22)
        Me.SubAddToolStripMenuItem.Text = "Montrer les permissions sélectionnées"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "SupprimerLaPermissionToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(399, 22)
        Me.CopyToolStripMenuItem.Text = "Supprimer la permission"
        '
        'AssociateToolStripMenuItem
        '
        Me.AssociateToolStripMenuItem.Name = "RechercherToolStripMenuItem"
        Me.AssociateToolStripMenuItem.Size = New System.Drawing.Size(399, 22)
        Me.AssociateToolStripMenuItem.Text = "Rechercher..."
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "ToolStripMenuItem4"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(399, 22)
        Me.DeleteToolStripMenuItem.Text = "Réinitialiser la mise en forme"
        '
        'RemoveToolStripMenuItem
        '
        Me.RemoveToolStripMenuItem.Name = "ToolStripMenuItem3"
        Me.RemoveToolStripMenuItem.Size = New System.Drawing.Size(399, 22)
        Me.RemoveToolStripMenuItem.Text = "Editer le blocage automatique par défaut des permissions"
        '
        'SearchToolStrip
        '
        Me.SearchToolStrip.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SearchToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.SearchToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsbRefresh, Me.TsbErase, Me.TextBoxSearch})
        Me.SearchToolStrip.Location = New System.Drawing.Point(0, 185)
        Me.SearchToolStrip.Name = "ToolStrip3"
        Me.SearchToolStrip.Padding = New System.Windows.Forms.Padding(3, 0, 1, 0)
        Me.SearchToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.SearchToolStrip.Size = New System.Drawing.Size(214, 25)
        Me.SearchToolStrip.TabIndex = 8
        '
        'TsbRefresh
        '
        Me.TsbRefresh.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TsbRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbRefresh.Name = "TsbInverserselection"
        Me.TsbRefresh.Size = New System.Drawing.Size(23, 22)
        '
        'TsbErase
        '
        Me.TsbErase.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TsbErase.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TsbErase.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbErase.Name = "TsbRecherche"
        Me.TsbErase.Size = New System.Drawing.Size(23, 22)
        '
        'TextBoxSearch
        '
        Me.TextBoxSearch.AutoSize = False
        Me.TextBoxSearch.Name = "ToolStripTextBox1"
        Me.TextBoxSearch.Size = New System.Drawing.Size(150, 23)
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
        Me.SearchToolStrip.ResumeLayout(False)
        Me.SearchToolStrip.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' Panel1 is fixed and its splitter locked at 51 pixels, so resizing the form only grows the
    ''' tree panel.
    ''' </summary>
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' Its Name property is "LblIcon", so lookups by name must use that string; Translate_F_SM
    ''' replaces the designer text, and a click runs Button_UnSelectSecurity_Click.
    ''' </summary>
    Friend WithEvents LblSecurity As System.Windows.Forms.Label
    ''' <summary>
    ''' With AutoSize off, it stays 25 pixels high, docked to the bottom of the 51-pixel fixed
    ''' panel, below both labels.
    ''' </summary>
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' Because this is WithEvents, assigning a new button moves any Handles-clause handlers to it.
    ''' </summary>
    Friend WithEvents tlbEditerSelect As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' It shares its text and image with mnuModifyBoard, but Handler_F_SM sends each one's click to
    ''' a different handler.
    ''' </summary>
    Friend WithEvents tlbModifyBoard As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlbExpand As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlbSelectionnerTous As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlbDeselectionnerTous As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlbSubAdd As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Right-aligned items stack from the right edge in collection order, so this one sits leftmost
    ''' of the four right-aligned buttons.
    ''' </summary>
    Friend WithEvents tlbAdd As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' This is set as TreeViewSecurity's context menu, so it opens on right-click over the tree only.
    ''' </summary>
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' Its click goes to TSMI_S_Modify_Click, while the matching toolbar button uses
    ''' Btn_S_Modify_Click.
    ''' </summary>
    Friend WithEvents mnuModify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSéparateur3 As System.Windows.Forms.ToolStripSeparator
End Class
