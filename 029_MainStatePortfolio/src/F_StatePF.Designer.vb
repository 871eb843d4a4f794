Imports GesFineBdd
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_StatePF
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
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.components = New System.ComponentModel.Container()
        Me.ContextMenu_StatePF = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_StatePF_Collapse = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_StatePF_Expand = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tool_StatePF = New System.Windows.Forms.ToolStrip()
        Me.TSL_DateReference = New System.Windows.Forms.ToolStripLabel()
        Me.Btn_StatePF_Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Btn_StatePF_Collapse = New System.Windows.Forms.ToolStripButton()
        Me.Btn_StatePF_Expand = New System.Windows.Forms.ToolStripButton()
        Me.Btn_StatePFCalc = New System.Windows.Forms.ToolStripButton()
        Me.TSMI_StatePFColumn = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TSMI_StatePFColumnDisplay = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_StatePFColumnReset = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Print = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TSMI_PrintProfile = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_PageSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_PrintPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_PrintRun = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_PrintName = New System.Windows.Forms.ToolStripTextBox()
        Me.TSCB_StatePF_Live = New System.Windows.Forms.ToolStripComboBox()
        Me.TSL_StatePF_Live = New System.Windows.Forms.ToolStripLabel()
        Me.ContextMenu_StatePF.SuspendLayout()
        Me.Tool_StatePF.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = String.Empty
        '
        'ContextMenu_StatePF
        '
        Me.ContextMenu_StatePF.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_StatePF_Collapse, Me.TSMI_StatePF_Expand})
        Me.ContextMenu_StatePF.Name = "ContextMenu_Listing"
        Me.ContextMenu_StatePF.Size = New System.Drawing.Size(120, 48)
        '
        'TSMI_StatePF_Collapse
        '
        Me.TSMI_StatePF_Collapse.Name = "TSMI_StatePF_Collapse"
        Me.TSMI_StatePF_Collapse.Size = New System.Drawing.Size(119, 22)
        Me.TSMI_StatePF_Collapse.Text = "Plier"
        '
        'TSMI_StatePF_Expand
        '
        Me.TSMI_StatePF_Expand.Name = "TSMI_StatePF_Expand"
        Me.TSMI_StatePF_Expand.Size = New System.Drawing.Size(119, 22)
        Me.TSMI_StatePF_Expand.Text = "Déplier"
        '
        'Tool_StatePF
        '
        Me.Tool_StatePF.AutoSize = False
        Me.Tool_StatePF.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_StatePF.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSL_DateReference, Me.Btn_StatePF_Separator1, Me.Btn_StatePF_Collapse, Me.Btn_StatePF_Expand, Me.Btn_StatePFCalc, Me.TSMI_StatePFColumn, Me.TSMI_Print, Me.TSCB_StatePF_Live, Me.TSL_StatePF_Live})
        Me.Tool_StatePF.Location = New System.Drawing.Point(0, 0)
        Me.Tool_StatePF.Name = "Tool_StatePF"
        Me.Tool_StatePF.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_StatePF.Size = New System.Drawing.Size(784, 25)
        Me.Tool_StatePF.TabIndex = 1
        '
        'TSL_DateReference
        '
        Me.TSL_DateReference.BackColor = System.Drawing.Color.Transparent
        Me.TSL_DateReference.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TSL_DateReference.Name = "TSL_DateReference"
        Me.TSL_DateReference.Size = New System.Drawing.Size(85, 22)
        Me.TSL_DateReference.Text = "Evaluer le :"
        '
        'Btn_StatePF_Separator1
        '
        Me.Btn_StatePF_Separator1.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Btn_StatePF_Separator1.Name = "Btn_StatePF_Separator1"
        Me.Btn_StatePF_Separator1.Size = New System.Drawing.Size(6, 25)
        '
        'Btn_StatePF_Collapse
        '
        Me.Btn_StatePF_Collapse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_StatePF_Collapse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_StatePF_Collapse.Name = "Btn_StatePF_Collapse"
        Me.Btn_StatePF_Collapse.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_StatePF_Expand
        '
        Me.Btn_StatePF_Expand.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_StatePF_Expand.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_StatePF_Expand.Name = "Btn_StatePF_Expand"
        Me.Btn_StatePF_Expand.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_StatePFCalc
        '
        Me.Btn_StatePFCalc.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_StatePFCalc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_StatePFCalc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_StatePFCalc.Name = "Btn_StatePFCalc"
        Me.Btn_StatePFCalc.Size = New System.Drawing.Size(23, 22)
        '
        'TSMI_StatePFColumn
        '
        Me.TSMI_StatePFColumn.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSMI_StatePFColumn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSMI_StatePFColumn.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_StatePFColumnDisplay, Me.TSMI_StatePFColumnReset})
        Me.TSMI_StatePFColumn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSMI_StatePFColumn.Name = "TSMI_StatePFColumn"
        Me.TSMI_StatePFColumn.Size = New System.Drawing.Size(13, 22)
        '
        'TSMI_StatePFColumnDisplay
        '
        Me.TSMI_StatePFColumnDisplay.Name = "TSMI_StatePFColumnDisplay"
        Me.TSMI_StatePFColumnDisplay.Size = New System.Drawing.Size(257, 22)
        Me.TSMI_StatePFColumnDisplay.Text = "Gérer les colonnes"
        '
        'TSMI_StatePFColumnReset
        '
        Me.TSMI_StatePFColumnReset.Name = "TSMI_StatePFColumnReset"
        Me.TSMI_StatePFColumnReset.Size = New System.Drawing.Size(257, 22)
        Me.TSMI_StatePFColumnReset.Text = "Réinitialiser l'affichage des colonnes"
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
        Me.TSMI_PrintProfile.Text = "Gérer les profils d'impression"
        '
        'TSMI_PageSetup
        '
        Me.TSMI_PageSetup.Name = "TSMI_PageSetup"
        Me.TSMI_PageSetup.Size = New System.Drawing.Size(220, 22)
        Me.TSMI_PageSetup.Text = "Mise en page"
        '
        'TSMI_PrintPreview
        '
        Me.TSMI_PrintPreview.Name = "TSMI_PrintPreview"
        Me.TSMI_PrintPreview.Size = New System.Drawing.Size(220, 22)
        Me.TSMI_PrintPreview.Text = "Aperçu"
        '
        'TSMI_PrintRun
        '
        Me.TSMI_PrintRun.Name = "TSMI_PrintRun"
        Me.TSMI_PrintRun.Size = New System.Drawing.Size(220, 22)
        Me.TSMI_PrintRun.Text = "Imprimer"
        '
        'TSMI_PrintName
        '
        Me.TSMI_PrintName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TSMI_PrintName.Name = "TSMI_PrintName"
        Me.TSMI_PrintName.Size = New System.Drawing.Size(160, 16)
        '
        'TSCB_StatePF_Live
        '
        Me.TSCB_StatePF_Live.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSCB_StatePF_Live.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.TSCB_StatePF_Live.Margin = New System.Windows.Forms.Padding(1, 0, 20, 0)
        Me.TSCB_StatePF_Live.Name = "TSCB_StatePF_Live"
        Me.TSCB_StatePF_Live.Size = New System.Drawing.Size(120, 25)
        '
        'TSL_StatePF_Live
        '
        Me.TSL_StatePF_Live.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSL_StatePF_Live.BackColor = System.Drawing.Color.Transparent
        Me.TSL_StatePF_Live.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TSL_StatePF_Live.Name = "TSL_StatePF_Live"
        Me.TSL_StatePF_Live.Size = New System.Drawing.Size(57, 22)
        Me.TSL_StatePF_Live.Text = "ValCble :"
        '
        'F_StatePF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.Tool_StatePF)
        Me.HelpProvider.SetHelpKeyword(Me, "Pages/F_StatePF.html")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "F_StatePF"
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.ContextMenu_StatePF.ResumeLayout(False)
        Me.Tool_StatePF.ResumeLayout(False)
        Me.Tool_StatePF.PerformLayout()
        Me.ResumeLayout(False)

End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents ContextMenu_StatePF As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_StatePF_Collapse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_StatePF_Expand As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Tool_StatePF As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_StatePFCalc As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSMI_StatePFColumn As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSMI_StatePFColumnDisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_StatePFColumnReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Btn_StatePF_Collapse As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_StatePF_Expand As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSCB_StatePF_Live As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TSL_StatePF_Live As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSL_DateReference As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Btn_StatePF_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_Print As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSMI_PrintProfile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PageSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PrintRun As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PrintName As System.Windows.Forms.ToolStripTextBox
    Public WithEvents oDTP_DateReference As New System.Windows.Forms.DateTimePicker

End Class
