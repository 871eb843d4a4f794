Imports GesFineBdd.BddMod

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Rate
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
        Me.SplitContainer = New System.Windows.Forms.SplitContainer
        Me.AmountInput = New System.Windows.Forms.NumericUpDown
        Me.AmountLabel = New System.Windows.Forms.Label
        Me.DatePicker = New System.Windows.Forms.DateTimePicker
        Me.RateInput = New System.Windows.Forms.NumericUpDown
        Me.RateLabel = New System.Windows.Forms.Label
        Me.DateLabel = New System.Windows.Forms.Label
        Me.OkButton = New System.Windows.Forms.Button
        Me.CancelButton = New System.Windows.Forms.Button
        Me.Help = New System.Windows.Forms.HelpProvider
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer.Panel1.SuspendLayout()
        Me.SplitContainer.Panel2.SuspendLayout()
        Me.SplitContainer.SuspendLayout()
        CType(Me.AmountInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RateInput, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SplitContainer.Panel1.Controls.Add(Me.AmountInput)
        Me.SplitContainer.Panel1.Controls.Add(Me.AmountLabel)
        Me.SplitContainer.Panel1.Controls.Add(Me.DatePicker)
        Me.SplitContainer.Panel1.Controls.Add(Me.RateInput)
        Me.SplitContainer.Panel1.Controls.Add(Me.RateLabel)
        Me.SplitContainer.Panel1.Controls.Add(Me.DateLabel)
        '
        'SplitContainer.Panel2
        '
        Me.SplitContainer.Panel2.Controls.Add(Me.OkButton)
        Me.SplitContainer.Panel2.Controls.Add(Me.CancelButton)
        Me.SplitContainer.Size = New System.Drawing.Size(339, 135)
        Me.SplitContainer.SplitterDistance = 104
        Me.SplitContainer.TabIndex = 2
        '
        'AmountInput
        '
        Me.AmountInput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AmountInput.DecimalPlaces = 2
        Me.AmountInput.Location = New System.Drawing.Point(6, 75)
        Me.AmountInput.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.AmountInput.Name = "NUD_Amount"
        Me.AmountInput.Size = New System.Drawing.Size(135, 20)
        Me.AmountInput.TabIndex = 12
        Me.AmountInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'AmountLabel
        '
        Me.AmountLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AmountLabel.AutoEllipsis = True
        Me.AmountLabel.Location = New System.Drawing.Point(6, 53)
        Me.AmountLabel.Name = "L_Amount"
        Me.AmountLabel.Size = New System.Drawing.Size(323, 20)
        Me.AmountLabel.TabIndex = 11
        Me.AmountLabel.Text = "Montant :"
        Me.AmountLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DatePicker
        '
        Me.DatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DatePicker.Location = New System.Drawing.Point(6, 27)
        Me.DatePicker.Name = "DTP_Date"
        Me.DatePicker.Size = New System.Drawing.Size(120, 20)
        Me.DatePicker.TabIndex = 8
        '
        'RateInput
        '
        Me.RateInput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RateInput.DecimalPlaces = 2
        Me.RateInput.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.RateInput.Location = New System.Drawing.Point(221, 27)
        Me.RateInput.Name = "NUD_Rate"
        Me.RateInput.Size = New System.Drawing.Size(110, 20)
        Me.RateInput.TabIndex = 10
        Me.RateInput.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RateLabel
        '
        Me.RateLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RateLabel.AutoEllipsis = True
        Me.RateLabel.Location = New System.Drawing.Point(221, 5)
        Me.RateLabel.Name = "L_Rate"
        Me.RateLabel.Size = New System.Drawing.Size(111, 20)
        Me.RateLabel.TabIndex = 9
        Me.RateLabel.Text = "Taux"
        Me.RateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateLabel
        '
        Me.DateLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DateLabel.AutoEllipsis = True
        Me.DateLabel.Location = New System.Drawing.Point(6, 5)
        Me.DateLabel.Name = "L_Date"
        Me.DateLabel.Size = New System.Drawing.Size(216, 20)
        Me.DateLabel.TabIndex = 7
        Me.DateLabel.Text = "Date d'ajustement"
        Me.DateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(143, 0)
        Me.OkButton.Name = "OK"
        Me.OkButton.Size = New System.Drawing.Size(94, 25)
        Me.OkButton.TabIndex = 13
        Me.OkButton.Text = "&OK"
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.Location = New System.Drawing.Point(243, 0)
        Me.CancelButton.Name = "Cancel"
        Me.CancelButton.Size = New System.Drawing.Size(94, 25)
        Me.CancelButton.TabIndex = 14
        Me.CancelButton.Text = "A&ppliquer"
        '
        'Help
        '
        Me.Help.HelpNamespace = String.Empty
        '
        'F_Rate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(359, 155)
        Me.Controls.Add(Me.SplitContainer)
        Me.Help.SetHelpKeyword(Me, "SelectAccount/F_Rate.html")
        Me.Help.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_Rate"
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 10)
        Me.Help.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.SplitContainer.Panel1.ResumeLayout(False)
        Me.SplitContainer.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.ResumeLayout(False)
        CType(Me.AmountInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RateInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents AmountInput As System.Windows.Forms.NumericUpDown
    Friend WithEvents AmountLabel As System.Windows.Forms.Label
    Friend WithEvents DatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents RateInput As System.Windows.Forms.NumericUpDown
    Friend WithEvents RateLabel As System.Windows.Forms.Label
    Friend WithEvents DateLabel As System.Windows.Forms.Label
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents Help As System.Windows.Forms.HelpProvider
End Class
