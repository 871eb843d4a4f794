<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_TSOProrogue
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
        Me.Btn_Calendar = New System.Windows.Forms.Button()
        Me.NUD_NbSecurity = New System.Windows.Forms.NumericUpDown()
        Me.L_NbSecurity = New System.Windows.Forms.Label()
        Me.NUD_Quotation = New System.Windows.Forms.NumericUpDown()
        Me.L_Quotation = New System.Windows.Forms.Label()
        Me.CB_AccountCash = New System.Windows.Forms.ComboBox()
        Me.L_AccountCash = New System.Windows.Forms.Label()
        Me.CB_Kind = New System.Windows.Forms.ComboBox()
        Me.L_Kind = New System.Windows.Forms.Label()
        Me.L_Currency = New System.Windows.Forms.Label()
        Me.NUD_Amount = New System.Windows.Forms.NumericUpDown()
        Me.L_Amount = New System.Windows.Forms.Label()
        Me.L_DateValue = New System.Windows.Forms.Label()
        Me.DTP_DateValue = New System.Windows.Forms.DateTimePicker()
        Me.L_DateLiquidation = New System.Windows.Forms.Label()
        Me.DTP_DateLiquidation = New System.Windows.Forms.DateTimePicker()
        Me.CB_Security = New System.Windows.Forms.ComboBox()
        Me.L_Security = New System.Windows.Forms.Label()
        Me.L_Notes = New System.Windows.Forms.Label()
        Me.TB_Notes = New System.Windows.Forms.TextBox()
        Me.CB_AccountDeferred = New System.Windows.Forms.ComboBox()
        Me.L_AccountDelayed = New System.Windows.Forms.Label()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.OK = New System.Windows.Forms.Button()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.NUD_NbSecurity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Quotation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Amount, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.Btn_Calendar)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NUD_NbSecurity)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_NbSecurity)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NUD_Quotation)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Quotation)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_AccountCash)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_AccountCash)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_Kind)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Kind)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Currency)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NUD_Amount)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Amount)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_DateValue)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DTP_DateValue)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_DateLiquidation)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DTP_DateLiquidation)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_Security)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Security)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Notes)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TB_Notes)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_AccountDeferred)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_AccountDelayed)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.OK)
        Me.SplitContainer1.Size = New System.Drawing.Size(464, 392)
        Me.SplitContainer1.SplitterDistance = 361
        Me.SplitContainer1.TabIndex = 8
        '
        'Btn_Calendar
        '
        Me.Btn_Calendar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Calendar.Location = New System.Drawing.Point(417, 121)
        Me.Btn_Calendar.Name = "Btn_Calendar"
        Me.Btn_Calendar.Size = New System.Drawing.Size(24, 23)
        Me.Btn_Calendar.TabIndex = 11
        Me.Btn_Calendar.TabStop = False
        Me.Btn_Calendar.UseVisualStyleBackColor = True
        '
        'NUD_NbSecurity
        '
        Me.NUD_NbSecurity.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_NbSecurity.Enabled = False
        Me.NUD_NbSecurity.Location = New System.Drawing.Point(281, 183)
        Me.NUD_NbSecurity.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_NbSecurity.Minimum = New Decimal(New Integer() {-727379968, 232, 0, -2147483648})
        Me.NUD_NbSecurity.Name = "NUD_NbSecurity"
        Me.NUD_NbSecurity.Size = New System.Drawing.Size(130, 20)
        Me.NUD_NbSecurity.TabIndex = 15
        Me.NUD_NbSecurity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_NbSecurity.ThousandsSeparator = True
        '
        'L_NbSecurity
        '
        Me.L_NbSecurity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_NbSecurity.Location = New System.Drawing.Point(3, 184)
        Me.L_NbSecurity.Name = "L_NbSecurity"
        Me.L_NbSecurity.Size = New System.Drawing.Size(270, 20)
        Me.L_NbSecurity.TabIndex = 14
        Me.L_NbSecurity.Text = "Nb Security"
        Me.L_NbSecurity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_Quotation
        '
        Me.NUD_Quotation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_Quotation.DecimalPlaces = 2
        Me.NUD_Quotation.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NUD_Quotation.Location = New System.Drawing.Point(281, 213)
        Me.NUD_Quotation.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_Quotation.Name = "NUD_Quotation"
        Me.NUD_Quotation.Size = New System.Drawing.Size(130, 20)
        Me.NUD_Quotation.TabIndex = 17
        Me.NUD_Quotation.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Quotation.ThousandsSeparator = True
        '
        'L_Quotation
        '
        Me.L_Quotation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Quotation.Location = New System.Drawing.Point(3, 214)
        Me.L_Quotation.Name = "L_Quotation"
        Me.L_Quotation.Size = New System.Drawing.Size(272, 20)
        Me.L_Quotation.TabIndex = 16
        Me.L_Quotation.Text = "Quotation"
        Me.L_Quotation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_AccountCash
        '
        Me.CB_AccountCash.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_AccountCash.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_AccountCash.FormattingEnabled = True
        Me.CB_AccountCash.Location = New System.Drawing.Point(209, 93)
        Me.CB_AccountCash.MaxDropDownItems = 30
        Me.CB_AccountCash.Name = "CB_AccountCash"
        Me.CB_AccountCash.Size = New System.Drawing.Size(252, 21)
        Me.CB_AccountCash.TabIndex = 8
        '
        'L_AccountCash
        '
        Me.L_AccountCash.Location = New System.Drawing.Point(3, 94)
        Me.L_AccountCash.Name = "L_AccountCash"
        Me.L_AccountCash.Size = New System.Drawing.Size(200, 20)
        Me.L_AccountCash.TabIndex = 7
        Me.L_AccountCash.Text = "AccountCash"
        Me.L_AccountCash.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_Kind
        '
        Me.CB_Kind.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_Kind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Kind.FormattingEnabled = True
        Me.CB_Kind.Location = New System.Drawing.Point(209, 3)
        Me.CB_Kind.Name = "CB_Kind"
        Me.CB_Kind.Size = New System.Drawing.Size(252, 21)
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
        'L_Currency
        '
        Me.L_Currency.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Currency.Location = New System.Drawing.Point(417, 243)
        Me.L_Currency.Name = "L_Currency"
        Me.L_Currency.Size = New System.Drawing.Size(43, 20)
        Me.L_Currency.TabIndex = 20
        Me.L_Currency.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_Amount
        '
        Me.NUD_Amount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_Amount.DecimalPlaces = 2
        Me.NUD_Amount.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NUD_Amount.Location = New System.Drawing.Point(281, 243)
        Me.NUD_Amount.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_Amount.Minimum = New Decimal(New Integer() {-727379968, 232, 0, -2147483648})
        Me.NUD_Amount.Name = "NUD_Amount"
        Me.NUD_Amount.Size = New System.Drawing.Size(130, 20)
        Me.NUD_Amount.TabIndex = 19
        Me.NUD_Amount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Amount.ThousandsSeparator = True
        '
        'L_Amount
        '
        Me.L_Amount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Amount.Location = New System.Drawing.Point(3, 244)
        Me.L_Amount.Name = "L_Amount"
        Me.L_Amount.Size = New System.Drawing.Size(272, 20)
        Me.L_Amount.TabIndex = 18
        Me.L_Amount.Text = "Refundable"
        Me.L_Amount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_DateValue
        '
        Me.L_DateValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_DateValue.Location = New System.Drawing.Point(3, 154)
        Me.L_DateValue.Name = "L_DateValue"
        Me.L_DateValue.Size = New System.Drawing.Size(272, 20)
        Me.L_DateValue.TabIndex = 12
        Me.L_DateValue.Text = "DateValue"
        Me.L_DateValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DTP_DateValue
        '
        Me.DTP_DateValue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DTP_DateValue.CustomFormat = String.Empty
        Me.DTP_DateValue.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTP_DateValue.Location = New System.Drawing.Point(281, 153)
        Me.DTP_DateValue.Name = "DTP_DateValue"
        Me.DTP_DateValue.Size = New System.Drawing.Size(130, 20)
        Me.DTP_DateValue.TabIndex = 13
        '
        'L_DateLiquidation
        '
        Me.L_DateLiquidation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_DateLiquidation.Location = New System.Drawing.Point(3, 124)
        Me.L_DateLiquidation.Name = "L_DateLiquidation"
        Me.L_DateLiquidation.Size = New System.Drawing.Size(272, 20)
        Me.L_DateLiquidation.TabIndex = 9
        Me.L_DateLiquidation.Text = "DateLiquidation"
        Me.L_DateLiquidation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DTP_DateLiquidation
        '
        Me.DTP_DateLiquidation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DTP_DateLiquidation.CustomFormat = String.Empty
        Me.DTP_DateLiquidation.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTP_DateLiquidation.Location = New System.Drawing.Point(281, 123)
        Me.DTP_DateLiquidation.Name = "DTP_DateLiquidation"
        Me.DTP_DateLiquidation.Size = New System.Drawing.Size(130, 20)
        Me.DTP_DateLiquidation.TabIndex = 10
        '
        'CB_Security
        '
        Me.CB_Security.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_Security.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Security.FormattingEnabled = True
        Me.CB_Security.Location = New System.Drawing.Point(209, 33)
        Me.CB_Security.MaxDropDownItems = 30
        Me.CB_Security.Name = "CB_Security"
        Me.CB_Security.Size = New System.Drawing.Size(252, 21)
        Me.CB_Security.TabIndex = 4
        '
        'L_Security
        '
        Me.L_Security.AutoEllipsis = True
        Me.L_Security.Location = New System.Drawing.Point(3, 34)
        Me.L_Security.Name = "L_Security"
        Me.L_Security.Size = New System.Drawing.Size(200, 20)
        Me.L_Security.TabIndex = 3
        Me.L_Security.Text = "Security"
        Me.L_Security.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Notes
        '
        Me.L_Notes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Notes.Location = New System.Drawing.Point(3, 271)
        Me.L_Notes.Name = "L_Notes"
        Me.L_Notes.Size = New System.Drawing.Size(459, 20)
        Me.L_Notes.TabIndex = 21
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
        Me.TB_Notes.Location = New System.Drawing.Point(4, 293)
        Me.TB_Notes.Multiline = True
        Me.TB_Notes.Name = "TB_Notes"
        Me.TB_Notes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TB_Notes.Size = New System.Drawing.Size(458, 66)
        Me.TB_Notes.TabIndex = 22
        Me.TB_Notes.TabStop = False
        '
        'CB_AccountDeferred
        '
        Me.CB_AccountDeferred.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_AccountDeferred.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_AccountDeferred.FormattingEnabled = True
        Me.CB_AccountDeferred.Location = New System.Drawing.Point(209, 63)
        Me.CB_AccountDeferred.MaxDropDownItems = 30
        Me.CB_AccountDeferred.Name = "CB_AccountDeferred"
        Me.CB_AccountDeferred.Size = New System.Drawing.Size(252, 21)
        Me.CB_AccountDeferred.TabIndex = 6
        '
        'L_AccountDelayed
        '
        Me.L_AccountDelayed.Location = New System.Drawing.Point(3, 64)
        Me.L_AccountDelayed.Name = "L_AccountDelayed"
        Me.L_AccountDelayed.Size = New System.Drawing.Size(200, 20)
        Me.L_AccountDelayed.TabIndex = 5
        Me.L_AccountDelayed.Text = "AccountDelayed"
        Me.L_AccountDelayed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(369, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 4
        Me.Cancel.Text = "Cancel"
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(269, 0)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(94, 25)
        Me.OK.TabIndex = 3
        Me.OK.Text = "OK"
        '
        'F_TSOProrogue
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 412)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "4.0_Main_TS")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_TSOProrogue"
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
        CType(Me.NUD_NbSecurity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Quotation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Amount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents L_Currency As System.Windows.Forms.Label
    Friend WithEvents NUD_Amount As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_Amount As System.Windows.Forms.Label
    Friend WithEvents DTP_DateValue As System.Windows.Forms.DateTimePicker
    Friend WithEvents L_DateLiquidation As System.Windows.Forms.Label
    Friend WithEvents DTP_DateLiquidation As System.Windows.Forms.DateTimePicker
    Friend WithEvents CB_Security As System.Windows.Forms.ComboBox
    Friend WithEvents L_Security As System.Windows.Forms.Label
    Friend WithEvents L_Notes As System.Windows.Forms.Label
    Friend WithEvents TB_Notes As System.Windows.Forms.TextBox
    Friend WithEvents CB_AccountDeferred As System.Windows.Forms.ComboBox
    Friend WithEvents L_AccountDelayed As System.Windows.Forms.Label
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents CB_Kind As System.Windows.Forms.ComboBox
    Friend WithEvents L_Kind As System.Windows.Forms.Label
    Friend WithEvents CB_AccountCash As System.Windows.Forms.ComboBox
    Friend WithEvents L_AccountCash As System.Windows.Forms.Label
    Friend WithEvents NUD_Quotation As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_Quotation As System.Windows.Forms.Label
    Friend WithEvents L_DateValue As System.Windows.Forms.Label
    Friend WithEvents NUD_NbSecurity As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_NbSecurity As System.Windows.Forms.Label
    Friend WithEvents Btn_Calendar As System.Windows.Forms.Button
End Class
