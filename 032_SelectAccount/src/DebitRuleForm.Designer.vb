<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DebitRuleForm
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
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.LPeriodOfConsideration = New System.Windows.Forms.Label()
        Me.NudPeriodOfConsideration = New System.Windows.Forms.NumericUpDown()
        Me.CbWorkingDayDebit = New System.Windows.Forms.CheckBox()
        Me.LDebitDay = New System.Windows.Forms.Label()
        Me.LFixedDay = New System.Windows.Forms.Label()
        Me.NudDebitDay = New System.Windows.Forms.NumericUpDown()
        Me.NudFixedDay = New System.Windows.Forms.NumericUpDown()
        Me.CbArchived = New System.Windows.Forms.CheckBox()
        Me.LDesignation = New System.Windows.Forms.Label()
        Me.CbDeferredDebit = New System.Windows.Forms.CheckBox()
        Me.TbCb = New System.Windows.Forms.TextBox()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.NudPeriodOfConsideration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudDebitDay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudFixedDay, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.LPeriodOfConsideration)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NudPeriodOfConsideration)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CbWorkingDayDebit)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LDebitDay)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LFixedDay)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NudDebitDay)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NudFixedDay)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CbArchived)
        Me.SplitContainer1.Panel1.Controls.Add(Me.LDesignation)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CbDeferredDebit)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TbCb)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.OkButton)
        Me.SplitContainer1.Panel2.Controls.Add(Me.CancelButton)
        Me.SplitContainer1.Size = New System.Drawing.Size(319, 277)
        Me.SplitContainer1.SplitterDistance = 246
        Me.SplitContainer1.TabIndex = 1
        '
        'LPeriodOfConsideration
        '
        Me.LPeriodOfConsideration.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LPeriodOfConsideration.Location = New System.Drawing.Point(2, 83)
        Me.LPeriodOfConsideration.Name = "L_PeriodOfConsideration"
        Me.LPeriodOfConsideration.Size = New System.Drawing.Size(189, 20)
        Me.LPeriodOfConsideration.TabIndex = 4
        Me.LPeriodOfConsideration.Text = "Période de prise en compte "
        Me.LPeriodOfConsideration.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NudPeriodOfConsideration
        '
        Me.NudPeriodOfConsideration.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NudPeriodOfConsideration.Location = New System.Drawing.Point(198, 83)
        Me.NudPeriodOfConsideration.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.NudPeriodOfConsideration.Name = "NUD_PeriodOfConsideration"
        Me.NudPeriodOfConsideration.Size = New System.Drawing.Size(118, 20)
        Me.NudPeriodOfConsideration.TabIndex = 5
        Me.NudPeriodOfConsideration.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CbWorkingDayDebit
        '
        Me.CbWorkingDayDebit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbWorkingDayDebit.AutoEllipsis = True
        Me.CbWorkingDayDebit.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CbWorkingDayDebit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CbWorkingDayDebit.Location = New System.Drawing.Point(1, 53)
        Me.CbWorkingDayDebit.Name = "CB_WorkingDayDebit"
        Me.CbWorkingDayDebit.Size = New System.Drawing.Size(305, 24)
        Me.CbWorkingDayDebit.TabIndex = 3
        Me.CbWorkingDayDebit.Text = "Prélèvement jour ouvrés"
        Me.CbWorkingDayDebit.UseVisualStyleBackColor = True
        '
        'LDebitDay
        '
        Me.LDebitDay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LDebitDay.Location = New System.Drawing.Point(2, 176)
        Me.LDebitDay.Name = "L_DebitDay"
        Me.LDebitDay.Size = New System.Drawing.Size(189, 20)
        Me.LDebitDay.TabIndex = 9
        Me.LDebitDay.Text = "Prélever le jour "
        Me.LDebitDay.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LFixedDay
        '
        Me.LFixedDay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LFixedDay.Location = New System.Drawing.Point(2, 146)
        Me.LFixedDay.Name = "L_FixedDay"
        Me.LFixedDay.Size = New System.Drawing.Size(189, 20)
        Me.LFixedDay.TabIndex = 7
        Me.LFixedDay.Text = ""
        Me.LFixedDay.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NudDebitDay
        '
        Me.NudDebitDay.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NudDebitDay.Location = New System.Drawing.Point(198, 176)
        Me.NudDebitDay.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.NudDebitDay.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NudDebitDay.Name = "NUD_DebitDay"
        Me.NudDebitDay.Size = New System.Drawing.Size(118, 20)
        Me.NudDebitDay.TabIndex = 10
        Me.NudDebitDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NudDebitDay.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NudFixedDay
        '
        Me.NudFixedDay.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NudFixedDay.Location = New System.Drawing.Point(198, 146)
        Me.NudFixedDay.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.NudFixedDay.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NudFixedDay.Name = "NUD_FixedDay"
        Me.NudFixedDay.Size = New System.Drawing.Size(118, 20)
        Me.NudFixedDay.TabIndex = 8
        Me.NudFixedDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NudFixedDay.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CbArchived
        '
        Me.CbArchived.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbArchived.AutoEllipsis = True
        Me.CbArchived.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CbArchived.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CbArchived.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CbArchived.Location = New System.Drawing.Point(1, 205)
        Me.CbArchived.Name = "CB_Archived"
        Me.CbArchived.Size = New System.Drawing.Size(305, 39)
        Me.CbArchived.TabIndex = 11
        Me.CbArchived.Text = "Archivé"
        Me.CbArchived.UseVisualStyleBackColor = True
        '
        'LDesignation
        '
        Me.LDesignation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LDesignation.Location = New System.Drawing.Point(3, 3)
        Me.LDesignation.Name = "L_Designation"
        Me.LDesignation.Size = New System.Drawing.Size(313, 20)
        Me.LDesignation.TabIndex = 1
        Me.LDesignation.Text = "Désignation"
        Me.LDesignation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CbDeferredDebit
        '
        Me.CbDeferredDebit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CbDeferredDebit.AutoEllipsis = True
        Me.CbDeferredDebit.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CbDeferredDebit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CbDeferredDebit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CbDeferredDebit.Location = New System.Drawing.Point(1, 116)
        Me.CbDeferredDebit.Name = "CB_DeferredDebit"
        Me.CbDeferredDebit.Size = New System.Drawing.Size(305, 24)
        Me.CbDeferredDebit.TabIndex = 6
        Me.CbDeferredDebit.Text = "Prélèvement différé"
        Me.CbDeferredDebit.UseVisualStyleBackColor = True
        '
        'TbCb
        '
        Me.TbCb.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TbCb.Location = New System.Drawing.Point(3, 25)
        Me.TbCb.MaxLength = 40
        Me.TbCb.Name = "TB_CB"
        Me.TbCb.Size = New System.Drawing.Size(313, 20)
        Me.TbCb.TabIndex = 2
        '
        'OkButton
        '
        Me.OkButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton.Location = New System.Drawing.Point(124, 0)
        Me.OkButton.Name = "OK"
        Me.OkButton.Size = New System.Drawing.Size(94, 25)
        Me.OkButton.TabIndex = 9
        Me.OkButton.Text = "Button1"
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.Location = New System.Drawing.Point(224, 0)
        Me.CancelButton.Name = "Cancel"
        Me.CancelButton.Size = New System.Drawing.Size(94, 25)
        Me.CancelButton.TabIndex = 10
        Me.CancelButton.Text = ""
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = String.Empty
        '
        'DebitRuleForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(339, 297)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, ".htm")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_CB"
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
        CType(Me.NudPeriodOfConsideration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudDebitDay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudFixedDay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents LDebitDay As System.Windows.Forms.Label
    Friend WithEvents LFixedDay As System.Windows.Forms.Label
    Friend WithEvents NudDebitDay As System.Windows.Forms.NumericUpDown
    Friend WithEvents NudFixedDay As System.Windows.Forms.NumericUpDown
    Friend WithEvents CbArchived As System.Windows.Forms.CheckBox
    Friend WithEvents LDesignation As System.Windows.Forms.Label
    Friend WithEvents CbDeferredDebit As System.Windows.Forms.CheckBox
    Friend WithEvents TbCb As System.Windows.Forms.TextBox
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents CbWorkingDayDebit As System.Windows.Forms.CheckBox
    Friend WithEvents LPeriodOfConsideration As System.Windows.Forms.Label
    Friend WithEvents NudPeriodOfConsideration As System.Windows.Forms.NumericUpDown
End Class
