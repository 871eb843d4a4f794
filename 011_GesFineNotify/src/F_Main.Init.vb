' Builds an always-on-top window with no control box or taskbar entry that starts fully
' transparent. A tab control with near-invisible headers switches between a virtual-mode grid,
' whose cells are supplied on demand, and a centred stop label. A tray icon carries the monitoring
' menu.
Partial Class F_Main
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Forms
    'Elle peut être modifiée à l'aide du Concepteur Windows Forms.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_Main))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.LblSecteur = New System.Windows.Forms.Label()
        Me.DgvWait = New System.Windows.Forms.DataGridView()
        Me.IconCol = New System.Windows.Forms.DataGridViewImageColumn()
        Me.NumaffCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DtcrCol = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DcrCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DlmtCol = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.LbStop = New System.Windows.Forms.Label()
        Me.BtnOpt = New System.Windows.Forms.Button()
        Me.MenuImages = New System.Windows.Forms.ImageList(Me.components)
        Me.Labels = New System.Windows.Forms.ToolStripMenuItem()
        Me.Actualiser = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TsmSectorMonitoring = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThemeMonitoring = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.PauseMonitoring = New System.Windows.Forms.ToolStripMenuItem()
        Me.NtfIMain = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.CmsIMain = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.QuitApplication = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimClear = New System.Windows.Forms.Timer(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.DgvWait, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.CmsIMain.SuspendLayout()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.LblSecteur)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.DgvWait)
        Me.SplitContainer1.Size = New System.Drawing.Size(659, 424)
        Me.SplitContainer1.SplitterDistance = 25
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 2
        Me.SplitContainer1.TabStop = False
        '
        'LblSecteur
        '
        Me.LblSecteur.AutoEllipsis = True
        Me.LblSecteur.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblSecteur.Location = New System.Drawing.Point(0, 0)
        Me.LblSecteur.Name = "LblSecteur"
        Me.LblSecteur.Size = New System.Drawing.Size(659, 25)
        Me.LblSecteur.TabIndex = 0
        '
        'DgvWait
        '
        Me.DgvWait.AllowUserToAddRows = False
        Me.DgvWait.AllowUserToDeleteRows = False
        Me.DgvWait.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.DgvWait.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DgvWait.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DgvWait.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IconCol, Me.NumaffCol, Me.DtcrCol, Me.DcrCol, Me.DlmtCol})
        Me.DgvWait.Cursor = System.Windows.Forms.Cursors.Default
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DgvWait.DefaultCellStyle = DataGridViewCellStyle1
        Me.DgvWait.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DgvWait.Location = New System.Drawing.Point(0, 0)
        Me.DgvWait.Name = "DgvWait"
        Me.DgvWait.RowHeadersVisible = False
        Me.DgvWait.RowHeadersWidth = 21
        Me.DgvWait.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DgvWait.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DgvWait.Size = New System.Drawing.Size(659, 398)
        Me.DgvWait.TabIndex = 2
        Me.DgvWait.VirtualMode = True
        '
        'IconCol
        '
        Me.IconCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.IconCol.HeaderText = ""
        Me.IconCol.Name = ""
        Me.IconCol.ReadOnly = True
        Me.IconCol.Width = 45
        '
        'NumaffCol
        '
        Me.NumaffCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.NumaffCol.HeaderText = "CLIENT"
        Me.NumaffCol.Name = "CLIENT"
        Me.NumaffCol.ReadOnly = True
        Me.NumaffCol.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.NumaffCol.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DtcrCol
        '
        Me.DtcrCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DtcrCol.HeaderText = "TYP"
        Me.DtcrCol.Name = "TYP"
        Me.DtcrCol.ReadOnly = True
        Me.DtcrCol.Width = 40
        '
        'DcrCol
        '
        Me.DcrCol.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DcrCol.HeaderText = "RECEPTION"
        Me.DcrCol.Name = "RECEPTION"
        Me.DcrCol.ReadOnly = True
        Me.DcrCol.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DcrCol.Width = 120
        '
        'DlmtCol
        '
        Me.DlmtCol.HeaderText = "Time Out"
        Me.DlmtCol.Name = "Time Out"
        Me.DlmtCol.ReadOnly = True
        Me.DlmtCol.Visible = False
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer2.IsSplitterFixed = True
        Me.SplitContainer2.Location = New System.Drawing.Point(6, 2)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.TabControl1)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.BtnOpt)
        Me.SplitContainer2.Panel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitContainer2.Size = New System.Drawing.Size(693, 433)
        Me.SplitContainer2.SplitterDistance = 667
        Me.SplitContainer2.SplitterWidth = 1
        Me.SplitContainer2.TabIndex = 2
        '
        'TabControl1
        '
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.ItemSize = New System.Drawing.Size(0, 1)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(667, 433)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 2
        Me.TabControl1.TabStop = False
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.SplitContainer1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 5)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(659, 424)
        Me.TabPage1.TabIndex = 2
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.LbStop)
        Me.TabPage2.Location = New System.Drawing.Point(4, 5)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(659, 424)
        Me.TabPage2.TabIndex = 3
        '
        'LbStop
        '
        Me.LbStop.Cursor = System.Windows.Forms.Cursors.NoMove2D
        Me.LbStop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LbStop.Location = New System.Drawing.Point(0, 0)
        Me.LbStop.Name = "LbStop"
        Me.LbStop.Size = New System.Drawing.Size(659, 424)
        Me.LbStop.TabIndex = 1
        Me.LbStop.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BtnOpt
        '
        Me.BtnOpt.Dock = System.Windows.Forms.DockStyle.Top
        Me.BtnOpt.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.BtnOpt.FlatAppearance.BorderSize = 0
        Me.BtnOpt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BtnOpt.ImageKey = "MultiChoix.ico"
        Me.BtnOpt.ImageList = Me.MenuImages
        Me.BtnOpt.Location = New System.Drawing.Point(0, 0)
        Me.BtnOpt.Name = "BtnOpt"
        Me.BtnOpt.Size = New System.Drawing.Size(25, 23)
        Me.BtnOpt.TabIndex = 1
        '
        'MenuImages
        '
        Me.MenuImages.ImageStream = CType(resources.GetObject("MenuImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.MenuImages.TransparentColor = System.Drawing.Color.Transparent
        Me.MenuImages.Images.SetKeyName(0, "Actualiser.ico")
        Me.MenuImages.Images.SetKeyName(1, "Repriser.ico")
        Me.MenuImages.Images.SetKeyName(2, "MultiChoix.ico")
        Me.MenuImages.Images.SetKeyName(3, "VIT_FAV.ICO")
        Me.MenuImages.Images.SetKeyName(4, "VIT_DIR.ICO")
        Me.MenuImages.Images.SetKeyName(5, "VIT_ETO.ICO")
        Me.MenuImages.Images.SetKeyName(6, "GesFineContact.ico")
        '
        'Labels
        '
        Me.Labels.Name = "Labels"
        Me.Labels.Size = New System.Drawing.Size(317, 22)
        Me.Labels.Text = "Libellés"
        '
        'Actualiser
        '
        Me.Actualiser.Name = "Actualiser"
        Me.Actualiser.Size = New System.Drawing.Size(317, 22)
        Me.Actualiser.Text = "Actualiser les Libellés et la Surveillance"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(314, 6)
        '
        'TsmSectorMonitoring
        '
        Me.TsmSectorMonitoring.Name = "TsmSectorMonitoring"
        Me.TsmSectorMonitoring.Size = New System.Drawing.Size(317, 22)
        Me.TsmSectorMonitoring.Text = "Surveillance"
        '
        'TsmRefresh
        '
        Me.TsmRefresh.Name = "TsmRefresh"
        Me.TsmRefresh.Size = New System.Drawing.Size(317, 22)
        Me.TsmRefresh.Text = "Réinitialisation de la Surveillance"
        '
        'ThemeMonitoring
        '
        Me.ThemeMonitoring.Name = "ThemeMonitoring"
        Me.ThemeMonitoring.Size = New System.Drawing.Size(317, 22)
        Me.ThemeMonitoring.Text = "Choix du thème"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(314, 6)
        '
        'PauseMonitoring
        '
        Me.PauseMonitoring.Name = "PauseMonitoring"
        Me.PauseMonitoring.Size = New System.Drawing.Size(317, 22)
        Me.PauseMonitoring.Text = "Suspendre la Surveillance"
        '
        'NtfIMain
        '
        Me.NtfIMain.ContextMenuStrip = Me.CmsIMain
        Me.NtfIMain.Visible = True
        '
        'CmsIMain
        '
        Me.CmsIMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Labels, Me.QuitApplication, Me.Actualiser, Me.ToolStripSeparator3, Me.TsmSectorMonitoring, Me.TsmRefresh, Me.ThemeMonitoring, Me.ToolStripSeparator2, Me.PauseMonitoring})
        Me.CmsIMain.Name = "CmsIMain"
        Me.CmsIMain.Size = New System.Drawing.Size(318, 170)
        '
        'QuitApplication
        '
        Me.QuitApplication.Name = "QuitApplication"
        Me.QuitApplication.Size = New System.Drawing.Size(317, 22)
        Me.QuitApplication.Text = "QUITTER le programme GesFine Notify"
        '
        'TimClear
        '
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "banana19.ICO")
        Me.ImageList1.Images.SetKeyName(1, "groupe.ICO")
        Me.ImageList1.Images.SetKeyName(2, "MemoJaune.ICO")
        Me.ImageList1.Images.SetKeyName(3, "logo-wiki.ico")
        Me.ImageList1.Images.SetKeyName(4, "ubuntu-logo-2004.ico")
        Me.ImageList1.Images.SetKeyName(5, "logo_portable6.ico")
        Me.ImageList1.Images.SetKeyName(6, "logo.ico")
        Me.ImageList1.Images.SetKeyName(7, "Trace.ico")
        Me.ImageList1.Images.SetKeyName(8, "Accueil.ICO")
        Me.ImageList1.Images.SetKeyName(9, "ZoneSensible.ico")
        Me.ImageList1.Images.SetKeyName(10, "json.ico")
        Me.ImageList1.Images.SetKeyName(11, "Question.ico")
        Me.ImageList1.Images.SetKeyName(12, "CodePost.ico")
        Me.ImageList1.Images.SetKeyName(13, "GesFine19_5.ICO")
        Me.ImageList1.Images.SetKeyName(14, "puce-jaune.ico")
        Me.ImageList1.Images.SetKeyName(15, "Alimentation.ico")
        Me.ImageList1.Images.SetKeyName(16, "PageGesFine.ICO")
        '
        'F_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(699, 439)
        Me.ControlBox = False
        Me.Controls.Add(Me.SplitContainer2)
        Me.Cursor = System.Windows.Forms.Cursors.NoMove2D
        Me.MinimumSize = New System.Drawing.Size(410, 130)
        Me.Name = "F_Main"
        Me.Opacity = 0R
        Me.Padding = New System.Windows.Forms.Padding(6, 2, 0, 4)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.TopMost = True
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.DgvWait, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.CmsIMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents NtfIMain As System.Windows.Forms.NotifyIcon
    Friend WithEvents MenuImages As System.Windows.Forms.ImageList
    ''' <summary>
    ''' The AddRange call sets the menu order, not these declarations, so the quit item shows
    ''' second.
    ''' </summary>
    Friend WithEvents CmsIMain As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Labels As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TsmSectorMonitoring As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThemeMonitoring As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PauseMonitoring As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Actualiser As System.Windows.Forms.ToolStripMenuItem

End Class
