<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Setup
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.TV_Setup = New GesFineClass.BufferedTreeView()
        Me.TC_Setup = New System.Windows.Forms.TabControl()
        Me.TP_Language = New System.Windows.Forms.TabPage()
        Me.L_FontDefault = New System.Windows.Forms.Label()
        Me.L_Font = New System.Windows.Forms.Label()
        Me.Btn_Font = New System.Windows.Forms.Button()
        Me.L_Language = New System.Windows.Forms.Label()
        Me.CB_Language = New System.Windows.Forms.ComboBox()
        Me.TP_Timer = New System.Windows.Forms.TabPage()
        Me.L_TimerShowHistoryUnit = New System.Windows.Forms.Label()
        Me.L_TimerMainFrequencyUnit = New System.Windows.Forms.Label()
        Me.L_TimerMainFirstUnit = New System.Windows.Forms.Label()
        Me.L_TimerShowHistory = New System.Windows.Forms.Label()
        Me.NUD_TimerShowHistory = New System.Windows.Forms.NumericUpDown()
        Me.L_TimerMainFrequency = New System.Windows.Forms.Label()
        Me.NUD_TimerMainFrequency = New System.Windows.Forms.NumericUpDown()
        Me.L_TimerMainFirst = New System.Windows.Forms.Label()
        Me.NUD_TimerMainFirst = New System.Windows.Forms.NumericUpDown()
        Me.L_Timer = New System.Windows.Forms.Label()
        Me.TP_Notification = New System.Windows.Forms.TabPage()
        Me.L_LiquidationPeriodUnit = New System.Windows.Forms.Label()
        Me.L_LiquidationPeriod = New System.Windows.Forms.Label()
        Me.NUD_LiquidationPeriod = New System.Windows.Forms.NumericUpDown()
        Me.CB_EnableLiquidation = New System.Windows.Forms.CheckBox()
        Me.L_SecurityGrowthUnit = New System.Windows.Forms.Label()
        Me.L_SecurityGrowth = New System.Windows.Forms.Label()
        Me.NUD_SecurityGrowth = New System.Windows.Forms.NumericUpDown()
        Me.L_AccountAnalysisPeriodUnit = New System.Windows.Forms.Label()
        Me.L_AccountAnalysisPeriod = New System.Windows.Forms.Label()
        Me.NUD_AccountAnalysisPeriod = New System.Windows.Forms.NumericUpDown()
        Me.CB_EnableEvent = New System.Windows.Forms.CheckBox()
        Me.CB_EnableSecurity = New System.Windows.Forms.CheckBox()
        Me.CB_EnableAccount = New System.Windows.Forms.CheckBox()
        Me.L_EnableNotification = New System.Windows.Forms.Label()
        Me.TP_Maintenance = New System.Windows.Forms.TabPage()
        Me.TB_ProxyGetSystem = New System.Windows.Forms.TextBox()
        Me.L_ProxyGetSystem = New System.Windows.Forms.Label()
        Me.TB_ProxyPort = New System.Windows.Forms.TextBox()
        Me.L_ProxyNote = New System.Windows.Forms.Label()
        Me.L_Proxy = New System.Windows.Forms.Label()
        Me.TB_BackupCurrentDirectory = New System.Windows.Forms.TextBox()
        Me.L_ProxyUser = New System.Windows.Forms.Label()
        Me.L_ProxyPort = New System.Windows.Forms.Label()
        Me.L_ProxyName = New System.Windows.Forms.Label()
        Me.TB_ProxyUser = New System.Windows.Forms.TextBox()
        Me.TB_ProxyName = New System.Windows.Forms.TextBox()
        Me.L_Database = New System.Windows.Forms.Label()
        Me.OK = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.TC_Setup.SuspendLayout()
        Me.TP_Language.SuspendLayout()
        Me.TP_Timer.SuspendLayout()
        CType(Me.NUD_TimerShowHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_TimerMainFrequency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_TimerMainFirst, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_Notification.SuspendLayout()
        CType(Me.NUD_LiquidationPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_SecurityGrowth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_AccountAnalysisPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_Maintenance.SuspendLayout()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Panel1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.OK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Size = New System.Drawing.Size(594, 402)
        Me.SplitContainer1.SplitterDistance = 371
        Me.SplitContainer1.TabIndex = 1
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.IsSplitterFixed = True
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.TV_Setup)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.TC_Setup)
        Me.SplitContainer2.Size = New System.Drawing.Size(594, 365)
        Me.SplitContainer2.SplitterDistance = 180
        Me.SplitContainer2.TabIndex = 0
        '
        'TV_Setup
        '
        Me.TV_Setup.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TV_Setup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TV_Setup.HideSelection = False
        Me.TV_Setup.Location = New System.Drawing.Point(0, 0)
        Me.TV_Setup.Name = "TV_Setup"
        Me.TV_Setup.Size = New System.Drawing.Size(176, 361)
        Me.TV_Setup.TabIndex = 0
        '
        'TC_Setup
        '
        Me.TC_Setup.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TC_Setup.Controls.Add(Me.TP_Language)
        Me.TC_Setup.Controls.Add(Me.TP_Timer)
        Me.TC_Setup.Controls.Add(Me.TP_Notification)
        Me.TC_Setup.Controls.Add(Me.TP_Maintenance)
        Me.TC_Setup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TC_Setup.ItemSize = New System.Drawing.Size(0, 1)
        Me.TC_Setup.Location = New System.Drawing.Point(0, 0)
        Me.TC_Setup.Margin = New System.Windows.Forms.Padding(0)
        Me.TC_Setup.Multiline = True
        Me.TC_Setup.Name = "TC_Setup"
        Me.TC_Setup.SelectedIndex = 0
        Me.TC_Setup.Size = New System.Drawing.Size(406, 361)
        Me.TC_Setup.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TC_Setup.TabIndex = 1
        Me.TC_Setup.TabStop = False
        '
        'TP_Language
        '
        Me.TP_Language.Controls.Add(Me.L_FontDefault)
        Me.TP_Language.Controls.Add(Me.L_Font)
        Me.TP_Language.Controls.Add(Me.Btn_Font)
        Me.TP_Language.Controls.Add(Me.L_Language)
        Me.TP_Language.Controls.Add(Me.CB_Language)
        Me.TP_Language.Location = New System.Drawing.Point(4, 5)
        Me.TP_Language.Name = "TP_Language"
        Me.TP_Language.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_Language.Size = New System.Drawing.Size(398, 352)
        Me.TP_Language.TabIndex = 2
        Me.TP_Language.UseVisualStyleBackColor = True
        '
        'L_FontDefault
        '
        Me.L_FontDefault.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_FontDefault.AutoEllipsis = True
        Me.L_FontDefault.Location = New System.Drawing.Point(3, 91)
        Me.L_FontDefault.Name = "L_FontDefault"
        Me.L_FontDefault.Size = New System.Drawing.Size(290, 20)
        Me.L_FontDefault.TabIndex = 4
        '
        'L_Font
        '
        Me.L_Font.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Font.AutoEllipsis = True
        Me.L_Font.Location = New System.Drawing.Point(3, 66)
        Me.L_Font.Name = "L_Font"
        Me.L_Font.Size = New System.Drawing.Size(390, 20)
        Me.L_Font.TabIndex = 3
        Me.L_Font.Text = "Font"
        Me.L_Font.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Btn_Font
        '
        Me.Btn_Font.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Font.Location = New System.Drawing.Point(298, 88)
        Me.Btn_Font.Name = "Btn_Font"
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
        Me.L_Language.Name = "L_Language"
        Me.L_Language.Size = New System.Drawing.Size(390, 20)
        Me.L_Language.TabIndex = 1
        Me.L_Language.Text = "Language"
        Me.L_Language.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_Language
        '
        Me.CB_Language.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_Language.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Language.FormattingEnabled = True
        Me.CB_Language.Location = New System.Drawing.Point(6, 27)
        Me.CB_Language.Name = "CB_Language"
        Me.CB_Language.Size = New System.Drawing.Size(210, 21)
        Me.CB_Language.TabIndex = 2
        '
        'TP_Timer
        '
        Me.TP_Timer.Controls.Add(Me.L_TimerShowHistoryUnit)
        Me.TP_Timer.Controls.Add(Me.L_TimerMainFrequencyUnit)
        Me.TP_Timer.Controls.Add(Me.L_TimerMainFirstUnit)
        Me.TP_Timer.Controls.Add(Me.L_TimerShowHistory)
        Me.TP_Timer.Controls.Add(Me.NUD_TimerShowHistory)
        Me.TP_Timer.Controls.Add(Me.L_TimerMainFrequency)
        Me.TP_Timer.Controls.Add(Me.NUD_TimerMainFrequency)
        Me.TP_Timer.Controls.Add(Me.L_TimerMainFirst)
        Me.TP_Timer.Controls.Add(Me.NUD_TimerMainFirst)
        Me.TP_Timer.Controls.Add(Me.L_Timer)
        Me.TP_Timer.Location = New System.Drawing.Point(4, 5)
        Me.TP_Timer.Name = "TP_Timer"
        Me.TP_Timer.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_Timer.Size = New System.Drawing.Size(398, 352)
        Me.TP_Timer.TabIndex = 5
        Me.TP_Timer.UseVisualStyleBackColor = True
        '
        'L_TimerShowHistoryUnit
        '
        Me.L_TimerShowHistoryUnit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_TimerShowHistoryUnit.AutoEllipsis = True
        Me.L_TimerShowHistoryUnit.Location = New System.Drawing.Point(326, 110)
        Me.L_TimerShowHistoryUnit.Name = "L_TimerShowHistoryUnit"
        Me.L_TimerShowHistoryUnit.Size = New System.Drawing.Size(66, 20)
        Me.L_TimerShowHistoryUnit.TabIndex = 13
        Me.L_TimerShowHistoryUnit.Text = "seconds"
        '
        'L_TimerMainFrequencyUnit
        '
        Me.L_TimerMainFrequencyUnit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_TimerMainFrequencyUnit.AutoEllipsis = True
        Me.L_TimerMainFrequencyUnit.Location = New System.Drawing.Point(326, 71)
        Me.L_TimerMainFrequencyUnit.Name = "L_TimerMainFrequencyUnit"
        Me.L_TimerMainFrequencyUnit.Size = New System.Drawing.Size(66, 20)
        Me.L_TimerMainFrequencyUnit.TabIndex = 11
        Me.L_TimerMainFrequencyUnit.Text = "hours"
        '
        'L_TimerMainFirstUnit
        '
        Me.L_TimerMainFirstUnit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_TimerMainFirstUnit.AutoEllipsis = True
        Me.L_TimerMainFirstUnit.Location = New System.Drawing.Point(326, 32)
        Me.L_TimerMainFirstUnit.Name = "L_TimerMainFirstUnit"
        Me.L_TimerMainFirstUnit.Size = New System.Drawing.Size(66, 20)
        Me.L_TimerMainFirstUnit.TabIndex = 10
        Me.L_TimerMainFirstUnit.Text = "hours"
        '
        'L_TimerShowHistory
        '
        Me.L_TimerShowHistory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_TimerShowHistory.AutoEllipsis = True
        Me.L_TimerShowHistory.Location = New System.Drawing.Point(5, 110)
        Me.L_TimerShowHistory.Name = "L_TimerShowHistory"
        Me.L_TimerShowHistory.Size = New System.Drawing.Size(255, 30)
        Me.L_TimerShowHistory.TabIndex = 8
        Me.L_TimerShowHistory.Text = "Show history"
        '
        'NUD_TimerShowHistory
        '
        Me.NUD_TimerShowHistory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_TimerShowHistory.Location = New System.Drawing.Point(266, 108)
        Me.NUD_TimerShowHistory.Maximum = New Decimal(New Integer() {120, 0, 0, 0})
        Me.NUD_TimerShowHistory.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.NUD_TimerShowHistory.Name = "NUD_TimerShowHistory"
        Me.NUD_TimerShowHistory.Size = New System.Drawing.Size(54, 20)
        Me.NUD_TimerShowHistory.TabIndex = 9
        Me.NUD_TimerShowHistory.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NUD_TimerShowHistory.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'L_TimerMainFrequency
        '
        Me.L_TimerMainFrequency.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_TimerMainFrequency.AutoEllipsis = True
        Me.L_TimerMainFrequency.Location = New System.Drawing.Point(5, 71)
        Me.L_TimerMainFrequency.Name = "L_TimerMainFrequency"
        Me.L_TimerMainFrequency.Size = New System.Drawing.Size(255, 30)
        Me.L_TimerMainFrequency.TabIndex = 4
        Me.L_TimerMainFrequency.Text = "Main timer frequency"
        '
        'NUD_TimerMainFrequency
        '
        Me.NUD_TimerMainFrequency.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_TimerMainFrequency.Location = New System.Drawing.Point(266, 69)
        Me.NUD_TimerMainFrequency.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.NUD_TimerMainFrequency.Minimum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.NUD_TimerMainFrequency.Name = "NUD_TimerMainFrequency"
        Me.NUD_TimerMainFrequency.Size = New System.Drawing.Size(54, 20)
        Me.NUD_TimerMainFrequency.TabIndex = 5
        Me.NUD_TimerMainFrequency.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NUD_TimerMainFrequency.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'L_TimerMainFirst
        '
        Me.L_TimerMainFirst.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_TimerMainFirst.AutoEllipsis = True
        Me.L_TimerMainFirst.Location = New System.Drawing.Point(5, 32)
        Me.L_TimerMainFirst.Name = "L_TimerMainFirst"
        Me.L_TimerMainFirst.Size = New System.Drawing.Size(255, 30)
        Me.L_TimerMainFirst.TabIndex = 2
        Me.L_TimerMainFirst.Text = "Main timer first start"
        '
        'NUD_TimerMainFirst
        '
        Me.NUD_TimerMainFirst.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_TimerMainFirst.Location = New System.Drawing.Point(266, 30)
        Me.NUD_TimerMainFirst.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NUD_TimerMainFirst.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_TimerMainFirst.Name = "NUD_TimerMainFirst"
        Me.NUD_TimerMainFirst.Size = New System.Drawing.Size(54, 20)
        Me.NUD_TimerMainFirst.TabIndex = 3
        Me.NUD_TimerMainFirst.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NUD_TimerMainFirst.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'L_Timer
        '
        Me.L_Timer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Timer.AutoEllipsis = True
        Me.L_Timer.Location = New System.Drawing.Point(3, 3)
        Me.L_Timer.Name = "L_Timer"
        Me.L_Timer.Size = New System.Drawing.Size(390, 20)
        Me.L_Timer.TabIndex = 1
        Me.L_Timer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TP_Notification
        '
        Me.TP_Notification.Controls.Add(Me.L_LiquidationPeriodUnit)
        Me.TP_Notification.Controls.Add(Me.L_LiquidationPeriod)
        Me.TP_Notification.Controls.Add(Me.NUD_LiquidationPeriod)
        Me.TP_Notification.Controls.Add(Me.CB_EnableLiquidation)
        Me.TP_Notification.Controls.Add(Me.L_SecurityGrowthUnit)
        Me.TP_Notification.Controls.Add(Me.L_SecurityGrowth)
        Me.TP_Notification.Controls.Add(Me.NUD_SecurityGrowth)
        Me.TP_Notification.Controls.Add(Me.L_AccountAnalysisPeriodUnit)
        Me.TP_Notification.Controls.Add(Me.L_AccountAnalysisPeriod)
        Me.TP_Notification.Controls.Add(Me.NUD_AccountAnalysisPeriod)
        Me.TP_Notification.Controls.Add(Me.CB_EnableEvent)
        Me.TP_Notification.Controls.Add(Me.CB_EnableSecurity)
        Me.TP_Notification.Controls.Add(Me.CB_EnableAccount)
        Me.TP_Notification.Controls.Add(Me.L_EnableNotification)
        Me.TP_Notification.Location = New System.Drawing.Point(4, 5)
        Me.TP_Notification.Name = "TP_Notification"
        Me.TP_Notification.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_Notification.Size = New System.Drawing.Size(398, 352)
        Me.TP_Notification.TabIndex = 4
        Me.TP_Notification.UseVisualStyleBackColor = True
        '
        'L_LiquidationPeriodUnit
        '
        Me.L_LiquidationPeriodUnit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_LiquidationPeriodUnit.AutoEllipsis = True
        Me.L_LiquidationPeriodUnit.Location = New System.Drawing.Point(338, 257)
        Me.L_LiquidationPeriodUnit.Name = "L_LiquidationPeriodUnit"
        Me.L_LiquidationPeriodUnit.Size = New System.Drawing.Size(57, 20)
        Me.L_LiquidationPeriodUnit.TabIndex = 14
        Me.L_LiquidationPeriodUnit.Text = "minutes"
        '
        'L_LiquidationPeriod
        '
        Me.L_LiquidationPeriod.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_LiquidationPeriod.AutoEllipsis = True
        Me.L_LiquidationPeriod.Location = New System.Drawing.Point(21, 257)
        Me.L_LiquidationPeriod.Name = "L_LiquidationPeriod"
        Me.L_LiquidationPeriod.Size = New System.Drawing.Size(251, 47)
        Me.L_LiquidationPeriod.TabIndex = 12
        '
        'NUD_LiquidationPeriod
        '
        Me.NUD_LiquidationPeriod.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_LiquidationPeriod.Location = New System.Drawing.Point(278, 255)
        Me.NUD_LiquidationPeriod.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NUD_LiquidationPeriod.Name = "NUD_LiquidationPeriod"
        Me.NUD_LiquidationPeriod.Size = New System.Drawing.Size(54, 20)
        Me.NUD_LiquidationPeriod.TabIndex = 13
        Me.NUD_LiquidationPeriod.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NUD_LiquidationPeriod.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'CB_EnableLiquidation
        '
        Me.CB_EnableLiquidation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_EnableLiquidation.AutoEllipsis = True
        Me.CB_EnableLiquidation.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_EnableLiquidation.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CB_EnableLiquidation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_EnableLiquidation.Location = New System.Drawing.Point(2, 230)
        Me.CB_EnableLiquidation.Name = "CB_EnableLiquidation"
        Me.CB_EnableLiquidation.Size = New System.Drawing.Size(382, 24)
        Me.CB_EnableLiquidation.TabIndex = 11
        Me.CB_EnableLiquidation.Text = "Enable liquidation"
        Me.CB_EnableLiquidation.UseVisualStyleBackColor = True
        '
        'L_SecurityGrowthUnit
        '
        Me.L_SecurityGrowthUnit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_SecurityGrowthUnit.AutoEllipsis = True
        Me.L_SecurityGrowthUnit.Location = New System.Drawing.Point(338, 130)
        Me.L_SecurityGrowthUnit.Name = "L_SecurityGrowthUnit"
        Me.L_SecurityGrowthUnit.Size = New System.Drawing.Size(57, 20)
        Me.L_SecurityGrowthUnit.TabIndex = 9
        Me.L_SecurityGrowthUnit.Text = "%"
        '
        'L_SecurityGrowth
        '
        Me.L_SecurityGrowth.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_SecurityGrowth.AutoEllipsis = True
        Me.L_SecurityGrowth.Location = New System.Drawing.Point(24, 130)
        Me.L_SecurityGrowth.Name = "L_SecurityGrowth"
        Me.L_SecurityGrowth.Size = New System.Drawing.Size(248, 47)
        Me.L_SecurityGrowth.TabIndex = 7
        '
        'NUD_SecurityGrowth
        '
        Me.NUD_SecurityGrowth.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_SecurityGrowth.DecimalPlaces = 1
        Me.NUD_SecurityGrowth.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NUD_SecurityGrowth.Location = New System.Drawing.Point(278, 128)
        Me.NUD_SecurityGrowth.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NUD_SecurityGrowth.Name = "NUD_SecurityGrowth"
        Me.NUD_SecurityGrowth.Size = New System.Drawing.Size(54, 20)
        Me.NUD_SecurityGrowth.TabIndex = 8
        Me.NUD_SecurityGrowth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NUD_SecurityGrowth.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'L_AccountAnalysisPeriodUnit
        '
        Me.L_AccountAnalysisPeriodUnit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_AccountAnalysisPeriodUnit.AutoEllipsis = True
        Me.L_AccountAnalysisPeriodUnit.Location = New System.Drawing.Point(338, 53)
        Me.L_AccountAnalysisPeriodUnit.Name = "L_AccountAnalysisPeriodUnit"
        Me.L_AccountAnalysisPeriodUnit.Size = New System.Drawing.Size(57, 20)
        Me.L_AccountAnalysisPeriodUnit.TabIndex = 5
        Me.L_AccountAnalysisPeriodUnit.Text = "minutes"
        '
        'L_AccountAnalysisPeriod
        '
        Me.L_AccountAnalysisPeriod.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_AccountAnalysisPeriod.AutoEllipsis = True
        Me.L_AccountAnalysisPeriod.Location = New System.Drawing.Point(21, 53)
        Me.L_AccountAnalysisPeriod.Name = "L_AccountAnalysisPeriod"
        Me.L_AccountAnalysisPeriod.Size = New System.Drawing.Size(251, 47)
        Me.L_AccountAnalysisPeriod.TabIndex = 3
        '
        'NUD_AccountAnalysisPeriod
        '
        Me.NUD_AccountAnalysisPeriod.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_AccountAnalysisPeriod.Location = New System.Drawing.Point(278, 51)
        Me.NUD_AccountAnalysisPeriod.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.NUD_AccountAnalysisPeriod.Minimum = New Decimal(New Integer() {7, 0, 0, 0})
        Me.NUD_AccountAnalysisPeriod.Name = "NUD_AccountAnalysisPeriod"
        Me.NUD_AccountAnalysisPeriod.Size = New System.Drawing.Size(54, 20)
        Me.NUD_AccountAnalysisPeriod.TabIndex = 4
        Me.NUD_AccountAnalysisPeriod.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NUD_AccountAnalysisPeriod.Value = New Decimal(New Integer() {7, 0, 0, 0})
        '
        'CB_EnableEvent
        '
        Me.CB_EnableEvent.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_EnableEvent.AutoEllipsis = True
        Me.CB_EnableEvent.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_EnableEvent.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CB_EnableEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_EnableEvent.Location = New System.Drawing.Point(2, 194)
        Me.CB_EnableEvent.Name = "CB_EnableEvent"
        Me.CB_EnableEvent.Size = New System.Drawing.Size(382, 24)
        Me.CB_EnableEvent.TabIndex = 10
        Me.CB_EnableEvent.Text = "Enable event"
        Me.CB_EnableEvent.UseVisualStyleBackColor = True
        '
        'CB_EnableSecurity
        '
        Me.CB_EnableSecurity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_EnableSecurity.AutoEllipsis = True
        Me.CB_EnableSecurity.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_EnableSecurity.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CB_EnableSecurity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_EnableSecurity.Location = New System.Drawing.Point(2, 103)
        Me.CB_EnableSecurity.Name = "CB_EnableSecurity"
        Me.CB_EnableSecurity.Size = New System.Drawing.Size(382, 24)
        Me.CB_EnableSecurity.TabIndex = 6
        Me.CB_EnableSecurity.Text = "Enable security"
        Me.CB_EnableSecurity.UseVisualStyleBackColor = True
        '
        'CB_EnableAccount
        '
        Me.CB_EnableAccount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_EnableAccount.AutoEllipsis = True
        Me.CB_EnableAccount.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_EnableAccount.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CB_EnableAccount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_EnableAccount.Location = New System.Drawing.Point(2, 26)
        Me.CB_EnableAccount.Name = "CB_EnableAccount"
        Me.CB_EnableAccount.Size = New System.Drawing.Size(382, 24)
        Me.CB_EnableAccount.TabIndex = 2
        Me.CB_EnableAccount.Text = "Enable account"
        Me.CB_EnableAccount.UseVisualStyleBackColor = True
        '
        'L_EnableNotification
        '
        Me.L_EnableNotification.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_EnableNotification.AutoEllipsis = True
        Me.L_EnableNotification.Location = New System.Drawing.Point(3, 3)
        Me.L_EnableNotification.Name = "L_EnableNotification"
        Me.L_EnableNotification.Size = New System.Drawing.Size(390, 20)
        Me.L_EnableNotification.TabIndex = 1
        Me.L_EnableNotification.Text = "Notification"
        Me.L_EnableNotification.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TP_Maintenance
        '
        Me.TP_Maintenance.Controls.Add(Me.TB_ProxyGetSystem)
        Me.TP_Maintenance.Controls.Add(Me.L_ProxyGetSystem)
        Me.TP_Maintenance.Controls.Add(Me.TB_ProxyPort)
        Me.TP_Maintenance.Controls.Add(Me.L_ProxyNote)
        Me.TP_Maintenance.Controls.Add(Me.L_Proxy)
        Me.TP_Maintenance.Controls.Add(Me.TB_BackupCurrentDirectory)
        Me.TP_Maintenance.Controls.Add(Me.L_ProxyUser)
        Me.TP_Maintenance.Controls.Add(Me.L_ProxyPort)
        Me.TP_Maintenance.Controls.Add(Me.L_ProxyName)
        Me.TP_Maintenance.Controls.Add(Me.TB_ProxyUser)
        Me.TP_Maintenance.Controls.Add(Me.TB_ProxyName)
        Me.TP_Maintenance.Controls.Add(Me.L_Database)
        Me.TP_Maintenance.Location = New System.Drawing.Point(4, 5)
        Me.TP_Maintenance.Name = "TP_Maintenance"
        Me.TP_Maintenance.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_Maintenance.Size = New System.Drawing.Size(398, 352)
        Me.TP_Maintenance.TabIndex = 3
        Me.TP_Maintenance.UseVisualStyleBackColor = True
        '
        'TB_ProxyGetSystem
        '
        Me.TB_ProxyGetSystem.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_ProxyGetSystem.Location = New System.Drawing.Point(338, 101)
        Me.TB_ProxyGetSystem.Name = "TB_ProxyGetSystem"
        Me.TB_ProxyGetSystem.ReadOnly = True
        Me.TB_ProxyGetSystem.Size = New System.Drawing.Size(53, 20)
        Me.TB_ProxyGetSystem.TabIndex = 5
        Me.TB_ProxyGetSystem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'L_ProxyGetSystem
        '
        Me.L_ProxyGetSystem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_ProxyGetSystem.AutoEllipsis = True
        Me.L_ProxyGetSystem.Location = New System.Drawing.Point(3, 100)
        Me.L_ProxyGetSystem.Name = "L_ProxyGetSystem"
        Me.L_ProxyGetSystem.Size = New System.Drawing.Size(330, 20)
        Me.L_ProxyGetSystem.TabIndex = 4
        Me.L_ProxyGetSystem.Text = "Get system"
        Me.L_ProxyGetSystem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_ProxyPort
        '
        Me.TB_ProxyPort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_ProxyPort.Location = New System.Drawing.Point(286, 155)
        Me.TB_ProxyPort.Name = "TB_ProxyPort"
        Me.TB_ProxyPort.ReadOnly = True
        Me.TB_ProxyPort.Size = New System.Drawing.Size(105, 20)
        Me.TB_ProxyPort.TabIndex = 9
        Me.TB_ProxyPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'L_ProxyNote
        '
        Me.L_ProxyNote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_ProxyNote.AutoEllipsis = True
        Me.L_ProxyNote.Location = New System.Drawing.Point(3, 217)
        Me.L_ProxyNote.Name = "L_ProxyNote"
        Me.L_ProxyNote.Size = New System.Drawing.Size(390, 44)
        Me.L_ProxyNote.TabIndex = 12
        '
        'L_Proxy
        '
        Me.L_Proxy.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Proxy.AutoEllipsis = True
        Me.L_Proxy.Location = New System.Drawing.Point(3, 71)
        Me.L_Proxy.Name = "L_Proxy"
        Me.L_Proxy.Size = New System.Drawing.Size(390, 22)
        Me.L_Proxy.TabIndex = 3
        '
        'TB_BackupCurrentDirectory
        '
        Me.TB_BackupCurrentDirectory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_BackupCurrentDirectory.Location = New System.Drawing.Point(8, 30)
        Me.TB_BackupCurrentDirectory.Name = "TB_BackupCurrentDirectory"
        Me.TB_BackupCurrentDirectory.ReadOnly = True
        Me.TB_BackupCurrentDirectory.Size = New System.Drawing.Size(383, 20)
        Me.TB_BackupCurrentDirectory.TabIndex = 2
        '
        'L_ProxyUser
        '
        Me.L_ProxyUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_ProxyUser.AutoEllipsis = True
        Me.L_ProxyUser.Location = New System.Drawing.Point(3, 181)
        Me.L_ProxyUser.Name = "L_ProxyUser"
        Me.L_ProxyUser.Size = New System.Drawing.Size(278, 20)
        Me.L_ProxyUser.TabIndex = 10
        Me.L_ProxyUser.Text = "User"
        Me.L_ProxyUser.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_ProxyPort
        '
        Me.L_ProxyPort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_ProxyPort.AutoEllipsis = True
        Me.L_ProxyPort.Location = New System.Drawing.Point(3, 154)
        Me.L_ProxyPort.Name = "L_ProxyPort"
        Me.L_ProxyPort.Size = New System.Drawing.Size(278, 20)
        Me.L_ProxyPort.TabIndex = 8
        Me.L_ProxyPort.Text = "Port"
        Me.L_ProxyPort.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_ProxyName
        '
        Me.L_ProxyName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_ProxyName.AutoEllipsis = True
        Me.L_ProxyName.Location = New System.Drawing.Point(3, 127)
        Me.L_ProxyName.Name = "L_ProxyName"
        Me.L_ProxyName.Size = New System.Drawing.Size(199, 20)
        Me.L_ProxyName.TabIndex = 6
        Me.L_ProxyName.Text = "Name"
        Me.L_ProxyName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_ProxyUser
        '
        Me.TB_ProxyUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_ProxyUser.Location = New System.Drawing.Point(286, 182)
        Me.TB_ProxyUser.Name = "TB_ProxyUser"
        Me.TB_ProxyUser.ReadOnly = True
        Me.TB_ProxyUser.Size = New System.Drawing.Size(105, 20)
        Me.TB_ProxyUser.TabIndex = 11
        Me.TB_ProxyUser.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TB_ProxyName
        '
        Me.TB_ProxyName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_ProxyName.Location = New System.Drawing.Point(208, 128)
        Me.TB_ProxyName.Name = "TB_ProxyName"
        Me.TB_ProxyName.ReadOnly = True
        Me.TB_ProxyName.Size = New System.Drawing.Size(184, 20)
        Me.TB_ProxyName.TabIndex = 7
        '
        'L_Database
        '
        Me.L_Database.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Database.AutoEllipsis = True
        Me.L_Database.Location = New System.Drawing.Point(3, 3)
        Me.L_Database.Name = "L_Database"
        Me.L_Database.Size = New System.Drawing.Size(390, 22)
        Me.L_Database.TabIndex = 1
        Me.L_Database.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(398, 0)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(94, 25)
        Me.OK.TabIndex = 13
        Me.OK.Text = "OK"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(498, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 14
        Me.Cancel.Text = "Cancel"
        '
        'F_Setup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(614, 422)
        Me.Controls.Add(Me.SplitContainer1)
        Me.MinimumSize = New System.Drawing.Size(628, 454)
        Me.Name = "F_Setup"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.TC_Setup.ResumeLayout(False)
        Me.TP_Language.ResumeLayout(False)
        Me.TP_Timer.ResumeLayout(False)
        CType(Me.NUD_TimerShowHistory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_TimerMainFrequency, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_TimerMainFirst, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_Notification.ResumeLayout(False)
        CType(Me.NUD_LiquidationPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_SecurityGrowth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_AccountAnalysisPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_Maintenance.ResumeLayout(False)
        Me.TP_Maintenance.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents TV_Setup As GesFineClass.BufferedTreeView
    Friend WithEvents TC_Setup As System.Windows.Forms.TabControl
    Friend WithEvents TP_Language As System.Windows.Forms.TabPage
    Friend WithEvents L_FontDefault As System.Windows.Forms.Label
    Friend WithEvents L_Font As System.Windows.Forms.Label
    Friend WithEvents Btn_Font As System.Windows.Forms.Button
    Friend WithEvents L_Language As System.Windows.Forms.Label
    Friend WithEvents CB_Language As System.Windows.Forms.ComboBox
    Friend WithEvents TP_Maintenance As System.Windows.Forms.TabPage
    Friend WithEvents L_Database As System.Windows.Forms.Label
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents TP_Timer As System.Windows.Forms.TabPage
    Friend WithEvents L_Timer As System.Windows.Forms.Label
    Friend WithEvents TP_Notification As System.Windows.Forms.TabPage
    Friend WithEvents L_Proxy As System.Windows.Forms.Label
    Friend WithEvents TB_BackupCurrentDirectory As System.Windows.Forms.TextBox
    Friend WithEvents L_ProxyUser As System.Windows.Forms.Label
    Friend WithEvents L_ProxyPort As System.Windows.Forms.Label
    Friend WithEvents L_ProxyName As System.Windows.Forms.Label
    Friend WithEvents TB_ProxyUser As System.Windows.Forms.TextBox
    Friend WithEvents TB_ProxyName As System.Windows.Forms.TextBox
    Friend WithEvents L_ProxyNote As System.Windows.Forms.Label
    Friend WithEvents L_TimerShowHistory As System.Windows.Forms.Label
    Friend WithEvents NUD_TimerShowHistory As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_TimerMainFrequency As System.Windows.Forms.Label
    Friend WithEvents NUD_TimerMainFrequency As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_TimerMainFirst As System.Windows.Forms.Label
    Friend WithEvents NUD_TimerMainFirst As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_TimerShowHistoryUnit As System.Windows.Forms.Label
    Friend WithEvents L_TimerMainFrequencyUnit As System.Windows.Forms.Label
    Friend WithEvents L_TimerMainFirstUnit As System.Windows.Forms.Label
    Friend WithEvents TB_ProxyPort As System.Windows.Forms.TextBox
    Friend WithEvents L_AccountAnalysisPeriodUnit As System.Windows.Forms.Label
    Friend WithEvents L_AccountAnalysisPeriod As System.Windows.Forms.Label
    Friend WithEvents NUD_AccountAnalysisPeriod As System.Windows.Forms.NumericUpDown
    Friend WithEvents CB_EnableEvent As System.Windows.Forms.CheckBox
    Friend WithEvents CB_EnableSecurity As System.Windows.Forms.CheckBox
    Friend WithEvents CB_EnableAccount As System.Windows.Forms.CheckBox
    Friend WithEvents L_EnableNotification As System.Windows.Forms.Label
    Friend WithEvents L_SecurityGrowthUnit As System.Windows.Forms.Label
    Friend WithEvents L_SecurityGrowth As System.Windows.Forms.Label
    Friend WithEvents NUD_SecurityGrowth As System.Windows.Forms.NumericUpDown
    Friend WithEvents TB_ProxyGetSystem As System.Windows.Forms.TextBox
    Friend WithEvents L_ProxyGetSystem As System.Windows.Forms.Label
    Friend WithEvents CB_EnableLiquidation As System.Windows.Forms.CheckBox
    Friend WithEvents L_LiquidationPeriodUnit As System.Windows.Forms.Label
    Friend WithEvents L_LiquidationPeriod As System.Windows.Forms.Label
    Friend WithEvents NUD_LiquidationPeriod As System.Windows.Forms.NumericUpDown
End Class
