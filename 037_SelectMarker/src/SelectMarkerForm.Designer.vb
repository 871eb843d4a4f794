<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectMarkerForm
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
        Me.SplitMain = New System.Windows.Forms.SplitContainer()
        Me.LabelMarker = New System.Windows.Forms.Label()
        Me.LabelCheck = New System.Windows.Forms.Label()
        Me.ToolStripMarker = New System.Windows.Forms.ToolStrip()
        Me.ButtonAdd = New System.Windows.Forms.ToolStripButton()
        Me.ButtonModify = New System.Windows.Forms.ToolStripButton()
        Me.ButtonAllCheck = New System.Windows.Forms.ToolStripButton()
        Me.ButtonNoCheck = New System.Windows.Forms.ToolStripButton()
        Me.TreeViewMarker = New GesFineClass.BufferedTreeView()
        Me.ContextMenuMarker = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuModify = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorMenu1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuAllCheck = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuNoCheck = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeparatorMenu2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuMerge = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpSupport = New System.Windows.Forms.HelpProvider()
        Me.components.Add(Me.HelpSupport)
        CType(Me.SplitMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitMain.Panel1.SuspendLayout()
        Me.SplitMain.Panel2.SuspendLayout()
        Me.SplitMain.SuspendLayout()
        Me.ToolStripMarker.SuspendLayout()
        Me.ContextMenuMarker.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitMain
        '
        Me.SplitMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitMain.IsSplitterFixed = True
        Me.SplitMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitMain.Name = "Split_SelectMarker"
        Me.SplitMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitMain.Panel1
        '
        Me.SplitMain.Panel1.Controls.Add(Me.LabelMarker)
        Me.SplitMain.Panel1.Controls.Add(Me.LabelCheck)
        Me.SplitMain.Panel1.Controls.Add(Me.ToolStripMarker)
        '
        'SplitMain.Panel2
        '
        Me.SplitMain.Panel2.Controls.Add(Me.TreeViewMarker)
        Me.SplitMain.Size = New System.Drawing.Size(214, 262)
        Me.SplitMain.SplitterDistance = 51
        Me.SplitMain.SplitterWidth = 1
        Me.SplitMain.TabIndex = 3
        '
        'LabelMarker
        '
        Me.LabelMarker.AutoSize = True
        Me.LabelMarker.BackColor = System.Drawing.Color.Transparent
        Me.LabelMarker.Location = New System.Drawing.Point(3, 6)
        Me.LabelMarker.Name = "L_Marker"
        Me.LabelMarker.Size = New System.Drawing.Size(45, 13)
        Me.LabelMarker.TabIndex = 1
        Me.LabelMarker.Text = "L_Marker"
        '
        'LabelCheck
        '
        Me.LabelCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelCheck.AutoEllipsis = True
        Me.LabelCheck.BackColor = System.Drawing.Color.Transparent
        Me.LabelCheck.Location = New System.Drawing.Point(174, 6)
        Me.LabelCheck.Name = "L_Check"
        Me.LabelCheck.Size = New System.Drawing.Size(38, 13)
        Me.LabelCheck.TabIndex = 3
        Me.LabelCheck.Text = "L_Check"
        Me.LabelCheck.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ToolStripMarker
        '
        Me.ToolStripMarker.AutoSize = False
        Me.ToolStripMarker.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStripMarker.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripMarker.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ButtonAdd, Me.ButtonModify, Me.ButtonAllCheck, Me.ButtonNoCheck})
        Me.ToolStripMarker.Location = New System.Drawing.Point(0, 26)
        Me.ToolStripMarker.Name = "Tool_Marker"
        Me.ToolStripMarker.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStripMarker.Size = New System.Drawing.Size(214, 25)
        Me.ToolStripMarker.TabIndex = 0
        '
        'ButtonAdd
        '
        Me.ButtonAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonAdd.Name = "Btn_Marker_Add"
        Me.ButtonAdd.Size = New System.Drawing.Size(23, 22)
        '
        'ButtonModify
        '
        Me.ButtonModify.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonModify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonModify.Name = "Btn_Marker_Modify"
        Me.ButtonModify.Size = New System.Drawing.Size(23, 22)
        '
        'ButtonAllCheck
        '
        Me.ButtonAllCheck.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ButtonAllCheck.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonAllCheck.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonAllCheck.Name = "Btn_Marker_AllCheck"
        Me.ButtonAllCheck.Size = New System.Drawing.Size(23, 22)
        '
        'ButtonNoCheck
        '
        Me.ButtonNoCheck.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ButtonNoCheck.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ButtonNoCheck.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ButtonNoCheck.Name = "Btn_Marker_NoCheck"
        Me.ButtonNoCheck.Size = New System.Drawing.Size(23, 22)
        '
        'TreeViewMarker
        '
        Me.TreeViewMarker.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TreeViewMarker.CheckBoxes = True
        Me.TreeViewMarker.ContextMenuStrip = Me.ContextMenuMarker
        Me.TreeViewMarker.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeViewMarker.Location = New System.Drawing.Point(0, 0)
        Me.TreeViewMarker.Name = "TV_Marker"
        Me.TreeViewMarker.ShowLines = False
        Me.TreeViewMarker.Size = New System.Drawing.Size(214, 210)
        Me.TreeViewMarker.TabIndex = 0
        '
        'ContextMenuMarker
        '
        Me.ContextMenuMarker.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuModify, Me.SeparatorMenu1, Me.MenuAllCheck, Me.MenuNoCheck, Me.SeparatorMenu2, Me.MenuAdd, Me.MenuDelete, Me.MenuMerge})
        Me.ContextMenuMarker.Name = "ContextMenu_Marker"
        Me.ContextMenuMarker.Size = New System.Drawing.Size(333, 148)
        '
        'MenuModify
        '
        Me.MenuModify.Name = "TSMI_Marker_Modify"
        Me.MenuModify.Size = New System.Drawing.Size(332, 22)
        Me.MenuModify.Text = "ToolStripMenuItem_Marker_Modify"
        '
        'SeparatorMenu1
        '
        Me.SeparatorMenu1.Name = "TSMI_Marker_Separator1"
        Me.SeparatorMenu1.Size = New System.Drawing.Size(329, 6)
        '
        'MenuAllCheck
        '
        Me.MenuAllCheck.Name = "TSMI_Marker_AllCheck"
        Me.MenuAllCheck.Size = New System.Drawing.Size(332, 22)
        Me.MenuAllCheck.Text = "ToolStripMenuItem_Marker_AllCheck"
        '
        'MenuNoCheck
        '
        Me.MenuNoCheck.Name = "TSMI_Marker_NoCheck"
        Me.MenuNoCheck.Size = New System.Drawing.Size(332, 22)
        Me.MenuNoCheck.Text = "ToolStripMenuItem_Marker_NoCheck"
        '
        'SeparatorMenu2
        '
        Me.SeparatorMenu2.Name = "TSMI_Marker_Separator2"
        Me.SeparatorMenu2.Size = New System.Drawing.Size(329, 6)
        '
        'MenuAdd
        '
        Me.MenuAdd.Name = "TSMI_Marker_Add"
        Me.MenuAdd.Size = New System.Drawing.Size(332, 22)
        Me.MenuAdd.Text = "ToolStripMenuItem_Marker_Add"
        '
        'MenuDelete
        '
        Me.MenuDelete.Name = "TSMI_Marker_Delete"
        Me.MenuDelete.Size = New System.Drawing.Size(332, 22)
        Me.MenuDelete.Text = "ToolStripMenuItem_Marker_Delete"
        '
        'MenuMerge
        '
        Me.MenuMerge.Name = "TSMI_Marker_Merge"
        Me.MenuMerge.Size = New System.Drawing.Size(332, 22)
        Me.MenuMerge.Text = "ToolStripMenuItem_Marker_Merge"
        '
        'HelpSupport
        '
        Me.HelpSupport.HelpNamespace = String.Empty
        '
        'SelectMarkerForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(214, 262)
        Me.Controls.Add(Me.SplitMain)
        Me.HelpSupport.SetHelpKeyword(Me, StringResolver.ao(-902362465))
        Me.HelpSupport.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Name = "F_MrkM"
        Me.HelpSupport.SetShowHelp(Me, True)
        Me.SplitMain.Panel1.ResumeLayout(False)
        Me.SplitMain.Panel1.PerformLayout()
        Me.SplitMain.Panel2.ResumeLayout(False)
        CType(Me.SplitMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitMain.ResumeLayout(False)
        Me.ToolStripMarker.ResumeLayout(False)
        Me.ToolStripMarker.PerformLayout()
        Me.ContextMenuMarker.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitMain As System.Windows.Forms.SplitContainer
    Friend WithEvents LabelMarker As System.Windows.Forms.Label
    Friend WithEvents ToolStripMarker As System.Windows.Forms.ToolStrip
    Friend WithEvents ButtonAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButtonModify As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButtonAllCheck As System.Windows.Forms.ToolStripButton
    Friend WithEvents ButtonNoCheck As System.Windows.Forms.ToolStripButton
    Friend WithEvents TreeViewMarker As GesFineClass.BufferedTreeView
    Friend WithEvents ContextMenuMarker As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MenuModify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeparatorMenu1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuAllCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuNoCheck As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeparatorMenu2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuMerge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpSupport As System.Windows.Forms.HelpProvider
    Friend WithEvents LabelCheck As System.Windows.Forms.Label
End Class
