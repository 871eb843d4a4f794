Partial Class SelectAccountForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets any method with a Handles clause on one of these fields be attached when the
    ''' field is assigned. Reassigning the field detaches those handlers and attaches them to the
    ''' new object, and setting it to Nothing detaches them.
    ''' </summary>
    Friend WithEvents _contextMenuStripCb As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents _tsmiCbModify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separatorCb1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _tsmiCbFirst As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _tsmiCbUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _tsmiCbDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _tsmiCbLast As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _separatorCb2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _tsmiCbAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _tsmiCbDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents _helpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents _splitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents _splitContainer2 As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' This is declared as the derived type rather than TreeView, so its own members can be reached
    ''' without a cast.
    ''' </summary>
    Friend WithEvents _treeViewAccount As GesFineClass.BufferedTreeView
    Friend WithEvents _tabControlAccount As System.Windows.Forms.TabControl
    Friend WithEvents _tabPageKind As System.Windows.Forms.TabPage
    Friend WithEvents _tabControlKind As System.Windows.Forms.TabControl
    Friend WithEvents _tabPageCurrent As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Assigning a date outside MinDate..MaxDate throws, so a stored start date must lie within the
    ''' picker's range.
    ''' </summary>
    Friend WithEvents _dateBeginCurrentPicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents _labelDateBeginCurrent As System.Windows.Forms.Label
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal. Assigning a value outside Minimum..Maximum throws
    ''' ArgumentOutOfRangeException, so stored balances must fit the control's range before they are
    ''' loaded.
    ''' </summary>
    Friend WithEvents _initialBalanceCurrentUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _labelInitialBalanceCurrent As System.Windows.Forms.Label
    Friend WithEvents _tabPageSecurity As System.Windows.Forms.TabPage
    Friend WithEvents _labelAccountCurrentAssociated As System.Windows.Forms.Label
    Friend WithEvents _comboAccountCurrentAssociated As System.Windows.Forms.ComboBox
    Friend WithEvents _tabPagePaid As System.Windows.Forms.TabPage
    Friend WithEvents _tabControlKindPaid As System.Windows.Forms.TabControl
    Friend WithEvents _tabPageToTerm As System.Windows.Forms.TabPage
    Friend WithEvents _rateToTermUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _labelRateToTerm As System.Windows.Forms.Label
    Friend WithEvents _nbMonthUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _simulToTermButton As System.Windows.Forms.Button
    Friend WithEvents _labelNbMonth As System.Windows.Forms.Label
    Friend WithEvents _dateBeginToTermPicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents _labelDateBeginToTerm As System.Windows.Forms.Label
    Friend WithEvents _initialBalancePaidToTermUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _labelInitialBalancePaidToTerm As System.Windows.Forms.Label
    Friend WithEvents _tabPageByPeriod As System.Windows.Forms.TabPage
    Friend WithEvents _dateBeginByPeriodPicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents _labelDateBeginByPeriod As System.Windows.Forms.Label
    Friend WithEvents _initialBalancePaidByPeriodUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _labelInitialBalancePaidByPeriod As System.Windows.Forms.Label
    Friend WithEvents _rateToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents _rateAddButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _rateDeleteButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents _rateDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents _simulByPeriodButton As System.Windows.Forms.Button
    Friend WithEvents _paymentDateComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _labelPaymentDate As System.Windows.Forms.Label
    Friend WithEvents _valuePeriodComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _labelValuePeriod As System.Windows.Forms.Label
    Friend WithEvents _paidKindGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents _toTermRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _byPeriodRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents _currencyButton As System.Windows.Forms.Button
    Friend WithEvents _labelKind As System.Windows.Forms.Label
    Friend WithEvents _archivedCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _accountTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _kindComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _currencyComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _labelCurrency As System.Windows.Forms.Label
    Friend WithEvents _labelAccount As System.Windows.Forms.Label
    Friend WithEvents _tabPageProperty As System.Windows.Forms.TabPage
    Friend WithEvents _notificationCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _notesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _labelNotes As System.Windows.Forms.Label
    Friend WithEvents _labelBank As System.Windows.Forms.Label
    Friend WithEvents _bankTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _labelIban As System.Windows.Forms.Label
    ''' <summary>
    ''' What Text returns here depends on TextMaskFormat, which decides whether mask literals and
    ''' prompt characters are included. Compare or store the value with that setting in mind.
    ''' </summary>
    Friend WithEvents _ibanMaskedTextBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents _labelBic As System.Windows.Forms.Label
    Friend WithEvents _bicTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _labelAlert As System.Windows.Forms.Label
    Friend WithEvents _alertTableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    ''' <summary>
    ''' Alert thresholds use NumericUpDown, so the same Minimum..Maximum rule applies when stored
    ''' values are assigned.
    ''' </summary>
    Friend WithEvents _alert2UpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents _labelAlert3 As System.Windows.Forms.Label
    Friend WithEvents _labelAlert2 As System.Windows.Forms.Label
    Friend WithEvents _labelAlert1 As System.Windows.Forms.Label
    Friend WithEvents _pictureMed2 As System.Windows.Forms.PictureBox
    Friend WithEvents _pictureMed1 As System.Windows.Forms.PictureBox
    Friend WithEvents _pictureInf As System.Windows.Forms.PictureBox
    Friend WithEvents _labelAlert4 As System.Windows.Forms.Label
End Class
