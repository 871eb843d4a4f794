<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_TSOAddDelShareAll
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
        Me.CB_Rounding = New System.Windows.Forms.ComboBox()
        Me.L_Rounding = New System.Windows.Forms.Label()
        Me.CB_Direction = New System.Windows.Forms.ComboBox()
        Me.L_Direction = New System.Windows.Forms.Label()
        Me.DTP_Date = New System.Windows.Forms.DateTimePicker()
        Me.NUD_Charge = New System.Windows.Forms.NumericUpDown()
        Me.L_Charge = New System.Windows.Forms.Label()
        Me.CB_Account = New System.Windows.Forms.ComboBox()
        Me.L_Account = New System.Windows.Forms.Label()
        Me.L_Date = New System.Windows.Forms.Label()
        Me.OK = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.NUD_Charge, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_Rounding)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Rounding)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_Direction)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Direction)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DTP_Date)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NUD_Charge)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Charge)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_Account)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Account)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Date)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.OK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Size = New System.Drawing.Size(404, 187)
        Me.SplitContainer1.SplitterDistance = 156
        Me.SplitContainer1.TabIndex = 5
        '
        'CB_Rounding
        '
        Me.CB_Rounding.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_Rounding.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Rounding.FormattingEnabled = True
        Me.CB_Rounding.Location = New System.Drawing.Point(211, 123)
        Me.CB_Rounding.Name = "CB_Rounding"
        Me.CB_Rounding.Size = New System.Drawing.Size(190, 21)
        Me.CB_Rounding.TabIndex = 10
        '
        'L_Rounding
        '
        Me.L_Rounding.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Rounding.Location = New System.Drawing.Point(3, 124)
        Me.L_Rounding.Name = "L_Rounding"
        Me.L_Rounding.Size = New System.Drawing.Size(202, 20)
        Me.L_Rounding.TabIndex = 9
        Me.L_Rounding.Text = "DRR_2060|L:"
        Me.L_Rounding.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_Direction
        '
        Me.CB_Direction.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_Direction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Direction.FormattingEnabled = True
        Me.CB_Direction.Location = New System.Drawing.Point(211, 63)
        Me.CB_Direction.Name = "CB_Direction"
        Me.CB_Direction.Size = New System.Drawing.Size(190, 21)
        Me.CB_Direction.TabIndex = 6
        '
        'L_Direction
        '
        Me.L_Direction.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Direction.Location = New System.Drawing.Point(3, 64)
        Me.L_Direction.Name = "L_Direction"
        Me.L_Direction.Size = New System.Drawing.Size(199, 20)
        Me.L_Direction.TabIndex = 5
        Me.L_Direction.Text = "SEC_2181|L:"
        Me.L_Direction.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DTP_Date
        '
        Me.DTP_Date.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DTP_Date.CustomFormat = ""
        Me.DTP_Date.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTP_Date.Location = New System.Drawing.Point(211, 33)
        Me.DTP_Date.Name = "DTP_Date"
        Me.DTP_Date.Size = New System.Drawing.Size(190, 20)
        Me.DTP_Date.TabIndex = 4
        '
        'NUD_Charge
        '
        Me.NUD_Charge.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_Charge.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NUD_Charge.Location = New System.Drawing.Point(211, 93)
        Me.NUD_Charge.Name = "NUD_Charge"
        Me.NUD_Charge.Size = New System.Drawing.Size(130, 20)
        Me.NUD_Charge.TabIndex = 8
        Me.NUD_Charge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'L_Charge
        '
        Me.L_Charge.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Charge.Location = New System.Drawing.Point(3, 94)
        Me.L_Charge.Name = "L_Charge"
        Me.L_Charge.Size = New System.Drawing.Size(202, 20)
        Me.L_Charge.TabIndex = 7
        Me.L_Charge.Text = "SEC_101|L:"
        Me.L_Charge.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_Account
        '
        Me.CB_Account.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_Account.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Account.FormattingEnabled = True
        Me.CB_Account.Location = New System.Drawing.Point(161, 3)
        Me.CB_Account.MaxDropDownItems = 30
        Me.CB_Account.Name = "CB_Account"
        Me.CB_Account.Size = New System.Drawing.Size(240, 21)
        Me.CB_Account.TabIndex = 2
        '
        'L_Account
        '
        Me.L_Account.AutoEllipsis = True
        Me.L_Account.Location = New System.Drawing.Point(3, 4)
        Me.L_Account.Name = "L_Account"
        Me.L_Account.Size = New System.Drawing.Size(152, 20)
        Me.L_Account.TabIndex = 1
        Me.L_Account.Text = "TS_Security_Stock|L:"
        Me.L_Account.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Date
        '
        Me.L_Date.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Date.Location = New System.Drawing.Point(3, 34)
        Me.L_Date.Name = "L_Date"
        Me.L_Date.Size = New System.Drawing.Size(202, 20)
        Me.L_Date.TabIndex = 3
        Me.L_Date.Text = "SEC_154|L:"
        Me.L_Date.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(209, 0)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(94, 25)
        Me.OK.TabIndex = 13
        Me.OK.Text = "OK|B:"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(309, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 14
        Me.Cancel.Text = "Cancel|B:"
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = ""
        '
        'F_TSOAddDelShareAll
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 207)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "SEC_104")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Name = "F_TSOAddDelShareAll"
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 10)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.NUD_Charge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents NUD_Charge As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_Charge As System.Windows.Forms.Label
    Friend WithEvents CB_Account As System.Windows.Forms.ComboBox
    Friend WithEvents L_Account As System.Windows.Forms.Label
    Friend WithEvents L_Date As System.Windows.Forms.Label
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents DTP_Date As System.Windows.Forms.DateTimePicker
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents CB_Direction As System.Windows.Forms.ComboBox
    Friend WithEvents L_Direction As System.Windows.Forms.Label
    Friend WithEvents CB_Rounding As System.Windows.Forms.ComboBox
    Friend WithEvents L_Rounding As System.Windows.Forms.Label
End Class
