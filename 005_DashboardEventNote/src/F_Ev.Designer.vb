<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Ev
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
        Me.Split_Ev = New System.Windows.Forms.SplitContainer()
        Me.Panel_Ev = New System.Windows.Forms.Panel()
        Me.L_Notification = New System.Windows.Forms.Label()
        Me.NUD_NbDaysForNotification = New System.Windows.Forms.NumericUpDown()
        Me.L_NbDaysForNotification = New System.Windows.Forms.Label()
        Me.CB_Criticality = New System.Windows.Forms.ComboBox()
        Me.L_Criticality = New System.Windows.Forms.Label()
        Me.L_Description = New System.Windows.Forms.Label()
        Me.TB_Description = New System.Windows.Forms.TextBox()
        Me.CB_ActiveEvent = New System.Windows.Forms.CheckBox()
        Me.L_Note = New System.Windows.Forms.Label()
        Me.DTP_DeadLine = New System.Windows.Forms.DateTimePicker()
        Me.L_DeadLine = New System.Windows.Forms.Label()
        Me.L_Wording = New System.Windows.Forms.Label()
        Me.TB_Wording = New System.Windows.Forms.TextBox()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.OK = New System.Windows.Forms.Button()
        Me.L_LastData = New System.Windows.Forms.Label()
        Me.L_Last = New System.Windows.Forms.Label()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        CType(Me.Split_Ev, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split_Ev.Panel1.SuspendLayout()
        Me.Split_Ev.Panel2.SuspendLayout()
        Me.Split_Ev.SuspendLayout()
        Me.Panel_Ev.SuspendLayout()
        CType(Me.NUD_NbDaysForNotification, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Split_Ev
        '
        Me.Split_Ev.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split_Ev.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.Split_Ev.IsSplitterFixed = True
        Me.Split_Ev.Location = New System.Drawing.Point(10, 10)
        Me.Split_Ev.Name = "Split_Ev"
        Me.Split_Ev.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Split_Ev.Panel1
        '
        Me.Split_Ev.Panel1.Controls.Add(Me.Panel_Ev)
        Me.Split_Ev.Panel1.Controls.Add(Me.CB_ActiveEvent)
        Me.Split_Ev.Panel1.Controls.Add(Me.L_Note)
        Me.Split_Ev.Panel1.Controls.Add(Me.DTP_DeadLine)
        Me.Split_Ev.Panel1.Controls.Add(Me.L_DeadLine)
        Me.Split_Ev.Panel1.Controls.Add(Me.L_Wording)
        Me.Split_Ev.Panel1.Controls.Add(Me.TB_Wording)
        Me.Split_Ev.Panel1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
        '
        'Split_Ev.Panel2
        '
        Me.Split_Ev.Panel2.Controls.Add(Me.Cancel)
        Me.Split_Ev.Panel2.Controls.Add(Me.OK)
        Me.Split_Ev.Panel2.Controls.Add(Me.L_LastData)
        Me.Split_Ev.Panel2.Controls.Add(Me.L_Last)
        Me.Split_Ev.Size = New System.Drawing.Size(437, 383)
        Me.Split_Ev.SplitterDistance = 349
        Me.Split_Ev.TabIndex = 3
        '
        'Panel_Ev
        '
        Me.Panel_Ev.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel_Ev.Controls.Add(Me.L_Notification)
        Me.Panel_Ev.Controls.Add(Me.NUD_NbDaysForNotification)
        Me.Panel_Ev.Controls.Add(Me.L_NbDaysForNotification)
        Me.Panel_Ev.Controls.Add(Me.CB_Criticality)
        Me.Panel_Ev.Controls.Add(Me.L_Criticality)
        Me.Panel_Ev.Controls.Add(Me.L_Description)
        Me.Panel_Ev.Controls.Add(Me.TB_Description)
        Me.Panel_Ev.Location = New System.Drawing.Point(0, 125)
        Me.Panel_Ev.Name = "Panel_Ev"
        Me.Panel_Ev.Size = New System.Drawing.Size(434, 223)
        Me.Panel_Ev.TabIndex = 14
        '
        'L_Notification
        '
        Me.L_Notification.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Notification.AutoEllipsis = True
        Me.L_Notification.Location = New System.Drawing.Point(2, 158)
        Me.L_Notification.Name = "L_Notification"
        Me.L_Notification.Size = New System.Drawing.Size(430, 20)
        Me.L_Notification.TabIndex = 20
        Me.L_Notification.Text = "Notifications"
        Me.L_Notification.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_NbDaysForNotification
        '
        Me.NUD_NbDaysForNotification.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_NbDaysForNotification.Location = New System.Drawing.Point(364, 180)
        Me.NUD_NbDaysForNotification.Name = "NUD_NbDaysForNotification"
        Me.NUD_NbDaysForNotification.Size = New System.Drawing.Size(67, 20)
        Me.NUD_NbDaysForNotification.TabIndex = 19
        Me.NUD_NbDaysForNotification.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'L_NbDaysForNotification
        '
        Me.L_NbDaysForNotification.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_NbDaysForNotification.AutoEllipsis = True
        Me.L_NbDaysForNotification.Location = New System.Drawing.Point(15, 179)
        Me.L_NbDaysForNotification.Name = "L_NbDaysForNotification"
        Me.L_NbDaysForNotification.Size = New System.Drawing.Size(343, 35)
        Me.L_NbDaysForNotification.TabIndex = 18
        Me.L_NbDaysForNotification.Text = "I want to be reminded by a popup at the launch of the application (one reminder p" & _
            "er day) if the deadline for the next"
        Me.L_NbDaysForNotification.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_Criticality
        '
        Me.CB_Criticality.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_Criticality.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Criticality.FormattingEnabled = True
        Me.CB_Criticality.Location = New System.Drawing.Point(320, 130)
        Me.CB_Criticality.Name = "CB_Criticality"
        Me.CB_Criticality.Size = New System.Drawing.Size(112, 21)
        Me.CB_Criticality.TabIndex = 17
        '
        'L_Criticality
        '
        Me.L_Criticality.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Criticality.AutoEllipsis = True
        Me.L_Criticality.Location = New System.Drawing.Point(2, 130)
        Me.L_Criticality.Name = "L_Criticality"
        Me.L_Criticality.Size = New System.Drawing.Size(312, 21)
        Me.L_Criticality.TabIndex = 16
        Me.L_Criticality.Text = "Criticality"
        Me.L_Criticality.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Description
        '
        Me.L_Description.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Description.AutoEllipsis = True
        Me.L_Description.Location = New System.Drawing.Point(2, 3)
        Me.L_Description.Name = "L_Description"
        Me.L_Description.Size = New System.Drawing.Size(430, 20)
        Me.L_Description.TabIndex = 14
        Me.L_Description.Text = "Event description"
        Me.L_Description.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Description
        '
        Me.TB_Description.AcceptsReturn = True
        Me.TB_Description.AcceptsTab = True
        Me.TB_Description.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Description.Location = New System.Drawing.Point(1, 25)
        Me.TB_Description.Multiline = True
        Me.TB_Description.Name = "TB_Description"
        Me.TB_Description.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TB_Description.Size = New System.Drawing.Size(430, 93)
        Me.TB_Description.TabIndex = 15
        Me.TB_Description.TabStop = False
        '
        'CB_ActiveEvent
        '
        Me.CB_ActiveEvent.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_ActiveEvent.AutoEllipsis = True
        Me.CB_ActiveEvent.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_ActiveEvent.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CB_ActiveEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_ActiveEvent.Location = New System.Drawing.Point(152, 67)
        Me.CB_ActiveEvent.Name = "CB_ActiveEvent"
        Me.CB_ActiveEvent.Size = New System.Drawing.Size(263, 24)
        Me.CB_ActiveEvent.TabIndex = 5
        Me.CB_ActiveEvent.Text = "Event read"
        Me.CB_ActiveEvent.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_ActiveEvent.UseVisualStyleBackColor = True
        '
        'L_Note
        '
        Me.L_Note.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Note.AutoEllipsis = True
        Me.L_Note.Location = New System.Drawing.Point(2, 93)
        Me.L_Note.Name = "L_Note"
        Me.L_Note.Size = New System.Drawing.Size(430, 29)
        Me.L_Note.TabIndex = 12
        Me.L_Note.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DTP_DeadLine
        '
        Me.DTP_DeadLine.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTP_DeadLine.Location = New System.Drawing.Point(2, 70)
        Me.DTP_DeadLine.Name = "DTP_DeadLine"
        Me.DTP_DeadLine.Size = New System.Drawing.Size(112, 20)
        Me.DTP_DeadLine.TabIndex = 4
        '
        'L_DeadLine
        '
        Me.L_DeadLine.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_DeadLine.AutoEllipsis = True
        Me.L_DeadLine.Location = New System.Drawing.Point(3, 48)
        Me.L_DeadLine.Name = "L_DeadLine"
        Me.L_DeadLine.Size = New System.Drawing.Size(429, 20)
        Me.L_DeadLine.TabIndex = 3
        Me.L_DeadLine.Text = "Date for the event"
        Me.L_DeadLine.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Wording
        '
        Me.L_Wording.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Wording.AutoEllipsis = True
        Me.L_Wording.Location = New System.Drawing.Point(3, 3)
        Me.L_Wording.Name = "L_Wording"
        Me.L_Wording.Size = New System.Drawing.Size(429, 20)
        Me.L_Wording.TabIndex = 1
        Me.L_Wording.Text = "Wording"
        Me.L_Wording.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Wording
        '
        Me.TB_Wording.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Wording.Location = New System.Drawing.Point(2, 25)
        Me.TB_Wording.Name = "TB_Wording"
        Me.TB_Wording.Size = New System.Drawing.Size(430, 20)
        Me.TB_Wording.TabIndex = 2
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(340, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 10
        Me.Cancel.Text = "&Cancel"
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(240, 0)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(94, 25)
        Me.OK.TabIndex = 9
        Me.OK.Text = "&Ok"
        '
        'L_LastData
        '
        Me.L_LastData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_LastData.AutoEllipsis = True
        Me.L_LastData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.L_LastData.Location = New System.Drawing.Point(3, 3)
        Me.L_LastData.Name = "L_LastData"
        Me.L_LastData.Size = New System.Drawing.Size(430, 20)
        Me.L_LastData.TabIndex = 28
        '
        'L_Last
        '
        Me.L_Last.AutoEllipsis = True
        Me.L_Last.Location = New System.Drawing.Point(3, 8)
        Me.L_Last.Name = "L_Last"
        Me.L_Last.Size = New System.Drawing.Size(231, 16)
        Me.L_Last.TabIndex = 27
        Me.L_Last.Text = "Last event saved : "
        Me.L_Last.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = ""
        '
        'F_Ev
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(457, 403)
        Me.Controls.Add(Me.Split_Ev)
        Me.HelpProvider.SetHelpKeyword(Me, "GesFineDashEventNote.chm")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_Ev"
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 10)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Split_Ev.Panel1.ResumeLayout(False)
        Me.Split_Ev.Panel1.PerformLayout()
        Me.Split_Ev.Panel2.ResumeLayout(False)
        CType(Me.Split_Ev, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split_Ev.ResumeLayout(False)
        Me.Panel_Ev.ResumeLayout(False)
        Me.Panel_Ev.PerformLayout()
        CType(Me.NUD_NbDaysForNotification, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Split_Ev As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel_Ev As System.Windows.Forms.Panel
    Friend WithEvents L_Notification As System.Windows.Forms.Label
    Friend WithEvents NUD_NbDaysForNotification As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_NbDaysForNotification As System.Windows.Forms.Label
    Friend WithEvents CB_Criticality As System.Windows.Forms.ComboBox
    Friend WithEvents L_Criticality As System.Windows.Forms.Label
    Friend WithEvents L_Description As System.Windows.Forms.Label
    Friend WithEvents TB_Description As System.Windows.Forms.TextBox
    Friend WithEvents CB_ActiveEvent As System.Windows.Forms.CheckBox
    Friend WithEvents L_Note As System.Windows.Forms.Label
    Friend WithEvents DTP_DeadLine As System.Windows.Forms.DateTimePicker
    Friend WithEvents L_DeadLine As System.Windows.Forms.Label
    Friend WithEvents L_Wording As System.Windows.Forms.Label
    Friend WithEvents TB_Wording As System.Windows.Forms.TextBox
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents L_LastData As System.Windows.Forms.Label
    Friend WithEvents L_Last As System.Windows.Forms.Label
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
End Class
