Partial Class F_Setup
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider
        Me.TP_Language = New System.Windows.Forms.TabPage
        Me.DisplayFullScreenCheckBox = New System.Windows.Forms.CheckBox
        Me.Label80 = New System.Windows.Forms.Label
        Me.NumericUpDown81 = New System.Windows.Forms.NumericUpDown
        Me.CheckBox79 = New System.Windows.Forms.CheckBox
        Me.CB_ResetDisplay = New System.Windows.Forms.CheckBox
        Me.L_Display = New System.Windows.Forms.Label
        Me.L_FontDefault = New System.Windows.Forms.Label
        Me.L_Font = New System.Windows.Forms.Label
        Me.Btn_Font = New System.Windows.Forms.Button
        Me.L_Language = New System.Windows.Forms.Label
        Me.CB_Language = New System.Windows.Forms.ComboBox
        Me.TP_Connection = New System.Windows.Forms.TabPage
        Me.CB_ProxyGetSystem = New System.Windows.Forms.CheckBox
        Me.CB_ProxyDisplayPass = New System.Windows.Forms.CheckBox
        Me.L_ProxyPass = New System.Windows.Forms.Label
        Me.L_ProxyUser = New System.Windows.Forms.Label
        Me.L_ProxyPort = New System.Windows.Forms.Label
        Me.L_ProxyName = New System.Windows.Forms.Label
        Me.NUD_ProxyPort = New System.Windows.Forms.NumericUpDown
        Me.TB_ProxyPass = New System.Windows.Forms.TextBox
        Me.TB_ProxyUser = New System.Windows.Forms.TextBox
        Me.CB_ProxyEnabled = New System.Windows.Forms.CheckBox
        Me.TB_ProxyName = New System.Windows.Forms.TextBox
        Me.TP_Backup = New System.Windows.Forms.TabPage
        Me.TB_BackupCurrentDirectory = New System.Windows.Forms.TextBox
        Me.L_BackupDeleteUnit = New System.Windows.Forms.Label
        Me.L_BackupPeriodicUnit = New System.Windows.Forms.Label
        Me.NUD_BackupPeriodic = New System.Windows.Forms.NumericUpDown
        Me.CB_BackupDelete = New System.Windows.Forms.CheckBox
        Me.NUD_BackupDelete = New System.Windows.Forms.NumericUpDown
        Me.CB_BackupPeriodic = New System.Windows.Forms.CheckBox
        Me.CB_BackupOpening = New System.Windows.Forms.CheckBox
        Me.L_BackupAutomaticDirectory = New System.Windows.Forms.Label
        Me.L_BackupCurrentDirectory = New System.Windows.Forms.Label
        Me.TB_BackupAutomaticDirectory = New System.Windows.Forms.TextBox
        Me.B_BackupAutomaticDirectory = New System.Windows.Forms.Button
        Me.Label37 = New System.Windows.Forms.Label
        Me.B_BackupCurrentDirectory = New System.Windows.Forms.Button
        Me.L_BackupCurrent = New System.Windows.Forms.Label
        Me.TabPage40 = New System.Windows.Forms.TabPage
        Me.GroupBox41 = New System.Windows.Forms.GroupBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.RadioButton44 = New System.Windows.Forms.RadioButton
        Me.RadioButton45 = New System.Windows.Forms.RadioButton
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.Button49 = New System.Windows.Forms.Button
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.Button52 = New System.Windows.Forms.Button
        Me.TP_Price = New System.Windows.Forms.TabPage
        Me.L_PriceControlRun = New System.Windows.Forms.Label
        Me.Btn_PriceControlRun = New System.Windows.Forms.Button
        Me.L_PriceControl = New System.Windows.Forms.Label
        Me.CB_LiveFrequency = New System.Windows.Forms.ComboBox
        Me.L_LiveFrequency = New System.Windows.Forms.Label
        Me.L_PriceLive = New System.Windows.Forms.Label
        Me.TP_Advanced = New System.Windows.Forms.TabPage
        Me.Label58 = New System.Windows.Forms.Label
        Me.NumericUpDown59 = New System.Windows.Forms.NumericUpDown
        Me.TB_ToolCalc = New System.Windows.Forms.TextBox
        Me.L_ToolCalc = New System.Windows.Forms.Label
        Me.L_ToolsName = New System.Windows.Forms.Label
        Me.L_Precision = New System.Windows.Forms.Label
        Me.TP_Maintenance = New System.Windows.Forms.TabPage
        Me.DisablePerfoDBCheckBox = New System.Windows.Forms.CheckBox
        Me.PrinterLabel = New System.Windows.Forms.Label
        Me.DefaultPrinterCheckBox = New System.Windows.Forms.CheckBox
        Me.L_Log = New System.Windows.Forms.Label
        Me.CB_EnablePerfoNextSession = New System.Windows.Forms.CheckBox
        Me.L_Update = New System.Windows.Forms.Label
        Me.CB_UpdateGesFineAtStartUp = New System.Windows.Forms.CheckBox
        Me.Label69 = New System.Windows.Forms.Label
        Me.Button70 = New System.Windows.Forms.Button
        Me.Button71 = New System.Windows.Forms.Button
        Me.Label72 = New System.Windows.Forms.Label
        Me.Button73 = New System.Windows.Forms.Button
        Me.Label74 = New System.Windows.Forms.Label
        Me.L_Maintenance = New System.Windows.Forms.Label
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.TV_Setup = New GesFineClass.BufferedTreeView
        Me.TC_Setup = New System.Windows.Forms.TabControl
        Me.OK = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        Me.TP_Language.SuspendLayout()
        CType(Me.NumericUpDown81, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_Connection.SuspendLayout()
        CType(Me.NUD_ProxyPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_Backup.SuspendLayout()
        CType(Me.NUD_BackupPeriodic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_BackupDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage40.SuspendLayout()
        Me.GroupBox41.SuspendLayout()
        Me.TP_Price.SuspendLayout()
        Me.TP_Advanced.SuspendLayout()
        CType(Me.NumericUpDown59, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_Maintenance.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.TC_Setup.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = ""
        '
        'TP_Language
        '
        Me.TP_Language.Controls.Add(Me.DisplayFullScreenCheckBox)
        Me.TP_Language.Controls.Add(Me.Label80)
        Me.TP_Language.Controls.Add(Me.NumericUpDown81)
        Me.TP_Language.Controls.Add(Me.CheckBox79)
        Me.TP_Language.Controls.Add(Me.CB_ResetDisplay)
        Me.TP_Language.Controls.Add(Me.L_Display)
        Me.TP_Language.Controls.Add(Me.L_FontDefault)
        Me.TP_Language.Controls.Add(Me.L_Font)
        Me.TP_Language.Controls.Add(Me.Btn_Font)
        Me.TP_Language.Controls.Add(Me.L_Language)
        Me.TP_Language.Controls.Add(Me.CB_Language)
        Me.HelpProvider.SetHelpKeyword(Me.TP_Language, "Utilisation_du_logiciel/Configuration_du_logiciel/Compte.htm")
        Me.HelpProvider.SetHelpNavigator(Me.TP_Language, System.Windows.Forms.HelpNavigator.Topic)
        Me.TP_Language.Location = New System.Drawing.Point(4, 5)
        Me.TP_Language.Name = "TabPage06"
        Me.TP_Language.Padding = New System.Windows.Forms.Padding(3)
        Me.HelpProvider.SetShowHelp(Me.TP_Language, True)
        Me.TP_Language.Size = New System.Drawing.Size(478, 432)
        Me.TP_Language.TabIndex = 2
        Me.TP_Language.UseVisualStyleBackColor = True
        '
        'DisplayFullScreenCheckBox
        '
        Me.DisplayFullScreenCheckBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DisplayFullScreenCheckBox.AutoEllipsis = True
        Me.DisplayFullScreenCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.DisplayFullScreenCheckBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DisplayFullScreenCheckBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DisplayFullScreenCheckBox.Location = New System.Drawing.Point(2, 184)
        Me.DisplayFullScreenCheckBox.Name = "DisplayFullScreenCheckBox"
        Me.DisplayFullScreenCheckBox.Size = New System.Drawing.Size(470, 25)
        Me.DisplayFullScreenCheckBox.TabIndex = 9
        Me.DisplayFullScreenCheckBox.Text = "Stockage des données sous l'année en cours"
        Me.DisplayFullScreenCheckBox.UseVisualStyleBackColor = True
        '
        'Label80
        '
        Me.Label80.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label80.AutoEllipsis = True
        Me.Label80.Location = New System.Drawing.Point(4, 153)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(357, 20)
        Me.Label80.TabIndex = 7
        Me.Label80.Text = "Année courante (utilisée pour le stockage des données) :"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NumericUpDown81
        '
        Me.NumericUpDown81.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDown81.Location = New System.Drawing.Point(377, 150)
        Me.NumericUpDown81.Maximum = New Decimal(New Integer() {40, 0, 0, 0})
        Me.NumericUpDown81.Minimum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.NumericUpDown81.Name = "NumericUpDown81"
        Me.NumericUpDown81.Size = New System.Drawing.Size(95, 20)
        Me.NumericUpDown81.TabIndex = 8
        Me.NumericUpDown81.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown81.ThousandsSeparator = True
        Me.NumericUpDown81.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'CheckBox79
        '
        Me.CheckBox79.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckBox79.AutoEllipsis = True
        Me.CheckBox79.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckBox79.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CheckBox79.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox79.Location = New System.Drawing.Point(2, 248)
        Me.CheckBox79.Name = "CheckBox79"
        Me.CheckBox79.Size = New System.Drawing.Size(470, 25)
        Me.CheckBox79.TabIndex = 11
        Me.CheckBox79.Text = "Enregistrer les montants en €uros sans les centimes"
        Me.CheckBox79.UseVisualStyleBackColor = True
        '
        'CB_ResetDisplay
        '
        Me.CB_ResetDisplay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_ResetDisplay.AutoEllipsis = True
        Me.CB_ResetDisplay.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_ResetDisplay.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CB_ResetDisplay.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_ResetDisplay.Location = New System.Drawing.Point(2, 216)
        Me.CB_ResetDisplay.Name = "CheckBox78"
        Me.CB_ResetDisplay.Size = New System.Drawing.Size(470, 25)
        Me.CB_ResetDisplay.TabIndex = 10
        Me.CB_ResetDisplay.Text = "Impression après enregistrement d'un investissement, d'un versement ou d'un créan" & _
            "cier"
        Me.CB_ResetDisplay.UseVisualStyleBackColor = True
        '
        'L_Display
        '
        Me.L_Display.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Display.AutoEllipsis = True
        Me.L_Display.Location = New System.Drawing.Point(3, 126)
        Me.L_Display.Name = "Label07"
        Me.L_Display.Size = New System.Drawing.Size(469, 20)
        Me.L_Display.TabIndex = 6
        Me.L_Display.Text = "Gestion classique > nombre d'unités monétaires sur lesquelles vous gérez"
        Me.L_Display.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_FontDefault
        '
        Me.L_FontDefault.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_FontDefault.AutoEllipsis = True
        Me.L_FontDefault.Location = New System.Drawing.Point(3, 91)
        Me.L_FontDefault.Name = "Label08"
        Me.L_FontDefault.Size = New System.Drawing.Size(369, 35)
        Me.L_FontDefault.TabIndex = 4
        '
        'L_Font
        '
        Me.L_Font.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Font.AutoEllipsis = True
        Me.L_Font.Location = New System.Drawing.Point(3, 66)
        Me.L_Font.Name = "Label09"
        Me.L_Font.Size = New System.Drawing.Size(469, 20)
        Me.L_Font.TabIndex = 3
        Me.L_Font.Text = "Monnaie en cours"
        Me.L_Font.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Btn_Font
        '
        Me.Btn_Font.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Font.Location = New System.Drawing.Point(377, 88)
        Me.Btn_Font.Name = "Button10"
        Me.Btn_Font.Size = New System.Drawing.Size(98, 23)
        Me.Btn_Font.TabIndex = 5
        Me.Btn_Font.UseVisualStyleBackColor = True
        '
        'L_Language
        '
        Me.L_Language.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Language.AutoEllipsis = True
        Me.L_Language.Location = New System.Drawing.Point(3, 3)
        Me.L_Language.Name = "Label11"
        Me.L_Language.Size = New System.Drawing.Size(469, 20)
        Me.L_Language.TabIndex = 1
        Me.L_Language.Text = "Activation du compte"
        Me.L_Language.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_Language
        '
        Me.CB_Language.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_Language.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Language.FormattingEnabled = True
        Me.CB_Language.Location = New System.Drawing.Point(6, 27)
        Me.CB_Language.Name = "ComboBox12"
        Me.CB_Language.Size = New System.Drawing.Size(289, 21)
        Me.CB_Language.TabIndex = 2
        '
        'TP_Connection
        '
        Me.TP_Connection.Controls.Add(Me.CB_ProxyGetSystem)
        Me.TP_Connection.Controls.Add(Me.CB_ProxyDisplayPass)
        Me.TP_Connection.Controls.Add(Me.L_ProxyPass)
        Me.TP_Connection.Controls.Add(Me.L_ProxyUser)
        Me.TP_Connection.Controls.Add(Me.L_ProxyPort)
        Me.TP_Connection.Controls.Add(Me.L_ProxyName)
        Me.TP_Connection.Controls.Add(Me.NUD_ProxyPort)
        Me.TP_Connection.Controls.Add(Me.TB_ProxyPass)
        Me.TP_Connection.Controls.Add(Me.TB_ProxyUser)
        Me.TP_Connection.Controls.Add(Me.CB_ProxyEnabled)
        Me.TP_Connection.Controls.Add(Me.TB_ProxyName)
        Me.HelpProvider.SetHelpKeyword(Me.TP_Connection, "")
        Me.HelpProvider.SetHelpNavigator(Me.TP_Connection, System.Windows.Forms.HelpNavigator.TopicId)
        Me.TP_Connection.Location = New System.Drawing.Point(4, 5)
        Me.TP_Connection.Name = "TabPage13"
        Me.TP_Connection.Padding = New System.Windows.Forms.Padding(3)
        Me.HelpProvider.SetShowHelp(Me.TP_Connection, True)
        Me.TP_Connection.Size = New System.Drawing.Size(478, 432)
        Me.TP_Connection.TabIndex = 1
        Me.TP_Connection.UseVisualStyleBackColor = True
        '
        'CB_ProxyGetSystem
        '
        Me.CB_ProxyGetSystem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_ProxyGetSystem.AutoEllipsis = True
        Me.CB_ProxyGetSystem.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_ProxyGetSystem.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CB_ProxyGetSystem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_ProxyGetSystem.Location = New System.Drawing.Point(2, 26)
        Me.CB_ProxyGetSystem.Name = "CheckBox85"
        Me.CB_ProxyGetSystem.Size = New System.Drawing.Size(462, 21)
        Me.CB_ProxyGetSystem.TabIndex = 2
        Me.CB_ProxyGetSystem.Text = ""
        Me.CB_ProxyGetSystem.UseVisualStyleBackColor = True
        '
        'CB_ProxyDisplayPass
        '
        Me.CB_ProxyDisplayPass.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_ProxyDisplayPass.AutoEllipsis = True
        Me.CB_ProxyDisplayPass.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_ProxyDisplayPass.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CB_ProxyDisplayPass.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_ProxyDisplayPass.Location = New System.Drawing.Point(108, 136)
        Me.CB_ProxyDisplayPass.Name = "CheckBox14"
        Me.CB_ProxyDisplayPass.Size = New System.Drawing.Size(252, 20)
        Me.CB_ProxyDisplayPass.TabIndex = 10
        Me.CB_ProxyDisplayPass.Text = ""
        Me.CB_ProxyDisplayPass.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_ProxyDisplayPass.UseVisualStyleBackColor = True
        '
        'L_ProxyPass
        '
        Me.L_ProxyPass.AutoEllipsis = True
        Me.L_ProxyPass.Location = New System.Drawing.Point(3, 136)
        Me.L_ProxyPass.Name = "Label15"
        Me.L_ProxyPass.Size = New System.Drawing.Size(99, 20)
        Me.L_ProxyPass.TabIndex = 9
        Me.L_ProxyPass.Text = ""
        Me.L_ProxyPass.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_ProxyUser
        '
        Me.L_ProxyUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_ProxyUser.AutoEllipsis = True
        Me.L_ProxyUser.Location = New System.Drawing.Point(3, 107)
        Me.L_ProxyUser.Name = "Label16"
        Me.L_ProxyUser.Size = New System.Drawing.Size(357, 20)
        Me.L_ProxyUser.TabIndex = 7
        Me.L_ProxyUser.Text = ""
        Me.L_ProxyUser.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_ProxyPort
        '
        Me.L_ProxyPort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_ProxyPort.AutoEllipsis = True
        Me.L_ProxyPort.Location = New System.Drawing.Point(3, 80)
        Me.L_ProxyPort.Name = "Label17"
        Me.L_ProxyPort.Size = New System.Drawing.Size(357, 20)
        Me.L_ProxyPort.TabIndex = 5
        Me.L_ProxyPort.Text = ""
        Me.L_ProxyPort.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_ProxyName
        '
        Me.L_ProxyName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_ProxyName.AutoEllipsis = True
        Me.L_ProxyName.Location = New System.Drawing.Point(3, 53)
        Me.L_ProxyName.Name = "Label18"
        Me.L_ProxyName.Size = New System.Drawing.Size(278, 20)
        Me.L_ProxyName.TabIndex = 3
        Me.L_ProxyName.Text = ""
        Me.L_ProxyName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_ProxyPort
        '
        Me.NUD_ProxyPort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_ProxyPort.Location = New System.Drawing.Point(366, 80)
        Me.NUD_ProxyPort.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.NUD_ProxyPort.Name = "NumericUpDown19"
        Me.NUD_ProxyPort.Size = New System.Drawing.Size(105, 20)
        Me.NUD_ProxyPort.TabIndex = 6
        Me.NUD_ProxyPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NUD_ProxyPort.ThousandsSeparator = True
        '
        'TB_ProxyPass
        '
        Me.TB_ProxyPass.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_ProxyPass.Location = New System.Drawing.Point(366, 134)
        Me.TB_ProxyPass.Name = "TextBox20"
        Me.TB_ProxyPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TB_ProxyPass.Size = New System.Drawing.Size(106, 20)
        Me.TB_ProxyPass.TabIndex = 11
        Me.TB_ProxyPass.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_ProxyUser
        '
        Me.TB_ProxyUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_ProxyUser.Location = New System.Drawing.Point(366, 107)
        Me.TB_ProxyUser.Name = "TextBox21"
        Me.TB_ProxyUser.Size = New System.Drawing.Size(105, 20)
        Me.TB_ProxyUser.TabIndex = 8
        Me.TB_ProxyUser.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CB_ProxyEnabled
        '
        Me.CB_ProxyEnabled.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_ProxyEnabled.AutoEllipsis = True
        Me.CB_ProxyEnabled.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_ProxyEnabled.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CB_ProxyEnabled.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_ProxyEnabled.Location = New System.Drawing.Point(2, -1)
        Me.CB_ProxyEnabled.Name = "CheckBox22"
        Me.CB_ProxyEnabled.Size = New System.Drawing.Size(462, 25)
        Me.CB_ProxyEnabled.TabIndex = 1
        Me.CB_ProxyEnabled.Text = "Classe de prêts"
        Me.CB_ProxyEnabled.UseVisualStyleBackColor = True
        '
        'TB_ProxyName
        '
        Me.TB_ProxyName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_ProxyName.Location = New System.Drawing.Point(288, 53)
        Me.TB_ProxyName.Name = "TextBox23"
        Me.TB_ProxyName.Size = New System.Drawing.Size(184, 20)
        Me.TB_ProxyName.TabIndex = 4
        '
        'TP_Backup
        '
        Me.TP_Backup.Controls.Add(Me.TB_BackupCurrentDirectory)
        Me.TP_Backup.Controls.Add(Me.L_BackupDeleteUnit)
        Me.TP_Backup.Controls.Add(Me.L_BackupPeriodicUnit)
        Me.TP_Backup.Controls.Add(Me.NUD_BackupPeriodic)
        Me.TP_Backup.Controls.Add(Me.CB_BackupDelete)
        Me.TP_Backup.Controls.Add(Me.NUD_BackupDelete)
        Me.TP_Backup.Controls.Add(Me.CB_BackupPeriodic)
        Me.TP_Backup.Controls.Add(Me.CB_BackupOpening)
        Me.TP_Backup.Controls.Add(Me.L_BackupAutomaticDirectory)
        Me.TP_Backup.Controls.Add(Me.L_BackupCurrentDirectory)
        Me.TP_Backup.Controls.Add(Me.TB_BackupAutomaticDirectory)
        Me.TP_Backup.Controls.Add(Me.B_BackupAutomaticDirectory)
        Me.TP_Backup.Controls.Add(Me.Label37)
        Me.TP_Backup.Controls.Add(Me.B_BackupCurrentDirectory)
        Me.TP_Backup.Controls.Add(Me.L_BackupCurrent)
        Me.HelpProvider.SetHelpKeyword(Me.TP_Backup, "Utilisation_du_logiciel/Configuration_du_logiciel/Impressions.htm")
        Me.HelpProvider.SetHelpNavigator(Me.TP_Backup, System.Windows.Forms.HelpNavigator.Topic)
        Me.TP_Backup.Location = New System.Drawing.Point(4, 5)
        Me.TP_Backup.Name = "TabPage24"
        Me.HelpProvider.SetShowHelp(Me.TP_Backup, True)
        Me.TP_Backup.Size = New System.Drawing.Size(478, 432)
        Me.TP_Backup.TabIndex = 0
        Me.TP_Backup.UseVisualStyleBackColor = True
        '
        'TB_BackupCurrentDirectory
        '
        Me.TB_BackupCurrentDirectory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_BackupCurrentDirectory.BackColor = System.Drawing.SystemColors.Window
        Me.TB_BackupCurrentDirectory.Location = New System.Drawing.Point(6, 50)
        Me.TB_BackupCurrentDirectory.Name = "TextBox25"
        Me.TB_BackupCurrentDirectory.ReadOnly = True
        Me.TB_BackupCurrentDirectory.Size = New System.Drawing.Size(437, 20)
        Me.TB_BackupCurrentDirectory.TabIndex = 3
        '
        'L_BackupDeleteUnit
        '
        Me.L_BackupDeleteUnit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_BackupDeleteUnit.AutoEllipsis = True
        Me.L_BackupDeleteUnit.Location = New System.Drawing.Point(429, 232)
        Me.L_BackupDeleteUnit.Name = "Label26"
        Me.L_BackupDeleteUnit.Size = New System.Drawing.Size(43, 20)
        Me.L_BackupDeleteUnit.TabIndex = 15
        Me.L_BackupDeleteUnit.Text = "2"
        Me.L_BackupDeleteUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_BackupPeriodicUnit
        '
        Me.L_BackupPeriodicUnit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_BackupPeriodicUnit.AutoEllipsis = True
        Me.L_BackupPeriodicUnit.Location = New System.Drawing.Point(429, 194)
        Me.L_BackupPeriodicUnit.Name = "Label27"
        Me.L_BackupPeriodicUnit.Size = New System.Drawing.Size(46, 20)
        Me.L_BackupPeriodicUnit.TabIndex = 12
        Me.L_BackupPeriodicUnit.Text = "2"
        Me.L_BackupPeriodicUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_BackupPeriodic
        '
        Me.NUD_BackupPeriodic.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_BackupPeriodic.Location = New System.Drawing.Point(357, 194)
        Me.NUD_BackupPeriodic.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NUD_BackupPeriodic.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_BackupPeriodic.Name = "NumericUpDown28"
        Me.NUD_BackupPeriodic.Size = New System.Drawing.Size(66, 20)
        Me.NUD_BackupPeriodic.TabIndex = 11
        Me.NUD_BackupPeriodic.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NUD_BackupPeriodic.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CB_BackupDelete
        '
        Me.CB_BackupDelete.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_BackupDelete.AutoEllipsis = True
        Me.CB_BackupDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CB_BackupDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_BackupDelete.Location = New System.Drawing.Point(9, 232)
        Me.CB_BackupDelete.Name = "CheckBox29"
        Me.CB_BackupDelete.Size = New System.Drawing.Size(336, 24)
        Me.CB_BackupDelete.TabIndex = 13
        Me.CB_BackupDelete.Text = "Classe de prêts > Pas de la classe et du sous-compte :"
        Me.CB_BackupDelete.UseVisualStyleBackColor = True
        '
        'NUD_BackupDelete
        '
        Me.NUD_BackupDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_BackupDelete.Location = New System.Drawing.Point(357, 232)
        Me.NUD_BackupDelete.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NUD_BackupDelete.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_BackupDelete.Name = "NumericUpDown30"
        Me.NUD_BackupDelete.Size = New System.Drawing.Size(66, 20)
        Me.NUD_BackupDelete.TabIndex = 14
        Me.NUD_BackupDelete.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NUD_BackupDelete.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CB_BackupPeriodic
        '
        Me.CB_BackupPeriodic.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_BackupPeriodic.AutoEllipsis = True
        Me.CB_BackupPeriodic.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CB_BackupPeriodic.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_BackupPeriodic.Location = New System.Drawing.Point(9, 192)
        Me.CB_BackupPeriodic.Name = "CheckBox31"
        Me.CB_BackupPeriodic.Size = New System.Drawing.Size(336, 24)
        Me.CB_BackupPeriodic.TabIndex = 10
        Me.CB_BackupPeriodic.Text = ""
        Me.CB_BackupPeriodic.UseVisualStyleBackColor = True
        '
        'CB_BackupOpening
        '
        Me.CB_BackupOpening.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_BackupOpening.AutoEllipsis = True
        Me.CB_BackupOpening.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CB_BackupOpening.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_BackupOpening.Location = New System.Drawing.Point(9, 164)
        Me.CB_BackupOpening.Name = "CheckBox32"
        Me.CB_BackupOpening.Size = New System.Drawing.Size(466, 24)
        Me.CB_BackupOpening.TabIndex = 9
        Me.CB_BackupOpening.Text = ""
        Me.CB_BackupOpening.UseVisualStyleBackColor = True
        '
        'L_BackupAutomaticDirectory
        '
        Me.L_BackupAutomaticDirectory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_BackupAutomaticDirectory.AutoEllipsis = True
        Me.L_BackupAutomaticDirectory.Location = New System.Drawing.Point(3, 109)
        Me.L_BackupAutomaticDirectory.Name = "Label33"
        Me.L_BackupAutomaticDirectory.Size = New System.Drawing.Size(469, 20)
        Me.L_BackupAutomaticDirectory.TabIndex = 6
        Me.L_BackupAutomaticDirectory.Text = ""
        Me.L_BackupAutomaticDirectory.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_BackupCurrentDirectory
        '
        Me.L_BackupCurrentDirectory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_BackupCurrentDirectory.AutoEllipsis = True
        Me.L_BackupCurrentDirectory.Location = New System.Drawing.Point(3, 28)
        Me.L_BackupCurrentDirectory.Name = "Label34"
        Me.L_BackupCurrentDirectory.Size = New System.Drawing.Size(469, 20)
        Me.L_BackupCurrentDirectory.TabIndex = 2
        Me.L_BackupCurrentDirectory.Text = ""
        Me.L_BackupCurrentDirectory.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_BackupAutomaticDirectory
        '
        Me.TB_BackupAutomaticDirectory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_BackupAutomaticDirectory.BackColor = System.Drawing.SystemColors.Window
        Me.TB_BackupAutomaticDirectory.Location = New System.Drawing.Point(6, 131)
        Me.TB_BackupAutomaticDirectory.Name = "TextBox35"
        Me.TB_BackupAutomaticDirectory.ReadOnly = True
        Me.TB_BackupAutomaticDirectory.Size = New System.Drawing.Size(437, 20)
        Me.TB_BackupAutomaticDirectory.TabIndex = 7
        '
        'B_BackupAutomaticDirectory
        '
        Me.B_BackupAutomaticDirectory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_BackupAutomaticDirectory.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.B_BackupAutomaticDirectory.Location = New System.Drawing.Point(449, 129)
        Me.B_BackupAutomaticDirectory.Name = "Button36"
        Me.B_BackupAutomaticDirectory.Size = New System.Drawing.Size(24, 23)
        Me.B_BackupAutomaticDirectory.TabIndex = 8
        Me.B_BackupAutomaticDirectory.Text = "..."
        Me.B_BackupAutomaticDirectory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.B_BackupAutomaticDirectory.UseVisualStyleBackColor = True
        '
        'Label37
        '
        Me.Label37.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label37.AutoEllipsis = True
        Me.Label37.Location = New System.Drawing.Point(3, 84)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(469, 20)
        Me.Label37.TabIndex = 5
        Me.Label37.Text = ""
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_BackupCurrentDirectory
        '
        Me.B_BackupCurrentDirectory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_BackupCurrentDirectory.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.B_BackupCurrentDirectory.Location = New System.Drawing.Point(449, 48)
        Me.B_BackupCurrentDirectory.Name = "Button38"
        Me.B_BackupCurrentDirectory.Size = New System.Drawing.Size(24, 23)
        Me.B_BackupCurrentDirectory.TabIndex = 4
        Me.B_BackupCurrentDirectory.Text = "..."
        Me.B_BackupCurrentDirectory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.B_BackupCurrentDirectory.UseVisualStyleBackColor = True
        '
        'L_BackupCurrent
        '
        Me.L_BackupCurrent.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_BackupCurrent.AutoEllipsis = True
        Me.L_BackupCurrent.Location = New System.Drawing.Point(3, 3)
        Me.L_BackupCurrent.Name = "Label39"
        Me.L_BackupCurrent.Size = New System.Drawing.Size(469, 20)
        Me.L_BackupCurrent.TabIndex = 1
        Me.L_BackupCurrent.Text = "URL d'affichage des pdf"
        Me.L_BackupCurrent.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage40
        '
        Me.TabPage40.Controls.Add(Me.GroupBox41)
        Me.TabPage40.Controls.Add(Me.Label46)
        Me.TabPage40.Controls.Add(Me.Label47)
        Me.TabPage40.Controls.Add(Me.Label48)
        Me.TabPage40.Controls.Add(Me.Button49)
        Me.TabPage40.Controls.Add(Me.Label50)
        Me.TabPage40.Controls.Add(Me.Label51)
        Me.TabPage40.Controls.Add(Me.Button52)
        Me.HelpProvider.SetHelpKeyword(Me.TabPage40, "Utilisation_du_logiciel/Configuration_du_logiciel/Rapports.htm")
        Me.HelpProvider.SetHelpNavigator(Me.TabPage40, System.Windows.Forms.HelpNavigator.Topic)
        Me.TabPage40.Location = New System.Drawing.Point(4, 5)
        Me.TabPage40.Name = "TabPage40"
        Me.TabPage40.Padding = New System.Windows.Forms.Padding(3)
        Me.HelpProvider.SetShowHelp(Me.TabPage40, True)
        Me.TabPage40.Size = New System.Drawing.Size(478, 432)
        Me.TabPage40.TabIndex = 8
        Me.TabPage40.UseVisualStyleBackColor = True
        '
        'GroupBox41
        '
        Me.GroupBox41.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox41.Controls.Add(Me.Label42)
        Me.GroupBox41.Controls.Add(Me.Label43)
        Me.GroupBox41.Controls.Add(Me.RadioButton44)
        Me.GroupBox41.Controls.Add(Me.RadioButton45)
        Me.GroupBox41.Location = New System.Drawing.Point(9, 166)
        Me.GroupBox41.Name = "GroupBox41"
        Me.GroupBox41.Size = New System.Drawing.Size(462, 165)
        Me.GroupBox41.TabIndex = 8
        Me.GroupBox41.TabStop = False
        Me.GroupBox41.Text = "Comptes court terme"
        '
        'Label42
        '
        Me.Label42.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label42.AutoEllipsis = True
        Me.Label42.Location = New System.Drawing.Point(28, 126)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(428, 35)
        Me.Label42.TabIndex = 9
        '
        'Label43
        '
        Me.Label43.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label43.AutoEllipsis = True
        Me.Label43.Location = New System.Drawing.Point(25, 54)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(430, 35)
        Me.Label43.TabIndex = 8
        '
        'RadioButton44
        '
        Me.RadioButton44.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButton44.Location = New System.Drawing.Point(7, 92)
        Me.RadioButton44.Name = "RadioButton44"
        Me.RadioButton44.Size = New System.Drawing.Size(449, 30)
        Me.RadioButton44.TabIndex = 1
        Me.RadioButton44.TabStop = True
        Me.RadioButton44.Text = "en prise de date de mise en stock"
        Me.RadioButton44.UseVisualStyleBackColor = True
        '
        'RadioButton45
        '
        Me.RadioButton45.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadioButton45.Location = New System.Drawing.Point(7, 20)
        Me.RadioButton45.Name = "RadioButton45"
        Me.RadioButton45.Size = New System.Drawing.Size(449, 30)
        Me.RadioButton45.TabIndex = 0
        Me.RadioButton45.TabStop = True
        Me.RadioButton45.Text = "en prise de date deversement"
        Me.RadioButton45.UseVisualStyleBackColor = True
        '
        'Label46
        '
        Me.Label46.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label46.AutoEllipsis = True
        Me.Label46.Location = New System.Drawing.Point(3, 141)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(469, 20)
        Me.Label46.TabIndex = 7
        Me.Label46.Text = "Gestion des versements et appels de cotisations"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label47
        '
        Me.Label47.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label47.AutoEllipsis = True
        Me.Label47.Location = New System.Drawing.Point(3, 72)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(469, 20)
        Me.Label47.TabIndex = 6
        Me.Label47.Text = "Utilisation de la prise de date souhaitée par défaut :"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label48
        '
        Me.Label48.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label48.AutoEllipsis = True
        Me.Label48.Location = New System.Drawing.Point(3, 97)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(369, 35)
        Me.Label48.TabIndex = 4
        '
        'Button49
        '
        Me.Button49.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button49.Location = New System.Drawing.Point(376, 94)
        Me.Button49.Name = "Button49"
        Me.Button49.Size = New System.Drawing.Size(98, 23)
        Me.Button49.TabIndex = 5
        Me.Button49.UseVisualStyleBackColor = True
        '
        'Label50
        '
        Me.Label50.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label50.AutoEllipsis = True
        Me.Label50.Location = New System.Drawing.Point(3, 28)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(369, 35)
        Me.Label50.TabIndex = 2
        '
        'Label51
        '
        Me.Label51.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label51.AutoEllipsis = True
        Me.Label51.Location = New System.Drawing.Point(3, 3)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(469, 20)
        Me.Label51.TabIndex = 1
        Me.Label51.Text = "Chemin de la liste"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button52
        '
        Me.Button52.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button52.Location = New System.Drawing.Point(376, 25)
        Me.Button52.Name = "Button52"
        Me.Button52.Size = New System.Drawing.Size(98, 23)
        Me.Button52.TabIndex = 3
        Me.Button52.UseVisualStyleBackColor = True
        '
        'TP_Price
        '
        Me.TP_Price.Controls.Add(Me.L_PriceControlRun)
        Me.TP_Price.Controls.Add(Me.Btn_PriceControlRun)
        Me.TP_Price.Controls.Add(Me.L_PriceControl)
        Me.TP_Price.Controls.Add(Me.CB_LiveFrequency)
        Me.TP_Price.Controls.Add(Me.L_LiveFrequency)
        Me.TP_Price.Controls.Add(Me.L_PriceLive)
        Me.HelpProvider.SetHelpKeyword(Me.TP_Price, "")
        Me.HelpProvider.SetHelpNavigator(Me.TP_Price, System.Windows.Forms.HelpNavigator.TopicId)
        Me.TP_Price.Location = New System.Drawing.Point(4, 5)
        Me.TP_Price.Name = "TabPage53"
        Me.TP_Price.Padding = New System.Windows.Forms.Padding(3)
        Me.HelpProvider.SetShowHelp(Me.TP_Price, True)
        Me.TP_Price.Size = New System.Drawing.Size(478, 432)
        Me.TP_Price.TabIndex = 9
        Me.TP_Price.UseVisualStyleBackColor = True
        '
        'L_PriceControlRun
        '
        Me.L_PriceControlRun.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_PriceControlRun.AutoEllipsis = True
        Me.L_PriceControlRun.Location = New System.Drawing.Point(3, 94)
        Me.L_PriceControlRun.Name = "Label83"
        Me.L_PriceControlRun.Size = New System.Drawing.Size(366, 123)
        Me.L_PriceControlRun.TabIndex = 5
        '
        'Btn_PriceControlRun
        '
        Me.Btn_PriceControlRun.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_PriceControlRun.Location = New System.Drawing.Point(377, 91)
        Me.Btn_PriceControlRun.Name = "Button84"
        Me.Btn_PriceControlRun.Size = New System.Drawing.Size(98, 23)
        Me.Btn_PriceControlRun.TabIndex = 6
        Me.Btn_PriceControlRun.UseVisualStyleBackColor = True
        '
        'L_PriceControl
        '
        Me.L_PriceControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_PriceControl.AutoEllipsis = True
        Me.L_PriceControl.Location = New System.Drawing.Point(3, 69)
        Me.L_PriceControl.Name = "Label82"
        Me.L_PriceControl.Size = New System.Drawing.Size(469, 20)
        Me.L_PriceControl.TabIndex = 4
        Me.L_PriceControl.Text = ""
        Me.L_PriceControl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_LiveFrequency
        '
        Me.CB_LiveFrequency.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_LiveFrequency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_LiveFrequency.FormattingEnabled = True
        Me.CB_LiveFrequency.Location = New System.Drawing.Point(377, 25)
        Me.CB_LiveFrequency.Name = "ComboBox54"
        Me.CB_LiveFrequency.Size = New System.Drawing.Size(97, 21)
        Me.CB_LiveFrequency.TabIndex = 3
        '
        'L_LiveFrequency
        '
        Me.L_LiveFrequency.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_LiveFrequency.AutoEllipsis = True
        Me.L_LiveFrequency.Location = New System.Drawing.Point(3, 28)
        Me.L_LiveFrequency.Name = "Label55"
        Me.L_LiveFrequency.Size = New System.Drawing.Size(366, 35)
        Me.L_LiveFrequency.TabIndex = 2
        Me.L_LiveFrequency.Text = ""
        '
        'L_PriceLive
        '
        Me.L_PriceLive.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_PriceLive.AutoEllipsis = True
        Me.L_PriceLive.Location = New System.Drawing.Point(3, 3)
        Me.L_PriceLive.Name = "Label56"
        Me.L_PriceLive.Size = New System.Drawing.Size(469, 20)
        Me.L_PriceLive.TabIndex = 1
        Me.L_PriceLive.Text = ""
        Me.L_PriceLive.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TP_Advanced
        '
        Me.TP_Advanced.Controls.Add(Me.Label58)
        Me.TP_Advanced.Controls.Add(Me.NumericUpDown59)
        Me.TP_Advanced.Controls.Add(Me.TB_ToolCalc)
        Me.TP_Advanced.Controls.Add(Me.L_ToolCalc)
        Me.TP_Advanced.Controls.Add(Me.L_ToolsName)
        Me.TP_Advanced.Controls.Add(Me.L_Precision)
        Me.HelpProvider.SetHelpKeyword(Me.TP_Advanced, "Utilisation_du_logiciel/Configuration_du_logiciel/Sauvegarde_automatique_des_" & _
                "données.htm")
        Me.HelpProvider.SetHelpNavigator(Me.TP_Advanced, System.Windows.Forms.HelpNavigator.Topic)
        Me.TP_Advanced.Location = New System.Drawing.Point(4, 5)
        Me.TP_Advanced.Name = "TabPage57"
        Me.TP_Advanced.Padding = New System.Windows.Forms.Padding(3)
        Me.HelpProvider.SetShowHelp(Me.TP_Advanced, True)
        Me.TP_Advanced.Size = New System.Drawing.Size(478, 432)
        Me.TP_Advanced.TabIndex = 5
        Me.TP_Advanced.UseVisualStyleBackColor = True
        '
        'Label58
        '
        Me.Label58.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label58.AutoEllipsis = True
        Me.Label58.Location = New System.Drawing.Point(3, 28)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(398, 35)
        Me.Label58.TabIndex = 10
        Me.Label58.Text = "Chemin de sauvegarde :"
        '
        'NumericUpDown59
        '
        Me.NumericUpDown59.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NumericUpDown59.Location = New System.Drawing.Point(408, 25)
        Me.NumericUpDown59.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.NumericUpDown59.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.NumericUpDown59.Name = "NumericUpDown59"
        Me.NumericUpDown59.Size = New System.Drawing.Size(66, 20)
        Me.NumericUpDown59.TabIndex = 11
        Me.NumericUpDown59.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown59.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'TB_ToolCalc
        '
        Me.TB_ToolCalc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_ToolCalc.Location = New System.Drawing.Point(157, 94)
        Me.TB_ToolCalc.Name = "TextBox60"
        Me.TB_ToolCalc.Size = New System.Drawing.Size(317, 20)
        Me.TB_ToolCalc.TabIndex = 22
        '
        'L_ToolCalc
        '
        Me.L_ToolCalc.AutoEllipsis = True
        Me.L_ToolCalc.Location = New System.Drawing.Point(3, 96)
        Me.L_ToolCalc.Name = "Label61"
        Me.L_ToolCalc.Size = New System.Drawing.Size(148, 20)
        Me.L_ToolCalc.TabIndex = 21
        Me.L_ToolCalc.Text = "Nombre de sauvegarde :"
        Me.L_ToolCalc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_ToolsName
        '
        Me.L_ToolsName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_ToolsName.AutoEllipsis = True
        Me.L_ToolsName.Location = New System.Drawing.Point(3, 71)
        Me.L_ToolsName.Name = "Label62"
        Me.L_ToolsName.Size = New System.Drawing.Size(469, 20)
        Me.L_ToolsName.TabIndex = 20
        Me.L_ToolsName.Text = "Fréquence de sauvegarde :"
        Me.L_ToolsName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Precision
        '
        Me.L_Precision.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Precision.AutoEllipsis = True
        Me.L_Precision.Location = New System.Drawing.Point(3, 3)
        Me.L_Precision.Name = "Label63"
        Me.L_Precision.Size = New System.Drawing.Size(469, 20)
        Me.L_Precision.TabIndex = 1
        Me.L_Precision.Text = ""
        Me.L_Precision.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TP_Maintenance
        '
        Me.TP_Maintenance.Controls.Add(Me.DisablePerfoDBCheckBox)
        Me.TP_Maintenance.Controls.Add(Me.PrinterLabel)
        Me.TP_Maintenance.Controls.Add(Me.DefaultPrinterCheckBox)
        Me.TP_Maintenance.Controls.Add(Me.L_Log)
        Me.TP_Maintenance.Controls.Add(Me.CB_EnablePerfoNextSession)
        Me.TP_Maintenance.Controls.Add(Me.L_Update)
        Me.TP_Maintenance.Controls.Add(Me.CB_UpdateGesFineAtStartUp)
        Me.TP_Maintenance.Controls.Add(Me.Label69)
        Me.TP_Maintenance.Controls.Add(Me.Button70)
        Me.TP_Maintenance.Controls.Add(Me.Button71)
        Me.TP_Maintenance.Controls.Add(Me.Label72)
        Me.TP_Maintenance.Controls.Add(Me.Button73)
        Me.TP_Maintenance.Controls.Add(Me.Label74)
        Me.TP_Maintenance.Controls.Add(Me.L_Maintenance)
        Me.HelpProvider.SetHelpKeyword(Me.TP_Maintenance, "Utilisation_du_logiciel/Configuration_du_logiciel/Impessions.htm")
        Me.HelpProvider.SetHelpNavigator(Me.TP_Maintenance, System.Windows.Forms.HelpNavigator.Topic)
        Me.TP_Maintenance.Location = New System.Drawing.Point(4, 5)
        Me.TP_Maintenance.Name = "TabPage64"
        Me.TP_Maintenance.Padding = New System.Windows.Forms.Padding(3)
        Me.HelpProvider.SetShowHelp(Me.TP_Maintenance, True)
        Me.TP_Maintenance.Size = New System.Drawing.Size(478, 432)
        Me.TP_Maintenance.TabIndex = 3
        Me.TP_Maintenance.UseVisualStyleBackColor = True
        '
        'DisablePerfoDBCheckBox
        '
        Me.DisablePerfoDBCheckBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DisablePerfoDBCheckBox.AutoEllipsis = True
        Me.DisablePerfoDBCheckBox.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.DisablePerfoDBCheckBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DisablePerfoDBCheckBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DisablePerfoDBCheckBox.Location = New System.Drawing.Point(2, 152)
        Me.DisablePerfoDBCheckBox.Name = "DisablePerfoDBCheckBox"
        Me.DisablePerfoDBCheckBox.Size = New System.Drawing.Size(470, 49)
        Me.DisablePerfoDBCheckBox.TabIndex = 14
        Me.DisablePerfoDBCheckBox.Text = ""
        Me.DisablePerfoDBCheckBox.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.DisablePerfoDBCheckBox.UseVisualStyleBackColor = True
        '
        'PrinterLabel
        '
        Me.PrinterLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrinterLabel.AutoEllipsis = True
        Me.PrinterLabel.Location = New System.Drawing.Point(3, 317)
        Me.PrinterLabel.Name = "PrinterLabel"
        Me.PrinterLabel.Size = New System.Drawing.Size(469, 20)
        Me.PrinterLabel.TabIndex = 12
        Me.PrinterLabel.Text = ""
        Me.PrinterLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DefaultPrinterCheckBox
        '
        Me.DefaultPrinterCheckBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DefaultPrinterCheckBox.AutoEllipsis = True
        Me.DefaultPrinterCheckBox.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.DefaultPrinterCheckBox.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DefaultPrinterCheckBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DefaultPrinterCheckBox.Location = New System.Drawing.Point(2, 340)
        Me.DefaultPrinterCheckBox.Name = "DefaultPrinterCheckBox"
        Me.DefaultPrinterCheckBox.Size = New System.Drawing.Size(470, 49)
        Me.DefaultPrinterCheckBox.TabIndex = 13
        Me.DefaultPrinterCheckBox.Text = ""
        Me.DefaultPrinterCheckBox.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.DefaultPrinterCheckBox.UseVisualStyleBackColor = True
        '
        'L_Log
        '
        Me.L_Log.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Log.AutoEllipsis = True
        Me.L_Log.Location = New System.Drawing.Point(3, 263)
        Me.L_Log.Name = "Label65"
        Me.L_Log.Size = New System.Drawing.Size(469, 20)
        Me.L_Log.TabIndex = 10
        Me.L_Log.Text = ""
        Me.L_Log.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_EnablePerfoNextSession
        '
        Me.CB_EnablePerfoNextSession.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_EnablePerfoNextSession.AutoEllipsis = True
        Me.CB_EnablePerfoNextSession.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_EnablePerfoNextSession.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CB_EnablePerfoNextSession.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_EnablePerfoNextSession.Location = New System.Drawing.Point(2, 286)
        Me.CB_EnablePerfoNextSession.Name = "CheckBox66"
        Me.CB_EnablePerfoNextSession.Size = New System.Drawing.Size(470, 25)
        Me.CB_EnablePerfoNextSession.TabIndex = 11
        Me.CB_EnablePerfoNextSession.Text = ""
        Me.CB_EnablePerfoNextSession.UseVisualStyleBackColor = True
        '
        'L_Update
        '
        Me.L_Update.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Update.AutoEllipsis = True
        Me.L_Update.Location = New System.Drawing.Point(3, 209)
        Me.L_Update.Name = "Label67"
        Me.L_Update.Size = New System.Drawing.Size(469, 20)
        Me.L_Update.TabIndex = 8
        Me.L_Update.Text = ""
        Me.L_Update.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_UpdateGesFineAtStartUp
        '
        Me.CB_UpdateGesFineAtStartUp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_UpdateGesFineAtStartUp.AutoEllipsis = True
        Me.CB_UpdateGesFineAtStartUp.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_UpdateGesFineAtStartUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CB_UpdateGesFineAtStartUp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_UpdateGesFineAtStartUp.Location = New System.Drawing.Point(2, 232)
        Me.CB_UpdateGesFineAtStartUp.Name = "CheckBox68"
        Me.CB_UpdateGesFineAtStartUp.Size = New System.Drawing.Size(470, 25)
        Me.CB_UpdateGesFineAtStartUp.TabIndex = 9
        Me.CB_UpdateGesFineAtStartUp.Text = ""
        Me.CB_UpdateGesFineAtStartUp.UseVisualStyleBackColor = True
        '
        'Label69
        '
        Me.Label69.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label69.AutoEllipsis = True
        Me.Label69.Location = New System.Drawing.Point(3, 32)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(366, 35)
        Me.Label69.TabIndex = 2
        '
        'Button70
        '
        Me.Button70.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button70.Location = New System.Drawing.Point(377, 29)
        Me.Button70.Name = "Button70"
        Me.Button70.Size = New System.Drawing.Size(98, 23)
        Me.Button70.TabIndex = 3
        Me.Button70.UseVisualStyleBackColor = True
        '
        'Button71
        '
        Me.Button71.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button71.Location = New System.Drawing.Point(377, 69)
        Me.Button71.Name = "Button71"
        Me.Button71.Size = New System.Drawing.Size(98, 23)
        Me.Button71.TabIndex = 5
        Me.Button71.UseVisualStyleBackColor = True
        '
        'Label72
        '
        Me.Label72.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label72.AutoEllipsis = True
        Me.Label72.Location = New System.Drawing.Point(3, 112)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(366, 35)
        Me.Label72.TabIndex = 6
        '
        'Button73
        '
        Me.Button73.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button73.Location = New System.Drawing.Point(377, 109)
        Me.Button73.Name = "Button73"
        Me.Button73.Size = New System.Drawing.Size(98, 23)
        Me.Button73.TabIndex = 7
        Me.Button73.UseVisualStyleBackColor = True
        '
        'Label74
        '
        Me.Label74.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label74.AutoEllipsis = True
        Me.Label74.Location = New System.Drawing.Point(3, 72)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(366, 35)
        Me.Label74.TabIndex = 4
        '
        'L_Maintenance
        '
        Me.L_Maintenance.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Maintenance.AutoEllipsis = True
        Me.L_Maintenance.Location = New System.Drawing.Point(3, 3)
        Me.L_Maintenance.Name = "Label75"
        Me.L_Maintenance.Size = New System.Drawing.Size(469, 20)
        Me.L_Maintenance.TabIndex = 1
        Me.L_Maintenance.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(10, 10)
        Me.SplitContainer1.Name = "SplitContainer02"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Panel1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.OK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Size = New System.Drawing.Size(684, 482)
        Me.SplitContainer1.SplitterDistance = 451
        Me.SplitContainer1.TabIndex = 1
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer03"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.TV_Setup)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.TC_Setup)
        Me.SplitContainer2.Size = New System.Drawing.Size(684, 445)
        Me.SplitContainer2.SplitterDistance = 190
        Me.SplitContainer2.TabIndex = 0
        '
        'TV_Setup
        '
        Me.TV_Setup.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TV_Setup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TV_Setup.HideSelection = False
        Me.TV_Setup.Location = New System.Drawing.Point(0, 0)
        Me.TV_Setup.Name = "BufferedTreeView04"
        Me.TV_Setup.Size = New System.Drawing.Size(186, 441)
        Me.TV_Setup.TabIndex = 0
        '
        'TC_Setup
        '
        Me.TC_Setup.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TC_Setup.Controls.Add(Me.TP_Language)
        Me.TC_Setup.Controls.Add(Me.TP_Connection)
        Me.TC_Setup.Controls.Add(Me.TP_Backup)
        Me.TC_Setup.Controls.Add(Me.TabPage40)
        Me.TC_Setup.Controls.Add(Me.TP_Price)
        Me.TC_Setup.Controls.Add(Me.TP_Advanced)
        Me.TC_Setup.Controls.Add(Me.TP_Maintenance)
        Me.TC_Setup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TC_Setup.ItemSize = New System.Drawing.Size(0, 1)
        Me.TC_Setup.Location = New System.Drawing.Point(0, 0)
        Me.TC_Setup.Margin = New System.Windows.Forms.Padding(0)
        Me.TC_Setup.Multiline = True
        Me.TC_Setup.Name = "TabControl05"
        Me.TC_Setup.SelectedIndex = 0
        Me.TC_Setup.Size = New System.Drawing.Size(486, 441)
        Me.TC_Setup.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TC_Setup.TabIndex = 1
        Me.TC_Setup.TabStop = False
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(489, 0)
        Me.OK.Name = "Button76"
        Me.OK.Size = New System.Drawing.Size(94, 25)
        Me.OK.TabIndex = 13
        Me.OK.Text = "Plein écran"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(589, 0)
        Me.Cancel.Name = "Button77"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 14
        Me.Cancel.Text = "Aide"
        '
        'F_Setup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(704, 502)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "Utilisation_du_logiciel/Configuration_du_logiciel.htm")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MinimumSize = New System.Drawing.Size(638, 454)
        Me.Name = "F_Setup"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TP_Language.ResumeLayout(False)
        CType(Me.NumericUpDown81, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_Connection.ResumeLayout(False)
        Me.TP_Connection.PerformLayout()
        CType(Me.NUD_ProxyPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_Backup.ResumeLayout(False)
        Me.TP_Backup.PerformLayout()
        CType(Me.NUD_BackupPeriodic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_BackupDelete, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage40.ResumeLayout(False)
        Me.GroupBox41.ResumeLayout(False)
        Me.TP_Price.ResumeLayout(False)
        Me.TP_Advanced.ResumeLayout(False)
        Me.TP_Advanced.PerformLayout()
        CType(Me.NumericUpDown59, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_Maintenance.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.TC_Setup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
