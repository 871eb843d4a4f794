<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Sa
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.L_PeriodUnit = New System.Windows.Forms.Label()
        Me.DTP_DateEnd = New System.Windows.Forms.DateTimePicker()
        Me.L_DateEnd = New System.Windows.Forms.Label()
        Me.DTP_DateBegin = New System.Windows.Forms.DateTimePicker()
        Me.L_DateBegin = New System.Windows.Forms.Label()
        Me.NUD_Period = New System.Windows.Forms.NumericUpDown()
        Me.L_Period = New System.Windows.Forms.Label()
        Me.NUD_Value = New System.Windows.Forms.NumericUpDown()
        Me.L_Value = New System.Windows.Forms.Label()
        Me.CB_Kind = New System.Windows.Forms.ComboBox()
        Me.L_Kind = New System.Windows.Forms.Label()
        Me.CB_Signal = New System.Windows.Forms.ComboBox()
        Me.L_Signal = New System.Windows.Forms.Label()
        Me.OK = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.NUD_Period, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Value, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_PeriodUnit)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DTP_DateEnd)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_DateEnd)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DTP_DateBegin)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_DateBegin)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NUD_Period)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Period)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NUD_Value)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Value)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_Kind)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Kind)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_Signal)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Signal)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.OK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Size = New System.Drawing.Size(364, 232)
        Me.SplitContainer1.SplitterDistance = 201
        Me.SplitContainer1.TabIndex = 2
        '
        'L_PeriodUnit
        '
        Me.L_PeriodUnit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_PeriodUnit.Location = New System.Drawing.Point(107, 124)
        Me.L_PeriodUnit.Name = "L_PeriodUnit"
        Me.L_PeriodUnit.Size = New System.Drawing.Size(253, 20)
        Me.L_PeriodUnit.TabIndex = 9
        Me.L_PeriodUnit.Text = ""
        Me.L_PeriodUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DTP_DateEnd
        '
        Me.DTP_DateEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DTP_DateEnd.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DTP_DateEnd.Location = New System.Drawing.Point(233, 176)
        Me.DTP_DateEnd.Name = "DTP_DateEnd"
        Me.DTP_DateEnd.ShowCheckBox = True
        Me.DTP_DateEnd.Size = New System.Drawing.Size(128, 20)
        Me.DTP_DateEnd.TabIndex = 13
        '
        'L_DateEnd
        '
        Me.L_DateEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_DateEnd.Location = New System.Drawing.Point(233, 153)
        Me.L_DateEnd.Name = "L_DateEnd"
        Me.L_DateEnd.Size = New System.Drawing.Size(128, 20)
        Me.L_DateEnd.TabIndex = 12
        Me.L_DateEnd.Text = ""
        Me.L_DateEnd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DTP_DateBegin
        '
        Me.DTP_DateBegin.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DTP_DateBegin.Location = New System.Drawing.Point(3, 176)
        Me.DTP_DateBegin.Name = "DTP_DateBegin"
        Me.DTP_DateBegin.ShowCheckBox = True
        Me.DTP_DateBegin.Size = New System.Drawing.Size(128, 20)
        Me.DTP_DateBegin.TabIndex = 11
        '
        'L_DateBegin
        '
        Me.L_DateBegin.Location = New System.Drawing.Point(3, 153)
        Me.L_DateBegin.Name = "L_DateBegin"
        Me.L_DateBegin.Size = New System.Drawing.Size(187, 20)
        Me.L_DateBegin.TabIndex = 10
        Me.L_DateBegin.Text = ""
        Me.L_DateBegin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_Period
        '
        Me.NUD_Period.Location = New System.Drawing.Point(3, 125)
        Me.NUD_Period.Maximum = New Decimal(New Integer() {28, 0, 0, 0})
        Me.NUD_Period.Minimum = New Decimal(New Integer() {7, 0, 0, 0})
        Me.NUD_Period.Name = "NUD_Period"
        Me.NUD_Period.Size = New System.Drawing.Size(98, 20)
        Me.NUD_Period.TabIndex = 8
        Me.NUD_Period.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NUD_Period.Value = New Decimal(New Integer() {7, 0, 0, 0})
        '
        'L_Period
        '
        Me.L_Period.Location = New System.Drawing.Point(3, 102)
        Me.L_Period.Name = "L_Period"
        Me.L_Period.Size = New System.Drawing.Size(337, 20)
        Me.L_Period.TabIndex = 7
        Me.L_Period.Text = ""
        Me.L_Period.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_Value
        '
        Me.NUD_Value.DecimalPlaces = 1
        Me.NUD_Value.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NUD_Value.Location = New System.Drawing.Point(3, 74)
        Me.NUD_Value.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_Value.Minimum = New Decimal(New Integer() {-727379968, 232, 0, -2147483648})
        Me.NUD_Value.Name = "NUD_Value"
        Me.NUD_Value.Size = New System.Drawing.Size(98, 20)
        Me.NUD_Value.TabIndex = 6
        Me.NUD_Value.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'L_Value
        '
        Me.L_Value.Location = New System.Drawing.Point(3, 51)
        Me.L_Value.Name = "L_Value"
        Me.L_Value.Size = New System.Drawing.Size(160, 20)
        Me.L_Value.TabIndex = 5
        Me.L_Value.Text = ""
        Me.L_Value.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_Kind
        '
        Me.CB_Kind.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_Kind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Kind.FormattingEnabled = True
        Me.CB_Kind.Location = New System.Drawing.Point(175, 24)
        Me.CB_Kind.Name = "CB_Kind"
        Me.CB_Kind.Size = New System.Drawing.Size(185, 21)
        Me.CB_Kind.TabIndex = 4
        '
        'L_Kind
        '
        Me.L_Kind.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Kind.Location = New System.Drawing.Point(175, 1)
        Me.L_Kind.Name = "L_Kind"
        Me.L_Kind.Size = New System.Drawing.Size(185, 20)
        Me.L_Kind.TabIndex = 3
        Me.L_Kind.Text = ""
        Me.L_Kind.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_Signal
        '
        Me.CB_Signal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Signal.FormattingEnabled = True
        Me.CB_Signal.Location = New System.Drawing.Point(3, 24)
        Me.CB_Signal.Name = "CB_Signal"
        Me.CB_Signal.Size = New System.Drawing.Size(160, 21)
        Me.CB_Signal.TabIndex = 2
        '
        'L_Signal
        '
        Me.L_Signal.Location = New System.Drawing.Point(3, 1)
        Me.L_Signal.Name = "L_Signal"
        Me.L_Signal.Size = New System.Drawing.Size(160, 20)
        Me.L_Signal.TabIndex = 1
        Me.L_Signal.Text = ""
        Me.L_Signal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(169, 0)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(94, 25)
        Me.OK.TabIndex = 1
        Me.OK.Text = ""
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(269, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 2
        Me.Cancel.Text = ""
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = ""
        '
        'F_Sa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 252)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_Sa"
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 10)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.NUD_Period, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Value, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents L_PeriodUnit As System.Windows.Forms.Label
    Friend WithEvents DTP_DateEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents L_DateEnd As System.Windows.Forms.Label
    Friend WithEvents DTP_DateBegin As System.Windows.Forms.DateTimePicker
    Friend WithEvents L_DateBegin As System.Windows.Forms.Label
    Friend WithEvents NUD_Period As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_Period As System.Windows.Forms.Label
    Friend WithEvents NUD_Value As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_Value As System.Windows.Forms.Label
    Friend WithEvents CB_Kind As System.Windows.Forms.ComboBox
    Friend WithEvents L_Kind As System.Windows.Forms.Label
    Friend WithEvents CB_Signal As System.Windows.Forms.ComboBox
    Friend WithEvents L_Signal As System.Windows.Forms.Label
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
End Class
