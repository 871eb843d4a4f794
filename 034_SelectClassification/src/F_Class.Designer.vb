<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Class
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
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.CB_Combo = New System.Windows.Forms.ComboBox()
        Me.L_Combo = New System.Windows.Forms.Label()
        Me.L_Classification = New System.Windows.Forms.Label()
        Me.TB_Classification = New System.Windows.Forms.TextBox()
        Me.OK = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = String.Empty
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(10, 10)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_Combo)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Combo)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Classification)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TB_Classification)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.OK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Size = New System.Drawing.Size(284, 142)
        Me.SplitContainer1.SplitterDistance = 111
        Me.SplitContainer1.TabIndex = 2
        '
        'CB_Combo
        '
        Me.CB_Combo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_Combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Combo.FormattingEnabled = True
        Me.CB_Combo.Location = New System.Drawing.Point(3, 76)
        Me.CB_Combo.MaxDropDownItems = 30
        Me.CB_Combo.Name = "CB_Combo"
        Me.CB_Combo.Size = New System.Drawing.Size(278, 21)
        Me.CB_Combo.TabIndex = 4
        '
        'L_Combo
        '
        Me.L_Combo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Combo.Location = New System.Drawing.Point(3, 54)
        Me.L_Combo.Name = "L_Combo"
        Me.L_Combo.Size = New System.Drawing.Size(278, 20)
        Me.L_Combo.TabIndex = 3
        Me.L_Combo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Classification
        '
        Me.L_Classification.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Classification.Location = New System.Drawing.Point(3, 3)
        Me.L_Classification.Name = "L_Classification"
        Me.L_Classification.Size = New System.Drawing.Size(278, 20)
        Me.L_Classification.TabIndex = 1
        Me.L_Classification.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Classification
        '
        Me.TB_Classification.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Classification.Location = New System.Drawing.Point(3, 25)
        Me.TB_Classification.MaxLength = 40
        Me.TB_Classification.Name = "TB_Classification"
        Me.TB_Classification.Size = New System.Drawing.Size(278, 20)
        Me.TB_Classification.TabIndex = 2
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(89, 0)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(94, 25)
        Me.OK.TabIndex = 1
        Me.OK.Text = "?"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(189, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 2
        Me.Cancel.Text = "?"
        '
        'F_Class
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(304, 162)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "selectclassification_click.htm")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_Class"
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 10)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents CB_Combo As System.Windows.Forms.ComboBox
    Friend WithEvents L_Combo As System.Windows.Forms.Label
    Friend WithEvents L_Classification As System.Windows.Forms.Label
    Friend WithEvents TB_Classification As System.Windows.Forms.TextBox
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button

End Class
