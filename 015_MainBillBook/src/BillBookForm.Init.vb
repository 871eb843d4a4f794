' BillBookForm's designer code (New() calls InitializeComponent): it creates the controls
' BillBookForm.Designer.vb declares and lays them out; the other files reach the same controls by the names
' below (GetXxx(), MainGrid, SynthesisGrid ...), which point at them.
Partial Class BillBookForm


    ''' <summary>
    ''' MainGrid and GetMainGrid both return _mainGrid, so either reaches the one control. The field
    ''' is filled only by InitializeComponent, so before that runs both return Nothing, and the
    ''' AddHandler calls in Handler_F_BBM that go through GetMainGrid would throw.
    ''' </summary>
    Friend ReadOnly Property MainGrid As System.Windows.Forms.DataGridView
        Get
            Return Me._mainGrid
        End Get
    End Property
    ''' <summary>
    ''' InitializeComponent puts this grid in VirtualMode, so it stores no cell values itself. What
    ''' it shows comes from the CellValueNeeded handler wired in Handler_F_BBM, and a user edit
    ''' arrives through CellValuePushed.
    ''' </summary>
    Friend Function GetMainGrid() As System.Windows.Forms.DataGridView
        Return Me._mainGrid
    End Function
    ''' <summary>
    ''' Returns the summary grid in the lower panel of _synthesisSplit. Its columns are _nameColumn,
    ''' _creditColumn, _debitColumn and _balanceColumn in that order, which is why Translate_F_BBM
    ''' can write cells 0 to 3 of its rows.
    ''' </summary>
    Friend ReadOnly Property SynthesisGrid As System.Windows.Forms.DataGridView
        Get
            Return Me._synthesisGrid
        End Get
    End Property
    Friend Function GetSynthesisGrid() As System.Windows.Forms.DataGridView
        Return Me._synthesisGrid
    End Function
    ''' <summary>
    ''' The start picker is a GesFineClass.BufferedDateTimePicker. Handler_F_BBM subscribes to its
    ''' DropDown and CloseUp events as well as KeyPress, Validated and ValueChanged.
    ''' </summary>
    Friend ReadOnly Property MinDatePicker As GesFineClass.BufferedDateTimePicker
        Get
            Return Me._dateMinPicker
        End Get
    End Property
    Friend Function GetMinDatePicker() As GesFineClass.BufferedDateTimePicker
        Return Me._dateMinPicker
    End Function
    ''' <summary>
    ''' MaxDatePicker and GetMaxDatePicker both return _dateMaxPicker, which sits in the search
    ''' panel right after _dateMaxComboBox.
    ''' </summary>
    Friend ReadOnly Property MaxDatePicker As GesFineClass.BufferedDateTimePicker
        Get
            Return Me._dateMaxPicker
        End Get
    End Property
    Friend Function GetMaxDatePicker() As GesFineClass.BufferedDateTimePicker
        Return Me._dateMaxPicker
    End Function
    ''' <summary>
    ''' The names cross over. The property MinDateComboBox and the function GetDateMinComboBox both
    ''' return _dateMinComboBox, while on the end side the property is MaxDateComboBox and the
    ''' function is GetDateMaxComboBox.
    ''' </summary>
    Friend ReadOnly Property MinDateComboBox As System.Windows.Forms.ComboBox
        Get
            Return Me._dateMinComboBox
        End Get
    End Property
    Friend Function GetDateMinComboBox() As System.Windows.Forms.ComboBox
        Return Me._dateMinComboBox
    End Function
    Friend Function GetDateMaxComboBox() As System.Windows.Forms.ComboBox
        Return Me._dateMaxComboBox
    End Function
    ''' <summary>
    ''' Handler_F_BBM and Translate_F_BBM reach the end combo through this property rather than
    ''' GetDateMaxComboBox; both return the same field.
    ''' </summary>
    Friend ReadOnly Property MaxDateComboBox As System.Windows.Forms.ComboBox
        Get
            Return Me._dateMaxComboBox
        End Get
    End Property
    ''' <summary>
    ''' _kindTcComboBox sits after _kindTcLabel in the search panel. The property and the function
    ''' give the same control.
    ''' </summary>
    Friend ReadOnly Property KindTcComboBox As System.Windows.Forms.ComboBox
        Get
            Return Me._kindTcComboBox
        End Get
    End Property
    Friend Function GetKindTcComboBox() As System.Windows.Forms.ComboBox
        Return Me._kindTcComboBox
    End Function
    ''' <summary>
    ''' _kindComboBox sits after _kindLabel in the search panel, ahead of the _kindTcComboBox pair.
    ''' </summary>
    Friend ReadOnly Property KindComboBox As System.Windows.Forms.ComboBox
        Get
            Return Me._kindComboBox
        End Get
    End Property
    Friend Function GetKindComboBox() As System.Windows.Forms.ComboBox
        Return Me._kindComboBox
    End Function
    ''' <summary>
    ''' The search panel orders these as first combo, first box, second combo, second box.
    ''' Translate_F_BBM rebuilds both combos together and then passes them with the second box to
    ''' Set_OperatorNUDDisplay.
    ''' </summary>
    Friend ReadOnly Property AmountComboBox As System.Windows.Forms.ComboBox
        Get
            Return Me._amountComboBox
        End Get
    End Property
    Friend Function GetAmountComboBox() As System.Windows.Forms.ComboBox
        Return Me._amountComboBox
    End Function
    Friend ReadOnly Property AmountTwoComboBox As System.Windows.Forms.ComboBox
        Get
            Return Me._amountTwoComboBox
        End Get
    End Property
    Friend Function GetAmountTwoComboBox() As System.Windows.Forms.ComboBox
        Return Me._amountTwoComboBox
    End Function
    Friend ReadOnly Property AmountUpDown As System.Windows.Forms.NumericUpDown
        Get
            Return Me._amountUpDown
        End Get
    End Property
    Friend Function GetAmountUpDown() As System.Windows.Forms.NumericUpDown
        Return Me._amountUpDown
    End Function
    Friend ReadOnly Property AmountTwoUpDown As System.Windows.Forms.NumericUpDown
        Get
            Return Me._amountTwoUpDown
        End Get
    End Property
    Friend Function GetAmountTwoUpDown() As System.Windows.Forms.NumericUpDown
        Return Me._amountTwoUpDown
    End Function
    ''' <summary>
    ''' TextBox1 and GetTextBox1 both return _textBox, the last control of the search panel, placed
    ''' after _textLabel.
    ''' </summary>
    Friend ReadOnly Property TextBox1 As System.Windows.Forms.TextBox
        Get
            Return Me._textBox
        End Get
    End Property
    Friend Function GetTextBox1() As System.Windows.Forms.TextBox
        Return Me._textBox
    End Function
    ''' <summary>
    ''' The check box is docked to the bottom of the upper panel of _synthesisSplit, below the main
    ''' grid.
    ''' </summary>
    Friend ReadOnly Property ArchivedDisplayCheckBox As System.Windows.Forms.CheckBox
        Get
            Return Me._archivedDisplayCheckBox
        End Get
    End Property
    Friend Function GetArchivedDisplayCheckBox() As System.Windows.Forms.CheckBox
        Return Me._archivedDisplayCheckBox
    End Function
    ''' <summary>
    ''' _mainSplit holds the search area (_searchSplit) in Panel1 and _synthesisSplit in Panel2.
    ''' </summary>
    Friend ReadOnly Property MainSplit As System.Windows.Forms.SplitContainer
        Get
            Return Me._mainSplit
        End Get
    End Property
    Friend Function GetMainSplit() As System.Windows.Forms.SplitContainer
        Return Me._mainSplit
    End Function
    ''' <summary>
    ''' _searchSplit is horizontal: _searchLabel fills its upper panel and the top-down,
    ''' auto-scrolling flow panel of filter controls fills the lower one.
    ''' </summary>
    Friend ReadOnly Property SearchSplit As System.Windows.Forms.SplitContainer
        Get
            Return Me._searchSplit
        End Get
    End Property
    Friend Function GetSearchSplit() As System.Windows.Forms.SplitContainer
        Return Me._searchSplit
    End Function
    ''' <summary>
    ''' _synthesisSplit is reached only through this function. Its upper panel holds the main grid,
    ''' with _tcpLabel docked on top and the archive check box at the bottom, and its lower panel
    ''' holds the summary grid.
    ''' </summary>
    Friend Function GetSynthesisSplit() As System.Windows.Forms.SplitContainer
        Return Me._synthesisSplit
    End Function
    ''' <summary>
    ''' AddButton has no Get function, so Handler_F_BBM and Translate_F_BBM go through this
    ''' property. It is the first toolbar item.
    ''' </summary>
    Friend ReadOnly Property AddButton As System.Windows.Forms.ToolStripButton
        Get
            Return Me._addButton
        End Get
    End Property
    Friend Function GetModifyButton() As System.Windows.Forms.ToolStripButton
        Return Me._modifyButton
    End Function
    Friend Function GetTransfersButton() As System.Windows.Forms.ToolStripButton
        Return Me._transfersButton
    End Function
    Friend Function GetSearchButton() As System.Windows.Forms.ToolStripButton
        Return Me._searchButton
    End Function
    Friend ReadOnly Property SearchButton As System.Windows.Forms.ToolStripButton
        Get
            Return Me._searchButton
        End Get
    End Property
    ''' <summary>
    ''' EraseButton sits between _searchButton and _synthesisButton in the toolbar. Like AddButton,
    ''' it is reached only through a property.
    ''' </summary>
    Friend ReadOnly Property EraseButton As System.Windows.Forms.ToolStripButton
        Get
            Return Me._eraseButton
        End Get
    End Property
    Friend Function GetSynthesisButton() As System.Windows.Forms.ToolStripButton
        Return Me._synthesisButton
    End Function
    Friend ReadOnly Property SynthesisButton As System.Windows.Forms.ToolStripButton
        Get
            Return Me._synthesisButton
        End Get
    End Property
    Friend Function GetCalcButton() As System.Windows.Forms.ToolStripButton
        Return Me._calcButton
    End Function
    ''' <summary>
    ''' The column drop-down holds exactly two items, _columnDisplayMenu followed by
    ''' _columnResetMenu.
    ''' </summary>
    Friend Function GetColumnDropDown() As System.Windows.Forms.ToolStripDropDownButton
        Return Me._columnDropDown
    End Function
    ''' <summary>
    ''' The print drop-down lists _printNameBox first, then the profile, page setup, preview and run
    ''' items. InitializeComponent also assigns the preview item, the run item and the name box to
    ''' PrintPreviewMenuItem, PrintRunMenuItem and PrintNameTextBox, and Handler_F_BBM depends on
    ''' those fields being set.
    ''' </summary>
    Friend Function GetPrintDropDown() As System.Windows.Forms.ToolStripDropDownButton
        Return Me._printDropDown
    End Function
    Friend ReadOnly Property PrintDropDown As System.Windows.Forms.ToolStripDropDownButton
        Get
            Return Me._printDropDown
        End Get
    End Property
    Friend Function GetColumnDisplayMenu() As System.Windows.Forms.ToolStripMenuItem
        Return Me._columnDisplayMenu
    End Function
    Friend Function GetColumnResetMenu() As System.Windows.Forms.ToolStripMenuItem
        Return Me._columnResetMenu
    End Function
    Friend Function GetModifyMenu() As System.Windows.Forms.ToolStripMenuItem
        Return Me._modifyMenu
    End Function
    Friend Function GetShowArchivedMenu() As System.Windows.Forms.ToolStripMenuItem
        Return Me._showArchivedMenu
    End Function
    Friend Function GetSearchMenu() As System.Windows.Forms.ToolStripMenuItem
        Return Me._searchMenu
    End Function
    Friend Function GetSynthesisMenu() As System.Windows.Forms.ToolStripMenuItem
        Return Me._synthesisMenu
    End Function
    Friend Function GetAddMenu() As System.Windows.Forms.ToolStripMenuItem
        Return Me._addMenu
    End Function
    Friend Function GetCopyMenu() As System.Windows.Forms.ToolStripMenuItem
        Return Me._copyMenu
    End Function
    Friend Function GetDeleteMenu() As System.Windows.Forms.ToolStripMenuItem
        Return Me._deleteMenu
    End Function
    Friend Function GetTransfersMenu() As System.Windows.Forms.ToolStripMenuItem
        Return Me._transfersMenu
    End Function
    ''' <summary>
    ''' GetCheckMenu and CheckMenu both return _archiveMenu, the last context-menu item after the
    ''' third separator. The name differs from the field, so trace its use by the field.
    ''' </summary>
    Friend Function GetCheckMenu() As System.Windows.Forms.ToolStripMenuItem
        Return Me._archiveMenu
    End Function
    Friend ReadOnly Property CheckMenu As System.Windows.Forms.ToolStripMenuItem
        Get
            Return Me._archiveMenu
        End Get
    End Property
    ''' <summary>
    ''' _modifyAssociatedMenu is the second context-menu item, placed directly after _modifyMenu and
    ''' before the first separator.
    ''' </summary>
    Friend Function GetModifyAssociatedMenu() As System.Windows.Forms.ToolStripMenuItem
        Return Me._modifyAssociatedMenu
    End Function
    Friend Function GetPrintProfileMenu() As System.Windows.Forms.ToolStripMenuItem
        Return Me._printProfileMenu
    End Function
    Friend Function GetPageSetupMenu() As System.Windows.Forms.ToolStripMenuItem
        Return Me._pageSetupMenu
    End Function
    ''' <summary>
    ''' The filter label is the last toolbar item, after the print drop-down.
    ''' </summary>
    Friend Function GetFilterLabel() As System.Windows.Forms.ToolStripLabel
        Return Me._filterLabel
    End Function
    ''' <summary>
    ''' InitializeComponent creates _helpProvider but sets no help text on any control.
    ''' </summary>
    Friend Function GetHelpProvider() As System.Windows.Forms.HelpProvider
        Return Me._helpProvider
    End Function
    ''' <summary>
    ''' The context menu is set as the main grid's ContextMenuStrip, so it opens over that grid.
    ''' Handler_F_BBM wires its Opening and Closed events.
    ''' </summary>
    Friend Function GetContextMenu() As System.Windows.Forms.ContextMenuStrip
        Return Me._contextMenu
    End Function
    Friend Function GetKindTcLabel() As System.Windows.Forms.Label
        Return Me._kindTcLabel
    End Function
    Friend Function GetTextLabel() As System.Windows.Forms.Label
        Return Me._textLabel
    End Function
    Friend Function GetKindLabel() As System.Windows.Forms.Label
        Return Me._kindLabel
    End Function
    Friend Function GetSearchLabel() As System.Windows.Forms.Label
        Return Me._searchLabel
    End Function
    Friend Function GetDateSearchLabel() As System.Windows.Forms.Label
        Return Me._dateSearchLabel
    End Function
    Friend Function GetTcpLabel() As System.Windows.Forms.Label
        Return Me._tcpLabel
    End Function
    Friend Function GetDateMinLabel() As System.Windows.Forms.Label
        Return Me._dateMinLabel
    End Function
    Friend Function GetDateMaxLabel() As System.Windows.Forms.Label
        Return Me._dateMaxLabel
    End Function
    Friend Function GetAmountLabel() As System.Windows.Forms.Label
        Return Me._amountLabel
    End Function
    ''' <summary>
    ''' AmountColumn and GetAmountColumn both return _valueColumn, the tenth main-grid column.
    ''' </summary>
    Friend ReadOnly Property AmountColumn As System.Windows.Forms.DataGridViewTextBoxColumn
        Get
            Return Me._valueColumn
        End Get
    End Property
    ''' <summary>
    ''' ConfirmColumn, CheckColumn and GetCheckColumn all return _selectColumn, the first main-grid
    ''' column. A HeaderText set through any one of them changes that single column, so in
    ''' Translate_F_BBM the later ConfirmColumn assignment replaces the text set earlier through
    ''' GetCheckColumn.
    ''' </summary>
    Friend ReadOnly Property ConfirmColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
        Get
            Return Me._selectColumn
        End Get
    End Property
    Friend ReadOnly Property CheckColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
        Get
            Return Me._selectColumn
        End Get
    End Property
    Friend Function GetCheckColumn() As System.Windows.Forms.DataGridViewCheckBoxColumn
        Return Me._selectColumn
    End Function
    ''' <summary>
    ''' colBalance and GetBalanceColumn both return _balanceColumn, the fourth summary-grid column.
    ''' </summary>
    Friend ReadOnly Property colBalance As System.Windows.Forms.DataGridViewTextBoxColumn
        Get
            Return Me._balanceColumn
        End Get
    End Property
    ''' <summary>
    ''' colResultTotal and GetNbColumn both return _nbColumn, the twelfth main-grid column.
    ''' </summary>
    Friend ReadOnly Property colResultTotal As System.Windows.Forms.DataGridViewTextBoxColumn
        Get
            Return Me._nbColumn
        End Get
    End Property
    ''' <summary>
    ''' _idColumn is the last of the seventeen main-grid columns. InitializeComponent sets it
    ''' invisible, so it never shows unless Visible is changed.
    ''' </summary>
    Friend ReadOnly Property IdColumn As System.Windows.Forms.DataGridViewTextBoxColumn
        Get
            Return Me._idColumn
        End Get
    End Property
    ''' <summary>
    ''' _nameColumn and _creditColumn are the first two summary-grid columns, lined up with cells 0
    ''' and 1 of each summary row.
    ''' </summary>
    Friend Function GetNameColumn() As System.Windows.Forms.DataGridViewTextBoxColumn
        Return Me._nameColumn
    End Function
    Friend Function GetCreditColumn() As System.Windows.Forms.DataGridViewTextBoxColumn
        Return Me._creditColumn
    End Function
    ''' <summary>
    ''' _debitColumn is the third summary-grid column. Translate_F_BBM sets no header on it through
    ''' this function.
    ''' </summary>
    Friend Function GetDebitColumn() As System.Windows.Forms.DataGridViewTextBoxColumn
        Return Me._debitColumn
    End Function
    Friend Function GetBalanceColumn() As System.Windows.Forms.DataGridViewTextBoxColumn
        Return Me._balanceColumn
    End Function
    ''' <summary>
    ''' These getters return fields with other names: Periodicity gives _keyColumn, Date gives
    ''' _dateBColumn, DateConfirmed gives _dateEColumn, OmitTransaction gives _weekdayColumn,
    ''' PaymentMode gives _typeColumn, Category gives _ctsColumn and DateDispo gives _dateLColumn.
    ''' In the main grid they are columns 3, 4, 5, 6, 8, 9 and 11.
    ''' </summary>
    Friend Function GetPeriodicityColumn() As System.Windows.Forms.DataGridViewTextBoxColumn
        Return Me._keyColumn
    End Function
    Friend Function GetDateColumn() As System.Windows.Forms.DataGridViewTextBoxColumn
        Return Me._dateBColumn
    End Function
    Friend Function GetDateConfirmedColumn() As System.Windows.Forms.DataGridViewTextBoxColumn
        Return Me._dateEColumn
    End Function
    Friend Function GetOmitTransactionColumn() As System.Windows.Forms.DataGridViewTextBoxColumn
        Return Me._weekdayColumn
    End Function
    Friend Function GetKindTcColumn() As System.Windows.Forms.DataGridViewTextBoxColumn
        Return Me._kindTcColumn
    End Function
    Friend Function GetPaymentModeColumn() As System.Windows.Forms.DataGridViewTextBoxColumn
        Return Me._typeColumn
    End Function
    Friend Function GetCategoryColumn() As System.Windows.Forms.DataGridViewTextBoxColumn
        Return Me._ctsColumn
    End Function
    Friend Function GetAmountColumn() As System.Windows.Forms.DataGridViewTextBoxColumn
        Return Me._valueColumn
    End Function
    Friend Function GetDateDispoColumn() As System.Windows.Forms.DataGridViewTextBoxColumn
        Return Me._dateLColumn
    End Function
    Friend Function GetNbColumn() As System.Windows.Forms.DataGridViewTextBoxColumn
        Return Me._nbColumn
    End Function
    Friend Function GetIdColumn() As System.Windows.Forms.DataGridViewTextBoxColumn
        Return Me._idColumn
    End Function
    ''' <summary>
    ''' The five image columns are also reached by other names: LinkType returns _statusColumn, Link
    ''' returns _lockColumn, Note returns _noteColumn, Marker returns _messageColumn and Budget
    ''' returns _eventColumn. _statusColumn is the second main-grid column, and the other four
    ''' follow _nbColumn.
    ''' </summary>
    Friend Function GetLinkTypeColumn() As System.Windows.Forms.DataGridViewImageColumn
        Return Me._statusColumn
    End Function
    Friend Function GetNoteColumn() As System.Windows.Forms.DataGridViewImageColumn
        Return Me._noteColumn
    End Function
    Friend Function GetLinkColumn() As System.Windows.Forms.DataGridViewImageColumn
        Return Me._lockColumn
    End Function
    Friend Function GetMarkerColumn() As System.Windows.Forms.DataGridViewImageColumn
        Return Me._messageColumn
    End Function
    Friend Function GetBudgetColumn() As System.Windows.Forms.DataGridViewImageColumn
        Return Me._eventColumn
    End Function

    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me._toolStrip = New System.Windows.Forms.ToolStrip()
        Me._addButton = New System.Windows.Forms.ToolStripButton()
        Me._modifyButton = New System.Windows.Forms.ToolStripButton()
        Me._firstSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me._transfersButton = New System.Windows.Forms.ToolStripButton()
        Me._secondSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me._searchButton = New System.Windows.Forms.ToolStripButton()
        Me._eraseButton = New System.Windows.Forms.ToolStripButton()
        Me._synthesisButton = New System.Windows.Forms.ToolStripButton()
        Me._calcButton = New System.Windows.Forms.ToolStripButton()
        Me._columnDropDown = New System.Windows.Forms.ToolStripDropDownButton()
        Me._columnDisplayMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me._columnResetMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me._synthesisSplit = New System.Windows.Forms.SplitContainer()
        Me._searchSplit = New System.Windows.Forms.SplitContainer()
        Me._dateMaxComboBox = New System.Windows.Forms.ComboBox()
        Me._dateMinComboBox = New System.Windows.Forms.ComboBox()
        Me._kindTcComboBox = New System.Windows.Forms.ComboBox()
        Me._textBox = New System.Windows.Forms.TextBox()
        Me._kindComboBox = New System.Windows.Forms.ComboBox()
        Me._kindTcLabel = New System.Windows.Forms.Label()
        Me._textLabel = New System.Windows.Forms.Label()
        Me._kindLabel = New System.Windows.Forms.Label()
        Me._dateSearchLabel = New System.Windows.Forms.Label()
        Me._dateMaxLabel = New System.Windows.Forms.Label()
        Me._dateMinLabel = New System.Windows.Forms.Label()
        Me._searchLabel = New System.Windows.Forms.Label()
        Me._synthesisGrid = New System.Windows.Forms.DataGridView()
        Me._mainSplit = New System.Windows.Forms.SplitContainer()
        Me._archivedDisplayCheckBox = New System.Windows.Forms.CheckBox()
        Me._tcpLabel = New System.Windows.Forms.Label()
        Me._mainGrid = New System.Windows.Forms.DataGridView()
        Me._contextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me._modifyMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me._firstMenuSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me._showArchivedMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me._searchMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me._synthesisMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me._secondMenuSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me._addMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me._copyMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me._deleteMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me._transfersMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me._thirdMenuSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me._archiveMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me._helpProvider = New System.Windows.Forms.HelpProvider()
        Me._dateMaxPicker = New GesFineClass.BufferedDateTimePicker()
        Me._dateMinPicker = New GesFineClass.BufferedDateTimePicker()
        Me._nameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._creditColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._debitColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._balanceColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._statusColumn = New System.Windows.Forms.DataGridViewImageColumn()
        Me._noteColumn = New System.Windows.Forms.DataGridViewImageColumn()
        Me._lockColumn = New System.Windows.Forms.DataGridViewImageColumn()
        Me._messageColumn = New System.Windows.Forms.DataGridViewImageColumn()
        Me._eventColumn = New System.Windows.Forms.DataGridViewImageColumn()
        Me._selectColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me._keyColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._dateBColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._dateEColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._weekdayColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._kindTcColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._typeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._ctsColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._valueColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._dateLColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._nbColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._idColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._amountTwoComboBox = New System.Windows.Forms.ComboBox()
        Me._amountComboBox = New System.Windows.Forms.ComboBox()
        Me._amountTwoUpDown = New System.Windows.Forms.NumericUpDown()
        Me._amountUpDown = New System.Windows.Forms.NumericUpDown()
        Me._amountLabel = New System.Windows.Forms.Label()
        Me._filterLabel = New System.Windows.Forms.ToolStripLabel()
        Me._modifyAssociatedMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me._printDropDown = New System.Windows.Forms.ToolStripDropDownButton()
        Me._printProfileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me._pageSetupMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me._printPreviewMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me._printRunMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me._printNameBox = New System.Windows.Forms.ToolStripTextBox()
        Me._toolStrip.Name = "_toolStrip"
        Me._addButton.Name = "_addButton"
        Me._modifyButton.Name = "_modifyButton"
        Me._firstSeparator.Name = "_firstSeparator"
        Me._transfersButton.Name = "_transfersButton"
        Me._secondSeparator.Name = "_secondSeparator"
        Me._searchButton.Name = "_searchButton"
        Me._eraseButton.Name = "_eraseButton"
        Me._synthesisButton.Name = "_synthesisButton"
        Me._calcButton.Name = "_calcButton"
        Me._columnDropDown.Name = "_columnDropDown"
        Me._columnDisplayMenu.Name = "_columnDisplayMenu"
        Me._columnResetMenu.Name = "_columnResetMenu"
        Me._synthesisSplit.Name = "_synthesisSplit"
        Me._searchSplit.Name = "_searchSplit"
        Me._dateMaxComboBox.Name = "_dateMaxComboBox"
        Me._dateMinComboBox.Name = "_dateMinComboBox"
        Me._kindTcComboBox.Name = "_kindTcComboBox"
        Me._textBox.Name = "_textBox"
        Me._kindComboBox.Name = "_kindComboBox"
        Me._kindTcLabel.Name = "_kindTcLabel"
        Me._textLabel.Name = "_textLabel"
        Me._kindLabel.Name = "_kindLabel"
        Me._dateSearchLabel.Name = "_dateSearchLabel"
        Me._dateMaxLabel.Name = "_dateMaxLabel"
        Me._dateMinLabel.Name = "_dateMinLabel"
        Me._searchLabel.Name = "_searchLabel"
        Me._synthesisGrid.Name = "_synthesisGrid"
        Me._mainSplit.Name = "_mainSplit"
        Me._archivedDisplayCheckBox.Name = "_archivedDisplayCheckBox"
        Me._tcpLabel.Name = "_tcpLabel"
        Me._mainGrid.Name = "_mainGrid"
        Me._contextMenu.Name = "_contextMenu"
        Me._modifyMenu.Name = "_modifyMenu"
        Me._firstMenuSeparator.Name = "_firstMenuSeparator"
        Me._showArchivedMenu.Name = "_showArchivedMenu"
        Me._searchMenu.Name = "_searchMenu"
        Me._synthesisMenu.Name = "_synthesisMenu"
        Me._secondMenuSeparator.Name = "_secondMenuSeparator"
        Me._addMenu.Name = "_addMenu"
        Me._copyMenu.Name = "_copyMenu"
        Me._deleteMenu.Name = "_deleteMenu"
        Me._transfersMenu.Name = "_transfersMenu"
        Me._thirdMenuSeparator.Name = "_thirdMenuSeparator"
        Me._archiveMenu.Name = "_archiveMenu"
        Me._dateMaxPicker.Name = "_dateMaxPicker"
        Me._dateMinPicker.Name = "_dateMinPicker"
        Me._nameColumn.Name = "_nameColumn"
        Me._creditColumn.Name = "_creditColumn"
        Me._debitColumn.Name = "_debitColumn"
        Me._balanceColumn.Name = "_balanceColumn"
        Me._statusColumn.Name = "_statusColumn"
        Me._noteColumn.Name = "_noteColumn"
        Me._lockColumn.Name = "_lockColumn"
        Me._messageColumn.Name = "_messageColumn"
        Me._eventColumn.Name = "_eventColumn"
        Me._selectColumn.Name = "_selectColumn"
        Me._keyColumn.Name = "_keyColumn"
        Me._dateBColumn.Name = "_dateBColumn"
        Me._dateEColumn.Name = "_dateEColumn"
        Me._weekdayColumn.Name = "_weekdayColumn"
        Me._kindTcColumn.Name = "_kindTcColumn"
        Me._typeColumn.Name = "_typeColumn"
        Me._ctsColumn.Name = "_ctsColumn"
        Me._valueColumn.Name = "_valueColumn"
        Me._dateLColumn.Name = "_dateLColumn"
        Me._nbColumn.Name = "_nbColumn"
        Me._idColumn.Name = "_idColumn"
        Me._amountTwoComboBox.Name = "_amountTwoComboBox"
        Me._amountComboBox.Name = "_amountComboBox"
        Me._amountTwoUpDown.Name = "_amountTwoUpDown"
        Me._amountUpDown.Name = "_amountUpDown"
        Me._amountLabel.Name = "_amountLabel"
        Me._filterLabel.Name = "_filterLabel"
        Me._modifyAssociatedMenu.Name = "_modifyAssociatedMenu"
        Me._printDropDown.Name = "_printDropDown"
        Me._printProfileMenu.Name = "_printProfileMenu"
        Me._pageSetupMenu.Name = "_pageSetupMenu"
        Me._printPreviewMenu.Name = "_printPreviewMenu"
        Me._printRunMenu.Name = "_printRunMenu"
        Me._printNameBox.Name = "_printNameBox"
        Me._toolStrip.SuspendLayout()
        Me._toolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._addButton, Me._modifyButton, Me._firstSeparator, Me._transfersButton, Me._secondSeparator, Me._searchButton, Me._eraseButton, Me._synthesisButton, Me._calcButton, Me._columnDropDown, Me._printDropDown, Me._filterLabel})
        Me._columnDropDown.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._columnDisplayMenu, Me._columnResetMenu})
        Me._printDropDown.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._printNameBox, Me._printProfileMenu, Me._pageSetupMenu, Me._printPreviewMenu, Me._printRunMenu})
        Me._contextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._modifyMenu, Me._modifyAssociatedMenu, Me._firstMenuSeparator, Me._showArchivedMenu, Me._searchMenu, Me._synthesisMenu, Me._secondMenuSeparator, Me._addMenu, Me._copyMenu, Me._deleteMenu, Me._transfersMenu, Me._thirdMenuSeparator, Me._archiveMenu})
        Me._mainGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me._selectColumn, Me._statusColumn, Me._keyColumn, Me._dateBColumn, Me._dateEColumn, Me._weekdayColumn, Me._kindTcColumn, Me._typeColumn, Me._ctsColumn, Me._valueColumn, Me._dateLColumn, Me._nbColumn, Me._noteColumn, Me._lockColumn, Me._messageColumn, Me._eventColumn, Me._idColumn})
        Me._synthesisGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me._nameColumn, Me._creditColumn, Me._debitColumn, Me._balanceColumn})
        For Each oGrid As System.Windows.Forms.DataGridView In New System.Windows.Forms.DataGridView() {Me._mainGrid, Me._synthesisGrid}
            oGrid.Dock = System.Windows.Forms.DockStyle.Fill
            oGrid.AllowUserToAddRows = False
            oGrid.AllowUserToDeleteRows = False
            oGrid.RowHeadersVisible = False
        Next
        Me._mainGrid.VirtualMode = True
        Me._mainGrid.ContextMenuStrip = Me._contextMenu
        Me._idColumn.Visible = False
        Dim oSearchPanel As New System.Windows.Forms.FlowLayoutPanel()
        oSearchPanel.Dock = System.Windows.Forms.DockStyle.Fill
        oSearchPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        oSearchPanel.WrapContents = False
        oSearchPanel.AutoScroll = True
        oSearchPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me._dateSearchLabel, Me._dateMinLabel, Me._dateMinComboBox, Me._dateMinPicker, Me._dateMaxLabel, Me._dateMaxComboBox, Me._dateMaxPicker, Me._kindLabel, Me._kindComboBox, Me._kindTcLabel, Me._kindTcComboBox, Me._amountLabel, Me._amountComboBox, Me._amountUpDown, Me._amountTwoComboBox, Me._amountTwoUpDown, Me._textLabel, Me._textBox})
        Me._searchLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me._searchSplit.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me._searchSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me._searchSplit.Panel1.Controls.Add(Me._searchLabel)
        Me._searchSplit.Panel2.Controls.Add(oSearchPanel)
        Me._tcpLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me._archivedDisplayCheckBox.Dock = System.Windows.Forms.DockStyle.Bottom
        Me._synthesisSplit.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me._synthesisSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me._synthesisSplit.Panel1.Controls.Add(Me._mainGrid)
        Me._synthesisSplit.Panel1.Controls.Add(Me._tcpLabel)
        Me._synthesisSplit.Panel1.Controls.Add(Me._archivedDisplayCheckBox)
        Me._synthesisSplit.Panel2.Controls.Add(Me._synthesisGrid)
        Me._mainSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me._mainSplit.Panel1.Controls.Add(Me._searchSplit)
        Me._mainSplit.Panel2.Controls.Add(Me._synthesisSplit)
        Me.Controls.Add(Me._mainSplit)
        Me.Controls.Add(Me._toolStrip)
        Me.PrintPreviewMenuItem = Me._printPreviewMenu
        Me.PrintRunMenuItem = Me._printRunMenu
        Me.PrintNameTextBox = Me._printNameBox
        Me.Name = "BillBookForm"
        Me._toolStrip.ResumeLayout(False)
    End Sub

End Class
