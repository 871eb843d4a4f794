<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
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
		Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
		Me.TC_Input = New System.Windows.Forms.TabControl
		Me.TP_Combo = New System.Windows.Forms.TabPage
		Me.CB_Option = New System.Windows.Forms.CheckBox
		Me.CB_Combo = New System.Windows.Forms.ComboBox
		Me.TP_Combo2 = New System.Windows.Forms.TabPage
		Me.L_Combo2 = New System.Windows.Forms.Label
		Me.CB_Combo2 = New System.Windows.Forms.ComboBox
		Me.CB_Combo1 = New System.Windows.Forms.ComboBox
		Me.TP_DateRate = New System.Windows.Forms.TabPage
		Me.NUD_Amount = New System.Windows.Forms.NumericUpDown
		Me.L_Amount = New System.Windows.Forms.Label
		Me.DTP_Date = New System.Windows.Forms.DateTimePicker
		Me.L_Date = New System.Windows.Forms.Label
		Me.OK = New System.Windows.Forms.Button
		Me.Cancel = New System.Windows.Forms.Button
		Me.HelpProvider = New System.Windows.Forms.HelpProvider
		CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SplitContainer1.Panel1.SuspendLayout()
		Me.SplitContainer1.Panel2.SuspendLayout()
		Me.SplitContainer1.SuspendLayout()
		Me.TC_Input.SuspendLayout()
		Me.TP_Combo.SuspendLayout()
		Me.TP_Combo2.SuspendLayout()
		Me.TP_DateRate.SuspendLayout()
		CType(Me.NUD_Amount, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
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
		Me.SplitContainer1.TabIndex = 2
		'
		'TC_Input
		'
		Me.TC_Input.Appearance = System.Windows.Forms.TabAppearance.Buttons
		Me.TC_Input.Controls.Add(Me.TP_Combo)
		Me.TC_Input.Controls.Add(Me.TP_Combo2)
		Me.TC_Input.Controls.Add(Me.TP_DateRate)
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
		Me.TP_Combo.Controls.Add(Me.CB_Option)
		Me.TP_Combo.Controls.Add(Me.CB_Combo)
		Me.TP_Combo.Location = New System.Drawing.Point(4, 5)
		Me.TP_Combo.Name = "TP_Combo"
		Me.TP_Combo.Size = New System.Drawing.Size(316, 82)
		Me.TP_Combo.TabIndex = 0
		Me.TP_Combo.UseVisualStyleBackColor = True
		'
		'CB_Option
		'
		Me.CB_Option.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.CB_Option.AutoEllipsis = True
		Me.CB_Option.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.CB_Option.Cursor = System.Windows.Forms.Cursors.Hand
		Me.CB_Option.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CB_Option.Location = New System.Drawing.Point(3, 45)
		Me.CB_Option.Name = "CB_Option"
		Me.CB_Option.Size = New System.Drawing.Size(244, 24)
		Me.CB_Option.TabIndex = 1
		Me.CB_Option.Text = "CB_Option"
		Me.CB_Option.UseVisualStyleBackColor = True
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
		Me.CB_Combo.Size = New System.Drawing.Size(244, 21)
		Me.CB_Combo.TabIndex = 0
		'
		'TP_Combo2
		'
		Me.TP_Combo2.Controls.Add(Me.L_Combo2)
		Me.TP_Combo2.Controls.Add(Me.CB_Combo2)
		Me.TP_Combo2.Controls.Add(Me.CB_Combo1)
		Me.TP_Combo2.Location = New System.Drawing.Point(4, 5)
		Me.TP_Combo2.Name = "TP_Combo2"
		Me.TP_Combo2.Size = New System.Drawing.Size(316, 93)
		Me.TP_Combo2.TabIndex = 2
		Me.TP_Combo2.UseVisualStyleBackColor = True
		'
		'L_Combo2
		'
		Me.L_Combo2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.L_Combo2.AutoEllipsis = True
		Me.L_Combo2.Location = New System.Drawing.Point(3, 37)
		Me.L_Combo2.Name = "L_Combo2"
		Me.L_Combo2.Size = New System.Drawing.Size(310, 20)
		Me.L_Combo2.TabIndex = 6
		Me.L_Combo2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'CB_Combo2
		'
		Me.CB_Combo2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.CB_Combo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CB_Combo2.FormattingEnabled = True
		Me.CB_Combo2.Location = New System.Drawing.Point(3, 60)
		Me.CB_Combo2.MaxDropDownItems = 30
		Me.CB_Combo2.Name = "CB_Combo2"
		Me.CB_Combo2.Size = New System.Drawing.Size(244, 21)
		Me.CB_Combo2.TabIndex = 1
		'
		'CB_Combo1
		'
		Me.CB_Combo1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.CB_Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CB_Combo1.FormattingEnabled = True
		Me.CB_Combo1.Location = New System.Drawing.Point(3, 3)
		Me.CB_Combo1.MaxDropDownItems = 30
		Me.CB_Combo1.Name = "CB_Combo1"
		Me.CB_Combo1.Size = New System.Drawing.Size(244, 21)
		Me.CB_Combo1.TabIndex = 0
		'
		'TP_DateRate
		'
		Me.TP_DateRate.Controls.Add(Me.NUD_Amount)
		Me.TP_DateRate.Controls.Add(Me.L_Amount)
		Me.TP_DateRate.Controls.Add(Me.DTP_Date)
		Me.TP_DateRate.Controls.Add(Me.L_Date)
		Me.TP_DateRate.Location = New System.Drawing.Point(4, 5)
		Me.TP_DateRate.Name = "TP_DateRate"
		Me.TP_DateRate.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
		Me.TP_DateRate.Size = New System.Drawing.Size(316, 93)
		Me.TP_DateRate.TabIndex = 1
		Me.TP_DateRate.Text = "TP_DateRate"
		Me.TP_DateRate.UseVisualStyleBackColor = True
		'
		'NUD_Amount
		'
		Me.NUD_Amount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.NUD_Amount.DecimalPlaces = 2
		Me.NUD_Amount.Location = New System.Drawing.Point(182, 34)
		Me.NUD_Amount.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
		Me.NUD_Amount.Minimum = New Decimal(New Integer() {-727379968, 232, 0, -2147483648})
		Me.NUD_Amount.Name = "NUD_Amount"
		Me.NUD_Amount.Size = New System.Drawing.Size(128, 20)
		Me.NUD_Amount.TabIndex = 6
		Me.NUD_Amount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'L_Amount
		'
		Me.L_Amount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.L_Amount.AutoEllipsis = True
		Me.L_Amount.Location = New System.Drawing.Point(2, 33)
		Me.L_Amount.Name = "L_Amount"
		Me.L_Amount.Size = New System.Drawing.Size(174, 20)
		Me.L_Amount.TabIndex = 5
		Me.L_Amount.Text = "L_Amount"
		Me.L_Amount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'DTP_Date
		'
		Me.DTP_Date.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
		Me.DTP_Date.Location = New System.Drawing.Point(182, 3)
		Me.DTP_Date.Name = "DTP_Date"
		Me.DTP_Date.Size = New System.Drawing.Size(128, 20)
		Me.DTP_Date.TabIndex = 2
		'
		'L_Date
		'
		Me.L_Date.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
				Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.L_Date.AutoEllipsis = True
		Me.L_Date.Location = New System.Drawing.Point(2, 3)
		Me.L_Date.Name = "L_Date"
		Me.L_Date.Size = New System.Drawing.Size(174, 20)
		Me.L_Date.TabIndex = 1
		Me.L_Date.Text = "L_Date"
		Me.L_Date.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
		'HelpProvider
		'
		Me.HelpProvider.HelpNamespace = String.Empty
		'
		'F_Input
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(344, 142)
		Me.Controls.Add(Me.SplitContainer1)
		Me.HelpProvider.SetHelpKeyword(Me, "AccountInput.chm::/Doc/InsertEditDataAccountBook.htm")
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
		Me.TP_Combo2.ResumeLayout(False)
		Me.TP_DateRate.ResumeLayout(False)
		CType(Me.NUD_Amount, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
	Friend WithEvents TC_Input As System.Windows.Forms.TabControl
	Friend WithEvents TP_Combo As System.Windows.Forms.TabPage
	Friend WithEvents CB_Option As System.Windows.Forms.CheckBox
	Friend WithEvents CB_Combo As System.Windows.Forms.ComboBox
	Friend WithEvents TP_DateRate As System.Windows.Forms.TabPage
	Friend WithEvents NUD_Amount As System.Windows.Forms.NumericUpDown
	Friend WithEvents L_Amount As System.Windows.Forms.Label
	Friend WithEvents DTP_Date As System.Windows.Forms.DateTimePicker
	Friend WithEvents L_Date As System.Windows.Forms.Label
	Friend WithEvents OK As System.Windows.Forms.Button
	Friend WithEvents Cancel As System.Windows.Forms.Button
	Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
	Friend WithEvents TP_Combo2 As System.Windows.Forms.TabPage
	Friend WithEvents L_Combo2 As System.Windows.Forms.Label
	Friend WithEvents CB_Combo2 As System.Windows.Forms.ComboBox
	Friend WithEvents CB_Combo1 As System.Windows.Forms.ComboBox
End Class
