<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LoanForm
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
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

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.HelpProviderControl = New System.Windows.Forms.HelpProvider()
		Me.MainSplitter = New System.Windows.Forms.SplitContainer()
		Me.RedemptionFromInput = New System.Windows.Forms.NumericUpDown()
		Me.RedemptionFromLabel = New System.Windows.Forms.Label()
		Me.NUD_ChargeInitial = New System.Windows.Forms.NumericUpDown()
		Me.InitialChargeLabel = New System.Windows.Forms.Label()
		Me.MonthlyChargeInput = New System.Windows.Forms.NumericUpDown()
		Me.MonthlyChargeLabel = New System.Windows.Forms.Label()
		Me.PeriodCountInput = New System.Windows.Forms.NumericUpDown()
		Me.PeriodCountLabel = New System.Windows.Forms.Label()
		Me.NUD_PV = New System.Windows.Forms.NumericUpDown()
		Me.L_PV = New System.Windows.Forms.Label()
		Me.AnnualRateInput = New System.Windows.Forms.NumericUpDown()
		Me.AnnualRateLabel = New System.Windows.Forms.Label()
		Me.FirstDatePicker = New System.Windows.Forms.DateTimePicker()
		Me.FirstDateLabel = New System.Windows.Forms.Label()
		Me.KindCombo = New System.Windows.Forms.ComboBox()
		Me.KindLabel = New System.Windows.Forms.Label()
		Me.L_Notes = New System.Windows.Forms.Label()
		Me.NotesBox = New System.Windows.Forms.TextBox()
		Me.LoanNameBox = New System.Windows.Forms.TextBox()
		Me.LoanNameLabel = New System.Windows.Forms.Label()
		Me.ConfirmButton = New System.Windows.Forms.Button()
		Me.CancelButton = New System.Windows.Forms.Button()
		CType(Me.MainSplitter, System.ComponentModel.ISupportInitialize).BeginInit
		Me.MainSplitter.Panel1.SuspendLayout
		Me.MainSplitter.Panel2.SuspendLayout
		Me.MainSplitter.SuspendLayout
		CType(Me.RedemptionFromInput, System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me.NUD_ChargeInitial, System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me.MonthlyChargeInput, System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me.PeriodCountInput, System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me.NUD_PV, System.ComponentModel.ISupportInitialize).BeginInit
		CType(Me.AnnualRateInput, System.ComponentModel.ISupportInitialize).BeginInit
		Me.SuspendLayout
		'
		'HelpProviderControl
		'
		Me.HelpProviderControl.HelpNamespace = String.Empty
		'
		'MainSplitter
		'
		Me.MainSplitter.Dock = System.Windows.Forms.DockStyle.Fill
		Me.MainSplitter.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
		Me.MainSplitter.IsSplitterFixed = true
		Me.MainSplitter.Location = New System.Drawing.Point(10, 10)
		Me.MainSplitter.Name = "MainSplitter"
		Me.MainSplitter.Orientation = System.Windows.Forms.Orientation.Horizontal
		'
		'MainSplitter.Panel1
		'
		Me.MainSplitter.Panel1.Controls.Add(Me.RedemptionFromInput)
		Me.MainSplitter.Panel1.Controls.Add(Me.RedemptionFromLabel)
		Me.MainSplitter.Panel1.Controls.Add(Me.NUD_ChargeInitial)
		Me.MainSplitter.Panel1.Controls.Add(Me.InitialChargeLabel)
		Me.MainSplitter.Panel1.Controls.Add(Me.MonthlyChargeInput)
		Me.MainSplitter.Panel1.Controls.Add(Me.MonthlyChargeLabel)
		Me.MainSplitter.Panel1.Controls.Add(Me.PeriodCountInput)
		Me.MainSplitter.Panel1.Controls.Add(Me.PeriodCountLabel)
		Me.MainSplitter.Panel1.Controls.Add(Me.NUD_PV)
		Me.MainSplitter.Panel1.Controls.Add(Me.L_PV)
		Me.MainSplitter.Panel1.Controls.Add(Me.AnnualRateInput)
		Me.MainSplitter.Panel1.Controls.Add(Me.AnnualRateLabel)
		Me.MainSplitter.Panel1.Controls.Add(Me.FirstDatePicker)
		Me.MainSplitter.Panel1.Controls.Add(Me.FirstDateLabel)
		Me.MainSplitter.Panel1.Controls.Add(Me.KindCombo)
		Me.MainSplitter.Panel1.Controls.Add(Me.KindLabel)
		Me.MainSplitter.Panel1.Controls.Add(Me.L_Notes)
		Me.MainSplitter.Panel1.Controls.Add(Me.NotesBox)
		Me.MainSplitter.Panel1.Controls.Add(Me.LoanNameBox)
		Me.MainSplitter.Panel1.Controls.Add(Me.LoanNameLabel)
		Me.MainSplitter.Panel1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
		'
		'MainSplitter.Panel2
		'
		Me.MainSplitter.Panel2.Controls.Add(Me.ConfirmButton)
		Me.MainSplitter.Panel2.Controls.Add(Me.CancelButton)
		Me.MainSplitter.Size = New System.Drawing.Size(404, 407)
		Me.MainSplitter.SplitterDistance = 376
		Me.MainSplitter.TabIndex = 2
		'
		'RedemptionFromInput
		'
		Me.RedemptionFromInput.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.RedemptionFromInput.Location = New System.Drawing.Point(308, 256)
		Me.RedemptionFromInput.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
		Me.RedemptionFromInput.Name = "RedemptionFromInput"
		Me.RedemptionFromInput.Size = New System.Drawing.Size(93, 20)
		Me.RedemptionFromInput.TabIndex = 18
		Me.RedemptionFromInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.RedemptionFromInput.ThousandsSeparator = true
		'
		'RedemptionFromLabel
		'
		Me.RedemptionFromLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.RedemptionFromLabel.AutoEllipsis = true
		Me.RedemptionFromLabel.Location = New System.Drawing.Point(3, 256)
		Me.RedemptionFromLabel.Name = "RedemptionFromLabel"
		Me.RedemptionFromLabel.Size = New System.Drawing.Size(274, 20)
		Me.RedemptionFromLabel.TabIndex = 17
		Me.RedemptionFromLabel.Text = "Remb. from"
		Me.RedemptionFromLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'NUD_ChargeInitial
		'
		Me.NUD_ChargeInitial.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.NUD_ChargeInitial.DecimalPlaces = 2
		Me.NUD_ChargeInitial.Location = New System.Drawing.Point(283, 168)
		Me.NUD_ChargeInitial.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
		Me.NUD_ChargeInitial.Name = "NUD_ChargeInitial"
		Me.NUD_ChargeInitial.Size = New System.Drawing.Size(118, 20)
		Me.NUD_ChargeInitial.TabIndex = 12
		Me.NUD_ChargeInitial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.NUD_ChargeInitial.ThousandsSeparator = true
		'
		'InitialChargeLabel
		'
		Me.InitialChargeLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.InitialChargeLabel.AutoEllipsis = true
		Me.InitialChargeLabel.Location = New System.Drawing.Point(3, 168)
		Me.InitialChargeLabel.Name = "InitialChargeLabel"
		Me.InitialChargeLabel.Size = New System.Drawing.Size(274, 20)
		Me.InitialChargeLabel.TabIndex = 11
		Me.InitialChargeLabel.Text = "Initial Charge"
		Me.InitialChargeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'MonthlyChargeInput
		'
		Me.MonthlyChargeInput.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.MonthlyChargeInput.DecimalPlaces = 2
		Me.MonthlyChargeInput.Location = New System.Drawing.Point(283, 139)
		Me.MonthlyChargeInput.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
		Me.MonthlyChargeInput.Name = "MonthlyChargeInput"
		Me.MonthlyChargeInput.Size = New System.Drawing.Size(118, 20)
		Me.MonthlyChargeInput.TabIndex = 10
		Me.MonthlyChargeInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.MonthlyChargeInput.ThousandsSeparator = true
		'
		'MonthlyChargeLabel
		'
		Me.MonthlyChargeLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.MonthlyChargeLabel.AutoEllipsis = true
		Me.MonthlyChargeLabel.Location = New System.Drawing.Point(3, 139)
		Me.MonthlyChargeLabel.Name = "MonthlyChargeLabel"
		Me.MonthlyChargeLabel.Size = New System.Drawing.Size(274, 20)
		Me.MonthlyChargeLabel.TabIndex = 9
		Me.MonthlyChargeLabel.Text = "Monthly charge"
		Me.MonthlyChargeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'PeriodCountInput
		'
		Me.PeriodCountInput.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.PeriodCountInput.Location = New System.Drawing.Point(308, 81)
		Me.PeriodCountInput.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
		Me.PeriodCountInput.Name = "PeriodCountInput"
		Me.PeriodCountInput.Size = New System.Drawing.Size(93, 20)
		Me.PeriodCountInput.TabIndex = 6
		Me.PeriodCountInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.PeriodCountInput.ThousandsSeparator = true
		'
		'PeriodCountLabel
		'
		Me.PeriodCountLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.PeriodCountLabel.AutoEllipsis = true
		Me.PeriodCountLabel.Location = New System.Drawing.Point(3, 81)
		Me.PeriodCountLabel.Name = "PeriodCountLabel"
		Me.PeriodCountLabel.Size = New System.Drawing.Size(274, 20)
		Me.PeriodCountLabel.TabIndex = 5
		Me.PeriodCountLabel.Text = "Numbers"
		Me.PeriodCountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'NUD_PV
		'
		Me.NUD_PV.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.NUD_PV.DecimalPlaces = 2
		Me.NUD_PV.Location = New System.Drawing.Point(283, 110)
		Me.NUD_PV.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
		Me.NUD_PV.Name = "NUD_PV"
		Me.NUD_PV.Size = New System.Drawing.Size(118, 20)
		Me.NUD_PV.TabIndex = 8
		Me.NUD_PV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.NUD_PV.ThousandsSeparator = true
		'
		'L_PV
		'
		Me.L_PV.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.L_PV.AutoEllipsis = true
		Me.L_PV.Location = New System.Drawing.Point(3, 110)
		Me.L_PV.Name = "L_PV"
		Me.L_PV.Size = New System.Drawing.Size(274, 20)
		Me.L_PV.TabIndex = 7
		Me.L_PV.Text = "Capital dued"
		Me.L_PV.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'AnnualRateInput
		'
		Me.AnnualRateInput.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.AnnualRateInput.DecimalPlaces = 2
		Me.AnnualRateInput.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
		Me.AnnualRateInput.Location = New System.Drawing.Point(308, 52)
		Me.AnnualRateInput.Name = "AnnualRateInput"
		Me.AnnualRateInput.Size = New System.Drawing.Size(93, 20)
		Me.AnnualRateInput.TabIndex = 4
		Me.AnnualRateInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'AnnualRateLabel
		'
		Me.AnnualRateLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.AnnualRateLabel.AutoEllipsis = true
		Me.AnnualRateLabel.Location = New System.Drawing.Point(3, 52)
		Me.AnnualRateLabel.Name = "AnnualRateLabel"
		Me.AnnualRateLabel.Size = New System.Drawing.Size(274, 20)
		Me.AnnualRateLabel.TabIndex = 3
		Me.AnnualRateLabel.Text = "Yearly rate"
		Me.AnnualRateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'FirstDatePicker
		'
		Me.FirstDatePicker.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.FirstDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
		Me.FirstDatePicker.Location = New System.Drawing.Point(283, 197)
		Me.FirstDatePicker.Name = "FirstDatePicker"
		Me.FirstDatePicker.ShowCheckBox = true
		Me.FirstDatePicker.Size = New System.Drawing.Size(118, 20)
		Me.FirstDatePicker.TabIndex = 14
		'
		'FirstDateLabel
		'
		Me.FirstDateLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.FirstDateLabel.AutoEllipsis = true
		Me.FirstDateLabel.Location = New System.Drawing.Point(3, 199)
		Me.FirstDateLabel.Name = "FirstDateLabel"
		Me.FirstDateLabel.Size = New System.Drawing.Size(274, 20)
		Me.FirstDateLabel.TabIndex = 13
		Me.FirstDateLabel.Text = "Starting date"
		Me.FirstDateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'KindCombo
		'
		Me.KindCombo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.KindCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.KindCombo.FormattingEnabled = true
		Me.KindCombo.Location = New System.Drawing.Point(177, 226)
		Me.KindCombo.Name = "KindCombo"
		Me.KindCombo.Size = New System.Drawing.Size(224, 21)
		Me.KindCombo.TabIndex = 16
		'
		'KindLabel
		'
		Me.KindLabel.AutoEllipsis = true
		Me.KindLabel.Location = New System.Drawing.Point(3, 227)
		Me.KindLabel.Name = "KindLabel"
		Me.KindLabel.Size = New System.Drawing.Size(168, 20)
		Me.KindLabel.TabIndex = 15
		Me.KindLabel.Text = "Type"
		Me.KindLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'L_Notes
		'
		Me.L_Notes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.L_Notes.AutoEllipsis = true
		Me.L_Notes.Location = New System.Drawing.Point(3, 285)
		Me.L_Notes.Name = "L_Notes"
		Me.L_Notes.Size = New System.Drawing.Size(398, 20)
		Me.L_Notes.TabIndex = 19
		Me.L_Notes.Text = "Notes"
		Me.L_Notes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'NotesBox
		'
		Me.NotesBox.AcceptsReturn = true
		Me.NotesBox.AcceptsTab = true
		Me.NotesBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.NotesBox.Location = New System.Drawing.Point(3, 308)
		Me.NotesBox.Multiline = true
		Me.NotesBox.Name = "NotesBox"
		Me.NotesBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.NotesBox.Size = New System.Drawing.Size(399, 65)
		Me.NotesBox.TabIndex = 20
		Me.NotesBox.TabStop = false
		'
		'LoanNameBox
		'
		Me.LoanNameBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.LoanNameBox.Location = New System.Drawing.Point(3, 23)
		Me.LoanNameBox.MaxLength = 30
		Me.LoanNameBox.Name = "LoanNameBox"
		Me.LoanNameBox.Size = New System.Drawing.Size(398, 20)
		Me.LoanNameBox.TabIndex = 2
		'
		'LoanNameLabel
		'
		Me.LoanNameLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.LoanNameLabel.AutoEllipsis = true
		Me.LoanNameLabel.Location = New System.Drawing.Point(3, 1)
		Me.LoanNameLabel.Name = "LoanNameLabel"
		Me.LoanNameLabel.Size = New System.Drawing.Size(398, 20)
		Me.LoanNameLabel.TabIndex = 1
		Me.LoanNameLabel.Text = "Loan Name"
		Me.LoanNameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'ConfirmButton
		'
		Me.ConfirmButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.ConfirmButton.Location = New System.Drawing.Point(209, 0)
		Me.ConfirmButton.Name = "ConfirmButton"
		Me.ConfirmButton.Size = New System.Drawing.Size(94, 25)
		Me.ConfirmButton.TabIndex = 1
		Me.ConfirmButton.Text = "&OK"
		'
		'CancelButton
		'
		Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
		Me.CancelButton.Location = New System.Drawing.Point(309, 0)
		Me.CancelButton.Name = "CancelButton"
		Me.CancelButton.Size = New System.Drawing.Size(94, 25)
		Me.CancelButton.TabIndex = 2
		Me.CancelButton.Text = "&Cancel"
		'
		'LoanForm
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(424, 427)
		Me.Controls.Add(Me.MainSplitter)
		Me.HelpProviderControl.SetHelpKeyword(Me, "F_Ln")
		Me.HelpProviderControl.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
		Me.MaximizeBox = false
		Me.MinimizeBox = false
		Me.Name = "LoanForm"
		Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 10)
		Me.HelpProviderControl.SetShowHelp(Me, true)
		Me.ShowInTaskbar = false
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.MainSplitter.Panel1.ResumeLayout(false)
		Me.MainSplitter.Panel1.PerformLayout
		Me.MainSplitter.Panel2.ResumeLayout(false)
		CType(Me.MainSplitter, System.ComponentModel.ISupportInitialize).EndInit
		Me.MainSplitter.ResumeLayout(false)
		CType(Me.RedemptionFromInput, System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.NUD_ChargeInitial, System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.MonthlyChargeInput, System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.PeriodCountInput, System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.NUD_PV, System.ComponentModel.ISupportInitialize).EndInit
		CType(Me.AnnualRateInput, System.ComponentModel.ISupportInitialize).EndInit
		Me.ResumeLayout(false)

	End Sub
	Friend WithEvents HelpProviderControl As System.Windows.Forms.HelpProvider
	Friend WithEvents MainSplitter As System.Windows.Forms.SplitContainer
	Friend WithEvents RedemptionFromInput As System.Windows.Forms.NumericUpDown
	Friend WithEvents RedemptionFromLabel As System.Windows.Forms.Label
	Friend WithEvents NUD_ChargeInitial As System.Windows.Forms.NumericUpDown
	Friend WithEvents InitialChargeLabel As System.Windows.Forms.Label
	Friend WithEvents MonthlyChargeInput As System.Windows.Forms.NumericUpDown
	Friend WithEvents MonthlyChargeLabel As System.Windows.Forms.Label
	Friend WithEvents PeriodCountInput As System.Windows.Forms.NumericUpDown
	Friend WithEvents PeriodCountLabel As System.Windows.Forms.Label
	Friend WithEvents NUD_PV As System.Windows.Forms.NumericUpDown
	Friend WithEvents L_PV As System.Windows.Forms.Label
	Friend WithEvents AnnualRateInput As System.Windows.Forms.NumericUpDown
	Friend WithEvents AnnualRateLabel As System.Windows.Forms.Label
	Friend WithEvents FirstDatePicker As System.Windows.Forms.DateTimePicker
	Friend WithEvents FirstDateLabel As System.Windows.Forms.Label
	Friend WithEvents KindCombo As System.Windows.Forms.ComboBox
	Friend WithEvents KindLabel As System.Windows.Forms.Label
	Friend WithEvents L_Notes As System.Windows.Forms.Label
	Friend WithEvents NotesBox As System.Windows.Forms.TextBox
	Friend WithEvents LoanNameBox As System.Windows.Forms.TextBox
	Friend WithEvents LoanNameLabel As System.Windows.Forms.Label
	Friend WithEvents ConfirmButton As System.Windows.Forms.Button
	Friend WithEvents CancelButton As System.Windows.Forms.Button
End Class
