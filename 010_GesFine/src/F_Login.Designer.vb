Partial Class F_Login
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_Login))
        Me.ImageListLogin = New System.Windows.Forms.ImageList(Me._components)
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.TabPagePass = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanelPassword = New System.Windows.Forms.TableLayoutPanel()
        Me.LabelPassword = New System.Windows.Forms.Label()
        Me.TextBoxPassword = New System.Windows.Forms.TextBox()
        Me.CheckBoxDisplayPassword = New System.Windows.Forms.CheckBox()
        Me.TabPageInstall = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanelDirectory = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBoxOptionInstall = New System.Windows.Forms.GroupBox()
        Me.RadioButtonDataBaseNew = New System.Windows.Forms.RadioButton()
        Me.RadioButtonDataBaseExisting = New System.Windows.Forms.RadioButton()
        Me.LabelDirectory = New System.Windows.Forms.Label()
        Me.TextBoxDirectory = New System.Windows.Forms.TextBox()
        Me.ButtonDirectory = New System.Windows.Forms.Button()
        Me.SplitIcon = New System.Windows.Forms.SplitContainer()
        Me.LabelLog2 = New System.Windows.Forms.Label()
        Me.LabelLog1 = New System.Windows.Forms.Label()
        Me.PictureLogo = New System.Windows.Forms.PictureBox()
        Me.PictureBack = New System.Windows.Forms.PictureBox()
        Me.SplitDesign = New System.Windows.Forms.SplitContainer()
        Me.TabControlDesign = New System.Windows.Forms.TabControl()
        Me.LabelCheckPixel = New System.Windows.Forms.Label()
        Me.ButtonOk = New System.Windows.Forms.Button()
        Me.ButtonQuit = New System.Windows.Forms.Button()
        Me.TabPagePass.SuspendLayout()
        Me.TableLayoutPanelPassword.SuspendLayout()
        Me.TabPageInstall.SuspendLayout()
        Me.TableLayoutPanelDirectory.SuspendLayout()
        Me.GroupBoxOptionInstall.SuspendLayout()
        CType(Me.SplitIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitIcon.Panel1.SuspendLayout()
        Me.SplitIcon.Panel2.SuspendLayout()
        Me.SplitIcon.SuspendLayout()
        CType(Me.PictureLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBack, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitDesign, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitDesign.Panel1.SuspendLayout()
        Me.SplitDesign.Panel2.SuspendLayout()
        Me.SplitDesign.SuspendLayout()
        Me.TabControlDesign.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageListLogin
        '
        Me.ImageListLogin.ImageStream = CType(resources.GetObject("imgSmall.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListLogin.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListLogin.Images.SetKeyName(0, "sqlc_info_24.png")
        Me.ImageListLogin.Images.SetKeyName(1, "sqlc_light_24.png")
        Me.ImageListLogin.Images.SetKeyName(2, "sqlc_edit_24.png")
        Me.ImageListLogin.Images.SetKeyName(3, "sqlc_hk_24.png")
        Me.ImageListLogin.Images.SetKeyName(4, "sqlc_ok_24.png")
        Me.ImageListLogin.Images.SetKeyName(5, "sqlc_checknot_24.png")
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = String.Empty
        '
        'TabPagePass
        '
        Me.TabPagePass.Controls.Add(Me.TableLayoutPanelPassword)
        Me.HelpProvider.SetHelpKeyword(Me.TabPagePass, "847")
        Me.HelpProvider.SetHelpNavigator(Me.TabPagePass, System.Windows.Forms.HelpNavigator.TopicId)
        Me.TabPagePass.Location = New System.Drawing.Point(4, 5)
        Me.TabPagePass.Name = "tbpBase"
        Me.TabPagePass.Padding = New System.Windows.Forms.Padding(3)
        Me.HelpProvider.SetShowHelp(Me.TabPagePass, True)
        Me.TabPagePass.Size = New System.Drawing.Size(501, 137)
        Me.TabPagePass.TabIndex = 0
        '
        'TableLayoutPanelPassword
        '
        Me.TableLayoutPanelPassword.ColumnCount = 4
        Me.TableLayoutPanelPassword.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 27.18053!))
        Me.TableLayoutPanelPassword.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.55781!))
        Me.TableLayoutPanelPassword.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 5.476674!))
        Me.TableLayoutPanelPassword.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 42.19067!))
        Me.TableLayoutPanelPassword.Controls.Add(Me.LabelPassword, 0, 0)
        Me.TableLayoutPanelPassword.Controls.Add(Me.TextBoxPassword, 1, 0)
        Me.TableLayoutPanelPassword.Controls.Add(Me.CheckBoxDisplayPassword, 3, 0)
        Me.TableLayoutPanelPassword.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanelPassword.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanelPassword.Name = "tlpBase"
        Me.TableLayoutPanelPassword.RowCount = 1
        Me.TableLayoutPanelPassword.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanelPassword.Size = New System.Drawing.Size(495, 28)
        Me.TableLayoutPanelPassword.TabIndex = 4
        '
        'LabelPassword
        '
        Me.LabelPassword.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelPassword.Location = New System.Drawing.Point(3, 0)
        Me.LabelPassword.Name = "lblBase"
        Me.LabelPassword.Size = New System.Drawing.Size(128, 28)
        Me.LabelPassword.TabIndex = 1
        Me.LabelPassword.Text = "Base de données :"
        Me.LabelPassword.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxPassword
        '
        Me.TextBoxPassword.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxPassword.Location = New System.Drawing.Point(137, 3)
        Me.TextBoxPassword.Name = "txtBase"
        Me.TextBoxPassword.Size = New System.Drawing.Size(119, 20)
        Me.TextBoxPassword.TabIndex = 2
        Me.TextBoxPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CheckBoxDisplayPassword
        '
        Me.CheckBoxDisplayPassword.AutoEllipsis = True
        Me.CheckBoxDisplayPassword.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBoxDisplayPassword.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckBoxDisplayPassword.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckBoxDisplayPassword.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBoxDisplayPassword.Location = New System.Drawing.Point(289, 3)
        Me.CheckBoxDisplayPassword.Name = "chkBase"
        Me.CheckBoxDisplayPassword.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.CheckBoxDisplayPassword.Size = New System.Drawing.Size(203, 22)
        Me.CheckBoxDisplayPassword.TabIndex = 3
        Me.CheckBoxDisplayPassword.Text = " Utiliser le chemin d'accès par défaut "
        Me.CheckBoxDisplayPassword.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBoxDisplayPassword.UseVisualStyleBackColor = True
        '
        'TabPageInstall
        '
        Me.TabPageInstall.Controls.Add(Me.TableLayoutPanelDirectory)
        Me.HelpProvider.SetHelpKeyword(Me.TabPageInstall, "939")
        Me.HelpProvider.SetHelpNavigator(Me.TabPageInstall, System.Windows.Forms.HelpNavigator.TopicId)
        Me.TabPageInstall.Location = New System.Drawing.Point(4, 5)
        Me.TabPageInstall.Name = "tbpServeur"
        Me.TabPageInstall.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
        Me.HelpProvider.SetShowHelp(Me.TabPageInstall, True)
        Me.TabPageInstall.Size = New System.Drawing.Size(501, 134)
        Me.TabPageInstall.TabIndex = 1
        Me.TabPageInstall.UseVisualStyleBackColor = True
        '
        'TableLayoutPanelDirectory
        '
        Me.TableLayoutPanelDirectory.ColumnCount = 2
        Me.TableLayoutPanelDirectory.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 91.28441!))
        Me.TableLayoutPanelDirectory.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 34.0!))
        Me.TableLayoutPanelDirectory.Controls.Add(Me.GroupBoxOptionInstall, 0, 0)
        Me.TableLayoutPanelDirectory.Controls.Add(Me.LabelDirectory, 0, 1)
        Me.TableLayoutPanelDirectory.Controls.Add(Me.TextBoxDirectory, 0, 2)
        Me.TableLayoutPanelDirectory.Controls.Add(Me.ButtonDirectory, 1, 2)
        Me.TableLayoutPanelDirectory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanelDirectory.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanelDirectory.Name = "tlpServeur"
        Me.TableLayoutPanelDirectory.RowCount = 3
        Me.TableLayoutPanelDirectory.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 82.20339!))
        Me.TableLayoutPanelDirectory.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 16.0!))
        Me.TableLayoutPanelDirectory.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanelDirectory.Size = New System.Drawing.Size(501, 128)
        Me.TableLayoutPanelDirectory.TabIndex = 6
        '
        'GroupBoxOptionInstall
        '
        Me.TableLayoutPanelDirectory.SetColumnSpan(Me.GroupBoxOptionInstall, 2)
        Me.GroupBoxOptionInstall.Controls.Add(Me.RadioButtonDataBaseNew)
        Me.GroupBoxOptionInstall.Controls.Add(Me.RadioButtonDataBaseExisting)
        Me.GroupBoxOptionInstall.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBoxOptionInstall.Location = New System.Drawing.Point(3, 3)
        Me.GroupBoxOptionInstall.Name = "grpServeur"
        Me.GroupBoxOptionInstall.Padding = New System.Windows.Forms.Padding(14, 6, 6, 3)
        Me.GroupBoxOptionInstall.Size = New System.Drawing.Size(495, 80)
        Me.GroupBoxOptionInstall.TabIndex = 1
        Me.GroupBoxOptionInstall.TabStop = False
        Me.GroupBoxOptionInstall.Text = "Adresse(s) d'accès au serveur :"
        '
        'RadioButtonDataBaseNew
        '
        Me.RadioButtonDataBaseNew.Dock = System.Windows.Forms.DockStyle.Top
        Me.RadioButtonDataBaseNew.Location = New System.Drawing.Point(14, 19)
        Me.RadioButtonDataBaseNew.Name = "optServeur0"
        Me.RadioButtonDataBaseNew.Size = New System.Drawing.Size(475, 23)
        Me.RadioButtonDataBaseNew.TabIndex = 1
        Me.RadioButtonDataBaseNew.TabStop = True
        Me.RadioButtonDataBaseNew.Text = "Adresse par défaut du serveur :"
        '
        'RadioButtonDataBaseExisting
        '
        Me.RadioButtonDataBaseExisting.AutoEllipsis = True
        Me.RadioButtonDataBaseExisting.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.RadioButtonDataBaseExisting.Location = New System.Drawing.Point(14, 39)
        Me.RadioButtonDataBaseExisting.Name = "optServeur1"
        Me.RadioButtonDataBaseExisting.Size = New System.Drawing.Size(475, 38)
        Me.RadioButtonDataBaseExisting.TabIndex = 2
        Me.RadioButtonDataBaseExisting.TabStop = True
        Me.RadioButtonDataBaseExisting.Text = "Adresse du serveur (réseau local) :"
        '
        'LabelDirectory
        '
        Me.LabelDirectory.AutoEllipsis = True
        Me.LabelDirectory.AutoSize = True
        Me.TableLayoutPanelDirectory.SetColumnSpan(Me.LabelDirectory, 2)
        Me.LabelDirectory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelDirectory.Location = New System.Drawing.Point(3, 86)
        Me.LabelDirectory.Name = "lblServeur"
        Me.LabelDirectory.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.LabelDirectory.Size = New System.Drawing.Size(495, 16)
        Me.LabelDirectory.TabIndex = 2
        Me.LabelDirectory.Text = "Adresse actuelle du serveur :"
        '
        'TextBoxDirectory
        '
        Me.TextBoxDirectory.BackColor = System.Drawing.SystemColors.Window
        Me.TextBoxDirectory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxDirectory.Location = New System.Drawing.Point(3, 105)
        Me.TextBoxDirectory.Name = "txtServeur"
        Me.TextBoxDirectory.ReadOnly = True
        Me.TextBoxDirectory.Size = New System.Drawing.Size(461, 20)
        Me.TextBoxDirectory.TabIndex = 3
        '
        'ButtonDirectory
        '
        Me.ButtonDirectory.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonDirectory.Location = New System.Drawing.Point(470, 105)
        Me.ButtonDirectory.Name = "btnHostEdit"
        Me.ButtonDirectory.Size = New System.Drawing.Size(24, 19)
        Me.ButtonDirectory.TabIndex = 4
        Me.ButtonDirectory.Text = "..."
        Me.ButtonDirectory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ButtonDirectory.UseVisualStyleBackColor = True
        '
        'SplitIcon
        '
        Me.SplitIcon.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitIcon.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitIcon.IsSplitterFixed = True
        Me.SplitIcon.Location = New System.Drawing.Point(10, 10)
        Me.SplitIcon.Name = "splMain"
        Me.SplitIcon.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitIcon.Panel1
        '
        Me.SplitIcon.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.SplitIcon.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.SplitIcon.Panel1.Controls.Add(Me.LabelLog2)
        Me.SplitIcon.Panel1.Controls.Add(Me.LabelLog1)
        Me.SplitIcon.Panel1.Controls.Add(Me.PictureLogo)
        Me.SplitIcon.Panel1.Controls.Add(Me.PictureBack)
        '
        'SplitIcon.Panel2
        '
        Me.SplitIcon.Panel2.Controls.Add(Me.SplitDesign)
        Me.SplitIcon.Panel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.SplitIcon.Size = New System.Drawing.Size(509, 310)
        Me.SplitIcon.SplitterDistance = 130
        Me.SplitIcon.SplitterWidth = 8
        Me.SplitIcon.TabIndex = 1
        Me.SplitIcon.TabStop = False
        '
        'LabelLog2
        '
        Me.LabelLog2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelLog2.BackColor = System.Drawing.Color.Transparent
        Me.LabelLog2.Location = New System.Drawing.Point(5, 95)
        Me.LabelLog2.Name = "lblVersion"
        Me.LabelLog2.Size = New System.Drawing.Size(497, 20)
        Me.LabelLog2.TabIndex = 6
        Me.LabelLog2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelLog1
        '
        Me.LabelLog1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelLog1.BackColor = System.Drawing.Color.Transparent
        Me.LabelLog1.Location = New System.Drawing.Point(5, 74)
        Me.LabelLog1.Name = "lblStatut"
        Me.LabelLog1.Size = New System.Drawing.Size(497, 20)
        Me.LabelLog1.TabIndex = 5
        Me.LabelLog1.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'PictureLogo
        '
        Me.PictureLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureLogo.BackColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.PictureLogo.Cursor = System.Windows.Forms.Cursors.NoMove2D
        Me.PictureLogo.ErrorImage = Nothing
        Me.PictureLogo.Location = New System.Drawing.Point(450, 24)
        Me.PictureLogo.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureLogo.Name = "picWait"
        Me.PictureLogo.Size = New System.Drawing.Size(48, 48)
        Me.PictureLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureLogo.TabIndex = 2
        Me.PictureLogo.TabStop = False
        '
        'PictureBack
        '
        Me.PictureBack.Cursor = System.Windows.Forms.Cursors.NoMove2D
        Me.PictureBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBack.ErrorImage = Nothing
        Me.PictureBack.Location = New System.Drawing.Point(0, 0)
        Me.PictureBack.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBack.Name = "picMain"
        Me.PictureBack.Size = New System.Drawing.Size(509, 130)
        Me.PictureBack.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBack.TabIndex = 8
        Me.PictureBack.TabStop = False
        '
        'SplitDesign
        '
        Me.SplitDesign.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitDesign.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitDesign.IsSplitterFixed = True
        Me.SplitDesign.Location = New System.Drawing.Point(0, 0)
        Me.SplitDesign.Name = "splTabs"
        Me.SplitDesign.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitDesign.Panel1
        '
        Me.SplitDesign.Panel1.Controls.Add(Me.TabControlDesign)
        '
        'SplitDesign.Panel2
        '
        Me.SplitDesign.Panel2.Controls.Add(Me.LabelCheckPixel)
        Me.SplitDesign.Panel2.Controls.Add(Me.ButtonOk)
        Me.SplitDesign.Panel2.Controls.Add(Me.ButtonQuit)
        Me.SplitDesign.Size = New System.Drawing.Size(509, 172)
        Me.SplitDesign.SplitterDistance = 146
        Me.SplitDesign.SplitterWidth = 1
        Me.SplitDesign.TabIndex = 1
        '
        'TabControlDesign
        '
        Me.TabControlDesign.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TabControlDesign.Controls.Add(Me.TabPagePass)
        Me.TabControlDesign.Controls.Add(Me.TabPageInstall)
        Me.TabControlDesign.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControlDesign.ItemSize = New System.Drawing.Size(0, 1)
        Me.TabControlDesign.Location = New System.Drawing.Point(0, 0)
        Me.TabControlDesign.Margin = New System.Windows.Forms.Padding(0)
        Me.TabControlDesign.Multiline = True
        Me.TabControlDesign.Name = "tabEnv"
        Me.TabControlDesign.SelectedIndex = 0
        Me.TabControlDesign.Size = New System.Drawing.Size(509, 146)
        Me.TabControlDesign.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControlDesign.TabIndex = 0
        Me.TabControlDesign.TabStop = False
        '
        'LabelCheckPixel
        '
        Me.LabelCheckPixel.AutoSize = True
        Me.LabelCheckPixel.Location = New System.Drawing.Point(5, 7)
        Me.LabelCheckPixel.Name = "lblHelp"
        Me.LabelCheckPixel.Size = New System.Drawing.Size(0, 13)
        Me.LabelCheckPixel.TabIndex = 9
        '
        'ButtonOk
        '
        Me.ButtonOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonOk.Location = New System.Drawing.Point(309, 0)
        Me.ButtonOk.Name = "btnEnv"
        Me.ButtonOk.Size = New System.Drawing.Size(94, 25)
        Me.ButtonOk.TabIndex = 10
        Me.ButtonOk.Text = "Envoyer"
        '
        'ButtonQuit
        '
        Me.ButtonQuit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonQuit.Location = New System.Drawing.Point(409, 0)
        Me.ButtonQuit.Name = "btnQuit"
        Me.ButtonQuit.Size = New System.Drawing.Size(94, 25)
        Me.ButtonQuit.TabIndex = 11
        Me.ButtonQuit.Text = "Quitter"
        '
        'F_Login
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(529, 330)
        Me.ControlBox = False
        Me.Controls.Add(Me.SplitIcon)
        Me.Cursor = System.Windows.Forms.Cursors.NoMove2D
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpProvider.SetHelpKeyword(Me, "939")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Name = "F_Login"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.TabPagePass.ResumeLayout(False)
        Me.TableLayoutPanelPassword.ResumeLayout(False)
        Me.TableLayoutPanelPassword.PerformLayout()
        Me.TabPageInstall.ResumeLayout(False)
        Me.TableLayoutPanelDirectory.ResumeLayout(False)
        Me.TableLayoutPanelDirectory.PerformLayout()
        Me.GroupBoxOptionInstall.ResumeLayout(False)
        Me.SplitIcon.Panel1.ResumeLayout(False)
        Me.SplitIcon.Panel2.ResumeLayout(False)
        CType(Me.SplitIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitIcon.ResumeLayout(False)
        CType(Me.PictureLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBack, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitDesign.Panel1.ResumeLayout(False)
        Me.SplitDesign.Panel2.ResumeLayout(False)
        Me.SplitDesign.Panel2.PerformLayout()
        CType(Me.SplitDesign, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitDesign.ResumeLayout(False)
        Me.TabControlDesign.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ImageListLogin As System.Windows.Forms.ImageList
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents TabPagePass As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanelPassword As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LabelPassword As System.Windows.Forms.Label
    Friend WithEvents TextBoxPassword As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxDisplayPassword As System.Windows.Forms.CheckBox
    Friend WithEvents TabPageInstall As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanelDirectory As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBoxOptionInstall As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonDataBaseNew As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonDataBaseExisting As System.Windows.Forms.RadioButton
    Friend WithEvents LabelDirectory As System.Windows.Forms.Label
    Friend WithEvents TextBoxDirectory As System.Windows.Forms.TextBox
    Friend WithEvents ButtonDirectory As System.Windows.Forms.Button
    Friend WithEvents SplitIcon As System.Windows.Forms.SplitContainer
    Friend WithEvents LabelLog2 As System.Windows.Forms.Label
    Friend WithEvents LabelLog1 As System.Windows.Forms.Label
    Friend WithEvents PictureLogo As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBack As System.Windows.Forms.PictureBox
    Friend WithEvents SplitDesign As System.Windows.Forms.SplitContainer
    Friend WithEvents TabControlDesign As System.Windows.Forms.TabControl
    Friend WithEvents LabelCheckPixel As System.Windows.Forms.Label
    Friend WithEvents ButtonOk As System.Windows.Forms.Button
    Friend WithEvents ButtonQuit As System.Windows.Forms.Button

End Class
