<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InterestCalculatorForm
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.TP_Increase = New System.Windows.Forms.TabPage()
        Me.NUD_Incr_AmountContrib = New System.Windows.Forms.NumericUpDown()
        Me.L_Incr_AmountContrib = New System.Windows.Forms.Label()
        Me.TB_Incr_Total = New System.Windows.Forms.TextBox()
        Me.L_Incr_Total = New System.Windows.Forms.Label()
        Me.NUD_Incr_AmountMonth = New System.Windows.Forms.NumericUpDown()
        Me.NUD_Incr_Month = New System.Windows.Forms.NumericUpDown()
        Me.L_Incr_AmountMonth = New System.Windows.Forms.Label()
        Me.L_Incr_Month = New System.Windows.Forms.Label()
        Me.TB_Incr_AmountInterest = New System.Windows.Forms.TextBox()
        Me.TB_Incr_CapitalDeposited = New System.Windows.Forms.TextBox()
        Me.L_Incr_Interest = New System.Windows.Forms.Label()
        Me.L_Incr_CapitalDeposited = New System.Windows.Forms.Label()
        Me.TP_Decrease = New System.Windows.Forms.TabPage()
        Me.L_Desc_Note = New System.Windows.Forms.Label()
        Me.TB_Desc_AnnualRate = New System.Windows.Forms.TextBox()
        Me.L_Desc_AnnualRate = New System.Windows.Forms.Label()
        Me.NUD_Desc_InitialCapital = New System.Windows.Forms.NumericUpDown()
        Me.NUD_Desc_Month = New System.Windows.Forms.NumericUpDown()
        Me.L_Desc_InitialCapital = New System.Windows.Forms.Label()
        Me.L_Desc_Month = New System.Windows.Forms.Label()
        Me.TB_Desc_AmountInterest = New System.Windows.Forms.TextBox()
        Me.TB_Desc_AmountMonth = New System.Windows.Forms.TextBox()
        Me.L_Desc_AmountInterest = New System.Windows.Forms.Label()
        Me.L_Desc_AmountMonth = New System.Windows.Forms.Label()
        Me.TP_Constant = New System.Windows.Forms.TabPage()
        Me.NUD_Cons_Capital = New System.Windows.Forms.NumericUpDown()
        Me.NUD_Cons_Month = New System.Windows.Forms.NumericUpDown()
        Me.L_Cons_Month = New System.Windows.Forms.Label()
        Me.L_Cons_Capital = New System.Windows.Forms.Label()
        Me.TB_Cons_AmountInterest = New System.Windows.Forms.TextBox()
        Me.TB_Cons_Total = New System.Windows.Forms.TextBox()
        Me.L_Cons_Total = New System.Windows.Forms.Label()
        Me.L_Cons_AmountInterest = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.NUD_RateAnnual = New System.Windows.Forms.NumericUpDown()
        Me.L_RateAnnual = New System.Windows.Forms.Label()
        Me.GB_Kind = New System.Windows.Forms.GroupBox()
        Me.RB_SavingsConstantNoReinvest = New System.Windows.Forms.RadioButton()
        Me.RB_SavingsDecreaseNoReinvest = New System.Windows.Forms.RadioButton()
        Me.RB_SavingsGrowNoReinvest = New System.Windows.Forms.RadioButton()
        Me.RB_SavingsGrowReinvest = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TC_Kind = New System.Windows.Forms.TabControl()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.TP_Increase.SuspendLayout()
        CType(Me.NUD_Incr_AmountContrib, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Incr_AmountMonth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Incr_Month, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_Decrease.SuspendLayout()
        CType(Me.NUD_Desc_InitialCapital, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Desc_Month, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_Constant.SuspendLayout()
        CType(Me.NUD_Cons_Capital, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Cons_Month, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.NUD_RateAnnual, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_Kind.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TC_Kind.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = ""
        '
        'TP_Increase
        '
        Me.TP_Increase.Controls.Add(Me.NUD_Incr_AmountContrib)
        Me.TP_Increase.Controls.Add(Me.L_Incr_AmountContrib)
        Me.TP_Increase.Controls.Add(Me.TB_Incr_Total)
        Me.TP_Increase.Controls.Add(Me.L_Incr_Total)
        Me.TP_Increase.Controls.Add(Me.NUD_Incr_AmountMonth)
        Me.TP_Increase.Controls.Add(Me.NUD_Incr_Month)
        Me.TP_Increase.Controls.Add(Me.L_Incr_AmountMonth)
        Me.TP_Increase.Controls.Add(Me.L_Incr_Month)
        Me.TP_Increase.Controls.Add(Me.TB_Incr_AmountInterest)
        Me.TP_Increase.Controls.Add(Me.TB_Incr_CapitalDeposited)
        Me.TP_Increase.Controls.Add(Me.L_Incr_Interest)
        Me.TP_Increase.Controls.Add(Me.L_Incr_CapitalDeposited)
        Me.HelpProvider.SetHelpKeyword(Me.TP_Increase, StringDecoder.DecodeString(-1934160196))
        Me.HelpProvider.SetHelpNavigator(Me.TP_Increase, System.Windows.Forms.HelpNavigator.TopicId)
        Me.TP_Increase.Location = New System.Drawing.Point(4, 5)
        Me.TP_Increase.Name = StringDecoder.DecodeString(-1934149289)
        Me.TP_Increase.Padding = New System.Windows.Forms.Padding(3, 3, 3, 3)
        Me.HelpProvider.SetShowHelp(Me.TP_Increase, True)
        Me.TP_Increase.Size = New System.Drawing.Size(611, 87)
        Me.TP_Increase.TabIndex = 0
        Me.TP_Increase.UseVisualStyleBackColor = True
        '
        'NUD_Incr_AmountContrib
        '
        Me.NUD_Incr_AmountContrib.DecimalPlaces = 2
        Me.NUD_Incr_AmountContrib.Location = New System.Drawing.Point(199, 68)
        Me.NUD_Incr_AmountContrib.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_Incr_AmountContrib.Name = StringDecoder.DecodeString(-1934149255)
        Me.NUD_Incr_AmountContrib.Size = New System.Drawing.Size(100, 20)
        Me.NUD_Incr_AmountContrib.TabIndex = 6
        Me.NUD_Incr_AmountContrib.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Incr_AmountContrib.ThousandsSeparator = True
        '
        'L_Incr_AmountContrib
        '
        Me.L_Incr_AmountContrib.AutoEllipsis = True
        Me.L_Incr_AmountContrib.Location = New System.Drawing.Point(0, 68)
        Me.L_Incr_AmountContrib.Name = StringDecoder.DecodeString(-1934149276)
        Me.L_Incr_AmountContrib.Size = New System.Drawing.Size(193, 20)
        Me.L_Incr_AmountContrib.TabIndex = 5
        Me.L_Incr_AmountContrib.Text = StringDecoder.DecodeString(-1934149375)
        Me.L_Incr_AmountContrib.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Incr_Total
        '
        Me.TB_Incr_Total.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Incr_Total.Location = New System.Drawing.Point(505, 68)
        Me.TB_Incr_Total.Name = StringDecoder.DecodeString(-1934149333)
        Me.TB_Incr_Total.ReadOnly = True
        Me.TB_Incr_Total.Size = New System.Drawing.Size(100, 20)
        Me.TB_Incr_Total.TabIndex = 12
        Me.TB_Incr_Total.TabStop = False
        Me.TB_Incr_Total.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'L_Incr_Total
        '
        Me.L_Incr_Total.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Incr_Total.AutoEllipsis = True
        Me.L_Incr_Total.Location = New System.Drawing.Point(305, 68)
        Me.L_Incr_Total.Name = StringDecoder.DecodeString(-1934149153)
        Me.L_Incr_Total.Size = New System.Drawing.Size(194, 20)
        Me.L_Incr_Total.TabIndex = 11
        Me.L_Incr_Total.Text = StringDecoder.DecodeString(-1934149184)
        Me.L_Incr_Total.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NUD_Incr_AmountMonth
        '
        Me.NUD_Incr_AmountMonth.DecimalPlaces = 2
        Me.NUD_Incr_AmountMonth.Location = New System.Drawing.Point(199, 39)
        Me.NUD_Incr_AmountMonth.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_Incr_AmountMonth.Name = StringDecoder.DecodeString(-1934149131)
        Me.NUD_Incr_AmountMonth.Size = New System.Drawing.Size(100, 20)
        Me.NUD_Incr_AmountMonth.TabIndex = 4
        Me.NUD_Incr_AmountMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Incr_AmountMonth.ThousandsSeparator = True
        '
        'NUD_Incr_Month
        '
        Me.NUD_Incr_Month.Location = New System.Drawing.Point(199, 10)
        Me.NUD_Incr_Month.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NUD_Incr_Month.Name = StringDecoder.DecodeString(-1934149218)
        Me.NUD_Incr_Month.Size = New System.Drawing.Size(100, 20)
        Me.NUD_Incr_Month.TabIndex = 2
        Me.NUD_Incr_Month.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Incr_Month.ThousandsSeparator = True
        '
        'L_Incr_AmountMonth
        '
        Me.L_Incr_AmountMonth.AutoEllipsis = True
        Me.L_Incr_AmountMonth.Location = New System.Drawing.Point(0, 39)
        Me.L_Incr_AmountMonth.Name = StringDecoder.DecodeString(-1934149243)
        Me.L_Incr_AmountMonth.Size = New System.Drawing.Size(193, 20)
        Me.L_Incr_AmountMonth.TabIndex = 3
        Me.L_Incr_AmountMonth.Text = StringDecoder.DecodeString(-1934149204)
        Me.L_Incr_AmountMonth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Incr_Month
        '
        Me.L_Incr_Month.AutoEllipsis = True
        Me.L_Incr_Month.Location = New System.Drawing.Point(0, 10)
        Me.L_Incr_Month.Name = StringDecoder.DecodeString(-1934149568)
        Me.L_Incr_Month.Size = New System.Drawing.Size(193, 20)
        Me.L_Incr_Month.TabIndex = 1
        Me.L_Incr_Month.Text = StringDecoder.DecodeString(-1934149515)
        Me.L_Incr_Month.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Incr_AmountInterest
        '
        Me.TB_Incr_AmountInterest.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Incr_AmountInterest.Location = New System.Drawing.Point(505, 39)
        Me.TB_Incr_AmountInterest.Name = StringDecoder.DecodeString(-1934149611)
        Me.TB_Incr_AmountInterest.ReadOnly = True
        Me.TB_Incr_AmountInterest.Size = New System.Drawing.Size(100, 20)
        Me.TB_Incr_AmountInterest.TabIndex = 10
        Me.TB_Incr_AmountInterest.TabStop = False
        Me.TB_Incr_AmountInterest.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TB_Incr_CapitalDeposited
        '
        Me.TB_Incr_CapitalDeposited.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Incr_CapitalDeposited.Location = New System.Drawing.Point(505, 10)
        Me.TB_Incr_CapitalDeposited.Name = StringDecoder.DecodeString(-1934149584)
        Me.TB_Incr_CapitalDeposited.ReadOnly = True
        Me.TB_Incr_CapitalDeposited.Size = New System.Drawing.Size(100, 20)
        Me.TB_Incr_CapitalDeposited.TabIndex = 8
        Me.TB_Incr_CapitalDeposited.TabStop = False
        Me.TB_Incr_CapitalDeposited.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'L_Incr_Interest
        '
        Me.L_Incr_Interest.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Incr_Interest.AutoEllipsis = True
        Me.L_Incr_Interest.Location = New System.Drawing.Point(305, 39)
        Me.L_Incr_Interest.Name = StringDecoder.DecodeString(-1934149423)
        Me.L_Incr_Interest.Size = New System.Drawing.Size(194, 20)
        Me.L_Incr_Interest.TabIndex = 9
        Me.L_Incr_Interest.Text = StringDecoder.DecodeString(-1934149433)
        Me.L_Incr_Interest.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'L_Incr_CapitalDeposited
        '
        Me.L_Incr_CapitalDeposited.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Incr_CapitalDeposited.AutoEllipsis = True
        Me.L_Incr_CapitalDeposited.Location = New System.Drawing.Point(305, 10)
        Me.L_Incr_CapitalDeposited.Name = StringDecoder.DecodeString(-1934149395)
        Me.L_Incr_CapitalDeposited.Size = New System.Drawing.Size(194, 20)
        Me.L_Incr_CapitalDeposited.TabIndex = 7
        Me.L_Incr_CapitalDeposited.Text = StringDecoder.DecodeString(-1934149493)
        Me.L_Incr_CapitalDeposited.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TP_Decrease
        '
        Me.TP_Decrease.Controls.Add(Me.L_Desc_Note)
        Me.TP_Decrease.Controls.Add(Me.TB_Desc_AnnualRate)
        Me.TP_Decrease.Controls.Add(Me.L_Desc_AnnualRate)
        Me.TP_Decrease.Controls.Add(Me.NUD_Desc_InitialCapital)
        Me.TP_Decrease.Controls.Add(Me.NUD_Desc_Month)
        Me.TP_Decrease.Controls.Add(Me.L_Desc_InitialCapital)
        Me.TP_Decrease.Controls.Add(Me.L_Desc_Month)
        Me.TP_Decrease.Controls.Add(Me.TB_Desc_AmountInterest)
        Me.TP_Decrease.Controls.Add(Me.TB_Desc_AmountMonth)
        Me.TP_Decrease.Controls.Add(Me.L_Desc_AmountInterest)
        Me.TP_Decrease.Controls.Add(Me.L_Desc_AmountMonth)
        Me.HelpProvider.SetHelpKeyword(Me.TP_Decrease, StringDecoder.DecodeString(-1934149471))
        Me.HelpProvider.SetHelpNavigator(Me.TP_Decrease, System.Windows.Forms.HelpNavigator.TopicId)
        Me.TP_Decrease.Location = New System.Drawing.Point(4, 5)
        Me.TP_Decrease.Name = StringDecoder.DecodeString(-1934148774)
        Me.TP_Decrease.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
        Me.HelpProvider.SetShowHelp(Me.TP_Decrease, True)
        Me.TP_Decrease.Size = New System.Drawing.Size(611, 98)
        Me.TP_Decrease.TabIndex = 1
        Me.TP_Decrease.UseVisualStyleBackColor = True
        '
        'L_Desc_Note
        '
        Me.L_Desc_Note.AutoEllipsis = True
        Me.L_Desc_Note.Location = New System.Drawing.Point(7, 61)
        Me.L_Desc_Note.Name = StringDecoder.DecodeString(-1934148788)
        Me.L_Desc_Note.Size = New System.Drawing.Size(195, 41)
        Me.L_Desc_Note.TabIndex = 5
        Me.L_Desc_Note.Text = StringDecoder.DecodeString(-1934148738)
        '
        'TB_Desc_AnnualRate
        '
        Me.TB_Desc_AnnualRate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Desc_AnnualRate.Location = New System.Drawing.Point(505, 68)
        Me.TB_Desc_AnnualRate.Name = StringDecoder.DecodeString(-1934148820)
        Me.TB_Desc_AnnualRate.ReadOnly = True
        Me.TB_Desc_AnnualRate.Size = New System.Drawing.Size(100, 20)
        Me.TB_Desc_AnnualRate.TabIndex = 10
        Me.TB_Desc_AnnualRate.TabStop = False
        Me.TB_Desc_AnnualRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'L_Desc_AnnualRate
        '
        Me.L_Desc_AnnualRate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Desc_AnnualRate.AutoEllipsis = True
        Me.L_Desc_AnnualRate.Location = New System.Drawing.Point(208, 68)
        Me.L_Desc_AnnualRate.Name = StringDecoder.DecodeString(-1934148649)
        Me.L_Desc_AnnualRate.Size = New System.Drawing.Size(291, 20)
        Me.L_Desc_AnnualRate.TabIndex = 9
        Me.L_Desc_AnnualRate.Text = StringDecoder.DecodeString(-1934148609)
        Me.L_Desc_AnnualRate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NUD_Desc_InitialCapital
        '
        Me.NUD_Desc_InitialCapital.DecimalPlaces = 2
        Me.NUD_Desc_InitialCapital.Location = New System.Drawing.Point(199, 39)
        Me.NUD_Desc_InitialCapital.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_Desc_InitialCapital.Name = StringDecoder.DecodeString(-1934148725)
        Me.NUD_Desc_InitialCapital.Size = New System.Drawing.Size(100, 20)
        Me.NUD_Desc_InitialCapital.TabIndex = 4
        Me.NUD_Desc_InitialCapital.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Desc_InitialCapital.ThousandsSeparator = True
        '
        'NUD_Desc_Month
        '
        Me.NUD_Desc_Month.Location = New System.Drawing.Point(199, 10)
        Me.NUD_Desc_Month.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NUD_Desc_Month.Name = StringDecoder.DecodeString(-1934148695)
        Me.NUD_Desc_Month.Size = New System.Drawing.Size(100, 20)
        Me.NUD_Desc_Month.TabIndex = 2
        Me.NUD_Desc_Month.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Desc_Month.ThousandsSeparator = True
        '
        'L_Desc_InitialCapital
        '
        Me.L_Desc_InitialCapital.AutoEllipsis = True
        Me.L_Desc_InitialCapital.Location = New System.Drawing.Point(0, 39)
        Me.L_Desc_InitialCapital.Name = StringDecoder.DecodeString(-1934149028)
        Me.L_Desc_InitialCapital.Size = New System.Drawing.Size(193, 20)
        Me.L_Desc_InitialCapital.TabIndex = 3
        Me.L_Desc_InitialCapital.Text = StringDecoder.DecodeString(-1934149000)
        Me.L_Desc_InitialCapital.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Desc_Month
        '
        Me.L_Desc_Month.AutoEllipsis = True
        Me.L_Desc_Month.Location = New System.Drawing.Point(0, 10)
        Me.L_Desc_Month.Name = StringDecoder.DecodeString(-1934149092)
        Me.L_Desc_Month.Size = New System.Drawing.Size(193, 20)
        Me.L_Desc_Month.TabIndex = 1
        Me.L_Desc_Month.Text = StringDecoder.DecodeString(-1934149515)
        Me.L_Desc_Month.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Desc_AmountInterest
        '
        Me.TB_Desc_AmountInterest.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Desc_AmountInterest.Location = New System.Drawing.Point(505, 39)
        Me.TB_Desc_AmountInterest.Name = StringDecoder.DecodeString(-1934149119)
        Me.TB_Desc_AmountInterest.ReadOnly = True
        Me.TB_Desc_AmountInterest.Size = New System.Drawing.Size(100, 20)
        Me.TB_Desc_AmountInterest.TabIndex = 8
        Me.TB_Desc_AmountInterest.TabStop = False
        Me.TB_Desc_AmountInterest.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TB_Desc_AmountMonth
        '
        Me.TB_Desc_AmountMonth.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Desc_AmountMonth.Location = New System.Drawing.Point(505, 10)
        Me.TB_Desc_AmountMonth.Name = StringDecoder.DecodeString(-1934149076)
        Me.TB_Desc_AmountMonth.ReadOnly = True
        Me.TB_Desc_AmountMonth.Size = New System.Drawing.Size(100, 20)
        Me.TB_Desc_AmountMonth.TabIndex = 6
        Me.TB_Desc_AmountMonth.TabStop = False
        Me.TB_Desc_AmountMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'L_Desc_AmountInterest
        '
        Me.L_Desc_AmountInterest.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Desc_AmountInterest.AutoEllipsis = True
        Me.L_Desc_AmountInterest.Location = New System.Drawing.Point(305, 39)
        Me.L_Desc_AmountInterest.Name = StringDecoder.DecodeString(-1934148906)
        Me.L_Desc_AmountInterest.Size = New System.Drawing.Size(194, 20)
        Me.L_Desc_AmountInterest.TabIndex = 7
        Me.L_Desc_AmountInterest.Text = StringDecoder.DecodeString(-1934149433)
        Me.L_Desc_AmountInterest.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'L_Desc_AmountMonth
        '
        Me.L_Desc_AmountMonth.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Desc_AmountMonth.AutoEllipsis = True
        Me.L_Desc_AmountMonth.Location = New System.Drawing.Point(314, 10)
        Me.L_Desc_AmountMonth.Name = StringDecoder.DecodeString(-1934148878)
        Me.L_Desc_AmountMonth.Size = New System.Drawing.Size(185, 20)
        Me.L_Desc_AmountMonth.TabIndex = 5
        Me.L_Desc_AmountMonth.Text = StringDecoder.DecodeString(-1934149204)
        Me.L_Desc_AmountMonth.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TP_Constant
        '
        Me.TP_Constant.Controls.Add(Me.NUD_Cons_Capital)
        Me.TP_Constant.Controls.Add(Me.NUD_Cons_Month)
        Me.TP_Constant.Controls.Add(Me.L_Cons_Month)
        Me.TP_Constant.Controls.Add(Me.L_Cons_Capital)
        Me.TP_Constant.Controls.Add(Me.TB_Cons_AmountInterest)
        Me.TP_Constant.Controls.Add(Me.TB_Cons_Total)
        Me.TP_Constant.Controls.Add(Me.L_Cons_Total)
        Me.TP_Constant.Controls.Add(Me.L_Cons_AmountInterest)
        Me.HelpProvider.SetHelpKeyword(Me.TP_Constant, StringDecoder.DecodeString(-1934149471))
        Me.HelpProvider.SetHelpNavigator(Me.TP_Constant, System.Windows.Forms.HelpNavigator.TopicId)
        Me.TP_Constant.Location = New System.Drawing.Point(4, 5)
        Me.TP_Constant.Name = StringDecoder.DecodeString(-1934148963)
        Me.TP_Constant.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
        Me.HelpProvider.SetShowHelp(Me.TP_Constant, True)
        Me.TP_Constant.Size = New System.Drawing.Size(611, 98)
        Me.TP_Constant.TabIndex = 2
        Me.TP_Constant.UseVisualStyleBackColor = True
        '
        'NUD_Cons_Capital
        '
        Me.NUD_Cons_Capital.DecimalPlaces = 2
        Me.NUD_Cons_Capital.Location = New System.Drawing.Point(199, 39)
        Me.NUD_Cons_Capital.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_Cons_Capital.Name = StringDecoder.DecodeString(-1934148977)
        Me.NUD_Cons_Capital.Size = New System.Drawing.Size(100, 20)
        Me.NUD_Cons_Capital.TabIndex = 4
        Me.NUD_Cons_Capital.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Cons_Capital.ThousandsSeparator = True
        '
        'NUD_Cons_Month
        '
        Me.NUD_Cons_Month.Location = New System.Drawing.Point(199, 10)
        Me.NUD_Cons_Month.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NUD_Cons_Month.Name = StringDecoder.DecodeString(-1934148940)
        Me.NUD_Cons_Month.Size = New System.Drawing.Size(100, 20)
        Me.NUD_Cons_Month.TabIndex = 2
        Me.NUD_Cons_Month.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Cons_Month.ThousandsSeparator = True
        '
        'L_Cons_Month
        '
        Me.L_Cons_Month.AutoEllipsis = True
        Me.L_Cons_Month.Location = New System.Drawing.Point(0, 10)
        Me.L_Cons_Month.Name = StringDecoder.DecodeString(-1934148261)
        Me.L_Cons_Month.Size = New System.Drawing.Size(193, 20)
        Me.L_Cons_Month.TabIndex = 1
        Me.L_Cons_Month.Text = StringDecoder.DecodeString(-1934148276)
        Me.L_Cons_Month.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Cons_Capital
        '
        Me.L_Cons_Capital.AutoEllipsis = True
        Me.L_Cons_Capital.Location = New System.Drawing.Point(0, 39)
        Me.L_Cons_Capital.Name = StringDecoder.DecodeString(-1934148239)
        Me.L_Cons_Capital.Size = New System.Drawing.Size(193, 20)
        Me.L_Cons_Capital.TabIndex = 3
        Me.L_Cons_Capital.Text = StringDecoder.DecodeString(-1934148252)
        Me.L_Cons_Capital.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Cons_AmountInterest
        '
        Me.TB_Cons_AmountInterest.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Cons_AmountInterest.Location = New System.Drawing.Point(505, 10)
        Me.TB_Cons_AmountInterest.Name = StringDecoder.DecodeString(-1934148341)
        Me.TB_Cons_AmountInterest.ReadOnly = True
        Me.TB_Cons_AmountInterest.Size = New System.Drawing.Size(100, 20)
        Me.TB_Cons_AmountInterest.TabIndex = 6
        Me.TB_Cons_AmountInterest.TabStop = False
        Me.TB_Cons_AmountInterest.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TB_Cons_Total
        '
        Me.TB_Cons_Total.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Cons_Total.Location = New System.Drawing.Point(505, 39)
        Me.TB_Cons_Total.Name = StringDecoder.DecodeString(-1934148298)
        Me.TB_Cons_Total.ReadOnly = True
        Me.TB_Cons_Total.Size = New System.Drawing.Size(100, 20)
        Me.TB_Cons_Total.TabIndex = 8
        Me.TB_Cons_Total.TabStop = False
        Me.TB_Cons_Total.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'L_Cons_Total
        '
        Me.L_Cons_Total.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Cons_Total.AutoEllipsis = True
        Me.L_Cons_Total.Location = New System.Drawing.Point(305, 39)
        Me.L_Cons_Total.Name = StringDecoder.DecodeString(-1934148134)
        Me.L_Cons_Total.Size = New System.Drawing.Size(194, 20)
        Me.L_Cons_Total.TabIndex = 7
        Me.L_Cons_Total.Text = StringDecoder.DecodeString(-1934149184)
        Me.L_Cons_Total.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'L_Cons_AmountInterest
        '
        Me.L_Cons_AmountInterest.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Cons_AmountInterest.AutoEllipsis = True
        Me.L_Cons_AmountInterest.Location = New System.Drawing.Point(305, 10)
        Me.L_Cons_AmountInterest.Name = StringDecoder.DecodeString(-1934148145)
        Me.L_Cons_AmountInterest.Size = New System.Drawing.Size(194, 20)
        Me.L_Cons_AmountInterest.TabIndex = 5
        Me.L_Cons_AmountInterest.Text = StringDecoder.DecodeString(-1934148117)
        Me.L_Cons_AmountInterest.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(10, 10)
        Me.SplitContainer1.Name = StringDecoder.DecodeString(-1934161243)
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.NUD_RateAnnual)
        Me.SplitContainer1.Panel1.Controls.Add(Me.L_RateAnnual)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GB_Kind)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Size = New System.Drawing.Size(629, 302)
        Me.SplitContainer1.SplitterDistance = 271
        Me.SplitContainer1.TabIndex = 2
        '
        'NUD_RateAnnual
        '
        Me.NUD_RateAnnual.DecimalPlaces = 2
        Me.NUD_RateAnnual.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NUD_RateAnnual.Location = New System.Drawing.Point(209, 134)
        Me.NUD_RateAnnual.Name = StringDecoder.DecodeString(-1934148208)
        Me.NUD_RateAnnual.Size = New System.Drawing.Size(100, 20)
        Me.NUD_RateAnnual.TabIndex = 3
        Me.NUD_RateAnnual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'L_RateAnnual
        '
        Me.L_RateAnnual.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_RateAnnual.AutoEllipsis = True
        Me.L_RateAnnual.AutoSize = True
        Me.L_RateAnnual.Location = New System.Drawing.Point(11, 136)
        Me.L_RateAnnual.Name = StringDecoder.DecodeString(-1934148217)
        Me.L_RateAnnual.Size = New System.Drawing.Size(66, 13)
        Me.L_RateAnnual.TabIndex = 2
        Me.L_RateAnnual.Text = StringDecoder.DecodeString(-1934148184)
        '
        'GB_Kind
        '
        Me.GB_Kind.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GB_Kind.Controls.Add(Me.RB_SavingsConstantNoReinvest)
        Me.GB_Kind.Controls.Add(Me.RB_SavingsDecreaseNoReinvest)
        Me.GB_Kind.Controls.Add(Me.RB_SavingsGrowNoReinvest)
        Me.GB_Kind.Controls.Add(Me.RB_SavingsGrowReinvest)
        Me.GB_Kind.Location = New System.Drawing.Point(3, 3)
        Me.GB_Kind.Name = StringDecoder.DecodeString(-1934148518)
        Me.GB_Kind.Size = New System.Drawing.Size(624, 121)
        Me.GB_Kind.TabIndex = 1
        Me.GB_Kind.TabStop = False
        Me.GB_Kind.Text = StringDecoder.DecodeString(-1934148536)
        '
        'RB_SavingsConstantNoReinvest
        '
        Me.RB_SavingsConstantNoReinvest.AutoSize = True
        Me.RB_SavingsConstantNoReinvest.Location = New System.Drawing.Point(28, 92)
        Me.RB_SavingsConstantNoReinvest.Name = StringDecoder.DecodeString(-1934148483)
        Me.RB_SavingsConstantNoReinvest.Size = New System.Drawing.Size(215, 17)
        Me.RB_SavingsConstantNoReinvest.TabIndex = 3
        Me.RB_SavingsConstantNoReinvest.Text = StringDecoder.DecodeString(-1934148578)
        Me.RB_SavingsConstantNoReinvest.UseVisualStyleBackColor = True
        '
        'RB_SavingsDecreaseNoReinvest
        '
        Me.RB_SavingsDecreaseNoReinvest.AutoSize = True
        Me.RB_SavingsDecreaseNoReinvest.Location = New System.Drawing.Point(28, 68)
        Me.RB_SavingsDecreaseNoReinvest.Name = StringDecoder.DecodeString(-1934148575)
        Me.RB_SavingsDecreaseNoReinvest.Size = New System.Drawing.Size(227, 17)
        Me.RB_SavingsDecreaseNoReinvest.TabIndex = 2
        Me.RB_SavingsDecreaseNoReinvest.Text = StringDecoder.DecodeString(-1934148414)
        Me.RB_SavingsDecreaseNoReinvest.UseVisualStyleBackColor = True
        '
        'RB_SavingsGrowNoReinvest
        '
        Me.RB_SavingsGrowNoReinvest.AutoSize = True
        Me.RB_SavingsGrowNoReinvest.Location = New System.Drawing.Point(28, 20)
        Me.RB_SavingsGrowNoReinvest.Name = StringDecoder.DecodeString(-1934148457)
        Me.RB_SavingsGrowNoReinvest.Size = New System.Drawing.Size(215, 17)
        Me.RB_SavingsGrowNoReinvest.TabIndex = 1
        Me.RB_SavingsGrowNoReinvest.Text = StringDecoder.DecodeString(-1934148428)
        Me.RB_SavingsGrowNoReinvest.UseVisualStyleBackColor = True
        '
        'RB_SavingsGrowReinvest
        '
        Me.RB_SavingsGrowReinvest.AutoSize = True
        Me.RB_SavingsGrowReinvest.Location = New System.Drawing.Point(28, 44)
        Me.RB_SavingsGrowReinvest.Name = StringDecoder.DecodeString(-1934147769)
        Me.RB_SavingsGrowReinvest.Size = New System.Drawing.Size(197, 17)
        Me.RB_SavingsGrowReinvest.TabIndex = 0
        Me.RB_SavingsGrowReinvest.Text = StringDecoder.DecodeString(-1934147742)
        Me.RB_SavingsGrowReinvest.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.TC_Kind)
        Me.Panel1.Location = New System.Drawing.Point(4, 165)
        Me.Panel1.Name = StringDecoder.DecodeString(-1934147791)
        Me.Panel1.Size = New System.Drawing.Size(623, 100)
        Me.Panel1.TabIndex = 4
        '
        'TC_Kind
        '
        Me.TC_Kind.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TC_Kind.Controls.Add(Me.TP_Increase)
        Me.TC_Kind.Controls.Add(Me.TP_Decrease)
        Me.TC_Kind.Controls.Add(Me.TP_Constant)
        Me.TC_Kind.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TC_Kind.ItemSize = New System.Drawing.Size(0, 1)
        Me.TC_Kind.Location = New System.Drawing.Point(0, 0)
        Me.TC_Kind.Margin = New System.Windows.Forms.Padding(0)
        Me.TC_Kind.Multiline = True
        Me.TC_Kind.Name = StringDecoder.DecodeString(-1934147796)
        Me.TC_Kind.SelectedIndex = 0
        Me.TC_Kind.Size = New System.Drawing.Size(619, 96)
        Me.TC_Kind.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TC_Kind.TabIndex = 1
        Me.TC_Kind.TabStop = False
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(534, 0)
        Me.Cancel.Name = StringDecoder.DecodeString(-1934160710)
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 12
        Me.Cancel.Text = StringDecoder.DecodeString(-1934160727)
        '
        'InterestCalculatorForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(649, 322)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, StringDecoder.DecodeString(-1934147622))
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringDecoder.DecodeString(-1934147625)
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 10)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TP_Increase.ResumeLayout(False)
        Me.TP_Increase.PerformLayout()
        CType(Me.NUD_Incr_AmountContrib, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Incr_AmountMonth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Incr_Month, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_Decrease.ResumeLayout(False)
        Me.TP_Decrease.PerformLayout()
        CType(Me.NUD_Desc_InitialCapital, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Desc_Month, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_Constant.ResumeLayout(False)
        Me.TP_Constant.PerformLayout()
        CType(Me.NUD_Cons_Capital, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Cons_Month, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.NUD_RateAnnual, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_Kind.ResumeLayout(False)
        Me.GB_Kind.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.TC_Kind.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents NUD_RateAnnual As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_RateAnnual As System.Windows.Forms.Label
    Friend WithEvents GB_Kind As System.Windows.Forms.GroupBox
    Friend WithEvents RB_SavingsConstantNoReinvest As System.Windows.Forms.RadioButton
    Friend WithEvents RB_SavingsDecreaseNoReinvest As System.Windows.Forms.RadioButton
    Friend WithEvents RB_SavingsGrowNoReinvest As System.Windows.Forms.RadioButton
    Friend WithEvents RB_SavingsGrowReinvest As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TC_Kind As System.Windows.Forms.TabControl
    Friend WithEvents TP_Increase As System.Windows.Forms.TabPage
    Friend WithEvents NUD_Incr_AmountContrib As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_Incr_AmountContrib As System.Windows.Forms.Label
    Friend WithEvents TB_Incr_Total As System.Windows.Forms.TextBox
    Friend WithEvents L_Incr_Total As System.Windows.Forms.Label
    Friend WithEvents NUD_Incr_AmountMonth As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_Incr_Month As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_Incr_AmountMonth As System.Windows.Forms.Label
    Friend WithEvents L_Incr_Month As System.Windows.Forms.Label
    Friend WithEvents TB_Incr_AmountInterest As System.Windows.Forms.TextBox
    Friend WithEvents TB_Incr_CapitalDeposited As System.Windows.Forms.TextBox
    Friend WithEvents L_Incr_Interest As System.Windows.Forms.Label
    Friend WithEvents L_Incr_CapitalDeposited As System.Windows.Forms.Label
    Friend WithEvents TP_Decrease As System.Windows.Forms.TabPage
    Friend WithEvents L_Desc_Note As System.Windows.Forms.Label
    Friend WithEvents TB_Desc_AnnualRate As System.Windows.Forms.TextBox
    Friend WithEvents L_Desc_AnnualRate As System.Windows.Forms.Label
    Friend WithEvents NUD_Desc_InitialCapital As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_Desc_Month As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_Desc_InitialCapital As System.Windows.Forms.Label
    Friend WithEvents L_Desc_Month As System.Windows.Forms.Label
    Friend WithEvents TB_Desc_AmountInterest As System.Windows.Forms.TextBox
    Friend WithEvents TB_Desc_AmountMonth As System.Windows.Forms.TextBox
    Friend WithEvents L_Desc_AmountInterest As System.Windows.Forms.Label
    Friend WithEvents L_Desc_AmountMonth As System.Windows.Forms.Label
    Friend WithEvents TP_Constant As System.Windows.Forms.TabPage
    Friend WithEvents NUD_Cons_Capital As System.Windows.Forms.NumericUpDown
    Friend WithEvents NUD_Cons_Month As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_Cons_Month As System.Windows.Forms.Label
    Friend WithEvents L_Cons_Capital As System.Windows.Forms.Label
    Friend WithEvents TB_Cons_AmountInterest As System.Windows.Forms.TextBox
    Friend WithEvents TB_Cons_Total As System.Windows.Forms.TextBox
    Friend WithEvents L_Cons_Total As System.Windows.Forms.Label
    Friend WithEvents L_Cons_AmountInterest As System.Windows.Forms.Label
    Friend WithEvents Cancel As System.Windows.Forms.Button
End Class
