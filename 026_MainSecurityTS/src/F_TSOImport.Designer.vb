<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_TSOImport
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (Me.components Is Nothing) Then
                    Me.components.Dispose()
                End If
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.HelpProvider = New System.Windows.Forms.HelpProvider
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.CB_Account = New System.Windows.Forms.ComboBox
        Me.L_Account = New System.Windows.Forms.Label
        Me.Tool_TSOImport = New System.Windows.Forms.ToolStrip
        Me.Btn_TSOImport_AllCheck = New System.Windows.Forms.ToolStripButton
        Me.Btn_TSOImport_NoCheck = New System.Windows.Forms.ToolStripButton
        Me.TSL_TSOImport_List = New System.Windows.Forms.ToolStripLabel
        Me.TSL_TSOImport_NbTS = New System.Windows.Forms.ToolStripLabel
        Me.TSL_TSOImport_NbTSIgnored = New System.Windows.Forms.ToolStripLabel
        Me.DGV_TSOImport = New System.Windows.Forms.DataGridView
        Me.DGV_TSOImport_i = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.DGV_TSOImport_Status = New System.Windows.Forms.DataGridViewImageColumn
        Me.DGV_TSOImport_f_n = New System.Windows.Forms.DataGridViewImageColumn
        Me.DGV_TSOImport_id_s = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.DGV_TSOImport_f_d = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_TSOImport_f_k = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_TSOImport_f_s = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_TSOImport_d = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_TSOImport_f_nb = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_TSOImport_f_vp = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_TSOImport_f_va = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_TSOImport_f_o = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_TSOImport_f_ai = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_TSOImport_d_a = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_TSOImport_d_e = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_TSOImport_d_r = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_TSOImport_f_dp = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.DGV_TSOImport_f_iso = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.DGV_TSOImport_id = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CB_TSExistDelete = New System.Windows.Forms.CheckBox
        Me.OK = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.Tool_TSOImport.SuspendLayout()
        CType(Me.DGV_TSOImport, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SplitContainer1.Panel2.Controls.Add(Me.CB_TSExistDelete)
        Me.SplitContainer1.Panel2.Controls.Add(Me.OK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Size = New System.Drawing.Size(1024, 532)
        Me.SplitContainer1.SplitterDistance = 501
        Me.SplitContainer1.TabIndex = 6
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
        Me.SplitContainer2.Panel1.Controls.Add(Me.CB_Account)
        Me.SplitContainer2.Panel1.Controls.Add(Me.L_Account)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Tool_TSOImport)
        Me.SplitContainer2.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.DGV_TSOImport)
        Me.SplitContainer2.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SplitContainer2.Size = New System.Drawing.Size(1024, 501)
        Me.SplitContainer2.SplitterDistance = 60
        Me.SplitContainer2.TabIndex = 0
        '
        'CB_Account
        '
        Me.CB_Account.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Account.FormattingEnabled = True
        Me.CB_Account.Location = New System.Drawing.Point(241, 1)
        Me.CB_Account.MaxDropDownItems = 30
        Me.CB_Account.Name = "CB_Account"
        Me.CB_Account.Size = New System.Drawing.Size(200, 21)
        Me.CB_Account.TabIndex = 5
        '
        'L_Account
        '
        Me.L_Account.AutoEllipsis = True
        Me.L_Account.AutoSize = True
        Me.L_Account.Location = New System.Drawing.Point(1, 4)
        Me.L_Account.Name = "L_Account"
        Me.L_Account.Size = New System.Drawing.Size(47, 13)
        Me.L_Account.TabIndex = 4
        Me.L_Account.Text = "Compte"
        Me.L_Account.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Tool_TSOImport
        '
        Me.Tool_TSOImport.AutoSize = False
        Me.Tool_TSOImport.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Tool_TSOImport.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_TSOImport.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_TSOImport_AllCheck, Me.Btn_TSOImport_NoCheck, Me.TSL_TSOImport_List, Me.TSL_TSOImport_NbTS, Me.TSL_TSOImport_NbTSIgnored})
        Me.Tool_TSOImport.Location = New System.Drawing.Point(0, 35)
        Me.Tool_TSOImport.Name = "Tool_TSOImport"
        Me.Tool_TSOImport.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_TSOImport.Size = New System.Drawing.Size(1024, 25)
        Me.Tool_TSOImport.TabIndex = 3
        '
        'Btn_TSOImport_AllCheck
        '
        Me.Btn_TSOImport_AllCheck.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_TSOImport_AllCheck.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_TSOImport_AllCheck.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_TSOImport_AllCheck.Margin = New System.Windows.Forms.Padding(0, 1, 25, 2)
        Me.Btn_TSOImport_AllCheck.Name = "Btn_TSOImport_AllCheck"
        Me.Btn_TSOImport_AllCheck.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_TSOImport_NoCheck
        '
        Me.Btn_TSOImport_NoCheck.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_TSOImport_NoCheck.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_TSOImport_NoCheck.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_TSOImport_NoCheck.Name = "Btn_TSOImport_NoCheck"
        Me.Btn_TSOImport_NoCheck.Size = New System.Drawing.Size(23, 22)
        '
        'TSL_TSOImport_List
        '
        Me.TSL_TSOImport_List.Name = "TSL_TSOImport_List"
        Me.TSL_TSOImport_List.Size = New System.Drawing.Size(152, 22)
        Me.TSL_TSOImport_List.Text = "TSL_TSOImport_List"
        '
        'TSL_TSOImport_NbTS
        '
        Me.TSL_TSOImport_NbTS.Margin = New System.Windows.Forms.Padding(20, 1, 0, 2)
        Me.TSL_TSOImport_NbTS.Name = "TSL_TSOImport_NbTS"
        Me.TSL_TSOImport_NbTS.Size = New System.Drawing.Size(39, 22)
        Me.TSL_TSOImport_NbTS.Text = "..../...."
        '
        'TSL_TSOImport_NbTSIgnored
        '
        Me.TSL_TSOImport_NbTSIgnored.Margin = New System.Windows.Forms.Padding(50, 1, 0, 2)
        Me.TSL_TSOImport_NbTSIgnored.Name = "TSL_TSOImport_NbTSIgnored"
        Me.TSL_TSOImport_NbTSIgnored.Size = New System.Drawing.Size(83, 22)
        Me.TSL_TSOImport_NbTSIgnored.Text = "TSL_TSO_NbIgnored"
        '
        'DGV_TSOImport
        '
        Me.DGV_TSOImport.AllowUserToAddRows = False
        Me.DGV_TSOImport.AllowUserToDeleteRows = False
        Me.DGV_TSOImport.AllowUserToOrderColumns = True
        Me.DGV_TSOImport.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_TSOImport.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DGV_TSOImport.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_TSOImport.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGV_TSOImport_i, Me.DGV_TSOImport_Status, Me.DGV_TSOImport_f_n, Me.DGV_TSOImport_id_s, Me.DGV_TSOImport_f_d, Me.DGV_TSOImport_f_k, Me.DGV_TSOImport_f_s, Me.DGV_TSOImport_d, Me.DGV_TSOImport_f_nb, Me.DGV_TSOImport_f_vp, Me.DGV_TSOImport_f_va, Me.DGV_TSOImport_f_o, Me.DGV_TSOImport_f_ai, Me.DGV_TSOImport_d_a, Me.DGV_TSOImport_d_e, Me.DGV_TSOImport_d_r, Me.DGV_TSOImport_f_dp, Me.DGV_TSOImport_f_iso, Me.DGV_TSOImport_id})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_TSOImport.DefaultCellStyle = DataGridViewCellStyle2
        Me.DGV_TSOImport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_TSOImport.Location = New System.Drawing.Point(0, 0)
        Me.DGV_TSOImport.MultiSelect = False
        Me.DGV_TSOImport.Name = "DGV_TSOImport"
        Me.DGV_TSOImport.RowHeadersWidth = 21
        Me.DGV_TSOImport.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGV_TSOImport.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_TSOImport.Size = New System.Drawing.Size(1024, 437)
        Me.DGV_TSOImport.TabIndex = 3
        Me.DGV_TSOImport.VirtualMode = True
        '
        'DGV_TSOImport_i
        '
        Me.DGV_TSOImport_i.HeaderText = "DGV_TSOImport_i"
        Me.DGV_TSOImport_i.Name = "DGV_TSOImport_i"
        Me.DGV_TSOImport_i.Width = 58
        '
        'DGV_TSOImport_Status
        '
        Me.DGV_TSOImport_Status.HeaderText = "DGV_TSOImport_Status"
        Me.DGV_TSOImport_Status.Name = "DGV_TSOImport_Status"
        Me.DGV_TSOImport_Status.ReadOnly = True
        Me.DGV_TSOImport_Status.Width = 30
        '
        'DGV_TSOImport_f_n
        '
        Me.DGV_TSOImport_f_n.HeaderText = "DGV_TSOImport_f_n"
        Me.DGV_TSOImport_f_n.Name = "DGV_TSOImport_f_n"
        Me.DGV_TSOImport_f_n.ReadOnly = True
        Me.DGV_TSOImport_f_n.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_TSOImport_f_n.Width = 20
        '
        'DGV_TSOImport_id_s
        '
        Me.DGV_TSOImport_id_s.HeaderText = "DGV_TSOImport_id_s"
        Me.DGV_TSOImport_id_s.MaxDropDownItems = 40
        Me.DGV_TSOImport_id_s.Name = "DGV_TSOImport_id_s"
        Me.DGV_TSOImport_id_s.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_TSOImport_id_s.Width = 220
        '
        'DGV_TSOImport_f_d
        '
        Me.DGV_TSOImport_f_d.HeaderText = "DGV_TSOImport_f_d"
        Me.DGV_TSOImport_f_d.Name = "DGV_TSOImport_f_d"
        Me.DGV_TSOImport_f_d.ReadOnly = True
        Me.DGV_TSOImport_f_d.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_TSOImport_f_d.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_TSOImport_f_d.Width = 160
        '
        'DGV_TSOImport_f_k
        '
        Me.DGV_TSOImport_f_k.HeaderText = "DGV_TSOImport_f_k"
        Me.DGV_TSOImport_f_k.Name = "DGV_TSOImport_f_k"
        Me.DGV_TSOImport_f_k.ReadOnly = True
        Me.DGV_TSOImport_f_k.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_TSOImport_f_k.Width = 90
        '
        'DGV_TSOImport_f_s
        '
        Me.DGV_TSOImport_f_s.HeaderText = "DGV_TSOImport_f_s"
        Me.DGV_TSOImport_f_s.Name = "DGV_TSOImport_f_s"
        Me.DGV_TSOImport_f_s.ReadOnly = True
        Me.DGV_TSOImport_f_s.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_TSOImport_f_s.Width = 140
        '
        'DGV_TSOImport_d
        '
        Me.DGV_TSOImport_d.HeaderText = "DGV_TSOImport_d"
        Me.DGV_TSOImport_d.Name = "DGV_TSOImport_d"
        Me.DGV_TSOImport_d.ReadOnly = True
        Me.DGV_TSOImport_d.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DGV_TSOImport_f_nb
        '
        Me.DGV_TSOImport_f_nb.HeaderText = "DGV_TSOImport_f_nb"
        Me.DGV_TSOImport_f_nb.Name = "DGV_TSOImport_f_nb"
        Me.DGV_TSOImport_f_nb.ReadOnly = True
        Me.DGV_TSOImport_f_nb.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_TSOImport_f_nb.Width = 70
        '
        'DGV_TSOImport_f_vp
        '
        Me.DGV_TSOImport_f_vp.HeaderText = "DGV_TSOImport_f_vp"
        Me.DGV_TSOImport_f_vp.Name = "DGV_TSOImport_f_vp"
        Me.DGV_TSOImport_f_vp.ReadOnly = True
        Me.DGV_TSOImport_f_vp.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_TSOImport_f_vp.Width = 70
        '
        'DGV_TSOImport_f_va
        '
        Me.DGV_TSOImport_f_va.HeaderText = "DGV_TSOImport_f_va"
        Me.DGV_TSOImport_f_va.Name = "DGV_TSOImport_f_va"
        Me.DGV_TSOImport_f_va.ReadOnly = True
        Me.DGV_TSOImport_f_va.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_TSOImport_f_va.Width = 90
        '
        'DGV_TSOImport_f_o
        '
        Me.DGV_TSOImport_f_o.HeaderText = "DGV_TSOImport_f_o"
        Me.DGV_TSOImport_f_o.Name = "DGV_TSOImport_f_o"
        Me.DGV_TSOImport_f_o.ReadOnly = True
        Me.DGV_TSOImport_f_o.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_TSOImport_f_o.Width = 70
        '
        'DGV_TSOImport_f_ai
        '
        Me.DGV_TSOImport_f_ai.HeaderText = "DGV_TSOImport_f_ai"
        Me.DGV_TSOImport_f_ai.Name = "DGV_TSOImport_f_ai"
        Me.DGV_TSOImport_f_ai.ReadOnly = True
        Me.DGV_TSOImport_f_ai.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_TSOImport_f_ai.Width = 70
        '
        'DGV_TSOImport_d_a
        '
        Me.DGV_TSOImport_d_a.HeaderText = "DGV_TSOImport_d_a"
        Me.DGV_TSOImport_d_a.Name = "DGV_TSOImport_d_a"
        Me.DGV_TSOImport_d_a.ReadOnly = True
        Me.DGV_TSOImport_d_a.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_TSOImport_d_a.Width = 75
        '
        'DGV_TSOImport_d_e
        '
        Me.DGV_TSOImport_d_e.HeaderText = "DGV_TSOImport_d_e"
        Me.DGV_TSOImport_d_e.Name = "DGV_TSOImport_d_e"
        Me.DGV_TSOImport_d_e.ReadOnly = True
        Me.DGV_TSOImport_d_e.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_TSOImport_d_e.Width = 75
        '
        'DGV_TSOImport_d_r
        '
        Me.DGV_TSOImport_d_r.HeaderText = "DGV_TSOImport_d_r"
        Me.DGV_TSOImport_d_r.Name = "DGV_TSOImport_d_r"
        Me.DGV_TSOImport_d_r.ReadOnly = True
        Me.DGV_TSOImport_d_r.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_TSOImport_d_r.Width = 75
        '
        'DGV_TSOImport_f_dp
        '
        Me.DGV_TSOImport_f_dp.HeaderText = "DGV_TSOImport_f_dp"
        Me.DGV_TSOImport_f_dp.Name = "DGV_TSOImport_f_dp"
        Me.DGV_TSOImport_f_dp.Width = 120
        '
        'DGV_TSOImport_f_iso
        '
        Me.DGV_TSOImport_f_iso.HeaderText = "DGV_TSOImport_f_iso"
        Me.DGV_TSOImport_f_iso.Name = "DGV_TSOImport_f_iso"
        Me.DGV_TSOImport_f_iso.Width = 150
        '
        'DGV_TSOImport_id
        '
        Me.DGV_TSOImport_id.HeaderText = "DGV_TSOImport_id"
        Me.DGV_TSOImport_id.Name = "DGV_TSOImport_id"
        Me.DGV_TSOImport_id.ReadOnly = True
        Me.DGV_TSOImport_id.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_TSOImport_id.Visible = False
        '
        'CB_TSExistDelete
        '
        Me.CB_TSExistDelete.AutoSize = True
        Me.CB_TSExistDelete.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_TSExistDelete.Location = New System.Drawing.Point(4, 4)
        Me.CB_TSExistDelete.Name = "CB_TSExistDelete"
        Me.CB_TSExistDelete.Size = New System.Drawing.Size(185, 17)
        Me.CB_TSExistDelete.TabIndex = 1
        Me.CB_TSExistDelete.TabStop = False
        Me.CB_TSExistDelete.Text = "CB_Import_TSExistDelete"
        Me.CB_TSExistDelete.UseVisualStyleBackColor = True
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(829, 1)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(94, 25)
        Me.OK.TabIndex = 2
        Me.OK.Text = "BTN_OK"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(929, 1)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 3
        Me.Cancel.Text = "BTN_Cancel"
        '
        'F_TSOImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1044, 552)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "SecurityTSOImport.htm")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "F_TSOImport"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.Tool_TSOImport.ResumeLayout(False)
        Me.Tool_TSOImport.PerformLayout()
        CType(Me.DGV_TSOImport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents CB_Account As System.Windows.Forms.ComboBox
    Friend WithEvents L_Account As System.Windows.Forms.Label
    Friend WithEvents Tool_TSOImport As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_TSOImport_AllCheck As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_TSOImport_NoCheck As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSL_TSOImport_List As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSL_TSOImport_NbTS As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSL_TSOImport_NbTSIgnored As System.Windows.Forms.ToolStripLabel
    Friend WithEvents DGV_TSOImport As System.Windows.Forms.DataGridView
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents CB_TSExistDelete As System.Windows.Forms.CheckBox
    Friend WithEvents DGV_TSOImport_i As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DGV_TSOImport_Status As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_TSOImport_f_n As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_TSOImport_id_s As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DGV_TSOImport_f_d As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSOImport_f_k As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSOImport_f_s As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSOImport_d As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSOImport_f_nb As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSOImport_f_vp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSOImport_f_va As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSOImport_f_o As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSOImport_f_ai As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSOImport_d_a As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSOImport_d_e As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSOImport_d_r As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_TSOImport_f_dp As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DGV_TSOImport_f_iso As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DGV_TSOImport_id As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
