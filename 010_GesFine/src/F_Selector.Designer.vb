<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Selector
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
        Me.MenuPanel = New System.Windows.Forms.FlowLayoutPanel
        Me.SelectorTabs = New System.Windows.Forms.TabControl
        Me.MenuTab = New System.Windows.Forms.TabPage
        Me.ActionsTab = New System.Windows.Forms.TabPage
        Me.ActionsPanel = New System.Windows.Forms.FlowLayoutPanel
        Me.SelectorTabs.SuspendLayout()
        Me.MenuTab.SuspendLayout()
        Me.ActionsTab.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuPanel
        '
        Me.MenuPanel.AutoScroll = True
        Me.MenuPanel.BackColor = System.Drawing.SystemColors.Window
        Me.MenuPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MenuPanel.Location = New System.Drawing.Point(0, 0)
        Me.MenuPanel.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.MenuPanel.Name = "FLP_Menu"
        Me.MenuPanel.Padding = New System.Windows.Forms.Padding(7, 6, 7, 0)
        Me.MenuPanel.Size = New System.Drawing.Size(207, 283)
        Me.MenuPanel.TabIndex = 0
        '
        'SelectorTabs
        '
        Me.SelectorTabs.Controls.Add(Me.MenuTab)
        Me.SelectorTabs.Controls.Add(Me.ActionsTab)
        Me.SelectorTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SelectorTabs.HotTrack = True
        Me.SelectorTabs.Location = New System.Drawing.Point(7, 6)
        Me.SelectorTabs.Margin = New System.Windows.Forms.Padding(0)
        Me.SelectorTabs.Name = "TC_Selector"
        Me.SelectorTabs.SelectedIndex = 0
        Me.SelectorTabs.Size = New System.Drawing.Size(215, 309)
        Me.SelectorTabs.TabIndex = 0
        '
        'MenuTab
        '
        Me.MenuTab.Controls.Add(Me.MenuPanel)
        Me.MenuTab.Location = New System.Drawing.Point(4, 22)
        Me.MenuTab.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.MenuTab.Name = "TP_Menu"
        Me.MenuTab.Size = New System.Drawing.Size(207, 283)
        Me.MenuTab.TabIndex = 0
        Me.MenuTab.Text = "TP_Menu"
        Me.MenuTab.UseVisualStyleBackColor = True
        '
        'ActionsTab
        '
        Me.ActionsTab.Controls.Add(Me.ActionsPanel)
        Me.ActionsTab.Location = New System.Drawing.Point(4, 22)
        Me.ActionsTab.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.ActionsTab.Name = "TP_Actions"
        Me.ActionsTab.Size = New System.Drawing.Size(208, 282)
        Me.ActionsTab.TabIndex = 1
        Me.ActionsTab.Text = "TP_Actions"
        Me.ActionsTab.UseVisualStyleBackColor = True
        '
        'ActionsPanel
        '
        Me.ActionsPanel.AutoScroll = True
        Me.ActionsPanel.BackColor = System.Drawing.SystemColors.Window
        Me.ActionsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ActionsPanel.Location = New System.Drawing.Point(0, 0)
        Me.ActionsPanel.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.ActionsPanel.Name = "FLP_Actions"
        Me.ActionsPanel.Padding = New System.Windows.Forms.Padding(7, 6, 7, 0)
        Me.ActionsPanel.Size = New System.Drawing.Size(208, 282)
        Me.ActionsPanel.TabIndex = 1
        '
        'F_Selector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(229, 321)
        Me.ControlBox = False
        Me.Controls.Add(Me.SelectorTabs)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_Selector"
        Me.Padding = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.SelectorTabs.ResumeLayout(False)
        Me.MenuTab.ResumeLayout(False)
        Me.ActionsTab.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MenuPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents SelectorTabs As System.Windows.Forms.TabControl
    Friend WithEvents MenuTab As System.Windows.Forms.TabPage
    Friend WithEvents ActionsTab As System.Windows.Forms.TabPage
    Friend WithEvents ActionsPanel As System.Windows.Forms.FlowLayoutPanel
End Class
