<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_TSOOption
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
        Me.CB_Deferred = New System.Windows.Forms.CheckBox
        Me.DTP_DateValue = New System.Windows.Forms.DateTimePicker
        Me.CB_AccountAssociated = New System.Windows.Forms.ComboBox
        Me.L_AccountAssociated = New System.Windows.Forms.Label
        Me.CB_Kind = New System.Windows.Forms.ComboBox
        Me.L_Kind = New System.Windows.Forms.Label
        Me.NUD_NbOption = New System.Windows.Forms.NumericUpDown
        Me.L_NbOption = New System.Windows.Forms.Label
        Me.NUD_Quotation = New System.Windows.Forms.NumericUpDown
        Me.L_Quotation = New System.Windows.Forms.Label
        Me.DTP_Date = New System.Windows.Forms.DateTimePicker
        Me.L_Currency = New System.Windows.Forms.Label
        Me.NUD_Amount = New System.Windows.Forms.NumericUpDown
        Me.L_Notes = New System.Windows.Forms.Label
        Me.TB_Notes = New System.Windows.Forms.TextBox
        Me.L_Amount = New System.Windows.Forms.Label
        Me.L_Date = New System.Windows.Forms.Label
        Me.Cancel = New System.Windows.Forms.Button
        Me.OK = New System.Windows.Forms.Button
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.NUD_NbOption, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Quotation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Amount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = ""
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_Deferred)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DTP_DateValue)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_AccountAssociated)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_AccountAssociated)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_Kind)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Kind)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NUD_NbOption)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_NbOption)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NUD_Quotation)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Quotation)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DTP_Date)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Currency)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NUD_Amount)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Notes)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TB_Notes)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Amount)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Date)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.OK)
        Me.SplitContainer1.Size = New System.Drawing.Size(494, 332)
        Me.SplitContainer1.SplitterDistance = 301
        Me.SplitContainer1.TabIndex = 5
        '
        'CB_Deferred
        '
        Me.CB_Deferred.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_Deferred.AutoEllipsis = True
        Me.CB_Deferred.Location = New System.Drawing.Point(3, 93)
        Me.CB_Deferred.Name = "CB_Deferred"
        Me.CB_Deferred.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_Deferred.Size = New System.Drawing.Size(135, 20)
        Me.CB_Deferred.TabIndex = 7
        Me.CB_Deferred.TabStop = False
        Me.CB_Deferred.Text = "Deferred"
        '
        'DTP_DateValue
        '
        Me.DTP_DateValue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DTP_DateValue.CustomFormat = ""
        Me.DTP_DateValue.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTP_DateValue.Location = New System.Drawing.Point(301, 93)
        Me.DTP_DateValue.Name = "DTP_DateValue"
        Me.DTP_DateValue.Size = New System.Drawing.Size(130, 20)
        Me.DTP_DateValue.TabIndex = 8
        '
        'CB_AccountAssociated
        '
        Me.CB_AccountAssociated.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_AccountAssociated.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_AccountAssociated.FormattingEnabled = True
        Me.CB_AccountAssociated.Location = New System.Drawing.Point(209, 33)
        Me.CB_AccountAssociated.MaxDropDownItems = 30
        Me.CB_AccountAssociated.Name = "CB_AccountAssociated"
        Me.CB_AccountAssociated.Size = New System.Drawing.Size(282, 21)
        Me.CB_AccountAssociated.TabIndex = 4
        '
        'L_AccountAssociated
        '
        Me.L_AccountAssociated.Location = New System.Drawing.Point(3, 34)
        Me.L_AccountAssociated.Name = "L_AccountAssociated"
        Me.L_AccountAssociated.Size = New System.Drawing.Size(200, 20)
        Me.L_AccountAssociated.TabIndex = 3
        Me.L_AccountAssociated.Text = "Associated account"
        Me.L_AccountAssociated.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_Kind
        '
        Me.CB_Kind.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_Kind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Kind.FormattingEnabled = True
        Me.CB_Kind.Location = New System.Drawing.Point(209, 3)
        Me.CB_Kind.Name = "CB_Kind"
        Me.CB_Kind.Size = New System.Drawing.Size(282, 21)
        Me.CB_Kind.TabIndex = 2
        '
        'L_Kind
        '
        Me.L_Kind.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Kind.Location = New System.Drawing.Point(3, 4)
        Me.L_Kind.Name = "L_Kind"
        Me.L_Kind.Size = New System.Drawing.Size(200, 20)
        Me.L_Kind.TabIndex = 1
        Me.L_Kind.Text = "Kind"
        Me.L_Kind.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_NbOption
        '
        Me.NUD_NbOption.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_NbOption.Location = New System.Drawing.Point(301, 123)
        Me.NUD_NbOption.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_NbOption.Name = "NUD_NbOption"
        Me.NUD_NbOption.Size = New System.Drawing.Size(130, 20)
        Me.NUD_NbOption.TabIndex = 10
        Me.NUD_NbOption.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_NbOption.ThousandsSeparator = True
        '
        'L_NbOption
        '
        Me.L_NbOption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_NbOption.Location = New System.Drawing.Point(3, 124)
        Me.L_NbOption.Name = "L_NbOption"
        Me.L_NbOption.Size = New System.Drawing.Size(292, 20)
        Me.L_NbOption.TabIndex = 9
        Me.L_NbOption.Text = "Number of contracts"
        Me.L_NbOption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_Quotation
        '
        Me.NUD_Quotation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_Quotation.DecimalPlaces = 2
        Me.NUD_Quotation.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NUD_Quotation.Location = New System.Drawing.Point(301, 153)
        Me.NUD_Quotation.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_Quotation.Name = "NUD_Quotation"
        Me.NUD_Quotation.Size = New System.Drawing.Size(130, 20)
        Me.NUD_Quotation.TabIndex = 12
        Me.NUD_Quotation.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Quotation.ThousandsSeparator = True
        '
        'L_Quotation
        '
        Me.L_Quotation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Quotation.Location = New System.Drawing.Point(3, 154)
        Me.L_Quotation.Name = "L_Quotation"
        Me.L_Quotation.Size = New System.Drawing.Size(292, 20)
        Me.L_Quotation.TabIndex = 11
        Me.L_Quotation.Text = "Price"
        Me.L_Quotation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DTP_Date
        '
        Me.DTP_Date.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DTP_Date.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTP_Date.Location = New System.Drawing.Point(301, 63)
        Me.DTP_Date.Name = "DTP_Date"
        Me.DTP_Date.Size = New System.Drawing.Size(190, 20)
        Me.DTP_Date.TabIndex = 6
        '
        'L_Currency
        '
        Me.L_Currency.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Currency.Location = New System.Drawing.Point(437, 183)
        Me.L_Currency.Name = "L_Currency"
        Me.L_Currency.Size = New System.Drawing.Size(43, 20)
        Me.L_Currency.TabIndex = 15
        Me.L_Currency.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_Amount
        '
        Me.NUD_Amount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_Amount.DecimalPlaces = 2
        Me.NUD_Amount.Location = New System.Drawing.Point(301, 183)
        Me.NUD_Amount.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_Amount.Minimum = New Decimal(New Integer() {-727379968, 232, 0, -2147483648})
        Me.NUD_Amount.Name = "NUD_Amount"
        Me.NUD_Amount.Size = New System.Drawing.Size(130, 20)
        Me.NUD_Amount.TabIndex = 14
        Me.NUD_Amount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Amount.ThousandsSeparator = True
        '
        'L_Notes
        '
        Me.L_Notes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Notes.Location = New System.Drawing.Point(3, 211)
        Me.L_Notes.Name = "L_Notes"
        Me.L_Notes.Size = New System.Drawing.Size(486, 20)
        Me.L_Notes.TabIndex = 16
        Me.L_Notes.Text = "Notes"
        Me.L_Notes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Notes
        '
        Me.TB_Notes.AcceptsReturn = True
        Me.TB_Notes.AcceptsTab = True
        Me.TB_Notes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Notes.Location = New System.Drawing.Point(3, 233)
        Me.TB_Notes.Multiline = True
        Me.TB_Notes.Name = "TB_Notes"
        Me.TB_Notes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TB_Notes.Size = New System.Drawing.Size(486, 66)
        Me.TB_Notes.TabIndex = 17
        Me.TB_Notes.TabStop = False
        '
        'L_Amount
        '
        Me.L_Amount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Amount.Location = New System.Drawing.Point(3, 184)
        Me.L_Amount.Name = "L_Amount"
        Me.L_Amount.Size = New System.Drawing.Size(292, 20)
        Me.L_Amount.TabIndex = 13
        Me.L_Amount.Text = "Total for account"
        Me.L_Amount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Date
        '
        Me.L_Date.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Date.Location = New System.Drawing.Point(3, 64)
        Me.L_Date.Name = "L_Date"
        Me.L_Date.Size = New System.Drawing.Size(292, 20)
        Me.L_Date.TabIndex = 5
        Me.L_Date.Text = "Actual date"
        Me.L_Date.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(399, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 24
        Me.Cancel.Text = "Cancel"
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(299, 0)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(94, 25)
        Me.OK.TabIndex = 23
        Me.OK.Text = "Ok"
        '
        'F_TSOOption
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(514, 352)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "SSTransactionOption")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_TSOOption"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.NUD_NbOption, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Quotation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Amount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents CB_Kind As System.Windows.Forms.ComboBox
    Friend WithEvents L_Kind As System.Windows.Forms.Label
    Friend WithEvents NUD_NbOption As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_NbOption As System.Windows.Forms.Label
    Friend WithEvents NUD_Quotation As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_Quotation As System.Windows.Forms.Label
    Friend WithEvents DTP_Date As System.Windows.Forms.DateTimePicker
    Friend WithEvents L_Currency As System.Windows.Forms.Label
    Friend WithEvents NUD_Amount As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_Notes As System.Windows.Forms.Label
    Friend WithEvents TB_Notes As System.Windows.Forms.TextBox
    Friend WithEvents L_Amount As System.Windows.Forms.Label
    Friend WithEvents L_Date As System.Windows.Forms.Label
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents CB_AccountAssociated As System.Windows.Forms.ComboBox
    Friend WithEvents L_AccountAssociated As System.Windows.Forms.Label
    Friend WithEvents DTP_DateValue As System.Windows.Forms.DateTimePicker
    Friend WithEvents CB_Deferred As System.Windows.Forms.CheckBox
End Class
