<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AccountPickerDialog
    Inherits System.Windows.Forms.Form

    <DebuggerNonUserCode()> _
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

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainSplitter = New System.Windows.Forms.SplitContainer()
        Me.OptionCheckBox = New System.Windows.Forms.CheckBox()
        Me.AccountComboBox = New System.Windows.Forms.ComboBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        CType(Me.MainSplitter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainSplitter.Panel1.SuspendLayout()
        Me.MainSplitter.Panel2.SuspendLayout()
        Me.MainSplitter.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainSplitter
        '
        Me.MainSplitter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainSplitter.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.MainSplitter.IsSplitterFixed = True
        Me.MainSplitter.Location = New System.Drawing.Point(10, 10)
        Me.MainSplitter.Name = StringLookup.ao(1398025596)
        Me.MainSplitter.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'MainSplitter.Panel1
        '
        Me.MainSplitter.Panel1.Controls.Add(Me.OptionCheckBox)
        Me.MainSplitter.Panel1.Controls.Add(Me.AccountComboBox)
        '
        'MainSplitter.Panel2
        '
        Me.MainSplitter.Panel2.Controls.Add(Me.OkButton)
        Me.MainSplitter.Panel2.Controls.Add(Me.Cancel)
        Me.MainSplitter.Size = New System.Drawing.Size(324, 122)
        Me.MainSplitter.SplitterDistance = 91
        Me.MainSplitter.TabIndex = 2
        '
        'OptionCheckBox
        '
        Me.OptionCheckBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OptionCheckBox.AutoEllipsis = True
        Me.OptionCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.OptionCheckBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.OptionCheckBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionCheckBox.Location = New System.Drawing.Point(3, 45)
        Me.OptionCheckBox.Name = StringLookup.ao(1398017972)
        Me.OptionCheckBox.Size = New System.Drawing.Size(244, 24)
        Me.OptionCheckBox.TabIndex = 3
        Me.OptionCheckBox.Text = StringLookup.ao(1398017956)
        Me.OptionCheckBox.UseVisualStyleBackColor = True
        '
        'AccountComboBox
        '
        Me.AccountComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AccountComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AccountComboBox.FormattingEnabled = True
        Me.AccountComboBox.Location = New System.Drawing.Point(3, 3)
        Me.AccountComboBox.MaxDropDownItems = 30
        Me.AccountComboBox.Name = StringLookup.ao(1398017619)
        Me.AccountComboBox.Size = New System.Drawing.Size(244, 21)
        Me.AccountComboBox.TabIndex = 2
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(128, 0)
        Me.OkButton.Name = StringLookup.ao(1398025531)
        Me.OkButton.Size = New System.Drawing.Size(94, 25)
        Me.OkButton.TabIndex = 13
        Me.OkButton.Text = StringLookup.ao(1398025506)
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(228, 0)
        Me.Cancel.Name = StringLookup.ao(1398025516)
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 14
        Me.Cancel.Text = StringLookup.ao(1398025691)
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = String.Empty
        '
        'AccountPickerDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(344, 142)
        Me.Controls.Add(Me.MainSplitter)
        Me.HelpProvider.SetHelpKeyword(Me, StringLookup.ao(1398026268))
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringLookup.ao(1398017600)
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 10)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.MainSplitter.Panel1.ResumeLayout(False)
        Me.MainSplitter.Panel2.ResumeLayout(False)
        CType(Me.MainSplitter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainSplitter.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainSplitter As System.Windows.Forms.SplitContainer
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents OptionCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AccountComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider

End Class
