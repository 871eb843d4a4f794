<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_TCI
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
    Me.HelpProvider = New System.Windows.Forms.HelpProvider()
    Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
    Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
    Me.Tool_TCI = New System.Windows.Forms.ToolStrip()
    Me.Btn_TCI_AllCheck = New System.Windows.Forms.ToolStripButton()
    Me.Btn_TCI_NoCheck = New System.Windows.Forms.ToolStripButton()
    Me.TSL_TCI_List = New System.Windows.Forms.ToolStripLabel()
    Me.TSL_TCI_NbTC = New System.Windows.Forms.ToolStripLabel()
    Me.TSL_TCI_NbTCIgnored = New System.Windows.Forms.ToolStripLabel()
    Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
    Me.DGV_TCI = New System.Windows.Forms.DataGridView()
    Me.DGV_TCI_Status = New System.Windows.Forms.DataGridViewImageColumn()
    Me.DGV_TCI_n = New System.Windows.Forms.DataGridViewImageColumn()
    Me.DGV_TCI_l = New System.Windows.Forms.DataGridViewImageColumn()
    Me.DGV_TCI_ms = New System.Windows.Forms.DataGridViewImageColumn()
    Me.DGV_TCI_d = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DGV_TCI_f_k = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DGV_TCI_cb_c = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DGV_TCI_tp = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DGV_TCI_cts = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DGV_TCI_f_v = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DGV_TCI_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DGV_TCI_i = New System.Windows.Forms.DataGridViewCheckBoxColumn()
    Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
    Me.L_BalanceExpected = New System.Windows.Forms.Label()
    Me.TB_BalanceExpected = New System.Windows.Forms.TextBox()
    Me.TB_Balance = New System.Windows.Forms.TextBox()
    Me.TB_Delta = New System.Windows.Forms.TextBox()
    Me.L_Total = New System.Windows.Forms.Label()
    Me.TB_Credit = New System.Windows.Forms.TextBox()
    Me.TB_Debit = New System.Windows.Forms.TextBox()
    Me.L_TCC_Comparison = New System.Windows.Forms.Label()
    Me.DGV_TCC = New System.Windows.Forms.DataGridView()
    Me.DGV_TCC_Status = New System.Windows.Forms.DataGridViewImageColumn()
    Me.DGV_TCC_n = New System.Windows.Forms.DataGridViewImageColumn()
    Me.DGV_TCC_l = New System.Windows.Forms.DataGridViewImageColumn()
    Me.DGV_TCC_ms = New System.Windows.Forms.DataGridViewImageColumn()
    Me.DGV_TCC_d = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DGV_TCC_f_k = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DGV_TCC_cb_c = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DGV_TCC_tp = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DGV_TCC_cts = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DGV_TCC_f_v = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DGV_TCC_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.CB_Validated = New System.Windows.Forms.CheckBox()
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
    Me.Tool_TCI.SuspendLayout()
    CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SplitContainer3.Panel1.SuspendLayout()
    Me.SplitContainer3.Panel2.SuspendLayout()
    Me.SplitContainer3.SuspendLayout()
    CType(Me.DGV_TCI, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SplitContainer4.Panel1.SuspendLayout()
    Me.SplitContainer4.Panel2.SuspendLayout()
    Me.SplitContainer4.SuspendLayout()
    CType(Me.DGV_TCC, System.ComponentModel.ISupportInitialize).BeginInit()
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
    Me.SplitContainer1.Panel2.Controls.Add(Me.CB_Validated)
    Me.SplitContainer1.Panel2.Controls.Add(Me.OK)
    Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
    Me.SplitContainer1.Size = New System.Drawing.Size(964, 591)
    Me.SplitContainer1.SplitterDistance = 560
    Me.SplitContainer1.TabIndex = 3
    '
    'SplitContainer2
    '
    Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
    Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
    Me.SplitContainer2.IsSplitterFixed = True
    Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
    Me.SplitContainer2.Name = "SplitContainer2"
    Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
    '
    'SplitContainer2.Panel1
    '
    Me.SplitContainer2.Panel1.Controls.Add(Me.Tool_TCI)
    Me.SplitContainer2.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
    '
    'SplitContainer2.Panel2
    '
    Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer3)
    Me.SplitContainer2.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.SplitContainer2.Size = New System.Drawing.Size(964, 560)
    Me.SplitContainer2.SplitterDistance = 25
    Me.SplitContainer2.TabIndex = 0
    '
    'Tool_TCI
    '
    Me.Tool_TCI.AutoSize = False
    Me.Tool_TCI.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
    Me.Tool_TCI.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_TCI_AllCheck, Me.Btn_TCI_NoCheck, Me.TSL_TCI_List, Me.TSL_TCI_NbTC, Me.TSL_TCI_NbTCIgnored})
    Me.Tool_TCI.Location = New System.Drawing.Point(0, 0)
    Me.Tool_TCI.Name = "Tool_TCI"
    Me.Tool_TCI.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
    Me.Tool_TCI.Size = New System.Drawing.Size(964, 25)
    Me.Tool_TCI.TabIndex = 2
    '
    'Btn_TCI_AllCheck
    '
    Me.Btn_TCI_AllCheck.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
    Me.Btn_TCI_AllCheck.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.Btn_TCI_AllCheck.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.Btn_TCI_AllCheck.Margin = New System.Windows.Forms.Padding(0, 1, 35, 2)
    Me.Btn_TCI_AllCheck.Name = "Btn_TCI_AllCheck"
    Me.Btn_TCI_AllCheck.Size = New System.Drawing.Size(23, 22)
    '
    'Btn_TCI_NoCheck
    '
    Me.Btn_TCI_NoCheck.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
    Me.Btn_TCI_NoCheck.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.Btn_TCI_NoCheck.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.Btn_TCI_NoCheck.Name = "Btn_TCI_NoCheck"
    Me.Btn_TCI_NoCheck.Size = New System.Drawing.Size(23, 22)
    '
    'TSL_TCI_List
    '
    Me.TSL_TCI_List.Name = "TSL_TCI_List"
    Me.TSL_TCI_List.Size = New System.Drawing.Size(87, 22)
    Me.TSL_TCI_List.Text = "Liste Imports"
    '
    'TSL_TCI_NbTC
    '
    Me.TSL_TCI_NbTC.Margin = New System.Windows.Forms.Padding(20, 1, 0, 2)
    Me.TSL_TCI_NbTC.Name = "TSL_TCI_NbTC"
    Me.TSL_TCI_NbTC.Size = New System.Drawing.Size(41, 22)
    Me.TSL_TCI_NbTC.Text = "0/0 TC"
    '
    'TSL_TCI_NbTCIgnored
    '
    Me.TSL_TCI_NbTCIgnored.Margin = New System.Windows.Forms.Padding(50, 1, 0, 2)
    Me.TSL_TCI_NbTCIgnored.Name = "TSL_TCI_NbTCIgnored"
    Me.TSL_TCI_NbTCIgnored.Size = New System.Drawing.Size(85, 22)
    Me.TSL_TCI_NbTCIgnored.Text = "x transaction(s)"
    '
    'SplitContainer3
    '
    Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
    Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
    Me.SplitContainer3.Name = "SplitContainer3"
    Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
    '
    'SplitContainer3.Panel1
    '
    Me.SplitContainer3.Panel1.Controls.Add(Me.DGV_TCI)
    Me.SplitContainer3.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
    '
    'SplitContainer3.Panel2
    '
    Me.SplitContainer3.Panel2.Controls.Add(Me.SplitContainer4)
    Me.SplitContainer3.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.SplitContainer3.Size = New System.Drawing.Size(964, 531)
    Me.SplitContainer3.SplitterDistance = 341
    Me.SplitContainer3.TabIndex = 0
    '
    'DGV_TCI
    '
    Me.DGV_TCI.AllowUserToAddRows = False
    Me.DGV_TCI.AllowUserToDeleteRows = False
    Me.DGV_TCI.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.DGV_TCI.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.DGV_TCI.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGV_TCI_Status, Me.DGV_TCI_n, Me.DGV_TCI_l, Me.DGV_TCI_ms, Me.DGV_TCI_d, Me.DGV_TCI_f_k, Me.DGV_TCI_cb_c, Me.DGV_TCI_tp, Me.DGV_TCI_cts, Me.DGV_TCI_f_v, Me.DGV_TCI_id, Me.DGV_TCI_i})
    Me.DGV_TCI.Dock = System.Windows.Forms.DockStyle.Fill
    Me.DGV_TCI.Location = New System.Drawing.Point(0, 0)
    Me.DGV_TCI.MultiSelect = False
    Me.DGV_TCI.Name = "DGV_TCI"
    Me.DGV_TCI.RowHeadersWidth = 21
    Me.DGV_TCI.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
    Me.DGV_TCI.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
    Me.DGV_TCI.Size = New System.Drawing.Size(964, 341)
    Me.DGV_TCI.TabIndex = 1
    Me.DGV_TCI.VirtualMode = True
    '
    'DGV_TCI_Status
    '
    Me.DGV_TCI_Status.HeaderText = "DGV_TCI_Status"
    Me.DGV_TCI_Status.Name = "DGV_TCI_Status"
    Me.DGV_TCI_Status.ReadOnly = True
    Me.DGV_TCI_Status.Width = 30
    '
    'DGV_TCI_n
    '
    Me.DGV_TCI_n.HeaderText = "DGV_TCI_n"
    Me.DGV_TCI_n.Name = "DGV_TCI_n"
    Me.DGV_TCI_n.ReadOnly = True
    Me.DGV_TCI_n.Width = 19
    '
    'DGV_TCI_l
    '
    Me.DGV_TCI_l.HeaderText = "DGV_TCI_l"
    Me.DGV_TCI_l.Name = "DGV_TCI_l"
    Me.DGV_TCI_l.Width = 19
    '
    'DGV_TCI_ms
    '
    Me.DGV_TCI_ms.HeaderText = "DGV_TCI_ms"
    Me.DGV_TCI_ms.Name = "DGV_TCI_ms"
    Me.DGV_TCI_ms.ReadOnly = True
    Me.DGV_TCI_ms.Width = 19
    '
    'DGV_TCI_d
    '
    Me.DGV_TCI_d.HeaderText = "DGV_TCI_d"
    Me.DGV_TCI_d.Name = "DGV_TCI_d"
    Me.DGV_TCI_d.ReadOnly = True
    Me.DGV_TCI_d.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.DGV_TCI_d.Width = 134
    '
    'DGV_TCI_f_k
    '
    Me.DGV_TCI_f_k.HeaderText = "DGV_TCI_f_k"
    Me.DGV_TCI_f_k.Name = "DGV_TCI_f_k"
    Me.DGV_TCI_f_k.ReadOnly = True
    Me.DGV_TCI_f_k.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.DGV_TCI_f_k.Width = 107
    '
    'DGV_TCI_cb_c
    '
    Me.DGV_TCI_cb_c.HeaderText = "DGV_TCI_cb_c"
    Me.DGV_TCI_cb_c.Name = "DGV_TCI_cb_c"
    Me.DGV_TCI_cb_c.ReadOnly = True
    Me.DGV_TCI_cb_c.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.DGV_TCI_cb_c.Width = 110
    '
    'DGV_TCI_tp
    '
    Me.DGV_TCI_tp.HeaderText = "DGV_TCI_tp"
    Me.DGV_TCI_tp.Name = "DGV_TCI_tp"
    Me.DGV_TCI_tp.ReadOnly = True
    Me.DGV_TCI_tp.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.DGV_TCI_tp.Width = 153
    '
    'DGV_TCI_cts
    '
    Me.DGV_TCI_cts.HeaderText = "DGV_TCI_cts"
    Me.DGV_TCI_cts.Name = "DGV_TCI_cts"
    Me.DGV_TCI_cts.ReadOnly = True
    Me.DGV_TCI_cts.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.DGV_TCI_cts.Width = 180
    '
    'DGV_TCI_f_v
    '
    Me.DGV_TCI_f_v.HeaderText = "DGV_TCI_f_v"
    Me.DGV_TCI_f_v.Name = "DGV_TCI_f_v"
    Me.DGV_TCI_f_v.ReadOnly = True
    Me.DGV_TCI_f_v.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.DGV_TCI_f_v.Width = 80
    '
    'DGV_TCI_id
    '
    Me.DGV_TCI_id.HeaderText = "DGV_TCI_id"
    Me.DGV_TCI_id.Name = "DGV_TCI_id"
    Me.DGV_TCI_id.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.DGV_TCI_id.Visible = False
    '
    'DGV_TCI_i
    '
    Me.DGV_TCI_i.HeaderText = "DGV_TCI_i"
    Me.DGV_TCI_i.Name = "DGV_TCI_i"
    Me.DGV_TCI_i.Width = 58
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
    Me.SplitContainer4.Panel1.Controls.Add(Me.L_BalanceExpected)
    Me.SplitContainer4.Panel1.Controls.Add(Me.TB_BalanceExpected)
    Me.SplitContainer4.Panel1.Controls.Add(Me.TB_Balance)
    Me.SplitContainer4.Panel1.Controls.Add(Me.TB_Delta)
    Me.SplitContainer4.Panel1.Controls.Add(Me.L_Total)
    Me.SplitContainer4.Panel1.Controls.Add(Me.TB_Credit)
    Me.SplitContainer4.Panel1.Controls.Add(Me.TB_Debit)
    Me.SplitContainer4.Panel1.Controls.Add(Me.L_TCC_Comparison)
    Me.SplitContainer4.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
    '
    'SplitContainer4.Panel2
    '
    Me.SplitContainer4.Panel2.Controls.Add(Me.DGV_TCC)
    Me.SplitContainer4.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.SplitContainer4.Size = New System.Drawing.Size(964, 186)
    Me.SplitContainer4.SplitterDistance = 65
    Me.SplitContainer4.TabIndex = 0
    Me.SplitContainer4.TabStop = False
    '
    'L_BalanceExpected
    '
    Me.L_BalanceExpected.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.L_BalanceExpected.AutoEllipsis = True
    Me.L_BalanceExpected.Location = New System.Drawing.Point(438, 24)
    Me.L_BalanceExpected.Name = "L_BalanceExpected"
    Me.L_BalanceExpected.Size = New System.Drawing.Size(438, 20)
    Me.L_BalanceExpected.TabIndex = 8
    Me.L_BalanceExpected.Text = "Prévison"
    Me.L_BalanceExpected.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'TB_BalanceExpected
    '
    Me.TB_BalanceExpected.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TB_BalanceExpected.Location = New System.Drawing.Point(882, 24)
    Me.TB_BalanceExpected.Name = "TB_BalanceExpected"
    Me.TB_BalanceExpected.ReadOnly = True
    Me.TB_BalanceExpected.Size = New System.Drawing.Size(81, 20)
    Me.TB_BalanceExpected.TabIndex = 9
    Me.TB_BalanceExpected.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'TB_Balance
    '
    Me.TB_Balance.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TB_Balance.Location = New System.Drawing.Point(882, 2)
    Me.TB_Balance.Name = "TB_Balance"
    Me.TB_Balance.ReadOnly = True
    Me.TB_Balance.Size = New System.Drawing.Size(81, 20)
    Me.TB_Balance.TabIndex = 7
    Me.TB_Balance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'TB_Delta
    '
    Me.TB_Delta.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TB_Delta.Location = New System.Drawing.Point(801, 2)
    Me.TB_Delta.Name = "TB_Delta"
    Me.TB_Delta.ReadOnly = True
    Me.TB_Delta.Size = New System.Drawing.Size(81, 20)
    Me.TB_Delta.TabIndex = 6
    Me.TB_Delta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'L_Total
    '
    Me.L_Total.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.L_Total.AutoEllipsis = True
    Me.L_Total.Location = New System.Drawing.Point(3, 2)
    Me.L_Total.Name = "L_Total"
    Me.L_Total.Size = New System.Drawing.Size(630, 20)
    Me.L_Total.TabIndex = 3
    Me.L_Total.Text = "Total"
    Me.L_Total.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'TB_Credit
    '
    Me.TB_Credit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TB_Credit.Location = New System.Drawing.Point(639, 2)
    Me.TB_Credit.Name = "TB_Credit"
    Me.TB_Credit.ReadOnly = True
    Me.TB_Credit.Size = New System.Drawing.Size(81, 20)
    Me.TB_Credit.TabIndex = 4
    Me.TB_Credit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'TB_Debit
    '
    Me.TB_Debit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.TB_Debit.Location = New System.Drawing.Point(720, 2)
    Me.TB_Debit.Name = "TB_Debit"
    Me.TB_Debit.ReadOnly = True
    Me.TB_Debit.Size = New System.Drawing.Size(81, 20)
    Me.TB_Debit.TabIndex = 5
    Me.TB_Debit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'L_TCC_Comparison
    '
    Me.L_TCC_Comparison.AutoEllipsis = True
    Me.L_TCC_Comparison.AutoSize = True
    Me.L_TCC_Comparison.Location = New System.Drawing.Point(4, 47)
    Me.L_TCC_Comparison.Name = "L_TCC_Comparison"
    Me.L_TCC_Comparison.Size = New System.Drawing.Size(62, 13)
    Me.L_TCC_Comparison.TabIndex = 2
    Me.L_TCC_Comparison.Text = "Résultat comparaison importés/existants"
    '
    'DGV_TCC
    '
    Me.DGV_TCC.AllowUserToAddRows = False
    Me.DGV_TCC.AllowUserToDeleteRows = False
    Me.DGV_TCC.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.DGV_TCC.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.DGV_TCC.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGV_TCC_Status, Me.DGV_TCC_n, Me.DGV_TCC_l, Me.DGV_TCC_ms, Me.DGV_TCC_d, Me.DGV_TCC_f_k, Me.DGV_TCC_cb_c, Me.DGV_TCC_tp, Me.DGV_TCC_cts, Me.DGV_TCC_f_v, Me.DGV_TCC_id})
    Me.DGV_TCC.Dock = System.Windows.Forms.DockStyle.Fill
    Me.DGV_TCC.Location = New System.Drawing.Point(0, 0)
    Me.DGV_TCC.MultiSelect = False
    Me.DGV_TCC.Name = "DGV_TCC"
    Me.DGV_TCC.RowHeadersWidth = 21
    Me.DGV_TCC.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
    Me.DGV_TCC.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
    Me.DGV_TCC.Size = New System.Drawing.Size(964, 117)
    Me.DGV_TCC.TabIndex = 2
    '
    'DGV_TCC_Status
    '
    Me.DGV_TCC_Status.HeaderText = "DGV_TCC_Status"
    Me.DGV_TCC_Status.Name = "DGV_TCC_Status"
    Me.DGV_TCC_Status.ReadOnly = True
    Me.DGV_TCC_Status.Width = 30
    '
    'DGV_TCC_n
    '
    Me.DGV_TCC_n.HeaderText = "DGV_TCC_n"
    Me.DGV_TCC_n.Name = "DGV_TCC_n"
    Me.DGV_TCC_n.ReadOnly = True
    Me.DGV_TCC_n.Width = 19
    '
    'DGV_TCC_l
    '
    Me.DGV_TCC_l.HeaderText = "DGV_TCC_l"
    Me.DGV_TCC_l.Name = "DGV_TCC_l"
    Me.DGV_TCC_l.ReadOnly = True
    Me.DGV_TCC_l.Width = 19
    '
    'DGV_TCC_ms
    '
    Me.DGV_TCC_ms.HeaderText = "DGV_TCC_ms"
    Me.DGV_TCC_ms.Name = "DGV_TCC_ms"
    Me.DGV_TCC_ms.ReadOnly = True
    Me.DGV_TCC_ms.Width = 19
    '
    'DGV_TCC_d
    '
    Me.DGV_TCC_d.HeaderText = "DGV_TCC_d"
    Me.DGV_TCC_d.Name = "DGV_TCC_d"
    Me.DGV_TCC_d.ReadOnly = True
    Me.DGV_TCC_d.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.DGV_TCC_d.Width = 134
    '
    'DGV_TCC_f_k
    '
    Me.DGV_TCC_f_k.HeaderText = "DGV_TCC_f_k"
    Me.DGV_TCC_f_k.Name = "DGV_TCC_f_k"
    Me.DGV_TCC_f_k.ReadOnly = True
    Me.DGV_TCC_f_k.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.DGV_TCC_f_k.Width = 107
    '
    'DGV_TCC_cb_c
    '
    Me.DGV_TCC_cb_c.HeaderText = "DGV_TCC_cb_c"
    Me.DGV_TCC_cb_c.Name = "DGV_TCC_cb_c"
    Me.DGV_TCC_cb_c.ReadOnly = True
    Me.DGV_TCC_cb_c.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.DGV_TCC_cb_c.Width = 110
    '
    'DGV_TCC_tp
    '
    Me.DGV_TCC_tp.HeaderText = "DGV_TCC_tp"
    Me.DGV_TCC_tp.Name = "DGV_TCC_tp"
    Me.DGV_TCC_tp.ReadOnly = True
    Me.DGV_TCC_tp.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.DGV_TCC_tp.Width = 153
    '
    'DGV_TCC_cts
    '
    Me.DGV_TCC_cts.HeaderText = "DGV_TCC_cts"
    Me.DGV_TCC_cts.Name = "DGV_TCC_cts"
    Me.DGV_TCC_cts.ReadOnly = True
    Me.DGV_TCC_cts.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.DGV_TCC_cts.Width = 180
    '
    'DGV_TCC_f_v
    '
    Me.DGV_TCC_f_v.HeaderText = "DGV_TCC_f_v"
    Me.DGV_TCC_f_v.Name = "DGV_TCC_f_v"
    Me.DGV_TCC_f_v.ReadOnly = True
    Me.DGV_TCC_f_v.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.DGV_TCC_f_v.Width = 80
    '
    'DGV_TCC_id
    '
    Me.DGV_TCC_id.HeaderText = "DGV_TCC_id"
    Me.DGV_TCC_id.Name = "DGV_TCC_id"
    Me.DGV_TCC_id.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.DGV_TCC_id.Visible = False
    '
    'CB_Validated
    '
    Me.CB_Validated.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.CB_Validated.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.CB_Validated.Location = New System.Drawing.Point(43, 5)
    Me.CB_Validated.Name = "CB_Validated"
    Me.CB_Validated.Size = New System.Drawing.Size(690, 20)
    Me.CB_Validated.TabIndex = 3
    Me.CB_Validated.Text = "CB_Validated"
    Me.CB_Validated.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.CB_Validated.UseVisualStyleBackColor = True
    '
    'OK
    '
    Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.OK.Location = New System.Drawing.Point(769, 1)
    Me.OK.Name = "OK"
    Me.OK.Size = New System.Drawing.Size(94, 25)
    Me.OK.TabIndex = 1
    Me.OK.Text = "gesfine.OK"
    '
    'Cancel
    '
    Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.Cancel.Location = New System.Drawing.Point(869, 1)
    Me.Cancel.Name = "Cancel"
    Me.Cancel.Size = New System.Drawing.Size(94, 25)
    Me.Cancel.TabIndex = 2
    Me.Cancel.Text = "gesfine.Cancel"
    '
    'F_TCI
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(984, 611)
    Me.Controls.Add(Me.SplitContainer1)
    Me.HelpProvider.SetHelpKeyword(Me, "TC_Import.htm#Container")
    Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
    Me.Name = "F_TCI"
    Me.Padding = New System.Windows.Forms.Padding(10)
    Me.HelpProvider.SetShowHelp(Me, True)
    Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.SplitContainer1.Panel1.ResumeLayout(False)
    Me.SplitContainer1.Panel2.ResumeLayout(False)
    CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.SplitContainer1.ResumeLayout(False)
    Me.SplitContainer2.Panel1.ResumeLayout(False)
    Me.SplitContainer2.Panel2.ResumeLayout(False)
    CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
    Me.SplitContainer2.ResumeLayout(False)
    Me.Tool_TCI.ResumeLayout(False)
    Me.Tool_TCI.PerformLayout()
    Me.SplitContainer3.Panel1.ResumeLayout(False)
    Me.SplitContainer3.Panel2.ResumeLayout(False)
    CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
    Me.SplitContainer3.ResumeLayout(False)
    CType(Me.DGV_TCI, System.ComponentModel.ISupportInitialize).EndInit()
    Me.SplitContainer4.Panel1.ResumeLayout(False)
    Me.SplitContainer4.Panel1.PerformLayout()
    Me.SplitContainer4.Panel2.ResumeLayout(False)
    CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).EndInit()
    Me.SplitContainer4.ResumeLayout(False)
    CType(Me.DGV_TCC, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
  Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
  Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
  Friend WithEvents Tool_TCI As System.Windows.Forms.ToolStrip
  Friend WithEvents Btn_TCI_AllCheck As System.Windows.Forms.ToolStripButton
  Friend WithEvents Btn_TCI_NoCheck As System.Windows.Forms.ToolStripButton
  Friend WithEvents TSL_TCI_List As System.Windows.Forms.ToolStripLabel
  Friend WithEvents TSL_TCI_NbTC As System.Windows.Forms.ToolStripLabel
  Friend WithEvents TSL_TCI_NbTCIgnored As System.Windows.Forms.ToolStripLabel
  Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
  Friend WithEvents DGV_TCI As System.Windows.Forms.DataGridView
  Friend WithEvents DGV_TCI_Status As System.Windows.Forms.DataGridViewImageColumn
  Friend WithEvents DGV_TCI_n As System.Windows.Forms.DataGridViewImageColumn
  Friend WithEvents DGV_TCI_l As System.Windows.Forms.DataGridViewImageColumn
  Friend WithEvents DGV_TCI_ms As System.Windows.Forms.DataGridViewImageColumn
  Friend WithEvents DGV_TCI_d As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DGV_TCI_f_k As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DGV_TCI_cb_c As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DGV_TCI_tp As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DGV_TCI_cts As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DGV_TCI_f_v As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DGV_TCI_id As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DGV_TCI_i As System.Windows.Forms.DataGridViewCheckBoxColumn
  Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
  Friend WithEvents TB_Delta As System.Windows.Forms.TextBox
  Friend WithEvents L_Total As System.Windows.Forms.Label
  Friend WithEvents TB_Credit As System.Windows.Forms.TextBox
  Friend WithEvents TB_Debit As System.Windows.Forms.TextBox
  Friend WithEvents L_TCC_Comparison As System.Windows.Forms.Label
  Friend WithEvents DGV_TCC As System.Windows.Forms.DataGridView
  Friend WithEvents DGV_TCC_Status As System.Windows.Forms.DataGridViewImageColumn
  Friend WithEvents DGV_TCC_n As System.Windows.Forms.DataGridViewImageColumn
  Friend WithEvents DGV_TCC_l As System.Windows.Forms.DataGridViewImageColumn
  Friend WithEvents DGV_TCC_ms As System.Windows.Forms.DataGridViewImageColumn
  Friend WithEvents DGV_TCC_d As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DGV_TCC_f_k As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DGV_TCC_cb_c As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DGV_TCC_tp As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DGV_TCC_cts As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DGV_TCC_f_v As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents DGV_TCC_id As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents CB_Validated As System.Windows.Forms.CheckBox
  Friend WithEvents OK As System.Windows.Forms.Button
  Friend WithEvents Cancel As System.Windows.Forms.Button
  Friend WithEvents L_BalanceExpected As System.Windows.Forms.Label
  Friend WithEvents TB_BalanceExpected As System.Windows.Forms.TextBox
  Friend WithEvents TB_Balance As System.Windows.Forms.TextBox
End Class
