<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_ENM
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
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel_EventNote = New System.Windows.Forms.Panel()
        Me.Split_EventNote = New System.Windows.Forms.SplitContainer()
        Me.L_EventNote = New System.Windows.Forms.Label()
        Me.Tool_EventNote = New System.Windows.Forms.ToolStrip()
        Me.Btn_EV = New System.Windows.Forms.ToolStripButton()
        Me.Btn_NP = New System.Windows.Forms.ToolStripButton()
        Me.Btn_NP_Separator0 = New System.Windows.Forms.ToolStripSeparator()
        Me.Btn_EV_Add = New System.Windows.Forms.ToolStripButton()
        Me.Btn_EV_Modify = New System.Windows.Forms.ToolStripButton()
        Me.Btn_NP_Cut = New System.Windows.Forms.ToolStripButton()
        Me.Btn_NP_Copy = New System.Windows.Forms.ToolStripButton()
        Me.Btn_NP_Paste = New System.Windows.Forms.ToolStripButton()
        Me.Btn_NP_Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Btn_NP_Bold = New System.Windows.Forms.ToolStripButton()
        Me.Btn_NP_Italic = New System.Windows.Forms.ToolStripButton()
        Me.Btn_NP_Underline = New System.Windows.Forms.ToolStripButton()
        Me.Btn_NP_Separator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Btn_NP_AlignLeft = New System.Windows.Forms.ToolStripButton()
        Me.Btn_NP_AlignCenter = New System.Windows.Forms.ToolStripButton()
        Me.Btn_NP_AlignRight = New System.Windows.Forms.ToolStripButton()
        Me.Btn_NP_Separator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.Btn_NP_Bullet = New System.Windows.Forms.ToolStripButton()
        Me.Btn_NP_DecreaseIndent = New System.Windows.Forms.ToolStripButton()
        Me.Btn_NP_IncreaseIndent = New System.Windows.Forms.ToolStripButton()
        Me.Btn_NP_Separator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.Btn_NP_Redo = New System.Windows.Forms.ToolStripButton()
        Me.Btn_NP_Undo = New System.Windows.Forms.ToolStripButton()
        Me.Btn_NP_Font = New System.Windows.Forms.ToolStripButton()
        Me.Btn_NP_Color = New System.Windows.Forms.ToolStripButton()
        Me.TC_EventNote = New System.Windows.Forms.TabControl()
        Me.TP_EV = New System.Windows.Forms.TabPage()
        Me.DGV_EV = New System.Windows.Forms.DataGridView()
        Me.DGV_EV_f_m = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DGV_EV_d = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_EV_f_d = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_EV_f_st = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DGV_EV_id_ev = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenu_Event = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_EventModify = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_EventSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_EventShowFutur = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_EventShowDisable = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_EventSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_EventAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_EventDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_EventDeleteDisable = New System.Windows.Forms.ToolStripMenuItem()
        Me.TP_NP = New System.Windows.Forms.TabPage()
        Me.RTB_NotePad = New System.Windows.Forms.RichTextBox()
        Me.ContextMenu_NotePad = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_NP_Cut = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_NP_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_NP_Paste = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_NP_Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_NP_Bold = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_NP_Italic = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_NP_Underline = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_NP_Separator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_NP_AlignLeft = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_NP_AlignCenter = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_NP_AlignRight = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_NP_Separator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_NP_Bullet = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_NP_DecreaseIndent = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_NP_IncreaseIndent = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_NP_Separator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_NP_Font = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_NP_Color = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_NP_Separator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_NP_Undo = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_NP_Redo = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel_EventNote.SuspendLayout()
        CType(Me.Split_EventNote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split_EventNote.Panel1.SuspendLayout()
        Me.Split_EventNote.Panel2.SuspendLayout()
        Me.Split_EventNote.SuspendLayout()
        Me.Tool_EventNote.SuspendLayout()
        Me.TC_EventNote.SuspendLayout()
        Me.TP_EV.SuspendLayout()
        CType(Me.DGV_EV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenu_Event.SuspendLayout()
        Me.TP_NP.SuspendLayout()
        Me.ContextMenu_NotePad.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel_EventNote
        '
        Me.Panel_EventNote.Controls.Add(Me.Split_EventNote)
        Me.Panel_EventNote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_EventNote.Location = New System.Drawing.Point(0, 0)
        Me.Panel_EventNote.Margin = New System.Windows.Forms.Padding(3, 0, 3, 6)
        Me.Panel_EventNote.Name = "Panel_EventNote"
        Me.Panel_EventNote.Padding = New System.Windows.Forms.Padding(4)
        Me.Panel_EventNote.Size = New System.Drawing.Size(284, 262)
        Me.Panel_EventNote.TabIndex = 2
        '
        'Split_EventNote
        '
        Me.Split_EventNote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split_EventNote.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.Split_EventNote.IsSplitterFixed = True
        Me.Split_EventNote.Location = New System.Drawing.Point(4, 4)
        Me.Split_EventNote.Name = "Split_EventNote"
        Me.Split_EventNote.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Split_EventNote.Panel1
        '
        Me.Split_EventNote.Panel1.Controls.Add(Me.L_EventNote)
        Me.Split_EventNote.Panel1.Controls.Add(Me.Tool_EventNote)
        Me.Split_EventNote.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        '
        'Split_EventNote.Panel2
        '
        Me.Split_EventNote.Panel2.Controls.Add(Me.TC_EventNote)
        Me.Split_EventNote.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Split_EventNote.Size = New System.Drawing.Size(276, 254)
        Me.Split_EventNote.SplitterDistance = 53
        Me.Split_EventNote.SplitterWidth = 1
        Me.Split_EventNote.TabIndex = 2
        '
        'L_EventNote
        '
        Me.L_EventNote.AutoSize = True
        Me.L_EventNote.Location = New System.Drawing.Point(10, 5)
        Me.L_EventNote.Name = "L_EventNote"
        Me.L_EventNote.Size = New System.Drawing.Size(49, 13)
        Me.L_EventNote.TabIndex = 0
        Me.L_EventNote.Text = "EN / NP"
        '
        'Tool_EventNote
        '
        Me.Tool_EventNote.AutoSize = False
        Me.Tool_EventNote.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Tool_EventNote.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_EventNote.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_EV, Me.Btn_NP, Me.Btn_NP_Separator0, Me.Btn_EV_Add, Me.Btn_EV_Modify, Me.Btn_NP_Cut, Me.Btn_NP_Copy, Me.Btn_NP_Paste, Me.Btn_NP_Separator1, Me.Btn_NP_Bold, Me.Btn_NP_Italic, Me.Btn_NP_Underline, Me.Btn_NP_Separator2, Me.Btn_NP_AlignLeft, Me.Btn_NP_AlignCenter, Me.Btn_NP_AlignRight, Me.Btn_NP_Separator3, Me.Btn_NP_Bullet, Me.Btn_NP_DecreaseIndent, Me.Btn_NP_IncreaseIndent, Me.Btn_NP_Separator4, Me.Btn_NP_Redo, Me.Btn_NP_Undo, Me.Btn_NP_Font, Me.Btn_NP_Color})
        Me.Tool_EventNote.Location = New System.Drawing.Point(0, 28)
        Me.Tool_EventNote.Name = "Tool_EventNote"
        Me.Tool_EventNote.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_EventNote.Size = New System.Drawing.Size(276, 25)
        Me.Tool_EventNote.TabIndex = 1
        '
        'Btn_EV
        '
        Me.Btn_EV.CheckOnClick = True
        Me.Btn_EV.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_EV.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_EV.Margin = New System.Windows.Forms.Padding(4, 1, 0, 2)
        Me.Btn_EV.Name = "Btn_EV"
        Me.Btn_EV.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_NP
        '
        Me.Btn_NP.CheckOnClick = True
        Me.Btn_NP.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_NP.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_NP.Name = "Btn_NP"
        Me.Btn_NP.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_NP_Separator0
        '
        Me.Btn_NP_Separator0.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Btn_NP_Separator0.Name = "Btn_NP_Separator0"
        Me.Btn_NP_Separator0.Size = New System.Drawing.Size(6, 25)
        '
        'Btn_EV_Add
        '
        Me.Btn_EV_Add.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_EV_Add.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_EV_Add.Name = "Btn_EV_Add"
        Me.Btn_EV_Add.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_EV_Modify
        '
        Me.Btn_EV_Modify.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_EV_Modify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_EV_Modify.Name = "Btn_EV_Modify"
        Me.Btn_EV_Modify.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_NP_Cut
        '
        Me.Btn_NP_Cut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_NP_Cut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_NP_Cut.Name = "Btn_NP_Cut"
        Me.Btn_NP_Cut.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_NP_Copy
        '
        Me.Btn_NP_Copy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_NP_Copy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_NP_Copy.Name = "Btn_NP_Copy"
        Me.Btn_NP_Copy.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_NP_Paste
        '
        Me.Btn_NP_Paste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_NP_Paste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_NP_Paste.Name = "Btn_NP_Paste"
        Me.Btn_NP_Paste.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_NP_Separator1
        '
        Me.Btn_NP_Separator1.Name = "Btn_NP_Separator1"
        Me.Btn_NP_Separator1.Size = New System.Drawing.Size(6, 25)
        '
        'Btn_NP_Bold
        '
        Me.Btn_NP_Bold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_NP_Bold.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_NP_Bold.Name = "Btn_NP_Bold"
        Me.Btn_NP_Bold.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_NP_Italic
        '
        Me.Btn_NP_Italic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_NP_Italic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_NP_Italic.Name = "Btn_NP_Italic"
        Me.Btn_NP_Italic.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_NP_Underline
        '
        Me.Btn_NP_Underline.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_NP_Underline.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_NP_Underline.Name = "Btn_NP_Underline"
        Me.Btn_NP_Underline.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_NP_Separator2
        '
        Me.Btn_NP_Separator2.Name = "Btn_NP_Separator2"
        Me.Btn_NP_Separator2.Size = New System.Drawing.Size(6, 38)
        '
        'Btn_NP_AlignLeft
        '
        Me.Btn_NP_AlignLeft.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_NP_AlignLeft.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_NP_AlignLeft.Name = "Btn_NP_AlignLeft"
        Me.Btn_NP_AlignLeft.Size = New System.Drawing.Size(23, 4)
        '
        'Btn_NP_AlignCenter
        '
        Me.Btn_NP_AlignCenter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_NP_AlignCenter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_NP_AlignCenter.Name = "Btn_NP_AlignCenter"
        Me.Btn_NP_AlignCenter.Size = New System.Drawing.Size(23, 4)
        '
        'Btn_NP_AlignRight
        '
        Me.Btn_NP_AlignRight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_NP_AlignRight.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_NP_AlignRight.Name = "Btn_NP_AlignRight"
        Me.Btn_NP_AlignRight.Size = New System.Drawing.Size(23, 4)
        '
        'Btn_NP_Separator3
        '
        Me.Btn_NP_Separator3.Name = "Btn_NP_Separator3"
        Me.Btn_NP_Separator3.Size = New System.Drawing.Size(6, 38)
        '
        'Btn_NP_Bullet
        '
        Me.Btn_NP_Bullet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_NP_Bullet.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_NP_Bullet.Name = "Btn_NP_Bullet"
        Me.Btn_NP_Bullet.Size = New System.Drawing.Size(23, 4)
        '
        'Btn_NP_DecreaseIndent
        '
        Me.Btn_NP_DecreaseIndent.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_NP_DecreaseIndent.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_NP_DecreaseIndent.Name = "Btn_NP_DecreaseIndent"
        Me.Btn_NP_DecreaseIndent.Size = New System.Drawing.Size(23, 4)
        '
        'Btn_NP_IncreaseIndent
        '
        Me.Btn_NP_IncreaseIndent.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_NP_IncreaseIndent.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_NP_IncreaseIndent.Name = "Btn_NP_IncreaseIndent"
        Me.Btn_NP_IncreaseIndent.Size = New System.Drawing.Size(23, 4)
        '
        'Btn_NP_Separator4
        '
        Me.Btn_NP_Separator4.Name = "Btn_NP_Separator4"
        Me.Btn_NP_Separator4.Size = New System.Drawing.Size(6, 25)
        '
        'Btn_NP_Redo
        '
        Me.Btn_NP_Redo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_NP_Redo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_NP_Redo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_NP_Redo.Name = "Btn_NP_Redo"
        Me.Btn_NP_Redo.Size = New System.Drawing.Size(23, 4)
        '
        'Btn_NP_Undo
        '
        Me.Btn_NP_Undo.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_NP_Undo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_NP_Undo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_NP_Undo.Name = "Btn_NP_Undo"
        Me.Btn_NP_Undo.Size = New System.Drawing.Size(23, 4)
        '
        'Btn_NP_Font
        '
        Me.Btn_NP_Font.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_NP_Font.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_NP_Font.Name = "Btn_NP_Font"
        Me.Btn_NP_Font.Size = New System.Drawing.Size(23, 4)
        '
        'Btn_NP_Color
        '
        Me.Btn_NP_Color.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_NP_Color.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_NP_Color.Name = "Btn_NP_Color"
        Me.Btn_NP_Color.Size = New System.Drawing.Size(23, 4)
        '
        'TC_EventNote
        '
        Me.TC_EventNote.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.TC_EventNote.Controls.Add(Me.TP_EV)
        Me.TC_EventNote.Controls.Add(Me.TP_NP)
        Me.TC_EventNote.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TC_EventNote.ItemSize = New System.Drawing.Size(0, 1)
        Me.TC_EventNote.Location = New System.Drawing.Point(0, 0)
        Me.TC_EventNote.Name = "TC_EventNote"
        Me.TC_EventNote.SelectedIndex = 0
        Me.TC_EventNote.Size = New System.Drawing.Size(276, 200)
        Me.TC_EventNote.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TC_EventNote.TabIndex = 27
        Me.TC_EventNote.TabStop = False
        '
        'TP_EV
        '
        Me.TP_EV.Controls.Add(Me.DGV_EV)
        Me.TP_EV.Location = New System.Drawing.Point(4, 5)
        Me.TP_EV.Name = "TP_EV"
        Me.TP_EV.Size = New System.Drawing.Size(268, 191)
        Me.TP_EV.TabIndex = 1
        '
        'DGV_EV
        '
        Me.DGV_EV.AllowUserToAddRows = False
        Me.DGV_EV.AllowUserToDeleteRows = False
        Me.DGV_EV.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_EV.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.DGV_EV.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_EV.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGV_EV_f_m, Me.DGV_EV_d, Me.DGV_EV_f_d, Me.DGV_EV_f_st, Me.DGV_EV_id_ev})
        Me.DGV_EV.ContextMenuStrip = Me.ContextMenu_Event
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_EV.DefaultCellStyle = DataGridViewCellStyle19
        Me.DGV_EV.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_EV.Location = New System.Drawing.Point(0, 0)
        Me.DGV_EV.Name = "DGV_EV"
        Me.DGV_EV.RowHeadersWidth = 21
        Me.DGV_EV.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGV_EV.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_EV.Size = New System.Drawing.Size(268, 191)
        Me.DGV_EV.TabIndex = 5
        Me.DGV_EV.VirtualMode = True
        '
        'DGV_EV_f_m
        '
        Me.DGV_EV_f_m.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DGV_EV_f_m.HeaderText = "DGV_EV_f_m"
        Me.DGV_EV_f_m.Name = "DGV_EV_f_m"
        Me.DGV_EV_f_m.ReadOnly = True
        Me.DGV_EV_f_m.Width = 19
        '
        'DGV_EV_d
        '
        Me.DGV_EV_d.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DGV_EV_d.HeaderText = "DGV_EV_d"
        Me.DGV_EV_d.Name = "DGV_EV_d"
        Me.DGV_EV_d.ReadOnly = True
        Me.DGV_EV_d.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_EV_d.Width = 75
        '
        'DGV_EV_f_d
        '
        Me.DGV_EV_f_d.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGV_EV_f_d.HeaderText = "DGV_EV_f_d"
        Me.DGV_EV_f_d.Name = "DGV_EV_f_d"
        Me.DGV_EV_f_d.ReadOnly = True
        Me.DGV_EV_f_d.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DGV_EV_f_st
        '
        Me.DGV_EV_f_st.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.DGV_EV_f_st.HeaderText = "DGV_EV_f_st"
        Me.DGV_EV_f_st.Name = "DGV_EV_f_st"
        Me.DGV_EV_f_st.Width = 79
        '
        'DGV_EV_id_ev
        '
        Me.DGV_EV_id_ev.HeaderText = "DGV_EV_id_ev"
        Me.DGV_EV_id_ev.Name = "DGV_EV_id_ev"
        Me.DGV_EV_id_ev.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_EV_id_ev.Visible = False
        '
        'ContextMenu_Event
        '
        Me.ContextMenu_Event.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_EventModify, Me.TSMI_EventSeparator1, Me.TSMI_EventShowFutur, Me.TSMI_EventShowDisable, Me.TSMI_EventSeparator2, Me.TSMI_EventAdd, Me.TSMI_EventDelete, Me.TSMI_EventDeleteDisable})
        Me.ContextMenu_Event.Name = "ContextMenu_Event"
        Me.ContextMenu_Event.Size = New System.Drawing.Size(224, 148)
        '
        'TSMI_EventModify
        '
        Me.TSMI_EventModify.Name = "TSMI_EventModify"
        Me.TSMI_EventModify.Size = New System.Drawing.Size(223, 22)
        Me.TSMI_EventModify.Text = "Modify"
        '
        'TSMI_EventSeparator1
        '
        Me.TSMI_EventSeparator1.Name = "TSMI_EventSeparator1"
        Me.TSMI_EventSeparator1.Size = New System.Drawing.Size(220, 6)
        '
        'TSMI_EventShowFutur
        '
        Me.TSMI_EventShowFutur.Name = "TSMI_EventShowFutur"
        Me.TSMI_EventShowFutur.Size = New System.Drawing.Size(223, 22)
        Me.TSMI_EventShowFutur.Text = "Show futur EV"
        '
        'TSMI_EventShowDisable
        '
        Me.TSMI_EventShowDisable.Name = "TSMI_EventShowDisable"
        Me.TSMI_EventShowDisable.Size = New System.Drawing.Size(223, 22)
        Me.TSMI_EventShowDisable.Text = "Show disable EV"
        '
        'TSMI_EventSeparator2
        '
        Me.TSMI_EventSeparator2.Name = "TSMI_EventSeparator2"
        Me.TSMI_EventSeparator2.Size = New System.Drawing.Size(220, 6)
        '
        'TSMI_EventAdd
        '
        Me.TSMI_EventAdd.Name = "TSMI_EventAdd"
        Me.TSMI_EventAdd.Size = New System.Drawing.Size(223, 22)
        Me.TSMI_EventAdd.Text = "Add EV"
        '
        'TSMI_EventDelete
        '
        Me.TSMI_EventDelete.Name = "TSMI_EventDelete"
        Me.TSMI_EventDelete.Size = New System.Drawing.Size(223, 22)
        Me.TSMI_EventDelete.Text = "Delete select EV"
        '
        'TSMI_EventDeleteDisable
        '
        Me.TSMI_EventDeleteDisable.Name = "TSMI_EventDeleteDisable"
        Me.TSMI_EventDeleteDisable.Size = New System.Drawing.Size(223, 22)
        Me.TSMI_EventDeleteDisable.Text = "Delete all disable EV"
        '
        'TP_NP
        '
        Me.TP_NP.Controls.Add(Me.RTB_NotePad)
        Me.TP_NP.Location = New System.Drawing.Point(4, 5)
        Me.TP_NP.Name = "TP_NP"
        Me.TP_NP.Size = New System.Drawing.Size(268, 191)
        Me.TP_NP.TabIndex = 2
        '
        'RTB_NotePad
        '
        Me.RTB_NotePad.AcceptsTab = True
        Me.RTB_NotePad.BackColor = System.Drawing.SystemColors.Info
        Me.RTB_NotePad.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RTB_NotePad.BulletIndent = 10
        Me.RTB_NotePad.ContextMenuStrip = Me.ContextMenu_NotePad
        Me.RTB_NotePad.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RTB_NotePad.Location = New System.Drawing.Point(0, 0)
        Me.RTB_NotePad.Name = "RTB_NotePad"
        Me.RTB_NotePad.Size = New System.Drawing.Size(268, 191)
        Me.RTB_NotePad.TabIndex = 2
        Me.RTB_NotePad.Text = ""
        '
        'ContextMenu_NotePad
        '
        Me.ContextMenu_NotePad.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_NP_Cut, Me.TSMI_NP_Copy, Me.TSMI_NP_Paste, Me.TSMI_NP_Separator1, Me.TSMI_NP_Bold, Me.TSMI_NP_Italic, Me.TSMI_NP_Underline, Me.TSMI_NP_Separator2, Me.TSMI_NP_AlignLeft, Me.TSMI_NP_AlignCenter, Me.TSMI_NP_AlignRight, Me.TSMI_NP_Separator3, Me.TSMI_NP_Bullet, Me.TSMI_NP_DecreaseIndent, Me.TSMI_NP_IncreaseIndent, Me.TSMI_NP_Separator4, Me.TSMI_NP_Font, Me.TSMI_NP_Color, Me.TSMI_NP_Separator6, Me.TSMI_NP_Undo, Me.TSMI_NP_Redo})
        Me.ContextMenu_NotePad.Name = "ContextMenu_NotePad"
        Me.ContextMenu_NotePad.Size = New System.Drawing.Size(164, 386)
        '
        'TSMI_NP_Cut
        '
        Me.TSMI_NP_Cut.Name = "TSMI_NP_Cut"
        Me.TSMI_NP_Cut.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_NP_Cut.Text = "Cut"
        '
        'TSMI_NP_Copy
        '
        Me.TSMI_NP_Copy.Name = "TSMI_NP_Copy"
        Me.TSMI_NP_Copy.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_NP_Copy.Text = "Copy"
        '
        'TSMI_NP_Paste
        '
        Me.TSMI_NP_Paste.Name = "TSMI_NP_Paste"
        Me.TSMI_NP_Paste.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_NP_Paste.Text = "Paste"
        '
        'TSMI_NP_Separator1
        '
        Me.TSMI_NP_Separator1.Name = "TSMI_NP_Separator1"
        Me.TSMI_NP_Separator1.Size = New System.Drawing.Size(160, 6)
        '
        'TSMI_NP_Bold
        '
        Me.TSMI_NP_Bold.Name = "TSMI_NP_Bold"
        Me.TSMI_NP_Bold.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_NP_Bold.Text = "Bold"
        '
        'TSMI_NP_Italic
        '
        Me.TSMI_NP_Italic.Name = "TSMI_NP_Italic"
        Me.TSMI_NP_Italic.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_NP_Italic.Text = "Italic"
        '
        'TSMI_NP_Underline
        '
        Me.TSMI_NP_Underline.Name = "TSMI_NP_Underline"
        Me.TSMI_NP_Underline.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_NP_Underline.Text = "Underline"
        '
        'TSMI_NP_Separator2
        '
        Me.TSMI_NP_Separator2.Name = "TSMI_NP_Separator2"
        Me.TSMI_NP_Separator2.Size = New System.Drawing.Size(160, 6)
        '
        'TSMI_NP_AlignLeft
        '
        Me.TSMI_NP_AlignLeft.Name = "TSMI_NP_AlignLeft"
        Me.TSMI_NP_AlignLeft.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_NP_AlignLeft.Text = "Align left"
        '
        'TSMI_NP_AlignCenter
        '
        Me.TSMI_NP_AlignCenter.Name = "TSMI_NP_AlignCenter"
        Me.TSMI_NP_AlignCenter.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_NP_AlignCenter.Text = "Align center"
        '
        'TSMI_NP_AlignRight
        '
        Me.TSMI_NP_AlignRight.Name = "TSMI_NP_AlignRight"
        Me.TSMI_NP_AlignRight.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_NP_AlignRight.Text = "Align right"
        '
        'TSMI_NP_Separator3
        '
        Me.TSMI_NP_Separator3.Name = "TSMI_NP_Separator3"
        Me.TSMI_NP_Separator3.Size = New System.Drawing.Size(160, 6)
        '
        'TSMI_NP_Bullet
        '
        Me.TSMI_NP_Bullet.Name = "TSMI_NP_Bullet"
        Me.TSMI_NP_Bullet.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_NP_Bullet.Text = "Bullet"
        '
        'TSMI_NP_DecreaseIndent
        '
        Me.TSMI_NP_DecreaseIndent.Name = "TSMI_NP_DecreaseIndent"
        Me.TSMI_NP_DecreaseIndent.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_NP_DecreaseIndent.Text = "Decrease indent"
        '
        'TSMI_NP_IncreaseIndent
        '
        Me.TSMI_NP_IncreaseIndent.Name = "TSMI_NP_IncreaseIndent"
        Me.TSMI_NP_IncreaseIndent.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_NP_IncreaseIndent.Text = "Increase indent"
        '
        'TSMI_NP_Separator4
        '
        Me.TSMI_NP_Separator4.Name = "TSMI_NP_Separator4"
        Me.TSMI_NP_Separator4.Size = New System.Drawing.Size(160, 6)
        '
        'TSMI_NP_Font
        '
        Me.TSMI_NP_Font.Name = "TSMI_NP_Font"
        Me.TSMI_NP_Font.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_NP_Font.Text = "Font"
        '
        'TSMI_NP_Color
        '
        Me.TSMI_NP_Color.Name = "TSMI_NP_Color"
        Me.TSMI_NP_Color.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_NP_Color.Text = "Color"
        '
        'TSMI_NP_Separator6
        '
        Me.TSMI_NP_Separator6.Name = "TSMI_NP_Separator6"
        Me.TSMI_NP_Separator6.Size = New System.Drawing.Size(160, 6)
        '
        'TSMI_NP_Undo
        '
        Me.TSMI_NP_Undo.Name = "TSMI_NP_Undo"
        Me.TSMI_NP_Undo.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_NP_Undo.Text = "Undo"
        '
        'TSMI_NP_Redo
        '
        Me.TSMI_NP_Redo.Name = "TSMI_NP_Redo"
        Me.TSMI_NP_Redo.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_NP_Redo.Text = "Redo"
        '
        'F_ENM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 262)
        Me.Controls.Add(Me.Panel_EventNote)
        Me.Name = "F_ENM"
        Me.Panel_EventNote.ResumeLayout(False)
        Me.Split_EventNote.Panel1.ResumeLayout(False)
        Me.Split_EventNote.Panel1.PerformLayout()
        Me.Split_EventNote.Panel2.ResumeLayout(False)
        CType(Me.Split_EventNote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split_EventNote.ResumeLayout(False)
        Me.Tool_EventNote.ResumeLayout(False)
        Me.Tool_EventNote.PerformLayout()
        Me.TC_EventNote.ResumeLayout(False)
        Me.TP_EV.ResumeLayout(False)
        CType(Me.DGV_EV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenu_Event.ResumeLayout(False)
        Me.TP_NP.ResumeLayout(False)
        Me.ContextMenu_NotePad.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel_EventNote As System.Windows.Forms.Panel
    Friend WithEvents Split_EventNote As System.Windows.Forms.SplitContainer
    Friend WithEvents L_EventNote As System.Windows.Forms.Label
    Friend WithEvents Tool_EventNote As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_EV As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_NP As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_NP_Separator0 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Btn_EV_Add As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_EV_Modify As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_NP_Cut As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_NP_Copy As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_NP_Paste As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_NP_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Btn_NP_Bold As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_NP_Italic As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_NP_Underline As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_NP_Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Btn_NP_AlignLeft As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_NP_AlignCenter As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_NP_AlignRight As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_NP_Separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Btn_NP_Bullet As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_NP_DecreaseIndent As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_NP_IncreaseIndent As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_NP_Separator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Btn_NP_Redo As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_NP_Undo As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_NP_Font As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_NP_Color As System.Windows.Forms.ToolStripButton
    Friend WithEvents TC_EventNote As System.Windows.Forms.TabControl
    Friend WithEvents TP_EV As System.Windows.Forms.TabPage
    Friend WithEvents DGV_EV As System.Windows.Forms.DataGridView
    Friend WithEvents DGV_EV_f_m As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_EV_d As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_EV_f_d As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_EV_f_st As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DGV_EV_id_ev As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TP_NP As System.Windows.Forms.TabPage
    Friend WithEvents RTB_NotePad As System.Windows.Forms.RichTextBox
    Friend WithEvents ContextMenu_NotePad As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_NP_Cut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_NP_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_NP_Paste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_NP_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_NP_Bold As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_NP_Italic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_NP_Underline As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_NP_Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_NP_AlignLeft As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_NP_AlignCenter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_NP_AlignRight As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_NP_Separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_NP_Bullet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_NP_DecreaseIndent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_NP_IncreaseIndent As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_NP_Separator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_NP_Font As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_NP_Color As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_NP_Separator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_NP_Undo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_NP_Redo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenu_Event As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_EventModify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_EventSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_EventShowFutur As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_EventShowDisable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_EventSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_EventAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_EventDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_EventDeleteDisable As System.Windows.Forms.ToolStripMenuItem
End Class
