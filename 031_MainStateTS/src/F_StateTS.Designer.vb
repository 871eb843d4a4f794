<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_StateTS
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
    'Elle peut être modifiée en utilisant le Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider
        Me.components = New System.ComponentModel.Container
        Me.ContextMenu_StateTS = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_StateTS_DisplayLast = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_StateTS_Separator1 = New System.Windows.Forms.ToolStripSeparator
        Me.TSMI_StateTS_Collapse = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_StateTS_Expand = New System.Windows.Forms.ToolStripMenuItem
        Me.Tool_StateTS = New System.Windows.Forms.ToolStrip
        Me.Btn_StateTSCalc = New System.Windows.Forms.ToolStripButton
        Me.TSMI_StateTSColumn = New System.Windows.Forms.ToolStripDropDownButton
        Me.TSMI_StateTSColumnDisplay = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_StateTSColumnReset = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_Print = New System.Windows.Forms.ToolStripDropDownButton
        Me.TSMI_PrintProfile = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_PageSetup = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_PrintPreview = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_PrintRun = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_PrintName = New System.Windows.Forms.ToolStripTextBox
        Me.TSCB_StateTSGroup = New System.Windows.Forms.ToolStripComboBox
        Me.TSL_StateTSGroup = New System.Windows.Forms.ToolStripLabel
        Me.TSL_StateTSData = New System.Windows.Forms.ToolStripLabel
        Me.TSCB_StateTSData = New System.Windows.Forms.ToolStripComboBox
        Me.Btn_StateA_Separator1 = New System.Windows.Forms.ToolStripSeparator
        Me.Btn_StateTS_Collapse = New System.Windows.Forms.ToolStripButton
        Me.Btn_StateTS_Expand = New System.Windows.Forms.ToolStripButton
        Me.TSCB_StateTSPeriod = New System.Windows.Forms.ToolStripComboBox
        Me.TSL_StateTSPeriod = New System.Windows.Forms.ToolStripLabel
        Me.ContextMenu_StateTS.SuspendLayout()
        Me.Tool_StateTS.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = String.Empty
        '
        'ContextMenu_StateTS
        '
        Me.ContextMenu_StateTS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_StateTS_DisplayLast, Me.TSMI_StateTS_Separator1, Me.TSMI_StateTS_Collapse, Me.TSMI_StateTS_Expand})
        Me.ContextMenu_StateTS.Name = "ContextMenu_StateTS"
        Me.ContextMenu_StateTS.Size = New System.Drawing.Size(197, 76)
        '
        'TSMI_StateTS_DisplayLast
        '
        Me.TSMI_StateTS_DisplayLast.Name = "TSMI_StateTS_DisplayLast"
        Me.TSMI_StateTS_DisplayLast.Size = New System.Drawing.Size(196, 22)
        Me.TSMI_StateTS_DisplayLast.Text = "TSMI_StateTS_DisplayLast"
        '
        'TSMI_StateTS_Separator1
        '
        Me.TSMI_StateTS_Separator1.Name = "TSMI_StateTS_Separator1"
        Me.TSMI_StateTS_Separator1.Size = New System.Drawing.Size(193, 6)
        '
        'TSMI_StateTS_Collapse
        '
        Me.TSMI_StateTS_Collapse.Name = "TSMI_StateTS_Collapse"
        Me.TSMI_StateTS_Collapse.Size = New System.Drawing.Size(196, 22)
        Me.TSMI_StateTS_Collapse.Text = "TSMI_StateTS_Collapse"
        '
        'TSMI_StateTS_Expand
        '
        Me.TSMI_StateTS_Expand.Name = "TSMI_StateTS_Expand"
        Me.TSMI_StateTS_Expand.Size = New System.Drawing.Size(196, 22)
        Me.TSMI_StateTS_Expand.Text = "TSMI_StateTS_Expand"
        '
        'Tool_StateTS
        '
        Me.Tool_StateTS.AutoSize = False
        Me.Tool_StateTS.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_StateTS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_StateTSCalc, Me.TSMI_StateTSColumn, Me.TSMI_Print, Me.TSCB_StateTSGroup, Me.TSL_StateTSGroup, Me.TSL_StateTSData, Me.TSCB_StateTSData, Me.Btn_StateA_Separator1, Me.Btn_StateTS_Collapse, Me.Btn_StateTS_Expand, Me.TSCB_StateTSPeriod, Me.TSL_StateTSPeriod})
        Me.Tool_StateTS.Location = New System.Drawing.Point(0, 0)
        Me.Tool_StateTS.Name = "Tool_StateTS"
        Me.Tool_StateTS.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_StateTS.Size = New System.Drawing.Size(784, 25)
        Me.Tool_StateTS.TabIndex = 5
        '
        'Btn_StateTSCalc
        '
        Me.Btn_StateTSCalc.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_StateTSCalc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_StateTSCalc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_StateTSCalc.Name = "Btn_StateTSCalc"
        Me.Btn_StateTSCalc.Size = New System.Drawing.Size(23, 22)
        '
        'TSMI_StateTSColumn
        '
        Me.TSMI_StateTSColumn.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSMI_StateTSColumn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSMI_StateTSColumn.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_StateTSColumnDisplay, Me.TSMI_StateTSColumnReset})
        Me.TSMI_StateTSColumn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSMI_StateTSColumn.Name = "TSMI_StateTSColumn"
        Me.TSMI_StateTSColumn.Size = New System.Drawing.Size(13, 22)
        '
        'TSMI_StateTSColumnDisplay
        '
        Me.TSMI_StateTSColumnDisplay.Name = "TSMI_StateTSColumnDisplay"
        Me.TSMI_StateTSColumnDisplay.Size = New System.Drawing.Size(257, 22)
        Me.TSMI_StateTSColumnDisplay.Text = "TSMI_StateTSColumnDisplay"
        '
        'TSMI_StateTSColumnReset
        '
        Me.TSMI_StateTSColumnReset.Name = "TSMI_StateTSColumnReset"
        Me.TSMI_StateTSColumnReset.Size = New System.Drawing.Size(257, 22)
        Me.TSMI_StateTSColumnReset.Text = "TSMI_StateTSColumnReset"
        '
        'TSMI_Print
        '
        Me.TSMI_Print.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSMI_Print.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSMI_Print.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_PrintProfile, Me.TSMI_PageSetup, Me.TSMI_PrintPreview, Me.TSMI_PrintRun, Me.TSMI_PrintName})
        Me.TSMI_Print.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSMI_Print.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.TSMI_Print.Name = "TSMI_Print"
        Me.TSMI_Print.Size = New System.Drawing.Size(13, 22)
        '
        'TSMI_PrintProfile
        '
        Me.TSMI_PrintProfile.Name = "TSMI_PrintProfile"
        Me.TSMI_PrintProfile.Size = New System.Drawing.Size(220, 22)
        Me.TSMI_PrintProfile.Text = "TSMI_PrintProfile"
        '
        'TSMI_PageSetup
        '
        Me.TSMI_PageSetup.Name = "TSMI_PageSetup"
        Me.TSMI_PageSetup.Size = New System.Drawing.Size(220, 22)
        Me.TSMI_PageSetup.Text = "TSMI_PageSetup"
        '
        'TSMI_PrintPreview
        '
        Me.TSMI_PrintPreview.Name = "TSMI_PrintPreview"
        Me.TSMI_PrintPreview.Size = New System.Drawing.Size(220, 22)
        Me.TSMI_PrintPreview.Text = "TSMI_PrintPreview"
        '
        'TSMI_PrintRun
        '
        Me.TSMI_PrintRun.Name = "TSMI_PrintRun"
        Me.TSMI_PrintRun.Size = New System.Drawing.Size(220, 22)
        Me.TSMI_PrintRun.Text = "TSMI_PrintRun"
        '
        'TSMI_PrintName
        '
        Me.TSMI_PrintName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TSMI_PrintName.Name = "TSMI_PrintName"
        Me.TSMI_PrintName.Size = New System.Drawing.Size(160, 16)
        '
        'TSCB_StateTSGroup
        '
        Me.TSCB_StateTSGroup.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSCB_StateTSGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TSCB_StateTSGroup.Margin = New System.Windows.Forms.Padding(1, 0, 20, 0)
        Me.TSCB_StateTSGroup.Name = "TSCB_StateTSGroup"
        Me.TSCB_StateTSGroup.Size = New System.Drawing.Size(180, 25)
        '
        'TSL_StateTSGroup
        '
        Me.TSL_StateTSGroup.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSL_StateTSGroup.BackColor = System.Drawing.Color.Transparent
        Me.TSL_StateTSGroup.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
        Me.TSL_StateTSGroup.Name = "TSL_StateTSGroup"
        Me.TSL_StateTSGroup.Size = New System.Drawing.Size(73, 22)
        Me.TSL_StateTSGroup.Text = "TSL_StateTSGroup"
        '
        'TSL_StateTSData
        '
        Me.TSL_StateTSData.BackColor = System.Drawing.Color.Transparent
        Me.TSL_StateTSData.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TSL_StateTSData.Name = "TSL_StateTSData"
        Me.TSL_StateTSData.Size = New System.Drawing.Size(31, 22)
        Me.TSL_StateTSData.Text = "TSL_StateTSData"
        '
        'TSCB_StateTSData
        '
        Me.TSCB_StateTSData.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TSCB_StateTSData.Name = "TSCB_StateTSData"
        Me.TSCB_StateTSData.Size = New System.Drawing.Size(150, 25)
        '
        'Btn_StateA_Separator1
        '
        Me.Btn_StateA_Separator1.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Btn_StateA_Separator1.Name = "Btn_StateA_Separator1"
        Me.Btn_StateA_Separator1.Size = New System.Drawing.Size(6, 25)
        '
        'Btn_StateTS_Collapse
        '
        Me.Btn_StateTS_Collapse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_StateTS_Collapse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_StateTS_Collapse.Name = "Btn_StateTS_Collapse"
        Me.Btn_StateTS_Collapse.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_StateTS_Expand
        '
        Me.Btn_StateTS_Expand.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_StateTS_Expand.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_StateTS_Expand.Name = "Btn_StateTS_Expand"
        Me.Btn_StateTS_Expand.Size = New System.Drawing.Size(23, 22)
        '
        'TSCB_StateTSPeriod
        '
        Me.TSCB_StateTSPeriod.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSCB_StateTSPeriod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TSCB_StateTSPeriod.Margin = New System.Windows.Forms.Padding(1, 0, 20, 0)
        Me.TSCB_StateTSPeriod.Name = "TSCB_StateTSPeriod"
        Me.TSCB_StateTSPeriod.Size = New System.Drawing.Size(80, 25)
        '
        'TSL_StateTSPeriod
        '
        Me.TSL_StateTSPeriod.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSL_StateTSPeriod.BackColor = System.Drawing.Color.Transparent
        Me.TSL_StateTSPeriod.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
        Me.TSL_StateTSPeriod.Name = "TSL_StateTSPeriod"
        Me.TSL_StateTSPeriod.Size = New System.Drawing.Size(41, 22)
        Me.TSL_StateTSPeriod.Text = "TSL_StateTSPeriod"
        '
        'F_StateTS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.Tool_StateTS)
        Me.HelpProvider.SetHelpKeyword(Me, "StateTS")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Name = "F_StateTS"
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.ContextMenu_StateTS.ResumeLayout(False)
        Me.Tool_StateTS.ResumeLayout(False)
        Me.Tool_StateTS.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents ContextMenu_StateTS As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_StateTS_Collapse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_StateTS_Expand As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Tool_StateTS As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_StateTSCalc As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSMI_StateTSColumn As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSMI_StateTSColumnDisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_StateTSColumnReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSL_StateTSGroup As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSCB_StateTSGroup As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents Btn_StateTS_Collapse As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_StateTS_Expand As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSL_StateTSData As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSCB_StateTSData As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents Btn_StateA_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSCB_StateTSPeriod As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TSL_StateTSPeriod As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSMI_StateTS_DisplayLast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_StateTS_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_Print As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSMI_PrintProfile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PageSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PrintRun As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PrintName As System.Windows.Forms.ToolStripTextBox
End Class
