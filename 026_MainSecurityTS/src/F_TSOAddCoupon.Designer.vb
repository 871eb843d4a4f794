<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_TSOAddCoupon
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
        Me.HelpProvider = New System.Windows.Forms.HelpProvider
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.L_Currency = New System.Windows.Forms.Label
        Me.NUD_Amount = New System.Windows.Forms.NumericUpDown
        Me.L_Amount = New System.Windows.Forms.Label
        Me.L_DateReceipt = New System.Windows.Forms.Label
        Me.DTP_DateReceipt = New System.Windows.Forms.DateTimePicker
        Me.CB_AccountAssociated = New System.Windows.Forms.ComboBox
        Me.L_AccountAssociated = New System.Windows.Forms.Label
        Me.L_DateDetachment = New System.Windows.Forms.Label
        Me.DTP_DateDetachment = New System.Windows.Forms.DateTimePicker
        Me.CB_Security = New System.Windows.Forms.ComboBox
        Me.L_Security = New System.Windows.Forms.Label
        Me.L_Notes = New System.Windows.Forms.Label
        Me.TB_Notes = New System.Windows.Forms.TextBox
        Me.CB_Kind = New System.Windows.Forms.ComboBox
        Me.L_Kind = New System.Windows.Forms.Label
        Me.NUD_NbSecurity = New System.Windows.Forms.NumericUpDown
        Me.L_NbSecurity = New System.Windows.Forms.Label
        Me.CB_Account = New System.Windows.Forms.ComboBox
        Me.L_Account = New System.Windows.Forms.Label
        Me.Cancel = New System.Windows.Forms.Button
        Me.OK = New System.Windows.Forms.Button
        Me.L_LastData = New System.Windows.Forms.Label
        Me.L_Last = New System.Windows.Forms.Label
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.NUD_Amount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_NbSecurity, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Currency)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NUD_Amount)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Amount)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_DateReceipt)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DTP_DateReceipt)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_AccountAssociated)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_AccountAssociated)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_DateDetachment)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DTP_DateDetachment)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_Security)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Security)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Notes)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TB_Notes)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_Kind)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Kind)
        Me.SplitContainer1.Panel1.Controls.Add(Me.NUD_NbSecurity)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_NbSecurity)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_Account)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Account)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.OK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.L_LastData)
        Me.SplitContainer1.Panel2.Controls.Add(Me.L_Last)
        Me.SplitContainer1.Size = New System.Drawing.Size(462, 362)
        Me.SplitContainer1.SplitterDistance = 331
        Me.SplitContainer1.TabIndex = 7
        '
        'L_Currency
        '
        Me.L_Currency.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Currency.Location = New System.Drawing.Point(415, 213)
        Me.L_Currency.Name = "L_Currency"
        Me.L_Currency.Size = New System.Drawing.Size(43, 20)
        Me.L_Currency.TabIndex = 21
        Me.L_Currency.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_Amount
        '
        Me.NUD_Amount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_Amount.DecimalPlaces = 2
        Me.NUD_Amount.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NUD_Amount.Location = New System.Drawing.Point(279, 213)
        Me.NUD_Amount.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_Amount.Name = "NUD_Amount"
        Me.NUD_Amount.Size = New System.Drawing.Size(130, 20)
        Me.NUD_Amount.TabIndex = 16
        Me.NUD_Amount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Amount.ThousandsSeparator = True
        '
        'L_Amount
        '
        Me.L_Amount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Amount.Location = New System.Drawing.Point(3, 214)
        Me.L_Amount.Name = "L_Amount"
        Me.L_Amount.Size = New System.Drawing.Size(270, 20)
        Me.L_Amount.TabIndex = 15
        Me.L_Amount.Text = "L_Amount"
        Me.L_Amount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_DateReceipt
        '
        Me.L_DateReceipt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_DateReceipt.Location = New System.Drawing.Point(3, 154)
        Me.L_DateReceipt.Name = "L_DateReceipt"
        Me.L_DateReceipt.Size = New System.Drawing.Size(270, 20)
        Me.L_DateReceipt.TabIndex = 11
        Me.L_DateReceipt.Text = "L_DateReceipt"
        Me.L_DateReceipt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DTP_DateReceipt
        '
        Me.DTP_DateReceipt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DTP_DateReceipt.CustomFormat = ""
        Me.DTP_DateReceipt.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTP_DateReceipt.Location = New System.Drawing.Point(279, 153)
        Me.DTP_DateReceipt.Name = "DTP_DateReceipt"
        Me.DTP_DateReceipt.Size = New System.Drawing.Size(130, 20)
        Me.DTP_DateReceipt.TabIndex = 12
        '
        'CB_AccountAssociated
        '
        Me.CB_AccountAssociated.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_AccountAssociated.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_AccountAssociated.FormattingEnabled = True
        Me.CB_AccountAssociated.Location = New System.Drawing.Point(209, 63)
        Me.CB_AccountAssociated.MaxDropDownItems = 30
        Me.CB_AccountAssociated.Name = "CB_AccountAssociated"
        Me.CB_AccountAssociated.Size = New System.Drawing.Size(250, 21)
        Me.CB_AccountAssociated.TabIndex = 6
        '
        'L_AccountAssociated
        '
        Me.L_AccountAssociated.Location = New System.Drawing.Point(3, 64)
        Me.L_AccountAssociated.Name = "L_AccountAssociated"
        Me.L_AccountAssociated.Size = New System.Drawing.Size(200, 20)
        Me.L_AccountAssociated.TabIndex = 5
        Me.L_AccountAssociated.Text = "L_AccountAssociated"
        Me.L_AccountAssociated.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_DateDetachment
        '
        Me.L_DateDetachment.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_DateDetachment.Location = New System.Drawing.Point(3, 124)
        Me.L_DateDetachment.Name = "L_DateDetachment"
        Me.L_DateDetachment.Size = New System.Drawing.Size(270, 20)
        Me.L_DateDetachment.TabIndex = 9
        Me.L_DateDetachment.Text = "L_DateDetachment"
        Me.L_DateDetachment.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DTP_DateDetachment
        '
        Me.DTP_DateDetachment.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DTP_DateDetachment.CustomFormat = ""
        Me.DTP_DateDetachment.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTP_DateDetachment.Location = New System.Drawing.Point(279, 123)
        Me.DTP_DateDetachment.Name = "DTP_DateDetachment"
        Me.DTP_DateDetachment.Size = New System.Drawing.Size(130, 20)
        Me.DTP_DateDetachment.TabIndex = 10
        '
        'CB_Security
        '
        Me.CB_Security.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_Security.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Security.FormattingEnabled = True
        Me.CB_Security.Location = New System.Drawing.Point(209, 3)
        Me.CB_Security.MaxDropDownItems = 30
        Me.CB_Security.Name = "CB_Security"
        Me.CB_Security.Size = New System.Drawing.Size(250, 21)
        Me.CB_Security.TabIndex = 2
        '
        'L_Security
        '
        Me.L_Security.AutoEllipsis = True
        Me.L_Security.Location = New System.Drawing.Point(3, 4)
        Me.L_Security.Name = "L_Security"
        Me.L_Security.Size = New System.Drawing.Size(200, 20)
        Me.L_Security.TabIndex = 1
        Me.L_Security.Text = "L_Security"
        Me.L_Security.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Notes
        '
        Me.L_Notes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Notes.Location = New System.Drawing.Point(3, 241)
        Me.L_Notes.Name = "L_Notes"
        Me.L_Notes.Size = New System.Drawing.Size(457, 20)
        Me.L_Notes.TabIndex = 17
        Me.L_Notes.Text = "L_Notes"
        Me.L_Notes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Notes
        '
        Me.TB_Notes.AcceptsReturn = True
        Me.TB_Notes.AcceptsTab = True
        Me.TB_Notes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Notes.Location = New System.Drawing.Point(4, 263)
        Me.TB_Notes.Multiline = True
        Me.TB_Notes.Name = "TB_Notes"
        Me.TB_Notes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TB_Notes.Size = New System.Drawing.Size(455, 66)
        Me.TB_Notes.TabIndex = 18
        Me.TB_Notes.TabStop = False
        '
        'CB_Kind
        '
        Me.CB_Kind.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_Kind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Kind.FormattingEnabled = True
        Me.CB_Kind.Location = New System.Drawing.Point(279, 93)
        Me.CB_Kind.Name = "CB_Kind"
        Me.CB_Kind.Size = New System.Drawing.Size(180, 21)
        Me.CB_Kind.TabIndex = 8
        '
        'L_Kind
        '
        Me.L_Kind.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Kind.Location = New System.Drawing.Point(3, 94)
        Me.L_Kind.Name = "L_Kind"
        Me.L_Kind.Size = New System.Drawing.Size(270, 20)
        Me.L_Kind.TabIndex = 7
        Me.L_Kind.Text = "L_Kind"
        Me.L_Kind.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_NbSecurity
        '
        Me.NUD_NbSecurity.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_NbSecurity.Location = New System.Drawing.Point(279, 183)
        Me.NUD_NbSecurity.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_NbSecurity.Name = "NUD_NbSecurity"
        Me.NUD_NbSecurity.Size = New System.Drawing.Size(130, 20)
        Me.NUD_NbSecurity.TabIndex = 14
        Me.NUD_NbSecurity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_NbSecurity.ThousandsSeparator = True
        '
        'L_NbSecurity
        '
        Me.L_NbSecurity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_NbSecurity.Location = New System.Drawing.Point(3, 184)
        Me.L_NbSecurity.Name = "L_NbSecurity"
        Me.L_NbSecurity.Size = New System.Drawing.Size(270, 20)
        Me.L_NbSecurity.TabIndex = 13
        Me.L_NbSecurity.Text = "L_NbSecurity"
        Me.L_NbSecurity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_Account
        '
        Me.CB_Account.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_Account.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Account.FormattingEnabled = True
        Me.CB_Account.Location = New System.Drawing.Point(209, 33)
        Me.CB_Account.MaxDropDownItems = 30
        Me.CB_Account.Name = "CB_Account"
        Me.CB_Account.Size = New System.Drawing.Size(250, 21)
        Me.CB_Account.TabIndex = 4
        '
        'L_Account
        '
        Me.L_Account.Location = New System.Drawing.Point(3, 34)
        Me.L_Account.Name = "L_Account"
        Me.L_Account.Size = New System.Drawing.Size(200, 20)
        Me.L_Account.TabIndex = 3
        Me.L_Account.Text = "L_Account"
        Me.L_Account.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(367, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 4
        Me.Cancel.Text = "Cancel"
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(267, 0)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(94, 25)
        Me.OK.TabIndex = 3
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
        Me.L_LastData.Size = New System.Drawing.Size(456, 20)
        Me.L_LastData.TabIndex = 1
        '
        'L_Last
        '
        Me.L_Last.AutoEllipsis = True
        Me.L_Last.Location = New System.Drawing.Point(5, 8)
        Me.L_Last.Name = "L_Last"
        Me.L_Last.Size = New System.Drawing.Size(286, 16)
        Me.L_Last.TabIndex = 2
        Me.L_Last.Text = "L_Last"
        Me.L_Last.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'F_TSOAddCoupon
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(482, 382)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "Addtransactionsecurity.htm")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_TSOAddCoupon"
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
        CType(Me.NUD_Amount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_NbSecurity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents L_DateDetachment As System.Windows.Forms.Label
    Friend WithEvents DTP_DateDetachment As System.Windows.Forms.DateTimePicker
    Friend WithEvents CB_Security As System.Windows.Forms.ComboBox
    Friend WithEvents L_Security As System.Windows.Forms.Label
    Friend WithEvents L_Notes As System.Windows.Forms.Label
    Friend WithEvents TB_Notes As System.Windows.Forms.TextBox
    Friend WithEvents NUD_NbSecurity As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_NbSecurity As System.Windows.Forms.Label
    Friend WithEvents CB_Account As System.Windows.Forms.ComboBox
    Friend WithEvents L_Account As System.Windows.Forms.Label
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents L_LastData As System.Windows.Forms.Label
    Friend WithEvents L_Last As System.Windows.Forms.Label
    Friend WithEvents CB_AccountAssociated As System.Windows.Forms.ComboBox
    Friend WithEvents L_AccountAssociated As System.Windows.Forms.Label
    Friend WithEvents L_DateReceipt As System.Windows.Forms.Label
    Friend WithEvents DTP_DateReceipt As System.Windows.Forms.DateTimePicker
    Friend WithEvents NUD_Amount As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_Amount As System.Windows.Forms.Label
    Friend WithEvents L_Currency As System.Windows.Forms.Label
    Friend WithEvents CB_Kind As System.Windows.Forms.ComboBox
    Friend WithEvents L_Kind As System.Windows.Forms.Label
End Class
