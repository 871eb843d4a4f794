<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_TSOTransfers
    Inherits System.Windows.Forms.Form

    'Form daredando dispose per pulire la lista dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.CB_Kind = New System.Windows.Forms.ComboBox
        Me.L_Kind = New System.Windows.Forms.Label
        Me.L_Notes = New System.Windows.Forms.Label
        Me.TB_Notes = New System.Windows.Forms.TextBox
        Me.CB_AccountIn = New System.Windows.Forms.ComboBox
        Me.L_AccountIn = New System.Windows.Forms.Label
        Me.CB_AccountOut = New System.Windows.Forms.ComboBox
        Me.L_AccountOut = New System.Windows.Forms.Label
        Me.L_Date = New System.Windows.Forms.Label
        Me.DTP_Date = New System.Windows.Forms.DateTimePicker
        Me.CB_Security = New System.Windows.Forms.ComboBox
        Me.L_Security = New System.Windows.Forms.Label
        Me.OK = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = String.Empty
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_Kind)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Kind)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Notes)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TB_Notes)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_AccountIn)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_AccountIn)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_AccountOut)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_AccountOut)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Date)
        Me.SplitContainer1.Panel1.Controls.Add(Me.DTP_Date)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_Security)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Security)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.OK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Size = New System.Drawing.Size(462, 265)
        Me.SplitContainer1.SplitterDistance = 234
        Me.SplitContainer1.TabIndex = 3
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
        Me.L_Kind.Text = "Label7"
        Me.L_Kind.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Notes
        '
        Me.L_Notes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Notes.Location = New System.Drawing.Point(3, 151)
        Me.L_Notes.Name = "L_Notes"
        Me.L_Notes.Size = New System.Drawing.Size(457, 20)
        Me.L_Notes.TabIndex = 11
        Me.L_Notes.Text = "LB_Notes"
        Me.L_Notes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Notes
        '
        Me.TB_Notes.AcceptsReturn = True
        Me.TB_Notes.AcceptsTab = True
        Me.TB_Notes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Notes.Location = New System.Drawing.Point(4, 173)
        Me.TB_Notes.Multiline = True
        Me.TB_Notes.Name = "TB_Notes"
        Me.TB_Notes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TB_Notes.Size = New System.Drawing.Size(456, 59)
        Me.TB_Notes.TabIndex = 12
        Me.TB_Notes.TabStop = False
        '
        'CB_AccountIn
        '
        Me.CB_AccountIn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_AccountIn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_AccountIn.FormattingEnabled = True
        Me.CB_AccountIn.Location = New System.Drawing.Point(209, 63)
        Me.CB_AccountIn.MaxDropDownItems = 30
        Me.CB_AccountIn.Name = "CB_AccountIn"
        Me.CB_AccountIn.Size = New System.Drawing.Size(250, 21)
        Me.CB_AccountIn.TabIndex = 6
        '
        'L_AccountIn
        '
        Me.L_AccountIn.AutoEllipsis = True
        Me.L_AccountIn.Location = New System.Drawing.Point(3, 64)
        Me.L_AccountIn.Name = "L_AccountIn"
        Me.L_AccountIn.Size = New System.Drawing.Size(200, 20)
        Me.L_AccountIn.TabIndex = 5
        Me.L_AccountIn.Text = "Label7"
        Me.L_AccountIn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_AccountOut
        '
        Me.CB_AccountOut.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_AccountOut.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_AccountOut.FormattingEnabled = True
        Me.CB_AccountOut.Location = New System.Drawing.Point(209, 33)
        Me.CB_AccountOut.MaxDropDownItems = 30
        Me.CB_AccountOut.Name = "CB_AccountOut"
        Me.CB_AccountOut.Size = New System.Drawing.Size(250, 21)
        Me.CB_AccountOut.TabIndex = 4
        '
        'L_AccountOut
        '
        Me.L_AccountOut.AutoEllipsis = True
        Me.L_AccountOut.Location = New System.Drawing.Point(3, 34)
        Me.L_AccountOut.Name = "L_AccountOut"
        Me.L_AccountOut.Size = New System.Drawing.Size(200, 20)
        Me.L_AccountOut.TabIndex = 3
        Me.L_AccountOut.Text = "L_AccountOut"
        Me.L_AccountOut.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Date
        '
        Me.L_Date.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Date.Location = New System.Drawing.Point(3, 124)
        Me.L_Date.Name = "L_Date"
        Me.L_Date.Size = New System.Drawing.Size(270, 20)
        Me.L_Date.TabIndex = 9
        Me.L_Date.Text = "L_Date"
        Me.L_Date.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DTP_Date
        '
        Me.DTP_Date.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DTP_Date.CustomFormat = String.Empty
        Me.DTP_Date.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DTP_Date.Location = New System.Drawing.Point(279, 123)
        Me.DTP_Date.Name = "DTP_Date"
        Me.DTP_Date.Size = New System.Drawing.Size(130, 20)
        Me.DTP_Date.TabIndex = 10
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
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(267, 0)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(94, 25)
        Me.OK.TabIndex = 13
        Me.OK.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(367, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 14
        Me.Cancel.Text = "Cancel"
        '
        'F_TSOTransfers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(482, 285)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "TSO_Transfers.html")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_TSOTransfers"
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
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents CB_AccountIn As System.Windows.Forms.ComboBox
    Friend WithEvents L_AccountIn As System.Windows.Forms.Label
    Friend WithEvents CB_AccountOut As System.Windows.Forms.ComboBox
    Friend WithEvents L_AccountOut As System.Windows.Forms.Label
    Friend WithEvents L_Date As System.Windows.Forms.Label
    Friend WithEvents DTP_Date As System.Windows.Forms.DateTimePicker
    Friend WithEvents CB_Security As System.Windows.Forms.ComboBox
    Friend WithEvents L_Security As System.Windows.Forms.Label
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents L_Notes As System.Windows.Forms.Label
    Friend WithEvents TB_Notes As System.Windows.Forms.TextBox
    Friend WithEvents CB_Kind As System.Windows.Forms.ComboBox
    Friend WithEvents L_Kind As System.Windows.Forms.Label
End Class
