<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_LS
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

        Me.HelpProvider = New System.Windows.Forms.HelpProvider
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer
        Me.TB_Notes = New System.Windows.Forms.TextBox
        Me.TB_SecurityList = New System.Windows.Forms.TextBox
        Me.L_SecurityList = New System.Windows.Forms.Label
        Me.L_Note = New System.Windows.Forms.Label
        Me.L_Security = New System.Windows.Forms.Label
        Me.DGV_SecurityList = New System.Windows.Forms.DataGridView
        Me.DGV_SecurityList_p = New System.Windows.Forms.DataGridViewImageColumn
        Me.DGV_SecurityList_id_s = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_SecurityList_f_d = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_SecurityList_id_is = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer
        Me.Btn_ListSecurityDeselect = New System.Windows.Forms.Button
        Me.Btn_ListSecuritySelect = New System.Windows.Forms.Button
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer
        Me.Btn_Erase = New System.Windows.Forms.Button
        Me.Btn_Refresh = New System.Windows.Forms.Button
        Me.L_SecurityAll = New System.Windows.Forms.Label
        Me.TB_Search = New System.Windows.Forms.TextBox
        Me.L_Search = New System.Windows.Forms.Label
        Me.DGV_SecurityAll = New System.Windows.Forms.DataGridView
        Me.DGV_SecurityAll_p = New System.Windows.Forms.DataGridViewImageColumn
        Me.DGV_SecurityAll_id_s = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_SecurityAll_f_d = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_SecurityAll_id_is = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.OK = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        Me.L_LastData = New System.Windows.Forms.Label
        Me.L_Last = New System.Windows.Forms.Label
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        CType(Me.DGV_SecurityList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer5.Panel1.SuspendLayout()
        Me.SplitContainer5.Panel2.SuspendLayout()
        Me.SplitContainer5.SuspendLayout()
        CType(Me.DGV_SecurityAll, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SplitContainer1.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.OK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.L_LastData)
        Me.SplitContainer1.Panel2.Controls.Add(Me.L_Last)
        Me.SplitContainer1.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SplitContainer1.Size = New System.Drawing.Size(629, 492)
        Me.SplitContainer1.SplitterDistance = 458
        Me.SplitContainer1.TabIndex = 2
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer4)
        Me.SplitContainer2.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer2.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SplitContainer2.Size = New System.Drawing.Size(629, 458)
        Me.SplitContainer2.SplitterDistance = 293
        Me.SplitContainer2.TabIndex = 0
        Me.SplitContainer2.TabStop = False
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.TB_Notes)
        Me.SplitContainer4.Panel1.Controls.Add(Me.TB_SecurityList)
        Me.SplitContainer4.Panel1.Controls.Add(Me.L_SecurityList)
        Me.SplitContainer4.Panel1.Controls.Add(Me.L_Note)
        Me.SplitContainer4.Panel1.Controls.Add(Me.L_Security)
        Me.SplitContainer4.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.DGV_SecurityList)
        Me.SplitContainer4.Panel2.Padding = New System.Windows.Forms.Padding(2, 0, 0, 6)
        Me.SplitContainer4.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SplitContainer4.Size = New System.Drawing.Size(293, 458)
        Me.SplitContainer4.SplitterDistance = 150
        Me.SplitContainer4.SplitterWidth = 3
        Me.SplitContainer4.TabIndex = 0
        Me.SplitContainer4.TabStop = False
        '
        'TB_Notes
        '
        Me.TB_Notes.AcceptsReturn = True
        Me.TB_Notes.AcceptsTab = True
        Me.TB_Notes.Location = New System.Drawing.Point(3, 69)
        Me.TB_Notes.Multiline = True
        Me.TB_Notes.Name = "TB_Notes"
        Me.TB_Notes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TB_Notes.Size = New System.Drawing.Size(292, 58)
        Me.TB_Notes.TabIndex = 4
        Me.TB_Notes.TabStop = False
        '
        'TB_SecurityList
        '
        Me.TB_SecurityList.Location = New System.Drawing.Point(3, 24)
        Me.TB_SecurityList.Name = "TB_SecurityList"
        Me.TB_SecurityList.Size = New System.Drawing.Size(292, 20)
        Me.TB_SecurityList.TabIndex = 2
        '
        'L_SecurityList
        '
        Me.L_SecurityList.AutoEllipsis = True
        Me.L_SecurityList.AutoSize = True
        Me.L_SecurityList.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.L_SecurityList.Location = New System.Drawing.Point(0, 137)
        Me.L_SecurityList.Name = "L_SecurityList"
        Me.L_SecurityList.Size = New System.Drawing.Size(88, 13)
        Me.L_SecurityList.TabIndex = 5
        Me.L_SecurityList.Text = "Liste d'actifs : "
        Me.L_SecurityList.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Note
        '
        Me.L_Note.AutoEllipsis = True
        Me.L_Note.AutoSize = True
        Me.L_Note.Location = New System.Drawing.Point(0, 47)
        Me.L_Note.Name = "L_Note"
        Me.L_Note.Size = New System.Drawing.Size(30, 13)
        Me.L_Note.TabIndex = 3
        Me.L_Note.Text = "Note:"
        Me.L_Note.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Security
        '
        Me.L_Security.AutoEllipsis = True
        Me.L_Security.AutoSize = True
        Me.L_Security.Location = New System.Drawing.Point(0, 2)
        Me.L_Security.Name = "L_Security"
        Me.L_Security.Size = New System.Drawing.Size(23, 13)
        Me.L_Security.TabIndex = 1
        Me.L_Security.Text = "Titre"
        Me.L_Security.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DGV_SecurityList
        '
        Me.DGV_SecurityList.AllowUserToAddRows = False
        Me.DGV_SecurityList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGV_SecurityList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_SecurityList.ColumnHeadersVisible = False
        Me.DGV_SecurityList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGV_SecurityList_p, Me.DGV_SecurityList_id_s, Me.DGV_SecurityList_f_d, Me.DGV_SecurityList_id_is})
        Me.DGV_SecurityList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_SecurityList.Location = New System.Drawing.Point(2, 0)
        Me.DGV_SecurityList.Name = "DGV_SecurityList"
        Me.DGV_SecurityList.ReadOnly = True
        Me.DGV_SecurityList.RowHeadersWidth = 21
        Me.DGV_SecurityList.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        '
        'DGV_SecurityList.RowTemplate
        '
        Me.DGV_SecurityList.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_SecurityList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV_SecurityList.Size = New System.Drawing.Size(291, 299)
        Me.DGV_SecurityList.TabIndex = 6
        '
        'DGV_SecurityList_p
        '
        Me.DGV_SecurityList_p.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DGV_SecurityList_p.HeaderText = "DGV_SecurityList_p"
        Me.DGV_SecurityList_p.Name = "DGV_SecurityList_p"
        Me.DGV_SecurityList_p.ReadOnly = True
        Me.DGV_SecurityList_p.Width = 25
        '
        'DGV_SecurityList_id_s
        '
        Me.DGV_SecurityList_id_s.HeaderText = "DGV_SecurityList_id_s"
        Me.DGV_SecurityList_id_s.Name = "DGV_SecurityList_id_s"
        Me.DGV_SecurityList_id_s.ReadOnly = True
        Me.DGV_SecurityList_id_s.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_SecurityList_id_s.Visible = False
        '
        'DGV_SecurityList_f_d
        '
        Me.DGV_SecurityList_f_d.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGV_SecurityList_f_d.HeaderText = "DGV_SecurityList_f_d"
        Me.DGV_SecurityList_f_d.Name = "DGV_SecurityList_f_d"
        Me.DGV_SecurityList_f_d.ReadOnly = True
        '
        'DGV_SecurityList_id_is
        '
        Me.DGV_SecurityList_id_is.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DGV_SecurityList_id_is.HeaderText = "DGV_SecurityList_id_is"
        Me.DGV_SecurityList_id_is.Name = "DGV_SecurityList_id_is"
        Me.DGV_SecurityList_id_is.ReadOnly = True
        Me.DGV_SecurityList_id_is.Width = 90
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer3.IsSplitterFixed = True
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.Btn_ListSecurityDeselect)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Btn_ListSecuritySelect)
        Me.SplitContainer3.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.SplitContainer5)
        Me.SplitContainer3.Panel2.Padding = New System.Windows.Forms.Padding(0, 0, 2, 6)
        Me.SplitContainer3.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SplitContainer3.Size = New System.Drawing.Size(332, 458)
        Me.SplitContainer3.SplitterDistance = 27
        Me.SplitContainer3.TabIndex = 0
        '
        'Btn_ListSecurityDeselect
        '
        Me.Btn_ListSecurityDeselect.Location = New System.Drawing.Point(1, 250)
        Me.Btn_ListSecurityDeselect.Margin = New System.Windows.Forms.Padding(0)
        Me.Btn_ListSecurityDeselect.Name = "Btn_ListSecurityDeselect"
        Me.Btn_ListSecurityDeselect.Size = New System.Drawing.Size(25, 25)
        Me.Btn_ListSecurityDeselect.TabIndex = 8
        '
        'Btn_ListSecuritySelect
        '
        Me.Btn_ListSecuritySelect.Location = New System.Drawing.Point(1, 221)
        Me.Btn_ListSecuritySelect.Margin = New System.Windows.Forms.Padding(0)
        Me.Btn_ListSecuritySelect.Name = "Btn_ListSecuritySelect"
        Me.Btn_ListSecuritySelect.Size = New System.Drawing.Size(25, 25)
        Me.Btn_ListSecuritySelect.TabIndex = 7
        '
        'SplitContainer5
        '
        Me.SplitContainer5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer5.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer5.IsSplitterFixed = True
        Me.SplitContainer5.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer5.Name = "SplitContainer5"
        Me.SplitContainer5.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer5.Panel1
        '
        Me.SplitContainer5.Panel1.Controls.Add(Me.Btn_Erase)
        Me.SplitContainer5.Panel1.Controls.Add(Me.Btn_Refresh)
        Me.SplitContainer5.Panel1.Controls.Add(Me.L_SecurityAll)
        Me.SplitContainer5.Panel1.Controls.Add(Me.TB_Search)
        Me.SplitContainer5.Panel1.Controls.Add(Me.L_Search)
        Me.SplitContainer5.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'SplitContainer5.Panel2
        '
        Me.SplitContainer5.Panel2.Controls.Add(Me.DGV_SecurityAll)
        Me.SplitContainer5.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SplitContainer5.Size = New System.Drawing.Size(299, 452)
        Me.SplitContainer5.SplitterDistance = 68
        Me.SplitContainer5.TabIndex = 0
        '
        'Btn_Erase
        '
        Me.Btn_Erase.Location = New System.Drawing.Point(226, 21)
        Me.Btn_Erase.Name = "Btn_Erase"
        Me.Btn_Erase.Size = New System.Drawing.Size(24, 23)
        Me.Btn_Erase.TabIndex = 9
        Me.Btn_Erase.TabStop = False
        Me.Btn_Erase.UseVisualStyleBackColor = True
        '
        'Btn_Refresh
        '
        Me.Btn_Refresh.Location = New System.Drawing.Point(253, 21)
        Me.Btn_Refresh.Name = "Btn_Refresh"
        Me.Btn_Refresh.Size = New System.Drawing.Size(24, 23)
        Me.Btn_Refresh.TabIndex = 10
        Me.Btn_Refresh.TabStop = False
        Me.Btn_Refresh.UseVisualStyleBackColor = True
        '
        'L_SecurityAll
        '
        Me.L_SecurityAll.AutoEllipsis = True
        Me.L_SecurityAll.AutoSize = True
        Me.L_SecurityAll.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.L_SecurityAll.Location = New System.Drawing.Point(0, 55)
        Me.L_SecurityAll.Name = "L_SecurityAll"
        Me.L_SecurityAll.Size = New System.Drawing.Size(65, 13)
        Me.L_SecurityAll.TabIndex = 11
        Me.L_SecurityAll.Text = "Liste d'actifs"
        Me.L_SecurityAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Search
        '
        Me.TB_Search.Location = New System.Drawing.Point(3, 24)
        Me.TB_Search.Name = "TB_Search"
        Me.TB_Search.Size = New System.Drawing.Size(218, 20)
        Me.TB_Search.TabIndex = 8
        '
        'L_Search
        '
        Me.L_Search.AutoEllipsis = True
        Me.L_Search.AutoSize = True
        Me.L_Search.Location = New System.Drawing.Point(0, 2)
        Me.L_Search.Name = "L_Search"
        Me.L_Search.Size = New System.Drawing.Size(41, 13)
        Me.L_Search.TabIndex = 7
        Me.L_Search.Text = "Chercher"
        Me.L_Search.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DGV_SecurityAll
        '
        Me.DGV_SecurityAll.AllowUserToAddRows = False
        Me.DGV_SecurityAll.AllowUserToDeleteRows = False
        Me.DGV_SecurityAll.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGV_SecurityAll.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_SecurityAll.ColumnHeadersVisible = False
        Me.DGV_SecurityAll.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGV_SecurityAll_p, Me.DGV_SecurityAll_id_s, Me.DGV_SecurityAll_f_d, Me.DGV_SecurityAll_id_is})
        Me.DGV_SecurityAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_SecurityAll.Location = New System.Drawing.Point(0, 0)
        Me.DGV_SecurityAll.Name = "DGV_SecurityAll"
        Me.DGV_SecurityAll.ReadOnly = True
        Me.DGV_SecurityAll.RowHeadersWidth = 21
        Me.DGV_SecurityAll.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        '
        'DGV_SecurityAll.RowTemplate
        '
        Me.DGV_SecurityAll.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_SecurityAll.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV_SecurityAll.Size = New System.Drawing.Size(299, 380)
        Me.DGV_SecurityAll.TabIndex = 12
        '
        'DGV_SecurityAll_p
        '
        Me.DGV_SecurityAll_p.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DGV_SecurityAll_p.HeaderText = "DGV_SecurityAll_p"
        Me.DGV_SecurityAll_p.Name = "DGV_SecurityAll_p"
        Me.DGV_SecurityAll_p.ReadOnly = True
        Me.DGV_SecurityAll_p.Width = 25
        '
        'DGV_SecurityAll_id_s
        '
        Me.DGV_SecurityAll_id_s.HeaderText = "DGV_SecurityAll_id_s"
        Me.DGV_SecurityAll_id_s.Name = "DGV_SecurityAll_id_s"
        Me.DGV_SecurityAll_id_s.ReadOnly = True
        Me.DGV_SecurityAll_id_s.Visible = False
        '
        'DGV_SecurityAll_f_d
        '
        Me.DGV_SecurityAll_f_d.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGV_SecurityAll_f_d.HeaderText = "DGV_SecurityAll_f_d"
        Me.DGV_SecurityAll_f_d.Name = "DGV_SecurityAll_f_d"
        Me.DGV_SecurityAll_f_d.ReadOnly = True
        Me.DGV_SecurityAll_f_d.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DGV_SecurityAll_id_is
        '
        Me.DGV_SecurityAll_id_is.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DGV_SecurityAll_id_is.HeaderText = "DGV_SecurityAll_id_is"
        Me.DGV_SecurityAll_id_is.Name = "DGV_SecurityAll_id_is"
        Me.DGV_SecurityAll_id_is.ReadOnly = True
        Me.DGV_SecurityAll_id_is.Width = 90
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(434, 0)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(94, 25)
        Me.OK.TabIndex = 13
        Me.OK.Text = "&OK"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(534, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 14
        Me.Cancel.Text = "&Annuler"
        '
        'L_LastData
        '
        Me.L_LastData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_LastData.AutoEllipsis = True
        Me.L_LastData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.L_LastData.Location = New System.Drawing.Point(2, 4)
        Me.L_LastData.Name = "L_LastData"
        Me.L_LastData.Size = New System.Drawing.Size(626, 20)
        Me.L_LastData.TabIndex = 30
        '
        'L_Last
        '
        Me.L_Last.AutoEllipsis = True
        Me.L_Last.Location = New System.Drawing.Point(0, 8)
        Me.L_Last.Name = "L_Last"
        Me.L_Last.Size = New System.Drawing.Size(428, 16)
        Me.L_Last.TabIndex = 29
        Me.L_Last.Text = "Dernière donnée ajoutée:"
        Me.L_Last.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'F_LS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(649, 512)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "selectsecurity/modify_permitssnet_update.htm")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "F_LS"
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
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel1.PerformLayout()
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.ResumeLayout(False)
        CType(Me.DGV_SecurityList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.SplitContainer5.Panel1.ResumeLayout(False)
        Me.SplitContainer5.Panel1.PerformLayout()
        Me.SplitContainer5.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer5.ResumeLayout(False)
        CType(Me.DGV_SecurityAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents TB_Notes As System.Windows.Forms.TextBox
    Friend WithEvents TB_SecurityList As System.Windows.Forms.TextBox
    Friend WithEvents L_SecurityList As System.Windows.Forms.Label
    Friend WithEvents L_Note As System.Windows.Forms.Label
    Friend WithEvents L_Security As System.Windows.Forms.Label
    Friend WithEvents DGV_SecurityList As System.Windows.Forms.DataGridView
    Friend WithEvents DGV_SecurityList_p As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_SecurityList_id_s As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_SecurityList_f_d As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_SecurityList_id_is As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents Btn_ListSecurityDeselect As System.Windows.Forms.Button
    Friend WithEvents Btn_ListSecuritySelect As System.Windows.Forms.Button
    Friend WithEvents SplitContainer5 As System.Windows.Forms.SplitContainer
    Friend WithEvents Btn_Erase As System.Windows.Forms.Button
    Friend WithEvents Btn_Refresh As System.Windows.Forms.Button
    Friend WithEvents L_SecurityAll As System.Windows.Forms.Label
    Friend WithEvents TB_Search As System.Windows.Forms.TextBox
    Friend WithEvents L_Search As System.Windows.Forms.Label
    Friend WithEvents DGV_SecurityAll As System.Windows.Forms.DataGridView
    Friend WithEvents DGV_SecurityAll_p As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_SecurityAll_id_s As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_SecurityAll_f_d As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_SecurityAll_id_is As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents L_LastData As System.Windows.Forms.Label
    Friend WithEvents L_Last As System.Windows.Forms.Label
End Class
