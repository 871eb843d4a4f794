<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class F_CurV
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.SplitContainer = New System.Windows.Forms.SplitContainer()
        Me.NudValue = New System.Windows.Forms.NumericUpDown()
        Me.ValueLabel = New System.Windows.Forms.Label()
        Me.DatePicker = New System.Windows.Forms.DateTimePicker()
        Me.DateLabel = New System.Windows.Forms.Label()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.LastDataLabel = New System.Windows.Forms.Label()
        Me.LastLabel = New System.Windows.Forms.Label()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer.Panel1.SuspendLayout()
        Me.SplitContainer.Panel2.SuspendLayout()
        Me.SplitContainer.SuspendLayout()
        CType(Me.NudValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer
        '
        Me.SplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer.IsSplitterFixed = True
        Me.SplitContainer.Location = New System.Drawing.Point(10, 10)
        Me.SplitContainer.Name = "SplitContainer1"
        Me.SplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer.Panel1
        '
        Me.SplitContainer.Panel1.Controls.Add(Me.NudValue)
        Me.SplitContainer.Panel1.Controls.Add(Me.ValueLabel)
        Me.SplitContainer.Panel1.Controls.Add(Me.DatePicker)
        Me.SplitContainer.Panel1.Controls.Add(Me.DateLabel)
        '
        'SplitContainer.Panel2
        '
        Me.SplitContainer.Panel2.Controls.Add(Me.CancelButton)
        Me.SplitContainer.Panel2.Controls.Add(Me.OkButton)
        Me.SplitContainer.Panel2.Controls.Add(Me.LastDataLabel)
        Me.SplitContainer.Panel2.Controls.Add(Me.LastLabel)
        Me.SplitContainer.Size = New System.Drawing.Size(427, 110)
        Me.SplitContainer.SplitterDistance = 79
        Me.SplitContainer.TabIndex = 5
        '
        'NudValue
        '
        Me.NudValue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NudValue.DecimalPlaces = 2
        Me.NudValue.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NudValue.Location = New System.Drawing.Point(264, 33)
        Me.NudValue.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NudValue.Name = "NUD_Value"
        Me.NudValue.Size = New System.Drawing.Size(120, 20)
        Me.NudValue.TabIndex = 4
        Me.NudValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NudValue.ThousandsSeparator = True
        '
        'ValueLabel
        '
        Me.ValueLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ValueLabel.Location = New System.Drawing.Point(4, 34)
        Me.ValueLabel.Name = "L_Value"
        Me.ValueLabel.Size = New System.Drawing.Size(259, 36)
        Me.ValueLabel.TabIndex = 3
        Me.ValueLabel.Text = "Value :"
        '
        'DatePicker
        '
        Me.DatePicker.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DatePicker.Location = New System.Drawing.Point(264, 3)
        Me.DatePicker.Name = "DTP_Date"
        Me.DatePicker.Size = New System.Drawing.Size(120, 20)
        Me.DatePicker.TabIndex = 2
        '
        'DateLabel
        '
        Me.DateLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DateLabel.Location = New System.Drawing.Point(4, 4)
        Me.DateLabel.Name = "L_Date"
        Me.DateLabel.Size = New System.Drawing.Size(259, 20)
        Me.DateLabel.TabIndex = 1
        Me.DateLabel.Text = "Date :"
        Me.DateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.Location = New System.Drawing.Point(332, 0)
        Me.CancelButton.Name = "Cancel"
        Me.CancelButton.Size = New System.Drawing.Size(94, 25)
        Me.CancelButton.TabIndex = 24
        Me.CancelButton.Text = "&Cancel"
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(232, 0)
        Me.OkButton.Name = "OK"
        Me.OkButton.Size = New System.Drawing.Size(94, 25)
        Me.OkButton.TabIndex = 23
        Me.OkButton.Text = "&OK"
        '
        'LastDataLabel
        '
        Me.LastDataLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LastDataLabel.AutoEllipsis = True
        Me.LastDataLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LastDataLabel.Location = New System.Drawing.Point(10, 4)
        Me.LastDataLabel.Name = "L_LastData"
        Me.LastDataLabel.Size = New System.Drawing.Size(414, 20)
        Me.LastDataLabel.TabIndex = 28
        '
        'LastLabel
        '
        Me.LastLabel.AutoEllipsis = True
        Me.LastLabel.Location = New System.Drawing.Point(5, 8)
        Me.LastLabel.Name = "L_Last"
        Me.LastLabel.Size = New System.Drawing.Size(355, 16)
        Me.LastLabel.TabIndex = 27
        Me.LastLabel.Text = "Last data :"
        Me.LastLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = "null"
        '
        'F_CurV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(447, 130)
        Me.Controls.Add(Me.SplitContainer)
        Me.HelpProvider.SetHelpKeyword(Me, "CurV.htm")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_CurV"
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 10)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.SplitContainer.Panel1.ResumeLayout(False)
        Me.SplitContainer.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.ResumeLayout(False)
        CType(Me.NudValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents NudValue As System.Windows.Forms.NumericUpDown
    Friend WithEvents ValueLabel As System.Windows.Forms.Label
    Friend WithEvents DatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateLabel As System.Windows.Forms.Label
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents LastDataLabel As System.Windows.Forms.Label
    Friend WithEvents LastLabel As System.Windows.Forms.Label
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
End Class
