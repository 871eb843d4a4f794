<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LoanForm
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
        Me.HelpSource = New System.Windows.Forms.HelpProvider
        Me.MainSplit = New System.Windows.Forms.SplitContainer
        Me.RateSearchedNoteLabel = New System.Windows.Forms.Label
        Me.RateSearchedBox = New System.Windows.Forms.TextBox
        Me.RateSearchedLabel = New System.Windows.Forms.Label
        Me.NbMonthNoteSearchedLabel = New System.Windows.Forms.Label
        Me.NbMonthSearchedBox = New System.Windows.Forms.TextBox
        Me.NbMonthSearchedLabel = New System.Windows.Forms.Label
        Me.AmountNoteSearchedLabel = New System.Windows.Forms.Label
        Me.AmountSearchedBox = New System.Windows.Forms.TextBox
        Me.AmountSearchedLabel = New System.Windows.Forms.Label
        Me.SettingSearchedLabel = New System.Windows.Forms.Label
        Me.KindCombo = New System.Windows.Forms.ComboBox
        Me.KindLabel = New System.Windows.Forms.Label
        Me.KnownSettingLabel = New System.Windows.Forms.Label
        Me.AnnualRateLabel = New System.Windows.Forms.Label
        Me.AnnualRateInput = New System.Windows.Forms.NumericUpDown
        Me.L_NbMonth = New System.Windows.Forms.Label
        Me.NbMonthInput = New System.Windows.Forms.NumericUpDown
        Me.L_AmountMonth = New System.Windows.Forms.Label
        Me.AmountMonthInput = New System.Windows.Forms.NumericUpDown
        Me.AmountBorrowedLabel = New System.Windows.Forms.Label
        Me.AmountBorrowedInput = New System.Windows.Forms.NumericUpDown
        Me.CancelButton = New System.Windows.Forms.Button
        CType(Me.MainSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainSplit.Panel1.SuspendLayout()
        Me.MainSplit.Panel2.SuspendLayout()
        Me.MainSplit.SuspendLayout()
        CType(Me.AnnualRateInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NbMonthInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AmountMonthInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AmountBorrowedInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HelpSource
        '
        Me.HelpSource.HelpNamespace = ""
        '
        'MainSplit
        '
        Me.MainSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainSplit.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.MainSplit.IsSplitterFixed = True
        Me.MainSplit.Location = New System.Drawing.Point(10, 10)
        Me.MainSplit.Name = "Split_Main"
        Me.MainSplit.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'MainSplit.Panel1
        '
        Me.MainSplit.Panel1.Controls.Add(Me.RateSearchedNoteLabel)
        Me.MainSplit.Panel1.Controls.Add(Me.RateSearchedBox)
        Me.MainSplit.Panel1.Controls.Add(Me.RateSearchedLabel)
        Me.MainSplit.Panel1.Controls.Add(Me.NbMonthNoteSearchedLabel)
        Me.MainSplit.Panel1.Controls.Add(Me.NbMonthSearchedBox)
        Me.MainSplit.Panel1.Controls.Add(Me.NbMonthSearchedLabel)
        Me.MainSplit.Panel1.Controls.Add(Me.AmountNoteSearchedLabel)
        Me.MainSplit.Panel1.Controls.Add(Me.AmountSearchedBox)
        Me.MainSplit.Panel1.Controls.Add(Me.AmountSearchedLabel)
        Me.MainSplit.Panel1.Controls.Add(Me.SettingSearchedLabel)
        Me.MainSplit.Panel1.Controls.Add(Me.KindCombo)
        Me.MainSplit.Panel1.Controls.Add(Me.KindLabel)
        Me.MainSplit.Panel1.Controls.Add(Me.KnownSettingLabel)
        Me.MainSplit.Panel1.Controls.Add(Me.AnnualRateLabel)
        Me.MainSplit.Panel1.Controls.Add(Me.AnnualRateInput)
        Me.MainSplit.Panel1.Controls.Add(Me.L_NbMonth)
        Me.MainSplit.Panel1.Controls.Add(Me.NbMonthInput)
        Me.MainSplit.Panel1.Controls.Add(Me.L_AmountMonth)
        Me.MainSplit.Panel1.Controls.Add(Me.AmountMonthInput)
        Me.MainSplit.Panel1.Controls.Add(Me.AmountBorrowedLabel)
        Me.MainSplit.Panel1.Controls.Add(Me.AmountBorrowedInput)
        '
        'MainSplit.Panel2
        '
        Me.MainSplit.Panel2.Controls.Add(Me.CancelButton)
        Me.MainSplit.Size = New System.Drawing.Size(609, 242)
        Me.MainSplit.SplitterDistance = 211
        Me.MainSplit.TabIndex = 3
        '
        'RateSearchedNoteLabel
        '
        Me.RateSearchedNoteLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RateSearchedNoteLabel.AutoEllipsis = True
        Me.RateSearchedNoteLabel.Location = New System.Drawing.Point(329, 173)
        Me.RateSearchedNoteLabel.Name = "_1T2"
        Me.RateSearchedNoteLabel.Size = New System.Drawing.Size(279, 35)
        Me.RateSearchedNoteLabel.TabIndex = 53
        '
        'RateSearchedBox
        '
        Me.RateSearchedBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RateSearchedBox.Location = New System.Drawing.Point(508, 149)
        Me.RateSearchedBox.Name = "_2E2"
        Me.RateSearchedBox.ReadOnly = True
        Me.RateSearchedBox.Size = New System.Drawing.Size(100, 20)
        Me.RateSearchedBox.TabIndex = 52
        Me.RateSearchedBox.TabStop = False
        Me.RateSearchedBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RateSearchedLabel
        '
        Me.RateSearchedLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RateSearchedLabel.AutoEllipsis = True
        Me.RateSearchedLabel.Location = New System.Drawing.Point(312, 149)
        Me.RateSearchedLabel.Name = "_E3E"
        Me.RateSearchedLabel.Size = New System.Drawing.Size(190, 20)
        Me.RateSearchedLabel.TabIndex = 51
        Me.RateSearchedLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NbMonthNoteSearchedLabel
        '
        Me.NbMonthNoteSearchedLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NbMonthNoteSearchedLabel.AutoEllipsis = True
        Me.NbMonthNoteSearchedLabel.Location = New System.Drawing.Point(329, 112)
        Me.NbMonthNoteSearchedLabel.Name = "_TX3"
        Me.NbMonthNoteSearchedLabel.Size = New System.Drawing.Size(279, 35)
        Me.NbMonthNoteSearchedLabel.TabIndex = 50
        '
        'NbMonthSearchedBox
        '
        Me.NbMonthSearchedBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NbMonthSearchedBox.Location = New System.Drawing.Point(508, 88)
        Me.NbMonthSearchedBox.Name = "_62K"
        Me.NbMonthSearchedBox.ReadOnly = True
        Me.NbMonthSearchedBox.Size = New System.Drawing.Size(100, 20)
        Me.NbMonthSearchedBox.TabIndex = 49
        Me.NbMonthSearchedBox.TabStop = False
        Me.NbMonthSearchedBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NbMonthSearchedLabel
        '
        Me.NbMonthSearchedLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NbMonthSearchedLabel.AutoEllipsis = True
        Me.NbMonthSearchedLabel.Location = New System.Drawing.Point(312, 87)
        Me.NbMonthSearchedLabel.Name = "_4J3"
        Me.NbMonthSearchedLabel.Size = New System.Drawing.Size(190, 20)
        Me.NbMonthSearchedLabel.TabIndex = 48
        Me.NbMonthSearchedLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AmountNoteSearchedLabel
        '
        Me.AmountNoteSearchedLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AmountNoteSearchedLabel.AutoEllipsis = True
        Me.AmountNoteSearchedLabel.Location = New System.Drawing.Point(329, 51)
        Me.AmountNoteSearchedLabel.Name = "_NPU"
        Me.AmountNoteSearchedLabel.Size = New System.Drawing.Size(279, 35)
        Me.AmountNoteSearchedLabel.TabIndex = 47
        '
        'AmountSearchedBox
        '
        Me.AmountSearchedBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AmountSearchedBox.Location = New System.Drawing.Point(508, 27)
        Me.AmountSearchedBox.Name = "__4C"
        Me.AmountSearchedBox.ReadOnly = True
        Me.AmountSearchedBox.Size = New System.Drawing.Size(100, 20)
        Me.AmountSearchedBox.TabIndex = 46
        Me.AmountSearchedBox.TabStop = False
        Me.AmountSearchedBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'AmountSearchedLabel
        '
        Me.AmountSearchedLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AmountSearchedLabel.AutoEllipsis = True
        Me.AmountSearchedLabel.Location = New System.Drawing.Point(312, 26)
        Me.AmountSearchedLabel.Name = "_B2_"
        Me.AmountSearchedLabel.Size = New System.Drawing.Size(190, 20)
        Me.AmountSearchedLabel.TabIndex = 45
        Me.AmountSearchedLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SettingSearchedLabel
        '
        Me.SettingSearchedLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SettingSearchedLabel.AutoEllipsis = True
        Me.SettingSearchedLabel.Location = New System.Drawing.Point(312, 2)
        Me.SettingSearchedLabel.Name = "_L2N"
        Me.SettingSearchedLabel.Size = New System.Drawing.Size(296, 20)
        Me.SettingSearchedLabel.TabIndex = 44
        Me.SettingSearchedLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KindCombo
        '
        Me.KindCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.KindCombo.FormattingEnabled = True
        Me.KindCombo.Location = New System.Drawing.Point(133, 149)
        Me.KindCombo.Name = "_6T3"
        Me.KindCombo.Size = New System.Drawing.Size(158, 21)
        Me.KindCombo.TabIndex = 33
        '
        'KindLabel
        '
        Me.KindLabel.AutoEllipsis = True
        Me.KindLabel.Location = New System.Drawing.Point(2, 149)
        Me.KindLabel.Name = "_6U3"
        Me.KindLabel.Size = New System.Drawing.Size(125, 20)
        Me.KindLabel.TabIndex = 32
        Me.KindLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'KnownSettingLabel
        '
        Me.KnownSettingLabel.AutoEllipsis = True
        Me.KnownSettingLabel.Location = New System.Drawing.Point(2, 2)
        Me.KnownSettingLabel.Name = "_R28"
        Me.KnownSettingLabel.Size = New System.Drawing.Size(282, 20)
        Me.KnownSettingLabel.TabIndex = 23
        Me.KnownSettingLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AnnualRateLabel
        '
        Me.AnnualRateLabel.AutoEllipsis = True
        Me.AnnualRateLabel.Location = New System.Drawing.Point(2, 25)
        Me.AnnualRateLabel.Name = "_S29"
        Me.AnnualRateLabel.Size = New System.Drawing.Size(181, 20)
        Me.AnnualRateLabel.TabIndex = 24
        Me.AnnualRateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AnnualRateInput
        '
        Me.AnnualRateInput.DecimalPlaces = 2
        Me.AnnualRateInput.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.AnnualRateInput.Location = New System.Drawing.Point(189, 26)
        Me.AnnualRateInput.Name = "_1Z28"
        Me.AnnualRateInput.Size = New System.Drawing.Size(100, 20)
        Me.AnnualRateInput.TabIndex = 25
        Me.AnnualRateInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'L_NbMonth
        '
        Me.L_NbMonth.AutoEllipsis = True
        Me.L_NbMonth.Location = New System.Drawing.Point(2, 51)
        Me.L_NbMonth.Name = "_U2A"
        Me.L_NbMonth.Size = New System.Drawing.Size(181, 20)
        Me.L_NbMonth.TabIndex = 26
        Me.L_NbMonth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NbMonthInput
        '
        Me.NbMonthInput.Location = New System.Drawing.Point(189, 52)
        Me.NbMonthInput.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NbMonthInput.Name = "_1Z2A"
        Me.NbMonthInput.Size = New System.Drawing.Size(100, 20)
        Me.NbMonthInput.TabIndex = 27
        Me.NbMonthInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NbMonthInput.ThousandsSeparator = True
        '
        'L_AmountMonth
        '
        Me.L_AmountMonth.AutoEllipsis = True
        Me.L_AmountMonth.Location = New System.Drawing.Point(2, 77)
        Me.L_AmountMonth.Name = "_V2D"
        Me.L_AmountMonth.Size = New System.Drawing.Size(181, 20)
        Me.L_AmountMonth.TabIndex = 28
        Me.L_AmountMonth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AmountMonthInput
        '
        Me.AmountMonthInput.DecimalPlaces = 2
        Me.AmountMonthInput.Location = New System.Drawing.Point(189, 78)
        Me.AmountMonthInput.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.AmountMonthInput.Name = "_1Z2D"
        Me.AmountMonthInput.Size = New System.Drawing.Size(100, 20)
        Me.AmountMonthInput.TabIndex = 29
        Me.AmountMonthInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.AmountMonthInput.ThousandsSeparator = True
        '
        'AmountBorrowedLabel
        '
        Me.AmountBorrowedLabel.AutoEllipsis = True
        Me.AmountBorrowedLabel.Location = New System.Drawing.Point(2, 103)
        Me.AmountBorrowedLabel.Name = "_W3B"
        Me.AmountBorrowedLabel.Size = New System.Drawing.Size(181, 20)
        Me.AmountBorrowedLabel.TabIndex = 30
        Me.AmountBorrowedLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AmountBorrowedInput
        '
        Me.AmountBorrowedInput.DecimalPlaces = 2
        Me.AmountBorrowedInput.Location = New System.Drawing.Point(189, 104)
        Me.AmountBorrowedInput.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.AmountBorrowedInput.Name = "_1Z3B"
        Me.AmountBorrowedInput.Size = New System.Drawing.Size(100, 20)
        Me.AmountBorrowedInput.TabIndex = 31
        Me.AmountBorrowedInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.AmountBorrowedInput.ThousandsSeparator = True
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.Location = New System.Drawing.Point(514, 0)
        Me.CancelButton.Name = "_1P3I"
        Me.CancelButton.Size = New System.Drawing.Size(94, 25)
        Me.CancelButton.TabIndex = 12
        Me.CancelButton.Text = "_5S_3"
        '
        'LoanForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(629, 262)
        Me.Controls.Add(Me.MainSplit)
        Me.HelpSource.SetHelpKeyword(Me, "_53U3")
        Me.HelpSource.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "_72T2"
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 10)
        Me.HelpSource.SetShowHelp(Me, True)
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.MainSplit.Panel1.ResumeLayout(False)
        Me.MainSplit.Panel1.PerformLayout()
        Me.MainSplit.Panel2.ResumeLayout(False)
        CType(Me.MainSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainSplit.ResumeLayout(False)
        CType(Me.AnnualRateInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NbMonthInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AmountMonthInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AmountBorrowedInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpSource As System.Windows.Forms.HelpProvider
    Friend WithEvents MainSplit As System.Windows.Forms.SplitContainer
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents KindCombo As System.Windows.Forms.ComboBox
    Friend WithEvents KindLabel As System.Windows.Forms.Label
    Friend WithEvents KnownSettingLabel As System.Windows.Forms.Label
    Friend WithEvents AnnualRateLabel As System.Windows.Forms.Label
    Friend WithEvents AnnualRateInput As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_NbMonth As System.Windows.Forms.Label
    Friend WithEvents NbMonthInput As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_AmountMonth As System.Windows.Forms.Label
    Friend WithEvents AmountMonthInput As System.Windows.Forms.NumericUpDown
    Friend WithEvents AmountBorrowedLabel As System.Windows.Forms.Label
    Friend WithEvents AmountBorrowedInput As System.Windows.Forms.NumericUpDown
    Friend WithEvents RateSearchedNoteLabel As System.Windows.Forms.Label
    Friend WithEvents RateSearchedBox As System.Windows.Forms.TextBox
    Friend WithEvents RateSearchedLabel As System.Windows.Forms.Label
    Friend WithEvents NbMonthNoteSearchedLabel As System.Windows.Forms.Label
    Friend WithEvents NbMonthSearchedBox As System.Windows.Forms.TextBox
    Friend WithEvents NbMonthSearchedLabel As System.Windows.Forms.Label
    Friend WithEvents AmountNoteSearchedLabel As System.Windows.Forms.Label
    Friend WithEvents AmountSearchedBox As System.Windows.Forms.TextBox
    Friend WithEvents AmountSearchedLabel As System.Windows.Forms.Label
    Friend WithEvents SettingSearchedLabel As System.Windows.Forms.Label

End Class
