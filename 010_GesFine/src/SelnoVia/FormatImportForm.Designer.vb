Imports GesFine
Namespace Global.SelnoVia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormatImportForm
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
        Me.DGV_Condition = New System.Windows.Forms.DataGridView()
        Me.DGV_Cond_ck = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DGV_Cond_co = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DGV_Cond_cv = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_Cond_id_fir = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_Cond_id_firc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuConditions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_CondAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CondDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CondDeleteAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tool_Cond = New System.Windows.Forms.ToolStrip()
        Me.TSL_Condition = New System.Windows.Forms.ToolStripLabel()
        Me.Btn_CondSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Btn_CondAdd = New System.Windows.Forms.ToolStripButton()
        Me.Btn_CondDel = New System.Windows.Forms.ToolStripButton()
        Me.TSL_ConditionANDLabel = New System.Windows.Forms.ToolStripLabel()
        Me.DGV_Action = New System.Windows.Forms.DataGridView()
        Me.DGV_Action_s = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_Action_sk = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DGV_Action_sa = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DGV_Action_r = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_Action_id_fir = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_Action_id_fira = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuAction = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_ActionFirst = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_ActionUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_ActionDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_ActionLast = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_ActionSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_ActionAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_ActionDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_ActionDeleteAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tool_Action = New System.Windows.Forms.ToolStrip()
        Me.TSL_Action = New System.Windows.Forms.ToolStripLabel()
        Me.Btn_ActionSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Btn_ActionAdd = New System.Windows.Forms.ToolStripButton()
        Me.Btn_ActionDel = New System.Windows.Forms.ToolStripButton()
        Me.Btn_ActionSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Btn_ActionUp = New System.Windows.Forms.ToolStripButton()
        Me.Btn_ActionDown = New System.Windows.Forms.ToolStripButton()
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
        CType(Me.DGV_Condition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuConditions.SuspendLayout()
        Me.Tool_Cond.SuspendLayout()
        CType(Me.DGV_Action, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuAction.SuspendLayout()
        Me.Tool_Action.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = ""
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
        Me.SplitContainer1.Size = New System.Drawing.Size(644, 341)
        Me.SplitContainer1.SplitterDistance = 310
        Me.SplitContainer1.TabIndex = 5
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.DGV_Condition)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Tool_Cond)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.DGV_Action)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Tool_Action)
        Me.SplitContainer2.Size = New System.Drawing.Size(644, 310)
        Me.SplitContainer2.SplitterDistance = 110
        Me.SplitContainer2.TabIndex = 3
        '
        'DGV_Condition
        '
        Me.DGV_Condition.AllowUserToAddRows = False
        Me.DGV_Condition.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGV_Condition.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_Condition.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGV_Cond_ck, Me.DGV_Cond_co, Me.DGV_Cond_cv, Me.DGV_Cond_id_fir, Me.DGV_Cond_id_firc})
        Me.DGV_Condition.ContextMenuStrip = Me.ContextMenuConditions
        Me.DGV_Condition.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_Condition.Location = New System.Drawing.Point(0, 25)
        Me.DGV_Condition.MultiSelect = False
        Me.DGV_Condition.Name = "DGV_Condition"
        Me.DGV_Condition.RowHeadersWidth = 21
        Me.DGV_Condition.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGV_Condition.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_Condition.Size = New System.Drawing.Size(644, 85)
        Me.DGV_Condition.TabIndex = 4
        Me.DGV_Condition.VirtualMode = True
        '
        'DGV_Cond_ck
        '
        Me.DGV_Cond_ck.HeaderText = "DGV_Cond_ck"
        Me.DGV_Cond_ck.MaxDropDownItems = 30
        Me.DGV_Cond_ck.Name = "DGV_Cond_ck"
        Me.DGV_Cond_ck.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Cond_ck.Width = 160
        '
        'DGV_Cond_co
        '
        Me.DGV_Cond_co.HeaderText = "DGV_Cond_co"
        Me.DGV_Cond_co.MaxDropDownItems = 30
        Me.DGV_Cond_co.Name = "DGV_Cond_co"
        Me.DGV_Cond_co.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Cond_co.Width = 220
        '
        'DGV_Cond_cv
        '
        Me.DGV_Cond_cv.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGV_Cond_cv.HeaderText = "DGV_Cond_cv"
        Me.DGV_Cond_cv.Name = "DGV_Cond_cv"
        Me.DGV_Cond_cv.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DGV_Cond_id_fir
        '
        Me.DGV_Cond_id_fir.HeaderText = "DGV_Cond_id_fir"
        Me.DGV_Cond_id_fir.Name = "DGV_Cond_id_fir"
        Me.DGV_Cond_id_fir.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_Cond_id_fir.Visible = False
        '
        'DGV_Cond_id_firc
        '
        Me.DGV_Cond_id_firc.HeaderText = "DGV_Cond_id_firc"
        Me.DGV_Cond_id_firc.Name = "DGV_Cond_id_firc"
        Me.DGV_Cond_id_firc.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_Cond_id_firc.Visible = False
        '
        'ContextMenuConditions
        '
        Me.ContextMenuConditions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_CondAdd, Me.TSMI_CondDel, Me.TSMI_CondDeleteAll})
        Me.ContextMenuConditions.Name = "ContextMenuStrip1"
        Me.ContextMenuConditions.Size = New System.Drawing.Size(242, 70)
        '
        'TSMI_CondAdd
        '
        Me.TSMI_CondAdd.Name = "TSMI_CondAdd"
        Me.TSMI_CondAdd.Size = New System.Drawing.Size(241, 22)
        Me.TSMI_CondAdd.Text = "Ajouter"
        '
        'TSMI_CondDel
        '
        Me.TSMI_CondDel.Name = "TSMI_CondDel"
        Me.TSMI_CondDel.Size = New System.Drawing.Size(241, 22)
        Me.TSMI_CondDel.Text = "Supprimer"
        '
        'TSMI_CondDeleteAll
        '
        Me.TSMI_CondDeleteAll.Name = "TSMI_CondDeleteAll"
        Me.TSMI_CondDeleteAll.Size = New System.Drawing.Size(241, 22)
        Me.TSMI_CondDeleteAll.Text = "Tout Supprimer"
        '
        'Tool_Cond
        '
        Me.Tool_Cond.AutoSize = False
        Me.Tool_Cond.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_Cond.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSL_Condition, Me.Btn_CondSeparator1, Me.Btn_CondAdd, Me.Btn_CondDel, Me.TSL_ConditionANDLabel})
        Me.Tool_Cond.Location = New System.Drawing.Point(0, 0)
        Me.Tool_Cond.Name = "Tool_Cond"
        Me.Tool_Cond.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_Cond.Size = New System.Drawing.Size(644, 25)
        Me.Tool_Cond.TabIndex = 3
        '
        'TSL_Condition
        '
        Me.TSL_Condition.Name = "TSL_Condition"
        Me.TSL_Condition.Size = New System.Drawing.Size(65, 22)
        Me.TSL_Condition.Text = "TSL_Cond"
        '
        'Btn_CondSeparator1
        '
        Me.Btn_CondSeparator1.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.Btn_CondSeparator1.Name = "Btn_CondSeparator1"
        Me.Btn_CondSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'Btn_CondAdd
        '
        Me.Btn_CondAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_CondAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_CondAdd.Name = "Btn_CondAdd"
        Me.Btn_CondAdd.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_CondDel
        '
        Me.Btn_CondDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_CondDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_CondDel.Name = "Btn_CondDel"
        Me.Btn_CondDel.Size = New System.Drawing.Size(23, 22)
        '
        'TSL_ConditionANDLabel
        '
        Me.TSL_ConditionANDLabel.Margin = New System.Windows.Forms.Padding(20, 1, 0, 2)
        Me.TSL_ConditionANDLabel.Name = "TSL_ConditionANDLabel"
        Me.TSL_ConditionANDLabel.Size = New System.Drawing.Size(0, 22)
        '
        'DGV_Action
        '
        Me.DGV_Action.AllowUserToAddRows = False
        Me.DGV_Action.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGV_Action.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_Action.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGV_Action_s, Me.DGV_Action_sk, Me.DGV_Action_sa, Me.DGV_Action_r, Me.DGV_Action_id_fir, Me.DGV_Action_id_fira})
        Me.DGV_Action.ContextMenuStrip = Me.ContextMenuAction
        Me.DGV_Action.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_Action.Location = New System.Drawing.Point(0, 25)
        Me.DGV_Action.MultiSelect = False
        Me.DGV_Action.Name = "DGV_Action"
        Me.DGV_Action.RowHeadersWidth = 21
        Me.DGV_Action.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGV_Action.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_Action.Size = New System.Drawing.Size(644, 171)
        Me.DGV_Action.TabIndex = 4
        Me.DGV_Action.VirtualMode = True
        '
        'DGV_Action_s
        '
        Me.DGV_Action_s.HeaderText = "DGV_Action_s"
        Me.DGV_Action_s.Name = "DGV_Action_s"
        Me.DGV_Action_s.ReadOnly = True
        Me.DGV_Action_s.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_Action_s.Width = 83
        '
        'DGV_Action_sk
        '
        Me.DGV_Action_sk.HeaderText = "DGV_Action_sk"
        Me.DGV_Action_sk.MaxDropDownItems = 30
        Me.DGV_Action_sk.Name = "DGV_Action_sk"
        Me.DGV_Action_sk.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Action_sk.Width = 160
        '
        'DGV_Action_sa
        '
        Me.DGV_Action_sa.HeaderText = "DGV_Action_sa"
        Me.DGV_Action_sa.MaxDropDownItems = 30
        Me.DGV_Action_sa.Name = "DGV_Action_sa"
        Me.DGV_Action_sa.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Action_sa.Width = 220
        '
        'DGV_Action_r
        '
        Me.DGV_Action_r.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGV_Action_r.HeaderText = "DGV_Action_r"
        Me.DGV_Action_r.Name = "DGV_Action_r"
        Me.DGV_Action_r.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Action_r.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DGV_Action_id_fir
        '
        Me.DGV_Action_id_fir.HeaderText = "DGV_Action_id_fir"
        Me.DGV_Action_id_fir.Name = "DGV_Action_id_fir"
        Me.DGV_Action_id_fir.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_Action_id_fir.Visible = False
        '
        'DGV_Action_id_fira
        '
        Me.DGV_Action_id_fira.HeaderText = "DGV_Action_id_fira"
        Me.DGV_Action_id_fira.Name = "DGV_Action_id_fira"
        Me.DGV_Action_id_fira.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_Action_id_fira.Visible = False
        '
        'ContextMenuAction
        '
        Me.ContextMenuAction.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_ActionFirst, Me.TSMI_ActionUp, Me.TSMI_ActionDown, Me.TSMI_ActionLast, Me.TSMI_ActionSeparator1, Me.TSMI_ActionAdd, Me.TSMI_ActionDelete, Me.TSMI_ActionDeleteAll})
        Me.ContextMenuAction.Name = "ContextMenuStrip1"
        Me.ContextMenuAction.Size = New System.Drawing.Size(212, 164)
        '
        'TSMI_ActionFirst
        '
        Me.TSMI_ActionFirst.Name = "TSMI_ActionFirst"
        Me.TSMI_ActionFirst.Size = New System.Drawing.Size(211, 22)
        Me.TSMI_ActionFirst.Text = "Premier"
        '
        'TSMI_ActionUp
        '
        Me.TSMI_ActionUp.Name = "TSMI_ActionUp"
        Me.TSMI_ActionUp.Size = New System.Drawing.Size(211, 22)
        Me.TSMI_ActionUp.Text = "Monter"
        '
        'TSMI_ActionDown
        '
        Me.TSMI_ActionDown.Name = "TSMI_ActionDown"
        Me.TSMI_ActionDown.Size = New System.Drawing.Size(211, 22)
        Me.TSMI_ActionDown.Text = "Descendre"
        '
        'TSMI_ActionLast
        '
        Me.TSMI_ActionLast.Name = "TSMI_ActionLast"
        Me.TSMI_ActionLast.Size = New System.Drawing.Size(211, 22)
        Me.TSMI_ActionLast.Text = "Dernier"
        '
        'TSMI_ActionSeparator1
        '
        Me.TSMI_ActionSeparator1.Name = "TSMI_ActionSeparator1"
        Me.TSMI_ActionSeparator1.Size = New System.Drawing.Size(208, 6)
        '
        'TSMI_ActionAdd
        '
        Me.TSMI_ActionAdd.Name = "TSMI_ActionAdd"
        Me.TSMI_ActionAdd.Size = New System.Drawing.Size(211, 22)
        Me.TSMI_ActionAdd.Text = "Ajouter"
        '
        'TSMI_ActionDelete
        '
        Me.TSMI_ActionDelete.Name = "TSMI_ActionDelete"
        Me.TSMI_ActionDelete.Size = New System.Drawing.Size(211, 22)
        Me.TSMI_ActionDelete.Text = "Supprimer"
        '
        'TSMI_ActionDeleteAll
        '
        Me.TSMI_ActionDeleteAll.Name = "TSMI_ActionDeleteAll"
        Me.TSMI_ActionDeleteAll.Size = New System.Drawing.Size(211, 22)
        Me.TSMI_ActionDeleteAll.Text = "Tout Supprimer"
        '
        'Tool_Action
        '
        Me.Tool_Action.AutoSize = False
        Me.Tool_Action.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_Action.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSL_Action, Me.Btn_ActionSeparator1, Me.Btn_ActionAdd, Me.Btn_ActionDel, Me.Btn_ActionSeparator2, Me.Btn_ActionUp, Me.Btn_ActionDown})
        Me.Tool_Action.Location = New System.Drawing.Point(0, 0)
        Me.Tool_Action.Name = "Tool_Action"
        Me.Tool_Action.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_Action.Size = New System.Drawing.Size(644, 25)
        Me.Tool_Action.TabIndex = 3
        '
        'TSL_Action
        '
        Me.TSL_Action.Name = "TSL_Action"
        Me.TSL_Action.Size = New System.Drawing.Size(47, 22)
        Me.TSL_Action.Text = "TSL_Act"
        '
        'Btn_ActionSeparator1
        '
        Me.Btn_ActionSeparator1.Margin = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.Btn_ActionSeparator1.Name = "Btn_ActionSeparator1"
        Me.Btn_ActionSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'Btn_ActionAdd
        '
        Me.Btn_ActionAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_ActionAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_ActionAdd.Name = "Btn_ActionAdd"
        Me.Btn_ActionAdd.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_ActionDel
        '
        Me.Btn_ActionDel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_ActionDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_ActionDel.Name = "Btn_ActionDel"
        Me.Btn_ActionDel.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_ActionSeparator2
        '
        Me.Btn_ActionSeparator2.Name = "Btn_ActionSeparator2"
        Me.Btn_ActionSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'Btn_ActionUp
        '
        Me.Btn_ActionUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_ActionUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_ActionUp.Name = "Btn_ActionUp"
        Me.Btn_ActionUp.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_ActionDown
        '
        Me.Btn_ActionDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_ActionDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_ActionDown.Name = "Btn_ActionDown"
        Me.Btn_ActionDown.Size = New System.Drawing.Size(23, 22)
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(449, 0)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(94, 25)
        Me.OK.TabIndex = 20
        Me.OK.Text = "ToTo Bouton"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(549, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 21
        Me.Cancel.Text = "ToTo Bouton"
        '
        'FormatImportForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(664, 361)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "help_file_format_import/#fic")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormatImportForm"
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 10)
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
        CType(Me.DGV_Condition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuConditions.ResumeLayout(False)
        Me.Tool_Cond.ResumeLayout(False)
        Me.Tool_Cond.PerformLayout()
        CType(Me.DGV_Action, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuAction.ResumeLayout(False)
        Me.Tool_Action.ResumeLayout(False)
        Me.Tool_Action.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents ContextMenuConditions As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_CondAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CondDel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CondDeleteAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents DGV_Condition As System.Windows.Forms.DataGridView
    Friend WithEvents Tool_Cond As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_CondAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CondDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents DGV_Action As System.Windows.Forms.DataGridView
    Friend WithEvents Tool_Action As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_ActionAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_ActionDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_ActionSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Btn_ActionUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_ActionDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents ContextMenuAction As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_ActionFirst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_ActionUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_ActionDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_ActionLast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_ActionSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_ActionAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_ActionDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_ActionDeleteAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSL_ConditionANDLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSL_Condition As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Btn_CondSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSL_Action As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Btn_ActionSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DGV_Cond_ck As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DGV_Cond_co As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DGV_Cond_cv As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Cond_id_fir As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Cond_id_firc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Action_s As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Action_sk As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DGV_Action_sa As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DGV_Action_r As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Action_id_fir As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Action_id_fira As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
End Namespace
