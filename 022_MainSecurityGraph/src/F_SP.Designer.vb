<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_SP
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
        Me.NUD_Volume = New System.Windows.Forms.NumericUpDown()
        Me.L_Volume = New System.Windows.Forms.Label()
        Me.NUD_Closing = New System.Windows.Forms.NumericUpDown()
        Me.L_Closing = New System.Windows.Forms.Label()
        Me.NUD_Lower = New System.Windows.Forms.NumericUpDown()
        Me.L_Lower = New System.Windows.Forms.Label()
        Me.NUD_Higher = New System.Windows.Forms.NumericUpDown()
        Me.L_Higher = New System.Windows.Forms.Label()
        Me.NUD_Opening = New System.Windows.Forms.NumericUpDown()
        Me.L_Opening = New System.Windows.Forms.Label()
        Me.DTP_Date = New System.Windows.Forms.DateTimePicker()
        Me.L_Date = New System.Windows.Forms.Label()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.OK = New System.Windows.Forms.Button()
        Me.L_LastData = New System.Windows.Forms.Label()
        Me.L_Last = New System.Windows.Forms.Label()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.NUD_Volume, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Closing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Lower, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Higher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Opening, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.NUD_Volume)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Volume)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NUD_Closing)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Closing)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NUD_Lower)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Lower)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NUD_Higher)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Higher)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NUD_Opening)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Opening)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DTP_Date)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Date)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.OK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.L_LastData)
        Me.SplitContainer1.Panel2.Controls.Add(Me.L_Last)
        Me.SplitContainer1.Size = New System.Drawing.Size(394, 216)
        Me.SplitContainer1.SplitterDistance = 185
        Me.SplitContainer1.TabIndex = 4
        '
        'NUD_Volume
        '
        Me.NUD_Volume.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_Volume.Location = New System.Drawing.Point(223, 153)
        Me.NUD_Volume.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_Volume.Name = "NUD_Volume"
        Me.NUD_Volume.Size = New System.Drawing.Size(128, 20)
        Me.NUD_Volume.TabIndex = 12
        Me.NUD_Volume.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Volume.ThousandsSeparator = True
        '
        'L_Volume
        '
        Me.L_Volume.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Volume.Location = New System.Drawing.Point(4, 154)
        Me.L_Volume.Name = "L_Volume"
        Me.L_Volume.Size = New System.Drawing.Size(213, 20)
        Me.L_Volume.TabIndex = 11
        Me.L_Volume.Text = "Volume :"
        Me.L_Volume.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_Closing
        '
        Me.NUD_Closing.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_Closing.DecimalPlaces = 2
        Me.NUD_Closing.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NUD_Closing.Location = New System.Drawing.Point(223, 123)
        Me.NUD_Closing.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_Closing.Name = "NUD_Closing"
        Me.NUD_Closing.Size = New System.Drawing.Size(128, 20)
        Me.NUD_Closing.TabIndex = 10
        Me.NUD_Closing.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Closing.ThousandsSeparator = True
        '
        'L_Closing
        '
        Me.L_Closing.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Closing.Location = New System.Drawing.Point(4, 124)
        Me.L_Closing.Name = "L_Closing"
        Me.L_Closing.Size = New System.Drawing.Size(213, 20)
        Me.L_Closing.TabIndex = 9
        Me.L_Closing.Text = "Clôture :"
        Me.L_Closing.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_Lower
        '
        Me.NUD_Lower.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_Lower.DecimalPlaces = 2
        Me.NUD_Lower.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NUD_Lower.Location = New System.Drawing.Point(223, 93)
        Me.NUD_Lower.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_Lower.Name = "NUD_Lower"
        Me.NUD_Lower.Size = New System.Drawing.Size(128, 20)
        Me.NUD_Lower.TabIndex = 8
        Me.NUD_Lower.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Lower.ThousandsSeparator = True
        '
        'L_Lower
        '
        Me.L_Lower.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Lower.Location = New System.Drawing.Point(4, 94)
        Me.L_Lower.Name = "L_Lower"
        Me.L_Lower.Size = New System.Drawing.Size(213, 20)
        Me.L_Lower.TabIndex = 7
        Me.L_Lower.Text = "Plus bas :"
        Me.L_Lower.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_Higher
        '
        Me.NUD_Higher.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_Higher.DecimalPlaces = 2
        Me.NUD_Higher.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NUD_Higher.Location = New System.Drawing.Point(223, 63)
        Me.NUD_Higher.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_Higher.Name = "NUD_Higher"
        Me.NUD_Higher.Size = New System.Drawing.Size(128, 20)
        Me.NUD_Higher.TabIndex = 6
        Me.NUD_Higher.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Higher.ThousandsSeparator = True
        '
        'L_Higher
        '
        Me.L_Higher.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Higher.Location = New System.Drawing.Point(4, 64)
        Me.L_Higher.Name = "L_Higher"
        Me.L_Higher.Size = New System.Drawing.Size(213, 20)
        Me.L_Higher.TabIndex = 5
        Me.L_Higher.Text = "Plus haut :"
        Me.L_Higher.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_Opening
        '
        Me.NUD_Opening.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_Opening.DecimalPlaces = 2
        Me.NUD_Opening.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NUD_Opening.Location = New System.Drawing.Point(223, 33)
        Me.NUD_Opening.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_Opening.Name = "NUD_Opening"
        Me.NUD_Opening.Size = New System.Drawing.Size(128, 20)
        Me.NUD_Opening.TabIndex = 4
        Me.NUD_Opening.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Opening.ThousandsSeparator = True
        '
        'L_Opening
        '
        Me.L_Opening.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Opening.Location = New System.Drawing.Point(4, 34)
        Me.L_Opening.Name = "L_Opening"
        Me.L_Opening.Size = New System.Drawing.Size(213, 20)
        Me.L_Opening.TabIndex = 3
        Me.L_Opening.Text = "Ouverture :"
        Me.L_Opening.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DTP_Date
        '
        Me.DTP_Date.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DTP_Date.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTP_Date.Location = New System.Drawing.Point(223, 3)
        Me.DTP_Date.Name = "DTP_Date"
        Me.DTP_Date.Size = New System.Drawing.Size(128, 20)
        Me.DTP_Date.TabIndex = 2
        '
        'L_Date
        '
        Me.L_Date.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Date.Location = New System.Drawing.Point(4, 4)
        Me.L_Date.Name = "L_Date"
        Me.L_Date.Size = New System.Drawing.Size(213, 20)
        Me.L_Date.TabIndex = 1
        Me.L_Date.Text = "Date :"
        Me.L_Date.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(299, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 24
        Me.Cancel.Text = "Annuler"
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(199, 0)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(94, 25)
        Me.OK.TabIndex = 23
        Me.OK.Text = "OK"
        '
        'L_LastData
        '
        Me.L_LastData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_LastData.AutoEllipsis = True
        Me.L_LastData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.L_LastData.Location = New System.Drawing.Point(6, 4)
        Me.L_LastData.Name = "L_LastData"
        Me.L_LastData.Size = New System.Drawing.Size(387, 20)
        Me.L_LastData.TabIndex = 28
        '
        'L_Last
        '
        Me.L_Last.AutoEllipsis = True
        Me.L_Last.Location = New System.Drawing.Point(4, 8)
        Me.L_Last.Name = "L_Last"
        Me.L_Last.Size = New System.Drawing.Size(355, 16)
        Me.L_Last.TabIndex = 27
        Me.L_Last.Text = "Dernier cours :"
        Me.L_Last.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'F_SP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(414, 236)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_SP"
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 10)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "F_SP"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.NUD_Volume, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Closing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Lower, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Higher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Opening, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents NUD_Volume As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_Volume As System.Windows.Forms.Label
    Friend WithEvents NUD_Closing As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_Closing As System.Windows.Forms.Label
    Friend WithEvents NUD_Lower As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_Lower As System.Windows.Forms.Label
    Friend WithEvents NUD_Higher As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_Higher As System.Windows.Forms.Label
    Friend WithEvents NUD_Opening As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_Opening As System.Windows.Forms.Label
    Friend WithEvents DTP_Date As System.Windows.Forms.DateTimePicker
    Friend WithEvents L_Date As System.Windows.Forms.Label
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents L_LastData As System.Windows.Forms.Label
    Friend WithEvents L_Last As System.Windows.Forms.Label
End Class
