<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Pass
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Btn_KindModify = New System.Windows.Forms.Button()
        Me.Btn_KindAdd = New System.Windows.Forms.Button()
        Me.Btn_KindDel = New System.Windows.Forms.Button()
        Me.CB_Kind = New System.Windows.Forms.ComboBox()
        Me.L_Kind = New System.Windows.Forms.Label()
        Me.L_Notes = New System.Windows.Forms.Label()
        Me.TB_Notes = New System.Windows.Forms.TextBox()
        Me.L_eMail = New System.Windows.Forms.Label()
        Me.TB_eMail = New System.Windows.Forms.TextBox()
        Me.L_Login = New System.Windows.Forms.Label()
        Me.TB_Login = New System.Windows.Forms.TextBox()
        Me.CB_DisplayPassword = New System.Windows.Forms.CheckBox()
        Me.TB_Password = New System.Windows.Forms.TextBox()
        Me.L_Password = New System.Windows.Forms.Label()
        Me.L_Designation = New System.Windows.Forms.Label()
        Me.TB_Designation = New System.Windows.Forms.TextBox()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.OK = New System.Windows.Forms.Button()
        Me.L_LastData = New System.Windows.Forms.Label()
        Me.L_Last = New System.Windows.Forms.Label()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.Btn_KindModify)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Btn_KindAdd)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Btn_KindDel)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_Kind)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Kind)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Notes)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TB_Notes)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_eMail)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TB_eMail)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Login)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TB_Login)
        Me.SplitContainer1.Panel1.Controls.Add(Me.CB_DisplayPassword)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TB_Password)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Password)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_Designation)
        Me.SplitContainer1.Panel1.Controls.Add(Me.TB_Designation)
        Me.SplitContainer1.Panel1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.OK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.L_LastData)
        Me.SplitContainer1.Panel2.Controls.Add(Me.L_Last)
        Me.SplitContainer1.Size = New System.Drawing.Size(397, 360)
        Me.SplitContainer1.SplitterDistance = 329
        Me.SplitContainer1.TabIndex = 2
        '
        'Btn_KindModify
        '
        Me.Btn_KindModify.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_KindModify.Location = New System.Drawing.Point(336, 70)
        Me.Btn_KindModify.Name = "Btn_KindModify"
        Me.Btn_KindModify.Size = New System.Drawing.Size(24, 23)
        Me.Btn_KindModify.TabIndex = 6
        Me.Btn_KindModify.TabStop = False
        Me.Btn_KindModify.UseVisualStyleBackColor = True
        '
        'Btn_KindAdd
        '
        Me.Btn_KindAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_KindAdd.Location = New System.Drawing.Point(311, 70)
        Me.Btn_KindAdd.Name = "Btn_KindAdd"
        Me.Btn_KindAdd.Size = New System.Drawing.Size(24, 23)
        Me.Btn_KindAdd.TabIndex = 5
        Me.Btn_KindAdd.TabStop = False
        Me.Btn_KindAdd.UseVisualStyleBackColor = True
        '
        'Btn_KindDel
        '
        Me.Btn_KindDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_KindDel.Location = New System.Drawing.Point(361, 70)
        Me.Btn_KindDel.Name = "Btn_KindDel"
        Me.Btn_KindDel.Size = New System.Drawing.Size(24, 23)
        Me.Btn_KindDel.TabIndex = 7
        Me.Btn_KindDel.TabStop = False
        Me.Btn_KindDel.UseVisualStyleBackColor = True
        '
        'CB_Kind
        '
        Me.CB_Kind.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_Kind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Kind.FormattingEnabled = True
        Me.CB_Kind.Location = New System.Drawing.Point(2, 72)
        Me.CB_Kind.MaxDropDownItems = 30
        Me.CB_Kind.Name = "CB_Kind"
        Me.CB_Kind.Size = New System.Drawing.Size(247, 21)
        Me.CB_Kind.TabIndex = 4
        '
        'L_Kind
        '
        Me.L_Kind.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Kind.Location = New System.Drawing.Point(3, 50)
        Me.L_Kind.Name = "L_Kind"
        Me.L_Kind.Size = New System.Drawing.Size(390, 20)
        Me.L_Kind.TabIndex = 3
        Me.L_Kind.Text = "Kind"
        Me.L_Kind.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Notes
        '
        Me.L_Notes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Notes.Location = New System.Drawing.Point(3, 241)
        Me.L_Notes.Name = "L_Notes"
        Me.L_Notes.Size = New System.Drawing.Size(390, 20)
        Me.L_Notes.TabIndex = 15
        Me.L_Notes.Text = "Notes"
        Me.L_Notes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Notes
        '
        Me.TB_Notes.AcceptsReturn = True
        Me.TB_Notes.AcceptsTab = True
        Me.TB_Notes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Notes.Location = New System.Drawing.Point(2, 263)
        Me.TB_Notes.Multiline = True
        Me.TB_Notes.Name = "TB_Notes"
        Me.TB_Notes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TB_Notes.Size = New System.Drawing.Size(390, 64)
        Me.TB_Notes.TabIndex = 16
        Me.TB_Notes.TabStop = False
        '
        'L_eMail
        '
        Me.L_eMail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_eMail.Location = New System.Drawing.Point(3, 193)
        Me.L_eMail.Name = "L_eMail"
        Me.L_eMail.Size = New System.Drawing.Size(389, 20)
        Me.L_eMail.TabIndex = 13
        Me.L_eMail.Text = "eMail"
        Me.L_eMail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_eMail
        '
        Me.TB_eMail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_eMail.Location = New System.Drawing.Point(2, 215)
        Me.TB_eMail.MaxLength = 40
        Me.TB_eMail.Name = "TB_eMail"
        Me.TB_eMail.Size = New System.Drawing.Size(390, 20)
        Me.TB_eMail.TabIndex = 14
        '
        'L_Login
        '
        Me.L_Login.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Login.Location = New System.Drawing.Point(3, 99)
        Me.L_Login.Name = "L_Login"
        Me.L_Login.Size = New System.Drawing.Size(389, 20)
        Me.L_Login.TabIndex = 8
        Me.L_Login.Text = "Login"
        Me.L_Login.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Login
        '
        Me.TB_Login.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Login.Location = New System.Drawing.Point(2, 121)
        Me.TB_Login.MaxLength = 40
        Me.TB_Login.Name = "TB_Login"
        Me.TB_Login.Size = New System.Drawing.Size(390, 20)
        Me.TB_Login.TabIndex = 9
        '
        'CB_DisplayPassword
        '
        Me.CB_DisplayPassword.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_DisplayPassword.AutoEllipsis = True
        Me.CB_DisplayPassword.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_DisplayPassword.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CB_DisplayPassword.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_DisplayPassword.Location = New System.Drawing.Point(188, 166)
        Me.CB_DisplayPassword.Name = "CB_DisplayPassword"
        Me.CB_DisplayPassword.Size = New System.Drawing.Size(197, 24)
        Me.CB_DisplayPassword.TabIndex = 12
        Me.CB_DisplayPassword.Text = "Display"
        Me.CB_DisplayPassword.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_DisplayPassword.UseVisualStyleBackColor = True
        '
        'TB_Password
        '
        Me.TB_Password.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Password.Location = New System.Drawing.Point(2, 168)
        Me.TB_Password.MaxLength = 30
        Me.TB_Password.Name = "TB_Password"
        Me.TB_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TB_Password.Size = New System.Drawing.Size(174, 20)
        Me.TB_Password.TabIndex = 11
        Me.TB_Password.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'L_Password
        '
        Me.L_Password.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Password.Location = New System.Drawing.Point(3, 146)
        Me.L_Password.Name = "L_Password"
        Me.L_Password.Size = New System.Drawing.Size(240, 20)
        Me.L_Password.TabIndex = 10
        Me.L_Password.Text = "Password"
        Me.L_Password.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Designation
        '
        Me.L_Designation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Designation.Location = New System.Drawing.Point(3, 3)
        Me.L_Designation.Name = "L_Designation"
        Me.L_Designation.Size = New System.Drawing.Size(389, 20)
        Me.L_Designation.TabIndex = 1
        Me.L_Designation.Text = "Name"
        Me.L_Designation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Designation
        '
        Me.TB_Designation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Designation.Location = New System.Drawing.Point(2, 25)
        Me.TB_Designation.MaxLength = 40
        Me.TB_Designation.Name = "TB_Designation"
        Me.TB_Designation.Size = New System.Drawing.Size(390, 20)
        Me.TB_Designation.TabIndex = 2
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(300, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 10
        Me.Cancel.Text = "Cancel"
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(200, 0)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(94, 25)
        Me.OK.TabIndex = 9
        Me.OK.Text = "OK"
        '
        'L_LastData
        '
        Me.L_LastData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_LastData.AutoEllipsis = True
        Me.L_LastData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.L_LastData.Location = New System.Drawing.Point(3, 3)
        Me.L_LastData.Name = "L_LastData"
        Me.L_LastData.Size = New System.Drawing.Size(390, 20)
        Me.L_LastData.TabIndex = 28
        '
        'L_Last
        '
        Me.L_Last.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Last.AutoEllipsis = True
        Me.L_Last.Location = New System.Drawing.Point(3, 8)
        Me.L_Last.Name = "L_Last"
        Me.L_Last.Size = New System.Drawing.Size(172, 16)
        Me.L_Last.TabIndex = 27
        Me.L_Last.Text = "Last"
        Me.L_Last.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'F_Pass
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(417, 380)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "F_Pass")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_Pass"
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
    Friend WithEvents Btn_KindModify As System.Windows.Forms.Button
    Friend WithEvents Btn_KindAdd As System.Windows.Forms.Button
    Friend WithEvents Btn_KindDel As System.Windows.Forms.Button
    Friend WithEvents CB_Kind As System.Windows.Forms.ComboBox
    Friend WithEvents L_Kind As System.Windows.Forms.Label
    Friend WithEvents L_Notes As System.Windows.Forms.Label
    Friend WithEvents TB_Notes As System.Windows.Forms.TextBox
    Friend WithEvents L_eMail As System.Windows.Forms.Label
    Friend WithEvents TB_eMail As System.Windows.Forms.TextBox
    Friend WithEvents L_Login As System.Windows.Forms.Label
    Friend WithEvents TB_Login As System.Windows.Forms.TextBox
    Friend WithEvents CB_DisplayPassword As System.Windows.Forms.CheckBox
    Friend WithEvents TB_Password As System.Windows.Forms.TextBox
    Friend WithEvents L_Password As System.Windows.Forms.Label
    Friend WithEvents L_Designation As System.Windows.Forms.Label
    Friend WithEvents TB_Designation As System.Windows.Forms.TextBox
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents L_LastData As System.Windows.Forms.Label
    Friend WithEvents L_Last As System.Windows.Forms.Label
End Class
