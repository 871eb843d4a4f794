Partial Class SelectAccountForm
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ContextMenu_CB = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.TSMI_CBModify = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_CBSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.TSMI_CBFirst = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_CBUp = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_CBDown = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_CBLast = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_CBSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.TSMI_CBAdd = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_CBDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.TP_Kind = New System.Windows.Forms.TabPage
        Me.Btn_ConvertAmount = New System.Windows.Forms.Button
        Me.Label45 = New System.Windows.Forms.Label
        Me.Btn_ClassificationModify = New System.Windows.Forms.Button
        Me.Btn_ClassificationAdd = New System.Windows.Forms.Button
        Me.Btn_ClassificationDel = New System.Windows.Forms.Button
        Me.CB_Classification = New System.Windows.Forms.ComboBox
        Me.TC_Kind = New System.Windows.Forms.TabControl
        Me.TP_Current = New System.Windows.Forms.TabPage
        Me.DTP_DateBeginCurrent = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.NUD_InitialBalanceCurrent = New System.Windows.Forms.NumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.TP_Security = New System.Windows.Forms.TabPage
        Me.L_AccountCurrentAssociated = New System.Windows.Forms.Label
        Me.CB_AccountCurrentAssociated = New System.Windows.Forms.ComboBox
        Me.TP_Paid = New System.Windows.Forms.TabPage
        Me.TC_KindPaid = New System.Windows.Forms.TabControl
        Me.TP_ToTerm = New System.Windows.Forms.TabPage
        Me.NUD_RateToTerm = New System.Windows.Forms.NumericUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.NUD_NbMonth = New System.Windows.Forms.NumericUpDown
        Me.Btn_SimulToTerm = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.DTP_DateBeginToTerm = New System.Windows.Forms.DateTimePicker
        Me.Label6 = New System.Windows.Forms.Label
        Me.NUD_InitialBalancePaidToTerm = New System.Windows.Forms.NumericUpDown
        Me.Label7 = New System.Windows.Forms.Label
        Me.TP_ByPeriod = New System.Windows.Forms.TabPage
        Me.DTP_DateBeginByPeriod = New System.Windows.Forms.DateTimePicker
        Me.Label8 = New System.Windows.Forms.Label
        Me.NUD_InitialBalancePaidByPeriod = New System.Windows.Forms.NumericUpDown
        Me.Label9 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Tool_Rate = New System.Windows.Forms.ToolStrip
        Me.Btn_RateAdd = New System.Windows.Forms.ToolStripButton
        Me.Btn_RateDelete = New System.Windows.Forms.ToolStripButton
        Me.DGV_Rate = New System.Windows.Forms.DataGridView
        Me.Btn_SimulByPeriod = New System.Windows.Forms.Button
        Me.CB_Kind = New System.Windows.Forms.ComboBox
        Me.L_PaymentDate = New System.Windows.Forms.Label
        Me.CB_ValuePeriod = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RB_ToTerm = New System.Windows.Forms.RadioButton
        Me.RB_ByPeriod = New System.Windows.Forms.RadioButton
        Me.Btn_Currency = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.CB_Archived = New System.Windows.Forms.CheckBox
        Me.TB_Account = New System.Windows.Forms.TextBox
        Me.CB_PaymentDate = New System.Windows.Forms.ComboBox
        Me.CB_Currency = New System.Windows.Forms.ComboBox
        Me.L_Currency = New System.Windows.Forms.Label
        Me.L_Account = New System.Windows.Forms.Label
        Me.TP_Property = New System.Windows.Forms.TabPage
        Me.CB_Notification = New System.Windows.Forms.CheckBox
        Me.TB_Notes = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.TB_Bank = New System.Windows.Forms.TextBox
        Me.L_IBAN = New System.Windows.Forms.Label
        Me.MTB_IBAN = New System.Windows.Forms.MaskedTextBox
        Me.L_BIC = New System.Windows.Forms.Label
        Me.TB_BIC = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.TLP_Alert = New System.Windows.Forms.TableLayoutPanel
        Me.NUD_Alert2 = New System.Windows.Forms.NumericUpDown
        Me.L_Alert3 = New System.Windows.Forms.Label
        Me.L_Alert2 = New System.Windows.Forms.Label
        Me.L_Alert1 = New System.Windows.Forms.Label
        Me.PB_Med2 = New System.Windows.Forms.PictureBox
        Me.PB_Med1 = New System.Windows.Forms.PictureBox
        Me.PB_Inf = New System.Windows.Forms.PictureBox
        Me.L_Alert4 = New System.Windows.Forms.Label
        Me.NUD_Alert1 = New System.Windows.Forms.NumericUpDown
        Me.L_Alert5 = New System.Windows.Forms.Label
        Me.NUD_Alert3 = New System.Windows.Forms.NumericUpDown
        Me.L_Alert6 = New System.Windows.Forms.Label
        Me.PB_Sup = New System.Windows.Forms.PictureBox
        Me.TP_Transaction = New System.Windows.Forms.TabPage
        Me.CB_CheckPointed = New System.Windows.Forms.CheckBox
        Me.L_Locking = New System.Windows.Forms.Label
        Me.CB_CheckDate = New System.Windows.Forms.ComboBox
        Me.L_CheckDate = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.CB_AddLine = New System.Windows.Forms.CheckBox
        Me.CB_CheckBalance = New System.Windows.Forms.CheckBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.NUD_NbMonthToDisplayDate = New System.Windows.Forms.NumericUpDown
        Me.TP_Doc = New System.Windows.Forms.TabPage
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.TB_DocCurrentDirectory = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.B_DocCurrentDirectory = New System.Windows.Forms.Button
        Me.Label22 = New System.Windows.Forms.Label
        Me.TP_CB = New System.Windows.Forms.TabPage
        Me.DGV_CB = New System.Windows.Forms.DataGridView
        Me.Tool_CB = New System.Windows.Forms.ToolStrip
        Me.Btn_CBAdd = New System.Windows.Forms.ToolStripButton
        Me.Btn_CBModify = New System.Windows.Forms.ToolStripButton
        Me.Btn_CBDown = New System.Windows.Forms.ToolStripButton
        Me.Btn_CBUp = New System.Windows.Forms.ToolStripButton
        Me.TP_Holder = New System.Windows.Forms.TabPage
        Me.Tool_Holder = New System.Windows.Forms.ToolStrip
        Me.TSL_Associate = New System.Windows.Forms.ToolStripLabel
        Me.Btn_HolderAssociate = New System.Windows.Forms.ToolStripButton
        Me.Btn_HolderDelete = New System.Windows.Forms.ToolStripButton
        Me.TP_Advanced = New System.Windows.Forms.TabPage
        Me.TB_RefMask = New System.Windows.Forms.TextBox
        Me.Label72 = New System.Windows.Forms.Label
        Me.Label73 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.NUD_NbDecimalDisplay = New System.Windows.Forms.NumericUpDown
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.NUD_NbDecimalMax = New System.Windows.Forms.NumericUpDown
        Me.TP_Cheque = New System.Windows.Forms.TabPage
        Me.DGV_CheckBook = New System.Windows.Forms.DataGridView
        Me.DGV_Cheque_a = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.ContextMenu_Cheque = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.TSMI_ChequeModify = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator57 = New System.Windows.Forms.ToolStripSeparator
        Me.TSMI_ChequeAdd = New System.Windows.Forms.ToolStripMenuItem
        Me.TSMI_ChequeDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.Tool_Cheque = New System.Windows.Forms.ToolStrip
        Me.Btn_ChequeAdd = New System.Windows.Forms.ToolStripButton
        Me.Btn_ChequeModify = New System.Windows.Forms.ToolStripButton
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.TC_Account = New System.Windows.Forms.TabControl
        Me.OK = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        Me.DGV_Rate_d = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_Rate_f_r = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_Rate_f_m = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_Cheque_d_r = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_Cheque_f_d = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_Cheque_f_b = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_Cheque_f_e = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_Cheque_id_a = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_Cheque_id_ch = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TV_Account = New GesFineClass.BufferedTreeView
        Me.TV_Holder = New GesFineClass.BufferedTreeView
        Me.DGV_CB_a = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.DGV_CB_f_d = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_CB_f_et = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_CB_f_dwd = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.DGV_CB_f_k = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.DGV_CB_f_df = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_CB_f_dd = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGV_CB_id_cb = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ContextMenu_CB.SuspendLayout()
        Me.TP_Kind.SuspendLayout()
        Me.TC_Kind.SuspendLayout()
        Me.TP_Current.SuspendLayout()
        CType(Me.NUD_InitialBalanceCurrent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_Security.SuspendLayout()
        Me.TP_Paid.SuspendLayout()
        Me.TC_KindPaid.SuspendLayout()
        Me.TP_ToTerm.SuspendLayout()
        CType(Me.NUD_RateToTerm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_NbMonth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_InitialBalancePaidToTerm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_ByPeriod.SuspendLayout()
        CType(Me.NUD_InitialBalancePaidByPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Tool_Rate.SuspendLayout()
        CType(Me.DGV_Rate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.TP_Property.SuspendLayout()
        Me.TLP_Alert.SuspendLayout()
        CType(Me.NUD_Alert2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Med2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Med1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Inf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Alert1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_Alert3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Sup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_Transaction.SuspendLayout()
        CType(Me.NUD_NbMonthToDisplayDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_Doc.SuspendLayout()
        Me.TP_CB.SuspendLayout()
        CType(Me.DGV_CB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tool_CB.SuspendLayout()
        Me.TP_Holder.SuspendLayout()
        Me.Tool_Holder.SuspendLayout()
        Me.TP_Advanced.SuspendLayout()
        CType(Me.NUD_NbDecimalDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_NbDecimalMax, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_Cheque.SuspendLayout()
        CType(Me.DGV_CheckBook, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenu_Cheque.SuspendLayout()
        Me.Tool_Cheque.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.TC_Account.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenu_CB
        '
        Me.ContextMenu_CB.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_CBModify, Me.TSMI_CBSeparator1, Me.TSMI_CBFirst, Me.TSMI_CBUp, Me.TSMI_CBDown, Me.TSMI_CBLast, Me.TSMI_CBSeparator2, Me.TSMI_CBAdd, Me.TSMI_CBDelete})
        Me.ContextMenu_CB.Name = "ContextMenuStrip_AccountView_Result"
        Me.ContextMenu_CB.Size = New System.Drawing.Size(255, 170)
        '
        'TSMI_CBModify
        '
        Me.TSMI_CBModify.Name = "ToolStripMenuItem_ExpandAll"
        Me.TSMI_CBModify.Size = New System.Drawing.Size(254, 22)
        Me.TSMI_CBModify.Text = "Tout afficher "
        '
        'TSMI_CBSeparator1
        '
        Me.TSMI_CBSeparator1.Name = "ToolStripSeparator3"
        Me.TSMI_CBSeparator1.Size = New System.Drawing.Size(251, 6)
        '
        'TSMI_CBFirst
        '
        Me.TSMI_CBFirst.Name = "ToolStripMenuItem_Activate"
        Me.TSMI_CBFirst.Size = New System.Drawing.Size(254, 22)
        Me.TSMI_CBFirst.Text = "Activer"
        '
        'TSMI_CBUp
        '
        Me.TSMI_CBUp.Name = "ToolStripMenuItem_Inactivate"
        Me.TSMI_CBUp.Size = New System.Drawing.Size(254, 22)
        Me.TSMI_CBUp.Text = "Desactiver"
        '
        'TSMI_CBDown
        '
        Me.TSMI_CBDown.Name = "ToolStripMenuItem_ActivateAccountAndChildrens"
        Me.TSMI_CBDown.Size = New System.Drawing.Size(254, 22)
        Me.TSMI_CBDown.Text = "Activer avec les sous-comptes"
        '
        'TSMI_CBLast
        '
        Me.TSMI_CBLast.Name = "ToolStripMenuItem_InactivateAccountAndChildrens"
        Me.TSMI_CBLast.Size = New System.Drawing.Size(254, 22)
        Me.TSMI_CBLast.Text = "Desactiver avec les sous-comptes"
        '
        'TSMI_CBSeparator2
        '
        Me.TSMI_CBSeparator2.Name = "ToolStripSeparator1"
        Me.TSMI_CBSeparator2.Size = New System.Drawing.Size(251, 6)
        '
        'TSMI_CBAdd
        '
        Me.TSMI_CBAdd.Name = "ToolStripMenuItem_DeleteAccount"
        Me.TSMI_CBAdd.Size = New System.Drawing.Size(254, 22)
        Me.TSMI_CBAdd.Text = "Supprimer compte"
        '
        'TSMI_CBDelete
        '
        Me.TSMI_CBDelete.Name = "ToolStripMenuItem_History"
        Me.TSMI_CBDelete.Size = New System.Drawing.Size(254, 22)
        Me.TSMI_CBDelete.Text = "Créer Evènements"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = String.Empty
        '
        'TP_Kind
        '
        Me.TP_Kind.Controls.Add(Me.Btn_ConvertAmount)
        Me.TP_Kind.Controls.Add(Me.Label45)
        Me.TP_Kind.Controls.Add(Me.Btn_ClassificationModify)
        Me.TP_Kind.Controls.Add(Me.Btn_ClassificationAdd)
        Me.TP_Kind.Controls.Add(Me.Btn_ClassificationDel)
        Me.TP_Kind.Controls.Add(Me.CB_Classification)
        Me.TP_Kind.Controls.Add(Me.TC_Kind)
        Me.TP_Kind.Controls.Add(Me.Btn_Currency)
        Me.TP_Kind.Controls.Add(Me.Label12)
        Me.TP_Kind.Controls.Add(Me.CB_Archived)
        Me.TP_Kind.Controls.Add(Me.TB_Account)
        Me.TP_Kind.Controls.Add(Me.CB_PaymentDate)
        Me.TP_Kind.Controls.Add(Me.CB_Currency)
        Me.TP_Kind.Controls.Add(Me.L_Currency)
        Me.TP_Kind.Controls.Add(Me.L_Account)
        Me.HelpProvider1.SetHelpKeyword(Me.TP_Kind, Global.SelectAccount.My.Resources.Ressource_GesFine.R00341)
        Me.HelpProvider1.SetHelpNavigator(Me.TP_Kind, System.Windows.Forms.HelpNavigator.TopicId)
        Me.TP_Kind.Location = New System.Drawing.Point(4, 5)
        Me.TP_Kind.Name = "TabPage1"
        Me.TP_Kind.Padding = New System.Windows.Forms.Padding(3)
        Me.HelpProvider1.SetShowHelp(Me.TP_Kind, True)
        Me.TP_Kind.Size = New System.Drawing.Size(501, 388)
        Me.TP_Kind.TabIndex = 0
        Me.TP_Kind.Text = "Recherche"
        Me.TP_Kind.UseVisualStyleBackColor = True
        '
        'Btn_ConvertAmount
        '
        Me.Btn_ConvertAmount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_ConvertAmount.Location = New System.Drawing.Point(472, 32)
        Me.Btn_ConvertAmount.Name = "Button_SearchAccountCriteria"
        Me.Btn_ConvertAmount.Size = New System.Drawing.Size(24, 23)
        Me.Btn_ConvertAmount.TabIndex = 5
        Me.Btn_ConvertAmount.TabStop = False
        Me.Btn_ConvertAmount.UseVisualStyleBackColor = True
        '
        'Label45
        '
        Me.Label45.AutoEllipsis = True
        Me.Label45.Location = New System.Drawing.Point(3, 62)
        Me.Label45.Name = "Label8"
        Me.Label45.Size = New System.Drawing.Size(226, 20)
        Me.Label45.TabIndex = 6
        Me.Label45.Text = "Liste des comptes potentiels :"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Btn_ClassificationModify
        '
        Me.Btn_ClassificationModify.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_ClassificationModify.Location = New System.Drawing.Point(447, 62)
        Me.Btn_ClassificationModify.Name = "Button_ClearSearchAccount"
        Me.Btn_ClassificationModify.Size = New System.Drawing.Size(24, 23)
        Me.Btn_ClassificationModify.TabIndex = 9
        Me.Btn_ClassificationModify.TabStop = False
        Me.Btn_ClassificationModify.UseVisualStyleBackColor = True
        '
        'Btn_ClassificationAdd
        '
        Me.Btn_ClassificationAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_ClassificationAdd.Location = New System.Drawing.Point(422, 62)
        Me.Btn_ClassificationAdd.Name = "Button_SearchAccount"
        Me.Btn_ClassificationAdd.Size = New System.Drawing.Size(24, 23)
        Me.Btn_ClassificationAdd.TabIndex = 8
        Me.Btn_ClassificationAdd.TabStop = False
        Me.Btn_ClassificationAdd.UseVisualStyleBackColor = True
        '
        'Btn_ClassificationDel
        '
        Me.Btn_ClassificationDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_ClassificationDel.Location = New System.Drawing.Point(472, 62)
        Me.Btn_ClassificationDel.Name = "Button4"
        Me.Btn_ClassificationDel.Size = New System.Drawing.Size(24, 23)
        Me.Btn_ClassificationDel.TabIndex = 10
        Me.Btn_ClassificationDel.TabStop = False
        Me.Btn_ClassificationDel.UseVisualStyleBackColor = True
        '
        'CB_Classification
        '
        Me.CB_Classification.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_Classification.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Classification.FormattingEnabled = True
        Me.CB_Classification.Location = New System.Drawing.Point(231, 63)
        Me.CB_Classification.MaxDropDownItems = 30
        Me.CB_Classification.Name = "ComboBox1"
        Me.CB_Classification.Size = New System.Drawing.Size(187, 21)
        Me.CB_Classification.TabIndex = 7
        '
        'TC_Kind
        '
        Me.TC_Kind.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TC_Kind.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TC_Kind.Controls.Add(Me.TP_Current)
        Me.TC_Kind.Controls.Add(Me.TP_Security)
        Me.TC_Kind.Controls.Add(Me.TP_Paid)
        Me.TC_Kind.ItemSize = New System.Drawing.Size(0, 1)
        Me.TC_Kind.Location = New System.Drawing.Point(0, 117)
        Me.TC_Kind.Margin = New System.Windows.Forms.Padding(0)
        Me.TC_Kind.Multiline = True
        Me.TC_Kind.Name = "TabControl1"
        Me.TC_Kind.SelectedIndex = 0
        Me.TC_Kind.Size = New System.Drawing.Size(501, 241)
        Me.TC_Kind.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TC_Kind.TabIndex = 15
        Me.TC_Kind.TabStop = False
        '
        'TP_Current
        '
        Me.TP_Current.Controls.Add(Me.DTP_DateBeginCurrent)
        Me.TP_Current.Controls.Add(Me.Label1)
        Me.TP_Current.Controls.Add(Me.NUD_InitialBalanceCurrent)
        Me.TP_Current.Controls.Add(Me.Label2)
        Me.TP_Current.Location = New System.Drawing.Point(4, 5)
        Me.TP_Current.Name = "TabPage_SearchByName"
        Me.TP_Current.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_Current.Size = New System.Drawing.Size(493, 232)
        Me.TP_Current.TabIndex = 0
        Me.TP_Current.UseVisualStyleBackColor = True
        '
        'DTP_DateBeginCurrent
        '
        Me.DTP_DateBeginCurrent.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTP_DateBeginCurrent.Location = New System.Drawing.Point(3, 25)
        Me.DTP_DateBeginCurrent.Name = "DateTimePicker2"
        Me.DTP_DateBeginCurrent.Size = New System.Drawing.Size(130, 20)
        Me.DTP_DateBeginCurrent.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoEllipsis = True
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label5"
        Me.Label1.Size = New System.Drawing.Size(123, 20)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Entre le "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_InitialBalanceCurrent
        '
        Me.NUD_InitialBalanceCurrent.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_InitialBalanceCurrent.DecimalPlaces = 2
        Me.NUD_InitialBalanceCurrent.Location = New System.Drawing.Point(3, 74)
        Me.NUD_InitialBalanceCurrent.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_InitialBalanceCurrent.Minimum = New Decimal(New Integer() {-727379968, 232, 0, -2147483648})
        Me.NUD_InitialBalanceCurrent.Name = "NumericUpDown2"
        Me.NUD_InitialBalanceCurrent.Size = New System.Drawing.Size(179, 20)
        Me.NUD_InitialBalanceCurrent.TabIndex = 9
        Me.NUD_InitialBalanceCurrent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_InitialBalanceCurrent.ThousandsSeparator = True
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoEllipsis = True
        Me.Label2.Location = New System.Drawing.Point(3, 52)
        Me.Label2.Name = "Label3"
        Me.Label2.Size = New System.Drawing.Size(179, 20)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Et le "
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TP_Security
        '
        Me.TP_Security.Controls.Add(Me.L_AccountCurrentAssociated)
        Me.TP_Security.Controls.Add(Me.CB_AccountCurrentAssociated)
        Me.TP_Security.Location = New System.Drawing.Point(4, 5)
        Me.TP_Security.Name = "TabPage_SearchByLevel"
        Me.TP_Security.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_Security.Size = New System.Drawing.Size(493, 232)
        Me.TP_Security.TabIndex = 2
        Me.TP_Security.UseVisualStyleBackColor = True
        '
        'L_AccountCurrentAssociated
        '
        Me.L_AccountCurrentAssociated.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_AccountCurrentAssociated.AutoEllipsis = True
        Me.L_AccountCurrentAssociated.Location = New System.Drawing.Point(6, 3)
        Me.L_AccountCurrentAssociated.Name = "Label15"
        Me.L_AccountCurrentAssociated.Size = New System.Drawing.Size(272, 20)
        Me.L_AccountCurrentAssociated.TabIndex = 8
        Me.L_AccountCurrentAssociated.Text = "Niveau :"
        Me.L_AccountCurrentAssociated.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_AccountCurrentAssociated
        '
        Me.CB_AccountCurrentAssociated.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_AccountCurrentAssociated.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_AccountCurrentAssociated.FormattingEnabled = True
        Me.CB_AccountCurrentAssociated.Location = New System.Drawing.Point(6, 25)
        Me.CB_AccountCurrentAssociated.MaxDropDownItems = 30
        Me.CB_AccountCurrentAssociated.Name = "ComboBox_SearchByLevel_Level"
        Me.CB_AccountCurrentAssociated.Size = New System.Drawing.Size(275, 21)
        Me.CB_AccountCurrentAssociated.TabIndex = 9
        '
        'TP_Paid
        '
        Me.TP_Paid.Controls.Add(Me.TC_KindPaid)
        Me.TP_Paid.Controls.Add(Me.GroupBox1)
        Me.TP_Paid.Location = New System.Drawing.Point(4, 5)
        Me.TP_Paid.Name = "TabPage_SearchByNumber"
        Me.TP_Paid.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
        Me.TP_Paid.Size = New System.Drawing.Size(493, 232)
        Me.TP_Paid.TabIndex = 1
        Me.TP_Paid.UseVisualStyleBackColor = True
        '
        'TC_KindPaid
        '
        Me.TC_KindPaid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TC_KindPaid.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TC_KindPaid.Controls.Add(Me.TP_ToTerm)
        Me.TC_KindPaid.Controls.Add(Me.TP_ByPeriod)
        Me.TC_KindPaid.ItemSize = New System.Drawing.Size(0, 1)
        Me.TC_KindPaid.Location = New System.Drawing.Point(2, 73)
        Me.TC_KindPaid.Margin = New System.Windows.Forms.Padding(0)
        Me.TC_KindPaid.Multiline = True
        Me.TC_KindPaid.Name = "TabControl3"
        Me.TC_KindPaid.SelectedIndex = 0
        Me.TC_KindPaid.Size = New System.Drawing.Size(491, 163)
        Me.TC_KindPaid.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TC_KindPaid.TabIndex = 24
        Me.TC_KindPaid.TabStop = False
        '
        'TP_ToTerm
        '
        Me.TP_ToTerm.Controls.Add(Me.NUD_RateToTerm)
        Me.TP_ToTerm.Controls.Add(Me.Label4)
        Me.TP_ToTerm.Controls.Add(Me.NUD_NbMonth)
        Me.TP_ToTerm.Controls.Add(Me.Btn_SimulToTerm)
        Me.TP_ToTerm.Controls.Add(Me.Label5)
        Me.TP_ToTerm.Controls.Add(Me.DTP_DateBeginToTerm)
        Me.TP_ToTerm.Controls.Add(Me.Label6)
        Me.TP_ToTerm.Controls.Add(Me.NUD_InitialBalancePaidToTerm)
        Me.TP_ToTerm.Controls.Add(Me.Label7)
        Me.TP_ToTerm.Location = New System.Drawing.Point(4, 5)
        Me.TP_ToTerm.Name = "TabPage5"
        Me.TP_ToTerm.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_ToTerm.Size = New System.Drawing.Size(483, 154)
        Me.TP_ToTerm.TabIndex = 0
        Me.TP_ToTerm.UseVisualStyleBackColor = True
        '
        'NUD_RateToTerm
        '
        Me.NUD_RateToTerm.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_RateToTerm.DecimalPlaces = 2
        Me.NUD_RateToTerm.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NUD_RateToTerm.Location = New System.Drawing.Point(387, 25)
        Me.NUD_RateToTerm.Name = "NumericUpDown2"
        Me.NUD_RateToTerm.Size = New System.Drawing.Size(94, 20)
        Me.NUD_RateToTerm.TabIndex = 14
        Me.NUD_RateToTerm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoEllipsis = True
        Me.Label4.Location = New System.Drawing.Point(384, 3)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(97, 20)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Label4"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_NbMonth
        '
        Me.NUD_NbMonth.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_NbMonth.Location = New System.Drawing.Point(144, 25)
        Me.NUD_NbMonth.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_NbMonth.Name = "NumericUpDown3"
        Me.NUD_NbMonth.Size = New System.Drawing.Size(142, 20)
        Me.NUD_NbMonth.TabIndex = 12
        Me.NUD_NbMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_NbMonth.ThousandsSeparator = True
        '
        'Btn_SimulToTerm
        '
        Me.Btn_SimulToTerm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_SimulToTerm.AutoEllipsis = True
        Me.Btn_SimulToTerm.Location = New System.Drawing.Point(225, 127)
        Me.Btn_SimulToTerm.Name = "Button_Cancel"
        Me.Btn_SimulToTerm.Size = New System.Drawing.Size(255, 25)
        Me.Btn_SimulToTerm.TabIndex = 17
        Me.Btn_SimulToTerm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Btn_SimulToTerm.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoEllipsis = True
        Me.Label5.Location = New System.Drawing.Point(144, 3)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(188, 20)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Label5"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DTP_DateBeginToTerm
        '
        Me.DTP_DateBeginToTerm.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTP_DateBeginToTerm.Location = New System.Drawing.Point(6, 25)
        Me.DTP_DateBeginToTerm.Name = "DateTimePicker2"
        Me.DTP_DateBeginToTerm.Size = New System.Drawing.Size(123, 20)
        Me.DTP_DateBeginToTerm.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.AutoEllipsis = True
        Me.Label6.Location = New System.Drawing.Point(6, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(123, 20)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Entre le "
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_InitialBalancePaidToTerm
        '
        Me.NUD_InitialBalancePaidToTerm.DecimalPlaces = 2
        Me.NUD_InitialBalancePaidToTerm.Location = New System.Drawing.Point(6, 74)
        Me.NUD_InitialBalancePaidToTerm.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_InitialBalancePaidToTerm.Name = "NumericUpDown4"
        Me.NUD_InitialBalancePaidToTerm.Size = New System.Drawing.Size(123, 20)
        Me.NUD_InitialBalancePaidToTerm.TabIndex = 16
        Me.NUD_InitialBalancePaidToTerm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_InitialBalancePaidToTerm.ThousandsSeparator = True
        '
        'Label7
        '
        Me.Label7.AutoEllipsis = True
        Me.Label7.Location = New System.Drawing.Point(6, 52)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(123, 20)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Et le "
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TP_ByPeriod
        '
        Me.TP_ByPeriod.Controls.Add(Me.DTP_DateBeginByPeriod)
        Me.TP_ByPeriod.Controls.Add(Me.Label8)
        Me.TP_ByPeriod.Controls.Add(Me.NUD_InitialBalancePaidByPeriod)
        Me.TP_ByPeriod.Controls.Add(Me.Label9)
        Me.TP_ByPeriod.Controls.Add(Me.Panel1)
        Me.TP_ByPeriod.Controls.Add(Me.DGV_Rate)
        Me.TP_ByPeriod.Controls.Add(Me.Btn_SimulByPeriod)
        Me.TP_ByPeriod.Controls.Add(Me.CB_Kind)
        Me.TP_ByPeriod.Controls.Add(Me.L_PaymentDate)
        Me.TP_ByPeriod.Controls.Add(Me.CB_ValuePeriod)
        Me.TP_ByPeriod.Controls.Add(Me.Label11)
        Me.TP_ByPeriod.Location = New System.Drawing.Point(4, 5)
        Me.TP_ByPeriod.Name = "TabPage6"
        Me.TP_ByPeriod.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
        Me.TP_ByPeriod.Size = New System.Drawing.Size(483, 154)
        Me.TP_ByPeriod.TabIndex = 1
        Me.TP_ByPeriod.UseVisualStyleBackColor = True
        '
        'DTP_DateBeginByPeriod
        '
        Me.DTP_DateBeginByPeriod.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTP_DateBeginByPeriod.Location = New System.Drawing.Point(6, 128)
        Me.DTP_DateBeginByPeriod.Name = "DateTimePicker1"
        Me.DTP_DateBeginByPeriod.Size = New System.Drawing.Size(106, 20)
        Me.DTP_DateBeginByPeriod.TabIndex = 14
        '
        'Label8
        '
        Me.Label8.AutoEllipsis = True
        Me.Label8.Location = New System.Drawing.Point(6, 105)
        Me.Label8.Name = "Label2"
        Me.Label8.Size = New System.Drawing.Size(106, 20)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Entre le "
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_InitialBalancePaidByPeriod
        '
        Me.NUD_InitialBalancePaidByPeriod.DecimalPlaces = 2
        Me.NUD_InitialBalancePaidByPeriod.Location = New System.Drawing.Point(118, 128)
        Me.NUD_InitialBalancePaidByPeriod.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
        Me.NUD_InitialBalancePaidByPeriod.Name = "NumericUpDown1"
        Me.NUD_InitialBalancePaidByPeriod.Size = New System.Drawing.Size(101, 20)
        Me.NUD_InitialBalancePaidByPeriod.TabIndex = 16
        Me.NUD_InitialBalancePaidByPeriod.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_InitialBalancePaidByPeriod.ThousandsSeparator = True
        '
        'Label9
        '
        Me.Label9.AutoEllipsis = True
        Me.Label9.Location = New System.Drawing.Point(118, 105)
        Me.Label9.Name = "Label4"
        Me.Label9.Size = New System.Drawing.Size(101, 20)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "Et le "
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.Tool_Rate)
        Me.Panel1.Location = New System.Drawing.Point(225, 4)
        Me.Panel1.Name = "Panel74"
        Me.Panel1.Size = New System.Drawing.Size(255, 25)
        Me.Panel1.TabIndex = 30
        '
        'Tool_Rate
        '
        Me.Tool_Rate.AutoSize = False
        Me.Tool_Rate.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_Rate.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_RateAdd, Me.Btn_RateDelete})
        Me.Tool_Rate.Location = New System.Drawing.Point(0, 0)
        Me.Tool_Rate.Name = "ToolStrip2"
        Me.Tool_Rate.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_Rate.Size = New System.Drawing.Size(255, 25)
        Me.Tool_Rate.TabIndex = 17
        Me.Tool_Rate.TabStop = True
        '
        'Btn_RateAdd
        '
        Me.Btn_RateAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_RateAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_RateAdd.Name = "ToolStripButton9"
        Me.Btn_RateAdd.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_RateDelete
        '
        Me.Btn_RateDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_RateDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_RateDelete.Name = "ToolStripButton10"
        Me.Btn_RateDelete.Size = New System.Drawing.Size(23, 22)
        '
        'DGV_Rate
        '
        Me.DGV_Rate.AllowUserToAddRows = False
        Me.DGV_Rate.AllowUserToDeleteRows = False
        Me.DGV_Rate.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV_Rate.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_Rate.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DGV_Rate.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_Rate.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGV_Rate_d, Me.DGV_Rate_f_r, Me.DGV_Rate_f_m})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_Rate.DefaultCellStyle = DataGridViewCellStyle2
        Me.DGV_Rate.Location = New System.Drawing.Point(225, 30)
        Me.DGV_Rate.Name = "DataGridView_MoveAccount"
        Me.DGV_Rate.RowHeadersWidth = 21
        Me.DGV_Rate.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_Rate.Size = New System.Drawing.Size(258, 93)
        Me.DGV_Rate.TabIndex = 18
        Me.DGV_Rate.TabStop = False
        Me.DGV_Rate.VirtualMode = True
        '
        'Btn_SimulByPeriod
        '
        Me.Btn_SimulByPeriod.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_SimulByPeriod.AutoEllipsis = True
        Me.Btn_SimulByPeriod.Location = New System.Drawing.Point(225, 127)
        Me.Btn_SimulByPeriod.Name = "Button_MoveAccountCriteria"
        Me.Btn_SimulByPeriod.Size = New System.Drawing.Size(255, 25)
        Me.Btn_SimulByPeriod.TabIndex = 19
        Me.Btn_SimulByPeriod.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Btn_SimulByPeriod.UseVisualStyleBackColor = True
        '
        'CB_Kind
        '
        Me.CB_Kind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Kind.FormattingEnabled = True
        Me.CB_Kind.Location = New System.Drawing.Point(6, 78)
        Me.CB_Kind.MaxDropDownItems = 30
        Me.CB_Kind.Name = "ComboBox_RootType"
        Me.CB_Kind.Size = New System.Drawing.Size(189, 21)
        Me.CB_Kind.TabIndex = 12
        '
        'L_PaymentDate
        '
        Me.L_PaymentDate.AutoEllipsis = True
        Me.L_PaymentDate.Location = New System.Drawing.Point(6, 56)
        Me.L_PaymentDate.Name = "Label1"
        Me.L_PaymentDate.Size = New System.Drawing.Size(213, 20)
        Me.L_PaymentDate.TabIndex = 11
        Me.L_PaymentDate.Text = "Niveaux racines"
        Me.L_PaymentDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_ValuePeriod
        '
        Me.CB_ValuePeriod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_ValuePeriod.FormattingEnabled = True
        Me.CB_ValuePeriod.Location = New System.Drawing.Point(6, 30)
        Me.CB_ValuePeriod.MaxDropDownItems = 30
        Me.CB_ValuePeriod.Name = "ComboBox3"
        Me.CB_ValuePeriod.Size = New System.Drawing.Size(189, 21)
        Me.CB_ValuePeriod.TabIndex = 10
        '
        'Label11
        '
        Me.Label11.AutoEllipsis = True
        Me.Label11.Location = New System.Drawing.Point(6, 8)
        Me.Label11.Name = "Label33"
        Me.Label11.Size = New System.Drawing.Size(213, 20)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "Type :"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RB_ToTerm)
        Me.GroupBox1.Controls.Add(Me.RB_ByPeriod)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(14, 6, 6, 3)
        Me.GroupBox1.Size = New System.Drawing.Size(493, 73)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Options d'extraction"
        '
        'RB_ToTerm
        '
        Me.RB_ToTerm.AutoEllipsis = True
        Me.RB_ToTerm.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.RB_ToTerm.Location = New System.Drawing.Point(14, 44)
        Me.RB_ToTerm.Name = "RadioButton_IsRangeCanMovedAccounts"
        Me.RB_ToTerm.Size = New System.Drawing.Size(473, 26)
        Me.RB_ToTerm.TabIndex = 1
        Me.RB_ToTerm.TabStop = True
        Me.RB_ToTerm.Text = "Extraire seulement les comptes qui sont autoriser à l'extraction "
        '
        'RB_ByPeriod
        '
        Me.RB_ByPeriod.AutoEllipsis = True
        Me.RB_ByPeriod.Dock = System.Windows.Forms.DockStyle.Top
        Me.RB_ByPeriod.Location = New System.Drawing.Point(14, 19)
        Me.RB_ByPeriod.Name = "RadioButton_IsRangeCanNotMovedAccounts"
        Me.RB_ByPeriod.Size = New System.Drawing.Size(473, 23)
        Me.RB_ByPeriod.TabIndex = 2
        Me.RB_ByPeriod.TabStop = True
        Me.RB_ByPeriod.Text = "Extraire seulement les comptes qui seront désactiver"
        '
        'Btn_Currency
        '
        Me.Btn_Currency.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Currency.Location = New System.Drawing.Point(447, 32)
        Me.Btn_Currency.Name = "Button_MoveFrom"
        Me.Btn_Currency.Size = New System.Drawing.Size(24, 23)
        Me.Btn_Currency.TabIndex = 5
        Me.Btn_Currency.TabStop = False
        Me.Btn_Currency.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoEllipsis = True
        Me.Label12.Location = New System.Drawing.Point(3, 92)
        Me.Label12.Name = "Label9"
        Me.Label12.Size = New System.Drawing.Size(226, 20)
        Me.Label12.TabIndex = 11
        Me.Label12.Text = "Inclure les sous-comptes "
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_Archived
        '
        Me.CB_Archived.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_Archived.AutoEllipsis = True
        Me.CB_Archived.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_Archived.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CB_Archived.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_Archived.Location = New System.Drawing.Point(1, 360)
        Me.CB_Archived.Name = "CheckBox_MoveAccount_Subtree"
        Me.CB_Archived.Size = New System.Drawing.Size(467, 24)
        Me.CB_Archived.TabIndex = 30
        Me.CB_Archived.Text = "Extraire toute la hiérarchie du compte"
        Me.CB_Archived.UseVisualStyleBackColor = True
        '
        'TB_Account
        '
        Me.TB_Account.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Account.Location = New System.Drawing.Point(231, 3)
        Me.TB_Account.MaxLength = 40
        Me.TB_Account.Name = "TextBox_FromAccount"
        Me.TB_Account.Size = New System.Drawing.Size(265, 20)
        Me.TB_Account.TabIndex = 2
        '
        'CB_PaymentDate
        '
        Me.CB_PaymentDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_PaymentDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_PaymentDate.FormattingEnabled = True
        Me.CB_PaymentDate.Location = New System.Drawing.Point(231, 93)
        Me.CB_PaymentDate.Name = "ComboBox_MoveAccount_Account"
        Me.CB_PaymentDate.Size = New System.Drawing.Size(187, 21)
        Me.CB_PaymentDate.TabIndex = 12
        '
        'CB_Currency
        '
        Me.CB_Currency.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_Currency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Currency.FormattingEnabled = True
        Me.CB_Currency.Location = New System.Drawing.Point(231, 33)
        Me.CB_Currency.MaxDropDownItems = 30
        Me.CB_Currency.Name = "ComboBox_MoveAccount_ToType"
        Me.CB_Currency.Size = New System.Drawing.Size(187, 21)
        Me.CB_Currency.TabIndex = 4
        '
        'L_Currency
        '
        Me.L_Currency.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Currency.AutoEllipsis = True
        Me.L_Currency.Location = New System.Drawing.Point(3, 32)
        Me.L_Currency.Name = "Label11"
        Me.L_Currency.Size = New System.Drawing.Size(226, 20)
        Me.L_Currency.TabIndex = 3
        Me.L_Currency.Text = "Transférer hiérarchie du niveau :"
        Me.L_Currency.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L_Account
        '
        Me.L_Account.AutoEllipsis = True
        Me.L_Account.Location = New System.Drawing.Point(3, 2)
        Me.L_Account.Name = "Label6"
        Me.L_Account.Size = New System.Drawing.Size(226, 20)
        Me.L_Account.TabIndex = 1
        Me.L_Account.Text = "Associer les hiérarchie du compte"
        Me.L_Account.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TP_Property
        '
        Me.TP_Property.Controls.Add(Me.CB_Notification)
        Me.TP_Property.Controls.Add(Me.TB_Notes)
        Me.TP_Property.Controls.Add(Me.Label15)
        Me.TP_Property.Controls.Add(Me.Label16)
        Me.TP_Property.Controls.Add(Me.TB_Bank)
        Me.TP_Property.Controls.Add(Me.L_IBAN)
        Me.TP_Property.Controls.Add(Me.MTB_IBAN)
        Me.TP_Property.Controls.Add(Me.L_BIC)
        Me.TP_Property.Controls.Add(Me.TB_BIC)
        Me.TP_Property.Controls.Add(Me.Label19)
        Me.TP_Property.Controls.Add(Me.TLP_Alert)
        Me.HelpProvider1.SetHelpKeyword(Me.TP_Property, Global.SelectAccount.My.Resources.Ressource_GesFine.R00341)
        Me.HelpProvider1.SetHelpNavigator(Me.TP_Property, System.Windows.Forms.HelpNavigator.TopicId)
        Me.TP_Property.Location = New System.Drawing.Point(4, 5)
        Me.TP_Property.Name = "Recherche"
        Me.TP_Property.Padding = New System.Windows.Forms.Padding(3)
        Me.HelpProvider1.SetShowHelp(Me.TP_Property, True)
        Me.TP_Property.Size = New System.Drawing.Size(501, 388)
        Me.TP_Property.TabIndex = 1
        Me.TP_Property.Text = "Informations"
        Me.TP_Property.UseVisualStyleBackColor = True
        '
        'CB_Notification
        '
        Me.CB_Notification.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_Notification.AutoEllipsis = True
        Me.CB_Notification.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CB_Notification.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CB_Notification.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_Notification.Location = New System.Drawing.Point(45, 58)
        Me.CB_Notification.Name = "CheckBox_Information_HideRewindStatements"
        Me.CB_Notification.Size = New System.Drawing.Size(411, 21)
        Me.CB_Notification.TabIndex = 15
        Me.CB_Notification.Text = "Afficher seulement les comptes contenant ce code dans son historique"
        '
        'TB_Notes
        '
        Me.TB_Notes.AcceptsReturn = True
        Me.TB_Notes.AcceptsTab = True
        Me.TB_Notes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Notes.Location = New System.Drawing.Point(3, 264)
        Me.TB_Notes.Multiline = True
        Me.TB_Notes.Name = "TextBox_Information_Notes"
        Me.TB_Notes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TB_Notes.Size = New System.Drawing.Size(495, 121)
        Me.TB_Notes.TabIndex = 23
        Me.TB_Notes.TabStop = False
        '
        'Label15
        '
        Me.Label15.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoEllipsis = True
        Me.Label15.Location = New System.Drawing.Point(3, 241)
        Me.Label15.Name = "Label38"
        Me.Label15.Size = New System.Drawing.Size(495, 20)
        Me.Label15.TabIndex = 22
        Me.Label15.Text = "Notes :"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.AutoEllipsis = True
        Me.Label16.Location = New System.Drawing.Point(3, 96)
        Me.Label16.Name = "Label37"
        Me.Label16.Size = New System.Drawing.Size(492, 20)
        Me.Label16.TabIndex = 16
        Me.Label16.Text = "Nom :"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Bank
        '
        Me.TB_Bank.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_Bank.Location = New System.Drawing.Point(3, 118)
        Me.TB_Bank.MaxLength = 50
        Me.TB_Bank.Name = "TextBox_Information_Name"
        Me.TB_Bank.Size = New System.Drawing.Size(495, 20)
        Me.TB_Bank.TabIndex = 17
        '
        'L_IBAN
        '
        Me.L_IBAN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_IBAN.AutoEllipsis = True
        Me.L_IBAN.Location = New System.Drawing.Point(46, 144)
        Me.L_IBAN.Name = "Label36"
        Me.L_IBAN.Size = New System.Drawing.Size(380, 20)
        Me.L_IBAN.TabIndex = 18
        Me.L_IBAN.Text = "Code comptable :"
        Me.L_IBAN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MTB_IBAN
        '
        Me.MTB_IBAN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MTB_IBAN.Culture = New System.Globalization.CultureInfo("")
        Me.MTB_IBAN.Location = New System.Drawing.Point(46, 166)
        Me.MTB_IBAN.Mask = "L"
        Me.MTB_IBAN.Name = "MaskedTextBox_Information_Code"
        Me.MTB_IBAN.Size = New System.Drawing.Size(380, 20)
        Me.MTB_IBAN.TabIndex = 19
        '
        'L_BIC
        '
        Me.L_BIC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_BIC.AutoEllipsis = True
        Me.L_BIC.Location = New System.Drawing.Point(46, 192)
        Me.L_BIC.Name = "Label39"
        Me.L_BIC.Size = New System.Drawing.Size(380, 20)
        Me.L_BIC.TabIndex = 20
        Me.L_BIC.Text = "Toujours ois la balance est :"
        Me.L_BIC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_BIC
        '
        Me.TB_BIC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_BIC.Location = New System.Drawing.Point(46, 214)
        Me.TB_BIC.MaxLength = 50
        Me.TB_BIC.Name = "TextBox_Information_AccountBalanceTriggerPrevention_TriggerValue"
        Me.TB_BIC.Size = New System.Drawing.Size(380, 20)
        Me.TB_BIC.TabIndex = 21
        '
        'Label19
        '
        Me.Label19.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label19.AutoEllipsis = True
        Me.Label19.Location = New System.Drawing.Point(3, 3)
        Me.Label19.Name = "Label40"
        Me.Label19.Size = New System.Drawing.Size(495, 20)
        Me.Label19.TabIndex = 1
        Me.Label19.Text = "Prévention contre la volatilité du solde :"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TLP_Alert
        '
        Me.TLP_Alert.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TLP_Alert.ColumnCount = 13
        Me.TLP_Alert.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TLP_Alert.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TLP_Alert.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 95.0!))
        Me.TLP_Alert.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TLP_Alert.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TLP_Alert.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TLP_Alert.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 95.0!))
        Me.TLP_Alert.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TLP_Alert.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TLP_Alert.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TLP_Alert.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 95.0!))
        Me.TLP_Alert.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TLP_Alert.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 89.0!))
        Me.TLP_Alert.Controls.Add(Me.NUD_Alert2, 6, 0)
        Me.TLP_Alert.Controls.Add(Me.L_Alert3, 5, 0)
        Me.TLP_Alert.Controls.Add(Me.L_Alert2, 3, 0)
        Me.TLP_Alert.Controls.Add(Me.L_Alert1, 1, 0)
        Me.TLP_Alert.Controls.Add(Me.PB_Med2, 8, 0)
        Me.TLP_Alert.Controls.Add(Me.PB_Med1, 4, 0)
        Me.TLP_Alert.Controls.Add(Me.PB_Inf, 0, 0)
        Me.TLP_Alert.Controls.Add(Me.L_Alert4, 7, 0)
        Me.TLP_Alert.Controls.Add(Me.NUD_Alert1, 2, 0)
        Me.TLP_Alert.Controls.Add(Me.L_Alert5, 9, 0)
        Me.TLP_Alert.Controls.Add(Me.NUD_Alert3, 10, 0)
        Me.TLP_Alert.Controls.Add(Me.L_Alert6, 11, 0)
        Me.TLP_Alert.Controls.Add(Me.PB_Sup, 12, 0)
        Me.TLP_Alert.Location = New System.Drawing.Point(6, 27)
        Me.TLP_Alert.Name = "TableLayoutPanel2"
        Me.TLP_Alert.RowCount = 1
        Me.TLP_Alert.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TLP_Alert.Size = New System.Drawing.Size(489, 22)
        Me.TLP_Alert.TabIndex = 0
        '
        'NUD_Alert2
        '
        Me.NUD_Alert2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NUD_Alert2.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NUD_Alert2.Location = New System.Drawing.Point(195, 0)
        Me.NUD_Alert2.Margin = New System.Windows.Forms.Padding(0)
        Me.NUD_Alert2.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.NUD_Alert2.Minimum = New Decimal(New Integer() {1000000, 0, 0, -2147483648})
        Me.NUD_Alert2.Name = "NumericUpDown_Information_AccountBalancePartiallyNegativeGreenTarget"
        Me.NUD_Alert2.Size = New System.Drawing.Size(95, 20)
        Me.NUD_Alert2.TabIndex = 8
        Me.NUD_Alert2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NUD_Alert2.ThousandsSeparator = True
        '
        'L_Alert3
        '
        Me.L_Alert3.AutoSize = True
        Me.L_Alert3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.L_Alert3.Location = New System.Drawing.Point(178, 0)
        Me.L_Alert3.Name = "Label41"
        Me.L_Alert3.Size = New System.Drawing.Size(14, 22)
        Me.L_Alert3.TabIndex = 7
        Me.L_Alert3.Text = "-"
        Me.L_Alert3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'L_Alert2
        '
        Me.L_Alert2.AutoSize = True
        Me.L_Alert2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.L_Alert2.Location = New System.Drawing.Point(138, 0)
        Me.L_Alert2.Name = "Label42"
        Me.L_Alert2.Size = New System.Drawing.Size(14, 22)
        Me.L_Alert2.TabIndex = 5
        Me.L_Alert2.Text = "-"
        Me.L_Alert2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'L_Alert1
        '
        Me.L_Alert1.AutoSize = True
        Me.L_Alert1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.L_Alert1.Location = New System.Drawing.Point(23, 0)
        Me.L_Alert1.Name = "Label43"
        Me.L_Alert1.Size = New System.Drawing.Size(14, 22)
        Me.L_Alert1.TabIndex = 3
        Me.L_Alert1.Text = "-"
        Me.L_Alert1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PB_Med2
        '
        Me.PB_Med2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PB_Med2.Location = New System.Drawing.Point(313, 3)
        Me.PB_Med2.Name = "PictureBox_Information_AccountBalanceTotallyNegativeIcon"
        Me.PB_Med2.Size = New System.Drawing.Size(14, 16)
        Me.PB_Med2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PB_Med2.TabIndex = 0
        Me.PB_Med2.TabStop = False
        '
        'PB_Med1
        '
        Me.PB_Med1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PB_Med1.Location = New System.Drawing.Point(158, 3)
        Me.PB_Med1.Name = "PictureBox_Information_AccountBalancePartiallyNegativeIcon"
        Me.PB_Med1.Size = New System.Drawing.Size(14, 16)
        Me.PB_Med1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PB_Med1.TabIndex = 1
        Me.PB_Med1.TabStop = False
        '
        'PB_Inf
        '
        Me.PB_Inf.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PB_Inf.Location = New System.Drawing.Point(3, 3)
        Me.PB_Inf.Name = "PictureBox_Information_AccountBalanceTotallyPositiveIcon"
        Me.PB_Inf.Size = New System.Drawing.Size(14, 16)
        Me.PB_Inf.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PB_Inf.TabIndex = 2
        Me.PB_Inf.TabStop = False
        '
        'L_Alert4
        '
        Me.L_Alert4.AutoSize = True
        Me.L_Alert4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.L_Alert4.Location = New System.Drawing.Point(293, 0)
        Me.L_Alert4.Name = "Label44"
        Me.L_Alert4.Size = New System.Drawing.Size(14, 22)
        Me.L_Alert4.TabIndex = 9
        Me.L_Alert4.Text = "-"
        Me.L_Alert4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NUD_Alert1
        '
        Me.NUD_Alert1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NUD_Alert1.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NUD_Alert1.Location = New System.Drawing.Point(40, 0)
        Me.NUD_Alert1.Margin = New System.Windows.Forms.Padding(0)
        Me.NUD_Alert1.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.NUD_Alert1.Minimum = New Decimal(New Integer() {1000000, 0, 0, -2147483648})
        Me.NUD_Alert1.Name = "NumericUpDown_Information_AccountBalanceTotallyPositiveGreenTarget"
        Me.NUD_Alert1.Size = New System.Drawing.Size(95, 20)
        Me.NUD_Alert1.TabIndex = 4
        Me.NUD_Alert1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NUD_Alert1.ThousandsSeparator = True
        '
        'L_Alert5
        '
        Me.L_Alert5.AutoSize = True
        Me.L_Alert5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.L_Alert5.Location = New System.Drawing.Point(333, 0)
        Me.L_Alert5.Name = "Label45"
        Me.L_Alert5.Size = New System.Drawing.Size(14, 22)
        Me.L_Alert5.TabIndex = 11
        Me.L_Alert5.Text = "-"
        Me.L_Alert5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NUD_Alert3
        '
        Me.NUD_Alert3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NUD_Alert3.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NUD_Alert3.Location = New System.Drawing.Point(350, 0)
        Me.NUD_Alert3.Margin = New System.Windows.Forms.Padding(0)
        Me.NUD_Alert3.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.NUD_Alert3.Minimum = New Decimal(New Integer() {1000000, 0, 0, -2147483648})
        Me.NUD_Alert3.Name = "NumericUpDown_Information_AccountBalanceTotallyNegativeRedTarget"
        Me.NUD_Alert3.Size = New System.Drawing.Size(95, 20)
        Me.NUD_Alert3.TabIndex = 12
        Me.NUD_Alert3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NUD_Alert3.ThousandsSeparator = True
        '
        'L_Alert6
        '
        Me.L_Alert6.AutoSize = True
        Me.L_Alert6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.L_Alert6.Location = New System.Drawing.Point(448, 0)
        Me.L_Alert6.Name = "Label46"
        Me.L_Alert6.Size = New System.Drawing.Size(14, 22)
        Me.L_Alert6.TabIndex = 13
        Me.L_Alert6.Text = "-"
        Me.L_Alert6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PB_Sup
        '
        Me.PB_Sup.Dock = System.Windows.Forms.DockStyle.Left
        Me.PB_Sup.Location = New System.Drawing.Point(468, 3)
        Me.PB_Sup.Name = "PictureBox1"
        Me.PB_Sup.Size = New System.Drawing.Size(14, 16)
        Me.PB_Sup.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PB_Sup.TabIndex = 19
        Me.PB_Sup.TabStop = False
        '
        'TP_Transaction
        '
        Me.TP_Transaction.Controls.Add(Me.CB_CheckPointed)
        Me.TP_Transaction.Controls.Add(Me.L_Locking)
        Me.TP_Transaction.Controls.Add(Me.CB_CheckDate)
        Me.TP_Transaction.Controls.Add(Me.L_CheckDate)
        Me.TP_Transaction.Controls.Add(Me.Label10)
        Me.TP_Transaction.Controls.Add(Me.CB_AddLine)
        Me.TP_Transaction.Controls.Add(Me.CB_CheckBalance)
        Me.TP_Transaction.Controls.Add(Me.Label13)
        Me.TP_Transaction.Controls.Add(Me.Label14)
        Me.TP_Transaction.Controls.Add(Me.NUD_NbMonthToDisplayDate)
        Me.HelpProvider1.SetHelpKeyword(Me.TP_Transaction, Global.SelectAccount.My.Resources.Ressource_GesFine.R00334)
        Me.HelpProvider1.SetHelpNavigator(Me.TP_Transaction, System.Windows.Forms.HelpNavigator.TopicId)
        Me.TP_Transaction.Location = New System.Drawing.Point(4, 5)
        Me.TP_Transaction.Name = "TabPage_History"
        Me.TP_Transaction.Padding = New System.Windows.Forms.Padding(3)
        Me.HelpProvider1.SetShowHelp(Me.TP_Transaction, True)
        Me.TP_Transaction.Size = New System.Drawing.Size(501, 388)
        Me.TP_Transaction.TabIndex = 4
        Me.TP_Transaction.Text = "TabPage_History"
        Me.TP_Transaction.UseVisualStyleBackColor = True
        '
        'CB_CheckPointed
        '
        Me.CB_CheckPointed.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_CheckPointed.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.CB_CheckPointed.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CB_CheckPointed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_CheckPointed.Location = New System.Drawing.Point(3, 284)
        Me.CB_CheckPointed.Name = "CheckBox_ShowAccountCodeHistoty"
        Me.CB_CheckPointed.Size = New System.Drawing.Size(492, 42)
        Me.CB_CheckPointed.TabIndex = 18
        Me.CB_CheckPointed.Text = "Afficher seulement les comptes contenant ce code dans son historique"
        Me.CB_CheckPointed.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'L_Locking
        '
        Me.L_Locking.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_Locking.AutoEllipsis = True
        Me.L_Locking.Location = New System.Drawing.Point(4, 85)
        Me.L_Locking.Name = "Label25"
        Me.L_Locking.Size = New System.Drawing.Size(492, 20)
        Me.L_Locking.TabIndex = 13
        Me.L_Locking.Text = "Niveau de la racine :"
        Me.L_Locking.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_CheckDate
        '
        Me.CB_CheckDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_CheckDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_CheckDate.FormattingEnabled = True
        Me.CB_CheckDate.Location = New System.Drawing.Point(6, 182)
        Me.CB_CheckDate.Name = "ComboBox_History_Level"
        Me.CB_CheckDate.Size = New System.Drawing.Size(489, 21)
        Me.CB_CheckDate.TabIndex = 15
        '
        'L_CheckDate
        '
        Me.L_CheckDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.L_CheckDate.AutoEllipsis = True
        Me.L_CheckDate.Location = New System.Drawing.Point(3, 110)
        Me.L_CheckDate.Name = "Label27"
        Me.L_CheckDate.Size = New System.Drawing.Size(492, 71)
        Me.L_CheckDate.TabIndex = 14
        Me.L_CheckDate.Text = "Niveau :"
        '
        'Label10
        '
        Me.Label10.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoEllipsis = True
        Me.Label10.Location = New System.Drawing.Point(3, 214)
        Me.Label10.Name = "Label26"
        Me.Label10.Size = New System.Drawing.Size(492, 20)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Dont succède :"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CB_AddLine
        '
        Me.CB_AddLine.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_AddLine.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.CB_AddLine.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CB_AddLine.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_AddLine.Location = New System.Drawing.Point(3, 329)
        Me.CB_AddLine.Name = "NumericUpDown_History_Level"
        Me.CB_AddLine.Size = New System.Drawing.Size(492, 42)
        Me.CB_AddLine.TabIndex = 19
        Me.CB_AddLine.Text = "Afficher seulement les comptes concernés par cet niveau dans son historique"
        Me.CB_AddLine.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'CB_CheckBalance
        '
        Me.CB_CheckBalance.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CB_CheckBalance.CheckAlign = System.Drawing.ContentAlignment.TopRight
        Me.CB_CheckBalance.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CB_CheckBalance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CB_CheckBalance.Location = New System.Drawing.Point(3, 239)
        Me.CB_CheckBalance.Name = "Button_History_Search"
        Me.CB_CheckBalance.Size = New System.Drawing.Size(492, 42)
        Me.CB_CheckBalance.TabIndex = 17
        Me.CB_CheckBalance.Text = "Afficher seulement les comptes contenant duquel des codes suivant de son historiqu" & _
            "e"
        Me.CB_CheckBalance.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'Label13
        '
        Me.Label13.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoEllipsis = True
        Me.Label13.Location = New System.Drawing.Point(3, 3)
        Me.Label13.Name = "Label24"
        Me.Label13.Size = New System.Drawing.Size(495, 20)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "Rechercher dans l'historique :"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoEllipsis = True
        Me.Label14.Location = New System.Drawing.Point(3, 28)
        Me.Label14.Name = "Label29"
        Me.Label14.Size = New System.Drawing.Size(420, 53)
        Me.Label14.TabIndex = 11
        Me.Label14.Text = "Seuls inclure les évènements entre cette date, et "
        '
        'NUD_NbMonthToDisplayDate
        '
        Me.NUD_NbMonthToDisplayDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_NbMonthToDisplayDate.Location = New System.Drawing.Point(429, 29)
        Me.NUD_NbMonthToDisplayDate.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NUD_NbMonthToDisplayDate.Name = "DateTimePicker3"
        Me.NUD_NbMonthToDisplayDate.Size = New System.Drawing.Size(66, 20)
        Me.NUD_NbMonthToDisplayDate.TabIndex = 12
        Me.NUD_NbMonthToDisplayDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TP_Doc
        '
        Me.TP_Doc.Controls.Add(Me.Label17)
        Me.TP_Doc.Controls.Add(Me.Label18)
        Me.TP_Doc.Controls.Add(Me.TB_DocCurrentDirectory)
        Me.TP_Doc.Controls.Add(Me.Label20)
        Me.TP_Doc.Controls.Add(Me.B_DocCurrentDirectory)
        Me.TP_Doc.Controls.Add(Me.Label22)
        Me.HelpProvider1.SetHelpKeyword(Me.TP_Doc, Global.SelectAccount.My.Resources.Ressource_GesFine.R00397)
        Me.HelpProvider1.SetHelpNavigator(Me.TP_Doc, System.Windows.Forms.HelpNavigator.TopicId)
        Me.TP_Doc.Location = New System.Drawing.Point(4, 5)
        Me.TP_Doc.Name = "TabPage_Limits"
        Me.TP_Doc.Padding = New System.Windows.Forms.Padding(3)
        Me.HelpProvider1.SetShowHelp(Me.TP_Doc, True)
        Me.TP_Doc.Size = New System.Drawing.Size(501, 388)
        Me.TP_Doc.TabIndex = 6
        Me.TP_Doc.Text = "TabPage_Limits"
        Me.TP_Doc.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.AutoEllipsis = True
        Me.Label17.Location = New System.Drawing.Point(3, 78)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(492, 20)
        Me.Label17.TabIndex = 11
        Me.Label17.Text = "Label17"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label18.Location = New System.Drawing.Point(16, 105)
        Me.Label18.Name = "Label50"
        Me.Label18.Size = New System.Drawing.Size(479, 280)
        Me.Label18.TabIndex = 12
        Me.Label18.Text = "Par période indéfinissable. La première ou la dernière transaction délimite la pé" & _
            "riode temporelle."
        '
        'TB_DocCurrentDirectory
        '
        Me.TB_DocCurrentDirectory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_DocCurrentDirectory.BackColor = System.Drawing.SystemColors.Window
        Me.TB_DocCurrentDirectory.Location = New System.Drawing.Point(6, 52)
        Me.TB_DocCurrentDirectory.Name = "TextBox19"
        Me.TB_DocCurrentDirectory.ReadOnly = True
        Me.TB_DocCurrentDirectory.Size = New System.Drawing.Size(459, 20)
        Me.TB_DocCurrentDirectory.TabIndex = 9
        '
        'Label20
        '
        Me.Label20.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label20.AutoEllipsis = True
        Me.Label20.Location = New System.Drawing.Point(3, 28)
        Me.Label20.Name = "Label61"
        Me.Label20.Size = New System.Drawing.Size(492, 20)
        Me.Label20.TabIndex = 8
        Me.Label20.Text = "Fréquentielle transformationnel, dans le temps par intervales. "
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'B_DocCurrentDirectory
        '
        Me.B_DocCurrentDirectory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_DocCurrentDirectory.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.B_DocCurrentDirectory.Location = New System.Drawing.Point(471, 51)
        Me.B_DocCurrentDirectory.Name = "Button21"
        Me.B_DocCurrentDirectory.Size = New System.Drawing.Size(24, 23)
        Me.B_DocCurrentDirectory.TabIndex = 10
        Me.B_DocCurrentDirectory.Text = "Button21"
        Me.B_DocCurrentDirectory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.B_DocCurrentDirectory.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label22.AutoEllipsis = True
        Me.Label22.Location = New System.Drawing.Point(3, 3)
        Me.Label22.Name = "Label49"
        Me.Label22.Size = New System.Drawing.Size(492, 20)
        Me.Label22.TabIndex = 7
        Me.Label22.Text = "Balance dans le temps :"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TP_CB
        '
        Me.TP_CB.Controls.Add(Me.DGV_CB)
        Me.TP_CB.Controls.Add(Me.Tool_CB)
        Me.HelpProvider1.SetHelpKeyword(Me.TP_CB, Global.SelectAccount.My.Resources.Ressource_GesFine.R00339)
        Me.HelpProvider1.SetHelpNavigator(Me.TP_CB, System.Windows.Forms.HelpNavigator.TopicId)
        Me.TP_CB.Location = New System.Drawing.Point(4, 5)
        Me.TP_CB.Name = "TabPage23"
        Me.TP_CB.Padding = New System.Windows.Forms.Padding(3)
        Me.HelpProvider1.SetShowHelp(Me.TP_CB, True)
        Me.TP_CB.Size = New System.Drawing.Size(501, 388)
        Me.TP_CB.TabIndex = 2
        Me.TP_CB.Text = "TabPage23"
        Me.TP_CB.UseVisualStyleBackColor = True
        '
        'DGV_CB
        '
        Me.DGV_CB.AllowUserToAddRows = False
        Me.DGV_CB.AllowUserToDeleteRows = False
        Me.DGV_CB.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_CB.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DGV_CB.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_CB.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGV_CB_a, Me.DGV_CB_f_d, Me.DGV_CB_f_et, Me.DGV_CB_f_dwd, Me.DGV_CB_f_k, Me.DGV_CB_f_df, Me.DGV_CB_f_dd, Me.DGV_CB_id_cb})
        Me.DGV_CB.ContextMenuStrip = Me.ContextMenu_CB
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_CB.DefaultCellStyle = DataGridViewCellStyle4
        Me.DGV_CB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_CB.Location = New System.Drawing.Point(3, 28)
        Me.DGV_CB.Name = "DataGridView_Root"
        Me.DGV_CB.RowHeadersWidth = 21
        Me.DGV_CB.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGV_CB.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_CB.Size = New System.Drawing.Size(495, 357)
        Me.DGV_CB.TabIndex = 0
        Me.DGV_CB.VirtualMode = True
        '
        'Tool_CB
        '
        Me.Tool_CB.AutoSize = False
        Me.Tool_CB.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_CB.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_CBAdd, Me.Btn_CBModify, Me.Btn_CBDown, Me.Btn_CBUp})
        Me.Tool_CB.Location = New System.Drawing.Point(3, 3)
        Me.Tool_CB.Name = "ToolStrip24"
        Me.Tool_CB.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_CB.Size = New System.Drawing.Size(495, 25)
        Me.Tool_CB.TabIndex = 0
        '
        'Btn_CBAdd
        '
        Me.Btn_CBAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_CBAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_CBAdd.Name = "ToolStripButton25"
        Me.Btn_CBAdd.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_CBModify
        '
        Me.Btn_CBModify.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_CBModify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_CBModify.Name = "ToolStripButton26"
        Me.Btn_CBModify.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_CBDown
        '
        Me.Btn_CBDown.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_CBDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_CBDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_CBDown.Name = "ToolStripButton27"
        Me.Btn_CBDown.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_CBUp
        '
        Me.Btn_CBUp.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Btn_CBUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_CBUp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_CBUp.Name = "ToolStripButton28"
        Me.Btn_CBUp.Size = New System.Drawing.Size(23, 22)
        '
        'TP_Holder
        '
        Me.TP_Holder.Controls.Add(Me.TV_Holder)
        Me.TP_Holder.Controls.Add(Me.Tool_Holder)
        Me.HelpProvider1.SetHelpKeyword(Me.TP_Holder, "TabPage30")
        Me.HelpProvider1.SetHelpNavigator(Me.TP_Holder, System.Windows.Forms.HelpNavigator.TopicId)
        Me.TP_Holder.Location = New System.Drawing.Point(4, 5)
        Me.TP_Holder.Name = "TabPage30"
        Me.TP_Holder.Padding = New System.Windows.Forms.Padding(3)
        Me.HelpProvider1.SetShowHelp(Me.TP_Holder, True)
        Me.TP_Holder.Size = New System.Drawing.Size(501, 388)
        Me.TP_Holder.TabIndex = 3
        Me.TP_Holder.Text = "TabPage30"
        Me.TP_Holder.UseVisualStyleBackColor = True
        '
        'Tool_Holder
        '
        Me.Tool_Holder.AutoSize = False
        Me.Tool_Holder.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_Holder.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSL_Associate, Me.Btn_HolderAssociate, Me.Btn_HolderDelete})
        Me.Tool_Holder.Location = New System.Drawing.Point(3, 3)
        Me.Tool_Holder.Name = "ToolStrip3"
        Me.Tool_Holder.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_Holder.Size = New System.Drawing.Size(495, 25)
        Me.Tool_Holder.TabIndex = 1
        '
        'TSL_Associate
        '
        Me.TSL_Associate.Name = "Label31"
        Me.TSL_Associate.Size = New System.Drawing.Size(68, 22)
        Me.TSL_Associate.Text = "Restaurer :"
        '
        'Btn_HolderAssociate
        '
        Me.Btn_HolderAssociate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_HolderAssociate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_HolderAssociate.Name = "ToolStripButton11"
        Me.Btn_HolderAssociate.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_HolderDelete
        '
        Me.Btn_HolderDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_HolderDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_HolderDelete.Name = "ToolStripButton12"
        Me.Btn_HolderDelete.Size = New System.Drawing.Size(23, 22)
        '
        'TP_Advanced
        '
        Me.TP_Advanced.Controls.Add(Me.TB_RefMask)
        Me.TP_Advanced.Controls.Add(Me.Label72)
        Me.TP_Advanced.Controls.Add(Me.Label73)
        Me.TP_Advanced.Controls.Add(Me.Label36)
        Me.TP_Advanced.Controls.Add(Me.NUD_NbDecimalDisplay)
        Me.TP_Advanced.Controls.Add(Me.Label38)
        Me.TP_Advanced.Controls.Add(Me.Label39)
        Me.TP_Advanced.Controls.Add(Me.NUD_NbDecimalMax)
        Me.HelpProvider1.SetHelpKeyword(Me.TP_Advanced, "TabPage35")
        Me.HelpProvider1.SetHelpNavigator(Me.TP_Advanced, System.Windows.Forms.HelpNavigator.TopicId)
        Me.TP_Advanced.Location = New System.Drawing.Point(4, 5)
        Me.TP_Advanced.Name = "TabPage35"
        Me.TP_Advanced.Padding = New System.Windows.Forms.Padding(3)
        Me.HelpProvider1.SetShowHelp(Me.TP_Advanced, True)
        Me.TP_Advanced.Size = New System.Drawing.Size(501, 388)
        Me.TP_Advanced.TabIndex = 5
        Me.TP_Advanced.Text = "TabPage35"
        Me.TP_Advanced.UseVisualStyleBackColor = True
        '
        'TB_RefMask
        '
        Me.TB_RefMask.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TB_RefMask.Location = New System.Drawing.Point(312, 122)
        Me.TB_RefMask.MaxLength = 20
        Me.TB_RefMask.Name = "TextBox71"
        Me.TB_RefMask.Size = New System.Drawing.Size(183, 20)
        Me.TB_RefMask.TabIndex = 8
        Me.TB_RefMask.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label72
        '
        Me.Label72.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label72.AutoEllipsis = True
        Me.Label72.Location = New System.Drawing.Point(3, 121)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(303, 20)
        Me.Label72.TabIndex = 7
        Me.Label72.Text = "Saisie de valeur"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label73
        '
        Me.Label73.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label73.AutoEllipsis = True
        Me.Label73.Location = New System.Drawing.Point(3, 95)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(492, 20)
        Me.Label73.TabIndex = 6
        Me.Label73.Text = "Label73"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label36
        '
        Me.Label36.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label36.AutoEllipsis = True
        Me.Label36.Location = New System.Drawing.Point(3, 57)
        Me.Label36.Name = "Label28"
        Me.Label36.Size = New System.Drawing.Size(421, 20)
        Me.Label36.TabIndex = 4
        Me.Label36.Text = "Seuls inclure les évènements acienne que"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_NbDecimalDisplay
        '
        Me.NUD_NbDecimalDisplay.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_NbDecimalDisplay.Location = New System.Drawing.Point(430, 57)
        Me.NUD_NbDecimalDisplay.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.NUD_NbDecimalDisplay.Name = "NumericUpDown_History_Number"
        Me.NUD_NbDecimalDisplay.Size = New System.Drawing.Size(66, 20)
        Me.NUD_NbDecimalDisplay.TabIndex = 5
        Me.NUD_NbDecimalDisplay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NUD_NbDecimalDisplay.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label38
        '
        Me.Label38.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label38.AutoEllipsis = True
        Me.Label38.Location = New System.Drawing.Point(3, 3)
        Me.Label38.Name = "Label47"
        Me.Label38.Size = New System.Drawing.Size(492, 20)
        Me.Label38.TabIndex = 1
        Me.Label38.Text = "Seulement les autorisations de saisi avec un nombre maximale de chiffres :"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label39
        '
        Me.Label39.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label39.AutoEllipsis = True
        Me.Label39.Location = New System.Drawing.Point(3, 29)
        Me.Label39.Name = "Label48"
        Me.Label39.Size = New System.Drawing.Size(421, 20)
        Me.Label39.TabIndex = 2
        Me.Label39.Text = "Saisie de valeur"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_NbDecimalMax
        '
        Me.NUD_NbDecimalMax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NUD_NbDecimalMax.Location = New System.Drawing.Point(430, 29)
        Me.NUD_NbDecimalMax.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.NUD_NbDecimalMax.Name = "NumericUpDown_Information_MaxDigits"
        Me.NUD_NbDecimalMax.Size = New System.Drawing.Size(66, 20)
        Me.NUD_NbDecimalMax.TabIndex = 3
        Me.NUD_NbDecimalMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NUD_NbDecimalMax.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'TP_Cheque
        '
        Me.TP_Cheque.Controls.Add(Me.DGV_CheckBook)
        Me.TP_Cheque.Controls.Add(Me.Tool_Cheque)
        Me.HelpProvider1.SetHelpKeyword(Me.TP_Cheque, Global.SelectAccount.My.Resources.Ressource_GesFine.R00342)
        Me.HelpProvider1.SetHelpNavigator(Me.TP_Cheque, System.Windows.Forms.HelpNavigator.TopicId)
        Me.TP_Cheque.Location = New System.Drawing.Point(4, 5)
        Me.TP_Cheque.Name = "TabPage_Options"
        Me.TP_Cheque.Padding = New System.Windows.Forms.Padding(3)
        Me.HelpProvider1.SetShowHelp(Me.TP_Cheque, True)
        Me.TP_Cheque.Size = New System.Drawing.Size(501, 388)
        Me.TP_Cheque.TabIndex = 7
        Me.TP_Cheque.Text = "TabPage_Options"
        Me.TP_Cheque.UseVisualStyleBackColor = True
        '
        'DGV_CheckBook
        '
        Me.DGV_CheckBook.AllowUserToAddRows = False
        Me.DGV_CheckBook.AllowUserToDeleteRows = False
        Me.DGV_CheckBook.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_CheckBook.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.DGV_CheckBook.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_CheckBook.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGV_Cheque_a, Me.DGV_Cheque_d_r, Me.DGV_Cheque_f_d, Me.DGV_Cheque_f_b, Me.DGV_Cheque_f_e, Me.DGV_Cheque_id_a, Me.DGV_Cheque_id_ch})
        Me.DGV_CheckBook.ContextMenuStrip = Me.ContextMenu_Cheque
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_CheckBook.DefaultCellStyle = DataGridViewCellStyle6
        Me.DGV_CheckBook.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_CheckBook.Location = New System.Drawing.Point(3, 28)
        Me.DGV_CheckBook.Name = "DataGridView_Filter_Result"
        Me.DGV_CheckBook.RowHeadersWidth = 21
        Me.DGV_CheckBook.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGV_CheckBook.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_CheckBook.Size = New System.Drawing.Size(495, 357)
        Me.DGV_CheckBook.TabIndex = 0
        '
        'DGV_Cheque_a
        '
        Me.DGV_Cheque_a.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.DGV_Cheque_a.HeaderText = "Solde de fin exercice"
        Me.DGV_Cheque_a.Name = "Solde de fin exercice"
        Me.DGV_Cheque_a.Width = 91
        '
        'ContextMenu_Cheque
        '
        Me.ContextMenu_Cheque.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_ChequeModify, Me.ToolStripSeparator57, Me.TSMI_ChequeAdd, Me.TSMI_ChequeDelete})
        Me.ContextMenu_Cheque.Name = "ContextMenuStrip_AccountView_Result"
        Me.ContextMenu_Cheque.Size = New System.Drawing.Size(252, 76)
        '
        'TSMI_ChequeModify
        '
        Me.TSMI_ChequeModify.Name = "ToolStripMenuItem_GotAccount"
        Me.TSMI_ChequeModify.Size = New System.Drawing.Size(251, 22)
        Me.TSMI_ChequeModify.Text = "Aller au compte "
        '
        'ToolStripSeparator57
        '
        Me.ToolStripSeparator57.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator57.Size = New System.Drawing.Size(248, 6)
        '
        'TSMI_ChequeAdd
        '
        Me.TSMI_ChequeAdd.Name = "ToolStripMenuItem_DeleteRecentVisitedAccount"
        Me.TSMI_ChequeAdd.Size = New System.Drawing.Size(251, 22)
        Me.TSMI_ChequeAdd.Text = "Supprimer l'entrée de cette liste"
        '
        'TSMI_ChequeDelete
        '
        Me.TSMI_ChequeDelete.Name = "ToolStripMenuItem_DeleteAllRecentVisitedAccount"
        Me.TSMI_ChequeDelete.Size = New System.Drawing.Size(251, 22)
        Me.TSMI_ChequeDelete.Text = "Vider la liste tout entier"
        '
        'Tool_Cheque
        '
        Me.Tool_Cheque.AutoSize = False
        Me.Tool_Cheque.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Tool_Cheque.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btn_ChequeAdd, Me.Btn_ChequeModify})
        Me.Tool_Cheque.Location = New System.Drawing.Point(3, 3)
        Me.Tool_Cheque.Name = "ToolStrip1"
        Me.Tool_Cheque.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.Tool_Cheque.Size = New System.Drawing.Size(495, 25)
        Me.Tool_Cheque.TabIndex = 0
        '
        'Btn_ChequeAdd
        '
        Me.Btn_ChequeAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_ChequeAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_ChequeAdd.Name = "ToolStripButton6"
        Me.Btn_ChequeAdd.Size = New System.Drawing.Size(23, 22)
        '
        'Btn_ChequeModify
        '
        Me.Btn_ChequeModify.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.Btn_ChequeModify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btn_ChequeModify.Name = "ToolStripButton7"
        Me.Btn_ChequeModify.Size = New System.Drawing.Size(23, 22)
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
        Me.SplitContainer1.Size = New System.Drawing.Size(707, 438)
        Me.SplitContainer1.SplitterDistance = 407
        Me.SplitContainer1.TabIndex = 4
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.TV_Account)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.TC_Account)
        Me.SplitContainer2.Size = New System.Drawing.Size(707, 401)
        Me.SplitContainer2.SplitterDistance = 190
        Me.SplitContainer2.TabIndex = 0
        '
        'TC_Account
        '
        Me.TC_Account.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TC_Account.Controls.Add(Me.TP_Kind)
        Me.TC_Account.Controls.Add(Me.TP_Property)
        Me.TC_Account.Controls.Add(Me.TP_Transaction)
        Me.TC_Account.Controls.Add(Me.TP_Doc)
        Me.TC_Account.Controls.Add(Me.TP_CB)
        Me.TC_Account.Controls.Add(Me.TP_Cheque)
        Me.TC_Account.Controls.Add(Me.TP_Holder)
        Me.TC_Account.Controls.Add(Me.TP_Advanced)
        Me.TC_Account.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TC_Account.ItemSize = New System.Drawing.Size(0, 1)
        Me.TC_Account.Location = New System.Drawing.Point(0, 0)
        Me.TC_Account.Margin = New System.Windows.Forms.Padding(0)
        Me.TC_Account.Multiline = True
        Me.TC_Account.Name = "TabControl2"
        Me.TC_Account.SelectedIndex = 0
        Me.TC_Account.Size = New System.Drawing.Size(509, 397)
        Me.TC_Account.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TC_Account.TabIndex = 1
        Me.TC_Account.TabStop = False
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(512, 0)
        Me.OK.Name = "Button_DescendLevel"
        Me.OK.Size = New System.Drawing.Size(94, 25)
        Me.OK.TabIndex = 24
        Me.OK.Text = "Réduire"
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.Location = New System.Drawing.Point(612, 0)
        Me.Cancel.Name = "Button_IncreaseLevel"
        Me.Cancel.Size = New System.Drawing.Size(94, 25)
        Me.Cancel.TabIndex = 25
        Me.Cancel.Text = "Augmenter"
        '
        'DGV_Rate_d
        '
        Me.DGV_Rate_d.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DGV_Rate_d.HeaderText = "Compte Cible"
        Me.DGV_Rate_d.Name = "Compte Cible"
        Me.DGV_Rate_d.ReadOnly = True
        Me.DGV_Rate_d.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_Rate_d.Width = 85
        '
        'DGV_Rate_f_r
        '
        Me.DGV_Rate_f_r.HeaderText = "Type"
        Me.DGV_Rate_f_r.Name = "Type"
        Me.DGV_Rate_f_r.ReadOnly = True
        Me.DGV_Rate_f_r.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DGV_Rate_f_m
        '
        Me.DGV_Rate_f_m.HeaderText = "Compte"
        Me.DGV_Rate_f_m.Name = "Compte"
        Me.DGV_Rate_f_m.ReadOnly = True
        Me.DGV_Rate_f_m.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_Rate_f_m.Width = 80
        '
        'DGV_Cheque_d_r
        '
        Me.DGV_Cheque_d_r.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.DGV_Cheque_d_r.HeaderText = "Type"
        Me.DGV_Cheque_d_r.Name = "Type"
        Me.DGV_Cheque_d_r.ReadOnly = True
        Me.DGV_Cheque_d_r.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DGV_Cheque_f_d
        '
        Me.DGV_Cheque_f_d.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGV_Cheque_f_d.HeaderText = "Compte"
        Me.DGV_Cheque_f_d.Name = "Compte"
        Me.DGV_Cheque_f_d.ReadOnly = True
        Me.DGV_Cheque_f_d.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DGV_Cheque_f_b
        '
        Me.DGV_Cheque_f_b.HeaderText = "Code"
        Me.DGV_Cheque_f_b.Name = "Code"
        Me.DGV_Cheque_f_b.ReadOnly = True
        Me.DGV_Cheque_f_b.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DGV_Cheque_f_e
        '
        Me.DGV_Cheque_f_e.HeaderText = "Vers la balance"
        Me.DGV_Cheque_f_e.Name = "Vers la balance"
        Me.DGV_Cheque_f_e.ReadOnly = True
        Me.DGV_Cheque_f_e.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DGV_Cheque_id_a
        '
        Me.DGV_Cheque_id_a.HeaderText = "Style"
        Me.DGV_Cheque_id_a.Name = "Style"
        Me.DGV_Cheque_id_a.ReadOnly = True
        Me.DGV_Cheque_id_a.Visible = False
        '
        'DGV_Cheque_id_ch
        '
        Me.DGV_Cheque_id_ch.HeaderText = "DataGridViewTextBoxColumn66"
        Me.DGV_Cheque_id_ch.Name = "DataGridViewTextBoxColumn66"
        Me.DGV_Cheque_id_ch.ReadOnly = True
        Me.DGV_Cheque_id_ch.Visible = False
        '
        'TV_Account
        '
        Me.TV_Account.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TV_Account.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TV_Account.HideSelection = False
        Me.TV_Account.Location = New System.Drawing.Point(0, 0)
        Me.TV_Account.Name = "BufferedTreeView2"
        Me.TV_Account.Size = New System.Drawing.Size(186, 397)
        Me.TV_Account.TabIndex = 0
        '
        'TV_Holder
        '
        Me.TV_Holder.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TV_Holder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TV_Holder.Location = New System.Drawing.Point(3, 28)
        Me.TV_Holder.Name = "BufferedTreeView1"
        Me.TV_Holder.Size = New System.Drawing.Size(495, 357)
        Me.TV_Holder.TabIndex = 0
        '
        'DGV_CB_a
        '
        Me.DGV_CB_a.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.DGV_CB_a.HeaderText = "Compte Cible"
        Me.DGV_CB_a.Name = "Compte Cible"
        Me.DGV_CB_a.Width = 68
        '
        'DGV_CB_f_d
        '
        Me.DGV_CB_f_d.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGV_CB_f_d.HeaderText = "Compte"
        Me.DGV_CB_f_d.Name = "Compte"
        Me.DGV_CB_f_d.ReadOnly = True
        Me.DGV_CB_f_d.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DGV_CB_f_et
        '
        Me.DGV_CB_f_et.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.DGV_CB_f_et.HeaderText = "Code"
        Me.DGV_CB_f_et.Name = "Code"
        Me.DGV_CB_f_et.ReadOnly = True
        Me.DGV_CB_f_et.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_CB_f_et.Width = 80
        '
        'DGV_CB_f_dwd
        '
        Me.DGV_CB_f_dwd.HeaderText = "Vers la balance"
        Me.DGV_CB_f_dwd.Name = "Vers la balance"
        Me.DGV_CB_f_dwd.Width = 68
        '
        'DGV_CB_f_k
        '
        Me.DGV_CB_f_k.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.DGV_CB_f_k.HeaderText = "DataGridViewCheckBoxColumn79"
        Me.DGV_CB_f_k.Name = "DataGridViewCheckBoxColumn79"
        Me.DGV_CB_f_k.Width = 77
        '
        'DGV_CB_f_df
        '
        Me.DGV_CB_f_df.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.DGV_CB_f_df.HeaderText = "DataGridViewTextBoxColumn80"
        Me.DGV_CB_f_df.Name = "DataGridViewTextBoxColumn80"
        Me.DGV_CB_f_df.ReadOnly = True
        Me.DGV_CB_f_df.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_CB_f_df.Width = 80
        '
        'DGV_CB_f_dd
        '
        Me.DGV_CB_f_dd.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.DGV_CB_f_dd.HeaderText = "Contre Balance"
        Me.DGV_CB_f_dd.Name = "Contre Balance"
        Me.DGV_CB_f_dd.ReadOnly = True
        Me.DGV_CB_f_dd.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGV_CB_f_dd.Width = 83
        '
        'DGV_CB_id_cb
        '
        Me.DGV_CB_id_cb.HeaderText = "Style"
        Me.DGV_CB_id_cb.Name = "Style"
        Me.DGV_CB_id_cb.ReadOnly = True
        Me.DGV_CB_id_cb.Visible = False
        '
        'SelectAccountForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(727, 458)
        Me.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider1.SetHelpKeyword(Me, Global.SelectAccount.My.Resources.Ressource_GesFine.R00422)
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TopicId)
        Me.Name = "SelectAccountForm"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ContextMenu_CB.ResumeLayout(False)
        Me.TP_Kind.ResumeLayout(False)
        Me.TP_Kind.PerformLayout()
        Me.TC_Kind.ResumeLayout(False)
        Me.TP_Current.ResumeLayout(False)
        CType(Me.NUD_InitialBalanceCurrent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_Security.ResumeLayout(False)
        Me.TP_Paid.ResumeLayout(False)
        Me.TC_KindPaid.ResumeLayout(False)
        Me.TP_ToTerm.ResumeLayout(False)
        CType(Me.NUD_RateToTerm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_NbMonth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_InitialBalancePaidToTerm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_ByPeriod.ResumeLayout(False)
        CType(Me.NUD_InitialBalancePaidByPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Tool_Rate.ResumeLayout(False)
        Me.Tool_Rate.PerformLayout()
        CType(Me.DGV_Rate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.TP_Property.ResumeLayout(False)
        Me.TP_Property.PerformLayout()
        Me.TLP_Alert.ResumeLayout(False)
        Me.TLP_Alert.PerformLayout()
        CType(Me.NUD_Alert2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Med2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Med1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Inf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Alert1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_Alert3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Sup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_Transaction.ResumeLayout(False)
        CType(Me.NUD_NbMonthToDisplayDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_Doc.ResumeLayout(False)
        Me.TP_Doc.PerformLayout()
        Me.TP_CB.ResumeLayout(False)
        CType(Me.DGV_CB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tool_CB.ResumeLayout(False)
        Me.Tool_CB.PerformLayout()
        Me.TP_Holder.ResumeLayout(False)
        Me.Tool_Holder.ResumeLayout(False)
        Me.Tool_Holder.PerformLayout()
        Me.TP_Advanced.ResumeLayout(False)
        Me.TP_Advanced.PerformLayout()
        CType(Me.NUD_NbDecimalDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_NbDecimalMax, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_Cheque.ResumeLayout(False)
        CType(Me.DGV_CheckBook, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenu_Cheque.ResumeLayout(False)
        Me.Tool_Cheque.ResumeLayout(False)
        Me.Tool_Cheque.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.TC_Account.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Private _components As System.ComponentModel.IContainer
    Friend WithEvents ContextMenu_CB As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_CBModify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CBSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_CBFirst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CBUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CBDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CBLast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CBSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_CBAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CBDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents TP_Kind As System.Windows.Forms.TabPage
    Friend WithEvents Btn_ConvertAmount As System.Windows.Forms.Button
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Btn_ClassificationModify As System.Windows.Forms.Button
    Friend WithEvents Btn_ClassificationAdd As System.Windows.Forms.Button
    Friend WithEvents Btn_ClassificationDel As System.Windows.Forms.Button
    Friend WithEvents CB_Classification As System.Windows.Forms.ComboBox
    Friend WithEvents TC_Kind As System.Windows.Forms.TabControl
    Friend WithEvents TP_Current As System.Windows.Forms.TabPage
    Friend WithEvents DTP_DateBeginCurrent As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NUD_InitialBalanceCurrent As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TP_Security As System.Windows.Forms.TabPage
    Friend WithEvents L_AccountCurrentAssociated As System.Windows.Forms.Label
    Friend WithEvents CB_AccountCurrentAssociated As System.Windows.Forms.ComboBox
    Friend WithEvents TP_Paid As System.Windows.Forms.TabPage
    Friend WithEvents TC_KindPaid As System.Windows.Forms.TabControl
    Friend WithEvents TP_ToTerm As System.Windows.Forms.TabPage
    Friend WithEvents NUD_RateToTerm As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents NUD_NbMonth As System.Windows.Forms.NumericUpDown
    Friend WithEvents Btn_SimulToTerm As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DTP_DateBeginToTerm As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents NUD_InitialBalancePaidToTerm As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TP_ByPeriod As System.Windows.Forms.TabPage
    Friend WithEvents DTP_DateBeginByPeriod As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents NUD_InitialBalancePaidByPeriod As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Tool_Rate As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_RateAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_RateDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents DGV_Rate As System.Windows.Forms.DataGridView
    Friend WithEvents Btn_SimulByPeriod As System.Windows.Forms.Button
    Friend WithEvents CB_Kind As System.Windows.Forms.ComboBox
    Friend WithEvents L_PaymentDate As System.Windows.Forms.Label
    Friend WithEvents CB_ValuePeriod As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RB_ToTerm As System.Windows.Forms.RadioButton
    Friend WithEvents RB_ByPeriod As System.Windows.Forms.RadioButton
    Friend WithEvents Btn_Currency As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CB_Archived As System.Windows.Forms.CheckBox
    Friend WithEvents TB_Account As System.Windows.Forms.TextBox
    Friend WithEvents CB_PaymentDate As System.Windows.Forms.ComboBox
    Friend WithEvents CB_Currency As System.Windows.Forms.ComboBox
    Friend WithEvents L_Currency As System.Windows.Forms.Label
    Friend WithEvents L_Account As System.Windows.Forms.Label
    Friend WithEvents TP_Property As System.Windows.Forms.TabPage
    Friend WithEvents CB_Notification As System.Windows.Forms.CheckBox
    Friend WithEvents TB_Notes As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TB_Bank As System.Windows.Forms.TextBox
    Friend WithEvents L_IBAN As System.Windows.Forms.Label
    Friend WithEvents MTB_IBAN As System.Windows.Forms.MaskedTextBox
    Friend WithEvents L_BIC As System.Windows.Forms.Label
    Friend WithEvents TB_BIC As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TLP_Alert As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents NUD_Alert2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_Alert3 As System.Windows.Forms.Label
    Friend WithEvents L_Alert2 As System.Windows.Forms.Label
    Friend WithEvents L_Alert1 As System.Windows.Forms.Label
    Friend WithEvents PB_Med2 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Med1 As System.Windows.Forms.PictureBox
    Friend WithEvents PB_Inf As System.Windows.Forms.PictureBox
    Friend WithEvents L_Alert4 As System.Windows.Forms.Label
    Friend WithEvents NUD_Alert1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_Alert5 As System.Windows.Forms.Label
    Friend WithEvents NUD_Alert3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents L_Alert6 As System.Windows.Forms.Label
    Friend WithEvents PB_Sup As System.Windows.Forms.PictureBox
    Friend WithEvents TP_Transaction As System.Windows.Forms.TabPage
    Friend WithEvents CB_CheckPointed As System.Windows.Forms.CheckBox
    Friend WithEvents L_Locking As System.Windows.Forms.Label
    Friend WithEvents CB_CheckDate As System.Windows.Forms.ComboBox
    Friend WithEvents L_CheckDate As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CB_AddLine As System.Windows.Forms.CheckBox
    Friend WithEvents CB_CheckBalance As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents NUD_NbMonthToDisplayDate As System.Windows.Forms.NumericUpDown
    Friend WithEvents TP_Doc As System.Windows.Forms.TabPage
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TB_DocCurrentDirectory As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents B_DocCurrentDirectory As System.Windows.Forms.Button
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TP_CB As System.Windows.Forms.TabPage
    Friend WithEvents DGV_CB As System.Windows.Forms.DataGridView
    Friend WithEvents Tool_CB As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_CBAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CBModify As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CBDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_CBUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents TP_Holder As System.Windows.Forms.TabPage
    Friend WithEvents Tool_Holder As System.Windows.Forms.ToolStrip
    Friend WithEvents TSL_Associate As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Btn_HolderAssociate As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_HolderDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents TP_Advanced As System.Windows.Forms.TabPage
    Friend WithEvents TB_RefMask As System.Windows.Forms.TextBox
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents NUD_NbDecimalDisplay As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents NUD_NbDecimalMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents TP_Cheque As System.Windows.Forms.TabPage
    Friend WithEvents DGV_CheckBook As System.Windows.Forms.DataGridView
    Friend WithEvents DGV_Cheque_a As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ContextMenu_Cheque As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_ChequeModify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator57 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_ChequeAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_ChequeDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Tool_Cheque As System.Windows.Forms.ToolStrip
    Friend WithEvents Btn_ChequeAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents Btn_ChequeModify As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents TC_Account As System.Windows.Forms.TabControl
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents DGV_Rate_d As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Rate_f_r As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Rate_f_m As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Cheque_d_r As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Cheque_f_d As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Cheque_f_b As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Cheque_f_e As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Cheque_id_a As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_Cheque_id_ch As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TV_Account As GesFineClass.BufferedTreeView
    Friend WithEvents TV_Holder As GesFineClass.BufferedTreeView
    Friend WithEvents DGV_CB_a As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DGV_CB_f_d As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_CB_f_et As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_CB_f_dwd As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DGV_CB_f_k As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DGV_CB_f_df As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_CB_f_dd As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_CB_id_cb As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
