Imports GesFineClass

Partial Public Class F_SG
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.spl = New System.Windows.Forms.SplitContainer
        Me.chkForceMigration = New System.Windows.Forms.CheckBox
        Me.chkComputeMissing = New System.Windows.Forms.CheckBox
        Me.chkMigrateLost = New System.Windows.Forms.CheckBox
        Me.tpick = New GesFineClass.BufferedDateTimePicker
        Me.d_Cmb_Month = New System.Windows.Forms.ComboBox
        Me.Tpick2 = New GesFineClass.BufferedDateTimePicker
        Me.d_Cmb_Month2 = New System.Windows.Forms.ComboBox
        Me.lblperiod = New System.Windows.Forms.Label
        Me.lblDate2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Chart = New ZedGraph.ZedGraphControl
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.TSMain = New System.Windows.Forms.ToolStrip
        Me.TSS_btMenu = New System.Windows.Forms.ToolStripButton
        Me.TSS_btZoom = New System.Windows.Forms.ToolStripDropDownButton
        Me.TSSmenu_ZoomOUT = New System.Windows.Forms.ToolStripMenuItem
        Me.TSSmenu_ZoomIN = New System.Windows.Forms.ToolStripMenuItem
        Me.TSS_btExtend = New System.Windows.Forms.ToolStripDropDownButton
        Me.Tssmenu_extend_SGNat = New System.Windows.Forms.ToolStripMenuItem
        Me.Tssmenu_extend_SGLeak = New System.Windows.Forms.ToolStripMenuItem
        Me.Tssmenu_extend_SGSettling = New System.Windows.Forms.ToolStripMenuItem
        Me.Tssmenu_extend_SGIR104 = New System.Windows.Forms.ToolStripMenuItem
        Me.TSmenu_extend_Txt = New System.Windows.Forms.ToolStripTextBox
        Me.TS_cbList = New System.Windows.Forms.ToolStripComboBox
        Me.LblBU = New System.Windows.Forms.ToolStripLabel
        Me.TS_bt_Delta_Graph = New System.Windows.Forms.ToolStripButton
        Me.TS_bt_Zoom_XAxis_on_Variation = New System.Windows.Forms.ToolStripButton
        Me.TS_bt_Separator_min_max = New System.Windows.Forms.ToolStripSeparator
        Me.TS_bt_Horizontal_Zoom = New System.Windows.Forms.ToolStripButton
        Me.TS_bt_Zoom_Max = New System.Windows.Forms.ToolStripButton
        Me.TS_cb_Min = New System.Windows.Forms.ToolStripComboBox
        Me.TS_Lbl_Min = New System.Windows.Forms.ToolStripLabel
        Me.ms_SeparatorExtent = New System.Windows.Forms.ToolStripSeparator
        Me.TS_Bt_ExtendOff = New System.Windows.Forms.ToolStripButton
        Me.TS_Lbl_Max = New System.Windows.Forms.ToolStripLabel
        Me.TS_cbExtend = New System.Windows.Forms.ToolStripComboBox
        Me.TS_bt_Inflation_Correction = New System.Windows.Forms.ToolStripLabel
        Me.TS_cbInflation = New System.Windows.Forms.ToolStripComboBox
        Me.TS_Lbl_inflation = New System.Windows.Forms.ToolStripLabel
        Me.CMenu_ChartDate = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mrcc_Reset = New System.Windows.Forms.ToolStripMenuItem
        Me.TSSmenu_CloneDelta_Pin = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.spl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.spl.Panel1.SuspendLayout()
        Me.spl.Panel2.SuspendLayout()
        Me.spl.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TSMain.SuspendLayout()
        Me.CMenu_ChartDate.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = ""
        '
        'spl
        '
        Me.spl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spl.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.spl.IsSplitterFixed = True
        Me.spl.Location = New System.Drawing.Point(0, 25)
        Me.spl.Name = "spl"
        Me.spl.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spl.Panel1
        '
        Me.spl.Panel1.Controls.Add(Me.chkForceMigration)
        Me.spl.Panel1.Controls.Add(Me.chkComputeMissing)
        Me.spl.Panel1.Controls.Add(Me.chkMigrateLost)
        Me.spl.Panel1.Controls.Add(Me.tpick)
        Me.spl.Panel1.Controls.Add(Me.d_Cmb_Month)
        Me.spl.Panel1.Controls.Add(Me.Tpick2)
        Me.spl.Panel1.Controls.Add(Me.d_Cmb_Month2)
        Me.spl.Panel1.Controls.Add(Me.lblperiod)
        Me.spl.Panel1.Controls.Add(Me.lblDate2)
        Me.spl.Panel1.Controls.Add(Me.Label4)
        '
        'spl.Panel2
        '
        Me.spl.Panel2.Controls.Add(Me.Panel1)
        Me.spl.Panel2.Controls.Add(Me.Panel2)
        Me.spl.Size = New System.Drawing.Size(1027, 537)
        Me.spl.SplitterDistance = 93
        Me.spl.TabIndex = 1
        Me.spl.TabStop = False
        '
        'chkForceMigration
        '
        Me.chkForceMigration.AutoSize = True
        Me.chkForceMigration.Location = New System.Drawing.Point(220, 60)
        Me.chkForceMigration.Name = "chkForceMigration"
        Me.chkForceMigration.Size = New System.Drawing.Size(255, 17)
        Me.chkForceMigration.TabIndex = 10
        Me.chkForceMigration.Text = "Force la migration des données non encore migrées"
        Me.chkForceMigration.UseVisualStyleBackColor = True
        '
        'chkComputeMissing
        '
        Me.chkComputeMissing.AutoSize = True
        Me.chkComputeMissing.Location = New System.Drawing.Point(220, 37)
        Me.chkComputeMissing.Name = "chkComputeMissing"
        Me.chkComputeMissing.Size = New System.Drawing.Size(339, 17)
        Me.chkComputeMissing.TabIndex = 9
        Me.chkComputeMissing.Text = "Calcule les données non existantes (mais recalcul: probabilité d'erreur)"
        Me.chkComputeMissing.UseVisualStyleBackColor = True
        '
        'chkMigrateLost
        '
        Me.chkMigrateLost.AutoSize = True
        Me.chkMigrateLost.Location = New System.Drawing.Point(220, 13)
        Me.chkMigrateLost.Name = "chkMigrateLost"
        Me.chkMigrateLost.Size = New System.Drawing.Size(161, 17)
        Me.chkMigrateLost.TabIndex = 8
        Me.chkMigrateLost.Text = "Migrer les données perdues"
        Me.chkMigrateLost.UseVisualStyleBackColor = True
        '
        'tpick
        '
        Me.tpick.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.tpick.Location = New System.Drawing.Point(66, 46)
        Me.tpick.Name = "tpick"
        Me.tpick.Size = New System.Drawing.Size(100, 20)
        Me.tpick.TabIndex = 7
        '
        'd_Cmb_Month
        '
        Me.d_Cmb_Month.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.d_Cmb_Month.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.d_Cmb_Month.FormattingEnabled = True
        Me.d_Cmb_Month.Location = New System.Drawing.Point(48, 44)
        Me.d_Cmb_Month.MaxDropDownItems = 10
        Me.d_Cmb_Month.Name = "d_Cmb_Month"
        Me.d_Cmb_Month.Size = New System.Drawing.Size(17, 21)
        Me.d_Cmb_Month.TabIndex = 6
        Me.d_Cmb_Month.TabStop = False
        '
        'Tpick2
        '
        Me.Tpick2.CustomFormat = ""
        Me.Tpick2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Tpick2.Location = New System.Drawing.Point(66, 23)
        Me.Tpick2.Name = "Tpick2"
        Me.Tpick2.Size = New System.Drawing.Size(100, 20)
        Me.Tpick2.TabIndex = 4
        '
        'd_Cmb_Month2
        '
        Me.d_Cmb_Month2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.d_Cmb_Month2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.d_Cmb_Month2.FormattingEnabled = True
        Me.d_Cmb_Month2.Location = New System.Drawing.Point(48, 23)
        Me.d_Cmb_Month2.MaxDropDownItems = 10
        Me.d_Cmb_Month2.Name = "d_Cmb_Month2"
        Me.d_Cmb_Month2.Size = New System.Drawing.Size(17, 21)
        Me.d_Cmb_Month2.TabIndex = 3
        Me.d_Cmb_Month2.TabStop = False
        '
        'lblperiod
        '
        Me.lblperiod.AutoEllipsis = True
        Me.lblperiod.Location = New System.Drawing.Point(3, 46)
        Me.lblperiod.Name = "lblperiod"
        Me.lblperiod.Size = New System.Drawing.Size(44, 20)
        Me.lblperiod.TabIndex = 5
        Me.lblperiod.Text = "Fin"
        Me.lblperiod.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDate2
        '
        Me.lblDate2.AutoEllipsis = True
        Me.lblDate2.Location = New System.Drawing.Point(3, 23)
        Me.lblDate2.Name = "lblDate2"
        Me.lblDate2.Size = New System.Drawing.Size(44, 20)
        Me.lblDate2.TabIndex = 2
        Me.lblDate2.Text = "Début"
        Me.lblDate2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Période"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Chart)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1027, 440)
        Me.Panel1.TabIndex = 4
        '
        'Chart
        '
        Me.Chart.Cursor = System.Windows.Forms.Cursors.Cross
        Me.Chart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Chart.Location = New System.Drawing.Point(0, 0)
        Me.Chart.Margin = New System.Windows.Forms.Padding(4)
        Me.Chart.Name = "Chart"
        Me.Chart.ScrollGrace = 0
        Me.Chart.ScrollMaxX = 0
        Me.Chart.ScrollMaxY = 0
        Me.Chart.ScrollMaxY2 = 0
        Me.Chart.ScrollMinX = 0
        Me.Chart.ScrollMinY = 0
        Me.Chart.ScrollMinY2 = 0
        Me.Chart.Size = New System.Drawing.Size(1027, 440)
        Me.Chart.TabIndex = 4
        Me.Chart.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1027, 440)
        Me.Panel2.TabIndex = 5
        '
        'TSMain
        '
        Me.TSMain.AutoSize = False
        Me.TSMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TSMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSS_btMenu, Me.TSS_btZoom, Me.TSS_btExtend, Me.TS_cbList, Me.LblBU, Me.TS_bt_Delta_Graph, Me.TS_bt_Zoom_XAxis_on_Variation, Me.TS_bt_Separator_min_max, Me.TS_bt_Horizontal_Zoom, Me.TS_bt_Zoom_Max, Me.TS_cb_Min, Me.TS_Lbl_Min, Me.ms_SeparatorExtent, Me.TS_Bt_ExtendOff, Me.TS_Lbl_Max, Me.TS_cbExtend, Me.TS_bt_Inflation_Correction, Me.TS_cbInflation, Me.TS_Lbl_inflation})
        Me.TSMain.Location = New System.Drawing.Point(0, 0)
        Me.TSMain.Name = "TSMain"
        Me.TSMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.TSMain.Size = New System.Drawing.Size(1027, 25)
        Me.TSMain.TabIndex = 2
        '
        'TSS_btMenu
        '
        Me.TSS_btMenu.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSS_btMenu.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSS_btMenu.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSS_btMenu.Name = "TSS_btMenu"
        Me.TSS_btMenu.Size = New System.Drawing.Size(23, 22)
        '
        'TSS_btZoom
        '
        Me.TSS_btZoom.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSS_btZoom.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSS_btZoom.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSSmenu_ZoomOUT, Me.TSSmenu_ZoomIN})
        Me.TSS_btZoom.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSS_btZoom.Name = "TSS_btZoom"
        Me.TSS_btZoom.Size = New System.Drawing.Size(13, 22)
        '
        'TSSmenu_ZoomOUT
        '
        Me.TSSmenu_ZoomOUT.Name = "TSSmenu_ZoomOUT"
        Me.TSSmenu_ZoomOUT.Size = New System.Drawing.Size(257, 22)
        Me.TSSmenu_ZoomOUT.Text = "Dézoomer (fin de selection possible)"
        '
        'TSSmenu_ZoomIN
        '
        Me.TSSmenu_ZoomIN.Name = "TSSmenu_ZoomIN"
        Me.TSSmenu_ZoomIN.Size = New System.Drawing.Size(257, 22)
        Me.TSSmenu_ZoomIN.Text = "Zoomer sur la sélection"
        '
        'TSS_btExtend
        '
        Me.TSS_btExtend.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSS_btExtend.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSS_btExtend.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Tssmenu_extend_SGNat, Me.Tssmenu_extend_SGLeak, Me.Tssmenu_extend_SGSettling, Me.Tssmenu_extend_SGIR104, Me.TSmenu_extend_Txt})
        Me.TSS_btExtend.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSS_btExtend.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.TSS_btExtend.Name = "TSS_btExtend"
        Me.TSS_btExtend.Size = New System.Drawing.Size(13, 22)
        '
        'Tssmenu_extend_SGNat
        '
        Me.Tssmenu_extend_SGNat.Name = "Tssmenu_extend_SGNat"
        Me.Tssmenu_extend_SGNat.Size = New System.Drawing.Size(220, 22)
        Me.Tssmenu_extend_SGNat.Text = "SG Naturel"
        '
        'Tssmenu_extend_SGLeak
        '
        Me.Tssmenu_extend_SGLeak.Name = "Tssmenu_extend_SGLeak"
        Me.Tssmenu_extend_SGLeak.Size = New System.Drawing.Size(220, 22)
        Me.Tssmenu_extend_SGLeak.Text = "SGLeak"
        '
        'Tssmenu_extend_SGSettling
        '
        Me.Tssmenu_extend_SGSettling.Name = "Tssmenu_extend_SGSettling"
        Me.Tssmenu_extend_SGSettling.Size = New System.Drawing.Size(220, 22)
        Me.Tssmenu_extend_SGSettling.Text = "SG Tassement"
        '
        'Tssmenu_extend_SGIR104
        '
        Me.Tssmenu_extend_SGIR104.Name = "Tssmenu_extend_SGIR104"
        Me.Tssmenu_extend_SGIR104.Size = New System.Drawing.Size(220, 22)
        Me.Tssmenu_extend_SGIR104.Text = "SG Intrusif Rhonalpin > 104"
        '
        'TSmenu_extend_Txt
        '
        Me.TSmenu_extend_Txt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TSmenu_extend_Txt.Name = "TSmenu_extend_Txt"
        Me.TSmenu_extend_Txt.Size = New System.Drawing.Size(160, 16)
        '
        'TS_cbList
        '
        Me.TS_cbList.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TS_cbList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TS_cbList.Margin = New System.Windows.Forms.Padding(1, 0, 20, 0)
        Me.TS_cbList.Name = "TS_cbList"
        Me.TS_cbList.Size = New System.Drawing.Size(100, 25)
        '
        'LblBU
        '
        Me.LblBU.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.LblBU.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LblBU.Name = "LblBU"
        Me.LblBU.Size = New System.Drawing.Size(57, 22)
        Me.LblBU.Text = "unité"
        '
        'TS_bt_Delta_Graph
        '
        Me.TS_bt_Delta_Graph.CheckOnClick = True
        Me.TS_bt_Delta_Graph.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TS_bt_Delta_Graph.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TS_bt_Delta_Graph.Name = "TS_bt_Delta_Graph"
        Me.TS_bt_Delta_Graph.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.TS_bt_Delta_Graph.Size = New System.Drawing.Size(23, 22)
        '
        'TS_bt_Zoom_XAxis_on_Variation
        '
        Me.TS_bt_Zoom_XAxis_on_Variation.CheckOnClick = True
        Me.TS_bt_Zoom_XAxis_on_Variation.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TS_bt_Zoom_XAxis_on_Variation.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TS_bt_Zoom_XAxis_on_Variation.Name = "TS_bt_Zoom_XAxis_on_Variation"
        Me.TS_bt_Zoom_XAxis_on_Variation.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.TS_bt_Zoom_XAxis_on_Variation.Size = New System.Drawing.Size(23, 22)
        '
        'TS_bt_Separator_min_max
        '
        Me.TS_bt_Separator_min_max.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.TS_bt_Separator_min_max.Name = "TS_bt_Separator_min_max"
        Me.TS_bt_Separator_min_max.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.TS_bt_Separator_min_max.Size = New System.Drawing.Size(6, 25)
        '
        'TS_bt_Horizontal_Zoom
        '
        Me.TS_bt_Horizontal_Zoom.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TS_bt_Horizontal_Zoom.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TS_bt_Horizontal_Zoom.Name = "TS_bt_Horizontal_Zoom"
        Me.TS_bt_Horizontal_Zoom.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.TS_bt_Horizontal_Zoom.Size = New System.Drawing.Size(23, 22)
        '
        'TS_bt_Zoom_Max
        '
        Me.TS_bt_Zoom_Max.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TS_bt_Zoom_Max.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TS_bt_Zoom_Max.Name = "TS_bt_Zoom_Max"
        Me.TS_bt_Zoom_Max.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.TS_bt_Zoom_Max.Size = New System.Drawing.Size(23, 22)
        '
        'TS_cb_Min
        '
        Me.TS_cb_Min.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TS_cb_Min.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TS_cb_Min.Margin = New System.Windows.Forms.Padding(1, 0, 20, 0)
        Me.TS_cb_Min.Name = "TS_cb_Min"
        Me.TS_cb_Min.Size = New System.Drawing.Size(100, 25)
        '
        'TS_Lbl_Min
        '
        Me.TS_Lbl_Min.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TS_Lbl_Min.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TS_Lbl_Min.Name = "TS_Lbl_Min"
        Me.TS_Lbl_Min.Size = New System.Drawing.Size(31, 22)
        Me.TS_Lbl_Min.Text = "min"
        '
        'ms_SeparatorExtent
        '
        Me.ms_SeparatorExtent.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.ms_SeparatorExtent.Name = "ms_SeparatorExtent"
        Me.ms_SeparatorExtent.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ms_SeparatorExtent.Size = New System.Drawing.Size(6, 25)
        '
        'TS_Bt_ExtendOff
        '
        Me.TS_Bt_ExtendOff.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TS_Bt_ExtendOff.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TS_Bt_ExtendOff.Name = "TS_Bt_ExtendOff"
        Me.TS_Bt_ExtendOff.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.TS_Bt_ExtendOff.Size = New System.Drawing.Size(23, 22)
        '
        'TS_Lbl_Max
        '
        Me.TS_Lbl_Max.Margin = New System.Windows.Forms.Padding(10, 1, 0, 2)
        Me.TS_Lbl_Max.Name = "TS_Lbl_Max"
        Me.TS_Lbl_Max.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.TS_Lbl_Max.Size = New System.Drawing.Size(33, 22)
        Me.TS_Lbl_Max.Text = "max"
        '
        'TS_cbExtend
        '
        Me.TS_cbExtend.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TS_cbExtend.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TS_cbExtend.Margin = New System.Windows.Forms.Padding(1, 0, 20, 0)
        Me.TS_cbExtend.Name = "TS_cbExtend"
        Me.TS_cbExtend.Size = New System.Drawing.Size(100, 25)
        '
        'TS_bt_Inflation_Correction
        '
        Me.TS_bt_Inflation_Correction.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TS_bt_Inflation_Correction.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
        Me.TS_bt_Inflation_Correction.Name = "TS_bt_Inflation_Correction"
        Me.TS_bt_Inflation_Correction.Size = New System.Drawing.Size(73, 22)
        Me.TS_bt_Inflation_Correction.Text = "Type inflation"
        '
        'TS_cbInflation
        '
        Me.TS_cbInflation.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TS_cbInflation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TS_cbInflation.Name = "TS_cbInflation"
        Me.TS_cbInflation.Size = New System.Drawing.Size(100, 25)
        '
        'TS_Lbl_inflation
        '
        Me.TS_Lbl_inflation.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TS_Lbl_inflation.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TS_Lbl_inflation.Name = "TS_Lbl_inflation"
        Me.TS_Lbl_inflation.Size = New System.Drawing.Size(73, 22)
        Me.TS_Lbl_inflation.Text = "Type donnée"
        '
        'CMenu_ChartDate
        '
        Me.CMenu_ChartDate.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mrcc_Reset, Me.TSSmenu_CloneDelta_Pin})
        Me.CMenu_ChartDate.Name = "CMenu_ChartDate"
        Me.CMenu_ChartDate.Size = New System.Drawing.Size(120, 48)
        '
        'mrcc_Reset
        '
        Me.mrcc_Reset.Name = "mrcc_Reset"
        Me.mrcc_Reset.Size = New System.Drawing.Size(119, 22)
        Me.mrcc_Reset.Text = "Verrouiller"
        '
        'TSSmenu_CloneDelta_Pin
        '
        Me.TSSmenu_CloneDelta_Pin.Name = "TSSmenu_CloneDelta_Pin"
        Me.TSSmenu_CloneDelta_Pin.Size = New System.Drawing.Size(119, 22)
        Me.TSSmenu_CloneDelta_Pin.Text = "Epingler"
        '
        'F_SG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1027, 562)
        Me.Controls.Add(Me.spl)
        Me.Controls.Add(Me.TSMain)
        Me.HelpProvider1.SetHelpKeyword(Me, "304")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Name = "F_SG"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.spl.Panel1.ResumeLayout(False)
        Me.spl.Panel1.PerformLayout()
        Me.spl.Panel2.ResumeLayout(False)
        CType(Me.spl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.spl.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.TSMain.ResumeLayout(False)
        Me.TSMain.PerformLayout()
        Me.CMenu_ChartDate.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
