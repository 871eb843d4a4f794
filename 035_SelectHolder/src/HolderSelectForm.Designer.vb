<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HolderSelectForm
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
        Me.MainSplit = New System.Windows.Forms.SplitContainer()
        Me.ArchivedCheckBox = New System.Windows.Forms.CheckBox()
        Me.HolderLabel = New System.Windows.Forms.Label()
        Me.DisplayPasswordCheckBox = New System.Windows.Forms.CheckBox()
        Me.PasswordTextBox = New System.Windows.Forms.TextBox()
        Me.PasswordLabel = New System.Windows.Forms.Label()
        Me.HolderTextBox = New System.Windows.Forms.TextBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.Help = New System.Windows.Forms.HelpProvider()
        CType(Me.MainSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainSplit.Panel1.SuspendLayout()
        Me.MainSplit.Panel2.SuspendLayout()
        Me.MainSplit.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainSplit
        '
        Me.MainSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainSplit.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.MainSplit.IsSplitterFixed = True
        Me.MainSplit.Location = New System.Drawing.Point(10, 10)
        Me.MainSplit.Name = StringTable.ao(414991040)
        Me.MainSplit.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'MainSplit.Panel1
        '
        Me.MainSplit.Panel1.Controls.Add(Me.ArchivedCheckBox)
        Me.MainSplit.Panel1.Controls.Add(Me.HolderLabel)
        Me.MainSplit.Panel1.Controls.Add(Me.DisplayPasswordCheckBox)
        Me.MainSplit.Panel1.Controls.Add(Me.PasswordTextBox)
        Me.MainSplit.Panel1.Controls.Add(Me.PasswordLabel)
        Me.MainSplit.Panel1.Controls.Add(Me.HolderTextBox)
        '
        'MainSplit.Panel2
        '
        Me.MainSplit.Panel2.Controls.Add(Me.OkButton)
        Me.MainSplit.Panel2.Controls.Add(Me.CancelButton)
        Me.MainSplit.Size = New System.Drawing.Size(322, 155)
        Me.MainSplit.SplitterDistance = 124
        Me.MainSplit.TabIndex = 1
        '
        'ArchivedCheckBox
        '
        Me.ArchivedCheckBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ArchivedCheckBox.AutoEllipsis = True
        Me.ArchivedCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ArchivedCheckBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ArchivedCheckBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ArchivedCheckBox.Location = New System.Drawing.Point(1, 99)
        Me.ArchivedCheckBox.Name = StringTable.ao(414991070)
        Me.ArchivedCheckBox.Size = New System.Drawing.Size(318, 24)
        Me.ArchivedCheckBox.TabIndex = 6
        Me.ArchivedCheckBox.Text = StringTable.ao(414991080)
        Me.ArchivedCheckBox.UseVisualStyleBackColor = True
        '
        'HolderLabel
        '
        Me.HolderLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HolderLabel.Location = New System.Drawing.Point(3, 2)
        Me.HolderLabel.Name = StringTable.ao(414991103)
        Me.HolderLabel.Size = New System.Drawing.Size(316, 20)
        Me.HolderLabel.TabIndex = 1
        Me.HolderLabel.Text = StringTable.ao(414990990)
        Me.HolderLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DisplayPasswordCheckBox
        '
        Me.DisplayPasswordCheckBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DisplayPasswordCheckBox.AutoEllipsis = True
        Me.DisplayPasswordCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DisplayPasswordCheckBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DisplayPasswordCheckBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DisplayPasswordCheckBox.Location = New System.Drawing.Point(134, 69)
        Me.DisplayPasswordCheckBox.Name = StringTable.ao(414991002)
        Me.DisplayPasswordCheckBox.Size = New System.Drawing.Size(185, 24)
        Me.DisplayPasswordCheckBox.TabIndex = 5
        Me.DisplayPasswordCheckBox.Text = StringTable.ao(414991027)
        Me.DisplayPasswordCheckBox.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DisplayPasswordCheckBox.UseVisualStyleBackColor = True
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.Location = New System.Drawing.Point(3, 71)
        Me.PasswordTextBox.MaxLength = 20
        Me.PasswordTextBox.Name = StringTable.ao(414990922)
        Me.PasswordTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.PasswordTextBox.Size = New System.Drawing.Size(125, 20)
        Me.PasswordTextBox.TabIndex = 4
        Me.PasswordTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'PasswordLabel
        '
        Me.PasswordLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PasswordLabel.Location = New System.Drawing.Point(3, 49)
        Me.PasswordLabel.Name = StringTable.ao(414990948)
        Me.PasswordLabel.Size = New System.Drawing.Size(316, 20)
        Me.PasswordLabel.TabIndex = 3
        Me.PasswordLabel.Text = StringTable.ao(414990965)
        Me.PasswordLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HolderTextBox
        '
        Me.HolderTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HolderTextBox.Location = New System.Drawing.Point(3, 24)
        Me.HolderTextBox.MaxLength = 40
        Me.HolderTextBox.Name = StringTable.ao(414990852)
        Me.HolderTextBox.Size = New System.Drawing.Size(316, 20)
        Me.HolderTextBox.TabIndex = 2
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(127, 0)
        Me.OkButton.Name = StringTable.ao(414990868)
        Me.OkButton.Size = New System.Drawing.Size(94, 25)
        Me.OkButton.TabIndex = 13
        Me.OkButton.Text = StringTable.ao(414990877)
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.Location = New System.Drawing.Point(227, 0)
        Me.CancelButton.Name = StringTable.ao(414990887)
        Me.CancelButton.Size = New System.Drawing.Size(94, 25)
        Me.CancelButton.TabIndex = 14
        Me.CancelButton.Text = StringTable.ao(414990900)
        '
        'Help
        '
        Me.Help.HelpNamespace = ""
        '
        'HolderSelectForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(342, 175)
        Me.Controls.Add(Me.MainSplit)
        Me.Help.SetHelpKeyword(Me, StringTable.ao(414990906))
        Me.Help.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringTable.ao(414991309)
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 10)
        Me.Help.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.MainSplit.Panel1.ResumeLayout(False)
        Me.MainSplit.Panel1.PerformLayout()
        Me.MainSplit.Panel2.ResumeLayout(False)
        CType(Me.MainSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainSplit.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MainSplit As System.Windows.Forms.SplitContainer
    Friend WithEvents ArchivedCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents HolderLabel As System.Windows.Forms.Label
    Friend WithEvents DisplayPasswordCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents HolderTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents Help As System.Windows.Forms.HelpProvider
End Class
