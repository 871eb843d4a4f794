Partial Class F_SGraph
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_UnZoom = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.TSMI_Hachures = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_SupprOxDim = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.TSMI_ModifAxes = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolstripPrincipal = New System.Windows.Forms.ToolStrip
        Me.ToolStripSplitButton2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSplitButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripZoomButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripModifiableGraphButton = New System.Windows.Forms.ToolStripDropDownButton
        Me.TSMI_EchangeXY = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_Regularisation = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_ZeroEspace = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_ChoixDonnees = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripDropDownButton
        Me.TSMI_CVAutomatique = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_SauvegardeImage = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_FermerGraphique = New System.Windows.Forms.ToolStripDropDownButton
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripTextBox6 = New System.Windows.Forms.ToolStripTextBox
        Me.ToolStripGestionImagesGraphiques = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripGroupe = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripLabelGroupe = New System.Windows.Forms.ToolStripLabel
        Me.SplitContainerPrincipal = New System.Windows.Forms.SplitContainer
        Me.SplitContLabelValeur = New System.Windows.Forms.SplitContainer
        Me.TxtDate2 = New GesFineClass.BufferedDateTimePicker
        Me.TxtDate1 = New GesFineClass.BufferedDateTimePicker
        Me.ComboDate1 = New System.Windows.Forms.ComboBox
        Me.ComboDate2 = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.ComboClasses = New System.Windows.Forms.ComboBox
        Me.TxtVariable1 = New System.Windows.Forms.NumericUpDown
        Me.TxtVariable2 = New System.Windows.Forms.NumericUpDown
        Me.TxtVariable3 = New System.Windows.Forms.NumericUpDown
        Me.TxtVariable4 = New System.Windows.Forms.NumericUpDown
        Me.TxtVariable12 = New System.Windows.Forms.NumericUpDown
        Me.TxtVariable11 = New System.Windows.Forms.NumericUpDown
        Me.TxtVariable10 = New System.Windows.Forms.NumericUpDown
        Me.TxtVariable9 = New System.Windows.Forms.NumericUpDown
        Me.TxtVariable8 = New System.Windows.Forms.NumericUpDown
        Me.TxtVariable7 = New System.Windows.Forms.NumericUpDown
        Me.TxtVariable6 = New System.Windows.Forms.NumericUpDown
        Me.TxtVariable5 = New System.Windows.Forms.NumericUpDown
        Me.TxtUserMax3 = New System.Windows.Forms.NumericUpDown
        Me.TxtUserMax2 = New System.Windows.Forms.NumericUpDown
        Me.TxtUserMax1 = New System.Windows.Forms.NumericUpDown
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.CmbCouleur5 = New System.Windows.Forms.ComboBox
        Me.CmbCouleur6 = New System.Windows.Forms.ComboBox
        Me.CmbCouleur4 = New System.Windows.Forms.ComboBox
        Me.CmbCouleur3 = New System.Windows.Forms.ComboBox
        Me.CmbCouleur2 = New System.Windows.Forms.ComboBox
        Me.CmbCouleur1 = New System.Windows.Forms.ComboBox
        Me.SplitContainerOption = New System.Windows.Forms.SplitContainer
        Me.graphique = New ZedGraph.ZedGraphControl
        Me.dgv_Donnees = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ContextMenuStrip.SuspendLayout()
        Me.ToolstripPrincipal.SuspendLayout()
        CType(Me.SplitContainerPrincipal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerPrincipal.Panel1.SuspendLayout()
        Me.SplitContainerPrincipal.Panel2.SuspendLayout()
        Me.SplitContainerPrincipal.SuspendLayout()
        CType(Me.SplitContLabelValeur, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContLabelValeur.Panel1.SuspendLayout()
        Me.SplitContLabelValeur.Panel2.SuspendLayout()
        Me.SplitContLabelValeur.SuspendLayout()
        CType(Me.TxtVariable1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtVariable2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtVariable3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtVariable4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtVariable12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtVariable11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtVariable10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtVariable9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtVariable8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtVariable7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtVariable6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtVariable5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtUserMax3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtUserMax2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtUserMax1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerOption, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerOption.Panel1.SuspendLayout()
        Me.SplitContainerOption.Panel2.SuspendLayout()
        Me.SplitContainerOption.SuspendLayout()
        CType(Me.dgv_Donnees, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = ""
        '
        'ContextMenuStrip
        '
        Me.ContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_UnZoom, Me.ToolStripSeparator5, Me.TSMI_Hachures, Me.TSMI_SupprOxDim, Me.ToolStripSeparator6, Me.TSMI_ModifAxes})
        Me.ContextMenuStrip.Name = "ContextMenuStrip"
        Me.ContextMenuStrip.Size = New System.Drawing.Size(221, 104)
        '
        'TSMI_UnZoom
        '
        Me.TSMI_UnZoom.Name = "TSMI_UnZoom"
        Me.TSMI_UnZoom.Size = New System.Drawing.Size(220, 22)
        Me.TSMI_UnZoom.Text = "Unzoom"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(217, 6)
        '
        'TSMI_Hachures
        '
        Me.TSMI_Hachures.Name = "TSMI_Hachures"
        Me.TSMI_Hachures.Size = New System.Drawing.Size(220, 22)
        Me.TSMI_Hachures.Text = "Tracer les hachures"
        '
        'TSMI_SupprOxDim
        '
        Me.TSMI_SupprOxDim.Name = "TSMI_SupprOxDim"
        Me.TSMI_SupprOxDim.Size = New System.Drawing.Size(220, 22)
        Me.TSMI_SupprOxDim.Text = "Supprimer l'oxydant dimère"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(217, 6)
        '
        'TSMI_ModifAxes
        '
        Me.TSMI_ModifAxes.Name = "TSMI_ModifAxes"
        Me.TSMI_ModifAxes.Size = New System.Drawing.Size(220, 22)
        Me.TSMI_ModifAxes.Text = "Modifier les axes"
        '
        'ToolstripPrincipal
        '
        Me.ToolstripPrincipal.AutoSize = False
        Me.ToolstripPrincipal.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolstripPrincipal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSplitButton2, Me.ToolStripSplitButton1, Me.ToolStripSeparator2, Me.ToolStripDropDownButton1, Me.ToolStripZoomButton, Me.ToolStripModifiableGraphButton, Me.TSMI_ChoixDonnees, Me.ToolStripButton2, Me.TSMI_FermerGraphique, Me.ToolStripGestionImagesGraphiques, Me.ToolStripLabel1, Me.ToolStripGroupe, Me.ToolStripLabelGroupe})
        Me.ToolstripPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.ToolstripPrincipal.Name = "ToolstripPrincipal"
        Me.ToolstripPrincipal.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolstripPrincipal.Size = New System.Drawing.Size(814, 25)
        Me.ToolstripPrincipal.TabIndex = 0
        '
        'ToolStripSplitButton2
        '
        Me.ToolStripSplitButton2.CheckOnClick = True
        Me.ToolStripSplitButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripSplitButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitButton2.Name = "ToolStripSplitButton2"
        Me.ToolStripSplitButton2.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripSplitButton2.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSplitButton1
        '
        Me.ToolStripSplitButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripSplitButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitButton1.Name = "ToolStripSplitButton1"
        Me.ToolStripSplitButton1.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripSplitButton1.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripZoomButton
        '
        Me.ToolStripZoomButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripZoomButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripZoomButton.Name = "ToolStripZoomButton"
        Me.ToolStripZoomButton.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripZoomButton.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripModifiableGraphButton
        '
        Me.ToolStripModifiableGraphButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_EchangeXY, Me.TSMI_Regularisation, Me.TSMI_ZeroEspace})
        Me.ToolStripModifiableGraphButton.Name = "ToolStripModifiableGraphButton"
        Me.ToolStripModifiableGraphButton.Size = New System.Drawing.Size(13, 22)
        Me.ToolStripModifiableGraphButton.Visible = False
        '
        'TSMI_EchangeXY
        '
        Me.TSMI_EchangeXY.Name = "TSMI_EchangeXY"
        Me.TSMI_EchangeXY.ShortcutKeys = System.Windows.Forms.Keys.F7
        Me.TSMI_EchangeXY.Size = New System.Drawing.Size(188, 22)
        Me.TSMI_EchangeXY.Text = "Inverser les axes"
        '
        'TSMI_Regularisation
        '
        Me.TSMI_Regularisation.Name = "TSMI_Regularisation"
        Me.TSMI_Regularisation.ShortcutKeys = System.Windows.Forms.Keys.F6
        Me.TSMI_Regularisation.Size = New System.Drawing.Size(188, 22)
        Me.TSMI_Regularisation.Text = "Regulariser X = Y"
        '
        'TSMI_ZeroEspace
        '
        Me.TSMI_ZeroEspace.Name = "TSMI_ZeroEspace"
        Me.TSMI_ZeroEspace.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.TSMI_ZeroEspace.Size = New System.Drawing.Size(188, 22)
        Me.TSMI_ZeroEspace.Text = "Zero environnement"
        '
        'TSMI_ChoixDonnees
        '
        Me.TSMI_ChoixDonnees.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSMI_ChoixDonnees.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSMI_ChoixDonnees.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSMI_ChoixDonnees.Name = "TSMI_ChoixDonnees"
        Me.TSMI_ChoixDonnees.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_CVAutomatique, Me.TSMI_SauvegardeImage})
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(13, 22)
        '
        'TSMI_CVAutomatique
        '
        Me.TSMI_CVAutomatique.Name = "TSMI_CVAutomatique"
        Me.TSMI_CVAutomatique.Size = New System.Drawing.Size(257, 22)
        Me.TSMI_CVAutomatique.Text = "Convolution Automatique (Bruits)"
        '
        'TSMI_SauvegardeImage
        '
        Me.TSMI_SauvegardeImage.Name = "TSMI_SauvegardeImage"
        Me.TSMI_SauvegardeImage.Size = New System.Drawing.Size(257, 22)
        Me.TSMI_SauvegardeImage.Text = "Sauvegarde Image"
        '
        'TSMI_FermerGraphique
        '
        Me.TSMI_FermerGraphique.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSMI_FermerGraphique.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSMI_FermerGraphique.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripTextBox6})
        Me.TSMI_FermerGraphique.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSMI_FermerGraphique.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.TSMI_FermerGraphique.Name = "TSMI_FermerGraphique"
        Me.TSMI_FermerGraphique.Size = New System.Drawing.Size(13, 22)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(220, 22)
        Me.ToolStripMenuItem1.Text = "Moyenne des 3 derniers pts"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(220, 22)
        Me.ToolStripMenuItem2.Text = "Moyenne des 4 derniers pts"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(220, 22)
        Me.ToolStripMenuItem3.Text = "Moyenne mobile 3 pts"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(220, 22)
        Me.ToolStripMenuItem4.Text = "Nouvelle Moyenne Mobile 4pts"
        '
        'ToolStripTextBox6
        '
        Me.ToolStripTextBox6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ToolStripTextBox6.Name = "ToolStripTextBox6"
        Me.ToolStripTextBox6.Size = New System.Drawing.Size(160, 16)
        '
        'ToolStripGestionImagesGraphiques
        '
        Me.ToolStripGestionImagesGraphiques.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripGestionImagesGraphiques.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripGestionImagesGraphiques.Margin = New System.Windows.Forms.Padding(1, 0, 20, 0)
        Me.ToolStripGestionImagesGraphiques.Name = "ToolStripGestionImagesGraphiques"
        Me.ToolStripGestionImagesGraphiques.Size = New System.Drawing.Size(100, 25)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabel1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripLabel1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(57, 22)
        Me.ToolStripLabel1.Text = "Image(s)"
        '
        'ToolStripGroupe
        '
        Me.ToolStripGroupe.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripGroupe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripGroupe.Margin = New System.Windows.Forms.Padding(1, 0, 20, 0)
        Me.ToolStripGroupe.Name = "ToolStripGroupe"
        Me.ToolStripGroupe.Size = New System.Drawing.Size(100, 25)
        '
        'ToolStripLabelGroupe
        '
        Me.ToolStripLabelGroupe.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripLabelGroupe.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
        Me.ToolStripLabelGroupe.Name = "ToolStripLabelGroupe"
        Me.ToolStripLabelGroupe.Size = New System.Drawing.Size(73, 22)
        Me.ToolStripLabelGroupe.Text = "Montrer..."
        '
        'SplitContainerPrincipal
        '
        Me.SplitContainerPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerPrincipal.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainerPrincipal.IsSplitterFixed = True
        Me.SplitContainerPrincipal.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainerPrincipal.Name = "SplitContainerPrincipal"
        Me.SplitContainerPrincipal.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerPrincipal.Panel1
        '
        Me.SplitContainerPrincipal.Panel1.Controls.Add(Me.SplitContLabelValeur)
        '
        'SplitContainerPrincipal.Panel2
        '
        Me.SplitContainerPrincipal.Panel2.Controls.Add(Me.SplitContainerOption)
        Me.SplitContainerPrincipal.Size = New System.Drawing.Size(814, 487)
        Me.SplitContainerPrincipal.SplitterDistance = 93
        Me.SplitContainerPrincipal.TabIndex = 3
        Me.SplitContainerPrincipal.TabStop = False
        '
        'SplitContLabelValeur
        '
        Me.SplitContLabelValeur.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContLabelValeur.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContLabelValeur.Location = New System.Drawing.Point(0, 0)
        Me.SplitContLabelValeur.Name = "SplitContLabelValeur"
        '
        'SplitContLabelValeur.Panel1
        '
        Me.SplitContLabelValeur.Panel1.Controls.Add(Me.TxtDate2)
        Me.SplitContLabelValeur.Panel1.Controls.Add(Me.TxtDate1)
        Me.SplitContLabelValeur.Panel1.Controls.Add(Me.ComboDate1)
        Me.SplitContLabelValeur.Panel1.Controls.Add(Me.ComboDate2)
        Me.SplitContLabelValeur.Panel1.Controls.Add(Me.Label5)
        Me.SplitContLabelValeur.Panel1.Controls.Add(Me.Label1)
        Me.SplitContLabelValeur.Panel1.Controls.Add(Me.Label12)
        Me.SplitContLabelValeur.Panel1.Controls.Add(Me.Label14)
        '
        'SplitContLabelValeur.Panel2
        '
        Me.SplitContLabelValeur.Panel2.Controls.Add(Me.ComboClasses)
        Me.SplitContLabelValeur.Panel2.Controls.Add(Me.TxtVariable1)
        Me.SplitContLabelValeur.Panel2.Controls.Add(Me.TxtVariable2)
        Me.SplitContLabelValeur.Panel2.Controls.Add(Me.TxtVariable3)
        Me.SplitContLabelValeur.Panel2.Controls.Add(Me.TxtVariable4)
        Me.SplitContLabelValeur.Panel2.Controls.Add(Me.TxtVariable12)
        Me.SplitContLabelValeur.Panel2.Controls.Add(Me.TxtVariable11)
        Me.SplitContLabelValeur.Panel2.Controls.Add(Me.TxtVariable10)
        Me.SplitContLabelValeur.Panel2.Controls.Add(Me.TxtVariable9)
        Me.SplitContLabelValeur.Panel2.Controls.Add(Me.TxtVariable8)
        Me.SplitContLabelValeur.Panel2.Controls.Add(Me.TxtVariable7)
        Me.SplitContLabelValeur.Panel2.Controls.Add(Me.TxtVariable6)
        Me.SplitContLabelValeur.Panel2.Controls.Add(Me.TxtVariable5)
        Me.SplitContLabelValeur.Panel2.Controls.Add(Me.TxtUserMax3)
        Me.SplitContLabelValeur.Panel2.Controls.Add(Me.TxtUserMax2)
        Me.SplitContLabelValeur.Panel2.Controls.Add(Me.TxtUserMax1)
        Me.SplitContLabelValeur.Panel2.Controls.Add(Me.Label24)
        Me.SplitContLabelValeur.Panel2.Controls.Add(Me.Label23)
        Me.SplitContLabelValeur.Panel2.Controls.Add(Me.CmbCouleur5)
        Me.SplitContLabelValeur.Panel2.Controls.Add(Me.CmbCouleur6)
        Me.SplitContLabelValeur.Panel2.Controls.Add(Me.CmbCouleur4)
        Me.SplitContLabelValeur.Panel2.Controls.Add(Me.CmbCouleur3)
        Me.SplitContLabelValeur.Panel2.Controls.Add(Me.CmbCouleur2)
        Me.SplitContLabelValeur.Panel2.Controls.Add(Me.CmbCouleur1)
        Me.SplitContLabelValeur.Size = New System.Drawing.Size(814, 93)
        Me.SplitContLabelValeur.SplitterDistance = 175
        Me.SplitContLabelValeur.TabIndex = 32
        Me.SplitContLabelValeur.TabStop = False
        '
        'TxtDate2
        '
        Me.TxtDate2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDate2.Location = New System.Drawing.Point(66, 46)
        Me.TxtDate2.Name = "TxtDate2"
        Me.TxtDate2.Size = New System.Drawing.Size(100, 20)
        Me.TxtDate2.TabIndex = 15
        '
        'TxtDate1
        '
        Me.TxtDate1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtDate1.Location = New System.Drawing.Point(66, 23)
        Me.TxtDate1.Name = "TxtDate1"
        Me.TxtDate1.Size = New System.Drawing.Size(100, 20)
        Me.TxtDate1.TabIndex = 11
        '
        'ComboDate1
        '
        Me.ComboDate1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboDate1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboDate1.FormattingEnabled = True
        Me.ComboDate1.Location = New System.Drawing.Point(48, 44)
        Me.ComboDate1.MaxDropDownItems = 10
        Me.ComboDate1.Name = "ComboDate1"
        Me.ComboDate1.Size = New System.Drawing.Size(17, 21)
        Me.ComboDate1.TabIndex = 13
        Me.ComboDate1.TabStop = False
        '
        'ComboDate2
        '
        Me.ComboDate2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboDate2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ComboDate2.FormattingEnabled = True
        Me.ComboDate2.Location = New System.Drawing.Point(48, 23)
        Me.ComboDate2.MaxDropDownItems = 10
        Me.ComboDate2.Name = "ComboDate2"
        Me.ComboDate2.Size = New System.Drawing.Size(17, 21)
        Me.ComboDate2.TabIndex = 10
        Me.ComboDate2.TabStop = False
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoEllipsis = True
        Me.Label5.Location = New System.Drawing.Point(3, 73)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(169, 20)
        Me.Label5.TabIndex = 14
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.AutoEllipsis = True
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Dates Minimum"
        '
        'Label12
        '
        Me.Label12.AutoEllipsis = True
        Me.Label12.Location = New System.Drawing.Point(3, 46)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(44, 20)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "Jusqu'a"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.AutoEllipsis = True
        Me.Label14.Location = New System.Drawing.Point(3, 23)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(44, 20)
        Me.Label14.TabIndex = 9
        Me.Label14.Text = "De"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboClasses
        '
        Me.ComboClasses.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboClasses.FormattingEnabled = True
        Me.ComboClasses.Location = New System.Drawing.Point(127, 22)
        Me.ComboClasses.MaxDropDownItems = 30
        Me.ComboClasses.Name = "ComboClasses"
        Me.ComboClasses.Size = New System.Drawing.Size(57, 21)
        Me.ComboClasses.TabIndex = 34
        '
        'TxtVariable1
        '
        Me.TxtVariable1.Location = New System.Drawing.Point(546, 68)
        Me.TxtVariable1.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.TxtVariable1.Name = "TxtVariable1"
        Me.TxtVariable1.Size = New System.Drawing.Size(55, 20)
        Me.TxtVariable1.TabIndex = 55
        Me.TxtVariable1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxtVariable2
        '
        Me.TxtVariable2.Location = New System.Drawing.Point(489, 68)
        Me.TxtVariable2.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.TxtVariable2.Name = "TxtVariable2"
        Me.TxtVariable2.Size = New System.Drawing.Size(55, 20)
        Me.TxtVariable2.TabIndex = 54
        Me.TxtVariable2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxtVariable3
        '
        Me.TxtVariable3.Location = New System.Drawing.Point(432, 68)
        Me.TxtVariable3.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.TxtVariable3.Name = "TxtVariable3"
        Me.TxtVariable3.Size = New System.Drawing.Size(55, 20)
        Me.TxtVariable3.TabIndex = 53
        Me.TxtVariable3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxtVariable4
        '
        Me.TxtVariable4.Location = New System.Drawing.Point(546, 45)
        Me.TxtVariable4.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.TxtVariable4.Name = "TxtVariable4"
        Me.TxtVariable4.Size = New System.Drawing.Size(55, 20)
        Me.TxtVariable4.TabIndex = 51
        Me.TxtVariable4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxtVariable12
        '
        Me.TxtVariable12.Location = New System.Drawing.Point(489, 45)
        Me.TxtVariable12.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.TxtVariable12.Name = "TxtVariable12"
        Me.TxtVariable12.Size = New System.Drawing.Size(55, 20)
        Me.TxtVariable12.TabIndex = 50
        Me.TxtVariable12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxtVariable11
        '
        Me.TxtVariable11.Location = New System.Drawing.Point(432, 45)
        Me.TxtVariable11.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.TxtVariable11.Name = "TxtVariable11"
        Me.TxtVariable11.Size = New System.Drawing.Size(55, 20)
        Me.TxtVariable11.TabIndex = 49
        Me.TxtVariable11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxtVariable10
        '
        Me.TxtVariable10.Location = New System.Drawing.Point(546, 22)
        Me.TxtVariable10.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.TxtVariable10.Name = "TxtVariable10"
        Me.TxtVariable10.Size = New System.Drawing.Size(55, 20)
        Me.TxtVariable10.TabIndex = 47
        Me.TxtVariable10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxtVariable9
        '
        Me.TxtVariable9.Location = New System.Drawing.Point(489, 22)
        Me.TxtVariable9.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.TxtVariable9.Name = "TxtVariable9"
        Me.TxtVariable9.Size = New System.Drawing.Size(55, 20)
        Me.TxtVariable9.TabIndex = 46
        Me.TxtVariable9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxtVariable8
        '
        Me.TxtVariable8.Location = New System.Drawing.Point(432, 22)
        Me.TxtVariable8.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.TxtVariable8.Name = "TxtVariable8"
        Me.TxtVariable8.Size = New System.Drawing.Size(55, 20)
        Me.TxtVariable8.TabIndex = 45
        Me.TxtVariable8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxtVariable7
        '
        Me.TxtVariable7.Location = New System.Drawing.Point(241, 68)
        Me.TxtVariable7.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.TxtVariable7.Name = "TxtVariable7"
        Me.TxtVariable7.Size = New System.Drawing.Size(55, 20)
        Me.TxtVariable7.TabIndex = 42
        Me.TxtVariable7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxtVariable6
        '
        Me.TxtVariable6.Location = New System.Drawing.Point(184, 68)
        Me.TxtVariable6.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.TxtVariable6.Name = "TxtVariable6"
        Me.TxtVariable6.Size = New System.Drawing.Size(55, 20)
        Me.TxtVariable6.TabIndex = 41
        Me.TxtVariable6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxtVariable5
        '
        Me.TxtVariable5.Location = New System.Drawing.Point(127, 68)
        Me.TxtVariable5.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.TxtVariable5.Name = "TxtVariable5"
        Me.TxtVariable5.Size = New System.Drawing.Size(55, 20)
        Me.TxtVariable5.TabIndex = 40
        Me.TxtVariable5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxtUserMax3
        '
        Me.TxtUserMax3.Location = New System.Drawing.Point(241, 45)
        Me.TxtUserMax3.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.TxtUserMax3.Name = "TxtUserMax3"
        Me.TxtUserMax3.Size = New System.Drawing.Size(55, 20)
        Me.TxtUserMax3.TabIndex = 38
        Me.TxtUserMax3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxtUserMax2
        '
        Me.TxtUserMax2.Location = New System.Drawing.Point(184, 45)
        Me.TxtUserMax2.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.TxtUserMax2.Name = "TxtUserMax2"
        Me.TxtUserMax2.Size = New System.Drawing.Size(55, 20)
        Me.TxtUserMax2.TabIndex = 37
        Me.TxtUserMax2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TxtUserMax1
        '
        Me.TxtUserMax1.Location = New System.Drawing.Point(127, 45)
        Me.TxtUserMax1.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.TxtUserMax1.Name = "TxtUserMax1"
        Me.TxtUserMax1.Size = New System.Drawing.Size(55, 20)
        Me.TxtUserMax1.TabIndex = 36
        Me.TxtUserMax1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label24
        '
        Me.Label24.AutoEllipsis = True
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(305, 4)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(75, 13)
        Me.Label24.TabIndex = 43
        Me.Label24.Text = "Couleur Limite"
        '
        'Label23
        '
        Me.Label23.AutoEllipsis = True
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(0, 4)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(45, 13)
        Me.Label23.TabIndex = 32
        Me.Label23.Text = "Classes"
        '
        'CmbCouleur5
        '
        Me.CmbCouleur5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCouleur5.FormattingEnabled = True
        Me.CmbCouleur5.Location = New System.Drawing.Point(308, 68)
        Me.CmbCouleur5.MaxDropDownItems = 30
        Me.CmbCouleur5.Name = "CmbCouleur5"
        Me.CmbCouleur5.Size = New System.Drawing.Size(120, 21)
        Me.CmbCouleur5.TabIndex = 52
        '
        'CmbCouleur6
        '
        Me.CmbCouleur6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCouleur6.FormattingEnabled = True
        Me.CmbCouleur6.Location = New System.Drawing.Point(308, 45)
        Me.CmbCouleur6.MaxDropDownItems = 30
        Me.CmbCouleur6.Name = "CmbCouleur6"
        Me.CmbCouleur6.Size = New System.Drawing.Size(120, 21)
        Me.CmbCouleur6.TabIndex = 48
        '
        'CmbCouleur4
        '
        Me.CmbCouleur4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCouleur4.FormattingEnabled = True
        Me.CmbCouleur4.Location = New System.Drawing.Point(308, 22)
        Me.CmbCouleur4.MaxDropDownItems = 30
        Me.CmbCouleur4.Name = "CmbCouleur4"
        Me.CmbCouleur4.Size = New System.Drawing.Size(120, 21)
        Me.CmbCouleur4.TabIndex = 44
        '
        'CmbCouleur3
        '
        Me.CmbCouleur3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCouleur3.FormattingEnabled = True
        Me.CmbCouleur3.Location = New System.Drawing.Point(3, 68)
        Me.CmbCouleur3.MaxDropDownItems = 30
        Me.CmbCouleur3.Name = "CmbCouleur3"
        Me.CmbCouleur3.Size = New System.Drawing.Size(120, 21)
        Me.CmbCouleur3.TabIndex = 39
        '
        'CmbCouleur2
        '
        Me.CmbCouleur2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCouleur2.FormattingEnabled = True
        Me.CmbCouleur2.Location = New System.Drawing.Point(3, 45)
        Me.CmbCouleur2.MaxDropDownItems = 30
        Me.CmbCouleur2.Name = "CmbCouleur2"
        Me.CmbCouleur2.Size = New System.Drawing.Size(120, 21)
        Me.CmbCouleur2.TabIndex = 35
        '
        'CmbCouleur1
        '
        Me.CmbCouleur1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbCouleur1.FormattingEnabled = True
        Me.CmbCouleur1.Location = New System.Drawing.Point(3, 22)
        Me.CmbCouleur1.MaxDropDownItems = 30
        Me.CmbCouleur1.Name = "CmbCouleur1"
        Me.CmbCouleur1.Size = New System.Drawing.Size(120, 21)
        Me.CmbCouleur1.TabIndex = 33
        '
        'SplitContainerOption
        '
        Me.SplitContainerOption.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerOption.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainerOption.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerOption.Name = "SplitContainerOption"
        '
        'SplitContainerOption.Panel1
        '
        Me.SplitContainerOption.Panel1.Controls.Add(Me.graphique)
        '
        'SplitContainerOption.Panel2
        '
        Me.SplitContainerOption.Panel2.Controls.Add(Me.dgv_Donnees)
        Me.SplitContainerOption.Size = New System.Drawing.Size(814, 390)
        Me.SplitContainerOption.SplitterDistance = 536
        Me.SplitContainerOption.TabIndex = 0
        '
        'graphique
        '
        Me.graphique.Cursor = System.Windows.Forms.Cursors.Cross
        Me.graphique.Dock = System.Windows.Forms.DockStyle.Fill
        Me.graphique.Location = New System.Drawing.Point(0, 0)
        Me.graphique.Margin = New System.Windows.Forms.Padding(4)
        Me.graphique.Name = "graphique"
        Me.graphique.ScrollGrace = 0
        Me.graphique.ScrollMaxX = 0
        Me.graphique.ScrollMaxY = 0
        Me.graphique.ScrollMaxY2 = 0
        Me.graphique.ScrollMinX = 0
        Me.graphique.ScrollMinY = 0
        Me.graphique.ScrollMinY2 = 0
        Me.graphique.Size = New System.Drawing.Size(536, 390)
        Me.graphique.TabIndex = 6
        Me.graphique.TabStop = False
        '
        'dgv_Donnees
        '
        Me.dgv_Donnees.AllowUserToAddRows = False
        Me.dgv_Donnees.AllowUserToDeleteRows = False
        Me.dgv_Donnees.AllowUserToOrderColumns = True
        Me.dgv_Donnees.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Donnees.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle22
        Me.dgv_Donnees.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Donnees.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.Column1, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn8})
        Me.dgv_Donnees.ContextMenuStrip = Me.ContextMenuStrip
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle23.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle23.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv_Donnees.DefaultCellStyle = DataGridViewCellStyle23
        Me.dgv_Donnees.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Donnees.Location = New System.Drawing.Point(0, 0)
        Me.dgv_Donnees.Name = "dgv_Donnees"
        Me.dgv_Donnees.RowHeadersWidth = 21
        Me.dgv_Donnees.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgv_Donnees.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgv_Donnees.Size = New System.Drawing.Size(274, 390)
        Me.dgv_Donnees.TabIndex = 5
        Me.dgv_Donnees.VirtualMode = True
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Dates"
        Me.DataGridViewTextBoxColumn1.Name = "Dates"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 70
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Max"
        Me.DataGridViewTextBoxColumn2.Name = "Max"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn2.Width = 60
        '
        'Column1
        '
        Me.Column1.HeaderText = "Moyenne"
        Me.Column1.Name = "Moyenne"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 70
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Min"
        Me.DataGridViewTextBoxColumn3.Name = "Min"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn3.Width = 50
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "NbMes"
        Me.DataGridViewTextBoxColumn4.Name = "NbMes"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn4.Width = 65
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "NbMesEffic"
        Me.DataGridViewTextBoxColumn5.Name = "NbMesEffic"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn5.Width = 65
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "Ecart-type"
        Me.DataGridViewTextBoxColumn6.Name = "Ecart-type"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn6.Width = 65
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "Coeff Corr"
        Me.DataGridViewTextBoxColumn8.Name = "Coeff Corr"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn8.Width = 75
        '
        'F_Graphique
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(814, 512)
        Me.Controls.Add(Me.SplitContainerPrincipal)
        Me.Controls.Add(Me.ToolstripPrincipal)
        Me.HelpProvider1.SetHelpKeyword(Me, "quest.htm#Questionnaires_")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "F_Graphique"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ContextMenuStrip.ResumeLayout(False)
        Me.ToolstripPrincipal.ResumeLayout(False)
        Me.ToolstripPrincipal.PerformLayout()
        Me.SplitContainerPrincipal.Panel1.ResumeLayout(False)
        Me.SplitContainerPrincipal.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerPrincipal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerPrincipal.ResumeLayout(False)
        Me.SplitContLabelValeur.Panel1.ResumeLayout(False)
        Me.SplitContLabelValeur.Panel1.PerformLayout()
        Me.SplitContLabelValeur.Panel2.ResumeLayout(False)
        Me.SplitContLabelValeur.Panel2.PerformLayout()
        CType(Me.SplitContLabelValeur, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContLabelValeur.ResumeLayout(False)
        CType(Me.TxtVariable1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtVariable2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtVariable3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtVariable4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtVariable12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtVariable11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtVariable10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtVariable9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtVariable8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtVariable7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtVariable6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtVariable5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtUserMax3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtUserMax2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtUserMax1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerOption.Panel1.ResumeLayout(False)
        Me.SplitContainerOption.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerOption, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerOption.ResumeLayout(False)
        CType(Me.dgv_Donnees, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents TSMI_UnZoom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_Hachures As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_SupprOxDim As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_ModifAxes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolstripPrincipal As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSplitButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSplitButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripZoomButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripModifiableGraphButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSMI_EchangeXY As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Regularisation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_ZeroEspace As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_ChoixDonnees As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSMI_CVAutomatique As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_SauvegardeImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_FermerGraphique As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripTextBox6 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripGestionImagesGraphiques As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripGroupe As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripLabelGroupe As System.Windows.Forms.ToolStripLabel
    Friend WithEvents SplitContainerPrincipal As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContLabelValeur As System.Windows.Forms.SplitContainer
    Friend WithEvents TxtDate2 As GesFineClass.BufferedDateTimePicker
    Friend WithEvents TxtDate1 As GesFineClass.BufferedDateTimePicker
    Friend WithEvents ComboDate1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboDate2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ComboClasses As System.Windows.Forms.ComboBox
    Friend WithEvents TxtVariable1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtVariable2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtVariable3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtVariable4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtVariable12 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtVariable11 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtVariable10 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtVariable9 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtVariable8 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtVariable7 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtVariable6 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtVariable5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtUserMax3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtUserMax2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents TxtUserMax1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents CmbCouleur5 As System.Windows.Forms.ComboBox
    Friend WithEvents CmbCouleur6 As System.Windows.Forms.ComboBox
    Friend WithEvents CmbCouleur4 As System.Windows.Forms.ComboBox
    Friend WithEvents CmbCouleur3 As System.Windows.Forms.ComboBox
    Friend WithEvents CmbCouleur2 As System.Windows.Forms.ComboBox
    Friend WithEvents CmbCouleur1 As System.Windows.Forms.ComboBox
    Friend WithEvents SplitContainerOption As System.Windows.Forms.SplitContainer
    Friend WithEvents graphique As ZedGraph.ZedGraphControl
    Friend WithEvents dgv_Donnees As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
