Partial Class F_Input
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
        Me.HelpProvider = New System.Windows.Forms.HelpProvider
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.TC_Input = New System.Windows.Forms.TabControl
        Me.TP_Combo = New System.Windows.Forms.TabPage
        Me.CB_Combo = New System.Windows.Forms.ComboBox
        Me.TP_NUD = New System.Windows.Forms.TabPage
        Me.L_NUD = New System.Windows.Forms.Label
        Me.CB_NUD = New System.Windows.Forms.ComboBox
        Me.NUD_Value = New System.Windows.Forms.NumericUpDown
        Me.L_Value = New System.Windows.Forms.Label
        Me.OK = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TC_Input.SuspendLayout()
        Me.TP_Combo.SuspendLayout()
        Me.TP_NUD.SuspendLayout()
        CType(Me.NUD_Value, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.TC_Input)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.OK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Size = New System.Drawing.Size(324, 122)
        Me.SplitContainer1.SplitterDistance = 91
        Me.SplitContainer1.TabIndex = 3
        '
        'TC_Input
        '
        Me.TC_Input.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TC_Input.Controls.Add(Me.TP_Combo)
        Me.TC_Input.Controls.Add(Me.TP_NUD)
        Me.TC_Input.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TC_Input.ItemSize = New System.Drawing.Size(0, 1)
        Me.TC_Input.Location = New System.Drawing.Point(0, 0)
        Me.TC_Input.Margin = New System.Windows.Forms.Padding(0)
        Me.TC_Input.Multiline = True
        Me.TC_Input.Name = "TC_Input"
        Me.TC_Input.SelectedIndex = 0
        Me.TC_Input.Size = New System.Drawing.Size(324, 91)
        Me.TC_Input.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TC_Input.TabIndex = 0
        Me.TC_Input.TabStop = False
        '
        'TP_Combo
        '
        Me.TP_Combo.Controls.Add(Me.CB_Combo)
        Me.TP_Combo.Location = New System.Drawing.Point(4, 5)
        Me.TP_Combo.Name = "TP_Combo"
        Me.TP_Combo.Size = New System.Drawing.Size(316, 82)
        Me.TP_Combo.TabIndex = 0
        Me.TP_Combo.UseVisualStyleBackColor = True
        '
        'CB_Combo
        '
        Me.CB_Combo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_Combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Combo.FormattingEnabled = True
        Me.CB_Combo.Location = New System.Drawing.Point(3, 3)
        Me.CB_Combo.MaxDropDownItems = 30
        Me.CB_Combo.Name = "CB_Combo"
        Me.CB_Combo.Size = New System.Drawing.Size(310, 21)
        Me.CB_Combo.TabIndex = 0
        '
        'TP_NUD
        '
        Me.TP_NUD.Controls.Add(Me.L_NUD)
        Me.TP_NUD.Controls.Add(Me.CB_NUD)
        Me.TP_NUD.Controls.Add(Me.NUD_Value)
        Me.TP_NUD.Controls.Add(Me.L_Value)
        Me.TP_NUD.Location = New System.Drawing.Point(4, 5)
        Me.TP_NUD.Name = "TP_NUD"
        Me.TP_NUD.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.TP_NUD.Size = New System.Drawing.Size(316, 93)
        Me.TP_NUD.TabIndex = 1
        Me.TP_NUD.Text = "NUD"
        Me.TP_NUD.UseVisualStyleBackColor = True
        '
        'L_NUD
        '
        Me.L_NUD.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_NUD.AutoEllipsis = True
        Me.L_NUD.Location = New System.Drawing.Point(2, 34)
        Me.L_NUD.Name = "L_NUD"
        Me.L_NUD.Size = New System.Drawing.Size(308, 20)
        Me.L_NUD.TabIndex = 8
        Me.L_NUD.Text = "Value"
        Me.L_NUD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_NUD
        '
        Me.CB_NUD.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_NUD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_NUD.FormattingEnabled = True
        Me.CB_NUD.Location = New System.Drawing.Point(3, 57)
        Me.CB_NUD.MaxDropDownItems = 30
        Me.CB_NUD.Name = "CB_NUD"
        Me.CB_NUD.Size = New System.Drawing.Size(310, 21)
        Me.CB_NUD.TabIndex = 7
        '
        'NUD_Value
        '
        Me.NUD_Value.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_Value.Location = New System.Drawing.Point(224, 4)
        Me.NUD_Value.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.NUD_Value.Name = "NUD_Value"
        Me.NUD_Value.Size = New System.Drawing.Size(86, 20)
        Me.NUD_Value.TabIndex = 6
        Me.NUD_Value.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Value.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'L_Value
        '
        Me.L_Value.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Value.AutoEllipsis = True
        Me.L_Value.Location = New System.Drawing.Point(2, 3)
        Me.L_Value.Name = "L_Value"
        Me.L_Value.Size = New System.Drawing.Size(174, 20)
        Me.L_Value.TabIndex = 5
        Me.L_Value.Text = "Label1"
        Me.L_Value.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(128, 0)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(94, 25)
        Me.OK.TabIndex = 13
        Me.OK.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(228, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 14
        Me.Cancel.Text = "Cancel"
        '
        'F_Input
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(344, 142)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "PlugInFunction/Security/BeforePrice/AssistedSecurityAdvMXMhistorical.htm")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_Input"
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 10)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TC_Input.ResumeLayout(False)
        Me.TP_Combo.ResumeLayout(False)
        Me.TP_NUD.ResumeLayout(False)
        CType(Me.NUD_Value, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TC_Input As System.Windows.Forms.TabControl
    Friend WithEvents TP_Combo As System.Windows.Forms.TabPage
    Friend WithEvents CB_Combo As System.Windows.Forms.ComboBox
    Friend WithEvents TP_NUD As System.Windows.Forms.TabPage
    Friend WithEvents NUD_Value As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_Value As System.Windows.Forms.Label
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents L_NUD As System.Windows.Forms.Label
    Friend WithEvents CB_NUD As System.Windows.Forms.ComboBox

End Class
