<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_SFollow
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
        Me.ContextMenu_TS = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_TS_Collapse = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_TS_Expand = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_TS_Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_TS_PerfoSoldBought = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_TS_Alert = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.Split_S_Followed1 = New System.Windows.Forms.SplitContainer()
        Me.Split_S_Followed2 = New System.Windows.Forms.SplitContainer()
        Me.L_S_Followed_TS = New System.Windows.Forms.Label()
        Me.ContextMenu_TS.SuspendLayout()
        CType(Me.Split_S_Followed1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split_S_Followed1.Panel2.SuspendLayout()
        Me.Split_S_Followed1.SuspendLayout()
        CType(Me.Split_S_Followed2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split_S_Followed2.Panel1.SuspendLayout()
        Me.Split_S_Followed2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenu_TS
        '
        Me.ContextMenu_TS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_TS_Collapse, Me.TSMI_TS_Expand, Me.TSMI_TS_Separator1, Me.TSMI_TS_PerfoSoldBought, Me.TSMI_TS_Alert})
        Me.ContextMenu_TS.Name = "ContextMenu_TS"
        Me.ContextMenu_TS.Size = New System.Drawing.Size(350, 98)
        '
        'TSMI_TS_Collapse
        '
        Me.TSMI_TS_Collapse.Name = "TSMI_TS_Collapse"
        Me.TSMI_TS_Collapse.Size = New System.Drawing.Size(349, 22)
        Me.TSMI_TS_Collapse.Text = "&2_Collapse List Level 1"
        '
        'TSMI_TS_Expand
        '
        Me.TSMI_TS_Expand.Name = "TSMI_TS_Expand"
        Me.TSMI_TS_Expand.Size = New System.Drawing.Size(349, 22)
        Me.TSMI_TS_Expand.Text = "&3_Expand List Level 1"
        '
        'TSMI_TS_Separator1
        '
        Me.TSMI_TS_Separator1.Name = "TSMI_TS_Separator1"
        Me.TSMI_TS_Separator1.Size = New System.Drawing.Size(346, 6)
        '
        'TSMI_TS_PerfoSoldBought
        '
        Me.TSMI_TS_PerfoSoldBought.Name = "TSMI_TS_PerfoSoldBought"
        Me.TSMI_TS_PerfoSoldBought.Size = New System.Drawing.Size(349, 22)
        Me.TSMI_TS_PerfoSoldBought.Text = "&4_Display performance graph of a sold purchased titre account"
        '
        'TSMI_TS_Alert
        '
        Me.TSMI_TS_Alert.Name = "TSMI_TS_Alert"
        Me.TSMI_TS_Alert.Size = New System.Drawing.Size(349, 22)
        Me.TSMI_TS_Alert.Text = "&1_Set up an alerte"
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = String.Empty
        '
        'Split_S_Followed1
        '
        Me.Split_S_Followed1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split_S_Followed1.Location = New System.Drawing.Point(0, 0)
        Me.Split_S_Followed1.Name = "Split_S_Followed1"
        Me.Split_S_Followed1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Split_S_Followed1.Panel2
        '
        Me.Split_S_Followed1.Panel2.Controls.Add(Me.Split_S_Followed2)
        Me.Split_S_Followed1.Size = New System.Drawing.Size(784, 562)
        Me.Split_S_Followed1.SplitterDistance = 444
        Me.Split_S_Followed1.TabIndex = 3
        Me.Split_S_Followed1.TabStop = False
        '
        'Split_S_Followed2
        '
        Me.Split_S_Followed2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split_S_Followed2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.Split_S_Followed2.IsSplitterFixed = True
        Me.Split_S_Followed2.Location = New System.Drawing.Point(0, 0)
        Me.Split_S_Followed2.Name = "Split_S_Followed2"
        Me.Split_S_Followed2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Split_S_Followed2.Panel1
        '
        Me.Split_S_Followed2.Panel1.Controls.Add(Me.L_S_Followed_TS)
        Me.Split_S_Followed2.Size = New System.Drawing.Size(784, 114)
        Me.Split_S_Followed2.SplitterDistance = 25
        Me.Split_S_Followed2.TabIndex = 1
        Me.Split_S_Followed2.TabStop = False
        '
        'L_S_Followed_TS
        '
        Me.L_S_Followed_TS.AutoSize = True
        Me.L_S_Followed_TS.Location = New System.Drawing.Point(3, 6)
        Me.L_S_Followed_TS.Name = "L_S_Followed_TS"
        Me.L_S_Followed_TS.Size = New System.Drawing.Size(68, 13)
        Me.L_S_Followed_TS.TabIndex = 1
        Me.L_S_Followed_TS.Text = "1_Timeseries"
        '
        'F_SFollow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.Split_S_Followed1)
        Me.HelpProvider.SetHelpKeyword(Me, "TimeSeries_followed.htm")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "F_SFollow"
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.ContextMenu_TS.ResumeLayout(False)
        Me.Split_S_Followed1.Panel2.ResumeLayout(False)
        CType(Me.Split_S_Followed1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split_S_Followed1.ResumeLayout(False)
        Me.Split_S_Followed2.Panel1.ResumeLayout(False)
        Me.Split_S_Followed2.Panel1.PerformLayout()
        CType(Me.Split_S_Followed2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split_S_Followed2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ContextMenu_TS As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_TS_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_TS_Collapse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TS_Expand As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TS_PerfoSoldBought As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_TS_Alert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents Split_S_Followed1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Split_S_Followed2 As System.Windows.Forms.SplitContainer
    Friend WithEvents L_S_Followed_TS As System.Windows.Forms.Label
End Class
