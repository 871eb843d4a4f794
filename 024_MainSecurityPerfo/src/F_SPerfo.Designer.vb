<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_SPerfo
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
        Me.components = New System.ComponentModel.Container
        Me.HelpProvider = New System.Windows.Forms.HelpProvider
        Me.ContextMenu_PerfoTS = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_S_Perfo_Collapse = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_S_Perfo_Expand = New System.Windows.Forms.ToolStripMenuItem
        Me.Tool_S_Perfo = New System.Windows.Forms.ToolStrip
        Me.TSL_DateReference = New System.Windows.Forms.ToolStripLabel
        Me.Btn_S_Perfo_Separator1 = New System.Windows.Forms.ToolStripSeparator
        Me.Btn_S_Perfo_Collapse = New System.Windows.Forms.ToolStripButton
        Me.Btn_S_Perfo_Expand = New System.Windows.Forms.ToolStripButton
        Me.Btn_S_PerfoCalc = New System.Windows.Forms.ToolStripButton
        Me.TSMI_S_PerfoColumn = New System.Windows.Forms.ToolStripDropDownButton
        Me.TSMI_S_PerfoColumnDisplay = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_S_PerfoColumnReset = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_Print = New System.Windows.Forms.ToolStripDropDownButton
        Me.TSMI_PrintProfile = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_PageSetup = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_PrintPreview = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_PrintRun = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_PrintName = New System.Windows.Forms.ToolStripTextBox
        Me.TSCB_S_PerfoLive = New System.Windows.Forms.ToolStripComboBox
        Me.TSL_S_PerfoLive = New System.Windows.Forms.ToolStripLabel
        Me.TSCB_S_PerfoGroup = New System.Windows.Forms.ToolStripComboBox
        Me.TSL_S_PerfoGroup = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.Btn_S_Perfo_Erase = New System.Windows.Forms.ToolStripButton
        Me.TSL_S_Perfo_Filter = New System.Windows.Forms.ToolStripLabel
        Me.ContextMenu_PerfoTS.SuspendLayout()
        Me.Tool_S_Perfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = ""
        '
        'ContextMenu_PerfoTS
        '
        Me.ContextMenu_PerfoTS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_S_Perfo_Collapse, Me.TSMI_S_Perfo_Expand})
        Me.ContextMenu_PerfoTS.Name = "ContextMenu_PerfoTS"
        Me.ContextMenu_PerfoTS.Size = New System.Drawing.Size(120, 48)
        '
        'TSMI_S_Perfo_Collapse
        '
        Me.TSMI_S_Perfo_Collapse.Name = "TSMI_S_Perfo_Collapse"
        Me.TSMI_S_Perfo_Collapse.Size = New System.Drawing.Size(119, 22)
        Me.TSMI_S_Perfo_Collapse.Text = "Collapse"
        '
        'TSMI_S_Perfo_Expand
        '
        Me.TSMI_S_Perfo_Expand.Name = "TSMI_S_Perfo_Expand"
        Me.TSMI_S_Perfo_Expand.Size = New System.Drawing.Size(119, 22)
        Me.TSMI_S_Perfo_Expand.Text = "Expand"
        '
        'Tool_S_Perfo
        '
        Me.Tool_S_Perfo.AutoSize = False
        Me.Tool_S_Perfo.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_S_Perfo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSL_DateReference, Me.Btn_S_Perfo_Separator1, Me.Btn_S_Perfo_Collapse, Me.Btn_S_Perfo_Expand, Me.Btn_S_PerfoCalc, Me.TSMI_S_PerfoColumn, Me.TSMI_Print, Me.TSCB_S_PerfoLive, Me.TSL_S_PerfoLive, Me.TSCB_S_PerfoGroup, Me.TSL_S_PerfoGroup, Me.ToolStripSeparator1, Me.Btn_S_Perfo_Erase, Me.TSL_S_Perfo_Filter})
        Me.Tool_S_Perfo.Location = New System.Drawing.Point(0, 0)
        Me.Tool_S_Perfo.Name = "Tool_S_Perfo"
        Me.Tool_S_Perfo.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_S_Perfo.Size = New System.Drawing.Size(888, 25)
        Me.Tool_S_Perfo.TabIndex = 4
        '
        'TSL_DateReference
        '
        Me.TSL_DateReference.BackColor = System.Drawing.Color.Transparent
        Me.TSL_DateReference.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TSL_DateReference.Name = "TSL_DateReference"
        Me.TSL_DateReference.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.TSL_DateReference.Size = New System.Drawing.Size(85, 22)
        Me.TSL_DateReference.Text = "Data Ref"
        '
        'Btn_S_Perfo_Separator1
        '
        Me.Btn_S_Perfo_Separator1.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Btn_S_Perfo_Separator1.Name = "Btn_S_Perfo_Separator1"
        Me.Btn_S_Perfo_Separator1.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.Btn_S_Perfo_Separator1.Size = New System.Drawing.Size(6, 25)
        '
        'Btn_S_Perfo_Collapse
        '
        Me.Btn_S_Perfo_Collapse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_S_Perfo_Collapse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_S_Perfo_Collapse.Name = "Btn_S_Perfo_Collapse"
        Me.Btn_S_Perfo_Collapse.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.Btn_S_Perfo_Collapse.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_S_Perfo_Expand
        '
        Me.Btn_S_Perfo_Expand.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_S_Perfo_Expand.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_S_Perfo_Expand.Name = "Btn_S_Perfo_Expand"
        Me.Btn_S_Perfo_Expand.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.Btn_S_Perfo_Expand.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_S_PerfoCalc
        '
        Me.Btn_S_PerfoCalc.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_S_PerfoCalc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_S_PerfoCalc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_S_PerfoCalc.Name = "Btn_S_PerfoCalc"
        Me.Btn_S_PerfoCalc.Size = New System.Drawing.Size(23, 22)
        '
        'TSMI_S_PerfoColumn
        '
        Me.TSMI_S_PerfoColumn.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSMI_S_PerfoColumn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSMI_S_PerfoColumn.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_S_PerfoColumnDisplay, Me.TSMI_S_PerfoColumnReset})
        Me.TSMI_S_PerfoColumn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSMI_S_PerfoColumn.Name = "TSMI_S_PerfoColumn"
        Me.TSMI_S_PerfoColumn.Size = New System.Drawing.Size(13, 22)
        '
        'TSMI_S_PerfoColumnDisplay
        '
        Me.TSMI_S_PerfoColumnDisplay.Name = "TSMI_S_PerfoColumnDisplay"
        Me.TSMI_S_PerfoColumnDisplay.Size = New System.Drawing.Size(257, 22)
        Me.TSMI_S_PerfoColumnDisplay.Text = "Column Setting"
        '
        'TSMI_S_PerfoColumnReset
        '
        Me.TSMI_S_PerfoColumnReset.Name = "TSMI_S_PerfoColumnReset"
        Me.TSMI_S_PerfoColumnReset.Size = New System.Drawing.Size(257, 22)
        Me.TSMI_S_PerfoColumnReset.Text = "Column Reset"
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
        Me.TSMI_PrintProfile.Text = "ProfilImpression"
        '
        'TSMI_PageSetup
        '
        Me.TSMI_PageSetup.Name = "TSMI_PageSetup"
        Me.TSMI_PageSetup.Size = New System.Drawing.Size(220, 22)
        Me.TSMI_PageSetup.Text = "PageConfigurationImpression"
        '
        'TSMI_PrintPreview
        '
        Me.TSMI_PrintPreview.Name = "TSMI_PrintPreview"
        Me.TSMI_PrintPreview.Size = New System.Drawing.Size(220, 22)
        Me.TSMI_PrintPreview.Text = "APrevisualization"
        '
        'TSMI_PrintRun
        '
        Me.TSMI_PrintRun.Name = "TSMI_PrintRun"
        Me.TSMI_PrintRun.Size = New System.Drawing.Size(220, 22)
        Me.TSMI_PrintRun.Text = "Print"
        '
        'TSMI_PrintName
        '
        Me.TSMI_PrintName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TSMI_PrintName.Name = "TSMI_PrintName"
        Me.TSMI_PrintName.Size = New System.Drawing.Size(160, 16)
        '
        'TSCB_S_PerfoLive
        '
        Me.TSCB_S_PerfoLive.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSCB_S_PerfoLive.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TSCB_S_PerfoLive.Margin = New System.Windows.Forms.Padding(1, 0, 20, 0)
        Me.TSCB_S_PerfoLive.Name = "TSCB_S_PerfoLive"
        Me.TSCB_S_PerfoLive.Size = New System.Drawing.Size(120, 25)
        '
        'TSL_S_PerfoLive
        '
        Me.TSL_S_PerfoLive.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSL_S_PerfoLive.BackColor = System.Drawing.Color.Transparent
        Me.TSL_S_PerfoLive.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TSL_S_PerfoLive.Name = "TSL_S_PerfoLive"
        Me.TSL_S_PerfoLive.Size = New System.Drawing.Size(57, 22)
        Me.TSL_S_PerfoLive.Text = "Live Price"
        '
        'TSCB_S_PerfoGroup
        '
        Me.TSCB_S_PerfoGroup.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSCB_S_PerfoGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TSCB_S_PerfoGroup.Margin = New System.Windows.Forms.Padding(1, 0, 20, 0)
        Me.TSCB_S_PerfoGroup.Name = "TSCB_S_PerfoGroup"
        Me.TSCB_S_PerfoGroup.Size = New System.Drawing.Size(180, 25)
        '
        'TSL_S_PerfoGroup
        '
        Me.TSL_S_PerfoGroup.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSL_S_PerfoGroup.BackColor = System.Drawing.Color.Transparent
        Me.TSL_S_PerfoGroup.Margin = New System.Windows.Forms.Padding(5, 1, 0, 2)
        Me.TSL_S_PerfoGroup.Name = "TSL_S_PerfoGroup"
        Me.TSL_S_PerfoGroup.Size = New System.Drawing.Size(73, 22)
        Me.TSL_S_PerfoGroup.Text = "GroupingBy"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'Btn_S_Perfo_Erase
        '
        Me.Btn_S_Perfo_Erase.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_S_Perfo_Erase.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_S_Perfo_Erase.Name = "Btn_S_Perfo_Erase"
        Me.Btn_S_Perfo_Erase.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.Btn_S_Perfo_Erase.Size = New System.Drawing.Size(23, 22)
        '
        'TSL_S_Perfo_Filter
        '
        Me.TSL_S_Perfo_Filter.Margin = New System.Windows.Forms.Padding(10, 1, 0, 2)
        Me.TSL_S_Perfo_Filter.Name = "TSL_S_Perfo_Filter"
        Me.TSL_S_Perfo_Filter.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.TSL_S_Perfo_Filter.Size = New System.Drawing.Size(33, 22)
        Me.TSL_S_Perfo_Filter.Text = "Filter"
        '
        'F_SPerfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(888, 563)
        Me.Controls.Add(Me.Tool_S_Perfo)
        Me.HelpProvider.SetHelpKeyword(Me, "Perfo")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Name = "F_SPerfo"
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.ContextMenu_PerfoTS.ResumeLayout(False)
        Me.Tool_S_Perfo.ResumeLayout(False)
        Me.Tool_S_Perfo.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents ContextMenu_PerfoTS As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_S_Perfo_Collapse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_S_Perfo_Expand As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Tool_S_Perfo As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_S_PerfoCalc As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSMI_S_PerfoColumn As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSMI_S_PerfoColumnDisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_S_PerfoColumnReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSCB_S_PerfoLive As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TSL_S_PerfoLive As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSCB_S_PerfoGroup As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TSL_S_PerfoGroup As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Btn_S_Perfo_Collapse As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_S_Perfo_Expand As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSL_DateReference As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Btn_S_Perfo_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Btn_S_Perfo_Erase As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSL_S_Perfo_Filter As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSMI_Print As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSMI_PrintProfile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PageSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PrintRun As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PrintName As System.Windows.Forms.ToolStripTextBox
End Class
