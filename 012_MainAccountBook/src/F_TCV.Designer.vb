<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_TCV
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
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.Tool_Repart = New System.Windows.Forms.ToolStrip()
        Me.Btn_CategoryRepartAdd = New System.Windows.Forms.ToolStripButton()
        Me.Btn_CategoryRepartDel = New System.Windows.Forms.ToolStripButton()
        Me.Btn_CategoryRepartSwap = New System.Windows.Forms.ToolStripButton()
        Me.TSTB_CategoryRepartDelta = New System.Windows.Forms.ToolStripTextBox()
        Me.TSL_CategoryRepartDelta = New System.Windows.Forms.ToolStripLabel()
        Me.L_CategoryRepart = New System.Windows.Forms.Label()
        Me.DGV_CategoryRepart = New System.Windows.Forms.DataGridView()
        Me.DGV_CategoryRepart_id_tcv = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_CategoryRepart_id_tc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_CategoryRepart_id_cts = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_CategoryRepart_f_d = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_CategoryRepart_f_v = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_CategoryRepart_f_n = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.Tool_Category = New System.Windows.Forms.ToolStrip()
        Me.Btn_CategoryExpand = New System.Windows.Forms.ToolStripButton()
        Me.Btn_CategoryCollapse = New System.Windows.Forms.ToolStripButton()
        Me.Btn_CategoryAdd = New System.Windows.Forms.ToolStripButton()
        Me.Btn_CategorySubAdd = New System.Windows.Forms.ToolStripButton()
        Me.Btn_CategoryModify = New System.Windows.Forms.ToolStripButton()
        Me.Btn_CategoryDown = New System.Windows.Forms.ToolStripButton()
        Me.Btn_CategoryUp = New System.Windows.Forms.ToolStripButton()
        Me.L_Category = New System.Windows.Forms.Label()
        Me.TV_Category = New GesFineClass.BufferedTreeView()
        Me.ContextMenuCategory = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_CategoryModify = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategorySeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_CategoryCollapse = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategoryExpand = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategorySeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_CategoryFirst = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategoryUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategoryDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategoryLast = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategorySortAsc = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategorySeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_CategoryAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategorySubAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategoryDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategoryMerge = New System.Windows.Forms.ToolStripMenuItem()
        Me.OK = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.Tool_Repart.SuspendLayout()
        CType(Me.DGV_CategoryRepart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        Me.Tool_Category.SuspendLayout()
        Me.ContextMenuCategory.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = String.Empty
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(10, 10)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.OK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Size = New System.Drawing.Size(714, 402)
        Me.SplitContainer1.SplitterDistance = 371
        Me.SplitContainer1.TabIndex = 3
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer3)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer4)
        Me.SplitContainer2.Size = New System.Drawing.Size(714, 371)
        Me.SplitContainer2.SplitterDistance = 434
        Me.SplitContainer2.TabIndex = 1
        Me.SplitContainer2.TabStop = False
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer3.IsSplitterFixed = True
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.Tool_Repart)
        Me.SplitContainer3.Panel1.Controls.Add(Me.L_CategoryRepart)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.DGV_CategoryRepart)
        Me.SplitContainer3.Panel2.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
        Me.SplitContainer3.Size = New System.Drawing.Size(434, 371)
        Me.SplitContainer3.SplitterDistance = 51
        Me.SplitContainer3.SplitterWidth = 1
        Me.SplitContainer3.TabIndex = 0
        '
        'Tool_Repart
        '
        Me.Tool_Repart.AutoSize = False
        Me.Tool_Repart.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Tool_Repart.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_Repart.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_CategoryRepartAdd, Me.Btn_CategoryRepartDel, Me.Btn_CategoryRepartSwap, Me.TSTB_CategoryRepartDelta, Me.TSL_CategoryRepartDelta})
        Me.Tool_Repart.Location = New System.Drawing.Point(0, 23)
        Me.Tool_Repart.Name = "Tool_Repart"
        Me.Tool_Repart.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_Repart.Size = New System.Drawing.Size(434, 28)
        Me.Tool_Repart.TabIndex = 2
        '
        'Btn_CategoryRepartAdd
        '
        Me.Btn_CategoryRepartAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_CategoryRepartAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_CategoryRepartAdd.Name = "Btn_CategoryRepartAdd"
        Me.Btn_CategoryRepartAdd.Size = New System.Drawing.Size(23, 25)
        '
        'Btn_CategoryRepartDel
        '
        Me.Btn_CategoryRepartDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_CategoryRepartDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_CategoryRepartDel.Name = "Btn_CategoryRepartDel"
        Me.Btn_CategoryRepartDel.Size = New System.Drawing.Size(23, 25)
        '
        'Btn_CategoryRepartSwap
        '
        Me.Btn_CategoryRepartSwap.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_CategoryRepartSwap.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_CategoryRepartSwap.Name = "Btn_CategoryRepartSwap"
        Me.Btn_CategoryRepartSwap.Size = New System.Drawing.Size(23, 25)
        '
        'TSTB_CategoryRepartDelta
        '
        Me.TSTB_CategoryRepartDelta.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSTB_CategoryRepartDelta.Margin = New System.Windows.Forms.Padding(1, 0, 18, 0)
        Me.TSTB_CategoryRepartDelta.Name = "TSTB_CategoryRepartDelta"
        Me.TSTB_CategoryRepartDelta.ReadOnly = True
        Me.TSTB_CategoryRepartDelta.Size = New System.Drawing.Size(80, 28)
        Me.TSTB_CategoryRepartDelta.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TSL_CategoryRepartDelta
        '
        Me.TSL_CategoryRepartDelta.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSL_CategoryRepartDelta.Name = "TSL_CategoryRepartDelta"
        Me.TSL_CategoryRepartDelta.Size = New System.Drawing.Size(34, 25)
        Me.TSL_CategoryRepartDelta.Text = "Delta"
        '
        'L_CategoryRepart
        '
        Me.L_CategoryRepart.AutoSize = True
        Me.L_CategoryRepart.Location = New System.Drawing.Point(3, 6)
        Me.L_CategoryRepart.Name = "L_CategoryRepart"
        Me.L_CategoryRepart.Size = New System.Drawing.Size(39, 13)
        Me.L_CategoryRepart.TabIndex = 1
        Me.L_CategoryRepart.Text = "Label2"
        '
        'DGV_CategoryRepart
        '
        Me.DGV_CategoryRepart.AllowUserToAddRows = False
        Me.DGV_CategoryRepart.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGV_CategoryRepart.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_CategoryRepart.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGV_CategoryRepart_id_tcv, Me.DGV_CategoryRepart_id_tc, Me.DGV_CategoryRepart_id_cts, Me.DGV_CategoryRepart_f_d, Me.DGV_CategoryRepart_f_v, Me.DGV_CategoryRepart_f_n})
        Me.DGV_CategoryRepart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_CategoryRepart.Location = New System.Drawing.Point(0, 0)
        Me.DGV_CategoryRepart.MultiSelect = False
        Me.DGV_CategoryRepart.Name = "DGV_CategoryRepart"
        Me.DGV_CategoryRepart.RowHeadersWidth = 21
        Me.DGV_CategoryRepart.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGV_CategoryRepart.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_CategoryRepart.Size = New System.Drawing.Size(434, 313)
        Me.DGV_CategoryRepart.TabIndex = 3
        Me.DGV_CategoryRepart.VirtualMode = True
        '
        'DGV_CategoryRepart_id_tcv
        '
        Me.DGV_CategoryRepart_id_tcv.HeaderText = "DGV_CategoryRepart_id_tcv"
        Me.DGV_CategoryRepart_id_tcv.Name = "DGV_CategoryRepart_id_tcv"
        Me.DGV_CategoryRepart_id_tcv.ReadOnly = True
        Me.DGV_CategoryRepart_id_tcv.Visible = False
        '
        'DGV_CategoryRepart_id_tc
        '
        Me.DGV_CategoryRepart_id_tc.HeaderText = "DGV_CategoryRepart_id_tc"
        Me.DGV_CategoryRepart_id_tc.Name = "DGV_CategoryRepart_id_tc"
        Me.DGV_CategoryRepart_id_tc.ReadOnly = True
        Me.DGV_CategoryRepart_id_tc.Visible = False
        '
        'DGV_CategoryRepart_id_cts
        '
        Me.DGV_CategoryRepart_id_cts.HeaderText = "DGV_CategoryRepart_id_cts"
        Me.DGV_CategoryRepart_id_cts.Name = "DGV_CategoryRepart_id_cts"
        Me.DGV_CategoryRepart_id_cts.ReadOnly = True
        Me.DGV_CategoryRepart_id_cts.Visible = False
        '
        'DGV_CategoryRepart_f_d
        '
        Me.DGV_CategoryRepart_f_d.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGV_CategoryRepart_f_d.HeaderText = "DGV_CategoryRepart_f_d"
        Me.DGV_CategoryRepart_f_d.Name = "DGV_CategoryRepart_f_d"
        Me.DGV_CategoryRepart_f_d.ReadOnly = True
        Me.DGV_CategoryRepart_f_d.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DGV_CategoryRepart_f_v
        '
        Me.DGV_CategoryRepart_f_v.HeaderText = "DGV_CategoryRepart_f_v"
        Me.DGV_CategoryRepart_f_v.MinimumWidth = 60
        Me.DGV_CategoryRepart_f_v.Name = "DGV_CategoryRepart_f_v"
        Me.DGV_CategoryRepart_f_v.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_CategoryRepart_f_v.Width = 80
        '
        'DGV_CategoryRepart_f_n
        '
        Me.DGV_CategoryRepart_f_n.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGV_CategoryRepart_f_n.HeaderText = "DGV_CategoryRepart_f_n"
        Me.DGV_CategoryRepart_f_n.Name = "DGV_CategoryRepart_f_n"
        Me.DGV_CategoryRepart_f_n.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer4.IsSplitterFixed = True
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.Tool_Category)
        Me.SplitContainer4.Panel1.Controls.Add(Me.L_Category)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.TV_Category)
        Me.SplitContainer4.Panel2.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
        Me.SplitContainer4.Size = New System.Drawing.Size(276, 371)
        Me.SplitContainer4.SplitterDistance = 51
        Me.SplitContainer4.SplitterWidth = 1
        Me.SplitContainer4.TabIndex = 0
        '
        'Tool_Category
        '
        Me.Tool_Category.AutoSize = False
        Me.Tool_Category.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Tool_Category.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_Category.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_CategoryExpand, Me.Btn_CategoryCollapse, Me.Btn_CategoryAdd, Me.Btn_CategorySubAdd, Me.Btn_CategoryModify, Me.Btn_CategoryDown, Me.Btn_CategoryUp})
        Me.Tool_Category.Location = New System.Drawing.Point(0, 26)
        Me.Tool_Category.Name = "Tool_Category"
        Me.Tool_Category.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_Category.Size = New System.Drawing.Size(276, 25)
        Me.Tool_Category.TabIndex = 11
        '
        'Btn_CategoryExpand
        '
        Me.Btn_CategoryExpand.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_CategoryExpand.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_CategoryExpand.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_CategoryExpand.Name = "Btn_CategoryExpand"
        Me.Btn_CategoryExpand.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_CategoryCollapse
        '
        Me.Btn_CategoryCollapse.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_CategoryCollapse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_CategoryCollapse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_CategoryCollapse.Name = "Btn_CategoryCollapse"
        Me.Btn_CategoryCollapse.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_CategoryAdd
        '
        Me.Btn_CategoryAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_CategoryAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_CategoryAdd.Name = "Btn_CategoryAdd"
        Me.Btn_CategoryAdd.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_CategorySubAdd
        '
        Me.Btn_CategorySubAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_CategorySubAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_CategorySubAdd.Name = "Btn_CategorySubAdd"
        Me.Btn_CategorySubAdd.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_CategoryModify
        '
        Me.Btn_CategoryModify.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_CategoryModify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_CategoryModify.Name = "Btn_CategoryModify"
        Me.Btn_CategoryModify.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_CategoryDown
        '
        Me.Btn_CategoryDown.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_CategoryDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_CategoryDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_CategoryDown.Name = "Btn_CategoryDown"
        Me.Btn_CategoryDown.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_CategoryUp
        '
        Me.Btn_CategoryUp.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_CategoryUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_CategoryUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_CategoryUp.Name = "Btn_CategoryUp"
        Me.Btn_CategoryUp.Size = New System.Drawing.Size(23, 22)
        '
        'L_Category
        '
        Me.L_Category.AutoSize = True
        Me.L_Category.Location = New System.Drawing.Point(3, 6)
        Me.L_Category.Name = "L_Category"
        Me.L_Category.Size = New System.Drawing.Size(57, 13)
        Me.L_Category.TabIndex = 10
        Me.L_Category.Text = "L_Category"
        '
        'TV_Category
        '
        Me.TV_Category.ContextMenuStrip = Me.ContextMenuCategory
        Me.TV_Category.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TV_Category.HideSelection = False
        Me.TV_Category.Location = New System.Drawing.Point(0, 0)
        Me.TV_Category.Name = "TV_Category"
        Me.TV_Category.ShowLines = False
        Me.TV_Category.Size = New System.Drawing.Size(276, 313)
        Me.TV_Category.TabIndex = 0
        '
        'ContextMenuCategory
        '
        Me.ContextMenuCategory.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_CategoryModify, Me.TSMI_CategorySeparator1, Me.TSMI_CategoryCollapse, Me.TSMI_CategoryExpand, Me.TSMI_CategorySeparator2, Me.TSMI_CategoryFirst, Me.TSMI_CategoryUp, Me.TSMI_CategoryDown, Me.TSMI_CategoryLast, Me.TSMI_CategorySortAsc, Me.TSMI_CategorySeparator3, Me.TSMI_CategoryAdd, Me.TSMI_CategorySubAdd, Me.TSMI_CategoryDelete, Me.TSMI_CategoryMerge})
        Me.ContextMenuCategory.Name = "ContextMenuCategory"
        Me.ContextMenuCategory.Size = New System.Drawing.Size(390, 286)
        '
        'TSMI_CategoryModify
        '
        Me.TSMI_CategoryModify.Name = "TSMI_CategoryModify"
        Me.TSMI_CategoryModify.Size = New System.Drawing.Size(389, 22)
        Me.TSMI_CategoryModify.Text = "CC_Modif"
        '
        'TSMI_CategorySeparator1
        '
        Me.TSMI_CategorySeparator1.Name = "TSMI_CategorySeparator1"
        Me.TSMI_CategorySeparator1.Size = New System.Drawing.Size(386, 6)
        '
        'TSMI_CategoryCollapse
        '
        Me.TSMI_CategoryCollapse.Name = "TSMI_CategoryCollapse"
        Me.TSMI_CategoryCollapse.Size = New System.Drawing.Size(389, 22)
        Me.TSMI_CategoryCollapse.Text = "CC_Deplier"
        '
        'TSMI_CategoryExpand
        '
        Me.TSMI_CategoryExpand.Name = "TSMI_CategoryExpand"
        Me.TSMI_CategoryExpand.Size = New System.Drawing.Size(389, 22)
        Me.TSMI_CategoryExpand.Text = "CC_Deployer"
        '
        'TSMI_CategorySeparator2
        '
        Me.TSMI_CategorySeparator2.Name = "TSMI_CategorySeparator2"
        Me.TSMI_CategorySeparator2.Size = New System.Drawing.Size(386, 6)
        '
        'TSMI_CategoryFirst
        '
        Me.TSMI_CategoryFirst.Name = "TSMI_CategoryFirst"
        Me.TSMI_CategoryFirst.Size = New System.Drawing.Size(389, 22)
        Me.TSMI_CategoryFirst.Text = "CCF_1ere"
        '
        'TSMI_CategoryUp
        '
        Me.TSMI_CategoryUp.Name = "TSMI_CategoryUp"
        Me.TSMI_CategoryUp.Size = New System.Drawing.Size(389, 22)
        Me.TSMI_CategoryUp.Text = "CCF_MontePosition"
        '
        'TSMI_CategoryDown
        '
        Me.TSMI_CategoryDown.Name = "TSMI_CategoryDown"
        Me.TSMI_CategoryDown.Size = New System.Drawing.Size(389, 22)
        Me.TSMI_CategoryDown.Text = "CCF_DescendPosition"
        '
        'TSMI_CategoryLast
        '
        Me.TSMI_CategoryLast.Name = "TSMI_CategoryLast"
        Me.TSMI_CategoryLast.Size = New System.Drawing.Size(389, 22)
        Me.TSMI_CategoryLast.Text = "CCF_Derniere"
        '
        'TSMI_CategorySortAsc
        '
        Me.TSMI_CategorySortAsc.Name = "TSMI_CategorySortAsc"
        Me.TSMI_CategorySortAsc.Size = New System.Drawing.Size(389, 22)
        Me.TSMI_CategorySortAsc.Text = "CCF_TrierCategorie"
        '
        'TSMI_CategorySeparator3
        '
        Me.TSMI_CategorySeparator3.Name = "TSMI_CategorySeparator3"
        Me.TSMI_CategorySeparator3.Size = New System.Drawing.Size(386, 6)
        '
        'TSMI_CategoryAdd
        '
        Me.TSMI_CategoryAdd.Name = "TSMI_CategoryAdd"
        Me.TSMI_CategoryAdd.Size = New System.Drawing.Size(389, 22)
        Me.TSMI_CategoryAdd.Text = "CC_CategorieAjouter"
        '
        'TSMI_CategorySubAdd
        '
        Me.TSMI_CategorySubAdd.Name = "TSMI_CategorySubAdd"
        Me.TSMI_CategorySubAdd.Size = New System.Drawing.Size(389, 22)
        Me.TSMI_CategorySubAdd.Text = "CC_SousCategorieAjouter"
        '
        'TSMI_CategoryDelete
        '
        Me.TSMI_CategoryDelete.Name = "TSMI_CategoryDelete"
        Me.TSMI_CategoryDelete.Size = New System.Drawing.Size(389, 22)
        Me.TSMI_CategoryDelete.Text = "CCF_Supprimer"
        '
        'TSMI_CategoryMerge
        '
        Me.TSMI_CategoryMerge.Name = "TSMI_CategoryMerge"
        Me.TSMI_CategoryMerge.Size = New System.Drawing.Size(389, 22)
        Me.TSMI_CategoryMerge.Text = "CCF_Fusion"
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(519, 0)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(94, 25)
        Me.OK.TabIndex = 20
        Me.OK.Text = "Button1"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(619, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 21
        Me.Cancel.Text = "Button1"
        '
        'F_TCV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(734, 422)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "F_TC.htm")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_TCV"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.PerformLayout()
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.Tool_Repart.ResumeLayout(False)
        Me.Tool_Repart.PerformLayout()
        CType(Me.DGV_CategoryRepart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel1.PerformLayout()
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.ResumeLayout(False)
        Me.Tool_Category.ResumeLayout(False)
        Me.Tool_Category.PerformLayout()
        Me.ContextMenuCategory.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents L_CategoryRepart As System.Windows.Forms.Label
    Friend WithEvents Tool_Repart As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_CategoryRepartAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CategoryRepartDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSTB_CategoryRepartDelta As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents TSL_CategoryRepartDelta As System.Windows.Forms.ToolStripLabel
    Friend WithEvents DGV_CategoryRepart As System.Windows.Forms.DataGridView
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents L_Category As System.Windows.Forms.Label
    Friend WithEvents Tool_Category As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_CategoryExpand As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CategoryCollapse As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CategoryAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CategorySubAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CategoryModify As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CategoryDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CategoryUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents TV_Category As GesFineClass.BufferedTreeView
    Friend WithEvents ContextMenuCategory As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_CategoryModify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategorySeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_CategoryCollapse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategoryExpand As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategorySeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_CategoryFirst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategoryUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategoryDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategoryLast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategorySeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_CategoryAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategorySubAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategoryDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategoryMerge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Btn_CategoryRepartSwap As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSMI_CategorySortAsc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DGV_CategoryRepart_id_tcv As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_CategoryRepart_id_tc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_CategoryRepart_id_cts As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_CategoryRepart_f_d As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_CategoryRepart_f_v As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_CategoryRepart_f_n As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
