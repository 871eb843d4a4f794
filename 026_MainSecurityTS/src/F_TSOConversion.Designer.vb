<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_TSOConversion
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
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.L_SecurityTargetLabel = New System.Windows.Forms.Label()
        Me.NUD_NbSecurity = New System.Windows.Forms.NumericUpDown()
        Me.L_NbSecurity = New System.Windows.Forms.Label()
        Me.NUD_Quotation = New System.Windows.Forms.NumericUpDown()
        Me.L_Quotation = New System.Windows.Forms.Label()
        Me.L_Notes = New System.Windows.Forms.Label()
        Me.TB_Notes = New System.Windows.Forms.TextBox()
        Me.CB_Account = New System.Windows.Forms.ComboBox()
        Me.L_Account = New System.Windows.Forms.Label()
        Me.CB_SecurityTarget = New System.Windows.Forms.ComboBox()
        Me.L_SecurityTarget = New System.Windows.Forms.Label()
        Me.L_Date = New System.Windows.Forms.Label()
        Me.DTP_Date = New System.Windows.Forms.DateTimePicker()
        Me.CB_SecuritySource = New System.Windows.Forms.ComboBox()
        Me.L_SecuritySource = New System.Windows.Forms.Label()
        Me.OK = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.NUD_NbSecurity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Quotation, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_SecurityTargetLabel)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NUD_NbSecurity)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_NbSecurity)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NUD_Quotation)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Quotation)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Notes)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TB_Notes)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_Account)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Account)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_SecurityTarget)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_SecurityTarget)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Date)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DTP_Date)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_SecuritySource)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_SecuritySource)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.OK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Size = New System.Drawing.Size(464, 332)
        Me.SplitContainer1.SplitterDistance = 301
        Me.SplitContainer1.TabIndex = 4
        '
        'L_SecurityTargetLabel
        '
        Me.L_SecurityTargetLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_SecurityTargetLabel.Location = New System.Drawing.Point(3, 126)
        Me.L_SecurityTargetLabel.Name = "L_SecurityTargetLabel"
        Me.L_SecurityTargetLabel.Size = New System.Drawing.Size(458, 20)
        Me.L_SecurityTargetLabel.TabIndex = 9
        Me.L_SecurityTargetLabel.Text = "(----------)"
        Me.L_SecurityTargetLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_NbSecurity
        '
        Me.NUD_NbSecurity.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_NbSecurity.Location = New System.Drawing.Point(281, 153)
        Me.NUD_NbSecurity.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_NbSecurity.Name = "NUD_NbSecurity"
        Me.NUD_NbSecurity.Size = New System.Drawing.Size(130, 20)
        Me.NUD_NbSecurity.TabIndex = 11
        Me.NUD_NbSecurity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_NbSecurity.ThousandsSeparator = True
        '
        'L_NbSecurity
        '
        Me.L_NbSecurity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_NbSecurity.Location = New System.Drawing.Point(3, 154)
        Me.L_NbSecurity.Name = "L_NbSecurity"
        Me.L_NbSecurity.Size = New System.Drawing.Size(272, 20)
        Me.L_NbSecurity.TabIndex = 10
        Me.L_NbSecurity.Text = "(----------)"
        Me.L_NbSecurity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_Quotation
        '
        Me.NUD_Quotation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_Quotation.DecimalPlaces = 2
        Me.NUD_Quotation.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NUD_Quotation.Location = New System.Drawing.Point(281, 183)
        Me.NUD_Quotation.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_Quotation.Name = "NUD_Quotation"
        Me.NUD_Quotation.Size = New System.Drawing.Size(130, 20)
        Me.NUD_Quotation.TabIndex = 13
        Me.NUD_Quotation.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Quotation.ThousandsSeparator = True
        '
        'L_Quotation
        '
        Me.L_Quotation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Quotation.Location = New System.Drawing.Point(3, 184)
        Me.L_Quotation.Name = "L_Quotation"
        Me.L_Quotation.Size = New System.Drawing.Size(272, 20)
        Me.L_Quotation.TabIndex = 12
        Me.L_Quotation.Text = "(----------)"
        Me.L_Quotation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Notes
        '
        Me.L_Notes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Notes.Location = New System.Drawing.Point(3, 211)
        Me.L_Notes.Name = "L_Notes"
        Me.L_Notes.Size = New System.Drawing.Size(458, 20)
        Me.L_Notes.TabIndex = 14
        Me.L_Notes.Text = "(----------)"
        Me.L_Notes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Notes
        '
        Me.TB_Notes.AcceptsReturn = True
        Me.TB_Notes.AcceptsTab = True
        Me.TB_Notes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Notes.Location = New System.Drawing.Point(4, 233)
        Me.TB_Notes.Multiline = True
        Me.TB_Notes.Name = "TB_Notes"
        Me.TB_Notes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TB_Notes.Size = New System.Drawing.Size(457, 66)
        Me.TB_Notes.TabIndex = 15
        Me.TB_Notes.TabStop = False
        '
        'CB_Account
        '
        Me.CB_Account.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_Account.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Account.FormattingEnabled = True
        Me.CB_Account.Location = New System.Drawing.Point(220, 63)
        Me.CB_Account.MaxDropDownItems = 30
        Me.CB_Account.Name = "CB_Account"
        Me.CB_Account.Size = New System.Drawing.Size(241, 21)
        Me.CB_Account.TabIndex = 6
        '
        'L_Account
        '
        Me.L_Account.AutoEllipsis = True
        Me.L_Account.Location = New System.Drawing.Point(3, 64)
        Me.L_Account.Name = "L_Account"
        Me.L_Account.Size = New System.Drawing.Size(211, 20)
        Me.L_Account.TabIndex = 5
        Me.L_Account.Text = "L_Account"
        Me.L_Account.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_SecurityTarget
        '
        Me.CB_SecurityTarget.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_SecurityTarget.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_SecurityTarget.FormattingEnabled = True
        Me.CB_SecurityTarget.Location = New System.Drawing.Point(220, 33)
        Me.CB_SecurityTarget.MaxDropDownItems = 30
        Me.CB_SecurityTarget.Name = "CB_SecurityTarget"
        Me.CB_SecurityTarget.Size = New System.Drawing.Size(241, 21)
        Me.CB_SecurityTarget.TabIndex = 4
        '
        'L_SecurityTarget
        '
        Me.L_SecurityTarget.AutoEllipsis = True
        Me.L_SecurityTarget.Location = New System.Drawing.Point(3, 34)
        Me.L_SecurityTarget.Name = "L_SecurityTarget"
        Me.L_SecurityTarget.Size = New System.Drawing.Size(211, 20)
        Me.L_SecurityTarget.TabIndex = 3
        Me.L_SecurityTarget.Text = "L_Security"
        Me.L_SecurityTarget.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Date
        '
        Me.L_Date.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Date.Location = New System.Drawing.Point(3, 94)
        Me.L_Date.Name = "L_Date"
        Me.L_Date.Size = New System.Drawing.Size(272, 20)
        Me.L_Date.TabIndex = 7
        Me.L_Date.Text = "(----------)"
        Me.L_Date.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DTP_Date
        '
        Me.DTP_Date.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DTP_Date.CustomFormat = String.Empty
        Me.DTP_Date.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTP_Date.Location = New System.Drawing.Point(281, 93)
        Me.DTP_Date.Name = "DTP_Date"
        Me.DTP_Date.Size = New System.Drawing.Size(130, 20)
        Me.DTP_Date.TabIndex = 8
        '
        'CB_SecuritySource
        '
        Me.CB_SecuritySource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_SecuritySource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_SecuritySource.FormattingEnabled = True
        Me.CB_SecuritySource.Location = New System.Drawing.Point(220, 3)
        Me.CB_SecuritySource.MaxDropDownItems = 30
        Me.CB_SecuritySource.Name = "CB_SecuritySource"
        Me.CB_SecuritySource.Size = New System.Drawing.Size(241, 21)
        Me.CB_SecuritySource.TabIndex = 2
        '
        'L_SecuritySource
        '
        Me.L_SecuritySource.AutoEllipsis = True
        Me.L_SecuritySource.Location = New System.Drawing.Point(3, 4)
        Me.L_SecuritySource.Name = "L_SecuritySource"
        Me.L_SecuritySource.Size = New System.Drawing.Size(211, 20)
        Me.L_SecuritySource.TabIndex = 1
        Me.L_SecuritySource.Text = "L_Security"
        Me.L_SecuritySource.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(269, 0)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(94, 25)
        Me.OK.TabIndex = 13
        Me.OK.Text = "加 變更"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(369, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 14
        Me.Cancel.Text = "放棄"
        '
        'F_TSOConversion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 352)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "XXXXX")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_TSOConversion"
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
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents L_Notes As System.Windows.Forms.Label
    Friend WithEvents TB_Notes As System.Windows.Forms.TextBox
    Friend WithEvents CB_Account As System.Windows.Forms.ComboBox
    Friend WithEvents L_Account As System.Windows.Forms.Label
    Friend WithEvents CB_SecurityTarget As System.Windows.Forms.ComboBox
    Friend WithEvents L_SecurityTarget As System.Windows.Forms.Label
    Friend WithEvents L_Date As System.Windows.Forms.Label
    Friend WithEvents DTP_Date As System.Windows.Forms.DateTimePicker
    Friend WithEvents CB_SecuritySource As System.Windows.Forms.ComboBox
    Friend WithEvents L_SecuritySource As System.Windows.Forms.Label
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents NUD_NbSecurity As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_NbSecurity As System.Windows.Forms.Label
    Friend WithEvents NUD_Quotation As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_Quotation As System.Windows.Forms.Label
    Friend WithEvents L_SecurityTargetLabel As System.Windows.Forms.Label
End Class
