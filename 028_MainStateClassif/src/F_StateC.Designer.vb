<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_StateC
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Me.Split_StateCGraph = New System.Windows.Forms.SplitContainer()
        Me.SplitParameters = New System.Windows.Forms.SplitContainer()
        Me.Data1ComboBox = New System.Windows.Forms.ComboBox()
        Me.Data1Label = New System.Windows.Forms.Label()
        Me.DateRef1Picker = New GesFineClass.BufferedDateTimePicker()
        Me.DateRef1Label = New System.Windows.Forms.Label()
        Me.Classif1ComboBox = New System.Windows.Forms.ComboBox()
        Me.Classif1Label = New System.Windows.Forms.Label()
        Me.Data2ComboBox = New System.Windows.Forms.ComboBox()
        Me.Data2Label = New System.Windows.Forms.Label()
        Me.DateRef2Picker = New GesFineClass.BufferedDateTimePicker()
        Me.DateRef2Label = New System.Windows.Forms.Label()
        Me.Classif2ComboBox = New System.Windows.Forms.ComboBox()
        Me.Classif2Label = New System.Windows.Forms.Label()
        Me.ChartGraph = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.GraphContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PageSetupMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintPreviewMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.Btn_StateC_Calc = New System.Windows.Forms.ToolStripButton()
        Me.LiveComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.LiveLabel = New System.Windows.Forms.ToolStripLabel()
        CType(Me.Split_StateCGraph, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split_StateCGraph.Panel1.SuspendLayout()
        Me.Split_StateCGraph.Panel2.SuspendLayout()
        Me.Split_StateCGraph.SuspendLayout()
        CType(Me.SplitParameters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitParameters.Panel1.SuspendLayout()
        Me.SplitParameters.Panel2.SuspendLayout()
        Me.SplitParameters.SuspendLayout()
        CType(Me.ChartGraph, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GraphContextMenu.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'Split_StateCGraph
        '
        Me.Split_StateCGraph.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split_StateCGraph.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.Split_StateCGraph.IsSplitterFixed = True
        Me.Split_StateCGraph.Location = New System.Drawing.Point(0, 28)
        Me.Split_StateCGraph.Name = "Split_StateCGraph"
        Me.Split_StateCGraph.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Split_StateCGraph.Panel1
        '
        Me.Split_StateCGraph.Panel1.Controls.Add(Me.SplitParameters)
        '
        'Split_StateCGraph.Panel2
        '
        Me.Split_StateCGraph.Panel2.Controls.Add(Me.ChartGraph)
        Me.Split_StateCGraph.Size = New System.Drawing.Size(839, 534)
        Me.Split_StateCGraph.SplitterDistance = 93
        Me.Split_StateCGraph.TabIndex = 2
        Me.Split_StateCGraph.TabStop = False
        '
        'SplitParameters
        '
        Me.SplitParameters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitParameters.Location = New System.Drawing.Point(0, 0)
        Me.SplitParameters.Name = "SplitParameters"
        '
        'SplitParameters.Panel1
        '
        Me.SplitParameters.Panel1.Controls.Add(Me.Data1ComboBox)
        Me.SplitParameters.Panel1.Controls.Add(Me.Data1Label)
        Me.SplitParameters.Panel1.Controls.Add(Me.DateRef1Picker)
        Me.SplitParameters.Panel1.Controls.Add(Me.DateRef1Label)
        Me.SplitParameters.Panel1.Controls.Add(Me.Classif1ComboBox)
        Me.SplitParameters.Panel1.Controls.Add(Me.Classif1Label)
        '
        'SplitParameters.Panel2
        '
        Me.SplitParameters.Panel2.Controls.Add(Me.Data2ComboBox)
        Me.SplitParameters.Panel2.Controls.Add(Me.Data2Label)
        Me.SplitParameters.Panel2.Controls.Add(Me.DateRef2Picker)
        Me.SplitParameters.Panel2.Controls.Add(Me.DateRef2Label)
        Me.SplitParameters.Panel2.Controls.Add(Me.Classif2ComboBox)
        Me.SplitParameters.Panel2.Controls.Add(Me.Classif2Label)
        Me.SplitParameters.Size = New System.Drawing.Size(839, 93)
        Me.SplitParameters.SplitterDistance = 399
        Me.SplitParameters.TabIndex = 0
        '
        'Data1ComboBox
        '
        Me.Data1ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Data1ComboBox.FormattingEnabled = True
        Me.Data1ComboBox.Location = New System.Drawing.Point(133, 35)
        Me.Data1ComboBox.Name = "Data1ComboBox"
        Me.Data1ComboBox.Size = New System.Drawing.Size(262, 21)
        Me.Data1ComboBox.TabIndex = 4
        '
        'Data1Label
        '
        Me.Data1Label.AutoEllipsis = True
        Me.Data1Label.AutoSize = True
        Me.Data1Label.Location = New System.Drawing.Point(3, 38)
        Me.Data1Label.Name = "Data1Label"
        Me.Data1Label.Size = New System.Drawing.Size(30, 13)
        Me.Data1Label.TabIndex = 3
        Me.Data1Label.Text = ""
        Me.Data1Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateRef1Picker
        '
        Me.DateRef1Picker.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DateRef1Picker.Location = New System.Drawing.Point(295, 13)
        Me.DateRef1Picker.Name = "DateRef1Picker"
        Me.DateRef1Picker.Size = New System.Drawing.Size(100, 20)
        Me.DateRef1Picker.TabIndex = 2
        '
        'DateRef1Label
        '
        Me.DateRef1Label.AutoEllipsis = True
        Me.DateRef1Label.AutoSize = True
        Me.DateRef1Label.Location = New System.Drawing.Point(3, 15)
        Me.DateRef1Label.Name = "DateRef1Label"
        Me.DateRef1Label.Size = New System.Drawing.Size(81, 13)
        Me.DateRef1Label.TabIndex = 1
        Me.DateRef1Label.Text = ""
        Me.DateRef1Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Classif1ComboBox
        '
        Me.Classif1ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Classif1ComboBox.FormattingEnabled = True
        Me.Classif1ComboBox.Location = New System.Drawing.Point(133, 58)
        Me.Classif1ComboBox.MaxDropDownItems = 30
        Me.Classif1ComboBox.Name = "Classif1ComboBox"
        Me.Classif1ComboBox.Size = New System.Drawing.Size(262, 21)
        Me.Classif1ComboBox.TabIndex = 6
        '
        'Classif1Label
        '
        Me.Classif1Label.AutoEllipsis = True
        Me.Classif1Label.AutoSize = True
        Me.Classif1Label.Location = New System.Drawing.Point(3, 61)
        Me.Classif1Label.Name = "Classif1Label"
        Me.Classif1Label.Size = New System.Drawing.Size(68, 13)
        Me.Classif1Label.TabIndex = 5
        Me.Classif1Label.Text = "A_SMSCMClassSubclass_Title"
        Me.Classif1Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Data2ComboBox
        '
        Me.Data2ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Data2ComboBox.FormattingEnabled = True
        Me.Data2ComboBox.Location = New System.Drawing.Point(133, 35)
        Me.Data2ComboBox.Name = "Data2ComboBox"
        Me.Data2ComboBox.Size = New System.Drawing.Size(262, 21)
        Me.Data2ComboBox.TabIndex = 13
        '
        'Data2Label
        '
        Me.Data2Label.AutoEllipsis = True
        Me.Data2Label.AutoSize = True
        Me.Data2Label.Location = New System.Drawing.Point(3, 38)
        Me.Data2Label.Name = "Data2Label"
        Me.Data2Label.Size = New System.Drawing.Size(30, 13)
        Me.Data2Label.TabIndex = 12
        Me.Data2Label.Text = ""
        Me.Data2Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateRef2Picker
        '
        Me.DateRef2Picker.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DateRef2Picker.Location = New System.Drawing.Point(295, 13)
        Me.DateRef2Picker.Name = "DateRef2Picker"
        Me.DateRef2Picker.Size = New System.Drawing.Size(100, 20)
        Me.DateRef2Picker.TabIndex = 11
        '
        'DateRef2Label
        '
        Me.DateRef2Label.AutoEllipsis = True
        Me.DateRef2Label.AutoSize = True
        Me.DateRef2Label.Location = New System.Drawing.Point(3, 15)
        Me.DateRef2Label.Name = "DateRef2Label"
        Me.DateRef2Label.Size = New System.Drawing.Size(81, 13)
        Me.DateRef2Label.TabIndex = 10
        Me.DateRef2Label.Text = ""
        Me.DateRef2Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Classif2ComboBox
        '
        Me.Classif2ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Classif2ComboBox.FormattingEnabled = True
        Me.Classif2ComboBox.Location = New System.Drawing.Point(133, 58)
        Me.Classif2ComboBox.MaxDropDownItems = 30
        Me.Classif2ComboBox.Name = "Classif2ComboBox"
        Me.Classif2ComboBox.Size = New System.Drawing.Size(262, 21)
        Me.Classif2ComboBox.TabIndex = 15
        '
        'Classif2Label
        '
        Me.Classif2Label.AutoEllipsis = True
        Me.Classif2Label.AutoSize = True
        Me.Classif2Label.Location = New System.Drawing.Point(3, 61)
        Me.Classif2Label.Name = "Classif2Label"
        Me.Classif2Label.Size = New System.Drawing.Size(68, 13)
        Me.Classif2Label.TabIndex = 14
        Me.Classif2Label.Text = "A_SMSCMClassSubclass_Title"
        Me.Classif2Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChartGraph
        '
        ChartArea1.Name = "ChartArea1"
        ChartArea2.Name = "ChartArea2"
        Me.ChartGraph.ChartAreas.Add(ChartArea1)
        Me.ChartGraph.ChartAreas.Add(ChartArea2)
        Me.ChartGraph.ContextMenuStrip = Me.GraphContextMenu
        Me.ChartGraph.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartGraph.Location = New System.Drawing.Point(0, 0)
        Me.ChartGraph.Name = "ChartGraph"
        Me.ChartGraph.Size = New System.Drawing.Size(839, 437)
        Me.ChartGraph.TabIndex = 0
        '
        'GraphContextMenu
        '
        Me.GraphContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyMenuItem, Me.PageSetupMenuItem, Me.PrintPreviewMenuItem, Me.PrintMenuItem})
        Me.GraphContextMenu.Name = "GraphContextMenu"
        Me.GraphContextMenu.Size = New System.Drawing.Size(144, 92)
        '
        'CopyMenuItem
        '
        Me.CopyMenuItem.Name = "CopyMenuItem"
        Me.CopyMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.CopyMenuItem.Text = ""
        '
        'PageSetupMenuItem
        '
        Me.PageSetupMenuItem.Name = "PageSetupMenuItem"
        Me.PageSetupMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.PageSetupMenuItem.Text = ""
        '
        'PrintPreviewMenuItem
        '
        Me.PrintPreviewMenuItem.Name = "PrintPreviewMenuItem"
        Me.PrintPreviewMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.PrintPreviewMenuItem.Text = ""
        '
        'PrintMenuItem
        '
        Me.PrintMenuItem.Name = "PrintMenuItem"
        Me.PrintMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.PrintMenuItem.Text = ""
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = String.Empty
        '
        'ToolStrip
        '
        Me.ToolStrip.AutoSize = False
        Me.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_StateC_Calc, Me.LiveComboBox, Me.LiveLabel})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip.Size = New System.Drawing.Size(839, 28)
        Me.ToolStrip.TabIndex = 3
        '
        'Btn_StateC_Calc
        '
        Me.Btn_StateC_Calc.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_StateC_Calc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_StateC_Calc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_StateC_Calc.Name = "Btn_StateC_Calc"
        Me.Btn_StateC_Calc.Size = New System.Drawing.Size(23, 25)
        '
        'LiveComboBox
        '
        Me.LiveComboBox.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.LiveComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LiveComboBox.Margin = New System.Windows.Forms.Padding(1, 0, 20, 0)
        Me.LiveComboBox.Name = "LiveComboBox"
        Me.LiveComboBox.Size = New System.Drawing.Size(120, 28)
        '
        'LiveLabel
        '
        Me.LiveLabel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.LiveLabel.BackColor = System.Drawing.Color.Transparent
        Me.LiveLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LiveLabel.Name = "LiveLabel"
        Me.LiveLabel.Size = New System.Drawing.Size(57, 25)
        Me.LiveLabel.Text = ""
        '
        'F_StateC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(839, 562)
        Me.Controls.Add(Me.Split_StateCGraph)
        Me.Controls.Add(Me.ToolStrip)
        Me.HelpProvider.SetHelpKeyword(Me, "")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Name = "F_StateC"
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.Split_StateCGraph.Panel1.ResumeLayout(False)
        Me.Split_StateCGraph.Panel2.ResumeLayout(False)
        CType(Me.Split_StateCGraph, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split_StateCGraph.ResumeLayout(False)
        Me.SplitParameters.Panel1.ResumeLayout(False)
        Me.SplitParameters.Panel1.PerformLayout()
        Me.SplitParameters.Panel2.ResumeLayout(False)
        Me.SplitParameters.Panel2.PerformLayout()
        CType(Me.SplitParameters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitParameters.ResumeLayout(False)
        CType(Me.ChartGraph, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GraphContextMenu.ResumeLayout(False)
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Split_StateCGraph As System.Windows.Forms.SplitContainer
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_StateC_Calc As System.Windows.Forms.ToolStripButton
    Friend WithEvents LiveComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents LiveLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents SplitParameters As System.Windows.Forms.SplitContainer
    Friend WithEvents ChartGraph As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Classif1ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Classif1Label As System.Windows.Forms.Label
    Friend WithEvents Data1ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Data1Label As System.Windows.Forms.Label
    Friend WithEvents DateRef1Label As System.Windows.Forms.Label
    Friend WithEvents Data2ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Data2Label As System.Windows.Forms.Label
    Friend WithEvents DateRef2Picker As GesFineClass.BufferedDateTimePicker
    Friend WithEvents DateRef2Label As System.Windows.Forms.Label
    Friend WithEvents Classif2ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Classif2Label As System.Windows.Forms.Label
    Friend WithEvents DateRef1Picker As GesFineClass.BufferedDateTimePicker
    Friend WithEvents GraphContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PageSetupMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintPreviewMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
