<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BookmarkForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Split_Bookmark = New System.Windows.Forms.SplitContainer()
        Me.L_B = New System.Windows.Forms.Label()
        Me.Tool_B = New System.Windows.Forms.ToolStrip()
        Me.Btn_B_Add = New System.Windows.Forms.ToolStripButton()
        Me.Btn_B_Modify = New System.Windows.Forms.ToolStripButton()
        Me.Btn_B_Delete = New System.Windows.Forms.ToolStripButton()
        Me.Btn_B_Expand = New System.Windows.Forms.ToolStripButton()
        Me.Btn_B_Collapse = New System.Windows.Forms.ToolStripButton()
        Me.TV_B = New GesFineClass.BufferedTreeView()
        Me.ContextMenu_B = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_B_Modify = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_H_Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_B_Collapse = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_B_Expand = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_H_Separator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_B_Add = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_B_Delete = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_H_Separator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_B_HolderDefault = New System.Windows.Forms.ToolStripMenuItem()
        Me.PB_BSeparator = New System.Windows.Forms.PictureBox()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        CType(Me.Split_Bookmark, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split_Bookmark.Panel1.SuspendLayout()
        Me.Split_Bookmark.Panel2.SuspendLayout()
        Me.Split_Bookmark.SuspendLayout()
        Me.Tool_B.SuspendLayout()
        Me.ContextMenu_B.SuspendLayout()
        CType(Me.PB_BSeparator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Split_Bookmark
        '
        Me.Split_Bookmark.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split_Bookmark.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.Split_Bookmark.IsSplitterFixed = True
        Me.Split_Bookmark.Location = New System.Drawing.Point(0, 0)
        Me.Split_Bookmark.Name = "Split_Bookmark"
        Me.Split_Bookmark.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Split_Bookmark.Panel1
        '
        Me.Split_Bookmark.Panel1.Controls.Add(Me.L_B)
        Me.Split_Bookmark.Panel1.Controls.Add(Me.Tool_B)
        Me.Split_Bookmark.Panel1.Cursor = System.Windows.Forms.Cursors.Hand
        '
        'Split_Bookmark.Panel2
        '
        Me.Split_Bookmark.Panel2.Controls.Add(Me.TV_B)
        Me.Split_Bookmark.Panel2.Controls.Add(Me.PB_BSeparator)
        Me.Split_Bookmark.Size = New System.Drawing.Size(284, 262)
        Me.Split_Bookmark.SplitterDistance = 51
        Me.Split_Bookmark.SplitterWidth = 1
        Me.Split_Bookmark.TabIndex = 4
        '
        'L_B
        '
        Me.L_B.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_B.AutoEllipsis = True
        Me.L_B.AutoSize = True
        Me.L_B.BackColor = System.Drawing.Color.Transparent
        Me.L_B.Cursor = System.Windows.Forms.Cursors.Hand
        Me.L_B.Location = New System.Drawing.Point(3, 6)
        Me.L_B.Name = "L_B"
        Me.L_B.Size = New System.Drawing.Size(60, 13)
        Me.L_B.TabIndex = 1
        Me.L_B.Text = "Bookmarks"
        '
        'Tool_B
        '
        Me.Tool_B.AutoSize = False
        Me.Tool_B.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Tool_B.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_B.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_B_Add, Me.Btn_B_Modify, Me.Btn_B_Delete, Me.Btn_B_Expand, Me.Btn_B_Collapse})
        Me.Tool_B.Location = New System.Drawing.Point(0, 26)
        Me.Tool_B.Name = "Tool_B"
        Me.Tool_B.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_B.Size = New System.Drawing.Size(284, 25)
        Me.Tool_B.TabIndex = 5
        '
        'Btn_B_Add
        '
        Me.Btn_B_Add.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_B_Add.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_B_Add.Name = "Btn_B_Add"
        Me.Btn_B_Add.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_B_Modify
        '
        Me.Btn_B_Modify.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_B_Modify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_B_Modify.Name = "Btn_B_Modify"
        Me.Btn_B_Modify.Size = New System.Drawing.Size(23, 22)
        Me.Btn_B_Modify.Text = "Modify the selected bookmark"
        '
        'Btn_B_Delete
        '
        Me.Btn_B_Delete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_B_Delete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_B_Delete.Name = "Btn_B_Delete"
        Me.Btn_B_Delete.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_B_Expand
        '
        Me.Btn_B_Expand.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_B_Expand.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_B_Expand.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_B_Expand.Name = "Btn_B_Expand"
        Me.Btn_B_Expand.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_B_Collapse
        '
        Me.Btn_B_Collapse.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_B_Collapse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_B_Collapse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_B_Collapse.Name = "Btn_B_Collapse"
        Me.Btn_B_Collapse.Size = New System.Drawing.Size(23, 22)
        '
        'TV_B
        '
        Me.TV_B.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TV_B.ContextMenuStrip = Me.ContextMenu_B
        Me.TV_B.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TV_B.DrawMode = System.Windows.Forms.TreeViewDrawMode.OwnerDrawText
        Me.TV_B.HotTracking = True
        Me.TV_B.Location = New System.Drawing.Point(0, 0)
        Me.TV_B.Name = "TV_B"
        Me.TV_B.ShowLines = False
        Me.TV_B.Size = New System.Drawing.Size(284, 206)
        Me.TV_B.TabIndex = 0
        '
        'ContextMenu_B
        '
        Me.ContextMenu_B.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_B_Modify, Me.TSMI_H_Separator1, Me.TSMI_B_Collapse, Me.TSMI_B_Expand, Me.TSMI_H_Separator2, Me.TSMI_B_Add, Me.TSMI_B_Delete, Me.TSMI_H_Separator3, Me.TSMI_B_HolderDefault})
        Me.ContextMenu_B.Name = "ContextMenu_B"
        Me.ContextMenu_B.Size = New System.Drawing.Size(334, 154)
        '
        'TSMI_B_Modify
        '
        Me.TSMI_B_Modify.Name = "TSMI_B_Modify"
        Me.TSMI_B_Modify.Size = New System.Drawing.Size(333, 22)
        Me.TSMI_B_Modify.Text = "Modify the selected bookmark"
        '
        'TSMI_H_Separator1
        '
        Me.TSMI_H_Separator1.Name = "TSMI_H_Separator1"
        Me.TSMI_H_Separator1.Size = New System.Drawing.Size(330, 6)
        '
        'TSMI_B_Collapse
        '
        Me.TSMI_B_Collapse.Name = "TSMI_B_Collapse"
        Me.TSMI_B_Collapse.Size = New System.Drawing.Size(333, 22)
        Me.TSMI_B_Collapse.Text = "Collapse one level"
        '
        'TSMI_B_Expand
        '
        Me.TSMI_B_Expand.Name = "TSMI_B_Expand"
        Me.TSMI_B_Expand.Size = New System.Drawing.Size(333, 22)
        Me.TSMI_B_Expand.Text = "Expand one level"
        '
        'TSMI_H_Separator2
        '
        Me.TSMI_H_Separator2.Name = "TSMI_H_Separator2"
        Me.TSMI_H_Separator2.Size = New System.Drawing.Size(330, 6)
        '
        'TSMI_B_Add
        '
        Me.TSMI_B_Add.Name = "TSMI_B_Add"
        Me.TSMI_B_Add.Size = New System.Drawing.Size(333, 22)
        Me.TSMI_B_Add.Text = "Add new bookmark to the plugin selected"
        '
        'TSMI_B_Delete
        '
        Me.TSMI_B_Delete.Name = "TSMI_B_Delete"
        Me.TSMI_B_Delete.Size = New System.Drawing.Size(333, 22)
        Me.TSMI_B_Delete.Text = "Remove the selected bookmark"
        '
        'TSMI_H_Separator3
        '
        Me.TSMI_H_Separator3.Name = "TSMI_H_Separator3"
        Me.TSMI_H_Separator3.Size = New System.Drawing.Size(330, 6)
        '
        'TSMI_B_HolderDefault
        '
        Me.TSMI_B_HolderDefault.Name = "TSMI_B_HolderDefault"
        Me.TSMI_B_HolderDefault.Size = New System.Drawing.Size(333, 22)
        Me.TSMI_B_HolderDefault.Text = "Add new bookmark to the first holder"
        '
        'PB_BSeparator
        '
        Me.PB_BSeparator.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PB_BSeparator.Cursor = System.Windows.Forms.Cursors.HSplit
        Me.PB_BSeparator.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PB_BSeparator.Location = New System.Drawing.Point(0, 206)
        Me.PB_BSeparator.Name = "PB_BSeparator"
        Me.PB_BSeparator.Size = New System.Drawing.Size(284, 4)
        Me.PB_BSeparator.TabIndex = 3
        Me.PB_BSeparator.TabStop = False
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = String.Empty
        '
        'BookmarkForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 262)
        Me.Controls.Add(Me.Split_Bookmark)
        Me.HelpProvider.SetHelpKeyword(Me, "link_F_Default.html#BMP")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "F_BM"
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.Split_Bookmark.Panel1.ResumeLayout(False)
        Me.Split_Bookmark.Panel1.PerformLayout()
        Me.Split_Bookmark.Panel2.ResumeLayout(False)
        CType(Me.Split_Bookmark, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split_Bookmark.ResumeLayout(False)
        Me.Tool_B.ResumeLayout(False)
        Me.Tool_B.PerformLayout()
        Me.ContextMenu_B.ResumeLayout(False)
        CType(Me.PB_BSeparator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Split_Bookmark As System.Windows.Forms.SplitContainer
    Friend WithEvents L_B As System.Windows.Forms.Label
    Friend WithEvents Tool_B As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_B_Add As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_B_Delete As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_B_Expand As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_B_Collapse As System.Windows.Forms.ToolStripButton
    Friend WithEvents TV_B As GesFineClass.BufferedTreeView
    Friend WithEvents PB_BSeparator As System.Windows.Forms.PictureBox
    Friend WithEvents ContextMenu_B As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_B_Collapse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_B_Expand As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_H_Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_B_Add As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_B_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents Btn_B_Modify As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSMI_B_Modify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_H_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_H_Separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_B_HolderDefault As System.Windows.Forms.ToolStripMenuItem

End Class
