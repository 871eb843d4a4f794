<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Kind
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
        Me.GetHelpProvider = New System.Windows.Forms.HelpProvider()
        Me.GetSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.GetKindTextBox = New System.Windows.Forms.TextBox()
        Me.GetOkButton = New System.Windows.Forms.Button()
        Me.GetCancelButton = New System.Windows.Forms.Button()
        CType(Me.GetSplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GetSplitContainer.Panel1.SuspendLayout()
        Me.GetSplitContainer.Panel2.SuspendLayout()
        Me.GetSplitContainer.SuspendLayout()
        Me.SuspendLayout()
        '
        'GetHelpProvider
        '
        Me.GetHelpProvider.HelpNamespace = String.Empty
        '
        'GetSplitContainer
        '
        Me.GetSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GetSplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.GetSplitContainer.IsSplitterFixed = True
        Me.GetSplitContainer.Location = New System.Drawing.Point(10, 10)
        Me.GetSplitContainer.Name = "SplitContainer1"
        Me.GetSplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'GetSplitContainer.Panel1
        '
        Me.GetSplitContainer.Panel1.Controls.Add(Me.GetKindTextBox)
        '
        'GetSplitContainer.Panel2
        '
        Me.GetSplitContainer.Panel2.Controls.Add(Me.GetOkButton)
        Me.GetSplitContainer.Panel2.Controls.Add(Me.GetCancelButton)
        Me.GetSplitContainer.Size = New System.Drawing.Size(324, 97)
        Me.GetSplitContainer.SplitterDistance = 66
        Me.GetSplitContainer.TabIndex = 3
        '
        'GetKindTextBox
        '
        Me.GetKindTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GetKindTextBox.Location = New System.Drawing.Point(3, 3)
        Me.GetKindTextBox.MaxLength = 40
        Me.GetKindTextBox.Name = "TB_Kind"
        Me.GetKindTextBox.Size = New System.Drawing.Size(280, 20)
        Me.GetKindTextBox.TabIndex = 2
        '
        'GetOkButton
        '
        Me.GetOkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GetOkButton.Location = New System.Drawing.Point(128, 0)
        Me.GetOkButton.Name = "OK"
        Me.GetOkButton.Size = New System.Drawing.Size(94, 25)
        Me.GetOkButton.TabIndex = 13
        Me.GetOkButton.Text = "OK"
        '
        'GetCancelButton
        '
        Me.GetCancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GetCancelButton.Location = New System.Drawing.Point(228, 0)
        Me.GetCancelButton.Name = "Cancel"
        Me.GetCancelButton.Size = New System.Drawing.Size(94, 25)
        Me.GetCancelButton.TabIndex = 14
        Me.GetCancelButton.Text = "Cancel"
        '
        'F_Kind
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(344, 117)
        Me.Controls.Add(Me.GetSplitContainer)
        Me.GetHelpProvider.SetHelpKeyword(Me, "Main_AddressBook.chm::/html/kind.htm")
        Me.GetHelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_Kind"
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 10)
        Me.GetHelpProvider.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.GetSplitContainer.Panel1.ResumeLayout(False)
        Me.GetSplitContainer.Panel1.PerformLayout()
        Me.GetSplitContainer.Panel2.ResumeLayout(False)
        CType(Me.GetSplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GetSplitContainer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GetHelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents GetSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents GetKindTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GetOkButton As System.Windows.Forms.Button
    Friend WithEvents GetCancelButton As System.Windows.Forms.Button
End Class
