<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LoanMainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Tool_Loan = New System.Windows.Forms.ToolStrip()
        Me.Btn_Loan_Search = New System.Windows.Forms.ToolStripButton()
        Me.Btn_Loan_Calc = New System.Windows.Forms.ToolStripButton()
        Me.TSMI_Loan_Column = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TSMI_Loan_ColumnDisplay = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Loan_ColumnReset = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Print = New System.Windows.Forms.ToolStripDropDownButton()
        Me.TSMI_PrintProfile = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_PageSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_PrintPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_PrintRun = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_PrintName = New System.Windows.Forms.ToolStripTextBox()
        Me.Split_LoanMain = New System.Windows.Forms.SplitContainer()
        Me.NUD_Loan_FromMonth = New System.Windows.Forms.NumericUpDown()
        Me.L_Loan_Redemption = New System.Windows.Forms.Label()
        Me.TB_Loan_RemainingCharges = New System.Windows.Forms.TextBox()
        Me.L_Loan_RemainingCharges = New System.Windows.Forms.Label()
        Me.TB_Loan_RedemptionCost = New System.Windows.Forms.TextBox()
        Me.L_Loan_RedemptionCost = New System.Windows.Forms.Label()
        Me.TB_Loan_RemainingInterest = New System.Windows.Forms.TextBox()
        Me.L_Loan_RemainingInterest = New System.Windows.Forms.Label()
        Me.L_Loan_FromMonth = New System.Windows.Forms.Label()
        Me.L_Loan_Data = New System.Windows.Forms.Label()
        Me.L_Loan_Properties = New System.Windows.Forms.Label()
        Me.TB_Loan_RateAnnualAverage = New System.Windows.Forms.TextBox()
        Me.L_Loan_RateAnnualAverage = New System.Windows.Forms.Label()
        Me.TB_Loan_AmountTotal = New System.Windows.Forms.TextBox()
        Me.L_Loan_AmountTotal = New System.Windows.Forms.Label()
        Me.TB_Loan_BorrowingCost = New System.Windows.Forms.TextBox()
        Me.L_Loan_BorrowingCost = New System.Windows.Forms.Label()
        Me.TB_Loan_Pmt = New System.Windows.Forms.TextBox()
        Me.L_Loan_Pmt = New System.Windows.Forms.Label()
        Me.TB_Loan_DateFirst = New System.Windows.Forms.TextBox()
        Me.TB_Loan_Kind = New System.Windows.Forms.TextBox()
        Me.TB_Loan_ChargeInitial = New System.Windows.Forms.TextBox()
        Me.TB_Loan_ChargeMonth = New System.Windows.Forms.TextBox()
        Me.TB_Loan_PV = New System.Windows.Forms.TextBox()
        Me.TB_Loan_NPer = New System.Windows.Forms.TextBox()
        Me.TB_Loan_RateAnnual = New System.Windows.Forms.TextBox()
        Me.L_Loan_ChargeInitial = New System.Windows.Forms.Label()
        Me.L_Loan_ChargeMonth = New System.Windows.Forms.Label()
        Me.L_Loan_NPer = New System.Windows.Forms.Label()
        Me.L_Loan_PV = New System.Windows.Forms.Label()
        Me.L_Loan_RateAnnual = New System.Windows.Forms.Label()
        Me.L_Loan_DateFirst = New System.Windows.Forms.Label()
        Me.L_Loan_Kind = New System.Windows.Forms.Label()
        Me.L_Loan_Notes = New System.Windows.Forms.Label()
        Me.TB_Loan_Notes = New System.Windows.Forms.TextBox()
        Me.DGV_Loan = New System.Windows.Forms.DataGridView()
        Me.DGV_Loan_Month = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_Loan_Date = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_Loan_RepaidCapital = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_Loan_AccruedCapital = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_Loan_RepaidInterest = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_Loan_AccruedInterest = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_Loan_AccruedCosts = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGV_Loan_TotalAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.Tool_Loan.SuspendLayout()
        CType(Me.Split_LoanMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split_LoanMain.Panel1.SuspendLayout()
        Me.Split_LoanMain.Panel2.SuspendLayout()
        Me.Split_LoanMain.SuspendLayout()
        CType(Me.NUD_Loan_FromMonth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_Loan, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Tool_Loan
        '
        Me.Tool_Loan.AutoSize = False
        Me.Tool_Loan.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_Loan.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_Loan_Search, Me.Btn_Loan_Calc, Me.TSMI_Loan_Column, Me.TSMI_Print})
        Me.Tool_Loan.Location = New System.Drawing.Point(0, 0)
        Me.Tool_Loan.Name = "Tool_Loan"
        Me.Tool_Loan.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_Loan.Size = New System.Drawing.Size(861, 25)
        Me.Tool_Loan.TabIndex = 1
        '
        'Btn_Loan_Search
        '
        Me.Btn_Loan_Search.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Loan_Search.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Loan_Search.Name = "Btn_Loan_Search"
        Me.Btn_Loan_Search.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_Loan_Calc
        '
        Me.Btn_Loan_Calc.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_Loan_Calc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_Loan_Calc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_Loan_Calc.Name = "Btn_Loan_Calc"
        Me.Btn_Loan_Calc.Size = New System.Drawing.Size(23, 22)
        '
        'TSMI_Loan_Column
        '
        Me.TSMI_Loan_Column.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSMI_Loan_Column.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSMI_Loan_Column.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_Loan_ColumnDisplay, Me.TSMI_Loan_ColumnReset})
        Me.TSMI_Loan_Column.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSMI_Loan_Column.Name = "TSMI_Loan_Column"
        Me.TSMI_Loan_Column.Size = New System.Drawing.Size(13, 22)
        '
        'TSMI_Loan_ColumnDisplay
        '
        Me.TSMI_Loan_ColumnDisplay.Name = "TSMI_Loan_ColumnDisplay"
        Me.TSMI_Loan_ColumnDisplay.Size = New System.Drawing.Size(257, 22)
        Me.TSMI_Loan_ColumnDisplay.Text = "ToolStripButton2"
        '
        'TSMI_Loan_ColumnReset
        '
        Me.TSMI_Loan_ColumnReset.Name = "TSMI_Loan_ColumnReset"
        Me.TSMI_Loan_ColumnReset.Size = New System.Drawing.Size(257, 22)
        Me.TSMI_Loan_ColumnReset.Text = "ToolStripButton3"
        '
        'TSMI_Print
        '
        Me.TSMI_Print.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TSMI_Print.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSMI_Print.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_PrintProfile, Me.TSMI_PageSetup, Me.TSMI_PrintPreview, Me.TSMI_PrintRun, Me.TSMI_PrintName})
        Me.TSMI_Print.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSMI_Print.Margin = New System.Windows.Forms.Padding(0, 1, 5, 2)
        Me.TSMI_Print.Name = "TSMI_Print"
        Me.TSMI_Print.Size = New System.Drawing.Size(13, 22)
        '
        'TSMI_PrintProfile
        '
        Me.TSMI_PrintProfile.Name = "TSMI_PrintProfile"
        Me.TSMI_PrintProfile.Size = New System.Drawing.Size(220, 22)
        Me.TSMI_PrintProfile.Text = "ToolStripButton2"
        '
        'TSMI_PageSetup
        '
        Me.TSMI_PageSetup.Name = "TSMI_PageSetup"
        Me.TSMI_PageSetup.Size = New System.Drawing.Size(220, 22)
        Me.TSMI_PageSetup.Text = "ToolStripButton3"
        '
        'TSMI_PrintPreview
        '
        Me.TSMI_PrintPreview.Name = "TSMI_PrintPreview"
        Me.TSMI_PrintPreview.Size = New System.Drawing.Size(220, 22)
        Me.TSMI_PrintPreview.Text = "ToolStripButton2"
        '
        'TSMI_PrintRun
        '
        Me.TSMI_PrintRun.Name = "TSMI_PrintRun"
        Me.TSMI_PrintRun.Size = New System.Drawing.Size(220, 22)
        Me.TSMI_PrintRun.Text = "ToolStripButton3"
        '
        'TSMI_PrintName
        '
        Me.TSMI_PrintName.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TSMI_PrintName.Name = "TSMI_PrintName"
        Me.TSMI_PrintName.Size = New System.Drawing.Size(160, 16)
        '
        'Split_LoanMain
        '
        Me.Split_LoanMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split_LoanMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.Split_LoanMain.Location = New System.Drawing.Point(0, 25)
        Me.Split_LoanMain.Name = "Split_LoanMain"
        Me.Split_LoanMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'Split_LoanMain.Panel1
        '
        Me.Split_LoanMain.Panel1.Controls.Add(Me.NUD_Loan_FromMonth)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.L_Loan_Redemption)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.TB_Loan_RemainingCharges)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.L_Loan_RemainingCharges)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.TB_Loan_RedemptionCost)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.L_Loan_RedemptionCost)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.TB_Loan_RemainingInterest)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.L_Loan_RemainingInterest)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.L_Loan_FromMonth)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.L_Loan_Data)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.L_Loan_Properties)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.TB_Loan_RateAnnualAverage)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.L_Loan_RateAnnualAverage)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.TB_Loan_AmountTotal)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.L_Loan_AmountTotal)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.TB_Loan_BorrowingCost)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.L_Loan_BorrowingCost)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.TB_Loan_Pmt)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.L_Loan_Pmt)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.TB_Loan_DateFirst)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.TB_Loan_Kind)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.TB_Loan_ChargeInitial)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.TB_Loan_ChargeMonth)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.TB_Loan_PV)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.TB_Loan_NPer)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.TB_Loan_RateAnnual)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.L_Loan_ChargeInitial)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.L_Loan_ChargeMonth)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.L_Loan_NPer)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.L_Loan_PV)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.L_Loan_RateAnnual)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.L_Loan_DateFirst)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.L_Loan_Kind)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.L_Loan_Notes)
        Me.Split_LoanMain.Panel1.Controls.Add(Me.TB_Loan_Notes)
        '
        'Split_LoanMain.Panel2
        '
        Me.Split_LoanMain.Panel2.Controls.Add(Me.DGV_Loan)
        Me.Split_LoanMain.Size = New System.Drawing.Size(861, 535)
        Me.Split_LoanMain.SplitterDistance = 210
        Me.Split_LoanMain.TabIndex = 0
        Me.Split_LoanMain.TabStop = False
        '
        'NUD_Loan_FromMonth
        '
        Me.NUD_Loan_FromMonth.Location = New System.Drawing.Point(763, 27)
        Me.NUD_Loan_FromMonth.Name = "NUD_Loan_FromMonth"
        Me.NUD_Loan_FromMonth.Size = New System.Drawing.Size(95, 20)
        Me.NUD_Loan_FromMonth.TabIndex = 29
        Me.NUD_Loan_FromMonth.TabStop = False
        Me.NUD_Loan_FromMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'L_Loan_Redemption
        '
        Me.L_Loan_Redemption.AutoEllipsis = True
        Me.L_Loan_Redemption.AutoSize = True
        Me.L_Loan_Redemption.Location = New System.Drawing.Point(594, 3)
        Me.L_Loan_Redemption.Name = "L_Loan_Redemption"
        Me.L_Loan_Redemption.Size = New System.Drawing.Size(64, 13)
        Me.L_Loan_Redemption.TabIndex = 27
        Me.L_Loan_Redemption.Text = "L_Loan_Data"
        Me.L_Loan_Redemption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Loan_RemainingCharges
        '
        Me.TB_Loan_RemainingCharges.Location = New System.Drawing.Point(763, 105)
        Me.TB_Loan_RemainingCharges.Name = "TB_Loan_RemainingCharges"
        Me.TB_Loan_RemainingCharges.ReadOnly = True
        Me.TB_Loan_RemainingCharges.Size = New System.Drawing.Size(94, 20)
        Me.TB_Loan_RemainingCharges.TabIndex = 35
        Me.TB_Loan_RemainingCharges.TabStop = False
        Me.TB_Loan_RemainingCharges.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'L_Loan_RemainingCharges
        '
        Me.L_Loan_RemainingCharges.AutoEllipsis = True
        Me.L_Loan_RemainingCharges.Location = New System.Drawing.Point(594, 104)
        Me.L_Loan_RemainingCharges.Name = "L_Loan_RemainingCharges"
        Me.L_Loan_RemainingCharges.Size = New System.Drawing.Size(169, 20)
        Me.L_Loan_RemainingCharges.TabIndex = 34
        Me.L_Loan_RemainingCharges.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Loan_RedemptionCost
        '
        Me.TB_Loan_RedemptionCost.Location = New System.Drawing.Point(763, 53)
        Me.TB_Loan_RedemptionCost.Name = "TB_Loan_RedemptionCost"
        Me.TB_Loan_RedemptionCost.ReadOnly = True
        Me.TB_Loan_RedemptionCost.Size = New System.Drawing.Size(94, 20)
        Me.TB_Loan_RedemptionCost.TabIndex = 31
        Me.TB_Loan_RedemptionCost.TabStop = False
        Me.TB_Loan_RedemptionCost.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'L_Loan_RedemptionCost
        '
        Me.L_Loan_RedemptionCost.AutoEllipsis = True
        Me.L_Loan_RedemptionCost.Location = New System.Drawing.Point(594, 52)
        Me.L_Loan_RedemptionCost.Name = "L_Loan_RedemptionCost"
        Me.L_Loan_RedemptionCost.Size = New System.Drawing.Size(169, 20)
        Me.L_Loan_RedemptionCost.TabIndex = 30
        Me.L_Loan_RedemptionCost.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Loan_RemainingInterest
        '
        Me.TB_Loan_RemainingInterest.Location = New System.Drawing.Point(763, 79)
        Me.TB_Loan_RemainingInterest.Name = "TB_Loan_RemainingInterest"
        Me.TB_Loan_RemainingInterest.ReadOnly = True
        Me.TB_Loan_RemainingInterest.Size = New System.Drawing.Size(94, 20)
        Me.TB_Loan_RemainingInterest.TabIndex = 33
        Me.TB_Loan_RemainingInterest.TabStop = False
        Me.TB_Loan_RemainingInterest.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'L_Loan_RemainingInterest
        '
        Me.L_Loan_RemainingInterest.AutoEllipsis = True
        Me.L_Loan_RemainingInterest.Location = New System.Drawing.Point(594, 78)
        Me.L_Loan_RemainingInterest.Name = "L_Loan_RemainingInterest"
        Me.L_Loan_RemainingInterest.Size = New System.Drawing.Size(169, 20)
        Me.L_Loan_RemainingInterest.TabIndex = 32
        Me.L_Loan_RemainingInterest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Loan_FromMonth
        '
        Me.L_Loan_FromMonth.AutoEllipsis = True
        Me.L_Loan_FromMonth.Location = New System.Drawing.Point(594, 26)
        Me.L_Loan_FromMonth.Name = "L_Loan_FromMonth"
        Me.L_Loan_FromMonth.Size = New System.Drawing.Size(169, 20)
        Me.L_Loan_FromMonth.TabIndex = 28
        Me.L_Loan_FromMonth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Loan_Data
        '
        Me.L_Loan_Data.AutoEllipsis = True
        Me.L_Loan_Data.AutoSize = True
        Me.L_Loan_Data.Location = New System.Drawing.Point(311, 3)
        Me.L_Loan_Data.Name = "L_Loan_Data"
        Me.L_Loan_Data.Size = New System.Drawing.Size(30, 13)
        Me.L_Loan_Data.TabIndex = 16
        Me.L_Loan_Data.Text = "TEXT"
        Me.L_Loan_Data.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Loan_Properties
        '
        Me.L_Loan_Properties.AutoEllipsis = True
        Me.L_Loan_Properties.AutoSize = True
        Me.L_Loan_Properties.Location = New System.Drawing.Point(3, 3)
        Me.L_Loan_Properties.Name = "L_Loan_Properties"
        Me.L_Loan_Properties.Size = New System.Drawing.Size(54, 13)
        Me.L_Loan_Properties.TabIndex = 1
        Me.L_Loan_Properties.Text = "TEXT"
        Me.L_Loan_Properties.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Loan_RateAnnualAverage
        '
        Me.TB_Loan_RateAnnualAverage.Location = New System.Drawing.Point(486, 105)
        Me.TB_Loan_RateAnnualAverage.Name = "TB_Loan_RateAnnualAverage"
        Me.TB_Loan_RateAnnualAverage.ReadOnly = True
        Me.TB_Loan_RateAnnualAverage.Size = New System.Drawing.Size(94, 20)
        Me.TB_Loan_RateAnnualAverage.TabIndex = 24
        Me.TB_Loan_RateAnnualAverage.TabStop = False
        Me.TB_Loan_RateAnnualAverage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'L_Loan_RateAnnualAverage
        '
        Me.L_Loan_RateAnnualAverage.AutoEllipsis = True
        Me.L_Loan_RateAnnualAverage.Location = New System.Drawing.Point(311, 103)
        Me.L_Loan_RateAnnualAverage.Name = "L_Loan_RateAnnualAverage"
        Me.L_Loan_RateAnnualAverage.Size = New System.Drawing.Size(175, 35)
        Me.L_Loan_RateAnnualAverage.TabIndex = 23
        '
        'TB_Loan_AmountTotal
        '
        Me.TB_Loan_AmountTotal.Location = New System.Drawing.Point(486, 53)
        Me.TB_Loan_AmountTotal.Name = "TB_Loan_AmountTotal"
        Me.TB_Loan_AmountTotal.ReadOnly = True
        Me.TB_Loan_AmountTotal.Size = New System.Drawing.Size(94, 20)
        Me.TB_Loan_AmountTotal.TabIndex = 22
        Me.TB_Loan_AmountTotal.TabStop = False
        Me.TB_Loan_AmountTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'L_Loan_AmountTotal
        '
        Me.L_Loan_AmountTotal.AutoEllipsis = True
        Me.L_Loan_AmountTotal.Location = New System.Drawing.Point(311, 52)
        Me.L_Loan_AmountTotal.Name = "L_Loan_AmountTotal"
        Me.L_Loan_AmountTotal.Size = New System.Drawing.Size(175, 20)
        Me.L_Loan_AmountTotal.TabIndex = 21
        Me.L_Loan_AmountTotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Loan_BorrowingCost
        '
        Me.TB_Loan_BorrowingCost.Location = New System.Drawing.Point(486, 79)
        Me.TB_Loan_BorrowingCost.Name = "TB_Loan_BorrowingCost"
        Me.TB_Loan_BorrowingCost.ReadOnly = True
        Me.TB_Loan_BorrowingCost.Size = New System.Drawing.Size(94, 20)
        Me.TB_Loan_BorrowingCost.TabIndex = 20
        Me.TB_Loan_BorrowingCost.TabStop = False
        Me.TB_Loan_BorrowingCost.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'L_Loan_BorrowingCost
        '
        Me.L_Loan_BorrowingCost.AutoEllipsis = True
        Me.L_Loan_BorrowingCost.Location = New System.Drawing.Point(311, 78)
        Me.L_Loan_BorrowingCost.Name = "L_Loan_BorrowingCost"
        Me.L_Loan_BorrowingCost.Size = New System.Drawing.Size(175, 20)
        Me.L_Loan_BorrowingCost.TabIndex = 19
        Me.L_Loan_BorrowingCost.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Loan_Pmt
        '
        Me.TB_Loan_Pmt.Location = New System.Drawing.Point(486, 27)
        Me.TB_Loan_Pmt.Name = "TB_Loan_Pmt"
        Me.TB_Loan_Pmt.ReadOnly = True
        Me.TB_Loan_Pmt.Size = New System.Drawing.Size(94, 20)
        Me.TB_Loan_Pmt.TabIndex = 18
        Me.TB_Loan_Pmt.TabStop = False
        Me.TB_Loan_Pmt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'L_Loan_Pmt
        '
        Me.L_Loan_Pmt.AutoEllipsis = True
        Me.L_Loan_Pmt.Location = New System.Drawing.Point(311, 26)
        Me.L_Loan_Pmt.Name = "L_Loan_Pmt"
        Me.L_Loan_Pmt.Size = New System.Drawing.Size(175, 20)
        Me.L_Loan_Pmt.TabIndex = 17
        Me.L_Loan_Pmt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Loan_DateFirst
        '
        Me.TB_Loan_DateFirst.Location = New System.Drawing.Point(203, 157)
        Me.TB_Loan_DateFirst.Name = "TB_Loan_DateFirst"
        Me.TB_Loan_DateFirst.ReadOnly = True
        Me.TB_Loan_DateFirst.Size = New System.Drawing.Size(94, 20)
        Me.TB_Loan_DateFirst.TabIndex = 13
        Me.TB_Loan_DateFirst.TabStop = False
        Me.TB_Loan_DateFirst.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TB_Loan_Kind
        '
        Me.TB_Loan_Kind.Location = New System.Drawing.Point(157, 184)
        Me.TB_Loan_Kind.Name = "TB_Loan_Kind"
        Me.TB_Loan_Kind.ReadOnly = True
        Me.TB_Loan_Kind.Size = New System.Drawing.Size(140, 20)
        Me.TB_Loan_Kind.TabIndex = 15
        Me.TB_Loan_Kind.TabStop = False
        Me.TB_Loan_Kind.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TB_Loan_ChargeInitial
        '
        Me.TB_Loan_ChargeInitial.Location = New System.Drawing.Point(203, 131)
        Me.TB_Loan_ChargeInitial.Name = "TB_Loan_ChargeInitial"
        Me.TB_Loan_ChargeInitial.ReadOnly = True
        Me.TB_Loan_ChargeInitial.Size = New System.Drawing.Size(94, 20)
        Me.TB_Loan_ChargeInitial.TabIndex = 11
        Me.TB_Loan_ChargeInitial.TabStop = False
        Me.TB_Loan_ChargeInitial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TB_Loan_ChargeMonth
        '
        Me.TB_Loan_ChargeMonth.Location = New System.Drawing.Point(203, 105)
        Me.TB_Loan_ChargeMonth.Name = "TB_Loan_ChargeMonth"
        Me.TB_Loan_ChargeMonth.ReadOnly = True
        Me.TB_Loan_ChargeMonth.Size = New System.Drawing.Size(94, 20)
        Me.TB_Loan_ChargeMonth.TabIndex = 9
        Me.TB_Loan_ChargeMonth.TabStop = False
        Me.TB_Loan_ChargeMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TB_Loan_PV
        '
        Me.TB_Loan_PV.Location = New System.Drawing.Point(203, 79)
        Me.TB_Loan_PV.Name = "TB_Loan_PV"
        Me.TB_Loan_PV.ReadOnly = True
        Me.TB_Loan_PV.Size = New System.Drawing.Size(94, 20)
        Me.TB_Loan_PV.TabIndex = 7
        Me.TB_Loan_PV.TabStop = False
        Me.TB_Loan_PV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TB_Loan_NPer
        '
        Me.TB_Loan_NPer.Location = New System.Drawing.Point(203, 53)
        Me.TB_Loan_NPer.Name = "TB_Loan_NPer"
        Me.TB_Loan_NPer.ReadOnly = True
        Me.TB_Loan_NPer.Size = New System.Drawing.Size(94, 20)
        Me.TB_Loan_NPer.TabIndex = 5
        Me.TB_Loan_NPer.TabStop = False
        Me.TB_Loan_NPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TB_Loan_RateAnnual
        '
        Me.TB_Loan_RateAnnual.Location = New System.Drawing.Point(203, 27)
        Me.TB_Loan_RateAnnual.Name = "TB_Loan_RateAnnual"
        Me.TB_Loan_RateAnnual.ReadOnly = True
        Me.TB_Loan_RateAnnual.Size = New System.Drawing.Size(94, 20)
        Me.TB_Loan_RateAnnual.TabIndex = 3
        Me.TB_Loan_RateAnnual.TabStop = False
        Me.TB_Loan_RateAnnual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'L_Loan_ChargeInitial
        '
        Me.L_Loan_ChargeInitial.AutoEllipsis = True
        Me.L_Loan_ChargeInitial.Location = New System.Drawing.Point(3, 130)
        Me.L_Loan_ChargeInitial.Name = "L_Loan_ChargeInitial"
        Me.L_Loan_ChargeInitial.Size = New System.Drawing.Size(200, 20)
        Me.L_Loan_ChargeInitial.TabIndex = 10
        Me.L_Loan_ChargeInitial.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Loan_ChargeMonth
        '
        Me.L_Loan_ChargeMonth.AutoEllipsis = True
        Me.L_Loan_ChargeMonth.Location = New System.Drawing.Point(3, 104)
        Me.L_Loan_ChargeMonth.Name = "L_Loan_ChargeMonth"
        Me.L_Loan_ChargeMonth.Size = New System.Drawing.Size(200, 20)
        Me.L_Loan_ChargeMonth.TabIndex = 8
        Me.L_Loan_ChargeMonth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Loan_NPer
        '
        Me.L_Loan_NPer.AutoEllipsis = True
        Me.L_Loan_NPer.Location = New System.Drawing.Point(3, 52)
        Me.L_Loan_NPer.Name = "L_Loan_NPer"
        Me.L_Loan_NPer.Size = New System.Drawing.Size(200, 20)
        Me.L_Loan_NPer.TabIndex = 4
        Me.L_Loan_NPer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Loan_PV
        '
        Me.L_Loan_PV.AutoEllipsis = True
        Me.L_Loan_PV.Location = New System.Drawing.Point(3, 78)
        Me.L_Loan_PV.Name = "L_Loan_PV"
        Me.L_Loan_PV.Size = New System.Drawing.Size(200, 20)
        Me.L_Loan_PV.TabIndex = 6
        Me.L_Loan_PV.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Loan_RateAnnual
        '
        Me.L_Loan_RateAnnual.AutoEllipsis = True
        Me.L_Loan_RateAnnual.Location = New System.Drawing.Point(3, 26)
        Me.L_Loan_RateAnnual.Name = "L_Loan_RateAnnual"
        Me.L_Loan_RateAnnual.Size = New System.Drawing.Size(200, 20)
        Me.L_Loan_RateAnnual.TabIndex = 2
        Me.L_Loan_RateAnnual.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Loan_DateFirst
        '
        Me.L_Loan_DateFirst.AutoEllipsis = True
        Me.L_Loan_DateFirst.Location = New System.Drawing.Point(3, 157)
        Me.L_Loan_DateFirst.Name = "L_Loan_DateFirst"
        Me.L_Loan_DateFirst.Size = New System.Drawing.Size(200, 20)
        Me.L_Loan_DateFirst.TabIndex = 12
        Me.L_Loan_DateFirst.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Loan_Kind
        '
        Me.L_Loan_Kind.AutoEllipsis = True
        Me.L_Loan_Kind.Location = New System.Drawing.Point(3, 183)
        Me.L_Loan_Kind.Name = "L_Loan_Kind"
        Me.L_Loan_Kind.Size = New System.Drawing.Size(154, 20)
        Me.L_Loan_Kind.TabIndex = 14
        Me.L_Loan_Kind.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Loan_Notes
        '
        Me.L_Loan_Notes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Loan_Notes.AutoSize = True
        Me.L_Loan_Notes.Location = New System.Drawing.Point(311, 141)
        Me.L_Loan_Notes.Name = "L_Loan_Notes"
        Me.L_Loan_Notes.Size = New System.Drawing.Size(35, 13)
        Me.L_Loan_Notes.TabIndex = 25
        Me.L_Loan_Notes.Text = "NOTE"
        Me.L_Loan_Notes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Loan_Notes
        '
        Me.TB_Loan_Notes.AcceptsReturn = True
        Me.TB_Loan_Notes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Loan_Notes.Location = New System.Drawing.Point(314, 160)
        Me.TB_Loan_Notes.Multiline = True
        Me.TB_Loan_Notes.Name = "TB_Loan_Notes"
        Me.TB_Loan_Notes.ReadOnly = True
        Me.TB_Loan_Notes.Size = New System.Drawing.Size(547, 75)
        Me.TB_Loan_Notes.TabIndex = 26
        Me.TB_Loan_Notes.TabStop = False
        '
        'DGV_Loan
        '
        Me.DGV_Loan.AllowUserToAddRows = False
        Me.DGV_Loan.AllowUserToDeleteRows = False
        Me.DGV_Loan.AllowUserToOrderColumns = True
        Me.DGV_Loan.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Loan.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DGV_Loan.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_Loan.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGV_Loan_Month, Me.DGV_Loan_Date, Me.DGV_Loan_RepaidCapital, Me.DGV_Loan_AccruedCapital, Me.DGV_Loan_RepaidInterest, Me.DGV_Loan_AccruedInterest, Me.DGV_Loan_AccruedCosts, Me.DGV_Loan_TotalAmount})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_Loan.DefaultCellStyle = DataGridViewCellStyle2
        Me.DGV_Loan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_Loan.Location = New System.Drawing.Point(0, 0)
        Me.DGV_Loan.Name = "DGV_Loan"
        Me.DGV_Loan.RowHeadersWidth = 21
        Me.DGV_Loan.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGV_Loan.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_Loan.Size = New System.Drawing.Size(861, 321)
        Me.DGV_Loan.TabIndex = 1
        '
        'DGV_Loan_Month
        '
        Me.DGV_Loan_Month.HeaderText = "DGV_Loan_Month"
        Me.DGV_Loan_Month.Name = "DGV_Loan_Month"
        Me.DGV_Loan_Month.ReadOnly = True
        Me.DGV_Loan_Month.Width = 70
        '
        'DGV_Loan_Date
        '
        Me.DGV_Loan_Date.HeaderText = "DGV_Loan_Date"
        Me.DGV_Loan_Date.Name = "DGV_Loan_Date"
        Me.DGV_Loan_Date.ReadOnly = True
        Me.DGV_Loan_Date.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DGV_Loan_RepaidCapital
        '
        Me.DGV_Loan_RepaidCapital.HeaderText = "DGV_Loan_RepaidCapital"
        Me.DGV_Loan_RepaidCapital.Name = "DGV_Loan_RepaidCapital"
        Me.DGV_Loan_RepaidCapital.ReadOnly = True
        Me.DGV_Loan_RepaidCapital.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_Loan_RepaidCapital.Width = 90
        '
        'DGV_Loan_AccruedCapital
        '
        Me.DGV_Loan_AccruedCapital.HeaderText = "DGV_Loan_AccruedCapital"
        Me.DGV_Loan_AccruedCapital.Name = "DGV_Loan_AccruedCapital"
        Me.DGV_Loan_AccruedCapital.ReadOnly = True
        Me.DGV_Loan_AccruedCapital.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DGV_Loan_RepaidInterest
        '
        Me.DGV_Loan_RepaidInterest.HeaderText = "DGV_Loan_RepaidInterest"
        Me.DGV_Loan_RepaidInterest.Name = "DGV_Loan_RepaidInterest"
        Me.DGV_Loan_RepaidInterest.ReadOnly = True
        Me.DGV_Loan_RepaidInterest.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_Loan_RepaidInterest.Width = 90
        '
        'DGV_Loan_AccruedInterest
        '
        Me.DGV_Loan_AccruedInterest.HeaderText = "DGV_Loan_AccruedInterest"
        Me.DGV_Loan_AccruedInterest.Name = "DGV_Loan_AccruedInterest"
        Me.DGV_Loan_AccruedInterest.ReadOnly = True
        Me.DGV_Loan_AccruedInterest.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DGV_Loan_AccruedCosts
        '
        Me.DGV_Loan_AccruedCosts.HeaderText = "DGV_Loan_AccruedCosts"
        Me.DGV_Loan_AccruedCosts.Name = "DGV_Loan_AccruedCosts"
        Me.DGV_Loan_AccruedCosts.ReadOnly = True
        Me.DGV_Loan_AccruedCosts.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DGV_Loan_TotalAmount
        '
        Me.DGV_Loan_TotalAmount.HeaderText = "DGV_Loan_TotalAmount"
        Me.DGV_Loan_TotalAmount.Name = "DGV_Loan_TotalAmount"
        Me.DGV_Loan_TotalAmount.ReadOnly = True
        Me.DGV_Loan_TotalAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'HelpProvider
        '
        Me.HelpProvider.HelpNamespace = String.Empty
        '
        'LoanMainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(861, 560)
        Me.Controls.Add(Me.Split_LoanMain)
        Me.Controls.Add(Me.Tool_Loan)
        Me.HelpProvider.SetHelpKeyword(Me, "Traitement_Credit.html")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "F_LnM"
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.Tool_Loan.ResumeLayout(False)
        Me.Tool_Loan.PerformLayout()
        Me.Split_LoanMain.Panel1.ResumeLayout(False)
        Me.Split_LoanMain.Panel1.PerformLayout()
        Me.Split_LoanMain.Panel2.ResumeLayout(False)
        CType(Me.Split_LoanMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split_LoanMain.ResumeLayout(False)
        CType(Me.NUD_Loan_FromMonth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_Loan, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Tool_Loan As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_Loan_Calc As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSMI_Loan_Column As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSMI_Loan_ColumnDisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Loan_ColumnReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Btn_Loan_Search As System.Windows.Forms.ToolStripButton
    Friend WithEvents Split_LoanMain As System.Windows.Forms.SplitContainer
    Friend WithEvents NUD_Loan_FromMonth As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_Loan_Redemption As System.Windows.Forms.Label
    Friend WithEvents TB_Loan_RemainingCharges As System.Windows.Forms.TextBox
    Friend WithEvents L_Loan_RemainingCharges As System.Windows.Forms.Label
    Friend WithEvents TB_Loan_RedemptionCost As System.Windows.Forms.TextBox
    Friend WithEvents L_Loan_RedemptionCost As System.Windows.Forms.Label
    Friend WithEvents TB_Loan_RemainingInterest As System.Windows.Forms.TextBox
    Friend WithEvents L_Loan_RemainingInterest As System.Windows.Forms.Label
    Friend WithEvents L_Loan_FromMonth As System.Windows.Forms.Label
    Friend WithEvents L_Loan_Data As System.Windows.Forms.Label
    Friend WithEvents L_Loan_Properties As System.Windows.Forms.Label
    Friend WithEvents TB_Loan_RateAnnualAverage As System.Windows.Forms.TextBox
    Friend WithEvents L_Loan_RateAnnualAverage As System.Windows.Forms.Label
    Friend WithEvents TB_Loan_AmountTotal As System.Windows.Forms.TextBox
    Friend WithEvents L_Loan_AmountTotal As System.Windows.Forms.Label
    Friend WithEvents TB_Loan_BorrowingCost As System.Windows.Forms.TextBox
    Friend WithEvents L_Loan_BorrowingCost As System.Windows.Forms.Label
    Friend WithEvents TB_Loan_Pmt As System.Windows.Forms.TextBox
    Friend WithEvents L_Loan_Pmt As System.Windows.Forms.Label
    Friend WithEvents TB_Loan_DateFirst As System.Windows.Forms.TextBox
    Friend WithEvents TB_Loan_Kind As System.Windows.Forms.TextBox
    Friend WithEvents TB_Loan_ChargeInitial As System.Windows.Forms.TextBox
    Friend WithEvents TB_Loan_ChargeMonth As System.Windows.Forms.TextBox
    Friend WithEvents TB_Loan_PV As System.Windows.Forms.TextBox
    Friend WithEvents TB_Loan_NPer As System.Windows.Forms.TextBox
    Friend WithEvents TB_Loan_RateAnnual As System.Windows.Forms.TextBox
    Friend WithEvents L_Loan_ChargeInitial As System.Windows.Forms.Label
    Friend WithEvents L_Loan_ChargeMonth As System.Windows.Forms.Label
    Friend WithEvents L_Loan_NPer As System.Windows.Forms.Label
    Friend WithEvents L_Loan_PV As System.Windows.Forms.Label
    Friend WithEvents L_Loan_RateAnnual As System.Windows.Forms.Label
    Friend WithEvents L_Loan_DateFirst As System.Windows.Forms.Label
    Friend WithEvents L_Loan_Kind As System.Windows.Forms.Label
    Friend WithEvents L_Loan_Notes As System.Windows.Forms.Label
    Friend WithEvents TB_Loan_Notes As System.Windows.Forms.TextBox
    Friend WithEvents DGV_Loan As System.Windows.Forms.DataGridView
    Friend WithEvents DGV_Loan_Month As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Loan_Date As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Loan_RepaidCapital As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Loan_AccruedCapital As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Loan_RepaidInterest As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Loan_AccruedInterest As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Loan_AccruedCosts As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Loan_TotalAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents TSMI_Print As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSMI_PrintProfile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PageSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PrintRun As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_PrintName As System.Windows.Forms.ToolStripTextBox

End Class
