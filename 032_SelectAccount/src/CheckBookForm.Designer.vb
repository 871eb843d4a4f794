<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CheckBookForm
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.L_DateReceipt = New System.Windows.Forms.Label()
        Me.DTP_DateReceipt = New System.Windows.Forms.DateTimePicker()
        Me.L_NumEnd = New System.Windows.Forms.Label()
        Me.L_NumBegin = New System.Windows.Forms.Label()
        Me.NUD_NumEnd = New System.Windows.Forms.NumericUpDown()
        Me.NUD_NumBegin = New System.Windows.Forms.NumericUpDown()
        Me.CB_Archived = New System.Windows.Forms.CheckBox()
        Me.L_Designation = New System.Windows.Forms.Label()
        Me.TB_CH = New System.Windows.Forms.TextBox()
        Me.OK = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        CType(Me.SplitContainer1,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SplitContainer1.Panel1.SuspendLayout
        Me.SplitContainer1.Panel2.SuspendLayout
        Me.SplitContainer1.SuspendLayout
        CType(Me.NUD_NumEnd,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.NUD_NumBegin,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = String.Empty
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.IsSplitterFixed = true
        Me.SplitContainer1.Location = New System.Drawing.Point(10, 10)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_DateReceipt)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DTP_DateReceipt)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_NumEnd)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_NumBegin)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NUD_NumEnd)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NUD_NumBegin)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_Archived)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Designation)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TB_CH)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.OK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Size = New System.Drawing.Size(324, 212)
        Me.SplitContainer1.SplitterDistance = 181
        Me.SplitContainer1.TabIndex = 2
        '
        'L_DateReceipt
        '
        Me.L_DateReceipt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.L_DateReceipt.Location = New System.Drawing.Point(3, 57)
        Me.L_DateReceipt.Name = "L_DateReceipt"
        Me.L_DateReceipt.Size = New System.Drawing.Size(194, 20)
        Me.L_DateReceipt.TabIndex = 3
        Me.L_DateReceipt.Text = "Date de remise"
        Me.L_DateReceipt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DTP_DateReceipt
        '
        Me.DTP_DateReceipt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.DTP_DateReceipt.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTP_DateReceipt.Location = New System.Drawing.Point(201, 58)
        Me.DTP_DateReceipt.Name = "DTP_DateReceipt"
        Me.DTP_DateReceipt.Size = New System.Drawing.Size(120, 20)
        Me.DTP_DateReceipt.TabIndex = 4
        '
        'L_NumEnd
        '
        Me.L_NumEnd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.L_NumEnd.Location = New System.Drawing.Point(3, 117)
        Me.L_NumEnd.Name = "L_NumEnd"
        Me.L_NumEnd.Size = New System.Drawing.Size(194, 20)
        Me.L_NumEnd.TabIndex = 7
        Me.L_NumEnd.Text = "Numéro de fin"
        Me.L_NumEnd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_NumBegin
        '
        Me.L_NumBegin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.L_NumBegin.Location = New System.Drawing.Point(3, 87)
        Me.L_NumBegin.Name = "L_NumBegin"
        Me.L_NumBegin.Size = New System.Drawing.Size(192, 20)
        Me.L_NumBegin.TabIndex = 5
        Me.L_NumBegin.Text = "Numéro de début"
        Me.L_NumBegin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_NumEnd
        '
        Me.NUD_NumEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.NUD_NumEnd.Location = New System.Drawing.Point(201, 118)
        Me.NUD_NumEnd.Maximum = New Decimal(New Integer() {1000000000, 0, 0, 0})
        Me.NUD_NumEnd.Name = "NUD_NumEnd"
        Me.NUD_NumEnd.Size = New System.Drawing.Size(120, 20)
        Me.NUD_NumEnd.TabIndex = 8
        Me.NUD_NumEnd.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NUD_NumEnd.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NUD_NumBegin
        '
        Me.NUD_NumBegin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.NUD_NumBegin.Location = New System.Drawing.Point(201, 88)
        Me.NUD_NumBegin.Maximum = New Decimal(New Integer() {1000000000, 0, 0, 0})
        Me.NUD_NumBegin.Name = "NUD_NumBegin"
        Me.NUD_NumBegin.Size = New System.Drawing.Size(120, 20)
        Me.NUD_NumBegin.TabIndex = 6
        Me.NUD_NumBegin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NUD_NumBegin.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CB_Archived
        '
        Me.CB_Archived.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.CB_Archived.AutoEllipsis = true
        Me.CB_Archived.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_Archived.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CB_Archived.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_Archived.Location = New System.Drawing.Point(1, 141)
        Me.CB_Archived.Name = "CB_Archived"
        Me.CB_Archived.Size = New System.Drawing.Size(310, 39)
        Me.CB_Archived.TabIndex = 8
        Me.CB_Archived.Text = "Clôturé"
        Me.CB_Archived.UseVisualStyleBackColor = true
        '
        'L_Designation
        '
        Me.L_Designation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.L_Designation.Location = New System.Drawing.Point(3, 3)
        Me.L_Designation.Name = "L_Designation"
        Me.L_Designation.Size = New System.Drawing.Size(318, 20)
        Me.L_Designation.TabIndex = 1
        Me.L_Designation.Text = "Désignation"
        Me.L_Designation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_CH
        '
        Me.TB_CH.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TB_CH.Location = New System.Drawing.Point(3, 25)
        Me.TB_CH.MaxLength = 40
        Me.TB_CH.Name = "TB_CH"
        Me.TB_CH.Size = New System.Drawing.Size(318, 20)
        Me.TB_CH.TabIndex = 2
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(129, 0)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(94, 25)
        Me.OK.TabIndex = 9
        Me.OK.Text = "&OK"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(229, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 10
        Me.Cancel.Text = "&Annuler"
        '
        'CheckBookForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(344, 232)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "Chapter_Account.html#BelsaRa_AccurLink_checkbook")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "CheckBookForm"
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 10)
        Me.HelpProvider.SetShowHelp(Me, true)
        Me.ShowInTaskbar = false
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.SplitContainer1.Panel1.ResumeLayout(false)
        Me.SplitContainer1.Panel1.PerformLayout
        Me.SplitContainer1.Panel2.ResumeLayout(false)
        CType(Me.SplitContainer1,System.ComponentModel.ISupportInitialize).EndInit
        Me.SplitContainer1.ResumeLayout(false)
        CType(Me.NUD_NumEnd,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.NUD_NumBegin,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents L_NumEnd As System.Windows.Forms.Label
    Friend WithEvents L_NumBegin As System.Windows.Forms.Label
    Friend WithEvents NUD_NumEnd As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_NumBegin As System.Windows.Forms.NumericUpDown
    Friend WithEvents CB_Archived As System.Windows.Forms.CheckBox
    Friend WithEvents L_Designation As System.Windows.Forms.Label
    Friend WithEvents TB_CH As System.Windows.Forms.TextBox
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents L_DateReceipt As System.Windows.Forms.Label
    Friend WithEvents DTP_DateReceipt As System.Windows.Forms.DateTimePicker
End Class
