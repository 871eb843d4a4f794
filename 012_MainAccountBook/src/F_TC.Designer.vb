Partial Class F_TC
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.txt_amount_to = New System.Windows.Forms.MaskedTextBox
        Me.lbl_id_informations = New System.Windows.Forms.Label
        Me.lbl_description = New System.Windows.Forms.Label
        Me.btn_note_add = New System.Windows.Forms.Button
        Me.btn_person_add = New System.Windows.Forms.Button
        Me.btn_operation_type_add = New System.Windows.Forms.Button
        Me.chk_db_active = New System.Windows.Forms.CheckBox
        Me.btn_db_add = New System.Windows.Forms.Button
        Me.btn_db_del = New System.Windows.Forms.Button
        Me.cal_transaction_at = New System.Windows.Forms.Label
        Me.cal_transaction_to = New System.Windows.Forms.DateTimePicker
        Me.lbl_id_basic = New System.Windows.Forms.Label
        Me.chk_date_budget = New System.Windows.Forms.CheckBox
        Me.btn_income_add = New System.Windows.Forms.Button
        Me.dtp_date_budget = New System.Windows.Forms.DateTimePicker
        Me.btn_scheduling_del = New System.Windows.Forms.Button
        Me.btn_account_del = New System.Windows.Forms.Button
        Me.lbl_date_end = New System.Windows.Forms.Label
        Me.btn_expense_add = New System.Windows.Forms.Button
        Me.nud_frequency = New System.Windows.Forms.NumericUpDown
        Me.btn_frequency = New System.Windows.Forms.Button
        Me.chk_repeat = New System.Windows.Forms.Label
        Me.cap_budget = New System.Windows.Forms.CheckBox
        Me.lbl_sign_expense = New System.Windows.Forms.Label
        Me.txt_reference = New System.Windows.Forms.TextBox
        Me.lbl_model = New System.Windows.Forms.Label
        Me.lbl_person_to = New System.Windows.Forms.Label
        Me.lbl_amount_to = New System.Windows.Forms.Label
        Me.lbl_sign_income = New System.Windows.Forms.Label
        Me.cmb_code_income = New System.Windows.Forms.ComboBox
        Me.lbl_code_income = New System.Windows.Forms.Label
        Me.cmb_code_expense = New System.Windows.Forms.ComboBox
        Me.lbl_code_expense = New System.Windows.Forms.Label
        Me.cmb_operation_type = New System.Windows.Forms.ComboBox
        Me.lbl_operation_type = New System.Windows.Forms.Label
        Me.cmb_account = New System.Windows.Forms.ComboBox
        Me.lbl_account = New System.Windows.Forms.Label
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer6 = New System.Windows.Forms.SplitContainer
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
        Me.btn_tc_del = New System.Windows.Forms.ToolStripButton
        Me.btn_tc_create = New System.Windows.Forms.ToolStripButton
        Me.btn_pa_sort_asc = New System.Windows.Forms.ToolStripButton
        Me.btn_pa_sort_desc = New System.Windows.Forms.ToolStripButton
        Me.btn_pa_edit = New System.Windows.Forms.ToolStripButton
        Me.btn_tc_print = New System.Windows.Forms.ToolStripButton
        Me.btn_pa_copy = New System.Windows.Forms.ToolStripButton
        Me.lbl_tc_name = New System.Windows.Forms.Label
        Me.tv_tc = New GesFineClass.BufferedTreeView
        Me.cms_edit_transaction_compte = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ts_create = New System.Windows.Forms.ToolStripMenuItem
        Me.ts_separator = New System.Windows.Forms.ToolStripSeparator
        Me.ts_sort_desc = New System.Windows.Forms.ToolStripMenuItem
        Me.ts_sort_asc = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ts_tc_balance_range = New System.Windows.Forms.ToolStripMenuItem
        Me.ts_tc_balance_all = New System.Windows.Forms.ToolStripMenuItem
        Me.ts_tc_balance_default = New System.Windows.Forms.ToolStripMenuItem
        Me.ts_pa_reset_payement_account = New System.Windows.Forms.ToolStripMenuItem
        Me.ts_tc_reset = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ts_edit_delete = New System.Windows.Forms.ToolStripMenuItem
        Me.ts_focus = New System.Windows.Forms.ToolStripMenuItem
        Me.ts_tc_print = New System.Windows.Forms.ToolStripMenuItem
        Me.ts_drag_and_drop = New System.Windows.Forms.ToolStripMenuItem
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btn_category_1er_level = New System.Windows.Forms.ToolStripButton
        Me.btn_category_expand = New System.Windows.Forms.ToolStripButton
        Me.ToolStripLabel1 = New System.Windows.Forms.Label
        Me.tv_category = New GesFineClass.BufferedTreeView
        Me.cms_category = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ts_category_create = New System.Windows.Forms.ToolStripMenuItem
        Me.ts_separator_2 = New System.Windows.Forms.ToolStripSeparator
        Me.ts_sort_desc_2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ts_sort_asc_2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ts_edit_delete_2 = New System.Windows.Forms.ToolStripMenuItem
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.rb_income = New System.Windows.Forms.RadioButton
        Me.rb_expense = New System.Windows.Forms.RadioButton
        Me.btn_ok = New System.Windows.Forms.Button
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.lbl_title = New System.Windows.Forms.Label
        Me.lbl_help = New System.Windows.Forms.Label
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.nud_frequency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer5.Panel1.SuspendLayout()
        Me.SplitContainer5.Panel2.SuspendLayout()
        Me.SplitContainer5.SuspendLayout()
        CType(Me.SplitContainer6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer6.Panel1.SuspendLayout()
        Me.SplitContainer6.Panel2.SuspendLayout()
        Me.SplitContainer6.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.cms_edit_transaction_compte.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.cms_category.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = String.Empty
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.FlowLayoutPanel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.btn_ok)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btn_cancel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lbl_title)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lbl_help)
        Me.SplitContainer1.Size = New System.Drawing.Size(724, 597)
        Me.SplitContainer1.SplitterDistance = 566
        Me.SplitContainer1.TabIndex = 1
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 40)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.txt_amount_to)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lbl_id_informations)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lbl_description)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btn_note_add)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btn_person_add)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btn_operation_type_add)
        Me.SplitContainer2.Panel1.Controls.Add(Me.chk_db_active)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btn_db_add)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btn_db_del)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cal_transaction_at)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cal_transaction_to)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lbl_id_basic)
        Me.SplitContainer2.Panel1.Controls.Add(Me.chk_date_budget)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btn_income_add)
        Me.SplitContainer2.Panel1.Controls.Add(Me.dtp_date_budget)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btn_scheduling_del)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btn_account_del)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lbl_date_end)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btn_expense_add)
        Me.SplitContainer2.Panel1.Controls.Add(Me.nud_frequency)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btn_frequency)
        Me.SplitContainer2.Panel1.Controls.Add(Me.chk_repeat)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cap_budget)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lbl_sign_expense)
        Me.SplitContainer2.Panel1.Controls.Add(Me.txt_reference)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lbl_model)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lbl_person_to)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lbl_amount_to)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lbl_sign_income)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cmb_code_income)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lbl_code_income)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cmb_code_expense)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lbl_code_expense)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cmb_operation_type)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lbl_operation_type)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cmb_account)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lbl_account)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer5)
        Me.SplitContainer2.Size = New System.Drawing.Size(724, 526)
        Me.SplitContainer2.SplitterDistance = 438
        Me.SplitContainer2.TabIndex = 0
        Me.SplitContainer2.TabStop = False
        '
        'txt_amount_to
        '
        Me.txt_amount_to.InsertKeyMode = System.Windows.Forms.InsertKeyMode.Overwrite
        Me.txt_amount_to.Location = New System.Drawing.Point(160, 97)
        Me.txt_amount_to.Name = "txt_amount_to"
        Me.txt_amount_to.Size = New System.Drawing.Size(257, 20)
        Me.txt_amount_to.TabIndex = 8
        Me.txt_amount_to.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_id_informations
        '
        Me.lbl_id_informations.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_id_informations.Location = New System.Drawing.Point(49, 325)
        Me.lbl_id_informations.Name = "lbl_id_informations"
        Me.lbl_id_informations.Size = New System.Drawing.Size(290, 20)
        Me.lbl_id_informations.TabIndex = 25
        '
        'lbl_description
        '
        Me.lbl_description.AutoEllipsis = True
        Me.lbl_description.Location = New System.Drawing.Point(4, 134)
        Me.lbl_description.Name = "lbl_description"
        Me.lbl_description.Size = New System.Drawing.Size(141, 20)
        Me.lbl_description.TabIndex = 9
        Me.lbl_description.Text = "Description"
        Me.lbl_description.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_note_add
        '
        Me.btn_note_add.Location = New System.Drawing.Point(369, 323)
        Me.btn_note_add.Name = "btn_note_add"
        Me.btn_note_add.Size = New System.Drawing.Size(24, 23)
        Me.btn_note_add.TabIndex = 26
        Me.btn_note_add.TabStop = False
        Me.btn_note_add.UseVisualStyleBackColor = True
        '
        'btn_person_add
        '
        Me.btn_person_add.Location = New System.Drawing.Point(394, 274)
        Me.btn_person_add.Name = "btn_person_add"
        Me.btn_person_add.Size = New System.Drawing.Size(24, 23)
        Me.btn_person_add.TabIndex = 23
        Me.btn_person_add.TabStop = False
        Me.btn_person_add.UseVisualStyleBackColor = True
        '
        'btn_operation_type_add
        '
        Me.btn_operation_type_add.Location = New System.Drawing.Point(369, 274)
        Me.btn_operation_type_add.Name = "btn_operation_type_add"
        Me.btn_operation_type_add.Size = New System.Drawing.Size(24, 23)
        Me.btn_operation_type_add.TabIndex = 22
        Me.btn_operation_type_add.TabStop = False
        Me.btn_operation_type_add.UseVisualStyleBackColor = True
        '
        'chk_db_active
        '
        Me.chk_db_active.Location = New System.Drawing.Point(113, 192)
        Me.chk_db_active.Name = "chk_db_active"
        Me.chk_db_active.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chk_db_active.Size = New System.Drawing.Size(304, 21)
        Me.chk_db_active.TabIndex = 16
        Me.chk_db_active.TabStop = False
        Me.chk_db_active.Text = "Actif:"
        '
        'btn_db_add
        '
        Me.btn_db_add.Location = New System.Drawing.Point(369, 387)
        Me.btn_db_add.Name = "btn_db_add"
        Me.btn_db_add.Size = New System.Drawing.Size(24, 23)
        Me.btn_db_add.TabIndex = 33
        Me.btn_db_add.TabStop = False
        Me.btn_db_add.UseVisualStyleBackColor = True
        '
        'btn_db_del
        '
        Me.btn_db_del.Location = New System.Drawing.Point(394, 387)
        Me.btn_db_del.Name = "btn_db_del"
        Me.btn_db_del.Size = New System.Drawing.Size(24, 23)
        Me.btn_db_del.TabIndex = 34
        Me.btn_db_del.TabStop = False
        Me.btn_db_del.UseVisualStyleBackColor = True
        '
        'cal_transaction_at
        '
        Me.cal_transaction_at.AutoEllipsis = True
        Me.cal_transaction_at.AutoSize = True
        Me.cal_transaction_at.Location = New System.Drawing.Point(4, 393)
        Me.cal_transaction_at.Name = "cal_transaction_at"
        Me.cal_transaction_at.Size = New System.Drawing.Size(35, 13)
        Me.cal_transaction_at.TabIndex = 32
        Me.cal_transaction_at.Text = "Date:"
        Me.cal_transaction_at.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cal_transaction_to
        '
        Me.cal_transaction_to.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.cal_transaction_to.Location = New System.Drawing.Point(293, 155)
        Me.cal_transaction_to.Name = "cal_transaction_to"
        Me.cal_transaction_to.ShowCheckBox = True
        Me.cal_transaction_to.Size = New System.Drawing.Size(125, 20)
        Me.cal_transaction_to.TabIndex = 14
        '
        'lbl_id_basic
        '
        Me.lbl_id_basic.Location = New System.Drawing.Point(301, 134)
        Me.lbl_id_basic.Name = "lbl_id_basic"
        Me.lbl_id_basic.Size = New System.Drawing.Size(116, 20)
        Me.lbl_id_basic.TabIndex = 13
        Me.lbl_id_basic.Text = ""
        Me.lbl_id_basic.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chk_date_budget
        '
        Me.chk_date_budget.AutoEllipsis = True
        Me.chk_date_budget.Location = New System.Drawing.Point(4, 157)
        Me.chk_date_budget.Name = "chk_date_budget"
        Me.chk_date_budget.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chk_date_budget.Size = New System.Drawing.Size(141, 20)
        Me.chk_date_budget.TabIndex = 10
        Me.chk_date_budget.TabStop = False
        Me.chk_date_budget.Text = ""
        '
        'btn_income_add
        '
        Me.btn_income_add.Location = New System.Drawing.Point(394, 323)
        Me.btn_income_add.Name = "btn_income_add"
        Me.btn_income_add.Size = New System.Drawing.Size(24, 23)
        Me.btn_income_add.TabIndex = 27
        Me.btn_income_add.TabStop = False
        Me.btn_income_add.UseVisualStyleBackColor = True
        '
        'dtp_date_budget
        '
        Me.dtp_date_budget.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtp_date_budget.Location = New System.Drawing.Point(160, 155)
        Me.dtp_date_budget.Name = "dtp_date_budget"
        Me.dtp_date_budget.Size = New System.Drawing.Size(130, 20)
        Me.dtp_date_budget.TabIndex = 12
        '
        'btn_scheduling_del
        '
        Me.btn_scheduling_del.Location = New System.Drawing.Point(344, 274)
        Me.btn_scheduling_del.Name = "btn_scheduling_del"
        Me.btn_scheduling_del.Size = New System.Drawing.Size(24, 23)
        Me.btn_scheduling_del.TabIndex = 21
        Me.btn_scheduling_del.TabStop = False
        Me.btn_scheduling_del.UseVisualStyleBackColor = True
        '
        'btn_account_del
        '
        Me.btn_account_del.Location = New System.Drawing.Point(369, 360)
        Me.btn_account_del.Name = "btn_account_del"
        Me.btn_account_del.Size = New System.Drawing.Size(24, 23)
        Me.btn_account_del.TabIndex = 30
        Me.btn_account_del.TabStop = False
        Me.btn_account_del.UseVisualStyleBackColor = True
        '
        'lbl_date_end
        '
        Me.lbl_date_end.Location = New System.Drawing.Point(296, 220)
        Me.lbl_date_end.Name = "lbl_date_end"
        Me.lbl_date_end.Size = New System.Drawing.Size(49, 16)
        Me.lbl_date_end.TabIndex = 18
        Me.lbl_date_end.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_expense_add
        '
        Me.btn_expense_add.Location = New System.Drawing.Point(394, 360)
        Me.btn_expense_add.Name = "btn_expense_add"
        Me.btn_expense_add.Size = New System.Drawing.Size(24, 23)
        Me.btn_expense_add.TabIndex = 31
        Me.btn_expense_add.TabStop = False
        Me.btn_expense_add.UseVisualStyleBackColor = True
        '
        'nud_frequency
        '
        Me.nud_frequency.DecimalPlaces = 2
        Me.nud_frequency.Location = New System.Drawing.Point(160, 219)
        Me.nud_frequency.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.nud_frequency.Minimum = New Decimal(New Integer() {-727379968, 232, 0, -2147483648})
        Me.nud_frequency.Name = "nud_frequency"
        Me.nud_frequency.Size = New System.Drawing.Size(130, 20)
        Me.nud_frequency.TabIndex = 17
        Me.nud_frequency.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nud_frequency.ThousandsSeparator = True
        '
        'btn_frequency
        '
        Me.btn_frequency.Location = New System.Drawing.Point(344, 360)
        Me.btn_frequency.Name = "btn_frequency"
        Me.btn_frequency.Size = New System.Drawing.Size(24, 23)
        Me.btn_frequency.TabIndex = 29
        Me.btn_frequency.TabStop = False
        Me.btn_frequency.UseVisualStyleBackColor = True
        '
        'chk_repeat
        '
        Me.chk_repeat.AutoEllipsis = True
        Me.chk_repeat.AutoSize = True
        Me.chk_repeat.Location = New System.Drawing.Point(4, 366)
        Me.chk_repeat.Name = "chk_repeat"
        Me.chk_repeat.Size = New System.Drawing.Size(54, 13)
        Me.chk_repeat.TabIndex = 28
        Me.chk_repeat.Text = "Repéter:"
        Me.chk_repeat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cap_budget
        '
        Me.cap_budget.AutoEllipsis = True
        Me.cap_budget.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cap_budget.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cap_budget.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cap_budget.Location = New System.Drawing.Point(287, 413)
        Me.cap_budget.Name = "cap_budget"
        Me.cap_budget.Size = New System.Drawing.Size(131, 21)
        Me.cap_budget.TabIndex = 23
        Me.cap_budget.TabStop = False
        Me.cap_budget.Text = "Budget Uniquement:"
        Me.cap_budget.UseVisualStyleBackColor = True
        Me.cap_budget.Visible = False
        '
        'lbl_sign_expense
        '
        Me.lbl_sign_expense.AutoEllipsis = True
        Me.lbl_sign_expense.AutoSize = True
        Me.lbl_sign_expense.Location = New System.Drawing.Point(4, 416)
        Me.lbl_sign_expense.Name = "lbl_sign_expense"
        Me.lbl_sign_expense.Size = New System.Drawing.Size(35, 13)
        Me.lbl_sign_expense.TabIndex = 35
        Me.lbl_sign_expense.Text = ""
        Me.lbl_sign_expense.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_reference
        '
        Me.txt_reference.AcceptsReturn = True
        Me.txt_reference.AcceptsTab = True
        Me.txt_reference.Location = New System.Drawing.Point(5, 436)
        Me.txt_reference.Multiline = True
        Me.txt_reference.Name = "txt_reference"
        Me.txt_reference.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_reference.Size = New System.Drawing.Size(413, 81)
        Me.txt_reference.TabIndex = 36
        Me.txt_reference.TabStop = False
        '
        'lbl_model
        '
        Me.lbl_model.AutoEllipsis = True
        Me.lbl_model.AutoSize = True
        Me.lbl_model.Location = New System.Drawing.Point(4, 304)
        Me.lbl_model.Name = "lbl_model"
        Me.lbl_model.Size = New System.Drawing.Size(94, 13)
        Me.lbl_model.TabIndex = 24
        Me.lbl_model.Text = "Identification Base:"
        Me.lbl_model.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_person_to
        '
        Me.lbl_person_to.AutoEllipsis = True
        Me.lbl_person_to.AutoSize = True
        Me.lbl_person_to.Location = New System.Drawing.Point(4, 192)
        Me.lbl_person_to.Name = "lbl_person_to"
        Me.lbl_person_to.Size = New System.Drawing.Size(43, 13)
        Me.lbl_person_to.TabIndex = 15
        Me.lbl_person_to.Text = "Description:"
        Me.lbl_person_to.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_amount_to
        '
        Me.lbl_amount_to.AutoEllipsis = True
        Me.lbl_amount_to.Location = New System.Drawing.Point(160, 134)
        Me.lbl_amount_to.Name = "lbl_amount_to"
        Me.lbl_amount_to.Size = New System.Drawing.Size(125, 20)
        Me.lbl_amount_to.TabIndex = 11
        Me.lbl_amount_to.Text = "Montant + ou -"
        Me.lbl_amount_to.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_sign_income
        '
        Me.lbl_sign_income.AutoEllipsis = True
        Me.lbl_sign_income.AutoSize = True
        Me.lbl_sign_income.Location = New System.Drawing.Point(4, 100)
        Me.lbl_sign_income.Name = "lbl_sign_income"
        Me.lbl_sign_income.Size = New System.Drawing.Size(44, 13)
        Me.lbl_sign_income.TabIndex = 7
        Me.lbl_sign_income.Text = "Montant:"
        Me.lbl_sign_income.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmb_code_income
        '
        Me.cmb_code_income.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmb_code_income.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmb_code_income.FormattingEnabled = True
        Me.cmb_code_income.Location = New System.Drawing.Point(49, 276)
        Me.cmb_code_income.MaxDropDownItems = 30
        Me.cmb_code_income.MaxLength = 50
        Me.cmb_code_income.Name = "cmb_code_income"
        Me.cmb_code_income.Size = New System.Drawing.Size(290, 21)
        Me.cmb_code_income.TabIndex = 20
        '
        'lbl_code_income
        '
        Me.lbl_code_income.AutoEllipsis = True
        Me.lbl_code_income.AutoSize = True
        Me.lbl_code_income.Location = New System.Drawing.Point(4, 256)
        Me.lbl_code_income.Name = "lbl_code_income"
        Me.lbl_code_income.Size = New System.Drawing.Size(109, 13)
        Me.lbl_code_income.TabIndex = 19
        Me.lbl_code_income.Text = "Identifiant Crédit:"
        Me.lbl_code_income.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmb_code_expense
        '
        Me.cmb_code_expense.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_code_expense.FormattingEnabled = True
        Me.cmb_code_expense.Location = New System.Drawing.Point(160, 67)
        Me.cmb_code_expense.MaxDropDownItems = 30
        Me.cmb_code_expense.Name = "cmb_code_expense"
        Me.cmb_code_expense.Size = New System.Drawing.Size(258, 21)
        Me.cmb_code_expense.TabIndex = 6
        '
        'lbl_code_expense
        '
        Me.lbl_code_expense.AutoEllipsis = True
        Me.lbl_code_expense.AutoSize = True
        Me.lbl_code_expense.Location = New System.Drawing.Point(4, 70)
        Me.lbl_code_expense.Name = "lbl_code_expense"
        Me.lbl_code_expense.Size = New System.Drawing.Size(57, 13)
        Me.lbl_code_expense.TabIndex = 5
        Me.lbl_code_expense.Text = "Catégorie:"
        Me.lbl_code_expense.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmb_operation_type
        '
        Me.cmb_operation_type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_operation_type.FormattingEnabled = True
        Me.cmb_operation_type.Location = New System.Drawing.Point(160, 37)
        Me.cmb_operation_type.MaxDropDownItems = 30
        Me.cmb_operation_type.Name = "cmb_operation_type"
        Me.cmb_operation_type.Size = New System.Drawing.Size(258, 21)
        Me.cmb_operation_type.TabIndex = 4
        '
        'lbl_operation_type
        '
        Me.lbl_operation_type.AutoEllipsis = True
        Me.lbl_operation_type.AutoSize = True
        Me.lbl_operation_type.Location = New System.Drawing.Point(4, 40)
        Me.lbl_operation_type.Name = "lbl_operation_type"
        Me.lbl_operation_type.Size = New System.Drawing.Size(28, 13)
        Me.lbl_operation_type.TabIndex = 3
        Me.lbl_operation_type.Text = "Type:"
        Me.lbl_operation_type.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmb_account
        '
        Me.cmb_account.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_account.FormattingEnabled = True
        Me.cmb_account.Location = New System.Drawing.Point(160, 7)
        Me.cmb_account.MaxDropDownItems = 30
        Me.cmb_account.Name = "cmb_account"
        Me.cmb_account.Size = New System.Drawing.Size(258, 21)
        Me.cmb_account.TabIndex = 2
        '
        'lbl_account
        '
        Me.lbl_account.AutoEllipsis = True
        Me.lbl_account.AutoSize = True
        Me.lbl_account.Location = New System.Drawing.Point(4, 10)
        Me.lbl_account.Name = "lbl_account"
        Me.lbl_account.Size = New System.Drawing.Size(47, 13)
        Me.lbl_account.TabIndex = 1
        Me.lbl_account.Text = "Compte:"
        Me.lbl_account.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SplitContainer5
        '
        Me.SplitContainer5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer5.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer5.Name = "SplitContainer5"
        Me.SplitContainer5.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer5.Panel1
        '
        Me.SplitContainer5.Panel1.Controls.Add(Me.SplitContainer6)
        '
        'SplitContainer5.Panel2
        '
        Me.SplitContainer5.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer5.Panel2.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
        Me.SplitContainer5.Size = New System.Drawing.Size(282, 526)
        Me.SplitContainer5.SplitterDistance = 378
        Me.SplitContainer5.TabIndex = 0
        Me.SplitContainer5.TabStop = False
        '
        'SplitContainer6
        '
        Me.SplitContainer6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer6.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer6.IsSplitterFixed = True
        Me.SplitContainer6.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer6.Name = "SplitContainer6"
        Me.SplitContainer6.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer6.Panel1
        '
        Me.SplitContainer6.Panel1.Controls.Add(Me.ToolStrip2)
        Me.SplitContainer6.Panel1.Controls.Add(Me.lbl_tc_name)
        '
        'SplitContainer6.Panel2
        '
        Me.SplitContainer6.Panel2.Controls.Add(Me.tv_tc)
        Me.SplitContainer6.Size = New System.Drawing.Size(282, 378)
        Me.SplitContainer6.SplitterDistance = 51
        Me.SplitContainer6.SplitterWidth = 1
        Me.SplitContainer6.TabIndex = 1
        '
        'ToolStrip2
        '
        Me.ToolStrip2.AutoSize = False
        Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_tc_del, Me.btn_tc_create, Me.btn_pa_sort_asc, Me.btn_pa_sort_desc, Me.btn_pa_edit, Me.btn_tc_print, Me.btn_pa_copy})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 26)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip2.Size = New System.Drawing.Size(282, 25)
        Me.ToolStrip2.TabIndex = 23
        '
        'btn_tc_del
        '
        Me.btn_tc_del.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btn_tc_del.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_tc_del.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_tc_del.Name = "btn_tc_del"
        Me.btn_tc_del.Size = New System.Drawing.Size(23, 22)
        '
        'btn_tc_create
        '
        Me.btn_tc_create.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btn_tc_create.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_tc_create.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_tc_create.Name = "btn_tc_create"
        Me.btn_tc_create.Size = New System.Drawing.Size(23, 22)
        '
        'btn_pa_sort_asc
        '
        Me.btn_pa_sort_asc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_pa_sort_asc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_pa_sort_asc.Name = "btn_pa_sort_asc"
        Me.btn_pa_sort_asc.Size = New System.Drawing.Size(23, 22)
        '
        'btn_pa_sort_desc
        '
        Me.btn_pa_sort_desc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_pa_sort_desc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_pa_sort_desc.Name = "btn_pa_sort_desc"
        Me.btn_pa_sort_desc.Size = New System.Drawing.Size(23, 22)
        '
        'btn_pa_edit
        '
        Me.btn_pa_edit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_pa_edit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_pa_edit.Name = "btn_pa_edit"
        Me.btn_pa_edit.Size = New System.Drawing.Size(23, 22)
        '
        'btn_tc_print
        '
        Me.btn_tc_print.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btn_tc_print.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_tc_print.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_tc_print.Name = "btn_tc_print"
        Me.btn_tc_print.Size = New System.Drawing.Size(23, 22)
        '
        'btn_pa_copy
        '
        Me.btn_pa_copy.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.btn_pa_copy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_pa_copy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_pa_copy.Name = "btn_pa_copy"
        Me.btn_pa_copy.Size = New System.Drawing.Size(23, 22)
        '
        'lbl_tc_name
        '
        Me.lbl_tc_name.AutoSize = True
        Me.lbl_tc_name.Location = New System.Drawing.Point(3, 8)
        Me.lbl_tc_name.Name = "lbl_tc_name"
        Me.lbl_tc_name.Size = New System.Drawing.Size(57, 13)
        Me.lbl_tc_name.TabIndex = 22
        Me.lbl_tc_name.Text = "Opérations"
        '
        'tv_tc
        '
        Me.tv_tc.ContextMenuStrip = Me.cms_edit_transaction_compte
        Me.tv_tc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tv_tc.HideSelection = False
        Me.tv_tc.Location = New System.Drawing.Point(0, 0)
        Me.tv_tc.Name = "tv_tc"
        Me.tv_tc.ShowLines = False
        Me.tv_tc.Size = New System.Drawing.Size(282, 326)
        Me.tv_tc.TabIndex = 0
        '
        'cms_edit_transaction_compte
        '
        Me.cms_edit_transaction_compte.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ts_create, Me.ts_separator, Me.ts_sort_desc, Me.ts_sort_asc, Me.ToolStripSeparator2, Me.ts_tc_balance_range, Me.ts_tc_balance_all, Me.ts_tc_balance_default, Me.ts_pa_reset_payement_account, Me.ts_tc_reset, Me.ToolStripSeparator1, Me.ts_edit_delete, Me.ts_focus, Me.ts_tc_print, Me.ts_drag_and_drop})
        Me.cms_edit_transaction_compte.Name = "cms_category"
        Me.cms_edit_transaction_compte.Size = New System.Drawing.Size(390, 286)
        '
        'ts_create
        '
        Me.ts_create.Name = "ts_create"
        Me.ts_create.Size = New System.Drawing.Size(389, 22)
        Me.ts_create.Text = "Créer une Opération"
        '
        'ts_separator
        '
        Me.ts_separator.Name = "ts_separator"
        Me.ts_separator.Size = New System.Drawing.Size(386, 6)
        '
        'ts_sort_desc
        '
        Me.ts_sort_desc.Name = "ts_sort_desc"
        Me.ts_sort_desc.Size = New System.Drawing.Size(389, 22)
        Me.ts_sort_desc.Text = "Trier Opérations Antéchrono|Récents"
        '
        'ts_sort_asc
        '
        Me.ts_sort_asc.Name = "ts_sort_asc"
        Me.ts_sort_asc.Size = New System.Drawing.Size(389, 22)
        Me.ts_sort_asc.Text = "Trier Opérations Chrono|Anciens"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(386, 6)
        '
        'ts_tc_balance_range
        '
        Me.ts_tc_balance_range.Name = "ts_tc_balance_range"
        Me.ts_tc_balance_range.Size = New System.Drawing.Size(389, 22)
        Me.ts_tc_balance_range.Text = "Calculer le Solde sur l'étendue"
        '
        'ts_tc_balance_all
        '
        Me.ts_tc_balance_all.Name = "ts_tc_balance_all"
        Me.ts_tc_balance_all.Size = New System.Drawing.Size(389, 22)
        Me.ts_tc_balance_all.Text = "Calculer le Solde du relevé"
        '
        'ts_tc_balance_default
        '
        Me.ts_tc_balance_default.Name = "ts_tc_balance_default"
        Me.ts_tc_balance_default.Size = New System.Drawing.Size(389, 22)
        Me.ts_tc_balance_default.Text = "Calculer le Solde par défaut"
        '
        'ts_pa_reset_payement_account
        '
        Me.ts_pa_reset_payement_account.Name = "ts_pa_reset_payement_account"
        Me.ts_pa_reset_payement_account.Size = New System.Drawing.Size(389, 22)
        Me.ts_pa_reset_payement_account.Text = "Isoler l'élément sélectionné"
        '
        'ts_tc_reset
        '
        Me.ts_tc_reset.Name = "ts_tc_reset"
        Me.ts_tc_reset.Size = New System.Drawing.Size(389, 22)
        Me.ts_tc_reset.Text = ""
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(386, 6)
        '
        'ts_edit_delete
        '
        Me.ts_edit_delete.Name = "ts_edit_delete"
        Me.ts_edit_delete.Size = New System.Drawing.Size(389, 22)
        Me.ts_edit_delete.Text = "Effacer les éléments sélectionnés"
        '
        'ts_focus
        '
        Me.ts_focus.Name = "ts_focus"
        Me.ts_focus.Size = New System.Drawing.Size(389, 22)
        Me.ts_focus.Text = "Visualiser l'élément sélectionné"
        '
        'ts_tc_print
        '
        Me.ts_tc_print.Name = "ts_tc_print"
        Me.ts_tc_print.Size = New System.Drawing.Size(389, 22)
        Me.ts_tc_print.Text = "Imprimer l'étendue affichée"
        '
        'ts_drag_and_drop
        '
        Me.ts_drag_and_drop.Name = "ts_drag_and_drop"
        Me.ts_drag_and_drop.Size = New System.Drawing.Size(389, 22)
        Me.ts_drag_and_drop.Text = "Activer le déplacement d'élément posé"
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
        Me.SplitContainer3.Panel1.Controls.Add(Me.ToolStrip1)
        Me.SplitContainer3.Panel1.Controls.Add(Me.ToolStripLabel1)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.tv_category)
        Me.SplitContainer3.Size = New System.Drawing.Size(282, 138)
        Me.SplitContainer3.SplitterDistance = 51
        Me.SplitContainer3.SplitterWidth = 1
        Me.SplitContainer3.TabIndex = 0
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_category_1er_level, Me.btn_category_expand})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 26)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(282, 25)
        Me.ToolStrip1.TabIndex = 30
        '
        'btn_category_1er_level
        '
        Me.btn_category_1er_level.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_category_1er_level.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_category_1er_level.Name = "btn_category_1er_level"
        Me.btn_category_1er_level.Size = New System.Drawing.Size(23, 22)
        '
        'btn_category_expand
        '
        Me.btn_category_expand.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_category_expand.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_category_expand.Name = "btn_category_expand"
        Me.btn_category_expand.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.AutoSize = True
        Me.ToolStripLabel1.Location = New System.Drawing.Point(3, 6)
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(45, 13)
        Me.ToolStripLabel1.TabIndex = 29
        Me.ToolStripLabel1.Text = "Options"
        '
        'tv_category
        '
        Me.tv_category.CheckBoxes = True
        Me.tv_category.ContextMenuStrip = Me.cms_category
        Me.tv_category.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tv_category.HideSelection = False
        Me.tv_category.Location = New System.Drawing.Point(0, 0)
        Me.tv_category.Name = "tv_category"
        Me.tv_category.Size = New System.Drawing.Size(282, 86)
        Me.tv_category.TabIndex = 0
        '
        'cms_category
        '
        Me.cms_category.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ts_category_create, Me.ts_separator_2, Me.ts_sort_desc_2, Me.ts_sort_asc_2, Me.ts_edit_delete_2})
        Me.cms_category.Name = "cms_category"
        Me.cms_category.Size = New System.Drawing.Size(333, 98)
        '
        'ts_category_create
        '
        Me.ts_category_create.Name = "ts_category_create"
        Me.ts_category_create.Size = New System.Drawing.Size(332, 22)
        Me.ts_category_create.Text = "Créer des postes dans la catégorie"
        '
        'ts_separator_2
        '
        Me.ts_separator_2.Name = "ts_separator_2"
        Me.ts_separator_2.Size = New System.Drawing.Size(329, 6)
        '
        'ts_sort_desc_2
        '
        Me.ts_sort_desc_2.Name = "ts_sort_desc_2"
        Me.ts_sort_desc_2.Size = New System.Drawing.Size(332, 22)
        Me.ts_sort_desc_2.Text = "Trier les catégories A => Z"
        '
        'ts_sort_asc_2
        '
        Me.ts_sort_asc_2.Name = "ts_sort_asc_2"
        Me.ts_sort_asc_2.Size = New System.Drawing.Size(332, 22)
        Me.ts_sort_asc_2.Text = "Trier les catégories Z => A"
        '
        'ts_edit_delete_2
        '
        Me.ts_edit_delete_2.Name = "ts_edit_delete_2"
        Me.ts_edit_delete_2.Size = New System.Drawing.Size(332, 22)
        Me.ts_edit_delete_2.Text = "Effacer les catégories sélectionnées"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.FlowLayoutPanel1.Controls.Add(Me.rb_income)
        Me.FlowLayoutPanel1.Controls.Add(Me.rb_expense)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(724, 40)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'rb_income
        '
        Me.rb_income.Appearance = System.Windows.Forms.Appearance.Button
        Me.rb_income.Location = New System.Drawing.Point(6, 3)
        Me.rb_income.Name = "rb_income"
        Me.rb_income.Size = New System.Drawing.Size(280, 31)
        Me.rb_income.TabIndex = 2
        Me.rb_income.Text = "Transaction"
        Me.rb_income.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb_income.UseVisualStyleBackColor = True
        '
        'rb_expense
        '
        Me.rb_expense.Appearance = System.Windows.Forms.Appearance.Button
        Me.rb_expense.Location = New System.Drawing.Point(292, 3)
        Me.rb_expense.Name = "rb_expense"
        Me.rb_expense.Size = New System.Drawing.Size(280, 31)
        Me.rb_expense.TabIndex = 3
        Me.rb_expense.Text = "Alimentaire"
        Me.rb_expense.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.rb_expense.UseVisualStyleBackColor = True
        '
        'btn_ok
        '
        Me.btn_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_ok.Location = New System.Drawing.Point(529, 0)
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Size = New System.Drawing.Size(94, 25)
        Me.btn_ok.TabIndex = 23
        Me.btn_ok.Text = "Ok"
        '
        'btn_cancel
        '
        Me.btn_cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_cancel.Location = New System.Drawing.Point(629, 0)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(94, 25)
        Me.btn_cancel.TabIndex = 24
        Me.btn_cancel.Text = "Annuler"
        '
        'lbl_title
        '
        Me.lbl_title.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_title.AutoEllipsis = True
        Me.lbl_title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_title.Location = New System.Drawing.Point(6, 4)
        Me.lbl_title.Name = "lbl_title"
        Me.lbl_title.Size = New System.Drawing.Size(717, 20)
        Me.lbl_title.TabIndex = 26
        '
        'lbl_help
        '
        Me.lbl_help.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_help.AutoEllipsis = True
        Me.lbl_help.Location = New System.Drawing.Point(5, 8)
        Me.lbl_help.Name = "lbl_help"
        Me.lbl_help.Size = New System.Drawing.Size(518, 16)
        Me.lbl_help.TabIndex = 25
        Me.lbl_help.Text = "Vous pouvez visionner et modifer vos comptes"
        Me.lbl_help.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'F_TC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(744, 617)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider1.SetHelpKeyword(Me, "AU_4_10")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "F_TC"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.nud_frequency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer5.Panel1.ResumeLayout(False)
        Me.SplitContainer5.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer5.ResumeLayout(False)
        Me.SplitContainer6.Panel1.ResumeLayout(False)
        Me.SplitContainer6.Panel1.PerformLayout()
        Me.SplitContainer6.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer6.ResumeLayout(False)
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.cms_edit_transaction_compte.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.PerformLayout()
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.cms_category.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    ' The controls InitializeComponent creates.
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents txt_amount_to As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lbl_id_informations As System.Windows.Forms.Label
    Friend WithEvents lbl_description As System.Windows.Forms.Label
    Friend WithEvents btn_note_add As System.Windows.Forms.Button
    Friend WithEvents btn_person_add As System.Windows.Forms.Button
    Friend WithEvents btn_operation_type_add As System.Windows.Forms.Button
    Friend WithEvents chk_db_active As System.Windows.Forms.CheckBox
    Friend WithEvents btn_db_add As System.Windows.Forms.Button
    Friend WithEvents btn_db_del As System.Windows.Forms.Button
    Friend WithEvents cal_transaction_at As System.Windows.Forms.Label
    Friend WithEvents cal_transaction_to As System.Windows.Forms.DateTimePicker
    Friend WithEvents lbl_id_basic As System.Windows.Forms.Label
    Friend WithEvents chk_date_budget As System.Windows.Forms.CheckBox
    Friend WithEvents btn_income_add As System.Windows.Forms.Button
    Friend WithEvents dtp_date_budget As System.Windows.Forms.DateTimePicker
    Friend WithEvents btn_scheduling_del As System.Windows.Forms.Button
    Friend WithEvents btn_account_del As System.Windows.Forms.Button
    Friend WithEvents lbl_date_end As System.Windows.Forms.Label
    Friend WithEvents btn_expense_add As System.Windows.Forms.Button
    Friend WithEvents nud_frequency As System.Windows.Forms.NumericUpDown
    Friend WithEvents btn_frequency As System.Windows.Forms.Button
    Friend WithEvents chk_repeat As System.Windows.Forms.Label
    Friend WithEvents cap_budget As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_sign_expense As System.Windows.Forms.Label
    Friend WithEvents txt_reference As System.Windows.Forms.TextBox
    Friend WithEvents lbl_model As System.Windows.Forms.Label
    Friend WithEvents lbl_person_to As System.Windows.Forms.Label
    Friend WithEvents lbl_amount_to As System.Windows.Forms.Label
    Friend WithEvents lbl_sign_income As System.Windows.Forms.Label
    Friend WithEvents cmb_code_income As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_code_income As System.Windows.Forms.Label
    Friend WithEvents cmb_code_expense As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_code_expense As System.Windows.Forms.Label
    Friend WithEvents cmb_operation_type As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_operation_type As System.Windows.Forms.Label
    Friend WithEvents cmb_account As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_account As System.Windows.Forms.Label
    Friend WithEvents SplitContainer6 As System.Windows.Forms.SplitContainer
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_tc_del As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_tc_create As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_pa_sort_asc As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_pa_sort_desc As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_pa_edit As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_tc_print As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_pa_copy As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_tc_name As System.Windows.Forms.Label
    Friend WithEvents tv_tc As GesFineClass.BufferedTreeView
    Friend WithEvents cms_edit_transaction_compte As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ts_create As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ts_separator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ts_sort_desc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ts_sort_asc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ts_tc_balance_range As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ts_tc_balance_all As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ts_tc_balance_default As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ts_pa_reset_payement_account As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ts_tc_reset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ts_edit_delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ts_focus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ts_tc_print As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ts_drag_and_drop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_category_1er_level As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_category_expand As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.Label
    Friend WithEvents cms_category As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ts_category_create As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ts_separator_2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ts_sort_desc_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ts_sort_asc_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ts_edit_delete_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents rb_income As System.Windows.Forms.RadioButton
    Friend WithEvents rb_expense As System.Windows.Forms.RadioButton
    Friend WithEvents btn_ok As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_title As System.Windows.Forms.Label
    Friend WithEvents lbl_help As System.Windows.Forms.Label
End Class
