<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_CG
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

    'التعليقات: الإجراء التالي ضروري لمصمم Windows Form
    'يمكن تعديله باستخدام مصمم Windows Form.  
    'لا يمكن تعديله باستخدام محرر التعليمات البرمجية.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.L_Charges = New System.Windows.Forms.Label
        Me.L_Perfo = New System.Windows.Forms.Label
        Me.L_RateBuying = New System.Windows.Forms.Label
        Me.L_Price = New System.Windows.Forms.Label
        Me.NUD_RateBuying = New System.Windows.Forms.NumericUpDown
        Me.TB_PriceBuyingToGain0 = New System.Windows.Forms.TextBox
        Me.L_RateSale = New System.Windows.Forms.Label
        Me.TB_Gain = New System.Windows.Forms.TextBox
        Me.NUD_RateSale = New System.Windows.Forms.NumericUpDown
        Me.L_PriceBuyingToGain0 = New System.Windows.Forms.Label
        Me.L_Tax = New System.Windows.Forms.Label
        Me.L_Gain = New System.Windows.Forms.Label
        Me.L_RateTax = New System.Windows.Forms.Label
        Me.NUD_PriceBuying2 = New System.Windows.Forms.NumericUpDown
        Me.NUD_RateTax = New System.Windows.Forms.NumericUpDown
        Me.L_PriceBuying2 = New System.Windows.Forms.Label
        Me.L_PriceBuying1 = New System.Windows.Forms.Label
        Me.NUD_PriceSale = New System.Windows.Forms.NumericUpDown
        Me.NUD_PriceBuying1 = New System.Windows.Forms.NumericUpDown
        Me.L_PriceSale = New System.Windows.Forms.Label
        Me.GB_Threshold = New System.Windows.Forms.GroupBox
        Me.RB_ThresholdSup = New System.Windows.Forms.RadioButton
        Me.RB_ThresholdInf = New System.Windows.Forms.RadioButton
        Me.Cancel = New System.Windows.Forms.Button
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.NUD_RateBuying, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_RateSale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_PriceBuying2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_RateTax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_PriceSale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_PriceBuying1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_Threshold.SuspendLayout()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GB_Threshold)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Size = New System.Drawing.Size(562, 302)
        Me.SplitContainer1.SplitterDistance = 271
        Me.SplitContainer1.TabIndex = 3
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.L_Charges)
        Me.Panel1.Controls.Add(Me.L_Perfo)
        Me.Panel1.Controls.Add(Me.L_RateBuying)
        Me.Panel1.Controls.Add(Me.L_Price)
        Me.Panel1.Controls.Add(Me.NUD_RateBuying)
        Me.Panel1.Controls.Add(Me.TB_PriceBuyingToGain0)
        Me.Panel1.Controls.Add(Me.L_RateSale)
        Me.Panel1.Controls.Add(Me.TB_Gain)
        Me.Panel1.Controls.Add(Me.NUD_RateSale)
        Me.Panel1.Controls.Add(Me.L_PriceBuyingToGain0)
        Me.Panel1.Controls.Add(Me.L_Tax)
        Me.Panel1.Controls.Add(Me.L_Gain)
        Me.Panel1.Controls.Add(Me.L_RateTax)
        Me.Panel1.Controls.Add(Me.NUD_PriceBuying2)
        Me.Panel1.Controls.Add(Me.NUD_RateTax)
        Me.Panel1.Controls.Add(Me.L_PriceBuying2)
        Me.Panel1.Controls.Add(Me.L_PriceBuying1)
        Me.Panel1.Controls.Add(Me.NUD_PriceSale)
        Me.Panel1.Controls.Add(Me.NUD_PriceBuying1)
        Me.Panel1.Controls.Add(Me.L_PriceSale)
        Me.Panel1.Location = New System.Drawing.Point(3, 69)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(556, 196)
        Me.Panel1.TabIndex = 24
        '
        'L_Charges
        '
        Me.L_Charges.AutoEllipsis = True
        Me.L_Charges.AutoSize = True
        Me.L_Charges.Location = New System.Drawing.Point(3, 8)
        Me.L_Charges.Name = "L_Charges"
        Me.L_Charges.Size = New System.Drawing.Size(63, 13)
        Me.L_Charges.TabIndex = 4
        Me.L_Charges.Text = "L_Charges"
        '
        'L_Perfo
        '
        Me.L_Perfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Perfo.AutoEllipsis = True
        Me.L_Perfo.AutoSize = True
        Me.L_Perfo.Location = New System.Drawing.Point(368, 96)
        Me.L_Perfo.Name = "L_Perfo"
        Me.L_Perfo.Size = New System.Drawing.Size(67, 13)
        Me.L_Perfo.TabIndex = 23
        Me.L_Perfo.Text = "L_Perfo In %"
        '
        'L_RateBuying
        '
        Me.L_RateBuying.AutoEllipsis = True
        Me.L_RateBuying.Location = New System.Drawing.Point(3, 28)
        Me.L_RateBuying.Name = "L_RateBuying"
        Me.L_RateBuying.Size = New System.Drawing.Size(106, 20)
        Me.L_RateBuying.TabIndex = 5
        Me.L_RateBuying.Text = "L_RateBuying In %"
        Me.L_RateBuying.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'L_Price
        '
        Me.L_Price.AutoEllipsis = True
        Me.L_Price.AutoSize = True
        Me.L_Price.Location = New System.Drawing.Point(3, 96)
        Me.L_Price.Name = "L_Price"
        Me.L_Price.Size = New System.Drawing.Size(36, 13)
        Me.L_Price.TabIndex = 22
        Me.L_Price.Text = "L_Price"
        '
        'NUD_RateBuying
        '
        Me.NUD_RateBuying.DecimalPlaces = 2
        Me.NUD_RateBuying.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NUD_RateBuying.Location = New System.Drawing.Point(115, 28)
        Me.NUD_RateBuying.Name = "NUD_RateBuying"
        Me.NUD_RateBuying.Size = New System.Drawing.Size(94, 20)
        Me.NUD_RateBuying.TabIndex = 6
        Me.NUD_RateBuying.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TB_PriceBuyingToGain0
        '
        Me.TB_PriceBuyingToGain0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_PriceBuyingToGain0.Location = New System.Drawing.Point(450, 170)
        Me.TB_PriceBuyingToGain0.Name = "TB_PriceBuyingToGain0"
        Me.TB_PriceBuyingToGain0.ReadOnly = True
        Me.TB_PriceBuyingToGain0.Size = New System.Drawing.Size(94, 20)
        Me.TB_PriceBuyingToGain0.TabIndex = 21
        Me.TB_PriceBuyingToGain0.TabStop = False
        Me.TB_PriceBuyingToGain0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'L_RateSale
        '
        Me.L_RateSale.AutoEllipsis = True
        Me.L_RateSale.Location = New System.Drawing.Point(3, 56)
        Me.L_RateSale.Name = "L_RateSale"
        Me.L_RateSale.Size = New System.Drawing.Size(106, 20)
        Me.L_RateSale.TabIndex = 7
        Me.L_RateSale.Text = "L_RateSale In %"
        Me.L_RateSale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TB_Gain
        '
        Me.TB_Gain.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Gain.Location = New System.Drawing.Point(450, 143)
        Me.TB_Gain.Name = "TB_Gain"
        Me.TB_Gain.ReadOnly = True
        Me.TB_Gain.Size = New System.Drawing.Size(94, 20)
        Me.TB_Gain.TabIndex = 19
        Me.TB_Gain.TabStop = False
        Me.TB_Gain.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NUD_RateSale
        '
        Me.NUD_RateSale.DecimalPlaces = 2
        Me.NUD_RateSale.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NUD_RateSale.Location = New System.Drawing.Point(115, 56)
        Me.NUD_RateSale.Name = "NUD_RateSale"
        Me.NUD_RateSale.Size = New System.Drawing.Size(94, 20)
        Me.NUD_RateSale.TabIndex = 8
        Me.NUD_RateSale.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'L_PriceBuyingToGain0
        '
        Me.L_PriceBuyingToGain0.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_PriceBuyingToGain0.AutoEllipsis = True
        Me.L_PriceBuyingToGain0.Location = New System.Drawing.Point(215, 170)
        Me.L_PriceBuyingToGain0.Name = "L_PriceBuyingToGain0"
        Me.L_PriceBuyingToGain0.Size = New System.Drawing.Size(229, 20)
        Me.L_PriceBuyingToGain0.TabIndex = 20
        Me.L_PriceBuyingToGain0.Text = "L_PriceBuyingToGain0 In ?"
        Me.L_PriceBuyingToGain0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'L_Tax
        '
        Me.L_Tax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Tax.AutoEllipsis = True
        Me.L_Tax.AutoSize = True
        Me.L_Tax.Location = New System.Drawing.Point(368, 8)
        Me.L_Tax.Name = "L_Tax"
        Me.L_Tax.Size = New System.Drawing.Size(42, 13)
        Me.L_Tax.TabIndex = 9
        Me.L_Tax.Text = "L_Tax"
        '
        'L_Gain
        '
        Me.L_Gain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Gain.AutoEllipsis = True
        Me.L_Gain.Location = New System.Drawing.Point(215, 143)
        Me.L_Gain.Name = "L_Gain"
        Me.L_Gain.Size = New System.Drawing.Size(229, 20)
        Me.L_Gain.TabIndex = 18
        Me.L_Gain.Text = "L_Gain In ?"
        Me.L_Gain.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'L_RateTax
        '
        Me.L_RateTax.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_RateTax.AutoEllipsis = True
        Me.L_RateTax.Location = New System.Drawing.Point(215, 28)
        Me.L_RateTax.Name = "L_RateTax"
        Me.L_RateTax.Size = New System.Drawing.Size(229, 20)
        Me.L_RateTax.TabIndex = 10
        Me.L_RateTax.Text = "L_RateTax In %"
        Me.L_RateTax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NUD_PriceBuying2
        '
        Me.NUD_PriceBuying2.DecimalPlaces = 2
        Me.NUD_PriceBuying2.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NUD_PriceBuying2.Location = New System.Drawing.Point(115, 170)
        Me.NUD_PriceBuying2.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_PriceBuying2.Minimum = New Decimal(New Integer() {-727379968, 232, 0, -2147483648})
        Me.NUD_PriceBuying2.Name = "NUD_PriceBuying2"
        Me.NUD_PriceBuying2.Size = New System.Drawing.Size(94, 20)
        Me.NUD_PriceBuying2.TabIndex = 17
        Me.NUD_PriceBuying2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_PriceBuying2.ThousandsSeparator = True
        '
        'NUD_RateTax
        '
        Me.NUD_RateTax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_RateTax.DecimalPlaces = 2
        Me.NUD_RateTax.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NUD_RateTax.Location = New System.Drawing.Point(450, 28)
        Me.NUD_RateTax.Name = "NUD_RateTax"
        Me.NUD_RateTax.Size = New System.Drawing.Size(94, 20)
        Me.NUD_RateTax.TabIndex = 11
        Me.NUD_RateTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'L_PriceBuying2
        '
        Me.L_PriceBuying2.AutoEllipsis = True
        Me.L_PriceBuying2.Location = New System.Drawing.Point(3, 170)
        Me.L_PriceBuying2.Name = "L_PriceBuying2"
        Me.L_PriceBuying2.Size = New System.Drawing.Size(106, 20)
        Me.L_PriceBuying2.TabIndex = 16
        Me.L_PriceBuying2.Text = "L_PriceBuying2 In ?"
        Me.L_PriceBuying2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'L_PriceBuying1
        '
        Me.L_PriceBuying1.AutoEllipsis = True
        Me.L_PriceBuying1.Location = New System.Drawing.Point(3, 116)
        Me.L_PriceBuying1.Name = "L_PriceBuying1"
        Me.L_PriceBuying1.Size = New System.Drawing.Size(106, 20)
        Me.L_PriceBuying1.TabIndex = 12
        Me.L_PriceBuying1.Text = "L_PriceBuying1 In ?"
        Me.L_PriceBuying1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NUD_PriceSale
        '
        Me.NUD_PriceSale.DecimalPlaces = 2
        Me.NUD_PriceSale.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NUD_PriceSale.Location = New System.Drawing.Point(115, 143)
        Me.NUD_PriceSale.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_PriceSale.Name = "NUD_PriceSale"
        Me.NUD_PriceSale.Size = New System.Drawing.Size(94, 20)
        Me.NUD_PriceSale.TabIndex = 15
        Me.NUD_PriceSale.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_PriceSale.ThousandsSeparator = True
        '
        'NUD_PriceBuying1
        '
        Me.NUD_PriceBuying1.DecimalPlaces = 2
        Me.NUD_PriceBuying1.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NUD_PriceBuying1.Location = New System.Drawing.Point(115, 116)
        Me.NUD_PriceBuying1.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_PriceBuying1.Minimum = New Decimal(New Integer() {-727379968, 232, 0, -2147483648})
        Me.NUD_PriceBuying1.Name = "NUD_PriceBuying1"
        Me.NUD_PriceBuying1.Size = New System.Drawing.Size(94, 20)
        Me.NUD_PriceBuying1.TabIndex = 13
        Me.NUD_PriceBuying1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_PriceBuying1.ThousandsSeparator = True
        '
        'L_PriceSale
        '
        Me.L_PriceSale.AutoEllipsis = True
        Me.L_PriceSale.Location = New System.Drawing.Point(3, 143)
        Me.L_PriceSale.Name = "L_PriceSale"
        Me.L_PriceSale.Size = New System.Drawing.Size(106, 20)
        Me.L_PriceSale.TabIndex = 14
        Me.L_PriceSale.Text = "L_PriceSale In ?"
        Me.L_PriceSale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GB_Threshold
        '
        Me.GB_Threshold.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_Threshold.Controls.Add(Me.RB_ThresholdSup)
        Me.GB_Threshold.Controls.Add(Me.RB_ThresholdInf)
        Me.GB_Threshold.Location = New System.Drawing.Point(3, 3)
        Me.GB_Threshold.Name = "GB_Threshold"
        Me.GB_Threshold.Size = New System.Drawing.Size(556, 54)
        Me.GB_Threshold.TabIndex = 1
        Me.GB_Threshold.TabStop = False
        Me.GB_Threshold.Text = "GB_Threshold"
        '
        'RB_ThresholdSup
        '
        Me.RB_ThresholdSup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RB_ThresholdSup.AutoSize = True
        Me.RB_ThresholdSup.Location = New System.Drawing.Point(265, 23)
        Me.RB_ThresholdSup.Name = "RB_ThresholdSup"
        Me.RB_ThresholdSup.Size = New System.Drawing.Size(130, 17)
        Me.RB_ThresholdSup.TabIndex = 3
        Me.RB_ThresholdSup.TabStop = True
        Me.RB_ThresholdSup.Text = "RB_ThresholdSup"
        Me.RB_ThresholdSup.UseVisualStyleBackColor = True
        '
        'RB_ThresholdInf
        '
        Me.RB_ThresholdInf.AutoSize = True
        Me.RB_ThresholdInf.Location = New System.Drawing.Point(27, 23)
        Me.RB_ThresholdInf.Name = "RB_ThresholdInf"
        Me.RB_ThresholdInf.Size = New System.Drawing.Size(142, 17)
        Me.RB_ThresholdInf.TabIndex = 2
        Me.RB_ThresholdInf.TabStop = True
        Me.RB_ThresholdInf.Text = "RB_ThresholdInf"
        Me.RB_ThresholdInf.UseVisualStyleBackColor = True
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(467, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 12
        Me.Cancel.Text = "OK_Cancel"
        '
        'F_CG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(582, 322)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "GesFine.chm::/MainOBJ_CalculGain.htm")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_CG"
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 10)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.NUD_RateBuying, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_RateSale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_PriceBuying2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_RateTax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_PriceSale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_PriceBuying1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_Threshold.ResumeLayout(False)
        Me.GB_Threshold.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents L_Charges As System.Windows.Forms.Label
    Friend WithEvents L_Perfo As System.Windows.Forms.Label
    Friend WithEvents L_RateBuying As System.Windows.Forms.Label
    Friend WithEvents L_Price As System.Windows.Forms.Label
    Friend WithEvents NUD_RateBuying As System.Windows.Forms.NumericUpDown
    Friend WithEvents TB_PriceBuyingToGain0 As System.Windows.Forms.TextBox
    Friend WithEvents L_RateSale As System.Windows.Forms.Label
    Friend WithEvents TB_Gain As System.Windows.Forms.TextBox
    Friend WithEvents NUD_RateSale As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_PriceBuyingToGain0 As System.Windows.Forms.Label
    Friend WithEvents L_Tax As System.Windows.Forms.Label
    Friend WithEvents L_Gain As System.Windows.Forms.Label
    Friend WithEvents L_RateTax As System.Windows.Forms.Label
    Friend WithEvents NUD_PriceBuying2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_RateTax As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_PriceBuying2 As System.Windows.Forms.Label
    Friend WithEvents L_PriceBuying1 As System.Windows.Forms.Label
    Friend WithEvents NUD_PriceSale As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_PriceBuying1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_PriceSale As System.Windows.Forms.Label
    Friend WithEvents GB_Threshold As System.Windows.Forms.GroupBox
    Friend WithEvents RB_ThresholdSup As System.Windows.Forms.RadioButton
    Friend WithEvents RB_ThresholdInf As System.Windows.Forms.RadioButton
    Friend WithEvents Cancel As System.Windows.Forms.Button
End Class
