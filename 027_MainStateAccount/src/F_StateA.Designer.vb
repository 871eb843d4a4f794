<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_StateA
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Tool_StateA = New System.Windows.Forms.ToolStrip()
        Me.DateReferenceLabel = New System.Windows.Forms.ToolStripLabel()
        Me.CurrencyLabel = New System.Windows.Forms.ToolStripLabel()
        Me.CurrencyComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.CalcButton = New System.Windows.Forms.ToolStripButton()
        Me.ColumnDropDown = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TSMI_State_ColumnDisplay = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColumnResetMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.CollapseButton = New System.Windows.Forms.ToolStripButton()
        Me.ExpandButton = New System.Windows.Forms.ToolStripButton()
        Me.PrintDropDown = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TSMI_PrintProfile = New System.Windows.Forms.ToolStripMenuItem()
        Me.PageSetupMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintPreviewMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_PrintRun = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintNameTextBox = New System.Windows.Forms.ToolStripTextBox()
        Me.DisplayComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.DisplayLabel = New System.Windows.Forms.ToolStripLabel()
        Me.HelpSupport = New System.Windows.Forms.HelpProvider()
        Me.components = New System.ComponentModel.Container()
        Me.ContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CollapseMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExpandMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tool_StateA.SuspendLayout()
        Me.ContextMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tool_StateA
        '
        Me.Tool_StateA.AutoSize = False
        Me.Tool_StateA.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_StateA.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DateReferenceLabel, Me.CurrencyLabel, Me.CurrencyComboBox, Me.CalcButton, Me.ColumnDropDown, Me.ContextSeparator, Me.CollapseButton, Me.ExpandButton, Me.PrintDropDown, Me.DisplayComboBox, Me.DisplayLabel})
        Me.Tool_StateA.Location = New System.Drawing.Point(0, 0)
        Me.Tool_StateA.Name = "Tool_StateA"
        Me.Tool_StateA.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_StateA.Size = New System.Drawing.Size(784, 25)
        Me.Tool_StateA.TabIndex = 1
        '
        'DateReferenceLabel
        '
        Me.DateReferenceLabel.BackColor = System.Drawing.Color.Transparent
        Me.DateReferenceLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DateReferenceLabel.Name = "TSL_DateReference"
        Me.DateReferenceLabel.Size = New System.Drawing.Size(85, 22)
        Me.DateReferenceLabel.Text = "Date - Reference"
        '
        'CurrencyLabel
        '
        Me.CurrencyLabel.BackColor = System.Drawing.Color.Transparent
        Me.CurrencyLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CurrencyLabel.Margin = New System.Windows.Forms.Padding(10, 1, 0, 2)
        Me.CurrencyLabel.Name = "TSL_StateCurrency"
        Me.CurrencyLabel.Size = New System.Drawing.Size(96, 22)
        Me.CurrencyLabel.Text = "Currency - Ref."
        '
        'CurrencyComboBox
        '
        Me.CurrencyComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CurrencyComboBox.Name = "TSCB_StateCurrency"
        Me.CurrencyComboBox.Size = New System.Drawing.Size(75, 25)
        '
        'CalcButton
        '
        Me.CalcButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.CalcButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CalcButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CalcButton.Name = "Btn_State_Calc"
        Me.CalcButton.Size = New System.Drawing.Size(23, 22)
        '
        'ColumnDropDown
        '
        Me.ColumnDropDown.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ColumnDropDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ColumnDropDown.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_State_ColumnDisplay, Me.ColumnResetMenuItem})
        Me.ColumnDropDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ColumnDropDown.Name = "TSMI_State_Column"
        Me.ColumnDropDown.Size = New System.Drawing.Size(13, 22)
        '
        'TSMI_State_ColumnDisplay
        '
        Me.TSMI_State_ColumnDisplay.Name = "TSMI_State_ColumnDisplay"
        Me.TSMI_State_ColumnDisplay.Size = New System.Drawing.Size(257, 22)
        Me.TSMI_State_ColumnDisplay.Text = "Reinitialiser l'affichage des colonnes à l'origine"
        '
        'ColumnResetMenuItem
        '
        Me.ColumnResetMenuItem.Name = "TSMI_State_ColumnReset"
        Me.ColumnResetMenuItem.Size = New System.Drawing.Size(257, 22)
        Me.ColumnResetMenuItem.Text = "Réinitialiser la largeur des colonnes à l'origine"
        '
        'ContextSeparator
        '
        Me.ContextSeparator.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.ContextSeparator.Name = "Btn_StateA_Separator1"
        Me.ContextSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'CollapseButton
        '
        Me.CollapseButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CollapseButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CollapseButton.Name = "Btn_StateA_Collapse"
        Me.CollapseButton.Size = New System.Drawing.Size(23, 22)
        '
        'ExpandButton
        '
        Me.ExpandButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ExpandButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExpandButton.Name = "Btn_StateA_Expand"
        Me.ExpandButton.Size = New System.Drawing.Size(23, 22)
        '
        'PrintDropDown
        '
        Me.PrintDropDown.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.PrintDropDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PrintDropDown.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_PrintProfile, Me.PageSetupMenuItem, Me.PrintPreviewMenuItem, Me.TSMI_PrintRun, Me.PrintNameTextBox})
        Me.PrintDropDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintDropDown.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.PrintDropDown.Name = "TSMI_Print"
        Me.PrintDropDown.Size = New System.Drawing.Size(13, 22)
        '
        'TSMI_PrintProfile
        '
        Me.TSMI_PrintProfile.Name = "TSMI_PrintProfile"
        Me.TSMI_PrintProfile.Size = New System.Drawing.Size(220, 22)
        Me.TSMI_PrintProfile.Text = "Profils"
        '
        'PageSetupMenuItem
        '
        Me.PageSetupMenuItem.Name = "TSMI_PageSetup"
        Me.PageSetupMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.PageSetupMenuItem.Text = "Mise en page"
        '
        'PrintPreviewMenuItem
        '
        Me.PrintPreviewMenuItem.Name = "TSMI_PrintPreview"
        Me.PrintPreviewMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.PrintPreviewMenuItem.Text = "Apercu avant impression"
        '
        'TSMI_PrintRun
        '
        Me.TSMI_PrintRun.Name = "TSMI_PrintRun"
        Me.TSMI_PrintRun.Size = New System.Drawing.Size(220, 22)
        Me.TSMI_PrintRun.Text = "Imprimer"
        '
        'PrintNameTextBox
        '
        Me.PrintNameTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PrintNameTextBox.Name = "TSMI_PrintName"
        Me.PrintNameTextBox.Size = New System.Drawing.Size(160, 16)
        '
        'DisplayComboBox
        '
        Me.DisplayComboBox.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.DisplayComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DisplayComboBox.Margin = New System.Windows.Forms.Padding(1, 0, 20, 0)
        Me.DisplayComboBox.Name = "TSCB_StateDisplay"
        Me.DisplayComboBox.Size = New System.Drawing.Size(90, 25)
        '
        'DisplayLabel
        '
        Me.DisplayLabel.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.DisplayLabel.BackColor = System.Drawing.Color.Transparent
        Me.DisplayLabel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DisplayLabel.Name = "TSL_StateDisplay"
        Me.DisplayLabel.Size = New System.Drawing.Size(71, 22)
        Me.DisplayLabel.Text = "Affichage  -"
        '
        'HelpSupport
        '
        Me.HelpSupport.HelpNamespace = ""
        '
        'ContextMenu
        '
        Me.ContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CollapseMenuItem, Me.ExpandMenuItem})
        Me.ContextMenu.Name = "ContextMenu_StateA"
        Me.ContextMenu.Size = New System.Drawing.Size(120, 48)
        '
        'CollapseMenuItem
        '
        Me.CollapseMenuItem.Name = "TSMI_StateA_Collapse"
        Me.CollapseMenuItem.Size = New System.Drawing.Size(119, 22)
        Me.CollapseMenuItem.Text = "Collapse"
        '
        'ExpandMenuItem
        '
        Me.ExpandMenuItem.Name = "TSMI_StateA_Expand"
        Me.ExpandMenuItem.Size = New System.Drawing.Size(119, 22)
        Me.ExpandMenuItem.Text = "Expand"
        '
        'F_StateA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.Tool_StateA)
        Me.HelpSupport.SetHelpKeyword(Me, "StateA.htm")
        Me.HelpSupport.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "F_StateA"
        Me.HelpSupport.SetShowHelp(Me, True)
        Me.Tool_StateA.ResumeLayout(False)
        Me.Tool_StateA.PerformLayout()
        Me.ContextMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Tool_StateA As System.Windows.Forms.ToolStrip
    Friend WithEvents CurrencyLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents CurrencyComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents CalcButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ColumnDropDown As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSMI_State_ColumnDisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColumnResetMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisplayLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents DisplayComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents HelpSupport As System.Windows.Forms.HelpProvider
    Friend WithEvents DateReferenceLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CollapseMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpandMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CollapseButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ExpandButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintDropDown As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSMI_PrintProfile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PageSetupMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintPreviewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PrintRun As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintNameTextBox As System.Windows.Forms.ToolStripTextBox

End Class
