<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PeriodicTransactionForm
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
        Me.components = New System.ComponentModel.Container()
        Me.ContextMenuCategory = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_CategoryModify = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategorySeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_CategoryCollapse = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategoryExpand = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategorySeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_CategoryFirst = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategoryUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategoryDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategoryLast = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategorySortAsc = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategorySeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_CategoryAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategorySubAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategoryDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CategoryMerge = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.L_Date = New System.Windows.Forms.Label()
        Me.NUD_Number = New System.Windows.Forms.NumericUpDown()
        Me.DTP_DateEnd = New System.Windows.Forms.DateTimePicker()
        Me.L_DateEnd = New System.Windows.Forms.Label()
        Me.CB_WorkingDay = New System.Windows.Forms.CheckBox()
        Me.L_SelectedCategoryTarget = New System.Windows.Forms.Label()
        Me.TB_SelectedCategoryTarget = New System.Windows.Forms.TextBox()
        Me.L_SelectedCategorySource = New System.Windows.Forms.Label()
        Me.TB_SelectedCategorySource = New System.Windows.Forms.TextBox()
        Me.L_AccountSource = New System.Windows.Forms.Label()
        Me.CB_Kind = New System.Windows.Forms.ComboBox()
        Me.CB_AccountSource = New System.Windows.Forms.ComboBox()
        Me.L_Kind = New System.Windows.Forms.Label()
        Me.L_Amount = New System.Windows.Forms.Label()
        Me.DTP_DateBegin = New System.Windows.Forms.DateTimePicker()
        Me.TB_Notes = New System.Windows.Forms.TextBox()
        Me.L_DateBegin = New System.Windows.Forms.Label()
        Me.L_Notes = New System.Windows.Forms.Label()
        Me.NUD_Amount = New System.Windows.Forms.NumericUpDown()
        Me.L_AccountTarget = New System.Windows.Forms.Label()
        Me.L_Currency = New System.Windows.Forms.Label()
        Me.CB_AccountTarget = New System.Windows.Forms.ComboBox()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.Tool_Category = New System.Windows.Forms.ToolStrip()
        Me.Btn_CategoryExpand = New System.Windows.Forms.ToolStripButton()
        Me.Btn_CategoryCollapse = New System.Windows.Forms.ToolStripButton()
        Me.Btn_CategoryAdd = New System.Windows.Forms.ToolStripButton()
        Me.Btn_CategorySubAdd = New System.Windows.Forms.ToolStripButton()
        Me.Btn_CategoryModify = New System.Windows.Forms.ToolStripButton()
        Me.Btn_CategoryDown = New System.Windows.Forms.ToolStripButton()
        Me.Btn_CategoryUp = New System.Windows.Forms.ToolStripButton()
        Me.L_Category = New System.Windows.Forms.Label()
        Me.TV_Category = New GesFineClass.BufferedTreeView()
        Me.L_Last = New System.Windows.Forms.Label()
        Me.L_LastData = New System.Windows.Forms.Label()
        Me.OK = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.ContextMenuCategory.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.NUD_Number, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Amount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.Tool_Category.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuCategory
        '
        Me.ContextMenuCategory.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_CategoryModify, Me.TSMI_CategorySeparator1, Me.TSMI_CategoryCollapse, Me.TSMI_CategoryExpand, Me.TSMI_CategorySeparator2, Me.TSMI_CategoryFirst, Me.TSMI_CategoryUp, Me.TSMI_CategoryDown, Me.TSMI_CategoryLast, Me.TSMI_CategorySortAsc, Me.TSMI_CategorySeparator3, Me.TSMI_CategoryAdd, Me.TSMI_CategorySubAdd, Me.TSMI_CategoryDelete, Me.TSMI_CategoryMerge})
        Me.ContextMenuCategory.Name = "ContextMenuCategory"
        Me.ContextMenuCategory.Size = New System.Drawing.Size(390, 286)
        '
        'TSMI_CategoryModify
        '
        Me.TSMI_CategoryModify.Name = "TSMI_CategoryModify"
        Me.TSMI_CategoryModify.Size = New System.Drawing.Size(389, 22)
        Me.TSMI_CategoryModify.Text = "TSMI_CategoryModify"
        '
        'TSMI_CategorySeparator1
        '
        Me.TSMI_CategorySeparator1.Name = "TSMI_CategorySeparator1"
        Me.TSMI_CategorySeparator1.Size = New System.Drawing.Size(386, 6)
        '
        'TSMI_CategoryCollapse
        '
        Me.TSMI_CategoryCollapse.Name = "TSMI_CategoryCollapse"
        Me.TSMI_CategoryCollapse.Size = New System.Drawing.Size(389, 22)
        Me.TSMI_CategoryCollapse.Text = "TSMI_CategoryCollapse"
        '
        'TSMI_CategoryExpand
        '
        Me.TSMI_CategoryExpand.Name = "TSMI_CategoryExpand"
        Me.TSMI_CategoryExpand.Size = New System.Drawing.Size(389, 22)
        Me.TSMI_CategoryExpand.Text = "TSMI_CategoryExpand"
        '
        'TSMI_CategorySeparator2
        '
        Me.TSMI_CategorySeparator2.Name = "TSMI_CategorySeparator2"
        Me.TSMI_CategorySeparator2.Size = New System.Drawing.Size(386, 6)
        '
        'TSMI_CategoryFirst
        '
        Me.TSMI_CategoryFirst.Name = "TSMI_CategoryFirst"
        Me.TSMI_CategoryFirst.Size = New System.Drawing.Size(389, 22)
        Me.TSMI_CategoryFirst.Text = "TSMI_CategoryFirst"
        '
        'TSMI_CategoryUp
        '
        Me.TSMI_CategoryUp.Name = "TSMI_CategoryUp"
        Me.TSMI_CategoryUp.Size = New System.Drawing.Size(389, 22)
        Me.TSMI_CategoryUp.Text = "TSMI_CategoryUp"
        '
        'TSMI_CategoryDown
        '
        Me.TSMI_CategoryDown.Name = "TSMI_CategoryDown"
        Me.TSMI_CategoryDown.Size = New System.Drawing.Size(389, 22)
        Me.TSMI_CategoryDown.Text = "TSMI_CategoryDown"
        '
        'TSMI_CategoryLast
        '
        Me.TSMI_CategoryLast.Name = "TSMI_CategoryLast"
        Me.TSMI_CategoryLast.Size = New System.Drawing.Size(389, 22)
        Me.TSMI_CategoryLast.Text = "TSMI_CategoryLast"
        '
        'TSMI_CategorySortAsc
        '
        Me.TSMI_CategorySortAsc.Name = "TSMI_CategorySortAsc"
        Me.TSMI_CategorySortAsc.Size = New System.Drawing.Size(389, 22)
        Me.TSMI_CategorySortAsc.Text = "TSMI_CategorySortAsc"
        '
        'TSMI_CategorySeparator3
        '
        Me.TSMI_CategorySeparator3.Name = "TSMI_CategorySeparator3"
        Me.TSMI_CategorySeparator3.Size = New System.Drawing.Size(386, 6)
        '
        'TSMI_CategoryAdd
        '
        Me.TSMI_CategoryAdd.Name = "TSMI_CategoryAdd"
        Me.TSMI_CategoryAdd.Size = New System.Drawing.Size(389, 22)
        Me.TSMI_CategoryAdd.Text = "TSMI_CategoryAdd"
        '
        'TSMI_CategorySubAdd
        '
        Me.TSMI_CategorySubAdd.Name = "TSMI_CategorySubAdd"
        Me.TSMI_CategorySubAdd.Size = New System.Drawing.Size(389, 22)
        Me.TSMI_CategorySubAdd.Text = "TSMI_CategorySubAdd"
        '
        'TSMI_CategoryDelete
        '
        Me.TSMI_CategoryDelete.Name = "TSMI_CategoryDelete"
        Me.TSMI_CategoryDelete.Size = New System.Drawing.Size(389, 22)
        Me.TSMI_CategoryDelete.Text = "TSMI_CategoryDelete"
        '
        'TSMI_CategoryMerge
        '
        Me.TSMI_CategoryMerge.Name = "TSMI_CategoryMerge"
        Me.TSMI_CategoryMerge.Size = New System.Drawing.Size(389, 22)
        Me.TSMI_CategoryMerge.Text = "TSMI_CategoryMerge"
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.L_Last)
        Me.SplitContainer1.Panel2.Controls.Add(Me.L_LastData)
        Me.SplitContainer1.Panel2.Controls.Add(Me.OK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel)
        Me.SplitContainer1.Size = New System.Drawing.Size(710, 577)
        Me.SplitContainer1.SplitterDistance = 488
        Me.SplitContainer1.TabIndex = 2
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.L_Date)
        Me.SplitContainer2.Panel1.Controls.Add(Me.NUD_Number)
        Me.SplitContainer2.Panel1.Controls.Add(Me.DTP_DateEnd)
        Me.SplitContainer2.Panel1.Controls.Add(Me.L_DateEnd)
        Me.SplitContainer2.Panel1.Controls.Add(Me.CB_WorkingDay)
        Me.SplitContainer2.Panel1.Controls.Add(Me.L_SelectedCategoryTarget)
        Me.SplitContainer2.Panel1.Controls.Add(Me.TB_SelectedCategoryTarget)
        Me.SplitContainer2.Panel1.Controls.Add(Me.L_SelectedCategorySource)
        Me.SplitContainer2.Panel1.Controls.Add(Me.TB_SelectedCategorySource)
        Me.SplitContainer2.Panel1.Controls.Add(Me.L_AccountSource)
        Me.SplitContainer2.Panel1.Controls.Add(Me.CB_Kind)
        Me.SplitContainer2.Panel1.Controls.Add(Me.CB_AccountSource)
        Me.SplitContainer2.Panel1.Controls.Add(Me.L_Kind)
        Me.SplitContainer2.Panel1.Controls.Add(Me.L_Amount)
        Me.SplitContainer2.Panel1.Controls.Add(Me.DTP_DateBegin)
        Me.SplitContainer2.Panel1.Controls.Add(Me.TB_Notes)
        Me.SplitContainer2.Panel1.Controls.Add(Me.L_DateBegin)
        Me.SplitContainer2.Panel1.Controls.Add(Me.L_Notes)
        Me.SplitContainer2.Panel1.Controls.Add(Me.NUD_Amount)
        Me.SplitContainer2.Panel1.Controls.Add(Me.L_AccountTarget)
        Me.SplitContainer2.Panel1.Controls.Add(Me.L_Currency)
        Me.SplitContainer2.Panel1.Controls.Add(Me.CB_AccountTarget)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer2.Size = New System.Drawing.Size(710, 488)
        Me.SplitContainer2.SplitterDistance = 424
        Me.SplitContainer2.TabIndex = 0
        Me.SplitContainer2.TabStop = False
        '
        'L_Date
        '
        Me.L_Date.AutoEllipsis = True
        Me.L_Date.AutoSize = True
        Me.L_Date.Location = New System.Drawing.Point(4, 232)
        Me.L_Date.Name = "L_Date"
        Me.L_Date.Size = New System.Drawing.Size(30, 13)
        Me.L_Date.TabIndex = 11
        Me.L_Date.Text = "L_Date"
        Me.L_Date.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_Number
        '
        Me.NUD_Number.Location = New System.Drawing.Point(343, 296)
        Me.NUD_Number.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NUD_Number.Name = "NUD_Number"
        Me.NUD_Number.Size = New System.Drawing.Size(60, 20)
        Me.NUD_Number.TabIndex = 16
        Me.NUD_Number.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Number.ThousandsSeparator = True
        '
        'DTP_DateEnd
        '
        Me.DTP_DateEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTP_DateEnd.Location = New System.Drawing.Point(192, 296)
        Me.DTP_DateEnd.Name = "DTP_DateEnd"
        Me.DTP_DateEnd.ShowCheckBox = True
        Me.DTP_DateEnd.Size = New System.Drawing.Size(150, 20)
        Me.DTP_DateEnd.TabIndex = 15
        '
        'L_DateEnd
        '
        Me.L_DateEnd.AutoEllipsis = True
        Me.L_DateEnd.AutoSize = True
        Me.L_DateEnd.Location = New System.Drawing.Point(192, 277)
        Me.L_DateEnd.Name = "L_DateEnd"
        Me.L_DateEnd.Size = New System.Drawing.Size(52, 13)
        Me.L_DateEnd.TabIndex = 14
        Me.L_DateEnd.Text = "L_enddate"
        Me.L_DateEnd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_WorkingDay
        '
        Me.CB_WorkingDay.AutoEllipsis = True
        Me.CB_WorkingDay.Location = New System.Drawing.Point(1, 264)
        Me.CB_WorkingDay.Name = "CB_WorkingDay"
        Me.CB_WorkingDay.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CB_WorkingDay.Size = New System.Drawing.Size(168, 42)
        Me.CB_WorkingDay.TabIndex = 17
        Me.CB_WorkingDay.TabStop = False
        Me.CB_WorkingDay.Text = "CB_WorkingDay"
        Me.CB_WorkingDay.UseVisualStyleBackColor = True
        '
        'L_SelectedCategoryTarget
        '
        Me.L_SelectedCategoryTarget.AutoEllipsis = True
        Me.L_SelectedCategoryTarget.AutoSize = True
        Me.L_SelectedCategoryTarget.Location = New System.Drawing.Point(75, 139)
        Me.L_SelectedCategoryTarget.Name = "L_SelectedCategoryTarget"
        Me.L_SelectedCategoryTarget.Size = New System.Drawing.Size(128, 13)
        Me.L_SelectedCategoryTarget.TabIndex = 7
        Me.L_SelectedCategoryTarget.Text = "L_SelectedCategoryTarget"
        Me.L_SelectedCategoryTarget.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_SelectedCategoryTarget
        '
        Me.TB_SelectedCategoryTarget.Location = New System.Drawing.Point(75, 157)
        Me.TB_SelectedCategoryTarget.Name = "TB_SelectedCategoryTarget"
        Me.TB_SelectedCategoryTarget.ReadOnly = True
        Me.TB_SelectedCategoryTarget.Size = New System.Drawing.Size(328, 20)
        Me.TB_SelectedCategoryTarget.TabIndex = 8
        Me.TB_SelectedCategoryTarget.TabStop = False
        '
        'L_SelectedCategorySource
        '
        Me.L_SelectedCategorySource.AutoEllipsis = True
        Me.L_SelectedCategorySource.AutoSize = True
        Me.L_SelectedCategorySource.Location = New System.Drawing.Point(75, 51)
        Me.L_SelectedCategorySource.Name = "L_SelectedCategorySource"
        Me.L_SelectedCategorySource.Size = New System.Drawing.Size(131, 13)
        Me.L_SelectedCategorySource.TabIndex = 3
        Me.L_SelectedCategorySource.Text = "L_selectedCategorySource"
        Me.L_SelectedCategorySource.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_SelectedCategorySource
        '
        Me.TB_SelectedCategorySource.Location = New System.Drawing.Point(75, 69)
        Me.TB_SelectedCategorySource.Name = "TB_SelectedCategorySource"
        Me.TB_SelectedCategorySource.ReadOnly = True
        Me.TB_SelectedCategorySource.Size = New System.Drawing.Size(328, 20)
        Me.TB_SelectedCategorySource.TabIndex = 4
        Me.TB_SelectedCategorySource.TabStop = False
        '
        'L_AccountSource
        '
        Me.L_AccountSource.AutoEllipsis = True
        Me.L_AccountSource.AutoSize = True
        Me.L_AccountSource.Location = New System.Drawing.Point(4, 5)
        Me.L_AccountSource.Name = "L_AccountSource"
        Me.L_AccountSource.Size = New System.Drawing.Size(84, 13)
        Me.L_AccountSource.TabIndex = 1
        Me.L_AccountSource.Text = "L_AccountSource"
        Me.L_AccountSource.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_Kind
        '
        Me.CB_Kind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Kind.FormattingEnabled = True
        Me.CB_Kind.Location = New System.Drawing.Point(192, 193)
        Me.CB_Kind.MaxDropDownItems = 30
        Me.CB_Kind.Name = "CB_Kind"
        Me.CB_Kind.Size = New System.Drawing.Size(150, 21)
        Me.CB_Kind.TabIndex = 10
        '
        'CB_AccountSource
        '
        Me.CB_AccountSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_AccountSource.FormattingEnabled = True
        Me.CB_AccountSource.Location = New System.Drawing.Point(75, 25)
        Me.CB_AccountSource.MaxDropDownItems = 30
        Me.CB_AccountSource.Name = "CB_AccountSource"
        Me.CB_AccountSource.Size = New System.Drawing.Size(328, 21)
        Me.CB_AccountSource.TabIndex = 2
        '
        'L_Kind
        '
        Me.L_Kind.AutoEllipsis = True
        Me.L_Kind.AutoSize = True
        Me.L_Kind.Location = New System.Drawing.Point(4, 196)
        Me.L_Kind.Name = "L_Kind"
        Me.L_Kind.Size = New System.Drawing.Size(28, 13)
        Me.L_Kind.TabIndex = 9
        Me.L_Kind.Text = "Kind"
        Me.L_Kind.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Amount
        '
        Me.L_Amount.AutoEllipsis = True
        Me.L_Amount.AutoSize = True
        Me.L_Amount.Location = New System.Drawing.Point(3, 334)
        Me.L_Amount.Name = "L_Amount"
        Me.L_Amount.Size = New System.Drawing.Size(43, 13)
        Me.L_Amount.TabIndex = 18
        Me.L_Amount.Text = "L_Amount"
        Me.L_Amount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DTP_DateBegin
        '
        Me.DTP_DateBegin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTP_DateBegin.Location = New System.Drawing.Point(192, 251)
        Me.DTP_DateBegin.Name = "DTP_DateBegin"
        Me.DTP_DateBegin.Size = New System.Drawing.Size(130, 20)
        Me.DTP_DateBegin.TabIndex = 13
        '
        'TB_Notes
        '
        Me.TB_Notes.AcceptsReturn = True
        Me.TB_Notes.AcceptsTab = True
        Me.TB_Notes.Location = New System.Drawing.Point(5, 411)
        Me.TB_Notes.Multiline = True
        Me.TB_Notes.Name = "TB_Notes"
        Me.TB_Notes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TB_Notes.Size = New System.Drawing.Size(398, 71)
        Me.TB_Notes.TabIndex = 22
        Me.TB_Notes.TabStop = False
        '
        'L_DateBegin
        '
        Me.L_DateBegin.AutoEllipsis = True
        Me.L_DateBegin.AutoSize = True
        Me.L_DateBegin.Location = New System.Drawing.Point(192, 232)
        Me.L_DateBegin.Name = "L_DateBegin"
        Me.L_DateBegin.Size = New System.Drawing.Size(60, 13)
        Me.L_DateBegin.TabIndex = 12
        Me.L_DateBegin.Text = "L_date_beg"
        Me.L_DateBegin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Notes
        '
        Me.L_Notes.AutoEllipsis = True
        Me.L_Notes.AutoSize = True
        Me.L_Notes.Location = New System.Drawing.Point(5, 391)
        Me.L_Notes.Name = "L_Notes"
        Me.L_Notes.Size = New System.Drawing.Size(35, 13)
        Me.L_Notes.TabIndex = 21
        Me.L_Notes.Text = "L_note"
        Me.L_Notes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_Amount
        '
        Me.NUD_Amount.DecimalPlaces = 2
        Me.NUD_Amount.Location = New System.Drawing.Point(192, 359)
        Me.NUD_Amount.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_Amount.Minimum = New Decimal(New Integer() {-727379968, 232, 0, -2147483648})
        Me.NUD_Amount.Name = "NUD_Amount"
        Me.NUD_Amount.Size = New System.Drawing.Size(130, 20)
        Me.NUD_Amount.TabIndex = 19
        Me.NUD_Amount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_Amount.ThousandsSeparator = True
        '
        'L_AccountTarget
        '
        Me.L_AccountTarget.AutoEllipsis = True
        Me.L_AccountTarget.AutoSize = True
        Me.L_AccountTarget.Location = New System.Drawing.Point(4, 93)
        Me.L_AccountTarget.Name = "L_AccountTarget"
        Me.L_AccountTarget.Size = New System.Drawing.Size(81, 13)
        Me.L_AccountTarget.TabIndex = 5
        Me.L_AccountTarget.Text = "L_AccountTarget"
        Me.L_AccountTarget.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Currency
        '
        Me.L_Currency.Location = New System.Drawing.Point(328, 360)
        Me.L_Currency.Name = "L_Currency"
        Me.L_Currency.Size = New System.Drawing.Size(48, 16)
        Me.L_Currency.TabIndex = 20
        Me.L_Currency.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_AccountTarget
        '
        Me.CB_AccountTarget.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_AccountTarget.FormattingEnabled = True
        Me.CB_AccountTarget.Location = New System.Drawing.Point(75, 113)
        Me.CB_AccountTarget.MaxDropDownItems = 30
        Me.CB_AccountTarget.Name = "CB_AccountTarget"
        Me.CB_AccountTarget.Size = New System.Drawing.Size(328, 21)
        Me.CB_AccountTarget.TabIndex = 6
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer3.IsSplitterFixed = True
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.Tool_Category)
        Me.SplitContainer3.Panel1.Controls.Add(Me.L_Category)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.TV_Category)
        Me.SplitContainer3.Panel2.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
        Me.SplitContainer3.Size = New System.Drawing.Size(282, 488)
        Me.SplitContainer3.SplitterDistance = 51
        Me.SplitContainer3.SplitterWidth = 1
        Me.SplitContainer3.TabIndex = 2
        '
        'Tool_Category
        '
        Me.Tool_Category.AutoSize = False
        Me.Tool_Category.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Tool_Category.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_Category.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_CategoryExpand, Me.Btn_CategoryCollapse, Me.Btn_CategoryAdd, Me.Btn_CategorySubAdd, Me.Btn_CategoryModify, Me.Btn_CategoryDown, Me.Btn_CategoryUp})
        Me.Tool_Category.Location = New System.Drawing.Point(0, 26)
        Me.Tool_Category.Name = "Tool_Category"
        Me.Tool_Category.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_Category.Size = New System.Drawing.Size(282, 25)
        Me.Tool_Category.TabIndex = 29
        '
        'Btn_CategoryExpand
        '
        Me.Btn_CategoryExpand.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_CategoryExpand.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_CategoryExpand.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_CategoryExpand.Name = "Btn_CategoryExpand"
        Me.Btn_CategoryExpand.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_CategoryCollapse
        '
        Me.Btn_CategoryCollapse.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_CategoryCollapse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_CategoryCollapse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_CategoryCollapse.Name = "Btn_CategoryCollapse"
        Me.Btn_CategoryCollapse.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_CategoryAdd
        '
        Me.Btn_CategoryAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_CategoryAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_CategoryAdd.Name = "Btn_CategoryAdd"
        Me.Btn_CategoryAdd.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_CategorySubAdd
        '
        Me.Btn_CategorySubAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_CategorySubAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_CategorySubAdd.Name = "Btn_CategorySubAdd"
        Me.Btn_CategorySubAdd.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_CategoryModify
        '
        Me.Btn_CategoryModify.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_CategoryModify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_CategoryModify.Name = "Btn_CategoryModify"
        Me.Btn_CategoryModify.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_CategoryDown
        '
        Me.Btn_CategoryDown.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_CategoryDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_CategoryDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_CategoryDown.Name = "Btn_CategoryDown"
        Me.Btn_CategoryDown.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_CategoryUp
        '
        Me.Btn_CategoryUp.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_CategoryUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_CategoryUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_CategoryUp.Name = "Btn_CategoryUp"
        Me.Btn_CategoryUp.Size = New System.Drawing.Size(23, 22)
        '
        'L_Category
        '
        Me.L_Category.AutoSize = True
        Me.L_Category.Location = New System.Drawing.Point(3, 6)
        Me.L_Category.Name = "L_Category"
        Me.L_Category.Size = New System.Drawing.Size(57, 13)
        Me.L_Category.TabIndex = 28
        Me.L_Category.Text = "L_Category"
        '
        'TV_Category
        '
        Me.TV_Category.ContextMenuStrip = Me.ContextMenuCategory
        Me.TV_Category.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TV_Category.HideSelection = False
        Me.TV_Category.Location = New System.Drawing.Point(0, 0)
        Me.TV_Category.Name = "TV_Category"
        Me.TV_Category.ShowLines = False
        Me.TV_Category.Size = New System.Drawing.Size(282, 430)
        Me.TV_Category.TabIndex = 0
        Me.TV_Category.TabStop = False
        '
        'L_Last
        '
        Me.L_Last.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Last.AutoEllipsis = True
        Me.L_Last.Location = New System.Drawing.Point(5, 8)
        Me.L_Last.Name = "L_Last"
        Me.L_Last.Size = New System.Drawing.Size(504, 20)
        Me.L_Last.TabIndex = 32
        Me.L_Last.Text = "L_last"
        Me.L_Last.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_LastData
        '
        Me.L_LastData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_LastData.AutoEllipsis = True
        Me.L_LastData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.L_LastData.Location = New System.Drawing.Point(5, 30)
        Me.L_LastData.Name = "L_LastData"
        Me.L_LastData.Size = New System.Drawing.Size(704, 50)
        Me.L_LastData.TabIndex = 31
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(515, 0)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(94, 25)
        Me.OK.TabIndex = 23
        Me.OK.Text = "OK_Validate"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(615, 0)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 24
        Me.Cancel.Text = "CANCEL_Close"
        '
        'PeriodicTransactionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(730, 597)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider.SetHelpKeyword(Me, "F_TransactionAdd.htm")
        Me.HelpProvider.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PeriodicTransactionForm"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.HelpProvider.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ContextMenuCategory.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.NUD_Number, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Amount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.PerformLayout()
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.Tool_Category.ResumeLayout(False)
        Me.Tool_Category.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ContextMenuCategory As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_CategoryModify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategorySeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_CategoryCollapse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategoryExpand As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategorySeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_CategoryFirst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategoryUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategoryDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategoryLast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategorySeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_CategoryAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategorySubAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategoryDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CategoryMerge As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents CB_WorkingDay As System.Windows.Forms.CheckBox
    Friend WithEvents L_SelectedCategoryTarget As System.Windows.Forms.Label
    Friend WithEvents TB_SelectedCategoryTarget As System.Windows.Forms.TextBox
    Friend WithEvents L_SelectedCategorySource As System.Windows.Forms.Label
    Friend WithEvents TB_SelectedCategorySource As System.Windows.Forms.TextBox
    Friend WithEvents L_AccountSource As System.Windows.Forms.Label
    Friend WithEvents CB_Kind As System.Windows.Forms.ComboBox
    Friend WithEvents CB_AccountSource As System.Windows.Forms.ComboBox
    Friend WithEvents L_Kind As System.Windows.Forms.Label
    Friend WithEvents L_Amount As System.Windows.Forms.Label
    Friend WithEvents DTP_DateBegin As System.Windows.Forms.DateTimePicker
    Friend WithEvents TB_Notes As System.Windows.Forms.TextBox
    Friend WithEvents L_DateBegin As System.Windows.Forms.Label
    Friend WithEvents L_Notes As System.Windows.Forms.Label
    Friend WithEvents NUD_Amount As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_AccountTarget As System.Windows.Forms.Label
    Friend WithEvents L_Currency As System.Windows.Forms.Label
    Friend WithEvents CB_AccountTarget As System.Windows.Forms.ComboBox
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents L_Category As System.Windows.Forms.Label
    Friend WithEvents Tool_Category As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_CategoryExpand As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CategoryCollapse As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CategoryAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CategorySubAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CategoryModify As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CategoryDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CategoryUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents L_Last As System.Windows.Forms.Label
    Friend WithEvents L_LastData As System.Windows.Forms.Label
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents TV_Category As GesFineClass.BufferedTreeView
    Friend WithEvents TSMI_CategorySortAsc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NUD_Number As System.Windows.Forms.NumericUpDown
    Friend WithEvents DTP_DateEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents L_DateEnd As System.Windows.Forms.Label
    Friend WithEvents L_Date As System.Windows.Forms.Label
End Class
